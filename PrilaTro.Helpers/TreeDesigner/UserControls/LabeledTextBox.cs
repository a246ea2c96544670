/*
 * A caption label docked left beside a text box filling the rest, with Caption and Value reading
 * and writing their Text.
 */
using System;
using System.Drawing;
using System.Windows.Forms;

namespace PrilaTro.TreeDesigner.UserControls
{
    /// <summary>
    /// A text box with its caption on the left.
    /// </summary>
    public class LabeledTextBox : UserControl, IHasCaption
    {
        private Label lblCaption;
        private TextBox txtValue;

        public LabeledTextBox()
        {
            this.InitializeComponent();
        }

        public String Caption
        {
            get { return this.lblCaption.Text; }
            set { this.lblCaption.Text = value; }
        }

        public TextBox TextBox
        {
            get { return this.txtValue; }
        }

        public String Value
        {
            get { return this.txtValue.Text; }
            set { this.txtValue.Text = value; }
        }

        /// <summary>
        /// Docking starts from the last-added control, so the label takes the left edge before the
        /// text box fills the remaining space.
        /// </summary>
        private void InitializeComponent()
        {
            this.lblCaption = new Label();
            this.txtValue = new TextBox();
            this.SuspendLayout();
            // 
            // lblCaption
            // 
            this.lblCaption.AutoEllipsis = true;
            this.lblCaption.Dock = DockStyle.Left;
            this.lblCaption.Name = "lblCaption";
            this.lblCaption.Size = new Size(34, 21);
            this.lblCaption.TextAlign = ContentAlignment.MiddleLeft;
            // 
            // txtValue
            // 
            this.txtValue.Dock = DockStyle.Fill;
            this.txtValue.Name = "txtValue";
            this.txtValue.TabIndex = 0;
            // 
            // LabeledTextBox
            // 
            this.Controls.Add(this.txtValue);
            this.Controls.Add(this.lblCaption);
            this.Margin = new Padding(0, 0, 2, 3);
            this.Name = "LabeledTextBox";
            this.Size = new Size(74, 21);
            this.ResumeLayout(false);
            this.PerformLayout();
        }
    }
}
