' Windows Forms screen that collects the filters for the accounts receivable reports and shows the
' report the user chooses. On load, AjustaTela arranges the layout, and EncheCombos fills every
' combo and checked list from the database or from fixed translated arrays. For services, products
' and classifications, a check box chooses between a single-choice combo and a multi-choice
' checked list in a pop-up panel. btnOK reads whichever of the two is enabled, along with the
' remaining filters. It then calls the Relatorios method that matches the report type and feeds
' the returned table and subtitle to a Stimulsoft report template loaded from resources. Several
' change handlers enable or reset dependent filters, so that what btnOK reads matches what each
' report method accepts.
Imports System.Windows.Forms
Imports System.Drawing
Imports Galnelia.Estacionamento
Imports Galnelia.Comum
Imports Stimulsoft.Report
Imports Stimulsoft.Base

Public Class frmREL_CONTAS_RECEBER

    Private Sub frmREL_CONTAS_RECEBER_FormClosed(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        ' Asks the runtime for a garbage collection once the form has closed, after the tables and
        ' report objects it used are released.
        GC.Collect()
    End Sub

    Private Sub frmREL_CONTAS_RECEBER_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        ' The layout is fixed before the combos are filled, so the mini-access shifts apply to
        ' controls that are not yet bound.
        AjustaTela()
        EncheCombos()
    End Sub

    Private Sub AjustaTela()
        Me.Location = New Point(10, 10)
        ' Puts the form near the top-left of its parent and translates captions and tooltips
        ' through the session object. The status label is then placed 8 pixels to the right of
        ' Label1, because Label1's width depends on the translated text.
        DLLSessao.TraduzTela(Me, Me.ToolTip1)

        lblSTATUS.Left = Label1.Left + Label1.Width + 8

        If Comum.modPUBLICO.UsaMiniAcesso = True Then

            'Retira os campos da tela, que não existem na Versão miniaceso,  e reajusta a tela.
            lnkPRODUTOS.Visible = False
            ' In mini-access mode, the product filter and its link are hidden. The service type
            ' filter moves into the slot the product label and combo leave free.
            cboPRODUTO.Visible = False
            lblPRODUTO.Visible = False

            'Reajustar Posição dos Campos

            lblTIPO_SERVICO.Location = lblPRODUTO.Location
            cboTIPO_SERVICO.Location = cboPRODUTO.Location
            ' The product type filter has no mini-access equivalent. Its row is removed by
            ' shifting every control below it up by the same 54 pixels.
            lblTIPO_PRODUTO.Visible = False
            cboTIPO_PRODUTO.Visible = False

            ' The 54-pixel shift is applied to each label and its control together, so they stay
            ' aligned. For example, a status combo at Y = 200 moves to Y = 146.
            lblSTATU.Location = New Point(lblSTATU.Location.X, lblSTATU.Location.Y - 54)
            cboSTATUS.Location = New Point(cboSTATUS.Location.X, cboSTATUS.Location.Y - 54)

            lblSITUACAO_FINANCEIRA.Location = New Point(lblSITUACAO_FINANCEIRA.Location.X, lblSITUACAO_FINANCEIRA.Location.Y - 54)
            cboSITUACAOFINANCEIRA.Location = New Point(cboSITUACAOFINANCEIRA.Location.X, cboSITUACAOFINANCEIRA.Location.Y - 54)

            lblTIPO_PAGAMENTO.Location = New Point(lblTIPO_PAGAMENTO.Location.X, lblTIPO_PAGAMENTO.Location.Y - 54)
            cboTIPO_PAGAMENTO.Location = New Point(cboTIPO_PAGAMENTO.Location.X, cboTIPO_PAGAMENTO.Location.Y - 54)

            lblTIPO_RELATORIO.Location = New Point(lblTIPO_RELATORIO.Location.X, lblTIPO_RELATORIO.Location.Y - 54)
            cboTIPO_REL.Location = New Point(cboTIPO_REL.Location.X, cboTIPO_REL.Location.Y - 54)

            lblUSUARIO.Location = New Point(lblUSUARIO.Location.X, lblUSUARIO.Location.Y - 54)
            cboUSUARIO.Location = New Point(cboUSUARIO.Location.X, cboUSUARIO.Location.Y - 54)

            ' The account type combo sits beside the user combo and has no label of its own, so
            ' only the combo is moved.
            cboTIPO_CONTA_USU.Location = New Point(cboTIPO_CONTA_USU.Location.X, cboTIPO_CONTA_USU.Location.Y - 54)

            lblORDENACAO.Location = New Point(lblORDENACAO.Location.X, lblORDENACAO.Location.Y - 54)
            cboORDEM.Location = New Point(cboORDEM.Location.X, cboORDEM.Location.Y - 54)
            chkORDEM_DESC.Location = New Point(chkORDEM_DESC.Location.X, chkORDEM_DESC.Location.Y - 54)

            chkPessoasDesligadas.Location = New Point(chkPessoasDesligadas.Location.X, chkPessoasDesligadas.Location.Y - 54)
            ' The form shrinks by the same 54 pixels so that no empty band is left at the bottom.
            Me.Height -= 54

        End If

    End Sub

    Private Sub EncheCombos()
        Dim oConsulta As New Comum.Consultas(DLLSessao)
        Dim oUsuarios As New Comum.Usuarios(DLLSessao)
        Dim dt As DataTable
        Dim dr As DataRow
        Dim whereOperacoes As String

        dt = oConsulta.RetornaTabela("select id, descricao from servicos order by descricao")
        dr = dt.NewRow
        dr("id") = 0
        dr("descricao") = DLLSessao.TraduzPalavra("Todos")
        dt.Rows.InsertAt(dr, 0)

        cboSERVICO.DataSource = dt
        cboSERVICO.DisplayMember = "descricao"
        cboSERVICO.ValueMember = "id"
        cboSERVICO.SelectedIndex = 0

        dt = oConsulta.RetornaTabela("select id, descricao from servicos order by descricao")
        lstSERVICOS.DataSource = dt
        lstSERVICOS.DisplayMember = "descricao"
        lstSERVICOS.ValueMember = "id"

        'se existir pelo menos um item na lista marca todos os itens
        If lstSERVICOS.Items.Count > 0 Then
            ' Starting with every service checked means that turning on the list filter without
            ' touching it selects all services.
            MarcarDesmarcarFiltros(True, lstSERVICOS)
        End If

        dt = oConsulta.RetornaTabela("select id, descricao from produtos order by descricao")
        dr = dt.NewRow
        dr("id") = 0
        dr("descricao") = DLLSessao.TraduzPalavra("Todos")
        dt.Rows.InsertAt(dr, 0)

        ' The product combo and list follow the same pattern as services. They stay bound even in
        ' mini-access mode, where the combo is only hidden.
        cboPRODUTO.DataSource = dt
        cboPRODUTO.DisplayMember = "descricao"
        cboPRODUTO.ValueMember = "id"
        cboPRODUTO.SelectedIndex = 0


        '==================================
        dt = oConsulta.RetornaTabela("select id, descricao from produtos order by descricao")
        lstPRODUTOS.DataSource = dt
        lstPRODUTOS.DisplayMember = "descricao"
        lstPRODUTOS.ValueMember = "id"

        'se existir pelo menos um item na lista marca todos os itens
        If lstPRODUTOS.Items.Count > 0 Then
            MarcarDesmarcarFiltros(True, lstPRODUTOS)
        End If

        '================


        dt = oConsulta.RetornaTabela("select id, descricao from tipos_servicos order by descricao")
        dr = dt.NewRow
        dr("id") = 0
        dr("descricao") = DLLSessao.TraduzPalavra("Todos")
        dt.Rows.InsertAt(dr, 0)
        cboTIPO_SERVICO.DataSource = dt
        cboTIPO_SERVICO.DisplayMember = "descricao"
        cboTIPO_SERVICO.ValueMember = "id"
        cboTIPO_SERVICO.SelectedIndex = 0

        dt = oConsulta.RetornaTabela("select id, descricao from produtos_tipos order by descricao")
        dr = dt.NewRow
        dr("id") = 0
        dr("descricao") = DLLSessao.TraduzPalavra("Todos")
        dt.Rows.InsertAt(dr, 0)
        cboTIPO_PRODUTO.DataSource = dt
        cboTIPO_PRODUTO.DisplayMember = "descricao"
        cboTIPO_PRODUTO.ValueMember = "id"
        cboTIPO_PRODUTO.SelectedIndex = 0

        ' The user's classification restrictions come back as text that is appended after "in". A
        ' value such as (2,5) produces "select id, descricao from classificacoes where id in (2,5)
        ' order by descricao". When the text is empty, no where clause is added and every
        ' classification is loaded.
        whereOperacoes = oUsuarios.RetornaRestricoesClassif(DLLSessao.DadosUsuario.ID)
        If whereOperacoes.Length > 0 Then
            whereOperacoes = " where id in " & whereOperacoes
        End If

        dt = oConsulta.RetornaTabela("select id, descricao from classificacoes" & whereOperacoes & " order by descricao")
        dr = dt.NewRow
        dr("id") = 0
        dr("descricao") = DLLSessao.TraduzPalavra("Todos")
        dt.Rows.InsertAt(dr, 0)

        cboCLASSIFICACAO.DataSource = dt
        cboCLASSIFICACAO.DisplayMember = "descricao"
        cboCLASSIFICACAO.ValueMember = "id"
        cboCLASSIFICACAO.SelectedIndex = 0

        ' The classification list uses the same restriction, so the user cannot tick a
        ' classification the combo would not offer.
        dt = oConsulta.RetornaTabela("SELECT id, descricao FROM classificacoes" & whereOperacoes & " ORDER BY descricao")
        lstCLASSIFICACOES.DataSource = dt
        lstCLASSIFICACOES.DisplayMember = "descricao"
        lstCLASSIFICACOES.ValueMember = "id"

        'se existir pelo menos um item na lista marca todos os itens
        If lstCLASSIFICACOES.Items.Count > 0 Then
            MarcarDesmarcarFiltros(True, lstCLASSIFICACOES)
        End If

        'Combos sem SQL
        cboSTATUS.DataSource = New String() {DLLSessao.TraduzPalavra("Todos"), DLLSessao.TraduzPalavra("Quitados"), DLLSessao.TraduzPalavra("A Quitar")}
        cboSTATUS.SelectedIndex = 0
        cboTIPO_PAGAMENTO.DataSource = New String() {DLLSessao.TraduzPalavra("Todos"), DLLSessao.TraduzPalavra("Dinheiro"), DLLSessao.TraduzPalavra("Cheque"), DLLSessao.TraduzPalavra("Cartão Crédito"), DLLSessao.TraduzPalavra("Cartão Débito"), DLLSessao.TraduzPalavra("Tranferência Bancária"), DLLSessao.TraduzPalavra("Outros")}
        cboTIPO_PAGAMENTO.SelectedIndex = 0
        ' The order of report types is tied to the Select Case in btnOK and to the index tests in
        ' cboTIPO_REL_SelectedIndexChanged. Indexes 0 to 5 are tabular reports and 6 to 8 are
        ' charts.
        cboTIPO_REL.DataSource = New String() {DLLSessao.TraduzPalavra("Resumido"), DLLSessao.TraduzPalavra("Por Pessoa - Completo"), DLLSessao.TraduzPalavra("Por Serviço - Completo"), DLLSessao.TraduzPalavra("Por Serviço - Resumido"), DLLSessao.TraduzPalavra("Por Produto - Completo"), DLLSessao.TraduzPalavra("Por Produto - Resumido"), DLLSessao.TraduzPalavra("Gráfico de Evolução Mensal de Recebimentos"), DLLSessao.TraduzPalavra("Gráfico de Contas por Serviço (Previsto)"), DLLSessao.TraduzPalavra("Gráfico de Contas por Serviço (Realizado)")}
        cboTIPO_REL.SelectedIndex = 0
        ' Date type index 0 filters by due date and index 1 by payment date.
        cboTIPO_DATA.DataSource = New String() {DLLSessao.TraduzPalavra("Vencimento"), DLLSessao.TraduzPalavra("Pagamento")}
        cboTIPO_DATA.SelectedIndex = 0

        dt = oConsulta.RetornaTabela("select id, nome from usuarios where id > 1 order by nome")
        dr = dt.NewRow
        dr("id") = 0
        dr("nome") = DLLSessao.TraduzPalavra("Todos")
        dt.Rows.InsertAt(dr, 0)

        cboUSUARIO.DataSource = dt
        cboUSUARIO.DisplayMember = "nome"
        cboUSUARIO.ValueMember = "id"
        cboUSUARIO.SelectedIndex = 0
        ' Account type stays disabled until a specific user is picked. btnOK sends it as a Boolean
        ' that is True only when "Pagamento", index 1, is chosen.
        cboTIPO_CONTA_USU.DataSource = New String() {DLLSessao.TraduzPalavra("Conta"), DLLSessao.TraduzPalavra("Pagamento")}
        cboTIPO_CONTA_USU.Enabled = False

        ' The ordering options are built by hand, and their id, not their position, is what btnOK
        ' sends as SelectedValue. "Produto" has id 8 but is listed sixth. Picking it (index 5)
        ' therefore sends 8, while "Nº Conta" at index 6 sends 5.
        dt = New DataTable
        dt.Columns.Add("id", GetType(System.Int32))
        dt.Columns.Add("descricao", GetType(System.String))
        dt.Rows.Add(New Object() {0, DLLSessao.TraduzPalavra("Vencimento")}) 'id=0
        dt.Rows.Add(New Object() {1, DLLSessao.TraduzPalavra("Data Pago")}) 'id=1
        dt.Rows.Add(New Object() {2, DLLSessao.TraduzPalavra("Pessoa")}) 'id=2
        ' The label for option 3 comes from a configurable field name and falls back to "Nº
        ' Provisório" when that name is not configured.
        dt.Rows.Add(New Object() {3, DLLSessao.RetornaNomeCampo("CONFIG_Nome_Pessoas_NFolha", "Nº Provisório")}) 'id=3
        dt.Rows.Add(New Object() {4, DLLSessao.TraduzPalavra("Serviço")}) 'id=4
        dt.Rows.Add(New Object() {8, DLLSessao.TraduzPalavra("Produto")}) 'id=8
        dt.Rows.Add(New Object() {5, DLLSessao.TraduzPalavra("Nº Conta")}) 'id=5
        dt.Rows.Add(New Object() {6, DLLSessao.TraduzPalavra("Valor")}) 'id=6
        dt.Rows.Add(New Object() {7, DLLSessao.TraduzPalavra("Valor Pago")}) 'id=7
        cboORDEM.DataSource = dt
        cboORDEM.DisplayMember = "descricao"
        cboORDEM.ValueMember = "id"
        cboORDEM.SelectedIndex = 0

        ' Financial status is sent as an index: 0 for all, 1 for released and 2 for blocked. Only
        ' the two reports that accept it use it.
        cboSITUACAOFINANCEIRA.DataSource = New Object() {DLLSessao.TraduzPalavra("Todas"), DLLSessao.TraduzPalavra("Liberado"), DLLSessao.TraduzPalavra("Bloqueado")}
        cboSITUACAOFINANCEIRA.SelectedIndex = 0

    End Sub

    ''' <summary>
    ''' Sets every item of a checked list to Valor, and does nothing when the list is empty. The
    ''' list is passed ByRef, but only its items change.
    ''' </summary>
    Private Sub MarcarDesmarcarFiltros(ByVal Valor As Boolean, ByRef Lista As CheckedListBox)

        If Lista.Items.Count = 0 Then Exit Sub

        Dim i As Int32

        'Marca o primeiro item sempre, para poder clicar nos botões de marcar ou desmarcar todos
        Lista.SetItemChecked(0, True)

        ' When Valor is False, the loop also clears the item 0 that was checked just before, so
        ' the end state is the same for both values.
        For i = 0 To Lista.Items.Count - 1
            Lista.SetItemChecked(i, Valor)
        Next

    End Sub

    Private Sub btnDATA_INI_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDATA_INI.Click
        ' A single calendar control serves both date fields. Its Tag records which field opened
        ' it, so that mc_DateSelected knows where to write the date.
        mc.Left = 200
        mc.Top = 80
        mc.Tag = "ini"
        mc.BringToFront()
        mc.Visible = True
    End Sub

    Private Sub btnDATA_FIM_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDATA_FIM.Click
        mc.Left = 200
        mc.Top = 80
        mc.Tag = "fim"
        mc.BringToFront()
        mc.Visible = True
    End Sub

    Private Sub mc_DateSelected(ByVal sender As Object, ByVal e As System.Windows.Forms.DateRangeEventArgs) Handles mc.DateSelected
        ' The chosen date is written as dd/MM/yyyy into the masked box named by Tag. The calendar
        ' is then hidden whatever the Tag holds.
        Select Case mc.Tag.ToString
            Case "ini"
                mskDATA_INI.Text = mc.SelectionStart.ToString("dd/MM/yyyy")
            Case "fim"
                mskDATA_FIM.Text = mc.SelectionStart.ToString("dd/MM/yyyy")
        End Select
        mc.Visible = False
    End Sub

    Private Sub btnREMOVER_PESSOA_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnREMOVER_PESSOA.Click
        ' Clears the person filter. txtNOME.Tag being Nothing is what btnOK passes to the report
        ' methods to mean "any person".
        txtNOME.Text = ""
        txtNOME.Tag = Nothing
    End Sub

    Private Sub btnPROCURAR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPROCURAR.Click
        Dim id As Int32 = 0

        ' The search dialog returns a person id, and any value of 0 or less is treated as
        ' cancelled. On success, the name is shown and the id is kept in Tag for btnOK.
        id = AbrePessoasProcura(0, True)
        If id > 0 Then
            Dim oPessoa As New Pessoas(DLLSessao)
            txtNOME.Text = oPessoa.RetornaNome(id)
            txtNOME.Tag = id
        End If
    End Sub

    Private Sub btnCANCELAR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCANCELAR.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Validates the date range in order and stops at the first failure. Each failure shows a
    ''' translated message, focuses the field at fault and returns False.
    ''' </summary>
    Private Function ConsisteDados() As Boolean

        ' A start date must parse and fall in 1970 or later. For example, 31/12/1969 is rejected.
        ' The end date gets the same test.
        If Not IsDate(mskDATA_INI.Text) OrElse CDate(mskDATA_INI.Text).Year < 1970 Then
            MsgBox(DLLSessao.TraduzPalavra("Preencha a data corretamente", False, False), MsgBoxStyle.Exclamation)
            mskDATA_INI.Focus()
            Return False
        ElseIf Not IsDate(mskDATA_FIM.Text) OrElse CDate(mskDATA_FIM.Text).Year < 1970 Then
            MsgBox(DLLSessao.TraduzPalavra("Preencha a data corretamente", False, False), MsgBoxStyle.Exclamation)
            mskDATA_FIM.Focus()
            Return False
        ElseIf CDate(mskDATA_INI.Text) > CDate(mskDATA_FIM.Text) Then
            MsgBox(DLLSessao.TraduzPalavra("A data inicial não pode ser maior do que a data final", False, False), MsgBoxStyle.Exclamation)
            mskDATA_INI.Focus()
            Return False
        End If

        Return True

    End Function

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click

        ' Nothing below runs unless both dates are valid, so every later CDate on the masked boxes
        ' can assume parseable text.
        If ConsisteDados() = False Then Exit Sub

        'Declaração de Variáveis
        Dim oRel As New Relatorios(DLLSessao)
        Dim dtRel As New Relatorios.stuRELATORIO

        'Recupera os Servicos selecionados
        Dim servicos As New List(Of Int32)
        Dim nomeServico As String = String.Empty

        If cboSERVICO.Enabled Then
            servicos.Add(cboSERVICO.SelectedValue)
            nomeServico = cboSERVICO.Text
        Else
            For i = 0 To lstSERVICOS.Items.Count - 1
                If lstSERVICOS.GetItemChecked(i) Then
                    ' CheckedListBox exposes SelectedValue only for the selected row. Each checked
                    ' row is selected before it is read, so the list ends with its last checked
                    ' item selected. The same pattern is used for products and classifications.
                    lstSERVICOS.SelectedIndex = i
                    servicos.Add(lstSERVICOS.SelectedValue)
                End If
            Next
        End If

        'Recupera os produtos selecionados
        Dim produtos As New List(Of Int32)
        Dim nomeProduto As String = String.Empty

        If cboPRODUTO.Enabled Then
            produtos.Add(cboPRODUTO.SelectedValue)
            nomeProduto = cboPRODUTO.Text
        Else
            For i = 0 To lstPRODUTOS.Items.Count - 1
                If lstPRODUTOS.GetItemChecked(i) Then
                    lstPRODUTOS.SelectedIndex = i
                    produtos.Add(lstPRODUTOS.SelectedValue)
                End If
            Next
        End If


        'Recupera os classificações selecionados'
        Dim classificacoes As New List(Of Int32)
        Dim nomeClassificação As String = String.Empty

        If cboCLASSIFICACAO.Enabled Then
            classificacoes.Add(cboCLASSIFICACAO.SelectedValue)
            nomeClassificação = cboCLASSIFICACAO.Text
        Else
            For i = 0 To lstCLASSIFICACOES.Items.Count - 1
                If lstCLASSIFICACOES.GetItemChecked(i) Then
                    lstCLASSIFICACOES.SelectedIndex = i
                    classificacoes.Add(lstCLASSIFICACOES.SelectedValue)
                End If
            Next
        End If

        ' The report object is disposed when the Using block ends, which happens after Show
        ' returns.
        Using rel As New StiReport
            ' Each report index picks a Relatorios method, which returns the data table, subtitle
            ' and logo, and the template that renders them. Templates must match the columns that
            ' their method produces.
            Select Case cboTIPO_REL.SelectedIndex

                Case 0
                    ' The summary and complete reports are the only ones that receive both
                    ' services and products, together with the financial status index.
                    dtRel = oRel.DtRelContasReceberResumido(CDate(mskDATA_INI.Text), CDate(mskDATA_FIM.Text), txtNOME.Tag _
                                                            , txtNOME.Text, servicos, nomeServico, produtos, nomeProduto, _
                                                            classificacoes, nomeClassificação, cboSTATUS.SelectedIndex, _
                                                             cboTIPO_DATA.SelectedIndex, _
                                                            cboORDEM.SelectedValue, chkORDEM_DESC.Checked, _
                                                              cboTIPO_SERVICO.SelectedValue, cboTIPO_SERVICO.Text, _
                                                            cboTIPO_PRODUTO.SelectedValue, cboTIPO_PRODUTO.Text, _
                                                              cboUSUARIO.SelectedValue, cboTIPO_CONTA_USU.SelectedIndex = 1, _
                                                              cboTIPO_PAGAMENTO.SelectedIndex, cboTIPO_PAGAMENTO.Text, chkPessoasDesligadas.Checked, _
                                                            cboSITUACAOFINANCEIRA.SelectedIndex)

                    rel.Load(My.Resources.rel_contas_receber_resumo)

                Case 1
                    dtRel = oRel.DtRelContasReceber(CDate(mskDATA_INI.Text), CDate(mskDATA_FIM.Text), txtNOME.Tag _
                                                    , txtNOME.Text, servicos, nomeServico, produtos, nomeProduto, _
                                                    classificacoes, nomeClassificação, cboSTATUS.SelectedIndex, _
                                                     cboTIPO_DATA.SelectedIndex, _
                                                    cboORDEM.SelectedValue, chkORDEM_DESC.Checked, _
                                                    cboTIPO_SERVICO.SelectedValue, cboTIPO_SERVICO.Text, _
                                                    cboTIPO_PRODUTO.SelectedValue, cboTIPO_PRODUTO.Text, _
                                                    cboUSUARIO.SelectedValue, cboTIPO_CONTA_USU.SelectedIndex = 1, _
                                                    cboTIPO_PAGAMENTO.SelectedIndex, cboTIPO_PAGAMENTO.Text, chkPessoasDesligadas.Checked, _
                                                    cboSITUACAOFINANCEIRA.SelectedIndex)

                    rel.Load(My.Resources.rel_contas_receber)
                    ' The complete report also gets the configured identifier field name in upper
                    ' case, with "Nº Provisório" as the fallback.
                    rel.Dictionary.Variables("NomeNIdentificador").ValueObject = DLLSessao.RetornaNomeCampo("CONFIG_Nome_Pessoas_NIdentificador", "Nº Provisório").ToUpper

                Case 2
                    ' The service reports pass only services and service type. Product and product
                    ' type filters are ignored here, and products only are passed for indexes 4
                    ' and 5.
                    dtRel = oRel.DtRelContasReceberServicoCompleto(CDate(mskDATA_INI.Text), CDate(mskDATA_FIM.Text), _
                                                                   txtNOME.Tag, txtNOME.Text, servicos, nomeServico, _
                                                                   classificacoes, nomeClassificação, cboTIPO_SERVICO.SelectedValue, _
                                                                   cboTIPO_SERVICO.Text, cboTIPO_PAGAMENTO.SelectedIndex, cboTIPO_PAGAMENTO.Text, _
                                                                   cboSTATUS.SelectedIndex, _
                                                                   cboTIPO_DATA.SelectedIndex, _
                                                                   cboUSUARIO.SelectedValue, _
                                                                   cboTIPO_CONTA_USU.SelectedIndex = 1, _
                                                                   cboORDEM.SelectedValue, _
                                                                   chkORDEM_DESC.Checked, chkPessoasDesligadas.Checked)

                    rel.Load(My.Resources.rel_contas_receber_servico_completo)

                Case 3
                    dtRel = oRel.DtRelContasReceberServicoResumido(CDate(mskDATA_INI.Text), CDate(mskDATA_FIM.Text), _
                                                                   txtNOME.Tag, txtNOME.Text, servicos, nomeServico, _
                                                                   classificacoes, nomeClassificação, cboTIPO_SERVICO.SelectedValue, _
                                                                   cboTIPO_SERVICO.Text, cboTIPO_PAGAMENTO.SelectedIndex, cboTIPO_PAGAMENTO.Text, _
                                                                   cboSTATUS.SelectedIndex, _
                                                                   cboTIPO_DATA.SelectedIndex, _
                                                                   cboUSUARIO.SelectedValue, _
                                                                   cboTIPO_CONTA_USU.SelectedIndex = 1, _
                                                                   cboORDEM.SelectedValue, _
                                                                   chkORDEM_DESC.Checked, chkPessoasDesligadas.Checked)

                    rel.Load(My.Resources.rel_contas_receber_servico_resumido)

                Case 4
                    dtRel = oRel.DtRelContasReceberProdutoCompleto(CDate(mskDATA_INI.Text), CDate(mskDATA_FIM.Text), _
                                                                   txtNOME.Tag, txtNOME.Text, produtos, nomeProduto, _
                                                                   classificacoes, nomeClassificação, cboTIPO_PRODUTO.SelectedValue, _
                                                                   cboTIPO_PRODUTO.Text, cboTIPO_PAGAMENTO.SelectedIndex, cboTIPO_PAGAMENTO.Text, _
                                                                   cboSTATUS.SelectedIndex, _
                                                                   cboTIPO_DATA.SelectedIndex, _
                                                                   cboUSUARIO.SelectedValue, _
                                                                   cboTIPO_CONTA_USU.SelectedIndex = 1, _
                                                                   cboORDEM.SelectedValue, _
                                                                   chkORDEM_DESC.Checked, chkPessoasDesligadas.Checked)

                    rel.Load(My.Resources.rel_contas_receber_produto_completo)


                Case 5
                    dtRel = oRel.DtRelContasReceberProdutoResumido(CDate(mskDATA_INI.Text), CDate(mskDATA_FIM.Text), _
                                                                   txtNOME.Tag, txtNOME.Text, produtos, nomeProduto, _
                                                                   classificacoes, nomeClassificação, cboTIPO_PRODUTO.SelectedValue, _
                                                                   cboTIPO_PRODUTO.Text, cboTIPO_PAGAMENTO.SelectedIndex, cboTIPO_PAGAMENTO.Text, _
                                                                   cboSTATUS.SelectedIndex, _
                                                                   cboTIPO_DATA.SelectedIndex, _
                                                                   cboUSUARIO.SelectedValue, _
                                                                   cboTIPO_CONTA_USU.SelectedIndex = 1, _
                                                                   cboORDEM.SelectedValue, _
                                                                   chkORDEM_DESC.Checked, chkPessoasDesligadas.Checked)

                    rel.Load(My.Resources.rel_contas_receber_produto_resumido)

                Case 6
                    ' The evolution chart receives 0 where the other methods receive the ordering
                    ' id, so cboORDEM, which is disabled for this index, is not read.
                    dtRel = oRel.DtRelContasReceberEvolucaoGrafico(CDate(mskDATA_INI.Text), CDate(mskDATA_FIM.Text), txtNOME.Tag _
                                                    , txtNOME.Text, servicos, nomeServico, produtos, nomeProduto, _
                                                    classificacoes, nomeClassificação, cboSTATUS.SelectedIndex, _
                                                     cboTIPO_DATA.SelectedIndex, _
                                                    0, cboTIPO_SERVICO.SelectedValue, cboTIPO_SERVICO.Text, _
                                                            cboTIPO_PRODUTO.SelectedValue, cboTIPO_PRODUTO.Text, _
                                                    cboUSUARIO.SelectedValue, cboTIPO_CONTA_USU.SelectedIndex = 1, _
                                                    cboTIPO_PAGAMENTO.SelectedIndex, cboTIPO_PAGAMENTO.Text, chkPessoasDesligadas.Checked)

                    rel.Load(My.Resources.rel_contas_receber_evolucao_grafico)

                Case 7, 8
                    ' Both service charts use the same summary-by-service data. Only the template
                    ' differs, with index 7 showing expected values and index 8 realized values.
                    dtRel = oRel.DtRelContasReceberServicoResumido(CDate(mskDATA_INI.Text), CDate(mskDATA_FIM.Text), _
                                                               txtNOME.Tag, txtNOME.Text, servicos, nomeServico, _
                                                               classificacoes, nomeClassificação, cboTIPO_SERVICO.SelectedValue, _
                                                               cboTIPO_SERVICO.Text, cboTIPO_PAGAMENTO.SelectedIndex, cboTIPO_PAGAMENTO.Text, _
                                                               cboSTATUS.SelectedIndex, _
                                                               cboTIPO_DATA.SelectedIndex, _
                                                               cboUSUARIO.SelectedValue, _
                                                               cboTIPO_CONTA_USU.SelectedIndex = 1, _
                                                               cboORDEM.SelectedValue, _
                                                               chkORDEM_DESC.Checked, chkPessoasDesligadas.Checked)

                    If cboTIPO_REL.SelectedIndex = 7 Then

                        rel.Load(My.Resources.rel_contas_receber_grafico_servicos_previsto)

                    Else

                        rel.Load(My.Resources.rel_contas_receber_grafico_servicos_realizado)

                    End If

            End Select

            ' The table is registered under the name "datatable", which every template's data
            ' source refers to.
            rel.RegData("datatable", dtRel.DataTable)

            ' SubTitulo is set for every report type, so each template loaded above carries that
            ' variable.
            rel.Dictionary.Variables("SubTitulo").Value = dtRel.Subtitulo

            ' The sheet number label is set only for indexes 0, 1, 2 and 4. Index 3 fails the
            ' first test, and indexes 5 to 8 fail the second.
            If cboTIPO_REL.SelectedIndex <> 3 And cboTIPO_REL.SelectedIndex < 5 Then
                rel.Dictionary.Variables("NomeNFolha").ValueObject = DLLSessao.RetornaNomeCampo("CONFIG_Nome_Pessoas_NFolha", "Nº Provisório").ToUpper
            End If

            ' Synchronize runs after data registration and variable assignment, so the report
            ' dictionary reflects the registered table.
            rel.Dictionary.Synchronize()

            ' Applies the logo, application path and program name. It also passes a flag that is
            ' True when the system is not registered.
            Comum.modPUBLICO.ConfiguraRelatorio(rel, dtRel.Logo, DLLSessao.CaminhoApp, NomePrograma, Not (DLLSessao.EhSistemaRegistrado))
            Comum.modPUBLICO.TraduzRelatorio(rel, DLLSessao)

            MsgTestaSistemaRegistrado()

            rel.Show(True)

        End Using

    End Sub

    Private Sub cboSTATUS_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboSTATUS.SelectedIndexChanged

        If cboSTATUS.SelectedIndex = 1 Then 'Quitados
            cboTIPO_PAGAMENTO.Enabled = True
        Else
            cboTIPO_PAGAMENTO.Enabled = False
            cboTIPO_PAGAMENTO.SelectedIndex = 0
        End If

    End Sub

    Private Sub cboTIPO_REL_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboTIPO_REL.SelectedIndexChanged

        ' Ordering is disabled for index 3 and for the charts at 6 to 8. The descending box is
        ' also cleared, so no leftover setting is sent.
        If cboTIPO_REL.SelectedIndex = 3 OrElse cboTIPO_REL.SelectedIndex >= 6 Then
            'Quando o relatório resumido é selecionado, sempre ordena pelo nome da pessoa
            cboORDEM.Enabled = False
            chkORDEM_DESC.Enabled = False
            chkORDEM_DESC.Checked = False
        Else
            cboORDEM.Enabled = True
            chkORDEM_DESC.Enabled = True
        End If


        'A situação financeira da pessoa não é informada para contas de produtos
        If cboTIPO_REL.SelectedIndex = 0 OrElse cboTIPO_REL.SelectedIndex = 1 Then
            cboSITUACAOFINANCEIRA.Enabled = True
        Else
            cboSITUACAOFINANCEIRA.Enabled = False
            cboSITUACAOFINANCEIRA.SelectedIndex = 0
        End If

    End Sub

    Private Sub cboUSUARIO_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboUSUARIO.SelectedIndexChanged
        cboTIPO_CONTA_USU.Enabled = (cboUSUARIO.SelectedIndex <> 0)
    End Sub

    Private Sub btnHELP_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnHELP.Click
        'Aqui colocar o mesmo arquivo que está registrado no config do SCRIPT ( setor Ajudas ), do arquivo chm compilado na raiz do projeto.
        DLLSessao.AbrirAjudaEspecifica("contasareceber0.html")
    End Sub

    Private Sub lnkCLASSIFICACOES_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles lnkCLASSIFICACOES.LinkClicked
        'Não fecha o painel quando faz loop em outros filtros (serviço, produto, classificação)
        CentralizaObjeto(Me.pnlCLASSIFICACAO, Me)
        pnlCLASSIFICACAO.Visible = True
        chkATIVAR_FILTRO_CLASSIF_CheckedChanged(Nothing, Nothing)
        Me.pnlCLASSIFICACAO.TabStop = True 'Coloca o Foco no Painel, para Fechar o Painel quando o Focus for pro próximo filto.
    End Sub

    Private Sub lnkSERVICOS_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles lnkSERVICOS.LinkClicked
        'Não fecha o painel quando faz loop em outros filtros (serviço, produto, classificação)
        CentralizaObjeto(Me.pnlSERVICOS, Me)
        pnlSERVICOS.Visible = True
        chkATIVAR_FILTRO_SERVICOS_CheckedChanged(Nothing, Nothing)
        Me.pnlSERVICOS.TabStop = True
    End Sub

    Private Sub lnkPRODUTOS_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles lnkPRODUTOS.LinkClicked
        'Não fecha o painel quando faz loop em outros filtros (serviço, produto, classificação)
        CentralizaObjeto(Me.pnlPRODUTOS, Me)
        pnlPRODUTOS.Visible = True
        chkATIVAR_FILTRO_PRODUTOS_CheckedChanged(Nothing, Nothing)
        Me.pnlPRODUTOS.TabStop = True
    End Sub


    Private Sub chkATIVAR_FILTRO_CLASSIF_CheckedChanged(sender As Object, e As EventArgs) Handles chkATIVAR_FILTRO_CLASSIF.CheckedChanged

        If chkATIVAR_FILTRO_CLASSIF.Checked Then
            lstCLASSIFICACOES.Enabled = True
            btnMARCAR_CLASSIF.Enabled = True
            btnDESMARCAR_CLASSIF.Enabled = True
            cboCLASSIFICACAO.SelectedIndex = -1
        Else
            lstCLASSIFICACOES.Enabled = False
            btnMARCAR_CLASSIF.Enabled = False
            btnDESMARCAR_CLASSIF.Enabled = False
            cboCLASSIFICACAO.SelectedIndex = 0
        End If

        cboCLASSIFICACAO.Enabled = Not chkATIVAR_FILTRO_CLASSIF.Checked

    End Sub

    Private Sub chkATIVAR_FILTRO_SERVICOS_CheckedChanged(sender As Object, e As EventArgs) Handles chkATIVAR_FILTRO_SERVICOS.CheckedChanged

        ' Same switch between combo and list, for services.
        If chkATIVAR_FILTRO_SERVICOS.Checked Then
            lstSERVICOS.Enabled = True
            btnMARCAR_SERVICOS.Enabled = True
            btnDESMARCAR_SERVICOS.Enabled = True
            cboSERVICO.SelectedIndex = -1
        Else
            lstSERVICOS.Enabled = False
            btnMARCAR_SERVICOS.Enabled = False
            btnDESMARCAR_SERVICOS.Enabled = False
            cboSERVICO.SelectedIndex = 0
        End If

        cboSERVICO.Enabled = Not chkATIVAR_FILTRO_SERVICOS.Checked

    End Sub

    Private Sub chkATIVAR_FILTRO_PRODUTOS_CheckedChanged(sender As Object, e As EventArgs) Handles chkATIVAR_FILTRO_PRODUTOS.CheckedChanged

        ' Same switch between combo and list, for products.
        If chkATIVAR_FILTRO_PRODUTOS.Checked Then
            lstPRODUTOS.Enabled = True
            btnMARCAR_PRODUTOS.Enabled = True
            btnDESMARCAR_PRODUTOS.Enabled = True
            cboPRODUTO.SelectedIndex = -1
        Else
            lstPRODUTOS.Enabled = False
            btnMARCAR_PRODUTOS.Enabled = False
            btnDESMARCAR_PRODUTOS.Enabled = False
            cboPRODUTO.SelectedIndex = 0
        End If

        cboPRODUTO.Enabled = Not chkATIVAR_FILTRO_PRODUTOS.Checked

    End Sub


    Private Sub btnFECHAR_PRODUTO_Click(sender As Object, e As EventArgs) Handles btnFECHAR_PRODUTO.Click

        Dim algumMarcado As Boolean
        Dim i As Integer

        'Se esta desmarcado permite sair do filtro, o sistema irá reiniciar a combo de filtro.
        For i = 0 To lstPRODUTOS.Items.Count - 1 'não usar For each
            algumMarcado = lstPRODUTOS.GetItemChecked(i)
            If algumMarcado Then Exit For
        Next

        ' The panel closes when at least one product is checked or the list filter is off. An
        ' active filter with nothing checked keeps the panel open and asks for a selection, so
        ' btnOK never receives an empty product list from an active filter.
        If algumMarcado Or chkATIVAR_FILTRO_PRODUTOS.Checked = False Then
            pnlPRODUTOS.Visible = False
        Else
            MsgBox(DLLSessao.TraduzPalavra("Selecione ao menos uma das opções", False, False), MsgBoxStyle.Exclamation)
            Exit Sub
        End If
    End Sub


    Private Sub btnFECHAR_SERVICO_Click(sender As Object, e As EventArgs) Handles btnFECHAR_SERVICO.Click

        Dim algumMarcado As Boolean
        Dim i As Integer

        'Se esta desmarcado permite sair do filtro, o sistema irá reiniciar a combo de filtro.
        For i = 0 To lstSERVICOS.Items.Count - 1 'não usar For each
            algumMarcado = lstSERVICOS.GetItemChecked(i)
            If algumMarcado Then Exit For
        Next

        ' Same closing rule as products: an active service filter must keep at least one service
        ' checked.
        If algumMarcado Or chkATIVAR_FILTRO_SERVICOS.Checked = False Then
            pnlSERVICOS.Visible = False
        Else
            MsgBox(DLLSessao.TraduzPalavra("Selecione ao menos uma das opções", False, False), MsgBoxStyle.Exclamation)
            Exit Sub
        End If
    End Sub

    Private Sub btnCLAS_FECHAR_Click(sender As Object, e As EventArgs) Handles btnCLAS_FECHAR.Click
        Dim algumMarcado As Boolean
        Dim i As Integer

        'Se esta desmarcado permite sair do filtro, o sistema irá reiniciar a combo de filtro.
        For i = 0 To lstCLASSIFICACOES.Items.Count - 1 'não usar For each
            algumMarcado = lstCLASSIFICACOES.GetItemChecked(i)
            If algumMarcado Then Exit For
        Next

        ' Same closing rule, so an active classification filter always leaves at least one id for
        ' btnOK.
        If algumMarcado Or chkATIVAR_FILTRO_CLASSIF.Checked = False Then
            pnlCLASSIFICACAO.Visible = False
        Else
            MsgBox(DLLSessao.TraduzPalavra("Selecione ao menos uma das opções", False, False), MsgBoxStyle.Exclamation)
            Exit Sub
        End If
    End Sub

    Private Sub btnMARCAR_PRODUTOS_Click(sender As Object, e As EventArgs) Handles btnMARCAR_PRODUTOS.Click
        ' The check-all and uncheck-all buttons all delegate to MarcarDesmarcarFiltros with their
        ' own list. These buttons are enabled only while that list's filter is active.
        MarcarDesmarcarFiltros(True, lstPRODUTOS)
    End Sub

    Private Sub btnDESMARCAR_PRODUTOS_Click(sender As Object, e As EventArgs) Handles btnDESMARCAR_PRODUTOS.Click
        MarcarDesmarcarFiltros(False, lstPRODUTOS)
    End Sub

    Private Sub btnMARCAR_CLASSIF_Click(sender As Object, e As EventArgs) Handles btnMARCAR_CLASSIF.Click
        MarcarDesmarcarFiltros(True, lstCLASSIFICACOES)
    End Sub

    Private Sub btnDESMARCAR_CLASSIF_Click(sender As Object, e As EventArgs) Handles btnDESMARCAR_CLASSIF.Click
        MarcarDesmarcarFiltros(False, lstCLASSIFICACOES)
    End Sub

    Private Sub btnMARCAR_SERVICOS_Click(sender As Object, e As EventArgs) Handles btnMARCAR_SERVICOS.Click
        MarcarDesmarcarFiltros(True, lstSERVICOS)
    End Sub

    Private Sub btnDESMARCAR_SERVICOS_Click(sender As Object, e As EventArgs) Handles btnDESMARCAR_SERVICOS.Click
        MarcarDesmarcarFiltros(False, lstSERVICOS)
    End Sub
End Class
