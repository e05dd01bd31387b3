Namespace My

    ' The program's settings. User-scoped values are saved by My.Settings.Save().
    Partial Friend NotInheritable Class MySettings
        Inherits Global.System.Configuration.ApplicationSettingsBase

        Public Shared ReadOnly Property [Default]() As MySettings = CType(Synchronized(New MySettings()), MySettings)

        <Global.System.Configuration.UserScopedSetting(), Global.System.Configuration.DefaultSettingValue("")> _
        Public Property LognEmail() As String
            Get
                Return CType(Me("LognEmail"), String)
            End Get
            Set(ByVal value As String)
                Me("LognEmail") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSetting(), Global.System.Configuration.DefaultSettingValue("")> _
        Public Property LoginPass() As String
            Get
                Return CType(Me("LoginPass"), String)
            End Get
            Set(ByVal value As String)
                Me("LoginPass") = value
            End Set
        End Property

        ' The build server that Form5 posts to; the program's .config can point it elsewhere.
        <Global.System.Configuration.ApplicationScopedSetting(), Global.System.Configuration.DefaultSettingValue("https://www.vallerex.example/desktop.php")> _
        Public ReadOnly Property BuildServerUrl() As String
            Get
                Return CType(Me("BuildServerUrl"), String)
            End Get
        End Property
    End Class

    <Global.Microsoft.VisualBasic.HideModuleName()> _
    Friend Module MySettingsProperty
        Friend ReadOnly Property Settings() As MySettings
            Get
                Return MySettings.Default
            End Get
        End Property
    End Module
End Namespace
