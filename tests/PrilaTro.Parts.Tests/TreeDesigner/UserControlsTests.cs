/*
 * Exercises two tree designer controls: a list whose ItemsCount setter builds its child items and
 * raises ItemsInit, and a log viewer whose appended text can be mirrored into a second viewer with
 * SyncWith. Both tests drive the controls directly, without showing a form.
 */
using System.Linq;
using System.Windows.Forms;
using PrilaTro.TreeDesigner.UserControls;
using Xunit;

namespace PrilaTro.Parts.Tests.TreeDesigner
{
    public class UserControlsTests
    {
        [Fact]
        public void ItemsCountCreatesTheItemsAndRaisesItemsInit()
        {
            var inputs = new TextBoxList();
            int inits = 0;
            // The handler runs once the items exist, so it can reach each one; the ReadOnly set
            // here is what the assert on every item checks.
            inputs.ItemsInit += (s, e) =>
            {
                inits++;
                foreach (LabeledTextBox item in inputs.Items)
                    item.TextBox.ReadOnly = true;
            };
            inputs.ItemsCount = 14;
            Assert.Equal(1, inits);
            Assert.Equal(14, inputs.Items.Count);
            // Items and the child controls hold the same objects in the same order.
            Assert.Equal(inputs.Items, inputs.Controls.Cast<LabeledTextBox>());
            Assert.All(inputs.Items, item => Assert.True(item.TextBox.ReadOnly));

            inputs.Items[2].TextBox.Text = "1023";
            Assert.Equal("1023", inputs.Items[2].Value);

            // The same count again keeps the items, so ItemsInit handlers are not attached twice.
            inputs.ItemsCount = 14;
            Assert.Equal(1, inits);
            Assert.Equal("1023", inputs.Items[2].Value);

            // A smaller count leaves only that many items, each new and set up again.
            inputs.ItemsCount = 4;
            Assert.Equal(2, inits);
            Assert.Equal(4, inputs.Controls.Count);
            // Item 2 is a new box here, so the 1023 typed earlier is gone.
            Assert.Equal("", inputs.Items[2].Value);

            // The generic list takes any control type; inits keeps counting across both lists, so
            // 3 means this list raised its own event once.
            var outputs = new ControlList<CheckBox> { FlowDirection = FlowDirection.LeftToRight };
            outputs.ItemsInit += (s, e) => inits++;
            outputs.ItemsCount = 8;
            Assert.Equal(3, inits);
            Assert.Equal(8, outputs.Items.Count);
            Assert.Equal(outputs.Items, outputs.Controls.Cast<CheckBox>());
        }

        [Fact]
        public void AppendedTextShowsInTheLogAndInAViewerSyncedWithIt()
        {
            var log = new LogViewerControl();
            var copy = new LogViewerControl();
            log.Append("?A\r");
            log.Append("A=1:2\r");
            // Each \r ends a line, so the text after the last one is an empty final line.
            Assert.Equal(new[] { "?A", "A=1:2", "" }, log.Lines);

            log.SyncWith(copy);
            Assert.Equal(log.Text, copy.Text);

            log.Append("?V\r");
            log.SyncWith(copy);
            Assert.Equal(log.Text, copy.Text);

            // A viewer that shows other text is given the whole log.
            copy.Text = "other";
            log.SyncWith(copy);
            Assert.Equal(log.Text, copy.Text);
        }
    }
}
