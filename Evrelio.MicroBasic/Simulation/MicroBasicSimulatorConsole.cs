/*
 * A WinForms window that serves as the simulator's console: it appends colored text to a read-only
 * rich text box and asks the user for integer values through a dialog. Text and prompts coming
 * from the simulator's thread go through Invoke, so they run on the UI thread and the caller waits
 * until they finish. If the user closes the window while the attached simulator is running, a
 * Yes/No box either aborts the program or cancels the close.
 */
using System;
using System.Data;
using System.Drawing;
using System.Windows.Forms;

namespace Evrelio.MicroBasic.Simulation {
  public partial class MicroBasicSimulatorConsole : Form, IMicroBasicConsole {
    public MicroBasicSimulatorConsole() {
      InitializeComponent();
    }

    /// <summary>
    /// Assigned by the StandardMicroBasicSimulator constructor through IMicroBasicConsole.
    /// </summary>
    private StandardMicroBasicSimulator _simulator;
    public StandardMicroBasicSimulator Simulator {
      get { return _simulator; }
      set { _simulator = value; }
    }

    /// <summary>
    /// Runs on the UI thread: an empty selection at the end of the text makes SelectedText append
    /// rather than replace.
    /// </summary>
    public void WriteTextMethod(Color color, string format, params object[] args) {
      if (Disposing || IsDisposed) return;
      rtfConsole.SelectionColor = color;
      rtfConsole.Select(rtfConsole.TextLength, 0);
      // Mono's RichTextBox starts no line at a lone "\r" (Windows' does), so a printed "\r" gets a "\r\n".
      rtfConsole.SelectedText = string.Format(format, args).Replace("\r\n", "\r").Replace("\r", "\r\n");
      rtfConsole.ScrollToCaret();
    }

    private delegate void WriteTextDelegate(Color color, string format, params object[] args);
    /// <summary>
    /// Invoke blocks the caller until the text is written.
    /// </summary>
    public void WriteText(Color color, string format, params object[] args) {
      if (Disposing || IsDisposed) return;
      try {
        // args goes in as one element, so WriteTextMethod receives it as its params array
        // unchanged.
        Invoke(new WriteTextDelegate(WriteTextMethod), new object[] { color, format, args });
      }
      catch (ObjectDisposedException) {
        // The form was closed while the text was being sent; there is nowhere to write it.
      }
    }

    /// <summary>
    /// Each of these writers differs only in the color it passes to WriteText.
    /// </summary>
    public void Write(string format, params object[] args) {
      WriteText(Color.Black, format, args);
    }

    public void WriteNote(string format, params object[] args) {
      WriteText(Color.Blue, format, args);
    }

    public void WriteCommand(string format, params object[] args) {
      WriteText(Color.DarkGreen, format, args);
    }

    public void WriteError(string format, params object[] args) {
      WriteText(Color.Red, format, args);
    }

    public void WriteWarning(string format, params object[] args) {
      WriteText(Color.Brown, format, args);
    }

    /// <summary>
    /// Unlike the writers, this touches the text box directly, so it has to be called on the UI
    /// thread.
    /// </summary>
    public void Clear() {
      rtfConsole.Clear();
    }

    private int GetUserValueMethod(string caption, int defaultValue) {
      var dlg = new GetUserValueForm() { Caption = caption, Value = defaultValue };
      // Closing the dialog in any way other than OK returns the default unchanged.
      if (dlg.ShowDialog(this) == System.Windows.Forms.DialogResult.OK) return dlg.Value;
      return defaultValue;
    }

    private delegate int GetUserValueDelegate(string caption, int defaultValue);
    public int GetUserValue(string caption, int defaultValue) {
      // Blocks the simulator thread until the modal dialog closes and then unboxes the int result.
      return (int)Invoke(new GetUserValueDelegate(GetUserValueMethod), caption, defaultValue);
    }

    private void MicroBasicSimulatorConsole_FormClosing(object sender, FormClosingEventArgs e) {
      // Only closes started by the user are checked; Abort just sets a flag, so the program stops
      // after its current command.
      if (e.CloseReason == CloseReason.UserClosing && Simulator != null && Simulator.IsRunning) {
        var res = MessageBox.Show(this, "Program still running, do you wish to abort the program?", "Simulator Console", MessageBoxButtons.YesNo);
        if (res == System.Windows.Forms.DialogResult.Yes) {
          if (Simulator != null) Simulator.Abort();
        }
        else {
          e.Cancel = true;
        }
      }
    }


  }
}
