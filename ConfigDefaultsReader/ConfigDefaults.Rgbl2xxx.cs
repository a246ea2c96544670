/*
 * Builds a new table of default integer settings keyed by short uppercase codes. Each code maps to
 * a list whose length is the number of slots that setting holds: one, two, four, six, eight or
 * twenty-four values, or none at all. The single method fills a fresh dictionary through the
 * indexer and returns it, so nothing is shared between calls. Several entries take their values
 * from DFUNDERVOLTLIMIT, DFRPGEAR, DFRPWHEEL and DFRPWHEELBASE instead of literals, so changing
 * one of those names changes every entry that uses it.
 */
using System.Collections.Generic;

namespace ConfigDefaultsReader
{
	public static partial class ConfigDefaults
	{
		/// <summary>
		/// Each call allocates a new dictionary and new lists, so a caller that edits one list, for
		/// example setting KP[0] to 0, still gets 2000000 from the next call.
		/// </summary>
		public static System.Collections.Generic.Dictionary<string, System.Collections.Generic.List<int>> Getconfig_defaults_rgbl2xxx()
		{
			// Uses the default string comparer, so lookups are case-sensitive: "BRUN" finds an
			// entry, while "brun" does not and TryGetValue returns false.
			var config_dict = new Dictionary<string, List<int>>();
			// Entries are stored with the indexer rather than Add, so assigning a code a second
			// time would replace the earlier list instead of throwing.
			config_dict["BRUN"] = new List<int> { 0 };
			config_dict["BKD"] = new List<int> { 250 };
			// List lengths differ from code to code, so a reader must check Count before indexing:
			// slot 1 exists here in MXMD but not in BRUN, where reading it throws
			// ArgumentOutOfRangeException.
			config_dict["MXMD"] = new List<int> { 0, 0 };
			config_dict["CPRI"] = new List<int> { 0, 1, 3 };
			config_dict["EE"] = new List<int> { 0 };
			config_dict["STO"] = new List<int> { 0 };
			config_dict["RWD"] = new List<int> { 1000 };
			config_dict["ECHOF"] = new List<int> { 0 };
			config_dict["RSBR"] = new List<int> { 0 };
			config_dict["RS485"] = new List<int> { 1 };
			config_dict["ACS"] = new List<int> { 1 };
			config_dict["AMS"] = new List<int> { 1 };
			config_dict["CLIN"] = new List<int> { 0 };
			config_dict["DFC"] = new List<int> { 0 };
			config_dict["DOL"] = new List<int> { 0 };
			config_dict["DINL"] = new List<int> { 0 };
			config_dict["DOA"] = new List<int> { 0, 0, 0, 0 };
			// From DINA through PPOL every list has eight entries, so any index from 0 to 7 is
			// valid in each of them; DOA just above has only four.
			config_dict["DINA"] = new List<int> { 0, 0, 0, 0, 0, 0, 0, 0 };
			// In every slot AMIN at 250 sits below ACTR at 2500, which sits below AMAX at 4750;
			// PMIN, PCTR and PMAX keep the same order with 1000, 1500 and 2000.
			config_dict["AMIN"] = new List<int> { 250, 250, 250, 250, 250, 250, 250, 250 };
			config_dict["AMAX"] = new List<int> { 4750, 4750, 4750, 4750, 4750, 4750, 4750, 4750 };
			config_dict["ACTR"] = new List<int> { 2500, 2500, 2500, 2500, 2500, 2500, 2500, 2500 };
			config_dict["AMOD"] = new List<int> { 0, 0, 0, 0, 0, 0, 0, 0 };
			config_dict["ADB"] = new List<int> { 5, 5, 5, 5, 5, 5, 5, 5 };
			config_dict["ALIN"] = new List<int> { 0, 0, 0, 0, 0, 0, 0, 0 };
			config_dict["AINA"] = new List<int> { 0, 0, 0, 0, 0, 0, 0, 0 };
			config_dict["AMINA"] = new List<int> { 0, 0, 0, 0, 0, 0, 0, 0 };
			config_dict["AMAXA"] = new List<int> { 0, 0, 0, 0, 0, 0, 0, 0 };
			config_dict["APOL"] = new List<int> { 0, 0, 0, 0, 0, 0, 0, 0 };
			config_dict["PMOD"] = new List<int> { 0, 0, 0, 0, 0, 0, 0, 0 };
			config_dict["PMIN"] = new List<int> { 1000, 1000, 1000, 1000, 1000, 1000, 1000, 1000 };
			config_dict["PMAX"] = new List<int> { 2000, 2000, 2000, 2000, 2000, 2000, 2000, 2000 };
			config_dict["PCTR"] = new List<int> { 1500, 1500, 1500, 1500, 1500, 1500, 1500, 1500 };
			config_dict["PDB"] = new List<int> { 5, 5, 5, 5, 5, 5, 5, 5 };
			config_dict["PINA"] = new List<int> { 0, 0, 0, 0, 0, 0, 0, 0 };
			config_dict["PMAXA"] = new List<int> { 0, 0, 0, 0, 0, 0, 0, 0 };
			config_dict["PMINA"] = new List<int> { 0, 0, 0, 0, 0, 0, 0, 0 };
			config_dict["PLIN"] = new List<int> { 0, 0, 0, 0, 0, 0, 0, 0 };
			config_dict["PPOL"] = new List<int> { 0, 0, 0, 0, 0, 0, 0, 0 };
			config_dict["PWMF"] = new List<int> { 160 };
			config_dict["ALIM"] = new List<int> { 750, 750 };
			config_dict["ATRIG"] = new List<int> { 750, 750 };
			config_dict["ATGD"] = new List<int> { 500, 500 };
			config_dict["OVL"] = new List<int> { 500 };
			// UVL, like MXPF, MXPR, ICAP, EPPR, CSRT, SSF and MPW, takes its value from
			// DFUNDERVOLTLIMIT, so all of them change together when that value changes.
			config_dict["UVL"] = new List<int> { DFUNDERVOLTLIMIT };
			config_dict["OTL"] = new List<int> { 80 };
			config_dict["ATGA"] = new List<int> { 0, 0 };
			config_dict["MXPF"] = new List<int> { DFUNDERVOLTLIMIT, DFUNDERVOLTLIMIT };
			config_dict["MXPR"] = new List<int> { DFUNDERVOLTLIMIT, DFUNDERVOLTLIMIT };
			config_dict["THLD"] = new List<int> { 1 };
			config_dict["CLERD"] = new List<int> { 2, 2 };
			config_dict["MMOD"] = new List<int> { 0, 0 };
			config_dict["MAC"] = new List<int> { 20000, 20000 };
			config_dict["MDEC"] = new List<int> { 20000, 20000 };
			config_dict["EDEC"] = new List<int> { 20000, 20000 };
			config_dict["MXTRN"] = new List<int> { 10000, 10000 };
			config_dict["MVEL"] = new List<int> { 1000, 1000 };
			config_dict["MXRPM"] = new List<int> { 1000, 1000 };
			config_dict["MNRPM"] = new List<int> { 0, 0 };
			config_dict["KP"] = new List<int> { 2000000, 2000000 };
			config_dict["KI"] = new List<int> { 2000000, 2000000 };
			config_dict["KD"] = new List<int> { 0, 0 };
			config_dict["PIDM"] = new List<int> { 0, 0 };
			config_dict["ICAP"] = new List<int> { DFUNDERVOLTLIMIT, DFUNDERVOLTLIMIT };
			config_dict["KPF"] = new List<int> { 500000, 500000, 500000, 500000 };
			config_dict["KIF"] = new List<int> { 500000, 500000, 500000, 500000 };
			config_dict["TID"] = new List<int> { 0, 0 };
			config_dict["SMPT"] = new List<int> { 19 };
			config_dict["SPOL"] = new List<int> { 1, 1 };
			config_dict["OVH"] = new List<int> { 50 };
			config_dict["MLX"] = new List<int> { 0 };
			config_dict["BHOME"] = new List<int> { 0, 0 };
			// Negative defaults are allowed: BLL, ELL and SLL start at -20000 and mirror BHL, EHL
			// and SHL at 20000.
			config_dict["BLL"] = new List<int> { -20000, -20000 };
			config_dict["BHL"] = new List<int> { 20000, 20000 };
			config_dict["BZPW"] = new List<int> { 50, 50 };
			config_dict["BPOL"] = new List<int> { 2, 2 };
			config_dict["BLFB"] = new List<int> { 0, 0 };
			config_dict["BLSTD"] = new List<int> { 2, 2 };
			config_dict["BLLA"] = new List<int> { 0, 0 };
			config_dict["BHLA"] = new List<int> { 0, 0 };
			config_dict["BMOD"] = new List<int> { 0, 0 };
			config_dict["BADJ"] = new List<int> { 0, 0 };
			config_dict["BADV"] = new List<int> { 0, 0 };
			config_dict["BFBK"] = new List<int> { 1, 1 };
			config_dict["HEOF"] = new List<int> { 0, 0 };
			config_dict["ELL"] = new List<int> { -20000, -20000 };
			config_dict["EHL"] = new List<int> { 20000, 20000 };
			config_dict["EHOME"] = new List<int> { 0, 0 };
			config_dict["EPPR"] = new List<int> { DFUNDERVOLTLIMIT, DFUNDERVOLTLIMIT };
			config_dict["EMOD"] = new List<int> { 0, 0 };
			config_dict["ELLA"] = new List<int> { 0, 0 };
			config_dict["EHLA"] = new List<int> { 0, 0 };
			config_dict["SMOD"] = new List<int> { 0, 0 };
			config_dict["SCPR"] = new List<int> { 4096, 4096 };
			config_dict["SLL"] = new List<int> { -20000, -20000 };
			config_dict["SHL"] = new List<int> { 20000, 20000 };
			config_dict["SHOME"] = new List<int> { 0, 0 };
			config_dict["SLLA"] = new List<int> { 0, 0 };
			config_dict["SHLA"] = new List<int> { 0, 0 };
			// The six SK codes exist as keys but hold empty lists, so ContainsKey returns true
			// while Count is 0, and reading element 0 of any of them throws.
			config_dict["SKMIN"] = new List<int> { };
			config_dict["SKMAX"] = new List<int> { };
			config_dict["SKCTR"] = new List<int> { };
			config_dict["SKUSE"] = new List<int> { };
			config_dict["SKDB"] = new List<int> { };
			config_dict["SKLIN"] = new List<int> { };
			config_dict["CHB"] = new List<int> { 0 };
			config_dict["CSRT"] = new List<int> { DFUNDERVOLTLIMIT };
			config_dict["CTPS"] = new List<int> { 0, 0, 0, 0 };
			config_dict["CTT"] = new List<int> { 255, 255, 255, 255 };
			config_dict["CEN"] = new List<int> { 0 };
			config_dict["CNOD"] = new List<int> { 1 };
			config_dict["CBR"] = new List<int> { 3 };
			config_dict["CAS"] = new List<int> { 0 };
			config_dict["CLSN"] = new List<int> { 4 };
			config_dict["FSA"] = new List<int> { 0 };
			config_dict["SCRO"] = new List<int> { 0 };
			config_dict["MDIR"] = new List<int> { 0, 0 };
			config_dict["SSP"] = new List<int> { 0, 0 };
			config_dict["SST"] = new List<int> { 0, 0 };
			config_dict["BECC"] = new List<int> { 0, 0 };
			config_dict["SVT"] = new List<int> { 1000, 1000 };
			config_dict["SSV"] = new List<int> { 40, 40 };
			config_dict["SSF"] = new List<int> { DFUNDERVOLTLIMIT, DFUNDERVOLTLIMIT };
			// VPH reuses DFRPGEAR in both of its slots, the same value RPGR holds below.
			config_dict["VPH"] = new List<int> { DFRPGEAR, DFRPGEAR };
			config_dict["MXS"] = new List<int> { 50, 50 };
			config_dict["MPW"] = new List<int> { DFUNDERVOLTLIMIT, DFUNDERVOLTLIMIT };
			config_dict["RFC"] = new List<int> { 10, 10 };
			config_dict["IRR"] = new List<int> { 20000, 20000 };
			config_dict["ILR"] = new List<int> { 10, 10 };
			config_dict["ILLR"] = new List<int> { 10, 10 };
			config_dict["ILM"] = new List<int> { 10, 10 };
			config_dict["WMOD"] = new List<int> { 0 };
			// IPA combines three literals with DFRPWHEEL as its fourth element, and RPWD also
			// holds DFRPWHEEL, so both change together.
			config_dict["IPA"] = new List<int> { 192, 168, 1, DFRPWHEEL };
			config_dict["GWA"] = new List<int> { 192, 168, 1, 1 };
			config_dict["SBM"] = new List<int> { 255, 255, 255, 0 };
			config_dict["PDNS"] = new List<int> { 192, 168, 1, 1 };
			config_dict["SDNS"] = new List<int> { 0, 0, 0, 0 };
			config_dict["IPP"] = new List<int> { 9761 };
			config_dict["DHCP"] = new List<int> { 0 };
			config_dict["DMOD"] = new List<int> { 0 };
			config_dict["MNOD"] = new List<int> { 1 };
			config_dict["MDAL"] = new List<int> { 0 };
			config_dict["HSM"] = new List<int> { 0, 0 };
			config_dict["SWD"] = new List<int> { 0, 0 };
			config_dict["HPO"] = new List<int> { 0, 0 };
			// HSAT holds 24 values made of one run of twelve written twice, so element i equals
			// element i plus 12 for every i from 0 to 11.
			config_dict["HSAT"] = new List<int> { 469, 128, 42, 298, 384, 213, 384, 42, 469, 213, 298, 128, 469, 128, 42, 298, 384, 213, 384, 42, 469, 213, 298, 128 };
			config_dict["ZSMC"] = new List<int> { 0, 0, 0, 0, 0, 0 };
			// RPWB, RPGR and RPWD are single-value entries whose only element comes from a named
			// value rather than a literal.
			config_dict["RPWB"] = new List<int> { DFRPWHEELBASE };
			config_dict["RPDS"] = new List<int> { 40, 40 };
			config_dict["RPGR"] = new List<int> { DFRPGEAR };
			config_dict["RPWD"] = new List<int> { DFRPWHEEL };
			// The dictionary is returned as built, with no copy kept here; every key added above,
			// including the empty SK lists, is part of the result.
			return config_dict;
		}
	}
}
