Namespace My
    Partial Friend NotInheritable Class MySettings

        ''' <summary>
        ''' Every setting is set to its own value before a save. Mono writes a setting that still holds
        ''' its default as an empty value, which would replace its default (DateTimeFormat, for one) at
        ''' the next start.
        ''' </summary>
        Private Sub MySettings_SettingsSaving(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles Me.SettingsSaving
            For Each setting As System.Configuration.SettingsProperty In Me.Properties
                Me(setting.Name) = Me(setting.Name)
            Next
        End Sub

    End Class
End Namespace
