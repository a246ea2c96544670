using System;
using System.Windows.Forms;

namespace Evrelio.MicroBasic.Simulation {
  /// <summary>
  /// Asks the user for the value a GetConfig or GetValue returns in the simulator. Stop closes with OK and
  /// int.MinValue, on which the simulator aborts the program.
  /// </summary>
  public partial class GetUserValueForm : Form {
    public GetUserValueForm() {
      InitializeComponent();
    }

    public string Caption {
      get { return lblCaption.Text; }
      set { lblCaption.Text = value; }
    }

    public int Value {
      get { return (int)numValue.Value; }
      set { numValue.Value = value; }
    }

    private void btnStop_Click(object sender, EventArgs e) {
      numValue.Minimum = int.MinValue;
      Value = int.MinValue;
    }
  }
}
