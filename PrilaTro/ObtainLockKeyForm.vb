''' <summary>
''' Asks for the controller's configuration lock key. OK is accepted only with a positive whole
''' number in the box; RememberKey tells whether the caller should keep the key.
''' </summary>
Public Class ObtainLockKeyForm
    Public Property UnlockKey As Integer?

    Public ReadOnly Property RememberKey As Boolean
        Get
            Return chkRemember.Checked
        End Get
    End Property

    Private Sub btnOk_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnOk.Click
        Dim key As Integer
        If Not Integer.TryParse(txtKey.Text.Trim(), key) OrElse key <= 0 Then
            txtKey.Focus()
            txtKey.SelectAll()
            MessageBox.Show(Me, "Please enter the key as a positive whole number.")
            Return
        End If
        UnlockKey = key
        DialogResult = DialogResult.OK
        Close()
    End Sub
End Class
