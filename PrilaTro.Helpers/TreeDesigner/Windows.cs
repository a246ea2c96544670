using System;
using System.Drawing;
using System.ComponentModel;
using System.Windows.Forms;

namespace PrilaTro.TreeDesigner
{
    // ProcessingDialog.cs declares this delegate too: this copy stays out of the build.
#if false
    public delegate void BackgroundTaskHandler(BackgroundTask task, DoWorkEventArgs e);
#endif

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
