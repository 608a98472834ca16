Imports Galnelia.Comum.modPUBLICO
Imports Galnelia.EstacionamentoWinforms.modPRINCIPAL
Imports System.Threading

Public Class frmSO_AT_AUTOMATICAS

    ''' <summary>
    ''' CNPJ of the company with ID 1, filled by CarregarDados. It stays empty when that company is
    ''' not found or has no CNPJ. Both service checks send it: the verify link sends it as stored,
    ''' and Atualizar sends it after Somente_Numeros.
    ''' </summary>
    Dim cnpj As String = String.Empty
    Private WithEvents download As Comum.Download
    ''' <summary>
    ''' Set by AjustarTela when the user may not add schedules. chkAT_AUTO_Changed reads it so that
    ''' ticking the box never re-enables cmdINCLUIR.
    ''' </summary>
    Dim restricaoInclusao As Boolean = False
    ''' <summary>
    ''' Same as restricaoInclusao, but for deleting, so cmdEXCLUIR stays disabled whatever the
    ''' checkbox state is.
    ''' </summary>
    Dim restricaoExclusao As Boolean = False

    ''' <summary>
    ''' Rebuilds dgvAGENDA from the agenda_tarefas rows whose tipo_tarefa is the automatic-update
    ''' type. Each row is first built as one text "id|description|last run" and then split on "|"
    ''' into cells. Called on load and again after deletions.
    ''' </summary>
    Public Sub CarregarLista()
        Dim objConsulta As New Comum.Consultas(DLLSessao)
        Dim tblAgenda As DataTable
        Dim strRetorno As String = ""

        ' The filter compares tipo_tarefa with the integer value of the AtualizacaoAutomatica enum
        ' member.
        tblAgenda = objConsulta.RetornaTabela("select * from agenda_tarefas where tipo_tarefa = " & CInt(Comum.AgendaTarefas.TipoTarefa.AtualizacaoAutomatica).ToString(), 0, False)

        ' Columns and rows are cleared and re-added on every call, so reloading after a delete
        ' does not stack duplicate columns.
        dgvAGENDA.Columns.Clear()
        dgvAGENDA.Rows.Clear()
        dgvAGENDA.Columns.Add("id", "id")
        dgvAGENDA.Columns.Add("tarefas", "Tarefas")
        dgvAGENDA.Columns.Add("ultima_execucao", "Última Execução")

        DLLSessao.TraduzGrid(dgvAGENDA, False)

        For i As Integer = 0 To tblAgenda.Rows.Count - 1
            With tblAgenda
                ' Each recognised frequency assigns strRetorno rather than appending to it. This
                ' is what starts each row's text afresh before the optional date and time parts
                ' are added.
                Select Case CType(.Rows(i)("tipo_momento"), Comum.AgendaTarefas.TipoMomento)
                    Case Comum.AgendaTarefas.TipoMomento.Diariamente
                        strRetorno = DLLSessao.TraduzPalavra("Diariamente", False, False) & ", "
                    Case Comum.AgendaTarefas.TipoMomento.Semanalmente
                        strRetorno = DLLSessao.TraduzPalavra("Semanalmente", False, False) & ", "
                    Case Comum.AgendaTarefas.TipoMomento.Mensalmente
                        strRetorno = DLLSessao.TraduzPalavra("Mensalmente", False, False) & ", "
                End Select
                ' The start date is added only when the column is not null, formatted as
                ' day/month/year.
                If .Rows(i)("data") IsNot DBNull.Value Then
                    strRetorno &= DLLSessao.TraduzPalavra("a partir de", False, False) & " " & CType(.Rows(i)("data"), Date).ToString("dd/MM/yyyy") & ", "
                End If
                If .Rows(i)("hora") IsNot DBNull.Value Then
                    strRetorno &= DLLSessao.TraduzPalavra("às", False, False) & " " & .Rows(i)("hora").ToString() & ", "
                End If
                ' Drops the trailing ", " left by the last part appended. For example,
                ' "Semanalmente, às 08:00, " becomes "Semanalmente, às 08:00".
                strRetorno = strRetorno.Substring(0, strRetorno.Length - 2)
                ' The last run time goes after a "|", so the split gives a third cell. When it is
                ' null, only two cells are added and the last-run column stays blank.
                If .Rows(i)("ultima_execucao") IsNot DBNull.Value Then
                    strRetorno &= "|" & CType(.Rows(i)("ultima_execucao"), Date).ToString("dd/MM/yyyy HH:mm:ss")
                End If
                ' The id is put in front so the first split cell fills the hidden "id" column. For
                ' example "7|Semanalmente, às 08:00|<last run>" gives three cells.
                strRetorno = tblAgenda.Rows(i)("id") & "|" & strRetorno
                dgvAGENDA.Rows.Add(strRetorno.Split("|"c))
            End With
        Next

        ' The id column is hidden but still read by name when editing or deleting the selected
        ' row.
        dgvAGENDA.Columns(0).Visible = False
        dgvAGENDA.Columns(1).Width = 425
        dgvAGENDA.Columns(2).Width = 150

    End Sub

    ''' <summary>
    ''' Prepares the screen before any data is loaded. It translates texts and limits the checkbox
    ''' to administrators. It also records which add/delete restrictions apply to this user so later
    ''' enable toggling respects them.
    ''' </summary>
    Private Sub AjustarTela()
        Dim restricao As Comum.RestricoesCadastros

        Me.Location = New Point(10, 10)

        DLLSessao.TraduzTela(Me, ToolTipAtualizacoesAutomaticas, False, False)

        lblAGUARDE.Text = "** " & DLLSessao.TraduzPalavra("Aguarde", False, False) & "... **"
        lblAVISO_INTERNET.Text = DLLSessao.TraduzPalavra("Este serviço é disponibilizado somente para os clientes que contratarem o serviço e requer uma conexão com a Internet", False, False) & "."
        lblATE.Text = DLLSessao.TraduzPalavra("O serviço de atualização automática faz com que o sistema verifique via Internet se há uma atualização e faça o download automaticamente, avisando quando estiver disponível no computador para a atualizar", False, False) & "."
        ' Places the status label 6 pixels to the right of the title, whatever width the title has
        ' after translation.
        lblSTATUS.Left = lblTITULO.Right + 6
        ' Only administrators may change the setting; others see lblADMIN instead.
        chkAT_AUTO.Enabled = DLLSessao.DadosUsuario.Administrador
        lblADMIN.Visible = Not DLLSessao.DadosUsuario.Administrador

        ' Centres the wait panel on the form. That panel's visibility also controls whether the
        ' form may close.
        CentralizaObjeto(pnlAGUARDE, Me)

        restricao = New Comum.RestricoesCadastros(DLLSessao)

        ' A restriction disables the button at once and is remembered in the flag.
        ' chkAT_AUTO_Changed runs later and would otherwise enable it again.
        If restricao.VerificaRestricaoCadastro(DLLSessao.DadosUsuario.ID, Comum.RestricoesCadastros.TiposTelasCadastro.AgendaTarefas, Comum.RestricoesCadastros.TiposAcao.IncluirRegistro) = True Then
            cmdINCLUIR.Enabled = False
            restricaoInclusao = True
        End If

        If restricao.VerificaRestricaoCadastro(DLLSessao.DadosUsuario.ID, Comum.RestricoesCadastros.TiposTelasCadastro.AgendaTarefas, Comum.RestricoesCadastros.TiposAcao.ExcluirRegistro) = True Then
            cmdEXCLUIR.Enabled = False
            restricaoExclusao = True
        End If

    End Sub

    ''' <summary>
    ''' Loads the name and CNPJ of the company with ID 1, restores the saved on/off setting, applies
    ''' the matching control state and fills the schedule grid.
    ''' </summary>
    Private Sub CarregarDados()
        Dim objEmpresas As New Estacionamento.Empresas(DLLSessao, False, False)
        Dim empresa As New Estacionamento.Empresas.stuEMPRESA

        If objEmpresas.LocalizarEmpresa(1, empresa) Then
            txtNOME.Text = empresa.Nome.Trim
            If empresa.CNPJ Is Nothing Then
                cnpj = ""
            Else
                cnpj = empresa.CNPJ
            End If
        End If

        ' Starts unchecked so a missing or unparsable "HabilitaAtAuto" value leaves the feature
        ' off. TryParse also writes False on failure, and VB copies that result back into the
        ' property.
        chkAT_AUTO.Checked = False
        Boolean.TryParse(DLLSessao.LerConfig("HabilitaAtAuto"), chkAT_AUTO.Checked)
        ' Called directly because assigning the same Checked value does not raise CheckedChanged.
        ' Without this call the controls might never get their initial state.
        chkAT_AUTO_Changed(Nothing, Nothing)

        CarregarLista()

    End Sub

    ''' <summary>
    ''' Run on a worker thread by the verify link. Because InvokeRequired is then true, the whole
    ''' body is marshalled to the UI thread by Invoke, which blocks the worker until it finishes. It
    ''' reports the version, asks the service about the contract and shows one message for the
    ''' result.
    ''' </summary>
    Private Sub VerificarAtualizacaoAutomatica()
        Dim servico As Comum.ServicosOnline
        Dim ver As Version
        Dim resultadoVerificacao As Comum.ServicosOnline.ResultadoVerificacaoAtualizacaoAutomatica

        If InvokeRequired Then
            Invoke(New ThreadStart(AddressOf VerificarAtualizacaoAutomatica))
        Else
            Dim idEmpresa As Integer = 0
            Dim idSessao As String = ""
            Dim urlServico As String = ""

            servico = New Comum.ServicosOnline(DLLSessao)

            ver = My.Application.Info.Version

            ' The running application's Major, Minor and Build numbers are sent to the service
            ' before the verification call.
            servico.InformaVersao(ver.Major.ToString, ver.Minor.ToString, ver.Build.ToString)

            ver = Nothing

            resultadoVerificacao = servico.VerificaAtualizacaoAutomatica(cnpj, idEmpresa, idSessao, urlServico)

            Select Case resultadoVerificacao
                Case Comum.ServicosOnline.ResultadoVerificacaoAtualizacaoAutomatica.FalhaAutenticacao
                    MsgBox(DLLSessao.TraduzPalavra("Houve uma falha na autenticação com o servidor. Tente novamente.", False, False), MsgBoxStyle.Critical)
                Case Comum.ServicosOnline.ResultadoVerificacaoAtualizacaoAutomatica.FalhaConexaoServidor
                    MsgBox(DLLSessao.TraduzPalavra("Não foi possível consultar o estado do serviço. Verifique sua conexão com a internet.", False, False), MsgBoxStyle.Critical)
                Case Comum.ServicosOnline.ResultadoVerificacaoAtualizacaoAutomatica.ContratoNaoEncontrado
                    MsgBox(DLLSessao.TraduzPalavra("O sistema não conseguiu localizar o contrato do serviço para a empresa. Entre em contato com seu revendedor para mais informações.", False, False), MsgBoxStyle.Exclamation)
                Case Comum.ServicosOnline.ResultadoVerificacaoAtualizacaoAutomatica.ContratoVencido
                    MsgBox(DLLSessao.TraduzPalavra("A validade do contrato do serviço para a empresa foi excedida. Entre em contato com seu revendedor para mais informações.", False, False), MsgBoxStyle.Exclamation)
                ' Every other result, including the version-related ones, is reported as a
                ' contract in good standing.
                Case Else
                    MsgBox(DLLSessao.TraduzPalavra("O contrato do serviço para a empresa está em situação regular.", False, False), MsgBoxStyle.Information)
            End Select
        End If
    End Sub

    ''' <summary>
    ''' Checks and saves the on/off setting. Enabling with no schedule in the grid is refused with a
    ''' message and returns False, leaving the saved config unchanged. Otherwise "HabilitaAtAuto" is
    ''' saved as "True" or "False".
    ''' </summary>
    Private Function EnviarDados() As Boolean

        If chkAT_AUTO.Checked And dgvAGENDA.RowCount = 0 Then
            MsgBox(DLLSessao.TraduzPalavra("Para habilitar as atualizações automáticas, é necessário incluir algum agendamento para que seja possível baixá-las.", False, False), MsgBoxStyle.Exclamation)
            Return False
        End If

        DLLSessao.SalvarConfig("HabilitaAtAuto", chkAT_AUTO.Checked.ToString())

        Return True

    End Function

    ''' <summary>
    ''' Marshalled to the UI thread the same way as VerificarAtualizacaoAutomatica. When a newer
    ''' version is available, it downloads the installer through frmDOWNLOAD, records the outcome in
    ''' the remote service log and, on success, asks frmPRINCIPAL to proceed with the update.
    ''' </summary>
    Private Sub Atualizar()
        Dim servico As Comum.ServicosOnline
        Dim resultadoVerificacao As Comum.ServicosOnline.ResultadoVerificacaoAtualizacaoAutomatica
        Dim resultadoLog As Comum.ServicosOnline.ResultadoSalvarLogRemoto
        Dim idEmpresa As Integer = 0
        Dim strVersao As String = String.Empty
        Dim strUrlServico As String = String.Empty
        Dim caminhoLocal As String
        Dim logAutomatico As String = String.Empty
        Dim deveAtualizar As Boolean
        Dim inicioDownload As DateTime
        Dim versao As Version
        Dim frm As frmDOWNLOAD

        If InvokeRequired Then
            Invoke(New ThreadStart(AddressOf Atualizar))
        Else
            servico = New Comum.ServicosOnline(DLLSessao)

            versao = My.Application.Info.Version

            servico.InformaVersao(versao.Major.ToString, versao.Minor.ToString, versao.Build.ToString)

            versao = Nothing

            ' Only the digits of the CNPJ are sent here. strVersao and strUrlServico are then used
            ' as the version to fetch and the download source.
            resultadoVerificacao = servico.VerificaAtualizacaoAutomatica(Comum.modPUBLICO.Somente_Numeros(cnpj), idEmpresa, strVersao, strUrlServico)

            Select Case resultadoVerificacao
                Case Comum.ServicosOnline.ResultadoVerificacaoAtualizacaoAutomatica.FalhaAutenticacao
                    MsgBox(DLLSessao.TraduzPalavra("Houve uma falha na autenticação com o servidor. Tente novamente.", False, False), MsgBoxStyle.Critical)
                Case Comum.ServicosOnline.ResultadoVerificacaoAtualizacaoAutomatica.FalhaConexaoServidor
                    MsgBox(DLLSessao.TraduzPalavra("Não foi possível consultar o estado do serviço. Verifique sua conexão com a internet.", False, False), MsgBoxStyle.Critical)
                Case Comum.ServicosOnline.ResultadoVerificacaoAtualizacaoAutomatica.ContratoNaoEncontrado
                    MsgBox(DLLSessao.TraduzPalavra("O sistema não conseguiu localizar o contrato do serviço para a empresa. Entre em contato com seu revendedor para mais informações.", False, False), MsgBoxStyle.Exclamation)
                Case Comum.ServicosOnline.ResultadoVerificacaoAtualizacaoAutomatica.ContratoVencido
                    MsgBox(DLLSessao.TraduzPalavra("A validade do contrato do serviço para a empresa foi excedida. Entre em contato com seu revendedor para mais informações.", False, False), MsgBoxStyle.Exclamation)
                Case Comum.ServicosOnline.ResultadoVerificacaoAtualizacaoAutomatica.VersaoMaisRecente
                    MsgBox(DLLSessao.TraduzPalavra("Você já possui a última versão do sistema.", False, False), MsgBoxStyle.Information)
                Case Comum.ServicosOnline.ResultadoVerificacaoAtualizacaoAutomatica.VersaoDisponivel
                    inicioDownload = Now

                    ' Makes sure the download folder exists under the application path before a
                    ' file is written there.
                    If IO.Directory.Exists(DLLSessao.CaminhoApp & "Atualizacoes\") = False Then IO.Directory.CreateDirectory(DLLSessao.CaminhoApp & "Atualizacoes\")

                    ' The version text becomes part of the file name, so Nothing or any character
                    ' invalid in file names skips the download and logs an invalid local path. For
                    ' example, "1.2.3" gives "at-EstacionamentoNet_1.2.3.exe".
                    If strVersao Is Nothing OrElse strVersao.IndexOfAny(IO.Path.GetInvalidFileNameChars()) >= 0 Then
                        pnlAGUARDE.Visible = False
                        logAutomatico = DLLSessao.TraduzPalavra("Atualização automática", False, False) & " - " & DLLSessao.TraduzPalavra("Caminho do arquivo local inválido", False, False)
                    Else
                        caminhoLocal = DLLSessao.CaminhoApp & "Atualizacoes\at-EstacionamentoNet_" & strVersao & ".exe"

                        'INICIAR DOWNLOAD
                        frm = New frmDOWNLOAD
                        frm.Show()

                        frm.IniciaDownload(strUrlServico, caminhoLocal)

                        ' Waits until the download form has closed, pumping messages every 50 ms
                        ' so it keeps working. ResultadoDownload is read only after it is gone.
                        While VerificaFormAberto(frm.Name)
                            Application.DoEvents()
                            Thread.Sleep(50)
                        End While

                        pnlAGUARDE.Visible = False

                        Select Case frm.ResultadoDownload
                            Case Comum.Download.RespostaDownloadArquivo.OK
                                ' Remembers which version was fetched and where it was saved.
                                DLLSessao.SalvarConfig("UltVersaoBaixada", strVersao)
                                DLLSessao.SalvarConfig("UltCaminhoVersaoBaixada", caminhoLocal)

                                logAutomatico = DLLSessao.TraduzPalavra("Atualização automática", False, False) & " - " & DLLSessao.TraduzPalavra("OK", False, False)
                                deveAtualizar = True
                            Case Comum.Download.RespostaDownloadArquivo.Cancelado
                                logAutomatico = DLLSessao.TraduzPalavra("Atualização automática", False, False) & " - " & DLLSessao.TraduzPalavra("Cancelada pelo usuário", False, False)
                            Case Comum.Download.RespostaDownloadArquivo.ErroConexao
                                logAutomatico = DLLSessao.TraduzPalavra("Atualização automática", False, False) & " - " & DLLSessao.TraduzPalavra("Falha ao conectar servidor", False, False)
                            Case Comum.Download.RespostaDownloadArquivo.ErroCaminhoLocal
                                logAutomatico = DLLSessao.TraduzPalavra("Atualização automática", False, False) & " - " & DLLSessao.TraduzPalavra("Caminho do arquivo local inválido", False, False)
                            Case Comum.Download.RespostaDownloadArquivo.ErroDownload
                                logAutomatico = DLLSessao.TraduzPalavra("Atualização automática", False, False) & " - " & DLLSessao.TraduzPalavra("Erro ao executar", False, False)
                            ' This result sets no log text, so nothing is sent to the remote log,
                            ' but the update still proceeds.
                            Case Comum.Download.RespostaDownloadArquivo.Download
                                logAutomatico = String.Empty
                                deveAtualizar = True
                        End Select
                    End If

                    ' The remote log is written only when a message was set. Result values other
                    ' than the two failures shown produce no dialog.
                    If logAutomatico <> String.Empty Then
                        resultadoLog = servico.SalvarLog(idEmpresa, inicioDownload, Now, logAutomatico, Comum.ServicosOnline.TipoServicoOnline.AtualizacaoAutomatica)

                        Select Case resultadoLog
                            Case Comum.ServicosOnline.ResultadoSalvarLogRemoto.FalhaAutenticacao
                                MsgBox(DLLSessao.TraduzPalavra("Não foi possível salvar o log remoto da utilização do serviço devido à um erro na autenticação com o servidor.", False, False), MsgBoxStyle.Critical)
                            Case Comum.ServicosOnline.ResultadoSalvarLogRemoto.FalhaConexaoServidor
                                MsgBox(DLLSessao.TraduzPalavra("Não foi possível conectar ao servidor para salvar o log remoto da utilização do serviço. Verifique sua conexão com a internet.", False, False), MsgBoxStyle.Critical)
                        End Select
                    End If

                    If deveAtualizar Then
                        frmPRINCIPAL.TestaBaixarAtualizacao()
                    End If
            End Select
        End If

    End Sub

    ''' <summary>
    ''' Disables both action links while work runs and shows the wait panel. The visible panel is
    ''' also what stops the form from closing.
    ''' </summary>
    Private Sub HabilitarControles(habilitar As Boolean)
        lnkVERIFICAR.Enabled = habilitar
        lnkATUALIZAR.Enabled = habilitar
        pnlAGUARDE.Visible = Not habilitar
    End Sub
    Private Sub frmSO_AT_AUTOMATICAS_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Closing is refused while a check or download is in progress, that is, while the wait
        ' panel is shown.
        If pnlAGUARDE.Visible Then
            e.Cancel = True
        End If
    End Sub

    Private Sub frmSO_AT_AUTOMATICAS_Load(sender As Object, e As System.EventArgs) Handles Me.Load
        AjustarTela()
        CarregarDados()
    End Sub

    Private Sub chkAT_AUTO_Changed(sender As Object, e As System.EventArgs) Handles chkAT_AUTO.CheckedChanged
        ' Controls are usable only when the feature is ticked and the user is an administrator;
        ' both conditions are needed.
        Dim habilitado As Boolean = chkAT_AUTO.Checked And DLLSessao.DadosUsuario.Administrador

        lnkATUALIZAR.Enabled = habilitado
        lnkHISTORICO.Enabled = habilitado
        lnkVERIFICAR.Enabled = habilitado
        ' Buttons restricted by AjustarTela are never enabled here.
        If restricaoInclusao = False Then
            cmdINCLUIR.Enabled = habilitado
        End If
        cmdALTERAR.Enabled = habilitado
        If restricaoExclusao = False Then
            cmdEXCLUIR.Enabled = habilitado
        End If
        dgvAGENDA.Enabled = habilitado
    End Sub

    Private Sub lnkVERIFICAR_SERVICO_LinkClicked(sender As System.Object, e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkVERIFICAR.LinkClicked
        ' The check runs on a separate thread while this loop pumps messages every 50 ms. That
        ' pumping lets the thread's Invoke call run on the UI thread. Controls are restored only
        ' after the thread ends.
        HabilitarControles(False)
        Dim th As New Threading.Thread(AddressOf Me.VerificarAtualizacaoAutomatica)
        th.Start()
        While th.IsAlive
            Threading.Thread.Sleep(50)
            Application.DoEvents()
        End While
        HabilitarControles(True)
    End Sub
    Private Sub lnkHISTORICO_LinkClicked(sender As System.Object, e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkHISTORICO.LinkClicked
        ' The log form is told which service type to list before it is opened.
        frmSO_LOG.InformaTipoServico(Comum.ServicosOnline.TipoServicoOnline.AtualizacaoAutomatica)
        Abre_Form(frmSO_LOG)
    End Sub

    Private Sub btnOK_Click(sender As System.Object, e As System.EventArgs) Handles btnOK.Click
        If EnviarDados() Then
            Close()
        End If
    End Sub

    Private Sub lnkATUALIZAR_LinkClicked(sender As System.Object, e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkATUALIZAR.LinkClicked
        Dim th As Thread

        ' The setting is saved first. Enabling without any schedule stops here before any download
        ' starts.
        If EnviarDados() = False Then Exit Sub

        HabilitarControles(False)
        th = New Threading.Thread(AddressOf Me.Atualizar)
        th.Start()
        While th.IsAlive
            Threading.Thread.Sleep(50)
            Application.DoEvents()
        End While
        HabilitarControles(True)
    End Sub

    Private Sub cmdINCLUIR_Click(sender As System.Object, e As System.EventArgs) Handles cmdINCLUIR.Click
        ' The data form is given the task type before it opens, so a new schedule is created as an
        ' automatic-update task.
        frmAGENDA_TAREFAS_DADOS.InformarTipo(Comum.AgendaTarefas.TipoTarefa.AtualizacaoAutomatica)
        Abre_Form(frmAGENDA_TAREFAS_DADOS)
    End Sub
    Private Sub dgvAGENDA_CellDoubleClick(sender As System.Object, e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgvAGENDA.CellDoubleClick
        ' The form is opened first and then loaded with the id of the first selected row, read
        ' from the hidden "id" column.
        If dgvAGENDA.Rows.Count = 0 Then Exit Sub
        frmAGENDA_TAREFAS_DADOS.InformarTipo(Comum.AgendaTarefas.TipoTarefa.AtualizacaoAutomatica)
        Abre_Form(frmAGENDA_TAREFAS_DADOS)
        frmAGENDA_TAREFAS_DADOS.CarregarDados(CInt(dgvAGENDA.SelectedRows(0).Cells("id").Value))
    End Sub
    Private Sub cmdALTERAR_Click(sender As System.Object, e As System.EventArgs) Handles cmdALTERAR.Click
        ' Editing reuses the double-click path, so both act on the first selected row.
        dgvAGENDA_CellDoubleClick(Nothing, Nothing)
    End Sub

    Private Sub cmdEXCLUIR_Click(sender As System.Object, e As System.EventArgs) Handles cmdEXCLUIR.Click
        Dim msg As String = String.Empty
        ' The delete password is checked before the selection, so a cancelled or wrong password
        ' ends the action with nothing changed.
        If Testa_Senha(Comum.Usuarios.TipoSenha.ExcluirRegistro) = False Then Exit Sub

        If dgvAGENDA.SelectedRows.Count = 0 Then Exit Sub

        If dgvAGENDA.SelectedRows.Count = 1 Then
            ' With one row selected, the prompt quotes that row's description from cell 1.
            msg = DLLSessao.TraduzPalavra("Deseja excluir o", False, False) & " " & DLLSessao.TraduzPalavra("agendamento", False, False).ToLower & " " & """" & dgvAGENDA.SelectedRows(0).Cells(1).Value.ToString & """ " & DLLSessao.TraduzPalavra("do seu cadastro?", False, False)
        ElseIf dgvAGENDA.SelectedRows.Count > 1 Then
            msg = DLLSessao.TraduzPalavra("Deseja excluir todos os registros selecionados?", False, False)
        End If

        ' Answering No aborts. Yes deletes each selected row by its hidden id.
        If MsgBox(msg, MsgBoxStyle.Question Or MsgBoxStyle.YesNo) = MsgBoxResult.No Then Exit Sub
        Dim tarefas As New Comum.AgendaTarefas(DLLSessao)
        For index As Integer = 0 To dgvAGENDA.SelectedRows.Count - 1
            tarefas.ExcluirAgenda(CInt(dgvAGENDA.SelectedRows(index).Cells("id").Value))
        Next

        ' The grid is reloaded from the database so deleted schedules disappear.
        CarregarLista()
    End Sub

    Private Sub btnCANCELAR_Click(sender As Object, e As EventArgs) Handles btnCANCELAR.Click
        ' Closes without calling EnviarDados, so checkbox changes are not saved.
        Close()
    End Sub


End Class
