Namespace My
    Partial Friend NotInheritable Class MySettings
        ''' <summary>
        ''' Mono's settings provider gives the defaults of Settings.Designer.vb in place of the values
        ''' that SaltiLinea.exe.config holds for the user-scoped settings; under Mono they are read
        ''' from there once the settings are loaded.
        ''' </summary>
        Private Sub MySettings_SettingsLoaded(ByVal sender As Object, ByVal e As Global.System.Configuration.SettingsLoadedEventArgs) Handles Me.SettingsLoaded
            If Type.GetType("Mono.Runtime") Is Nothing Then Exit Sub
            Dim Sezione = TryCast(Global.System.Configuration.ConfigurationManager.GetSection("userSettings/SaltiLinea.My.MySettings"), Global.System.Configuration.ClientSettingsSection)
            If Sezione Is Nothing Then Exit Sub
            For Each Impostazione As Global.System.Configuration.SettingElement In Sezione.Settings
                Dim Valore As Global.System.Configuration.SettingsPropertyValue = PropertyValues(Impostazione.Name)
                If Valore Is Nothing OrElse Impostazione.Value.ValueXml Is Nothing Then Continue For
                Valore.SerializedValue = Impostazione.Value.ValueXml.InnerText
                Valore.Deserialized = False
            Next
        End Sub
    End Class
End Namespace
