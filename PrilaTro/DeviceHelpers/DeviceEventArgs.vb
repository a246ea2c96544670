' Event data naming the serial port an event concerns; the name is fixed at construction because
' the property's setter is private.
Namespace DeviceHelpers
Public Class DeviceEventArgs
    Inherits System.EventArgs
    Private _portName As String = ""
    Public Property PortName As String
        Get
            Return _portName
        End Get
        Private Set(ByVal value As String)
            _portName = value
        End Set
    End Property
    Public Sub New(ByVal portName As String)
        Me.PortName = portName
    End Sub
End Class
End Namespace
