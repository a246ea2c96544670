// Stand-in for the lexer of the commercial QWhale syntax library (not served): a Parser whose XmlScheme names lexer
// states, syntax blocks and reserved-word sets, and which gives the style of each character of a line: words of a
// set (case-insensitive) take the set's style, other identifiers the block's, and ' comments, strings and numbers
// styles of their own. Scheme:
// <LexScheme><State Name=".."><SyntaxBlock Name=".." Style="1"><ReswordSet Name=".." Style="2" ForeColor="Blue"/>...
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Drawing;
using System.Linq;
using System.Xml.Linq;
using QWhale.Syntax.Lexer;

namespace QWhale.Syntax.Lexer
{
    public interface ILexState
    {
        string Name { get; }
        LexSyntaxBlocks SyntaxBlocks { get; }
    }

    public interface ILexSyntaxBlock
    {
        string Name { get; }
        int Style { get; }
        List<ILexReswordSet> ReswordSets { get; }
    }

    public interface ILexReswordSet
    {
        string Name { get; }
        int Style { get; }
        Color ForeColor { get; }
        HashSet<string> Reswords { get; }
        void AddResword(string word);
        void Clear();
    }

    public class LexScheme
    {
        internal LexScheme(string xml)
        {
            States = new LexStates();
            if (string.IsNullOrEmpty(xml)) return;
            foreach (var state in XElement.Parse(xml).Elements("State"))
                States.Add(new LexState(state));
        }

        public LexStates States { get; private set; }
    }

    public class LexStates : List<ILexState>
    {
        public ILexState FindLexState(string name)
        {
            return Find(s => s.Name == name);
        }
    }

    public class LexSyntaxBlocks : List<ILexSyntaxBlock>
    {
        public ILexSyntaxBlock FindSyntaxBlock(string name)
        {
            return Find(b => b.Name == name);
        }
    }

    internal class LexState : ILexState
    {
        internal LexState(XElement state)
        {
            Name = (string)state.Attribute("Name");
            SyntaxBlocks = new LexSyntaxBlocks();
            SyntaxBlocks.AddRange(state.Elements("SyntaxBlock").Select(b => new LexSyntaxBlock(b)));
        }

        public string Name { get; private set; }
        public LexSyntaxBlocks SyntaxBlocks { get; private set; }
    }

    internal class LexSyntaxBlock : ILexSyntaxBlock
    {
        internal LexSyntaxBlock(XElement block)
        {
            Name = (string)block.Attribute("Name");
            Style = (int)block.Attribute("Style");
            ReswordSets = block.Elements("ReswordSet").Select(s => (ILexReswordSet)new LexReswordSet(s)).ToList();
        }

        public string Name { get; private set; }
        public int Style { get; private set; }
        public List<ILexReswordSet> ReswordSets { get; private set; }
    }

    internal class LexReswordSet : ILexReswordSet
    {
        internal LexReswordSet(XElement set)
        {
            Name = (string)set.Attribute("Name");
            Style = (int)set.Attribute("Style");
            ForeColor = Color.FromName((string)set.Attribute("ForeColor"));
            Reswords = new HashSet<string>(StringComparer.OrdinalIgnoreCase);
        }

        public string Name { get; private set; }
        public int Style { get; private set; }
        public Color ForeColor { get; private set; }
        public HashSet<string> Reswords { get; private set; }

        public void AddResword(string word)
        {
            Reswords.Add(word);
        }

        public void Clear()
        {
            Reswords.Clear();
        }
    }
}

namespace QWhale.Syntax
{
    public class Parser : Component
    {
        internal const int CommentStyle = 100, StringStyle = 101, NumberStyle = 102;
        private string xmlScheme;

        public Parser()
        {
            Scheme = new LexScheme(null);
        }

        public int DefaultState { get; set; }
        public LexScheme Scheme { get; private set; }

        public string XmlScheme
        {
            get { return xmlScheme; }
            set
            {
                xmlScheme = value;
                Scheme = new LexScheme(value);
            }
        }

        internal event EventHandler Updated;

        // Colours the text of the editors that use this lexer again.
        public void Update()
        {
            if (Updated != null) Updated(this, EventArgs.Empty);
        }

        // Style of each character of a line, lexed in the default state: identifiers are looked up in its first block.
        internal int[] ParseLine(string line)
        {
            var styles = new int[line.Length];
            var state = DefaultState < Scheme.States.Count ? Scheme.States[DefaultState] : null;
            var idents = state != null ? state.SyntaxBlocks.FirstOrDefault() : null;
            for (int i = 0; i < line.Length; )
            {
                int start = i, style = 0;
                char c = line[i];
                if (c == '\'')
                {
                    i = line.Length;
                    style = CommentStyle;
                }
                else if (c == '"')
                {
                    for (i++; i < line.Length && line[i] != '"'; i++)
                        if (line[i] == '\\') i++;
                    i = Math.Min(i + 1, line.Length);
                    style = StringStyle;
                }
                else if (char.IsDigit(c))
                {
                    while (i < line.Length && char.IsLetterOrDigit(line[i])) i++;
                    style = NumberStyle;
                }
                else if (char.IsLetter(c) || c == '_')
                {
                    while (i < line.Length && (char.IsLetterOrDigit(line[i]) || line[i] == '_')) i++;
                    string word = line.Substring(start, i - start);
                    var set = idents != null ? idents.ReswordSets.FirstOrDefault(s => s.Reswords.Contains(word)) : null;
                    style = set != null ? set.Style : idents != null ? idents.Style : 0;
                }
                else
                    i++;
                for (int k = start; k < i; k++)
                    styles[k] = style;
            }
            return styles;
        }

        internal Color GetStyleColor(int style, Color plain)
        {
            if (style == CommentStyle) return Color.Green;
            if (style == StringStyle) return Color.Maroon;
            if (style == NumberStyle) return Color.DarkCyan;
            foreach (var state in Scheme.States)
                foreach (var block in state.SyntaxBlocks)
                    foreach (var set in block.ReswordSets)
                        if (set.Style == style) return set.ForeColor;
            return plain;
        }
    }
}
