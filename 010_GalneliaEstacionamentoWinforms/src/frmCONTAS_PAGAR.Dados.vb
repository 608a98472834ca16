' Runs the accounts-payable screen: filters are filled once on load, and a creditor/period query
' fills the grid, its totals and the action links. EncheCombos builds every combo, then calls
' EncheComboCredor, which binds the creditor list and runs a silent load through
' cboNOME_SelectedIndexChanged. CarregaDados validates the period, queries by creditor type, lays
' out the grid columns, calls AtivarDados and CalculaTotais, and saves the period that AjustaTela
' restores on the next open. Several date buttons share mc; its Tag tells mc_DateSelected which
' box gets the value. MostraPanelConta opens the entry panel, locking the creditor to the one
' currently filtered.
Imports Galnelia.Comum
Imports Galnelia.Estacionamento

Partial Public Class frmCONTAS_PAGAR
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Every time the form is activated, focus returns to the start date.
    ''' </summary>
    Private Sub frmCONTAS_PAGAR_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        mskDATA_INI.Focus()
    End Sub

    Private Sub frmCONTAS_PAGAR_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        GC.Collect()
    End Sub

    Private Sub frmCONTAS_PAGAR_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        AjustaTela()
        EncheCombos()
    End Sub

    ''' <summary>
    ''' Keeps the four overlay panels centred whenever the form is resized.
    ''' </summary>
    Private Sub frmCONTAS_PAGAR_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        CentralizaObjeto(pnlVAZIO, Me)
        CentralizaObjeto(pnlCONTA, Me)
        CentralizaObjeto(pnlCOPIAR_CONTAS, Me)
        CentralizaObjeto(pnlRECIBO, Me)
    End Sub

    Private Sub AjustaTela()
        DLLSessao.TraduzTela(Me)
        Me.Location = New Point(0, 0)

        ' Sizes the form to frmPRINCIPAL minus fixed margins of 30 pixels of width and 130 of
        ' height.
        Me.Size = New Size(frmPRINCIPAL.Width - 30, frmPRINCIPAL.Height - 130)

        ' Puts pnlPESSOA in the same spot as cboEMPRESA, offset 3 pixels up and left.
        pnlPESSOA.Location = New Point(cboEMPRESA.Left - 3, cboEMPRESA.Top - 3)
        Integer.TryParse(DLLSessao.LerConfig(ULTIMA_IMPRESSAO_VIAS), cboVIAS.SelectedIndex)

        Dim Usuarios As New Usuarios(DLLSessao)
        ' If any one of the three report menu entries is restricted for the user, the print-report
        ' button is hidden.
        If Usuarios.VerificaMenuRestrito(DLLSessao.DadosUsuario.ID, "mnu1RELATORIO") Or Usuarios.VerificaMenuRestrito(DLLSessao.DadosUsuario.ID, "mnu2REL_FINANCEIRO") Or Usuarios.VerificaMenuRestrito(DLLSessao.DadosUsuario.ID, "mnu3REL_CONTAS_PAGAR") Then
            btnIMPRIMIR_RELATORIO.Visible = False
        End If

        ' If any one of the three registration menu entries is restricted, the link to the
        ' creditor's record is hidden.
        If Usuarios.VerificaMenuRestrito(DLLSessao.DadosUsuario.ID, "mnu2PESSOA") OrElse Usuarios.VerificaMenuRestrito(DLLSessao.DadosUsuario.ID, "mnu2EMPRESA") OrElse Usuarios.VerificaMenuRestrito(DLLSessao.DadosUsuario.ID, "mnu1CADASTRO") Then
            lnkCONSULTA_CADASTRO.Visible = False
        End If

        ' The setting holds "start;end" as written at the end of CarregaDados. If it is empty or
        ' has no ';', indexing dataArr(1) throws, the catch swallows it, and the date boxes are
        ' left as they are.
        Try
            Dim periodoData = My.Settings.UltimoPeriodoContasPagar
            Dim dataArr = periodoData.Split(";"c)
            mskDATA_INI.Text = dataArr(0)
            mskDATA_FIM.Text = dataArr(1)
        Catch ex As Exception

        End Try
    End Sub

    Private Sub EncheCombos()
        Dim Consultas As New Consultas(DLLSessao)
        Dim dt As DataTable
        Dim Usuarios As New Usuarios(DLLSessao)
        ' Index 0 is due date and index 1 is payment date; CarregaDados passes this index straight
        ' to DtContasPagar.
        cboTIPO_PERIODO.DataSource = New String() {DLLSessao.TraduzPalavra("Vencimento"), DLLSessao.TraduzPalavra("Pagamento")}
        cboTIPO_PERIODO.SelectedIndex = 0

        ' The restriction string goes right after "in", so it must be a parenthesized id list, for
        ' example (1,2), which gives "... where id in (1,2) order by nome". If it is empty, all
        ' companies are listed.
        Dim strSql As String = Usuarios.RetornaRestricoesEmpresas(DLLSessao.DadosUsuario.ID)
        If Not String.IsNullOrEmpty(strSql) Then
            strSql = " where id in " & strSql
        End If

        dt = Consultas.RetornaTabela("select id, nome from empresas" & strSql & " order by nome")
        ' The combo is bound to a copy, so reusing dt below does not touch its rows.
        cboEMPRESA.DataSource = dt.Copy
        cboEMPRESA.DisplayMember = "nome"
        cboEMPRESA.ValueMember = "id"
        If cboEMPRESA.Items.Count > 0 Then
            cboEMPRESA.SelectedIndex = 0
        End If

        ' Payment types are a fixed in-memory table; the byte ids 0 to 5 follow the order of the
        ' rows, and ValueMember exposes that id as the selected value.
        dt = New DataTable
        dt.Columns.Add("id", GetType(System.Byte))
        dt.Columns.Add("descricao", GetType(System.String))
        dt.Rows.Add(CByte(0), DLLSessao.TraduzPalavra("Dinheiro"))
        dt.Rows.Add(CByte(1), DLLSessao.TraduzPalavra("Cheque"))
        dt.Rows.Add(CByte(2), DLLSessao.TraduzPalavra("Cartão de Crédito"))
        dt.Rows.Add(CByte(3), DLLSessao.TraduzPalavra("Cartão de Débito"))
        dt.Rows.Add(CByte(4), DLLSessao.TraduzPalavra("Tranferência Bancária"))
        dt.Rows.Add(CByte(5), DLLSessao.TraduzPalavra("Outro"))
        cboTIPO_PAGTO.DataSource = dt
        cboTIPO_PAGTO.DisplayMember = "descricao"
        cboTIPO_PAGTO.ValueMember = "id"
        cboTIPO_PAGTO.SelectedIndex = 0

        dt = Consultas.RetornaTabela("select id, descricao from contas_correntes order by descricao")
        cboCONTA_CORRENTE.DataSource = dt
        cboCONTA_CORRENTE.DisplayMember = "descricao"
        cboCONTA_CORRENTE.ValueMember = "id"
        If cboCONTA_CORRENTE.Items.Count > 0 Then cboCONTA_CORRENTE.SelectedIndex = 0

        ' The item order matters: index 0 is company and index 1 is person, the same as the tipo
        ' codes 0 and 1 used for creditors.
        cboTIPO_CREDOR.Items.Clear()
        cboTIPO_CREDOR.Items.Add(DLLSessao.TraduzPalavra("Empresa"))
        cboTIPO_CREDOR.Items.Add(DLLSessao.TraduzPalavra("Pessoa"))
        cboTIPO_CREDOR.SelectedIndex = 0

        EncheComboCredor()

        ' Tipo de impressão do recibo
        cboTIPO_IMPRESSAO_RECIBO.Items.Clear()
        cboTIPO_IMPRESSAO_RECIBO.Items.Add(DLLSessao.TraduzPalavra("Matricial"))
        cboTIPO_IMPRESSAO_RECIBO.Items.Add(DLLSessao.TraduzPalavra("Convencional"))
        cboTIPO_IMPRESSAO_RECIBO.SelectedIndex = 0

        cboVIAS.SelectedIndex = 0
        cboTIPO_IMPRESSAO_RECIBO.SelectedIndex = 0
    End Sub

    Private Sub EncheComboCredor()
        Dim Consultas As New Consultas(DLLSessao)
        Dim Usuarios As New Usuarios(DLLSessao)
        Dim strSql As String = Usuarios.RetornaRestricoesEmpresas(DLLSessao.DadosUsuario.ID)
        If Not String.IsNullOrEmpty(strSql) Then
            strSql = " where id in " & strSql
        End If

        strSql = "select id, nome, 0 as tipo from empresas" & strSql
        Dim strSql2 As String = "select pessoas.id, nome, 1 as tipo from pessoas inner join contas_pagar on contas_pagar.pessoa_id = pessoas.id"

        strSql = "select credores.* from (" & strSql & " union all " & strSql2 & ") credores order by credores.nome"

        Dim dt As DataTable = Consultas.RetornaTabela(strSql)

        Dim dr As DataRow = dt.NewRow
        dr("id") = 0
        dr("nome") = DLLSessao.TraduzPalavra("Todos")
        dr("tipo") = 0
        dt.Rows.InsertAt(dr, 0)

        ' The text is captured before rebinding so the same creditor can be selected again after a
        ' refresh.
        Dim strNome As String = cboNOME.Text
        ' While Tag is set, cboNOME_SelectedIndexChanged ignores the index changes caused by
        ' rebinding and reselecting, so no query runs for each one.
        cboNOME.Tag = "at"
        cboNOME.DataSource = dt
        cboNOME.DisplayMember = "nome"
        cboNOME.ValueMember = "id"

        cboNOME.SelectedIndex = cboNOME.FindStringExact(strNome)
        If cboNOME.SelectedIndex = -1 Then
            cboNOME.SelectedIndex = 0
        End If
        cboNOME.Tag = Nothing

        ' Tag is now cleared, so this direct call runs one silent CarregaDados for the final
        ' selection.
        cboNOME_SelectedIndexChanged(Nothing, Nothing)
    End Sub

    ''' <summary>
    ''' The Tag value set here is what mc_DateSelected switches on to choose the target box; mc is
    ''' put at a fixed spot near the filter dates.
    ''' </summary>
    Private Sub btnDATA_INI_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDATA_INI.Click
        mc.Location = New Point(230, 78)
        mc.Tag = "ini"
        If IsDate(mskDATA_INI.Text) Then
            mc.SetDate(mskDATA_INI.Text)
        End If
        mc.BringToFront()
        mc.Visible = True
    End Sub

    Private Sub btnDATA_FIM_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnDATA_FIM.Click
        mc.Location = New Point(367, 78)
        mc.Tag = "fim"
        If IsDate(mskDATA_FIM.Text) Then
            mc.SetDate(mskDATA_FIM.Text)
        End If
        mc.BringToFront()
        mc.Visible = True
    End Sub

    ''' <summary>
    ''' The first date of the selection is written as dd/MM/yyyy into the box named by Tag, and mc
    ''' is then hidden. A Tag outside the four cases only hides it.
    ''' </summary>
    Private Sub mc_DateSelected(ByVal sender As Object, ByVal e As System.Windows.Forms.DateRangeEventArgs) Handles mc.DateSelected
        Select Case mc.Tag.ToString
            Case "ini"
                mskDATA_INI.Text = mc.SelectionStart.ToString("dd/MM/yyyy")
            Case "fim"
                mskDATA_FIM.Text = mc.SelectionStart.ToString("dd/MM/yyyy")
            Case "data"
                mskDATA.Text = mc.SelectionStart.ToString("dd/MM/yyyy")
            Case "pago"
                mskDATA_PAGO.Text = mc.SelectionStart.ToString("dd/MM/yyyy")
        End Select
        mc.Visible = False
    End Sub

    ''' <summary>
    ''' With Silencioso true (creditor change), a bad period just makes the method return without a
    ''' message; with it false (refresh button), the user is warned and focus moves to the bad
    ''' field. The checks run in order, so at most one message appears.
    ''' </summary>
    Private Sub CarregaDados(ByVal Silencioso As Boolean)
        If Not IsDate(mskDATA_INI.Text) Then
            If Not Silencioso Then
                MsgBox("Você deve informar a data de início corretamente", MsgBoxStyle.Exclamation)
                mskDATA_INI.Focus()
            End If
            Exit Sub
        End If
        If Not IsDate(mskDATA_FIM.Text) Then
            If Not Silencioso Then
                MsgBox("Você deve informar a data final corretamente", MsgBoxStyle.Exclamation)
                mskDATA_FIM.Focus()
            End If
            Exit Sub
        End If
        If CDate(mskDATA_INI.Text) > CDate(mskDATA_FIM.Text) Then
            If Not Silencioso Then
                MsgBox("A data inicial deve ser menor que a data final", MsgBoxStyle.Exclamation)
                mskDATA_INI.Focus()
            End If
            Exit Sub
        End If

        Dim Relatorios As New Relatorios(DLLSessao)
        Dim empID = 0
        Dim pesID = 0
        pnlRECIBO.Visible = False

        If CInt(DirectCast(cboNOME.SelectedItem, DataRowView)("tipo")) = 0 Then
            empID = cboNOME.SelectedValue
        Else
            pesID = cboNOME.SelectedValue
        End If

        Dim DadosRelatorio = Relatorios.DtContasPagar(mskDATA_INI.Text, mskDATA_FIM.Text, empID, pesID, cboTIPO_PERIODO.SelectedIndex)

        With dgvGRADE
            ' Clearing the columns before rebinding makes the grid build fresh columns for the new
            ' table, so the layout below always applies to them.
            .Columns.Clear()
            .DataSource = DadosRelatorio.DataTable

            If .Rows.Count = 0 Then
                pnlVAZIO.Visible = True
            Else
                pnlVAZIO.Visible = False
            End If

            .Columns("id").Visible = False

            If cboNOME.SelectedIndex = 0 Then
                .Columns("credor").HeaderText = DLLSessao.TraduzPalavra("Credor")
                .Columns("credor").Width = 200
                .Columns("credor").Visible = True
            Else
                .Columns("credor").Visible = False
            End If

            .Columns("previsao_data").HeaderText = DLLSessao.TraduzPalavra("Vencimento")
            .Columns("previsao_data").Width = 90

            .Columns("previsao_valor").HeaderText = DLLSessao.TraduzPalavra("Pre. Valor")
            .Columns("previsao_valor").Width = 100
            .Columns("previsao_valor").DefaultCellStyle.Format = "0.00"

            .Columns("observacao").HeaderText = DLLSessao.TraduzPalavra("Observação")
            If cboNOME.SelectedIndex = 0 Then
                .Columns("observacao").Width = 170
            Else
                .Columns("observacao").Width = 330
            End If

            .Columns("vencimento").HeaderText = DLLSessao.TraduzPalavra("Pagamento")
            .Columns("vencimento").Width = 90

            .Columns("valor_total").HeaderText = DLLSessao.TraduzPalavra("Valor")
            .Columns("valor_total").Width = 100
            .Columns("valor_total").DefaultCellStyle.Format = "0.00"
        End With

        ' Runs after the grid is bound, because CalculaTotais reads the grid's DataSource and
        ' AtivarDados reads cboNOME's index.
        AtivarDados(True)
        CalculaTotais()
        MsgTestaSistemaRegistrado()

        Try
            ' Saved only after a valid load, so AjustaTela never gets back a period that failed
            ' the checks above; write errors are ignored.
            My.Settings.UltimoPeriodoContasPagar = mskDATA_INI.Text & ";" & mskDATA_FIM.Text
            My.Settings.Save()
        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Every row counts as forecast; a row with valor_total counts as paid, and an unpaid row due
    ''' before today counts as overdue. Example: rows forecasting 100 (unpaid, future), 50 (paid 55)
    ''' and 30 (unpaid, past) give forecast 3/180, paid 1/55 and overdue 1/30.
    ''' </summary>
    Private Sub CalculaTotais()
        Dim TOTAL_PREV_NUM As Integer = 0
        Dim TOTAL_PREV_VALOR As Double = 0
        Dim TOTAL_REAL_NUM As Integer = 0
        Dim TOTAL_REAL_VALOR As Double = 0
        Dim TOTAL_ATRASO_NUM As Integer = 0
        Dim TOTAL_ATRASO_VALOR As Double = 0

        ' With no grid data all counters stay at zero, so the labels show zeros.
        If dgvGRADE.DataSource IsNot Nothing Then
            For Each regGRADE As DataRow In DirectCast(dgvGRADE.DataSource, DataTable).Rows
                TOTAL_PREV_NUM = TOTAL_PREV_NUM + 1
                TOTAL_PREV_VALOR = TOTAL_PREV_VALOR + CDbl(regGRADE.Item("previsao_valor"))

                If Not regGRADE("valor_total") Is DBNull.Value Then
                    TOTAL_REAL_NUM = TOTAL_REAL_NUM + 1
                    TOTAL_REAL_VALOR = TOTAL_REAL_VALOR + CDbl(regGRADE.Item("valor_total"))
                Else
                    If CDate(regGRADE.Item("previsao_data")) < Now.Date Then
                        TOTAL_ATRASO_NUM = TOTAL_ATRASO_NUM + 1
                        TOTAL_ATRASO_VALOR = TOTAL_ATRASO_VALOR + CDbl(regGRADE.Item("previsao_valor"))
                    End If
                End If
            Next
        End If

        lblPREV_NUM.Text = TOTAL_PREV_NUM.ToString()
        lblPREV_VALOR.Text = AcertaSeparador(TOTAL_PREV_VALOR)
        lblREAL_NUM.Text = TOTAL_REAL_NUM.ToString()
        lblREAL_VALOR.Text = AcertaSeparador(TOTAL_REAL_VALOR)
        lblATRASO_NUM.Text = TOTAL_ATRASO_NUM.ToString()
        lblATRASO_VALOR.Text = AcertaSeparador(TOTAL_ATRASO_VALOR)

    End Sub

    Private Sub AtivarDados(ByVal acao As Boolean)
        btnIMPRIMIR_RELATORIO.Enabled = acao
        btnIMPRIMIR.Enabled = acao
        If cboNOME.SelectedIndex = 0 Then
            lnkCONSULTA_CADASTRO.Enabled = False
        Else
            lnkCONSULTA_CADASTRO.Enabled = acao
        End If
        lnkINCLUIR.Enabled = acao
        lnkALTERAR.Enabled = acao
        lnkEXCLUIR.Enabled = acao
        lnkCOPIAR_CONTAS.Enabled = acao
    End Sub

    Private Sub btnATUALIZAR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnATUALIZAR.Click
        ' The button is disabled while the load runs so it cannot be clicked again, and it is
        ' enabled again afterwards.
        btnATUALIZAR.Enabled = False
        CarregaDados(False)
        btnATUALIZAR.Enabled = True
    End Sub

    Private Sub lnkCONSULTA_CADASTRO_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkCONSULTA_CADASTRO.LinkClicked
        If cboNOME.SelectedIndex > 0 Then
            ' Companies open in a new frmEMPRESA_DADOS instance; people use the default
            ' frmPESSOA_DADOS instance. Carrega_dados is called after the form is opened in both
            ' cases.
            If CInt(DirectCast(cboNOME.SelectedItem, DataRowView)("tipo")) = 0 Then
                Dim f As New frmEMPRESA_DADOS
                Abre_Form(f)
                f.Carrega_dados(cboNOME.SelectedValue)
            Else
                Abre_Form(frmPESSOA_DADOS)
                frmPESSOA_DADOS.Carrega_dados(cboNOME.SelectedValue)
            End If
        End If
    End Sub

    Private Sub cboNOME_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboNOME.SelectedIndexChanged
        ' A non-null Tag marks a rebinding in EncheComboCredor, so no load runs during it; -1
        ' happens while the list has no selection.
        If cboNOME.Tag Is Nothing Then
            If cboNOME.SelectedIndex > -1 Then
                CarregaDados(True)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Clears every entry field and the panel Tag before MostraPanelConta fills in the creditor
    ''' from the current filter.
    ''' </summary>
    Private Sub lnkINCLUIR_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkINCLUIR.LinkClicked
        cboTIPO_CREDOR.SelectedIndex = 0
        cboEMPRESA.SelectedIndex = -1
        mskDATA.Text = ""
        txtVALOR.Text = ""
        chkAUTO_QUITAR.Checked = True
        mskDATA_PAGO.Text = ""
        txtVALOR_PAGO.Text = ""
        txtMULTA.Text = ""
        txtJUROS.Text = ""
        txtDESCONTO.Text = ""
        cboTIPO_PAGTO.SelectedIndex = 0
        If cboCONTA_CORRENTE.Items.Count > 0 Then cboCONTA_CORRENTE.SelectedIndex = 0
        txtOBS.Text = ""
        txtALTERACAO.Text = ""
        pnlCONTA.Tag = Nothing
        MostraPanelConta()
    End Sub

    ''' <summary>
    ''' All creditor controls are enabled first, so a lock left from an earlier use does not carry
    ''' over. When one creditor is filtered, its type is forced and locked: a company is selected
    ''' and locked in cboEMPRESA; a person's name and id go into txtNOME and its Tag, with search
    ''' and remove disabled.
    ''' </summary>
    Private Sub MostraPanelConta()
        cboTIPO_CREDOR.Enabled = True
        cboEMPRESA.Enabled = True
        btnPROCURAR.Enabled = True
        btnREMOVER_PESSOA.Enabled = True

        If cboNOME.SelectedIndex > 0 Then
            If CInt(DirectCast(cboNOME.SelectedItem, DataRowView)("tipo")) = 0 Then
                cboTIPO_CREDOR.SelectedIndex = 0
                Procura_Item_Combo(cboEMPRESA, cboNOME.SelectedValue.ToString)
                cboEMPRESA.Enabled = False
            Else
                cboTIPO_CREDOR.SelectedIndex = 1
                Dim Pessoas As New Pessoas(DLLSessao)
                txtNOME.Text = Pessoas.RetornaNome(cboNOME.SelectedValue)
                txtNOME.Tag = cboNOME.SelectedValue
                btnPROCURAR.Enabled = False
                btnREMOVER_PESSOA.Enabled = False
            End If
            cboTIPO_CREDOR.Enabled = False
        End If

        pnlCONTA.BringToFront()
        pnlCONTA.Visible = True
        ' Focus goes to the company combo only when it can still be edited; otherwise it goes to
        ' the date.
        If cboTIPO_CREDOR.SelectedIndex = 0 And cboEMPRESA.Enabled = True Then
            cboEMPRESA.Focus()
        Else
            mskDATA.Focus()
        End If
    End Sub

    Private Sub btnDATA_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDATA.Click
        ' pnlCONTA's offset is added to the button's position inside the panel, so mc lines up
        ' with the button.
        mc.Left = btnDATA.Left + pnlCONTA.Left
        mc.Top = btnDATA.Top + pnlCONTA.Top

        mc.Tag = "data"
        If IsDate(mskDATA.Text) Then
            mc.SetDate(mskDATA.Text)
        End If
        mc.BringToFront()
        mc.Visible = True
    End Sub

    Private Sub btnDATA_PAGO_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDATA_PAGO.Click
        mc.Left = btnDATA_PAGO.Left + pnlCONTA.Left
        mc.Top = btnDATA_PAGO.Top + pnlCONTA.Top
        mc.Tag = "pago"
        If IsDate(mskDATA_PAGO.Text) Then
            mc.SetDate(mskDATA_PAGO.Text)
        End If
        mc.BringToFront()
        mc.Visible = True
    End Sub

    ''' <summary>
    ''' While auto-settle is checked, the payment date follows each change to the due date.
    ''' </summary>
    Private Sub mskDATA_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles mskDATA.TextChanged
        If chkAUTO_QUITAR.Checked Then
            mskDATA_PAGO.Text = mskDATA.Text
        End If
    End Sub

End Class
