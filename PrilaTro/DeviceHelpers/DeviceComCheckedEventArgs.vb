' Event data for the result of checking a serial port: the port name, its status, and an error
' description that stays empty when none is given.
Namespace DeviceHelpers
Public Class DeviceComCheckedEventArgs
    Inherits System.EventArgs
    Public Property PortName As String = ""
    Public Property PortStatus As ComPortStatus = ComPortStatus.None
    Public Property ErrorDescription As String = ""

    Public Sub New(ByVal portName As String, ByVal portStatus As ComPortStatus, Optional ByVal errorDescription As String = "")
        Me.PortName = portName
        Me.PortStatus = portStatus
        Me.ErrorDescription = errorDescription
    End Sub
End Class
End Namespace
