namespace PrilaTro.TreeHelpers
{
    /// <summary>
    /// One option of a node combo box. Text starts as "value: text", e.g. "4: Forward Limit Switch"; ActualText
    /// is the text alone.
    /// </summary>
    public class NodeComboBoxItem
    {
        public NodeComboBoxItem(int value, string text)
        {
            Value = value;
            ActualText = text;
            Text = value + ": " + text;
        }

        public int Value { get; private set; }

        public string Text { get; set; }

        public string ActualText { get; private set; }
    }
}
