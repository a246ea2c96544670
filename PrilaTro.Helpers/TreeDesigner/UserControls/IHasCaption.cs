using System;


namespace PrilaTro.TreeDesigner.UserControls
{
    /// <summary>
    /// Lets callers read or set a caption without knowing the concrete control type.
    /// </summary>
    public interface IHasCaption
    {
        /// <summary>
        /// Gets or sets the caption.
        /// </summary>
        /// <value>
        /// The caption.
        /// </value>
        String Caption { get; set; }
    }
}
