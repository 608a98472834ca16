Imports Galnelia.Comum.modPUBLICO
Imports Stimulsoft.Report
Imports System.Text

''' <summary>
''' Product reports: price list, stock, or stock flow in a period (Relatorios.DtRelConsumoListaPrecos / DtRelConsumoEstoque / DtRelConsumoFluxoEstoque).
''' </summary>
Public Class frmREL_PRODUTOS

    Private Sub frmREL_PRODUTOS_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Me.Location = New Point(10, 10)
        DLLSessao.TraduzTela(Me, ToolTip)
        EncherCombos()
    End Sub

    Private Sub EncherCombos()
        EncherCombo(cboTIPO_PRODUTO, "select id, descricao from produtos_tipos order by descricao", "Todos")
        EncherCombo(cboPRODUTO, "select id, descricao from produtos order by descricao", "Todos")
        EncherCombo(cboUSUARIO, "select id, nome from usuarios where id > 1 order by nome", "Todos")
        ' The positions follow Relatorios.ConsumoTipoOperador and ConsumoTipoOrdem.
        For Each combo In {cboOP_ESTOQUE, cboOP_PRECO}
            ' Both operator combos get the same three items, so position 0, 1 or 2 is cast
            ' straight to ConsumoTipoOperador in GerarRelatorio.
            combo.DataSource = {DLLSessao.TraduzPalavra("Igual a"), DLLSessao.TraduzPalavra("Menor ou igual a"), DLLSessao.TraduzPalavra("Maior ou igual a")}
        Next
        ' Position 0 or 1 is cast to ConsumoTipoOrdem in GerarRelatorio.
        cboORDEM.DataSource = {DLLSessao.TraduzPalavra("Código"), DLLSessao.TraduzPalavra("Descrição")}
        ' When this changes the checked state, opt_CheckedChanged runs and disables the period and
        ' user controls for the price list.
        optLISTA_PRECOS.Checked = True
        ' Called directly, with arguments the handler never reads, so the stock and price inputs
        ' match their check boxes from the start.
        chkESTOQUE_CheckedChanged(Nothing, Nothing)
    End Sub

    ''' <summary>
    ''' Fills the combo from an id/text select, with a first row of id 0 meaning no filter.
    ''' </summary>
    Private Sub EncherCombo(combo As ComboBox, sql As String, textoTodos As String)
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
    ''' Opens the stock flow of one product, as the stock screen asks for it.
    ''' </summary>
    Public Sub InformaProdutoFluxoEstoque(produtoId As Integer)
        ' Checking the flow option enables the period and user controls; cboPRODUTO was filled in
        ' Load, and the id is matched against those rows.
        optFLUXO.Checked = True
        cboPRODUTO.SelectedValue = produtoId
    End Sub

    Private Sub opt_CheckedChanged(sender As Object, e As EventArgs) Handles optLISTA_PRECOS.CheckedChanged, optESTOQUE.CheckedChanged, optFLUXO.CheckedChanged
        ' The period and the user belong to the stock flow only.
        For Each campo As Control In {mskDATA_INI, mskDATA_FIM, btnDATA_INI, btnDATA_FIM, cboUSUARIO}
            ' The state is recomputed from optFLUXO alone, so it does not matter which of the
            ' three option events fires last.
            campo.Enabled = optFLUXO.Checked
        Next
    End Sub

    Private Sub chkESTOQUE_CheckedChanged(sender As Object, e As EventArgs) Handles chkESTOQUE.CheckedChanged, chkPRECO.CheckedChanged
        ' Both check boxes share this handler, and every call recomputes all four inputs.
        cboOP_ESTOQUE.Enabled = chkESTOQUE.Checked
        txtESTOQUE.Enabled = chkESTOQUE.Checked
        cboOP_PRECO.Enabled = chkPRECO.Checked
        txtPRECO.Enabled = chkPRECO.Checked
    End Sub

    ''' <summary>
    ''' The stock and price checks run for every report type because filtros carries both; the
    ''' period is checked only for the flow.
    ''' </summary>
    Private Function ConsistirDados() As Boolean
        ' IsNumeric guards the CDbl in GerarRelatorio; a checked box with empty text fails, and
        ' the text of an unchecked box is not read.
        If chkESTOQUE.Checked AndAlso Not IsNumeric(txtESTOQUE.Text) Then
            MsgBox(DLLSessao.TraduzPalavra("Preencha o estoque corretamente"), MsgBoxStyle.Exclamation)
            txtESTOQUE.Focus()
            Return False
        End If
        If chkPRECO.Checked AndAlso Not IsNumeric(txtPRECO.Text) Then
            MsgBox(DLLSessao.TraduzPalavra("Preencha o preço corretamente"), MsgBoxStyle.Exclamation)
            txtPRECO.Focus()
            Return False
        End If
        ' Only the stock flow has a period.
        If Not optFLUXO.Checked Then Return True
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
        ' Only a strict > is refused, so equal dates pass.
        If CDate(mskDATA_INI.Text) > CDate(mskDATA_FIM.Text) Then
            MsgBox(DLLSessao.TraduzPalavra("A data inicial deve ser menor do que a data final"), MsgBoxStyle.Exclamation)
            mskDATA_INI.Focus()
            Return False
        End If
        Return True
    End Function

    Private Sub GerarRelatorio()
        Dim filtros As New Estacionamento.Relatorios.stuFILTROS_CONSUMO
        With filtros
            ' Double.MinValue is what the business methods read as no stock or price filter.
            .Estoque = If(chkESTOQUE.Checked, CDbl(txtESTOQUE.Text), Double.MinValue)
            ' The operator index is cast whether or not its filter is on; with the box unchecked
            ' Estoque is still Double.MinValue.
            .EstoqueOperador = CType(cboOP_ESTOQUE.SelectedIndex, Estacionamento.Relatorios.ConsumoTipoOperador)
            .Preco = If(chkPRECO.Checked, CDbl(txtPRECO.Text), Double.MinValue)
            .PrecoOperador = CType(cboOP_PRECO.SelectedIndex, Estacionamento.Relatorios.ConsumoTipoOperador)
            ' Each product filter goes as id and display text; the first row gives id 0.
            .ProdutoID = CInt(cboPRODUTO.SelectedValue)
            .ProdutoNome = cboPRODUTO.Text
            .TipoProdutoID = CInt(cboTIPO_PRODUTO.SelectedValue)
            .TipoProdutoNome = cboTIPO_PRODUTO.Text
            .SomenteProdutosParaReposicao = chkREPOSICAO.Checked
            .Ordenacao = CType(cboORDEM.SelectedIndex, Estacionamento.Relatorios.ConsumoTipoOrdem)
            ' Outside the flow the four flow fields are not assigned here.
            If optFLUXO.Checked Then
                .FluxoEstoqueDataIni = CDate(mskDATA_INI.Text)
                .FluxoEstoqueDataFim = CDate(mskDATA_FIM.Text)
                .FluxoEstoqueUsuarioCriacaoID = CInt(cboUSUARIO.SelectedValue)
                .FluxoEstoqueUsuarioCriacaoNome = cboUSUARIO.Text
            End If
        End With

        Dim relatorios As New Estacionamento.Relatorios(DLLSessao)
        Dim dados As Estacionamento.Relatorios.stuRELATORIO
        Dim modelo As Byte()
        ' The checked option picks both the business method and the template, with Else covering
        ' the stock flow.
        If optLISTA_PRECOS.Checked Then
            dados = relatorios.DtRelConsumoListaPrecos(filtros)
            modelo = My.Resources.rel_consumo_lista_precos
        ElseIf optESTOQUE.Checked Then
            dados = relatorios.DtRelConsumoEstoque(filtros)
            modelo = My.Resources.rel_consumo_estoque
        Else
            dados = relatorios.DtRelConsumoFluxoEstoque(filtros)
            modelo = My.Resources.rel_consumo_fluxo_de_estoque
        End If

        Using report As New StiReport
            report.Load(modelo)
            report.RegData("datatable", dados.DataTable)
            report.Dictionary.Synchronize()
            ' Subtitulo is filled from the one dados returned with the data.
            report.Dictionary.Variables("Subtitulo").Value = dados.Subtitulo
            ConfiguraRelatorio(report, dados.Logo, DLLSessao.CaminhoApp, NomePrograma, Not DLLSessao.EhSistemaRegistrado)
            MsgTestaSistemaRegistrado()
            TraduzRelatorio(report, DLLSessao)
            report.Show(True)
        End Using
    End Sub

    Private Sub btnOK_Click(sender As Object, e As EventArgs) Handles btnOK.Click
        ' Validation runs first, so a refused field stops the report before the cursor or button
        ' changes.
        If Not ConsistirDados() Then Exit Sub
        Cursor.Current = Cursors.WaitCursor
        btnOK.Enabled = False
        GerarRelatorio()
        btnOK.Enabled = True
        Cursor.Current = Cursors.Default
    End Sub

    Private Sub btnDATA_Click(sender As Object, e As EventArgs) Handles btnDATA_INI.Click, btnDATA_FIM.Click
        ' Both date buttons share this handler; sender picks the masked field that is read and
        ' later written.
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
        ' Hidden again once the date has been written.
        mc.Visible = False
    End Sub

    Private Sub btnCANCELAR_Click(sender As Object, e As EventArgs) Handles btnCANCELAR.Click
        Me.Close()
    End Sub

End Class
