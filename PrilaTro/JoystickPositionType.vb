''' <summary>
''' Selects which joystick axis or control a position value refers to.
''' </summary>
Public Enum JoystickPositionType
    JoysticX
    JoysticY
    Rudder
    Throttle
End Enum
