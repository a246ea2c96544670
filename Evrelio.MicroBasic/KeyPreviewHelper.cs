using System.Windows.Forms;

namespace Evrelio.MicroBasic
{
  /// <summary>
  /// Routes the key messages of a control's children to its key handlers first; a handled key goes no further.
  /// </summary>
  public static class KeyPreviewHelper
  {
    const int WM_KEYDOWN = 0x100, WM_KEYUP = 0x101, WM_SYSKEYDOWN = 0x104, WM_SYSKEYUP = 0x105;

    public static bool ProcessKeyPreview(ref Message m, ProcessKeyPreviewHandler baseProc, OnKeyDownHandler down, OnKeyUpHandler up)
    {
      bool isDown = m.Msg == WM_KEYDOWN || m.Msg == WM_SYSKEYDOWN;
      bool isUp = m.Msg == WM_KEYUP || m.Msg == WM_SYSKEYUP;
      if ((isDown && down != null) || (isUp && up != null))
      {
        var e = new KeyEventArgs((Keys)(int)m.WParam | Control.ModifierKeys);
        if (isDown)
          down(e);
        else
          up(e);
        if (e.Handled)
          return true;
      }
      return baseProc(ref m);
    }
  }
}
