Imports Galnelia.Comum.modPUBLICO
Imports Stimulsoft.Report
Imports System.Text

''' <summary>
''' Report of the camera images recorded with the access events (table eventos_imagens), two or four to a page.
''' </summary>
Public Class frmREL_IMAGENS

    ''' <summary>
    ''' The form opens near the top-left corner, then its screen and tooltips are translated and the
    ''' combos filled.
    ''' </summary>
    Private Sub frmREL_IMAGENS_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Me.Location = New Point(10, 10)
        DLLSessao.TraduzTela(Me, ToolTip)
        EncherCombos()
    End Sub

    Private Sub EncherCombos()
        ' Camera 0 is the added "Todas" row, and GerarRelatorio adds no camera clause for it.
        EncherCombo(cboCAMERA, "select id, descricao from cameras order by descricao", "Todas")
        ' Two images per page is the default layout.
        optDUAS.Checked = True
    End Sub

    ''' <summary>
    ''' Fills the combo from an id/text select, with a first row of id 0 meaning no filter.
    ''' </summary>
    Private Sub EncherCombo(combo As ComboBox, sql As String, textoTodos As String)
        ' Columns are read by position: the first is the id and receives 0 in the extra row, and
        ' the second is the text.
        Dim tabela As DataTable = New Comum.Consultas(DLLSessao).RetornaTabela(sql)
        Dim linha As DataRow = tabela.NewRow
        linha(0) = 0
        linha(1) = DLLSessao.TraduzPalavra(textoTodos)
        tabela.Rows.InsertAt(linha, 0)
        combo.DataSource = tabela
        combo.ValueMember = tabela.Columns(0).ColumnName
        combo.DisplayMember = tabela.Columns(1).ColumnName
        combo.SelectedIndex = 0
    End Sub

    ''' <summary>
    ''' Only a non-zero search result replaces the person's name and id.
    ''' </summary>
    Private Sub btnPROC_PESSOA_Click(sender As Object, e As EventArgs) Handles btnPROC_PESSOA.Click
        ' A search that returns 0 means nobody was chosen, and the current person is kept.
        Dim id As Integer = AbrePessoasProcura(0, False)
        If id <> 0 Then
            txtPESSOA.Text = New Estacionamento.Pessoas(DLLSessao).RetornaNome(id)
            txtPESSOA.Tag = id
        End If
    End Sub

    Private Sub btnREMOVER_PESSOA_Click(sender As Object, e As EventArgs) Handles btnREMOVER_PESSOA.Click
        txtPESSOA.Tag = Nothing
        txtPESSOA.Text = ""
    End Sub

    ''' <summary>
    ''' The checks run in order and stop at the first failure. Equal dates pass, giving a single-day
    ''' report.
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
        If CDate(mskDATA_INI.Text) > CDate(mskDATA_FIM.Text) Then
            MsgBox(DLLSessao.TraduzPalavra("A data inicial deve ser menor do que a data final"), MsgBoxStyle.Exclamation)
            mskDATA_INI.Focus()
            Return False
        End If
        Return True
    End Function

    Private Sub GerarRelatorio()
        ' No business class lists the recorded images, so the select is made here, with the
        ' filters as parameters.
        Dim sql As New StringBuilder
        ' The left joins keep images whose camera or person is not found, with a null name in that
        ' column.
        sql.Append("select ei.inicio_data as data, ei.inicio_hora as hora, c.descricao as camera, p.nome as pessoa, ei.imagem ")
        sql.Append("from eventos_imagens ei left join cameras c on c.id = ei.camera_id left join pessoas p on p.id = ei.pessoa_id ")
        ' The period filter is always applied; the camera and person clauses below are added only
        ' when those filters are chosen.
        sql.Append("where ei.inicio_data between @ini and @fim")
        ' 0 is "Todas", so the camera clause is added only for a real camera id.
        If CInt(cboCAMERA.SelectedValue) > 0 Then sql.Append(" and ei.camera_id = @camera")
        ' A Nothing Tag means no person was chosen, so the select covers every person.
        If txtPESSOA.Tag IsNot Nothing Then sql.Append(" and ei.pessoa_id = @pessoa")
        ' Images come in date order, then time order within each day.
        sql.Append(" order by ei.inicio_data, ei.inicio_hora")

        ' The command is prepared first, its parameters are added next, and it runs last. Each
        ' optional parameter uses the same test as its clause above, so placeholders and values
        ' stay matched.
        Dim consultas As New Comum.Consultas(DLLSessao)
        consultas.PreparaSelectComando(sql.ToString)
        consultas.Insere_Parametro("@ini", CDate(mskDATA_INI.Text), DBA.TiposCampos.DataHora)
        consultas.Insere_Parametro("@fim", CDate(mskDATA_FIM.Text), DBA.TiposCampos.DataHora)
        If CInt(cboCAMERA.SelectedValue) > 0 Then consultas.Insere_Parametro("@camera", CInt(cboCAMERA.SelectedValue), DBA.TiposCampos.Inteiro)
        If txtPESSOA.Tag IsNot Nothing Then consultas.Insere_Parametro("@pessoa", CInt(txtPESSOA.Tag), DBA.TiposCampos.Inteiro)
        ' The result holds one row per recorded image with data, hora, camera, pessoa and imagem.
        Dim tabela As DataTable = consultas.RetornaSelectComando()

        ' hora is seconds after midnight.
        tabela.Columns.Add("hora_c", GetType(String))
        ' Each row receives the HoraSegundos text of its hora in the string column hora_c.
        For Each linha As DataRow In tabela.Rows
            linha("hora_c") = HoraSegundos(CInt(linha("hora")))
        Next

        Dim subtitulo As New StringBuilder
        ' The subtitle reads "Período: start date até end date.", with the translated "até" in
        ' lower case.
        subtitulo.Append(DLLSessao.TraduzPalavra("Período") & ": " & mskDATA_INI.Text & " " & DLLSessao.TraduzPalavra("até").ToLower & " " & mskDATA_FIM.Text & ". ")
        ' Optional parts reuse the label captions. For example, choosing a camera appends "camera
        ' caption: camera name. ".
        If CInt(cboCAMERA.SelectedValue) > 0 Then subtitulo.Append(lblCAMERA.Text & ": " & cboCAMERA.Text & ". ")
        If txtPESSOA.Tag IsNot Nothing Then subtitulo.Append(lblPESSOA.Text & ": " & txtPESSOA.Text & ". ")

        ' The same three fields that the Relatorios methods return are filled by hand here. The
        ' logo comes from RetornaLogo(1).
        Dim dados As New Estacionamento.Relatorios.stuRELATORIO With {.DataTable = tabela, .Subtitulo = subtitulo.ToString,
                                                                      .Logo = New Estacionamento.Empresas(DLLSessao, False, False).RetornaLogo(1)}

        Using report As New StiReport
            ' When optQUATRO is checked, the four-per-page layout is used; otherwise the
            ' two-per-page one.
            report.Load(If(optQUATRO.Checked, My.Resources.rel_imagens_quatro, My.Resources.rel_imagens_duas))
            report.RegData("datatable", dados.DataTable)
            report.Dictionary.Synchronize()
            report.Dictionary.Variables("Subtitulo").Value = dados.Subtitulo
            ' The last argument is True when the system is not registered.
            ConfiguraRelatorio(report, dados.Logo, DLLSessao.CaminhoApp, NomePrograma, Not DLLSessao.EhSistemaRegistrado)
            MsgTestaSistemaRegistrado()
            TraduzRelatorio(report, DLLSessao)
            report.Show(True)
        End Using
    End Sub

    ''' <summary>
    ''' Validation runs first, and the button is disabled while the report is built.
    ''' </summary>
    Private Sub btnOK_Click(sender As Object, e As EventArgs) Handles btnOK.Click
        If Not ConsistirDados() Then Exit Sub
        Cursor.Current = Cursors.WaitCursor
        btnOK.Enabled = False
        GerarRelatorio()
        btnOK.Enabled = True
        Cursor.Current = Cursors.Default
    End Sub

    ''' <summary>
    ''' The same handler serves both date buttons, and the sender picks which field is read and
    ''' later filled.
    ''' </summary>
    Private Sub btnDATA_Click(sender As Object, e As EventArgs) Handles btnDATA_INI.Click, btnDATA_FIM.Click
        Dim campo = If(sender Is btnDATA_INI, mskDATA_INI, mskDATA_FIM)
        If IsDate(campo.Text) Then mc.SetDate(CDate(campo.Text))
        ' The Tag tells mc_DateSelected which field receives the date.
        mc.Tag = campo
        mc.BringToFront()
        mc.Visible = True
    End Sub

    Private Sub mc_DateSelected(sender As Object, e As DateRangeEventArgs) Handles mc.DateSelected
        ' This format fills the ##/##/#### mask exactly.
        CType(mc.Tag, Control).Text = mc.SelectionStart.ToString("dd/MM/yyyy")
        ' The calendar hides right after a date is picked.
        mc.Visible = False
    End Sub

    Private Sub btnCANCELAR_Click(sender As Object, e As EventArgs) Handles btnCANCELAR.Click
        Me.Close()
    End Sub

End Class
