namespace PrilaTro.TreeHelpers.Controls
{
	/// <summary>
	/// A NodeCheckComboBox that never shows check boxes: the value is the chosen option alone.
	/// </summary>
	public class NodeComboBox : NodeCheckComboBox
	{
		/// <summary>
		/// Keeps the box count at zero, also when TreeHelper.SetMaximumCheckBoxes changes it.
		/// </summary>
		public override void UpdateCheckBoxes()
		{
			NumCheckBoxes = 0;
			base.UpdateCheckBoxes();
		}
	}
}
