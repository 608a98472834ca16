' Runs an automatic backup on a worker thread and, when remote backup is enabled in the
' configuration, uploads the resulting file to an FTP service, showing progress in a label. Load
' creates or reuses the backup object, clears its cancel flag, translates the screen and starts
' the worker. The worker runs the local backup and then, if enabled, the upload, which is
' marshalled back onto the UI thread. Progress events from the backup object reach the label
' through Invoke. The cancel button, closing the form and every exit of the backup path call
' Cancelar(True), and a run without error closes the form through FecharForm.
Imports System.Windows.Forms

Public Class frmBACKUP_AUTOMATICO

#Region "Variaveis"

    ''' <summary>
    ''' Lets EnviarBackupParaNuvem call itself again on the UI thread, passing its Object argument
    ''' through Invoke.
    ''' </summary>
    Private Delegate Sub m_DelegateEnviar(ByVal arquivo As Object)
    ''' <summary>
    ''' Filled in ExecutarBackup from the company with id 1; it stays Nothing when no such row
    ''' exists and is then passed as is to VerificaBackupRemoto.
    ''' </summary>
    Private m_CNPJ As String
    ''' <summary>
    ''' Worker started in Load that runs IniciarTarefa; the cancel button aborts it.
    ''' </summary>
    Private m_tarefaParalelaBackupAutomatico As Threading.Thread

    ''' <summary>
    ''' Declared WithEvents so that its Progresso event reaches backupAutomatico_Progresso; an
    ''' instance given through CarregarBackup before Load is kept instead of creating a new one.
    ''' </summary>
    Private WithEvents m_backup As Comum.BackupAutomatico

#End Region

#Region "Eventos"

    Private Sub frmBACKUP_AUTOMATICO_Load(sender As Object, e As EventArgs) Handles Me.Load

        If IsNothing(m_backup) Then
            m_backup = New Comum.BackupAutomatico(DLLSessao)
        End If

        '' reinicializa variável
        m_backup.Cancelar(False)

        ' Sets the initial translated texts before the worker starts, so they cannot overwrite
        ' progress messages the worker sends later.
        AjustaTela()

        ' IniciarTarefa runs off the UI thread, so everything it does to controls or to the form
        ' must go through Invoke, as FecharForm and the progress handler do.
        m_tarefaParalelaBackupAutomatico = New System.Threading.Thread(Sub() IniciarTarefa(m_backup))
        m_tarefaParalelaBackupAutomatico.Start()
    End Sub

    Private Sub btnCANCELAR_Click(sender As Object, e As EventArgs) Handles btnCANCELAR.Click
        ' Disabled at once so that a second click cannot run the cancel sequence again while the
        ' form is closing.
        btnCANCELAR.Enabled = False

        lblCOMUNICANDO.Text = DLLSessao.TraduzPalavra("Cancelando", False, False)

        ' The backup object is flagged as cancelled before the thread is aborted, so work that
        ' checks the flag stops even if the abort has no effect.
        m_backup.Cancelar(True)

        Try
            ' Abort raises ThreadAbortException in the worker; an exception thrown here, for
            ' example because the thread already ended, is ignored.
            m_tarefaParalelaBackupAutomatico.Abort()
        Catch ex As Exception
            ' caso o processo já tenha sido encerrado
        End Try

        FecharForm()
    End Sub

    ''' <summary>
    ''' Also raised after FecharForm or the cancel button close the form, so Cancelar(True) may run
    ''' more than once for the same backup.
    ''' </summary>
    Private Sub frmBACKUP_AUTOMATICO_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        ' Closing the window by any means ends the backup.
        If Not IsNothing(m_backup) Then
            m_backup.Cancelar(True)
        End If
    End Sub

    ''' <summary>
    ''' Raised on the thread doing the backup; Invoke blocks that thread until the label changes on
    ''' the UI thread, and fails once the form is disposed or its handle is gone, which is ignored.
    ''' </summary>
    Private Sub backupAutomatico_Progresso(mensagem As String) Handles m_backup.Progresso
        Try
            Invoke(Sub() lblCOMUNICANDO.Text = mensagem)
        Catch ex As ObjectDisposedException
            ' o formulário já foi fechado
        Catch ex As InvalidOperationException
            ' o formulário já foi fechado
        End Try
    End Sub

#End Region

#Region "Métodos"

    Private Sub IniciarTarefa(backup As Comum.BackupAutomatico)
        ' Waits 3000 ms before the backup starts; a cancel during this pause aborts the thread
        ' before any backup work is done.
        Threading.Thread.Sleep(3000)
        Dim erro = ExecutarBackup()

        ' A non-empty string from ExecutarBackup is an error text shown to the user; an empty one
        ' means the run finished and the form closes itself.
        If erro.Length > 0 Then
            AlertarMensagem(erro, MsgBoxStyle.Critical)
        Else
            FecharForm()
        End If
    End Sub

    Private Sub AlertarMensagem(ByVal mensagem As String, ByVal estiloMensagem As MsgBoxStyle)
        ' OkOnly adds no bits, so the box keeps the given icon style and has only an OK button.
        Dim options As MsgBoxStyle = estiloMensagem + MsgBoxStyle.OkOnly

        ' Acknowledging the message always ends the run: the backup is cancelled and the form
        ' closed.
        If MsgBox(mensagem, options) = MsgBoxResult.Ok Then
            m_backup.Cancelar(True)
            FecharForm()
        End If
    End Sub

    Private Sub FecharForm()
        ' Returns early when VerificaFormAberto reports no open form with this name, which avoids
        ' calling Invoke on a form that is already gone.
        If VerificaFormAberto("frmBACKUP_AUTOMATICO") = False Then
            Exit Sub
        End If

        Try
            ' Invoke runs Close on the UI thread because FecharForm is called from the worker as
            ' well as from the cancel button.
            Invoke(Sub() Me.Close())
        Catch ex As ObjectDisposedException
            ' o formulário já foi fechado
        Catch ex As InvalidOperationException
            ' o formulário já foi fechado
        End Try
    End Sub

    Private Sub AjustaTela()
        ' Only when the form is hosted inside a parent form is it placed at 10,10.
        If Not Me.ParentForm Is Nothing Then
            Me.Location = New System.Drawing.Point(10, 10)
        End If

        DLLSessao.TraduzTela(Me)
        Me.Text = DLLSessao.TraduzPalavra("Backup automático")

        lblCOMUNICANDO.Text = DLLSessao.TraduzPalavra("Iniciando tarefa") + "..."
    End Sub

    Private Sub EnviarBackupParaNuvem(arquivo As Object)
        ' The upload thread started in ExecutarBackup lands here first and re-enters through
        ' Invoke, so the whole body, frmDOWNLOAD included, runs on the UI thread while that thread
        ' waits.
        If InvokeRequired Then
            Invoke(New m_DelegateEnviar(AddressOf EnviarBackupParaNuvem), arquivo)
        Else
            ' The zero and empty locals are passed to VerificaBackupRemoto; in the ContratoOK
            ' branch they serve as the company id for the log and as the FTP user and password.
            Dim servicosOnline As New Comum.ServicosOnline(DLLSessao)
            Dim empresaId As Integer = 0
            Dim serviceId As Integer = 0
            Dim usuarioFTP As String = String.Empty
            Dim senhaFTP As String = String.Empty
            Dim diretorioFTP As String = String.Empty
            Dim arqTexto As String = arquivo.ToString()

            ' Every outcome other than ContratoOK only shows an alert, which after OK cancels the
            ' backup and closes the form; no upload happens then.
            Select Case servicosOnline.VerificaBackupRemoto(m_CNPJ, empresaId, serviceId, usuarioFTP, senhaFTP, diretorioFTP)
                Case Comum.ServicosOnline.ResultadoVerificacaoBackupRemoto.ErroAutenticacao
                    AlertarMensagem(DLLSessao.TraduzPalavra("Houve uma falha na autenticação com o servidor. Tente novamente."), MsgBoxStyle.Critical)
                    Exit Select

                Case Comum.ServicosOnline.ResultadoVerificacaoBackupRemoto.ErroConsultaServico
                    AlertarMensagem(DLLSessao.TraduzPalavra("Não foi possível consultar o estado do serviço. Verifique sua conexão com a internet."), MsgBoxStyle.Critical)
                    Exit Select

                Case Comum.ServicosOnline.ResultadoVerificacaoBackupRemoto.ContratoNaoEncontrado
                    AlertarMensagem(DLLSessao.TraduzPalavra("O sistema não conseguiu localizar o contrato do serviço para a empresa. Entre em contato com seu revendedor para mais informações."), MsgBoxStyle.Exclamation)
                    Exit Select

                Case Comum.ServicosOnline.ResultadoVerificacaoBackupRemoto.ContratoVencido
                    AlertarMensagem(DLLSessao.TraduzPalavra("A validade do contrato do serviço para a empresa foi excedida. Entre em contato com seu revendedor para mais informações."), MsgBoxStyle.Exclamation)
                    Exit Select

                Case Comum.ServicosOnline.ResultadoVerificacaoBackupRemoto.UsuarioNaoEncontrado
                    AlertarMensagem(DLLSessao.TraduzPalavra("Não foi possível localizar as configurações do servidor FTP."), MsgBoxStyle.Critical)
                    Exit Select

                Case Comum.ServicosOnline.ResultadoVerificacaoBackupRemoto.ContratoOK
                    ' Taken before the upload so that the remote log records its start and end
                    ' times.
                    Dim dataInicio As DateTime = Now
                    Dim mensagemLog As String = String.Empty
                    ' Upload options: Salvar when the limit is exhausted and Renomear when the
                    ' file already exists on the server.
                    Dim Acao As Comum.Download.TipoAcaoLimiteEsgotado = Comum.Download.TipoAcaoLimiteEsgotado.Salvar
                    Dim AcaoSeExiste As Comum.Download.TipoAcaoArquivoExiste = Comum.Download.TipoAcaoArquivoExiste.Renomear

                    Using frmDown As New frmDOWNLOAD()

                        ' Shown before the upload starts so that its progress is visible; it is
                        ' closed right after IniciaUpload returns and disposed by the Using block.
                        frmDown.Show()
                        frmDown.InformaCredencial(usuarioFTP, senhaFTP)

                        Dim resultado = frmDown.IniciaUpload(arqTexto, Acao, AcaoSeExiste)

                        frmDown.Close()

                        ' A False return is reported to the user as a compression error, and no
                        ' log is written.
                        If resultado Then
                            ' Each upload outcome becomes a translated log text that is shown as
                            ' progress and then saved remotely.
                            Select Case frmDown.ResultadoUpload
                                Case Comum.Download.RespostaUploadArquivo.Ok
                                    mensagemLog = DLLSessao.TraduzPalavra("Backup Remoto") + " - " + DLLSessao.TraduzPalavra("OK")
                                    m_backup.MensagemProgresso(mensagemLog)
                                    Exit Select

                                Case Comum.Download.RespostaUploadArquivo.Cancelada
                                    mensagemLog = DLLSessao.TraduzPalavra("Backup Remoto") + " - " + DLLSessao.TraduzPalavra("Cancelada pelo usuário")
                                    m_backup.MensagemProgresso(mensagemLog)
                                    Exit Select

                                Case Comum.Download.RespostaUploadArquivo.ArquivoLocalInvalido
                                    mensagemLog = DLLSessao.TraduzPalavra("Backup Remoto") + " - " + DLLSessao.TraduzPalavra("Arquivo Local Inválido")
                                    m_backup.MensagemProgresso(mensagemLog)
                                    Exit Select

                                Case Comum.Download.RespostaUploadArquivo.LimiteEsgotado
                                    mensagemLog = DLLSessao.TraduzPalavra("Backup Remoto") + " - " + DLLSessao.TraduzPalavra("Limite Esgotado")
                                    m_backup.MensagemProgresso(mensagemLog)
                                    Exit Select

                                Case Comum.Download.RespostaUploadArquivo.FalhaApagarArquivosAntigos
                                    mensagemLog = DLLSessao.TraduzPalavra("Backup Remoto") + " - " + DLLSessao.TraduzPalavra("Falha Apagar Arquivos Antigos")
                                    m_backup.MensagemProgresso(mensagemLog)
                                    Exit Select

                                Case Comum.Download.RespostaUploadArquivo.FalhaServidor
                                    mensagemLog = DLLSessao.TraduzPalavra("Backup Remoto") + " - " + DLLSessao.TraduzPalavra("Falha ao conectar servidor")
                                    m_backup.MensagemProgresso(mensagemLog)
                                    Exit Select

                                Case Comum.Download.RespostaUploadArquivo.ErroExecucao
                                    mensagemLog = DLLSessao.TraduzPalavra("Backup Remoto") + " - " + DLLSessao.TraduzPalavra("Erro ao executar")
                                    m_backup.MensagemProgresso(mensagemLog)
                                    Exit Select
                            End Select

                            ' The text stays empty when ResultadoUpload matches none of the cases
                            ' above, and in that case no remote log is written.
                            If Not String.IsNullOrEmpty(mensagemLog) Then
                                Dim resultadoLogRemoto = servicosOnline.SalvarLog(empresaId, dataInicio, Now, mensagemLog, Comum.ServicosOnline.TipoServicoOnline.BackupRemoto)

                                ' Only the authentication and connection failures are reported;
                                ' any other result of SalvarLog is ignored.
                                Select Case resultadoLogRemoto
                                    Case Comum.ServicosOnline.ResultadoSalvarLogRemoto.ErroAutenticacao
                                        AlertarMensagem(DLLSessao.TraduzPalavra("Não foi possível salvar o log remoto da utilização do serviço devido à um erro na autenticação com o servidor."), MsgBoxStyle.Critical)
                                        Exit Select

                                    Case Comum.ServicosOnline.ResultadoSalvarLogRemoto.ErroConsultaServico
                                        AlertarMensagem(DLLSessao.TraduzPalavra("Não foi possível conectar ao servidor para salvar o log remoto da utilização do serviço. Verifique sua conexão com a internet."), MsgBoxStyle.Critical)
                                        Exit Select
                                End Select
                            End If
                        Else
                            MsgBox(DLLSessao.TraduzPalavra("Houve um erro ao compactar o arquivo."), MsgBoxStyle.Critical)
                        End If
                    End Using

                    Exit Select
            End Select
        End If
    End Sub

    ''' <summary>
    ''' Returns the backup error text, or an empty string when the backup succeeds, with or without
    ''' the upload; each exit calls Cancelar(True) first.
    ''' </summary>
    Private Function ExecutarBackup() As String
        Dim resltMsg = m_backup.ExecutarBackupAutomatico()

        If resltMsg.Length > 0 Then
            m_backup.Cancelar(True)
            Return resltMsg
        End If

        ' The configuration value must be exactly the string "True" for the upload to run.
        If DLLSessao.LerConfig("HabilitaBacRemoto") <> "True" Then
            m_backup.Cancelar(True)
            Return String.Empty
        End If

        m_backup.MensagemProgresso("Enviando backup para nuvem")

        Dim consultas As New Comum.Consultas(DLLSessao)

        Using dtrEmpRem As DataTable = consultas.RetornaTabela("select cnpj, nome from empresas where id = 1", 0, False)
            If dtrEmpRem.Rows.Count > 0 Then
                m_CNPJ = dtrEmpRem.Rows(0)("cnpj").ToString()
            End If
        End Using

        Dim caminhoArquivo = m_backup.RetornarCaminhoBackupLocal()

        ' Without a local backup file there is nothing to upload, so the run ends as a success.
        If String.IsNullOrEmpty(caminhoArquivo) Then
            m_backup.Cancelar(True)
            Return String.Empty
        End If

        Dim tarefaDrop As New Threading.Thread(New Threading.ParameterizedThreadStart(AddressOf EnviarBackupParaNuvem))
        tarefaDrop.Start(caminhoArquivo)

        ' Polls every 50 ms until the upload thread ends; because that thread marshals its work
        ' onto the UI thread, this waits until the whole upload, and any alerts it shows, are
        ' finished.
        While tarefaDrop.IsAlive
            Threading.Thread.Sleep(50)
            Application.DoEvents()
        End While

        m_backup.Cancelar(True)
        Return String.Empty
    End Function

#End Region

#Region "Funcões públicas"

    ''' <summary>
    ''' Called before the form loads to share an existing backup object; assigning the WithEvents
    ''' field also connects its Progresso event to this form.
    ''' </summary>
    Public Sub CarregarBackup(backup As Comum.BackupAutomatico)
        m_backup = backup
    End Sub

#End Region


End Class
