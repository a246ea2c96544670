/*
 * Holds one device command's name and derives from it the strings for setting a value, reading it
 * and recognising the reply, plus how the reply's arguments are to be read into a tree node.
 * CommandText is the single source: CommandSet, CommandGet and CommandResponse are rebuilt from it
 * on every read, and each one is an empty string while CommandText is empty. UseWaveToRead picks
 * the read prefix, while ArgumentType and ValueIndex tell the listener which part of a reply to
 * use.
 */
namespace PrilaTro.TreeHelpers
{
    using System;
    using System.ComponentModel;
    using System.Drawing.Design;

    [Serializable]
    [TypeConverter(typeof(DeviceCommandConverter))]
    public class DeviceCommand
    {
        /// <summary>
        /// Assigned through the property setter, so the value held here is upper case, and so is
        /// every string derived from it.
        /// </summary>
        private string _command = "";

        [Category("Device")]
        [PropertyOrder(10)]
        [DefaultValue("")]
        [Description("The command text used to operate with the device.")]
        public string CommandText
        {
            get
            {
                return _command;
            }
            set
            {
                // Upper-casing here means text typed as "abc" is kept and sent as "ABC".
                _command = value.ToUpper();
            }
        }

        private bool _useWaveToRead = true;

        [Category("Device")]
        [PropertyOrder(10)]
        [DefaultValue(true)]
        [Browsable(false)]
        [Description("Determine whether to use ~ instead of ? in the read command.")]
        public bool UseWaveToRead
        {
            get
            {
                return _useWaveToRead;
            }
            set
            {
                _useWaveToRead = value;
            }
        }

        [Category("Device")]
        [PropertyOrder(20)]
        [Browsable(false)]
        [Description("The command used to set the value to the device.")]
        public string CommandSet
        {
            get
            {
                if (CommandText == "")
                    return "";

                // For CommandText "ABC" this gives "^ABC".
                return "^" + CommandText;
            }
        }

        [Category("Device")]
        [PropertyOrder(30)]
        [Browsable(false)]
        [Description("The command used to get the value from the device.")]
        public string CommandGet
        {
            get
            {
                if (CommandText == "")
                    return "";

                // With UseWaveToRead true, the default, "ABC" is read with "~ABC"; with it false,
                // the read uses "?ABC".
                if (UseWaveToRead)
                    return "~" + CommandText;
                else
                    return "?" + CommandText;
            }
        }

        [Category("Device")]
        [PropertyOrder(40)]
        [Browsable(false)]
        [Description("The device response to the get command.")]
        public string CommandResponse
        {
            get
            {
                if (CommandText == "")
                    return "";

                // The reply prefix, e.g. "ABC=", which TreeCommandListener uses as the key that
                // routes replies to nodes.
                return CommandText + "=";
            }
        }

        private DeviceCommandArgumentsType _argumentType = DeviceCommandArgumentsType.IntegerValue;

        [Category("Device")]
        [PropertyOrder(50)]
        [DefaultValue(DeviceCommandArgumentsType.IntegerValue)]
        [Description("The type of the arguments of the command.")]
        public DeviceCommandArgumentsType ArgumentType
        {
            get
            {
                return _argumentType;
            }
            set
            {
                _argumentType = value;
            }
        }

        private int _valueIndex = 1;

        [Category("Device")]
        [PropertyOrder(60)]
        [DefaultValue(1)]
        [Description("The one based index of the value used to populate the tree control.")]
        public int ValueIndex
        {
            get
            {
                return _valueIndex;
            }
            // Not range-checked here; the listener ignores a value below 1 or one beyond the
            // number of arguments in the reply.
            set
            {
                _valueIndex = value;
            }
        }


    }
}
