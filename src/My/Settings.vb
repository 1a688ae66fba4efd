' Handles MySettings' own events. Under Mono a setting that still holds its default when the
' settings are saved is written as an empty value, which reads back as an empty text or the
' earliest date; giving each value to itself before the save writes its default instead.
Namespace My
    Partial Friend NotInheritable Class MySettings

        Private Sub MySettings_SettingsSaving(sender As Object, e As ComponentModel.CancelEventArgs) Handles Me.SettingsSaving
            For Each value As Configuration.SettingsPropertyValue In PropertyValues
                value.PropertyValue = value.PropertyValue
            Next
        End Sub

    End Class
End Namespace
