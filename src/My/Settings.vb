Namespace My

    Partial Friend NotInheritable Class MySettings
        ''' <summary>
        ''' Mono stores a setting that still holds its default as an empty value, which then reads
        ''' back as "" or fails to convert. Each value is assigned to itself first, so every setting
        ''' is stored as it stands.
        ''' </summary>
        Public Overrides Sub Save()
            For Each setting As Global.System.Configuration.SettingsProperty In Properties
                Me(setting.Name) = Me(setting.Name)
            Next
            MyBase.Save()
        End Sub
    End Class
End Namespace
