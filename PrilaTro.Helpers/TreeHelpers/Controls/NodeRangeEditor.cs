using System;
using System.Collections.Generic;
using System.Windows.Forms;
using TreeNode = LidorSystems.IntegralUI.Lists.TreeNode;

namespace PrilaTro.TreeHelpers.Controls
{
	/// <summary>
	/// Calibrates the Min, Center and Max child nodes of its node from the live analog (AIN) or pulse (PIN) input.
	/// The first click starts querying the input of the channel that the Min node's command index names; the
	/// second click stops and writes the lowest reading to Min, the last one (the input left at rest) to Center
	/// and the highest to Max. The live input comes from the form, as IRangeEditorSupport.
	/// </summary>
	public class NodeRangeEditor : Button, INodeControl
	{
		private readonly Timer timer = new Timer() { Interval = 100 };
		private int? minimum, center, maximum;

		public NodeRangeEditor()
		{
			timer.Tick += (s, e) => ReadInput();
		}

		public virtual bool HasChanged { get; set; }

		/// <summary>
		/// Holds no value of its own; the values are in the child nodes.
		/// </summary>
		public virtual int? ControlValue
		{
			get { return null; }
			set { }
		}

		public virtual string ControlText
		{
			get { return Text; }
			set { }
		}

		private NodeControlConfig _configuration = null;

		public virtual NodeControlConfig Configuration
		{
			get { return _configuration; }
			set
			{
				_configuration = value;
				Text = ((NodeRangeEditorConfig)value).Text;
				Width = value.ControlWidth;
			}
		}

		public virtual TreeNode Node { get; set; }

		public virtual ControlVisibility ControlVisibility
		{
			get { return ControlVisibility.Selected; }
		}

		public virtual void UpdateValue()
		{
		}

		private RangeEditorType EditorType
		{
			get { return ((NodeRangeEditorConfig)Configuration).EditorType; }
		}

		protected override void OnClick(EventArgs e)
		{
			base.OnClick(e);
			IRangeEditorSupport support = FindForm() as IRangeEditorSupport;
			if (support == null || Node == null || Node.Nodes.Count < 3)
				return;

			if (!timer.Enabled)
			{
				minimum = center = maximum = null;
				support.GetLiveInput(EditorType); // drops readings queued before the start
				timer.Start();
				Text = "Stop";
				return;
			}

			timer.Stop();
			ReadInput();
			Text = ((NodeRangeEditorConfig)Configuration).Text;
			if (center == null)
				return;

			TreeHelper.SetNodeValue(Node.Nodes[0], minimum, true);
			TreeHelper.SetNodeValue(Node.Nodes[1], center, true);
			TreeHelper.SetNodeValue(Node.Nodes[2], maximum, true);
		}

		/// <summary>
		/// Asks for the input once more and takes in the replies that came since the last time.
		/// </summary>
		private void ReadInput()
		{
			IRangeEditorSupport support = FindForm() as IRangeEditorSupport;
			NodeConfig minConfig = Node.Nodes[0].Tag as NodeConfig;
			if (support == null || minConfig == null)
				return;

			support.SendCommand(EditorType == RangeEditorType.AIN ? "?AI" : "?PI");
			foreach (string reply in support.GetLiveInput(EditorType))
			{
				List<int?> values = TreeHelper.SplitIntegerArgs(reply, ":");
				int index = minConfig.Command.ValueIndex - 1;
				if (index < 0 || index >= values.Count || values[index] == null)
					continue;

				center = values[index];
				minimum = Math.Min(minimum ?? center.Value, center.Value);
				maximum = Math.Max(maximum ?? center.Value, center.Value);
			}
		}

		protected override void Dispose(bool disposing)
		{
			if (disposing)
				timer.Dispose();
			base.Dispose(disposing);
		}
	}
}
