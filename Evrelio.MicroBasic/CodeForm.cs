using System.Windows.Forms;

namespace Evrelio.MicroBasic
{
  /// <summary>
  /// Shows the device code listing of a build.
  /// </summary>
  public partial class CodeForm : Form
  {
    public CodeForm()
    {
      InitializeComponent();
    }

    public string CodeText
    {
      get { return txtCode.Text; }
      set { txtCode.Text = value; }
    }
  }
}
