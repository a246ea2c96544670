/*
 * Groups a firmware identifier with control board and power board trees.
 */
namespace PrilaTro.TreeHelpers
{
    public class DeviceProfile
    {
        public string FirmwareID { get; set; }
        public TextValueTree ControlBoardTree { get; set; }
        public TextValueTree PowerBoardTree { get; set; }
    }
}
