using System.Drawing;
using System.Resources;

namespace PrilaTro.TreeDesigner.Properties
{
    /// <summary>
    /// Typed access to Resources.resx: the 16x16 toolbar and menu images of the SD card viewer.
    /// </summary>
    internal class Resources
    {
        private static ResourceManager resourceMan;

        private static ResourceManager ResourceManager
        {
            get
            {
                if (resourceMan == null)
                    resourceMan = new ResourceManager("PrilaTro.TreeDesigner.Properties.Resources", typeof(Resources).Assembly);
                return resourceMan;
            }
        }

        internal static Bitmap Refresh16
        {
            get { return (Bitmap)ResourceManager.GetObject("Refresh16"); }
        }

        internal static Bitmap NotePad16
        {
            get { return (Bitmap)ResourceManager.GetObject("NotePad16"); }
        }

        internal static Bitmap WordPad16
        {
            get { return (Bitmap)ResourceManager.GetObject("WordPad16"); }
        }

        internal static Bitmap Excel16
        {
            get { return (Bitmap)ResourceManager.GetObject("Excel16"); }
        }

        internal static Bitmap Save16
        {
            get { return (Bitmap)ResourceManager.GetObject("Save16"); }
        }

        internal static Bitmap Delete16
        {
            get { return (Bitmap)ResourceManager.GetObject("Delete16"); }
        }

        internal static Bitmap DeleteAll16
        {
            get { return (Bitmap)ResourceManager.GetObject("DeleteAll16"); }
        }

        internal static Bitmap Search16
        {
            get { return (Bitmap)ResourceManager.GetObject("Search16"); }
        }

        internal static Bitmap ViewIcons16
        {
            get { return (Bitmap)ResourceManager.GetObject("ViewIcons16"); }
        }

        internal static Bitmap ArrangeIcons16
        {
            get { return (Bitmap)ResourceManager.GetObject("ArrangeIcons16"); }
        }
    }
}
