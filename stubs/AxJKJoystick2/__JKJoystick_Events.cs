// Stand-in for the event classes and delegates of the joystick ActiveX control's wrapper
// (AxJKJoystick2): each event class carries the values of one joystick event.
namespace AxJKJoystick2
{
    public delegate void __JKJoystick_CoolieChangedEventHandler(object sender, __JKJoystick_CoolieChangedEvent e);
    public delegate void __JKJoystick_PosChangeEventHandler(object sender, __JKJoystick_PosChangeEvent e);
    public delegate void __JKJoystick_ButtonReleasedEventHandler(object sender, __JKJoystick_ButtonReleasedEvent e);
    public delegate void __JKJoystick_ButtonPressedEventHandler(object sender, __JKJoystick_ButtonPressedEvent e);

    public class __JKJoystick_CoolieChangedEvent
    {
        public short newCoolie;

        public __JKJoystick_CoolieChangedEvent(short newCoolie)
        {
            this.newCoolie = newCoolie;
        }
    }

    public class __JKJoystick_PosChangeEvent
    {
        public int newX;
        public int newY;
        public int newThrottle;
        public int newRudder;

        public __JKJoystick_PosChangeEvent(int newX, int newY, int newThrottle, int newRudder)
        {
            this.newX = newX;
            this.newY = newY;
            this.newThrottle = newThrottle;
            this.newRudder = newRudder;
        }
    }

    public class __JKJoystick_ButtonReleasedEvent
    {
        public short iD;

        public __JKJoystick_ButtonReleasedEvent(short iD)
        {
            this.iD = iD;
        }
    }

    public class __JKJoystick_ButtonPressedEvent
    {
        public short iD;

        public __JKJoystick_ButtonPressedEvent(short iD)
        {
            this.iD = iD;
        }
    }
}
