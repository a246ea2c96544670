/*
 * Builds a fresh table of default settings keyed by short upper-case codes, where each code maps
 * to a list of integers rather than to a single value. The one static method creates the
 * dictionary, fills it with literal numbers or with named constants of the class, and returns it.
 * Nothing is cached or shared between calls. List length varies by key, from none up to
 * twenty-four entries, so a caller must check Count before indexing.
 */
using System.Collections.Generic;

namespace ConfigDefaultsReader
{
    public  static partial class ConfigDefaults
    {

        /// <summary>
        /// Returns a new dictionary on every call, so a caller may change the lists or the table
        /// without affecting what the next call returns. Keys use the default ordinal,
        /// case-sensitive string comparison, so "brun" would not find "BRUN".
        /// </summary>
        public static Dictionary<string,List<int>> Getconfig_defaults_gbl2xxx()
        { 
            Dictionary<string,List<int>> result=new Dictionary<string,List<int>>();

// Entries are written with the indexer rather than Add. A repeated key would therefore replace the
// earlier list instead of throwing, and the last assignment for a key wins. A single-element list
// such as this one is read as result["BRUN"][0].
result["BRUN"]=new List<int>(){0};
result["BKD"]=new List<int>(){250};
// Each key gets its own list object even when the numbers match another key's, so changing MXMD[0]
// leaves every other entry untouched.
result["MXMD"]=new List<int>(){0  ,  0};
result["CPRI"]=new List<int>(){0  ,  1  ,  3};
result["EE"]=new List<int>(){0};
result["STO"]=new List<int>(){0};
result["RWD"]=new List<int>(){1000};
result["ECHOF"]=new List<int>(){0};
result["RSBR"]=new List<int>(){0};
result["RS485"]=new List<int>(){1};
result["ACS"]=new List<int>(){1};
result["AMS"]=new List<int>(){1};
result["CLIN"]=new List<int>(){0};
result["DFC"]=new List<int>(){0};
result["DOL"]=new List<int>(){0};
result["DINL"]=new List<int>(){0};
// The length of each list is fixed only by how many literals are written here, not by any declared
// size. Four-element lists appear again later for keys such as CTPS, CTT, KPF and KIF.
result["DOA"]=new List<int>(){0  ,  0  ,  0  ,  0};
// Keys from here through PPOL each hold eight entries, all equal within a list. For example, AMIN
// holds eight copies of 250 and AMAX holds eight copies of 4750.
result["DINA"]=new List<int>(){0  ,  0  ,  0  ,  0  ,  0  ,  0  ,  0  ,  0};
result["AMIN"]=new List<int>(){250  ,  250  ,  250  ,  250  ,  250  ,  250  ,  250  ,  250};
result["AMAX"]=new List<int>(){4750  ,  4750  ,  4750  ,  4750  ,  4750  ,  4750  ,  4750  ,  4750};
result["ACTR"]=new List<int>(){2500  ,  2500  ,  2500  ,  2500  ,  2500  ,  2500  ,  2500  ,  2500};
result["AMOD"]=new List<int>(){0  ,  0  ,  0  ,  0  ,  0  ,  0  ,  0  ,  0};
result["ADB"]=new List<int>(){5  ,  5  ,  5  ,  5  ,  5  ,  5  ,  5  ,  5};
result["ALIN"]=new List<int>(){0  ,  0  ,  0  ,  0  ,  0  ,  0  ,  0  ,  0};
result["AINA"]=new List<int>(){0  ,  0  ,  0  ,  0  ,  0  ,  0  ,  0  ,  0};
result["AMINA"]=new List<int>(){0  ,  0  ,  0  ,  0  ,  0  ,  0  ,  0  ,  0};
result["AMAXA"]=new List<int>(){0  ,  0  ,  0  ,  0  ,  0  ,  0  ,  0  ,  0};
result["APOL"]=new List<int>(){0  ,  0  ,  0  ,  0  ,  0  ,  0  ,  0  ,  0};
result["PMOD"]=new List<int>(){0  ,  0  ,  0  ,  0  ,  0  ,  0  ,  0  ,  0};
result["PMIN"]=new List<int>(){1000  ,  1000  ,  1000  ,  1000  ,  1000  ,  1000  ,  1000  ,  1000};
result["PMAX"]=new List<int>(){2000  ,  2000  ,  2000  ,  2000  ,  2000  ,  2000  ,  2000  ,  2000};
result["PCTR"]=new List<int>(){1500  ,  1500  ,  1500  ,  1500  ,  1500  ,  1500  ,  1500  ,  1500};
result["PDB"]=new List<int>(){5  ,  5  ,  5  ,  5  ,  5  ,  5  ,  5  ,  5};
result["PINA"]=new List<int>(){0  ,  0  ,  0  ,  0  ,  0  ,  0  ,  0  ,  0};
result["PMAXA"]=new List<int>(){0  ,  0  ,  0  ,  0  ,  0  ,  0  ,  0  ,  0};
result["PMINA"]=new List<int>(){0  ,  0  ,  0  ,  0  ,  0  ,  0  ,  0  ,  0};
result["PLIN"]=new List<int>(){0  ,  0  ,  0  ,  0  ,  0  ,  0  ,  0  ,  0};
result["PPOL"]=new List<int>(){0  ,  0  ,  0  ,  0  ,  0  ,  0  ,  0  ,  0};
result["PWMF"]=new List<int>(){160};
result["ALIM"]=new List<int>(){750  ,  750};
result["ATRIG"]=new List<int>(){750  ,  750};
result["ATGD"]=new List<int>(){500  ,  500};
result["OVL"]=new List<int>(){500};
// UVL takes its value from the class constant DFUNDERVOLTLIMIT. The same constant fills MXPF,
// MXPR, ICAP, EPPR, CSRT, SSF and MPW below, so changing it changes all of those defaults
// together.
result["UVL"]=new List<int>(){DFUNDERVOLTLIMIT};
result["OTL"]=new List<int>(){80};
result["ATGA"]=new List<int>(){0  ,  0};
result["MXPF"]=new List<int>(){DFUNDERVOLTLIMIT  ,  DFUNDERVOLTLIMIT};
result["MXPR"]=new List<int>(){DFUNDERVOLTLIMIT  ,  DFUNDERVOLTLIMIT};
result["THLD"]=new List<int>(){1};
result["CLERD"]=new List<int>(){2  ,  2};
result["MMOD"]=new List<int>(){0  ,  0};
result["MAC"]=new List<int>(){20000  ,  20000};
result["MDEC"]=new List<int>(){20000  ,  20000};
result["EDEC"]=new List<int>(){20000  ,  20000};
result["MXTRN"]=new List<int>(){10000  ,  10000};
result["MVEL"]=new List<int>(){1000  ,  1000};
result["MXRPM"]=new List<int>(){1000  ,  1000};
result["MNRPM"]=new List<int>(){0  ,  0};
result["KP"]=new List<int>(){2000000  ,  2000000};
result["KI"]=new List<int>(){2000000  ,  2000000};
result["KD"]=new List<int>(){0  ,  0};
result["PIDM"]=new List<int>(){0  ,  0};
result["ICAP"]=new List<int>(){DFUNDERVOLTLIMIT  ,  DFUNDERVOLTLIMIT};
// Only the first two of the four entries come from the constant, and the entries at index 2 and 3
// are literal zeros. KIF on the next line follows the same layout with its own constant.
result["KPF"]=new List<int>(){DFFOCPROPGAIN_NEW_PID_FOC  ,  DFFOCPROPGAIN_NEW_PID_FOC  ,  0  ,  0};
result["KIF"]=new List<int>(){DFFOCINTGAIN_NEW_PID_FOC  ,  DFFOCINTGAIN_NEW_PID_FOC  ,  0  ,  0};
result["TID"]=new List<int>(){0  ,  0};
result["SMPT"]=new List<int>(){19};
result["SPOL"]=new List<int>(){1  ,  1};
result["OVH"]=new List<int>(){50};
result["MLX"]=new List<int>(){0};
result["BHOME"]=new List<int>(){0  ,  0};
// Lower and upper limits come in pairs with opposite signs: BLL is -20000 against BHL at 20000.
// ELL/EHL and SLL/SHL further down follow the same pattern.
result["BLL"]=new List<int>(){-20000  ,  -20000};
result["BHL"]=new List<int>(){20000  ,  20000};
result["BZPW"]=new List<int>(){50  ,  50};
result["BPOL"]=new List<int>(){2  ,  2};
result["BLFB"]=new List<int>(){0  ,  0};
result["BLSTD"]=new List<int>(){2  ,  2};
result["BLLA"]=new List<int>(){0  ,  0};
result["BHLA"]=new List<int>(){0  ,  0};
result["BMOD"]=new List<int>(){0  ,  0};
result["BADJ"]=new List<int>(){0  ,  0};
result["BADV"]=new List<int>(){0  ,  0};
result["BFBK"]=new List<int>(){1  ,  1};
result["HEOF"]=new List<int>(){0  ,  0};
result["ELL"]=new List<int>(){-20000  ,  -20000};
result["EHL"]=new List<int>(){20000  ,  20000};
result["EHOME"]=new List<int>(){0  ,  0};
result["EPPR"]=new List<int>(){DFUNDERVOLTLIMIT  ,  DFUNDERVOLTLIMIT};
result["EMOD"]=new List<int>(){0  ,  0};
result["ELLA"]=new List<int>(){0  ,  0};
result["EHLA"]=new List<int>(){0  ,  0};
result["SMOD"]=new List<int>(){0  ,  0};
result["SCPR"]=new List<int>(){4096  ,  4096};
result["SLL"]=new List<int>(){-20000  ,  -20000};
result["SHL"]=new List<int>(){20000  ,  20000};
result["SHOME"]=new List<int>(){0  ,  0};
result["SLLA"]=new List<int>(){0  ,  0};
result["SHLA"]=new List<int>(){0  ,  0};
// These six keys exist but map to empty lists. ContainsKey returns true for them, yet reading
// element [0] throws ArgumentOutOfRangeException, so a caller has to treat a Count of zero as
// having no default.
result["SKMIN"]=new List<int>();
result["SKMAX"]=new List<int>();
result["SKCTR"]=new List<int>();
result["SKUSE"]=new List<int>();
result["SKDB"]=new List<int>();
result["SKLIN"]=new List<int>();
result["CHB"]=new List<int>(){0};
result["CSRT"]=new List<int>(){DFUNDERVOLTLIMIT};
result["CTPS"]=new List<int>(){0  ,  0  ,  0  ,  0};
result["CTT"]=new List<int>(){255  ,  255  ,  255  ,  255};
result["CEN"]=new List<int>(){0};
result["CNOD"]=new List<int>(){1};
result["CBR"]=new List<int>(){3};
result["CAS"]=new List<int>(){0};
result["CLSN"]=new List<int>(){4};
result["FSA"]=new List<int>(){0};
result["SCRO"]=new List<int>(){0};
result["MDIR"]=new List<int>(){0  ,  0};
result["SSP"]=new List<int>(){0  ,  0};
result["SST"]=new List<int>(){0  ,  0};
result["BECC"]=new List<int>(){0  ,  0};
result["SVT"]=new List<int>(){1000  ,  1000};
result["SSV"]=new List<int>(){40  ,  40};
result["SSF"]=new List<int>(){DFUNDERVOLTLIMIT  ,  DFUNDERVOLTLIMIT};
result["VPH"]=new List<int>(){DFRPGEAR  ,  DFRPGEAR};
result["MXS"]=new List<int>(){50  ,  50};
result["MPW"]=new List<int>(){DFUNDERVOLTLIMIT  ,  DFUNDERVOLTLIMIT};
result["RFC"]=new List<int>(){10  ,  10};
result["IRR"]=new List<int>(){20000  ,  20000};
result["ILR"]=new List<int>(){10  ,  10};
result["ILLR"]=new List<int>(){10  ,  10};
result["ILM"]=new List<int>(){10  ,  10};
result["WMOD"]=new List<int>(){0};
// The last entry of IPA comes from DFRPWHEEL, the same constant used for RPWD at the end, while
// the other three entries are literals.
result["IPA"]=new List<int>(){192  ,  168  ,  1  ,  DFRPWHEEL};
result["GWA"]=new List<int>(){192  ,  168  ,  1  ,  1};
result["SBM"]=new List<int>(){255  ,  255  ,  255  ,  0};
result["PDNS"]=new List<int>(){192  ,  168  ,  1  ,  1};
result["SDNS"]=new List<int>(){0  ,  0  ,  0  ,  0};
result["IPP"]=new List<int>(){9761};
result["DHCP"]=new List<int>(){0};
result["DMOD"]=new List<int>(){0};
result["MNOD"]=new List<int>(){1};
result["MDAL"]=new List<int>(){0};
result["HSM"]=new List<int>(){0  ,  0};
result["SWD"]=new List<int>(){0  ,  0};
result["HPO"]=new List<int>(){0  ,  0};
// HSAT is the longest list, with twenty-four entries. It is one twelve-value sequence written
// twice, so the first twelve values repeat exactly as the last twelve.
result["HSAT"]=new List<int>(){469  ,  128  ,  42  ,  298  ,  384  ,  213  ,  384  ,  42  ,  469  ,  213  ,  298  ,  128  ,  469  ,  128  ,  42  ,  298  ,  384  ,  213  ,  384  ,  42  ,  469  ,  213  ,  298  ,  128};
result["ZSMC"]=new List<int>(){0  ,  0  ,  0  ,  0  ,  0  ,  0};
// RPWB, RPGR and RPWD are single-element lists filled from constants. DFRPGEAR also supplies both
// entries of VPH above.
result["RPWB"]=new List<int>(){DFRPWHEELBASE};
result["RPDS"]=new List<int>(){40  ,  40};
result["RPGR"]=new List<int>(){DFRPGEAR};
result["RPWD"]=new List<int>(){DFRPWHEEL};

// The caller receives the only reference to this dictionary, since the class keeps no copy of it.
return result;
        }
    }
}
