Namespace DeviceHelpers
''' <summary>
''' Members keep values 0 to 5 in order, and DeviceUnPlugged is the default. Each one has a matching
''' handler delegate below, so rename or remove them together.
''' </summary>
Public Enum DeviceEvents
    DeviceUnPlugged
    DevicePlugged
    DeviceDataRecieved
    DeviceComChecked
    ''' <summary>
    ''' The handler for this event takes plain EventArgs, so it carries no device data, unlike the
    ''' other handlers.
    ''' </summary>
    DeviceCheckStart
    DeviceCommand
End Enum
''' <summary>
''' <para>Device plugged listener.</para>
''' <para>Fires when a device is plugged.</para>
''' </summary>
Public Delegate Sub DevicePluggedHandler(ByVal sender As Object, ByVal e As DeviceEventArgs)
''' <summary>
''' <para>Device unplugged listener.</para>
''' <para>Fires when a device is unplugged.</para>
''' </summary>
Public Delegate Sub DeviceUnPluggedHandler(ByVal sender As Object, ByVal e As DeviceEventArgs)
''' <summary>
''' <para>DataReceived listener.</para>
''' <para>Fires when data is received from a device.</para>
''' </summary>
Public Delegate Sub DeviceDataReceivedHandler(ByVal sender As Object, ByVal e As DeviceDataReceivedEventArgs)
''' <summary>
''' <para>DeviceComChecked listener.</para>
''' <para>Fires when the port communication with the device is enable or disable.</para>
''' </summary>
Public Delegate Sub DeviceComCheckedHandler(ByVal sender As Object, ByVal e As DeviceComCheckedEventArgs)
''' <summary>
''' <para>DeviceCheckStart listener.</para>
''' <para>Fires when the control looks for the device manager.</para>
''' </summary>
Public Delegate Sub DeviceCheckStartHandler(ByVal sender As Object, ByVal e As EventArgs)

''' <summary>
''' <para>DeviceCommand listener.</para>
''' <para>Fires when the control sends a command.</para>
''' </summary>
Public Delegate Sub DeviceCommandHandler(ByVal sender As Object, e As DeviceCommandEventArgs)


End Namespace
