/*
 * Adds nothing of its own and reuses every combo box setting under a separate type name.
 */
namespace PrilaTro.TreeHelpers
{
    using System;
    using System.Drawing.Design;

    [Serializable]
    public class NodeCheckComboBoxConfig : NodeComboBoxConfig
    {
    }
}
