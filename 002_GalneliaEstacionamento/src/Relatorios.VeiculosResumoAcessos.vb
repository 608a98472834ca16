' Builds the data behind three reports: vehicles linked to people, each person's most recent
' event, and a per-person summary of access count and accumulated time. Each method builds a SQL
' string from its filter object, runs it through Comum.Consultas, reshapes the DataTable in memory
' and returns it in a stuRELATORIO with a company logo. When no company or classification id is
' given, the current user's restriction lists from Comum.Usuarios are appended instead.
' RelatorioUltimoAcesso and DtRelResumoDeAcessos write back into the filter object they receive
' (EmpresaId, and TempoGeral in the summary), so callers see those changes.
Imports System.Data.Common
Imports System.Drawing
Imports Galnelia.Comum

Partial Public Class Relatorios

    ''' <summary>
    ''' Scratch date written by DtRelResumoDeAcessos while measuring the day gap between the two
    ''' events of an interval; being a class field, it is shared by every call on the same instance.
    ''' </summary>
    Private ap As Date

    ''' <summary>
    ''' Lists vehicles with their linked person, company and classification. A tipoGrupo of 0 orders
    ''' by plate then person name, and any other value orders by name then plate. modoPaisagem adds
    ''' two description columns and their joins. The subtitle collects "Label: value. " for each
    ''' explicit filter; the user's restriction lists narrow the rows but add no subtitle text.
    ''' </summary>
    Public Function DtRelVeiculosAgrupado(filtrosRelatorio As FiltrosRelatorioVeiculos, _
                                          tipoGrupo As Integer, modoPaisagem As Boolean) As stuRELATORIO

        Dim sql As New System.Text.StringBuilder
        Dim tituloFiltro As New System.Text.StringBuilder
        Dim consultas As New Comum.Consultas(minhaSESSAO)
        Dim Usuarios As New Comum.Usuarios(minhaSESSAO)

        ' p.empresa_id is selected so the logo can be chosen from the first returned row.
        sql.Append("select v.placa, v.marca, v.modelo, v.cor, p.id, p.nome, p.n_folha, e.nome as empresa, c.descricao as classificacao, p.empresa_id")
        If modoPaisagem Then
            sql.Append(" ,f1.descricao filtro1, f2.descricao filtro2")
        End If
        sql.Append(" from veiculos v")
        ' A vehicle with no linked person gets NULL person columns, and the p.estado comparison
        ' below then rejects it, so every returned row has a person.
        sql.Append(" left join pessoas_veiculos pv on pv.veiculo_id = v.id")
        sql.Append(" left join pessoas p on pv.pessoa_id = p.id")
        sql.Append(" left join empresas e on p.empresa_id = e.id")
        sql.Append(" left join classificacoes c on p.classificacao_id = c.id")
        If modoPaisagem Then
            sql.Append(" left join filtro1 f1 on p.filtro1_id = f1.id")
            sql.Append(" left join filtro2 f2 on p.filtro2_id = f2.id")
        End If
        ' Rows whose person estado equals 3 are left out.
        sql.Append(" where p.estado <> ")
        sql.Append((3).ToString)

        ' Plate is a prefix match, so "ABC" also matches "ABC1234"; single quotes are doubled
        ' before embedding, while the subtitle shows the raw text.
        If Not String.IsNullOrEmpty(filtrosRelatorio.Placa) Then
            sql.Append(" and v.placa like '")
            sql.Append(filtrosRelatorio.Placa.Replace("'", "''"))
            sql.Append("%'")
            tituloFiltro.Append(minhaSESSAO.TraduzPalavra("Placa") & ": ")
            tituloFiltro.Append(filtrosRelatorio.Placa)
            tituloFiltro.Append(". ")
        End If

        ' Brand, model and colour, unlike plate, must match exactly.
        If Not String.IsNullOrEmpty(filtrosRelatorio.Marca) Then
            sql.Append(" and v.marca = '")
            sql.Append(filtrosRelatorio.Marca.Replace("'", "''"))
            sql.Append("'")
            tituloFiltro.Append(minhaSESSAO.TraduzPalavra("Marca") & ": ")
            tituloFiltro.Append(filtrosRelatorio.Marca)
            tituloFiltro.Append(". ")
        End If

        If Not String.IsNullOrEmpty(filtrosRelatorio.Modelo) Then
            sql.Append(" and v.modelo = '")
            sql.Append(filtrosRelatorio.Modelo.Replace("'", "''"))
            sql.Append("'")
            tituloFiltro.Append(minhaSESSAO.TraduzPalavra("Modelo") & ": ")
            tituloFiltro.Append(filtrosRelatorio.Modelo)
            tituloFiltro.Append(". ")
        End If

        If Not String.IsNullOrEmpty(filtrosRelatorio.Cor) Then
            sql.Append(" and v.cor = '")
            sql.Append(filtrosRelatorio.Cor.Replace("'", "''"))
            sql.Append("'")
            tituloFiltro.Append(minhaSESSAO.TraduzPalavra("Cor") & ": ")
            tituloFiltro.Append(filtrosRelatorio.Cor)
            tituloFiltro.Append(". ")
        End If

        ' The subtitle uses the PessoaNome supplied by the caller; it is not looked up from the
        ' id.
        If filtrosRelatorio.PessoaId > 0 Then

            sql.Append(" and p.id = ")
            sql.Append(filtrosRelatorio.PessoaId.ToString)
            tituloFiltro.Append(minhaSESSAO.TraduzPalavra("Pessoa") & ": ")
            tituloFiltro.Append(filtrosRelatorio.PessoaNome)
            tituloFiltro.Append(". ")

        End If

        ' Shared by the company and classification branches; each branch overwrites it before use.
        Dim restricao As String

        ' An explicit company id replaces the user's restriction. Otherwise the restriction string
        ' is appended verbatim after "in", so it must already be a parenthesised list; Nothing or
        ' empty means no restriction.
        If filtrosRelatorio.EmpresaId > 0 Then

            sql.Append(" and p.empresa_id = ")
            sql.Append(filtrosRelatorio.EmpresaId.ToString)
            tituloFiltro.Append(minhaSESSAO.TraduzPalavra("Empresa") & ": ")
            tituloFiltro.Append(filtrosRelatorio.EmpresaNome)
            tituloFiltro.Append(". ")

        Else

            restricao = Usuarios.RetornaRestricoesEmpresas(minhaSESSAO.DadosUsuario.ID)

            If Not String.IsNullOrEmpty(restricao) Then
                sql.Append(" and p.empresa_id in ")
                sql.Append(restricao)
            End If

        End If

        If filtrosRelatorio.ClassificacaoId > 0 Then

            sql.Append(" and p.classificacao_id = ")
            sql.Append(filtrosRelatorio.ClassificacaoId.ToString)
            tituloFiltro.Append(minhaSESSAO.TraduzPalavra("Classificação") & ": ")
            tituloFiltro.Append(filtrosRelatorio.ClassificacaoNome)
            tituloFiltro.Append(". ")

        Else

            restricao = Usuarios.RetornaRestricoesClassif(minhaSESSAO.DadosUsuario.ID)

            If Not String.IsNullOrEmpty(restricao) Then
                sql.Append(" and p.classificacao_id in ")
                sql.Append(restricao)
            End If

        End If

        ' The order also decides which row comes first and therefore whose company logo is used.
        If tipoGrupo = 0 Then
            sql.Append(" order by v.placa, p.nome")
        Else
            sql.Append(" order by p.nome, v.placa")
        End If

        Dim dt As DataTable = consultas.RetornaTabela(sql.ToString)

        Dim EmpresaId As Integer

        ' The logo follows the first row's company, or company 1 when nothing matched; a DBNull
        ' empresa_id in that row makes CInt throw.
        If dt.Rows.Count > 0 Then
            EmpresaId = CInt(dt.Rows(0).Item("empresa_id"))
        Else
            EmpresaId = 1
        End If

        ' The config value is compared with the exact text "True", so "true" does not enable the
        ' column masking.
        If minhaSESSAO.LerConfig("UsarMascaraNFolha").Equals("True") Then
            Comum.modPUBLICO.OcultaColuna(dt, "n_folha")
        End If

        'Logotipo da empresa
        Dim empresas As New Empresas(minhaSESSAO, False, False)
        Dim logo As Image = empresas.RetornaLogo(EmpresaId)

        Return New stuRELATORIO With {.DataTable = dt, .Subtitulo = tituloFiltro.ToString, .Logo = logo}

    End Function

    ''' <summary>
    ''' Returns one row per person with their latest event from eventos_registros, the equipment
    ''' involved and a formatted ultimo_acesso text. ListarSemAcesso also brings people with no
    ''' event. The elapsed-time filter is not part of the SQL; it is applied afterwards by removing
    ''' rows.
    ''' </summary>
    Public Function RelatorioUltimoAcesso(filtrosRelatorio As FiltrosRelatorioUltimoAcesso) As stuRELATORIO

        Dim minhasConsultas As New Comum.Consultas(minhaSESSAO)
        Dim sql As New System.Text.StringBuilder
        Dim tituloFiltro As New System.Text.StringBuilder
        Dim minhasUsuarios As New Comum.Usuarios(minhaSESSAO)
        Dim empresas As New Empresas(minhaSESSAO, False, False)

        sql.Append("select p.n_identificador, p.nome, c.descricao as classificacao, ")
        sql.Append("e.nome as empresa, p.obs, p.empresa_id, ua.data, ua.hora, eq.descricao as equipamento ")
        ' The derived table picks one event per person in three steps: the innermost query finds
        ' each person's latest date, the middle one the latest hora on that date, and the outer
        ' one the highest id among events at that date and hora. Two events of one person on day D
        ' at hora 7200 with ids 10 and 11 yield id 11.
        sql.Append("from ( ")
        sql.Append("select uah.pessoa_id, uah.data, uah.hora, max(ua.id) as id ")
        sql.Append("from ")
        sql.Append("eventos_registros")
        sql.Append(" ua ")
        sql.Append("inner join ( ")
        sql.Append("select uad.pessoa_id, uad.data, max(uah.hora) as hora ")
        sql.Append("from ")
        sql.Append("eventos_registros")
        sql.Append(" uah ")
        sql.Append("inner join (select uad.pessoa_id, max(uad.data) as data from ")
        sql.Append("eventos_registros")
        sql.Append(" uad group by uad.pessoa_id) uad on uad.pessoa_id = uah.pessoa_id and uad.data = uah.data ")
        sql.Append("group by uad.pessoa_id, uad.data")
        sql.Append(") uah on ua.pessoa_id = uah.pessoa_id and ua.data = uah.data and ua.hora = uah.hora ")
        sql.Append("group by uah.pessoa_id, uah.data, uah.hora ")
        sql.Append(") ua ")
        sql.Append("inner join ")
        sql.Append("eventos_registros")
        sql.Append(" a on a.id = ua.id ")
        sql.Append("inner join equipamentos eq on eq.id = a.equipamento_id ")
        ' A right join keeps every person even without a matching event; their data, hora and
        ' equipamento are NULL and ultimo_acesso ends up empty.
        If filtrosRelatorio.ListarSemAcesso Then
            sql.Append("right ")
        Else
            sql.Append("inner ")
        End If
        sql.Append("join pessoas p on p.id = ua.pessoa_id ")
        sql.Append("inner join classificacoes c on c.id = p.classificacao_id ")
        sql.Append("inner join empresas e on e.id = p.empresa_id ")
        sql.Append("where p.estado <> ")
        ' The integer overload of Append writes the same text as "3".
        sql.Append(3)

        ' Names for the subtitle are looked up here from the ids, unlike the vehicle report, which
        ' uses names supplied by the caller.
        If filtrosRelatorio.EmpresaId > 0 Then

            sql.Append(" and p.empresa_id = ")
            sql.Append(filtrosRelatorio.EmpresaId)
            tituloFiltro.Append(minhaSESSAO.TraduzPalavra("Empresa") & ": ")
            tituloFiltro.Append(empresas.RetornaNome(filtrosRelatorio.EmpresaId))
            tituloFiltro.Append(". ")

        Else

            Dim restricao As String = minhasUsuarios.RetornaRestricoesEmpresas(minhaSESSAO.DadosUsuario.ID)

            If Not String.IsNullOrEmpty(restricao) Then
                sql.Append(" and p.empresa_id in ")
                sql.Append(restricao)
            End If

        End If

        If filtrosRelatorio.ClassificacaoId > 0 Then

            sql.Append(" and p.classificacao_id = ")
            sql.Append(filtrosRelatorio.ClassificacaoId)
            tituloFiltro.Append(minhaSESSAO.TraduzPalavra("Classificação") & ": ")
            tituloFiltro.Append(New Comum.Classificacoes(minhaSESSAO).RetornaDescricao(filtrosRelatorio.ClassificacaoId))
            tituloFiltro.Append(". ")

        Else

            Dim restricao As String = minhasUsuarios.RetornaRestricoesClassif(minhaSESSAO.DadosUsuario.ID)

            If Not String.IsNullOrEmpty(restricao) Then
                sql.Append(" and p.classificacao_id in ")
                sql.Append(restricao)
            End If

        End If

        ' Only the subtitle text is built here. Operator 0 reads "Maior que" and 1 "Menor que";
        ' unit 0 is days, 1 hours, 2 minutes. Any other value adds no word for that part.
        If filtrosRelatorio.QuantidadeUltimoAcesso IsNot Nothing Then

            tituloFiltro.Append(minhaSESSAO.TraduzPalavra("Último Acesso") & " ")

            Select Case filtrosRelatorio.OperadorUltimoAcesso

                Case 0
                    tituloFiltro.Append(minhaSESSAO.TraduzPalavra("Maior que").ToLower)

                Case 1
                    tituloFiltro.Append(minhaSESSAO.TraduzPalavra("Menor que").ToLower)

            End Select

            tituloFiltro.Append(" ")
            tituloFiltro.Append(filtrosRelatorio.QuantidadeUltimoAcesso.Value)
            tituloFiltro.Append(" ")

            Select Case filtrosRelatorio.UnidadeUltimoAcesso

                Case 0
                    tituloFiltro.Append(minhaSESSAO.TraduzPalavra("Dias").ToLower)

                Case 1
                    tituloFiltro.Append(minhaSESSAO.TraduzPalavra("Horas").ToLower)

                Case 2
                    tituloFiltro.Append(minhaSESSAO.TraduzPalavra("Minutos").ToLower)

            End Select

            tituloFiltro.Append(". ")

        End If

        ' Filter labels come from the Nome_FiltroN config entries, so the subtitle shows the
        ' site's own filter names.
        If filtrosRelatorio.Filtro1Id > 0 Then
            sql.Append(" and p.filtro1_id = ")
            sql.Append(filtrosRelatorio.Filtro1Id)
            tituloFiltro.Append(minhaSESSAO.LerConfig("Nome_Filtro1") & ": ")
            tituloFiltro.Append(New Comum.Filtro1(minhaSESSAO).RetornaDescricao(filtrosRelatorio.Filtro1Id))
            tituloFiltro.Append(". ")
        End If

        If filtrosRelatorio.Filtro2Id > 0 Then
            sql.Append(" and p.filtro2_id = ")
            sql.Append(filtrosRelatorio.Filtro2Id)
            tituloFiltro.Append(minhaSESSAO.LerConfig("Nome_Filtro2") & ": ")
            tituloFiltro.Append(New Comum.Filtro2(minhaSESSAO).RetornaDescricao(filtrosRelatorio.Filtro2Id))
            tituloFiltro.Append(". ")
        End If

        If filtrosRelatorio.Filtro3Id > 0 Then
            sql.Append(" and p.filtro3_id = ")
            sql.Append(filtrosRelatorio.Filtro3Id)
            tituloFiltro.Append(minhaSESSAO.LerConfig("Nome_Filtro3") & ": ")
            tituloFiltro.Append(New Comum.Filtro3(minhaSESSAO).RetornaDescricao(filtrosRelatorio.Filtro3Id))
            tituloFiltro.Append(". ")
        End If

        If filtrosRelatorio.Filtro4Id > 0 Then
            sql.Append(" and p.filtro4_id = ")
            sql.Append(filtrosRelatorio.Filtro4Id)
            tituloFiltro.Append(minhaSESSAO.LerConfig("Nome_Filtro4") & ": ")
            tituloFiltro.Append(New Comum.Filtro4(minhaSESSAO).RetornaDescricao(filtrosRelatorio.Filtro4Id))
            tituloFiltro.Append(". ")
        End If

        If filtrosRelatorio.Filtro5Id > 0 Then
            sql.Append(" and p.filtro5_id = ")
            sql.Append(filtrosRelatorio.Filtro5Id)
            tituloFiltro.Append(minhaSESSAO.LerConfig("Nome_Filtro5") & ": ")
            tituloFiltro.Append(New Comum.Filtro5(minhaSESSAO).RetornaDescricao(filtrosRelatorio.Filtro5Id))
            tituloFiltro.Append(". ")
        End If

        sql.Append(" order by p.nome")

        Dim dt As DataTable = minhasConsultas.RetornaTabela(sql.ToString)

        ' Added after the query and filled by the loop below for every row that is kept.
        dt.Columns.Add("ultimo_acesso", GetType(String))

        Dim unidadeTempo As TimeSpan
        Dim quantidadeTempo As Double

        ' Walks backwards so RemoveAt does not shift rows that are still to be visited.
        For i As Integer = dt.Rows.Count - 1 To 0 Step -1

            ' Rows without an event, which only occur with ListarSemAcesso, skip the time filter
            ' and are kept even when it is active.
            If Not dt.Rows(i).Item("data") Is DBNull.Value Then

                'Filtra último acesso
                If filtrosRelatorio.QuantidadeUltimoAcesso IsNot Nothing Then

                    quantidadeTempo = 0
                    ' hora is seconds since midnight added to the event date. An event today at
                    ' 28800 (08:00) read at 10:30 gives 2.5 TotalHours.
                    unidadeTempo = Now - CDate(dt.Rows(i).Item("data")).AddSeconds(CDbl(dt.Rows(i).Item("hora")))

                    ' An unknown unit leaves quantidadeTempo at 0.
                    Select Case filtrosRelatorio.UnidadeUltimoAcesso

                        Case 0
                            quantidadeTempo = unidadeTempo.TotalDays

                        Case 1
                            quantidadeTempo = unidadeTempo.TotalHours

                        Case 2
                            quantidadeTempo = unidadeTempo.TotalMinutes

                    End Select

                    ' Operator 0 keeps only rows strictly above the quantity; any other operator
                    ' keeps only rows strictly below it. With 3 days and operator 0, an event 2.5
                    ' days old is removed and one 4 days old is kept.
                    If filtrosRelatorio.OperadorUltimoAcesso = 0 Then

                        If quantidadeTempo <= filtrosRelatorio.QuantidadeUltimoAcesso.Value Then
                            dt.Rows.RemoveAt(i)
                            Continue For
                        End If

                    Else

                        If quantidadeTempo >= filtrosRelatorio.QuantidadeUltimoAcesso.Value Then
                            dt.Rows.RemoveAt(i)
                            Continue For
                        End If

                    End If

                End If

                'Data e hora
                dt.Rows(i).Item("ultimo_acesso") = CDate(dt.Rows(i).Item("data")).ToString("dd/MM/yyyy") & " " & Comum.modPUBLICO.HoraSegundos(CInt(dt.Rows(i).Item("hora"))) & " - " & dt.Rows(i).Item("equipamento").ToString
            Else
                ' An empty string, not DBNull, so the column always holds text.
                dt.Rows(i).Item("ultimo_acesso") = ""
            End If

        Next

        ' With no company chosen, the logo follows the first remaining row. EmpresaId is
        ' overwritten on the caller's object. With no rows it stays 0 and RetornaLogo receives 0.
        If filtrosRelatorio.EmpresaId = 0 AndAlso dt.Rows.Count > 0 Then
            filtrosRelatorio.EmpresaId = CInt(dt.Rows(0).Item("empresa_id"))
        End If

        'Logotipo da empresa
        Dim logo As Image = empresas.RetornaLogo(filtrosRelatorio.EmpresaId)

        Return New stuRELATORIO With {.DataTable = dt,
                                      .Subtitulo = tituloFiltro.ToString,
                                      .Logo = logo}

    End Function

    ''' <summary>
    ''' Produces one summary row per person, with access count and accumulated time, in three
    ''' phases. First it lists the people who have events. Second, it scans each person's events to
    ''' pair them into intervals. Third, it may add people without events. MostrarAcessos selects
    ''' which phases run. No subtitle is set.
    ''' </summary>
    Public Function DtRelResumoDeAcessos(filtrosRelatorio As FiltrosRelatorioResumosDeAcessos) As stuRELATORIO
        Dim retorno As New stuRELATORIO
        'Pré-montando o relatório
        Dim sql As New System.Text.StringBuilder
        Dim titulo As New System.Text.StringBuilder
        Dim subtitulo As New System.Text.StringBuilder
        Dim consultas As New Comum.Consultas(minhaSESSAO)
        Dim tabela As New DataTable
        Dim dtresumo As New DataTable
        Dim condicao As New System.Text.StringBuilder
        Dim minhasUsuarios As New Comum.Usuarios(minhaSESSAO)

        ' Fixed output layout; rows added for people without access fill only the first four
        ' columns.
        With dtresumo.Columns
            .Add("n_identificador", GetType(String))
            .Add("nome", GetType(String))
            .Add("telefone", GetType(String))
            .Add("celular", GetType(String))
            .Add("email", GetType(String))
            .Add("n_acessos", GetType(Integer))
            .Add("tempo_total", GetType(String))
            .Add("n_folha", GetType(String))
        End With

        'Filtra empregados do funcionario 
        sql.Append("SELECT distinct p.id, p.n_identificador, p.nome, p.empresa_id, p.n_folha, ")
        sql.Append("p.telefone, p.celular, p.email ")
        ' The comma join repeats a person once per event, and distinct collapses these repeats to
        ' one row per person.
        sql.Append("FROM pessoas p, ")
        sql.Append("eventos_registros er ")
        sql.Append("WHERE er.pessoa_id = p.id ")
        sql.Append("and p.estado <> ")
        sql.Append((3).ToString)

        ' The date range applies only when both dates are set; if either is the default Date,
        ' every event counts.
        If filtrosRelatorio.DataInicio <> Nothing And _
            filtrosRelatorio.DataFim <> Nothing Then

            With sql
                .Append(" AND er.data BETWEEN ")
                .Append(consultas.DataSQL(filtrosRelatorio.DataInicio))
                .Append(" AND ")
                .Append(consultas.DataSQL(filtrosRelatorio.DataFim))
            End With

        End If


        If filtrosRelatorio.ClassificacaoId > 0 Then
            sql.Append(" AND p.classificacao_id = ")
            sql.Append(filtrosRelatorio.ClassificacaoId)
        Else
            Dim restricao As String = minhasUsuarios.RetornaRestricoesClassif(minhaSESSAO.DadosUsuario.ID())

            ' Length is converted to Boolean, so any non-empty list appends the clause; reading
            ' Length directly needs restricao not to be Nothing.
            If restricao.Length Then
                sql.Append(" and p.classificacao_id in ")
                sql.Append(restricao)
            End If
        End If

        If filtrosRelatorio.EmpresaId > 0 Then
            sql.Append(" AND p.empresa_id = ")
            sql.Append(filtrosRelatorio.EmpresaId)
        Else
            Dim restricao As String = minhasUsuarios.RetornaRestricoesEmpresas(minhaSESSAO.DadosUsuario.ID())

            If restricao.Length Then
                sql.Append(" and p.empresa_id in ")
                sql.Append(restricao)
            End If
        End If

        If filtrosRelatorio.Filtro1Id > 0 Then
            sql.Append(" and p.filtro1_id = ")
            sql.Append(filtrosRelatorio.Filtro1Id)
        End If

        If filtrosRelatorio.Filtro2Id > 0 Then
            sql.Append(" and p.filtro2_id = ")
            sql.Append(filtrosRelatorio.Filtro2Id)
        End If

        If filtrosRelatorio.Filtro3Id > 0 Then
            sql.Append(" and p.filtro3_id = ")
            sql.Append(filtrosRelatorio.Filtro3Id)
        End If

        If filtrosRelatorio.Filtro4Id > 0 Then
            sql.Append(" and p.filtro4_id = ")
            sql.Append(filtrosRelatorio.Filtro4Id)
        End If

        If filtrosRelatorio.Filtro5Id > 0 Then
            sql.Append(" and p.filtro5_id = ")
            sql.Append(filtrosRelatorio.Filtro5Id)
        End If

        sql.Append(" ORDER BY p.nome")

        tabela = consultas.RetornaTabela(sql.ToString)
        tabela.Columns.Add("n_acessos", GetType(Integer))
        tabela.Columns.Add("tempo_total", GetType(String))

        ' Keeps the caller's company filter, because EmpresaId is overwritten below for the logo
        ' and the no-access query still needs the original value.
        Dim empresaFiltrada As Integer = filtrosRelatorio.EmpresaId

        'Logotipo da empresa
        If tabela.Rows.Count > 0 Then
            ' Logo company is that of the first person by name, or 1 when nobody had events.
            filtrosRelatorio.EmpresaId = CInt(tabela.Rows(0).Item("empresa_id"))
        Else
            filtrosRelatorio.EmpresaId = 1
        End If

        'Empregados que NÃO apontaram e tem o interesse de mostrar
        If filtrosRelatorio.MostrarAcessos <> TipoVisualizacaoAcessos.ComAcesso Then
            ' Builds "(id1, id2, ...)" from the people who had events, for example "(4, 9)". The
            ' no-access query uses it to leave those people out. It is built only when rows
            ' without access may be shown.
            For Each linha As DataRow In tabela.Rows
                If condicao.Length > 0 Then
                    condicao.Append(", ")
                End If
                condicao.Append(linha.Item("id").ToString)
            Next
            If condicao.Length > 0 Then
                condicao.Insert(0, "(")
                condicao.Append(")")
            End If
        End If


        'Filtrando os acessos
        Dim acessos As New DataTable
        sql.Clear()

        ' One event query runs per person, ordered chronologically so that consecutive events can
        ' be paired.
        If filtrosRelatorio.MostrarAcessos <> TipoVisualizacaoAcessos.SemAcesso Then

            For Each exs As DataRow In tabela.Rows

                'Inicializando as variáveis
                sql.Clear()
                sql.Append("SELECT er.data, er.hora, er.tipo FROM ")
                sql.Append("eventos_registros er WHERE er.pessoa_id = ")
                sql.Append(exs.Item("id").ToString)

                'Filtrando pela data
                If filtrosRelatorio.DataInicio <> Nothing And filtrosRelatorio.DataFim <> Nothing Then
                    With sql
                        .Append(" AND er.data BETWEEN ")
                        .Append(consultas.DataSQL(filtrosRelatorio.DataInicio))
                        .Append(" AND ")
                        .Append(consultas.DataSQL(filtrosRelatorio.DataFim))
                    End With
                End If

                sql.Append(" ORDER BY er.data, er.hora")

                acessos = consultas.RetornaTabela(sql.ToString)

                ' contadorTempo counts the person's non-Registro events and becomes n_acessos.
                ' efetivoSegundos and contadorData hold the start of an open interval, and a
                ' contadorData of Nothing means none is open. contadorAcesso remembers the type of
                ' the event that opened it. tempoTotalMinutos accumulates differences of hora
                ' values, so despite its name it is in seconds.
                Dim contadorTempo As Integer = 0
                Dim contadorAcesso As EventosRegistrosEstacionamento.TipoRegistro
                Dim efetivoSegundos As Integer = 0
                Dim contadorData As Date = Nothing
                Dim tempoTotalMinutos As Integer = 0

                For Each acs As DataRow In acessos.Rows

                    ' Registro events are neither counted nor timed.
                    If CByte(acs.Item("tipo")) <> EventosRegistrosEstacionamento.TipoRegistro.Registro Then

                        contadorTempo += 1

                        'Se for o primeiro registro
                        If contadorData = Nothing Then
                            ' Opens an interval whenever none is open, not only on the person's
                            ' first event.
                            efetivoSegundos = CInt(acs.Item("hora").ToString)
                            contadorData = CDate(acs.Item("data").ToString)
                            contadorAcesso = CType(CByte(acs.Item("tipo")), EventosRegistrosEstacionamento.TipoRegistro)
                        Else

                            ' In direction mode, an entry while an interval is open restarts it at
                            ' the newer entry, so an open exit is dropped. An exit after an open
                            ' exit is skipped, and other types are skipped too. Only an exit after
                            ' an entry closes the interval. In the other mode, any two consecutive
                            ' events close one. For example, entries at 28800 and 29100 and an
                            ' exit at 43200 give 14100 seconds here, but 300 seconds plus an open
                            ' interval otherwise. Skipped events still raise contadorTempo.
                            If filtrosRelatorio.TipoCalculoTempoAcumulado = TipoCalculoTempoAcumulado.DeAcordoComSentido Then

                                Select Case CType(CByte(acs.Item("tipo")), EventosRegistrosEstacionamento.TipoRegistro)

                                    Case EventosRegistrosEstacionamento.TipoRegistro.AcessoEntrada
                                        If contadorAcesso = EventosRegistrosEstacionamento.TipoRegistro.AcessoEntrada Then
                                            efetivoSegundos = CInt(acs.Item("hora").ToString)
                                            contadorData = CDate(acs.Item("data").ToString)
                                            Continue For
                                        ElseIf contadorAcesso = EventosRegistrosEstacionamento.TipoRegistro.AcessoSaida Then
                                            contadorAcesso = EventosRegistrosEstacionamento.TipoRegistro.AcessoEntrada
                                            efetivoSegundos = CInt(acs.Item("hora").ToString)
                                            contadorData = CDate(acs.Item("data").ToString)
                                            Continue For
                                        End If

                                    Case EventosRegistrosEstacionamento.TipoRegistro.AcessoSaida
                                        If contadorAcesso = EventosRegistrosEstacionamento.TipoRegistro.AcessoSaida Then
                                            Continue For
                                        End If

                                    Case Else
                                        Continue For

                                End Select

                            End If

                            ' When the closing event falls on a later date, the start is pulled
                            ' back by Segundos("24:00") per whole day of gap. A start at 79200 on
                            ' day D closed at 7200 on D+1 adds 7200 − (79200 − Segundos("24:00")).
                            ' A gap of 21 or more days zeroes the start, so only the closing hora
                            ' is added.
                            If contadorData < CDate(acs.Item("Data").ToString) Then

                                ap = CDate(acs.Item("data").ToString)
                                Dim dtab As TimeSpan = ap.Subtract(contadorData)
                                If dtab.Days < 21 Then
                                    efetivoSegundos -= (Segundos("24:00") * dtab.Days)
                                Else
                                    efetivoSegundos = 0
                                End If

                            End If

                            ' Adds the interval length, then clears the start so the next counted
                            ' event opens a new interval.
                            tempoTotalMinutos += (CInt(acs.Item("hora").ToString) - efetivoSegundos)

                            'Reinicializando a variável
                            efetivoSegundos = 0
                            contadorData = Nothing

                        End If


                    End If

                Next

                'Verifica se calcula o tempo de acessos após ultima batida impar efetuada no ultimo dia
                If contadorData <> Nothing AndAlso filtrosRelatorio.CalcularBatidasImpares Then
                    'Acumula o tempo total medido em minutos
                    tempoTotalMinutos += Galnelia.Comum.modPUBLICO.Segundos("24:00") - efetivoSegundos
                End If

                ' passou excludes the person. A positive LimiteAcesso drops anyone with that many
                ' accesses or fewer: with a limit of 2, a person with 2 is dropped and one with 3
                ' is kept. LimiteTempo works the same way on the total converted to minutes.
                ' Either limit alone can exclude, and 0 disables it.
                Dim passou As Boolean = False

                If filtrosRelatorio.LimiteAcesso > 0 And _
                    filtrosRelatorio.LimiteAcesso >= contadorTempo Then
                    passou = True
                End If

                If filtrosRelatorio.LimiteTempo > 0 And _
                    filtrosRelatorio.LimiteTempo >= Galnelia.Comum.modPUBLICO.Minutos(HoraSegundos(tempoTotalMinutos)) Then
                    passou = True
                End If

                If passou = False Then
                    'Adiciona a nova linha incluindo o tempo acumulado
                    dtresumo.Rows.Add(New Object() {exs.Item("n_identificador").ToString, _
                                                             exs.Item("nome").ToString, _
                                                             exs.Item("telefone").ToString, _
                                                             exs.Item("celular").ToString, _
                                                             exs.Item("email").ToString, _
                                                             contadorTempo, _
                                                             HoraSegundos(tempoTotalMinutos), _
                                                             exs.Item("n_folha").ToString})

                    'Acumula o tempo total medido em minutos
                    filtrosRelatorio.TempoGeral += tempoTotalMinutos
                End If


            Next

        End If

        ' Adds people who match the filters but are not in the id list, that is, people with no
        ' event in the range. With no list at all (nobody had events), every matching person is
        ' added. The company test uses the saved empresaFiltrada.
        If filtrosRelatorio.MostrarAcessos <> TipoVisualizacaoAcessos.ComAcesso Then

            'Verificando os empregados que possuem acessos, se marcado apenas sem acessos anteriormente
            sql.Clear()

            sql.Append("select n_identificador, nome ")
            sql.Append("from pessoas where estado <> " & (3).ToString)

            If filtrosRelatorio.ClassificacaoId > 0 Then
                sql.Append(" and classificacao_id = ")
                sql.Append(filtrosRelatorio.ClassificacaoId)
            Else
                Dim restricao As String = minhasUsuarios.RetornaRestricoesClassif(minhaSESSAO.DadosUsuario.ID())

                If restricao.Length Then
                    sql.Append(" and classificacao_id in ")
                    sql.Append(restricao)
                End If
            End If

            If empresaFiltrada > 0 Then
                sql.Append(" and empresa_id = ")
                sql.Append(empresaFiltrada)
            Else
                Dim restricao As String = minhasUsuarios.RetornaRestricoesEmpresas(minhaSESSAO.DadosUsuario.ID())

                If restricao.Length Then
                    sql.Append(" and empresa_id in ")
                    sql.Append(restricao)
                End If
            End If

            ' Unlike the first query, the filter ids are bound as parameters here; each
            ' placeholder gets a value below under the same condition.
            If filtrosRelatorio.Filtro1Id > 0 Then
                sql.Append(" and filtro1_id = @filtro1")
            End If

            If filtrosRelatorio.Filtro2Id > 0 Then
                sql.Append(" and filtro2_id = @filtro2")
            End If

            If filtrosRelatorio.Filtro3Id > 0 Then
                sql.Append(" and filtro3_id = @filtro3")
            End If

            If filtrosRelatorio.Filtro4Id > 0 Then
                sql.Append(" and filtro4_id = @filtro4")
            End If

            If filtrosRelatorio.Filtro5Id > 0 Then
                sql.Append(" and filtro5_id = @filtro5")
            End If

            If condicao.Length > 0 Then
                sql.Append(" and not id in ")
                sql.Append(condicao.ToString)
            End If

            ' The command must be prepared before parameters are inserted, and each @filtroN in
            ' the text needs a matching Insere_Parametro call.
            consultas.PreparaSelectComando(sql.ToString)
            If filtrosRelatorio.Filtro1Id > 0 Then consultas.Insere_Parametro("@filtro1", filtrosRelatorio.Filtro1Id, Galnelia.DBA.TiposCampos.Inteiro)
            If filtrosRelatorio.Filtro2Id > 0 Then consultas.Insere_Parametro("@filtro2", filtrosRelatorio.Filtro2Id, Galnelia.DBA.TiposCampos.Inteiro)
            If filtrosRelatorio.Filtro3Id > 0 Then consultas.Insere_Parametro("@filtro3", filtrosRelatorio.Filtro3Id, Galnelia.DBA.TiposCampos.Inteiro)
            If filtrosRelatorio.Filtro4Id > 0 Then consultas.Insere_Parametro("@filtro4", filtrosRelatorio.Filtro4Id, Galnelia.DBA.TiposCampos.Inteiro)
            If filtrosRelatorio.Filtro5Id > 0 Then consultas.Insere_Parametro("@filtro5", filtrosRelatorio.Filtro5Id, Galnelia.DBA.TiposCampos.Inteiro)
            Using tabelaExtra As DataTable = consultas.RetornaSelectComando()
                For Each ext As DataRow In tabelaExtra.Rows
                    ' Only four values are given, so the remaining columns, including n_acessos
                    ' and tempo_total, keep their default DBNull.
                    dtresumo.Rows.Add(New Object() {ext.Item("n_identificador"), ext.Item("nome"), "", ""})

                Next

            End Using

        End If


        ' Both masking settings must read exactly "True" to take effect.
        If minhaSESSAO.LerConfig("UsarMascaraNIdentificador").Equals("True") Then
            OcultaColuna(dtresumo, "n_identificador")
        End If

        If minhaSESSAO.LerConfig("UsarMascaraNFolha").Equals("True") Then
            OcultaColuna(dtresumo, "n_folha")
        End If

        ' Sorting by name interleaves people with and without access; ToTable copies the rows in
        ' that order.
        dtresumo.DefaultView.Sort = "nome asc"


        retorno.DataTable = dtresumo.DefaultView.ToTable
        ' Uses the EmpresaId set earlier, either the first listed person's company or 1, not the
        ' caller's original filter.
        retorno.Logo = New Empresas(minhaSESSAO, False, False).RetornaLogo(filtrosRelatorio.EmpresaId)

        Return retorno

    End Function

End Class
