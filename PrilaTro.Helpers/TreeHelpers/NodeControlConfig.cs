/*
 * Base settings shared by all node editor controls: a default value kept within an inclusive
 * minimum and maximum, a multiplier applied to user input, and a width in pixels. The setters of
 * Default, Minimum and Maximum each validate against the other two, so the order in which they are
 * changed matters. XmlInclude lists the subclasses so that XML serialization of a NodeConfig can
 * carry any of them. CopyTo and MergeConfig move settings between instances by writing the fields
 * directly, which skips those checks.
 */
namespace PrilaTro.TreeHelpers
{
    using System;
    using System.ComponentModel;
    using System.Xml.Serialization;

    [Serializable]
    [TypeConverter(typeof(NodeControlConfigConverter))]
    [XmlInclude(typeof(NodeNoConfig))]
    [XmlInclude(typeof(NodeComboBoxConfig))]
    [XmlInclude(typeof(NodeFloatTextBoxConfig))]
    [XmlInclude(typeof(NodeRangeEditorConfig))]
    [XmlInclude(typeof(NodeStringTextBoxConfig))]
    [XmlInclude(typeof(NodeCheckComboBoxConfig))]
    public class NodeControlConfig
    {
        private int _default = 0;

        [Category("Validation")]
        [PropertyOrder(10)]
        [DefaultValue(0)]
        [NotifyParentProperty(true)]
        [Description("The control's default value.")]
        public virtual int Default
        {
            get
            {
                return _default;
            }
            set
            {
                // Checked through the virtual Minimum and Maximum, so a subclass that widens them,
                // as the combo box config does, also widens what is accepted here.
                if (value < Minimum || value > Maximum)
                    throw new ArgumentException("The default value must be between minimum and maximum.");

                _default = value;
            }
        }

        private int _minimum = int.MinValue;

        [Category("Validation")]
        [PropertyOrder(20)]
        [DefaultValue(int.MinValue)]
        [NotifyParentProperty(true)]
        [Description("The minimum value allowed to be entered in the control.")]
        public virtual int Minimum
        {
            get
            {
                return _minimum;
            }
            set
            {
                // Example: with Default 0 and Maximum 100, setting Minimum to 10 throws because 10
                // is above Default; set Default to 10 or more first, then set Minimum.
                if (value > Default)
                    throw new ArgumentException("The minimum must be less than or equal to the default value.");

                if (value > Maximum)
                    throw new ArgumentException("The minimum must be less than or equal to the maximum vlaue.");

                _minimum = value;
            }
        }

        private int _maximum = int.MaxValue;

        [Category("Validation")]
        [PropertyOrder(30)]
        [DefaultValue(int.MaxValue)]
        [NotifyParentProperty(true)]
        [Description("The maximum value allowed to be entered in the control.")]
        public virtual int Maximum
        {
            get
            {
                return _maximum;
            }
            set
            {
                // The mirror of Minimum: lowering Maximum below the current Default throws, so
                // lower Default first.
                if (value < Default)
                    throw new ArgumentException("The maximum must be greater than or equal to the default value.");

                if (value < Minimum)
                    throw new ArgumentException("The maximum must be less than or equal to the minimum vlaue.");

                _maximum = value;
            }
        }

        private int _userMultiplier = 1;

        [Category("Validation")]
        [PropertyOrder(35)]
        [DefaultValue(1)]
        [NotifyParentProperty(true)]
        [Description("The multiplier used when the user enter a number. e.g. When the user enters value 54.3 and the multiplier is ten, then the value of the node will be 543.")]
        public virtual int UserMultiplier
        {
            get
            {
                // Zero is treated as 1 on both read and write, so a user entry is never scaled to
                // 0; negative multipliers are kept as given.
                if (_userMultiplier == 0)
                    return 1;

                return _userMultiplier;
            }
            set
            {
                if (value == 0)
                    value = 1;

                _userMultiplier = value;
            }
        }


        private int _controlWidth = 120;

        [Category("Appearance")]
        [PropertyOrder(40)]
        [DefaultValue(120)]
        [NotifyParentProperty(true)]
        [Description("The control width in pixels.")]
        public virtual int ControlWidth
        {
            get
            {
                return _controlWidth;
            }
            set
            {
                // Zero is allowed; only negative widths are refused.
                if (value < 0)
                    throw new ArgumentException("The control width must be positive.");

                _controlWidth = value;
            }
        }

        /// <summary>
        /// One shared instance holding the base defaults: range int.MinValue to int.MaxValue,
        /// default 0, multiplier 1, width 120.
        /// </summary>
        public static NodeControlConfig Empty = new NodeControlConfig();


        /// <summary>
        /// Copy current configuration to the control configuration.
        /// </summary>
        /// <param name="dest">the destination control config</param>
        public virtual NodeControlConfig CopyTo(NodeControlConfig dest)
        {
            // Copies the default, range and width into dest through the fields, so no intermediate
            // combination trips the setters' range checks. Subclasses call this first and then add
            // their own fields.
            if (dest == null)
                throw new ArgumentNullException("dest");

            dest._default = this._default;
            dest._minimum = this._minimum;
            dest._maximum = this._maximum;
            dest._controlWidth = this._controlWidth;

            return dest;
        }

        /// <summary>
        /// Merges two configurations
        /// </summary>
        /// <param name="config">the control configuration</param>
        public virtual NodeControlConfig MergeConfig(NodeControlConfig config)
        {
            // Works in the opposite direction to CopyTo: it pulls values from config into this
            // instance, including the multiplier, and returns this.
            _controlWidth = config._controlWidth;
            _default = config._default;
            _maximum = config._maximum;
            _minimum = config._minimum;
            _userMultiplier = config._userMultiplier;

            return this;
        }
    }
}
