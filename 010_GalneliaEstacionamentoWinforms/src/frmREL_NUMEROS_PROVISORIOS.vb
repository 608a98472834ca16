' Collects filters for a report of provisional numbers and shows it with Stimulsoft. On load,
' captions are translated and renamed from configurable field names, and the combos are filled.
' One calendar control, mc, serves both date fields, and its Tag records which field gets the
' picked date. The "only expired" checkbox disables and clears the date and validity-type filters.
' OK runs ConsistirDados, builds a filter object, fetches data from Estacionamento.Relatorios,
' loads the embedded layout, registers the data and fills dictionary variables before showing the
' report.
Imports Stimulsoft.Report
Imports Galnelia.Comum

Public Class frmREL_NUMEROS_PROVISORIOS

    Private Sub frmREL_NUMEROS_PROVISORIOS_Load(sender As Object, e As System.EventArgs) Handles Me.Load
        AjustarTela()
        EncherCombos()
    End Sub

    Private Sub btnCANCELAR_Click(sender As Object, e As System.EventArgs) Handles btnCANCELAR.Click
        Me.Close()
    End Sub

    Private Sub btnDATA_INI_Click(sender As System.Object, e As System.EventArgs) Handles btnDATA_INI.Click
        ' The shared calendar is placed beside the start-date field, and Tag "ini" tells
        ' mc_DateSelected to write the picked date back to mskDATA_INI.
        mc.Location = New Point(122, 75)

        ' The calendar is preset only when the field parses as a date; the blank mask fails
        ' IsDate, so the calendar keeps whatever date it last had.
        If IsDate(mskDATA_INI.Text) Then mc.SetDate(CDate(mskDATA_INI.Text))
        mc.BringToFront()
        mc.Tag = "ini"
        mc.Visible = True
    End Sub

    Private Sub btnDATA_FIM_Click(sender As System.Object, e As System.EventArgs) Handles btnDATA_FIM.Click
        mc.Location = New Point(250, 75)

        If IsDate(mskDATA_FIM.Text) Then mc.SetDate(CDate(mskDATA_FIM.Text))
        mc.BringToFront()
        mc.Tag = "fim"
        mc.Visible = True
    End Sub

    Private Sub mc_DateSelected(sender As System.Object, e As System.Windows.Forms.DateRangeEventArgs) Handles mc.DateSelected
        ' The Tag set by the button that opened the calendar chooses the target field, and the
        ' date is written as dd/MM/yyyy to fit the mask.
        Select Case mc.Tag.ToString
            Case "ini"
                mskDATA_INI.Text = mc.SelectionStart.ToString("dd/MM/yyyy")

            Case "fim"
                mskDATA_FIM.Text = mc.SelectionStart.ToString("dd/MM/yyyy")
        End Select

        ' The calendar hides after any selection, including one for an unknown Tag.
        mc.Visible = False
    End Sub

    Private Sub chkSOMENTE_VENCIDOS_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles chkSOMENTE_VENCIDOS.CheckedChanged
        ' Checking the box disables the whole date range and validity type, and unchecking enables
        ' them again.
        cboTIPO_VALIDADE.Enabled = Not chkSOMENTE_VENCIDOS.Checked
        mskDATA_INI.Enabled = Not chkSOMENTE_VENCIDOS.Checked
        mskDATA_FIM.Enabled = Not chkSOMENTE_VENCIDOS.Checked
        btnDATA_INI.Enabled = Not chkSOMENTE_VENCIDOS.Checked
        btnDATA_FIM.Enabled = Not chkSOMENTE_VENCIDOS.Checked

        If chkSOMENTE_VENCIDOS.Checked Then
            ' The validity type resets to index 0 ("Inicial") and both dates are cleared, so no
            ' stale range stays behind the disabled controls.
            cboTIPO_VALIDADE.SelectedIndex = 0
            mskDATA_INI.Text = ""
            mskDATA_FIM.Text = ""
            mc.Visible = False
        End If
    End Sub

    Private Sub btnOK_Click(sender As Object, e As System.EventArgs) Handles btnOK.Click
        ' Nothing is built or queried unless validation passes.
        If Not ConsistirDados() Then Exit Sub

        Dim report As New StiReport
        Dim rel As New Estacionamento.Relatorios(DLLSessao)
        Dim filtros As New Estacionamento.Relatorios.FiltrosrelatorioNumerosProvisorios
        Dim dtIni As DateTime, dtFim As DateTime
        Dim dadosRel As Estacionamento.Relatorios.stuRELATORIO

        ' The TryParse results are ignored; a blank or invalid field leaves DateTime.MinValue in
        ' the filter.
        DateTime.TryParse(mskDATA_INI.Text, dtIni)
        DateTime.TryParse(mskDATA_FIM.Text, dtFim)

        With filtros
            .DataInicio = dtIni
            .DataFim = dtFim
            .SomenteVencidos = chkSOMENTE_VENCIDOS.Checked
            .NumeroProvisorio = txtN_PROVISORIO.Text
            ' SelectedValue is the "id" column, which is 0 for the "Todas" row that EncherCombos
            ' inserts.
            .ClassificacaoId = CInt(cboCLASSIFICACAO.SelectedValue)
            .ClassificacaoNome = cboCLASSIFICACAO.Text
            ' Both values are positions that follow the insertion order in EncherCombos: Ordem 0
            ' is name and 1 is provisional number; TipoValidade 0 is "Inicial" and 1 is "Final".
            .Ordem = cboORDEM.SelectedIndex
            .TipoValidade = CByte(cboTIPO_VALIDADE.SelectedIndex)
        End With

        dadosRel = rel.DtRelNumerosProvisorios(filtros)

        report.Load(My.Resources.rel_numeros_provisorios)

        ' The table is registered as "datatable", which is the name the embedded layout has to use
        ' for its data source.
        report.RegData("datatable", dadosRel.DataTable)
        ConfiguraRelatorio(report, dadosRel.Logo, DLLSessao.CaminhoApp, NomePrograma, False)

        TraduzRelatorio(report, DLLSessao)

        ' Variables are set after TraduzRelatorio, and Synchronize then refreshes the dictionary
        ' so the layout sees the new values.
        report.Dictionary.Variables("SubTitulo").Value = dadosRel.Subtitulo
        report.Dictionary.Variables("tituloRel").Value = DLLSessao.TraduzPalavra("Relatório de", False, False) & " " & DLLSessao.RetornaNomeCampo("CONFIG_Nome_Pessoas_NProvisorio", "Números Provisórios")
        report.Dictionary.Variables("NomeNIdentificador").Value = DLLSessao.RetornaNomeCampo("CONFIG_Nome_Pessoas_NIdentificador", "Nº Identificador").ToUpper
        report.Dictionary.Variables("NomeNProvisorio").Value = DLLSessao.RetornaNomeCampo("CONFIG_Nome_Pessoas_NProvisorio", "Nº Provisório").ToUpper
        report.Dictionary.Synchronize()

        ' Show(True) opens the viewer as a dialog, so Dispose runs only after the user closes it.
        report.Show(True)
        report.Dispose()
    End Sub

    Private Sub btnHELP_Click(sender As System.Object, e As System.EventArgs) Handles btnHELP.Click
        DLLSessao.AbrirAjudaEspecifica("rel_numeros_provisorios.html")
    End Sub

    Private Sub AjustarTela()
        Me.Location = New Point(10, 10)

        DLLSessao.TraduzTela(Me, ToolTip1RelNumerosProvisorios, False, False)

        ' The configured name for provisional numbers replaces the caption, with the Portuguese
        ' text as the fallback.
        Me.Text = DLLSessao.RetornaNomeCampo("CONFIG_Nome_Pessoas_NProvisorio", "Números Provisórios")
        lblSTATUS.Text = Me.Text
        lblNUMERO_PROVISORIO.Text = DLLSessao.RetornaNomeCampo("CONFIG_Nome_Pessoas_NProvisorio", "Nº Provisório")
        chkSOMENTE_VENCIDOS.Text = DLLSessao.TraduzPalavra("Listar somente os", False, False) & " " & DLLSessao.RetornaNomeCampo("CONFIG_Nome_Pessoas_NProvisorio", "números provisórios") & " " & DLLSessao.TraduzPalavra("vencidos", False, False)
    End Sub

    Private Sub EncherCombos()
        Dim user As New Comum.Usuarios(DLLSessao)
        Dim rest As String
        Dim dt As DataTable
        Dim dr As DataRow

        ' The restriction is added directly after "where id in", so it has to be a list already in
        ' parentheses; an empty result leaves every classification listed.
        rest = user.RetornaRestricoesClassif(DLLSessao.DadosUsuario.ID)

        If Not String.IsNullOrEmpty(rest) Then rest = " where id in " & rest
        Dim cons As New Comum.Consultas(DLLSessao)
        dt = cons.RetornaTabela("select id, descricao from classificacoes" & rest & " order by descricao", 0, False)

        ' A synthetic row with id 0 labelled "Todas" goes to the top so that "all classifications"
        ' is the default choice.
        dr = dt.NewRow
        dr("id") = 0
        dr("descricao") = DLLSessao.TraduzPalavra("Todas", False, False)
        dt.Rows.InsertAt(dr, 0)

        cboCLASSIFICACAO.DataSource = dt
        cboCLASSIFICACAO.DisplayMember = "descricao"
        cboCLASSIFICACAO.ValueMember = "id"
        cboCLASSIFICACAO.SelectedIndex = 0

        cboORDEM.Items.Add(DLLSessao.TraduzPalavra("Nome", False, False))
        cboORDEM.Items.Add(DLLSessao.RetornaNomeCampo("CONFIG_Nome_Pessoas_NProvisorio", "Nº Provisório"))

        cboTIPO_VALIDADE.Items.Add(DLLSessao.TraduzPalavra("Inicial", False, False))
        cboTIPO_VALIDADE.Items.Add(DLLSessao.TraduzPalavra("Final", False, False))
        cboTIPO_VALIDADE.SelectedIndex = 0
        cboORDEM.SelectedIndex = 0
    End Sub

    Private Function ConsistirDados() As Boolean
        If Not chkSOMENTE_VENCIDOS.Checked Then
            ' Dates are checked only when at least one field differs from the empty mask, and then
            ' both must be valid. For example, filling only the start date gives the final-date
            ' message.
            If mskDATA_INI.Text <> "__/__/____" Or mskDATA_FIM.Text <> "__/__/____" Then
                If Not IsDate(mskDATA_INI.Text) Then
                    MsgBox(DLLSessao.TraduzPalavra("Preencha a data inicial corretamente", False, False), MsgBoxStyle.Exclamation)
                    mskDATA_INI.Focus()
                    Return False
                ElseIf Not IsDate(mskDATA_FIM.Text) Then
                    MsgBox(DLLSessao.TraduzPalavra("Preencha a data final corretamente", False, False), MsgBoxStyle.Exclamation)
                    mskDATA_FIM.Focus()
                    Return False
                ElseIf CDate(mskDATA_INI.Text) > CDate(mskDATA_FIM.Text) Then
                    MsgBox(DLLSessao.TraduzPalavra("A data inicial não pode ser maior que a data final", False, False), MsgBoxStyle.Exclamation)
                    mskDATA_INI.Focus()
                    Return False
                End If
            End If
        End If

        Dim cons As New Comum.Consultas(DLLSessao)

        ' The free-text number is screened before it can reach the filter object.
        If cons.TestaAntiSQLInjection(txtN_PROVISORIO.Text) Then
            MsgBox(DLLSessao.TraduzPalavra("O campo", False, False) & " " & DLLSessao.RetornaNomeCampo("CONFIG_Nome_Pessoas_NProvisorio", "Nº Provisório") & " " & DLLSessao.TraduzPalavra("contém caracteres inválidos", False, False), MsgBoxStyle.Exclamation)
            txtN_PROVISORIO.Focus()
            Return False
        End If

        ' Typed combo text must exactly match a listed classification, otherwise the text and
        ' SelectedValue could describe different items.
        If cboCLASSIFICACAO.FindStringExact(cboCLASSIFICACAO.Text) = -1 Then
            MsgBox(DLLSessao.TraduzPalavra("Preencha a classificação corretamente", False, False), MsgBoxStyle.Exclamation)
            cboCLASSIFICACAO.Focus()
            Return False
        End If

        Return True
    End Function

End Class
