/*
 * A WinForms TextBox serves as a tree-node control holding a nullable integer that it shows
 * divided by a configured multiplier. Setting ControlValue passes the value through
 * TreeHelper.GetAdjustedValue with the configured limits and rewrites Text. Reading ControlValue
 * or HasChanged first runs UpdateValue, which parses Text, multiplies it back and goes through the
 * setter again. Configuration must be assigned before any value is set or read, since both paths
 * use it.
 */
using System;
using System.Windows.Forms;
using LidorSystems.IntegralUI.Lists;
using TreeNode = LidorSystems.IntegralUI.Lists.TreeNode;

namespace PrilaTro.TreeHelpers.Controls
{
    /// <summary>
    /// Defines a textbox intended for use as a node control. Will only accept numeric input,
    /// and will filter its input to fit the properties of the node.
    /// </summary>
    public class NodeNumericTextBox : TextBox, INodeControl
    {
        #region Variables

        /// <summary>
        /// Only UpdateValue or an outside caller sets this, and nothing here clears it.
        /// </summary>
        private bool _hasChanged = false;
        private int? _controlValue = null;
        private NodeControlConfig _configuration = null;
        private TreeNode _node = null;

        #endregion

        #region Properties

        public virtual bool HasChanged
        {
            get
            {
                // Reparsing first means unsaved edits in the text field are counted.
                UpdateValue();
                return _hasChanged;
            }
            set
            {
                _hasChanged = value;
            }
        }

        public virtual int? ControlValue
        {
            get
            {
                UpdateValue();
                return _controlValue;
            }
            set
            {

                // The current value, or the configured Default when there is none, is what
                // GetAdjustedValue receives as its fallback.
                int defaultValue = !_controlValue.HasValue ? Configuration.Default : _controlValue.Value;

                _controlValue = TreeHelper.GetAdjustedValue(value, Configuration.Minimum, Configuration.Maximum, defaultValue);

                // With a multiplier of 1000000, values from 1 to 499 become 0 when the node's
                // command text is KP, KI or KD.
                if((Configuration.UserMultiplier == 1000000) && (_controlValue > 0) && (_controlValue < 500))
                {
                    NodeConfig nodeConfig = Node?.Tag as NodeConfig;
                    if ((nodeConfig != null) && ((nodeConfig.Command.CommandText == "KP") || (nodeConfig.Command.CommandText == "KI") || (nodeConfig.Command.CommandText == "KD")))
                        _controlValue = 0;
                }


                // For example, multiplier 1000 and value 1500 give 1.5, and the format "0.0##"
                // (two '#' from log10(1000) - 1) displays "1.5".
                double val = (double)_controlValue.Value / (double)Configuration.UserMultiplier;
                if (Configuration.UserMultiplier < 10)
                    Text = val.ToString();
                else
                    Text = val.ToString("0.0" + new string('#', (int)(Math.Log10(Configuration.UserMultiplier) - 1)));
            }
        }

        public virtual string ControlText
        {
            get
            {
                return Text;
            }
            set
            {
                Text = value;
            }
        }

        public virtual NodeControlConfig Configuration
        {
            get
            {
                return _configuration;
            }
            set
            {
                _configuration = value;


                Width = value.ControlWidth;
                // Going through ControlValue means the default is adjusted and displayed like any
                // other value.
                ControlValue = value.Default;
            }
        }

        public virtual TreeNode Node
        {
            get
            {
                return _node;
            }
            set
            {
                _node = value;
            }
        }

        public virtual ControlVisibility ControlVisibility
        {
            get
            {
                return ControlVisibility.Selected;
            }
        }

        #endregion

        #region Public methods

        /// <summary>
        /// Updates the current integer value of this control to reflect the textual
        /// representation in the text field and adjusts it according to the current
        /// constraints. 
        /// </summary>
        public virtual void UpdateValue()
        {
            double value = 0.0;
            if (double.TryParse(Text, out value))
            {
                // The "G15" round trip removes binary error before truncation: "0.29" times 100 is
                // 28.999999999999996, which prints as "29" and gives 29, not 28.
                int newValue = (int)double.Parse((Configuration.UserMultiplier * value).ToString("G15"));
                if (!_controlValue.HasValue || (_controlValue.Value != newValue))
                    HasChanged = true;
                // The setter applies the limits again and reformats Text.
                ControlValue = newValue;
            }
            else
            {
                // Unparsable text is replaced by the stored value's display.
                ControlValue = _controlValue;
            }
        }

        #endregion
    }
}
