' Stand-in for the maker's licence library (RoboLicense), which is not available here.
' No licence is ever valid and every confirmation is refused; there is no key, setting or bypass.
Namespace RoboLicense

    Public Enum AppFeatures
        AdminAccess
        SyntaxEditor
    End Enum

    Public Enum LicenseStatus
        Valid
        NotLicensed
    End Enum

    Public Class SecurityHelper
        Public Shared Function GetLicenseStatus(ByVal feature As AppFeatures, ByVal licenseKey As Object) As LicenseStatus
            Return LicenseStatus.NotLicensed
        End Function

        ''' <summary>Shows the message in the licence dialog and refuses.</summary>
        Public Shared Function ConfirmLicense(ByVal owner As IWin32Window, ByVal feature As AppFeatures, ByVal message As String) As Boolean
            Using dlg As New LicenseDialog(feature, message)
                dlg.ShowDialog(owner)
            End Using
            Return False
        End Function
    End Class

    Public Class LicenseDialog
        Inherits Form

        Public Sub New(ByVal feature As AppFeatures, Optional ByVal message As String = "")
            Text = "License"
            Width = 420
            Height = 200
            StartPosition = FormStartPosition.CenterParent
            Dim lbl As New Label With {.Dock = DockStyle.Fill, .Padding = New Padding(10)}
            lbl.Text = If(message = "", "", message & vbCrLf & vbCrLf) &
                "No license is available in this build: " & feature.ToString() & " is not licensed and cannot be confirmed here."
            Dim btnOk As New Button With {.Text = "OK", .Dock = DockStyle.Bottom, .DialogResult = DialogResult.OK}
            Controls.Add(lbl)
            Controls.Add(btnOk)
            AcceptButton = btnOk
        End Sub
    End Class

End Namespace
