Imports Galnelia.Comum.modPUBLICO
Imports Stimulsoft.Report
Imports System.Text

''' <summary>
''' Report filter for the security occurrences (Relatorios.DtRelOcorrencias).
''' </summary>
Public Class frmREL_OCORRENCIAS

    ''' <summary>
    ''' Places the form, has the session translate its controls, then fills the filter combos, whose
    ''' SelectedValue btnOK_Click reads later.
    ''' </summary>
    Private Sub frmREL_OCORRENCIAS_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Me.Location = New Point(10, 10)
        DLLSessao.TraduzTela(Me, ToolTip)
        EncherCombos()
    End Sub

    Private Sub EncherCombos()
        EncherCombo(cboLOCAL, "select id, descricao from locais order by descricao", "Todos")
        EncherCombo(cboTIPO_OCORRENCIA, "select id, descricao from tipos_ocorrencias order by descricao", "Todos")
        ' Position 1 groups the occurrences by type.
        cboTIPO_RELATORIO.DataSource = {DLLSessao.TraduzPalavra("Listagem"), DLLSessao.TraduzPalavra("Agrupado por tipo")}
    End Sub

    ''' <summary>
    ''' Fills the combo from an id/text select, with a first row of id 0 meaning no filter.
    ''' </summary>
    Private Sub EncherCombo(combo As ComboBox, sql As String, textoTodos As String)
        ' The select must return the id first and the text second, because the row added here and
        ' the Value/Display members go by column position, not by column name.
        Dim tabela As DataTable = New Comum.Consultas(DLLSessao).RetornaTabela(sql)
        Dim linha As DataRow = tabela.NewRow
        linha(0) = 0
        linha(1) = DLLSessao.TraduzPalavra(textoTodos)
        tabela.Rows.InsertAt(linha, 0)
        combo.DataSource = tabela
        combo.ValueMember = tabela.Columns(0).ColumnName
        combo.DisplayMember = tabela.Columns(1).ColumnName
        ' Each combo starts on the no-filter row; if the select returns nothing, this inserted row
        ' is the only one.
        combo.SelectedIndex = 0
    End Sub

    Private Sub btnPROC_VIGILANTE_Click(sender As Object, e As EventArgs) Handles btnPROC_VIGILANTE.Click
        ' A search that returns 0 means nobody was chosen, and the current person is kept.
        Dim id As Integer = AbrePessoasProcura(0, False)
        If id <> 0 Then
            ' Text shows the chosen name and Tag keeps its id, and GerarRelatorio passes both to
            ' the business method.
            txtVIGILANTE.Text = New Estacionamento.Pessoas(DLLSessao).RetornaNome(id)
            txtVIGILANTE.Tag = id
        End If
    End Sub

    Private Sub btnREMOVER_VIGILANTE_Click(sender As Object, e As EventArgs) Handles btnREMOVER_VIGILANTE.Click
        ' A Tag of Nothing is what GerarRelatorio turns into id 0, the same no-filter value the
        ' combos use.
        txtVIGILANTE.Tag = Nothing
        txtVIGILANTE.Text = ""
    End Sub

    ''' <summary>
    ''' Shows a message and focuses the field on the first problem and returns False, so btnOK_Click
    ''' stops before any report is built.
    ''' </summary>
    Private Function ConsistirDados() As Boolean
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
        ' Only a strict > is refused, so a start equal to the end passes and gives a one-day
        ' period.
        If CDate(mskDATA_INI.Text) > CDate(mskDATA_FIM.Text) Then
            MsgBox(DLLSessao.TraduzPalavra("A data inicial deve ser menor do que a data final"), MsgBoxStyle.Exclamation)
            mskDATA_INI.Focus()
            Return False
        End If
        Return True
    End Function

    Private Sub GerarRelatorio()
        ' Index 1 selects the grouped layout in both places it is used: the data request and the
        ' template loaded below.
        Dim tipoRelatorio As Integer = cboTIPO_RELATORIO.SelectedIndex
        ' The CDate calls rely on ConsistirDados having accepted both texts; each filter goes as
        ' an id plus its display text, and a cleared person becomes 0.
        Dim dados = New Estacionamento.Relatorios(DLLSessao).DtRelOcorrencias(CDate(mskDATA_INI.Text), CDate(mskDATA_FIM.Text),
                                                                            If(txtVIGILANTE.Tag Is Nothing, 0, CInt(txtVIGILANTE.Tag)), txtVIGILANTE.Text,
                                                                            CInt(cboLOCAL.SelectedValue), cboLOCAL.Text,
                                                                            CInt(cboTIPO_OCORRENCIA.SelectedValue), cboTIPO_OCORRENCIA.Text, tipoRelatorio)

        Using report As New StiReport
            ' Only index 1 loads the grouped template; any other index loads the landscape
            ' listing.
            report.Load(If(tipoRelatorio = 1, My.Resources.rel_ocorrencias_por_tipo, My.Resources.rel_ocorrencias_listagem_paisagem))
            ' The data is registered as "datatable" before Synchronize, so the dictionary is
            ' rebuilt from it and the Subtitulo variable can be set afterwards.
            report.RegData("datatable", dados.DataTable)
            report.Dictionary.Synchronize()
            report.Dictionary.Variables("Subtitulo").Value = dados.Subtitulo
            ' The last argument is True when the session reports the system as not registered.
            ConfiguraRelatorio(report, dados.Logo, DLLSessao.CaminhoApp, NomePrograma, Not DLLSessao.EhSistemaRegistrado)
            MsgTestaSistemaRegistrado()
            TraduzRelatorio(report, DLLSessao)
            ' Show(True) opens the preview as a dialog, so the Using block disposes the report
            ' only after that window is closed.
            report.Show(True)
        End Using
    End Sub

    Private Sub btnOK_Click(sender As Object, e As EventArgs) Handles btnOK.Click
        If Not ConsistirDados() Then Exit Sub
        Cursor.Current = Cursors.WaitCursor
        ' The button stays disabled while the report is built, so a second click cannot start
        ' another one.
        btnOK.Enabled = False
        GerarRelatorio()
        btnOK.Enabled = True
        Cursor.Current = Cursors.Default
    End Sub

    ''' <summary>
    ''' Both date buttons share this handler; sender decides which masked field is read and later
    ''' written.
    ''' </summary>
    Private Sub btnDATA_Click(sender As Object, e As EventArgs) Handles btnDATA_INI.Click, btnDATA_FIM.Click
        Dim campo = If(sender Is btnDATA_INI, mskDATA_INI, mskDATA_FIM)
        ' An empty or invalid field text is not passed on.
        If IsDate(campo.Text) Then mc.SetDate(CDate(campo.Text))
        ' The Tag tells mc_DateSelected which field receives the date.
        mc.Tag = campo
        mc.BringToFront()
        mc.Visible = True
    End Sub

    Private Sub mc_DateSelected(sender As Object, e As DateRangeEventArgs) Handles mc.DateSelected
        ' This format fills the ##/##/#### mask exactly.
        CType(mc.Tag, Control).Text = mc.SelectionStart.ToString("dd/MM/yyyy")
        ' Hidden again once the chosen date has been written into the field kept in Tag.
        mc.Visible = False
    End Sub

    Private Sub btnCANCELAR_Click(sender As Object, e As EventArgs) Handles btnCANCELAR.Click
        Me.Close()
    End Sub

End Class
