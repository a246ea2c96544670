/*
 * Drives a Windows Forms test console built around a RoborunEmulator component. It lists serial
 * ports, tries to connect on load, and lets the user send any of twelve typed lines with "\r"
 * appended, logging traffic in a colored RichTextBox. Commands that arrive over the link are
 * answered in emulator_CommandReceived by prefix matching, with canned or random replies, a folder
 * listing, or a file's lines. Two command suffixes start timers that stream sine-shaped values for
 * the queries stored in QueryCommands, or random linearity triplets; a third stops both. A user
 * close only hides the form to the tray icon; the tray's close item sets isClosing so the form
 * really closes, which then disconnects.
 */
using System;
using System.Collections.Generic;
using System.Drawing;
using System.Data;
using System.IO.Ports;
using System.Text;
using System.Threading;
using System.Windows.Forms;
using System.IO;

namespace RenriRel.DeviceEmulator
{
    public partial class EmulatorForm : Form
    {
        #region Properties

        /// <summary>
        /// Built on first use in Tag order, so a Send button's Tag ("0" to "11") is the index of
        /// its text box in this list.
        /// </summary>
        private List<TextBox> InputBoxes
        {
            get
            {
                if (_inputBoxes == null)
                {
                    _inputBoxes = new List<TextBox>();
                    _inputBoxes.Add(txtSend0);
                    _inputBoxes.Add(txtSend1);
                    _inputBoxes.Add(txtSend2);
                    _inputBoxes.Add(txtSend3);
                    _inputBoxes.Add(txtSend4);
                    _inputBoxes.Add(txtSend5);
                    _inputBoxes.Add(txtSend6);
                    _inputBoxes.Add(txtSend7);
                    _inputBoxes.Add(txtSend8);
                    _inputBoxes.Add(txtSend9);
                    _inputBoxes.Add(txtSend10);
                    _inputBoxes.Add(txtSend11);
                }
                return _inputBoxes;
            }
        }

        #endregion
        #region Fields

        /// <summary>
        /// Folder served to the device: %sdir lists its files and %sread sends a file's lines from
        /// it; ResolveFilePath keeps every read inside it.
        /// </summary>
        private readonly string path = @"E:\SDCard\";

        /// <summary>
        /// Chance, out of 100, that timerChart_Tick drops one chart reply. The test is r.Next(100)
        /// &lt;= 1, so a reply is dropped when the draw is 0 or 1, about 2 ticks in 100.
        /// </summary>
        private int missPercent = 1;
        private List<TextBox> _inputBoxes = null;

        /// <summary>
        /// Phase fed to Math.Sin in timerChart_Tick; it grows by 0.5 each tick and is reset to 0 by
        /// a command ending in "# c".
        /// </summary>
        private double x = 0;
        private int linearityIndex = 0;

        /// <summary>
        /// Query names, upper-cased and without the leading "?", collected from a "# 10" command
        /// and replayed on every timerChart tick; it is cleared each time a new "# 10" command
        /// arrives.
        /// </summary>
        private List<string> QueryCommands = new List<string>();
        /// <summary>
        /// Set only by the tray's close item, so frmEmulator_FormClosing lets the close go ahead
        /// instead of hiding the form.
        /// </summary>
        private bool isClosing = false;

        #endregion
        #region LoadAndClose

        public EmulatorForm()
        {
            InitializeComponent();
        }

        /// <summary>
        /// Emulator events can be raised off the UI thread, so every control access that may come
        /// from them goes through here. Control.Invoke blocks the caller until the UI thread has
        /// run the action.
        /// </summary>
        protected void InvokeIfRequired(Action action)
        {
            if (this.InvokeRequired)
                this.Invoke(action);
            else
                action.Invoke();
        }

        /// <summary>
        /// Fills the port list with the available serial ports, selecting the first one
        /// and keeping the previous selection where possible.
        /// </summary>
        private void FillPorts()
        {
            // The selection is saved before Clear, because clearing the items drops it.
            object p = ddlPort.SelectedItem;
            ddlPort.Items.Clear();

            string[] ports = SerialPort.GetPortNames();
            foreach (string port in ports)
            {
                ddlPort.Items.Add(port);
            }

            // Starts on the first port so the Connect button is usable even when the old port is
            // gone.
            if (ddlPort.Items.Count > 0)
                ddlPort.SelectedIndex = 0;

            if (p != null)
            {
                // A failed restore is swallowed and the first port stays selected.
                try { ddlPort.SelectedItem = p; }
                catch { }
            }
        }

        /// <summary>
        /// Binds the combo to one (numeric value, name) pair per member of e's enum type, named
        /// with the "G" format; e only serves to supply the type and the starting item.
        /// </summary>
        private void FillList(ComboBox ddl, Enum e)
        {
            List<KeyValuePair<int, string>> data = new List<KeyValuePair<int, string>>();

            foreach (Enum v in Enum.GetValues(e.GetType()))
            {
                data.Add(new KeyValuePair<int, string>(Convert.ToInt32(v), v.ToString("G")));
            }

            ddl.DataSource = data;
            ddl.ValueMember = "Value";
            ddl.DisplayMember = "Value";
            ddl.SelectedItem = e;
        }

        /// <summary>
        /// This function appends a given string to the log with
        /// color and format based on the type given.
        /// </summary>
        private void AppendLog(string text, LogType logType)
        {
            InvokeIfRequired(delegate
            {
                // Putting the caret at the end with an empty selection makes the color below apply
                // only to the text appended next.
                txtLog.Select(txtLog.TextLength, 0);

                switch (logType)
                {
                    case LogType.SendToDevice:
                        txtLog.SelectionColor = Color.Blue;
                        break;

                    case LogType.ReceiveFromDevice:
                        txtLog.SelectionColor = Color.Green;
                        break;

                    case LogType.Error:
                        txtLog.SelectionColor = Color.Red;
                        break;

                    case LogType.Normal:
                    default:
                        txtLog.SelectionColor = Color.Black;
                        break;
                }
                // Mono's RichTextBox starts no line at a lone "\r" (Windows' does), so each command and
                // reply gets a "\r\n" here; what goes on the wire is unchanged.
                txtLog.AppendText(text.Replace("\r\n", "\r").Replace("\r", "\r\n"));

                // Moves the caret past the new text again and scrolls there, so the log keeps
                // following the latest line.
                txtLog.Select(txtLog.TextLength, 0);
                txtLog.ScrollToCaret();
            });
        }

        /// <summary>
        /// This function sends the specified text to the device and logs it to the log field.
        /// </summary>
        private void SendToDevice(string text)
        {
            SendToDevice(text, true);
        }

        /// <summary>
        /// This function sends the specified text to the device and optionally logs it to the log field.
        /// </summary>
        private void SendToDevice(string text, bool showInLog)
        {
            // Whitespace-only text is dropped; for example, an empty Send box gives "\r", which
            // trims to nothing and sends nothing.
            if (text.Trim() == string.Empty) return;

            // When no port is open the text is neither written nor logged, and no error is shown.
            if (emulator.IsConnected)
            {
                emulator.Write(text);
                if (showInLog) AppendLog(text, LogType.SendToDevice);
            }
        }

        /// <summary>
        /// This function makes sure the given command ends with \r and then sends it to the device.
        /// </summary>
        private void SendCommand(string text)
        {
            SendCommand(text, true);
        }

        /// <summary>
        /// This function makes sure the given command ends with \r and then sends it to the device.
        /// </summary>
        private void SendCommand(string text, bool showInLog)
        {
            // Text already ending in "\r" is sent as is, so the terminator is never doubled.
            if (!text.EndsWith("\r")) text += "\r";

            SendToDevice(text, showInLog);
        }

        /// <summary>
        /// When the form is loaded, the ports are listed and a connection is attempted.
        /// </summary>
        private void frmEmulator_Load(object sender, EventArgs e)
        {
            // Logged in two pieces so that "Initializing..." and "done." end up on one line.
            AppendLog("Initializing...", LogType.Normal);

            FillPorts();

            FillList(ddlControlBoard, ControlBoardTypes.Unknown);
            FillList(ddlPowerBoard, PowerBoardTypes.Unknown);

            AppendLog("done.\r\n", LogType.Normal);

            // Picks the first port and fires the connect handler by hand, so the form tries to
            // connect right after loading; with no ports the handler returns at its SelectedIndex
            // check.
            if (ddlPort.Items.Count > 0) ddlPort.SelectedIndex = 0;
            btnConnect_Click(this, e);
        }

        /// <summary>
        /// When the form is closed, shut down the communications.
        /// </summary>
        private void frmEmulator_FormClosed(object sender, FormClosedEventArgs e)
        {
            // Closes the link once the form is really closing, which happens only after a tray
            // close or a close not started by the user.
            emulator.Disconnect();
        }

        /// <summary>
        /// This function enables the connect button if a port is selected.
        /// Otherwise it disables the connect button.
        /// </summary>
        private void ddlPort_SelectedIndexChanged(object sender, EventArgs e)
        {
            btnConnect.Enabled = (ddlPort.SelectedIndex != -1);
        }

        /// <summary>
        /// This function attempts to connect to the selected port, using the Emulator class.
        /// </summary>
        private void btnConnect_Click(object sender, EventArgs e)
        {
            // One button toggles the link: the label reads "Disconnect" while connected and
            // "Connect" otherwise.
            if (emulator.IsConnected)
            {
                AppendLog("Disconnecting the device.\n", LogType.Normal);
                emulator.Disconnect();
                ddlPort.Enabled = true;
                btnConnect.Text = "Connect";
            }
            else
            {
                // Both controls stay disabled until the emulator raises Connected or
                // ConnectionFailed, and both of those handlers re-enable the button.
                if (ddlPort.SelectedIndex == -1) return;
                ddlPort.Enabled = false;
                btnConnect.Enabled = false;
                AppendLog("Connecting...", LogType.Normal);
                emulator.Connect(ddlPort.SelectedItem.ToString());
            }
        }

        /// <summary>
        /// When a send button is clicked, find its associated text and send based on its tag.
        /// </summary>
        private void btnSend_Click(object sender, EventArgs e)
        {
            Button b = sender as Button;
            if (b != null)
            {
                TextBox t = InputBoxes[Convert.ToInt32(b.Tag)];
                // Goes through SendToDevice rather than SendCommand, so "\r" is always appended,
                // even if the text already ends with one.
                SendToDevice(t.Text + "\r");
                // Focusing the box and selecting its text lets the user type over the last command
                // or send it again straight away.
                t.Focus();
                t.SelectAll();
            }
        }

        private void txtSend_KeyPress(object sender, KeyPressEventArgs e)
        {
            // Pressing Enter in a box sends its line, just like that box's Send button.
            if (e.KeyChar == '\r')
            {
                TextBox t = sender as TextBox;
                if (t != null)
                {
                    SendToDevice(t.Text + "\r");
                    t.Focus();
                    t.SelectAll();
                }
            }
        }

        #endregion
        #region ReceiveEvents

        private void emulator_Connected(object sender, ConnectionEventArgs e)
        {
            AppendLog("connected to " + e.PortName + ".\n", LogType.Normal);

            // Re-enabled here because btnConnect_Click disabled it while the connection was
            // pending.
            btnConnect.Enabled = true;
            btnConnect.Text = "Disconnect";

        }

        private void emulator_ConnectionFailed(object sender, ConnectionEventArgs e)
        {
            AppendLog("failed to connect to " + e.PortName + ".\n", LogType.Normal);
            AppendLog(e.Error.Message + "\n", LogType.Error);

            // The button text stays "Connect", so the user can pick another port and try again.
            btnConnect.Enabled = true;
            ddlPort.Enabled = true;

        }

        private void emulator_Disconnected(object sender, ConnectionEventArgs e)
        {
            AppendLog("Disconnected from " + e.PortName + ".\n", LogType.Normal);
            // Stops the once-a-second resend, which would otherwise keep ticking with nothing
            // connected.
            timerSend.Enabled = false;
        }

        private void emulator_DeviceCheck(object sender, EventArgs e)
        {
            if (!chkEmulate.Checked)
            {
                chkEmulate.ForeColor = Color.Black;
                return;
            }
            else
            {
                // Flips the checkbox color on each check, so the label blinks while discovery
                // requests keep arriving.
                if (chkEmulate.ForeColor == Color.Red)
                    chkEmulate.ForeColor = Color.Black;
                else
                    chkEmulate.ForeColor = Color.Red;

                // Written straight to the emulator rather than through SendToDevice, so the
                // discovery reply is neither logged nor held back by the IsConnected test.
                emulator.Write(DeviceHelper.DiscoveryResponse);
            }
        }

        private void emulator_DataReceived(object sender, DataReceivedEventArgs e)
        {
            // Data starting with "!m", in any case, is ignored completely, including in the log.
            if (e.Data.ToLower().StartsWith("!m")) return;

            if (e.Data.StartsWith("wwwww", StringComparison.InvariantCultureIgnoreCase))
            {
                SendCommand("F3IAP");
                // The 200 ms pause keeps the two replies from being sent back to back.
                Thread.Sleep(200);

                SendCommand("CCCCCCC");
            }

            AppendLog(e.Data, LogType.ReceiveFromDevice);
        }

        /// <summary>
        /// This event is fired after a command is received by the emulator.
        /// </summary>
        private void emulator_CommandReceived(object sender, DataReceivedEventArgs e)
        {
            // The checks below do not exclude each other: one command can match several prefixes
            // and get several replies. A "?CL" query, for instance, first gets "CL=3:53" and then,
            // in the generic "?" handler further down, a second "CL=" reply with a random value.
            if (e.Data.StartsWith("%reset", StringComparison.InvariantCultureIgnoreCase))
            {
                SendCommand("starting...");
                Thread.Sleep(200);
            }

            // Any command that starts with "w", in any case, gets an "IAP" reply.
            if (e.Data.StartsWith("w", StringComparison.InvariantCultureIgnoreCase))
            {
                SendCommand("IAP");
                Thread.Sleep(200);
            }

            if (e.Data.ToUpper().StartsWith("?CL"))
            {
                SendCommand(string.Format("CL={0}:{1}", 3, 53));
                Thread.Sleep(200);
            }

            if (e.Data.ToLower().StartsWith("?mbv"))
            {
                SendCommand("mbv=1:2:3:4:5:6");
                Thread.Sleep(200);
            }

            if (e.Data.ToLower().StartsWith("?mbb"))
            {
                SendCommand("mbb=1:0:1:0:1:1");
                Thread.Sleep(200);
            }

            if (e.Data.ToLower().StartsWith("%sdir"))
            {
                // A listing starts by echoing the request, then sends one bare file name per line
                // and ends with "+"; if the folder is missing, only the echo and the "+" are sent.
                SendCommand(e.Data);

                Thread.Sleep(10);
                foreach (string l in Directory.Exists(path) ? Directory.GetFiles(path) : new string[0])
                {
                    SendCommand(Path.GetFileName(l));
                    Thread.Sleep(10);
                }

                SendCommand("+");
                Thread.Sleep(10);
            }

            // Erase and delete requests are only acknowledged with "+"; nothing on disk is
            // changed.
            if (e.Data.ToLower().StartsWith("%seraz"))
            {
                SendCommand("+");
            }

            if (e.Data.ToLower().StartsWith("%sdel"))
            {
                SendCommand("+");
                Thread.Sleep(400);
            }

            if (e.Data.ToLower().StartsWith("%sread"))
            {
                // Only the first token after the command is used as the file name, with
                // surrounding double quotes removed. For example, %sread "log.txt" reads log.txt
                // from the served folder.
                string[] d = e.Data.Split(new char[] { ' ' }, StringSplitOptions.RemoveEmptyEntries);
                string filePath = d.Length < 2 ? null : ResolveFilePath(d[1].Trim(new char[] { '"' }));
                // A missing, unreadable or out-of-folder name gets "-" and the handler returns
                // here, so no later check sees this command.
                if (filePath == null || !File.Exists(filePath))
                {
                    SendCommand("-");
                    Thread.Sleep(10);
                    return;
                }

                // Each line of the file is sent as its own command ending in "\r", and a final "+"
                // marks the end.
                string[] lines = File.ReadAllLines(filePath);
                foreach (string l in lines)
                {
                    SendCommand(l);
                }

                SendCommand("+");
            }

            // Commands starting with "s" are echoed with their first and last ':' fields removed.
            // For example, "sA:B:C:D" splits into A, B, C, D and sends "B:C:" with no "\r". With
            // two fields or fewer the result is empty and nothing is sent.
            if (e.Data.ToLower().StartsWith("s"))
            {
                string st = e.Data.Substring(1);
                string[] d = st.Split(new char[] { ':' }, StringSplitOptions.RemoveEmptyEntries);
                string s = "";
                for (int i = 1; i < d.Length-1; i++)
                {
                    s += d[i] + ":";
                }
                SendToDevice(s);
            }
            else
            {
                // With Device Emulation unchecked, none of the replies below are sent.
                if (!chkEmulate.Checked) return;
                string nd = e.Data.ToLower();
                if (nd.StartsWith("?trn"))
                {
                    SendCommand("TRN=FBL2XXX:FBL2360");
                }
                else if (nd.StartsWith("?fid"))
                {
                    SendCommand("FID=Evrelio v2.0.a RCB500 07/07/2010");
                }
                else if (nd.StartsWith("?tm"))
                {
                    // Replies with the whole seconds since 1 January 2000, local time; one day
                    // after that date gives TM=86400.
                    SendCommand("TM=" + Convert.ToInt32((DateTime.Now - new DateTime(2000, 1, 1)).TotalSeconds).ToString());
                }
                else if (nd.EndsWith("# c"))
                {
                    // Stops both streams and resets the sine phase, so the next chart run starts
                    // from the same point.
                    x = 0;
                    InvokeIfRequired(delegate { timerChart.Stop(); });
                    InvokeIfRequired(delegate { timerLinearity.Stop(); });
                }
                else if (nd.EndsWith("# 10"))
                {
                    QueryCommands.Clear();
                    // A "# 10" command carries several queries joined by "_". For example,
                    // "?t_?a_# 10" gives pieces "?t", "?a" and "# 10", so QueryCommands becomes T
                    // and A; pieces without "?" are skipped.
                    string[] commands = nd.Split(new string[] { "_" }, StringSplitOptions.RemoveEmptyEntries);
                    foreach (string command in commands)
                    {
                        if (!command.StartsWith("?")) continue;
                        QueryCommands.Add(command.Substring(1).ToUpper());
                    }
                    // The timers are Windows Forms timers, so they are started and stopped through
                    // InvokeIfRequired on the UI thread.
                    InvokeIfRequired(delegate { timerChart.Start(); });
                }
                else if (nd.EndsWith("# 1"))
                {
                    linearityIndex = 1;
                    InvokeIfRequired(delegate { timerLinearity.Start(); });
                }
                else
                {
                    // These three fixed replies are sent unlogged, and the command still goes on
                    // to the checks below; its first character there is "|", which matches no
                    // case, so no further reply is sent.
                    if (nd.StartsWith("|?"))
                    {
                        SendToDevice("|?=ABCDEF:50:30\r", false);
                    }
                    if (nd.StartsWith("|!"))
                    {
                        SendToDevice("|!=G:0\r", false);
                    }
                    if (nd.StartsWith("|~"))
                    {
                        SendToDevice("|~=FL:0:6\r", false);
                    }
                    if (e.Data.ToLower().StartsWith("%pldu"))
                    {
                        // The "UPD" reply is only sent while the PLDU box is checked.
                        if (chkPLDU.Checked) SendToDevice("UPD\r");
                    }
                    else
                    {
                        // Generic handling: the first character of the first word picks the reply
                        // and the rest of that word is the name. For example, "?V 1" gives key "?"
                        // and cmd "V", and the reply is "V=" plus a number from 0 to 511. A "!" or
                        // "^" command such as "!G 1" just gets "+". Empty data gives an empty key
                        // and no reply.
                        string[] bits = e.Data.Split(new char[] { ' ' }, 2);

                        string cmd = "";
                        string key = "";
                        string para = "";
                        if (bits[0].Length > 0)
                        {
                            cmd = bits[0].Substring(1);
                            key = bits[0].Substring(0, 1);
                        }

                        if (bits.Length > 1)
                            para = bits[1];

                        Random r = new Random();
                        switch (key)
                        {
                            case "?":
                            case "~":
                                SendCommand(string.Format("{0}={1}", cmd, r.Next(512)));
                                break;

                            case "!":
                            case "^":
                                SendCommand("+");
                                break;
                        }
                    }
                }
            }
        }

        #endregion
        #region OtherEvents

        /// <summary>
        /// This event clears the log field.
        /// </summary>
        private void btnClearLog_Click(object sender, EventArgs e)
        {
            txtLog.Clear();
        }

        private void ddlControlBoard_SelectionChangeCommitted(object sender, EventArgs e)
        {
        }

        private void ddlPowerBoard_SelectionChangeCommitted(object sender, EventArgs e)
        {
        }

        /// <summary>
        /// Periodic sending only follows the checkbox while connected; when not connected, checking
        /// it does not start timerSend, and emulator_Disconnected turns it off.
        /// </summary>
        private void chkTimer_CheckedChanged(object sender, EventArgs e)
        {
            if (!chkEmulate.Checked)
                timerSend.Enabled = false;

            if (emulator.IsConnected)
            {
                timerSend.Enabled = chkTimer.Checked;
            }
        }

        private string ResolveFilePath(string name)
        {
            try
            {
                string baseDir = Path.GetFullPath(path);
                // Adding the trailing separator makes the prefix test below match whole folder
                // names only, so a sibling folder whose name merely starts with the same text does
                // not pass.
                if (!baseDir.EndsWith(Path.DirectorySeparatorChar.ToString()))
                    baseDir += Path.DirectorySeparatorChar;
                string full = Path.GetFullPath(Path.Combine(baseDir, name));
                // Names that climb out of the folder with "..", or that are rooted elsewhere
                // (Path.Combine then returns the name itself), fail this test and give null. Path
                // errors, such as invalid characters, also give null.
                return full.StartsWith(baseDir, StringComparison.OrdinalIgnoreCase) ? full : null;
            }
            catch (Exception)
            {
                return null;
            }
        }

        private string PrepareCommand(string text)
        {
            if (string.IsNullOrEmpty(text))
                return text;

            // Only the part after the first "=" is changed. Each ':' field that parses as an int
            // is replaced by a random number from -10000 to 9999, and other fields are kept. For
            // example, "A=1:x:3" becomes "A=<n>:x:<m>". Text with no "=" is returned as is.
            string[] bits = text.Split(new char[] { '=' }, 2);
            if (bits.Length < 2)
                return text;

            string[] values = bits[1].Split(new char[] { ':' });
            string result = bits[0] + "=";

            Random pRand = new Random();
            for (int i = 0; i < values.Length; i++)
            {
                // Each field gets its own Random, seeded from pRand, so the fields draw from
                // different seeds.
                Random r = new Random(pRand.Next());
                string val = values[i];
                int num = 0;
                if (int.TryParse(val, out num))
                {
                    num = r.Next(-10000, 10000);
                    val = num.ToString();
                }
                if (i != 0) result += ":";
                result += val;
            }

            return result;
        }

        private void timerSend_Tick(object sender, EventArgs e)
        {
            // Each box's text is replaced in place by the randomized command before it is sent, so
            // the field shows what went out, and the next tick randomizes those numbers again.
            // Empty boxes are skipped.
            if (!string.IsNullOrEmpty(txtSend0.Text))
            {
                txtSend0.Text = PrepareCommand(txtSend0.Text);
                SendToDevice(txtSend0.Text + "\r");
            }

            if (!string.IsNullOrEmpty(txtSend1.Text))
            {
                txtSend1.Text = PrepareCommand(txtSend1.Text);
                SendToDevice(txtSend1.Text + "\r");
            }

            if (!string.IsNullOrEmpty(txtSend2.Text))
            {
                txtSend2.Text = PrepareCommand(txtSend2.Text);
                SendToDevice(txtSend2.Text + "\r");
            }

            if (!string.IsNullOrEmpty(txtSend3.Text))
            {
                txtSend3.Text = PrepareCommand(txtSend3.Text);
                SendToDevice(txtSend3.Text + "\r");
            }

            if (!string.IsNullOrEmpty(txtSend4.Text))
            {
                txtSend4.Text = PrepareCommand(txtSend4.Text);
                SendToDevice(txtSend4.Text + "\r");
            }

            if (!string.IsNullOrEmpty(txtSend5.Text))
            {
                txtSend5.Text = PrepareCommand(txtSend5.Text);
                SendToDevice(txtSend5.Text + "\r");
            }

            if (!string.IsNullOrEmpty(txtSend6.Text))
            {
                txtSend6.Text = PrepareCommand(txtSend6.Text);
                SendToDevice(txtSend6.Text + "\r");
            }

            if (!string.IsNullOrEmpty(txtSend7.Text))
            {
                txtSend7.Text = PrepareCommand(txtSend7.Text);
                SendToDevice(txtSend7.Text + "\r");
            }

            if (!string.IsNullOrEmpty(txtSend8.Text))
            {
                txtSend8.Text = PrepareCommand(txtSend8.Text);
                SendToDevice(txtSend8.Text + "\r");
            }

            if (!string.IsNullOrEmpty(txtSend9.Text))
            {
                txtSend9.Text = PrepareCommand(txtSend9.Text);
                SendToDevice(txtSend9.Text + "\r");
            }

            if (!string.IsNullOrEmpty(txtSend10.Text))
            {
                txtSend10.Text = PrepareCommand(txtSend10.Text);
                SendToDevice(txtSend10.Text + "\r");
            }

            if (!string.IsNullOrEmpty(txtSend11.Text))
            {
                txtSend11.Text = PrepareCommand(txtSend11.Text);
                SendToDevice(txtSend11.Text + "\r");
            }
        }

        private void frmEmulator_FormClosing(object sender, FormClosingEventArgs e)
        {
            if (isClosing) return;
            // A user close hides the window to the tray and cancels the close. Other close
            // reasons, and closes after isClosing is set, go ahead and fire FormClosed.
            if (e.CloseReason == CloseReason.UserClosing)
            {
                this.Hide();
                e.Cancel = true;
            }
        }

        private void mnuShowEmulator_Click(object sender, EventArgs e)
        {
            // Showing and activating the form also brings it back when it was hidden by
            // frmEmulator_FormClosing.
            this.Visible = true;
            Activate();
            this.BringToFront();
        }

        private void mnuCloseEmulator_Click(object sender, EventArgs e)
        {
            // Must be set before Close so frmEmulator_FormClosing does not turn this close into a
            // hide.
            isClosing = true;
            Close();
        }

        private void notifyEmulator_MouseDoubleClick(object sender, MouseEventArgs e)
        {
            mnuShowEmulator_Click(this, e);
        }

        /// <summary>
        /// The designer enables this timer from the start without setting an interval, so it ticks
        /// at the default 100 ms and sends nothing while QueryCommands is empty.
        /// </summary>
        private void timerChart_Tick(object sender, EventArgs e)
        {
            x += 0.5;
            int f = (int)(20 * Math.Sin(x));
            int offset = 0;
            Random r = new Random();
            // Walks the queries from the last to the first, adding 40 more to the offset for each
            // one and multiplying the running value by 10 for every name except "T". For example,
            // on the first tick (x = 0.5) f is (int)(20 × 0.479) = 9; with T and A stored, T gets
            // 9 (f stays 9) and A gets 9 + 40 = 49.
            for (int i = QueryCommands.Count - 1; i >= 0; i--)
            {
                string cmd = QueryCommands[i];
                // These names get a fixed four-value reply and do not change f or the offset.
                if ("FS_FM_FF_D_DO_AI_PI_".Contains(cmd.ToUpper() + "_"))
                {
                    SendCommand(cmd + "=20:30:40:50");
                    continue;
                }

                f += offset;
                offset += 40;
                int nv = f;
                if (cmd != "T")
                    f *= 10;

                // The random drop happens after f and the offset have been updated, so a dropped
                // reply still shifts the values of the queries after it.
                if (r.Next(100) <= missPercent) continue;

                StringBuilder b = new StringBuilder();
                b.Append(cmd + "=");
                b.Append(nv);
                b.Append(":");
                b.Append(nv);
                b.Append(":");
                b.Append(nv);
                b.Append(":");
                b.Append(nv);
                b.Append(":");
                b.Append(nv);
                SendCommand(b.ToString(), false);
            }
        }

        private void timerLinearity_Tick(object sender, EventArgs e)
        {
            Random r = new Random();
            // Sends three random values from 0 to 511, unlogged, on each tick after a "# 1"
            // command, until a "# c" command stops the timer.
            SendToDevice(string.Format("/LIN={0}:{1}:{2}\r", r.Next(512), r.Next(512), r.Next(512)), false);
        }

        #endregion


    }
}
