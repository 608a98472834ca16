' Reads a boleto return file with a selected layout and imports its records for a selected
' checking account, then shows the resulting rows in a grid with totals. On load the grid is bound
' to the current list and the account and layout combos are filled. The import button then runs
' validation, file processing and import in that order. Processing and import each run on a worker
' thread while the UI keeps pumping messages. The processing panel's visibility serves as the busy
' flag: it blocks closing, and the Cancel button signals the same shared BoletosRetornos object
' the workers use.
Imports Galnelia.ControlsNet, WIN = System.Windows.Forms, MT = System.Threading
Imports Galnelia.Estacionamento.DB.Comuns
Imports Galnelia.Comum
Imports Galnelia.Comum.Comuns


Public Class frmBOLETOS_RETORNOS

    ''' <summary>
    ''' One instance is shared by processing, import, listing and cancellation, so the Cancel
    ''' button's call targets the same object the running worker thread is using.
    ''' </summary>
    Private _boletosRetornos As New Comum.BoletosRetornos(DLLSessao)
    ''' <summary>
    ''' Bound to the grid and read by CalcularTotais. It is filled by RetornarListaBoletos on load
    ''' and after each import. It is Nothing until that first listing, so Importar depends on Load
    ''' having run.
    ''' </summary>
    Private _tabelaBoletos As DataTable

    Private Sub AjustarTela()
        Me.Location = New Point(0, 0)
        Me.Size = New Size(frmPRINCIPAL.Width - 30, frmPRINCIPAL.Height - 130)

        ' Places the import label just right of the boletos label, with an 8-pixel gap.
        Me.lblIMPORTAR_BOLETOS.Left = Me.lblBOLETOS.Left + Me.lblBOLETOS.Width + 8
        DLLSessao.TraduzTela(Me, Me.ToolTipBoletos)
    End Sub

    ''' <summary>
    ''' Column names must match those returned by RetornarListaBoletos. PessoaId, TipoSituacao and
    ''' DataVencimento are hidden but still read by the totals, the selection check and the link
    ''' handlers.
    ''' </summary>
    Private Sub AjustarGrade()
        'Grade
        dgvGRADE.Columns("PessoaId").Visible = False
        dgvGRADE.Columns("TipoSituacao").Visible = False
        dgvGRADE.Columns("DataVencimento").Visible = False

        dgvGRADE.Columns("NumeroConta").HeaderText = DLLSessao.TraduzPalavra("Número")
        dgvGRADE.Columns("NumeroConta").Width = 60

        dgvGRADE.Columns("DescricaoSituacao").HeaderText = DLLSessao.TraduzPalavra("Situação")
        dgvGRADE.Columns("DescricaoSituacao").Width = 70

        dgvGRADE.Columns("NomePessoa").HeaderText = DLLSessao.TraduzPalavra("Nome")
        dgvGRADE.Columns("NomePessoa").Width = 200

        dgvGRADE.Columns("DescricaoOcorrencia").HeaderText = DLLSessao.TraduzPalavra("Ocorrência")
        dgvGRADE.Columns("DescricaoOcorrencia").Width = 180

        dgvGRADE.Columns("DescricaoDetalhamento").HeaderText = DLLSessao.TraduzPalavra("Detalhamento")
        dgvGRADE.Columns("DescricaoDetalhamento").Width = 180

        dgvGRADE.Columns("DataPagamento").HeaderText = DLLSessao.TraduzPalavra("Pagamento")
        dgvGRADE.Columns("DataPagamento").Width = 70

        dgvGRADE.Columns("ValorPagamento").HeaderText = DLLSessao.TraduzPalavra("Valor")
        ' Shows two decimal places, so 12.5 displays as 12.50.
        dgvGRADE.Columns("ValorPagamento").DefaultCellStyle.Format = "0.00"
        dgvGRADE.Columns("ValorPagamento").Width = 110
    End Sub

    Private Sub CarregarContasCorrentes()
        Dim clsDataBase As New Comum.Consultas(DLLSessao)

        Dim tb As DataTable = clsDataBase.RetornaTabela("select id, descricao from contas_correntes order by descricao")

        Me.cboCONTA_CORRENTE.DisplayMember = "descricao"
        Me.cboCONTA_CORRENTE.ValueMember = "id"

        ' DisplayMember and ValueMember are set before DataSource so the binding uses them at
        ' once. SelectedValue then yields the id that becomes contaId.
        Me.cboCONTA_CORRENTE.DataSource = tb

        ' Preselects the first account when one exists. With an empty table SelectedIndex stays -1
        ' and ConsistirDados blocks the import.
        If Me.cboCONTA_CORRENTE.Items.Count > 0 Then
            Me.cboCONTA_CORRENTE.SelectedIndex = 0
        End If
    End Sub

    Private Sub CarregarBoletosLayouts()
        Dim layouts As New Comum.BoletosRetornosLayouts(DLLSessao)
        Me.cboLAYOUT.DisplayMember = "nome"
        ' Both members use the name, so SelectedValue gives the layout name that ProcessarArquivo
        ' passes on.
        Me.cboLAYOUT.ValueMember = "nome"

        Me.cboLAYOUT.DataSource = layouts.ListarBoletosLayouts()

        If Me.cboLAYOUT.Items.Count > 0 Then
            Me.cboLAYOUT.SelectedIndex = 0
        End If
    End Sub

    Private Sub Importar()
        'Verificando consistências...
        If Not Me.ConsistirDados() Then
            Return
        End If

        ' Empties the bound table so the grid is blank while the new file is read.
        _tabelaBoletos.Rows.Clear()

        'Exibe informações de progresso
        Me.HabilitarCamposImportacao(True)

        'Processar Arquivo
        Me.lblPROC_AVISO.Text = DLLSessao.TraduzPalavra("Lendo arquivo")
        Dim resultadoProcessamentoArquivo = Me.ProcessarArquivo()
        ' Zero means success. Any other value is reported, the panel is hidden, and import is
        ' skipped.
        If resultadoProcessamentoArquivo <> 0 Then
            Me.TratarResultadoProcessamentoArquivo(resultadoProcessamentoArquivo)
            Me.HabilitarCamposImportacao(False)
            Return
        End If

        ' A file that processes without error but yields no detail records stops here, before
        ' anything is imported.
        If _boletosRetornos.QuantidadeBoletos = 0 Then
            MsgBox(DLLSessao.TraduzPalavra("Não foram encontradas linhas de detalhe no arquivo"), MsgBoxStyle.Exclamation)
            Me.HabilitarCamposImportacao(False)
            Return
        End If

        Me.lblPROC_AVISO.Text = DLLSessao.TraduzPalavra("Importando dados")
        Dim resultadoImportacao = Me.ImportarBoletos()
        ' A nonzero import result only produces a message; the listing, totals and link refresh
        ' below still run.
        If resultadoImportacao <> 0 Then
            Me.TratarResultadoImportacaoBoleto(resultadoImportacao)
        End If

        Me.ListarBoletosImportados()
        Me.CalcularTotais()
        Me.VerificarBoletoSelecionado()

        Me.HabilitarCamposImportacao(False)
    End Sub

    Private Sub ListarBoletosImportados()
        _tabelaBoletos = _boletosRetornos.RetornarListaBoletos()
        Me.dgvGRADE.DataSource = _tabelaBoletos
    End Sub

    Private Sub CalcularTotais()
        lblQUANTIDADE.Text = _tabelaBoletos.Rows.Count.ToString()
        ' Counts rows by the hidden TipoSituacao code: code 3 feeds the rejected label and code 4
        ' the paid label. For rows with codes 3, 3, 4 and 1, the three labels read 4, 2 and 1.
        lblREJEITADOS.Text = _tabelaBoletos.Rows.Cast(Of DataRow)().Where(Function(x) CType(x("TipoSituacao"), Byte) = 3).Count().ToString()
        lblQUITADOS.Text = _tabelaBoletos.Rows.Cast(Of DataRow)().Where(Function(x) CType(x("TipoSituacao"), Byte) = 4).Count().ToString()
    End Sub

    Private Sub LimparTotais()
        lblQUANTIDADE.Text = "0"
        lblREJEITADOS.Text = "0"
        lblQUITADOS.Text = "0"
    End Sub

    Private Sub AbrirArquivo()
        Using arqProc As New WIN.OpenFileDialog
            ' Filter pairs are description|pattern, giving a text-file entry and an all-files
            ' entry.
            arqProc.Filter = DLLSessao.TraduzPalavra("Arquivos Texto") + "|*.txt|" + DLLSessao.TraduzPalavra("Todos os arquivos") + "|*.*"

            If arqProc.ShowDialog() = WIN.DialogResult.OK Then
                Me.txtARQUIVO.Text = arqProc.FileName
            End If
        End Using
    End Sub

    Private Function ConsistirDados() As Boolean
        ' The builder is shared across checks, but each check returns right after its message.
        ' Only the first failing field, in the order account, layout, file, is reported and
        ' focused.
        Dim valida As New System.Text.StringBuilder

        If Me.cboCONTA_CORRENTE.SelectedIndex = -1 Then
            valida.Append(DLLSessao.TraduzPalavra("Preencha o campo"))
            valida.Append(" ")
            valida.Append(DLLSessao.TraduzPalavra("Conta Corrente"))
            valida.Append(" ")
            valida.Append(DLLSessao.TraduzPalavra("corretamente"))

            MsgBox(valida.ToString, MsgBoxStyle.Exclamation)
            Me.cboCONTA_CORRENTE.Focus()
            Return False
        End If

        If Me.cboLAYOUT.SelectedIndex = -1 Then
            valida.Append(DLLSessao.TraduzPalavra("Preencha o campo"))
            valida.Append(" ")
            valida.Append(DLLSessao.TraduzPalavra("Layout"))
            valida.Append(" ")
            valida.Append(DLLSessao.TraduzPalavra("corretamente"))

            MsgBox(valida.ToString, MsgBoxStyle.Exclamation)
            Me.cboLAYOUT.Focus()
            Return False
        End If

        ' Only a blank or whitespace-only path is rejected here.
        If String.IsNullOrWhiteSpace(Me.txtARQUIVO.Text) Then
            valida.Append(DLLSessao.TraduzPalavra("Preencha o campo"))
            valida.Append(" ")
            valida.Append(DLLSessao.TraduzPalavra("Arquivo"))
            valida.Append(" ")
            valida.Append(DLLSessao.TraduzPalavra("corretamente"))

            MsgBox(valida.ToString, MsgBoxStyle.Exclamation)
            Me.txtARQUIVO.Focus()
            Return False
        End If

        Return True
    End Function

    ''' <summary>
    ''' True shows the panel and disables the import button so a second run cannot start;
    ''' FormClosing reads the same panel visibility.
    ''' </summary>
    Private Sub HabilitarCamposImportacao(habilitar As Boolean)
        Me.btnIMPORTAR.Enabled = Not habilitar
        Me.pnlPROCESSANDO.Visible = habilitar
        Me.pnlPROCESSANDO.BringToFront()
    End Sub

    Private Sub HabilitarCamposConsulta(habilitar As Boolean)
        lnkCONSULTAR_CADASTRO.Enabled = habilitar
        lnkCONSULTAR_CONTAS_RECEBER.Enabled = habilitar
    End Sub

    Private Function ImportarBoletos() As BoletosRetornos.ResultadoImportacaoRetornos
        Dim resultado As BoletosRetornos.ResultadoImportacaoRetornos
        Dim contaId = Convert.ToInt32(Me.cboCONTA_CORRENTE.SelectedValue)
        ' The lambda writes to the local resultado, which is returned only after the thread has
        ' ended, so the caller sees the worker's value.
        Dim thP As New MT.Thread(Sub() resultado = _boletosRetornos.ImportarRetornos(contaId))

        thP.Start()
        'Espera terminar
        Do While thP.IsAlive = True
            WIN.Application.DoEvents()
            MT.Thread.Sleep(10)
        Loop

        Return resultado
    End Function

    Private Function ProcessarArquivo() As BoletosRetornos.ResultadoProcessamentoArquivo
        Dim resultado As BoletosRetornos.ResultadoProcessamentoArquivo
        ' Combo values and the path are read on the UI thread and captured, so the worker never
        ' touches controls.
        Dim contaId As Integer = Convert.ToInt32(Me.cboCONTA_CORRENTE.SelectedValue)
        Dim layoutNome As String = Me.cboLAYOUT.SelectedValue.ToString()
        Dim arquivoPath As String = Me.txtARQUIVO.Text
        ' Passes only the layout name and path; contaId is read here but not used by this call.
        Dim thP As New MT.Thread(Sub() resultado = _boletosRetornos.ProcessarArquivo(layoutNome, arquivoPath))

        thP.Start()
        'Espera terminar
        Do While thP.IsAlive = True
            WIN.Application.DoEvents()
            MT.Thread.Sleep(10)
        Loop

        Return resultado
    End Function

    Private Sub VerificarBoletoSelecionado()
        ' AndAlso skips the cell read when nothing is selected. The links are enabled only for a
        ' selected row whose PessoaId is above zero, so a PessoaId of 0 leaves them disabled.
        If (Me.dgvGRADE.SelectedRows.Count > 0 AndAlso Convert.ToInt32(Me.dgvGRADE.SelectedRows(0).Cells("PessoaId").Value) > 0) Then
            Me.HabilitarCamposConsulta(True)
        Else
            Me.HabilitarCamposConsulta(False)
        End If
    End Sub

    Private Sub TratarResultadoProcessamentoArquivo(resultado As BoletosRetornos.ResultadoProcessamentoArquivo)
        ' Other nonzero values match no case and show no message.
        Select Case resultado
            Case BoletosRetornos.ResultadoProcessamentoArquivo.ArquivoNaoEncontrado
                MsgBox(DLLSessao.TraduzPalavra("Arquivo não encontrado"), MsgBoxStyle.Exclamation)
                Me.txtARQUIVO.Focus()
            Case BoletosRetornos.ResultadoProcessamentoArquivo.LayoutNaoEncontrado
                MsgBox(DLLSessao.TraduzPalavra("Layout") + " " + DLLSessao.TraduzPalavra("não encontrado"), MsgBoxStyle.Exclamation)
                Me.cboLAYOUT.Focus()
            Case BoletosRetornos.ResultadoProcessamentoArquivo.ProcessoCancelado
                MsgBox(DLLSessao.TraduzPalavra("Processo cancelado"), MsgBoxStyle.Exclamation)
        End Select
    End Sub

    Private Sub TratarResultadoImportacaoBoleto(resultado As BoletosRetornos.ResultadoImportacaoRetornos)
        ' Results other than these two show no message.
        Select Case resultado
            Case BoletosRetornos.ResultadoImportacaoRetornos.ComRegistrosQuitados
                MsgBox(DLLSessao.TraduzPalavra("Foram importadas contas já quitadas, portanto, não foram alterados seus pagamentos"), MsgBoxStyle.Exclamation)
            Case BoletosRetornos.ResultadoImportacaoRetornos.ProcessoCancelado
                MsgBox(DLLSessao.TraduzPalavra("Processo cancelado"), MsgBoxStyle.Exclamation)
        End Select
    End Sub

    Private Sub frmBOLETOS_RETORNOS_FormClosing(sender As Object, e As WIN.FormClosingEventArgs) Handles MyBase.FormClosing
        ' Refuses to close while a step is running, because the worker thread and its wait loop
        ' still use this form's state.
        If Me.pnlPROCESSANDO.Visible Then
            e.Cancel = True
        End If
    End Sub

    Private Sub frmBOLETOS_RETORNOS_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        WIN.Cursor.Current = WIN.Cursors.WaitCursor

        Me.AjustarTela()
        ' Listing must come before AjustarGrade, since the column setup needs the grid already
        ' bound to the table's columns.
        Me.ListarBoletosImportados()
        Me.AjustarGrade()

        'Carregar Layouts
        Me.CarregarContasCorrentes()
        Me.CarregarBoletosLayouts()
        Me.HabilitarCamposConsulta(False)

        WIN.Cursor.Current = WIN.Cursors.Default
    End Sub

    Private Sub btnABRIR_Click(sender As Object, e As EventArgs) Handles btnABRIR.Click
        Me.AbrirArquivo()
    End Sub

    Private Sub btnFECHAR_Click(sender As Object, e As EventArgs)
        Me.Close()
    End Sub

    Private Sub btnIMPORTAR_Click(sender As Object, e As EventArgs) Handles btnIMPORTAR.Click
        ' Totals are zeroed before validation, so even a rejected run clears them.
        Me.LimparTotais()
        Me.Importar()
    End Sub

    Private Sub cmdCANCELAR_Click(sender As Object, e As EventArgs) Handles cmdCANCELAR.Click
        ' This click is reachable during a run only because the wait loops pump messages.
        Me._boletosRetornos.Cancelar()
    End Sub

    Private Sub btnHISTORICO_Click(sender As Object, e As EventArgs) Handles btnHISTORICO.Click
        Abre_Form(frmBOLETOS_RETORNOS_HISTORICO)
    End Sub

    Private Sub frmBOLETOS_RETORNOS_Resize(sender As Object, e As EventArgs) Handles MyBase.Resize
        ' Keeps the processing panel centered as the form changes size.
        CentralizaObjeto(pnlPROCESSANDO, Me)
    End Sub

    Private Sub lnkCONSULTAR_CONTAS_RECEBER_LinkClicked(sender As Object, e As WIN.LinkLabelLinkClickedEventArgs) Handles lnkCONSULTAR_CONTAS_RECEBER.LinkClicked
        ' SelectedRows(0) exists here because this link is enabled only while a row with a
        ' positive PessoaId is selected.
        Dim pessoaId As Integer = Convert.ToInt32(Me.dgvGRADE.SelectedRows(0).Cells("PessoaId").Value)
        Dim data = Me.dgvGRADE.SelectedRows(0).Cells("DataVencimento").Value

        ' Requires both a valid due date and a person. The receivables form is opened first, then
        ' given the person and date.
        If IsDate(data) AndAlso pessoaId <> 0 Then
            Abre_Form(frmCONTAS_RECEBER)
            frmCONTAS_RECEBER.InformaPessoa(pessoaId, Convert.ToDateTime(data))
        End If
    End Sub

    Private Sub lnkCONSULTAR_CADASTRO_LinkClicked(sender As Object, e As WIN.LinkLabelLinkClickedEventArgs) Handles lnkCONSULTAR_CADASTRO.LinkClicked
        Dim pessoaId As Integer = Convert.ToInt32(Me.dgvGRADE.SelectedRows(0).Cells("PessoaId").Value)

        ' The person form is opened first, then loaded with this person's data.
        If pessoaId <> 0 Then
            Abre_Form(frmPESSOA_DADOS)
            frmPESSOA_DADOS.Carrega_dados(pessoaId)
        End If
    End Sub

    Private Sub dgvGRADE_SelectionChanged(sender As Object, e As EventArgs) Handles dgvGRADE.SelectionChanged
        ' Re-evaluates link availability each time the grid selection changes.
        Me.VerificarBoletoSelecionado()
    End Sub

    Private Sub btnAJUDA_Click(sender As Object, e As EventArgs) Handles btnAJUDA.Click
        DLLSessao.AbrirAjudaEspecifica("boletos.html")
    End Sub

End Class
