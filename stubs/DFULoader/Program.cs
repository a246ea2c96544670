// Stands in for DFULoader, the utility that flashes the controller's firmware over USB in DFU mode: that host
// program and a device in DFU mode are not to be had here. It shows the -uid and -fid it was started with and ends.
using System;
using System.Windows.Forms;

namespace DFULoader
{
    static class Program
    {
        [STAThread]
        static void Main(string[] args)
        {
            MessageBox.Show(string.Join(" ", args), "DFULoader");
        }
    }
}
