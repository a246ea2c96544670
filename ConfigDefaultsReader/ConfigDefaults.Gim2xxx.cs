using System;
using System.Collections.Generic;
using System.Linq;

namespace ConfigDefaultsReader
{
    public static partial class ConfigDefaults
    {
        // ConfigDefaults.cs holds these defaults, with the same values, for every piece of the class: these copies stay out of the build.
#if false
        /// <summary>
        /// Only RPWB reads this constant.
        /// </summary>
        private const Int32 DFRPWHEELBASE = 60;                        //mm 
        /// <summary>
        /// RPGR and both axes of VPH share this constant, so any change applies to all three values
        /// together.
        /// </summary>
        private const Int32 DFRPGEAR = 200;
        /// <summary>
        /// Besides RPWD, this constant also fills the last entry of IPA. Changing the wheel default
        /// therefore also changes the default address that IPA produces.
        /// </summary>
        private const Int32 DFRPWHEEL = 20;                            //mm

        /// <summary>
        /// This value is reused well beyond UVL. MXPF, MXPR, ICAP, EPPR, CSRT, SSF and MPW also
        /// take it, so changing it here changes the defaults of all eight keys at once. Give a key
        /// its own literal before changing this.
        /// </summary>
        private const Int32 DFUNDERVOLTLIMIT = 100;                 //0.1 voltsu
        private const Int32 DFFOCPROPGAIN_NEW_PID_FOC = 3000;
        private const Int32 DFFOCINTGAIN_NEW_PID_FOC = 300000;
#endif

        //make a map of the default values
        public static Dictionary<string, List<Int32>> Getconfig_defaults_gim2xxx()
        {
            // Every call builds a new dictionary with new lists, so a caller can edit or reset its
            // copy without affecting later calls. The indexer assignment overwrites silently, so a
            // key written twice keeps only its last list and raises no error.
            Dictionary<string, List<Int32>> config_defaults = new Dictionary<string, List<Int32>>();
            config_defaults["BRUN"] = new List<Int32> { 0 };   // start
            config_defaults["BKD"] = new List<Int32> { 250 }; // debug
            // Keys with two values hold one value per axis, first axis first, and the two-value
            // keys below follow the same layout. Lists for the same group of settings should keep
            // equal lengths.
            config_defaults["MXMD"] = new List<Int32> { 0, 0 }; // MPMD  0 - Torque only ( FOC used )
            config_defaults["CPRI"] = new List<Int32> { 0, 1, 3 };

            // system /////////////////////////////////
            config_defaults["EE"] = new List<Int32> { 0 };          // saves new pids ( don t save to eeprom untile pids are tuned )
                                                                    // common /////////////////////////////////
            config_defaults["STO"] = new List<Int32> { 0 };
            config_defaults["RWD"] = new List<Int32> { 1000 };
            config_defaults["ECHOF"] = new List<Int32> { 0 };
                                                                    // RS485 /////////////////////////////////
            config_defaults["RSBR"] = new List<Int32> { 0 };        // 0 9600 1 19200 2 38400 3 57800 4 76800
            config_defaults["RS485"] = new List<Int32> { 1 };
            // 13bit absolute sensor /////////////////////////////////
            config_defaults["ACS"] = new List<Int32> { 1 };
            // 30bit absolute sensor /////////////////////////////////
            config_defaults["AMS"] = new List<Int32> { 1 };
            config_defaults["CLIN"] = new List<Int32> { 0 };    // active low encoder input

            // Digital IOs /////////////////////////////////

            config_defaults["DFC"] = new List<Int32> { 0 };  // Digital fail code 0 - global fail 1 fail by pin fail
            config_defaults["DOL"] = new List<Int32> { 0 };   //  Logic level for active ouput pins
            config_defaults["DINL"] = new List<Int32> { 0 };  //  Logic level for active input pins
            // DOA has four values, one per digital output, while DINA has eight, one per digital
            // input. The counts differ, so a list cannot be sized from the other group.
            config_defaults["DOA"] = new List<Int32> { 0, 0, 0, 0 };  //IORQ_DIGITAL | IORQ_OUTPUT | IORQ_REQ_ACTION
            config_defaults["DINA"] = new List<Int32> { 0, 0, 0, 0, 0, 0, 0, 0 };   //| IORQ_DIGITAL | IORQ_INPUT | IORQ_REQ_ACTION
            // Analog IOs /////////////////////////////////

            config_defaults["AMIN"] = new List<Int32> { 250, 250, 250, 250, 250, 250, 250, 250 };       // 0.1 percent or volts ( depending on the range)
            // With a minimum of 250, a center of 2500 and a maximum of 4750, the center lies 2250
            // steps from either end, so the range stays symmetric. Move AMIN and AMAX together to
            // keep it that way.
            config_defaults["AMAX"] = new List<Int32> { 4750, 4750, 4750, 4750, 4750, 4750, 4750, 4750 };
            config_defaults["ACTR"] = new List<Int32> { 2500, 2500, 2500, 2500, 2500, 2500, 2500, 2500 };
            config_defaults["AMOD"] = new List<Int32> { 0, 0, 0, 0, 0, 0, 0, 0 };     // 7 - normalized +/- , 2 each direction
            config_defaults["ADB"] = new List<Int32> { 5, 5, 5, 5, 5, 5, 5, 5 };       // deadband from center or min - 0.1%
            config_defaults["ALIN"] = new List<Int32> { 0, 0, 0, 0, 0, 0, 0, 0 };
            config_defaults["AINA"] = new List<Int32> { 0, 0, 0, 0, 0, 0, 0, 0 };     // attach aio to input fn ( default no attachment )
            config_defaults["AMINA"] = new List<Int32> { 0, 0, 0, 0, 0, 0, 0, 0 };  // use selected key for inputs to provide min / max values ( e.g.
                                                                                     // for analog input we can use actual current or speed as min amx)
            config_defaults["AMAXA"] = new List<Int32> { 0, 0, 0, 0, 0, 0, 0, 0 };
            config_defaults["APOL"] = new List<Int32> { 0, 0, 0, 0, 0, 0, 0, 0 };       // if set to 1, and we have attach analog assigned, it will change polarity of analog
                                                                                     // as if -analog was on the wire               
            //---- PWM OUTPUT 
            config_defaults["PMOD"] = new List<Int32> { 0, 0, 0, 0, 0, 0, 0, 0 };      // none
            // The PWM keys from PMOD to PPOL each hold eight values, one per channel. The defaults
            // set the center at 1500, halfway between the minimum of 1000 and the maximum of 2000.
            config_defaults["PMIN"] = new List<Int32> { 1000, 1000, 1000, 1000, 1000, 1000, 1000, 1000 };      // in increments (usec )
            config_defaults["PMAX"] = new List<Int32> { 2000, 2000, 2000, 2000, 2000, 2000, 2000, 2000 };      // in increments ( usec )
            config_defaults["PCTR"] = new List<Int32> { 1500, 1500, 1500, 1500, 1500, 1500, 1500, 1500 };     // in increments ( usec )
            // A deadband of 5 in steps of 0.1% equals 0.5%. ADB uses the same scale.
            config_defaults["PDB"] = new List<Int32> { 5,5,5,5,5,5,5,5 };          // deadband for center or min, in 0.1% 
            config_defaults["PINA"] = new List<Int32> { 0, 0, 0, 0, 0, 0, 0, 0 };     // attach pwm to input fn ( default no attachment )
                                                                                       // ouput needs to be set in miscutl.c !!!!!!   (if used)
            config_defaults["PMAXA"] = new List<Int32> { 0, 0, 0, 0, 0, 0, 0, 0 };    // use selected key to provide analog max 
            config_defaults["PMINA"] = new List<Int32> { 0, 0, 0, 0, 0, 0, 0, 0 };    // use selected key to provide analog min 
            config_defaults["PLIN"] = new List<Int32> { 0, 0, 0, 0, 0, 0, 0, 0 };     // power limit h ( 2500* this number )
            config_defaults["PPOL"] = new List<Int32> { 0, 0, 0, 0, 0, 0, 0, 0 };  // polarity ( see also initial settings, miscutl.c pmo_pinit() )
                                                                                    // OTHER IO ////////////////////////////////
            config_defaults["PWMF"] = new List<Int32> { 160 };  // pwm default frequency
            // This key and the two ATG keys below hold one value per entry of a two-element list,
            // not eight. Do not confuse them with the per-channel analog lists above.
            config_defaults["ALIM"] = new List<Int32> { 750, 750 };  // warning analog signal loss limit in 0.1%
            config_defaults["ATRIG"] = new List<Int32> { 750, 750 };  // trigger mode ( see FTRMO in mconf.h )
            config_defaults["ATGD"] = new List<Int32> { 500, 500 };  // (0.1%) trigger gap between low and high value
            config_defaults["OVL"] = new List<Int32> { 500 };  // (0.1 Volt) Over volt limit
            // UVL at 100 equals 10.0 V, and OVL at 500 equals 50.0 V. Both use steps of 0.1 V, and
            // the default UVL stays below the default OVL.
            config_defaults["UVL"] = new List<Int32> { DFUNDERVOLTLIMIT };  // (0.1 Volt) Under Voltage limit
            config_defaults["OTL"] = new List<Int32> { 80 };  // (C) Over temperature limit - heatsink
            // ATGA pairs with ATRIG and ATGD, and each holds two values.
            config_defaults["ATGA"] = new List<Int32> { 0, 0 };  // select key as for what to change values from hi and low during the trigger 37-rpm, 38-ampr 
            config_defaults["MXPF"] = new List<Int32> { DFUNDERVOLTLIMIT, DFUNDERVOLTLIMIT };  // limit for position error / error theshold no longer used
            config_defaults["MXPR"] = new List<Int32> { DFUNDERVOLTLIMIT, DFUNDERVOLTLIMIT };    // max position ref corridor (not used)
            config_defaults["THLD"] = new List<Int32> { 1 };        // speed threshold in increments (not used)
            config_defaults["CLERD"] = new List<Int32> { 2, 2 };  // control loop error
            //------------ Position Mode Common 
            config_defaults["MMOD"] = new List<Int32> { 0, 0 };       // motion mode: // 0 - new PVT mode (Linear only),  1-NULL TARGET (Velocity mode), 2-PVT Mode
            config_defaults["MAC"] = new List<Int32> { 20000, 20000 };
            config_defaults["MDEC"] = new List<Int32> { 20000, 20000 };
            config_defaults["EDEC"] = new List<Int32> { 20000, 20000 };
            config_defaults["MXTRN"] = new List<Int32> { 10000, 10000 };       // max RPM
            config_defaults["MVEL"] = new List<Int32> { 1000, 1000 };           // no longer used 
            config_defaults["MXRPM"] = new List<Int32> { 1000, 1000 };
            config_defaults["MNRPM"] = new List<Int32> { 0, 0 };                 // THIS IS TRANSLATED INTO THE DRIVER's PARAM->Move.minrpm  !!! watch and see if any tuning needed
                                                                                 // make sure key for VSM is the same as ONE of the MNRPM THIS IS TRANSLATED INTO THE DRIVER's PARAM->Move.minrpm   
                                                                                 //------------ Position Mode PID ( either PID Position mode or FOC mode
            config_defaults["KP"] = new List<Int32> { 2000000, 2000000 }; 
            config_defaults["KI"] = new List<Int32> { 2000000, 2000000 };
            config_defaults["KD"] = new List<Int32> { 0, 0 };
            config_defaults["PIDM"] = new List<Int32> { 0, 0 };
            config_defaults["ICAP"] = new List<Int32> { DFUNDERVOLTLIMIT, DFUNDERVOLTLIMIT };
            // KPF lists four values: the FOC constants for the first two entries and 0 for the
            // third and fourth. A reader that expects two axes must take only the first two
            // entries, or it will also pick up the zeros.
            config_defaults["KPF"] = new List<Int32> { DFFOCPROPGAIN_NEW_PID_FOC, DFFOCPROPGAIN_NEW_PID_FOC, 0, 0 };   // missing axis 3 and 4
            // KIF has the same four-entry layout as KPF. Keep both in step if the entry count
            // changes.
            config_defaults["KIF"] = new List<Int32> { DFFOCINTGAIN_NEW_PID_FOC, DFFOCINTGAIN_NEW_PID_FOC, 0, 0 };      // missing axis 3 and 4
            //----------------  Incremental Encoder Configuration
            config_defaults["TID"] = new List<Int32> { 0, 0 };   // (0-Quadrature / 1- Pulse & Direction  // big theat
            // SMPT is a single value shared by both axes, whereas TID and SPOL each carry one
            // value per axis.
            config_defaults["SMPT"] = new List<Int32> { 19 };   // 19 - 50kHz
            config_defaults["SPOL"] = new List<Int32> { 1, 1 };   // 0 is negative, 1 is positive
                                                                   //----------------  Thermistor Setup
            config_defaults["OVH"] = new List<Int32> { 50 };   // Overheat limit in  C
                                                               //----------------  Local Sensor setup
            config_defaults["MLX"] = new List<Int32> { 0 };   // invert local temp ( IR sensor ) to track mtr over temp
                                                              //----------------  Brake Setup
            config_defaults["BHOME"] = new List<Int32> { 0, 0 };    // (1 - private high home, 2 -private low home
            // The default low limit of -20000 and high limit of 20000 are symmetric about zero.
            // ELL and EHL further down use the same defaults.
            config_defaults["BLL"] = new List<Int32> { -20000, -20000 };    // user coordinate limit low
            config_defaults["BHL"] = new List<Int32> { 20000, 20000 };    // user coordinate limit high
            config_defaults["BZPW"] = new List<Int32> { 50, 50 };   // zero pos window ( trigger 1 if status < > value )
            config_defaults["BPOL"] = new List<Int32> { 2, 2 };  // 0 - normal, 1 - only low, 2 - only high
            config_defaults["BLFB"] = new List<Int32> { 0, 0 };   // state ( BRAKESTATE_RELEASE , BRAKESTATE_APPLY )
            config_defaults["BLSTD"] = new List<Int32> { 2, 2 };   // base on fault defined above MTR_LIMIT_HIGH, 
            config_defaults["BLLA"] = new List<Int32> { 0, 0 };   // assign low limit of actual 0 -none, 1 INFO_ACTUAL_ANGLE_MTR / 2 INFO_ACTUAL_ANGLE_LOAD
            config_defaults["BHLA"] = new List<Int32> { 0, 0 };   // assign high limit of actual INFO_ACTUAL_ANGLE_MTR / INFO_ACTUAL_ANGLE_LOAD
            config_defaults["BMOD"] = new List<Int32> { 0, 0 };   // brake mode below
            config_defaults["BADJ"] = new List<Int32> { 0, 0 };   // (1) adjust limits to actual position
            config_defaults["BADV"] = new List<Int32> { 0, 0 };   // 1 cancel any move if brake limits engaged. Use MTR_BRAKE_HIGH_LIMIT or MTR_BRAKE_LOW_LIMIT for detection.
            config_defaults["BFBK"] = new List<Int32> { 0, 0 };     // 1 - Criterion motor power off / 2 Trapezoidal-2 ( sensor less )
                                                                     //----------------  Safety                                                        
            config_defaults["HEOF"] = new List<Int32> { 0, 0 };    // 1- enable feedback sensors on Safe Feedback messages
                                                                    //------------ Position Mode Constraints
            config_defaults["ELL"] = new List<Int32> { -20000, -20000 };
            config_defaults["EHL"] = new List<Int32> { 20000, 20000 };
            config_defaults["EHOME"] = new List<Int32> { 0, 0 };     //(0 - softlimits disabled, 1 - private high home, 2 -private low home
            config_defaults["EPPR"] = new List<Int32> { DFUNDERVOLTLIMIT, DFUNDERVOLTLIMIT };//(0 - softlimits disabled, 1 - private high home, 2 -private low home
                                                                                             //------------ Position Mode Constraints on END SENSORS
            config_defaults["EMOD"] = new List<Int32> { 0, 0 };
            config_defaults["ELLA"] = new List<Int32> { 0, 0 };
            config_defaults["EHLA"] = new List<Int32> { 0, 0 };
            //----------------  Step Mode                                                    
            config_defaults["SMOD"] = new List<Int32> { }; // mode
            config_defaults["SCPR"] = new List<Int32> { }; // pulses per rev
            config_defaults["SLL"] = new List<Int32> { }; // user coordinate low limit
            config_defaults["SHL"] = new List<Int32> { }; // high user coordinate limit
            config_defaults["SHOME"] = new List<Int32> { }; // ( 1 - private high home, 2 -  private low home
            config_defaults["SLLA"] = new List<Int32> { }; // ( see above for range
            config_defaults["SHLA"] = new List<Int32> { }; //  action bits
            config_defaults["SKMIN"] = new List<Int32> { }; //  control inputs (from driver ) ( see above for range
            config_defaults["SKMAX"] = new List<Int32> { }; //  action bits
            config_defaults["SKCTR"] = new List<Int32> { }; //  control inputs (from driver )
            config_defaults["SKUSE"] = new List<Int32> { }; // 0 - not used / 1-step clk / 2-dir / 3- reset
            config_defaults["SKDB"] = new List<Int32> { }; // (em) deadband inb 0.1 % 0-255  for ouputs
            config_defaults["SKLIN"] = new List<Int32> { }; //  active low inputs
            //----------------  Torque Mode
            config_defaults["CHB"] = new List<Int32> { 0 };     // not used // 2-byte update rate in increments of 250 usec. What is the CAN update to the drive ( ignored for RS485 ) 
            config_defaults["CSRT"] = new List<Int32> { DFUNDERVOLTLIMIT };    // slew rate same for current and torque
            config_defaults["CTPS"] = new List<Int32> { 0, 0, 0, 0 };   // torque peak slope positive
            // CTPS and CTT hold four values each, while CEN, CNOD and the other keys in this
            // section hold a single value.
            config_defaults["CTT"] = new List<Int32> { 255, 255,255,255 }; // torque peak time ( in ms )
            config_defaults["CEN"] = new List<Int32> { 0 };  // 1 - enable / 0 disable torque mode
            config_defaults["CNOD"] = new List<Int32> { 1 };   //  0 - motor currents  ( or direct commutation duty cycle ) / 1  - motor torque ( in %) for re fine torque resolution use TorqueConstant key
            config_defaults["CBR"] = new List<Int32> { 3 };    //  0 - zero encoder / 1 - for ma341 detect  / 2 - for ams / 3 - discover
            config_defaults["CAS"] = new List<Int32> { 0 };    //  automatic torque setting loop engagement ( 1 - on / 0 - off )
            // The comment on this key says that it overrides CNOD. Change this key and CNOD
            // together so that they stay consistent.
            config_defaults["CLSN"] = new List<Int32> { 4 };   // loop number used -  2- current, 4 - torque ( equals to the output state ) overrides CNOD
                                                                //----------------  Follow-the-leader (FTL Mode)
            config_defaults["FSA"] = new List<Int32> { 0 };    // enable / disable torque feed-forward
            config_defaults["SCRO"] = new List<Int32> { 0 };   // initial slave offset for the FTL Mode

            //----------------  Mode Common
            config_defaults["MDIR"] = new List<Int32> { 0, 0 };    // 0-normal, 1 reverse// MD rotation direction  // for torque mode  and move step mode
            config_defaults["SSP"] = new List<Int32> { 0, 0 };
            config_defaults["SST"] = new List<Int32> { 0, 0 };     // step/stop time in msec //  for move step mode
            config_defaults["BECC"] = new List<Int32> { 0, 0 };     // calculated EMF in hardware is subtracted   0 = TRAP 1 = Normal FOC mode and direct commutation mode
            config_defaults["SVT"] = new List<Int32> { 1000, 1000 };     // velocity threshold for stopped state   
            config_defaults["SSV"] = new List<Int32> { 40, 40 };   // steady state value in %   // 40% is typical range goes 0 - 100% something is wrong as value 0 is given, but ...
            config_defaults["SSF"] = new List<Int32> { DFUNDERVOLTLIMIT, DFUNDERVOLTLIMIT };   // steady state filter (Hz) // 10hz is typical, 
            //----------------  Torque/Current Control Loop
            config_defaults["VPH"] = new List<Int32> { DFRPGEAR, DFRPGEAR };     // the call it torque/velocity hysterisis here // it is motor and encoder gear ratio but must be > 0! 
            config_defaults["MXS"] = new List<Int32> { 50, 50 };      // % of the motor current to be used to initially suck the motor to the encoder location when it is powered
            config_defaults["MPW"] = new List<Int32> { DFUNDERVOLTLIMIT, DFUNDERVOLTLIMIT };    // microstep jerk amplitude in changes from the current if doing rezero
            config_defaults["RFC"] = new List<Int32> { 10, 10 };    // rebase frequency to control low velocity operation ( position loop output frequnecy) // new and big change please recheck ( prior 50)
            config_defaults["IRR"] = new List<Int32> { 20000, 20000 };    // current rise rate 0.01 A/sec 
            config_defaults["ILR"] = new List<Int32> { 10, 10 };     // multimoveProfileId loop resolution in 1024/1.5A per increment
            config_defaults["ILLR"] = new List<Int32> { 10, 10 };      // Open circuit resolution in 1024/1.5A per increment
            config_defaults["ILM"] = new List<Int32> { 10, 10 };      // maximum amounts set aside for Torque/Current loop

            //----------------  FOC 
            config_defaults["WMOD"] = new List<Int32> { 0 }; // setting this bit in MXMD enables the FOC control loop. The bit must be set for both x and y
            //---------------- Remote
            config_defaults["IPA"] = new List<Int32> { 192, 168, 1, DFRPWHEEL };
            config_defaults["GWA"] = new List<Int32> { 192, 168, 1, 1 };
            // The four octets of SBM give 255.255.255.0. Like the other address keys here, it must
            // keep exactly four entries.
            config_defaults["SBM"] = new List<Int32> { 255, 255, 255, 0 };
            config_defaults["PDNS"] = new List<Int32> { 192, 168, 1, 1 }; // primary dns
            config_defaults["SDNS"] = new List<Int32> { 0, 0, 0, 0 }; // secondary dns
            // IPP is a single value. A port number must lie between 0 and 65535.
            config_defaults["IPP"] = new List<Int32> { 9761 };

            //---------------- DHCP
            config_defaults["DHCP"] = new List<Int32> { 0 };
            //---------------- NETWORK
            config_defaults["DMOD"] = new List<Int32> { 0 }; // UDP only // 1 = UDP and MODBUS
            config_defaults["MNOD"] = new List<Int32> { 1 };
            config_defaults["MDAL"] = new List<Int32> { 0 };
            //---------------- TIMEOUTS
            config_defaults["HSM"] = new List<Int32> { 0, 0 };    // timeout parameter1 // Stop// Push// Home
            config_defaults["SWD"] = new List<Int32> { 0, 0 };
            config_defaults["HPO"] = new List<Int32> { 0, 0 };
            //---------------- SAT INFO
            config_defaults["HSAT"] = new List<Int32> { 469, 128, 42, 298, 384, 213, 384, 42, 469, 213, 298, 128, 469, 128, 42, 298, 384, 213, 384, 42, 469, 213, 298, 128 };//home smooth

            // ZSMC holds six values, a different count from the two-axis keys around it.
            config_defaults["ZSMC"] = new List<Int32> { 0, 0, 0, 0, 0, 0 }; // zero mode claibrate (for backward support)
            config_defaults["RPWB"] = new List<Int32> { DFRPWHEELBASE }; // radial pulley body with
            config_defaults["RPDS"] = new List<Int32> { 40, 40 }; // radial pulley body with
            config_defaults["RPGR"] = new List<Int32> { DFRPGEAR }; // radial pulley gear ratio
            config_defaults["RPWD"] = new List<Int32> { DFRPWHEEL }; // radial pulley gear ratio

            // The caller receives the whole map. Keys that are absent from it have no default at
            // all, which is different from the step mode keys that are present but empty.
            return config_defaults;
        }
    }
}
