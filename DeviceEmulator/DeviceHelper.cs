/*
 * Holds the serial settings that RoborunEmulator.OpenPort copies onto each port it opens, the
 * discovery strings its reader matches, and the board type enums.
 */
using System.IO.Ports;

namespace RenriRel.DeviceEmulator
{
    /// <summary>
    /// The serial settings and discovery bytes the emulator shares with the PC side.
    /// </summary>
    public static class DeviceHelper
    {
        /// <summary>
        /// OpenPort reads these on each call, so changing them affects only ports opened
        /// afterwards.
        /// </summary>
        public static int BaudRate = 115200;
        public static int DataBits = 8;
        public static Parity Parity = Parity.None;
        public static StopBits StopBits = StopBits.One;
        public static Handshake Handshake = Handshake.None;

        /// <summary>
        /// The reader strips every occurrence from incoming data before buffering commands, and
        /// raises DeviceCheck once per read however many occurrences it held.
        /// </summary>
        public static string DiscoveryRequest = "\u0005";
        public static string DiscoveryResponse = "\u0006";
    }

    public enum ControlBoardTypes
    {
        Unknown = 0,
        CV1A = 1,
        CP1A = 2
    }


    public enum PowerBoardTypes
    {
        Unknown = 0,
        PBL24 = 1,
        PDC24 = 2,
        PSX18 = 3,
        PSX18D = 4
    }
}
