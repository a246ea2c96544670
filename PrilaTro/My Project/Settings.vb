Namespace My

    Partial Friend NotInheritable Class MySettings

        ' Mono's ApplicationSettingsBase saves a setting that was never assigned (still at its
        ' default) as an empty value, so a first start would lose TcpAddress, DFULoaderPath, ...;
        ' a value assigned once, even to itself, is saved as it is.
        Private Sub MySettings_SettingsSaving(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles Me.SettingsSaving
            For Each value As System.Configuration.SettingsPropertyValue In PropertyValues
                value.PropertyValue = value.PropertyValue
            Next
        End Sub

    End Class
End Namespace
