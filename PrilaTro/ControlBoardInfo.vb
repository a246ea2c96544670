''' <summary>
''' Groups a display text, control board name, power board prefix and a Windows Forms form into one
''' record, filled by its constructor.
''' </summary>
Public Class ControlBoardInfo

#Region "Properties"

    Public Property Text As String
    Public Property ControlBoardName As String
    Public Property PowerBoardPrefix As String
    Public Property PinoutForm As System.Windows.Forms.Form

#End Region

#Region " Public Methods "

#Region "Constructor"

    ''' <summary>
    ''' Arguments are stored unchanged and without checks, and every property stays writable
    ''' afterward.
    ''' </summary>
    Public Sub New(ByVal text As String, ByVal controlBoardName As String, ByVal powerBoardPrefix As String, ByVal pinoutForm As System.Windows.Forms.Form)
        Me.Text = text
        Me.ControlBoardName = controlBoardName
        Me.PowerBoardPrefix = powerBoardPrefix
        Me.PinoutForm = pinoutForm
    End Sub

#End Region

#End Region

End Class
