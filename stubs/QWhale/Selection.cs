// Stand-in for the selection of the commercial QWhale editor library (not served): the stream selection of a
// SyntaxEdit, clipboard commands and a change of the selected lines as one undo step.
using System;
using System.Drawing;
using System.Linq;
using QWhale.Editor.TextSource;

namespace QWhale.Editor
{
    [Flags]
    public enum SelectionOptions
    {
        None = 0, OverwriteBlocks = 1, PersistentBlocks = 2, CopyLineWhenEmpty = 4, SmartFormat = 8, WordSelect = 16,
        SelectLineOnDblClick = 32
    }

    // Only stream selections are made; a RichTextBox has no block (column) selection.
    public enum SelectionType { Stream, Block }

    public class Selection
    {
        private readonly SyntaxEdit edit;

        internal Selection(SyntaxEdit edit)
        {
            this.edit = edit;
        }

        public SelectionOptions Options { get; set; }

        public SelectionType SelectionType
        {
            get { return SelectionType.Stream; }
        }

        public int SelectionStart
        {
            get { return edit.SelectionStart; }
            set { edit.SelectionStart = value; }
        }

        public int SelectionLength
        {
            get { return edit.SelectionLength; }
            set { edit.SelectionLength = value; }
        }

        public void Clear()
        {
            edit.SelectionLength = 0;
        }

        public bool CanCopy()
        {
            return edit.SelectionLength > 0;
        }

        public bool CanCut()
        {
            return edit.SelectionLength > 0 && !edit.ReadOnly;
        }

        public void Cut()
        {
            edit.Cut();
        }

        public void Copy()
        {
            edit.Copy();
        }

        public void Paste()
        {
            edit.Paste();
        }

        public void SetSelection(SelectionType type, Point start, Point end)
        {
            int from = edit.Source.TextPointToAbsolutePosition(start);
            edit.Select(from, edit.Source.TextPointToAbsolutePosition(end) - from);
        }

        // Hands each selected line to the event, applies the replacements it adds to that line, and sets the new
        // text at once, so the whole change is one undo step. This stand-in does not use the two flags.
        public void ChangeBlock(TextUndoEvent lineEvent, bool flag1, bool flag2)
        {
            var source = edit.Source;
            string[] lines = source.Lines;
            int first = source.AbsolutePositionToTextPoint(SelectionStart).Y;
            int last = source.AbsolutePositionToTextPoint(SelectionStart + SelectionLength).Y;
            for (int i = first; i <= last; i++)
            {
                var operations = new TextUndoList();
                lineEvent(lines[i], operations);
                foreach (var operation in operations.OrderByDescending(o => o.Position))
                    lines[i] = lines[i].Remove(operation.Position, operation.Length).Insert(operation.Position, operation.Text);
            }
            edit.Text = string.Join("\n", lines);
        }
    }
}
