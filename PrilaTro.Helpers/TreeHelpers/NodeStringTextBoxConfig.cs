using System;
using System.Collections.Generic;

namespace PrilaTro.TreeHelpers
{
    /// <summary>
    /// Configuration for the NodeStringTextBox
    /// </summary>
    [Serializable()]
    public class NodeStringTextBoxConfig : NodeControlConfig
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
            // Always reads as the full int range, whatever was set. The string limit is MaxLength.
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
        private string _defaultValue = "";

        /// <summary>
        /// Get or sets the control's default value.
        /// </summary>
        [System.ComponentModel.Category("Validation"),
        PropertyOrder(10),
        System.ComponentModel.DefaultValue(""),
        System.ComponentModel.NotifyParentProperty(true),
        System.ComponentModel.Description("The control's default value.")]
        public virtual string DefaultValue
        {
            // Kept apart from the hidden integer Default, which plays no part in the string value.
            get { return _defaultValue; }
            set { _defaultValue = value; }
        }

        /// <summary> Holds the string maximum length </summary>
        private int _maxLength = Int32.MaxValue;

        /// <summary>
        /// Get or sets the string maximum length.
        /// </summary>
        [System.ComponentModel.Category("Validation"),
        PropertyOrder(50),
        System.ComponentModel.DefaultValue(Int32.MaxValue),
        System.ComponentModel.NotifyParentProperty(true),
        System.ComponentModel.Description("The string maximum length.")]
        public int MaxLength
        {
            // Int32.MaxValue works as no practical limit. Nothing here rejects zero or negative
            // values.
            get { return _maxLength; }
            set { _maxLength = value; }
        }

        #endregion // Properties

        #region Methods

        /// <summary>
        /// Copy this configuration object to a destination configuration object.
        /// </summary>
        public override NodeControlConfig CopyTo(NodeControlConfig dest)
        {
            // Any other destination type gets only the base fields.
            if (dest is NodeStringTextBoxConfig)
            {
                // The cast throws InvalidCastException if base.CopyTo returns anything other than
                // a NodeStringTextBoxConfig.
                NodeStringTextBoxConfig destination = (NodeStringTextBoxConfig)base.CopyTo(dest);
                // Beyond the base fields, the default value and the maximum length are copied here.
                destination._defaultValue = _defaultValue;
                destination._maxLength = _maxLength;
                return destination;
            }
            else
                return base.CopyTo(dest);
        }

        #endregion // Methods
    }
}
