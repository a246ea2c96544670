/*
 * Describes one tree node: its display texts, the kind of editor control it carries with that
 * control's settings, and the device command bound to it. Changing ControlType swaps in a control
 * configuration for the new type, which keeps the two properties paired. A new node starts as
 * ControlType.None with a NodeNoConfig and an empty command. Clone produces an independent deep
 * copy by round-tripping the whole object through XML serialization.
 */
namespace PrilaTro.TreeHelpers
{
    using System;
    using System.ComponentModel;

    /// <summary>
    /// Defines the configuration of the tree node.
    /// </summary>
    [Serializable]
    [TypeConverter(typeof(PropertySorter))]
    public class NodeConfig : ICloneable
    {
        private string _normalText = "";

        /// <summary>
        /// Gets or sets the node text displayed when it not selected.
        /// </summary>
        [Category("Appearance")]
        [PropertyOrder(10)]
        [DefaultValue("")]
        [Browsable(false)]
        [Description("The text displayed on the node when it is not selected.\r\nYou can use HTML tags.")]
        public string NormalText
        {
            get
            {
                return _normalText;
            }
            set
            {
                _normalText = value;
            }
        }

        private string _selectedText = "";

        /// <summary>
        /// Gets or sets the node text displayed when it is selected.
        /// </summary>
        [Category("Appearance")]
        [PropertyOrder(20)]
        [DefaultValue("")]
        [Browsable(false)]
        [Description("The text displayed on the node when it is selected.\r\nYou can use HTML tags.")]
        public string SelectedText
        {
            get
            {
                return _selectedText;
            }
            set
            {
                _selectedText = value;
            }
        }

        private ControlType _controlType = ControlType.None;

        [Category("Data")]
        [PropertyOrder(30)]
        [DefaultValue(ControlType.None)]
        [Description("The control associated with the node.")]
        public ControlType ControlType
        {
            get
            {
                return _controlType;
            }
            set
            {
                if (_controlType != value)
                {
                    // The config is replaced only when the type actually changes, and before the
                    // new type is stored; assigning the current type again keeps the existing
                    // settings. The current config is passed to TreeHelper.GetControlConfig
                    // together with the new type.
                    ControlConfig = TreeHelper.GetControlConfig(value, ControlConfig);
                }
                _controlType = value;
            }
        }

        private NodeControlConfig _controlConfig = new NodeNoConfig();

        [Category("Data")]
        [PropertyOrder(40)]
        [Description("The node associated control configuration.")]
        public NodeControlConfig ControlConfig
        {
            get
            {
                return _controlConfig;
            }
            set
            {
                _controlConfig = value;
            }
        }

        /// <summary>
        /// Every node starts with an empty command, so listener code finds a non-null Command with
        /// blank text rather than null.
        /// </summary>
        private DeviceCommand _command = new DeviceCommand();

        [Category("Device")]
        [PropertyOrder(50)]
        [DefaultValue("<None>")]
        [Description("The device command associated with the node. This command is used to operate with the device.")]
        public DeviceCommand Command
        {
            get
            {
                return _command;
            }
            set
            {
                _command = value;
            }
        }
                
        #region ICloneable Members
        public object Clone()
        {

            //Now serialize the object.

            System.IO.MemoryStream stream = new System.IO.MemoryStream();
            // Serializing the runtime type keeps subclass properties, and the XmlInclude
            // attributes on NodeControlConfig let ControlConfig round-trip as its concrete
            // subclass. Only public read-write properties are written, so derived values such as
            // CommandSet are rebuilt from CommandText on the copy.
            System.Xml.Serialization.XmlSerializer serializer = new System.Xml.Serialization.XmlSerializer(this.GetType());
            serializer.Serialize(stream, this);

            //Make the stream ready for reading.

            stream.Seek(0, System.IO.SeekOrigin.Begin);

            //Copy the cloned object in the new Object
            object newObject = serializer.Deserialize(stream);
            // The result shares no objects with the original, unlike a memberwise copy.
            stream.Close();
            return newObject;
        }
        #endregion
    }
}
