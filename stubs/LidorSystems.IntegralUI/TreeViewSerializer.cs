// Stand-in for IntegralUI's tree serializer (the commercial library is not served). It writes the tree as XML:
// a root element with the tree's Text attribute, then one Node element per node with Text, Key and TagString.
using System.IO;
using System.Xml;
using LidorSystems.IntegralUI.Lists;
using LidorSystems.IntegralUI.Lists.Collections;

namespace LidorSystems.IntegralUI.Serialization
{
    public class TreeViewSerializer
    {
        public void SaveToStream(TreeView tree, Stream stream, bool closeStream)
        {
            XmlWriterSettings settings = new XmlWriterSettings { Indent = true, CloseOutput = closeStream };
            using (XmlWriter writer = XmlWriter.Create(stream, settings))
            {
                writer.WriteStartElement("TreeView");
                writer.WriteAttributeString("Text", tree.Text ?? "");
                WriteNodes(writer, tree.Nodes);
                writer.WriteEndElement();
            }
        }

        private static void WriteNodes(XmlWriter writer, TreeNodeCollection nodes)
        {
            foreach (TreeNode node in nodes)
            {
                writer.WriteStartElement("Node");
                writer.WriteAttributeString("Text", node.Text ?? "");
                writer.WriteAttributeString("Key", node.Key ?? "");
                writer.WriteAttributeString("TagString", node.TagString ?? "");
                WriteNodes(writer, node.Nodes);
                writer.WriteEndElement();
            }
        }

        /// <summary>
        /// Replaces the tree's nodes with those of the stream; an empty stream leaves the tree empty.
        /// </summary>
        public void LoadFromStream(TreeView tree, Stream stream)
        {
            tree.Nodes.Clear();
            if (stream.Position >= stream.Length)
                return;

            XmlDocument doc = new XmlDocument();
            doc.Load(stream);
            ReadNodes(doc.DocumentElement, tree.Nodes);
        }

        private static void ReadNodes(XmlElement element, TreeNodeCollection nodes)
        {
            foreach (XmlNode child in element.ChildNodes)
            {
                XmlElement nodeElement = child as XmlElement;
                if (nodeElement == null || nodeElement.Name != "Node")
                    continue;
                TreeNode node = new TreeNode
                {
                    Text = nodeElement.GetAttribute("Text"),
                    Key = nodeElement.GetAttribute("Key"),
                    TagString = nodeElement.GetAttribute("TagString")
                };
                nodes.Add(node);
                ReadNodes(nodeElement, node.Nodes);
            }
        }
    }
}
