/*
 * Edits a float that is stored as its IEEE 754 bit pattern in an int, so it fits the int?
 * ControlValue of INodeControl. The Configuration setter sizes the box and shows the default.
 * Reads of ControlValue or HasChanged first parse the text back through UpdateValue, which passes
 * the number through the configured min and max and redisplays it formatted.
 */
using LidorSystems.IntegralUI.Lists;
using PrilaTro.TreeHelpers;
using System.ComponentModel;
using System.Windows.Forms;
using TreeNode = LidorSystems.IntegralUI.Lists.TreeNode;

namespace PrilaTro.TreeHelpers.Controls
{
	public class NodeFloatTextBox : TextBox, INodeControl
	{
		private bool _hasChanged = false;
		public virtual bool HasChanged
		{
			get
			{
				UpdateValue();
				return _hasChanged;
			}
			set
			{
				_hasChanged = value;
			}
		}

		private int? _controlValue = null;

		public virtual int? ControlValue
		{
			get
			{
				UpdateValue();
				return _controlValue;
			}
			set
			{
				NodeFloatTextBoxConfig config = Configuration as NodeFloatTextBoxConfig;
				// With nothing stored yet the default is taken first, so a null value still ends
				// with the default shown.
				if (!_controlValue.HasValue)
					_controlValue = TreeHelper.ToIEEE754Float(config.DefaultValue);

				if (value.HasValue)
				{
					// Given values go through GetAdjustedValue with the configured min and max
					// before being stored and shown.
					float adjValue = TreeHelper.GetAdjustedValue(TreeHelper.FromIEEE754Float(value.Value), config.MinValue, config.MaxValue);
					_controlValue = TreeHelper.ToIEEE754Float(adjValue);
				}

				if (!_controlValue.HasValue)
					Text = "";
				else
					SetText(config, TreeHelper.FromIEEE754Float(_controlValue.Value));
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

		private NodeControlConfig _configuration = null;

		public virtual NodeControlConfig Configuration
		{
			get
			{
				return _configuration;
			}
			set
			{
				_configuration = value;

				NodeFloatTextBoxConfig config = value as NodeFloatTextBoxConfig;

				Width = config.ControlWidth;
				SetText(config, config.DefaultValue);
			}
		}

		private TreeNode _node = null;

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
			get { return ControlVisibility.Selected; }
		}

		private string _shownText = null;

		protected void SetText(NodeFloatTextBoxConfig config, float value)
		{
			if (string.IsNullOrEmpty(config.NumberFormat))
				Text = value.ToString();
			else
				Text = value.ToString(config.NumberFormat);
			// The exact shown text is kept so that UpdateValue can tell an unedited box from a
			// retyped one.
			_shownText = Text;
		}

		public virtual void UpdateValue()
		{
			// Text still showing the stored value unedited keeps the stored value at full precision.
			if (_controlValue.HasValue && Text == _shownText)
				return;
			double value = 0;
			// Text that does not parse as a number is replaced by the last stored value,
			// reformatted.
			if (double.TryParse(Text, out value))
			{
				int parsedValue = TreeHelper.ToIEEE754Float((float)value);
				if (!_controlValue.HasValue || _controlValue.Value != parsedValue)
					HasChanged = true;

				ControlValue = parsedValue;
			}
			else
			{
				ControlValue = _controlValue;
			}
		}
	}
}
