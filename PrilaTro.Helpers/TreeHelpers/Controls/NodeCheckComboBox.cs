/*
 * Edits a single integer whose low four bits select a drop-down entry and whose higher bits,
 * starting at 0x10, each mirror one checkbox in a row beside it. The Configuration setter builds
 * the entries from a shared lookup plus the config's own items, fills the drop-down and applies
 * the default value. Reading ControlValue or HasChanged first calls UpdateValue, which folds the
 * selection and the checks back into the stored value and flags edits. The number of visible
 * checkboxes follows TreeHelper.MaximumCheckBoxes, and each user edit pushes a refresh to the
 * bound tree node.
 */
using LidorSystems.IntegralUI.Lists;
using PrilaTro.TreeHelpers;
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Drawing;
using System.Linq;
using System.Windows.Forms;
using TreeNode = LidorSystems.IntegralUI.Lists.TreeNode;

namespace PrilaTro.TreeHelpers.Controls
{
	public class NodeCheckComboBox : UserControl, INodeControl
	{
		private ComboBox ddl;
		private FlowLayoutPanel pnlContainer;
		private IContainer components = null;

		private List<NodeComboBoxItem> configItems = new List<NodeComboBoxItem>();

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
				// Only the low four bits pick the entry. An unmatched value keeps the current
				// selection, or falls back to the first entry when nothing is selected. Example:
				// 0x35 selects the entry with Value 5 and, with at least two boxes, checks boxes 0
				// and 1, storing 0x35.
				int ddlIndex = configItems.FindIndex(o => o.Value == ((value ?? Configuration.Default) & 0xF));
				if (ddlIndex < 0)
					ddlIndex = ddl.SelectedIndex;
				if (ddlIndex < 0)
					ddlIndex = 0;

				ddl.SelectedIndex = ddlIndex;
				int intValueToDisplay = configItems[ddl.SelectedIndex].Value;

				int intCheckBox = value ?? Configuration.Default;
				// With a single checkbox only bit 0x10 is kept, so any higher bits are dropped
				// from the stored value.
				if (NumCheckBoxes == 1)
					intCheckBox = intCheckBox & 0x10;
				for (int i = 0; i < NumCheckBoxes; i++)
				{
					int bitValue = 1 << (4 + i);

					if ((intCheckBox & bitValue) != 0)
					{
						CheckBoxList[i].Checked = true;
						intValueToDisplay = intValueToDisplay | bitValue;
					}
					else
						CheckBoxList[i].Checked = false;
				}

				_controlValue = intValueToDisplay;
			}
		}

		protected string GetDDLText()
		{
			NodeComboBoxItem item = ddl.SelectedItem as NodeComboBoxItem;
			if (item == null)
				return "";

			return item.ActualText;
		}

		public virtual string ControlText
		{
			get
			{
				string ddlText = GetDDLText();

				if (TreeHelper.MaximumCheckBoxes > 1)
				{
					string checkText = string.Empty;
					// Checked boxes are listed by their labels, as in "Name (1, 3)". With no box
					// checked, only the drop-down text is returned.
					for (int checkIndex = 0; checkIndex < TreeHelper.MaximumCheckBoxes; checkIndex++)
					{
						if (CheckBoxList[checkIndex].Checked)
						{
							if (!string.IsNullOrEmpty(checkText)) checkText += ", ";
							checkText += CheckBoxList[checkIndex].Text;
						}
					}
					if (!string.IsNullOrEmpty(checkText))
						return ddlText + " (" + checkText + ")";
				}
				return ddlText;
			}
			set
			{
			}
		}

		private List<NodeComboBoxItem> ParseKeyedItems(System.Collections.Specialized.StringCollection lookupItems)
		{
			List<NodeComboBoxItem> items = new List<NodeComboBoxItem>();
			foreach (string x in lookupItems)
			{
				int key;
				// Each entry must read "key:text" and is split at the first colon, so "3: Red"
				// gives key 3 and text Red. A single malformed entry empties the whole result.
				string[] splitString = x.Split(new[] { ':' }, 2);

				if (splitString.Length != 2 || !int.TryParse(splitString[0].Trim(), out key))
					return new List<NodeComboBoxItem>();

				items.Add(new NodeComboBoxItem(key, splitString[1].Trim()));
			}
			return items;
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

				NodeComboBoxConfig config = value as NodeComboBoxConfig;

				configItems.Clear();

				int i = -1;

				// Lookup entries take their position as their value. Blank or "~" entries are
				// skipped but still use up a position, so the values can have gaps.
				foreach (string s in NodeConfigHelper.Lookups[config.LookupType])
				{
					i++;
					if (string.IsNullOrWhiteSpace(s) || s == "~")
					{
						continue;
					}

					configItems.Add(new NodeComboBoxItem(i, s));
				}

				// Keyed items are used only when every entry parses. Otherwise the config's items
				// continue the positional numbering after the lookup entries.
				List<NodeComboBoxItem> items = ParseKeyedItems(config.LookupItems);
				if (items.Count > 0)
				{
					configItems.AddRange(items);
				}
				else
				{
					foreach (string s in config.LookupItems)
					{
						i++;
						if (string.IsNullOrWhiteSpace(s) || s == "~")
						{
							continue;
						}

						configItems.Add(new NodeComboBoxItem(i, s));
					}
				}

				bool isIncremental = false;
				// The flag turns true as soon as an item's Value differs from its list position.
				// Only when every value equals its position is each item's Text replaced by its
				// ActualText.
				for (int j = 0; j < configItems.Count; j++)
				{
					if (configItems[j].Value != j)
					{
						isIncremental = true;
						break;
					}
				}
				if (!isIncremental)
				{
					configItems.ForEach(o => o.Text = o.ActualText);
				}

				ddl.Items.Clear();
				ddl.Items.AddRange(configItems.ToArray());

				ControlValue = config.Default;

				UpdateCheckBoxes();
			}
		}

		private TreeNode _node = null;

		public virtual TreeNode Node
		{
			get
			{
				return _node;
			}
			set { _node = value; }
		}

		public virtual ControlVisibility ControlVisibility
		{
			get { return ControlVisibility.Selected; }
		}

		private List<CheckBox> _checkBoxList = new List<CheckBox>();

		public List<CheckBox> CheckBoxList
		{
			get { return _checkBoxList; }
			set { _checkBoxList = value; }
		}

		/// <summary>
		/// Gets or sets the number of checkboxes currently in use.
		/// </summary>
		public int NumCheckBoxes
		{
			get { return _numCheckBoxes; }
			set { _numCheckBoxes = value; }
		}

		private int _numCheckBoxes = TreeHelper.MaximumCheckBoxes;

		public NodeCheckComboBox()
		{
			InitializeComponent();

			ddl.ValueMember = "Value";
			ddl.DisplayMember = "Text";

			NumCheckBoxes = TreeHelper.MaximumCheckBoxes;

			SuspendLayout();
			// Sixteen checkboxes, labelled 1 to 16, are always created, covering bits 0x10 to
			// 0x80000. UpdateCheckBoxes hides the ones beyond NumCheckBoxes.
			for (int u = 1; u <= 16; u++)
			{
				CheckBox chk = new CheckBox();
				chk.Text = u.ToString();
				chk.Size = new Size(25, 17);
				chk.CheckedChanged += new EventHandler(chk_CheckedChanged);
				pnlContainer.Controls.Add(chk);
				CheckBoxList.Add(chk);
			}
			ResumeLayout();

			UpdateCheckBoxes();
		}

		public virtual void UpdateValue()
		{

			// When TreeHelper's checkbox count has changed, the row is resized first, so hidden
			// boxes are unchecked before the value is rebuilt.
			if (TreeHelper.HasMaximumCheckBoxesChanged)
			{
				NumCheckBoxes = TreeHelper.MaximumCheckBoxes;
				UpdateCheckBoxes();
			}

			int controlValue = 0;
			if (ddl.SelectedIndex >= 0 && ddl.SelectedIndex < configItems.Count)
				controlValue = configItems[ddl.SelectedIndex].Value;

			// A single checkbox is hidden and forced checked, so bit 0x10 is always set in that
			// mode.
			if (NumCheckBoxes == 1)
				CheckBoxList[0].Checked = true;

			for (int i = 0; i < NumCheckBoxes; i++)
			{
				if (CheckBoxList[i].Checked)
				{
					int bitValue = (1 << (4 + i));
					controlValue = controlValue | bitValue;
				}
			}

			// A difference caused only by a change in the checkbox count is not counted as an
			// edit, but the first read always is.
			if (!_controlValue.HasValue || (!TreeHelper.HasMaximumCheckBoxesChanged && _controlValue.Value != controlValue))
				HasChanged = true;

			ControlValue = controlValue;
		}

		/// <summary>
		/// Updates the user's view of the CheckBoxes
		/// </summary>
		public virtual void UpdateCheckBoxes()
		{
			SuspendLayout();

			for (int i = 0; i < CheckBoxList.Count; i++)
			{
				CheckBoxList[i].Visible = (i < NumCheckBoxes);
				if (!(i < NumCheckBoxes))
					CheckBoxList[i].Checked = false;
			}

			int totalAreaWidth = 0;

			// Each visible box adds its own width plus 6. For example, 4 boxes of width 25 add 4 ×
			// 31 = 124 to the configured width, while a lone box adds nothing.
			if (NumCheckBoxes == 1)
				CheckBoxList[0].Visible = false;
			else
				totalAreaWidth = NumCheckBoxes * (6 + CheckBoxList[0].Width);

			if (Configuration != null)
			{
				ddl.Width = Configuration.ControlWidth;
				Width = Configuration.ControlWidth + totalAreaWidth;
			}

			ResumeLayout();
		}

		private void ddl_SelectionChangeCommitted(object sender, EventArgs e)
		{
			if (Node != null)
				TreeHelper.UpdateNodeContent(Node);
		}

		private void chk_CheckedChanged(object sender, EventArgs e)
		{
			if (Node != null)
				TreeHelper.UpdateNodeContent(Node);
		}

		protected override void Dispose(bool disposing)
		{
			if (disposing && components != null)
			{
				components.Dispose();
			}
			base.Dispose(disposing);
		}

		private void InitializeComponent()
		{
			ddl = new ComboBox();
			pnlContainer = new FlowLayoutPanel();
			pnlContainer.SuspendLayout();
			SuspendLayout();

			ddl.DropDownStyle = ComboBoxStyle.DropDownList;
			ddl.FormattingEnabled = true;
			ddl.Location = new Point(0, 0);
			ddl.Margin = new Padding(0);
			ddl.Name = "ddl";
			ddl.Size = new Size(100, 21);
			ddl.TabIndex = 0;
			ddl.SelectionChangeCommitted += new EventHandler(ddl_SelectionChangeCommitted);

			pnlContainer.Controls.Add(ddl);
			pnlContainer.Dock = DockStyle.Fill;
			pnlContainer.Location = new Point(0, 0);
			pnlContainer.Margin = new Padding(0);
			pnlContainer.Name = "pnlContainer";
			pnlContainer.Size = new Size(469, 21);
			pnlContainer.TabIndex = 1;

			Controls.Add(pnlContainer);
			Name = "NodeCheckComboBox";
			Size = new Size(469, 21);
			pnlContainer.ResumeLayout(false);
			ResumeLayout(false);
		}
	}
}
