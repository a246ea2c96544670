using System;
using LidorSystems.IntegralUI.Lists;

namespace PrilaTro.TreeHelpers.Controls
{
    public enum ControlVisibility
    {
        /// <summary>
        /// hide always
        /// </summary>
        None,

        /// <summary>
        /// Show only if selected
        /// </summary>
        Selected,

        /// <summary>
        /// Show only if expanded
        /// </summary>
        Expanded,

        /// <summary>
        /// Show always
        /// </summary>
        Always
    }

    public interface INodeControl
    {
        bool HasChanged { get; set; }
        /// <summary>
        /// Nullable, so an implementation can report that no integer value is present, separately
        /// from ControlText.
        /// </summary>
        Nullable<Int32> ControlValue { get; set; }
        String ControlText { get; set; }
        NodeControlConfig Configuration { get; set; }
        TreeNode Node { get; set; }
        /// <summary>
        /// Read-only: callers can query when the control is shown but cannot change it.
        /// </summary>
        ControlVisibility ControlVisibility { get; }
        void UpdateValue();
    }
}
