namespace Evrelio.MicroBasic.Simulation {
  partial class GetUserValueForm {
    private void InitializeComponent() {
      this.lblCaption = new System.Windows.Forms.Label();
      this.numValue = new System.Windows.Forms.NumericUpDown();
      this.btnOK = new System.Windows.Forms.Button();
      this.btnCancel = new System.Windows.Forms.Button();
      this.btnStop = new System.Windows.Forms.Button();
      ((System.ComponentModel.ISupportInitialize)(this.numValue)).BeginInit();
      this.SuspendLayout();
      // 
      // lblCaption
      // 
      this.lblCaption.AutoSize = true;
      this.lblCaption.Location = new System.Drawing.Point(12, 12);
      this.lblCaption.Name = "lblCaption";
      // 
      // numValue
      // 
      this.numValue.Location = new System.Drawing.Point(15, 36);
      this.numValue.Maximum = int.MaxValue;
      this.numValue.Minimum = int.MinValue + 1;
      this.numValue.Name = "numValue";
      this.numValue.Size = new System.Drawing.Size(252, 20);
      this.numValue.TabIndex = 0;
      // 
      // btnOK
      // 
      this.btnOK.DialogResult = System.Windows.Forms.DialogResult.OK;
      this.btnOK.Location = new System.Drawing.Point(30, 70);
      this.btnOK.Name = "btnOK";
      this.btnOK.Size = new System.Drawing.Size(75, 23);
      this.btnOK.TabIndex = 1;
      this.btnOK.Text = "OK";
      // 
      // btnCancel
      // 
      this.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel;
      this.btnCancel.Location = new System.Drawing.Point(111, 70);
      this.btnCancel.Name = "btnCancel";
      this.btnCancel.Size = new System.Drawing.Size(75, 23);
      this.btnCancel.TabIndex = 2;
      this.btnCancel.Text = "Cancel";
      // 
      // btnStop
      // 
      this.btnStop.DialogResult = System.Windows.Forms.DialogResult.OK;
      this.btnStop.Location = new System.Drawing.Point(192, 70);
      this.btnStop.Name = "btnStop";
      this.btnStop.Size = new System.Drawing.Size(75, 23);
      this.btnStop.TabIndex = 3;
      this.btnStop.Text = "Stop";
      this.btnStop.Click += new System.EventHandler(this.btnStop_Click);
      // 
      // GetUserValueForm
      // 
      this.AcceptButton = this.btnOK;
      this.CancelButton = this.btnCancel;
      this.ClientSize = new System.Drawing.Size(284, 105);
      this.Controls.Add(this.lblCaption);
      this.Controls.Add(this.numValue);
      this.Controls.Add(this.btnOK);
      this.Controls.Add(this.btnCancel);
      this.Controls.Add(this.btnStop);
      this.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog;
      this.MaximizeBox = false;
      this.MinimizeBox = false;
      this.Name = "GetUserValueForm";
      this.ShowInTaskbar = false;
      this.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent;
      this.Text = "Simulator";
      ((System.ComponentModel.ISupportInitialize)(this.numValue)).EndInit();
      this.ResumeLayout(false);
      this.PerformLayout();
    }

    private System.Windows.Forms.Label lblCaption;
    private System.Windows.Forms.NumericUpDown numValue;
    private System.Windows.Forms.Button btnOK;
    private System.Windows.Forms.Button btnCancel;
    private System.Windows.Forms.Button btnStop;
  }
}
