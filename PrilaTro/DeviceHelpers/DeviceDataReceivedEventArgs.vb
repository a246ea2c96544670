' Event data carrying text read from a device; Data has a private setter, so only the constructor
' fills it and handlers can only read it.
Namespace DeviceHelpers
Public Class DeviceDataReceivedEventArgs
    Inherits System.EventArgs
    Private _data As String = ""
    Public Property Data As String
        Get
            Return _data
        End Get
        Private Set(ByVal value As String)
            _data = value
        End Set
    End Property
    Public Sub New(ByVal dataRead As String)
        Me.Data = dataRead
    End Sub
End Class
End Namespace
