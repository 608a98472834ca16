Namespace My

    ''' <summary>
    ''' The user settings of the login: the last user name and station, kept per user by the
    ''' framework's settings provider.
    ''' </summary>
    Partial Friend NotInheritable Class MySettings
        Inherits Global.System.Configuration.ApplicationSettingsBase

        ''' <summary>
        ''' Synchronized wraps the single shared instance so that reads and writes from several
        ''' threads go through one lock.
        ''' </summary>
        Private Shared defaultInstance As MySettings = CType(Global.System.Configuration.ApplicationSettingsBase.Synchronized(New MySettings()), MySettings)

        Public Shared ReadOnly Property [Default]() As MySettings
            Get
                Return defaultInstance
            End Get
        End Property

        ''' <summary>
        ''' Values assigned here stay in memory until Save is called on these settings.
        ''' </summary>
        <Global.System.Configuration.UserScopedSettingAttribute(),
         Global.System.Configuration.DefaultSettingValueAttribute("")>
        Public Property UltimoUsuario() As String
            Get
                ' With nothing stored yet, the default "" applies, so a first run yields an empty
                ' user name.
                Return CType(Me("UltimoUsuario"), String)
            End Get
            Set(ByVal value As String)
                Me("UltimoUsuario") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),
         Global.System.Configuration.DefaultSettingValueAttribute("0")>
        Public Property UltimaEstacao() As Integer
            Get
                ' The stored text "0" is converted to the Integer 0 on a first run.
                Return CType(Me("UltimaEstacao"), Integer)
            End Get
            Set(ByVal value As Integer)
                Me("UltimaEstacao") = value
            End Set
        End Property

    End Class

    <Global.Microsoft.VisualBasic.HideModuleNameAttribute()>
    Friend Module MySettingsProperty

        Friend ReadOnly Property Settings() As Global.Galnelia.Estacionamento.Estacao.My.MySettings
            Get
                ' My.Settings resolves to the shared Default instance, so every reader sees the
                ' same values.
                Return Global.Galnelia.Estacionamento.Estacao.My.MySettings.Default
            End Get
        End Property

    End Module

End Namespace
