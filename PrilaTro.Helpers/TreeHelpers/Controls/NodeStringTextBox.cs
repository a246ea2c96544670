/*
 * Edits free text using the config's width, maximum length and default. It carries no numeric
 * value, so ControlValue is always null and ignores writes.
 */
using LidorSystems.IntegralUI.Lists;
using PrilaTro.TreeHelpers;
using System.ComponentModel;
using System.Windows.Forms;
using TreeNode = LidorSystems.IntegralUI.Lists.TreeNode;

namespace PrilaTro.TreeHelpers.Controls
{
	public class NodeStringTextBox : TextBox, INodeControl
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

		public virtual int? ControlValue
		{
			get
			{
				return null;
			}
			set
			{
			}
		}

		/// <summary>
		/// Holds the last text recorded by UpdateValue or ControlText. Comparing Text against it
		/// detects edits.
		/// </summary>
		private string _controlText = "";

		public virtual string ControlText
		{
			get
			{
				UpdateValue();
				return _controlText;
			}
			set
			{
				_controlText = value;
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

				NodeStringTextBoxConfig config = value as NodeStringTextBoxConfig;

				Width = config.ControlWidth;
				// Setting ControlText records the default as well, so the default does not count
				// as an edit.
				ControlText = config.DefaultValue;
				MaxLength = config.MaxLength;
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

		public virtual void UpdateValue()
		{
			string text = Text;

			// Any difference from the recorded text marks the control changed, and nothing in this
			// class resets that flag.
			if (_controlText != text)
				HasChanged = true;

			ControlText = text;
		}
	}
}
