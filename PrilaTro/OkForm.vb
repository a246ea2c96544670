''' <summary>
''' A modal message with an OK button; Caption is the message shown.
''' </summary>
Public Class OkForm
    Public Property Caption As String
        Get
            Return lblCaption.Text
        End Get
        Set(ByVal value As String)
            lblCaption.Text = value
        End Set
    End Property
End Class
