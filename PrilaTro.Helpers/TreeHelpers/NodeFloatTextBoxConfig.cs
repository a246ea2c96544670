using System;
using System.Collections.Generic;

namespace PrilaTro.TreeHelpers
{
    /// <summary>
    /// Settings for a float editor. The integer Default, Minimum, Maximum and UserMultiplier of the
    /// base are hidden from the property grid. The float range and default are held in their own
    /// fields.
    /// </summary>
    [Serializable()]
    public class NodeFloatTextBoxConfig : NodeControlConfig
    {
        #region Hided properties

        /// <summary>
        /// Hidding default value propery.
        /// </summary>
        [System.ComponentModel.Browsable(false)]
        public override int Default
        {
            get { return base.Default; }
            set { base.Default = value; }
        }

        /// <summary>
        /// Hidding minimum value propery.
        /// </summary>
        [System.ComponentModel.Browsable(false)]
        public override int Minimum
        {
            // Always reads as the full int range, whatever was set. The float limits are MinValue
            // and MaxValue.
            get { return Int32.MinValue; }
            set { base.Minimum = value; }
        }

        /// <summary>
        /// Hidding maximum value propery.
        /// </summary>
        [System.ComponentModel.Browsable(false)]
        public override int Maximum
        {
            get { return Int32.MaxValue; }
            set { base.Maximum = value; }
        }

        /// <summary>
        /// Hidding user multiplier property.
        /// </summary>
        [System.ComponentModel.Browsable(false)]
        public override int UserMultiplier
        {
            get { return base.UserMultiplier; }
            set { base.UserMultiplier = value; }
        }

        #endregion // Hided properties

        #region Properties

        /// <summary> Hold the control's default value. </summary>
        private float _defaultValue = 0.0f;

        /// <summary>
        /// Get or sets the control's default value.
        /// </summary>
        [System.ComponentModel.Category("Validation"),
        PropertyOrder(10),
        System.ComponentModel.DefaultValue(0),
        System.ComponentModel.NotifyParentProperty(true),
        System.ComponentModel.Description("The control's default value.")]
        public virtual float DefaultValue
        {
            get { return _defaultValue; }
            set
            {
                // Default keeps the IEEE 754 form of the float as an int, so the two values match
                // only when they are set through this property. Writing _defaultValue directly
                // leaves Default as it was.
                Default = TreeHelper.ToIEEE754Float(value);
                _defaultValue = value;
            }
        }

        /// <summary> Holds the number format. </summary>
        private string _numberFormat = "";

        /// <summary>
        /// Get or sets the number format.
        /// </summary>
        [System.ComponentModel.Category("Validation"),
        PropertyOrder(30),
        System.ComponentModel.DefaultValue(""),
        System.ComponentModel.NotifyParentProperty(true),
        System.ComponentModel.Description("The number format.")]
        public string NumberFormat
        {
            get { return _numberFormat; }
            set { _numberFormat = value; }
        }

        /// <summary> Holds the control's minimum value. </summary>
        private float _minValue = -10000;

        /// <summary>
        /// Get or sets the minimum value.
        /// </summary>
        [System.ComponentModel.Category("Validation"),
        PropertyOrder(40),
        System.ComponentModel.DefaultValue(-10000),
        System.ComponentModel.NotifyParentProperty(true),
        System.ComponentModel.Description("The minimum value.")]
        public float MinValue
        {
            // Nothing in this class makes MinValue stay at or below MaxValue.
            get { return _minValue; }
            set { _minValue = value; }
        }

        /// <summary> Holds the control's maximum value. </summary>
        private float _maxValue = 10000;

        /// <summary>
        /// Get or sets the maximum value.
        /// </summary>
        [System.ComponentModel.Category("Validation"),
        PropertyOrder(50),
        System.ComponentModel.DefaultValue(10000),
        System.ComponentModel.NotifyParentProperty(true),
        System.ComponentModel.Description("The maximum value.")]
        public float MaxValue
        {
            get { return _maxValue; }
            set { _maxValue = value; }
        }

        #endregion // Properties

        #region Methods

        /// <summary>
        /// Copy this configuration object to a destination configuration object.
        /// </summary>
        public override NodeControlConfig CopyTo(NodeControlConfig dest)
        {
            // The float fields are copied only to another float config. Any other destination gets
            // only the base fields.
            if (dest is NodeFloatTextBoxConfig)
            {
                // The cast throws InvalidCastException if base.CopyTo returns anything other than
                // a NodeFloatTextBoxConfig.
                NodeFloatTextBoxConfig destination = (NodeFloatTextBoxConfig)base.CopyTo(dest);
                destination._defaultValue = _defaultValue;
                destination._numberFormat = _numberFormat;
                destination._minValue = _minValue;
                destination._maxValue = _maxValue;
                return destination;
            }
            else
                return base.CopyTo(dest);
        }

        /// <summary>
        /// Merge this configuration with another configuration object.
        /// </summary>
        /// <param name="config">Configuration object to merge.</param>
        /// <returns>Returns a new configuration with the merged information.</returns>
        public override NodeControlConfig MergeConfig(NodeControlConfig config)
        {
            // Base merge:
            base.MergeConfig(config);

            // Reset /default values:
            this.Minimum        = Int32.MinValue;
            this.Maximum        = Int32.MaxValue;
            this.Default      = 0;
            // Going through the property also resets Default to the int form of 0.0f.
            this.DefaultValue = 0.0f;
            // When config is not a float config, the default stays 0.0 and this instance keeps its
            // own format and range.
            if (config is NodeFloatTextBoxConfig)
            {
                NodeFloatTextBoxConfig c = config as NodeFloatTextBoxConfig;
                this.DefaultValue  = c._defaultValue;
                this._numberFormat = c._numberFormat;
                this._minValue     = c._minValue;
                this._maxValue     = c._maxValue;
            }
            // The merge changes this instance and returns it.
            return this;
        }

        #endregion //Methods
    }
}
