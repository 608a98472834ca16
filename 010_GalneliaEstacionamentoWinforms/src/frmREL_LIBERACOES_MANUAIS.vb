Imports Galnelia.Comum.modPUBLICO
Imports Stimulsoft.Report
Imports System.Text

''' <summary>
''' Report filter for the manual releases of equipment (Relatorios.DtRelLiberacoesManuais).
''' </summary>
Public Class frmREL_LIBERACOES_MANUAIS

    ''' <summary>
    ''' The form opens near the top-left corner, then its screen and tooltips are translated and the
    ''' lists filled.
    ''' </summary>
    Private Sub frmREL_LIBERACOES_MANUAIS_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Me.Location = New Point(10, 10)
        DLLSessao.TraduzTela(Me, ToolTip)
        EncherCombos()
    End Sub

    Private Sub EncherCombos()
        Dim usuarios As New Comum.Usuarios(DLLSessao)
        ' Only the equipment the current user may see is listed. An empty restriction adds no
        ' where clause, so every piece of equipment appears.
        Dim equipamentos As DataTable = New Comum.Consultas(DLLSessao).RetornaTabela("select id, descricao from equipamentos" & Restricao(usuarios.RetornaRestricoesEquipamentos(DLLSessao.DadosUsuario.ID)) & " order by descricao")
        ' The checked list is bound to the table, so each item is a DataRowView, and
        ' GerarRelatorio reads the ids from those rows.
        clbEQUIPAMENTOS.DataSource = equipamentos
        clbEQUIPAMENTOS.ValueMember = "id"
        clbEQUIPAMENTOS.DisplayMember = "descricao"
        ' -1 is what DtRelLiberacoesManuais reads as any type and any user.
        EncherCombo(cboTIPO, -1, "Todos", CInt(Comum.LiberacoesManuais.TipoLiberacao.Unica), "Única", CInt(Comum.LiberacoesManuais.TipoLiberacao.Continua), "Contínua",
                    CInt(Comum.LiberacoesManuais.TipoLiberacao.Cancelamento), "Cancelamento")
        EncherCombo(cboUSUARIO, "select id, nome from usuarios order by nome", "Todos")
        CType(cboUSUARIO.DataSource, DataTable).Rows(0)(0) = -1
    End Sub

    ''' <summary>
    ''' The user's restriction list goes straight after IN, so it is already a parenthesised list.
    ''' </summary>
    Private Function Restricao(lista As String) As String
        ' A list such as (3,5) gives " where id in (3,5)". An empty or Nothing list gives an empty
        ' string.
        Return If(String.IsNullOrEmpty(lista), "", " where id in " & lista)
    End Function

    ''' <summary>
    ''' Fills the combo from an id/text select, with a first row of id 0 meaning no filter.
    ''' </summary>
    Private Sub EncherCombo(combo As ComboBox, sql As String, textoTodos As String)
        ' Columns are read by position: the id comes first and receives 0 in the extra row, and
        ' the text comes second.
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
    ''' Fills the combo with fixed id/text pairs; the texts are translated.
    ''' </summary>
    Private Sub EncherCombo(combo As ComboBox, ParamArray itens As Object())
        ' The items are read in pairs of id, then text. Here that gives four rows, with -1 first
        ' as the default.
        Dim tabela As New DataTable
        tabela.Columns.Add("id", GetType(Integer))
        tabela.Columns.Add("descricao", GetType(String))
        For i = 0 To itens.Length - 1 Step 2
            tabela.Rows.Add(itens(i), DLLSessao.TraduzPalavra(CStr(itens(i + 1))))
        Next
        combo.DataSource = tabela
        combo.ValueMember = "id"
        combo.DisplayMember = "descricao"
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
    ''' The checks run in order and stop at the first failure, focusing the field at fault. Equal
    ''' dates pass.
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
        ' The two times go together: both blank, or both valid.
        If (mskHORA_INI.MaskCompleted OrElse mskHORA_FIM.MaskCompleted) AndAlso Not (IsDate(mskHORA_INI.Text) AndAlso IsDate(mskHORA_FIM.Text)) Then
            ' This is reached, for example, when only the start time is typed: its mask is
            ' complete, but the blank end time is not a date. Two blank times complete neither
            ' mask and pass.
            MsgBox(DLLSessao.TraduzPalavra("Preencha o horário corretamente"), MsgBoxStyle.Exclamation)
            mskHORA_INI.Focus()
            Return False
        End If
        ' ListaEquipamentosId is built only from the checked rows, so at least one row must be
        ' checked.
        If clbEQUIPAMENTOS.CheckedItems.Count = 0 Then
            MsgBox(DLLSessao.TraduzPalavra("Selecione pelo menos um equipamento"), MsgBoxStyle.Exclamation)
            clbEQUIPAMENTOS.Focus()
            Return False
        End If
        Return True
    End Function

    ''' <summary>
    ''' The filters go to DtRelLiberacoesManuais, which returns the table, subtitle and logo for the
    ''' layout.
    ''' </summary>
    Private Sub GerarRelatorio()
        Dim dadosRelatorio As New Estacionamento.Relatorios.DadosRelLiberacoesManuais
        With dadosRelatorio
            .DataInicial = CDate(mskDATA_INI.Text)
            .DataFinal = CDate(mskDATA_FIM.Text)
            ' Date.MaxValue in HoraInicial means no time filter.
            .HoraInicial = If(IsDate(mskHORA_INI.Text), CDate(mskHORA_INI.Text), Date.MaxValue)
            ' A blank end time also becomes Date.MaxValue, just as a blank start time does.
            .HoraFinal = If(IsDate(mskHORA_FIM.Text), CDate(mskHORA_FIM.Text), Date.MaxValue)
            ' The checked rows give their id column. For example, checked ids 4 and 7 give the
            ' list {4, 7}.
            .ListaEquipamentosId = clbEQUIPAMENTOS.CheckedItems.Cast(Of DataRowView).Select(Function(r) CInt(r("id"))).ToList
            .TipoLiberacao = CShort(cboTIPO.SelectedValue)
            ' -1 here means every user, after the change made when the combo was filled.
            .UsuarioId = CInt(cboUSUARIO.SelectedValue)
            ' A Nothing Tag becomes 0, meaning no person.
            .PessoaId = If(txtPESSOA.Tag Is Nothing, 0, CInt(txtPESSOA.Tag))
        End With

        Dim dados = New Estacionamento.Relatorios(DLLSessao).DtRelLiberacoesManuais(dadosRelatorio)

        Using report As New StiReport
            report.Load(My.Resources.rel_liberacoes_manuais)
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
