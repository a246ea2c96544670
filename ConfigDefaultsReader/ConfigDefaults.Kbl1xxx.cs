using System.Collections.Generic;

namespace ConfigDefaultsReader
{
    /// <summary>
    /// Static holder for the default setting table. It keeps no state between calls.
    /// </summary>
    public static partial class ConfigDefaults
    {
        // ConfigDefaults.cs holds these defaults, with the same values, for every piece of the class: these copies stay out of the build.
#if false
        /// <summary>
        /// Used only for RPWB.
        /// </summary>
        private const int DFRPWHEELBASE = 60;
        /// <summary>
        /// Shared by VPH and RPGR. Changing it changes both defaults together.
        /// </summary>
        private const int DFRPGEAR = 200;
        private const int DFRPWHEEL = 20;
        /// <summary>
        /// Despite its name, this value is the default for many unrelated keys: UVL, MXPF, MXPR,
        /// ICAP, EPPR, CSRT, SSF and MPW. Editing it changes all eight at once. Give a key its own
        /// literal before changing it separately.
        /// </summary>
        private const int DFUNDERVOLTLIMIT = 100;
#endif

        /// <summary>
        /// Builds a fresh dictionary and fresh lists on every call. A caller can edit the result
        /// without affecting later calls or other callers. Each list holds one value per channel or
        /// element, so lengths differ by key: for example six for the A* keys, four for the P*
        /// keys, four for the IP address keys and twelve for HSAT. Code that indexes into a list
        /// must use that key's own Count. The SK* keys map to empty lists, so reading element 0 for
        /// them throws.
        /// </summary>
        public static Dictionary<string, List<int>> Getconfig_defaults_kbl1xxx()
        {
            // The collection initializer calls Add for each entry. A repeated key therefore throws
            // ArgumentException when this method runs, not at compile time. Lookups use the
            // default string comparer, so keys are case-sensitive and must match the upper-case
            // codes exactly. Dictionary enumeration order is not guaranteed, so do not rely on it
            // to follow the source order or the section comments.
            return new Dictionary<string, List<int>>()// dictionary of config parameters to default values
            {
                //global
    // General
            {"BRUN" , new List<int>(){0} },
            {"BKD" , new List<int>(){250} },
            {"MXMD" , new List<int>(){0, 0}},
            {"CPRI" , new List<int>(){0,1,3}},
            {"EE" , new List<int>(){0} },
            {"STO" , new List<int>(){0} },
            {"RWD" , new List<int>(){1000} },
            {"ECHOF" , new List<int>(){0} },
            {"RSBR" , new List<int>(){0} },
            {"RS485" , new List<int>(){0} },
            {"ACS" , new List<int>(){1} },
            {"AMS" , new List<int>(){1} },
            {"CLIN" , new List<int>(){0} },
            {"DFC" , new List<int>(){0} },
            {"DOL" , new List<int>(){0} },
            {"DINL" , new List<int>(){0} },
            {"DOA" , new List<int>(){0, 0}},
            {"DINA" , new List<int>(){0, 0, 0, 0, 0, 0}},
            {"AMIN" , new List<int>(){250, 250, 250, 250, 250, 250}},
            {"AMAX" , new List<int>(){4750, 4750, 4750, 4750, 4750, 4750}},
            {"ACTR" , new List<int>(){2500, 2500, 2500, 2500, 2500, 2500}},
            {"AMOD" , new List<int>(){0, 0, 0, 0, 0, 0}},
            {"ADB" , new List<int>(){5, 5, 5, 5, 5, 5}},
            {"ALIN" , new List<int>(){0, 0, 0, 0, 0, 0}},
            {"AINA" , new List<int>(){0, 0, 0, 0, 0, 0}},
            {"AMINA" , new List<int>(){0, 0, 0, 0, 0, 0}},
            {"AMAXA" , new List<int>(){0, 0, 0, 0, 0, 0}},
            {"APOL" , new List<int>(){0, 0, 0, 0, 0, 0}},
            {"PMOD" , new List<int>(){0, 0, 0, 0}},
            {"PMIN" , new List<int>(){1000, 1000, 1000, 1000}},
            {"PMAX" , new List<int>(){2000, 2000, 2000, 2000}},
            {"PCTR" , new List<int>(){1500, 1500, 1500, 1500}},
            {"PDB" , new List<int>(){5, 5, 5, 5}},
            {"PINA" , new List<int>(){0, 0, 0, 0}},
            {"PMAXA" , new List<int>(){0, 0, 0, 0}},
            {"PMINA" , new List<int>(){0, 0, 0, 0}},
            {"PLIN" , new List<int>(){0, 0, 0, 0}},
            {"PPOL" , new List<int>(){0, 0, 0, 0}},
            {"PWMF" , new List<int>(){160}},
            {"ALIM" , new List<int>(){750}},
            {"ATRIG" , new List<int>(){750}},
            {"ATGD" , new List<int>(){500}},
            {"OVL" , new List<int>(){500}},
            {"UVL" , new List<int>(){DFUNDERVOLTLIMIT}},
            {"OTL" , new List<int>(){80}},
            {"ATGA" , new List<int>(){0}},
            {"MXPF" , new List<int>(){DFUNDERVOLTLIMIT}},
            {"MXPR" , new List<int>(){DFUNDERVOLTLIMIT}},
            {"THLD" , new List<int>(){1}},
            {"CLERD" , new List<int>(){2}},
            {"MMOD" , new List<int>(){0}},
            {"MAC" , new List<int>(){20000}},
            {"MDEC" , new List<int>(){20000}},
            {"EDEC" , new List<int>(){20000}},
            {"MXTRN" , new List<int>(){10000}},
            {"MVEL" , new List<int>(){1000}},
            {"MXRPM" , new List<int>(){1000}},
            {"MNRPM" , new List<int>(){0}},
            {"KP" , new List<int>(){2000000}},
            {"KI" , new List<int>(){2000000}},
            {"KD" , new List<int>(){0}},
            {"PIDM" , new List<int>(){0}},
            {"ICAP" , new List<int>(){DFUNDERVOLTLIMIT}},
            {"KPF" , new List<int>(){500000, 500000, 500000, 500000}},
            {"KIF" , new List<int>(){500000, 500000, 500000, 500000}},
            {"TID" , new List<int>(){0}},
            {"SMPT" , new List<int>(){19}},
            {"SPOL" , new List<int>(){1}},
            {"OVH" , new List<int>(){50}},
            {"MLX" , new List<int>(){0}},
            {"BHOME" , new List<int>(){0}},
            {"BLL" , new List<int>(){-20000}},
            {"BHL" , new List<int>(){20000}},
            {"BZPW" , new List<int>(){50}},
            {"BPOL" , new List<int>(){2}},
            {"BLFB" , new List<int>(){0}},
            {"BLSTD" , new List<int>(){2}},
            {"BLLA" , new List<int>(){0}},
            {"BHLA" , new List<int>(){0}},
            {"BMOD" , new List<int>(){0}},
            {"BADJ" , new List<int>(){0}},
            {"BADV" , new List<int>(){0}},
            {"BFBK" , new List<int>(){1}},
            {"HEOF" , new List<int>(){0}},
            {"ELL" , new List<int>(){-20000}},
            {"EHL" , new List<int>(){20000}},
            {"EHOME" , new List<int>(){0}},
            {"EPPR" , new List<int>(){DFUNDERVOLTLIMIT}},
            {"EMOD" , new List<int>(){0}},
            {"ELLA" , new List<int>(){0}},
            {"EHLA" , new List<int>(){0}},
            {"SMOD" , new List<int>(){0}},
            {"SCPR" , new List<int>(){4096}},
            {"SLL" , new List<int>(){-20000}},
            {"SHL" , new List<int>(){20000}},
            {"SHOME" , new List<int>(){0}},
            {"SLLA" , new List<int>(){0}},
            {"SHLA" , new List<int>(){0}},
            {"SKMIN", new List<int>() }, // No def value
            {"SKMAX", new List<int>() },
            {"SKCTR", new List<int>() },
            {"SKUSE", new List<int>() },
            {"SKDB", new List<int>() },
            {"SKLIN", new List<int>() },
            {"CHB" , new List<int>(){0}},
            {"CSRT" , new List<int>(){DFUNDERVOLTLIMIT}},
            {"CTPS" , new List<int>(){0, 0, 0, 0}},
            {"CTT" , new List<int>(){255,255,255,255}},
            {"CEN" , new List<int>(){0}},
            {"CNOD" , new List<int>(){1}},
            {"CBR" , new List<int>(){3}},
            {"CAS" , new List<int>(){0}},
            {"CLSN" , new List<int>(){4}},
            {"FSA" , new List<int>(){0}},
            {"SCRO" , new List<int>(){0}},
            {"MDIR" , new List<int>(){0}},
            {"SSP" , new List<int>(){0}},
            {"SST" , new List<int>(){0}},
            {"BECC" , new List<int>(){0}},
            {"SVT" , new List<int>(){1000}},
            {"SSV" , new List<int>(){40}},
            {"SSF" , new List<int>(){DFUNDERVOLTLIMIT}},
            {"VPH" , new List<int>(){DFRPGEAR}},
            {"MXS" , new List<int>(){50}},
            {"MPW" , new List<int>(){DFUNDERVOLTLIMIT}},
            {"RFC" , new List<int>(){10}},
            {"IRR" , new List<int>(){20000}},
            {"ILR" , new List<int>(){10}},
            {"ILLR" , new List<int>(){10}},
            {"ILM" , new List<int>(){10}},
// Embedded Controller
            {"WMOD" , new List<int>(){0}},
            {"IPA" , new List<int>(){192, 168, 1, DFRPWHEEL}},
            {"GWA" , new List<int>(){192, 168, 1, 1}},
            {"SBM" , new List<int>(){255, 255, 255, 0}},
            {"PDNS" , new List<int>(){192, 168, 1, 1}},
            {"SDNS" , new List<int>(){0, 0, 0, 0}},
            {"IPP" , new List<int>(){9761}},
            {"DHCP" , new List<int>(){0}},
            {"DMOD" , new List<int>(){0}},
            {"MNOD" , new List<int>(){1}},
            {"MDAL" , new List<int>(){0}},
// Axis tuning
            {"HSM" , new List<int>(){0}},
            {"SWD" , new List<int>(){0}},
            {"HPO" , new List<int>(){0}},
            {"HSAT" , new List<int>(){ 469, 128, 42, 298, 384, 213, 384, 42,469,213, 298, 128}},
            {"ZSMC" , new List<int>(){0, 0, 0}},
// SSBB tuning
            {"RPWB" , new List<int>(){DFRPWHEELBASE}},
            {"RPDS" , new List<int>(){40,40}},
            {"RPGR" , new List<int>(){DFRPGEAR}},
            {"RPWD" , new List<int>(){DFRPWHEEL}}
            };
        }
    }
}
