' Filter dialog for accounts-payable reports: the user picks a date range and whether it applies
' to due date or payment date, a creditor (a company or a person), a status, an ordering and a
' report type, and OK builds and shows a Stimulsoft report. Load positions and translates the
' form, then fills every combo and resets its selection. Preset filters from InformaFiltros
' therefore only hold if it runs after Load. One calendar control, mc, serves both date fields,
' and its Tag records which field to fill. btnOK validates through ConsisteDados, picks a data
' method and a template by report type, then registers the data and displays the report.
Imports Galnelia.Comum
Imports Galnelia.ControlsNet
Imports Galnelia.Estacionamento

Public Class frmREL_CONTAS_PAGAR

    ''' <summary>
    ''' TipoPeriodo and TipoCredor are combo indices in the order EncheCombos adds them: 0 is
    ''' Vencimento or Empresa, 1 is Pagamento or Pessoa. A person's id is kept in txtNOME.Tag, which
    ''' btnOK reads back as the creditor.
    ''' </summary>
    Public Sub InformaFiltros(TipoPeriodo As Integer, DataIni As String, DataFim As String,
                              TipoCredor As Integer, CredorID As Integer)
        cboTIPO_DATA.SelectedIndex = TipoPeriodo
        mskDATA_INI.Text = DataIni
        mskDATA_FIM.Text = DataFim
        ' Changing this index raises cboTIPO_CREDOR_SelectedIndexChanged, which shows the company
        ' combo or the person panel.
        cboTIPO_CREDOR.SelectedIndex = TipoCredor

        If TipoCredor = 0 Then
            Procura_Item_Combo(cboEMPRESA, CredorID.ToString)
        Else
            Dim objPessoa As New Pessoas(DLLSessao)
            txtNOME.Text = objPessoa.RetornaNome(CredorID)
            txtNOME.Tag = CredorID
        End If
    End Sub

    Private Sub frmREL_CONTAS_PAGAR_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        GC.Collect()
    End Sub

    Private Sub frmREL_CONTAS_PAGAR_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        AjustaTela()
        EncheCombos()
    End Sub

    Private Sub AjustaTela()
        Me.Location = New Point(10, 10)

        ' The person panel sits over the company combo's position, offset 3 pixels, so the two
        ' share one spot and only one is visible at a time.
        pnlPESSOA.Location = New Point(cboEMPRESA.Left - 3, cboEMPRESA.Top - 3)

        DLLSessao.TraduzTela(Me, ToolTip1)

        ' This runs after TraduzTela so the offset uses Label1's translated width.
        lblSTATUS.Left = Label1.Left + Label1.Width + 8
    End Sub

    Private Sub EncheCombos()
        Dim objConsultas As New Consultas(DLLSessao)
        Dim objUsuario As New Usuarios(DLLSessao)

        cboTIPO_DATA.DataSource = New String() {DLLSessao.TraduzPalavra("Vencimento"),
                                                DLLSessao.TraduzPalavra("Pagamento")}
        cboTIPO_DATA.SelectedIndex = 0

        cboTIPO_CREDOR.Items.Clear()
        cboTIPO_CREDOR.Items.Add(DLLSessao.TraduzPalavra("Empresa"))
        cboTIPO_CREDOR.Items.Add(DLLSessao.TraduzPalavra("Pessoa"))
        cboTIPO_CREDOR.SelectedIndex = 0

        ' The restriction text is appended verbatim after "where id in", so it must already be a
        ' valid SQL list. An empty result leaves the query unfiltered and lists every company.
        Dim restricoes As String = objUsuario.RetornaRestricoesEmpresas(DLLSessao.DadosUsuario.ID)
        If Not String.IsNullOrEmpty(restricoes) Then
            restricoes = " where id in " & restricoes
        End If

        Dim dt As DataTable = objConsultas.RetornaTabela("select id, nome from empresas" & restricoes & " order by nome")

        ' A synthetic "Todas" row with id 0 goes first. Empresa is 0 both for this row and
        ' whenever a person is the creditor.
        Dim dr As DataRow = dt.NewRow()
        dr("id") = 0
        dr("nome") = DLLSessao.TraduzPalavra("Todas")
        dt.Rows.InsertAt(dr, 0)

        cboEMPRESA.DataSource = dt
        cboEMPRESA.DisplayMember = "nome"
        cboEMPRESA.ValueMember = "id"
        cboEMPRESA.SelectedIndex = 0

        cboSTATUS.DataSource = New String() {DLLSessao.TraduzPalavra("Todos"),
                                             DLLSessao.TraduzPalavra("Quitados"),
                                             DLLSessao.TraduzPalavra("A Quitar")}
        cboSTATUS.SelectedIndex = 0

        ' The index of this list drives the Select Case in btnOK and the control locking in
        ' cboTIPO_REL_SelectedIndexChanged. Reordering it would break both.
        cboTIPO_REL.DataSource = New String() {DLLSessao.TraduzPalavra("Listagem Simples"),
                                               DLLSessao.TraduzPalavra("Agrupado por Credor"),
                                               DLLSessao.TraduzPalavra("Gráfico de Evolução Mensal de Pagamentos"),
                                               DLLSessao.TraduzPalavra("Gráfico de Contas por Credor")}
        cboTIPO_REL.SelectedIndex = 0

        ' The ordering index goes to DtContasPagar as is, so the entry positions define the sort
        ' codes.
        cboORDEM.DataSource = New String() {DLLSessao.TraduzPalavra("Vencimento"),
                                            DLLSessao.TraduzPalavra("Pagamento"),
                                            DLLSessao.TraduzPalavra("Empresa"),
                                            DLLSessao.TraduzPalavra("Previsão Valor"),
                                            DLLSessao.TraduzPalavra("Valor Total")}
        cboORDEM.SelectedIndex = 0
    End Sub

    Private Sub btnDATA_INI_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDATA_INI.Click
        ' The Tag tells mc_DateSelected which mask to write into.
        mc.Left = 210
        mc.Top = 103
        mc.Tag = "ini"

        ' The calendar is preloaded only when the field already holds a parseable date; otherwise
        ' it keeps its current date.
        If IsDate(mskDATA_INI.Text) Then
            mc.SetDate(CDate(mskDATA_INI.Text))
        End If

        mc.BringToFront()
        mc.Visible = True
    End Sub

    Private Sub btnDATA_FIM_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDATA_FIM.Click
        mc.Left = 204
        mc.Top = 103
        mc.Tag = "fim"

        If IsDate(mskDATA_FIM.Text) Then
            mc.SetDate(CDate(mskDATA_FIM.Text))
        End If

        mc.BringToFront()
        mc.Visible = True
    End Sub

    Private Sub mc_DateSelected(ByVal sender As Object, ByVal e As System.Windows.Forms.DateRangeEventArgs) Handles mc.DateSelected
        Select Case mc.Tag.ToString
            Case "ini"
                ' The date is written in dd/MM/yyyy to match the masked field, and then the
                ' calendar hides.
                mskDATA_INI.Text = (mc.SelectionStart).ToString("dd/MM/yyyy")

            Case "fim"
                mskDATA_FIM.Text = (mc.SelectionStart).ToString("dd/MM/yyyy")

        End Select

        mc.Visible = False
    End Sub

    Private Sub btnCANCELAR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCANCELAR.Click
        Close()
    End Sub

    Private Function ConsisteDados() As Boolean
        ' OrElse keeps CDate from running on unparseable text. A date before 1970, such as
        ' 31/12/1969, is rejected too.
        If Not IsDate(mskDATA_INI.Text) OrElse CDate(mskDATA_INI.Text).Year < 1970 Then
            MsgBox(DLLSessao.TraduzPalavra("Preencha a data corretamente", False, False), MsgBoxStyle.Exclamation)
            mskDATA_INI.Focus()
            Return False
        End If

        If Not IsDate(mskDATA_FIM.Text) OrElse CDate(mskDATA_FIM.Text).Year < 1970 Then
            MsgBox(DLLSessao.TraduzPalavra("Preencha a data corretamente", False, False), MsgBoxStyle.Exclamation)
            mskDATA_FIM.Focus()
            Return False
        End If

        ' Equal start and end dates pass, giving a one-day range.
        If CDate(mskDATA_INI.Text) > CDate(mskDATA_FIM.Text) Then
            MsgBox(DLLSessao.TraduzPalavra("A data inicial não pode ser maior do que a data final", False, False), MsgBoxStyle.Exclamation)
            mskDATA_INI.Focus()
            Return False
        End If

        Return True
    End Function

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        If Not ConsisteDados() Then Exit Sub

        Dim objRel As New Relatorios(DLLSessao)
        Dim Relatorio As Relatorios.stuRELATORIO

        Dim Empresa As Integer = 0
        Dim Credor As Integer = 0

        If cboTIPO_CREDOR.SelectedIndex = 0 Then
            ' SelectedValue is the id column, so "Todas" yields 0.
            Empresa = cboEMPRESA.SelectedValue
        Else
            ' CInt of a Nothing Tag gives 0, so no chosen person means Credor 0.
            Credor = CInt(txtNOME.Tag)
        End If
        Using objRelatorio As New Stimulsoft.Report.StiReport

            Select Case cboTIPO_REL.SelectedIndex
                Case 0 'Listagem Simples
                    ' The last-but-one argument is False here and True in Case 1. The two list
                    ' reports share this query and differ only in that flag and their template.
                    Relatorio = objRel.DtContasPagar(CDate(mskDATA_INI.Text), CDate(mskDATA_FIM.Text), Empresa, Credor,
                                                     cboTIPO_DATA.SelectedIndex, cboSTATUS.SelectedIndex, cboORDEM.SelectedIndex,
                                                     cboTIPO_REL.SelectedIndex = 1, chkORDEM_DESC.Checked)
                    objRelatorio.Load(My.Resources.rel_contas_pagar)
                Case 1 'Agrupado por Credor
                    Relatorio = objRel.DtContasPagar(CDate(mskDATA_INI.Text), CDate(mskDATA_FIM.Text), Empresa, Credor,
                                                     cboTIPO_DATA.SelectedIndex, cboSTATUS.SelectedIndex, cboORDEM.SelectedIndex,
                                                     cboTIPO_REL.SelectedIndex = 1, chkORDEM_DESC.Checked)
                    objRelatorio.Load(My.Resources.rel_contas_pagar_empresa)

                Case 2
                    ' The chart queries take no status, order or descending flag, matching the
                    ' controls that are locked for these types.
                    Relatorio = objRel.DtContasPagarEvolucaoGrafico(CDate(mskDATA_INI.Text), CDate(mskDATA_FIM.Text),
                                                                    Empresa, Credor, cboTIPO_DATA.SelectedIndex)
                    objRelatorio.Load(My.Resources.rel_contas_pagar_evolucao_grafico)

                Case Else
                    Relatorio = objRel.DtContasPagarGrafico(CDate(mskDATA_INI.Text), CDate(mskDATA_FIM.Text),
                                                            Empresa, Credor, cboTIPO_DATA.SelectedIndex)
                    objRelatorio.Load(My.Resources.rel_contas_pagar_grafico)

            End Select

            ' Each template must name its data source "datatable" and declare a SubTitulo
            ' variable. Synchronize updates the dictionary to fit the registered data.
            objRelatorio.RegData("datatable", Relatorio.DataTable)
            objRelatorio.Dictionary.Variables("SubTitulo").Value = Relatorio.Subtitulo
            objRelatorio.Dictionary.Synchronize()

            ' The last argument is True when the system is not registered.
            ConfiguraRelatorio(objRelatorio, Relatorio.Logo, DLLSessao.CaminhoApp, NomePrograma,
                               Not DLLSessao.EhSistemaRegistrado)
            TraduzRelatorio(objRelatorio, DLLSessao)
            MsgTestaSistemaRegistrado()

            ' Show(True) opens the viewer as a dialog, so the Using block disposes the report only
            ' after the viewer closes.
            objRelatorio.Show(True)
        End Using
    End Sub

    Private Sub btnREMOVER_PESSOA_Click(sender As Object, e As EventArgs) Handles btnREMOVER_PESSOA.Click
        txtNOME.Text = ""
        ' Tag 0 makes btnOK send Credor 0.
        txtNOME.Tag = 0
    End Sub

    Private Sub btnPROCURAR_Click(sender As Object, e As EventArgs) Handles btnPROCURAR.Click
        ' Only a positive id replaces the selection; any other result leaves the current person
        ' unchanged.
        Dim PessoaID As Integer = AbrePessoasProcura(0, False)

        If PessoaID > 0 Then
            Dim objPessoa As New Pessoas(DLLSessao)

            txtNOME.Text = objPessoa.RetornaNome(PessoaID)
            txtNOME.Tag = PessoaID
        End If
    End Sub

    Private Sub cboTIPO_CREDOR_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboTIPO_CREDOR.SelectedIndexChanged
        pnlPESSOA.Visible = (cboTIPO_CREDOR.SelectedIndex = 1)
        cboEMPRESA.Visible = (cboTIPO_CREDOR.SelectedIndex = 0)
    End Sub

    Private Sub btnHELP_Click(sender As Object, e As EventArgs) Handles btnHELP.Click
        DLLSessao.AbrirAjudaEspecifica("contasapagar0.html")
    End Sub

    Private Sub cboTIPO_REL_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboTIPO_REL.SelectedIndexChanged
        ' The chart types (2 and 3) reset ordering, status and descending order to their defaults
        ' and lock them. Switching back unlocks them but keeps the reset values.
        If cboTIPO_REL.SelectedIndex = 2 OrElse cboTIPO_REL.SelectedIndex = 3 Then
            cboORDEM.Enabled = False
            cboORDEM.SelectedIndex = 0
            cboSTATUS.Enabled = False
            cboSTATUS.SelectedIndex = 0
            chkORDEM_DESC.Enabled = False
            chkORDEM_DESC.Checked = False
        Else
            cboORDEM.Enabled = True
            cboSTATUS.Enabled = True
            chkORDEM_DESC.Enabled = True
        End If
    End Sub

End Class
