Imports System.ComponentModel
Imports System.IO

''' <summary>
''' Updates a logic unit of the controller with the firmware update's steps, on the port the
''' program was using (DevicePortName), from a file whose name starts with FilePrefix; any other
''' file is refused with ErrorMessage.
''' </summary>
Public Class frmUpdateLogic
    Inherits frmUpdateFirmware

    Public Property FilePrefix As String = ""
    Public Property ErrorMessage As String = ""
    Public Property DevicePortName As String = ""
    Public Property Num As Integer

    Private Sub frmUpdateLogic_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        ' Runs after the base's Load has listed the ports: only the given port is offered.
        ddlPort.Items.Clear()
        ddlPort.Items.Add(DevicePortName)
        ddlPort.SelectedIndex = 0
        radManual.Checked = True
        radAutomatic.Enabled = False
    End Sub

    Private Sub dlgSelectFirmware_FileOk(ByVal sender As Object, ByVal e As CancelEventArgs) Handles dlgSelectFirmware.FileOk
        If Not Path.GetFileName(dlgSelectFirmware.FileName).StartsWith(FilePrefix, StringComparison.InvariantCultureIgnoreCase) Then
            MsgBox(ErrorMessage)
            e.Cancel = True
        End If
    End Sub
End Class
