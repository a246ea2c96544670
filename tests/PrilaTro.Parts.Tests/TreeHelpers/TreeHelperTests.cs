/*
 * Loads the shipped control board tree as the program does and checks the work built on it: node
 * configs, editors and tooltips, request and set commands from controller replies and user edits,
 * restoring values through an XML device profile, check box counts, pinout aliases and the range
 * editor. Every test loads a fresh tree through LoadTree and reaches nodes by their text path with
 * Find, so renaming a node in the tree file breaks these tests. The range editor test hosts the
 * tree in a shown form that records the editor's commands and feeds it queued replies.
 */
using System;
using System.Collections.Generic;
using System.Collections.Specialized;
using System.Drawing;
using System.IO;
using System.Linq;
using System.Runtime.Serialization;
using System.Runtime.Serialization.Formatters.Binary;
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
    /// The configuration tree jobs, on the shipped control board tree file (Trees/FBL2XXX.xml, written by
    /// TreeHelper.SaveTree) loaded as the program loads it. One class, since the check box count is shared by all trees.
    /// </summary>
    public class TreeHelperTests
    {
        /// <summary>
        /// Climbs five folders from the test output folder to the program's Trees folder, so the
        /// tests read the program's own tree file.
        /// </summary>
        static readonly string TreeFile = Path.GetFullPath(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "../../../../../PrilaTro/Trees/FBL2XXX.xml"));

        /// <summary>
        /// SetupTree is given the listener, so the ProcessCommand calls a test makes on that
        /// listener reach this tree's nodes.
        /// </summary>
        private static TreeView LoadTree(TreeCommandListener listener)
        {
            TreeView tree = new TreeView();
            TreeHelper.LoadTree(tree, TreeFile);
            TreeHelper.SetupTree(tree, listener);
            return tree;
        }

        /// <summary>
        /// Each text picks a child of the node found so far, starting at the top level; First
        /// throws when no node has the text, so a wrong path fails the test instead of giving null.
        /// An empty path gives null.
        /// </summary>
        private static TreeNode Find(TreeView tree, params string[] path)
        {
            TreeNode found = null;
            foreach (string text in path)
                found = (found == null ? tree.Nodes : found.Nodes).Cast<TreeNode>().First(n => n.Text == text);
            return found;
        }

        [Fact]
        public void LoadTreeGivesTheSavedNodesWithConfigsEditorsAndTooltips()
        {
            TreeView tree = LoadTree(new TreeCommandListener());

            Assert.Equal(new[] { "General", "Digital Inputs", "Digital Outputs", "Analog Inputs", "Pulse Inputs" }, tree.Nodes.Select(n => n.Text));
            TreeConfig config = Assert.IsType<TreeConfig>(tree.Tag);
            Assert.Equal(ControllerModel.ControlBoard, config.Model);
            Assert.Equal(4, config.ControlBoardConfig.DigitalInputs);

            TreeNode action = Find(tree, "Digital Inputs", "DIN2", "Action");
            Assert.Equal("DINA", ((NodeConfig)action.Tag).Command.CommandText);
            Assert.Equal(2, ((NodeConfig)action.Tag).Command.ValueIndex);
            Assert.Equal("Action of the input", action.ToolTip);
            Assert.IsType<NodeCheckComboBox>(action.Control);
            Assert.IsType<NodeComboBox>(Find(tree, "General", "Command Priority 1").Control);
            Assert.IsType<NodeNumericTextBox>(Find(tree, "General", "Serial Watchdog (ms)").Control);
            Assert.IsType<NodeStringTextBox>(Find(tree, "Digital Inputs", "DIN2").Control);
            Assert.IsType<NodeRangeEditor>(Find(tree, "Analog Inputs", "AIN1", "Range").Control);
            Assert.Contains("Command Priority 1: <u>RS232</u>", Find(tree, "General", "Command Priority 1").Content);

            // An empty stream leaves no nodes and clears the config held in Tag.
            TreeHelper.LoadTree(tree, new MemoryStream());
            Assert.Equal(0, tree.Nodes.Count);
            Assert.Null(tree.Tag);

            MemoryStream version = new MemoryStream();
            new BinaryFormatter().Serialize(version, new Version(1, 2, 3));
            string text = File.ReadAllText(TreeFile);
            // start is the index just past the opening quote of the first TagString value.
            int start = text.IndexOf("TagString=\"") + "TagString=\"".Length;
            // Keeps everything up to that quote and from the closing quote on, with the hex of a
            // serialized Version in between, so only what TagString holds differs from the file.
            text = text.Substring(0, start) + NodeConfigHelper.HexEncode(version.ToArray()) + text.Substring(text.IndexOf('"', start));
            Assert.Throws<SerializationException>(() => TreeHelper.LoadTree(new TreeView(), new MemoryStream(System.Text.Encoding.UTF8.GetBytes(text))));
        }

        [Fact]
        public void RequestCommandsAndRepliesFillTheNodesChannelByChannel()
        {
            TreeCommandListener listener = new TreeCommandListener();
            TreeView tree = LoadTree(listener);

            // Each command appears once, though a command such as DINA sits under several channel
            // nodes.
            Assert.Equal(new[] { "~CPRI", "~RWD", "~BRUN", "~DINA", "~DOA", "~AMOD", "~AMIN", "~ACTR", "~AMAX", "~PMOD" }, TreeHelper.GetRequestCommands(tree).Cast<string>());

            // A reply gives one value per channel, split by colons: DINA=1:2 fills DIN1 with 1 and
            // DIN2 with 2 and leaves DIN3 at 0, as the asserts below check.
            Assert.True(listener.ProcessCommand("DINA=1:2", false));
            // The name matches regardless of case, and a trailing \r is accepted.
            Assert.True(listener.ProcessCommand("rwd=500\r", false));
            // An unknown name and a bare + are both refused with false.
            Assert.False(listener.ProcessCommand("XYZ=1", false));
            Assert.False(listener.ProcessCommand("+", false));

            Assert.Equal(1, TreeHelper.GetNodeValue(Find(tree, "Digital Inputs", "DIN1", "Action")));
            Assert.Equal(2, TreeHelper.GetNodeValue(Find(tree, "Digital Inputs", "DIN2", "Action")));
            Assert.Equal(0, TreeHelper.GetNodeValue(Find(tree, "Digital Inputs", "DIN3", "Action")));
            Assert.Equal(500, TreeHelper.GetNodeValue(Find(tree, "General", "Serial Watchdog (ms)")));
        }

        [Fact]
        public void SetCommandsComeFromTheChangedNodesOrFromAll()
        {
            TreeView tree = LoadTree(new TreeCommandListener());
            // Passing true marks the node as changed, which is what the changed-only set commands
            // below pick up.
            TreeHelper.SetNodeValue(Find(tree, "Digital Outputs", "DOUT2", "Action"), 3, true);
            TreeHelper.SetNodeValue(Find(tree, "General", "Serial Watchdog (ms)"), 200, true);
            // Renaming an output adds no set command: the list below holds only RWD and DOA.
            TreeHelper.SetNodeText(Find(tree, "Digital Outputs", "DOUT1"), "Horn", true);

            // Channel commands carry the channel before the value (DOUT2 set to 3 gives ^DOA 2 3);
            // RWD has no channel and gives ^RWD 200.
            Assert.Equal(new[] { "^RWD 200", "^DOA 2 3" }, TreeHelper.GetSetCommands(tree, true, true).Cast<string>());
            // Asking again gives nothing, so the first call cleared the changed marks.
            Assert.Empty(TreeHelper.GetSetCommands(tree, true, true));

            // With false, the list covers every node that has a set command, changed or not: 18 of
            // them here.
            StringCollection all = TreeHelper.GetSetCommands(tree, false, false);
            Assert.Equal(18, all.Count);
            Assert.Contains("^CPRI 1 0", all.Cast<string>());
            Assert.Contains("^AMAX 1 4750", all.Cast<string>());

            // A value from the controller, shown as 0.29 with a multiplier of 100, reads back unchanged.
            TreeNode watchdog = Find(tree, "General", "Serial Watchdog (ms)");
            ((INodeControl)watchdog.Control).Configuration.UserMultiplier = 100;
            // Set with false, so the node is not marked changed and no set command follows.
            TreeHelper.SetNodeValue(watchdog, 29, false);
            Assert.Equal(29, TreeHelper.GetNodeValue(watchdog));
            Assert.Empty(TreeHelper.GetSetCommands(tree, true, true));
        }

        [Fact]
        public void ProfileXmlRestoresTheTreeValues()
        {
            TreeView tree = LoadTree(new TreeCommandListener());
            TreeHelper.SetNodeValue(Find(tree, "General", "Serial Watchdog (ms)"), 900, false);
            TreeHelper.SetNodeValue(Find(tree, "Analog Inputs", "AIN1", "Range", "Input Max"), 4500, false);
            TreeHelper.SetNodeText(Find(tree, "Digital Inputs", "DIN3"), "Start", false);

            // Only the tree's data goes into the profile; the values above were set without
            // marking them changed.
            DeviceProfile profile = new DeviceProfile { FirmwareID = "1.0", ControlBoardTree = TreeHelper.GetDataTree(tree) };
            XmlSerializer serializer = new XmlSerializer(typeof(DeviceProfile));
            StringWriter xml = new StringWriter();
            serializer.Serialize(xml, profile);

            TreeView other = LoadTree(new TreeCommandListener());
            DeviceProfile read = (DeviceProfile)serializer.Deserialize(new StringReader(xml.ToString()));
            // The values go into a second, freshly loaded tree, so nothing reaches it from the
            // first tree except through the XML.
            TreeHelper.UpdateTreeWithData(other, read.ControlBoardTree);

            Assert.Equal(900, TreeHelper.GetNodeValue(Find(other, "General", "Serial Watchdog (ms)")));
            Assert.Equal(4500, TreeHelper.GetNodeValue(Find(other, "Analog Inputs", "AIN1", "Range", "Input Max")));
            Assert.Equal("Start", TreeHelper.GetNodeStringValue(Find(other, "Digital Inputs", "DIN3")));
            // Values the profile brought in count as changed in the new tree, even though the
            // source tree set them with false; a node the profile left alone does not.
            Assert.True(TreeHelper.HasNodeChanged(Find(other, "General", "Serial Watchdog (ms)")));
            Assert.False(TreeHelper.HasNodeChanged(Find(other, "General", "Script Auto-Start")));
        }

        [Fact]
        public void MaximumCheckBoxesSetsTheBoxesOfEveryCheckComboBox()
        {
            TreeView tree = LoadTree(new TreeCommandListener());
            NodeCheckComboBox action = (NodeCheckComboBox)Find(tree, "Digital Inputs", "DIN1", "Action").Control;
            NodeComboBox priority = (NodeComboBox)Find(tree, "General", "Command Priority 1").Control;
            // The finally puts the count back to 2 even when an assert fails, so later tests do
            // not see the 3 set here.
            try
            {
                TreeHelper.SetMaximumCheckBoxes(tree, 3);
                Assert.Equal(3, action.NumCheckBoxes);
                // Plain combo boxes get no check boxes.
                Assert.Equal(0, priority.NumCheckBoxes);
                // Changing the count alone marks nothing as changed.
                Assert.Empty(TreeHelper.GetSetCommands(tree, true, false));

                action.CheckBoxList[2].Checked = true;
                // Checking the box at index 2 makes the node value 0x40, which is the 64 in the
                // DINA command below.
                Assert.Equal(0x40, TreeHelper.GetNodeValue(Find(tree, "Digital Inputs", "DIN1", "Action")));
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
            // This alias is read back from the tree below, so the pinout shows the name given to
            // the node.
            TreeHelper.SetNodeText(Find(tree, "Digital Inputs", "DIN1"), "Start Button", false);

            StringDictionary aliases = new StringDictionary();
            // Keys are the board name, a slash and a pin name; SetAliases gets the same board
            // name.
            aliases["FBL2XXX/DIn1"] = TreeHelper.GetNodeStringValue(Find(tree, "Digital Inputs", "DIN1"));
            aliases["FBL2XXX/AIn2"] = "Throttle";
            aliases["FBL2XXX/Reserved"] = "Spare";

            using (PinoutForm form = ((TreeConfig)tree.Tag).CreatePinoutForm())
            {
                form.SetAliases("FBL2XXX", aliases);
                List<Label> labels = new List<Label>();
                Collect(form, labels);
                // Labels come in control order: aliased pins show their alias, other pins keep
                // their own text, and the Reserved label keeps its text even though Spare is given
                // for it.
                Assert.Equal(new[] { "Start Button", "DIN2", "DIN3", "DIN4", "DOUT1", "DOUT2", "ANA1", "Throttle", "ANA3", "ANA4", "RC1", "RC2", "Reserved", "GND" }, labels.Select(l => l.Text));
                // The asserts expect black for an aliased pin, gray for a pin without an alias,
                // and the default control text color for the Reserved label.
                Assert.Equal(new[] { Color.Black, Color.Gray, SystemColors.ControlText }, new[] { labels[0].ForeColor, labels[1].ForeColor, labels[12].ForeColor });
                Assert.Equal(Color.Black, labels[7].ForeColor);
            }
        }

        /// <summary>
        /// Walks the controls depth first, adding each label before the controls inside it, so the
        /// list follows the order of each Controls collection.
        /// </summary>
        private static void Collect(Control parent, List<Label> labels)
        {
            foreach (Control control in parent.Controls)
            {
                if (control is Label)
                    labels.Add((Label)control);
                Collect(control, labels);
            }
        }

        /// <summary>
        /// Records each command the range editor sends and answers each live input request with the
        /// replies queued since the last request.
        /// </summary>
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
                // Taking and then clearing the whole queue means each click sees only the replies
                // queued before it.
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
                // The editor button's visibility is checked once the form is shown, the tree
                // expanded and the Range node selected; DoEvents lets pending window messages run
                // first.
                form.Show();
                tree.ExpandAll();
                tree.SelectedNode = Find(tree, "Analog Inputs", "AIN1", "Range");
                Application.DoEvents();
                Button editor = (Button)Find(tree, "Analog Inputs", "AIN1", "Range").Control;
                Assert.True(editor.Visible);

                // The first click gets only this reply; none of its numbers show up in the values
                // checked below.
                form.Replies.Enqueue("9:9:9");
                editor.PerformClick();
                // The second click gets four replies; the asserts expect the smallest first field
                // (300) as min, the largest (4800) as max, and the last one (2450), not the first
                // (2500), as center.
                form.Replies.Enqueue("2500:100:0");
                form.Replies.Enqueue("300:100:0");
                form.Replies.Enqueue("4800:100:0");
                form.Replies.Enqueue("2450:100:0");
                editor.PerformClick();

                // Across both clicks, the editor sent ?AI just once.
                Assert.Equal(new[] { "?AI" }, form.Sent);
                Assert.Equal(300, TreeHelper.GetNodeValue(Find(tree, "Analog Inputs", "AIN1", "Range", "Input Min")));
                Assert.Equal(2450, TreeHelper.GetNodeValue(Find(tree, "Analog Inputs", "AIN1", "Range", "Input Center")));
                Assert.Equal(4800, TreeHelper.GetNodeValue(Find(tree, "Analog Inputs", "AIN1", "Range", "Input Max")));
                // The three edited values come out as changed, in min, center, max order.
                Assert.Equal(new[] { "^AMIN 1 300", "^ACTR 1 2450", "^AMAX 1 4800" }, TreeHelper.GetSetCommands(tree, true, false).Cast<string>());
            }
        }
    }
}
