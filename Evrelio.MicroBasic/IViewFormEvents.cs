/*
 * Delegate types for forwarding Windows Forms key-down, key-up and key-preview messages.
 */
using System.Windows.Forms;

namespace Evrelio.MicroBasic
{
    public delegate void OnKeyDownHandler(KeyEventArgs e);
    public delegate void OnKeyUpHandler(KeyEventArgs e);
    public delegate bool ProcessKeyPreviewHandler(ref Message m);



}
