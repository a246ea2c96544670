''' <summary>
''' A modal question: an OkForm whose buttons are Yes and No; Caption is the question shown.
''' </summary>
Public Class YesNoForm
    Inherits OkForm

    Public Sub New()
        btnOk.Text = "Yes"
        btnOk.DialogResult = DialogResult.Yes
        btnOk.Left = 98
        Dim btnNo As New Button With {.Text = "No", .DialogResult = DialogResult.No, .Location = New Point(181, 78), .Size = btnOk.Size}
        Controls.Add(btnNo)
        CancelButton = btnNo
    End Sub
End Class
