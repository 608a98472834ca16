Imports Galnelia.Comum.modPUBLICO
Imports Stimulsoft.Report
Imports System.Text

''' <summary>
''' Report filter for the people: simple list (portrait or landscape), full record, grouped by access level, or with their services (Relatorios.PessoasListagemSimples / PessoasFichaCadastral / PessoasServicos).
''' </summary>
Public Class frmREL_PESSOAS

    Private Sub frmREL_PESSOAS_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Me.Location = New Point(10, 10)
        DLLSessao.TraduzTela(Me, ToolTip)
        EncherCombos()
    End Sub

    Private Sub EncherCombos()
        ' usuarios supplies the current user's restriction lists for companies and
        ' classifications, which narrow the two combos below.
        Dim usuarios As New Comum.Usuarios(DLLSessao)
        ' The positions are the report types handled in GerarRelatorio.
        cboTIPO.DataSource = {DLLSessao.TraduzPalavra("Listagem simples"), DLLSessao.TraduzPalavra("Listagem simples (paisagem)"), DLLSessao.TraduzPalavra("Ficha cadastral"),
                              DLLSessao.TraduzPalavra("Agrupado por nível de acesso"), DLLSessao.TraduzPalavra("Pessoas e serviços")}
        ' The label must be set before the order combo and the report, because its text is also an
        ' order item and, upper-cased, the NomeNIdentificador variable.
        lblN_IDENTIFICADOR.Text = DLLSessao.RetornaNomeCampo("CONFIG_Nome_Pessoas_NIdentificador", "Nº Provisório")
        ' Example: a restriction "(3,7)" gives "select id, nome from empresas where id in (3,7)
        ' order by nome"; an empty or Nothing list selects every company.
        EncherCombo(cboEMPRESA, "select id, nome from empresas" & Restricao(usuarios.RetornaRestricoesEmpresas(DLLSessao.DadosUsuario.ID)) & " order by nome", "Todas")
        EncherCombo(cboCLASSIFICACAO, "select id, descricao from classificacoes" & Restricao(usuarios.RetornaRestricoesClassif(DLLSessao.DadosUsuario.ID)) & " order by descricao", "Todas")
        EncherCombo(cboNIVEL, "select id, descricao from niveis order by descricao", "Todos")
        EncherCombo(cboHORARIO, "select id, nome from horarios order by nome", "Todos")
        ' -1 is every state.
        EncherCombo(cboSITUACAO, -1, "Todas", CInt(Comum.TipoEstadoPessoa.Ativo), "Ativo", CInt(Comum.TipoEstadoPessoa.Bloqueado), "Bloqueado",
                    CInt(Comum.TipoEstadoPessoa.Livre), "Livre", CInt(Comum.TipoEstadoPessoa.Desligado), "Desligado")
        ' The positions are the values of FiltrosRelatorioPessoas.Ordem (Comum.ClassificacaoRelatorio, 0 by name).
        cboORDEM.DataSource = {DLLSessao.TraduzPalavra("Nome"), lblN_IDENTIFICADOR.Text, DLLSessao.TraduzPalavra("Horário"), DLLSessao.TraduzPalavra("Classificação"),
                               DLLSessao.TraduzPalavra("Nível"), DLLSessao.TraduzPalavra("Situação"), DLLSessao.TraduzPalavra("Validade"), DLLSessao.TraduzPalavra("Empresa")}
        ' A filter without a configured name stays hidden and is sent as 0.
        Dim rotulos = {lblFILTRO1, lblFILTRO2, lblFILTRO3, lblFILTRO4, lblFILTRO5}
        Dim combos = {cboFILTRO1, cboFILTRO2, cboFILTRO3, cboFILTRO4, cboFILTRO5}
        For i = 0 To 4
            ' The configured names Nome_Filtro1 to Nome_Filtro5 decide both whether the pair is
            ' shown and whether table filtro1 to filtro5 is read at all.
            rotulos(i).Text = DLLSessao.LerConfig("Nome_Filtro" & (i + 1))
            rotulos(i).Visible = rotulos(i).Text <> ""
            combos(i).Visible = rotulos(i).Text <> ""
            ' A combo without a name is never filled, which is why FiltroId checks the label
            ' before reading SelectedValue.
            If rotulos(i).Text <> "" Then EncherCombo(combos(i), "select id, descricao from filtro" & (i + 1) & " order by descricao", "Todos")
        Next
    End Sub

    ''' <summary>
    ''' The user's restriction list goes straight after IN, so it is already a parenthesised list.
    ''' </summary>
    Private Function Restricao(lista As String) As String
        ' Example: Nothing or "" gives "", and "(1,2)" gives " where id in (1,2)".
        Return If(String.IsNullOrEmpty(lista), "", " where id in " & lista)
    End Function

    ''' <summary>
    ''' Fills the combo from an id/text select, with a first row of id 0 meaning no filter.
    ''' </summary>
    Private Sub EncherCombo(combo As ComboBox, sql As String, textoTodos As String)
        ' Same id/text column order rule as the sql overload: the added row and the members go by
        ' position.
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

    Private Function FiltroId(rotulo As Label, combo As ComboBox) As Integer
        Return If(rotulo.Text = "", 0, CInt(combo.SelectedValue))
    End Function

    ''' <summary>
    ''' Fills the combo with fixed id/text pairs; the texts are translated.
    ''' </summary>
    Private Sub EncherCombo(combo As ComboBox, ParamArray itens As Object())
        ' itens must hold id, text pairs in that order; the situation call passes 10 items, which
        ' become 5 rows, the first with id -1.
        Dim tabela As New DataTable
        tabela.Columns.Add("id", GetType(Integer))
        tabela.Columns.Add("descricao", GetType(String))
        For i = 0 To itens.Length - 1 Step 2
            ' Only the text half of each pair goes through TraduzPalavra; the id is stored as
            ' given.
            tabela.Rows.Add(itens(i), DLLSessao.TraduzPalavra(CStr(itens(i + 1))))
        Next
        combo.DataSource = tabela
        combo.ValueMember = "id"
        combo.DisplayMember = "descricao"
        ' Index 0 is the first pair, so the situation combo starts on -1, every state.
        combo.SelectedIndex = 0
    End Sub

    Private Function ListaIds(combo As ComboBox) As List(Of Integer)
        Dim lista As New List(Of Integer)
        If combo.SelectedIndex > 0 Then lista.Add(CInt(combo.SelectedValue))
        Return lista
    End Function

    ''' <summary>
    ''' Tells which filter the business method refused and puts the focus on it.
    ''' </summary>
    Private Sub MostraErroFiltro(resultado As Estacionamento.Relatorios.ResultadoListagemPessoas)
        Dim campo As Control
        ' Each date pair blames its start field both when the start is invalid and when it exceeds
        ' the end; Case Else sends every result not listed, whatever it is, to txtPLACA.
        Select Case resultado
            Case Estacionamento.Relatorios.ResultadoListagemPessoas.ValidosInicioInvalido, Estacionamento.Relatorios.ResultadoListagemPessoas.ValidosInicioMaiorFim
                campo = mskVALIDADE_INI
            Case Estacionamento.Relatorios.ResultadoListagemPessoas.ValidosFimInvalido
                campo = mskVALIDADE_FIM
            Case Estacionamento.Relatorios.ResultadoListagemPessoas.AniversarioInicioInvalido, Estacionamento.Relatorios.ResultadoListagemPessoas.AniversarioInicioMaiorFim
                campo = mskANIVERSARIO_INI
            Case Estacionamento.Relatorios.ResultadoListagemPessoas.AniversarioFimInvalido
                campo = mskANIVERSARIO_FIM
            Case Estacionamento.Relatorios.ResultadoListagemPessoas.InclusaoInicioInvalido, Estacionamento.Relatorios.ResultadoListagemPessoas.InclusaoInicioMaiorFim
                campo = mskINCLUSAO_INI
            Case Estacionamento.Relatorios.ResultadoListagemPessoas.InclusaoFimInvalido
                campo = mskINCLUSAO_FIM
            Case Estacionamento.Relatorios.ResultadoListagemPessoas.NumeroIdentificadorSqlInjection
                campo = txtN_IDENTIFICADOR
            Case Estacionamento.Relatorios.ResultadoListagemPessoas.NomeSqlInjection
                campo = txtNOME
            Case Estacionamento.Relatorios.ResultadoListagemPessoas.ObservacaoSqlInjection
                campo = txtOBS
            Case Else
                campo = txtPLACA
        End Select
        ' The messages name the field by the label beside it.
        Dim rotulo = SecPANEL1.Controls.OfType(Of Label).OrderBy(Function(l) Math.Abs(l.Top - campo.Top)).ThenBy(Function(l) l.Left).First
        ' rotulo is the label in SecPANEL1 whose Top is nearest the field's Top, the leftmost on a
        ' tie, so a field must sit on the same row as its label for the message to name it.
        MsgBox(DLLSessao.TraduzPalavra("Preencha o campo corretamente") & ": " & rotulo.Text, MsgBoxStyle.Exclamation)
        campo.Focus()
    End Sub

    Private Sub GerarRelatorio()
        ' This form has no ConsistirDados: the texts go unchecked into filtros and the business
        ' method reports any refusal through dados.Resultado.
        Dim filtros As New Estacionamento.Relatorios.FiltrosRelatorioPessoas
        With filtros
            .NIdentificador = txtN_IDENTIFICADOR.Text
            .Nome = txtNOME.Text
            ' A combo on its first row ("Todas") leaves the list empty, which is no filter.
            .ListaEmpresasIds = ListaIds(cboEMPRESA)
            .ListaClassificacoesIds = ListaIds(cboCLASSIFICACAO)
            .ListaNiveisIds = ListaIds(cboNIVEL)
            .HorarioId = CInt(cboHORARIO.SelectedValue)
            ' The situation id is sent as is, so the first row sends -1 and the others send the
            ' TipoEstadoPessoa values.
            .Situacao = CInt(cboSITUACAO.SelectedValue)
            .Filtro1Id = FiltroId(lblFILTRO1, cboFILTRO1)
            .Filtro2Id = FiltroId(lblFILTRO2, cboFILTRO2)
            .Filtro3Id = FiltroId(lblFILTRO3, cboFILTRO3)
            .Filtro4Id = FiltroId(lblFILTRO4, cboFILTRO4)
            .Filtro5Id = FiltroId(lblFILTRO5, cboFILTRO5)
            ' The masked texts go as they are: an untouched mask means no range.
            .ValidadeInicio = mskVALIDADE_INI.Text
            .ValidadeFim = mskVALIDADE_FIM.Text
            .AniversarioInicio = mskANIVERSARIO_INI.Text
            .AniversarioFim = mskANIVERSARIO_FIM.Text
            .InclusaoInicio = mskINCLUSAO_INI.Text
            .InclusaoFim = mskINCLUSAO_FIM.Text
            .Observacao = txtOBS.Text
            .Placa = txtPLACA.Text
            ' The cboORDEM index is the order value itself, so the items filled in EncherCombos
            ' must keep their sequence.
            .Ordem = CByte(cboORDEM.SelectedIndex)
        End With

        Dim relatorios As New Estacionamento.Relatorios(DLLSessao)
        Dim dados As Estacionamento.Relatorios.DadosRelatorioPessoas
        Dim modelo As Byte()
        ' Indexes 0, 1 and 3 share PessoasListagemSimples and pass the index as its second
        ' argument; 2 and anything from 4 up use their own methods. Example: "Agrupado por nível
        ' de acesso" is index 3, giving PessoasListagemSimples(filtros, 3) with the grouped
        ' template.
        Select Case cboTIPO.SelectedIndex
            Case 0
                dados = relatorios.PessoasListagemSimples(filtros, 0)
                modelo = My.Resources.rel_pessoas_listagem_simples
            Case 1
                dados = relatorios.PessoasListagemSimples(filtros, 1)
                modelo = My.Resources.rel_pessoas_listagem_simples_paisagem
            Case 2
                dados = relatorios.PessoasFichaCadastral(filtros)
                modelo = My.Resources.rel_pessoas_ficha_cadastral
            Case 3
                dados = relatorios.PessoasListagemSimples(filtros, 3)
                modelo = My.Resources.rel_pessoas_agrupado_nivel
            Case Else
                dados = relatorios.PessoasServicos(filtros)
                modelo = My.Resources.rel_pessoas_servicos
        End Select

        ' On any result other than OK no report is built; only the message and focus from
        ' MostraErroFiltro happen.
        If dados.Resultado <> Estacionamento.Relatorios.ResultadoListagemPessoas.OK Then
            MostraErroFiltro(dados.Resultado)
            Exit Sub
        End If

        Using report As New StiReport
            report.Load(modelo)
            report.RegData("datatable", dados.DataTable)
            report.Dictionary.Synchronize()
            ' Subtitulo is given an empty value here rather than one taken from dados.
            report.Dictionary.Variables("Subtitulo").Value = ""
            report.Dictionary.Variables("NomeNIdentificador").Value = lblN_IDENTIFICADOR.Text.ToUpper
            ' Variables filtro1 to filtro5 are set for all five from a fresh config read, even
            ' when a name is empty.
            For i = 1 To 5
                report.Dictionary.Variables("filtro" & i).Value = DLLSessao.LerConfig("Nome_Filtro" & i).ToUpper
            Next
            ConfiguraRelatorio(report, dados.Logo, DLLSessao.CaminhoApp, NomePrograma, Not DLLSessao.EhSistemaRegistrado)
            MsgTestaSistemaRegistrado()
            TraduzRelatorio(report, DLLSessao)
            report.Show(True)
        End Using
    End Sub

    Private Sub btnOK_Click(sender As Object, e As EventArgs) Handles btnOK.Click
        ' Validation happens inside GerarRelatorio, so the wait cursor and the disabled button
        ' appear before any message about a refused filter.
        Cursor.Current = Cursors.WaitCursor
        btnOK.Enabled = False
        GerarRelatorio()
        btnOK.Enabled = True
        Cursor.Current = Cursors.Default
    End Sub

    Private Sub btnCANCELAR_Click(sender As Object, e As EventArgs) Handles btnCANCELAR.Click
        Me.Close()
    End Sub

End Class
