' Drives a Windows Forms screen that imports people records from a text file on a background
' thread. The chosen path is read from configuration under ImpPesArquivo on load, and written back
' before the settings screen opens and before each import. Importing starts a worker thread that
' calls the importer object. The importer's progress events arrive on that thread and are
' marshalled to the form with Invoke to move the progress bar and label. Cancel calls the
' importer's cancel method, and closing is refused while the worker runs.
Imports Galnelia.Comum
Imports Galnelia.Estacionamento

Public Class frmIMPORTAR_PESSOAS

    Private m_threadImportacao As Threading.Thread
    ''' <summary>
    ''' One importer instance serves every import and cancel made from this form. WithEvents routes
    ''' its Processo event to objARQ_Processo.
    ''' </summary>
    Private WithEvents m_importacaoPessoas As ImportacaoPessoas = New ImportacaoPessoas(DLLSessao)

    Private Sub btnABRIR_Click(sender As Object, e As EventArgs) Handles btnABRIR.Click
        Dim strFilter As String

        Dim objABRIR As OpenFileDialog = New OpenFileDialog()
        objABRIR.FileName = Me.txtARQUIVO.Text
        ' Each filter pair is display text and a pattern separated by a pipe. The trailing pipe
        ' here joins the text-file pair to the all-files pair.
        strFilter = DLLSessao.TraduzPalavra("Arquivos Texto", False, False) & " (*.txt)|*.txt|"
        strFilter &= DLLSessao.TraduzPalavra("Todos os arquivos", False, False) & " (*.*)|*.*"
        objABRIR.Filter = strFilter

        If objABRIR.ShowDialog() = DialogResult.OK Then
            Me.txtARQUIVO.Text = objABRIR.FileName
        End If

        objABRIR.Dispose()
    End Sub

    Private Sub btnCONFIG_Click(sender As Object, e As EventArgs) Handles btnCONFIG.Click
        SalvarDados()

        Abre_Form(frmIMPORTAR_PESSOAS_CONFIG)
    End Sub

    Private Sub btnIMPORTAR_Click(sender As Object, e As EventArgs) Handles btnIMPORTAR.Click
        ' A blank or whitespace-only path stops here without saving. A nonblank path that does not
        ' exist is only detected by the importer and reported from Importar.
        If Me.txtARQUIVO.Text.Trim = "" Then
            MsgBox(DLLSessao.TraduzPalavra("Arquivo de importação não encontrado", False, False) & ".", vbExclamation)
            Exit Sub
        End If

        SalvarDados()

        ' Tag holds the flag read by Cancelou and is reset to False for each run.
        btnCANCELAR.Tag = False
        ' Disabled at once on the UI thread, so a second click cannot start another worker before
        ' Importar disables the button again.
        Me.btnIMPORTAR.Enabled = False

        ' The import runs off the UI thread so the form keeps painting and the cancel button stays
        ' usable.
        Me.m_threadImportacao = New Threading.Thread(AddressOf Importar)
        Me.m_threadImportacao.Start()
    End Sub

    Private Sub btnAGENDAR_Click(sender As Object, e As EventArgs) Handles btnAGENDAR.Click
        ' The scheduling screen is told which task type to schedule before it opens.
        frmAGENDA_TAREFAS.InformarTipo(AgendaTarefas.TipoTarefa.ImportarPessoas)

        Abre_Form(frmAGENDA_TAREFAS)
    End Sub

    Private Sub objARQ_Processo(Passo As Long, Total As Long, Mensagem As String) Handles m_importacaoPessoas.Processo
        ' The event is raised on the worker thread, so the update is marshalled to the UI thread.
        ' Invoke blocks the worker until Processo returns.
        Me.Invoke(New dlgBARRA(AddressOf Processo), Passo, Total, Mensagem)
    End Sub

    Private Sub frmIMPORTAR_PESSOAS_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Me.Location = New Point(10, 10)
        DLLSessao.TraduzTela(Me, ToolTipImportarPessoas, False, False)
        ' Restores the last path written by SalvarDados under the same key.
        Me.txtARQUIVO.Text = DLLSessao.LerConfig("ImpPesArquivo")
    End Sub

    Private Sub btnCANCELAR_Click(sender As Object, e As EventArgs) Handles btnCANCELAR.Click
        Try
            lblMENSAGEM.Text = DLLSessao.TraduzPalavra("Cancelado", False, False)
            prbPROCESSO.Value = 0

            Me.btnCANCELAR.Enabled = False
            ' This handler already runs on the UI thread, so CONTROLE_Ativar sets Enabled
            ' directly.
            Me.CONTROLE_Ativar(btnCANCELAR, False)

            m_importacaoPessoas.CancelarImportacao()

            Me.CONTROLE_Ativar(btnCONFIG, True)
            Me.CONTROLE_Ativar(btnIMPORTAR, True)
        Catch Exp As System.Exception

        End Try
    End Sub

    Private Delegate Sub dlgCONTROLE_Ativar(controle As Control, acao As Boolean)
    Private Sub CONTROLE_Ativar(controle As Control, acao As Boolean)
        ' Callable from any thread. Off the owning thread it re-enters itself through Invoke, so
        ' Enabled is only changed on the thread that owns the control.
        If controle.InvokeRequired Then
            controle.Invoke(New dlgCONTROLE_Ativar(AddressOf CONTROLE_Ativar), controle, acao)
        Else
            controle.Enabled = acao
        End If
    End Sub

    Private Sub btnFECHAR_Click(sender As Object, e As EventArgs) Handles btnFECHAR.Click
        Me.Close()
    End Sub

    Private Sub frmIMPORTAR_PESSOAS_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        ' The worker calls Invoke on this form, so the form must stay alive until the import ends.
        If m_threadImportacao IsNot Nothing AndAlso m_threadImportacao.IsAlive Then
            e.Cancel = True
        End If
    End Sub

    Private Sub btnHELP_Click(sender As Object, e As EventArgs) Handles btnHELP.Click
        DLLSessao.AbrirAjudaEspecifica("importacaodepessoas.html")
    End Sub

    Private Sub Importar()
        Dim Resposta As ImportacaoPessoas.ResultadoImportacao
        Dim MENS As String = String.Empty

        Try
            CONTROLE_Ativar(btnIMPORTAR, False)
            CONTROLE_Ativar(btnCONFIG, False)
            CONTROLE_Ativar(btnCANCELAR, True)

            Cursor.Current = Cursors.WaitCursor

            ' The text box is read through Invoke because this code runs on the worker thread.
            ' ImportarArquivo returns only when finished and raises Processo while it works.
            Resposta = m_importacaoPessoas.ImportarArquivo(CStr(Me.Invoke(Function() Me.txtARQUIVO.Text)))

            ' Each failure kind shows its own message. A cancelled result only fills MENS and
            ' shows nothing, and any other result is treated as success.
            Select Case Resposta.Resultado
                Case ImportacaoPessoas.TipoRespostaImportacao.ArquivoNaoEncontrado
                    MENS = DLLSessao.TraduzPalavra("Arquivo de importação não encontrado", False, False) & "."
                    MsgBox(MENS, vbExclamation)
                Case ImportacaoPessoas.TipoRespostaImportacao.ErroAoAbrirArquivo
                    MENS = DLLSessao.TraduzPalavra("Erro ao abrir arquivo de importação. Verifique se o usuário tem permissão de leitura ou se o arquivo está sendo usado por outro usuário.", False, False)
                    MsgBox(MENS, vbExclamation)
                Case ImportacaoPessoas.TipoRespostaImportacao.ErroInesperadoDuranteImportacao
                    MENS = DLLSessao.TraduzPalavra("Houve um erro inesperado durante a importação de dados", False, False)
                    MsgBox(MENS, vbExclamation)
                Case ImportacaoPessoas.TipoRespostaImportacao.ImportacaoCancelada
                    MENS = DLLSessao.TraduzPalavra("A importação foi cancelada", False, False)
                Case Else
                    objARQ_Processo(0, 0, DLLSessao.TraduzPalavra("Pronto", False, False))
                    MsgBox(DLLSessao.TraduzPalavra("Arquivo importado com êxito", False, False) & ".", vbInformation)

                    ' The rejected rows open in a separate form, created through Invoke so that it
                    ' belongs to the UI thread.
                    If (Resposta.Rejeitados.Rows.Count > 0) Then
                        Me.Invoke(New dlgREJEITADOS(AddressOf AbreRejeitados), Resposta.Rejeitados)
                    End If
            End Select
        Catch thEx As Threading.ThreadAbortException
            'Ao cancelar faz Abort
        Catch ex As System.Exception
            MsgBox(DLLSessao.TraduzPalavra("Houve um erro inesperado durante a importação de dados", False, False), vbExclamation)
        End Try

        ' Reached after a success, a handled failure or a cancelled result, and returns the
        ' buttons to their idle state.
        Cursor.Current = Cursors.Default

        CONTROLE_Ativar(btnIMPORTAR, True)
        CONTROLE_Ativar(btnCONFIG, True)
        CONTROLE_Ativar(btnCANCELAR, False)
    End Sub

    ''' <summary>
    ''' The delegate's ByRef parameter matches AbreRejeitados, so the method can be bound to it.
    ''' </summary>
    Private Delegate Sub dlgREJEITADOS(ByRef rejeitados As DataTable)
    Private Sub AbreRejeitados(ByRef rejeitados As DataTable)
        Dim formReje As frmPESSOAS_REJEITADAS = New frmPESSOAS_REJEITADAS()
        formReje.RecebeDados(rejeitados)
        formReje.Show()
    End Sub

    Private Sub SalvarDados()
        DLLSessao.SalvarConfig("ImpPesArquivo", Me.txtARQUIVO.Text)
    End Sub

    Private Delegate Sub dlgBARRA(Passo As Long, Total As Long, Mensagem As String)
    Private Sub Processo(passo As Long, total As Long, mensagem As String)
        ' Maximum is set before Value, so a step above the old maximum is accepted. Both values
        ' are narrowed from Long with CInt. For example, the success path's call with 0 and 0
        ' leaves an empty bar.
        prbPROCESSO.Maximum = CInt(total)
        prbPROCESSO.Value = CInt(passo)

        lblMENSAGEM.Text = mensagem

        ' Refresh repaints the label immediately instead of waiting for the next paint.
        lblMENSAGEM.Refresh()
    End Sub

    Private Function Cancelou() As Boolean
        ' Tag is expected to hold a Boolean, as set in btnIMPORTAR_Click.
        Return Boolean.Parse(Me.btnCANCELAR.Tag.ToString())
    End Function

End Class
