/*
 * Wraps a name-to-integer dictionary, created on first use with case-insensitive keys, with
 * lookups in both directions.
 */
using System;
using System.Collections.Generic;
using System.Xml.Serialization;

namespace Evrelio.MicroBasic.Compiler.Common
{
    public class ConstantsList
    {
        Dictionary<string, int> _list;
        public Dictionary<string, int> List
        {
            get
            {
                if (_list == null)
                    _list = new Dictionary<string, int>(StringComparer.CurrentCultureIgnoreCase);
                return _list;
            }
            set { _list = value; }
        }

        public ConstantsList()
        {

        }

        /// <summary>
        /// Writes through the indexer, so adding an existing key overwrites its value instead of
        /// throwing.
        /// </summary>
        public void Add(string key, int value)
        {
            List[key] = value;
        }

        public bool ContainsKey(string key)
        {
            return List.ContainsKey(key);
        }

        public bool ContainsValue(int value)
        {
            return List.ContainsValue(value);
        }

        public int GetValue(string key)
        {
            if (!List.ContainsKey(key))
                return int.MinValue;
            return List[key];
        }

        /// <summary>
        /// Returns the first key found with this value while enumerating. If none matches, it
        /// returns the number as text, so 7 gives "7".
        /// </summary>
        public string GetKey(int value)
        {
            foreach (var key in List.Keys)
            {
                if (List[key] == value)
                    return key;
            }
            return value.ToString();
        }

    }
}
