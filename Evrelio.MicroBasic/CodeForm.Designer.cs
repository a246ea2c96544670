namespace Evrelio.MicroBasic
{
  partial class CodeForm
  {
    private void InitializeComponent()
    {
      this.txtCode = new System.Windows.Forms.TextBox();
      this.SuspendLayout();
      // 
      // txtCode
      // 
      this.txtCode.BackColor = System.Drawing.SystemColors.Window;
      this.txtCode.Dock = System.Windows.Forms.DockStyle.Fill;
      this.txtCode.Font = new System.Drawing.Font("Courier New", 9.75F);
      this.txtCode.Multiline = true;
      this.txtCode.Name = "txtCode";
      this.txtCode.ReadOnly = true;
      this.txtCode.ScrollBars = System.Windows.Forms.ScrollBars.Both;
      this.txtCode.WordWrap = false;
      // 
      // CodeForm
      // 
      this.ClientSize = new System.Drawing.Size(640, 480);
      this.Controls.Add(this.txtCode);
      this.Name = "CodeForm";
      this.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen;
      this.Text = "Device Code";
      this.ResumeLayout(false);
      this.PerformLayout();
    }

    private System.Windows.Forms.TextBox txtCode;
  }
}
