// Stand-in for the code-completion types of the commercial QWhale editor library (not served): the quick-info hint
// that a SyntaxEdit shows below a word, one popup window that is kept and reused.
using System;
using System.Drawing;
using System.Windows.Forms;
using QWhale.Syntax.CodeCompletion;

namespace QWhale.Syntax.CodeCompletion
{
    public class QuickInfo
    {
        public string Text { get; set; }
    }

    public class CodeCompletionArgs : EventArgs
    {
    }
}

namespace QWhale.Syntax
{
    public delegate void CodeCompletionEvent(object sender, CodeCompletionArgs e);
}

namespace QWhale.Editor.CodeCompletion
{
    public interface ICodeCompletionHint
    {
        // Text place (column, line) the hint belongs to.
        Point StartPos { get; set; }
        Point EndPos { get; set; }
        void Close(bool accept);
    }

    public class CodeCompletionHint : Form, ICodeCompletionHint
    {
        private readonly Label label = new Label { AutoSize = true, Padding = new Padding(2) };

        public CodeCompletionHint()
        {
            FormBorderStyle = FormBorderStyle.None;
            ShowInTaskbar = false;
            StartPosition = FormStartPosition.Manual;
            AutoSize = true;
            AutoSizeMode = AutoSizeMode.GrowAndShrink;
            BackColor = SystemColors.Info;
            Controls.Add(label);
        }

        public Point StartPos { get; set; }
        public Point EndPos { get; set; }

        protected override bool ShowWithoutActivation
        {
            get { return true; }
        }

        internal void Show(Control owner, string text, Point screenPoint)
        {
            label.Text = text;
            Location = screenPoint;
            if (Owner == null) Owner = owner.FindForm();
            Show();
        }

        public void Close(bool accept)
        {
            Hide();
        }
    }
}
