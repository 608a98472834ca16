' Lets the user set the filters for the extra-releases report, checks them, and shows the report
' in a print preview. The Load event translates the form and fills the combos. One calendar
' control fills both date fields, and its Tag records which field it is editing. A person search
' stores the chosen id in the person text box's Tag. btnOK_Click checks the dates, builds the
' filter object and a subtitle string, gets the data from Relatorios, binds it to a portrait or
' landscape Stimulsoft template, and shows the preview.
Imports Galnelia.Estacionamento
Imports Stimulsoft.Report
Imports System.Text

Public Class frmREL_LIBERACOES_EXTRAS

    Private Sub AjustarTela()
        Me.Location = New Point(30, 30)
        DLLSessao.TraduzTela(Me, ToolTip, False, False)
    End Sub

    ''' <summary>
    ''' Returns an empty string when the inputs are acceptable, or a translated message after moving
    ''' focus to the bad field. The checks run in order and stop at the first failure, so the user
    ''' sees one problem at a time.
    ''' </summary>
    Private Function ConsistirDados() As String

        ' An untouched mask shows only its placeholder characters, so this catches an empty field.
        ' A partly typed date passes this check and is caught by IsDate below.
        If mskDATA_INI.Text = "__/__/____" Then
            mskDATA_INI.Focus()
            Return DLLSessao.TraduzPalavra("Preencha a data inicial corretamente", False, False)
        End If

        If mskDATA_FIM.Text = "__/__/____" Then
            mskDATA_FIM.Focus()
            Return DLLSessao.TraduzPalavra("Preencha a data final corretamente", False, False)
        End If

        If Not (IsDate(mskDATA_INI.Text)) Then
            mskDATA_INI.Focus()
            Return DLLSessao.TraduzPalavra("A data inicial é inválida", False, False)
        End If

        If Not (IsDate(mskDATA_FIM.Text)) Then
            mskDATA_FIM.Focus()
            Return DLLSessao.TraduzPalavra("A data final é inválida", False, False)
        End If

        ' A start date later than the end date fails here. Equal dates pass, which allows a
        ' single-day report.
        If CDate(mskDATA_INI.Text) > CDate(mskDATA_FIM.Text) Then
            mskDATA_INI.Focus()
            Return DLLSessao.TraduzPalavra("A data inicial deve ser menor que a data final", False, False)
        End If

        Return ""

    End Function

    Private Sub EncherCombos()
        Dim objcon As New Galnelia.Comum.Consultas(DLLSessao)
        Dim strSelected As String
        Dim dtView As DataView

        Dim objUsu As New Galnelia.Comum.Usuarios(DLLSessao)
        ' The returned text is placed in the SQL directly after "in", so it must already be in the
        ' list form that clause accepts. An empty or null result means the user sees every
        ' classification.
        Dim sRestricoes = objUsu.RetornaRestricoesClassif(DLLSessao.DadosUsuario.ID)
        If Not String.IsNullOrEmpty(sRestricoes) Then
            sRestricoes = " where id in " & sRestricoes
        Else
            sRestricoes = ""
        End If

        With Me.cboCLASSIFICACAO
            ' The current text is saved so that the same entry can be selected again after the
            ' data source is replaced.
            strSelected = .Text
            .DataSource = objcon.RetornaTabela("SELECT id, descricao, 1 AS ordem FROM classificacoes" & sRestricoes & " ORDER BY descricao", 0, False)
            ' Adds the "all" entry with id 0 and ordem 0. btnOK_Click treats a selected value of
            ' "0" as no classification filter in the subtitle.
            DirectCast(.DataSource, DataTable).Rows.Add(New Object() {0, DLLSessao.TraduzPalavra("Todas", False, False), 0})
            dtView = DirectCast(.DataSource, DataTable).DefaultView
            ' Binding to the table uses its DefaultView, so this sort puts the added row
            ' (ordem 0) first and keeps the others in descricao order.
            dtView.Sort = "ordem, descricao"
            .DisplayMember = "descricao"
            .ValueMember = "id"
            .SelectedIndex = .FindStringExact(strSelected)
            ' If the earlier text is not found, the first item is selected. After the sort, that
            ' is the "all" row.
            If .SelectedIndex = -1 And .Items.Count <> 0 Then .SelectedIndex = 0
        End With

        Me.cboORIENTACAO.Items.Add(DLLSessao.TraduzPalavra("Retrato", False, False))
        Me.cboORIENTACAO.Items.Add(DLLSessao.TraduzPalavra("Paisagem", False, False))
        Me.cboORIENTACAO.SelectedIndex = 0

        ' The order of these items matters: btnOK_Click sends the selected index as TipoData, so 0
        ' means the initial date and 1 means the final date.
        Me.cboDATA.Items.Add(DLLSessao.TraduzPalavra("Data Inicial", True, False))
        Me.cboDATA.Items.Add(DLLSessao.TraduzPalavra("Data Final", True, False))
        Me.cboDATA.SelectedIndex = 0

        objcon = Nothing

    End Sub

    Private Sub btnPROCURAR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPROCURAR.Click
        Dim objcon As New Galnelia.Comum.Consultas(DLLSessao)
        Dim objtab As New DataTable
        Dim intPessoaId As Integer

        intPessoaId = AbrePessoasProcura(0, False)

        ' Nothing for an Integer is 0, so a search that returns id 0 counts as no selection.
        If intPessoaId <> Nothing Then
            objtab = objcon.RetornaTabela("SELECT nome FROM pessoas WHERE id = " & intPessoaId, 0, False)

            If objtab.Rows.Count > 0 Then
                ' The id goes in the Tag and the name in the text. btnOK_Click reads the Tag to
                ' filter and uses the text for the subtitle.
                txtN_IDENTIFICADOR.Tag = intPessoaId
                txtN_IDENTIFICADOR.Text = objtab.Rows.Item(0).Item("nome").ToString
            End If
            objtab.Dispose()
        End If
        objcon = Nothing

    End Sub

    Private Sub btnDATA_INI_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDATA_INI.Click
        ' The same calendar serves both date fields. Its Tag tells mc_DateSelected which field to
        ' write to.
        mc.Location = New System.Drawing.Point(185, 35)
        If (IsDate(Me.mskDATA_INI.Text)) Then Me.mc.SetDate(CDate(Me.mskDATA_INI.Text))
        Me.mc.BringToFront()
        Me.mc.Tag = "ini"
        Me.mc.Visible = True
    End Sub

    Private Sub btnDATA_FIM_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDATA_FIM.Click
        mc.Location = New System.Drawing.Point(185, 35)
        If (IsDate(Me.mskDATA_FIM.Text)) Then Me.mc.SetDate(CDate(Me.mskDATA_FIM.Text))
        Me.mc.BringToFront()
        Me.mc.Tag = "fim"
        Me.mc.Visible = True
    End Sub

    Private Sub mc_DateSelected(ByVal sender As Object, ByVal e As System.Windows.Forms.DateRangeEventArgs) Handles mc.DateSelected
        Select Case mc.Tag.ToString
            ' This format matches the dd/mm/yyyy shape of the masked date fields.
            Case "ini" : Me.mskDATA_INI.Text = mc.SelectionStart.ToString("dd/MM/yyyy")
            Case "fim" : Me.mskDATA_FIM.Text = mc.SelectionStart.ToString("dd/MM/yyyy")
        End Select
        Me.mc.Visible = False
    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click

        Dim objRel As New Relatorios(DLLSessao)
        Dim strMsg As String
        Dim objRetorno As Relatorios.stuRELATORIO
        Dim objPeriodoSub As Relatorios.FiltrosRelatorioLiberacoesExtras
        Dim myReport As StiReport
        Dim sbSubtitulo As StringBuilder

        System.Windows.Forms.Cursor.Current = Cursors.WaitCursor
        strMsg = ConsistirDados()

        ' Nothing is queried or shown unless ConsistirDados returned no message.
        If strMsg.Trim.Length = 0 Then
            sbSubtitulo = New StringBuilder()

            objPeriodoSub = New Relatorios.FiltrosRelatorioLiberacoesExtras()

            With objPeriodoSub

                If mskDATA_INI.Text <> "__/__/____" And mskDATA_FIM.Text <> "__/__/____" Then
                    .DataInicial = CDate(mskDATA_INI.Text)
                    .DataFinal = CDate(mskDATA_FIM.Text)
                    ' The index follows the item order set in EncherCombos.
                    .TipoData = cboDATA.SelectedIndex

                    ' The subtitle is built up piece by piece, with " . " between pieces, for
                    ' example "Data Inicial <ini> até <fim> . Classificação = X . Pessoa = Y".
                    With sbSubtitulo
                        If .ToString.Length > 0 Then
                            .Append(" . ")
                        End If
                        .Append(cboDATA.Text)
                        .Append(" ")
                        .Append(mskDATA_INI.Text)
                        .Append(" " & DLLSessao.TraduzPalavra("até", False, False) & " ")
                        .Append(mskDATA_FIM.Text)
                    End With
                Else
                    .DataInicial = Nothing
                    .DataFinal = Nothing
                End If

                ' The "all" row gives 0 here. Other rows give the classification id from the
                ' table.
                .ClassificacaoId = CInt(cboCLASSIFICACAO.SelectedValue.ToString)

                If cboCLASSIFICACAO.SelectedValue.ToString <> "0" Then

                    With sbSubtitulo
                        If .ToString.Length > 0 Then .Append(" . ")
                        .Append(DLLSessao.TraduzPalavra("Classificação", False, False) & " = ")
                        .Append(cboCLASSIFICACAO.Text)
                    End With

                End If

                ' btnREMOVER_PESSOA_Click sets the Tag to "", which is not numeric, so PessoaId is
                ' then left at its default.
                If IsNumeric(txtN_IDENTIFICADOR.Tag) Then
                    .PessoaId = CType(txtN_IDENTIFICADOR.Tag, Integer)
                End If

                If txtN_IDENTIFICADOR.Text.Trim.Length > 0 Then

                    With sbSubtitulo
                        If .ToString.Length > 0 Then .Append(" . ")
                        .Append(DLLSessao.TraduzPalavra("Pessoa", False, False) & " = ")
                        .Append(txtN_IDENTIFICADOR.Text)
                    End With

                End If
            End With

            objRetorno = objRel.DtRelLiberacoesExtras(objPeriodoSub)

            myReport = New StiReport

            If cboORIENTACAO.SelectedIndex = 0 Then
                ' The orientation combo picks one of two embedded templates. Both must define the
                ' "Subtitulo" variable and a data source at index 0.
                myReport.Load(My.Resources.rel_liberacoes_extras)
            Else
                myReport.Load(My.Resources.rel_liberacoes_extras_paisagem)
            End If

            myReport.RegData("datatable", objRetorno.DataTable)
            ' Renaming the template's first data source to the registered name, then
            ' synchronizing, connects the template fields to the table supplied by RegData.
            myReport.Dictionary.DataSources.Item(0).Name = "datatable"
            myReport.Dictionary.DataSources.Item(0).Alias = "datatable"
            myReport.Dictionary.Synchronize()
            myReport.Dictionary.Variables("Subtitulo").Value = sbSubtitulo.ToString

            Galnelia.Comum.modPUBLICO.ConfiguraRelatorio(myReport, objRetorno.Logo, DLLSessao.CaminhoApp, NomePrograma, False)

            Galnelia.Comum.modPUBLICO.TraduzRelatorio(myReport, DLLSessao)

            ' The wait cursor is reset before the preview opens, so it does not stay active while
            ' the user views the report.
            System.Windows.Forms.Cursor.Current = Cursors.Default

            ' The preview opens as a dialog, so the Dispose below runs only after the user closes
            ' it.
            myReport.Show(True)

            myReport.Dispose()
            myReport = Nothing

        Else
            System.Windows.Forms.Cursor.Current = Cursors.Default
            ' The message text was already translated by ConsistirDados.
            MsgBox(strMsg, MsgBoxStyle.Exclamation)
        End If

    End Sub

    Private Sub btnCANCELAR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCANCELAR.Click
        Me.Close()
    End Sub

    Private Sub frmREL_LIBERACOES_EXTRAS_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Call AjustarTela()
        ' Translation runs first. The combo items are translated one by one as they are added.
        Call EncherCombos()
    End Sub

    Private Sub btnREMOVER_PESSOA_Click(sender As Object, e As EventArgs) Handles btnREMOVER_PESSOA.Click
        txtN_IDENTIFICADOR.Text = ""
        ' Clearing the Tag as well as the text stops the next report from filtering by the removed
        ' person.
        txtN_IDENTIFICADOR.Tag = ""
    End Sub

    Private Sub btnHELP_Click(sender As Object, e As EventArgs) Handles btnHELP.Click
        DLLSessao.AbrirAjudaEspecifica("rel_liberacoes_extras.html")
    End Sub
End Class
