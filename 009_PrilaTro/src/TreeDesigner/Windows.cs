using System;
using System.Drawing;
using System.ComponentModel;
using System.Windows.Forms;

namespace PrilaTro.TreeDesigner
{

    /// <summary>
    /// Values are distinct powers of two so they combine with |; None (0) selects no elements.
    /// </summary>
    [Flags]
    internal enum ProcessingInfoElements
    {
        None = 0,
        Action = 1,
        Details = 2,
        Percent = 4,
        CurrentItem = 8,
        TotalItems = 16,
        DisableCancel = 32,
        ProgressStyle = 64
    }

    public enum SDCardFileSortColumn
    {
        Name,

        Size,

        CreationDate
    }

}
