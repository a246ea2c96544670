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
