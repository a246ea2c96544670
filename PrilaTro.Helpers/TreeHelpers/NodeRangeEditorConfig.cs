/*
 * Configures a range editor node control. Default and ControlWidth are hidden from the grid while
 * the range and multiplier stay editable, and a display text and a RangeEditorType are added.
 * CopyTo carries the two added settings when the destination is of the same type.
 */
namespace PrilaTro.TreeHelpers
{
    using System;
    using System.Collections.Generic;
    using System.ComponentModel;

    [Serializable]
    public class NodeRangeEditorConfig : NodeControlConfig
    {
        [Browsable(false)]
        public override int Default
        {
            get
            {
                return base.Default;
            }
            set
            {
                base.Default = value;
            }
        }

        [Browsable(false)]
        public override int ControlWidth
        {
            get
            {
                return base.ControlWidth;
            }
            set
            {
                base.ControlWidth = value;
            }
        }
        private string _text = "Calibrate";

        [Category("Appearance")]
        [PropertyOrder(50)]
        [DefaultValue("Calibrate")]
        [NotifyParentProperty(true)]
        [Description("The display text.")]
        public virtual string Text
        {
            get
            {
                return _text;
            }
            set
            {
                _text = value;
            }
        }

        private RangeEditorType _editorType = RangeEditorType.AIN;

        [Category("Appearance")]
        [PropertyOrder(60)]
        [DefaultValue(RangeEditorType.AIN)]
        [NotifyParentProperty(true)]
        [Description("The editor type to be displayed.")]
        public virtual RangeEditorType EditorType
        {
            get
            {
                return _editorType;
            }
            set
            {
                _editorType = value;
            }
        }

        public override NodeControlConfig CopyTo(NodeControlConfig dest)
        {
            // Only a NodeRangeEditorConfig destination receives Text and EditorType; any other
            // destination gets just the base fields, e.g. copying into a combo box config leaves
            // its lookups untouched.
            if (dest is NodeRangeEditorConfig)
            {
                // The base copy runs first and returns dest itself, so this cast refers to that
                // same object.
                var newConfig = (NodeRangeEditorConfig)base.CopyTo(dest);
                newConfig._text = this._text;
                newConfig._editorType = this._editorType;
                return newConfig;
            }
            
            return base.CopyTo(dest);
        }
    }
}
