Namespace My

    Partial Friend NotInheritable Class MySettings

        Private Sub MySettings_SettingsSaving(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles Me.SettingsSaving
            ' Mono writes a setting that was never assigned as an empty string, so each one is
            ' assigned its current value first.
            For Each prop As System.Configuration.SettingsProperty In Me.Properties
                Me(prop.Name) = Me(prop.Name)
            Next
        End Sub
    End Class
End Namespace
