Namespace My

    Partial Friend NotInheritable Class MySettings

        ''' <summary>
        ''' Mono's settings provider keeps no serialized form for a user setting that has no stored
        ''' value, and Save then writes it as an empty value that the next start reads in place of the
        ''' default. Such a setting gets its default as its serialized form when the values load.
        ''' </summary>
        Private Sub MySettings_SettingsLoaded(ByVal sender As Object, ByVal e As System.Configuration.SettingsLoadedEventArgs) Handles Me.SettingsLoaded
            For Each oValue As System.Configuration.SettingsPropertyValue In PropertyValues
                ' Reading the value is what tells a stored value from a default.
                If oValue.PropertyValue IsNot Nothing AndAlso oValue.UsingDefaultValue Then oValue.SerializedValue = oValue.Property.DefaultValue
            Next
        End Sub
    End Class
End Namespace
