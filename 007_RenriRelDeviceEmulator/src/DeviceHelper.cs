using System.IO.Ports;

namespace RenriRel.DeviceEmulator
{
    /// <summary>
    /// Zero is Unknown, so a default-initialized value reads as Unknown.
    /// </summary>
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
