using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Windows.Forms;

namespace PrilaTro.TreeDesigner.UserControls
{
    /// <summary>
    /// A panel that lays out ItemsCount controls of type T, top down unless FlowDirection says
    /// otherwise.
    /// </summary>
    public class ControlList<T> : FlowLayoutPanel where T : Control, new()
    {
        private readonly List<T> items = new List<T>();

        /// <summary>
        /// Raised after setting ItemsCount has created a new set of items, so that the owner can
        /// set them up.
        /// </summary>
        public event EventHandler ItemsInit = null;

        public ControlList()
        {
            this.FlowDirection = FlowDirection.TopDown;
        }

        [Browsable(false), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public List<T> Items
        {
            get { return this.items; }
        }

        /// <summary>
        /// Setting another count replaces every item with a new one, in order, and raises
        /// ItemsInit. Setting the current count changes nothing.
        /// </summary>
        public int ItemsCount
        {
            get { return this.items.Count; }
            set
            {
                if (value == this.items.Count)
                    return;
                this.SuspendLayout();
                foreach (T item in this.items)
                    item.Dispose();
                this.items.Clear();
                for (int i = 0; i < value; i++)
                    this.items.Add(new T());
                this.Controls.AddRange(this.items.ToArray());
                this.ResumeLayout();
                this.OnItemsInit(EventArgs.Empty);
            }
        }

        protected void OnItemsInit(EventArgs e)
        {
            if (this.ItemsInit != null)
                this.ItemsInit(this, e);
        }
    }
}
