Imports Galnelia.Comum.modPUBLICO
Imports Stimulsoft.Report
Imports System.Text

''' <summary>
''' Report filter for the cash movements of a station (Relatorios.DtRelMovimentacaoDeCaixas).
''' </summary>
Public Class frmREL_MOV_CAIXAS_ESTACOES

    ''' <summary>
    ''' The form opens near the top-left corner, then its screen and tooltips are translated and the
    ''' combos filled.
    ''' </summary>
    Private Sub frmREL_MOV_CAIXAS_ESTACOES_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Me.Location = New Point(10, 10)
        DLLSessao.TraduzTela(Me, ToolTip)
        EncherCombos()
    End Sub

    Private Sub EncherCombos()
        ' The station combo has no "all" row. If no stations exist, SelectedValue is Nothing and
        ' ConsistirDados stops the report.
        Dim estacoes As DataTable = New Comum.Consultas(DLLSessao).RetornaTabela("select id, nome from estacoes order by nome")
        cboESTACAO.DataSource = estacoes
        cboESTACAO.ValueMember = "id"
        cboESTACAO.DisplayMember = "nome"
        EncherCombo(cboUSUARIO, "select id, nome from usuarios where id > 1 order by nome", "Todos")
        ' 0 indifferent, -1 no agreement, -2 any agreement, as DtRelMovimentacaoDeCaixas reads them.
        EncherCombo(cboCONVENIO, "select id, descricao from convenios order by descricao", "Indiferente")
        Dim convenios = CType(cboCONVENIO.DataSource, DataTable)
        ' Two rows are inserted right after "Indiferente", giving the order 0, -1, -2 and then the
        ' agreements by description. Each row's values are set after it is placed.
        convenios.Rows.InsertAt(convenios.NewRow, 1)
        convenios.Rows(1).ItemArray = {-1, DLLSessao.TraduzPalavra("Sem Convênio")}
        convenios.Rows.InsertAt(convenios.NewRow, 2)
        convenios.Rows(2).ItemArray = {-2, DLLSessao.TraduzPalavra("Qualquer um")}
        ' The positions follow Relatorios.TipoRelatorioMovimentacao.
        EncherCombo(cboTIPO_RELATORIO, CInt(Estacionamento.Relatorios.TipoRelatorioMovimentacao.Retrato), "Retrato",
                    CInt(Estacionamento.Relatorios.TipoRelatorioMovimentacao.Paisagem), "Paisagem",
                    CInt(Estacionamento.Relatorios.TipoRelatorioMovimentacao.Sintetico), "Sintético")
        ' -1 is every payment type.
        Dim tipos As New List(Of Object) From {-1, "Todos"}
        For Each tipo As Estacionamento.Tickets.TipoPagamento In [Enum].GetValues(GetType(Estacionamento.Tickets.TipoPagamento))
            tipos.Add(CInt(tipo))
            tipos.Add(RetornaDescricaoValorEnum(tipo))
        Next
        EncherCombo(cboTIPO_PAGAMENTO, tipos.ToArray)
        ' The handler is called directly here so the payment combo's state matches the default
        ' report type. Filling cboTIPO_RELATORIO can raise the event before cboTIPO_PAGAMENTO is
        ' bound, which the handler's guard skips.
        cboTIPO_RELATORIO_SelectedIndexChanged(Nothing, Nothing)
    End Sub

    ''' <summary>
    ''' Fills the combo from an id/text select, with a first row of id 0 meaning no filter.
    ''' </summary>
    Private Sub EncherCombo(combo As ComboBox, sql As String, textoTodos As String)
        ' Columns are read by position: the id comes first and receives 0 in the extra row, and
        ' the text comes second.
        Dim tabela As DataTable = New Comum.Consultas(DLLSessao).RetornaTabela(sql)
        Dim linha As DataRow = tabela.NewRow
        linha(0) = 0
        linha(1) = DLLSessao.TraduzPalavra(textoTodos)
        tabela.Rows.InsertAt(linha, 0)
        combo.DataSource = tabela
        combo.ValueMember = tabela.Columns(0).ColumnName
        combo.DisplayMember = tabela.Columns(1).ColumnName
        combo.SelectedIndex = 0
    End Sub

    ''' <summary>
    ''' Fills the combo with fixed id/text pairs; the texts are translated.
    ''' </summary>
    Private Sub EncherCombo(combo As ComboBox, ParamArray itens As Object())
        ' The items are read in pairs of id, then text, so every caller must pass an even count.
        Dim tabela As New DataTable
        tabela.Columns.Add("id", GetType(Integer))
        tabela.Columns.Add("descricao", GetType(String))
        For i = 0 To itens.Length - 1 Step 2
            tabela.Rows.Add(itens(i), DLLSessao.TraduzPalavra(CStr(itens(i + 1))))
        Next
        combo.DataSource = tabela
        combo.ValueMember = "id"
        combo.DisplayMember = "descricao"
        combo.SelectedIndex = 0
    End Sub

    ''' <summary>
    ''' When counting since the last opening, the dates and their buttons are disabled;
    ''' ConsistirDados skips their checks and GerarRelatorio leaves them unset.
    ''' </summary>
    Private Sub chkDESDE_ABERTURA_CheckedChanged(sender As Object, e As EventArgs) Handles chkDESDE_ABERTURA.CheckedChanged
        For Each campo As Control In {mskDATA_INI, mskDATA_FIM, btnDATA_INI, btnDATA_FIM}
            campo.Enabled = Not chkDESDE_ABERTURA.Checked
        Next
    End Sub

    Private Sub cboTIPO_RELATORIO_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboTIPO_RELATORIO.SelectedIndexChanged
        ' The payment-type filter applies only to the summary report.
        If cboTIPO_PAGAMENTO.DataSource Is Nothing Then Exit Sub
        ' Retrato and Paisagem disable the combo and reset it to index 0 (-1, every payment type).
        ' The summary report enables it.
        cboTIPO_PAGAMENTO.Enabled = CInt(cboTIPO_RELATORIO.SelectedValue) = Estacionamento.Relatorios.TipoRelatorioMovimentacao.Sintetico
        If Not cboTIPO_PAGAMENTO.Enabled Then cboTIPO_PAGAMENTO.SelectedIndex = 0
    End Sub

    ''' <summary>
    ''' The station is checked before the period, because it is required even when counting since
    ''' the last opening.
    ''' </summary>
    Private Function ConsistirDados() As Boolean
        If cboESTACAO.SelectedValue Is Nothing Then
            MsgBox(DLLSessao.TraduzPalavra("Selecione a estação"), MsgBoxStyle.Exclamation)
            cboESTACAO.Focus()
            Return False
        End If
        ' Counting from the last cash opening needs no period.
        If chkDESDE_ABERTURA.Checked Then Return True
        If Not IsDate(mskDATA_INI.Text) Then
            MsgBox(DLLSessao.TraduzPalavra("Preencha a data inicial corretamente"), MsgBoxStyle.Exclamation)
            mskDATA_INI.Focus()
            Return False
        End If
        If Not IsDate(mskDATA_FIM.Text) Then
            MsgBox(DLLSessao.TraduzPalavra("Preencha a data final corretamente"), MsgBoxStyle.Exclamation)
            mskDATA_FIM.Focus()
            Return False
        End If
        If CDate(mskDATA_INI.Text) > CDate(mskDATA_FIM.Text) Then
            MsgBox(DLLSessao.TraduzPalavra("A data inicial deve ser menor do que a data final"), MsgBoxStyle.Exclamation)
            mskDATA_INI.Focus()
            Return False
        End If
        Return True
    End Function

    ''' <summary>
    ''' The dates are set only when not counting since the last opening; otherwise the filter keeps
    ''' whatever values it starts with.
    ''' </summary>
    Private Sub GerarRelatorio()
        Dim filtros As New Estacionamento.Relatorios.FiltrosRelMovimentacoesCaixas
        Dim tipo = CType(CInt(cboTIPO_RELATORIO.SelectedValue), Estacionamento.Relatorios.TipoRelatorioMovimentacao)
        With filtros
            .EstacaoId = CInt(cboESTACAO.SelectedValue)
            .DesdeUltimaAberturaCaixa = chkDESDE_ABERTURA.Checked
            If Not chkDESDE_ABERTURA.Checked Then
                .DataHoraInicial = CDate(mskDATA_INI.Text)
                .DataHoraFinal = CDate(mskDATA_FIM.Text)
            End If
            .UsuarioId = CInt(cboUSUARIO.SelectedValue)
            .ConvenioId = CInt(cboCONVENIO.SelectedValue)
            .TipoPagamento = CInt(cboTIPO_PAGAMENTO.SelectedValue)
            .TipoRelatorio = tipo
        End With

        Dim valorTotal As Double
        ' valorTotal is passed with the filters, and its value is later shown in the ValorTotal
        ' variable.
        Dim dados = New Estacionamento.Relatorios(DLLSessao).DtRelMovimentacaoDeCaixas(filtros, valorTotal)
        ' The portrait layout is the default, and the landscape or summary type replaces it.
        Dim modelo As Byte() = My.Resources.rel_movimentacoes_caixas
        If tipo = Estacionamento.Relatorios.TipoRelatorioMovimentacao.Paisagem Then modelo = My.Resources.rel_movimentacoes_caixas_paisagem
        If tipo = Estacionamento.Relatorios.TipoRelatorioMovimentacao.Sintetico Then modelo = My.Resources.rel_movimentacoes_caixas_sintetico

        Using report As New StiReport
            report.Load(modelo)
            report.RegData("datatable", dados.DataTable)
            report.Dictionary.Synchronize()
            report.Dictionary.Variables("Subtitulo").Value = dados.Subtitulo
            ' "N2" formats with two decimals and group separators in the current culture. For
            ' example, 1234.5 becomes 1.234,50 under pt-BR.
            report.Dictionary.Variables("ValorTotal").Value = valorTotal.ToString("N2")
            ' The last argument is True when the system is not registered.
            ConfiguraRelatorio(report, dados.Logo, DLLSessao.CaminhoApp, NomePrograma, Not DLLSessao.EhSistemaRegistrado)
            MsgTestaSistemaRegistrado()
            TraduzRelatorio(report, DLLSessao)
            report.Show(True)
        End Using
    End Sub

    ''' <summary>
    ''' Validation runs first, and the button is disabled while the report is built.
    ''' </summary>
    Private Sub btnOK_Click(sender As Object, e As EventArgs) Handles btnOK.Click
        If Not ConsistirDados() Then Exit Sub
        Cursor.Current = Cursors.WaitCursor
        btnOK.Enabled = False
        GerarRelatorio()
        btnOK.Enabled = True
        Cursor.Current = Cursors.Default
    End Sub

    ''' <summary>
    ''' The same handler serves both date buttons, and the sender picks which field is read and
    ''' later filled.
    ''' </summary>
    Private Sub btnDATA_Click(sender As Object, e As EventArgs) Handles btnDATA_INI.Click, btnDATA_FIM.Click
        Dim campo = If(sender Is btnDATA_INI, mskDATA_INI, mskDATA_FIM)
        If IsDate(campo.Text) Then mc.SetDate(CDate(campo.Text))
        ' The Tag tells mc_DateSelected which field receives the date.
        mc.Tag = campo
        mc.BringToFront()
        mc.Visible = True
    End Sub

    Private Sub mc_DateSelected(sender As Object, e As DateRangeEventArgs) Handles mc.DateSelected
        ' This format fills the ##/##/#### mask exactly.
        CType(mc.Tag, Control).Text = mc.SelectionStart.ToString("dd/MM/yyyy")
        ' The calendar hides right after a date is picked.
        mc.Visible = False
    End Sub

    Private Sub btnCANCELAR_Click(sender As Object, e As EventArgs) Handles btnCANCELAR.Click
        Me.Close()
    End Sub

End Class
