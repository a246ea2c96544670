// Stand-in for the text source of the commercial QWhale editor library (not served): file name, lines, positions and
// the undo list of a SyntaxEdit, with the block-change types its Selection uses.
using System;
using System.Collections.Generic;
using System.Drawing;

namespace QWhale.Editor.TextSource
{
    /// <summary>
    /// Holds the text state of a SyntaxEdit: lines split on '\n', conversions between absolute
    /// offsets and (column, line) points that clamp out-of-range input, and undo and redo stacks of
    /// whole-text snapshots with caret offsets. Step swaps a snapshot with the current text while
    /// restoring is set, so Remember records nothing for the restore itself.
    /// </summary>
    public delegate void TextUndoEvent(string line, ITextUndoList operations);

    public interface ITextUndoList
    {
        void Add(TextUndo operation);
    }

    internal class TextUndoList : List<TextUndo>, ITextUndoList
    {
    }

    // Replaces Length characters at Position of a line with Text.
    public class TextUndo
    {
        public TextUndo(int position, int length, string text)
        {
            Position = position;
            Length = length;
            Text = text;
        }

        public int Position { get; private set; }
        public int Length { get; private set; }
        public string Text { get; private set; }
    }

    public class SyntaxSource
    {
        private readonly SyntaxEdit edit;
        private readonly Stack<KeyValuePair<string, int>> undo = new Stack<KeyValuePair<string, int>>();
        private readonly Stack<KeyValuePair<string, int>> redo = new Stack<KeyValuePair<string, int>>();
        private bool restoring;

        internal SyntaxSource(SyntaxEdit edit)
        {
            this.edit = edit;
        }

        public string FileName { get; set; }

        public bool Modified
        {
            get { return edit.Modified; }
        }

        public string[] Lines
        {
            get { return edit.Text.Split('\n'); }
        }

        public void Clear()
        {
            Load(string.Empty);
        }

        internal void Load(string text)
        {
            edit.Text = text;
            undo.Clear();
            redo.Clear();
            edit.Modified = false;
        }

        public bool CanUndo()
        {
            return undo.Count > 0;
        }

        public bool CanRedo()
        {
            return redo.Count > 0;
        }

        public void Undo()
        {
            Step(undo, redo);
        }

        public void Redo()
        {
            Step(redo, undo);
        }

        private void Step(Stack<KeyValuePair<string, int>> from, Stack<KeyValuePair<string, int>> to)
        {
            if (from.Count == 0) return;
            var state = from.Pop();
            to.Push(new KeyValuePair<string, int>(edit.Text, state.Value));
            restoring = true;
            edit.Text = state.Key;
            restoring = false;
            edit.Select(Math.Min(state.Value, edit.TextLength), 0);
        }

        internal void Remember(string before, int position)
        {
            if (restoring) return;
            undo.Push(new KeyValuePair<string, int>(before, position));
            redo.Clear();
        }

        // (column, line) of a position in the text.
        public Point AbsolutePositionToTextPoint(int position)
        {
            string text = edit.Text;
            position = Math.Max(0, Math.Min(position, text.Length));
            int line = 0, lineStart = 0;
            for (int i = 0; i < position; i++)
            {
                if (text[i] == '\n')
                {
                    line++;
                    lineStart = i + 1;
                }
            }
            return new Point(position - lineStart, line);
        }

        internal int TextPointToAbsolutePosition(Point point)
        {
            string[] lines = Lines;
            int line = Math.Max(0, Math.Min(point.Y, lines.Length - 1)), position = 0;
            for (int i = 0; i < line; i++)
                position += lines[i].Length + 1;
            return position + Math.Max(0, Math.Min(point.X, lines[line].Length));
        }
    }
}
