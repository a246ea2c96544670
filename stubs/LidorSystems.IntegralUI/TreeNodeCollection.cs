// Stand-in for IntegralUI's node collection (the commercial library is not served): the nodes of a tree or of a
// node, kept in step with the WinForms nodes that show them.
using System.Collections;
using System.Collections.Generic;

namespace LidorSystems.IntegralUI.Lists.Collections
{
    public class TreeNodeCollection : IEnumerable<TreeNode>
    {
        private readonly List<TreeNode> list = new List<TreeNode>();
        private readonly TreeNode owner;
        private readonly TreeView tree;

        internal TreeNodeCollection(TreeNode owner)
        {
            this.owner = owner;
        }

        internal TreeNodeCollection(TreeView tree)
        {
            this.tree = tree;
        }

        private System.Windows.Forms.TreeNodeCollection InnerNodes
        {
            get { return owner != null ? owner.inner.Nodes : tree.inner.Nodes; }
        }

        public int Count
        {
            get { return list.Count; }
        }

        public TreeNode this[int index]
        {
            get { return list[index]; }
        }

        public void AddRange(object[] nodes)
        {
            foreach (TreeNode node in nodes)
                Add(node);
        }

        internal void Add(TreeNode node)
        {
            node.parent = owner;
            node.rootTree = tree;
            list.Add(node);
            InnerNodes.Add(node.inner);
        }

        /// <summary>
        /// Removes the nodes and takes their controls off the tree.
        /// </summary>
        internal void Clear()
        {
            foreach (TreeNode node in list)
            {
                node.Nodes.Clear();
                if (node.Control != null)
                {
                    node.Control.Parent?.Controls.Remove(node.Control);
                    node.Control.Dispose();
                }
            }
            list.Clear();
            InnerNodes.Clear();
        }

        public IEnumerator<TreeNode> GetEnumerator()
        {
            return list.GetEnumerator();
        }

        IEnumerator IEnumerable.GetEnumerator()
        {
            return list.GetEnumerator();
        }
    }
}
