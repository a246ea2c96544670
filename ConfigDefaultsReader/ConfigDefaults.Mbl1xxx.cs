/*
 * Builds a table of default configuration values, keyed by short upper-case setting names, where
 * each value is a list of integers. The list length varies by key: most keys hold one value, some
 * hold two, three, four, six or twelve, and a few hold none. Every call to the single method
 * builds and returns a new dictionary with new lists, so one caller's changes never show up in
 * another call's result. Several defaults come from the named constants DFUNDERVOLTLIMIT,
 * DFRPGEAR, DFRPWHEEL and DFRPWHEELBASE rather than from literals, so they follow whatever those
 * constants hold.
 */
using System;
using System.Collections.Generic;

namespace ConfigDefaultsReader
{
    public static partial class ConfigDefaults
    {
        /// <summary>
        /// Fills a new dictionary one key at a time using the indexer and returns it. Because the
        /// indexer overwrites rather than throws, a repeated key would silently keep only its last
        /// assignment. Callers that look up a key not set here get a KeyNotFoundException from the
        /// indexer, or false from TryGetValue.
        /// </summary>
        public static Dictionary<String, List<int>> Getconfig_defaults_mbl1xxx()
        {
            // Uses the default string comparer, so lookups are case-sensitive: "BRUN" is found but
            // "brun" is not.
            Dictionary<String, List<int>> config_defaults = new Dictionary<String, List<int>>();

            // Single-value keys still use a one-element list, so callers read them as
            // config_defaults["BRUN"][0] in the same way as the multi-value keys.
            config_defaults["BRUN"] = new List<int>() { 0 };
            config_defaults["BKD"] = new List<int>() { 250 };
            // Two-element entry; each list position holds its own default, here both zero.
            config_defaults["MXMD"] = new List<int>() { 0, 0 };
            // Three-element entry whose positions differ, so element order matters: index 0 is 0,
            // index 1 is 1 and index 2 is 3.
            config_defaults["CPRI"] = new List<int>() { 0, 1, 3 };
            config_defaults["EE"] = new List<int>() { 0 };
            config_defaults["STO"] = new List<int>() { 0 };
            config_defaults["RWD"] = new List<int>() { 1000 };
            config_defaults["ECHOF"] = new List<int>() { 0 };
            config_defaults["RSBR"] = new List<int>() { 0 };
            config_defaults["RS485"] = new List<int>() { 1 };
            config_defaults["ACS"] = new List<int>() { 1 };
            config_defaults["AMS"] = new List<int>() { 1 };
            config_defaults["CLIN"] = new List<int>() { 0 };
            config_defaults["DFC"] = new List<int>() { 0 };
            config_defaults["DOL"] = new List<int>() { 0 };
            config_defaults["DINL"] = new List<int>() { 0 };
            config_defaults["DOA"] = new List<int>() { 0, 0 };
            // From here through APOL, each key holds six elements, one default per position, so
            // code that walks these lists in parallel relies on them all having length six.
            config_defaults["DINA"] = new List<int>() { 0, 0, 0, 0, 0, 0 };
            // For each of the six positions, AMIN is 250, AMAX is 4750 and ACTR is 2500, so each
            // position's ACTR default sits exactly midway between its AMIN and AMAX: (250 + 4750)
            // / 2 = 2500.
            config_defaults["AMIN"] = new List<int>() { 250, 250, 250, 250, 250, 250 };
            config_defaults["AMAX"] = new List<int>() { 4750, 4750, 4750, 4750, 4750, 4750 };
           
            // The blank line above only separates the listing; ACTR belongs to the same
            // six-element group.
            config_defaults["ACTR"] = new List<int>() { 2500, 2500, 2500, 2500, 2500, 2500 };
            config_defaults["AMOD"] = new List<int>() { 0, 0, 0, 0, 0, 0 };
            config_defaults["ADB"] = new List<int>() { 5, 5, 5, 5, 5, 5 };
            config_defaults["ALIN"] = new List<int>() { 0, 0, 0, 0, 0, 0 };
            config_defaults["AINA"] = new List<int>() { 0, 0, 0, 0, 0, 0 };
            config_defaults["AMINA"] = new List<int>() { 0, 0, 0, 0, 0, 0 };
            config_defaults["AMAXA"] = new List<int>() { 0, 0, 0, 0, 0, 0 };
            config_defaults["APOL"] = new List<int>() { 0, 0, 0, 0, 0, 0 };
            // PMOD through PPOL form a four-element group, so position counts here differ from the
            // six-element group above. Each PCTR default, 1500, is the midpoint of PMIN 1000 and
            // PMAX 2000.
            config_defaults["PMOD"] = new List<int>() { 0, 0, 0, 0 };
            config_defaults["PMIN"] = new List<int>() { 1000, 1000, 1000, 1000 };
            config_defaults["PMAX"] = new List<int>() { 2000, 2000, 2000, 2000 };
            config_defaults["PCTR"] = new List<int>() { 1500, 1500, 1500, 1500 };
            config_defaults["PDB"] = new List<int>() { 5, 5, 5, 5 };
            config_defaults["PINA"] = new List<int>() { 0, 0, 0, 0 };
            config_defaults["PMAXA"] = new List<int>() { 0, 0, 0, 0 };
            config_defaults["PMINA"] = new List<int>() { 0, 0, 0, 0 };
            config_defaults["PLIN"] = new List<int>() { 0, 0, 0, 0 };
            config_defaults["PPOL"] = new List<int>() { 0, 0, 0, 0 };
            config_defaults["PWMF"] = new List<int>() { 160 };
            config_defaults["ALIM"] = new List<int>() { 750 };
            config_defaults["ATRIG"] = new List<int>() { 750 };
            config_defaults["ATGD"] = new List<int>() { 500 };
            config_defaults["OVL"] = new List<int>() { 500 };
            // Several keys in this listing share DFUNDERVOLTLIMIT as their default, including UVL,
            // MXPF, MXPR, ICAP, EPPR, CSRT, SSF and MPW, so changing that constant changes all of
            // them together.
            config_defaults["UVL"] = new List<int>() { DFUNDERVOLTLIMIT };
            config_defaults["OTL"] = new List<int>() { 80 };
            config_defaults["ATGA"] = new List<int>() { 0 };
            config_defaults["MXPF"] = new List<int>() { DFUNDERVOLTLIMIT };
            config_defaults["MXPR"] = new List<int>() { DFUNDERVOLTLIMIT };
            config_defaults["THLD"] = new List<int>() { 1 };
            config_defaults["CLERD"] = new List<int>() { 2 };
            config_defaults["MMOD"] = new List<int>() { 0 };
            config_defaults["MAC"] = new List<int>() { 20000 };
            config_defaults["MDEC"] = new List<int>() { 20000 };
            config_defaults["EDEC"] = new List<int>() { 20000 };
            config_defaults["MXTRN"] = new List<int>() { 10000 };
            config_defaults["MVEL"] = new List<int>() { 1000 };
            config_defaults["MXRPM"] = new List<int>() { 1000 };
            config_defaults["MNRPM"] = new List<int>() { 0 };
            // KP and KI default to 2000000, which is well within the int range of roughly ±2.1
            // billion, so the int lists need no wider type.
            config_defaults["KP"] = new List<int>() { 2000000 };
            config_defaults["KI"] = new List<int>() { 2000000 };
            config_defaults["KD"] = new List<int>() { 0 };
            config_defaults["PIDM"] = new List<int>() { 0 };
            config_defaults["ICAP"] = new List<int>() { DFUNDERVOLTLIMIT };
            // KPF and KIF each hold four elements with the same value, unlike the single-element
            // KP and KI above.
            config_defaults["KPF"] = new List<int>() { 500000, 500000, 500000, 500000 };
            config_defaults["KIF"] = new List<int>() { 500000, 500000, 500000, 500000 };
            config_defaults["TID"] = new List<int>() { 0 };
            config_defaults["SMPT"] = new List<int>() { 19 };
            config_defaults["SPOL"] = new List<int>() { 1 };
            config_defaults["OVH"] = new List<int>() { 50 };
            config_defaults["MLX"] = new List<int>() { 0 };
            config_defaults["BHOME"] = new List<int>() { 0 };
            // Low and high limits are symmetric around zero: BLL is -20000 and BHL is 20000, and
            // the ELL/EHL and SLL/SHL pairs below use the same range.
            config_defaults["BLL"] = new List<int>() { -20000 };
            config_defaults["BHL"] = new List<int>() { 20000 };
            config_defaults["BZPW"] = new List<int>() { 50 };
            config_defaults["BPOL"] = new List<int>() { 2 };
            config_defaults["BLFB"] = new List<int>() { 0 };
            config_defaults["BLSTD"] = new List<int>() { 2 };
            config_defaults["BLLA"] = new List<int>() { 0 };
            config_defaults["BHLA"] = new List<int>() { 0 };
            config_defaults["BMOD"] = new List<int>() { 0 };
            config_defaults["BADJ"] = new List<int>() { 0 };
            config_defaults["BADV"] = new List<int>() { 0 };
            config_defaults["BFBK"] = new List<int>() { 1 };
            config_defaults["HEOF"] = new List<int>() { 0 };
            config_defaults["ELL"] = new List<int>() { -20000 };
            config_defaults["EHL"] = new List<int>() { 20000 };
            config_defaults["EHOME"] = new List<int>() { 0 };
            config_defaults["EPPR"] = new List<int>() { DFUNDERVOLTLIMIT };
            config_defaults["EMOD"] = new List<int>() { 0 };
            config_defaults["ELLA"] = new List<int>() { 0 };
            config_defaults["EHLA"] = new List<int>() { 0 };
            config_defaults["SMOD"] = new List<int>() { 0 };
            config_defaults["SCPR"] = new List<int>() { 4096 };
            config_defaults["SLL"] = new List<int>() { -20000 };
            config_defaults["SHL"] = new List<int>() { 20000 };
            config_defaults["SHOME"] = new List<int>() { 0 };
            config_defaults["SLLA"] = new List<int>() { 0 };
            config_defaults["SHLA"] = new List<int>() { 0 }; 
            
            // These six keys are present but map to empty lists. ContainsKey returns true for
            // them, but reading element [0] throws ArgumentOutOfRangeException, so callers must
            // check Count first.
            config_defaults["SKMIN"] = new List<int>();
            config_defaults["SKMAX"] = new List<int>();
            config_defaults["SKCTR"] = new List<int>();
            config_defaults["SKUSE"] = new List<int>();
            config_defaults["SKDB"] = new List<int>();
            config_defaults["SKLIN"] = new List<int>();
   
            config_defaults["CHB"] = new List<int>() { 0 };
            config_defaults["CSRT"] = new List<int>() { DFUNDERVOLTLIMIT };
            // CTPS and CTT each hold four elements. CTPS defaults every position to 0 and CTT
            // defaults every position to 255.
            config_defaults["CTPS"] = new List<int>() { 0, 0, 0, 0 };
            config_defaults["CTT"] = new List<int>() { 255, 255, 255, 255 };
            config_defaults["CEN"] = new List<int>() { 0 };
            config_defaults["CNOD"] = new List<int>() { 1 };
            config_defaults["CBR"] = new List<int>() { 3 };
            config_defaults["CAS"] = new List<int>() { 0 };
            config_defaults["CLSN"] = new List<int>() { 4 };
            config_defaults["FSA"] = new List<int>() { 0 };
            config_defaults["SCRO"] = new List<int>() { 0 };
            config_defaults["MDIR"] = new List<int>() { 0 };
            config_defaults["SSP"] = new List<int>() { 0 };
            config_defaults["SST"] = new List<int>() { 0 };
            config_defaults["BECC"] = new List<int>() { 0 };
            config_defaults["SVT"] = new List<int>() { 1000 };
            config_defaults["SSV"] = new List<int>() { 40 };
            config_defaults["SSF"] = new List<int>() { DFUNDERVOLTLIMIT };
            config_defaults["VPH"] = new List<int>() { DFRPGEAR };
            config_defaults["MXS"] = new List<int>() { 50 };
            config_defaults["MPW"] = new List<int>() { DFUNDERVOLTLIMIT };
            config_defaults["RFC"] = new List<int>() { 10 };
            config_defaults["IRR"] = new List<int>() { 20000 };
            config_defaults["ILR"] = new List<int>() { 10 };
            config_defaults["ILLR"] = new List<int>() { 10 };
            config_defaults["ILM"] = new List<int>() { 10 };
            config_defaults["WMOD"] = new List<int>() { 0 };
            // Four-element entry whose last element comes from the DFRPWHEEL constant rather than
            // a literal, so its value follows that constant; GWA, SBM, PDNS and SDNS below use
            // four literals each.
            config_defaults["IPA"] = new List<int>() { 192, 168, 1, DFRPWHEEL }; 
            config_defaults["GWA"] = new List<int>() { 192, 168, 1, 1 };
            config_defaults["SBM"] = new List<int>() { 255, 255, 255, 0 };
            config_defaults["PDNS"] = new List<int>() { 192, 168, 1, 1 };
            config_defaults["SDNS"] = new List<int>() { 0, 0, 0, 0 };
            // A single int with the literal default 9761.
            config_defaults["IPP"] = new List<int>() { 9761 }; 
            config_defaults["DHCP"] = new List<int>() { 0 };
            config_defaults["DMOD"] = new List<int>() { 0 };
            config_defaults["MNOD"] = new List<int>() { 1 };
            config_defaults["MDAL"] = new List<int>() { 0 };
            config_defaults["HSM"] = new List<int>() { 0 };
            config_defaults["SWD"] = new List<int>() { 0 };
            config_defaults["HPO"] = new List<int>() { 0 };
            // HSAT holds twelve values written two per source line, giving six pairs; a reader
            // that consumes it pairwise sees (469,128), (42,298), (384,213), (384,42), (469,213),
            // (298,128).
            config_defaults["HSAT"] = new List<int>() { 469, 128, 
                                                        42, 298, 
                                                        384, 213, 
                                                        384, 42,
                                                        469, 213, 
                                                        298, 128 };
            // Three-element entry, all positions zero.
            config_defaults["ZSMC"] = new List<int>() { 0, 0, 0 };
            config_defaults["RPWB"] = new List<int>() { DFRPWHEELBASE };
            // RPDS has two equal elements, while the neighbouring RP keys hold one element each
            // drawn from the DFRPWHEELBASE, DFRPGEAR and DFRPWHEEL constants. RPGR shares DFRPGEAR
            // with VPH above, so the two stay equal.
            config_defaults["RPDS"] = new List<int>() { 40, 40 };
            config_defaults["RPGR"] = new List<int>() { DFRPGEAR };
            config_defaults["RPWD"] = new List<int>() { DFRPWHEEL };

            // The caller receives and owns the fresh dictionary, so adding, removing or editing
            // entries affects only that caller's copy.
            return config_defaults;
        }
    }
}
