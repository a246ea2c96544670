/*
 * Holds the fixed item lists for each predefined LookupType, built once in the static constructor
 * and read by NodeComboBoxConfig.PredefinedItems. It also has two helpers that convert between
 * byte arrays and hexadecimal text.
 */
namespace PrilaTro.TreeHelpers
{
    using System;
    using System.Collections.Generic;
    using System.Text;

    public static class NodeConfigHelper
    {
        /// <summary>
        /// The order of each array is the order its items appear in the drop-down. Custom maps to
        /// an empty array, so custom lookups start with no predefined items.
        /// </summary>
        public readonly static Dictionary<LookupType, string[]> Lookups;

        static NodeConfigHelper()
        {
            Lookups = new Dictionary<LookupType, string[]>();
            Lookups.Add(LookupType.Custom, new string[0]);
            Lookups.Add(LookupType.COMMAND_PRIORITY, new string[] { "RS232", "Pulse", "Analog", "None" });
            Lookups.Add(LookupType.ENABLE_DISABLE, new string[] { "Disabled", "Enabled" });
            Lookups.Add(LookupType.ENCODER_USE, new string[] { "Feedback", "Unused" });
            Lookups.Add(LookupType.DIN_ACTION, new string[] { "No Action", "Safety Stop", "Emergency Stop", "Dead Man Switch", "Forward Limit Switch", "Reverse Limit Switch", "Invert Direction", "Run Script", "Load Home Counter" });
            Lookups.Add(LookupType.DIN_LEVEL, new string[] { "High", "Low" });
            Lookups.Add(LookupType.DOUT_TRIGGER, new string[] { "Never", "Motor is On", "Motor is Reverse", "Overvoltage", "Overtemperature", "Status LED", "No MOSFET Fail" });
            Lookups.Add(LookupType.APIN_LIN, new string[] { "Linear", "Exp Weak", "Exp Med", "Exp Strong", "Log Weak", "Log Med", "Log Strong" });
            Lookups.Add(LookupType.AIN_MODE, new string[] { "Disabled", "Absolute", "Relative" });
            Lookups.Add(LookupType.APIN_USE, new string[] { "No Action", "Motor Command", "Feedback" });
            Lookups.Add(LookupType.PIN_MODE, new string[] { "Disabled", "Pulse Width", "Frequency", "Duty Cycle", "MagSensor", "BMS", "Pulse Count", "Flow Sensor" });
            Lookups.Add(LookupType.PWB_SCSENSITIVITY, new string[] { "Quick", "Medium", "Slow", "Disabled" });
            Lookups.Add(LookupType.OPERATING_MODE, new string[]{"Open Loop Speed", "Closed Loop Speed", "Closed Loop Position"});
            Lookups.Add(LookupType.MOT_ACCELRATION_MODE, new string[] { "Mode1", "Mode2", "Mode3" });
            Lookups.Add(LookupType.PID_MODE, new string[] { "Mode1", "Mode2", "Mode3" });
        }
        /// <summary>
        /// Writes each byte as two upper-case hex digits with no separators, e.g. { 0x0A, 0xFF }
        /// becomes "0AFF"; an empty array yields an empty string.
        /// </summary>
        public static string HexEncode(byte[] arr)
        {
            StringBuilder sb = new StringBuilder();
            foreach (byte c in arr)
            {
                sb.Append(c.ToString("X2"));
            }
            return sb.ToString();
        }

        public static byte[] HexDecode(string str)
        {
            // Each byte needs exactly two characters, so an odd length is rejected before any
            // decoding.
            if (str.Length % 2 != 0)
                throw new ArgumentException("Invalid hex string.", "str");

            byte[] result = new byte[str.Length / 2];
            for (int i = 0; i < str.Length; i += 2)
            {
                // Pairs are read left to right, e.g. "0AFF" gives { 10, 255 }. Lower-case digits
                // parse as well, and a pair that is not hex makes byte.Parse throw.
                result[i / 2] = byte.Parse(str.Substring(i, 2), System.Globalization.NumberStyles.AllowHexSpecifier);
            }
            return result;
        }
    }
}
