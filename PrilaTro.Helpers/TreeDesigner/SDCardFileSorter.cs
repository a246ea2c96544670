using PrilaTro.TreeDesigner.Misc;
using System;
using System.Collections;
using System.Windows.Forms;

namespace PrilaTro.TreeDesigner
{
    /// <summary>
    /// Orders the viewer's list items by the SDCardFile in their Tags, on SortColumn and in Order.
    /// </summary>
    public class SDCardFileSorter : IComparer
    {
        public SDCardFileSortColumn SortColumn { get; set; }

        public SortOrder Order { get; set; }

        public SDCardFileSorter()
        {
            this.SortColumn = SDCardFileSortColumn.Name;
            this.Order = SortOrder.Ascending;
        }

        public int Compare(object x, object y)
        {
            SDCardFile a = (x as ListViewItem)?.Tag as SDCardFile;
            SDCardFile b = (y as ListViewItem)?.Tag as SDCardFile;
            if (a == null || b == null)
                return (a == null ? 0 : 1) - (b == null ? 0 : 1);

            int result;
            // A missing size or date sorts before every known one.
            if (this.SortColumn == SDCardFileSortColumn.Size)
                result = Nullable.Compare(a.Size, b.Size);
            else if (this.SortColumn == SDCardFileSortColumn.CreationDate)
                result = Nullable.Compare(a.CreationDate, b.CreationDate);
            else
                result = String.Compare(a.Name, b.Name, StringComparison.CurrentCultureIgnoreCase);

            return this.Order == SortOrder.Descending ? -result : result;
        }
    }
}
