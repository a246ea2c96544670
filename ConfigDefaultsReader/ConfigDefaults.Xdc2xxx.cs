using System.Collections.Generic;

// Set up the configuration file data initialisation dictionary
namespace ConfigDefaultsReader
{
	/// <summary>
	/// Holds the default values for each configuration command code of the xdc2xxx controller
	/// family.
	/// </summary>
	public static partial class ConfigDefaults
	{
		// ConfigDefaults.cs holds these defaults, with the same values, for every piece of the class: these copies stay out of the build.
#if false
		/// <summary>
		/// Shared defaults that several dictionary entries read, so a change here moves every entry
		/// that uses them.
		/// </summary>
		static int DFRPWHEELBASE			= 60;
		static int DFRPGEAR					=200;
		static int DFRPWHEEL				= 20;
		/// <summary>
		/// Used well beyond UVL: MXPF, MXPR, ICAP, EPPR and CSRT also take this value, so raising
		/// it changes all of them.
		/// </summary>
		static int DFUNDERVOLTLIMIT			=100;
#endif
		/// <summary>
		/// Builds a fresh dictionary on every call, so a caller may edit the lists it gets back
		/// without changing what the next caller receives.
		/// </summary>
		public static Dictionary<string, List<int>> Getconfig_defaults_xdc2xxx()
		{
			// Keys are command codes and each list holds one value per channel or element. For
			// example, AMIN has six entries and PMIN has four. A duplicate key would make the
			// collection initializer throw an ArgumentException at run time, so every code must
			// appear only once. An empty list means no default is supplied for that code, which is
			// different from a default of zero.
			var config_defaults = new Dictionary<string, List<int>>
			{
			{"BRUN"  ,new List<int>{0} },
			{"BKD"   ,new List<int>{250} },
			{"MXMD"  ,new List<int>{0,0} },
			{"CPRI"  ,new List<int>{0,1,3,3} },
			{"EE"    , new List<int>{0} },
			{"STO"   , new List<int>{0} },
			{"RWD"   , new List<int>{1000} },
			{"ECHOF" , new List<int>{0} },
			{"RSBR"  , new List<int>{0} },
			{"RS485" , new List<int>{1} },
			{"ACS"   , new List<int>{1} },
			{"AMS"   , new List<int>{1} },
			{"CLIN"  , new List<int>{0} },
			{"DFC"   , new List<int>{0} },
			{"DOL"   , new List<int>{0} },
			{"DINL"  , new List<int>{0} },
			{"DOA"   , new List<int>{0,0} },
			{"DINA"  , new List<int>{0,0,0,0,0,0} },
			{"AMIN"  , new List<int>{250,250,250,250,250,250} },
			{"AMAX"  , new List<int>{4750,4750,4750,4750,4750,4750} },
			{"ACTR"  , new List<int>{2500,2500,2500,2500,2500,2500} },
			{"AMOD"  , new List<int>{0,0,0,0,0,0} },
			{"ADB"   , new List<int>{5,5,5,5,5,5} },
			{"ALIN"  , new List<int>{0,0,0,0,0,0} },
			{"AINA"  , new List<int>{0,0,0,0,0,0} },
			{"AMINA" , new List<int>{0,0,0,0,0,0} },
			{"AMAXA" , new List<int>{0,0,0,0,0,0} },
			{"APOL"  , new List<int>{0,0,0,0,0,0} },
			{"PMOD"  , new List<int>{0,0,0,0} },
			{"PMIN"  , new List<int>{1000,1000,1000,1000} },
			{"PMAX"  , new List<int>{2000,2000,2000,2000} },
			{"PCTR"  , new List<int>{1500,1500,1500,1500} },
			{"PDB"   , new List<int>{5,5,5,5} },
			{"PINA"  , new List<int>{0,0,0,0} },
			{"PMAXA" , new List<int>{0,0,0,0} },
			{"PMINA" , new List<int>{0,0,0,0} },
			{"PLIN"  , new List<int>{0,0,0,0} },
			{"PPOL"  , new List<int>{0,0,0,0} },
			{"PWMF"  , new List<int>{180} },
			{"ALIM"  , new List<int>{750,750} },
			{"ATRIG" , new List<int>{750,750} },
			{"ATGD"  , new List<int>{500,500} },
			{"OVL"   , new List<int>{500} },
			{"UVL"   , new List<int>{DFUNDERVOLTLIMIT} },
			{"OTL"   , new List<int>{80} },
			{"ATGA"  , new List<int>{0,0} },
			{"MXPF"  , new List<int>{DFUNDERVOLTLIMIT,DFUNDERVOLTLIMIT} },
			{"MXPR"  , new List<int>{DFUNDERVOLTLIMIT,DFUNDERVOLTLIMIT} },
			{"THLD"  , new List<int>{1} },
			{"CLERD" , new List<int>{2,2} },
			{"MMOD"  , new List<int>{0,0} },
			{"MAC"   , new List<int>{20000,20000} },
			{"MDEC"  , new List<int>{20000,20000} },
			{"EDEC"  , new List<int>{20000,20000} },
			{"MXTRN" , new List<int>{10000,10000} },
			{"MVEL"  , new List<int>{1000,1000} },
			{"MXRPM" , new List<int>{1000,1000} },
			{"MNRPM" , new List<int>{0,0} },
			{"KP"    , new List<int>{2000000,2000000} },
			{"KI"    , new List<int>{2000000,2000000} },
			{"KD"    , new List<int>{0,0} },
			{"PIDM"  , new List<int>{0,0} },
			{"ICAP"  , new List<int>{DFUNDERVOLTLIMIT,DFUNDERVOLTLIMIT} },
			{"KPF"   , new List<int>{} },
			{"KIF"   , new List<int>{} },
			{"TID"   , new List<int>{} },
			{"SMPT"  , new List<int>{19} },
			{"SPOL"  , new List<int>{} },
			{"OVH"   , new List<int>{50} },
			{"MLX"   , new List<int>{0} },
			{"BHOME" , new List<int>{} },
			{"BLL"   , new List<int>{} },
			{"BHL"   , new List<int>{} },
			{"BZPW"  , new List<int>{} },
			{"BPOL"  , new List<int>{} },
			{"BLFB"  , new List<int>{} },
			{"BLSTD" , new List<int>{2,2} },
			{"BLLA"  , new List<int>{} },
			{"BHLA"  , new List<int>{} },
			{"BMOD"  , new List<int>{} },
			{"BADJ"  , new List<int>{} },
			{"BADV"  , new List<int>{} },
			{"BFBK"  , new List<int>{} },
			{"HEOF"	 , new List<int>{} },
			{"ELL"   , new List<int>{-20000,-20000} },
			{"EHL"   , new List<int>{20000,20000} },
			{"EHOME" , new List<int>{0,0} },
			{"EPPR"  , new List<int>{DFUNDERVOLTLIMIT,DFUNDERVOLTLIMIT} },
			{"EMOD"  , new List<int>{0,0} },
			{"ELLA"  , new List<int>{0,0} },
			{"EHLA"  , new List<int>{0,0} },
			{"SMOD"  , new List<int>{} },
			{"SCPR"  , new List<int>{} },
			{"SLL"   , new List<int>{} },
			{"SHL"   , new List<int>{} },
			{"SHOME" , new List<int>{} },
			{"SLLA"  , new List<int>{} },
			{"SHLA"  , new List<int>{} },
			{"SKMIN" , new List<int>{} },
			{"SKMAX" , new List<int>{} },
			{"SKCTR" , new List<int>{} },
			{"SKUSE" , new List<int>{} },
			{"SKDB"  , new List<int>{} },
			{"SKLIN" , new List<int>{} },
			{"CHB"	 , new List<int>{0} },
			{"CSRT"	 , new List<int>{DFUNDERVOLTLIMIT} },
			{"CTPS"	 , new List<int>{0,0,0,0} },
			{"CTT"	 , new List<int>{255,255,255,255} },
			{"CEN"	 , new List<int>{0} },
			{"CNOD"	 , new List<int>{1} },
			{"CBR"	 , new List<int>{3} },
			{"CAS"	 , new List<int>{0} },
			{"CLSN"	 , new List<int>{4} },
			{"FSA"	 , new List<int>{0} },
			{"SCRO"	 , new List<int>{0} },
			{"MDIR"	 , new List<int>{0,0} },
			{"SSP"	 , new List<int>{} },
			{"SST"	 , new List<int>{} },
			{"BECC"	 , new List<int>{} },
			{"SVT"	 , new List<int>{} },
			{"SSV"	 , new List<int>{} },
			{"SSF"	 , new List<int>{} },
			{"VPH"	 , new List<int>{} },
			{"MXS"	 , new List<int>{} },
			{"MPW"	 , new List<int>{} },
			{"RFC"	 , new List<int>{} },
			{"IRR"	 , new List<int>{} },
			{"ILR"	 , new List<int>{} },
			{"ILLR"	 , new List<int>{} },
			{"ILM"	 , new List<int>{} },
			{"WMOD"	 , new List<int>{0} },
			{"IPA"	 , new List<int>{192,168,1,DFRPWHEEL} },//Wheel ID is part of IPA
			{"GWA"	 , new List<int>{192,168,1,1} },
			{"SBM"	 , new List<int>{255,255,255,0} },
			{"PDNS"	 , new List<int>{192,168,1,1} },
			{"SDNS"	 , new List<int>{0,0,0,0} },
			{"IPP"	 , new List<int>{9761} },
			{"DHCP"	 , new List<int>{0} },
			{"DMOD"	 , new List<int>{0} },
			{"MNOD"	 , new List<int>{1} },
			{"MDAL"	 , new List<int>{0} },
			{"HSM"	 , new List<int>{} },
			{"SWD"	 , new List<int>{} },
			{"HPO"	 , new List<int>{} },
			{"HSAT"	 , new List<int>{} },
			{"ZSMC"	 , new List<int>{} },
			{"RPWB"	 , new List<int>{DFRPWHEELBASE} },
			{"RPDS"	 , new List<int>{40,40} },
			{"RPGR"	 , new List<int>{DFRPGEAR} },
			{"RPWD"	 , new List<int>{DFRPWHEEL} },
			};

			// Every call returns a new instance that the caller then owns.
			return config_defaults;
		}
	}
}
