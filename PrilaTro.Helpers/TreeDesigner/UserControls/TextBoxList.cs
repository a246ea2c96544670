namespace PrilaTro.TreeDesigner.UserControls
{
    /// <summary>
    /// A list of captioned text boxes.
    /// </summary>
    public class TextBoxList : ControlList<LabeledTextBox>
    {
    }
}
