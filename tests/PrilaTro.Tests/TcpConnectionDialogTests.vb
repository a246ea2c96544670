''' <summary>
''' Checks that confirming the TCP dialog trims the address, stores address and port in the
''' settings, and that a new dialog reads them back.
''' </summary>
Public Class TcpConnectionDialogTests
    <Fact>
    Public Sub Ok_KeepsAddressAndPortInTheSettings()
        UiThread.Run(Sub()
                         Using dlg As New TcpConnectionDialog()
                             dlg.Show()
                             ' The spaces around the address must be gone once OK is handled, as
                             ' the assertions below show.
                             dlg.txtAddress.Text = " 127.0.0.2 "
                             dlg.txtPort.Text = "5001"
                             dlg.btnOk.PerformClick()
                             Assert.Equal(DialogResult.OK, dlg.DialogResult)
                             Assert.Equal("127.0.0.2", dlg.Address)
                         End Using
                         Assert.Equal("127.0.0.2", PrilaTro.My.MySettings.Default.TcpAddress)
                         ' A fresh dialog fills its fields from the settings written by the first
                         ' one.
                         Using again As New TcpConnectionDialog()
                             Assert.Equal("127.0.0.2", again.txtAddress.Text)
                             Assert.Equal("5001", again.txtPort.Text)
                         End Using
                     End Sub)
    End Sub
End Class
