Imports Galnelia.Comum.modPUBLICO
Imports Stimulsoft.Report
Imports System.Text

''' <summary>
''' Report filter for deleted receivables (Relatorios.DtRelContasExcluidas).
''' </summary>
Public Class frmREL_CONTAS_EXCLUIDAS

    ''' <summary>
    ''' The form opens near the top-left corner of the screen. Translation of the screen and
    ''' tooltips runs before the combos are filled, and each combo text is translated on its own by
    ''' TraduzPalavra.
    ''' </summary>
    Private Sub frmREL_CONTAS_EXCLUIDAS_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Me.Location = New Point(10, 10)
        DLLSessao.TraduzTela(Me, ToolTip)
        EncherCombos()
    End Sub

    Private Sub EncherCombos()
        ' The enum values become the combo ids, so GerarRelatorio can cast SelectedValue straight
        ' back to TipoDeData. Exclusion date is the first pair, so it is the default.
        EncherCombo(cboTIPO_DATA, CInt(Comum.ContasReceberExclusao.TipoDeData.DataExclusao), "Data de exclusão",
                    CInt(Comum.ContasReceberExclusao.TipoDeData.DataVencimento), "Data de vencimento")
        EncherCombo(cboUSUARIO, "select id, nome from usuarios where id > 1 order by nome", "Todos")
    End Sub

    ''' <summary>
    ''' Fills the combo from an id/text select, with a first row of id 0 meaning no filter.
    ''' </summary>
    Private Sub EncherCombo(combo As ComboBox, sql As String, textoTodos As String)
        ' Columns are read by position, so the select must return the id first and the text
        ' second. The first column must also accept the 0 placed in the extra row.
        Dim tabela As DataTable = New Comum.Consultas(DLLSessao).RetornaTabela(sql)
        Dim linha As DataRow = tabela.NewRow
        linha(0) = 0
        linha(1) = DLLSessao.TraduzPalavra(textoTodos)
        tabela.Rows.InsertAt(linha, 0)
        combo.DataSource = tabela
        combo.ValueMember = tabela.Columns(0).ColumnName
        combo.DisplayMember = tabela.Columns(1).ColumnName
        ' Index 0 is the inserted no-filter row, so every combo filled here starts unfiltered.
        combo.SelectedIndex = 0
    End Sub

    ''' <summary>
    ''' Fills the combo with fixed id/text pairs; the texts are translated.
    ''' </summary>
    Private Sub EncherCombo(combo As ComboBox, ParamArray itens As Object())
        ' The items are read in pairs of id, then text. For example, (1, "A", 2, "B") gives the
        ' rows (1, A) and (2, B), so the item count must be even.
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

    Private Sub btnPROC_PESSOA_Click(sender As Object, e As EventArgs) Handles btnPROC_PESSOA.Click
        ' A search that returns 0 means nobody was chosen, and the current person is kept.
        Dim id As Integer = AbrePessoasProcura(0, False)
        If id <> 0 Then
            txtPESSOA.Text = New Estacionamento.Pessoas(DLLSessao).RetornaNome(id)
            ' Tag holds the id and Text only the name. GerarRelatorio reads the filter from Tag
            ' alone.
            txtPESSOA.Tag = id
        End If
    End Sub

    ''' <summary>
    ''' Clearing Tag is what removes the person filter, because GerarRelatorio turns a Nothing Tag
    ''' into PessoaId 0.
    ''' </summary>
    Private Sub btnREMOVER_PESSOA_Click(sender As Object, e As EventArgs) Handles btnREMOVER_PESSOA.Click
        txtPESSOA.Tag = Nothing
        txtPESSOA.Text = ""
    End Sub

    ''' <summary>
    ''' The checks run in order, and the first failure shows a message, focuses its field and
    ''' returns False. Equal start and end dates pass, because only a start later than the end is
    ''' rejected.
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

    ''' <summary>
    ''' The filters are packed into DadosRelatorioContasExcluidas. Relatorios returns the table,
    ''' subtitle and logo, which are then shown with the landscape layout taken from the resources.
    ''' </summary>
    Private Sub GerarRelatorio()
        Dim dadosRelatorio As New Estacionamento.Relatorios.DadosRelatorioContasExcluidas
        With dadosRelatorio
            .Tipo = CType(cboTIPO_DATA.SelectedValue, Comum.ContasReceberExclusao.TipoDeData)
            .DataInicio = CDate(mskDATA_INI.Text)
            .DataFim = CDate(mskDATA_FIM.Text)
            .PessoaId = If(txtPESSOA.Tag Is Nothing, 0, CInt(txtPESSOA.Tag))
            .UsuarioId = CInt(cboUSUARIO.SelectedValue)
        End With

        Dim dados = New Estacionamento.Relatorios(DLLSessao).DtRelContasExcluidas(dadosRelatorio)

        ' Synchronize is called after RegData so the dictionary reflects the registered table
        ' before the Subtitulo variable is set.
        Using report As New StiReport
            report.Load(My.Resources.rel_contas_excluidas_paisagem)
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
    ''' The button stays disabled while the report is built, so a second click cannot start another
    ''' run.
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
    ''' One handler serves both date buttons. The calendar opens on the field's current date when
    ''' that date is valid, and otherwise keeps whatever date it already has.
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
        ' Hiding the calendar ends the pick. The next button click shows it again, targeting that
        ' button's field.
        mc.Visible = False
    End Sub

    Private Sub btnCANCELAR_Click(sender As Object, e As EventArgs) Handles btnCANCELAR.Click
        Me.Close()
    End Sub

End Class
