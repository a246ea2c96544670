using System;
using System.Collections.Generic;

namespace Evrelio.MicroBasic
{
  /// <summary>
  /// The Intel-HEX lines of a built script that the program is asked to download to the device (or to a remote node).
  /// </summary>
  public class DeviceDownloadRequestEventArgs : EventArgs
  {
    public DeviceDownloadRequestEventArgs(List<string> lines, bool isRemote)
    {
      Commands = lines;
      IsRemoteUpdate = isRemote;
    }

    public List<string> Commands { get; private set; }
    public bool IsRemoteUpdate { get; private set; }
  }
}
