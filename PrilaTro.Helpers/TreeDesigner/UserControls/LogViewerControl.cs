using System;
using System.Text.RegularExpressions;
using System.Windows.Forms;

namespace PrilaTro.TreeDesigner.UserControls
{
    /// <summary>
    /// A read-only log that grows at its end. Another viewer can be made to show the same text.
    /// </summary>
    public class LogViewerControl : TextBox
    {
        public LogViewerControl()
        {
            this.Multiline = true;
            this.ReadOnly = true;
            this.ScrollBars = ScrollBars.Vertical;
        }

        /// <summary>
        /// Adds text at the end and scrolls to it. A lone CR or LF, as the controller sends,
        /// ends a line like CR LF does.
        /// </summary>
        public void Append(String text)
        {
            this.AppendText(Regex.Replace(text, "\r\n|\r|\n", Environment.NewLine));
        }

        /// <summary>
        /// Makes other show the text of this log. When other already shows the start of it, only
        /// the rest is added, so other keeps its place at the end.
        /// </summary>
        public void SyncWith(LogViewerControl other)
        {
            String text = this.Text;
            String shown = other.Text;
            if (shown.Length <= text.Length && text.StartsWith(shown, StringComparison.Ordinal))
            {
                if (shown.Length < text.Length)
                    other.AppendText(text.Substring(shown.Length));
            }
            else
            {
                other.Text = text;
            }
        }
    }
}
