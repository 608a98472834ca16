' A form that collects a date range, a classification, an optional person and a date-type choice,
' checks them and shows a Stimulsoft report filled by Relatorios.DtRelBloqueiosExtras. On load,
' AjustarTela runs before EncherCombos. btnOK only builds FiltrosRelatorioBloqueiosExtras after
' ConsistirDados returns an empty string. The month calendar mc is shared by both date buttons,
' and its Tag records which masked box gets the picked date. The chosen person's id is kept in
' txtNOME.Tag, which btnREMOVER_PESSOA clears.
Imports Galnelia.Comum
Imports Galnelia.Estacionamento
Imports Galnelia.Estacionamento.Relatorios
Imports Galnelia.Comum.modPUBLICO

Public Class frmREL_BLOQUEIOS_EXTRAS

    Private Sub AjustarTela()

        Me.Location = New System.Drawing.Point(30, 30)

        Call DLLSessao.TraduzTela(Me, ToolTip)

    End Sub


    ''' <summary>
    ''' Returns an empty string when the input is acceptable; otherwise it focuses the offending box
    ''' and returns a translated message. Checks run in order: blank mask ("__/__/____"), then
    ''' parseability, then ordering. Equal dates pass, because only a start date strictly after the
    ''' end date is rejected.
    ''' </summary>
    Private Function ConsistirDados() As String

        If Me.mskDATA_INI.Text = "__/__/____" Then

            mskDATA_INI.Focus()
            Return DLLSessao.TraduzPalavra("Preencha a data inicial")

        End If

        If Me.mskDATA_FIM.Text = "__/__/____" Then

            mskDATA_FIM.Focus()
            Return DLLSessao.TraduzPalavra("Preencha a data final")

        End If

        If Not IsDate(Me.mskDATA_INI.Text) Then

            mskDATA_INI.Focus()
            Return DLLSessao.TraduzPalavra("Data inicial inválida")

        End If

        If Not IsDate(Me.mskDATA_FIM.Text) Then

            mskDATA_FIM.Focus()
            Return DLLSessao.TraduzPalavra("Data final inválida")

        End If

        If CDate(Me.mskDATA_INI.Text) > CDate(Me.mskDATA_FIM.Text) Then

            mskDATA_INI.Focus()
            Return DLLSessao.TraduzPalavra("A data inicial deve ser menor que a data final")

        End If

        Return ""

    End Function

    Private Sub EncherCombos()

        Dim Consl As New Consultas(DLLSessao)

        Dim Usuarios As New Comum.Usuarios(DLLSessao)
        Dim Restricoes As String = Usuarios.RetornaRestricoesClassif(DLLSessao.DadosUsuario.ID)

        ' Preenchendo o combo de CLASSIFICAO'S

        If Not String.IsNullOrEmpty(Restricoes) Then
            ' An empty restriction leaves the query without a WHERE clause, so every
            ' classification is listed.
            Restricoes = " where id in " & Restricoes
        End If

        With cboCLASSIFICACAO

            ' The current text is saved so that a refill reselects the same entry by exact match.
            ' If no match is found, index 0 is used, which is the "Todas" row with id 0.
            Dim Nome As String = .Text
            .DataSource = Consl.RetornaTabela("SELECT id, descricao, 1 AS ordem FROM classificacoes" & Restricoes & " ORDER BY descricao")
            ' The ordem column is 1 for every classification, so sorting on it puts this "Todas" row
            ' (ordem 0) first while keeping the query's order by descricao for the rest.
            CType(.DataSource, DataTable).Rows.Add(0, DLLSessao.TraduzPalavra("Todas"), 0)
            CType(.DataSource, DataTable).DefaultView.Sort = "ordem"
            .DisplayMember = "descricao"
            .ValueMember = "id"
            .SelectedIndex = .FindStringExact(Nome)

            ' Selecionando o primeiro item

            If .SelectedIndex = -1 And .Items.Count <> 0 Then
                .SelectedIndex = 0
            End If

        End With

        ' The position of each entry is what reaches the report as TipoData, so reordering these
        ' lines changes the filter sent.
        Me.cboTIPO.Items.Add(DLLSessao.TraduzPalavra("Data Inicial", True))
        Me.cboTIPO.Items.Add(DLLSessao.TraduzPalavra("Data Final", True))
        Me.cboTIPO.Items.Add(DLLSessao.TraduzPalavra("A partir de", True))
        Me.cboTIPO.SelectedIndex = 0

    End Sub

    Private Sub btnPROCURAR_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnPROCURAR.Click

        Dim Consl As New Consultas(DLLSessao)
        Dim Pessoas As New DataTable
        ' A result of 0 is treated as no selection and leaves the current person untouched.
        Dim PessoaId As Integer = AbrePessoasProcura()

        If PessoaId <> 0 Then

            Pessoas = Consl.RetornaTabela("SELECT nome FROM pessoas WHERE id = " & PessoaId)

            If Pessoas.Rows.Count > 0 Then

                ' The id is kept in Tag so btnOK can pass it to the filter, while the visible text
                ' is the name read back from pessoas.
                Me.txtNOME.Tag = PessoaId
                Me.txtNOME.Text = Pessoas.Rows(0)!nome.ToString

            End If

            Pessoas.Dispose()


        End If
    End Sub

    Private Sub btnDATA_INI_Click(sender As Object, e As EventArgs) Handles btnDATA_INI.Click
        mc.Location = New Point(175, 52)
        If IsDate(mskDATA_INI.Text) Then mc.SetDate(CDate(mskDATA_INI.Text))
        mc.BringToFront()
        ' mc_DateSelected reads this Tag to decide which masked box receives the date; the other
        ' button sets "fim".
        mc.Tag = "ini"
        mc.Visible = True
    End Sub

    Private Sub btnDATA_FIM_Click(sender As Object, e As EventArgs) Handles btnDATA_FIM.Click
        mc.Location = New Point(141, 52)
        If IsDate(mskDATA_FIM.Text) Then mc.SetDate(CDate(mskDATA_FIM.Text))
        mc.BringToFront()
        mc.Tag = "fim"
        mc.Visible = True
    End Sub

    Private Sub mc_DateSelected(sender As Object, e As DateRangeEventArgs) Handles mc.DateSelected
        Select Case mc.Tag.ToString
            Case "ini"
                ' The dd/MM/yyyy format fits the masked box, so ConsistirDados and CDate can read
                ' it back.
                mskDATA_INI.Text = mc.SelectionStart.ToString("dd/MM/yyyy")
            Case "fim"
                mskDATA_FIM.Text = mc.SelectionStart.ToString("dd/MM/yyyy")
        End Select

        mc.Visible = False
    End Sub

    Private Sub btnOK_Click(sender As Object, e As EventArgs) Handles btnOK.Click

        Cursor.Current = Cursors.WaitCursor

        Dim Msg As String = ConsistirDados()
        If Msg.Trim.Length > 0 Then

            ' The cursor is restored before the message box so the user is not left with a wait
            ' cursor.
            Cursor.Current = Cursors.Default
            MsgBox(Msg, MsgBoxStyle.Exclamation)
            Exit Sub

        End If

        Dim Filtros As New FiltrosRelatorioBloqueiosExtras

        With Filtros

            If IsDate(mskDATA_INI.Text) Then .DataInicial = CDate(mskDATA_INI.Text)
            If IsDate(mskDATA_FIM.Text) Then .DataFinal = CDate(mskDATA_FIM.Text)
            ' SelectedValue comes from the id column, so choosing "Todas" sends "0".
            .ClassificacaoId = cboCLASSIFICACAO.SelectedValue.ToString
            .ClassificacaoNome = cboCLASSIFICACAO.Text
            ' After btnREMOVER_PESSOA the Tag is "", which fails IsNumeric, so the person fields
            ' are left unset.
            If IsNumeric(txtNOME.Tag) Then
                .PessoaId = txtNOME.Tag
                .PessoaNome = txtNOME.Text
            End If
            .TipoData = cboTIPO.SelectedIndex

        End With

        Dim Rel As New Stimulsoft.Report.StiReport
        ' The template comes from the resources; DtRelBloqueiosExtras then fills it from the
        ' filters before it is configured and translated. Show(True) opens the viewer as a dialog,
        ' so Dispose runs only after it closes.
        Rel.Load(My.Resources.rel_bloqueios_extras)

        Dim RText As New Relatorios(DLLSessao)
        RText.DtRelBloqueiosExtras(Filtros, Rel)

        ConfiguraRelatorio(Rel, Nothing, DLLSessao.CaminhoApp, NomePrograma)

        TraduzRelatorio(Rel, DLLSessao)

        Rel.Show(True)
        Rel.Dispose()

        Cursor.Current = Cursors.Default

    End Sub

    Private Sub btnCANCELAR_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnCANCELAR.Click
        Me.Close()
    End Sub

    Private Sub frmREL_BLOQUEIOS_EXTRAS_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        AjustarTela()
        EncherCombos()
    End Sub

    Private Sub btnREMOVER_PESSOA_Click(sender As Object, e As EventArgs) Handles btnREMOVER_PESSOA.Click

        txtNOME.Text = ""
        ' Clearing Tag to "" rather than 0 is what makes btnOK skip the person filter.
        txtNOME.Tag = ""

    End Sub

    Private Sub btnHELP_Click(sender As Object, e As EventArgs) Handles btnHELP.Click
        DLLSessao.AbrirAjudaEspecifica("rel_bloqueios_extras.html")
    End Sub
End Class
