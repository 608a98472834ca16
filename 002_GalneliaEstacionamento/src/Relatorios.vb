' Builds access reports from the parking system's event records and shapes them into report data,
' pairing each table with a company logo. DtAcessosPessoal assembles one SQL statement from the
' caller's filters and the current user's restrictions, runs it through Consultas, and then
' post-processes the rows in memory. It can pad missing days, format times, keep only the first
' and last event of each person-day, mask the identifier column and pick the logo. The attendance
' overloads feed that result into a grid of entry/exit pairs with daily and running per-person
' totals. Every helper object is built per call from the session kept by the constructor.
Imports Galnelia.Comum
Imports Galnelia.Comum.modPUBLICO

Partial Public Class Relatorios
#Region "Variaveis Internas"
    ''' <summary>
    ''' Session shared by every helper (Consultas, Usuarios, Empresas, Pessoas, Classificacoes)
    ''' created inside the report methods; it also supplies the user ID for restrictions and the
    ''' configuration flag for masking.
    ''' </summary>
    Private minhaSESSAO As Sessao
#End Region

#Region "Construtor"
    Public Sub New(ByRef SessaoAtual As Sessao)

        minhaSESSAO = SessaoAtual

    End Sub


#End Region

#Region "Relatórios de Acesso"

    ''' <summary>
    ''' Builds the base query in strSQL (columns, joins, date, time, equipment, type and user
    ''' equipment restriction) and the person filter separately in strSQL2, so strSQL2 can later be
    ''' reused for the blank-day person lookup. It then orders, queries, optionally pads days, adds
    ''' formatted times, optionally reduces each person-day to its first and last rows, and returns
    ''' the table with a logo.
    ''' </summary>
    Public Function DtAcessosPessoal(
           ByVal dataInicio As Date,
           ByVal dataFim As Date,
           ByVal PessoaID As Integer,
           Optional ByVal horaInicio As String = "",
           Optional ByVal horaFim As String = "",
           Optional ByVal filtroTipoRegistro As EventosRegistrosEstacionamento.TipoRegistro = EventosRegistrosEstacionamento.TipoRegistro.Registro,
           Optional ByVal Equipamentos As String = "",
           Optional ByVal camposAdicionais As Boolean = False,
           Optional ByVal somentePrimeiraEUltima As Boolean = False,
           Optional ByVal mostrarDiasEmBranco As Boolean = False,
           Optional ByVal EmpresaID As Integer = 0,
           Optional ByVal ClassificacaoID As Integer = 0,
           Optional ByVal Filtro1ID As Integer = 0,
           Optional ByVal Filtro2ID As Integer = 0,
           Optional ByVal Filtro3ID As Integer = 0,
           Optional ByVal Filtro4ID As Integer = 0,
           Optional ByVal Filtro5ID As Integer = 0,
       Optional ByVal listaAdicionalPessoasId() As Integer = Nothing
       ) As stuRELATORIO

        ' Each call creates its own helpers from the stored session; nothing from one report call
        ' is kept on the instance.
        Dim minhasCONSULTAS As New Consultas(minhaSESSAO)
        Dim minhaUSUARIOS As New Usuarios(minhaSESSAO)
        Dim minhaEMPRESAS As New Empresas(minhaSESSAO, False, False)
        Dim dadosRELATORIO As New stuRELATORIO


        'Criar instrução SQL
        Dim strSQL As New System.Text.StringBuilder


        'Selecionar registros
        With strSQL

            ' obs_pessoa and the five filter descriptions are selected on every call, while the
            ' identity columns depend on camposAdicionais.
            .Append("SELECT eventos_registros.id, eventos_registros.data, eventos_registros.hora,  ")
            'Campos de tempo
            .Append("equipamentos.descricao as nome_equipamento, eventos_registros.tipo, ")
            .Append("eventos_registros.descricao, ")

            'Campos de pessoa
            .Append("eventos_registros.pessoa_id, pessoas.empresa_id ")
            'Campos adicionais
            If camposAdicionais = True Then
                ' These columns need the empresas and classificacoes tables added to FROM and the
                ' two join conditions added to WHERE under the same flag; the three checks must
                ' stay in step or the query fails.
                .Append(", pessoas.n_folha, pessoas.nome, pessoas.n_identificador, pessoas.rg, pessoas.telefone, ")
                .Append("empresas.nome as empresa, classificacoes.descricao as classificacao ")
            End If

            .Append(", pessoas.obs obs_pessoa ")
            .Append(", filtro1.descricao filtro1, filtro2.descricao filtro2, ")
            .Append(" filtro3.descricao filtro3, filtro4.descricao filtro4, filtro5.descricao filtro5 ")


            'Tabelas para pesquisar
            .Append("FROM eventos_registros, equipamentos ")
            If (camposAdicionais = True) Then
                .Append(", empresas, classificacoes ")
            End If
            ' Left joins keep people whose filter IDs have no match; their filter descriptions
            ' come back as NULL instead of the event being dropped.
            .Append(", pessoas left join filtro1 on filtro1.id = pessoas.filtro1_id ")
            .Append(" left join filtro2 on filtro2.id = pessoas.filtro2_id ")
            .Append(" left join filtro3 on filtro3.id = pessoas.filtro3_id ")
            .Append(" left join filtro4 on filtro4.id = pessoas.filtro4_id ")
            .Append(" left join filtro5 on filtro5.id = pessoas.filtro5_id ")

            'Campos que devem coincidir entre as tabelas.
            .Append("WHERE eventos_registros.equipamento_id = equipamentos.id ")
            ' People in the inactive state are excluded; the enum is appended as its integer
            ' value.
            .Append(" AND pessoas.id = eventos_registros.pessoa_id and pessoas.estado <> ")
            .Append(CType(EstadoPessoa.Inativo, Integer).ToString)
            If (camposAdicionais = True) Then
                .Append(" AND pessoas.empresa_id = empresas.id ")
                .Append(" AND pessoas.classificacao_id = classificacoes.id ")
            End If

            'Data e hora
            .Append(" AND (eventos_registros.data between ")
            ' BETWEEN is inclusive, so events on both dataInicio and dataFim are returned.
            .Append(minhasCONSULTAS.DataSQL(dataInicio))
            .Append(" AND ")
            .Append(minhasCONSULTAS.DataSQL(dataFim))
            .Append(") ")

            ' The time window is applied only when both strings parse as times; if either is empty
            ' or invalid, the whole day range is returned. The hora column is compared with the
            ' value Segundos produces, which is the same unit HoraSegundos formats later.
            If IsDate(horaInicio) = True And IsDate(horaFim) = True Then
                .Append(" and eventos_registros.hora >= ")
                .Append(Segundos(horaInicio))
                .Append(" and eventos_registros.hora <= ")
                .Append(Segundos(horaFim))
            End If


            Dim strTemp As String

            'Filtro de equipamentos
            If Equipamentos.Length <> 0 Then
                ' ListaIdsSQL rebuilds the list from parsed integers and throws ArgumentException
                ' on any entry that is not a number.
                .Append(" and eventos_registros.equipamento_id in (")
                .Append(ListaIdsSQL(Equipamentos))
                .Append(")")
            End If

            'Tipo de registro solicitado
            If filtroTipoRegistro <> EventosRegistrosEstacionamento.TipoRegistro.Filtrar_Todos Then
                ' Filtrar_Todos is the only value that skips the type condition; the default
                ' parameter filters to Registro.
                .Append(" and eventos_registros.tipo = ")
                .Append(CType(filtroTipoRegistro, String))
            End If

            'Lista apenas os equipamentos aos quais o usuário tem acesso.
            'Caso o usuário tenha restrição de alguns equipamentos.
            strTemp = minhaUSUARIOS.RetornaRestricoesEquipamentos(minhaSESSAO.DadosUsuario.ID)
            ' The user's equipment restriction is appended right after "in", so the returned
            ' string must already carry its own parentheses. An empty string means no restriction,
            ' and an explicit Equipamentos list takes its place.
            If strTemp.Length <> 0 And Equipamentos.Length = 0 Then
                .Append(" and eventos_registros.equipamento_id in ")
                .Append(strTemp)
            End If

        End With

        'Criar instrução SQL
        Dim strSQL2 As New System.Text.StringBuilder

        With strSQL2

            'Filtra um dependente ou todo o dpto.
            If (PessoaID > 0) Then
                ' A specific person overrides every company, classification, filter and
                ' additional-person condition.
                .Append(" and eventos_registros.pessoa_id = " & PessoaID)
            Else
                Dim strRestricoes As String

                'Empresa
                If EmpresaID > 0 Then
                    ' An explicit company ID replaces the user's company restriction instead of
                    ' being combined with it.
                    .Append(" and pessoas.empresa_id = " & EmpresaID)
                Else
                    'empresas que o usuário tem acesso
                    strRestricoes = minhaUSUARIOS.RetornaRestricoesEmpresas(minhaSESSAO.DadosUsuario.ID)
                    ' As with equipment, the restriction string is appended as a complete
                    ' parenthesized list, and empty means the user sees all companies.
                    If strRestricoes.Length <> 0 Then
                        .Append(" and pessoas.empresa_id in ")
                        .Append(strRestricoes)
                    End If
                End If

                'Classificação
                If ClassificacaoID > 0 Then
                    .Append(" and pessoas.classificacao_id = " & ClassificacaoID)
                Else


                    'classificações que o usuário tem acesso
                    strRestricoes = minhaUSUARIOS.RetornaRestricoesClassif(minhaSESSAO.DadosUsuario.ID)
                    If strRestricoes.Length <> 0 Then
                        .Append(" and pessoas.classificacao_id in ")
                        .Append(strRestricoes)
                    End If
                End If

                'Filtros
                If (Filtro1ID > 0) Then
                    .Append(" and pessoas.filtro1_id = " & Filtro1ID)
                End If

                If (Filtro2ID > 0) Then
                    .Append(" and pessoas.filtro2_id = " & Filtro2ID)
                End If

                If (Filtro3ID > 0) Then
                    .Append(" and pessoas.filtro3_id = " & Filtro3ID)
                End If

                If (Filtro4ID > 0) Then
                    .Append(" and pessoas.filtro4_id = " & Filtro4ID)
                End If

                If (Filtro5ID > 0) Then
                    .Append(" and pessoas.filtro5_id = " & Filtro5ID)
                End If

                ' The extra people are OR-ed with the conditions built so far, so they are
                ' included even when they fail the company, classification or filter conditions.
                ' If nothing was built yet, the list is AND-ed instead.
                If (Not listaAdicionalPessoasId Is Nothing) AndAlso (listaAdicionalPessoasId.Length >= 1) Then

                    If .Length = 0 Then
                        .Append(" AND ")
                    Else
                        .Append(" OR  ")
                    End If

                    .Append(" eventos_registros.pessoa_id in ( ")

                    ' IDs are joined with commas; for {7, 9} this gives "
                    ' eventos_registros.pessoa_id in ( 7,9 )".
                    For i = 0 To listaAdicionalPessoasId.Length - 1
                        If (i > 0) Then
                            .Append(",")
                        End If

                        .Append(listaAdicionalPessoasId(i))
                    Next

                    .Append(" )")
                End If

                ' Every fragment starts with a five-character connector (" and " or " AND "), so
                ' inserting at index 5 wraps everything after the first connector. Example: " and
                ' pessoas.empresa_id = 3 OR  eventos_registros.pessoa_id in ( 7 )" becomes " and
                ' (pessoas.empresa_id = 3 OR ... )", keeping the OR from escaping into the base
                ' conditions.
                If .Length <> 0 Then
                    .Insert(5, "(")
                    .Append(")")
                End If
            End If

        End With

        'Anexando instruções
        strSQL.Append(strSQL2)

        'Ordenação
        strSQL.Append(" ORDER BY ")

        ' Grouping by person first is required by the first/last reduction below, which detects a
        ' new group when pessoa_id or data changes between consecutive rows.
        If somentePrimeiraEUltima = True Then
            strSQL.Append(" eventos_registros.pessoa_id, ")
        End If

        strSQL.Append(" eventos_registros.data, eventos_registros.hora")

        'Traz a tabela com todos os registros
        Dim dtTabelaAux As DataTable = minhasCONSULTAS.RetornaTabela(strSQL.ToString, 0, False)

        ' Scan state for the first/last reduction: the current group's person and date, the
        ' reduced output table, and the latest row seen in the group after its first.
        Dim idPrimeiro As Integer = 0
        Dim dataPrimeiro As New Date(1900, 1, 1)
        Dim dtTabelaAux2 As New DataTable
        Dim drPrimeiro As DataRow = Nothing

        ' Padding builds one row per calendar day in the range; for dataInicio on the 1st and
        ' dataFim on the 3rd, TotalDays is 2 and the loop adds the 1st, 2nd and 3rd.
        If mostrarDiasEmBranco Then
            Dim DiasSelecionados As New DataTable
            DiasSelecionados.Columns.Add("data", GetType(System.DateTime))
            Dim TotalDias As New TimeSpan
            TotalDias = dataFim - dataInicio
            For xDias As Integer = 0 To TotalDias.TotalDays
                Dim drLinhas As DataRow = DiasSelecionados.NewRow
                drLinhas.Item("data") = dataInicio.AddDays(xDias)
                DiasSelecionados.Rows.Add(drLinhas)
            Next
            ' These columns exist only when camposAdicionais was True; adding them here lets
            ' padded rows be filled either way.
            For Each nomeColuna As String In New String() {"nome", "classificacao", "empresa", "rg", "telefone", "n_folha", "n_identificador"}
                If Not dtTabelaAux.Columns.Contains(nomeColuna) Then dtTabelaAux.Columns.Add(nomeColuna)
            Next
            ' When reporting on a group, or when the query returned nothing, people with no events
            ' are looked up so they still appear. Each gets one placeholder row at dataInicio, and
            ' the day loop below then pads their remaining days.
            If PessoaID = 0 Or dtTabelaAux.Rows.Count = 0 Then
                Dim consultas2 As New Consultas(minhaSESSAO)
                strSQL.Clear()
                strSQL.Append("select ")
                strSQL.Append(vbTab & "p.id, p.nome, p.empresa_id, c.descricao as classificacao, e.nome as empresa, p.rg, p.telefone,  ")
                strSQL.Append("   p.n_folha, p.n_identificador ")
                strSQL.Append("from ")
                strSQL.Append(vbTab & "pessoas p, classificacoes c, empresas e ")
                strSQL.Append("where ")
                strSQL.Append(vbTab & "p.estado <> ")
                strSQL.Append(CType(EstadoPessoa.Inativo, Integer).ToString)
                strSQL.Append(vbTab & "and p.classificacao_id = c.id and e.id = p.empresa_id ")
                ' People who already have events are excluded by ID, so nobody receives a second
                ' placeholder row.
                If dtTabelaAux.Rows.Count > 0 Then
                    strSQL.Append("   and p.id not in(")
                    For i As Integer = 0 To dtTabelaAux.Rows.Count - 1
                        If i > 0 Then strSQL.Append(", ")
                        strSQL.Append(dtTabelaAux.Rows(i).Item("pessoa_id"))
                    Next
                    strSQL.Append(")")
                End If
                Dim filtroAux As New Text.StringBuilder
                filtroAux.Append(strSQL2.ToString)
                ' The person filter is rewritten for the aliased query. For example, " and
                ' pessoas.empresa_id = 3" becomes " and p.empresa_id = 3", and the
                ' additional-person list now matches p.id.
                filtroAux.Replace("pessoas.", "p.")
                filtroAux.Replace("eventos_registros.pessoa_id", "p.id")
                strSQL.Append(filtroAux)

                Dim dtPessoasParaAdicionar As DataTable = consultas2.RetornaTabela(strSQL.ToString, 0, False)
                Dim contador As Integer = 0
                For Each dr As DataRow In dtPessoasParaAdicionar.Rows
                    Dim drLinhas As DataRow = dtTabelaAux.NewRow
                    ' id 0 and hora -1 mark rows that come from no event; hora -1 flows into
                    ' hora_c through HoraSegundos.
                    drLinhas.Item("id") = 0
                    drLinhas.Item("data") = dataInicio
                    drLinhas.Item("hora") = -1
                    drLinhas.Item("pessoa_id") = dr.Item("id")
                    drLinhas.Item("nome") = dr.Item("nome")
                    drLinhas.Item("empresa_id") = dr.Item("empresa_id")
                    drLinhas.Item("classificacao") = dr.Item("classificacao")
                    drLinhas.Item("empresa") = dr.Item("empresa")
                    drLinhas.Item("rg") = dr.Item("rg")
                    drLinhas.Item("telefone") = dr.Item("telefone")
                    drLinhas.Item("n_folha") = dr.Item("n_folha")
                    drLinhas.Item("n_identificador") = dr.Item("n_identificador")
                    drLinhas.Item("tipo") = 0
                    contador += 1
                    dtTabelaAux.Rows.Add(drLinhas)
                Next
            End If
            Dim _pessoas As New Pessoas(minhaSESSAO)
            Dim _pessoa As Pessoas.stuPESSOA
            Dim _pessoaId As Integer = 0
            ' Filters 3 to 5 are made nullable so the inserted rows, which leave them unset, are
            ' accepted by the table.
            dtTabelaAux.Columns("filtro3").AllowDBNull = True
            dtTabelaAux.Columns("filtro4").AllowDBNull = True
            dtTabelaAux.Columns("filtro5").AllowDBNull = True
            ' The loop reads a copy so that rows inserted into dtTabelaAux do not change the rows
            ' being iterated.
            Dim dtTabelaAuxT As DataTable = dtTabelaAux.Copy
            For i As Integer = 0 To dtTabelaAuxT.Rows.Count - 1
                ' Days are padded once each time pessoa_id changes from the previous row. Before
                ' inserting, each day is checked against dtTabelaAux, which already holds rows
                ' added earlier.
                If _pessoaId <> CType(dtTabelaAuxT.Rows(i).Item("pessoa_id"), Integer) Then
                    _pessoaId = CType(dtTabelaAuxT.Rows(i).Item("pessoa_id"), Integer)
                    _pessoas.LocalizarPessoa(_pessoaId, _pessoa)
                    For j As Integer = 0 To DiasSelecionados.Rows.Count - 1
                        If Not TemRegistroNoDia(dtTabelaAux, _pessoaId, dataInicio.AddDays(j)) Then
                            Dim drLinhas As DataRow = dtTabelaAux.NewRow
                            drLinhas.Item("data") = dataInicio.AddDays(j)
                            drLinhas.Item("hora") = -1
                            drLinhas.Item("tipo") = 0
                            drLinhas.Item("nome") = _pessoa.Nome
                            drLinhas.Item("pessoa_id") = _pessoaId
                            drLinhas.Item("empresa_id") = _pessoa.EmpresaID
                            ' A new Classificacoes and Empresas object is created for each padded
                            ' row to resolve the description and the company name.
                            drLinhas.Item("classificacao") = (New Classificacoes(minhaSESSAO)).RetornaDescricao(_pessoa.ClassificacaoID)
                            drLinhas.Item("n_folha") = _pessoa.NFolha
                            drLinhas.Item("n_identificador") = _pessoa.NIdentificador
                            drLinhas.Item("empresa") = (New Empresas(minhaSESSAO, False, False)).RetornaNome(_pessoa.EmpresaID)
                            ' This replaces the 0 set a few lines above with the type of the
                            ' person's current source row; phone and RG are also copied from that
                            ' row, not from the lookup.
                            drLinhas.Item("tipo") = dtTabelaAuxT.Rows(i).Item("tipo")
                            drLinhas.Item("id") = 0
                            drLinhas.Item("telefone") = dtTabelaAuxT.Rows(i).Item("telefone")
                            drLinhas.Item("rg") = dtTabelaAuxT.Rows(i).Item("rg")
                            ' InsertAt places the row by index, not by date. The correct ordering
                            ' is only restored by the sort below, and only when the first/last
                            ' reduction needs it.
                            dtTabelaAux.Rows.InsertAt(drLinhas, i + j)
                        End If
                    Next

                End If
            Next
            If somentePrimeiraEUltima Then
                dtTabelaAux.DefaultView.Sort = "pessoa_id, data, hora"
                dtTabelaAux = dtTabelaAux.DefaultView.ToTable()
            End If
            ' The day list is only needed for its row count inside this block.
            DiasSelecionados.Dispose()
        End If

        With dtTabelaAux

            'Campos a adicionar
            .Columns.Add("hora_c")
            .Columns.Add("duracao")

            If (somentePrimeiraEUltima) Then
                'Se for para trazer somente o primeiro registro,
                'cria uma cópia do datatable para guardar somente
                'os registros selecionados
                dtTabelaAux2 = dtTabelaAux.Clone
            End If

            'Formata horas e retorna somente os primeiros registros, se for o caso
            For i As Integer = 0 To .Rows.Count - 1

                'Campos Especiais
                .Rows(i).Item("hora_c") = HoraSegundos(.Rows(i).Item("hora"))

                'Traz somente a primeira entrada e somente a última saida
                If (somentePrimeiraEUltima) Then

                    'Como é ordenado pela data e hora em ordem crescente,
                    'é possível controlar quando houver uma nova pessoa
                    'ou um novo dia.
                    If ((idPrimeiro <> CType(.Rows(i).Item("pessoa_id"), Integer)) Or (dataPrimeiro <> CType(.Rows(i).Item("data"), DateTime))) Then

                        If Not (drPrimeiro Is Nothing) Then
                            ' ItemArray copies the values because a DataRow cannot be added to a
                            ' second table.
                            dtTabelaAux2.Rows.Add(drPrimeiro.ItemArray)

                        End If

                        dtTabelaAux2.Rows.Add(.Rows(i).ItemArray)

                        ' Assigning the cell to the Integer and Date variables relies on implicit
                        ' conversion from Object.
                        idPrimeiro = .Rows(i).Item("pessoa_id")
                        dataPrimeiro = .Rows(i).Item("data")

                        drPrimeiro = Nothing
                    Else

                        'Sempre irá registrar a última saída
                        drPrimeiro = .Rows(i)

                    End If
                End If
            Next

        End With 'dtTabelaAux

        'Adicionando a última saída
        If (somentePrimeiraEUltima) Then
            ' The last group has no following row to flush its final event, so it is added here.
            If Not drPrimeiro Is Nothing Then dtTabelaAux2.Rows.Add(drPrimeiro.ItemArray)
            dtTabelaAux.Dispose()
            dtTabelaAux = dtTabelaAux2
        End If

        'Ocultar coluna Numero de Identificação
        If dtTabelaAux.Columns.Contains("n_identificador") AndAlso (minhaSESSAO.LerConfig("UsarMascaraNIdentificador").Equals("True")) Then
            OcultaColuna(dtTabelaAux, "n_identificador")
        End If

        'Carrega o logo da empresa desta pessoa
        If dtTabelaAux.Rows.Count > 0 Then
            ' The EmpresaID parameter is reused: the logo follows the first row's company, and
            ' company 1 is used when there are no rows.
            EmpresaID = dtTabelaAux.Rows(0).Item("empresa_id")
        Else
            EmpresaID = 1 'Enviar a Logo de Empresa
        End If

        'Seta o ID da empresa da pessoa para logo.
        dtTabelaAux.Columns("empresa_id").SetOrdinal(dtTabelaAux.Columns.Count - 1)

        'Seta as variaveis publicas
        dadosRELATORIO.Logo = minhaEMPRESAS.RetornaLogo(EmpresaID)
        dadosRELATORIO.DataTable = dtTabelaAux

        Return dadosRELATORIO

    End Function

    ''' <summary>
    ''' camposAdicionais is accepted but not forwarded; True is passed because the grid reads nome,
    ''' classificacao, empresa, rg, telefone and n_identificador from the detail rows.
    ''' </summary>
    Public Function DtAcessosPessoalRelPresenca(
        ByVal dataInicio As Date,
        ByVal dataFim As Date,
        ByVal PessoaID As Integer,
        Optional ByVal horaInicio As String = "",
        Optional ByVal horaFim As String = "",
        Optional ByVal filtroTipoRegistro As EventosRegistrosEstacionamento.TipoRegistro = EventosRegistrosEstacionamento.TipoRegistro.Registro,
        Optional ByVal Equipamentos As String = "",
        Optional ByVal camposAdicionais As Boolean = False,
        Optional ByVal somentePrimeiraEUltima As Boolean = False,
        Optional ByVal mostrarDiasEmBranco As Boolean = False,
        Optional ByVal EmpresaID As Integer = 0,
        Optional ByVal ClassificacaoID As Integer = 0,
        Optional ByVal Filtro1ID As Integer = 0,
        Optional ByVal Filtro2ID As Integer = 0,
        Optional ByVal Filtro3ID As Integer = 0,
        Optional ByVal Filtro4ID As Integer = 0,
        Optional ByVal Filtro5ID As Integer = 0,
        Optional ByVal listaAdicionalPessoasId() As Integer = Nothing) As stuRELATORIO


        ' Builds the detail rows with the same arguments, always with the additional fields, and
        ' then lays them out as the attendance grid. With somentePrimeiraEUltima, each day is
        ' reduced to a single pair.
        Return DtAcessosPessoalRelPresenca(DtAcessosPessoal(dataInicio, dataFim, PessoaID, horaInicio, horaFim, filtroTipoRegistro,
                                                        Equipamentos, True, somentePrimeiraEUltima, mostrarDiasEmBranco, EmpresaID,
                                                        ClassificacaoID, Filtro1ID, Filtro2ID, Filtro3ID, Filtro4ID, Filtro5ID,
                                                        listaAdicionalPessoasId))

    End Function
    ''' <summary>
    ''' Turns detail rows into a grid with one line per person-day and up to four times in Entrada1,
    ''' Saida1, Entrada2 and Saida2. A fifth event of the same day starts a continuation line. Times
    ''' alternate entry/exit, and each exit minus the preceding entry is added to the day and person
    ''' totals.
    ''' </summary>
    Public Function DtAcessosPessoalRelPresenca(ByVal dadosAcessoPessoal As stuRELATORIO) As stuRELATORIO
        Dim dadosRELATORIO As New stuRELATORIO


        Dim dtRetorno As New DataTable


        ' cont is the next time slot (1 to 4) on the current line, lin is that line's index (-1
        ' until one exists), uhr holds the pending entry time, and totDia and totGr are the day
        ' and per-person totals.
        Dim ps As Integer
        Dim PessoidAux As Integer = 0
        Dim dataAux As Date
        Dim cont As Integer = 1
        Dim lin As Integer = -1
        Dim totDia As Integer = 0
        Dim totGr As Integer = 0
        Dim uhr As Integer = 0


        Dim minhasCONSULTAS As New Consultas(minhaSESSAO)

        dtRetorno.Columns.Add("Nome", GetType(System.String))
        dtRetorno.Columns.Add("N_identificador", GetType(System.String))
        dtRetorno.Columns.Add("Classificacao", GetType(System.String))
        dtRetorno.Columns.Add("Empresa", GetType(System.String))
        dtRetorno.Columns.Add("rg", GetType(System.String))
        dtRetorno.Columns.Add("telefone", GetType(System.String))
        dtRetorno.Columns.Add("data", GetType(System.DateTime))
        dtRetorno.Columns.Add("Entrada1", GetType(System.String))
        dtRetorno.Columns.Add("Saida1", GetType(System.String))
        dtRetorno.Columns.Add("Entrada2", GetType(System.String))
        dtRetorno.Columns.Add("Saida2", GetType(System.String))
        dtRetorno.Columns.Add("Total", GetType(System.String))
        dtRetorno.Columns.Add("total_pessoa", GetType(System.String))
        dtRetorno.Columns.Add("pessoa_id", GetType(System.Int32))


        With (dadosAcessoPessoal.DataTable)

            'Ordenação
            .DefaultView.Sort = "pessoa_id, data, hora"
            For ps = 0 To .DefaultView.Count - 1 Step 1

                If (PessoidAux <> .DefaultView.Item(ps)("pessoa_id")) Or (dataAux <> .DefaultView.Item(ps)("data")) Then
                    If Not lin = -1 Then
                        ' Totals of the finished day are written to its last line, which is a
                        ' continuation line when the day had more than four events.
                        dtRetorno.Rows(lin)("total") = HoraSegundos(totDia)
                        dtRetorno.Rows(lin)("total_pessoa") = HoraSegundos(totGr)
                    End If
                    dtRetorno.Rows.Add(dtRetorno.NewRow())
                    lin = dtRetorno.Rows.Count - 1
                    cont = 1
                    If PessoidAux <> .DefaultView.Item(ps)("pessoa_id") Then
                        ' totGr is reset only when the person changes, so total_pessoa is a
                        ' running total. Days of 8h then 7h show 8h and then 15h.
                        totGr = 0
                    End If
                    totDia = 0
                    PessoidAux = .DefaultView.Item(ps)("pessoa_id")
                    dataAux = .DefaultView.Item(ps)("data")
                End If
                ' The continuation line restarts at slot 1, so the fifth event counts as an entry
                ' and the identity columns are written again.
                If cont >= 5 Then
                    dtRetorno.Rows.Add(dtRetorno.NewRow())
                    lin = dtRetorno.Rows.Count - 1
                    cont = 1
                End If

                If (cont = 1) Then
                    dtRetorno.Rows(lin)("Nome") = .DefaultView.Item(ps)("nome")
                    dtRetorno.Rows(lin)("N_identificador") = .DefaultView.Item(ps)("N_identificador")
                    dtRetorno.Rows(lin)("Classificacao") = .DefaultView.Item(ps)("Classificacao")
                    dtRetorno.Rows(lin)("Empresa") = .DefaultView.Item(ps)("Empresa")
                    dtRetorno.Rows(lin)("Empresa") = .DefaultView.Item(ps)("Empresa")
                    dtRetorno.Rows(lin)("rg") = .DefaultView.Item(ps)("rg")
                    dtRetorno.Rows(lin)("telefone") = .DefaultView.Item(ps)("telefone")
                    dtRetorno.Rows(lin)("data") = .DefaultView.Item(ps)("data")
                End If

                dtRetorno.Rows(lin)("pessoa_id") = .DefaultView.Item(ps)("pessoa_id").ToString()
                ' Columns 0 to 6 are the identity fields and the date, so cont 1 to 4 maps to
                ' ordinals 7 to 10, Entrada1 through Saida2; adding or reordering columns above
                ' shifts this mapping.
                dtRetorno.Rows(lin).Item(cont + 6) = .DefaultView.Item(ps)("hora_c")

                ' With hora values 28800 and 43200 on one line, 14400 is added to both totals. An
                ' unpaired last entry, such as a padded row with hora -1, adds nothing.
                If (cont Mod 2 = 1) Then
                    uhr = .DefaultView.Item(ps)("hora")
                Else
                    uhr = .DefaultView.Item(ps)("hora") - uhr
                    totGr += uhr
                    totDia += uhr
                End If

                cont += 1

            Next
            ' The final day never meets a following row, so its totals are written after the loop.
            If Not lin = -1 Then
                dtRetorno.Rows(lin)("total") = HoraSegundos(totDia)
                dtRetorno.Rows(lin)("total_pessoa") = HoraSegundos(totGr)
            End If

        End With 'dtTabelaAux


        'Ocultar coluna Numero de Identificação
        If (minhaSESSAO.LerConfig("UsarMascaraNIdentificador").Equals("True")) Then
            ' The column always exists in this table, so only the configuration flag is checked.
            OcultaColuna(dtRetorno, "n_identificador")
        End If

        'Seta as variaveis publicas
        dadosRELATORIO.Logo = dadosAcessoPessoal.Logo
        dadosRELATORIO.DataTable = dtRetorno

        Return dadosRELATORIO
    End Function

    ''' <summary>
    ''' Splits on commas, trims, parses each entry as an invariant-culture integer and rejoins; " 3,
    ''' 7 ,12" gives "3,7,12". Empty entries, as in "3,,4" or a trailing comma, fail to parse and
    ''' raise the exception.
    ''' </summary>
    Private Shared Function ListaIdsSQL(ByVal lista As String) As String
        Dim ids As New System.Collections.Generic.List(Of String)
        For Each item As String In lista.Split(","c)
            Dim id As Integer
            If Not Integer.TryParse(item.Trim(), System.Globalization.NumberStyles.Integer, System.Globalization.CultureInfo.InvariantCulture, id) Then
                Throw New ArgumentException("Lista de equipamentos inválida.", "Equipamentos")
            End If
            ids.Add(id.ToString(System.Globalization.CultureInfo.InvariantCulture))
        Next
        Return String.Join(",", ids.ToArray())
    End Function


#End Region

End Class
