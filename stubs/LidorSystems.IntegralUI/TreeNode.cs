// Stand-in for IntegralUI's tree node (the commercial library is not served). Each node mirrors itself into a
// WinForms TreeNode of the stand-in TreeView, which draws the node's Content and hosts its Control.
using System;
using System.Windows.Forms;
using TreeNodeCollection = LidorSystems.IntegralUI.Lists.Collections.TreeNodeCollection;

namespace LidorSystems.IntegralUI.Lists
{
    public class TreeNode : ICloneable
    {
        internal readonly System.Windows.Forms.TreeNode inner = new System.Windows.Forms.TreeNode();
        internal TreeNode parent;
        internal TreeView rootTree;
        private string text = "";
        private string content;
        private Control control;
        private bool selected;

        public TreeNode()
        {
            inner.Tag = this;
            Nodes = new TreeNodeCollection(this);
        }

        public string Text
        {
            get { return text; }
            set
            {
                text = value;
                if (content == null)
                    inner.Text = value;
            }
        }

        public string Key { get; set; } = "";

        public object Tag { get; set; }

        public string TagString { get; set; } = "";

        public string ToolTip
        {
            get { return inner.ToolTipText; }
            set { inner.ToolTipText = value; }
        }

        /// <summary>
        /// The displayed text in a small HTML subset (div, u, b, font color, entities); a &lt;control&gt; tag marks
        /// where the node's Control is shown.
        /// </summary>
        public string Content
        {
            get { return content; }
            set
            {
                content = value;
                inner.Text = TreeView.PlainText(value);
                if (control != null && !TreeView.HasControl(value))
                    control.Visible = false;
                inner.TreeView?.Invalidate();
            }
        }

        public Control Control
        {
            get { return control; }
            set
            {
                if (control != null && control != value)
                    control.Parent?.Controls.Remove(control);
                control = value;
                if (control != null)
                    control.Visible = false;
            }
        }

        public bool WordWrap { get; set; }

        public TreeNodeCollection Nodes { get; private set; }

        public TreeNode Parent
        {
            get { return parent; }
        }

        public TreeView TreeView
        {
            get { return parent != null ? parent.TreeView : rootTree; }
        }

        public bool IsExpanded
        {
            get { return inner.IsExpanded; }
        }

        public bool IsSelected
        {
            get { return Selected; }
        }

        /// <summary>
        /// On a node of a tree this is the tree's selection; a node not yet in a tree only keeps the flag.
        /// </summary>
        public bool Selected
        {
            get { return TreeView != null ? TreeView.SelectedNode == this : selected; }
            set
            {
                selected = value;
                if (value && TreeView != null)
                    TreeView.SelectedNode = this;
            }
        }

        /// <summary>
        /// Copies the node and its children; the copy has no control and belongs to no tree.
        /// </summary>
        public object Clone()
        {
            TreeNode node = new TreeNode { Text = Text, Key = Key, Tag = Tag, TagString = TagString, ToolTip = ToolTip };
            if (content != null)
                node.Content = content;
            foreach (TreeNode child in Nodes)
                node.Nodes.Add((TreeNode)child.Clone());
            return node;
        }
    }
}
