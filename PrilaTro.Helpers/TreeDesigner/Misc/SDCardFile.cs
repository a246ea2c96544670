using System;

namespace PrilaTro.TreeDesigner.Misc
{
    /// <summary>
    /// One file of the device's SD card as the viewer lists it.
    /// </summary>
    public class SDCardFile
    {
        /// <summary>
        /// The name the device knows the file by.
        /// </summary>
        public String RealName { get; set; }

        /// <summary>
        /// The name shown in the list.
        /// </summary>
        public String Name { get; set; }

        public long? Size { get; set; }

        public String Type { get; set; }

        public DateTime? CreationDate { get; set; }
    }
}
