/*
 * Stands for a node with no editor control. It keeps the base behaviour for every value but hides
 * all of them from the property grid, so none can be edited there. NodeConfig starts each node
 * with one of these.
 */
namespace PrilaTro.TreeHelpers
{
    using System;
    using System.ComponentModel;

    [Serializable]
    public class NodeNoConfig : NodeControlConfig
    {
        /// <summary>
        /// Each override only forwards to the base, so checks such as the Default range check still
        /// apply when values are set in code or during deserialization.
        /// </summary>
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
        public override int Minimum
        {
            get
            {
                return base.Minimum;
            }
            set
            {
                base.Minimum = value;
            }
        }

        [Browsable(false)]
        public override int Maximum
        {
            get
            {
                return base.Maximum;
            }
            set
            {
                base.Maximum = value;
            }
        }

        [Browsable(false)]
        public override int UserMultiplier
        {
            get
            {
                return base.UserMultiplier;
            }
            set
            {
                base.UserMultiplier = value;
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
    }
}
