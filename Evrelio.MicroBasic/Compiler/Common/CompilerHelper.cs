/*
 * Process-wide static registry for compiler lookups: the reserved words drawn from the MicroBasic
 * grammar, the registered constant lists with one active list used to resolve named constants, and
 * three short-alias tables for configuration, commands and values. Reserved words and alias tables
 * are built on the first read of their properties, while the constant lists start empty from the
 * static constructor. AddList turns three enum types into a CompilerConstantsList and registers
 * it. AddAndActivateList also makes that list the one IsNamedConstant and GetConstantValue read.
 * All state is static, so every caller shares the same active list and tables.
 */
using System;
using System.Collections.Generic;
using System.Collections.Specialized;


namespace Evrelio.MicroBasic.Compiler.Common
{
    public static class CompilerHelper
    {


        /// <summary>
        /// Runs once before any member is first used, so ConstantsLists begins as an empty list for
        /// AddList to append to; InitDefaultList adds nothing.
        /// </summary>
        static CompilerHelper()
        {
            _constantsLists = new List<CompilerConstantsList>();
            InitDefaultList();


        }
        static StringDictionary _reservedWords;

        public static StringDictionary ReservedWords
        {
            get
            {
                if (_reservedWords == null)
                    InitReservedWords();
                return CompilerHelper._reservedWords;
            }
        }

        /// <summary>
        /// Keeps only key terms whose name starts with a letter, so word keywords become reserved
        /// and a symbol term such as "+" is skipped. StringDictionary stores keys in lower case, so
        /// IsReservedWord matches in any case.
        /// </summary>
        private static void InitReservedWords()
        {
            _reservedWords = new StringDictionary();

            MicroBasicGrammar m = new MicroBasicGrammar();
            foreach (string s in m.KeyTerms.Keys)
            {
                if (m.KeyTerms[s].Name.Length > 0 && char.IsLetter(m.KeyTerms[s].Name[0]))
                    _reservedWords.Add(m.KeyTerms[s].Name, m.KeyTerms[s].Name);
            }
        }

        public static bool IsReservedWord(string word)
        {
            return ReservedWords.ContainsKey(word);
        }

        /// <summary>
        /// Stays null until assigned directly or through AddAndActivateList; registering a list
        /// with AddList alone does not set it.
        /// </summary>
        static CompilerConstantsList _activeConstantsList;

        public static CompilerConstantsList ActiveConstantsList
        {
            get { return CompilerHelper._activeConstantsList; }
            set { CompilerHelper._activeConstantsList = value; }
        }

        static List<CompilerConstantsList> _constantsLists;
        public static List<CompilerConstantsList> ConstantsLists
        {
            get { return CompilerHelper._constantsLists; }
            set { CompilerHelper._constantsLists = value; }
        }

        private static void InitDefaultList()
        {
        }

        public static bool IsNamedConstant(string name)
        {
            if (ActiveConstantsList == null)
                return false;

            return ActiveConstantsList.ContainsKey(name);
        }

        /// <summary>
        /// With no active list this returns 0, but an unknown name on an active list returns
        /// int.MinValue, so call IsNamedConstant first to tell the cases apart.
        /// </summary>
        public static int GetConstantValue(string name)
        {
            if (ActiveConstantsList == null)
                return 0;

            return ActiveConstantsList.GetValue(name);
        }







        #region Initialization

        /// <summary>
        /// Each alias table is built by its Init method on the first get. Assigning null makes the
        /// next get rebuild the default table, and calling an Init method again replaces any table
        /// set before.
        /// </summary>
        static StringDictionary _configAliases;

        public static StringDictionary ConfigAliases
        {
            get
            {
                if (_configAliases == null)
                    InitConfigAliases();
                return _configAliases;
            }
            set { _configAliases = value; }
        }

        static StringDictionary _commandsAliases;

        public static StringDictionary CommandsAliases
        {
            get
            {
                if (_commandsAliases == null)
                    InitCommandsAliases();
                return _commandsAliases;
            }
            set { _commandsAliases = value; }
        }

        static StringDictionary _valuesAliases;

        public static StringDictionary ValuesAliases
        {
            get
            {
                if (_valuesAliases == null)
                    InitValuesAliases();
                return _valuesAliases;
            }
            set { _valuesAliases = value; }
        }



        #endregion



        #region Public Methods

        /// <summary>
        /// The returned list becomes the active list for later IsNamedConstant and GetConstantValue
        /// calls, replacing whatever list was active.
        /// </summary>
        public static CompilerConstantsList AddAndActivateList<T1, T2, T3>(string name, T1 config, T2 command, T3 value)
        {
            CompilerConstantsList list = AddList<T1, T2, T3>(name, config, command, value);
            CompilerHelper.ActiveConstantsList = list;
            return list;

        }

        /// <summary>
        /// Only the runtime type of each argument is used, never its value: that enum's names and
        /// values fill the matching group. For example, any member of an enum { GO = 1, STOP = 2 }
        /// passed as command adds GO→1 and STOP→2 to CommandsList. The list joins ConstantsLists
        /// before filling, with no check for an existing list of the same name.
        /// </summary>
        public static CompilerConstantsList AddList<T1, T2, T3>(string name, T1 config, T2 command, T3 value)
        {
            CompilerConstantsList list = new CompilerConstantsList(name);
            ConstantsLists.Add(list);

            // Each argument must be a non-null enum. Unboxing Enum.Parse's result with (int)
            // succeeds only for an int-based enum, so a byte- or long-based enum throws
            // InvalidCastException. Names that share one value are each added.
            foreach (var item in Enum.GetNames(config.GetType()))
            {
                list.ConfigList.Add(item, (int)Enum.Parse(config.GetType(), item));
            }

            foreach (var item in Enum.GetNames(command.GetType()))
            {
                list.CommandsList.Add(item, (int)Enum.Parse(command.GetType(), item));
            }

            foreach (var item in Enum.GetNames(value.GetType()))
            {
                list.ValuesList.Add(item, (int)Enum.Parse(value.GetType(), item));
            }


            return list;
        }



        #endregion

        #region Private Methods

        /// <summary>
        /// The configuration table starts empty, so no configuration alias resolves until one is
        /// added.
        /// </summary>
        public static void InitConfigAliases()
        {
            _configAliases = new StringDictionary();

        }

        /// <summary>
        /// Maps short command aliases to full command names. StringDictionary lowercases keys, so
        /// "g" and "G" both find "GO", and each alias must be unique ignoring case because Add
        /// throws on a repeated key.
        /// </summary>
        public static void InitCommandsAliases()
        {
            _commandsAliases = new StringDictionary();

            _commandsAliases.Add("G", "GO");
            _commandsAliases.Add("M", "MOTCMD");
            _commandsAliases.Add("P", "MOTPOS");
            _commandsAliases.Add("S", "MOTVEL");
            _commandsAliases.Add("C", "SENCNTR");
            _commandsAliases.Add("CB", "SBLCNTR");
            _commandsAliases.Add("AC", "ACCEL");
            _commandsAliases.Add("DC", "DECEL");
            _commandsAliases.Add("DS", "DOUT");
            _commandsAliases.Add("D1", "DSET");
            _commandsAliases.Add("D0", "DRES");
            _commandsAliases.Add("R", "BRUN");
            _commandsAliases.Add("H", "HOME");
            _commandsAliases.Add("EX", "ESTOP");
            _commandsAliases.Add("MG", "MGO");
            _commandsAliases.Add("MS", "MSTOP");
            _commandsAliases.Add("PR", "MPOSREL");
            _commandsAliases.Add("PX", "NXTPOS");
            _commandsAliases.Add("PRX", "NXTPOSR");
            _commandsAliases.Add("AX", "NXTACC");
            _commandsAliases.Add("DX", "NXTDEC");
            _commandsAliases.Add("B", "BOOL");
            _commandsAliases.Add("SX", "NXTVEL");
            _commandsAliases.Add("CS", "CANSEND");
            _commandsAliases.Add("CG", "CANGO");
            _commandsAliases.Add("RC", "RCOUT");
            _commandsAliases.Add("EES", "EESAV");
            _commandsAliases.Add("BND", "BIND");
            _commandsAliases.Add("AO", "AOUT");
            _commandsAliases.Add("TX", "LEFT");
            _commandsAliases.Add("TV", "RIGHT");
            _commandsAliases.Add("CSW", "CELLSW");
            _commandsAliases.Add("PSW", "BMSPSW");
            _commandsAliases.Add("ASW", "BMSASW");
            _commandsAliases.Add("ANG", "ANGLE");

        }

        /// <summary>
        /// Keys here overlap the command aliases but can point elsewhere: "P" gives MOTPOS as a
        /// command and MOTPWR as a value, so a lookup must use the table that fits its context.
        /// </summary>
        public static void InitValuesAliases()
        {
            _valuesAliases = new StringDictionary();
            _valuesAliases.Add("A", "MOTAMPS");
            _valuesAliases.Add("M", "MOTCMD");
            _valuesAliases.Add("P", "MOTPWR");
            _valuesAliases.Add("S", "ABSPEED");
            _valuesAliases.Add("C", "ABCNTR");
            _valuesAliases.Add("CB", "BLCNTR");
            _valuesAliases.Add("SR", "RELSPEED");
            _valuesAliases.Add("CR", "RELCNTR");
            _valuesAliases.Add("BCR", "BLRCNTR");
            _valuesAliases.Add("BS", "BLSPEED");
            _valuesAliases.Add("BSR", "BLRSPEED");
            _valuesAliases.Add("BA", "BATAMPS");
            _valuesAliases.Add("V", "VOLTS");
            _valuesAliases.Add("D", "DIGIN");
            _valuesAliases.Add("DI", "DIN");
            _valuesAliases.Add("AI", "ANAIN");
            _valuesAliases.Add("PI", "PLSIN");
            _valuesAliases.Add("T", "TEMP");
            _valuesAliases.Add("F", "FEEDBK");
            _valuesAliases.Add("FS", "STFLAG");
            _valuesAliases.Add("FF", "FLTFLAG");
            _valuesAliases.Add("B", "BOOL");
            _valuesAliases.Add("DO", "DIGOUT");
            _valuesAliases.Add("E", "LPERR");
            _valuesAliases.Add("CIS", "CMDSER");
            _valuesAliases.Add("CIA", "CMDANA");
            _valuesAliases.Add("CIP", "CMDPLS");
            _valuesAliases.Add("TM", "TIME");
            _valuesAliases.Add("LK", "LOCKED");
            _valuesAliases.Add("TR", "TRACK");
            _valuesAliases.Add("K", "SPEKTRUM");
            _valuesAliases.Add("DR", "DREACHED");
            _valuesAliases.Add("AIC", "ANAINC");
            _valuesAliases.Add("PIC", "PLSINC");
            _valuesAliases.Add("MA", "MEMS");
            _valuesAliases.Add("CL", "CALIVE");
            _valuesAliases.Add("MGD", "MGDET");
            _valuesAliases.Add("MGT", "MGTRACK");
            _valuesAliases.Add("MGM", "MGMRKR");
            _valuesAliases.Add("MGS", "MGSTATUS");
            _valuesAliases.Add("MGY", "MGYRO");
            _valuesAliases.Add("FM", "MOTFLAG");
            _valuesAliases.Add("HS", "HSENSE");
            _valuesAliases.Add("ASI", "RAWSENSADC");
            _valuesAliases.Add("QO", "QOUT");
            _valuesAliases.Add("EO", "EOUT");
            _valuesAliases.Add("RMA", "MACC");
            _valuesAliases.Add("RMG", "RGYRO");
            _valuesAliases.Add("RMM", "MMAG");
            _valuesAliases.Add("ML", "MALL");
            _valuesAliases.Add("TS", "LINES");
            _valuesAliases.Add("MRS", "MSENS");
            _valuesAliases.Add("MZ", "MSZER");
            _valuesAliases.Add("PK", "MPEAK");
            _valuesAliases.Add("RF", "MREF");
            _valuesAliases.Add("GY", "GYRO");
            _valuesAliases.Add("ANG", "ANGLE");
            _valuesAliases.Add("HCT", "HCOUNTER");
            _valuesAliases.Add("HDT", "HDATA");
        }

        #endregion
    }
}
