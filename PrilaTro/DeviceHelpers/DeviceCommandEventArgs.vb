Namespace DeviceHelpers
Public Class DeviceCommandEventArgs
    Inherits System.EventArgs
    Public Property Data As String = ""
    Public Property CommandText As String = ""
    Public Property CommandArguments As String = ""
    ''' <summary>
    ''' Neither constructor assigns this flag, so it stays False unless a handler sets it.
    ''' </summary>
    Public Property RemoveFromCache As Boolean = False
    ''' <summary>
    ''' The key RoboRunDevice caches the line under: PlusMinusResponse for "+", "-" and "HLD" lines.
    ''' </summary>
    Public ReadOnly Property Command As String
        Get
            If CommandText = "+" OrElse CommandText = "-" OrElse CommandText.ToUpper = "HLD" Then Return RoboRunDevice.PlusMinusResponse
            Return CommandText
        End Get
    End Property
    ''' <summary>
    ''' The whole line: the reply itself for "+", "-" and "HLD", else an SD card file name or a line of a file.
    ''' </summary>
    Public ReadOnly Property Arguments As String
        Get
            Return Data
        End Get
    End Property

    Public Sub New()
        Me.Data = ""
        Me.CommandText = ""
        Me.CommandArguments = ""
    End Sub

    Public Sub New(ByVal data As String, ByVal commandText As String, ByVal commandArguments As String)
        Me.Data = data
        Me.CommandText = commandText
        Me.CommandArguments = commandArguments
    End Sub
End Class
End Namespace
