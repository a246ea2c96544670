// Stand-in for the joystick ActiveX control's wrapper (AxJKJoystick2.AxJKJoystick): a device that
// can't be had here. A plain Control with only the members PrilaTro uses; no joystick is
// attached, so CorrectlyConnected stays false and it never raises a move of its own.
using System.ComponentModel;
using System.Windows.Forms;

namespace AxJKJoystick2
{
    public class AxJKJoystick : Control, ISupportInitialize
    {
        public event __JKJoystick_CoolieChangedEventHandler CoolieChanged;
        public event __JKJoystick_PosChangeEventHandler PosChange;
        public event __JKJoystick_ButtonReleasedEventHandler ButtonReleased;
        public event __JKJoystick_ButtonPressedEventHandler ButtonPressed;

        /// <summary>
        /// The control's saved state, which the designer sets from resources; nothing reads it here.
        /// </summary>
        public AxHost.State OcxState { get; set; }

        /// <summary>
        /// The joystick port to read, 0 to 3.
        /// </summary>
        public short JoystickID { get; set; }

        /// <summary>
        /// No joystick is attached on any port.
        /// </summary>
        public bool CorrectlyConnected
        {
            get { return false; }
        }

        /// <summary>
        /// Starts and stops polling the joystick; with none attached there is nothing to poll.
        /// </summary>
        public void TStart()
        {
        }

        public void TStop()
        {
        }

        /// <summary>
        /// The joystick's setup dialog belongs to the device's driver, which is not here.
        /// </summary>
        public void ShowSetupDialog()
        {
        }

        public void BeginInit()
        {
        }

        public void EndInit()
        {
        }

        internal void RaiseOnCoolieChanged(object sender, __JKJoystick_CoolieChangedEvent e)
        {
            if (CoolieChanged != null)
                CoolieChanged(sender, e);
        }

        internal void RaiseOnPosChange(object sender, __JKJoystick_PosChangeEvent e)
        {
            if (PosChange != null)
                PosChange(sender, e);
        }

        internal void RaiseOnButtonReleased(object sender, __JKJoystick_ButtonReleasedEvent e)
        {
            if (ButtonReleased != null)
                ButtonReleased(sender, e);
        }

        internal void RaiseOnButtonPressed(object sender, __JKJoystick_ButtonPressedEvent e)
        {
            if (ButtonPressed != null)
                ButtonPressed(sender, e);
        }
    }
}
