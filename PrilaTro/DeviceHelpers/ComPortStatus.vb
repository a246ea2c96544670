' Lists the connection states a serial port can be in.
Namespace DeviceHelpers

    Public Enum ComPortStatus
        None
        Open
        Closed
        Opening
    End Enum

End Namespace
