/*
 * Supplies default controller configuration tables, each a dictionary from a short parameter code
 * to a list of integers. GetDefaults takes a board name, tests it against an ordered chain of
 * case-insensitive substring patterns, and calls the family builder for the first pattern that
 * matches. It returns null when no pattern matches. The family builders below all forward to
 * Getconfig_defaults, which builds a fresh table on each call, so a caller can edit the returned
 * lists without affecting later calls. A few table entries take their values from the private
 * constants at the top of the class.
 */
using System.Collections.Generic;
using System.Text.RegularExpressions;

namespace ConfigDefaultsReader {
    public static partial class ConfigDefaults {
        // Defaults of new parameters
        private const int DFECHO = 0; // Echo
        /// <summary>
        /// These hold the same values as the ECHOF (0) and RS485 (1) literals in
        /// Getconfig_defaults, but the table uses the literals, so changing these constants does
        /// not change those entries.
        /// </summary>
        private const int DFRS485ENABLE = 1; // RS485ENABLE

        // Potential Molex Location
        private const int HALL_ON_MOLEX = 0;
        private const int ENCODER_ON_MOLEX = 1;
        /// <summary>
        /// DEF_MOLEX follows HALL_ON_MOLEX and is therefore 0; pointing it at ENCODER_ON_MOLEX
        /// would make it 1.
        /// </summary>
        private const int DEF_MOLEX = HALL_ON_MOLEX;

        // Hall and encoder defaults
        private const int DFRPWHEELBASE = 60;
        /// <summary>
        /// DFRPWHEELBASE, DFRPGEAR and DFRPWHEEL supply RPWB (60), RPGR (200) and RPWD (20) in
        /// Getconfig_defaults, so editing them changes those defaults for every family that
        /// forwards there.
        /// </summary>
        private const int DFRPGEAR = 200;
        /// <summary>
        /// DFRPWHEEL is also used as the fourth element of the IPA list, so changing it changes
        /// that entry as well.
        /// </summary>
        private const int DFRPWHEEL = 20;
        /// <summary>
        /// The front and rear distances both start at 40, so the default is symmetric.
        /// </summary>
        private const int DFRPSENSORDIST_FRONT = 40;
        private const int DFRPSENSORDIST_REAR = 40;

        // PIM config
        private const int ANAMODE = 2;
        private const int NOMODE = 3;

        // Has Spektrum Defaults
        private const int HASSPEKTRUM_SPKMODE = 2;
        /// <summary>
        /// Each of these mode values is one higher than its counterpart without Spektrum (ANAMODE 2
        /// becomes 3, NOMODE 3 becomes 4), with SPKMODE taking 2.
        /// </summary>
        private const int HASSPEKTRUM_ANAMODE = 3;
        private const int HASSPEKTRUM_NOMODE = 4;

        /// <summary>
        /// Every MUL_ constant in this class equals int.MinValue, so their values cannot tell them
        /// apart.
        /// </summary>
        private const int MUL_PIM_UNUSED = int.MinValue;
        private const int MUL_DFPINCFG = int.MinValue;

        // Voltage defaults
        private const int DFUNDERVOLTLIMIT = 100;
        /// <summary>
        /// There are three under-voltage defaults: a general value of 100 and family-specific
        /// values of 350 and 190.
        /// </summary>
        private const int DFUNDERVOLTLIMIT_GBL1XXX = 350;
        private const int DFUNDERVOLTLIMIT_GDC1XXX = 190;

        // FOC Defaults
        private const int DFFOCPROPGAIN = 500000;
        private const int DFFOCINTGAIN = 500000;
        private const int DFFOCPROPGAINTORQUE = 500000;
        private const int DFFOCINTGAINTORQUE = 500000;
        /// <summary>
        /// The NEW_PID_FOC variants are much smaller than the 500000 defaults above them, and their
        /// torque gains are 0.
        /// </summary>
        private const int DFFOCPROPGAIN_NEW_PID_FOC = 3000;
        private const int DFFOCINTGAIN_NEW_PID_FOC = 300000;
        private const int DFFOCPROPGAINTORQUE_NEW_PID_FOC = 0;
        private const int DFFOCINTGAINTORQUE_NEW_PID_FOC = 0;

        // Default Motor Configuration Options
        private const int PIM_UNUSED = 0x00;
        /// <summary>
        /// PIM_UNUSED and DFPINCFG are both 0.
        /// </summary>
        private const int DFPINCFG = 0x00;

        // Default Current and Limits
        private const int MUL_DFMINPOWER = int.MinValue;
        /// <summary>
        /// This group also uses int.MinValue throughout.
        /// </summary>
        private const int MUL_DFISD = int.MinValue;
        private const int MUL_DFRR = int.MinValue;
        private const int MUL_DFLR = int.MinValue;
        private const int MUL_DFLLR = int.MinValue;
        private const int MUL_DFLM = int.MinValue;

        // Encoder (Hall) Motor Parameters
        private const int MUL_DFHALLSENSORMAP = int.MinValue;
        private const int MUL_DFSWAPWINDINGS = int.MinValue;
        private const int MUL_DFHALLPOSITION = int.MinValue;
        private const int MUL_DFHSANGLETABLE = int.MinValue;
        private const int MUL_DFSINCOSCALIBRATION = int.MinValue;

        // FOC Current Loop PID Gains
        private const int MUL_DFFOCPROPGAIN = int.MinValue;
        private const int MUL_DFFOCINTGAIN = int.MinValue;

        // Default Configuration Options for Analogue and PWM port
        private const int AIM_REL_VOLT = 2;
        private const int PIM_DUTYCYCLEMODE = 3;
        private const int MUL_DFAINMODECFG = int.MinValue;
        private const int MUL_DFAINCFCFG = int.MinValue;
        private const int MUL_DFMDIRECTION = int.MinValue;
        //------------------------------------------------------
        public static Dictionary<string, List<int>> GetDefaults(string boardName) {
            // Each pattern is an unanchored contains test, and the first match wins, so order
            // matters. For example, "RGDC1xxx" also contains "GDC1", but the RGDC1 test comes
            // first, so it gets the rgdc1 builder. "HBL2360A" matches HBL2 followed later by an A
            // (in either case) and goes to f3_hbl2xxx, while "HBL1650" falls through to the
            // broader HBL test. FSM2 shares the FBL2 builder and KSM1 shares the KBL1 builder. A
            // null boardName makes Regex.IsMatch throw ArgumentNullException.
            if(Regex.IsMatch(boardName, ".*FBL2.*", RegexOptions.IgnoreCase)) return Getconfig_defaults_fbl2xxx();
            else if(Regex.IsMatch(boardName, ".*FDC3.*", RegexOptions.IgnoreCase)) return Getconfig_defaults_fdc3xxx();
            else if(Regex.IsMatch(boardName, ".*FIM2.*", RegexOptions.IgnoreCase)) return Getconfig_defaults_fim2xxx();
            else if(Regex.IsMatch(boardName, ".*FNB2.*", RegexOptions.IgnoreCase)) return Getconfig_defaults_fnb2xxx();
            else if(Regex.IsMatch(boardName, ".*FSM2.*", RegexOptions.IgnoreCase)) return Getconfig_defaults_fbl2xxx();
            else if(Regex.IsMatch(boardName, ".*GBL2.*", RegexOptions.IgnoreCase)) return Getconfig_defaults_gbl2xxx();
            else if(Regex.IsMatch(boardName, ".*RGDC1.*", RegexOptions.IgnoreCase)) return Getconfig_defaults_rgdc1xxx();
            else if(Regex.IsMatch(boardName, ".*GDC1.*", RegexOptions.IgnoreCase)) return Getconfig_defaults_gdc1xxx();
            else if(Regex.IsMatch(boardName, ".*GDC3.*", RegexOptions.IgnoreCase)) return Getconfig_defaults_gdc3xxx();
            else if(Regex.IsMatch(boardName, ".*GIM2.*", RegexOptions.IgnoreCase)) return Getconfig_defaults_gim2xxx();
            else if(Regex.IsMatch(boardName, ".*HBL2.*A.*", RegexOptions.IgnoreCase)) return Getconfig_defaults_f3_hbl2xxx();
            else if(Regex.IsMatch(boardName, ".*HBL.*", RegexOptions.IgnoreCase)) return Getconfig_defaults_hxxxxx();
            else if(Regex.IsMatch(boardName, ".*HDC.*", RegexOptions.IgnoreCase)) return Getconfig_defaults_hxxxxx();
            else if(Regex.IsMatch(boardName, ".*HIM2.*", RegexOptions.IgnoreCase)) return Getconfig_defaults_f3_him2xxx();
            else if(Regex.IsMatch(boardName, ".*KBL1.*", RegexOptions.IgnoreCase)) return Getconfig_defaults_kbl1xxx();
            else if(Regex.IsMatch(boardName, ".*KSM1.*", RegexOptions.IgnoreCase)) return Getconfig_defaults_kbl1xxx();
            else if(Regex.IsMatch(boardName, ".*MBL1.*", RegexOptions.IgnoreCase)) return Getconfig_defaults_mbl1xxx();
            else if(Regex.IsMatch(boardName, ".*MDC1.*", RegexOptions.IgnoreCase)) return Getconfig_defaults_mdc14xx();
            else if(Regex.IsMatch(boardName, ".*MDC2.*", RegexOptions.IgnoreCase)) return Getconfig_defaults_mdc2xxx();
            else if(Regex.IsMatch(boardName, ".*RGBL1.*", RegexOptions.IgnoreCase)) return Getconfig_defaults_rgbl1xxx();
            else if(Regex.IsMatch(boardName, ".*RGIM1.*", RegexOptions.IgnoreCase)) return Getconfig_defaults_rgim1xxx();
            else if(Regex.IsMatch(boardName, ".*SBL1.*", RegexOptions.IgnoreCase)) return Getconfig_defaults_sbl1xxx();
            else if(Regex.IsMatch(boardName, ".*SBL2.*", RegexOptions.IgnoreCase)) return Getconfig_defaults_sbl2xxx();
            else if(Regex.IsMatch(boardName, ".*SDC2.*", RegexOptions.IgnoreCase)) return Getconfig_defaults_sdc2xxx();
            else if(Regex.IsMatch(boardName, ".*SDC3.*", RegexOptions.IgnoreCase)) return Getconfig_defaults_sdc3xxx();
            else if(Regex.IsMatch(boardName, ".*SIM2.*", RegexOptions.IgnoreCase)) return Getconfig_defaults_sim2xxx();
            else if(Regex.IsMatch(boardName, ".*VBL.*", RegexOptions.IgnoreCase)) return Getconfig_defaults_vxxxxx();
            else if(Regex.IsMatch(boardName, ".*VDC.*", RegexOptions.IgnoreCase)) return Getconfig_defaults_vxxxxx();
            else if(Regex.IsMatch(boardName, ".*XDC2.*", RegexOptions.IgnoreCase)) return Getconfig_defaults_xdc2xxx();
            else return null;
        }

        /// <summary>
        /// This builds the board-independent table that all forwarding family builders return. Each
        /// call allocates a new dictionary and new lists, so results from separate calls share no
        /// state.
        /// </summary>
        public static Dictionary<string, List<int>> Getconfig_defaults() {
            // Most entries hold one value. MXMD holds two, and IPA, GWA, SBM, PDNS and SDNS hold
            // four values each, in dotted-address order (for example, GWA is 192, 168, 1, 1).
            // RPWB, RPGR and RPWD come from constants.
            return new Dictionary<string, List<int>>() {
                { "BRUN", new List<int>{ 0 } },
                { "BKD", new List<int>{ 250 } },
                { "MXMD", new List<int>{ 0,  0 } },
                { "EE", new List<int>{ 0 } },
                { "STO", new List<int>{ 0 } },
                { "RWD", new List<int>{ 1000 } },
                { "ECHOF", new List<int>{ 0 } },
                { "RSBR", new List<int>{ 0 } },
                { "RS485", new List<int>{ 1 } },
                { "ACS", new List<int>{ 1 } },
                { "AMS", new List<int>{ 1 } },
                { "DOL", new List<int>{ 0 } },
                { "DINL", new List<int>{ 0 } },
                { "OTL", new List<int>{ 80 } },
                { "THLD", new List<int>{ 1 } },
                { "SMPT", new List<int>{ 19 } },
                { "MLX", new List<int>{ 0 } },
                { "SCRO", new List<int>{ 0 } },
                { "WMOD", new List<int>{ 0 } },
                { "IPA", new List<int>{ 192, 168, 1, DFRPWHEEL } },
                { "GWA", new List<int>{ 192, 168, 1, 1 } },
                { "SBM", new List<int>{ 255, 255, 255, 0 } },
                { "PDNS", new List<int>{ 192, 168, 1, 1 } },
                { "SDNS", new List<int>{ 0, 0, 0, 0 } },
                { "IPP", new List<int>{ 9761 } },
                { "DHCP", new List<int>{ 0 } },
                { "DMOD", new List<int>{ 0 } },
                { "MNOD", new List<int>{ 1 } },
                { "MDAL", new List<int>{ 0 } },
                { "RPWB", new List<int>{ DFRPWHEELBASE } },
                { "RPGR", new List<int>{ DFRPGEAR } },
                { "RPWD", new List<int>{ DFRPWHEEL } }
            };
        }

        /// <summary>
        /// No table of their own is held for these families; they get the board-independent defaults.
        /// </summary>
        public static Dictionary<string, List<int>> Getconfig_defaults_f3_hbl2xxx() { return Getconfig_defaults(); }
        /// <summary>
        /// Like the method above, this returns a fresh copy of the shared table, so families that
        /// forward here differ only in name.
        /// </summary>
        public static Dictionary<string, List<int>> Getconfig_defaults_f3_him2xxx() { return Getconfig_defaults(); }
        /// <summary>
        /// GetDefaults sends both FBL2 and FSM2 names here.
        /// </summary>
        public static Dictionary<string, List<int>> Getconfig_defaults_fbl2xxx() { return Getconfig_defaults(); }
        public static Dictionary<string, List<int>> Getconfig_defaults_fdc3xxx() { return Getconfig_defaults(); }
        public static Dictionary<string, List<int>> Getconfig_defaults_fim2xxx() { return Getconfig_defaults(); }
        public static Dictionary<string, List<int>> Getconfig_defaults_fnb2xxx() { return Getconfig_defaults(); }
        /// <summary>
        /// GetDefaults sends HDC names here, and HBL names unless they match the more specific
        /// HBL2-then-A pattern first.
        /// </summary>
        public static Dictionary<string, List<int>> Getconfig_defaults_hxxxxx() { return Getconfig_defaults(); }
        public static Dictionary<string, List<int>> Getconfig_defaults_rgbl1xxx() { return Getconfig_defaults(); }
        /// <summary>
        /// This builder is reached only because the RGDC1 test precedes the GDC1 test in
        /// GetDefaults.
        /// </summary>
        public static Dictionary<string, List<int>> Getconfig_defaults_rgdc1xxx() { return Getconfig_defaults(); }
        public static Dictionary<string, List<int>> Getconfig_defaults_rgim1xxx() { return Getconfig_defaults(); }
        public static Dictionary<string, List<int>> Getconfig_defaults_sbl2xxx() { return Getconfig_defaults(); }
        public static Dictionary<string, List<int>> Getconfig_defaults_sdc2xxx() { return Getconfig_defaults(); }
        public static Dictionary<string, List<int>> Getconfig_defaults_sdc3xxx() { return Getconfig_defaults(); }
        /// <summary>
        /// GetDefaults sends SIM2 names here, and the result is the same shared table as every
        /// other forwarding builder.
        /// </summary>
        public static Dictionary<string, List<int>> Getconfig_defaults_sim2xxx() { return Getconfig_defaults(); }
    }
}
