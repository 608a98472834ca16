' Collects the parameters for an access-summary report, validates them, fetches the data through
' Estacionamento.Relatorios and shows it in a Stimulsoft report. On load, AjustarTela hides the
' filter combos that have no configured name and moves the later controls up. EncherCombos then
' fills the lists, loading only the filters whose labels AjustarTela gave text. btnOK_Click runs
' ConsistirDados first, then copies each control into a FiltrosRelatorioResumosDeAcessos and
' builds a subtitle of the active filters. cboMOSTRAR's handler keeps the limit checkboxes
' consistent with the chosen display mode.
Imports Galnelia.Comum
Imports Stimulsoft.Report
Imports System.Text

Public Class frmREL_RESUMO_ACESSOS

    ''' <summary>
    ''' Each filter whose configured name is empty is hidden and counted. Each shown filter moves up
    ''' 27 pixels for every hidden filter above it. For example, with filters 1 and 3 empty, filter
    ''' 2 moves up 27, and filters 4 and 5 move up 54.
    ''' </summary>
    Private Sub AjustarTela()
        Me.Location = New System.Drawing.Point(30, 30)

        DLLSessao.TraduzTela(Me, ToolTipRelatorioResumoAcessos)

        lblREGISTROS.Text = DLLSessao.TraduzPalavra("registros").ToLower

        ' At each step this holds the number of filters hidden so far, which is the offset, in
        ' 27-pixel rows, for the next shown filter.
        Dim controlesOcultos As Integer = 0
        lblFILTRO1.Text = DLLSessao.LerConfig("Nome_Filtro1")
        ' Filter 1 has nothing above it, so it is never shifted; it can only add to the count.
        If lblFILTRO1.Text = "" Then
            cboFILTRO1.Visible = False
            controlesOcultos += 1
        End If

        lblFILTRO2.Text = DLLSessao.LerConfig("Nome_Filtro2")
        If lblFILTRO2.Text = "" Then
            cboFILTRO2.Visible = False
            controlesOcultos += 1
        Else
            lblFILTRO2.Top -= controlesOcultos * 27
            cboFILTRO2.Top -= controlesOcultos * 27
        End If

        lblFILTRO3.Text = DLLSessao.LerConfig("Nome_Filtro3")
        If lblFILTRO3.Text = "" Then
            cboFILTRO3.Visible = False
            controlesOcultos += 1
        Else
            lblFILTRO3.Top -= controlesOcultos * 27
            cboFILTRO3.Top -= controlesOcultos * 27
        End If

        lblFILTRO4.Text = DLLSessao.LerConfig("Nome_Filtro4")
        If lblFILTRO4.Text = "" Then
            cboFILTRO4.Visible = False
            controlesOcultos += 1
        Else
            lblFILTRO4.Top -= controlesOcultos * 27
            cboFILTRO4.Top -= controlesOcultos * 27
        End If

        lblFILTRO5.Text = DLLSessao.LerConfig("Nome_Filtro5")
        If lblFILTRO5.Text = "" Then
            cboFILTRO5.Visible = False
            controlesOcultos += 1
        Else
            lblFILTRO5.Top -= controlesOcultos * 27
            cboFILTRO5.Top -= controlesOcultos * 27
        End If

        ' The form height and every control below the filter block shrink or move by the total
        ' count. In the example above that is 54 pixels, one 27-pixel row per hidden filter.
        Me.Height -= controlesOcultos * 27

        chkCALCULARBATIDASIMPARES.Top -= controlesOcultos * 27
        chkNUMERO.Top -= controlesOcultos * 27
        txtNUMERO.Top -= controlesOcultos * 27
        chkTEMPO.Top -= controlesOcultos * 27
        txtTEMPO.Top -= controlesOcultos * 27
        lblMINUTOS.Top -= controlesOcultos * 27
        lblREGISTROS.Top -= controlesOcultos * 27
        lblCALCULO_TEMPO_ACUMULADO.Top -= controlesOcultos * 27
        cboCALCULO_TEMPO_ACUMULADO.Top -= controlesOcultos * 27
    End Sub

    ''' <summary>
    ''' Returns the translated message of the first failing check and focuses the offending control,
    ''' or returns an empty string when all checks pass. btnOK_Click only tests the length of the
    ''' result. The checks run in order: start date, end date, date order, time, count.
    ''' </summary>
    Private Function ConsistirDados() As String
        If Not IsDate(mskDATA_INI.Text) Then
            mskDATA_INI.Focus()
            Return DLLSessao.TraduzPalavra("Informe a data corretamente")
        End If

        If Not IsDate(mskDATA_FIM.Text) Then
            mskDATA_FIM.Focus()
            Return DLLSessao.TraduzPalavra("Informe a data corretamente")
        End If

        If IsDate(mskDATA_INI.Text) And IsDate(mskDATA_FIM.Text) Then
            ' Both dates are known to be valid here. Equal dates pass, since only a start later
            ' than the end is rejected.
            If CDate(mskDATA_INI.Text) > CDate(mskDATA_FIM.Text) Then
                mskDATA_INI.Focus()
                Return DLLSessao.TraduzPalavra("A data inicial deve ser menor que a data final")
            End If
        End If

        ' The time and count boxes are checked only when their checkbox is on. Unchecked limits
        ' are sent as 0 and never read from the boxes.
        If chkTEMPO.Checked Then
            If Not IsNumeric(txtTEMPO.Text) Then
                txtTEMPO.Focus()
                Return DLLSessao.TraduzPalavra("Informe o tempo corretamente")
            End If
        End If

        If chkNUMERO.Checked Then
            If Not IsNumeric(txtNUMERO.Text) Then
                txtNUMERO.Focus()
                Return DLLSessao.TraduzPalavra("Informe o número de acessos corretamente")
            End If
        End If

        Return ""
    End Function

    Private Sub CarregarFiltros(ByVal FiltroNumero As Integer, ByVal Combo As ComboBox)
        Dim consultas As New Consultas(DLLSessao)

        ' The current text is captured before DataSource changes, because rebinding resets the
        ' selection.
        Dim selecionado As String = Combo.Text
        ' The table name is built from the number, so FiltroNumero 3 reads from "filtro3".
        Dim dt As DataTable = consultas.RetornaTabela("select id, descricao from filtro" + FiltroNumero.ToString + " order by descricao")
        Dim linha As DataRow = dt.NewRow
        linha.Item("id") = 0
        linha.Item("descricao") = DLLSessao.TraduzPalavra("Todos")
        dt.Rows.InsertAt(linha, 0)

        Combo.DataSource = dt
        Combo.DisplayMember = "descricao"
        Combo.ValueMember = "id"
        Combo.SelectedIndex = Combo.FindStringExact(selecionado)
        If Combo.SelectedIndex = -1 Then Combo.SelectedIndex = 0
    End Sub

    Private Sub EncherCombos()
        Dim Consultas As New Consultas(DLLSessao)
        Dim selecionado As String

        With cboCLASSIFICACAO
            ' The saved text is reselected after rebinding, so calling EncherCombos again keeps
            ' the user's choice.
            selecionado = .Text

            ' Every classification gets ordem 1 and the added "Todas" row gets 0, so "Todas"
            ' sorts first and the rest keep the query's name order.
            .DataSource = Consultas.RetornaTabela("SELECT id, descricao, 1 AS ordem FROM classificacoes ORDER BY descricao")
            ' Rows.Add fills id, descricao and ordem by column position.
            DirectCast(.DataSource, DataTable).Rows.Add(0, DLLSessao.TraduzPalavra("Todas"), 0)
            DirectCast(.DataSource, DataTable).DefaultView.Sort = "ordem"

            .DisplayMember = "descricao"
            .ValueMember = "id"

            .SelectedIndex = .FindStringExact(selecionado)

            ' This falls back to the first entry in the sorted view, the "Todas" row, only when
            ' the old text was not found and the list has items.
            If .SelectedIndex = -1 And .Items.Count <> 0 Then .SelectedIndex = 0
        End With

        With cboEMPRESA
            selecionado = .Text
            .DataSource = Consultas.RetornaTabela("SELECT id, nome, 1 AS ordem FROM empresas ORDER BY nome")
            DirectCast(.DataSource, DataTable).Rows.Add(0, DLLSessao.TraduzPalavra("Todas"), 0)
            ' Unlike the classification list, this sort names the second key, so companies stay in
            ' name order after "Todas".
            DirectCast(.DataSource, DataTable).DefaultView.Sort = "ordem, nome"
            .DisplayMember = "nome"
            .ValueMember = "id"
            .SelectedIndex = .FindStringExact(selecionado)
            If .SelectedIndex = -1 And .Items.Count <> 0 Then .SelectedIndex = 0
        End With

        ' Only filters with a configured name are loaded, which matches the combos AjustarTela
        ' left visible.
        If lblFILTRO1.Text <> "" Then
            CarregarFiltros(1, cboFILTRO1)
        End If

        If lblFILTRO2.Text <> "" Then
            CarregarFiltros(2, cboFILTRO2)
        End If

        If lblFILTRO3.Text <> "" Then
            CarregarFiltros(3, cboFILTRO3)
        End If

        If lblFILTRO4.Text <> "" Then
            CarregarFiltros(4, cboFILTRO4)
        End If

        If lblFILTRO5.Text <> "" Then
            CarregarFiltros(5, cboFILTRO5)
        End If

        With cboMOSTRAR
            .DataSource = New String() {DLLSessao.TraduzPalavra("Todos"), DLLSessao.TraduzPalavra("Somente com acesso"), DLLSessao.TraduzPalavra("Somente sem acesso")}
            ' Index 1 is "Somente com acesso". Setting it runs cboMOSTRAR_SelectedIndexChanged,
            ' which enables the count and time limits.
            .SelectedIndex = 1
        End With

        With cboORIENTACAO
            .DataSource = New String() {DLLSessao.TraduzPalavra("Retrato"), DLLSessao.TraduzPalavra("Paisagem")}
            .SelectedIndex = 0
        End With

        Dim dt As New DataTable
        ' The ids hold TipoCalculoTempoAcumulado values, so the SelectedValue can be handed
        ' straight to the filters object in btnOK_Click.
        dt.Columns.Add("id", GetType(Byte))
        dt.Columns.Add("descricao", GetType(String))
        dt.Rows.Add(Estacionamento.Relatorios.TipoCalculoTempoAcumulado.BatidasEmSequencia, DLLSessao.TraduzPalavra("Batidas em sequência"))
        dt.Rows.Add(Estacionamento.Relatorios.TipoCalculoTempoAcumulado.DeAcordoComSentido, DLLSessao.TraduzPalavra("De acordo com o sentido"))

        With cboCALCULO_TEMPO_ACUMULADO
            ' ValueMember and DisplayMember are set before DataSource, so the binding uses them
            ' from the start.
            .ValueMember = "id"
            .DisplayMember = "descricao"
            .DataSource = dt
            .SelectedIndex = 0
        End With
    End Sub

    ''' <summary>
    ''' AjustarTela must run before EncherCombos, because EncherCombos decides which filters to load
    ''' from the label text that AjustarTela sets.
    ''' </summary>
    Private Sub frmREL_RESUMO_ACESSOS_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        AjustarTela()
        EncherCombos()

        mskDATA_INI.Focus()
    End Sub

    ''' <summary>
    ''' Stops with a message box if validation fails. Otherwise it fills the filter object and
    ''' subtitle, loads the data, picks the portrait or landscape template, and binds the data and
    ''' variables. It then applies the shared report setup and translation and shows the report.
    ''' </summary>
    Private Sub btnOK_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Dim erro As String = ConsistirDados()
        If erro.Length > 0 Then
            MsgBox(erro, MsgBoxStyle.Exclamation)
            Exit Sub
        End If

        Cursor.Current = Cursors.WaitCursor

        Dim filtros As New Estacionamento.Relatorios.FiltrosRelatorioResumosDeAcessos
        Dim Subtitulo As New StringBuilder

        With filtros
            ' The date part is added only when neither box still holds the empty mask pattern.
            If mskDATA_INI.Text <> "__/__/____" And mskDATA_FIM.Text <> "__/__/____" Then
                .DataInicio = mskDATA_INI.Text
                .DataFim = mskDATA_FIM.Text
                With Subtitulo
                    ' Each section adds the " . " separator only if the subtitle already has text.
                    ' For example, dates plus a company give "Acessos entre A e B . Empresa = X".
                    If .ToString.Length > 0 Then .Append(" . ")
                    .Append(DLLSessao.TraduzPalavra("Acessos entre") & " ")
                    .Append(mskDATA_INI.Text)
                    .Append(" " & DLLSessao.TraduzPalavra("e") & " ")
                    .Append(mskDATA_FIM.Text)
                End With
            End If

            .ClassificacaoId = cboCLASSIFICACAO.SelectedValue.ToString
            ' "0" is the added "Todas" row, which adds no subtitle part.
            If cboCLASSIFICACAO.SelectedValue.ToString <> "0" Then
                With Subtitulo
                    If .ToString.Length > 0 Then .Append(" . ")
                    .Append(DLLSessao.TraduzPalavra("Classificação") & " = ")
                    .Append(cboCLASSIFICACAO.Text)
                End With
            End If

            .EmpresaId = cboEMPRESA.SelectedValue.ToString
            If cboEMPRESA.SelectedValue.ToString <> "0" Then
                With Subtitulo
                    If .ToString.Length > 0 Then .Append(" . ")
                    .Append(DLLSessao.TraduzPalavra("Empresa") & " = ")
                    .Append(cboEMPRESA.Text)
                End With
            End If

            If cboFILTRO1.Visible Then
                .Filtro1Id = cboFILTRO1.SelectedValue
            End If

            If .Filtro1Id > 0 Then
                With Subtitulo
                    If .ToString.Length > 0 Then .Append(" . ")
                    .Append(lblFILTRO1.Text & " = ")
                    .Append(cboFILTRO1.Text)
                End With
            End If

            If cboFILTRO2.Visible Then
                .Filtro2Id = cboFILTRO2.SelectedValue
            End If

            If .Filtro2Id > 0 Then
                With Subtitulo
                    If .ToString.Length > 0 Then .Append(" . ")
                    .Append(lblFILTRO2.Text & " = ")
                    .Append(cboFILTRO2.Text)
                End With
            End If

            If cboFILTRO3.Visible Then
                .Filtro3Id = cboFILTRO3.SelectedValue
            End If

            If .Filtro3Id > 0 Then
                With Subtitulo
                    If .ToString.Length > 0 Then .Append(" . ")
                    .Append(lblFILTRO3.Text & " = ")
                    .Append(cboFILTRO3.Text)
                End With
            End If

            If cboFILTRO4.Visible Then
                .Filtro4Id = cboFILTRO4.SelectedValue
            End If

            If .Filtro4Id > 0 Then
                With Subtitulo
                    If .ToString.Length > 0 Then .Append(" . ")
                    .Append(lblFILTRO4.Text & " = ")
                    .Append(cboFILTRO4.Text)
                End With
            End If

            If cboFILTRO5.Visible Then
                .Filtro5Id = cboFILTRO5.SelectedValue
            End If

            If .Filtro5Id > 0 Then
                With Subtitulo
                    If .ToString.Length > 0 Then .Append(" . ")
                    .Append(lblFILTRO5.Text & " = ")
                    .Append(cboFILTRO5.Text)
                End With
            End If

            ' The calculation type is always appended, so the subtitle always ends with it.
            With Subtitulo
                If .ToString.Length > 0 Then .Append(" . ")
                .Append(lblCALCULO_TEMPO_ACUMULADO.Text)
                .Append(" = ")
                ' The description is read from the bound DataRowView of the selected item.
                .Append(DirectCast(cboCALCULO_TEMPO_ACUMULADO.SelectedItem, DataRowView)("descricao").ToString)
            End With

            ' The checked text is converted implicitly from string; the earlier IsNumeric check
            ' guards it.
            If chkNUMERO.Checked = True Then
                .LimiteAcesso = txtNUMERO.Text
            Else
                .LimiteAcesso = 0
            End If

            If chkTEMPO.Checked = True Then
                .LimiteTempo = txtTEMPO.Text
            Else
                .LimiteTempo = 0
            End If

            .MostrarAcessos = cboMOSTRAR.SelectedIndex

            .CalcularBatidasImpares = chkCALCULARBATIDASIMPARES.Checked

            .TipoCalculoTempoAcumulado = cboCALCULO_TEMPO_ACUMULADO.SelectedValue
        End With

        Dim Report As Estacionamento.Relatorios = New Estacionamento.Relatorios(DLLSessao)
        ' filtros.TempoGeral is read only after this call, formatted by Comum.HoraSegundos for the
        ' report variable.
        Dim DadosRelatorio As Estacionamento.Relatorios.stuRELATORIO = Report.DtRelResumoDeAcessos(filtros)

        Dim rel As StiReport = New StiReport

        With rel
            ' Index 0 ("Retrato") selects the portrait template; any other index selects the
            ' landscape one.
            If cboORIENTACAO.SelectedIndex = 0 Then
                .Load(My.Resources.rel_resumo_acessos)
            Else
                .Load(My.Resources.rel_resumo_acessos_paisagem)
            End If

            ' The table is registered as "datatable", and the template's first dictionary source
            ' is renamed to match before Synchronize, so that source binds to this data.
            .RegData("datatable", DadosRelatorio.DataTable)
            .Dictionary.DataSources(0).Name = "datatable"
            .Dictionary.DataSources(0).Alias = "datatable"
            .Dictionary.Synchronize()

            .Dictionary.Variables("Subtitulo").Value = Subtitulo.ToString
            .Dictionary.Variables("TempoGeral").Value = Comum.HoraSegundos(filtros.TempoGeral)
            .Dictionary.Variables("NomeNIdentificador").Value = DLLSessao.RetornaNomeCampo("CONFIG_Nome_Pessoas_NIdentificador", "Nº Provisório").ToUpper
            .Dictionary.Variables("n_folha").Value = DLLSessao.RetornaNomeCampo("CONFIG_Nome_Pessoas_NFolha", "Nº Provisório").ToUpper

            Comum.ConfiguraRelatorio(rel, DadosRelatorio.Logo, DLLSessao.CaminhoApp, NomePrograma)
            Comum.TraduzRelatorio(rel, DLLSessao)

            ' The cursor is restored before Show(True). That call waits for the viewer window to
            ' close, so Dispose runs only afterwards.
            Cursor.Current = Cursors.Default

            .Show(True)
            .Dispose()
        End With
    End Sub

    ''' <summary>
    ''' Checking focuses the box. Unchecking clears it, so no stale value stays behind a disabled
    ''' box.
    ''' </summary>
    Private Sub chkNUMERO_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkNUMERO.CheckedChanged
        txtNUMERO.Enabled = chkNUMERO.Checked
        If txtNUMERO.Enabled Then
            txtNUMERO.Focus()
        Else
            txtNUMERO.Clear()
        End If
    End Sub

    Private Sub chkTEMPO_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkTEMPO.CheckedChanged
        txtTEMPO.Enabled = chkTEMPO.Checked
        If txtTEMPO.Enabled Then
            txtTEMPO.Focus()
        Else
            txtTEMPO.Clear()
        End If
    End Sub

    Private Sub btnCANCELAR_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCANCELAR.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' A current valid date is preselected, and the Tag "ini" tells mc_DateSelected which box to
    ''' fill.
    ''' </summary>
    Private Sub btnDATA_INI_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnDATA_INI.Click
        mc.Location = New Point(185, 35)
        If IsDate(mskDATA_INI.Text) Then mc.SetDate(mskDATA_INI.Text)
        mc.BringToFront()
        mc.Tag = "ini"
        mc.Visible = True
    End Sub

    Private Sub btnDATA_FIM_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnDATA_FIM.Click
        mc.Location = New Point(185, 35)
        If IsDate(mskDATA_FIM.Text) Then mc.SetDate(mskDATA_FIM.Text)
        mc.BringToFront()
        mc.Tag = "fim"
        mc.Visible = True
    End Sub

    ''' <summary>
    ''' Writes SelectionStart as dd/MM/yyyy into the box named by Tag, then hides mc. Any other Tag
    ''' value changes neither box.
    ''' </summary>
    Private Sub mc_DateSelected(ByVal sender As Object, ByVal e As System.Windows.Forms.DateRangeEventArgs) Handles mc.DateSelected
        Select Case mc.Tag.ToString
            Case "ini"
                mskDATA_INI.Text = mc.SelectionStart.ToString("dd/MM/yyyy")
            Case "fim"
                mskDATA_FIM.Text = mc.SelectionStart.ToString("dd/MM/yyyy")
        End Select

        mc.Visible = False
    End Sub

    ''' <summary>
    ''' The count and time limits apply only to mode 1. Other modes uncheck them, and through their
    ''' CheckedChanged handlers also clear the text boxes. The odd-punch option is unchecked and
    ''' disabled for mode 2, "Somente sem acesso".
    ''' </summary>
    Private Sub cboMOSTRAR_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboMOSTRAR.SelectedIndexChanged
        If cboMOSTRAR.SelectedIndex = 1 Then
            chkNUMERO.Enabled = True
            chkTEMPO.Enabled = True
        Else
            chkNUMERO.Checked = False
            chkTEMPO.Checked = False
            chkNUMERO.Enabled = False
            chkTEMPO.Enabled = False
        End If

        If cboMOSTRAR.SelectedIndex = 2 Then
            chkCALCULARBATIDASIMPARES.Checked = False
            chkCALCULARBATIDASIMPARES.Enabled = False
        Else
            chkCALCULARBATIDASIMPARES.Enabled = True
        End If
    End Sub

    Private Sub btnHELP_Click(sender As Object, e As EventArgs) Handles btnHELP.Click
        DLLSessao.AbrirAjudaEspecifica("rel_resumo_de_acessos.html")
    End Sub

End Class
