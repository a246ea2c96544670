/*
 * Holds one named set of integer constants in three groups (configuration, commands and values)
 * and converts it to and from XML. Lookups check the groups in a fixed order, configuration first,
 * then commands, then values, and stop at the first hit. For XML, each group's dictionary is
 * copied into the nested SerializableCompilerConstsList as name/value items, which XmlSerializer
 * writes or reads. FromXmlString then rebuilds a live list from what was read.
 */
using System;
using System.Collections.Generic;
using System.IO;
using System.Xml.Serialization;

namespace Evrelio.MicroBasic.Compiler.Common
{
    public class CompilerConstantsList
    {
        string _name;
        public string Name
        {
            get { return _name; }
            set { _name = value; }
        }

        /// <summary>
        /// Like the two groups below, this is created on first get, so the property never returns
        /// null; assigning null makes the next get create a fresh empty list.
        /// </summary>
        ConstantsList _configList;
        public ConstantsList ConfigList
        {
            get
            {
                if (_configList == null)
                    _configList = new ConstantsList();
                return _configList;
            }
            set { _configList = value; }
        }


        ConstantsList _commandsList;
        public ConstantsList CommandsList
        {
            get
            {
                if (_commandsList == null)
                    _commandsList = new ConstantsList();
                return _commandsList;
            }
            set { _commandsList = value; }
        }

        ConstantsList _valuesList;
        public ConstantsList ValuesList
        {
            get
            {
                if (_valuesList == null)
                    _valuesList = new ConstantsList();
                return _valuesList;
            }
            set { _valuesList = value; }
        }

        public CompilerConstantsList(string name)
        {
            _name = name;
        }




        public bool ContainsKey(string key)
        {
            if (ConfigList.ContainsKey(key))
                return true;
            if (CommandsList.ContainsKey(key))
                return true;
            if (ValuesList.ContainsKey(key))
                return true;

            return false;
        }

        /// <summary>
        /// Uses the same group order as ContainsKey, so a key present in both configuration and
        /// commands yields the configuration value. A missing key returns int.MinValue instead of
        /// throwing, so a caller that could meet int.MinValue as a real value must check
        /// ContainsKey first.
        /// </summary>
        public int GetValue(string key)
        {
            if (ConfigList.ContainsKey(key))
                return ConfigList.GetValue(key);
            if (CommandsList.ContainsKey(key))
                return CommandsList.GetValue(key);
            if (ValuesList.ContainsKey(key))
                return ValuesList.GetValue(key);
            return int.MinValue;
        }

        /// <summary>
        /// Concatenates keys in configuration, commands, values order; a name defined in more than
        /// one group appears once per group, so the result can hold duplicates.
        /// </summary>
        public List<string> GetAllConstants()
        {
            List<string> list = new List<string>();

            foreach (var item in ConfigList.List.Keys)
            {
                list.Add(item);
            }

            foreach (var item in CommandsList.List.Keys)
            {
                list.Add(item);
            }

            foreach (var item in ValuesList.List.Keys)
            {
                list.Add(item);
            }

            return list;

        }

        /// <summary>
        /// Transfer shape for XmlSerializer, which cannot write a Dictionary directly, so each
        /// group is held as a list of name/value items instead.
        /// </summary>
        [Serializable()]
        public class SerializableCompilerConstsList
        {
            public string Name { get; set; }

            public List<CompilerConstsListItem> ConfigList { get; set; }

            public List<CompilerConstsListItem> CommandsList { get; set; }

            public List<CompilerConstsListItem> ValuesList { get; set; }
            public SerializableCompilerConstsList()
            {
            }
        }

        public class CompilerConstsListItem
        {
            public string Name { get; set; }

            public int Value { get; set; }
            public CompilerConstsListItem(string name, int value)
            {
                Name = name;
                Value = value;
            }

            public CompilerConstsListItem()
            {
            }
        }



        /// <summary>
        /// Blank or whitespace text returns an empty list with an empty name. Any exception while
        /// deserializing or rebuilding gives the same result, such as malformed XML, a null result,
        /// or a group element missing from the XML so its list stays null.
        /// </summary>
        public static CompilerConstantsList FromXmlString(string text)
        {
            if (string.IsNullOrWhiteSpace(text))
                return new CompilerConstantsList("");

            try
            {

                SerializableCompilerConstsList res = null;

                XmlSerializer serializer = new XmlSerializer(typeof(SerializableCompilerConstsList));
                using (StringReader reader = new StringReader(text))
                {
                    res = serializer.Deserialize(reader) as SerializableCompilerConstsList;
                }

                CompilerConstantsList list = new CompilerConstantsList(res.Name);
                // Items go through ConstantsList.Add, so a name repeated in the XML keeps its last
                // value.
                foreach (var item in res?.ConfigList)
                {
                    list.ConfigList.Add(item.Name, item.Value);
                }
                foreach (var item in res?.CommandsList)
                {
                    list.CommandsList.Add(item.Name, item.Value);
                }
                foreach (var item in res?.ValuesList)
                {
                    list.ValuesList.Add(item.Name, item.Value);
                }
                return list;
            }
            catch
            {
                return new CompilerConstantsList("");
            }

        }

        /// <summary>
        /// All three item lists are created before filling, so every group is written even when
        /// empty, in the shape FromXmlString reads back.
        /// </summary>
        public string ToXmlString()
        {
            SerializableCompilerConstsList lst = new SerializableCompilerConstsList()
            {
                Name = this.Name,
                ConfigList = new List<CompilerConstsListItem>(),
                CommandsList = new List<CompilerConstsListItem>(),
                ValuesList = new List<CompilerConstsListItem>()
            };

            foreach (var item in ConfigList.List)
            {
                lst.ConfigList.Add(
                    new CompilerConstsListItem(item.Key, item.Value));
            }



            foreach (var item in CommandsList.List)
            {
                lst.CommandsList.Add(
                    new CompilerConstsListItem(item.Key, item.Value));
            }


            foreach (var item in ValuesList.List)
            {
                lst.ValuesList.Add(
                    new CompilerConstsListItem(item.Key, item.Value));
            }



            XmlSerializer serializer = new XmlSerializer(lst.GetType());
            using (StringWriter writer = new StringWriter())
            {
                serializer.Serialize(writer, lst);
                return writer.ToString();
            }
        }
    }
}
