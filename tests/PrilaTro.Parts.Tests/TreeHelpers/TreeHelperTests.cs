using System.Collections.Generic;
using System.Collections.Specialized;
using System.Drawing;
using System.IO;
using System.Linq;
using System.Windows.Forms;
using System.Xml.Serialization;
using PrilaTro.TreeHelpers;
using PrilaTro.TreeHelpers.Controls;
using Xunit;
using TreeNode = LidorSystems.IntegralUI.Lists.TreeNode;
using TreeView = LidorSystems.IntegralUI.Lists.TreeView;

namespace PrilaTro.Parts.Tests.TreeHelpers
{
    /// <summary>
    /// The configuration tree jobs, on a tree file written by TreeHelper.SaveTree and loaded as the program loads
    /// it. One class, since the check box count is shared by all trees.
    /// </summary>
    public class TreeHelperTests
    {
        private static TreeNode Node(string text, ControlType type, string command, DeviceCommandArgumentsType argumentType, int valueIndex)
        {
            NodeConfig config = new NodeConfig { ControlType = type };
            config.Command.CommandText = command;
            config.Command.ArgumentType = argumentType;
            config.Command.ValueIndex = valueIndex;
            return new TreeNode { Text = text, Tag = config, ToolTip = text + " help" };
        }

        private static TreeNode Section(string text, params TreeNode[] children)
        {
            TreeNode node = new TreeNode { Text = text };
            node.Nodes.AddRange(children);
            return node;
        }

        /// <summary>
        /// A control board tree: two channels of one command, a combo box, a check combo box, a name, a
        /// digital input alias, and an analog range with its Min, Center and Max.
        /// </summary>
        private static MemoryStream WriteTreeFile()
        {
            TreeNode mode = Node("Operating Mode", ControlType.ComboBox, "MMOD", DeviceCommandArgumentsType.IntegerValue, 1);
            ((NodeComboBoxConfig)((NodeConfig)mode.Tag).ControlConfig).LookupType = LookupType.OPERATING_MODE;
            TreeNode action = Node("Action", ControlType.CheckComboBox, "DINA", DeviceCommandArgumentsType.IntegerList, 1);
            ((NodeComboBoxConfig)((NodeConfig)action.Tag).ControlConfig).LookupType = LookupType.DIN_ACTION;
            TreeNode range = Node("Range", ControlType.RangeEditor, "", DeviceCommandArgumentsType.IntegerValue, 1);
            range.Nodes.AddRange(new object[] {
                Node("Input Min", ControlType.NumericTextBox, "AMIN", DeviceCommandArgumentsType.IntegerList, 2),
                Node("Input Center", ControlType.NumericTextBox, "ACTR", DeviceCommandArgumentsType.IntegerList, 2),
                Node("Input Max", ControlType.NumericTextBox, "AMAX", DeviceCommandArgumentsType.IntegerList, 2) });

            TreeView tree = new TreeView();
            tree.Nodes.AddRange(new object[] {
                Section("Commands",
                    Node("Current Limit 1", ControlType.NumericTextBox, "ALIM", DeviceCommandArgumentsType.IntegerList, 1),
                    Node("Current Limit 2", ControlType.NumericTextBox, "ALIM", DeviceCommandArgumentsType.IntegerList, 2),
                    mode,
                    Node("Name", ControlType.StringTextBox, "NAME", DeviceCommandArgumentsType.String, 1)),
                Section("Digital Inputs", Section("DIN1", action)),
                Section("Analog Inputs", Section("AIN2", range)) });

            TreeConfig config = new TreeConfig { Model = ControllerModel.ControlBoard };
            config.ControlBoardConfig.DigitalInputs = 1;
            config.PinoutForm.Pinout1.Title = "Connector";
            config.PinoutForm.Pinout1.Image = new Bitmap(40, 60);
            config.PinoutForm.Pinout1.Details.AddRange(new[] { "DIN1", "ANA2", "Reserved", "GND" });
            tree.Tag = config;

            MemoryStream stream = new MemoryStream();
            TreeHelper.SaveTree(tree, stream, false);
            stream.Position = 0;
            return stream;
        }

        private static TreeView LoadTree(TreeCommandListener listener)
        {
            TreeView tree = new TreeView();
            TreeHelper.LoadTree(tree, WriteTreeFile());
            TreeHelper.SetupTree(tree, listener);
            return tree;
        }

        private static TreeNode Find(TreeView tree, string text)
        {
            TreeNode found = null;
            tree.Nodes.Traverse(n => { if (n.Text == text && found == null) found = n; });
            return found;
        }

        [Fact]
        public void LoadTreeGivesTheSavedNodesWithConfigsEditorsAndTooltips()
        {
            TreeView tree = LoadTree(new TreeCommandListener());

            Assert.Equal(new[] { "Commands", "Digital Inputs", "Analog Inputs" }, tree.Nodes.Select(n => n.Text));
            TreeConfig config = Assert.IsType<TreeConfig>(tree.Tag);
            Assert.Equal(ControllerModel.ControlBoard, config.Model);
            Assert.Equal(1, config.ControlBoardConfig.DigitalInputs);

            TreeNode limit = Find(tree, "Current Limit 2");
            Assert.Equal("ALIM", ((NodeConfig)limit.Tag).Command.CommandText);
            Assert.Equal(2, ((NodeConfig)limit.Tag).Command.ValueIndex);
            Assert.Equal("Current Limit 2 help", limit.ToolTip);
            Assert.IsType<NodeNumericTextBox>(limit.Control);
            Assert.IsType<NodeComboBox>(Find(tree, "Operating Mode").Control);
            Assert.IsType<NodeCheckComboBox>(Find(tree, "Action").Control);
            Assert.IsType<NodeStringTextBox>(Find(tree, "Name").Control);
            Assert.IsType<NodeRangeEditor>(Find(tree, "Range").Control);
            Assert.Contains("Operating Mode: <u>Open Loop Speed</u>", Find(tree, "Operating Mode").Content);

            TreeHelper.LoadTree(tree, new MemoryStream());
            Assert.Equal(0, tree.Nodes.Count);
            Assert.Null(tree.Tag);
        }

        [Fact]
        public void RequestCommandsAndRepliesFillTheNodesChannelByChannel()
        {
            TreeCommandListener listener = new TreeCommandListener();
            TreeView tree = LoadTree(listener);

            Assert.Equal(new[] { "~ALIM", "~MMOD", "~NAME", "~DINA", "~AMIN", "~ACTR", "~AMAX" }, TreeHelper.GetRequestCommands(tree).Cast<string>());

            Assert.True(listener.ProcessCommand("ALIM=750:600", false));
            Assert.True(listener.ProcessCommand("mmod=2\r", false));
            Assert.True(listener.ProcessCommand("NAME=Robot 1", false));
            Assert.False(listener.ProcessCommand("XYZ=1", false));
            Assert.False(listener.ProcessCommand("+", false));

            Assert.Equal(750, TreeHelper.GetNodeValue(Find(tree, "Current Limit 1")));
            Assert.Equal(600, TreeHelper.GetNodeValue(Find(tree, "Current Limit 2")));
            Assert.Equal(2, TreeHelper.GetNodeValue(Find(tree, "Operating Mode")));
            Assert.Equal("Robot 1", TreeHelper.GetNodeStringValue(Find(tree, "Name")));
        }

        [Fact]
        public void SetCommandsComeFromTheChangedNodesOrFromAll()
        {
            TreeView tree = LoadTree(new TreeCommandListener());
            TreeHelper.SetNodeValue(Find(tree, "Current Limit 2"), 450, true);
            TreeHelper.SetNodeText(Find(tree, "Name"), "Robot 2", true);

            Assert.Equal(new[] { "^ALIM 2 450", "^NAME \"Robot 2\"" }, TreeHelper.GetSetCommands(tree, true, true).Cast<string>());
            Assert.Empty(TreeHelper.GetSetCommands(tree, true, true));

            StringCollection all = TreeHelper.GetSetCommands(tree, false, false);
            Assert.Equal(8, all.Count);
            Assert.Contains("^ALIM 1 0", all.Cast<string>());
            Assert.Contains("^MMOD 0", all.Cast<string>());
        }

        [Fact]
        public void ProfileXmlRestoresTheTreeValues()
        {
            TreeView tree = LoadTree(new TreeCommandListener());
            TreeHelper.SetNodeValue(Find(tree, "Current Limit 1"), 900, false);
            TreeHelper.SetNodeValue(Find(tree, "Input Max"), 4500, false);
            TreeHelper.SetNodeText(Find(tree, "Name"), "Robot 3", false);

            DeviceProfile profile = new DeviceProfile { FirmwareID = "1.0", ControlBoardTree = TreeHelper.GetDataTree(tree) };
            XmlSerializer serializer = new XmlSerializer(typeof(DeviceProfile));
            StringWriter xml = new StringWriter();
            serializer.Serialize(xml, profile);

            TreeView other = LoadTree(new TreeCommandListener());
            DeviceProfile read = (DeviceProfile)serializer.Deserialize(new StringReader(xml.ToString()));
            TreeHelper.UpdateTreeWithData(other, read.ControlBoardTree);

            Assert.Equal(900, TreeHelper.GetNodeValue(Find(other, "Current Limit 1")));
            Assert.Equal(4500, TreeHelper.GetNodeValue(Find(other, "Input Max")));
            Assert.True(TreeHelper.HasNodeChanged(Find(other, "Current Limit 1")));
            Assert.False(TreeHelper.HasNodeChanged(Find(other, "Current Limit 2")));
        }

        [Fact]
        public void MaximumCheckBoxesSetsTheBoxesOfEveryCheckComboBox()
        {
            TreeView tree = LoadTree(new TreeCommandListener());
            NodeCheckComboBox action = (NodeCheckComboBox)Find(tree, "Action").Control;
            NodeComboBox mode = (NodeComboBox)Find(tree, "Operating Mode").Control;
            try
            {
                TreeHelper.SetMaximumCheckBoxes(tree, 3);
                Assert.Equal(3, action.NumCheckBoxes);
                Assert.Equal(0, mode.NumCheckBoxes);
                Assert.Empty(TreeHelper.GetSetCommands(tree, true, false));

                action.CheckBoxList[2].Checked = true;
                Assert.Equal(0x40, TreeHelper.GetNodeValue(Find(tree, "Action")));
                Assert.Equal(new[] { "^DINA 1 64" }, TreeHelper.GetSetCommands(tree, true, false).Cast<string>());
            }
            finally
            {
                TreeHelper.SetMaximumCheckBoxes(tree, 2);
            }
        }

        [Fact]
        public void PinoutLabelsTakeTheAliasesOfTheTreeNodes()
        {
            TreeView tree = LoadTree(new TreeCommandListener());
            TreeHelper.SetNodeText(Find(tree, "Name"), "Start Button", false);

            StringDictionary aliases = new StringDictionary();
            aliases["FBL2/DIn1"] = TreeHelper.GetNodeStringValue(Find(tree, "Name"));
            aliases["FBL2/AIn2"] = "Throttle";
            aliases["FBL2/Reserved"] = "Spare";

            using (PinoutForm form = ((TreeConfig)tree.Tag).CreatePinoutForm())
            {
                form.SetAliases("FBL2", aliases);
                List<Label> labels = new List<Label>();
                Collect(form, labels);
                Assert.Equal(new[] { "Start Button", "Throttle", "Reserved", "GND" }, labels.Select(l => l.Text));
                Assert.Equal(new[] { Color.Black, Color.Black, SystemColors.ControlText, Color.Gray }, labels.Select(l => l.ForeColor));
            }
        }

        private static void Collect(Control parent, List<Label> labels)
        {
            foreach (Control control in parent.Controls)
            {
                if (control is Label)
                    labels.Add((Label)control);
                Collect(control, labels);
            }
        }

        private class RangeEditorForm : Form, IRangeEditorSupport
        {
            public readonly List<string> Sent = new List<string>();
            public readonly Queue<string> Replies = new Queue<string>();

            public void SendCommand(string command)
            {
                Sent.Add(command);
            }

            public string[] GetLiveInput(RangeEditorType rangeEditorType)
            {
                string[] replies = Replies.ToArray();
                Replies.Clear();
                return replies;
            }

            public string TreesPath
            {
                get { return ""; }
            }
        }

        [Fact]
        public void RangeEditorFillsMinCenterAndMaxFromTheLiveInput()
        {
            using (RangeEditorForm form = new RangeEditorForm())
            {
                TreeView tree = LoadTree(new TreeCommandListener());
                tree.Dock = DockStyle.Fill;
                form.Controls.Add(tree);
                form.Show();
                tree.ExpandAll();
                tree.SelectedNode = Find(tree, "Range");
                Application.DoEvents();
                Button editor = (Button)Find(tree, "Range").Control;
                Assert.True(editor.Visible);

                form.Replies.Enqueue("9:9:9");
                editor.PerformClick();
                form.Replies.Enqueue("100:2500:0");
                form.Replies.Enqueue("100:300:0");
                form.Replies.Enqueue("100:4800:0");
                form.Replies.Enqueue("100:2450:0");
                editor.PerformClick();

                Assert.Equal(new[] { "?AI" }, form.Sent);
                Assert.Equal(300, TreeHelper.GetNodeValue(Find(tree, "Input Min")));
                Assert.Equal(2450, TreeHelper.GetNodeValue(Find(tree, "Input Center")));
                Assert.Equal(4800, TreeHelper.GetNodeValue(Find(tree, "Input Max")));
                Assert.Equal(new[] { "^AMIN 2 300", "^ACTR 2 2450", "^AMAX 2 4800" }, TreeHelper.GetSetCommands(tree, true, false).Cast<string>());
            }
        }
    }
}
