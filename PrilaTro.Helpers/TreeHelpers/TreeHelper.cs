/*
 * Keeps a tree of device parameters in step with its per-node editing controls, its stored form
 * and the device command strings built from it. Each node's Tag holds a NodeConfig; SetupTree
 * creates a control for each node from it and hooks tree events, so UpdateNodeContent redraws a
 * node's markup whenever selection, expansion or values change. SaveTree and LoadTree store the
 * tree as header lines followed by serializer XML, with every NodeConfig and the tree's TreeConfig
 * binary-serialized into hex strings that are read back through TagBinder. GetRequestCommands and
 * GetSetCommands walk the nodes to build command lists, and the TextValueTree methods copy plain
 * values to and from XML files.
 */
using System;
using System.Collections.Generic;
using System.Collections.Specialized;
using System.IO;
using System.Linq;
using System.Reflection;
using System.Runtime.Serialization;
using System.Runtime.Serialization.Formatters.Binary;
using System.Windows.Forms;
using LidorSystems.IntegralUI.Lists;
using PrilaTro.TreeHelpers.Controls;
using LidorSystems.IntegralUI.Serialization;
using LidorSystems.IntegralUI;
using System.Drawing;
using TreeNode = LidorSystems.IntegralUI.Lists.TreeNode;
using TreeView = LidorSystems.IntegralUI.Lists.TreeView;
using TreeNodeCollection = LidorSystems.IntegralUI.Lists.Collections.TreeNodeCollection;

namespace PrilaTro.TreeHelpers
{
    /// <summary>
    /// Static helpers plus the Traverse and ConstructDictionary extension methods; the static
    /// fields near the end are shared by every tree that uses these helpers.
    /// </summary>
    public static class TreeHelper
    {

        /// <summary>
        /// Gets the control configuration based on the given control type.
        /// </summary>
        /// <param name="controlType"></param>
        /// <param name="oldConfig"></param>
        /// <returns></returns>
        public static NodeControlConfig GetControlConfig(ControlType controlType, NodeControlConfig oldConfig)
        {

            // Each case except FloatTextBox creates an empty config of the matching type and lets
            // oldConfig copy its values into it. FloatTextBox instead merges oldConfig into the
            // new float config, so the new object drives what is kept.
            switch (controlType)
            {
                case ControlType.None:
                    return oldConfig.CopyTo(new NodeNoConfig());
                case ControlType.NumericTextBox:
                    return oldConfig.CopyTo(new NodeControlConfig());
                case ControlType.ComboBox:
                    return oldConfig.CopyTo(new NodeComboBoxConfig());
                case ControlType.CheckComboBox:
                    return oldConfig.CopyTo(new NodeCheckComboBoxConfig());
                case ControlType.RangeEditor:
                    return oldConfig.CopyTo(new NodeRangeEditorConfig());
                case ControlType.StringTextBox:
                    return oldConfig.CopyTo(new NodeStringTextBoxConfig());
                case ControlType.FloatTextBox:
                    // NumericTextBox maps to the base NodeControlConfig type, not to a subclass.
                    return new NodeFloatTextBoxConfig().MergeConfig(oldConfig);
            }
            // Reached only for a ControlType value with no case above, for example a cast integer
            // outside the enum.
            throw new System.ArgumentException("NodeConfigHelper.GetControlConfig:" + Environment.NewLine + "Given control type is not defined: " + controlType.ToString() + ".");
        }

        /// <summary>
        /// Initializes a new control from the configuration.
        /// </summary>
        /// <param name="config"></param>
        /// <returns></returns>
        public static Control CreateControl(NodeConfig config)
        {

            // Nodes with ControlType.None get no control, and callers store null in node.Control.
            if (config.ControlType == ControlType.None)
                return null;

            // The type name is built by convention: INodeControl's namespace, then "Node", then
            // the enum name, so ControlType.ComboBox resolves to "<namespace>.NodeComboBox".
            // Adding an enum member therefore requires a class with exactly that name.
            string controlName = typeof(INodeControl).Namespace + ".Node" + config.ControlType.ToString();
            // The name has no assembly part, so Type.GetType looks only in the calling assembly
            // and the core library, and throws because throwOnError is true; the class also needs
            // a public parameterless constructor for Activator.
            Type type = System.Type.GetType(controlName, true, false);

            object o = Activator.CreateInstance(type);

            if (!(o is INodeControl))
                throw new System.Exception("Invalid control type: " + type.ToString());

            ((INodeControl)o).Configuration = config.ControlConfig;
            ((INodeControl)o).ControlValue = config.ControlConfig.Default;

            if (!(o is Control))
                throw new System.Exception("Invalid control type: " + type.ToString());

            return (Control)o;
        }
        
        /// <summary>
        /// Gets the text from an INodeControl.
        /// </summary>
        /// <param name="control"></param>
        /// <returns></returns>
        public static string GetControlText(Control control)
        {
            // Controls that do not implement INodeControl, including null, yield an empty string,
            // which UpdateNodeContent then places in the %ControlText% slot.
            if (control is INodeControl)
                return ((INodeControl)control).ControlText;
            return "";
        }

        /// <summary>
        /// Updates the NodeTag to the TagString.
        /// </summary>
        /// <param name="node"></param>
        public static void UpdateNodeTagString(TreeNode node)
        {
            // Any Tag that is not a NodeConfig, including null, is replaced by a new empty
            // NodeConfig, so after this call every node in the subtree has a NodeConfig Tag.
            if (node.Tag is NodeConfig == false)
                node.Tag = new NodeConfig();

            MemoryStream stream = new MemoryStream();
            BinaryFormatter formatter = new BinaryFormatter();

            // The Tag is binary-serialized and stored in TagString as hex text so the tree
            // serializer can save it as an ordinary string; UpdateNodeTag reverses this.
            formatter.Serialize(stream, node.Tag);
            stream.Seek(0, SeekOrigin.Begin);
            node.TagString = NodeConfigHelper.HexEncode(stream.ToArray());
            stream.Close();

            // Recursion covers the whole subtree, so calling this on each root node covers the
            // tree.
            foreach (TreeNode child in node.Nodes)
            {
                UpdateNodeTagString(child);
            }

        }

        /// <summary>
        /// Updates the TagString to the Tag.
        /// </summary>
        /// <param name="node"></param>
        public static void UpdateNodeTag(TreeNode node)
        {
            byte[] buffer = null;
            try
            {
                // A decoding failure is only written to the debug output; buffer stays null and
                // the node keeps its current Tag.
                buffer = NodeConfigHelper.HexDecode(node.TagString);
            }
            catch (Exception ex)
            {
                System.Diagnostics.Debug.Print("Unable to update node tag: " + ex.ToString());
            }

            // A decoded buffer of ten bytes or fewer is treated as holding no config, so the Tag
            // is left unchanged; the children are still processed below.
            if (buffer != null && buffer.Length > 10)
            {
                MemoryStream stream = new MemoryStream(buffer);
                BinaryFormatter formatter = new BinaryFormatter();
                // TagBinder limits which types Deserialize may create; a disallowed type makes
                // Deserialize throw, and that exception is not caught here.
                formatter.Binder = new TagBinder();
                node.Tag = formatter.Deserialize(stream);
                stream.Close();
            }

            foreach (TreeNode child in node.Nodes)
            {
                UpdateNodeTag(child);
            }

        }

        /// <summary>
        /// Sets the value index for a node and its child nodes.
        /// </summary>
        /// <param name="node"></param>
        /// <param name="valueIndex"></param>
        public static void SetNodeValueIndex(TreeNode node, int valueIndex)
        {
            NodeConfig config = node.Tag as NodeConfig;
            // Nodes without a NodeConfig or without a Command are skipped, but their children are
            // still visited.
            if (config != null && config.Command != null)
            {
                // Every commanded node in the subtree is switched to IntegerList arguments and
                // given the same index, which FillSetCommands writes before the value, e.g. "<set>
                // 2 5" for index 2 and value 5.
                config.Command.ArgumentType = DeviceCommandArgumentsType.IntegerList;
                config.Command.ValueIndex = valueIndex;
            }

            foreach (TreeNode child in node.Nodes)
            {
                SetNodeValueIndex(child, valueIndex);
            }

        }

        /// <summary>
        /// Clones a tree node by using TreeHelper serialization.
        /// </summary>
        /// <param name="node"></param>
        /// <returns></returns>
        public static TreeNode CloneNode(TreeNode node)
        {
            // The copy's Tags are then replaced with clones of each NodeConfig and TagString is
            // regenerated from them, so the copy's stored hex matches its own configs.
            TreeNode newNode = (TreeNode)node.Clone();
            CloneNodeTag(newNode);
            UpdateNodeTagString(newNode);
            return newNode;
        }

        /// <summary>
        /// Clones the node tag of a node.
        /// </summary>
        /// <param name="node"></param>
        public static void CloneNodeTag(TreeNode node)
        {
            // Tags of other types are kept as they are; only NodeConfig tags are replaced by their
            // Clone() result, throughout the subtree.
            if (node.Tag is NodeConfig)
            {
                NodeConfig tag = node.Tag as NodeConfig;
                node.Tag = tag.Clone();
            }
            foreach (TreeNode child in node.Nodes)
            {
                CloneNodeTag(child);
            }
        }

        /// <summary>
        /// Updates the displayed content of a node.
        /// </summary>
        /// <param name="node"></param>
        /// <param name="config"></param>
        /// <param name="control"></param>
        public static void UpdateNodeContent(TreeNode node, NodeConfig config, INodeControl control, bool forceDeselect)
        {

            // A node without config or control shows only its Text, left-aligned and vertically
            // centred.
            if (config == null || control == null)
            {
                node.Content = "<div style='align:middleleft'>" + node.Text + "</div>";
                return;
            }

            // UpdateValue runs before the text is built so ControlText and HasChanged reflect the
            // control's current state.
            if (control != null)
                control.UpdateValue();

            string normalText = "";

            // forceDeselect lets the selection event handlers draw a still-selected node as if
            // unselected, using NormalText instead of SelectedText.
            if (node.Selected && !forceDeselect)
                normalText = config.SelectedText;
            else
                normalText = config.NormalText;

            // A custom template from the config wins; the default templates below apply only when
            // that template is null or empty.
            if (string.IsNullOrEmpty(normalText))
            {

                ControlVisibility visibility = ControlVisibility.Selected;

                if (control != null)
                    visibility = control.ControlVisibility;


                // Example: Text "Speed" with Selected visibility shows "Speed: %Control%" (the
                // live control) while selected and "Speed: <u>%ControlText%</u>" (underlined text)
                // otherwise. Expanded does the same keyed on IsExpanded, None always shows text
                // and Always always shows the control.
                switch (visibility)
                {
                    case ControlVisibility.None:
                        normalText = node.Text + ": <u>%ControlText%</u>";
                        break;
                    case ControlVisibility.Selected:
                        if (node.IsSelected && !forceDeselect)
                            normalText = node.Text + ": %Control%";
                        else
                            normalText = node.Text + ": <u>%ControlText%</u>";
                        break;
                    case ControlVisibility.Expanded:
                        if (node.IsExpanded)
                            normalText = node.Text + ": %Control%";
                        else
                            normalText = node.Text + ": <u>%ControlText%</u>";
                        break;
                    case ControlVisibility.Always:
                        normalText = node.Text + ": %Control%";
                        break;
                    default:
                        throw new System.Exception("Invalid control visibility value.");
                }

            }

            string changed = "";

            // A red asterisk marks nodes whose control reports HasChanged; SetNodeChanged and
            // SetNodeValue redraw to add or remove it.
            if (HasNodeChanged(node))
                changed = "<font color='red'>*</font>";

            // %Control% becomes a control placeholder at index 0, where the tree embeds
            // node.Control. %ControlText% takes node.Control's text, not the passed control's,
            // with & escaped, so "A&B" is shown as "A&amp;B".
            normalText = normalText.Replace(ControlVariable, "<control index='0'></control>");
            normalText = normalText.Replace(ControlTextVariable, TreeHelper.GetControlText(node.Control).Replace("&", "&amp;"));

            bool containsFocus = node.TreeView.ContainsFocus;

            node.WordWrap = false;

            node.Content = "<div style='align:middleleft'>" + changed + normalText + "</div>";
            node.Content = "<div style='align:middleleft'>" + changed + normalText + "</div>";
        }


        /// <summary>
        /// Updates the displayed content of a node.
        /// </summary>
        /// <param name="node"></param>
        /// <param name="config"></param>
        /// <param name="control"></param>
        public static void UpdateNodeContent(TreeNode node, NodeConfig config, INodeControl control)
        {
            // Same as the four-argument overload with forceDeselect false, so the node is drawn
            // according to its actual selection state.
            UpdateNodeContent(node, config, control, false);
        }

        /// <summary>
        /// Updates the content of an node including all its subnodes.
        /// </summary>
        /// <param name="node"></param>
        /// <param name="recursive"></param>
        public static void UpdateNodeContent(TreeNode node, bool recursive)
        {

            // Dispatch for a single node: ControlType.None or a non-NodeConfig Tag draws without a
            // control, otherwise node.Control is used if it implements INodeControl.
            if (node.Tag is NodeConfig)
            {

                NodeConfig config = node.Tag as NodeConfig;

                if (config.ControlType == ControlType.None)
                    UpdateNodeContent(node, config, null);
                else
                {
                    UpdateNodeContent(node, config, node.Control as INodeControl);
                }
            }
            else
            {
                UpdateNodeContent(node, null, null);
            }

            // With recursive true the whole subtree is redrawn in pre-order; SetMaximumCheckBoxes
            // uses this for the full tree.
            if (recursive)
            {
                foreach (TreeNode child in node.Nodes)
                {
                    UpdateNodeContent(child, recursive);
                }
            }
        }

        /// <summary>
        /// Updates the content of an node.
        /// </summary>
        /// <param name="node"></param>
        public static void UpdateNodeContent(TreeNode node)
        {
            UpdateNodeContent(node, false);
        }

        /// <summary>
        /// Gets the status if the node has changed or not.
        /// </summary>
        /// <param name="node"></param>
        /// <returns></returns>
        public static bool HasNodeChanged(TreeNode node)
        {
            // Nodes without an INodeControl, and null nodes, count as unchanged.
            if (node == null || node.Control is INodeControl == false)
                return false;
            return (node.Control as INodeControl).HasChanged;
        }

        /// <summary>
        /// Sets the status if the node has changed or not.
        /// </summary>
        /// <param name="node"></param>
        /// <param name="changed"></param>
        public static void SetNodeChanged(TreeNode node, bool changed)
        {
            if (node == null || node.Control is INodeControl == false)
                return;
            (node.Control as INodeControl).HasChanged = changed;
            // Redraw so the red changed marker follows the new flag.
            UpdateNodeContent(node);
        }


        /// <summary>
        /// Gets the value from a node, which is based on its control.
        /// </summary>
        /// <param name="node"></param>
        /// <returns></returns>
        public static string GetNodeStringValue(TreeNode node)
        {
            // Returns null when there is no INodeControl; SaveNodeToTree stores that null as the
            // StringValue.
            if (node == null || node.Control is INodeControl == false)
                return null;

            NodeConfig nodeConfig = node.Tag as NodeConfig;

            // String-argument commands take the control's text; all others take the integer
            // ControlValue as text, which is an empty string when that value is null.
            if (nodeConfig.Command != null && nodeConfig.Command.ArgumentType == DeviceCommandArgumentsType.String)
                return (node.Control as INodeControl).ControlText;

            return (node.Control as INodeControl).ControlValue.ToString();
        }


        /// <summary>
        /// Gets the value from a node, which is based on its control.
        /// </summary>
        /// <param name="node"></param>
        /// <returns></returns>
        public static int? GetNodeValue(TreeNode node)
        {
            if (node == null || node.Control is INodeControl == false)
                return null;
            // Null means either no INodeControl on the node or a control holding no value.
            return (node.Control as INodeControl).ControlValue;
        }

        /// <summary>
        /// Gets the value from a node, which is based on its control and adjusts the value based on min and max.
        /// </summary>
        /// <param name="node"></param>
        /// <returns></returns>
        public static int GetNodeAdjustedValue(TreeNode node)
        {
            // int.MinValue marks both a missing control and a null value, because GetAdjustedValue
            // is given int.MinValue as the value for null.
            if (node == null || node.Control is INodeControl == false)
                return int.MinValue;
            INodeControl control = node.Control as INodeControl;
            // Clamps into the control's configured Minimum..Maximum; e.g. value 150 with range
            // 0..100 returns 100.
            return GetAdjustedValue(control.ControlValue, control.Configuration.Minimum, control.Configuration.Maximum, int.MinValue);
        }

        /// <summary>
        /// Sets the value of a node, which is based on its control.
        /// </summary>
        /// <param name="node"></param>
        /// <param name="value"></param>
        /// <param name="hasChanged"></param>
        public static void SetNodeValue(TreeNode node, int? value, bool? hasChanged)
        {
            if (node == null || node.Control is INodeControl == false)
                return;
            (node.Control as INodeControl).ControlValue = value;
            // A null hasChanged leaves the control's changed flag as it is; a value overwrites it.
            if (hasChanged != null)
                (node.Control as INodeControl).HasChanged = (bool)hasChanged;
            UpdateNodeContent(node);
        }

        /// <summary>
        /// Same pattern as SetNodeValue but sets the control's text, which
        /// UpdateTreeNodeWithoutTextCheck uses for string values.
        /// </summary>
        public static void SetNodeText(TreeNode node, string value, bool? hasChanged)
        {
            if (node == null || node.Control is INodeControl == false)
                return;
            (node.Control as INodeControl).ControlText = value;
            if (hasChanged != null)
                (node.Control as INodeControl).HasChanged = (bool)hasChanged;
            UpdateNodeContent(node);
        }

        /// <summary>
        /// Sets the value of a node, which is based on its control.
        /// </summary>
        /// <param name="node"></param>
        /// <param name="value"></param>
        public static void SetNodeValue(TreeNode node, int? value)
        {
            SetNodeValue(node, value, null);
        }

        /// <summary>
        /// Gets the TreeTag as a hex string.
        /// </summary>
        /// <param name="tree"></param>
        /// <returns></returns>
        public static string GetTreeTagString(TreeView tree)
        {
            // A tree without a TreeConfig Tag gets a new one, so the returned string always
            // describes a TreeConfig.
            if (tree.Tag is TreeConfig == false)
                tree.Tag = new TreeConfig();

            TreeConfig config = tree.Tag as TreeConfig;

            // ensure that values are properly set
            if (config.PowerBoardConfig == null)
                config.PowerBoardConfig = new PowerBoardTreeConfig();

            // Null sub-collections are replaced with empty ones before serializing, so loaded
            // configs can be used without null checks on these members.
            if (config.PowerBoardConfig.Captures == null)
                config.PowerBoardConfig.Captures = new PowerBoardCaptureCollection();

            if (config.PowerBoardConfig.StatusFlagCaptions == null)
                config.PowerBoardConfig.StatusFlagCaptions = new StringCollection();

            if (config.PowerBoardConfig.FaultFlagCaptions == null)
                config.PowerBoardConfig.FaultFlagCaptions = new StringCollection();

            if (config.ControlBoardConfig == null)
                config.ControlBoardConfig = new ControlBoardTreeConfig();

            if (config.CalibrationParameters == null)
                config.CalibrationParameters = new CalibrationParametersConfig();

            // Called before serializing; UpdateTreeTag calls UpdateImageList after deserializing.
            config.TreeImageList.UpdateStreamer();

            MemoryStream stream = new MemoryStream();
            BinaryFormatter formatter = new BinaryFormatter();

            // Serialized as in UpdateNodeTagString; SaveTree writes the hex result into the root
            // XML element's Text attribute.
            formatter.Serialize(stream, tree.Tag);
            stream.Seek(0, SeekOrigin.Begin);
            string treeTagString = NodeConfigHelper.HexEncode(stream.ToArray());
            stream.Close();

            return treeTagString;
        }

        /// <summary>
        /// Updates the TreeTag from a hex string.
        /// </summary>
        /// <param name="tree"></param>
        /// <param name="text"></param>
        public static void UpdateTreeTag(TreeView tree, string text)
        {

            byte[] buffer = null;
            try
            {
                buffer = NodeConfigHelper.HexDecode(text);
            }
            catch (Exception ex)
            {
                // As in UpdateNodeTag, a decode failure only logs, and the short-buffer branch
                // below then clears the tree's Tag and ImageList.
                System.Diagnostics.Debug.Print("Unable to update node tag: " + ex.ToString());
            }

            if (buffer != null && buffer.Length > 10)
            {
                MemoryStream stream = new MemoryStream(buffer);
                BinaryFormatter formatter = new BinaryFormatter();
                formatter.Binder = new TagBinder();

                tree.Tag = formatter.Deserialize(stream);

                // Deserialized configs can lack members added to TreeConfig later, so every
                // expected member is defaulted below after loading.
                TreeConfig config = tree.Tag as TreeConfig;

                if (config == null)
                    config = new TreeConfig();

                if (config.PowerBoardConfig == null)
                    config.PowerBoardConfig = new PowerBoardTreeConfig();

                if (config.PowerBoardConfig.Captures == null)
                    config.PowerBoardConfig.Captures = new PowerBoardCaptureCollection();

                if (config.PowerBoardConfig.StatusFlagCaptions == null)
                    config.PowerBoardConfig.StatusFlagCaptions = new StringCollection();

                if (config.PowerBoardConfig.FaultFlagCaptions == null)
                    config.PowerBoardConfig.FaultFlagCaptions = new StringCollection();

                if (config.PowerBoardConfig.Slider1 == null)
                {
                    config.PowerBoardConfig.Slider1 = new PowerboardSliderConfig();
                    // A missing first slider also sets NumCheckBoxes to 1, while a missing third
                    // slider is created disabled; these choices differ from a plain new
                    // TreeConfig.
                    config.PowerBoardConfig.NumCheckBoxes = 1; // Extra Load
                }

                if (config.PowerBoardConfig.Slider2 == null)
                    config.PowerBoardConfig.Slider2 = new PowerboardSliderConfig();

                if (config.PowerBoardConfig.Slider3 == null)
                {
                    config.PowerBoardConfig.Slider3 = new PowerboardSliderConfig();
                    config.PowerBoardConfig.Slider3.Enabled = false;
                }

                if (config.ControlBoardConfig == null)
                    config.ControlBoardConfig = new ControlBoardTreeConfig();

                if (config.CalibrationParameters == null)
                    config.CalibrationParameters = new CalibrationParametersConfig();

                config.TreeImageList.UpdateImageList();

                // Fixing memory issues for images in the streamer
                // Intentionally cloned image list so the images lose their streams (memorystream -> cannot access if its disposed)
                ImageList imageList = TreeImageList.CloneImageList(config.TreeImageList.ImageList);

                // The clone must be taken before this point because the tree then shares the
                // config's ImageList, whose images are cleared and refilled from the clone.
                tree.ImageList = config.TreeImageList.ImageList;
                // Images are re-added after the colour depth is set to 32 bits, so each copied
                // image is stored at that depth.
                tree.ImageList.ColorDepth = ColorDepth.Depth32Bit;
                tree.ImageList.Images.Clear();
                foreach (Object obj in imageList.Images)
                {
                    tree.ImageList.Images.Add(obj as Image);
                }

                stream.Close();

            }
            else
            {
                // With no usable tag data the tree loses both its config and its images.
                tree.Tag = null;
                tree.ImageList = null;
            }


        }

        /// <summary>
        /// Stores the tooltip in the key of the node.
        /// </summary>
        /// <param name="node"></param>
        public static void SaveNodeTooltip(TreeNode node)
        {
            // The Key carries the tooltip through the tree serializer; SaveTree calls
            // ResetNodeTooltip after writing and LoadTree calls LoadNodeTooltip after reading.
            node.Key = node.ToolTip;
            foreach (TreeNode child in node.Nodes)
            {
                SaveNodeTooltip(child);
            }
        }

        /// <summary>
        /// Resets the key of the node.
        /// </summary>
        /// <param name="node"></param>
        public static void ResetNodeTooltip(TreeNode node)
        {
            // Clears the Keys again after saving, throughout the subtree.
            node.Key = "";
            foreach (TreeNode child in node.Nodes)
            {
                ResetNodeTooltip(child);
            }
        }

        /// <summary>
        /// Loads the tooltip in the key of the node.
        /// </summary>
        /// <param name="node"></param>
        public static void LoadNodeTooltip(TreeNode node)
        {
            // Moves the stored tooltip back out of the Key and clears it, undoing SaveNodeTooltip
            // for a loaded tree.
            node.ToolTip = node.Key;
            node.Key = "";
            foreach (TreeNode child in node.Nodes)
            {
                LoadNodeTooltip(child);
            }
        }

        /// <summary>
        /// Saves all nodes in a file based on an existing stream.
        /// </summary>
        /// <param name="tree"></param>
        /// <param name="fileName"></param>
        public static void SaveTree(TreeView tree, string fileName)
        {
            // File.Create truncates an existing file; closeOnEnd true makes SaveTree close the
            // file stream.
            Stream stream = File.Create(fileName);
            SaveTree(tree, stream, true);
        }

        /// <summary>
        /// Loads all nodes from a file based on an existing stream.
        /// </summary>
        /// <param name="tree"></param>
        /// <param name="fileName"></param>
        public static void LoadTree(TreeView tree, string fileName)
        {
            // LoadTree does not close the stream itself, so it is closed here after loading.
            Stream stream = File.OpenRead(fileName);
            LoadTree(tree, stream);
            stream.Close();
        }

        /// <summary>
        /// Saves all nodes to a stream based on an existing stream.
        /// </summary>
        /// <param name="tree"></param>
        /// <param name="stream"></param>
        public static void SaveTree(TreeView tree, Stream stream, bool closeOnEnd)
        {
            // The Tag must already be a TreeConfig here, because Model is read before
            // GetTreeTagString would create a default config.
            TreeConfig config = tree.Tag as TreeConfig;

            StreamWriter sw = new StreamWriter(stream);
            // Header lines begin with '>' and precede the XML; LoadTree skips them with SkipToXml
            // up to the first '<'.
            sw.WriteLine(string.Format(">Model={0}", config.Model));
            if (config.Model == ControllerModel.PowerBoard)
                sw.WriteLine(string.Format(">ControlBoardModel={0}", config.PowerBoardConfig.ControlBoardModel));
            // Flushing pushes the header bytes into the stream before the XML document writes to
            // the same stream directly.
            sw.Flush();

            // The tree tag string is computed first; GetTreeTagString also fills any missing
            // config members before they are stored.
            string treeTagString = GetTreeTagString(tree);

            foreach (TreeNode node in tree.Nodes)
            {
                // Each node's config is encoded into TagString and its tooltip copied into Key,
                // because the tree serializer stores those string fields.
                TreeHelper.UpdateNodeTagString(node);
                TreeHelper.SaveNodeTooltip(node);
            }

            // The tree's Text stays null after saving; the tag string takes its place in the XML
            // instead of the visible text.
            tree.Text = null; // do not save the Text value to XML
            MemoryStream str = new MemoryStream();
            TreeViewSerializer serializer = new TreeViewSerializer();

            // The tree is serialized into memory first so its XML can be edited before it reaches
            // the output stream.
            serializer.SaveToStream(tree, str, false);

            str.Seek(0, SeekOrigin.Begin);

            System.Xml.XmlDocument doc = new System.Xml.XmlDocument();
            
            doc.Load(str);

            // The root element must carry a Text attribute for this assignment; LoadTree reads the
            // tag string back from the same attribute.
            doc.DocumentElement.Attributes["Text"].Value = treeTagString; // save text in XML

            doc.Save(stream);

            if (closeOnEnd)
                stream.Close();

            // Runs after the document is written, so the tooltips were already saved in the Keys.
            foreach (TreeNode node in tree.Nodes)
            {
                TreeHelper.ResetNodeTooltip(node);
            }


        }

        /// <summary>
        /// Reads byte by byte until the first '&lt;', then steps back one byte so the stream is
        /// positioned at the start of the XML. The stream must be seekable. If no '&lt;' exists the
        /// stream is left at its end.
        /// </summary>
        private static void SkipToXml(Stream stream)
        {
            int c = -1;
            while ((c = stream.ReadByte()) != -1)
            {
                if (c == '<')
                {
                    stream.Seek(-1, SeekOrigin.Current);
                    break;
                }
            }
        }

        /// <summary>
        /// Loads all nodes to a stream based on an existing stream.
        /// </summary>
        /// <param name="tree"></param>
        /// <param name="stream"></param>
        public static void LoadTree(TreeView tree, Stream stream)
        {

            // Removes the header lines written by SaveTree; a file that starts directly with XML
            // is unaffected.
            SkipToXml(stream);

            MemoryStream s = new MemoryStream();
            stream.CopyTo(s);

            string text = "";

            // When nothing follows the header, text stays empty and UpdateTreeTag clears the
            // tree's Tag and ImageList.
            if (s.Length > 0)
            {
                s.Seek(0, SeekOrigin.Begin);
                // XmlReader stops at the root element, and its Text attribute holds the hex tree
                // tag written by SaveTree.
                System.Xml.XmlReader reader = System.Xml.XmlReader.Create(s); // fastest way to get attribute without parsing whole XML
                reader.MoveToContent();
                text = reader.GetAttribute("Text");
            }

            // The memory copy is rewound again because the attribute read above moved its
            // position.
            s.Seek(0, SeekOrigin.Begin);

            TreeViewSerializer serializer = new TreeViewSerializer();


            serializer.LoadFromStream(tree, s);

            // The tree tag is restored after the nodes are loaded, and node tags and tooltips are
            // decoded from the loaded nodes' TagString and Key fields.
            UpdateTreeTag(tree, text);

            foreach (TreeNode node in tree.Nodes)
            {
                TreeHelper.UpdateNodeTag(node);
                TreeHelper.LoadNodeTooltip(node);
            }

            // Loading ends with no node selected.
            tree.SelectedNode = null;
        }

        /// <summary>
        /// Creates and attaches the node's control, links it back to its node, draws the node and
        /// registers it with the listener.
        /// </summary>
        private static void SetupNode(TreeNode node, TreeCommandListener listener)
        {
            // Bubble up to fix issues with ControlVisibility=Expanded and InitialExpanded
            foreach (TreeNode child in node.Nodes)
            {
                SetupNode(child, listener);
            }
            
            // Children are set up before their parent, so a parent's first draw sees its children
            // already configured.
            if (node.Tag is NodeConfig)
            {
                NodeConfig config = node.Tag as NodeConfig;

                if (config.ControlType == ControlType.None)
                    UpdateNodeContent(node, config, null);
                else
                {
                    // CreateControl builds the type named after ControlType; a missing class makes
                    // setup throw here.
                    node.Control = CreateControl(config);

                    if (node.Control is INodeControl)
                        (node.Control as INodeControl).Node = node;

                    UpdateNodeContent(node, config, node.Control as INodeControl);
                }

            }
            else
            {
                UpdateNodeContent(node, null, null);
            }

            // Every node is registered with the listener, including nodes without a config or
            // control.
            listener.Add(node);
            
        }

        public static void SetupTree(TreeView tree, TreeCommandListener listener)
        {
            // Painting and layout are suspended while every node's control is built, and resumed
            // in reverse order afterwards.
            tree.SuspendLayout();
            tree.SuspendPaint();
            tree.SuspendUpdate(true);

            foreach (TreeNode node in tree.Nodes)
            {
                SetupNode(node, listener);
            }

            tree.ResumeUpdate(true);
            tree.ResumePaint();
            tree.ResumeLayout();

            // Handlers are attached on each call, so calling SetupTree twice on the same tree
            // attaches them twice.
            tree.FocusedNodeChanging += new ObjectCancelEventHandler(tree_FocusedNodeChanging);
            tree.BeforeSelect += new ObjectCancelEventHandler(tree_BeforeSelect);
            tree.AfterSelect += new ObjectEventHandler(Tree_AfterSelect);
            tree.AfterExpand += new ObjectEventHandler(Tree_AfterExpand);
            tree.AfterCollapse += new ObjectEventHandler(Tree_AfterCollapse);
            tree.SelectedNodes.Clear();

        }

        /// <summary>
        /// Before focus moves, every other selected node is redrawn with forceDeselect so it
        /// switches to its unselected template.
        /// </summary>
        static void tree_FocusedNodeChanging(object sender, ObjectCancelEventArgs e)
        {
            if (e.Object is TreeNode)
            {
                TreeNode node = e.Object as TreeNode;

                foreach (TreeNode selnode in node.TreeView.SelectedNodes)
                {
                    if (node == selnode)
                        continue;
                    TreeHelper.UpdateNodeContent(selnode, selnode.Tag as NodeConfig, selnode.Control as INodeControl, true);
                }

            }
        }

        /// <summary>
        /// Same redraw as the focus handler, run before a new selection is made.
        /// </summary>
        static void tree_BeforeSelect(object sender, ObjectCancelEventArgs e)
        {
            if (e.Object is TreeNode)
            {
                TreeNode node = e.Object as TreeNode;

                foreach (TreeNode selnode in node.TreeView.SelectedNodes)
                {
                    if (node == selnode)
                        continue;
                    TreeHelper.UpdateNodeContent(selnode, selnode.Tag as NodeConfig, selnode.Control as INodeControl, true);
                }

            }
        }

        /// <summary>
        /// The newly selected node is redrawn with its actual state, which shows the live control
        /// under Selected visibility.
        /// </summary>
        static void Tree_AfterSelect(object sender, ObjectEventArgs e)
        {
            if (e.Object is TreeNode)
            {
                TreeNode node = e.Object as TreeNode;
                TreeHelper.UpdateNodeContent(node, node.Tag as NodeConfig, node.Control as INodeControl);
            }
        }

        /// <summary>
        /// Redraw after expanding so Expanded visibility shows the live control.
        /// </summary>
        static void Tree_AfterExpand(object sender, ObjectEventArgs e)
        {
            if (e.Object is TreeNode)
            {
                TreeNode node = e.Object as TreeNode;
                TreeHelper.UpdateNodeContent(node, node.Tag as NodeConfig, node.Control as INodeControl);
            }
        }

        /// <summary>
        /// Redraw after collapsing so Expanded visibility falls back to the underlined text.
        /// </summary>
        static void Tree_AfterCollapse(object sender, ObjectEventArgs e)
        {
            if (e.Object is TreeNode)
            {
                TreeNode node = e.Object as TreeNode;
                TreeHelper.UpdateNodeContent(node, node.Tag as NodeConfig, node.Control as INodeControl);
            }
        }


        /// <summary>
        /// The node qualifies by a non-empty CommandText, but the stored string is CommandGet.
        /// Duplicates are dropped by comparing upper-cased CommandGet, so "get spd" after "GET SPD"
        /// is not added again.
        /// </summary>
        static void FillRequestCommands(TreeNode node, StringDictionary dict, StringCollection coll)
        {

            if (node.Tag is NodeConfig)
            {
                NodeConfig config = node.Tag as NodeConfig;

                if (config.Command != null && !string.IsNullOrEmpty(config.Command.CommandText))
                {
                    string key = config.Command.CommandGet.ToUpper();
                    if (!dict.ContainsKey(key))
                    {
                        dict.Add(key, config.Command.CommandGet);
                        coll.Add(config.Command.CommandGet);
                    }
                }

            }

            // Children are visited even when the parent adds no command, giving depth-first
            // pre-order.
            foreach (TreeNode child in node.Nodes)
            {
                FillRequestCommands(child, dict, coll);
            }
        }

        /// <summary>
        /// Returns each distinct get command once, in the tree's pre-order of first appearance.
        /// </summary>
        public static StringCollection GetRequestCommands(TreeView tree)
        {
            StringDictionary dict = new StringDictionary();
            StringCollection coll = new StringCollection();

            foreach (TreeNode node in tree.Nodes)
            {
                FillRequestCommands(node, dict, coll);
            }

            return coll;
        }

        /// <summary>
        /// With updatedOnly true only nodes whose control reports HasChanged produce commands;
        /// their children are still visited either way.
        /// </summary>
        static void FillSetCommands(TreeNode node, StringCollection coll, bool updatedOnly, bool setUnChanged)
        {

            if (node.Tag is NodeConfig && (!updatedOnly || HasNodeChanged(node)))
            {
                NodeConfig config = node.Tag as NodeConfig;

                if (config.Command != null && !string.IsNullOrEmpty(config.Command.CommandText))
                {
                    // The command is CommandSet, a space, then the argument formatted by argument
                    // type.
                    string cmdText = config.Command.CommandSet + " ";

                    switch (config.Command.ArgumentType)
                    {
                        case DeviceCommandArgumentsType.String:
                            // String values are wrapped in double quotes, e.g. NAME "abc".
                            cmdText += "\"" + GetNodeStringValue(node) + "\"";
                            break;
                        case DeviceCommandArgumentsType.IntegerValue:
                            cmdText += Convert.ToString(GetNodeValue(node));
                            break;
                        case DeviceCommandArgumentsType.IntegerList:
                            // IntegerList writes ValueIndex before the value: index 2 and value 5
                            // give "<set> 2 5".
                            cmdText += config.Command.ValueIndex + " ";
                            cmdText += Convert.ToString(GetNodeValue(node));
                            break;
                        case DeviceCommandArgumentsType.BitValue:
                            cmdText += Convert.ToString(GetNodeValue(node));
                            break;
                        case DeviceCommandArgumentsType.BitList:
                            // BitList and unknown argument types throw, which aborts the whole
                            // GetSetCommands call.
                            throw new System.ArgumentException("FillSetCommands: Not implemented argument type.");
                        default:
                            throw new System.ArgumentException("FillSetCommands: Invalid argument type.");
                    }

                    coll.Add(cmdText);

                    // With setUnChanged the node is marked unchanged and redrawn once its command
                    // is added.
                    if (setUnChanged)
                        TreeHelper.SetNodeChanged(node, false);
                }
            }

            foreach (TreeNode child in node.Nodes)
            {
                FillSetCommands(child, coll, updatedOnly, setUnChanged);
            }
        }

        /// <summary>
        /// Returns set commands in pre-order across all root nodes.
        /// </summary>
        public static StringCollection GetSetCommands(TreeView tree, bool updatedOnly, bool setUnChanged)
        {
            StringCollection coll = new StringCollection();

            foreach (TreeNode node in tree.Nodes)
            {
                FillSetCommands(node, coll, updatedOnly, setUnChanged);
            }

            return coll;
        }

        /// <summary>
        /// Builds a plain copy of the subtree: each node's Text and its string value, which is null
        /// for nodes without an INodeControl.
        /// </summary>
        public static void SaveNodeToTree(TreeNode node, TextValueNodeCollection coll)
        {
            TextValueNode txtValue = new TextValueNode();
            txtValue.Text = node.Text;
            txtValue.StringValue = TreeHelper.GetNodeStringValue(node);
            coll.Add(txtValue);
            foreach (TreeNode child in node.Nodes)
            {
                TreeHelper.SaveNodeToTree(child, txtValue.Nodes);
            }
        }

        /// <summary>
        /// Mirrors every root node into a TextValueTree with the same nesting.
        /// </summary>
        public static TextValueTree GetDataTree(TreeView tree)
        {
            TextValueTree textValueTree = new TextValueTree();

            foreach (TreeNode node in tree.Nodes)
            {
                TreeHelper.SaveNodeToTree(node, textValueTree.Nodes);
            }

            return textValueTree;
        }

        /// <summary>
        /// Writes the value tree as XML; File.Create overwrites an existing file.
        /// </summary>
        public static void SaveTreeToDisk(TreeView tree, string fileName)
        {
            TextValueTree textValueTree = GetDataTree(tree);

            System.Xml.Serialization.XmlSerializer xs = new System.Xml.Serialization.XmlSerializer(textValueTree.GetType());
            Stream stream = File.Create(fileName);
            xs.Serialize(stream, textValueTree);
            stream.Close();
        }

        /// <summary>
        /// Finds the first sibling with exactly the same Text; if none matches, this node and all
        /// its source children are skipped.
        /// </summary>
        public static void UpdateTreeNode(TextValueNode srcNode, TreeNodeCollection destNodes)
        {

            TreeNode destNode = null;

            foreach (TreeNode node in destNodes)
            {
                if (node.Text == srcNode.Text)
                {
                    destNode = node;
                    break;
                }
            }

            if (destNode == null)
                return;

            // Marked changed when the node was already changed or the value differs. Example:
            // unchanged node holding 3 and source 5 gives true; equal values on an unchanged node
            // give false.
            bool changed = (!HasNodeChanged(destNode) && srcNode.Value != GetNodeValue(destNode)) || HasNodeChanged(destNode);
            // The value is written even when equal, then the node is redrawn by SetNodeValue.
            SetNodeValue(destNode, srcNode.Value, changed);

            foreach (TextValueNode child in srcNode.Nodes)
            {
                UpdateTreeNode(child, destNode.Nodes);
            }

        }

        /// <summary>
        /// The section node itself is matched by Text, but its direct children are paired by
        /// position, and their children are matched by Text again through UpdateTreeNode.
        /// </summary>
        public static void UpdateTreeNodeWithoutTextCheck(TextValueNode srcNode, TreeNodeCollection destNodes)
        {

            TreeNode destNode = null;

            foreach (TreeNode node in destNodes)
            {
                if (node.Text == srcNode.Text)
                {
                    destNode = node;
                    break;
                }
            }

            if (destNode == null)
                return;

            bool changed = (!HasNodeChanged(destNode) && srcNode.Value != GetNodeValue(destNode)) || HasNodeChanged(destNode);
            SetNodeValue(destNode, srcNode.Value, changed);

            // Only the shorter of the two child lists is walked: a source with 4 children and a
            // destination with 3 updates the first 3.
            for (int i = 0; i < srcNode.Nodes.Count; i++)
            {
                if (i >= destNode.Nodes.Count)
                    break;

                changed = (!HasNodeChanged(destNode.Nodes[i]) && srcNode.Nodes[i].Value != GetNodeValue(destNode.Nodes[i])) || HasNodeChanged(destNode.Nodes[i]);
                SetNodeValue(destNode.Nodes[i], srcNode.Nodes[i].Value, changed);
                // Positional children also receive the source's string value as control text, with
                // the same changed flag.
                SetNodeText(destNode.Nodes[i], srcNode.Nodes[i].StringValue, changed);
                foreach (TextValueNode child in srcNode.Nodes[i].Nodes)
                {
                    UpdateTreeNode(child, destNode.Nodes[i].Nodes);
                }
            }
        }

        public static void UpdateTreeWithData(TreeView tree, TextValueTree dataTree)
        {
            foreach (TextValueNode node in dataTree.Nodes)
            {

                // Section names are compared trimmed and in lower case, so " Digital Inputs "
                // matches; these four sections use positional child matching, all others match by
                // text.
                switch (node.Text.Trim().ToLower())
                {
                    case "digital inputs":
                    case "digital outputs":
                    case "analog inputs":
                    case "analog outputs":
                        UpdateTreeNodeWithoutTextCheck(node, tree.Nodes);
                        break;
                    default:
                        TreeHelper.UpdateTreeNode(node, tree.Nodes);
                        break;
                }
            }

        }

        public static void LoadTreeFromDisk(TreeView tree, string fileName)
        {
            System.Xml.Serialization.XmlSerializer xs = new System.Xml.Serialization.XmlSerializer(typeof(TextValueTree));
            Stream stream = File.OpenRead(fileName);
            // The XML must describe a TextValueTree; its values are merged into the existing tree
            // rather than replacing nodes.
            TextValueTree textValueTree = xs.Deserialize(stream) as TextValueTree;
            stream.Close();

            UpdateTreeWithData(tree, textValueTree);
        }
        /// <summary>
        /// True only while SetMaximumCheckBoxes redraws the tree.
        /// </summary>
        public static bool HasMaximumCheckBoxesChanged = false;
        /// <summary>
        /// Shared by all trees; defaults to 2 until SetMaximumCheckBoxes changes it.
        /// </summary>
        public static int MaximumCheckBoxes = 2;
        /// <summary>
        /// Placeholders in node text templates, replaced by UpdateNodeContent with the embedded
        /// control and the control's text.
        /// </summary>
        public static readonly string ControlVariable = "%Control%";
        public static readonly string ControlTextVariable = "%ControlText%";

        public static void SetMaximumCheckBoxes(TreeView tree, int maximum)
        {
            tree.SuspendLayout();
            tree.SuspendPaint();
            tree.SuspendUpdate();

            MaximumCheckBoxes = maximum;
            HasMaximumCheckBoxesChanged = true;

            // A selected leaf with a parent hands its selection to the parent before redrawing.
            if (tree.SelectedNode != null && tree.SelectedNode.Nodes.Count == 0 && tree.SelectedNode.Parent != null)
                tree.SelectedNode.Parent.Selected = true;

            // Every node is redrawn while the flag is set, then the flag is cleared and drawing
            // resumes.
            foreach (TreeNode child in tree.Nodes)
            {
                UpdateNodeContent(child, true);
            }

            HasMaximumCheckBoxesChanged = false;

            tree.ResumeUpdate();
            tree.ResumePaint();
            tree.ResumeLayout();
        }

        /// <summary>
        /// Traverses through all tree nodes including sub-nodes and invokes a delegate for each found tree node.
        /// </summary>
        /// <param name="nodes">Tree nodes to be traversed</param>
        /// <param name="action">Delegate to invoke</param>
        public static void Traverse(this TreeNodeCollection nodes, Action<TreeNode> action)
        {
            // A null action does nothing; otherwise nodes are visited depth-first, each parent
            // before its children.
            if (action == null)
                return;
            for (int i = 0; i < nodes.Count; i++)
            {
                TreeNode node = nodes[i];
                action(node);
                Traverse(node.Nodes, action);
            }
        }

        /// <summary>
        /// Construct a dictionary of <command1>/<key> = <TreeNode>.
        /// </summary>
        /// <param name="tree">Tree view to construct from</param>
        /// <returns></returns>
        public static Dictionary<string, TreeNode> ConstructDictionary(this TreeView tree)
        {
            // Keys ignore case and are CommandText trimmed plus "/" plus ValueIndex, e.g. "SPD/0".
            // For duplicate keys the first node in traversal order is kept.
            Dictionary<string, TreeNode> dict = new Dictionary<string, TreeNode>(StringComparer.InvariantCultureIgnoreCase);
            tree.Nodes.Traverse(n =>
            {
                NodeConfig nc = n.Tag as NodeConfig;
                // Nodes without a NodeConfig, a Command or a non-blank CommandText are left out.
                if (nc == null || nc.Command == null || string.IsNullOrWhiteSpace(nc.Command.CommandText))
                    return;
                string key = nc.Command.CommandText.Trim() + "/" + nc.Command.ValueIndex.ToString();
                if (dict.ContainsKey(key))
                    return;
                dict[key] = n;
            });
            return dict;
        }
        public static int GetAdjustedValue(int? value, int min, int max, int valueIfNull)
        {
            // Null returns valueIfNull; otherwise the value is clamped, e.g. -5 with range 0..100
            // gives 0.
            if (value == null)
                return valueIfNull;

            if (value < min)
                return min;
            else if (value > max)
                return max;

            return (int)value;
        }
        
        /// <summary>
        /// Clamps a float into min..max; a value inside the range is returned unchanged.
        /// </summary>
        public static float GetAdjustedValue(float value, float min, float max)
        {
            if (value < min)
                return min;
            else if (value > max)
                return max;

            return value;
        }

        /// <summary>
        /// Reinterprets the 32 bits of an integer as a float without numeric conversion; e.g.
        /// 1065353216 gives 1.0f.
        /// </summary>
        public static float FromIEEE754Float(int value)
        {
            byte[] buffer = BitConverter.GetBytes(value);
            return BitConverter.ToSingle(buffer, 0);
        }

        /// <summary>
        /// Reverse of FromIEEE754Float: 1.0f gives 1065353216. Both directions use the machine byte
        /// order, so a round trip returns the input.
        /// </summary>
        public static int ToIEEE754Float(float value)
        {
            byte[] buffer = BitConverter.GetBytes(value);
            return BitConverter.ToInt32(buffer, 0);
        }

        public static List<int?> SplitIntegerArgs(string argument, string delimiter)
        {
            List<int?> coll = new List<int?>();
            // Null or empty input gives an empty list rather than one null entry.
            if (argument == null || argument.Length == 0)
                return coll;
            // Empty pieces are kept, so each unparsable piece becomes null: "1,,x,3" with ","
            // gives 1, null, null, 3.
            foreach(string val in argument.Split(new string[]{delimiter}, StringSplitOptions.None))
            {
                int intVal = 0;
                if (Int32.TryParse(val, out intVal))
                    coll.Add(intVal);
                else
                    coll.Add(null);
            }

            return coll;
        }

        /// <summary>
        /// Restricts the types that may be read from a stored tag string.
        /// </summary>
        private sealed class TagBinder : SerializationBinder
        {
            /// <summary>
            /// The assembly that holds TreeHelper, whose non-generic types are all accepted.
            /// </summary>
            private static readonly Assembly treeAssembly = typeof(TreeHelper).Assembly;

            public override Type BindToType(string assemblyName, string typeName)
            {
                // The type is resolved from the stored names without throwing; an unresolved or
                // disallowed type aborts deserialization with SerializationException.
                Type type = Type.GetType(typeName + ", " + assemblyName, false);
                if (type == null || !IsAllowed(type))
                    throw new SerializationException("Type is not allowed in a tag string: " + typeName);
                return type;
            }

            private static bool IsAllowed(Type type)
            {
                // Arrays are judged by their element type, including nested arrays.
                if (type.IsArray)
                    return IsAllowed(type.GetElementType());
                if (type.Assembly == treeAssembly && !type.IsGenericType)
                    return true;
                // A generic type needs its definition to come from this assembly,
                // System.Collections.Generic or Nullable, and every type argument must pass the
                // same check.
                if (type.IsGenericType)
                {
                    Type definition = type.GetGenericTypeDefinition();
                    bool definitionAllowed = definition.Assembly == treeAssembly
                        || definition.Namespace == "System.Collections.Generic" || definition == typeof(Nullable<>);
                    return definitionAllowed && type.GetGenericArguments().All(IsAllowed);
                }
                // Other types pass only if they are primitives, enums, the listed framework value
                // and collection types, ImageListStreamer or types from System.Drawing.
                return type.IsPrimitive || type.IsEnum || type == typeof(string) || type == typeof(decimal)
                    || type == typeof(DateTime) || type == typeof(TimeSpan) || type == typeof(Guid)
                    || type == typeof(StringCollection) || type == typeof(System.Collections.ArrayList)
                    || type == typeof(System.Collections.Hashtable) || type == typeof(ImageListStreamer)
                    || type.Namespace == "System.Drawing";
            }
        }
    }
}
