' Imports a text file through an ArquivoImportacao object on a background thread, showing its
' progress and then a result message. The Import button toggles: when its Tag is empty it saves
' the settings, switches its caption to Cancel, marks itself with tagCancelar and starts
' ReceberArquivo. When the Tag is set, it cancels the import and waits for that thread to finish.
' The worker reads the path and checkbox through Me.Invoke, and objARQ's progress events are
' marshalled into Processo. The _cancelar flag, shared by the click handler and the worker, stops
' the result message from showing after a cancel.
Imports System.Threading
Imports Galnelia.Estacionamento
Imports Galnelia.Comum

Public Class frmRECEBER_ARQUIVO

    ''' <summary>
    ''' Declared WithEvents so its Processo event reaches objARQ_Processo; one instance serves every
    ''' import started from this form.
    ''' </summary>
    Private WithEvents objARQ As New ArquivoImportacao(DLLSessao)
    Private threadRecebimento As Thread

    ''' <summary>
    ''' Sentinel compared by reference: btnIMPORTAR.Tag holding this object means an import is
    ''' running, and Nothing means idle.
    ''' </summary>
    Private tagCancelar As New Object
    ''' <summary>
    ''' Set on the UI thread and read by the worker after ImportarArquivo returns; when True, the
    ''' outcome message is skipped.
    ''' </summary>
    Private _cancelar As Boolean

#Region " Métodos Delegate "

    ''' <summary>
    ''' Used with Me.Invoke so the rejected-rows form is created and shown on the UI thread rather
    ''' than on the worker.
    ''' </summary>
    Private Delegate Sub dlgREJEITADOS(ByRef Rejeitados As DataTable)

    Private Sub AbreRejeitados(ByRef Rejeitados As DataTable)
        Dim frmREJEITADAS As New frmREJEITADAS
        frmREJEITADAS.RecebeDados(Rejeitados)
        frmREJEITADAS.Show()
    End Sub

    Private Delegate Sub dlgCONTROLE_Ativar(ByVal Controle As Control, ByVal acao As Boolean)

    ''' <summary>
    ''' When called off the control's thread, it re-invokes itself through Controle.Invoke, so the
    ''' second call takes the Else branch on the UI thread.
    ''' </summary>
    Private Sub CONTROLE_Ativar(ByVal Controle As Control, ByVal acao As Boolean)
        If Controle.InvokeRequired Then
            Controle.Invoke(New dlgCONTROLE_Ativar(AddressOf CONTROLE_Ativar), Controle, acao)
        Else
            Controle.Enabled = acao
        End If
    End Sub

#End Region

#Region " Métodos Form "

    Private Sub frmRECEBER_ARQUIVO_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        AjustarTela()
    End Sub

    Private Sub AjustarTela()
        DLLSessao.TraduzTela(Me, ToolTipRECEBERARQUIVO, False, False)
        Me.Location = New Point(10, 10)

        lblMENSAGEM.Text = ""

        txtARQUIVO.Text = DLLSessao.LerConfig("ImpRegArquivo")

        Dim check As String = DLLSessao.LerConfig("ImpRegRenomear")
        ' Checked is passed ByRef, so the parsed value is copied back; text that is not "True" or
        ' "False" makes TryParse yield False and leaves the box unchecked.
        Boolean.TryParse(check, chkRENOMEAR_ARQ.Checked)
    End Sub

    Private Sub btnABRIR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnABRIR.Click
        Dim OpenFileDialog As New OpenFileDialog
        OpenFileDialog.FileName = txtARQUIVO.Text
        OpenFileDialog.Filter = "Arquivos Texto (*.txt)|*.txt|Todos os arquivos (*.*)|*.*"

        If OpenFileDialog.ShowDialog() = Windows.Forms.DialogResult.OK Then
            txtARQUIVO.Text = OpenFileDialog.FileName
        End If

        OpenFileDialog.Dispose()
    End Sub

    Private Sub SalvarDados()
        DLLSessao.SalvarConfig("ImpRegArquivo", txtARQUIVO.Text)
        ' Boolean.ToString writes "True" or "False", the form that TryParse in AjustarTela reads
        ' back.
        DLLSessao.SalvarConfig("ImpRegRenomear", chkRENOMEAR_ARQ.Checked.ToString)
    End Sub

#End Region

#Region " Métodos de Importação "

    Private Sub btnIMPORTAR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnIMPORTAR.Click
        ' Cleared on every click, including the cancel branch, which sets it back to True before
        ' CancelarImportacao is called.
        _cancelar = False

        ' Nothing means no import is running, so this click starts one; otherwise it cancels.
        If btnIMPORTAR.Tag Is Nothing Then
            SalvarDados()
            btnIMPORTAR.Text = DLLSessao.TraduzPalavra("Cancelar", False, False)
            btnIMPORTAR.Tag = tagCancelar
            threadRecebimento = New Thread(AddressOf ReceberArquivo)
            threadRecebimento.Start()
        Else
            Try
                _cancelar = True
                objARQ.CancelarImportacao()
                ' Waits for the worker to end, pumping messages because it calls Me.Invoke.
                btnIMPORTAR.Enabled = False
                While Not threadRecebimento.Join(50)
                    Application.DoEvents()
                End While
                btnIMPORTAR.Enabled = True
                CONTROLE_Ativar(btnCONFIG, True)
                GC.Collect()

                ' The worker's final steps also reset the caption and Tag; these lines repeat that
                ' and put the cancelled text in the message label.
                lblMENSAGEM.Text = DLLSessao.TraduzPalavra("Cancelado", False, False)
                btnIMPORTAR.Text = DLLSessao.TraduzPalavra("Importar", False, False)
                btnIMPORTAR.Tag = Nothing
            Catch ex As Exception
            End Try
        End If
    End Sub

    Private Sub ReceberArquivo()
        Try
            'desativar controles para não ocorrer erro
            CONTROLE_Ativar(btnCONFIG, False)
            Cursor.Current = Cursors.WaitCursor

            ' Me.Invoke with a lambda runs on the UI thread and returns Object, hence the CStr and
            ' CBool conversions.
            Dim arquivo As String = CStr(Me.Invoke(Function() txtARQUIVO.Text))
            Dim renomear As Boolean = CBool(Me.Invoke(Function() chkRENOMEAR_ARQ.Checked))
            ' Blocks this thread until the import ends or CancelarImportacao stops it; progress
            ' arrives meanwhile through objARQ_Processo.
            Dim estruturaRespostaImportacao As ArquivoImportacao.stuRESPOSTA_IMPORTACAO = objARQ.ImportarArquivo(arquivo, renomear)

            If Not _cancelar Then
                TratarMensagemImportacao(estruturaRespostaImportacao)
            End If
        Catch ex As Exception
            GravaErro(ex)
            MsgBox(DLLSessao.TraduzPalavra("Houve um erro inesperado durante a importação de dados", False, False), MsgBoxStyle.Exclamation)
        End Try

        ' Reached after success, error or cancel, returning the button to its idle state so the
        ' next click starts a fresh import.
        Me.Invoke(Sub() btnIMPORTAR.Text = DLLSessao.TraduzPalavra("Importar", False, False))
        Me.Invoke(Sub() btnIMPORTAR.Tag = Nothing)
        Cursor.Current = Cursors.Default
        CONTROLE_Ativar(btnCONFIG, True)
    End Sub

    ''' <summary>
    ''' Only Pronto resets the progress display and may open the rejected-rows form; every other
    ''' outcome shows a translated warning.
    ''' </summary>
    Private Sub TratarMensagemImportacao(ByVal estruturaRespostaImportacao As ArquivoImportacao.stuRESPOSTA_IMPORTACAO)
        Select Case estruturaRespostaImportacao.Resposta
            Case ArquivoImportacao.TipoResposta.Pronto
                objARQ_Processo(0, 0, "Pronto")

                MsgBox(DLLSessao.TraduzPalavra("Arquivo importado com êxito", False, False) & ".", MsgBoxStyle.Information)

                ' The rejected-rows form opens only when at least one row was rejected.
                If estruturaRespostaImportacao.Rejeitados.Rows.Count <> 0 Then
                    Me.Invoke(New dlgREJEITADOS(AddressOf AbreRejeitados), estruturaRespostaImportacao.Rejeitados)
                End If

            Case ArquivoImportacao.TipoResposta.ArquivoInexistente
                MsgBox(DLLSessao.TraduzPalavra("Arquivo de importação não encontrado", False, False) & ".", MsgBoxStyle.Exclamation)
            Case ArquivoImportacao.TipoResposta.ErroAoAbrirArquivo
                MsgBox(DLLSessao.TraduzPalavra("Erro ao abrir arquivo de importação", False, False) & ". " & DLLSessao.TraduzPalavra("Verifique se o usuário tem permissão de leitura", False, False) & " " & DLLSessao.TraduzPalavra("ou se o arquivo está sendo usado por outro usuário", False, False) & ".", MsgBoxStyle.Exclamation)
            Case ArquivoImportacao.TipoResposta.ErroLayoutInvalido
                MsgBox(DLLSessao.TraduzPalavra("O layout para importação do arquivo não foi configurado corretamente", False, False) & "." & DLLSessao.TraduzPalavra("Verifique-o antes de iniciar a importação do arquivo", False, False) & ".", MsgBoxStyle.Exclamation)
            Case ArquivoImportacao.TipoResposta.EquipamentosNaoCadastrados
                MsgBox(DLLSessao.TraduzPalavra("O cadastro de equipamentos está vazio", False, False) & "." & DLLSessao.TraduzPalavra("É necessário cadastrar equipamentos antes de importar os dados", False, False), MsgBoxStyle.Exclamation)
            Case Else
                MsgBox(DLLSessao.TraduzPalavra("Houve um erro inesperado durante a importação de dados", False, False), MsgBoxStyle.Exclamation)
        End Select
    End Sub

#End Region

    Private Sub btnFECHAR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFECHAR.Click
        ' Running import: calling the click handler with the Tag set takes its cancel branch, then
        ' the loop pumps messages until the worker ends.
        If btnIMPORTAR.Tag Is tagCancelar Then
            btnIMPORTAR_Click(Nothing, Nothing)
            While threadRecebimento.IsAlive
                Application.DoEvents()
            End While
            threadRecebimento.Join()
        End If

        Me.Close()
    End Sub

    Private Sub btnCONFIG_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCONFIG.Click
        SalvarDados()

        Dim receberIMP_CONFIG As New frmRECEBER_ARQUIVO_CONFIG
        receberIMP_CONFIG.ShowDialog()
    End Sub

    ''' <summary>
    ''' Maximum is set before Value so the new step stays within range; for example, Passo 30 with
    ''' Total 100 shows 30%, and Passo 0 with Total 0 leaves the bar empty.
    ''' </summary>
    Private Sub Processo(ByVal Passo As Long, ByVal Total As Long, ByVal Mensagem As String)
        prbPROCESSO.Maximum = Total
        prbPROCESSO.Value = Passo
        lblMENSAGEM.Text = Mensagem
        ' Repaints the label at once instead of waiting for the next paint message.
        lblMENSAGEM.Refresh()
    End Sub

    Private Sub btnAGENDAR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAGENDAR.Click
        SalvarDados()
        ' The task type is set before the agenda form opens, so it opens for file event imports.
        frmAGENDA_TAREFAS.InformarTipo(AgendaTarefas.TipoTarefa.ImportacaoEventosArquivo)
        Abre_Form(frmAGENDA_TAREFAS)
    End Sub

    Private Delegate Sub dlgBARRA(ByVal Passo As Long, ByVal Total As Long, ByVal Mensagem As String)

    ''' <summary>
    ''' Raised on the worker thread; Me.Invoke blocks it until Processo has updated the bar and
    ''' label on the UI thread.
    ''' </summary>
    Private Sub objARQ_Processo(ByVal Passo As Long, ByVal Total As Long, ByVal Mensagem As String) Handles objARQ.Processo
        Me.Invoke(New dlgBARRA(AddressOf Processo), Passo, Total, Mensagem)
    End Sub
End Class
