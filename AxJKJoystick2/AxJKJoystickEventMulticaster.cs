/*
 * Receives the joystick callbacks declared by MeldaTor.__JKJoystick and passes each one on to the
 * owning AxJKJoystick as an event. Each callback packs its ref arguments into an event object and
 * has the parent raise the matching event with itself as sender. It then copies the object's
 * fields back into the ref arguments, so handlers can change the values the caller sees.
 */
using System.Runtime.InteropServices;
using System.Windows.Forms;

namespace AxJKJoystick2 { 
    /// <summary>
    ///This auto generated class facilitates raising events on User controls to be consumed by document outline of components.
    /// </summary>
    [ClassInterfaceAttribute(ClassInterfaceType.None)]
    public class AxJKJoystickEventMulticaster : MeldaTor.__JKJoystick 
    {
        /// <summary>
        /// The control whose Raise methods every callback calls. It is set once, by the
        /// constructor.
        /// </summary>
        private AxJKJoystick parent;

        public AxJKJoystickEventMulticaster(AxJKJoystick parent) 
        {
            this.parent = parent;
        }

    #region Event_Definitions

        #region Event Crawler - DO NOT DELETE THIS COMMENT

        public virtual void CoolieChanged(ref short newCoolie)
        {
                    __JKJoystick_CoolieChangedEvent e = new __JKJoystick_CoolieChangedEvent(newCoolie);
                    parent.RaiseOnCoolieChanged(parent, e);
                    newCoolie = e.newCoolie;
        }
        public virtual void PosChange(ref int newX,ref int newY,ref int newThrottle,ref int newRudder)
        {
                    __JKJoystick_PosChangeEvent e = new __JKJoystick_PosChangeEvent(newX,newY,newThrottle,newRudder);
                    parent.RaiseOnPosChange(parent, e);
                    // Copied back after the handlers run, so a handler that sets e.newX to 0 makes
                    // the caller's newX 0.
                    newX = e.newX;
                    newY = e.newY;
                    newThrottle = e.newThrottle;
                    newRudder = e.newRudder;
        }
        public virtual void ButtonReleased(ref short iD)
        {
                    __JKJoystick_ButtonReleasedEvent e = new __JKJoystick_ButtonReleasedEvent(iD);
                    parent.RaiseOnButtonReleased(parent, e);
                    iD = e.iD;
        }
        public virtual void ButtonPressed(ref short iD)
        {
                    __JKJoystick_ButtonPressedEvent e = new __JKJoystick_ButtonPressedEvent(iD);
                    parent.RaiseOnButtonPressed(parent, e);
                    iD = e.iD;
        }

        #endregion

    #endregion

    }

}
