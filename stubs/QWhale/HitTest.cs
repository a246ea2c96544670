// Stand-in for the hit-test types of the commercial QWhale editor library (not served): what is under a point of a
// SyntaxEdit.
using System;
using QWhale.Common;

namespace QWhale.Common
{
    [Flags]
    public enum HitCode { None = 0, Text = 1 }
}

namespace QWhale.Editor
{
    public class HitTestInfo
    {
        public HitCode HitTest { get; set; }
        public int Line { get; set; }
        public int Pos { get; set; }
        // Lexer style of the character hit: 1 is a plain identifier.
        public int Style { get; set; }
        public string String { get; set; }
        public string Word { get; set; }
        public HitTestItem Item { get; set; }
    }

    // The line hit, as the lexer style of each of its characters.
    public class HitTestItem
    {
        public HitTestItem(int[] textData)
        {
            TextData = textData;
        }

        public int[] TextData { get; private set; }
    }
}
