using System.Collections.Generic;

namespace ConfigDefaultsReader
{
    /// <summary>
    /// Configdefaults static class for one instance of gdc1xxx, one gdc3xxx variant, also 
    /// not a part of configdefaults but rpwheels are put in for the tracked robot
    /// </summary>
    public static partial class ConfigDefaults
    {
        // ConfigDefaults.cs holds these defaults, with the same values, for every piece of the class: these copies stay out of the build.
#if false
        //default Rpwheel parameters and undervoltage trip limits for gdc1xxx and gdc3xxx
        private const int DFRPWHEELBASE = 60;
        /// <summary>
        /// Gear ratio default for the RPGR entry in both tables. Both tables read this one
        /// constant, so changing it changes the defaults for both controller families together.
        /// </summary>
        private const int DFRPGEAR = 200;
        /// <summary>
        /// Wheel default for the RPWD entry in both tables. Several other entries in both tables
        /// also read this constant, so search for every use before changing it.
        /// </summary>
        private const int DFRPWHEEL = 20;
        /// <summary>
        /// This constant is the single value for UVL in the gdc3xxx table. It is also the value for
        /// many other entries in both tables, including MXPF, MXPR, ICAP, EPPR and CSRT. Changing
        /// it moves all of those defaults at once, in both families.
        /// </summary>
        private const int DFUNDERVOLTLIMIT = 100;
        /// <summary>
        /// This constant is used only for UVL in the gdc1xxx table. It keeps that family's under
        /// voltage default separate from the shared constant above, so either can change without
        /// touching the other.
        /// </summary>
        private const int DFUNDERVOLTLIMIT_GDC1XXX = 190;
#endif

        /// <summary>
        /// gdcxxx00xxxxx.cfg
        /// </summary>
        /// <returns>gdc1xxx defaults</returns>
        public static Dictionary<string, List<int>> Getconfig_defaults_gdc1xxx()
        {
            // Each call builds a new dictionary with new lists, so a caller can edit the result
            // without changing later calls or the other family's table. A key may appear only
            // once, because the collection initializer calls Add and throws ArgumentException on a
            // duplicate key when the method runs. List length sets how many values a code carries.
            // Single channel codes hold one value, and two channel codes such as PMIN or ELL hold
            // one per channel, for example {1000, 1000}. Address style codes such as IPA, GWA,
            // SBM, PDNS and SDNS hold four octets. An empty list means the code is listed with no
            // default value, and callers must handle a count of zero instead of indexing element
            // 0. Pulse defaults keep PMIN < PCTR < PMAX (1000 < 1500 < 2000). Analog defaults keep
            // AMIN < ACTR < AMAX (250 < 2500 < 4750), with the center exactly halfway: (250 +
            // 4750) / 2 = 2500. Keep these orderings when editing, so that the center always sits
            // between the limits.
            return new Dictionary<string, List<int>>
            {
                {"BRUN", new List<int>(){0}}, //brown out ignore voltage setting
                {"BKD", new List<int>(){250}},   //battery kill stop voltage
                {"MXMD", new List<int>(){0, 0}},
                {"CPRI", new List<int>(){0, 1, 3}},   //channel operation
                {"EE", new List<int>(){0}},           //encoder error
                {"STO", new List<int>(){0}},          //stall timeout
                {"RWD", new List<int>(){1000}},       //radiowatchdog
                {"ECHOF", new List<int>(){0}},        //echo off
                {"RSBR", new List<int>(){0}},         //remote channel baud rate
                {"RS485", new List<int>(){1}},        //rs422/485 mode               
               
                //analog inputs
                {"ACS", new List<int>(){1}},   //analog channel selection
                {"AMS", new List<int>(){1}},   //analog monitoring scaler
                {"CLIN", new List<int>(){0}},  //calibration

                //digital io configuration
                {"DFC", new List<int>(){0}},   //digital fault condition                
                {"DOL", new List<int>(){0}},   //digital out logic level
                {"DINL", new List<int>(){0}},  //digital in logic level
                {"DOA", new List<int>(){0}},   //digital outputs active
                {"DINA", new List<int>(){0, 0, 0, 0, 0}}, // dinactive, digital inputs active

                //analog inputs configuration
                {"AMIN", new List<int>(){250}},     //analog minimum
                {"AMAX", new List<int>(){4750}},    //analog maximum
                {"ACTR", new List<int>(){2500}},    //analog center
                {"AMOD", new List<int>(){0}},       //analog mode
                {"ADB", new List<int>(){5}},        //analog deadband
                {"ALIN", new List<int>(){0}},       //analoglin
                {"AINA", new List<int>(){0}},       //analog inputs active
                {"AMINA", new List<int>(){0}},      //analog minimum active
                {"AMAXA", new List<int>(){0}},      //analog maximum active
                {"APOL", new List<int>(){0}},       //analog encoder polarity

                //pwminit
                {"PMOD", new List<int>(){0, 0}},        //pulse input mode
                {"PMIN", new List<int>(){1000, 1000}}, //pulse min
                {"PMAX", new List<int>(){2000, 2000}}, //pulse max
                {"PCTR", new List<int>(){1500, 1500}}, //pulse center 
                {"PDB", new List<int>(){5, 5}},         //pulse deadband
                {"PINA", new List<int>(){0, 0}},        //pulse input active
                {"PMAXA", new List<int>(){0, 0}},       //pulse max active
                {"PMINA", new List<int>(){0, 0}},       //plse min active
                {"PLIN", new List<int>(){0, 0}},        //pulse linearity
                {"PPOL", new List<int>(){0, 0}},        //pulse polarity
                {"PWMF", new List<int>(){160}},        //pwm frequency

                //battery monitor configuration
                {"ALIM", new List<int>(){750}},  //alarm limit
                {"ATRIG", new List<int>(){750}}, //alarm trip
                {"ATGD", new List<int>(){500}},  //alarm trigger delay
                {"OVL", new List<int>(){500}},   //over voltage limit              
                {"UVL", new List<int>(){DFUNDERVOLTLIMIT_GDC1XXX}},   //under voltage limit
                {"OTL", new List<int>(){80}},    //over temperature limit
                {"ATGA", new List<int>(){0}},    //alarm trigger active, flag

                //motor configuration 
                {"MXPF", new List<int>(){DFUNDERVOLTLIMIT}},   //max power forward
                {"MXPR", new List<int>(){DFUNDERVOLTLIMIT}},   //max power reverse
                {"THLD", new List<int>(){1}},   //transitions to high duration
                {"CLERD", new List<int>(){2}},  //close loop error response delay
                {"MMOD", new List<int>(){0}},   //foc motor mode
                {"MAC", new List<int>(){20000}},  // max acceleration
                {"MDEC", new List<int>(){20000}}, // max decceleration
                {"EDEC", new List<int>(){20000}}, // emergency decceleration
                {"MXTRN", new List<int>(){10000}},        // max turn rate
                {"MVEL", new List<int>(){1000}},        // max vel
                {"MXRPM", new List<int>(){1000}},      // max rpm
                {"MNRPM", new List<int>(){0}},         // min rpm

                //close loop gains
                {"KP", new List<int>(){2000000}},
                {"KI", new List<int>(){2000000}},   //spin ki up
                {"KD", new List<int>(){0}},
                {"PIDM", new List<int>(){0}},       //pid mode

                //general performance
                {"ICAP", new List<int>(){DFUNDERVOLTLIMIT}},   // curent cap

                //spin/monitor output filter
                {"KPF", new List<int>()},
                {"KIF", new List<int>()},
                {"TID", new List<int>()},

                //serial/ethernet options
                {"SMPT", new List<int>(){19}},     //serial monitoring protocol          
                {"SPOL", new List<int>()},         //serial monitoring protocol
                {"OVH", new List<int>(){50}},       //output velocity filter high

                //mux operation
                {"MLX", new List<int>(){0}},      //mux  

                //boot operating mode 
                {"BHOME", new List<int>()},         //boot home
                {"BLL", new List<int>()},           //boot low limit
                {"BHL", new List<int>()},           //boot high limit
                { "BZPW", new List<int>()},         //boot zero pulse width
                {"BPOL", new List<int>()},        //boot polarity

                {"BLFB", new List<int>()},             //boot low limit fallback
                {"BLSTD", new List<int>(){2}},            //boot low limit stall duration

                //boot limit adjustment
                {"BLLA", new List<int>()},      //boot low limite adjust
                {"BHLA", new List<int>()},      //boot high limit adjust
                {"BMOD", new List<int>()},      //boot mode
                {"BADJ", new List<int>()},        //boot adjust enabled
                {"BADV", new List<int>()},          //boot advanced settings
                {"BFBK", new List<int>()},      //boot force bootmode

                //HOME tune feature
                {"HEOF", new List<int>()},      //home elevation offset

                 //elevation control parameters
                {"ELL", new List<int>(){-20000, -20000}},    //elevation low limit
                {"EHL", new List<int>(){20000, 20000}},     //elevation high limit
                {"EHOME", new List<int>(){0, 0}},             //elevation home
                {"EPPR", new List<int>(){DFUNDERVOLTLIMIT, DFUNDERVOLTLIMIT}},     //elevation max power reverse
                {"EMOD", new List<int>(){0, 0}},       //elevation mode
                {"ELLA", new List<int>(){0, 0}},          //elevation low limit adjust
                {"EHLA", new List<int>(){0, 0}},      //elevation high limit adjust 

                //steer operating mode
                {"SMOD", new List<int>()},      //steer mode
                {"SCPR", new List<int>()},       //steer cpr
                {"SLL", new List<int>()},            //steer low limit
                {"SHL", new List<int>()},            //steer high limit
                {"SHOME", new List<int>()},             //steer home
                {"SLLA", new List<int>()},      //steer low limit adjustment
                {"SHLA", new List<int>()},      //steer high limit adjustment
                {"SKMIN", new List<int>()},     //steerk min
                {"SKMAX", new List<int>()},     //steer kmax
                {"SKCTR", new List<int>()},       //steer k center
                {"SKUSE", new List<int>()},     //steer kuse
                {"SKDB", new List<int>()},      //steer kdeadband
                {"SKLIN", new List<int>()},         //steer klinearity

                //status behavior
                {"CHB", new List<int>(){0}},    //channel heartbeat bit
                {"CSRT", new List<int>(){DFUNDERVOLTLIMIT}},   //current stat response threshold
                {"CTPS", new List<int>(){0, 0, 0, 0}},  //charge state protocol setting
                {"CTT", new List<int>(){255, 255, 255, 255}}, //charge target threshold
                {"CEN", new List<int>(){0}},   //charge enable
                {"CNOD", new List<int>(){1}},  //charge number of devices
                {"CBR", new List<int>(){3}},   //charge battery ratio
                {"CAS", new List<int>(){0}},   //charge active server
                {"CLSN", new List<int>(){4}},  //can local serial number

                {"FSA", new List<int>(){0}},                        //foldback speed assert flag
               
                {"SCRO", new List<int>(){0}},   //serial communication response output             
                {"MDIR", new List<int>(){0}},   //motor direction scale vel

                {"SSP", new List<int>()},           //analog saturation +

                {"SST", new List<int>()},               //analog saturation time gdc0400

                //runtime receiveui
                {"BECC", new List<int>()},      //battery error cutback
                {"SVT", new List<int>()},           //status update timeout
                {"SSV", new List<int>()},               //serial timeout value

                //gdc0300
                {"SSF", new List<int>()},              //turret signal filter

                //gdc0600
                {"VPH", new List<int>()},           //voltage priority high
     
                {"MXS", new List<int>()},               //max speed forward

                {"MPW", new List<int>()},               //manual pulse width (0300 -> 500ms, 0301 -> 500ms, 0302 -> 500ms)

                {"RFC", new List<int>()},

                //ir sensor signal
                {"IRR", new List<int>()},  //ir reverse polarity
                {"ILR", new List<int>()},  //ir look back range
                {"ILLR", new List<int>()},  //ir look low range
                {"ILM", new List<int>()},  //ir look mode

                //wireless ethernet mode
                {"WMOD", new List<int>(){0}},   //wireless mode

                //robot ip address assignment
                {"IPA", new List<int>(){192, 168, 1, DFRPWHEEL}},        //robot ip address
                {"GWA", new List<int>(){192, 168, 1, 1}},        //gateway address
                {"SBM", new List<int>(){255, 255, 255, 0}},        //subnet mask
                {"PDNS", new List<int>(){192, 168, 1, 1}},        //primary dns server address
                {"SDNS", new List<int>(){0, 0, 0, 0}},        //secondary dns server address
                {"IPP", new List<int>(){9761}},      //ip port
                {"DHCP", new List<int>(){0}},                        //dhcp mode

                //motion monitoring options
                {"DMOD", new List<int>(){0}},   //drive mode

                {"MNOD", new List<int>(){1}},   //motor number of devices
                {"MDAL", new List<int>(){0}},   //motor duty cycle sa look back
                 

                //gdc0700

                {"HSM", new List<int>()},  //hbridge switching mode

                //gdc0801
                {"SWD", new List<int>()},           //switching delay gdc0801 - gdc0814

                //gdc1002
                {"HPO", new List<int>()},  //hbridge polarity gdc1002
                
                //gdc1013
                {"HSAT", new List<int>()},      //high speed acceleration table
    
                //gdc1017, zsmc needed for gdch and for sim
                {"ZSMC", new List<int>()},      //zero signal moment clear

                //injected into img extra rowdata
                {"RPWB", new List<int>(){DFRPWHEELBASE}},         //rp wheel base
                {"RPDS", new List<int>(){40, 40}},           //rp dead spin
                {"RPGR", new List<int>(){DFRPGEAR}},         //rp gear ratio
                {"RPWD", new List<int>(){DFRPWHEEL}}         //rp roller wheel diameter
            };
        }

        /// <summary>
        /// Dictionary of gdc3xxx defaults
        /// </summary>
        public static Dictionary<string, List<int>> Getconfig_defaults_gdc3xxx()
        {
            // The keys match the gdc1xxx table, but many lists are longer to cover more channels.
            // Analog and pulse codes such as AMIN and PMIN carry eight values. Motor and limit
            // codes such as MXPF, KP, ELL and BLSTD carry three. DOA carries four and DINA eight.
            // Codes that stay single here include PWMF, OVL, UVL, OTL, THLD and CSRT. The steer
            // block has two values per code with a non-empty default, where the gdc1xxx table
            // leaves those codes empty. MLX defaults to 1 here and to 0 in the gdc1xxx table. UVL
            // reads the shared constant instead of the gdc1xxx specific one. As in the other
            // table, every call returns new lists, and a duplicate key throws when the initializer
            // runs. When a code gains channels, add one value per channel so that every entry for
            // that code keeps the same count. For example, MXPF, MXPR and ICAP each hold three
            // copies of the shared constant.
            return new Dictionary<string, List<int>>
            {
                {"BRUN", new List<int>(){0}}, // brown out ignore voltage setting
                {"BKD", new List<int>(){250}},    //battery kill stop voltage
                {"MXMD", new List<int>(){0, 0}},
                {"CPRI", new List<int>(){0, 1, 3}},    //channel operation
                {"EE", new List<int>(){0}},            //encoder error
                {"STO", new List<int>(){0}},           //stall timeout
                {"RWD", new List<int>(){1000}},        //radiowatchdog
                {"ECHOF", new List<int>(){0}},         //echo off
                {"RSBR", new List<int>(){0}},          //remote channel baud rate
                {"RS485", new List<int>(){1}},         //rs422/485 mode

                //analog inputs
                {"ACS", new List<int>(){1}},   //analog channel selection
                {"AMS", new List<int>(){1}},   //analog monitoring scaler
                {"CLIN", new List<int>(){0}},  //calibration

                //digital io configuration
                {"DFC", new List<int>(){0}},   //digital fault condition
                {"DOL", new List<int>(){0}},   //digital out logic level
                {"DINL", new List<int>(){0}},  //digital in logic level
                {"DOA", new List<int>(){0, 0, 0, 0 }},   //digital outputs active
                {"DINA", new List<int>(){0, 0, 0, 0, 0, 0, 0, 0}},  // digital inputs active

                //analog inputs configuration
                {"AMIN", new List<int>(){250, 250, 250, 250, 250, 250, 250, 250}},  //analog minimum
                {"AMAX", new List<int>(){4750, 4750, 4750, 4750, 4750, 4750, 4750, 4750}}, //analog maximum
                {"ACTR", new List<int>(){2500, 2500, 2500, 2500, 2500, 2500, 2500, 2500}}, //analog center
                {"AMOD", new List<int>(){0, 0, 0, 0, 0, 0, 0, 0}},  //analog mode
                {"ADB", new List<int>(){5, 5, 5, 5, 5, 5, 5, 5}}, //analog deadband
                {"ALIN", new List<int>(){0, 0, 0, 0, 0, 0, 0, 0}},  //analoglin
                {"AINA", new List<int>(){0, 0, 0, 0, 0, 0, 0, 0}},  //analog inputs active
                {"AMINA", new List<int>(){0, 0, 0, 0, 0, 0, 0, 0}}, //analog minimum active
                {"AMAXA", new List<int>(){0, 0, 0, 0, 0, 0, 0, 0}}, //analog maximum active
                {"APOL", new List<int>(){0, 0, 0, 0, 0, 0, 0, 0}}, //analog encoder polarity

                //pwminit
                {"PMOD", new List<int>(){0, 0, 0, 0, 0, 0, 0, 0}},     //pulse input mode
                {"PMIN", new List<int>(){1000, 1000, 1000, 1000, 1000, 1000, 1000, 1000}}, //pulse min
                {"PMAX", new List<int>(){2000, 2000, 2000, 2000, 2000, 2000, 2000, 2000}}, //pulse max
                {"PCTR", new List<int>(){1500, 1500, 1500, 1500, 1500, 1500, 1500, 1500}}, //pulse center 
                {"PDB", new List<int>(){5, 5, 5, 5, 5, 5, 5, 5}},      //pulse deadband
                {"PINA", new List<int>(){0, 0, 0, 0, 0, 0, 0, 0}},     //pulse input active
                {"PMAXA", new List<int>(){0, 0, 0, 0, 0, 0, 0, 0}},    //pulse max active
                {"PMINA", new List<int>(){0, 0, 0, 0, 0, 0, 0, 0}},    //plse min active
                {"PLIN", new List<int>(){0, 0, 0, 0, 0, 0, 0, 0}},     //pulse linearity
                {"PPOL", new List<int>(){0, 0, 0, 0, 0, 0, 0, 0}},     //pulse polarity
                {"PWMF", new List<int>(){160}},     //pwm frequency

                //battery monitor configuration
                {"ALIM", new List<int>(){750, 750, 750}},  //alarm limit
                {"ATRIG", new List<int>(){750, 750, 750}}, //alarm trip
                {"ATGD", new List<int>(){500, 500, 500}},  //alarm trigger delay
                {"OVL", new List<int>(){500}},   //over voltage limit
                {"UVL", new List<int>(){DFUNDERVOLTLIMIT}},   //under voltage limit
                {"OTL", new List<int>(){80}},    //over temperature limit
                {"ATGA", new List<int>(){0, 0, 0}},    //alarm trigger active, flag

                //motor configuration 
                {"MXPF", new List<int>(){DFUNDERVOLTLIMIT, DFUNDERVOLTLIMIT, DFUNDERVOLTLIMIT}},   //max power forward
                {"MXPR", new List<int>(){DFUNDERVOLTLIMIT, DFUNDERVOLTLIMIT, DFUNDERVOLTLIMIT}},   //max power reverse
                {"THLD", new List<int>(){1}},  //transitions to high duration
                {"CLERD", new List<int>(){2, 2, 2}}, //close loop error response delay
                {"MMOD", new List<int>(){0, 0, 0}},  //foc motor mode
                {"MAC", new List<int>(){20000, 20000, 20000}},  // max acceleration
                {"MDEC", new List<int>(){20000, 20000, 20000}}, // max decceleration
                {"EDEC", new List<int>(){20000, 20000, 20000}}, // emergency decceleration
                {"MXTRN", new List<int>(){10000, 10000, 10000}},        // max turn rate
                {"MVEL", new List<int>(){1000, 1000, 1000}},        // max vel
                {"MXRPM", new List<int>(){1000, 1000, 1000}},      // max rpm
                {"MNRPM", new List<int>(){0, 0, 0}},         // min rpm

                //close loop gains
                {"KP", new List<int>(){2000000, 2000000, 2000000}},
                {"KI", new List<int>(){2000000, 2000000, 2000000}},   //spin ki up
                {"KD", new List<int>(){0, 0, 0}},
                {"PIDM", new List<int>(){0, 0, 0}},      //pid mode

                //general performance
                {"ICAP", new List<int>(){DFUNDERVOLTLIMIT, DFUNDERVOLTLIMIT, DFUNDERVOLTLIMIT}},   // curent cap

                //spin/monitor output filter
                {"KPF", new List<int>()},
                {"KIF", new List<int>()},
                {"TID", new List<int>()},

                //serial/ethernet options
                {"SMPT", new List<int>(){19}},      //serial monitoring protocol
                {"SPOL", new List<int>()},           //serial monitoring protocol
                {"OVH", new List<int>(){50}},        //output velocity filter high

                //mux operation
                {"MLX", new List<int>(){1}},       //mux  

                //boot operating mode 
                {"BHOME", new List<int>()},     //boot home
                {"BLL", new List<int>()},   //boot low limit
                {"BHL", new List<int>()},   //boot high limit
                {"BZPW", new List<int>()},
                {"BPOL", new List<int>()},

                {"BLFB", new List<int>()},          //boot low limit fallback
                {"BLSTD", new List<int>(){2, 2, 2}},           //boot low limit stall duration

                //boot limit adjustment
                {"BLLA", new List<int>()},      //boot low limite adjust
                {"BHLA", new List<int>()},      //boot high limit adjust
                {"BMOD", new List<int>()},      //boot mode
                {"BADJ", new List<int>()},      //boot adjust enabled
                {"BADV", new List<int>()},      //boot advanced settings
                {"BFBK", new List<int>()},      //boot force bootmode

                //HOME tune feature
                {"HEOF", new List<int>()},      //home elevation offset

                 //elevation control parameters
                {"ELL", new List<int>(){-20000, -20000, -20000}},    //elevation low limit
                {"EHL", new List<int>(){20000, 20000, 20000}},     //elevation high limit
                {"EHOME", new List<int>(){0, 0, 0}},    //elevation home
                {"EPPR", new List<int>(){DFUNDERVOLTLIMIT, DFUNDERVOLTLIMIT, DFUNDERVOLTLIMIT}},    //elevation max power reverse
                {"EMOD", new List<int>(){0, 0, 0}},    //elevation mode
                {"ELLA", new List<int>(){0, 0, 0}},     //elevation low limit adjust
                {"EHLA", new List<int>(){0, 0, 0}}, //elevation high limit adjust 

                //steer operating mode
                {"SMOD", new List<int>(){0, 0}},    //steer mode
                {"SCPR", new List<int>(){4096, 4096}}, //steer cpr
                {"SLL", new List<int>(){-20000, -20000}},       //steer low limit
                {"SHL", new List<int>(){20000, 20000}},       //steer high limit
                {"SHOME", new List<int>(){0, 0}},        //steer home
                {"SLLA", new List<int>(){0, 0}},        //steer low limit adjustment
                {"SHLA", new List<int>(){0, 0}},        //steer high limit adjustment
                {"SKMIN", new List<int>()},     //steerk min
                {"SKMAX", new List<int>()},     //steer kmax
                {"SKCTR", new List<int>()},       //steer k center
                {"SKUSE", new List<int>()},     //steer kuse
                {"SKDB", new List<int>()},      //steer kdeadband
                {"SKLIN", new List<int>()},         //steer klinearity

                //status behavior
                {"CHB", new List<int>(){0}},    //channel heartbeat bit
                {"CSRT", new List<int>(){DFUNDERVOLTLIMIT}},   //current stat response threshold
                {"CTPS", new List<int>(){0, 0, 0, 0}},  //charge state protocol setting
                {"CTT", new List<int>(){255, 255, 255, 255}}, //charge target threshold
                {"CEN", new List<int>(){0}},   //charge enable
                {"CNOD", new List<int>(){1}},  //charge number of devices
                {"CBR", new List<int>(){3}},   //charge battery ratio
                {"CAS", new List<int>(){0}},   //charge active server
                {"CLSN", new List<int>(){4}},  //can local serial number

                {"FSA", new List<int>(){0}},            //foldback speed assert flag
              
                {"SCRO", new List<int>(){0}},           //serial communication response output
                {"MDIR", new List<int>(){0, 0, 0}},     //motor direction scale vel

                {"SSP", new List<int>()},           //analog saturation +

                {"SST", new List<int>()},               //analog saturation time gdc0400

                //runtime receiveui
                {"BECC", new List<int>()},      //battery error cutback
                {"SVT", new List<int>()},           //status update timeout
                {"SSV", new List<int>()},               //serial timeout value

                //gdc0300
                {"SSF", new List<int>()},              //turret signal filter

                //gdc0600
                {"VPH", new List<int>()},           //voltage priority high
  
                {"MXS", new List<int>()},               //max speed forward

                {"MPW", new List<int>()},               //manual pulse width (0300 -> 500ms, 0301 -> 500ms, 0302 -> 500ms)

                {"RFC", new List<int>()},

                //ir sensor signal
                {"IRR", new List<int>()},  //ir reverse polarity
                {"ILR", new List<int>()},  //ir look back range
                {"ILLR", new List<int>()},  //ir look low range
                {"ILM", new List<int>()},  //ir look mode

                //wireless ethernet mode
                {"WMOD", new List<int>(){0}},   //wireless mode

                //robot ip address assignment
                {"IPA", new List<int>(){192, 168, 1, DFRPWHEEL}},        //robot ip address
                {"GWA", new List<int>(){192, 168, 1, 1}},        //gateway address
                {"SBM", new List<int>(){255, 255, 255, 0}},        //subnet mask
                {"PDNS", new List<int>(){192, 168, 1, 1}},        //primary dns server address
                {"SDNS", new List<int>(){0, 0, 0, 0}},        //secondary dns server address
                {"IPP", new List<int>(){9761}},      //ip port
                {"DHCP", new List<int>(){0}},                        //dhcp mode

                //motion monitoring options
                {"DMOD", new List<int>(){0}},   //drive mode

                {"MNOD", new List<int>(){1}},   //motor number of devices
                {"MDAL", new List<int>(){0}},   //motor duty cycle sa look back
                

                //gdc0700

                {"HSM", new List<int>()},  //hbridge switching mode

                //gdc0801
                {"SWD", new List<int>()},           //switching delay gdc0801 - gdc0814

                //gdc1002
                {"HPO", new List<int>()},  //hbridge polarity gdc1002
 
                //gdc1013
                {"HSAT", new List<int>()},      //high speed acceleration table

                //gdc1017, zsmc needed for gdch and for sim
                {"ZSMC", new List<int>()},      //zero signal moment clear

                //rp wheel base
                {"RPWB", new List<int>(){DFRPWHEELBASE}},         //rp wheel base
                {"RPDS", new List<int>(){40, 40}},           //rp dead spin
                {"RPGR", new List<int>(){DFRPGEAR}},      //rp gear ratio
                {"RPWD", new List<int>(){DFRPWHEEL}}         //rp roller wheel diameter

            };
        }

    }
}
