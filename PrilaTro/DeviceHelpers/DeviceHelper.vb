' Holds shared serial connection settings and discovery characters, and lists the machine's serial
' port names. SerialPortNames passes each name from SerialPort.GetPortNames through FixPort, which
' normalizes COM port names before they are returned.
Namespace DeviceHelpers
Public Class DeviceHelper
    Public Shared BaudRate As Integer = 115200
    Public Shared DataBits As Integer = 8
    Public Shared Parity As IO.Ports.Parity = IO.Ports.Parity.None
    Public Shared StopBits As IO.Ports.StopBits = IO.Ports.StopBits.One
    Public Shared Handshake As IO.Ports.Handshake = IO.Ports.Handshake.None

    Public Shared UnknownBoard As Object = ("<Missing>")
    Public Shared DiscoveryToSend As String = ChrW(&H5)
    Public Shared DiscoveryToRecieve As String = ChrW(&H6)

    Public Shared ReadOnly Property SerialPortNames As List(Of String)
        Get
            Dim result As New List(Of String)
            For Each item As String In IO.Ports.SerialPort.GetPortNames
                result.Add(FixPort(item))
            Next
            Return result
        End Get
    End Property

    Private Shared Function FixPort(ByVal name As String) As String
        ' A name starting with COM in any letter case comes back with an uppercase COM prefix and
        ' only the digits that follow it, so "com12x" gives "COM12"; any other name is returned
        ' unchanged.
        If name.StartsWith("COM", StringComparison.CurrentCultureIgnoreCase) Then
            Dim result As String = "COM"
            Dim temp As String = name.Substring(3)
            For Each c As Char In temp
                If Char.IsDigit(c) Then
                    result += CStr(c)
                End If
            Next
            Return result
        Else
            Return name
        End If
    End Function

    Public Shared ReadOnly IntegerNullValue As Integer = Integer.MinValue

End Class
End Namespace
