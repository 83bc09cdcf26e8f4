Namespace My

    Partial Friend NotInheritable Class MySettings

        ' Mono's settings provider writes a value that was never set in this run as empty, so each
        ' value is set again before saving and all of them are kept.
        Private Sub MySettings_SettingsSaving(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.SettingsSaving
            For Each value As System.Configuration.SettingsPropertyValue In PropertyValues
                value.PropertyValue = value.PropertyValue
            Next
        End Sub
    End Class
End Namespace
