// Stand-in for IntegralUI's tree view (the commercial library is not served). It is built on a WinForms TreeView
// inside ContentPanel: each node shows its Content (a small HTML subset) and hosts its Control where the Content
// holds a <control> tag. The style properties only hold their values.
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Drawing;
using System.Net;
using System.Text.RegularExpressions;
using System.Windows.Forms;
using TreeNodeCollection = LidorSystems.IntegralUI.Lists.Collections.TreeNodeCollection;
using LidorSystems.IntegralUI.Lists.Style;
using LidorSystems.IntegralUI.Style;

namespace LidorSystems.IntegralUI.Lists
{
    public class TreeView : Control, ISupportInitialize
    {
        private static readonly Regex TagPattern = new Regex(@"<(/?)(\w+)([^>]*)>");
        private static readonly Regex ColorPattern = new Regex(@"color\s*=\s*['""]?([#\w]+)");
        private static readonly StringFormat Format = new StringFormat(StringFormat.GenericTypographic) { FormatFlags = StringFormatFlags.MeasureTrailingSpaces | StringFormatFlags.NoWrap };

        internal readonly System.Windows.Forms.TreeView inner = new System.Windows.Forms.TreeView();

        public TreeView()
        {
            ContentPanel = new Panel { Dock = DockStyle.Fill };
            inner.Dock = DockStyle.Fill;
            inner.DrawMode = TreeViewDrawMode.OwnerDrawText;
            inner.HideSelection = false;
            inner.ItemHeight = 24;
            inner.DrawNode += Inner_DrawNode;
            inner.BeforeSelect += Inner_BeforeSelect;
            inner.AfterSelect += Inner_AfterSelect;
            inner.AfterExpand += (s, e) => Raise(AfterExpand, e.Node);
            inner.AfterCollapse += (s, e) => Raise(AfterCollapse, e.Node);
            ContentPanel.Controls.Add(inner);
            Controls.Add(ContentPanel);
            Nodes = new TreeNodeCollection(this);
            SelectedNodes = new List<TreeNode>();
        }

        public event ObjectCancelEventHandler FocusedNodeChanging;
        public event ObjectCancelEventHandler BeforeSelect;
        public event ObjectEventHandler AfterSelect;
        public event ObjectEventHandler AfterExpand;
        public event ObjectEventHandler AfterCollapse;

        public Panel ContentPanel { get; private set; }

        public TreeNodeCollection Nodes { get; private set; }

        /// <summary>
        /// The single selected node, or none.
        /// </summary>
        public List<TreeNode> SelectedNodes { get; private set; }

        public TreeNode SelectedNode
        {
            get { return inner.SelectedNode == null ? null : (TreeNode)inner.SelectedNode.Tag; }
            set
            {
                inner.SelectedNode = value == null ? null : value.inner;
                if (value == null)
                    SelectedNodes.Clear();
            }
        }

        public ImageList ImageList { get; set; }

        public bool ShowToolTips
        {
            get { return inner.ShowNodeToolTips; }
            set { inner.ShowNodeToolTips = value; }
        }

        public TreeViewFormatStyle FormatStyle { get; set; } = new TreeViewFormatStyle();
        public ListItemFormatStyle NodeFormatStyle { get; set; } = new ListItemFormatStyle();
        public ListItemColorStyle NormalNodeStyle { get; set; } = new ListItemColorStyle();
        public ListItemColorStyle HoverNodeStyle { get; set; } = new ListItemColorStyle();
        public ListItemColorStyle SelectedNodeStyle { get; set; } = new ListItemColorStyle();
        public ListItemColorStyle FocusedNodeStyle { get; set; } = new ListItemColorStyle();
        public ListItemColorStyle DisabledNodeStyle { get; set; } = new ListItemColorStyle();
        public ListItemHighlightType ItemHighlightType { get; set; }
        public WatermarkImage WatermarkImage { get; set; } = new WatermarkImage();

        public void SuspendUpdate(bool refresh = true)
        {
            inner.BeginUpdate();
        }

        public void ResumeUpdate(bool refresh = true)
        {
            inner.EndUpdate();
        }

        public void SuspendPaint()
        {
            inner.BeginUpdate();
        }

        public void ResumePaint()
        {
            inner.EndUpdate();
        }

        public void ExpandAll()
        {
            inner.ExpandAll();
        }

        public void CollapseAll()
        {
            inner.CollapseAll();
        }

        public void BeginInit()
        {
        }

        public void EndInit()
        {
        }

        private void Inner_AfterSelect(object sender, TreeViewEventArgs e)
        {
            SelectedNodes.Clear();
            SelectedNodes.Add((TreeNode)e.Node.Tag);
            Raise(AfterSelect, e.Node);
        }

        private void Raise(ObjectEventHandler handler, System.Windows.Forms.TreeNode node)
        {
            HideHiddenControls(Nodes);
            if (handler != null)
                handler(this, new ObjectEventArgs(node.Tag));
        }

        private void Inner_BeforeSelect(object sender, TreeViewCancelEventArgs e)
        {
            ObjectCancelEventArgs args = new ObjectCancelEventArgs(e.Node.Tag);
            FocusedNodeChanging?.Invoke(this, args);
            if (!args.Cancel)
                BeforeSelect?.Invoke(this, args);
            e.Cancel = args.Cancel;
        }

        /// <summary>
        /// A collapsed node's children are not drawn, so their controls are hidden here.
        /// </summary>
        private static void HideHiddenControls(TreeNodeCollection nodes)
        {
            foreach (TreeNode node in nodes)
            {
                if (node.Control != null && !node.inner.IsVisible)
                    node.Control.Visible = false;
                HideHiddenControls(node.Nodes);
            }
        }

        private void Inner_DrawNode(object sender, DrawTreeNodeEventArgs e)
        {
            TreeNode node = e.Node.Tag as TreeNode;
            if (node == null || node.Content == null || e.Bounds.IsEmpty)
            {
                e.DrawDefault = true;
                return;
            }

            bool selected = (e.State & TreeNodeStates.Selected) != 0;
            if (selected)
                e.Graphics.FillRectangle(SystemBrushes.Highlight, e.Bounds);

            int x = e.Bounds.X;
            bool underline = false;
            Stack<Color> colors = new Stack<Color>();
            colors.Push(selected ? SystemColors.HighlightText : inner.ForeColor);
            // The closing "<end>" tag lets the text after the last real tag be drawn in the same loop.
            int start = 0;
            foreach (Match tag in TagPattern.Matches(node.Content + "<end>"))
            {
                string text = WebUtility.HtmlDecode(node.Content.Substring(start, Math.Min(tag.Index, node.Content.Length) - start));
                start = Math.Min(tag.Index + tag.Length, node.Content.Length);
                if (text.Length > 0)
                {
                    Font font = e.Node.NodeFont ?? inner.Font;
                    int top = e.Bounds.Y + (e.Bounds.Height - font.Height) / 2;
                    int width = (int)Math.Ceiling(e.Graphics.MeasureString(text, font, PointF.Empty, Format).Width);
                    using (Pen pen = new Pen(colors.Peek()))
                    {
                        e.Graphics.DrawString(text, font, pen.Brush, x, top, Format);
                        if (underline)
                            e.Graphics.DrawLine(pen, x, top + font.Height - 1, x + width, top + font.Height - 1);
                    }
                    x += width;
                }

                bool closing = tag.Groups[1].Value == "/";
                switch (tag.Groups[2].Value.ToLowerInvariant())
                {
                    case "u":
                        underline = !closing;
                        break;
                    case "font":
                        Match color = ColorPattern.Match(tag.Groups[3].Value);
                        if (closing && colors.Count > 1)
                            colors.Pop();
                        else if (!closing)
                            colors.Push(color.Success ? ColorTranslator.FromHtml(color.Groups[1].Value) : colors.Peek());
                        break;
                    case "control":
                        if (!closing && node.Control != null)
                        {
                            if (node.Control.Parent != inner)
                                inner.Controls.Add(node.Control);
                            node.Control.Location = new Point(x, e.Bounds.Y + Math.Max(0, (e.Bounds.Height - node.Control.Height) / 2));
                            node.Control.Visible = true;
                            x += node.Control.Width;
                        }
                        break;
                }
            }
        }

        internal static bool HasControl(string content)
        {
            return content != null && content.IndexOf("<control", StringComparison.OrdinalIgnoreCase) >= 0;
        }

        /// <summary>
        /// The Content's text without its tags, as the WinForms node measures it.
        /// </summary>
        internal static string PlainText(string content)
        {
            return content == null ? "" : WebUtility.HtmlDecode(TagPattern.Replace(content, ""));
        }
    }
}
