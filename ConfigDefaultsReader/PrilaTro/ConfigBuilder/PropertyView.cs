namespace PrilaTro.ConfigBuilder
{
	/// <summary>
	/// Picks which property set is shown: tree-level or node-level, and properties or
	/// configuration.
	/// </summary>
	public enum PropertyView
	{
		//this is the type of property that we are looking at
		TreeProperties,
		/// <summary>
		/// Callers may rely on the default numeric order of the members, so insert new members only
		/// at the end.
		/// </summary>
		TreeConfiguration,
		NodeProperties,
		NodeConfiguration
	}
}
