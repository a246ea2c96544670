// Stand-in for the syntax editor control of the commercial QWhale library (not served): SyntaxEdit on a RichTextBox,
// with only the members the MicroBasic Editor uses. It colours the text with its Lexer, keeps its own undo list and
// shows the code-completion hint.
using System;
using System.ComponentModel;
using System.Drawing;
using System.IO;
using System.Windows.Forms;
using QWhale.Common;
using QWhale.Editor.CodeCompletion;
using QWhale.Editor.TextSource;
using QWhale.Syntax;
using QWhale.Syntax.CodeCompletion;

namespace QWhale.Editor
{
    /// <summary>
    /// Turns a RichTextBox into a line-based editor whose lines are split on '\n' alone, which is
    /// why LoadFile turns CRLF into LF. On each text change OnTextChanged measures the unchanged
    /// prefix and suffix against the last shown text, hands the old text and the prefix offset to
    /// Source as one undo state, and recolours only the lines between them. Every line is
    /// recoloured when Text is set whole or the lexer is replaced or reports an update. Highlight
    /// colours each run of equal style by selecting it, then puts back the caller's selection, and
    /// GetHitTest maps a client point to line, column, style and the word under it.
    /// </summary>
    [Flags]
    public enum GutterOptions { None = 0, PaintLineNumbers = 1, PaintLineModificators = 2, PaintLinesBeyondEof = 4 }

    public class Gutter
    {
        public GutterOptions Options { get; set; }
    }

    public class Painter
    {
        private readonly Control owner;
        internal Painter(Control owner) { this.owner = owner; }
        public int FontHeight { get { return owner.Font.Height; } }
    }

    public class SyntaxEdit : RichTextBox
    {
        private Parser lexer;
        private string shownText = "";
        private bool wholeText;

        public SyntaxEdit(IContainer container)
        {
            if (container != null) container.Add(this);
            WordWrap = false;
            DetectUrls = false;
            AcceptsTab = true;
            Gutter = new Gutter();
            Painter = new Painter(this);
            Selection = new Selection(this);
            Source = new SyntaxSource(this);
            CodeCompletionHint = new CodeCompletionHint();
        }

        public Gutter Gutter { get; private set; }
        public Painter Painter { get; private set; }
        public Selection Selection { get; private set; }
        public SyntaxSource Source { get; private set; }
        public ICodeCompletionHint CodeCompletionHint { get; private set; }
        public event CodeCompletionEvent NeedCodeCompletion;

        public Parser Lexer
        {
            get { return lexer; }
            set
            {
                if (lexer != null) lexer.Updated -= Lexer_Updated;
                lexer = value;
                if (lexer != null) lexer.Updated += Lexer_Updated;
                Lexer_Updated(this, EventArgs.Empty);
            }
        }

        public override string Text
        {
            get { return base.Text; }
            set { wholeText = true; base.Text = value; wholeText = false; }
        }

        // Caret as (column, line).
        public Point Position
        {
            get { return Source.AbsolutePositionToTextPoint(SelectionStart); }
        }

        public void MoveTo(int col, int line)
        {
            Select(Source.TextPointToAbsolutePosition(new Point(col, line)), 0);
            ScrollToCaret();
        }

        public new bool SaveFile(string fileName)
        {
            try { File.WriteAllText(fileName, Text); }
            catch (IOException) { return false; }
            catch (UnauthorizedAccessException) { return false; }
            Modified = false;
            return true;
        }

        public new bool LoadFile(string fileName)
        {
            string text;
            try { text = File.ReadAllText(fileName).Replace("\r\n", "\n"); }
            catch (IOException) { return false; }
            catch (UnauthorizedAccessException) { return false; }
            Source.Load(text);
            return true;
        }

        public void GetHitTest(Point point, HitTestInfo hitInfo)
        {
            GetHitTest(point.X, point.Y, hitInfo);
        }

        // Style 1 is a plain identifier (the idents block of the scheme); the text under the point is hit only
        // when the point is on a character of a line, not past its end.
        public void GetHitTest(int x, int y, HitTestInfo hitInfo)
        {
            int index = GetCharIndexFromPosition(new Point(x, y));
            Point at = GetPositionFromCharIndex(index);
            Point place = Source.AbsolutePositionToTextPoint(index);
            string line = Source.Lines[place.Y];
            hitInfo.Line = place.Y;
            hitInfo.Pos = place.X;
            hitInfo.String = line;
            hitInfo.Item = new HitTestItem(lexer.ParseLine(line));
            bool onText = place.X < line.Length && y >= at.Y && y < at.Y + Painter.FontHeight;
            hitInfo.HitTest = onText ? HitCode.Text : HitCode.None;
            hitInfo.Style = onText ? hitInfo.Item.TextData[place.X] : 0;
            int start = place.X, end = place.X;
            while (start > 0 && IsWordChar(line[start - 1])) start--;
            while (end < line.Length && IsWordChar(line[end])) end++;
            hitInfo.Word = onText ? line.Substring(start, end - start) : string.Empty;
        }

        private static bool IsWordChar(char c)
        {
            return char.IsLetterOrDigit(c) || c == '_';
        }

        // Client point of a (column, line) place.
        public Point DisplayToScreen(int col, int line)
        {
            return GetPositionFromCharIndex(Source.TextPointToAbsolutePosition(new Point(col, line)));
        }

        public void ShowCodeCompletionHint(QuickInfo info, Point screenPoint, Parser parser)
        {
            ((CodeCompletionHint)CodeCompletionHint).Show(this, info.Text, screenPoint);
        }

        protected override void OnTextChanged(EventArgs e)
        {
            // Finds the unchanged start and end of the text: the change between them is one undo step, and only
            // its lines are coloured again (all of them when the whole text was set).
            string text = Text;
            int max = Math.Min(shownText.Length, text.Length), prefix = 0, suffix = 0;
            while (prefix < max && shownText[prefix] == text[prefix]) prefix++;
            while (suffix < max - prefix && shownText[shownText.Length - 1 - suffix] == text[text.Length - 1 - suffix]) suffix++;
            Source.Remember(shownText, prefix);
            shownText = text;
            Modified = true;
            if (wholeText)
                Highlight(0, int.MaxValue);
            else
                Highlight(Source.AbsolutePositionToTextPoint(prefix).Y, Source.AbsolutePositionToTextPoint(text.Length - suffix).Y);
            base.OnTextChanged(e);
        }

        private void Lexer_Updated(object sender, EventArgs e)
        {
            Highlight(0, int.MaxValue);
        }

        private void Highlight(int firstLine, int lastLine)
        {
            if (lexer == null) return;
            string[] lines = Source.Lines;
            int start = SelectionStart, length = SelectionLength;
            int lineStart = Source.TextPointToAbsolutePosition(new Point(0, firstLine));
            for (int i = firstLine; i <= lastLine && i < lines.Length; i++)
            {
                Select(lineStart, lines[i].Length);
                SelectionColor = ForeColor;
                int[] styles = lexer.ParseLine(lines[i]);
                for (int k = 0; k < styles.Length; )
                {
                    int run = k;
                    while (run < styles.Length && styles[run] == styles[k]) run++;
                    Color color = lexer.GetStyleColor(styles[k], ForeColor);
                    if (color != ForeColor)
                    {
                        Select(lineStart + k, run - k);
                        SelectionColor = color;
                    }
                    k = run;
                }
                lineStart += lines[i].Length + 1;
            }
            Select(start, length);
        }
    }
}
