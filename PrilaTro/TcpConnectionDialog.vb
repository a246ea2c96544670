Imports System.Windows.Forms

Public Class TcpConnectionDialog
    ''' <summary>
    ''' Address and Port stay unset until OK passes every check; the caller should read them only
    ''' when the dialog returns OK.
    ''' </summary>
    Public Property Address As String
    Public Property Port As String

    Public Sub New()
        InitializeComponent()
        ' Both boxes start from the values saved by the last successful OK.
        txtAddress.Text = My.Settings.TcpAddress
        txtPort.Text = My.Settings.TcpPort
    End Sub

    ''' <summary>
    ''' Focuses and selects the bad field before the message box, so the user can retype as soon as
    ''' it closes.
    ''' </summary>
    Private Sub Alert(msg As String, txt As TextBox)
        txt.Focus()
        txt.SelectAll()
        MessageBox.Show(Me, msg)
    End Sub

    Private Sub btnOk_Click(sender As Object, e As EventArgs) Handles btnOk.Click
        Dim num As Integer
        If String.IsNullOrWhiteSpace(txtAddress.Text) Then
            Alert("Please enter the IP address.", txtAddress)
            Return
        End If
        Dim parts() As String = txtAddress.Text.Split("."c)
        If parts.Length <> 4 OrElse parts.Any(Function(o) Not (Not String.IsNullOrWhiteSpace(o) AndAlso Integer.TryParse(o.Trim(), num) AndAlso num >= 0) OrElse num > 255) Then
            Alert("Please enter a valid IP address.", txtAddress)
            Return
        End If
        If String.IsNullOrWhiteSpace(txtPort.Text) Then
            Alert("Please enter the port.", txtPort)
            Return
        End If
        ' Only ports from 1 to 65535 pass, so "0" fails.
        If Not Integer.TryParse(txtPort.Text.Trim(), num) OrElse Not (num > 0 AndAlso num <= 65535) Then
            Alert("Please enter valid port.", txtPort)
            Return
        End If
        Dim newAddr = ""
        For Each part As String In parts
            If newAddr <> "" Then newAddr &= "."
            newAddr &= part.Trim()
        Next
        Address = newAddr
        Port = txtPort.Text.Trim()
        ' Saved as the next defaults only after every check has passed.
        My.Settings.TcpAddress = Address
        My.Settings.TcpPort = Port
        ' Setting DialogResult to OK tells the caller that Address and Port hold checked values.
        DialogResult = DialogResult.OK
        Close()
    End Sub
End Class
