' Shows the daily access log for one chosen date in a grid, lets the user narrow it by company,
' classification, time range, person, record type, equipment and up to five configurable filters,
' and prints it as a listing or an attendance report. Loading runs AjustarTela (labels, filter
' visibility, last date) before EncherCombos, because the combos for filters 1 to 5 are only
' filled when their labels are not blank. Refreshing goes btnATUALIZAR_Click → CarregarDados →
' CarregarFiltros → ConsistirDados, then AjustarColunasGrid and PintarCelulas. Printing reads the
' table bound to dgvGRADE, so it needs a refresh first, which is why btnIMPRIMIR is enabled only
' in CarregarDados.
Imports Galnelia.ControlsNet

Public Class frmACESSODIARIO

#Region "Eventos Form"

    ''' <summary>
    ''' Runs every time the form becomes active, not only on first show, so focus returns to the
    ''' date field.
    ''' </summary>
    Private Sub frmACESSODIARIO_Activated(sender As Object, e As EventArgs) Handles MyBase.Activated
        mskDATA.Focus()
    End Sub

    Private Sub frmACESSODIARIO_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Must come first: it sets the filter labels that EncherCombos tests, and the saved date.
        AjustarTela()
        EncherCombos()
        ' Called directly to centre the empty-result and print panels on the first layout.
        frmACESSODIARIO_Resize(Nothing, Nothing)
    End Sub

    Private Sub btnOK_Click(sender As Object, e As System.EventArgs) Handles btnOK.Click
        'Procura os ids, pois funciona com o combo na posição 0 ("Todas")
        cboFILTRO1.SelectedIndex = cboFILTRO1.FindStringExact(cboFILTRO1.Text)
        If cboFILTRO1.SelectedIndex < 0 And cboFILTRO1.Items.Count > 0 Then cboFILTRO1.SelectedIndex = 0

        cboFILTRO2.SelectedIndex = cboFILTRO2.FindStringExact(cboFILTRO2.Text)
        If cboFILTRO2.SelectedIndex < 0 And cboFILTRO2.Items.Count > 0 Then cboFILTRO2.SelectedIndex = 0

        cboFILTRO3.SelectedIndex = cboFILTRO3.FindStringExact(cboFILTRO3.Text)
        If cboFILTRO3.SelectedIndex < 0 And cboFILTRO3.Items.Count > 0 Then cboFILTRO3.SelectedIndex = 0

        cboFILTRO4.SelectedIndex = cboFILTRO4.FindStringExact(cboFILTRO4.Text)
        If cboFILTRO4.SelectedIndex < 0 And cboFILTRO4.Items.Count > 0 Then cboFILTRO4.SelectedIndex = 0

        cboFILTRO5.SelectedIndex = cboFILTRO5.FindStringExact(cboFILTRO5.Text)
        If cboFILTRO5.SelectedIndex < 0 And cboFILTRO5.Items.Count > 0 Then cboFILTRO5.SelectedIndex = 0

        ' Refreshes only when the date parses; otherwise the panel still closes and the grid keeps
        ' its old data.
        If IsDate(mskDATA.Text) Then btnATUALIZAR_Click(Nothing, Nothing)
        pnlFILTROS.Visible = False
    End Sub

    Private Sub btnFILTRAR_Click(sender As Object, e As EventArgs) Handles btnFILTRAR.Click
        ' Centres the filter panel on the form before showing it on top of the grid.
        modPRINCIPAL.CentralizaObjeto(pnlFILTROS, Me)
        With pnlFILTROS
            .BringToFront()
            .Visible = True
        End With
        mskHORA_INI.Focus()
    End Sub

    Private Sub btnDATA_INI_Click(sender As Object, e As EventArgs) Handles btnDATA_INI.Click
        mc.BringToFront()
        ' Places the calendar 100 pixels left of the button, aligned with its top.
        mc.Left = btnDATA_INI.Left - 100
        mc.Top = btnDATA_INI.Top
        ' Presets the calendar to the typed date only when it parses, so an incomplete mask keeps
        ' the calendar's own date.
        If IsDate(mskDATA.Text) Then
            mc.SetDate(CDate(mskDATA.Text))
        End If
        mc.Visible = True
        mc.Tag = "ini"
    End Sub

    Private Sub mc_DateSelected(sender As Object, e As System.Windows.Forms.DateRangeEventArgs) Handles mc.DateSelected
        ' Writes the date in dd/MM/yyyy, the same form later read back by IsDate and saved to the
        ' settings.
        mskDATA.Text = mc.SelectionStart.ToString("dd/MM/yyyy")
        mc.Visible = False
    End Sub

    ''' <summary>
    ''' Also called from Load with Nothing arguments; neither argument is used.
    ''' </summary>
    Private Sub frmACESSODIARIO_Resize(sender As Object, e As EventArgs) Handles MyBase.Resize
        SecPANEL1.Refresh()
        ' Centres with integer division: a form 1000 wide and a panel 400 wide gives Left = 500 -
        ' 200 = 300.
        pnlVAZIO.Left = (Me.Width \ 2) - (pnlVAZIO.Width \ 2)
        pnlVAZIO.Top = (Me.Height \ 2) - (pnlVAZIO.Height \ 2)
        pnlIMPRIMIR.Left = (Me.Width \ 2) - (pnlIMPRIMIR.Width \ 2)
        pnlIMPRIMIR.Top = (Me.Height \ 2) - (pnlIMPRIMIR.Height \ 2)
    End Sub

#End Region

#Region "Botões Principal"

    Private Sub btnATUALIZAR_Click(sender As Object, e As EventArgs) Handles btnATUALIZAR.Click
        ' Disabled while loading so repeated clicks cannot start a second query; btnOK_Click also
        ' calls this with Nothing arguments.
        btnATUALIZAR.Enabled = False
        CarregarDados()
        btnATUALIZAR.Enabled = True
    End Sub

    Private Sub btnPROC_PESSOA_Click(sender As Object, e As EventArgs) Handles btnPROC_PESSOA.Click
        ' A returned code of 0 means no person was picked, so the current selection is kept.
        Dim cod = modPRINCIPAL.AbrePessoasProcura(0, False)
        If cod <> 0 Then
            txtPESSOA.Text = New Estacionamento.Pessoas(DLLSessao).RetornaNome(cod)
            ' The Tag holds the person id that CarregarFiltros sends as PessoaId and
            ' CriarSubtitulo tests against 0.
            txtPESSOA.Tag = cod
        End If
    End Sub

    Private Sub btnREMOVER_PESSOA_Click(sender As Object, e As EventArgs) Handles btnREMOVER_PESSOA.Click
        ' Clearing the Tag to Nothing is enough: CarregarFiltros turns Nothing into 0, which means
        ' all people.
        txtPESSOA.Tag = Nothing
        txtPESSOA.Text = ""
    End Sub

    ''' <summary>
    ''' After a header click the grid reorders its rows, so the negated count and red colouring are
    ''' worked out again.
    ''' </summary>
    Private Sub dgvGRADE_ColumnHeaderMouseClick(sender As Object, e As DataGridViewCellMouseEventArgs) Handles dgvGRADE.ColumnHeaderMouseClick
        PintarCelulas()
    End Sub

    ''' <summary>
    ''' Totals and incomplete-only are mutually exclusive: checking one unchecks and locks the
    ''' other, and unchecking unlocks it.
    ''' </summary>
    Private Sub chkTOTAIS_CheckedChanged(sender As Object, e As EventArgs) Handles chkTOTAIS.CheckedChanged
        If chkTOTAIS.Checked Then
            chkINCOMPLETOS.Enabled = False
            chkINCOMPLETOS.Checked = False
        Else
            chkINCOMPLETOS.Enabled = True
        End If
    End Sub

    Private Sub chkINCOMPLETOS_CheckedChanged(sender As Object, e As EventArgs) Handles chkINCOMPLETOS.CheckedChanged
        If chkINCOMPLETOS.Checked Then
            chkTOTAIS.Enabled = False
            chkTOTAIS.Checked = False
        Else
            chkTOTAIS.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' Listing mode: landscape is allowed, and the attendance-only options (totals, incomplete,
    ''' ordering) are cleared and disabled.
    ''' </summary>
    Private Sub optLISTAGEM_CheckedChanged(sender As Object, e As EventArgs) Handles optLISTAGEM.CheckedChanged
        chkPAISAGEM.Enabled = True
        chkINCOMPLETOS.Checked = False
        chkTOTAIS.Checked = False
        chkINCOMPLETOS.Enabled = False
        chkTOTAIS.Enabled = False
        cboORDEM.Enabled = False
        Label10.Enabled = False
    End Sub

    ''' <summary>
    ''' Attendance mode is the reverse: landscape is unchecked and locked, and the attendance
    ''' options are unlocked.
    ''' </summary>
    Private Sub optREL_PRESENCA_CheckedChanged(sender As Object, e As EventArgs) Handles optREL_PRESENCA.CheckedChanged
        chkPAISAGEM.Checked = False
        chkPAISAGEM.Enabled = False
        chkINCOMPLETOS.Enabled = True
        chkTOTAIS.Enabled = True
        cboORDEM.Enabled = True
        Label10.Enabled = True
    End Sub

    Private Sub btnIMPRIMIR_Click(sender As System.Object, e As System.EventArgs) Handles btnIMPRIMIR.Click
        pnlIMPRIMIR.Visible = True
    End Sub

    Private Sub btnIMP_FECHAR_Click(sender As System.Object, e As System.EventArgs) Handles btnIMP_FECHAR.Click
        pnlIMPRIMIR.Visible = False
    End Sub

    Private Sub btnIMP_OK_Click(sender As Object, e As EventArgs) Handles btnIMP_OK.Click
        ' Button disabled and wait cursor shown while the report is built and previewed.
        btnIMP_OK.Enabled = False
        Cursor.Current = Cursors.WaitCursor
        ProcessarImpressao()
        btnIMP_OK.Enabled = True
        Cursor.Current = Cursors.Default
    End Sub

    Private Sub btnAJUDA_Click(sender As Object, e As EventArgs) Handles btnAJUDA.Click
        DLLSessao.AbrirAjudaEspecifica("acessodiario.html")
    End Sub

#End Region

#Region "Métodos Privados"

    ''' <summary>
    ''' Sets up the form before any data loads: translates it, names or hides the five filters,
    ''' resizes the filter panel and window, and restores the last date.
    ''' </summary>
    Private Sub AjustarTela()
        ' Redimensionar em função dos filtros
        Dim alturaPaneFiltro As Integer = pnlFILTROS.Height
        'Traduz Tela
        DLLSessao.TraduzTela(Me, ToolTip)

        'Carrega Nome Filtros
        lblFILTRO1.Text = DLLSessao.LerConfig("Nome_Filtro1")
        ' A blank name in the configuration hides that filter's combo, and CarregarFiltros and
        ' EncherCombos then skip it.
        If lblFILTRO1.Text = "" Then
            cboFILTRO1.Visible = False
            ' Only hidden filters 1, 3 and 5 shrink the panel, 40 pixels each; with 3 and 5 blank
            ' a 300-pixel panel becomes 220.
            alturaPaneFiltro = alturaPaneFiltro - 40
        End If
        lblFILTRO2.Text = DLLSessao.LerConfig("Nome_Filtro2")
        If lblFILTRO2.Text = "" Then cboFILTRO2.Visible = False
        lblFILTRO3.Text = DLLSessao.LerConfig("Nome_Filtro3")
        If lblFILTRO3.Text = "" Then
            cboFILTRO3.Visible = False
            alturaPaneFiltro = alturaPaneFiltro - 40
        End If
        lblFILTRO4.Text = DLLSessao.LerConfig("Nome_Filtro4")
        If lblFILTRO4.Text = "" Then cboFILTRO4.Visible = False
        lblFILTRO5.Text = DLLSessao.LerConfig("Nome_Filtro5")
        If lblFILTRO5.Text = "" Then
            cboFILTRO5.Visible = False
            alturaPaneFiltro = alturaPaneFiltro - 40
        End If

        'Seta Altura Filtro
        pnlFILTROS.Height = alturaPaneFiltro

        ' Fills the main window's area, leaving 30 pixels of width and 130 of height.
        Me.Location = New Point(0, 0)
        Me.Size = New Size(frmPRINCIPAL.Width - 30, frmPRINCIPAL.Height - 130)

        ' The last searched date is read from user settings; any exception leaves the date field
        ' as it is.
        Try
            Dim data As String = My.Settings.UltimaDataAcessoDiario
            mskDATA.Text = data
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Checks the inputs before a query: company and classification are forced to an exact match or
    ''' to index 0 ("Todas"), and the date must parse.
    ''' </summary>
    Private Function ConsistirDados() As Boolean
        Dim achou As Integer

        With cboCLASSIF
            ' FindStringExact returns -1 for typed text that matches no item, so that case is sent
            ' to the "Todas" row.
            achou = .FindStringExact(.Text)
            If achou = -1 Then
                .SelectedIndex = 0
            Else
                .SelectedIndex = achou
            End If
        End With

        With cboEMPRESA
            achou = .FindStringExact(.Text)
            If achou = -1 Then
                .SelectedIndex = 0
            Else
                .SelectedIndex = achou
            End If
        End With

        ' Without a valid date nothing is queried: a translated warning is shown, focus returns to
        ' the field, and False stops CarregarFiltros and CarregarDados.
        If Not IsDate(mskDATA.Text) Then
            modPRINCIPAL.MsgBox(DLLSessao.TraduzPalavra("Você deve informar a data corretamente"), MsgBoxStyle.Exclamation)
            mskDATA.Focus()
            Return False
        End If

        cboCLASSIF.FindStringExact(cboCLASSIF.Text)
        If cboCLASSIF.SelectedIndex <= 0 Then cboCLASSIF.SelectedIndex = 0
        cboEMPRESA.FindStringExact(cboEMPRESA.Text)
        If cboEMPRESA.SelectedIndex <= 0 Then cboEMPRESA.SelectedIndex = 0

        Return True
    End Function

    ''' <summary>
    ''' Copies the form's inputs into the filter object passed by reference. Returns False only when
    ''' ConsistirDados rejects the inputs, before the wait cursor is set.
    ''' </summary>
    Private Function CarregarFiltros(ByRef filtrosRelatorio As Estacionamento.Relatorios.FiltrosRelatorioAcessoDiario) As Boolean
        Dim Filtro1 As Integer
        Dim Filtro2 As Integer
        Dim Filtro3 As Integer
        Dim Filtro4 As Integer
        Dim Filtro5 As Integer
        Dim strEQUIP As Text.StringBuilder

        If Not ConsistirDados() Then Return False

        ' The wait cursor set here is put back to default by CarregarDados after the grid is
        ' filled.
        Cursor.Current = Cursors.WaitCursor

        'Busca Filtro Equipamento
        strEQUIP = New Text.StringBuilder
        ' Each checked item is selected in turn so its SelectedValue (the equipment id) can be
        ' read; the list's selection ends on the last checked item.
        For I = 0 To lstEQUIPAMENTOS.Items.Count - 1
            If lstEQUIPAMENTOS.GetItemChecked(I) Then
                lstEQUIPAMENTOS.SelectedIndex = I
                strEQUIP.Append(lstEQUIPAMENTOS.SelectedValue)
                strEQUIP.Append(", ")
            End If
        Next
        ' Drops the trailing ", ": checked ids 3 and 7 give "3, 7, " and then "3, 7". With nothing
        ' checked the string stays empty.
        If strEQUIP.Length <> 0 Then strEQUIP.Remove(strEQUIP.Length - 2, 2)

        'Busca Filtro Pessoa
        If txtPESSOA.Tag Is Nothing Then txtPESSOA.Tag = 0

        'Busca Filtro Filtro 1
        If Not lblFILTRO1.Text = "" Then
            Filtro1 = CInt(cboFILTRO1.SelectedValue.ToString)
        End If
        'Busca Filtro Filtro 2
        If Not lblFILTRO2.Text = "" Then
            Filtro2 = CInt(cboFILTRO2.SelectedValue.ToString)
        End If
        'Busca Filtro Filtro 3
        If Not lblFILTRO3.Text = "" Then
            Filtro3 = CInt(cboFILTRO3.SelectedValue.ToString)
        End If
        'Busca Filtro Filtro 4
        If Not lblFILTRO4.Text = "" Then
            Filtro4 = CInt(cboFILTRO4.SelectedValue.ToString)
        End If
        'Busca Filtro Filtro 5
        If Not lblFILTRO5.Text = "" Then
            Filtro5 = CInt(cboFILTRO5.SelectedValue.ToString)
        End If

        With filtrosRelatorio
            ' Date and times are passed as the raw mask text.
            .Data = mskDATA.Text
            .EmpresaId = cboEMPRESA.SelectedValue
            .ClassificacaoId = cboCLASSIF.SelectedValue
            .HoraInicio = mskHORA_INI.Text
            .HoraFim = mskHORA_FIM.Text
            ' Always an id here: 0 when no person is chosen, thanks to the Nothing check above.
            .PessoaId = txtPESSOA.Tag
            .FiltroTipoRegistro = cboTIPO_REGISTRO.SelectedValue
            .Equipamentos = strEQUIP.ToString
            .Filtro1Id = Filtro1
            .Filtro2Id = Filtro2
            .Filtro3Id = Filtro3
            .Filtro4Id = Filtro4
            .Filtro5Id = Filtro5
            .SomentePrimeiroAcessoDoDia = chkSOMENTE_PRIMEIRO_ACESSO_DO_DIA.Checked
        End With

        Return True
    End Function

    ''' <summary>
    ''' Binds the query result to the grid, shows the "empty" panel when there are no rows, and sets
    ''' captions, widths and hidden columns by name, so the table must contain every column named
    ''' here.
    ''' </summary>
    Private Sub AjustarColunasGrid(tabelaAcessoDiario As DataTable)

        With dgvGRADE

            .DataSource = tabelaAcessoDiario

            If .Rows.Count = 0 Then
                pnlVAZIO.Visible = True
            Else
                pnlVAZIO.Visible = False
            End If

            ' Alterando o nome das colunas 
            .Columns("nome").HeaderText = DLLSessao.TraduzPalavra("Nome")
            .Columns("nome").Width = 290

            .Columns("hora_c").HeaderText = DLLSessao.TraduzPalavra("Hora")
            ' Moves the formatted time to third position; the raw "hora" column is hidden below.
            .Columns("hora_c").DisplayIndex = 2
            .Columns("hora_c").Width = 80

            .Columns("nome_equipamento").HeaderText = DLLSessao.TraduzPalavra("Equipamento")
            .Columns("nome_equipamento").Width = 170

            .Columns("descricao").HeaderText = DLLSessao.TraduzPalavra("Descrição")
            .Columns("descricao").Width = 250

            'Ocultando as Colunas 
            .Columns("id").Visible = False
            .Columns("pessoa_id").Visible = False
            .Columns("tipo").Visible = False
            .Columns("n_identificador").Visible = False
            .Columns("filtro1").Visible = False
            .Columns("filtro2").Visible = False
            .Columns("empresa_id").Visible = False
            .Columns("n_folha").Visible = False
            .Columns("hora").Visible = False
            .Columns("negado").Visible = False

            ' Colouring is applied after binding, when the rows exist.
            PintarCelulas()
        End With

    End Sub
   
    ''' <summary>
    ''' Runs one refresh: collects filters, queries the day's accesses, fills the grid and totals,
    ''' and saves the date.
    ''' </summary>
    Private Sub CarregarDados()
        Dim relatoriosDados As New Estacionamento.Relatorios(DLLSessao)
        Dim filtros As New Estacionamento.Relatorios.FiltrosRelatorioAcessoDiario

        ' Stops with the grid unchanged when validation fails.
        If Not CarregarFiltros(filtros) Then Return

        Dim tabelaAcessoDiario = relatoriosDados.DtAcessosDiario(filtros).DataTable

        ' Total is the row count of the whole result, negated records included.
        lblTOTAL.Text = tabelaAcessoDiario.Rows.Count
        AjustarColunasGrid(tabelaAcessoDiario)

        ' Printing is enabled only once the grid has a bound table, which ProcessarImpressao
        ' reads.
        btnIMPRIMIR.Enabled = True
        Cursor.Current = Cursors.Default
        modPRINCIPAL.MsgTestaSistemaRegistrado()

        'Salva a última data pesquisada
        Try
            My.Settings.UltimaDataAcessoDiario = mskDATA.Text
            My.Settings.Save()
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Counts rows whose "negado" value is true and paints every cell of those rows red, then shows
    ''' the count in lblNEGADOS.
    ''' </summary>
    Private Sub PintarCelulas()
        Dim totalnegado As Integer

        With dgvGRADE
            'Percorre todas as rows do dbgrid
            For I As Integer = 0 To .Rows.Count - 1

                ' CBool needs a value that converts to Boolean; AjustarColunasGrid hides this
                ' column but it must be present in the data.
                If CBool(.Rows(I).Cells("negado").Value) Then        'Compara o campo de situação
                    totalnegado += 1

                    For iCol As Integer = 0 To .Columns.Count - 1      'Percorre todas as colunas do grid
                        .Rows(I).Cells(iCol).Style.ForeColor = Color.Red   'Seta a cor vermelha
                    Next
                End If
            Next
        End With

        lblNEGADOS.Text = totalnegado

    End Sub

    ''' <summary>
    ''' Fills all selection controls from the database and fixed lists, keeping each control's
    ''' earlier choice where it can be found again.
    ''' </summary>
    Private Sub EncherCombos()

        Dim objDLLConsultas As New Comum.Consultas(DLLSessao)
        Dim tabela As DataTable
        Dim Order As String
        Dim strEquip As String
        Dim restricoesUsuario As String

        Dim daoUsuario = New Comum.Usuarios(DLLSessao)

        'ENCHE COMBO DE EMPRESAS
        With cboEMPRESA
            ' The current text is saved before rebinding so the same company can be reselected
            ' afterwards.
            Order = .Text

            restricoesUsuario = daoUsuario.RetornaRestricoesEmpresas(DLLSessao.DadosUsuario.ID)
            ' Any user restriction list is appended as an "id in" clause, so only permitted
            ' companies are listed.
            If restricoesUsuario <> "" Then
                restricoesUsuario = " where id in " & restricoesUsuario
            End If

            tabela = objDLLConsultas.RetornaTabela("Select id, nome, nome as c from empresas" & restricoesUsuario & " order by nome")
            ' Adds the "Todas" row with id 0 and an empty sort key, so sorting the view on "c"
            ' puts it before every named company, at index 0.
            tabela.Rows.Add(0, DLLSessao.TraduzPalavra("Todas"), "")
            tabela.DefaultView.Sort = "c"

            .DataSource = tabela
            .DisplayMember = "nome"
            .ValueMember = "id"

            ' A non-zero trimmed length counts as True. Saved text that is no longer found gives
            ' index -1, which ConsistirDados later resets to 0.
            If Trim(Order).Length Then
                .SelectedIndex = .FindStringExact(Order)
            Else
                .SelectedIndex = 0
            End If
        End With

        'ENCHE COMBO DE CLASSIFICAÇÃO
        With cboCLASSIF
            Order = .Text

            restricoesUsuario = daoUsuario.RetornaRestricoesClassif(DLLSessao.DadosUsuario.ID)
            If restricoesUsuario <> "" Then
                restricoesUsuario = " where id in " & restricoesUsuario
            End If

            tabela = objDLLConsultas.RetornaTabela("Select id, descricao, descricao as c from classificacoes" & restricoesUsuario & " order by descricao")
            ' Same scheme as companies: "Todas" with id 0 and an empty key sorts to the top.
            tabela.Rows.Add(0, DLLSessao.TraduzPalavra("Todas"), "")
            tabela.DefaultView.Sort = "c"

            .DataSource = tabela
            .DisplayMember = "descricao"
            .ValueMember = "id"

            If Trim(Order).Length Then
                .SelectedIndex = .FindStringExact(Order)
            Else
                .SelectedIndex = 0
            End If
        End With

        'ENCHE COMBO DE EQUIPAMENTOS
        With lstEQUIPAMENTOS
            ' Records the checked ids as ",3,,7," before rebinding clears the checks; on the first
            ' load the list is empty and so is this string.
            With New Text.StringBuilder
                For I = 0 To lstEQUIPAMENTOS.Items.Count - 1
                    If lstEQUIPAMENTOS.GetItemChecked(I) Then
                        lstEQUIPAMENTOS.SelectedIndex = I
                        .Append(",")
                        .Append(lstEQUIPAMENTOS.SelectedValue)
                        .Append(",")
                    End If
                Next
                strEquip = .ToString
            End With

            restricoesUsuario = daoUsuario.RetornaRestricoesEquipamentos(DLLSessao.DadosUsuario.ID)
            If restricoesUsuario <> "" Then
                restricoesUsuario = " where id in " & restricoesUsuario
            End If
            .DataSource = objDLLConsultas.RetornaTabela("select id, descricao from equipamentos" & restricoesUsuario & " order by descricao")
            .DisplayMember = "descricao"
            .ValueMember = "id"

            For I = 0 To .Items.Count - 1
                lstEQUIPAMENTOS.SelectedIndex = I
                ' Wrapping each id in commas means id 1 does not match ",12,", so only
                ' earlier-checked ids are checked again.
                If strEquip.Contains("," & lstEQUIPAMENTOS.SelectedValue & ",") Then
                    lstEQUIPAMENTOS.SetItemChecked(I, True)
                End If
            Next
        End With

        'ENCHE COMBO DE TIPO REGISTRO
        With cboTIPO_REGISTRO

            Order = .Text

            Dim DtTemp As New DataTable

            DtTemp.Columns.Add("tipo", GetType(Byte))
            DtTemp.Columns.Add("descricao", GetType(String))
            DtTemp.Rows.Add(0, DLLSessao.TraduzPalavra("Todos"))
            DtTemp.Rows.Add(Estacionamento.EventosRegistrosEstacionamento.TipoRegistro.AcessoNegado, DLLSessao.TraduzPalavra("Negados"))
            DtTemp.Rows.Add(Estacionamento.EventosRegistrosEstacionamento.TipoRegistro.AcessoEntrada, DLLSessao.TraduzPalavra("Entradas"))
            DtTemp.Rows.Add(Estacionamento.EventosRegistrosEstacionamento.TipoRegistro.AcessoSaida, DLLSessao.TraduzPalavra("Saídas"))

            .DataSource = DtTemp
            .ValueMember = "tipo"
            .DisplayMember = "descricao"

            If Trim(Order).Length Then
                .SelectedIndex = .FindStringExact(Order)
            Else
                .SelectedIndex = 0
            End If
        End With

        'ENCHE COMBO DE FILTRO1
        If Not lblFILTRO1.Text = "" Then
            With cboFILTRO1
                Order = .Text

                tabela = objDLLConsultas.RetornaTabela("select id, descricao from filtro1 order by descricao")

                Dim row As DataRow = tabela.NewRow
                row("id") = 0
                row("descricao") = DLLSessao.TraduzPalavra("Todos")

                tabela.Rows.InsertAt(row, 0)

                .DataSource = tabela
                .DisplayMember = "descricao"
                .ValueMember = "id"

                .SelectedIndex = .FindStringExact(Order)

                If .SelectedIndex = -1 Then .SelectedIndex = 0
            End With
        End If

        'ENCHE COMBO DE FILTRO2
        If Not lblFILTRO2.Text = "" Then
            With cboFILTRO2
                Order = .Text

                tabela = objDLLConsultas.RetornaTabela("select id, descricao from filtro2 order by descricao")

                Dim row As DataRow = tabela.NewRow
                row("id") = 0
                row("descricao") = DLLSessao.TraduzPalavra("Todos")

                tabela.Rows.InsertAt(row, 0)

                .DataSource = tabela
                .DisplayMember = "descricao"
                .ValueMember = "id"

                .SelectedIndex = .FindStringExact(Order)

                If .SelectedIndex = -1 Then .SelectedIndex = 0
            End With
        End If

        'ENCHE COMBO DE FILTRO3
        If Not lblFILTRO3.Text = "" Then
            With cboFILTRO3
                Order = .Text

                tabela = objDLLConsultas.RetornaTabela("select id, descricao from filtro3 order by descricao")

                Dim row As DataRow = tabela.NewRow
                row("id") = 0
                row("descricao") = DLLSessao.TraduzPalavra("Todos")

                tabela.Rows.InsertAt(row, 0)

                .DataSource = tabela
                .DisplayMember = "descricao"
                .ValueMember = "id"

                .SelectedIndex = .FindStringExact(Order)

                If .SelectedIndex = -1 Then .SelectedIndex = 0
            End With
        End If

        'ENCHE COMBO DE FILTRO4
        If Not lblFILTRO4.Text = "" Then
            With cboFILTRO4
                Order = .Text

                tabela = objDLLConsultas.RetornaTabela("select id, descricao from filtro4 order by descricao")

                Dim row As DataRow = tabela.NewRow
                row("id") = 0
                row("descricao") = DLLSessao.TraduzPalavra("Todos")

                tabela.Rows.InsertAt(row, 0)

                .DataSource = tabela
                .DisplayMember = "descricao"
                .ValueMember = "id"

                .SelectedIndex = .FindStringExact(Order)

                If .SelectedIndex = -1 Then .SelectedIndex = 0
            End With
        End If

        'ENCHE COMBO DE FILTRO5
        If Not lblFILTRO5.Text = "" Then
            With cboFILTRO5
                Order = .Text

                tabela = objDLLConsultas.RetornaTabela("select id, descricao from filtro5 order by descricao")

                Dim row As DataRow = tabela.NewRow
                row("id") = 0
                row("descricao") = DLLSessao.TraduzPalavra("Todos")

                tabela.Rows.InsertAt(row, 0)

                .DataSource = tabela
                .DisplayMember = "descricao"
                .ValueMember = "id"

                .SelectedIndex = .FindStringExact(Order)

                If .SelectedIndex = -1 Then .SelectedIndex = 0
            End With
        End If

        'ENCHE COMBO DE ORDENAÇÃO
        With cboORDEM
            ' Index 0 sorts the attendance report by name and index 1 by the identifier field;
            ' items are appended, and this runs only from Load.
            .Items.Add(DLLSessao.TraduzPalavra("Nome"))
            .Items.Add(DLLSessao.RetornaNomeCampo("CONFIG_Nome_Pessoas_NIdentificador", "Nº Provisório"))
            .SelectedIndex = 0
        End With
    End Sub

    ''' <summary>
    ''' Builds the report subtitle: always "Data: " and the date, then " - Label: value" parts only
    ''' for filters that are set. For example, company X with entries only gives "Data: &lt;date&gt;
    ''' - Empresa: X - Somente Entradas".
    ''' </summary>
    Private Function CriarSubtitulo() As String
        Dim strSub As New Text.StringBuilder
        With strSub
            .Append(DLLSessao.TraduzPalavra("Data") & ": ")
            .Append(mskDATA.Text)

            ' Id 0 is the "Todas" row, so no company part is added for it.
            If CInt(cboEMPRESA.SelectedValue) <> 0 Then
                .Append(" - " & DLLSessao.TraduzPalavra("Empresa") & ": ")
                .Append(cboEMPRESA.Text)
            End If

            If CInt(cboCLASSIF.SelectedValue) <> 0 Then
                .Append(" - " & DLLSessao.TraduzPalavra("Classificação") & ": ")
                .Append(cboCLASSIF.Text)
            End If

            ' The time range is shown only when both times parse.
            If IsDate(mskHORA_INI.Text) And IsDate(mskHORA_FIM.Text) Then
                .Append(" - " & DLLSessao.TraduzPalavra("Hora entre") & ": ")
                .Append(mskHORA_INI.Text)
                .Append(" " & DLLSessao.TraduzPalavra("e") & " ")
                .Append(mskHORA_FIM.Text)
            End If

            If CInt(txtPESSOA.Tag) <> 0 Then
                .Append(" - " & DLLSessao.TraduzPalavra("Pessoa") & ": ")
                .Append(txtPESSOA.Text)
            End If

            Select Case CType(cboTIPO_REGISTRO.SelectedIndex, Estacionamento.EventosRegistrosEstacionamento.TipoRegistro)
                Case Estacionamento.EventosRegistrosEstacionamento.TipoRegistro.AcessoEntrada
                    .Append(" - " & DLLSessao.TraduzPalavra("Somente Entradas"))
                Case Estacionamento.EventosRegistrosEstacionamento.TipoRegistro.AcessoSaida
                    .Append(" - " & DLLSessao.TraduzPalavra("Somente Saídas"))
                Case Estacionamento.EventosRegistrosEstacionamento.TipoRegistro.AcessoNegado
                    .Append(" - " & DLLSessao.TraduzPalavra("Somente Negados"))
            End Select

            If cboFILTRO1.SelectedIndex > 0 Then
                .Append(" - ")
                .Append(lblFILTRO1.Text)
                .Append(": ")
                .Append(cboFILTRO1.Text)
            End If

            If cboFILTRO2.SelectedIndex > 0 Then
                .Append(" - ")
                .Append(lblFILTRO2.Text)
                .Append(": ")
                .Append(cboFILTRO2.Text)
            End If

            If cboFILTRO3.SelectedIndex > 0 Then
                .Append(" - ")
                .Append(lblFILTRO3.Text)
                .Append(": ")
                .Append(cboFILTRO3.Text)
            End If

            If cboFILTRO4.SelectedIndex > 0 Then
                .Append(" - ")
                .Append(lblFILTRO4.Text)
                .Append(": ")
                .Append(cboFILTRO4.Text)
            End If

            If cboFILTRO5.SelectedIndex > 0 Then
                .Append(" - ")
                .Append(lblFILTRO5.Text)
                .Append(": ")
                .Append(cboFILTRO5.Text)
            End If

        End With
        Return strSub.ToString
    End Function

    ''' <summary>
    ''' Builds and previews a report from the table bound to the grid: the listing uses it as is,
    ''' while the attendance report gets it reprocessed by DtAcessosDiarioRelPresenca.
    ''' </summary>
    Private Sub ProcessarImpressao()
        Dim relatorios As New Estacionamento.Relatorios(DLLSessao)
        Dim tabela As DataTable
        Dim relatorio As New Stimulsoft.Report.StiReport
        Dim Logo As Image = Nothing

        If optLISTAGEM.Checked Then
            ' In listing mode the grid's own table is printed, so the order follows whatever sort
            ' its default view already has, such as one set by a grid header click.
            tabela = dgvGRADE.DataSource
            If chkPAISAGEM.Checked Then
                relatorio.Load(My.Resources.rel_acessos_diario_listagem_paisagem)
                ' Only the landscape layout receives the headings for filters 1 and 2 and the
                ' identifier field.
                relatorio.Dictionary.Variables("filtro1").Value = lblFILTRO1.Text.ToUpper
                relatorio.Dictionary.Variables("filtro2").Value = lblFILTRO2.Text.ToUpper
                relatorio.Dictionary.Variables("NomeNIdentificador").Value = DLLSessao.RetornaNomeCampo("CONFIG_Nome_Pessoas_NIdentificador", "Nº Provisório").ToUpper
            Else
                relatorio.Load(My.Resources.rel_acessos_diario_listagem)
            End If
            relatorio.Dictionary.Variables("n_folha").Value = DLLSessao.RetornaNomeCampo("CONFIG_Nome_Pessoas_NFolha", "Nº Provisório")
            ' The logo comes from the company of the first row; with no rows, company id 1 is
            ' used.
            If tabela.Rows.Count > 0 Then
                Logo = New Estacionamento.Empresas(DLLSessao, False).RetornaLogo(tabela.Rows(0).Item("empresa_id"))
            Else
                Logo = New Estacionamento.Empresas(DLLSessao, False).RetornaLogo(1)
            End If
        Else
            ' A copy of the grid table is passed, so changes made while building the attendance
            ' data do not reach the table the grid shows.
            Dim Dados = relatorios.DtAcessosDiarioRelPresenca(dgvGRADE.DataSource.Copy, chkTOTAIS.Checked, chkINCOMPLETOS.Checked)
            tabela = Dados.DataTable
            Logo = Dados.Logo

            relatorio.Load(My.Resources.rel_acessos_diario_presencas)
            relatorio.Dictionary.Variables("NomeNIdentificador").Value = DLLSessao.RetornaNomeCampo("CONFIG_Nome_Pessoas_NIdentificador", "Nº Provisório").ToUpper

            ' The page header is taken as the first component of the first page of the attendance
            ' template; with totals or incomplete-only, the four named text boxes in it are
            ' hidden.
            Dim CabecCols As Stimulsoft.Report.Components.StiPageHeaderBand = relatorio.Pages(0).Components.Item(0)
            If (chkTOTAIS.Checked Or chkINCOMPLETOS.Checked) Then
                CabecCols.Components.Item("Texto7").Enabled = False
                CabecCols.Components.Item("Texto6").Enabled = False
                CabecCols.Components.Item("Texto12").Enabled = False
                CabecCols.Components.Item("Texto14").Enabled = False

            End If
            'ordena relatorio
            If cboORDEM.SelectedIndex = 0 Then
                ' Sorts through the default view; ToTable below turns the sorted view into the
                ' table registered with the report.
                tabela.DefaultView.Sort = "nome"
            Else
                tabela.DefaultView.Sort = "n_identificador"
            End If
        End If

        With relatorio

            ' Registers the data under "datatable", then synchronises the dictionary and sets the
            ' first data source's name and alias to match what the templates refer to.
            .RegData("datatable", tabela.DefaultView.ToTable)
            .Dictionary.Synchronize()
            .Dictionary.DataSources(0).Name = "datatable"
            .Dictionary.DataSources(0).Alias = "datatable"

            .Dictionary.Variables("subtitulo").Value = CriarSubtitulo()
            ' General report setup receives the logo, the application path and title, and whether
            ' the system is unregistered.
            Comum.modPUBLICO.ConfiguraRelatorio(relatorio, Logo, DLLSessao.CaminhoApp, My.Application.Info.Title, Not DLLSessao.EhSistemaRegistrado)

            If optREL_PRESENCA.Checked Then
                ' In attendance mode the total column is headed "ÚLTIMO REGISTRO" when only
                ' incomplete records are shown, otherwise "TOTAL".
                If chkINCOMPLETOS.Checked Then
                    .Dictionary.Variables("nome_campo_total").Value = DLLSessao.TraduzPalavra("ÚLTIMO REGISTRO").ToUpper
                Else
                    .Dictionary.Variables("nome_campo_total").Value = DLLSessao.TraduzPalavra("TOTAL").ToUpper
                End If
            End If

            ' Translation runs after every variable and component change, just before the preview
            ' opens.
            Comum.modPUBLICO.TraduzRelatorio(relatorio, DLLSessao)
            .Show()
        End With

        modPRINCIPAL.MsgTestaSistemaRegistrado()
    End Sub

#End Region

End Class
