' Collects filters for a cheque report and shows the report built from them. There is one date
' range whose meaning comes from the cboVENC_PAG choice, an optional "Bom Para" date range, a
' person, a bank and a cheque number. Four date buttons share the one mc control: each button
' moves it, stores its own name in mc.Tag and shows it, and mc_DateSelected uses that Tag to
' decide which masked box gets the chosen date. btnOK_Click first runs ConsisteDados, which checks
' the masked boxes and hands the parsed dates back through ByRef parameters. It then passes every
' filter to DtRelCheques and fills the Stimulsoft layout with the returned data.
Imports Galnelia.ControlsNet
Imports Galnelia.Comum
Imports Galnelia.Comum.modPUBLICO
Imports Galnelia.Estacionamento.Relatorios
Imports Stimulsoft.Report

Public Class frmREL_CHEQUES

    ''' <summary>
    ''' Translates the screen before EncheCombos runs, so the combo captions added there are already
    ''' translated and are not overwritten.
    ''' </summary>
    Private Sub frmREL_CHEQUES_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Location = New Point(10, 10)

        Call modPRINCIPAL.DLLSessao.TraduzTela(Me, ToolTip1)
        Call EncheCombos()
    End Sub

    ''' <summary>
    ''' The order of items in cboVENC_PAG matters: index 0 (Vencimento) and index 1 (Pagamento) are
    ''' passed as numbers to DtRelCheques and also choose the wording of the ConsisteDados messages.
    ''' </summary>
    Private Sub EncheCombos()
        Dim objCons As New Galnelia.Comum.Consultas(DLLSessao)
        Dim TabelaTemp As DataTable
        Dim LinhaNova As DataRow

        Me.cboVENC_PAG.Items.Add(modPRINCIPAL.DLLSessao.TraduzPalavra("Vencimento", False))
        Me.cboVENC_PAG.Items.Add(modPRINCIPAL.DLLSessao.TraduzPalavra("Pagamento", False))
        Me.cboVENC_PAG.SelectedIndex = 0

        TabelaTemp = objCons.RetornaTabela("SELECT id, descricao FROM bancos ORDER BY descricao")

        ' Adds a row with id 0 at the top of the bank list so the default choice sends 0 as
        ' SelectedValue, meaning no bank filter, to the report query.
        LinhaNova = TabelaTemp.NewRow
        LinhaNova("id") = 0
        LinhaNova("descricao") = modPRINCIPAL.DLLSessao.TraduzPalavra("Todos", False)
        TabelaTemp.Rows.InsertAt(LinhaNova, 0)

        Me.cboBANCO.DataSource = TabelaTemp
        Me.cboBANCO.DisplayMember = "descricao"
        Me.cboBANCO.ValueMember = "id"
        Me.cboBANCO.SelectedIndex = 0
    End Sub

    ''' <summary>
    ''' The four date buttons differ only in where mc is placed and which name goes into mc.Tag. A
    ''' new date button needs a matching Case in mc_DateSelected, or the date picked for it is
    ''' dropped.
    ''' </summary>
    Private Sub btnDATA_VENC_PAG_INI_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDATA_VENC_PAG_INI.Click
        mc.Top = 21
        mc.Left = 259
        mc.Tag = "btnDATA_VENC_PAG_INI"
        ' Sets mc to the date already typed in the box only when that text parses, so a blank or
        ' partly filled mask leaves mc on whatever date it showed before.
        If IsDate(mskDATA_VENC_PAG_INI.Text) Then mc.SetDate(CDate(mskDATA_VENC_PAG_INI.Text))
        mc.BringToFront()
        mc.Visible = True
    End Sub

    Private Sub btnDATA_VENC_PAG_FIM_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDATA_VENC_PAG_FIM.Click
        mc.Top = 21
        mc.Left = 200
        mc.Tag = "btnDATA_VENC_PAG_FIM"
        If IsDate(mskDATA_VENC_PAG_FIM.Text) Then mc.SetDate(CDate(mskDATA_VENC_PAG_FIM.Text))
        mc.BringToFront()
        mc.Visible = True
    End Sub

    Private Sub btnDATA_BOM_PARA_INI_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDATA_BOM_PARA_INI.Click
        mc.Top = 15
        mc.Left = 259
        mc.Tag = "btnDATA_BOM_PARA_INI"
        If IsDate(mskDATA_BOM_PARA_INI.Text) Then mc.SetDate(CDate(mskDATA_BOM_PARA_INI.Text))
        mc.BringToFront()
        mc.Visible = True
    End Sub

    Private Sub btnDATA_BOM_PARA_FIM_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDATA_BOM_PARA_FIM.Click
        mc.Top = 15
        mc.Left = 200
        mc.Tag = "btnDATA_BOM_PARA_FIM"
        If IsDate(mskDATA_BOM_PARA_FIM.Text) Then mc.SetDate(CDate(mskDATA_BOM_PARA_FIM.Text))
        mc.BringToFront()
        mc.Visible = True
    End Sub

    ''' <summary>
    ''' Writes the date in dd/MM/yyyy so it fills the masked box in the same layout it expects. An
    ''' unknown Tag changes no box, but mc is still hidden.
    ''' </summary>
    Private Sub mc_DateSelected(ByVal sender As Object, ByVal e As System.Windows.Forms.DateRangeEventArgs) Handles mc.DateSelected
        Select Case CStr(mc.Tag)
            Case "btnDATA_VENC_PAG_INI"
                mskDATA_VENC_PAG_INI.Text = mc.SelectionStart.ToString("dd/MM/yyyy")
            Case "btnDATA_VENC_PAG_FIM"
                mskDATA_VENC_PAG_FIM.Text = mc.SelectionStart.ToString("dd/MM/yyyy")

            Case "btnDATA_BOM_PARA_INI"
                mskDATA_BOM_PARA_INI.Text = mc.SelectionStart.ToString("dd/MM/yyyy")
            Case "btnDATA_BOM_PARA_FIM"
                mskDATA_BOM_PARA_FIM.Text = mc.SelectionStart.ToString("dd/MM/yyyy")
        End Select
        mc.Visible = False
    End Sub

    Private Sub btnPROCURA_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPROCURA.Click
        Dim PesNumero As Integer

        ' A return of 0 is treated as no choice, so the person already shown stays as it is.
        PesNumero = AbrePessoasProcura()
        If PesNumero <> 0 Then
            Dim objPes As New Galnelia.Estacionamento.Pessoas(DLLSessao)
            ' The person's number is kept in Tag, and btnOK_Click sends that value to the report.
            ' The text box only shows the name.
            txtPESSOA.Tag = PesNumero
            txtPESSOA.Text = objPes.RetornaNome(PesNumero)
        End If
    End Sub

    Private Sub btnPESSOA_LIMPAR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPESSOA_LIMPAR.Click
        ' Puts Tag back to 0, the same value the search treats as no choice.
        txtPESSOA.Tag = 0
        txtPESSOA.Text = String.Empty
    End Sub

    ''' <summary>
    ''' Returns False after showing a message and focusing the box at fault. When a range is left
    ''' fully blank, its two ByRef dates are not assigned, so the caller's Date locals keep their
    ''' default value.
    ''' </summary>
    Private Function ConsisteDados(ByRef dataIniVencOuPag As Date, ByRef dataFimVencOuPag As Date, ByRef dataIniBomPara As Date, ByRef dataFimBomPara As Date) As Boolean
        Dim msgVencPag As String = IIf(Me.cboVENC_PAG.SelectedIndex = 0, "Vencimento", "Pagamento")

        ' "__/__/____" is the text of an unfilled mask. The check needs at least one of the four
        ' boxes to be filled, yet the message always names the first date of the first range.
        If Me.mskDATA_VENC_PAG_INI.Text = "__/__/____" And
           Me.mskDATA_VENC_PAG_FIM.Text = "__/__/____" And
           Me.mskDATA_BOM_PARA_INI.Text = "__/__/____" And
           Me.mskDATA_BOM_PARA_FIM.Text = "__/__/____" Then

            Call modPRINCIPAL.MsgBox(modPRINCIPAL.DLLSessao.TraduzPalavra("Você deve preencher a data de " & msgVencPag & " inicial corretamente"), MsgBoxStyle.Exclamation)
            mskDATA_VENC_PAG_INI.Focus()
            Return False
        End If

        ' Filling either end of a range means both ends must be valid. A start on the 10th with a
        ' blank end fails at the end check.
        If Me.mskDATA_VENC_PAG_INI.Text <> "__/__/____" Or Me.mskDATA_VENC_PAG_FIM.Text <> "__/__/____" Then

            If Not IsDate(Me.mskDATA_VENC_PAG_INI.Text) OrElse Not TestaPeriodoSmallDate(CDate(Me.mskDATA_VENC_PAG_INI.Text)) Then
                Call modPRINCIPAL.MsgBox(modPRINCIPAL.DLLSessao.TraduzPalavra("Você deve preencher a data de " & msgVencPag & " inicial corretamente"), MsgBoxStyle.Exclamation)
                mskDATA_VENC_PAG_INI.Focus()
                Return False
            Else
                dataIniVencOuPag = CDate(Me.mskDATA_VENC_PAG_INI.Text)
            End If

            If Not IsDate(Me.mskDATA_VENC_PAG_FIM.Text) OrElse Not TestaPeriodoSmallDate(CDate(Me.mskDATA_VENC_PAG_FIM.Text)) Then
                Call modPRINCIPAL.MsgBox(modPRINCIPAL.DLLSessao.TraduzPalavra("Você deve preencher a data de " & msgVencPag & " final corretamente"), MsgBoxStyle.Exclamation)
                mskDATA_VENC_PAG_FIM.Focus()
                Return False
            Else
                dataFimVencOuPag = CDate(Me.mskDATA_VENC_PAG_FIM.Text)
            End If

            ' The comparison is strict, so equal start and end dates pass. An end on the 5th after
            ' a start on the 10th of the same month is rejected.
            If dataFimVencOuPag < dataIniVencOuPag Then
                Call modPRINCIPAL.MsgBox(modPRINCIPAL.DLLSessao.TraduzPalavra("A data de " & msgVencPag & " final deve ser maior que a data inicial"), MsgBoxStyle.Exclamation)
                mskDATA_VENC_PAG_FIM.Focus()
                Return False
            End If

        End If


        If Me.mskDATA_BOM_PARA_INI.Text <> "__/__/____" Or Me.mskDATA_BOM_PARA_FIM.Text <> "__/__/____" Then

            If Not IsDate(Me.mskDATA_BOM_PARA_INI.Text) OrElse Not TestaPeriodoSmallDate(CDate(Me.mskDATA_BOM_PARA_INI.Text)) Then
                MessageBox.Show(modPRINCIPAL.DLLSessao.TraduzPalavra("Você deve preencher a data de Bom Para inicial corretamente"), modPRINCIPAL.DLLSessao.TituloAplicacao, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                mskDATA_BOM_PARA_INI.Focus()
                Return False
            End If

            If Not IsDate(Me.mskDATA_BOM_PARA_FIM.Text) OrElse Not TestaPeriodoSmallDate(CDate(Me.mskDATA_BOM_PARA_FIM.Text)) Then
                MessageBox.Show(modPRINCIPAL.DLLSessao.TraduzPalavra("Você deve preencher a data de Bom Para final corretamente"), modPRINCIPAL.DLLSessao.TituloAplicacao, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                mskDATA_BOM_PARA_FIM.Focus()
                Return False
            End If

            ' Both texts are already known to parse here, so CDate cannot fail. The dates are
            ' assigned only after all Bom Para checks pass.
            If CDate(Me.mskDATA_BOM_PARA_INI.Text) > CDate(Me.mskDATA_BOM_PARA_FIM.Text) Then
                MessageBox.Show(modPRINCIPAL.DLLSessao.TraduzPalavra("A data de Bom Para final deve ser maior que a data inicial"), modPRINCIPAL.DLLSessao.TituloAplicacao, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                mskDATA_BOM_PARA_INI.Focus()
                Return False
            End If

            dataIniBomPara = CDate(Me.mskDATA_BOM_PARA_INI.Text)
            dataFimBomPara = CDate(Me.mskDATA_BOM_PARA_FIM.Text)

        End If

        Return True

    End Function

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Dim dataIniVencOuPag As Date, dataFimVencOuPag As Date, dataIniBomPara As Date, dataFimBomPara As Date

        ' The dates filled in by ConsisteDados are the only ones passed on. The masked box text is
        ' not read again.
        If Not ConsisteDados(dataIniVencOuPag, dataFimVencOuPag, dataIniBomPara, dataFimBomPara) Then Exit Sub

        ' The button stays disabled while the report is built, and every exit path below enables
        ' it again.
        Me.btnOK.Enabled = False
        Dim relatorioStimulsoft As New StiReport
        Dim objRel As New Galnelia.Estacionamento.Relatorios(DLLSessao)
        Dim rel As New stuRELATORIO

        rel = objRel.DtRelCheques(Me.cboVENC_PAG.SelectedIndex, dataIniVencOuPag, dataFimVencOuPag, Me.txtPESSOA.Tag, cboBANCO.SelectedValue, Me.txtCHEQUE.Text.Trim, dataIniBomPara, dataFimBomPara)

        If rel.Erro IsNot Nothing Then
            modPRINCIPAL.MsgBox(rel.Erro, MsgBoxStyle.Critical)
            Me.btnOK.Enabled = True
            Exit Sub
        ElseIf Not rel.TemDados Then
            modPRINCIPAL.MsgBox("Não há dados para gerar o relatório", MsgBoxStyle.Information)
            Me.btnOK.Enabled = True
            Exit Sub
        End If


        ' "datatable" and the "SubTitulo" variable must match names defined in the rel_cheques
        ' layout. Synchronize is called after the data is registered so the layout's dictionary
        ' picks up the new data.
        relatorioStimulsoft.Load(My.Resources.rel_cheques)
        Call relatorioStimulsoft.RegData("datatable", rel.DataTable)
        relatorioStimulsoft.Dictionary.Variables("SubTitulo").Value = rel.Subtitulo
        relatorioStimulsoft.Dictionary.Synchronize()

        Call ConfiguraRelatorio(relatorioStimulsoft, rel.Logo, modPRINCIPAL.DLLSessao.CaminhoApp, modPRINCIPAL.NomePrograma)
        Call TraduzRelatorio(relatorioStimulsoft, modPRINCIPAL.DLLSessao)

        relatorioStimulsoft.Show(True)
        Me.btnOK.Enabled = True
    End Sub

    Private Sub btnCANCELAR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCANCELAR.Click
        Me.Close()
    End Sub

    Private Sub btnHELP_Click(sender As Object, e As EventArgs) Handles btnHELP.Click
        Call modPRINCIPAL.DLLSessao.AbrirAjudaEspecifica("cheques.html")
    End Sub

End Class
