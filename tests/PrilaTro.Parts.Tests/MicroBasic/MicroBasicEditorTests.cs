/*
 * The MicroBasic Editor is hosted in a real form and driven the way a user drives it: xdotool
 * types keys and fills file dialogs through the X server, Cursor.Position moves the mouse, and
 * toolbar items are clicked by their text. Everything runs on the test thread, so Pump and WaitFor
 * keep the message loop turning while the code waits for typed text, dialogs, grids and hints. The
 * tests cover syntax colours with undo, redo, copy, paste and line comments; saving, creating and
 * opening files; a build that fills the error grid or opens the listing; simulation in the
 * console; variable inspection under the mouse; and device download as Intel HEX after a licence
 * check.
 */
using System;
using System.Collections.Generic;
using System.Diagnostics;
using System.Drawing;
using System.IO;
using System.Linq;
using System.Threading;
using System.Windows.Forms;
using Evrelio.MicroBasic;
using Evrelio.MicroBasic.Compiler.Common;
using Evrelio.MicroBasic.Simulation;
using QWhale.Editor;
using QWhale.Editor.CodeCompletion;
using Xunit;
using static PrilaTro.Parts.Tests.MicroBasic.MicroBasicTest;

namespace PrilaTro.Parts.Tests.MicroBasic
{
    // The editor in a form, as on the program's Scripting tab; keys, file names and mouse moves come through the X server.
    [Collection("MicroBasic")]
    public class MicroBasicEditorTests
    {
        sealed class Host : IDisposable
        {
            /// <summary>
            /// Manual placement keeps the form at its set Location instead of one Windows Forms
            /// picks, so screen points worked out later are predictable.
            /// </summary>
            public readonly Form Form = new Form { Size = new Size(1200, 600), StartPosition = FormStartPosition.Manual };
            public readonly Editor Editor;

            public Host(string text)
            {
                Editor = new Editor { Dock = DockStyle.Fill };
                Form.Controls.Add(Editor);
                // Binds the form's caption to the script's name: "Untitled - Host" before saving,
                // the file name without extension after.
                Editor.ShowFileName(Form, "Host", true);
                Form.Show();
                Editor.SetText(text);
                // Gives the form time to show and lay out before the text is read, coloured or
                // typed into.
                Pump(200);
            }

            public SyntaxEdit Text { get { return Editor.SyntaxEditor; } }

            public void Click(string button)
            {
                Pump(100);
                // The editor has exactly one tool strip, and items are matched by their full Text,
                // so a changed caption makes Single throw.
                var strip = Editor.Controls.OfType<ToolStrip>().Single();
                strip.Items.Cast<ToolStripItem>().Single(i => i.Text == button).PerformClick();
                Pump(100);
            }

            public void Dispose()
            {
                // Closes the other forms a test opened, such as the console, the listing and
                // hints, so none stays open into the next test.
                foreach (var form in Application.OpenForms.Cast<Form>().Where(f => f != Form).ToList())
                    form.Dispose();
                Form.Dispose();
            }
        }

        static void Pump(int milliseconds)
        {
            // Pumps for a span of wall time rather than a number of rounds, sleeping 10 ms between
            // rounds.
            for (var watch = Stopwatch.StartNew(); watch.ElapsedMilliseconds < milliseconds; Thread.Sleep(10))
                Application.DoEvents();
        }

        static T WaitFor<T>(Func<T> find) where T : class
        {
            // Polls up to 500 times with 10 ms sleeps, about five seconds plus pumping time, then
            // gives up with a TimeoutException.
            for (int i = 0; i < 500; i++)
            {
                Application.DoEvents();
                var found = find();
                if (found != null) return found;
                Thread.Sleep(10);
            }
            throw new TimeoutException();
        }

        static void Xdotool(string arguments)
        {
            Process.Start("xdotool", arguments).WaitForExit();
            // Waiting for xdotool to exit only means the keys were sent; the pump lets the focused
            // control receive them.
            Pump(300);
        }

        static Color ColorAt(SyntaxEdit text, string word)
        {
            // Only the first occurrence of the word is checked, and the selection is left on it,
            // so callers set the selection again afterwards.
            text.Select(text.Text.IndexOf(word), word.Length);
            return text.SelectionColor;
        }

        // Types the name into the file dialog once it is open, then Return; a dialog that stays open is closed, so the
        // test fails rather than waits.
        static void AnswerFileDialog(string path)
        {
            // Mono's dialog falls back on the desktop folder when the editor's samples folder is missing, and stops at a
            // message box when a new machine has no desktop folder either.
            Directory.CreateDirectory(Environment.GetFolderPath(Environment.SpecialFolder.Desktop));
            // The timer ticks on the UI thread while the dialog's modal loop runs, so it has to be
            // started before the blocking Show…Dialog call.
            var timer = new System.Windows.Forms.Timer { Interval = 300 };
            // -1 means no dialog answered yet; from 0 on it counts the ticks the dialog stays open
            // after the answer.
            int ticksSinceAnswer = -1;
            timer.Tick += (s, e) =>
            {
                var dialog = Application.OpenForms.Cast<Form>().FirstOrDefault(f => f.Modal);
                // Once answered and closed, the timer disposes itself and does nothing more.
                if (dialog == null && ticksSinceAnswer >= 0)
                    timer.Dispose();
                else if (dialog != null && ticksSinceAnswer < 0)
                {
                    // The first tick that finds a modal form types the path and presses Return
                    // only once, as the counter stops being negative right after.
                    Process.Start("xdotool", "type --delay 20 " + path).WaitForExit();
                    Process.Start("xdotool", "key Return").WaitForExit();
                }
                else if (dialog != null && ticksSinceAnswer > 20)
                    dialog.Close();
                if (dialog != null) ticksSinceAnswer++;
            };
            timer.Start();
        }

        [Fact]
        public void EditColoursUndoesCopiesAndCommentsLines()
        {
            var script = Script("Dim total As Integer", "total = _EE + 1");
            using (var host = new Host(script))
            {
                var text = host.Text;
                // Keywords are blue, registered constants dark magenta and plain identifiers keep
                // the editor's foreground colour.
                Assert.Equal(Color.Blue, ColorAt(text, "Dim"));
                Assert.Equal(Color.DarkMagenta, ColorAt(text, "_EE"));
                Assert.Equal(text.ForeColor, ColorAt(text, "total"));

                text.Focus();
                text.Select(text.TextLength, 0);
                // Types " 'x" at the end of the text, which starts a comment that is coloured
                // green.
                Xdotool("type --delay 20 \" 'x\"");
                Assert.Equal(script + " 'x", text.Text);
                Assert.Equal(Color.Green, ColorAt(text, "'x"));
                host.Click("Undo");
                // Undo takes back only the last typed character, leaving " '".
                Assert.Equal(script + " '", text.Text);
                host.Click("Redo");
                Assert.Equal(script + " 'x", text.Text);

                text.Select(text.Text.IndexOf("total"), "total".Length);
                host.Click("&Copy");
                text.Select(text.TextLength, 0);
                host.Click("&Paste");
                // The copied "total" is pasted at the end, straight after the comment text.
                Assert.Equal(script + " 'xtotal", text.Text);

                // The selection starts inside the first line and ends inside the second, yet both
                // whole lines get a leading quote.
                text.Select(3, text.TextLength - 6);
                host.Click("Comment out the selected lines.  (Ctrl + ')");
                Assert.Equal(Script("'Dim total As Integer", "'total = _EE + 1 'xtotal"), text.Text);
                Assert.Equal(Color.Green, ColorAt(text, "Dim"));
                text.Select(0, text.TextLength);
                host.Click("Uncomment the selected lines.  (Ctrl + Shift + ')");
                // Uncomment removes only the added leading quotes; the trailing comment "'xtotal"
                // stays.
                Assert.Equal(script + " 'xtotal", text.Text);
                host.Click("Undo");
                // Undo restores both commented lines at once.
                Assert.Equal(Script("'Dim total As Integer", "'total = _EE + 1 'xtotal"), text.Text);
            }
        }

        [Fact]
        public void ScriptsAreSavedCreatedAndOpened()
        {
            var path = Path.Combine(Path.GetTempPath(), "microbasic-editor-test.mbs");
            // File.Delete does not throw when the file is missing, so a file left by an earlier
            // run cannot affect the save.
            File.Delete(path);
            var script = Script("Dim a As Integer", "a = 1");
            using (var host = new Host(script))
            {
                Assert.Equal("Untitled - Host", host.Form.Text);
                AnswerFileDialog(path);
                Assert.True(host.Editor.ShowSaveFileDialog(false));
                Assert.Equal(script, File.ReadAllText(path));
                Assert.Equal("microbasic-editor-test - Host", host.Form.Text);
                // A save clears HasChanged, as does the open further down.
                Assert.False(host.Editor.HasChanged);

                Assert.True(host.Editor.ShowCreateNewDialog(true));
                Assert.Equal("", host.Text.Text);
                // A new script empties the text and returns the caption to "Untitled".
                Assert.Equal("Untitled - Host", host.Form.Text);

                AnswerFileDialog(path);
                Assert.True(host.Editor.ShowOpenFileDialog());
                Assert.Equal(script, host.Text.Text);
                Assert.False(host.Editor.HasChanged);
            }
        }

        [Fact]
        public void BuildFillsTheErrorGridOrShowsTheListing()
        {
            using (var host = new Host(Script("Dim a As Integer", "a = (1 +", "a = 2")))
            {
                // The error grid lies somewhere in the editor's control tree, so all descendants
                // are searched.
                var grid = WaitFor(() => FindAll(host.Editor).OfType<DataGridView>().FirstOrDefault());
                host.Text.Focus();
                // F6 is sent while the script text has focus.
                Xdotool("key F6");
                var row = WaitFor(() => grid.Rows.Cast<DataGridViewRow>().FirstOrDefault());
                Assert.IsType<CompilerError>(row.Tag);
                Assert.Equal(2, row.Cells[3].Value);
                Assert.Equal(8, row.Cells[4].Value);

                host.Editor.SetText(Script("Dim a As Integer", "a = 1 + 2"));
                host.Text.Focus();
                Xdotool("key F6");
                // A clean build opens the listing in a CodeForm instead of filling the grid.
                var code = WaitFor(() => Application.OpenForms.OfType<CodeForm>().FirstOrDefault());
                Assert.Contains("@ Total Program Length is", code.CodeText);
                // The earlier error row is cleared by the clean build.
                Assert.Empty(grid.Rows);
            }
        }

        static IEnumerable<Control> FindAll(Control parent)
        {
            // Depth first: each control comes before its own children.
            return parent.Controls.Cast<Control>().SelectMany(c => new[] { c }.Concat(FindAll(c)));
        }

        [Fact]
        public void SimulateRunsTheScriptInTheConsole()
        {
            using (var host = new Host(Script("Dim i As Integer", "For i = 1 To 3", "    Print(i * 10, \" \")", "Next")))
            {
                host.Click("Simulate");
                var console = WaitFor(() => Application.OpenForms.OfType<MicroBasicSimulatorConsole>().FirstOrDefault());
                // Waits until the console reports the end, then takes the whole output.
                var output = WaitFor(() => console.Controls[0].Text.Contains("terminated") ? console.Controls[0].Text : null);
                // Each Print writes "10 ", "20 ", "30 " with no newline, so the end message
                // follows on the same line.
                Assert.Contains("10 20 30 Program terminated successfully.", output);
            }
        }

        [Fact]
        public void InspectAsksForTheIdentifierUnderTheMouseAndShowsTheAnswer()
        {
            using (var host = new Host(Script("Dim count As Integer", "Dim flags[3] As Boolean", "count = 14", "flags[1] = True")))
            {
                var requests = new List<VariableRequestEventArgs>();
                // Each request is recorded and answered at once with a hint naming the variable.
                host.Editor.VariableRequest += (s, e) =>
                {
                    requests.Add(e);
                    host.Editor.ShowHint(e, e.Variable.Name + " = 14");
                };
                host.Click("Inspect Variables");
                Assert.True(host.Editor.IsInspectingVariables);

                MoveMouseOver(host.Text, "As Boolean");
                // Over the keywords "As Boolean" no variable is requested.
                Assert.Empty(requests);
                MoveMouseOver(host.Text, "flags[1]");
                MoveMouseOver(host.Text, "count = ");
                // The array reports its declared length 3 and the scalar length 1; both report
                // address 0.
                Assert.Equal(new[] { "flags Boolean 3 0", "count Integer 1 0" },
                    requests.Select(r => string.Format("{0} {1} {2} {3}", r.Variable.Name, r.Variable.Type, r.Variable.Length, r.Variable.Address)));
                // Passes only once a visible hint shows exactly the answer given for count.
                WaitFor(() => Application.OpenForms.OfType<CodeCompletionHint>().FirstOrDefault(f => f.Visible && f.Controls[0].Text == "count = 14"));
            }
        }

        static void MoveMouseOver(SyntaxEdit text, string word)
        {
            // Aims at the word's second character, then a few pixels into it, so the pointer lies
            // on the word and not on its edge.
            var point = text.GetPositionFromCharIndex(text.Text.IndexOf(word) + 1);
            Cursor.Position = text.PointToScreen(new Point(point.X + 2, point.Y + 4));
            Pump(300);
        }

        [Fact]
        public void DownloadHandsOnIntelHexAfterTheLicenceCheck()
        {
            var script = Script("Dim a As Integer", "a = 1 + 2", "Print(a)");
            using (var host = new Host(script))
            {
                var checkedSizes = new List<int>();
                var requests = new List<DeviceDownloadRequestEventArgs>();
                // As the program does: 1024 bytes of byte code or more need a licence, which is not there.
                host.Editor.LicenseChecking += (s, e) =>
                {
                    checkedSizes.Add(e.Tokens.Length);
                    // Cancelling blocks the download request that would follow.
                    e.Cancel = e.Tokens.Length >= 1024;
                };
                host.Editor.DeviceDownloadRequest += (s, e) => requests.Add(e);

                host.Click("To Device");
                host.Click("To Remote...");
                // The toolbar's two download buttons each raise one request; only "To Remote..."
                // marks it a remote update.
                Assert.Equal(new[] { false, true }, requests.Select(r => r.IsRemoteUpdate));
                var code = Compile(script).GetBinaryCode();
                // The licence check receives the compiled byte code as Tokens, exactly as long as
                // the byte code Compile returns.
                Assert.Equal(code.Length, checkedSizes[0]);
                var lines = requests[0].Commands;
                // The last line is the Intel HEX end-of-file record.
                Assert.Equal(":00000001FF", lines.Last());
                var data = new List<byte>();
                for (int i = 0; i < lines.Count - 1; i++)
                {
                    // Skips the leading ':' and reads hex pairs; odd line length over 2 gives the
                    // pair count, e.g. 43 characters make 21 bytes: count, two address bytes,
                    // type, 16 data bytes and checksum.
                    var bytes = Enumerable.Range(0, lines[i].Length / 2).Select(k => Convert.ToByte(lines[i].Substring(1 + 2 * k, 2), 16)).ToArray();
                    // Intel HEX records add up to 0 modulo 256, checksum included.
                    Assert.Equal(0, bytes.Sum(b => b) % 256);
                    // Each record's address is 16 times its index, so records hold 16 bytes each
                    // and follow on without gaps.
                    Assert.Equal(i * 16, bytes[1] << 8 | bytes[2]);
                    data.AddRange(bytes.Skip(4).Take(bytes[0]));
                }
                Assert.Equal(code, data.Take(code.Length));
                // Data after the byte code, up to the end of the last record, is padded with 0xFF.
                Assert.All(data.Skip(code.Length), b => Assert.Equal(0xFF, b));

                // 150 multiply lines compile to at least 1024 bytes, so the licence check cancels.
                host.Editor.SetText(Script(new[] { "Dim a As Integer" }.Concat(Enumerable.Repeat("a = a * 1000 + 1000", 150)).ToArray()));
                host.Click("To Device");
                Assert.True(checkedSizes.Last() >= 1024);
                // The cancelled download raised no third request.
                Assert.Equal(2, requests.Count);
            }
        }
    }
}
