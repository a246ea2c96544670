using System.ComponentModel;

namespace Evrelio.MicroBasic
{
  /// <summary>
  /// Raised with the byte code before it is handed on for download or export; Cancel stops it.
  /// </summary>
  public class LicenseCheckEventArgs : CancelEventArgs
  {
    public LicenseCheckEventArgs(byte[] tokens)
    {
      Tokens = tokens;
    }

    public byte[] Tokens { get; private set; }
  }
}
