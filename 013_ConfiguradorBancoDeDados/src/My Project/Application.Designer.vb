Namespace My

    Partial Friend Class MyApplication

        <Global.System.Diagnostics.DebuggerStepThrough()>
        Public Sub New()
            MyBase.New(Global.Microsoft.VisualBasic.ApplicationServices.AuthenticationMode.Windows)
            Me.IsSingleInstance = False
            Me.EnableVisualStyles = True
            Me.SaveMySettingsOnExit = False
            ' The wizard opens frmCONFIG and closes itself, so the program ends with its last form.
            Me.ShutdownStyle = Global.Microsoft.VisualBasic.ApplicationServices.ShutdownMode.AfterAllFormsClose
        End Sub

        ''' <summary>
        ''' "-s" (silent update) is handled by frmCONFIG, "-criacao" and "-forcasqlce" by the wizard.
        ''' Without a switch a new installation (no conexao_db.ini yet) gets the wizard, otherwise
        ''' the settings form.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerStepThrough()>
        Protected Overrides Sub OnCreateMainForm()
            Dim opcao As String = ""
            If Me.CommandLineArgs.Count > 0 Then opcao = Me.CommandLineArgs(0).ToLower.Trim
            If opcao = "-s" OrElse (opcao = "" AndAlso IO.File.Exists(Me.Info.DirectoryPath & "\conexao_db.ini")) Then
                Me.MainForm = Global.ConfiguradorBancoDeDados.frmCONFIG
            Else
                Me.MainForm = Global.ConfiguradorBancoDeDados.frmASSISTENTE
            End If
        End Sub

        ''' <summary>
        ''' Instance name of the services that started the update ("-s nome"); frmEXEC_SCRIPT keeps it
        ''' in the config NomeInstanciaServicos. Empty when the update was not started that way.
        ''' </summary>
        Public ReadOnly Property NomeInstanciaServicos As String
            Get
                If Me.CommandLineArgs.Count > 1 AndAlso Me.CommandLineArgs(0).ToLower.Trim = "-s" Then Return Me.CommandLineArgs(1)
                Return ""
            End Get
        End Property

    End Class

End Namespace
