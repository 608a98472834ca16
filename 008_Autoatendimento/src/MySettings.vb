Namespace My

    ''' <summary>
    ''' The kiosk's settings, kept per user by the framework's settings provider: the last user who
    ''' logged in, and the name of the station the kiosk is (as registered in the main program).
    ''' </summary>
    Partial Friend NotInheritable Class MySettings
        Inherits Global.System.Configuration.ApplicationSettingsBase

        Private Shared defaultInstance As MySettings = CType(Global.System.Configuration.ApplicationSettingsBase.Synchronized(New MySettings()), MySettings)

        Public Shared ReadOnly Property [Default]() As MySettings
            Get
                Return defaultInstance
            End Get
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),
         Global.System.Configuration.DefaultSettingValueAttribute("")>
        Public Property UltimoUsuario() As String
            Get
                Return CType(Me("UltimoUsuario"), String)
            End Get
            Set(ByVal value As String)
                Me("UltimoUsuario") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),
         Global.System.Configuration.DefaultSettingValueAttribute("")>
        Public Property Estacao() As String
            Get
                Return CType(Me("Estacao"), String)
            End Get
            Set(ByVal value As String)
                Me("Estacao") = value
            End Set
        End Property

    End Class

    <Global.Microsoft.VisualBasic.HideModuleName()>
    Friend Module MySettingsProperty

        Friend ReadOnly Property Settings() As Global.Autoatendimento.My.MySettings
            Get
                Return Global.Autoatendimento.My.MySettings.Default
            End Get
        End Property

    End Module

End Namespace
