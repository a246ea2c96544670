using System;
using System.Windows.Forms;

namespace RenriRel.DeviceEmulator
{
    static class Program
    {
        /// <summary>
        /// The main entry point for the application.
        /// </summary>
        [STAThread]
        static void Main()
        {
            Application.EnableVisualStyles();
            // This must run before any window is created; once a window exists the call throws.
            Application.SetCompatibleTextRenderingDefault(false);
            Application.Run(new EmulatorForm());
        }
    }
}
