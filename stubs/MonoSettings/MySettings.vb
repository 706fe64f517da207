' Works around Mono's settings provider, which saves a user setting that still holds its default
' as an empty value (a Boolean then comes back False). Giving every setting its own value again
' before a save makes each one serialize. Compiled into the parts' My.MySettings off Windows only.
Namespace My

    Partial Friend NotInheritable Class MySettings

        Private Sub SerializeAllBeforeSaving(ByVal sender As Object, ByVal e As Global.System.ComponentModel.CancelEventArgs) Handles Me.SettingsSaving
            For Each setting As Global.System.Configuration.SettingsProperty In Properties
                Me(setting.Name) = Me(setting.Name)
            Next
        End Sub
    End Class
End Namespace
