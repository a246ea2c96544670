/*
 * Attaches a display name and hint text to enum members, and GetAttribute reads them back by
 * reflection.
 */
using System;
using System.Reflection;

namespace Evrelio.MicroBasic.Compiler.Common
{
	public class DeviceCommandAttribute : System.Attribute
	{
		string _name;
		public string Name {
			get { return _name; }
			set { _name = value; }
		}

        string _hint;
        public string Hint
        {
            get { return _hint; }
            set { _hint = value; }
        }

        /// <summary>
        /// Finds the field named by value.ToString(), so value must be a named member. When no
        /// attribute is attached, it returns a new one carrying that name and an empty hint.
        /// </summary>
        public static DeviceCommandAttribute GetAttribute(Enum value)
		{
			FieldInfo fi = value.GetType().GetField(value.ToString());
            DeviceCommandAttribute[] attributes = (DeviceCommandAttribute[])fi.GetCustomAttributes(typeof(DeviceCommandAttribute), false);
            if (attributes.Length > 0)
			    return attributes[0];
            else
                return new DeviceCommandAttribute(value.ToString(), "");
        }
        public DeviceCommandAttribute(string commandName, string commandHint)
		{
			 _name = commandName;
             _hint = commandHint;
		}
	}
}
