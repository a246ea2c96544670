/*
 * An SDCardFileViewer is hosted in a form and fed a list of device file names, then driven through
 * its tool strip, whose items are found by Name at any depth of drop-down menus. Modal dialogs are
 * answered from a polling timer set up before the click that opens them. The tests check the
 * starting date order and the name, size and date orders in both directions, date-range search,
 * and which request events the buttons raise with the selected file names.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Windows.Forms;
using PrilaTro.TreeDesigner;
using Xunit;

namespace PrilaTro.Parts.Tests.TreeDesigner
{
    public class SDCardFileViewerTests : IDisposable
    {
        // Device names: seconds since 1 Jan 2000 after the letters, and the size after ':'.
        private static readonly List<String> Files = new List<String>
        {
            "a86400.txt:1536", "log3600.txt:10", "data.txt:5000", "log172800.txt:20"
        };

        private readonly Form host = new Form();
        private readonly SDCardFileViewer viewer = new SDCardFileViewer { Dock = DockStyle.Fill };
        private readonly ListView files;

        public SDCardFileViewerTests()
        {
            host.Controls.Add(viewer);
            host.Show();
            // The list is looked up by name at any depth; Single fails if it is not found exactly
            // once.
            files = (ListView)viewer.Controls.Find("lvFiles", true).Single();
            viewer.SetFiles(Files);
        }

        public void Dispose()
        {
            host.Dispose();
        }

        private List<String> Shown()
        {
            // Items are identified by Name, the plain file name; their Text may differ, as "A-" at
            // the start shows.
            return files.Items.Cast<ListViewItem>().Select(i => i.Name).ToList();
        }

        private void Click(String name)
        {
            ToolStripItem item = Items(viewer.Controls.OfType<ToolStrip>().Single().Items).Single(i => i.Name == name);
            // A split button's PerformButtonClick runs its main action instead of opening its
            // drop-down.
            if (item is ToolStripSplitButton)
                ((ToolStripSplitButton)item).PerformButtonClick();
            else
                item.PerformClick();
        }

        private static IEnumerable<ToolStripItem> Items(ToolStripItemCollection items)
        {
            // Flattens menus depth first, each item before its drop-down items.
            return items.Cast<ToolStripItem>().SelectMany(i => new[] { i }.Concat(
                i is ToolStripDropDownItem ? Items(((ToolStripDropDownItem)i).DropDownItems) : new ToolStripItem[0]));
        }

        private static IEnumerable<Control> All(Control parent)
        {
            return parent.Controls.Cast<Control>().SelectMany(c => new[] { c }.Concat(All(c)));
        }

        /// <summary>
        /// Runs answer on the first form of type T that opens while the code under test waits in
        /// a modal loop.
        /// </summary>
        private static void WhenShown<T>(Action<T> answer) where T : Form
        {
            Timer timer = new Timer { Interval = 50 };
            timer.Tick += (s, e) =>
            {
                // Only a visible modal form counts, so a form the viewer merely creates is not
                // answered.
                T form = Application.OpenForms.OfType<T>().FirstOrDefault(f => f.Modal && f.Visible);
                if (form == null)
                    return;
                // The timer is disposed before answering, so each WhenShown answers one form only.
                timer.Dispose();
                answer(form);
            };
            timer.Start();
        }

        [Fact]
        public void SetFilesShowsTheFilesByDateAndTheMenusSortThemBothWays()
        {
            // By date the undated data.txt comes first, then 3600, 86400 and 172800 seconds; 1536
            // bytes shows as 1.5 KB, 1536 / 1024.
            Assert.Equal(new[] { "data.txt", "log3600.txt", "a86400.txt", "log172800.txt" }, Shown());
            Assert.Equal("1.5 KB", files.Items["a86400.txt"].SubItems[1].Text);
            Assert.StartsWith("A-", files.Items["a86400.txt"].Text);

            // A second pick of the same order turns it round, in the Details view.
            Click("smnuDetails");
            Click("smnuArrangeByName");
            // log3600.txt comes before log172800.txt, so names are not compared character by
            // character.
            Assert.Equal(new[] { "a86400.txt", "data.txt", "log3600.txt", "log172800.txt" }, Shown());
            Click("smnuArrangeByName");
            Assert.Equal(new[] { "log172800.txt", "log3600.txt", "data.txt", "a86400.txt" }, Shown());

            Click("smnuArrangeBySize");
            // Ascending size: 10, 20, 1536, 5000 bytes.
            Assert.Equal(new[] { "log3600.txt", "log172800.txt", "a86400.txt", "data.txt" }, Shown());
            Click("smnuArrangeBySize");
            Assert.Equal(new[] { "data.txt", "a86400.txt", "log172800.txt", "log3600.txt" }, Shown());

            Click("smnuArrangeByDate");
            // Picking date after size starts ascending again rather than reversing.
            Assert.Equal(new[] { "data.txt", "log3600.txt", "a86400.txt", "log172800.txt" }, Shown());
            Click("smnuArrangeByDate");
            Assert.Equal(new[] { "log172800.txt", "a86400.txt", "log3600.txt", "data.txt" }, Shown());
        }

        [Fact]
        public void SearchKeepsTheFilesOfTheDateRangeAndAWiderRangeBringsBackTheOthers()
        {
            WhenShown<SearchDialog>(dialog =>
            {
                DateTimePicker from = (DateTimePicker)dialog.Controls["dtpFrom"];
                // From noon on 1 Jan to noon on 2 Jan 2000: only 86400 seconds, midnight of 2 Jan,
                // falls inside; 3600 is too early, 172800 too late and data.txt has no date.
                from.Value = new DateTime(2000, 1, 1, 12, 0, 0);
                from.Checked = true;
                DateTimePicker to = (DateTimePicker)dialog.Controls["dtpTo"];
                to.Value = new DateTime(2000, 1, 2, 12, 0, 0);
                to.Checked = true;
                ((Button)dialog.Controls["btnOK"]).PerformClick();
            });
            Click("sbtnSearch");
            Assert.Equal(new[] { "a86400.txt" }, Shown());

            // With no bound set every file passes again, the undated one too.
            WhenShown<SearchDialog>(dialog =>
            {
                ((DateTimePicker)dialog.Controls["dtpFrom"]).Checked = false;
                ((DateTimePicker)dialog.Controls["dtpTo"]).Checked = false;
                ((Button)dialog.Controls["btnOK"]).PerformClick();
            });
            Click("sbtnSearch");
            Assert.Equal(4, Shown().Count);
        }

        [Fact]
        public void ButtonsRaiseTheRequestsWithTheSelectedFiles()
        {
            var requests = new List<String>();
            viewer.FileListRequest += (s, e) => requests.Add("list");
            viewer.EraseSDCardRequest += (s, e) => requests.Add("erase");
            // FileRequest carries one name, the selected file.
            viewer.FileRequest += (s, e) => requests.Add("file " + e.Data);
            viewer.FileDeleteRequest += (s, e) => requests.Add("delete " + String.Join(",", e.Data));
            // Save's data has one element before the file names, which is skipped.
            viewer.FilesSaveRequest += (s, e) => requests.Add("save " + String.Join(",", e.Data.Skip(1)));

            Click("sbtnRefresh");
            Click("sbtnDeleteAll");
            // log3600.txt stays selected when data.txt is selected later, so both are deleted and
            // saved.
            files.Items["log3600.txt"].Selected = true;
            // The request is not answered, so nothing is opened.
            Click("sbtnOpen");
            files.Items["data.txt"].Selected = true;
            Click("sbtnDelete");
            // The form that SaveToDisk opens modally is answered with its OK button, searched for
            // through all its controls.
            WhenShown<Form>(dialog => All(dialog).OfType<Button>().Single(b => b.Text == "OK").PerformClick());
            Click("sbtnSaveToDisk");

            // Delete raises its request without a dialog; names come in list order, data.txt
            // first.
            Assert.Equal(new[] { "list", "erase", "file log3600.txt", "delete data.txt,log3600.txt", "save data.txt,log3600.txt" }, requests);
        }
    }
}
