Namespace My

    ''' <summary>
    ''' The user settings the forms read and write (last periods and values typed), kept per user by
    ''' the framework's settings provider.
    ''' </summary>
    <Global.System.Runtime.CompilerServices.CompilerGeneratedAttribute(),
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("Microsoft.VisualStudio.Editors.SettingsDesigner.SettingsSingleFileGenerator", "16.0.0.0"),
     Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>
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
        Public Property UltimaDataAcessoDiario() As String
            Get
                Return CType(Me("UltimaDataAcessoDiario"), String)
            End Get
            Set(ByVal value As String)
                Me("UltimaDataAcessoDiario") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),
         Global.System.Configuration.DefaultSettingValueAttribute("")>
        Public Property UltimoPeriodoAcessoPessoal() As String
            Get
                Return CType(Me("UltimoPeriodoAcessoPessoal"), String)
            End Get
            Set(ByVal value As String)
                Me("UltimoPeriodoAcessoPessoal") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),
         Global.System.Configuration.DefaultSettingValueAttribute("")>
        Public Property UltimoPeriodoContasPagar() As String
            Get
                Return CType(Me("UltimoPeriodoContasPagar"), String)
            End Get
            Set(ByVal value As String)
                Me("UltimoPeriodoContasPagar") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),
         Global.System.Configuration.DefaultSettingValueAttribute("")>
        Public Property UltimoPeriodoContasReceber() As String
            Get
                Return CType(Me("UltimoPeriodoContasReceber"), String)
            End Get
            Set(ByVal value As String)
                Me("UltimoPeriodoContasReceber") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),
         Global.System.Configuration.DefaultSettingValueAttribute("")>
        Public Property UltimoPeriodoTickets() As String
            Get
                Return CType(Me("UltimoPeriodoTickets"), String)
            End Get
            Set(ByVal value As String)
                Me("UltimoPeriodoTickets") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),
         Global.System.Configuration.DefaultSettingValueAttribute("")>
        Public Property ValorFixoSaldoFluxoDeCaixa() As String
            Get
                Return CType(Me("ValorFixoSaldoFluxoDeCaixa"), String)
            End Get
            Set(ByVal value As String)
                Me("ValorFixoSaldoFluxoDeCaixa") = value
            End Set
        End Property

    End Class

    <Global.Microsoft.VisualBasic.HideModuleNameAttribute(),
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),
     Global.System.Runtime.CompilerServices.CompilerGeneratedAttribute()>
    Friend Module MySettingsProperty

        <Global.System.ComponentModel.Design.HelpKeywordAttribute("My.Settings")>
        Friend ReadOnly Property Settings() As Global.Galnelia.EstacionamentoWinforms.My.MySettings
            Get
                Return Global.Galnelia.EstacionamentoWinforms.My.MySettings.Default
            End Get
        End Property

    End Module

End Namespace
