Imports Galnelia.Comum.modPUBLICO
Imports Stimulsoft.Report
Imports System.Text

''' <summary>
''' Access statistics charts: accesses per day and classification, or the busiest hours
''' (Relatorios.DtEstatisticaDiaClassif / DtEstatisticaMaiorMovimento).
''' </summary>
Public Class frmESTATISTICAS

    ''' <summary>
    ''' The day/classification chart is preselected before the combos are filled.
    ''' </summary>
    Private Sub frmESTATISTICAS_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Me.Location = New Point(10, 10)
        DLLSessao.TraduzTela(Me, ToolTip)
        optDIA_CLASSIF.Checked = True
        EncherCombos()
    End Sub

    Private Sub EncherCombos()
        Dim usuarios As New Comum.Usuarios(DLLSessao)
        ' Each list is limited to the ids the current user may see and gets an "all" row on top.
        ' An empty restriction lists every row.
        EncherCombo(cboEQUIPAMENTO, "select id, descricao from equipamentos" & Restricao(usuarios.RetornaRestricoesEquipamentos(DLLSessao.DadosUsuario.ID)) & " order by descricao", "Todos")
        EncherCombo(cboEMPRESA, "select id, nome from empresas" & Restricao(usuarios.RetornaRestricoesEmpresas(DLLSessao.DadosUsuario.ID)) & " order by nome", "Todas")
        EncherCombo(cboCLASSIFICACAO, "select id, descricao from classificacoes" & Restricao(usuarios.RetornaRestricoesClassif(DLLSessao.DadosUsuario.ID)) & " order by descricao", "Todas")

        ' A filter without a configured name stays hidden and is sent as 0.
        Dim rotulos = {lblFILTRO1, lblFILTRO2, lblFILTRO3, lblFILTRO4, lblFILTRO5}
        Dim combos = {cboFILTRO1, cboFILTRO2, cboFILTRO3, cboFILTRO4, cboFILTRO5}
        For i = 0 To 4
            ' Filter i + 1 uses the config key Nome_Filtro1 to Nome_Filtro5 and the table filtro1
            ' to filtro5. For example, i = 2 reads "Nome_Filtro3" and fills from filtro3.
            rotulos(i).Text = DLLSessao.LerConfig("Nome_Filtro" & (i + 1))
            rotulos(i).Visible = rotulos(i).Text <> ""
            combos(i).Visible = rotulos(i).Text <> ""
            If rotulos(i).Text <> "" Then EncherCombo(combos(i), "select id, descricao from filtro" & (i + 1) & " order by descricao", "Todos")
        Next
    End Sub

    ''' <summary>
    ''' The user's restriction list goes straight after IN, so it is already a parenthesised list.
    ''' </summary>
    Private Function Restricao(lista As String) As String
        ' An empty or Nothing list adds no where clause. A list "(1,2)" gives " where id in
        ' (1,2)".
        Return If(String.IsNullOrEmpty(lista), "", " where id in " & lista)
    End Function

    ''' <summary>
    ''' Fills the combo from an id/text select, with a first row of id 0 meaning no filter.
    ''' </summary>
    Private Sub EncherCombo(combo As ComboBox, sql As String, textoTodos As String)
        ' The id and the text are taken by column position (0 and 1), not by name, so each select
        ' must list id first.
        Dim tabela As DataTable = New Comum.Consultas(DLLSessao).RetornaTabela(sql)
        Dim linha As DataRow = tabela.NewRow
        linha(0) = 0
        linha(1) = DLLSessao.TraduzPalavra(textoTodos)
        ' The "all" row is inserted at index 0 whatever the ORDER BY gives. That lets
        ' GerarRelatorio treat SelectedIndex > 0 as a real choice.
        tabela.Rows.InsertAt(linha, 0)
        combo.DataSource = tabela
        combo.ValueMember = tabela.Columns(0).ColumnName
        combo.DisplayMember = tabela.Columns(1).ColumnName
        combo.SelectedIndex = 0
    End Sub

    Private Function FiltroId(rotulo As Label, combo As ComboBox) As Integer
        ' A hidden filter sends 0, and its combo, which was never filled, is not read.
        Return If(rotulo.Text = "", 0, CInt(combo.SelectedValue))
    End Function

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
        ' Equal dates pass, so a single-day period is allowed; only a start after the end is
        ' rejected.
        If CDate(mskDATA_INI.Text) > CDate(mskDATA_FIM.Text) Then
            MsgBox(DLLSessao.TraduzPalavra("A data inicial deve ser menor do que a data final"), MsgBoxStyle.Exclamation)
            mskDATA_INI.Focus()
            Return False
        End If
        Return True
    End Function

    Private Sub GerarRelatorio()
        Dim filtros As New Estacionamento.Relatorios.FiltrosRelatorioEstatisticas
        With filtros
            ' The date conversions here depend on ConsistirDados having passed first; otherwise
            ' CDate throws on an incomplete mask.
            .DataInicio = CDate(mskDATA_INI.Text)
            .DataFim = CDate(mskDATA_FIM.Text)
            .EquipamentoId = CInt(cboEQUIPAMENTO.SelectedValue)
            .EmpresaId = CInt(cboEMPRESA.SelectedValue)
            .ClassificacaoId = CInt(cboCLASSIFICACAO.SelectedValue)
            .Filtro1Id = FiltroId(lblFILTRO1, cboFILTRO1)
            .Filtro2Id = FiltroId(lblFILTRO2, cboFILTRO2)
            .Filtro3Id = FiltroId(lblFILTRO3, cboFILTRO3)
            .Filtro4Id = FiltroId(lblFILTRO4, cboFILTRO4)
            .Filtro5Id = FiltroId(lblFILTRO5, cboFILTRO5)
        End With

        ' Neither business method builds a subtitle, so the period and the chosen filters are
        ' written here.
        Dim subtitulo As New StringBuilder
        ' The period is written as typed in the masks, for example "Período: <start> até <end>. ".
        subtitulo.Append(DLLSessao.TraduzPalavra("Período") & ": " & mskDATA_INI.Text & " " & DLLSessao.TraduzPalavra("até").ToLower & " " & mskDATA_FIM.Text & ". ")
        For Each par In {Tuple.Create(lblEQUIPAMENTO, cboEQUIPAMENTO), Tuple.Create(lblEMPRESA, cboEMPRESA), Tuple.Create(lblCLASSIFICACAO, cboCLASSIFICACAO),
                         Tuple.Create(lblFILTRO1, cboFILTRO1), Tuple.Create(lblFILTRO2, cboFILTRO2), Tuple.Create(lblFILTRO3, cboFILTRO3),
                         Tuple.Create(lblFILTRO4, cboFILTRO4), Tuple.Create(lblFILTRO5, cboFILTRO5)}
            ' Only a visible label whose combo is past the "all" row is added, for example
            ' "Empresa: name. ". Hidden filters and "all" choices are left out.
            If par.Item1.Text <> "" AndAlso par.Item2.SelectedIndex > 0 Then subtitulo.Append(par.Item1.Text & ": " & par.Item2.Text & ". ")
        Next

        Dim relatorios As New Estacionamento.Relatorios(DLLSessao)
        Dim dados As Estacionamento.Relatorios.stuRELATORIO
        Dim modelo As Byte()
        ' The option picks both the data method and the embedded report template used with it.
        If optDIA_CLASSIF.Checked Then
            dados = relatorios.DtEstatisticaDiaClassif(filtros)
            modelo = My.Resources.grafico_acessos_dia_classif
        Else
            dados = relatorios.DtEstatisticaMaiorMovimento(filtros)
            modelo = My.Resources.grafico_acessos_maior_movimento
        End If

        Using report As New StiReport
            report.Load(modelo)
            report.RegData("datatable", dados.DataTable)
            ' The data is registered as "datatable" and the dictionary is synchronized before the
            ' template's Subtitulo variable is set.
            report.Dictionary.Synchronize()
            report.Dictionary.Variables("Subtitulo").Value = subtitulo.ToString
            ' The last argument tells ConfiguraRelatorio whether the system is unregistered.
            ConfiguraRelatorio(report, dados.Logo, DLLSessao.CaminhoApp, NomePrograma, Not DLLSessao.EhSistemaRegistrado)
            MsgTestaSistemaRegistrado()
            TraduzRelatorio(report, DLLSessao)
            ' The report opens as a dialog, so the Using block disposes of it only after the
            ' viewer closes.
            report.Show(True)
        End Using
    End Sub

    Private Sub btnOK_Click(sender As Object, e As EventArgs) Handles btnOK.Click
        If Not ConsistirDados() Then Exit Sub
        Cursor.Current = Cursors.WaitCursor
        ' The button is disabled while the report is built to block a second click, then enabled
        ' again.
        btnOK.Enabled = False
        GerarRelatorio()
        btnOK.Enabled = True
        Cursor.Current = Cursors.Default
    End Sub

    Private Sub btnDATA_Click(sender As Object, e As EventArgs) Handles btnDATA_INI.Click, btnDATA_FIM.Click
        ' One handler serves both calendar buttons; the sender decides which date field it works
        ' on.
        Dim campo = If(sender Is btnDATA_INI, mskDATA_INI, mskDATA_FIM)
        ' The calendar moves to the field's date only when that text parses; otherwise it keeps
        ' its previous selection.
        If IsDate(campo.Text) Then mc.SetDate(CDate(campo.Text))
        ' The Tag tells mc_DateSelected which field receives the date.
        mc.Tag = campo
        mc.BringToFront()
        mc.Visible = True
    End Sub

    Private Sub mc_DateSelected(sender As Object, e As DateRangeEventArgs) Handles mc.DateSelected
        ' This format fills the ##/##/#### mask exactly.
        CType(mc.Tag, Control).Text = mc.SelectionStart.ToString("dd/MM/yyyy")
        mc.Visible = False
    End Sub

    Private Sub btnCANCELAR_Click(sender As Object, e As EventArgs) Handles btnCANCELAR.Click
        Me.Close()
    End Sub

End Class
