using System.Collections.Generic;
using System.Linq;

// Logs Tab 
// Storage  Mode id="SMOD" SCSI= 0 SD=10 OTHER=50 FOR= 100
// Storage Pages to Use id="SCPR"  4096 Storage 4096 /3
// Storage Log Start Line ="SLL"
// Storage Log End Line ="SHL"
// Storage Log Home Line= "SHOME"
// STORAGE Log Start Line Address ="SLLA"
// Storage Log End Line Address ="SHLA"
// Scope Kill Trigger Minimum = "SKMIN"
// Scope Kill Trigger Maximum = "SKMAX"
// Scope Kill Trigger Center = "SKCTR"
// Scope Kill Trigger Use= "SKUSE"
// Scope Kill Trigger Deadband= "SKDB"
// Scope Kill Line = "SKLIN

namespace ConfigDefaultsReader
{
    /// <summary>
    /// Static holder of the factory defaults; it keeps no state, so every call to the builder
    /// yields new lists that callers may edit freely.
    /// </summary>
    public static partial class ConfigDefaults
    {
        // ConfigDefaults.cs holds these defaults, with the same values, for every piece of the class: these copies stay out of the build.
#if false
        /// <summary>
        /// sets the default wheelbase for the GVG
        /// </summary>
        private const int DFRPWHEELBASE = 60; // for gvg (old was next) 60 mm pg 12 of docs 0x3c.

        /// <summary>
        /// sets the default gear for the GVG
        /// </summary>
        private const int DFRPGEAR = 200; // copied other near
        /// <summary>
        /// sets the default wheel for the GVG
        /// </summary>
        private const int DFRPWHEEL = 20; // copied other near
        /// <summary>
        /// sets the default undervolt time 
        /// </summary>
        private const int DFUNDERVOLTLIMIT = 100; // A/D counts were 1024
#endif

        /// <summary>
        /// Builds a new dictionary on each call, with one entry per parameter code, and each value
        /// list holds one element per channel or field. Assigning through the indexer means a code
        /// written twice keeps only the later list and does not throw.
        /// </summary>
        public static Dictionary<string, List<int>> Getconfig_defaults_sbl1xxx()
        {
            Dictionary<string, List<int>> retval = new Dictionary<string, List<int>>();
            #region Board Config
            retval["BRUN"] = new List<int>() { 0 }; //In run mode (1), the SBL-1 has full control of the servo outputs. In Run
            retval["BKD"] = new List<int>() { 250 }; //Board kill delay
            // The trailing comma in a collection initializer adds nothing, so this list holds two
            // zeros, one per entry.
            retval["MXMD"] = new List<int>() { 0, 0, }; //Select how the kill is handled when the max temp is reached
            retval["CPRI"] = new List<int>() { 0, 1, 3 }; //CAN primary modes
            retval["EE"] = new List<int>() { 0 }; // Externally enabled?
            retval["STO"] = new List<int>() { 0 }; //send expanded telemetry string out the CAN bus
            retval["RWD"] = new List<int>() { 1000 }; //watchdog time in ms!!!
            retval["ECHOF"] = new List<int>() { 0 }; //echo flag
            retval["RSBR"] = new List<int>() { 0 }; //rs232 baud rate - 0-7 valid
            retval["RS485"] = new List<int>() { 1 }; //RS485 mode enables RS485 terminator (high),
            retval["ACS"] = new List<int>() { 1 }; //adc
            retval["AMS"] = new List<int>() { 1 }; //adc mode
            retval["CLIN"] = new List<int>() { 0 }; //Closed loop current
            retval["DFC"] = new List<int>() { 0 }; //Decoders factory configured
            retval["DOL"] = new List<int>() { 0 }; //Digital out limit counter
            retval["DINL"] = new List<int>() { 0 }; //Telem index of number of bytes+2 for current telemetry string
            retval["DOA"] = new List<int>() { 0, 0 }; //Digital output assoc
            // The six-element lists from here through APOL line up index by index, one per analog
            // input, so any new input must be added to every one of them to keep the lengths the
            // same.
            retval["DINA"] = new List<int>() { 0, 0, 0, 0, 0, 0, }; //Which telem in DINB use
            retval["AMIN"] = new List<int>() { 250, 250, 250, 250, 250, 250, }; //Minimum ADC as seen by user
            retval["AMAX"] = new List<int>() { 4750, 4750, 4750, 4750, 4750, 4750, }; //max ADC as seen by user
            // With AMIN 250 and AMAX 4750 the centre is (250 + 4750) / 2 = 2500, so moving either
            // end without this value leaves the centre off the midpoint.
            retval["ACTR"] = new List<int>() { 2500, 2500, 2500, 2500, 2500, 2500 }; //center ADC as seen by user
            retval["AMOD"] = new List<int>() { 0, 0, 0, 0, 0, 0 }; //ADC Mode
            retval["ADB"] = new List<int>() { 5, 5, 5, 5, 5, 5 }; //ADC deadband
            retval["ALIN"] = new List<int>() { 0, 0, 0, 0, 0, 0, }; //ADC association
            retval["AINA"] = new List<int>() { 0, 0, 0, 0, 0, 0 };
            retval["AMINA"] = new List<int>() { 0, 0, 0, 0, 0, 0, };
            retval["AMAXA"] = new List<int>() { 0, 0, 0, 0, 0, 0, };
            retval["APOL"] = new List<int>() { 0, 0, 0, 0, 0, 0 };
            // The PWM lists hold four entries each, one per pulse input. 1500 is the midpoint of
            // 1000 and 2000.
            retval["PMOD"] = new List<int>() { 0, 0, 0, 0 }; //pwm mode
            retval["PMIN"] = new List<int>() { 1000, 1000, 1000, 1000 }; //pwm min PW in us
            retval["PMAX"] = new List<int>() { 2000, 2000, 2000, 2000 }; //pwm max PW
            retval["PCTR"] = new List<int>() { 1500, 1500, 1500, 1500 }; //pwm center
            retval["PDB"] = new List<int>() { 5, 5, 5, 5 }; //PWM Deadband
            retval["PINA"] = new List<int>() { 0, 0, 0, 0 }; //PWM Association
            retval["PMAXA"] = new List<int>() { 0, 0, 0, 0 }; //PWM Max Association
            retval["PMINA"] = new List<int>() { 0, 0, 0, 0 }; //PWM Min Association
            retval["PLIN"] = new List<int>() { 0, 0, 0, 0 }; //PWM Linearity
            retval["PPOL"] = new List<int>() { 0, 0, 0, 0 }; //PWM polarity
            retval["PWMF"] = new List<int>() { 160 }; //PWM Freq
            retval["ALIM"] = new List<int>() { 750 }; //Board alarm limit
            retval["ATRIG"] = new List<int>() { 750 }; //Board alarm trigger time
            retval["ATGD"] = new List<int>() { 500 }; //Board alarm trigger duration
            retval["OVL"] = new List<int>() { 500 }; //Overvolt level
            retval["UVL"] = new List<int>() { DFUNDERVOLTLIMIT }; // Undervolt level //RtRP from measured data during testing
            retval["OTL"] = new List<int>() { 80 }; //Overtemp level
            retval["ATGA"] = new List<int>() { 0 };
            // The same constant of 100 is shared by MXPF, MXPR, ICAP, EPPR, CSRT, SSF and MPW, so
            // editing DFUNDERVOLTLIMIT changes all of them together, not only an undervolt value.
            retval["MXPF"] = new List<int>() { DFUNDERVOLTLIMIT }; //pwr foldback rate
            retval["MXPR"] = new List<int>() { DFUNDERVOLTLIMIT }; //pwr recovery rate
            retval["THLD"] = new List<int>() { 1 }; //Thermal curve stepping
            retval["CLERD"] = new List<int>() { 2 }; //closed loop error display
            retval["MMOD"] = new List<int>() { 0 }; //Motor mode
            retval["MAC"] = new List<int>() { 20000 }; //motor acceleration
            retval["MDEC"] = new List<int>() { 20000 }; //motor deceleration
            retval["EDEC"] = new List<int>() { 20000 }; //emergency stop deceleration
            retval["MXTRN"] = new List<int>() { 10000 }; //maximum turning rate of the steering
            retval["MVEL"] = new List<int>() { 1000 }; //motor velocity for m mode
            retval["MXRPM"] = new List<int>() { 1000 };
            retval["MNRPM"] = new List<int>() { 0 }; //mnrpm
            retval["KP"] = new List<int>() { 2000000 }; //velocity pid gains
            retval["KI"] = new List<int>() { 2000000 };
            retval["KD"] = new List<int>() { 0 };
            retval["PIDM"] = new List<int>() { 0 }; //attached position pid scale
            retval["ICAP"] = new List<int>() { DFUNDERVOLTLIMIT }; //clamp value for integrator
            // KPF and KIF hold two gains each, whereas KP, KI and KD above hold one.
            retval["KPF"] = new List<int>() { 500000, 500000, }; //motor position pid gains
            retval["KIF"] = new List<int>() { 500000, 500000, };
            retval["TID"] = new List<int>() { 0 }; //iterm deadband
            retval["SMPT"] = new List<int>() { 19 }; //position line used for drive shaft feedback
            retval["SPOL"] = new List<int>() { 1 }; //sensor polarity
            retval["OVH"] = new List<int>() { 50 }; //over temp history digital filter over 1199
            retval["MLX"] = new List<int>() { 0 }; //melexis ir sensor
            retval["BHOME"] = new List<int>() { 0 }; //brk open limit switch
            // The brake limits are symmetric about zero, at -20000 and +20000, and ELL and EHL use
            // the same range.
            retval["BLL"] = new List<int>() { -20000 }; //brk lower limit
            retval["BHL"] = new List<int>() { 20000 }; //brake upper limit 
            retval["BZPW"] = new List<int>() { 50 }; //brake zero perturbation window
            retval["BPOL"] = new List<int>() { 2 }; //brake feedback polarity
            retval["BLFB"] = new List<int>() { 0 }; //brake line number for feedback
            retval["BLSTD"] = new List<int>() { 2 }; //brake limit switch to use
            retval["BLLA"] = new List<int>() { 0 }; //brake lower limit adc
            retval["BHLA"] = new List<int>() { 0 }; //brake upper limit adc
            retval["BMOD"] = new List<int>() { 0 }; //merit mode
            retval["BADJ"] = new List<int>() { 0 }; //arm command adjust 0 = no adjust
            retval["BADV"] = new List<int>() { 0 }; //kill advance location
            retval["BFBK"] = new List<int>() { 1 }; //false brk argem filter
            retval["HEOF"] = new List<int>() { 0 }; //estop off, 0 = normal
            retval["ELL"] = new List<int>() { -20000 }; //attached lower limit
            retval["EHL"] = new List<int>() { 20000 }; //attached upper limit
            retval["EHOME"] = new List<int>() { 0 }; //pg 11 of ref
            retval["EPPR"] = new List<int>() { DFUNDERVOLTLIMIT }; //estop pos pid rate, was 100
            retval["EMOD"] = new List<int>() { 0 }; //estop mode, 0 = normal
            retval["ELLA"] = new List<int>() { 0 }; //atached lower limit ADC
            retval["EHLA"] = new List<int>() { 0 }; //atached upper limit ADC
            // The steering and skid codes from SMOD to SKLIN map to empty lists, not to missing
            // keys, so a lookup by key succeeds but indexing element 0 throws
            // ArgumentOutOfRangeException; callers must check Count before reading.
            retval["SMOD"] = new List<int>(); //steering mode match values from chart
            // 4096 is one element, the only storage code here that has a value.
            retval["SCPR"] = new List<int>() { 4096 }; //STORAGE (SCPR) = Page: 0x1000 (4096) = 0x4096 / 4 Values: =
            retval["SLL"] = new List<int>(); //steering lower limit
            retval["SHL"] = new List<int>(); //steering upper limit
            retval["SHOME"] = new List<int>(); //steering zero
            retval["SLLA"] = new List<int>(); //steering lower limit adc
            retval["SHLA"] = new List<int>(); //steering upper limit adc
            retval["SKMIN"] = new List<int>(); //skid k minimum 
            retval["SKMAX"] = new List<int>(); //skid k maximum
            retval["SKCTR"] = new List<int>(); // skid k center
            retval["SKUSE"] = new List<int>(); // skid use
            retval["SKDB"] = new List<int>(); // skid deadband
            retval["SKLIN"] = new List<int>(); // skid line
            retval["CHB"] = new List<int>() { 0 }; //CAN Heartbeat
            retval["CSRT"] = new List<int>() { DFUNDERVOLTLIMIT }; //can stat rate!!! was 1000
            // The CAN telemetry lists hold four slots each, and CTPS and CTT must stay the same
            // length.
            retval["CTPS"] = new List<int>() { 0, 0, 0, 0 }; //can telem period scale
            retval["CTT"] = new List<int>() { 255, 255, 255, 255 }; //combine twist telem
            retval["CEN"] = new List<int>() { 0 }; //CAN Enable no longer used
            retval["CNOD"] = new List<int>() { 1 }; //CAN node
            retval["CBR"] = new List<int>() { 3 }; //CAN Baud Rate now can mnl
            retval["CAS"] = new List<int>() { 0 }; //CAN Arm Status
            retval["CLSN"] = new List<int>() { 4 }; //CAN limit switch now is can left switch no
            retval["FSA"] = new List<int>() { 0 }; //freespace active off for they are not using it
            retval["SCRO"] = new List<int>() { 0 };//steering control reverse origination 
            retval["MDIR"] = new List<int>() { 0 }; //motor direction sets the motor direction 
            retval["SSP"] = new List<int>() { 0 };
            retval["SST"] = new List<int>() { 0 }; //steering stroke sets the steering stroke 
            retval["BECC"] = new List<int>() { 0 }; // 0 = expanded telemetry, 1 = ECC telemetry string
            retval["SVT"] = new List<int>() { 1000 }; //status valid time minimum time of no faults or crashes before warning flashes
            retval["SSV"] = new List<int>() { 40 };
            retval["SSF"] = new List<int>() { DFUNDERVOLTLIMIT };
            // VPH and RPGR both take DFRPGEAR (200), so a change to that constant shifts both
            // parameters at once.
            retval["VPH"] = new List<int>() { DFRPGEAR }; //gear ratio
            retval["MXS"] = new List<int>() { 50 }; //max speed
            retval["MPW"] = new List<int>() { DFUNDERVOLTLIMIT }; //max pos pid rate
            retval["RFC"] = new List<int>() { 10 }; //rfoffcount for free spin test
            retval["IRR"] = new List<int>() { 20000 }; //IMU rotation rate
            retval["ILR"] = new List<int>() { 10 }; //IMU log rate
            retval["ILLR"] = new List<int>() { 10 }; //IMU low log rate
            retval["ILM"] = new List<int>() { 10 }; //IMU log time
            retval["WMOD"] = new List<int>() { 0 }; //wifi mode
            retval["IPA"] = new List<int>() { 192, 168, 1, DFRPWHEEL };
            retval["GWA"] = new List<int>() { 192, 168, 1, 1 };
            retval["SBM"] = new List<int>() { 255, 255, 255, 0 };
            retval["PDNS"] = new List<int>() { 192, 168, 1, 1 };
            retval["SDNS"] = new List<int>() { 0, 0, 0, 0 };
            retval["IPP"] = new List<int>() { 9761 };
            retval["DHCP"] = new List<int>() { 0 };
            retval["DMOD"] = new List<int>() { 0 };
            retval["MNOD"] = new List<int>() { 1 };
            retval["MDAL"] = new List<int>() { 0 };//motor driver alarm level
            retval["HSM"] = new List<int>() { 0 };
            retval["SWD"] = new List<int>() { 0 };// shut wifi OFF when we are armed
            retval["HPO"] = new List<int>() { 0 }; // Upper power output (upper = 1, lower = 0)
            // Literals with a leading zero, such as 042, are plain decimal in C#, not octal, so
            // they hold 42.
            retval["HSAT"] = new List<int>() { 469, 128, 042, 298, 384, 213, 384, 042, 469, 213, 298, 128 }; // Histogram saturation level (binary bitmap)
            // Three entries, all zero.
            retval["ZSMC"] = new List<int>() { 0, 0, 0 }; // Zero SMC (this value is a config and not in SMC files)
            retval["RPWB"] = new List<int>() { DFRPWHEELBASE };//Set the wheel base distance in mm
            // Two entries, drive first and steer second.
            retval["RPDS"] = new List<int>() { 40, 40 }; //Set the Drive and Steer gear ratio for the spin to gear ratio
            retval["RPGR"] = new List<int>() { DFRPGEAR };//Set the angle of the wheel when gear value is used.
            retval["RPWD"] = new List<int>() { DFRPWHEEL };//Set the angle of the wheel when PAngle is used
            #endregion
            // Returns the dictionary itself, with no copy kept here.
            return retval;
        }
    }
}
