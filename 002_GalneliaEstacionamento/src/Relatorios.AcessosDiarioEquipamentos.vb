' Builds the data tables behind four reports: the daily access events, a presence sheet that pairs
' entries and exits, the access events per equipment over a date range, and the history of numbers
' given to people. Each builder writes SQL text from its filter object. It adds the current user's
' classification, company and, for events, equipment restrictions only when the matching explicit
' filter is unset. It runs the query through Consultas.RetornaTabela, derives display columns, and
' wraps the table with the logo of the first row's company in a stuRELATORIO. The presence sheet
' reads the daily table's pessoa_id, hora, hora_c, tipo, nome, n_identificador and empresa_id
' columns, either from a table it is given or by running the daily query first.
Option Explicit On
Imports System.Text
Imports Stimulsoft.Report
Imports Galnelia.Comum
Imports Galnelia.Comum.Constantes

Partial Public Class Relatorios

    ''' <summary>
    ''' Person conditions go into select1 and event conditions into select2. select2 starts with the
    ''' date condition and has no leading "and", so its text can follow either "where" or "and".
    ''' Every select2 append must happen before the SomentePrimeiroAcessoDoDia block, which copies
    ''' its text.
    ''' </summary>
    Public Function DtAcessosDiario(ByVal filtrosRelatorio As Relatorios.FiltrosRelatorioAcessoDiario) As stuRELATORIO

        Dim minhasConsultas As New Consultas(minhaSESSAO)

        Dim select1 As New StringBuilder
        Dim select2 As New StringBuilder

        select1.Append("SELECT  ea.id, ")
        select1.Append(" p.nome, ea.pessoa_id,  ea.hora, ")
        select1.Append(" e.descricao as nome_equipamento, ea.tipo, ea.descricao, p.n_identificador, ")
        select1.Append(" p.filtro1_id, filtro2_id, p.empresa_id, p.n_folha ")
        select1.Append(" FROM eventos_registros ea ")
        select1.Append(" INNER JOIN pessoas p ON p.id = ea.pessoa_id ")
        select1.Append(" INNER JOIN equipamentos e ON e.id = ea.equipamento_id ")
        select1.Append("WHERE p.estado <> " & (3).ToString)

        ' The date condition is always present; DataSQL turns the filter date into the SQL date
        ' text used by this session.
        select2.Append(" ea.data = " & minhasConsultas.DataSQL(filtrosRelatorio.Data))

        ' For each of these id filters, zero or a negative value means no filter.
        If filtrosRelatorio.EmpresaId > 0 Then
            select1.Append(" and p.empresa_id = " & filtrosRelatorio.EmpresaId)
        End If

        If filtrosRelatorio.ClassificacaoId > 0 Then
            select1.Append(" and p.classificacao_id = " & filtrosRelatorio.ClassificacaoId)
        End If

        If filtrosRelatorio.Filtro1Id > 0 Then
            select1.Append(" and p.filtro1_id = " & filtrosRelatorio.Filtro1Id)
        End If

        If filtrosRelatorio.Filtro2Id > 0 Then
            select1.Append(" and p.filtro2_id = " & filtrosRelatorio.Filtro2Id)
        End If

        If filtrosRelatorio.Filtro3Id > 0 Then
            select1.Append(" and p.filtro3_id = " & filtrosRelatorio.Filtro3Id)
        End If

        If filtrosRelatorio.Filtro4Id > 0 Then
            select1.Append(" and p.filtro4_id = " & filtrosRelatorio.Filtro4Id)
        End If

        If filtrosRelatorio.Filtro5Id > 0 Then
            select1.Append(" and p.filtro5_id = " & filtrosRelatorio.Filtro5Id)
        End If

        ' The hour window applies only when both bounds are dates, so a single bound is ignored.
        ' Both bounds are inclusive and are compared against the values Segundos returns for the
        ' two times.
        If IsDate(filtrosRelatorio.HoraInicio) AndAlso IsDate(filtrosRelatorio.HoraFim) Then
            select2.Append(" and ea.hora >= " & Comum.modPUBLICO.Segundos(filtrosRelatorio.HoraInicio))
            select2.Append(" and ea.hora <= " & Comum.modPUBLICO.Segundos(filtrosRelatorio.HoraFim))
        End If

        If filtrosRelatorio.PessoaId > 0 Then
            select2.Append(" and ea.pessoa_id = " & filtrosRelatorio.PessoaId)
        End If

        ' A String's Length converts to True when it is nonzero. The list passes through
        ' ListaIdsNumericosSQL, so a malformed list throws before any query runs.
        If filtrosRelatorio.Equipamentos.Length Then
            select2.Append(" and ea.equipamento_id in (")
            select2.Append(ListaIdsNumericosSQL(filtrosRelatorio.Equipamentos))
            select2.Append(")")
        End If

        ' Filtrar_Todos adds no condition; any other value is appended as its numeric value.
        If filtrosRelatorio.FiltroTipoRegistro <> EventosRegistrosEstacionamento.TipoRegistro.Filtrar_Todos Then
            select2.Append(" and ea.tipo = ")
            select2.Append(filtrosRelatorio.FiltroTipoRegistro)
        End If

        'Classificações do usuário
        Dim T As String
        ' Each Retorna... result is appended directly after "in ", so a nonempty result must
        ' already be a parenthesised list. Empty text means the user has no restriction. Each
        ' restriction is skipped when the caller set an explicit filter for the same field.
        Dim minhasUsuarios As New Usuarios(minhaSESSAO)
        T = minhasUsuarios.RetornaRestricoesClassif(minhaSESSAO.DadosUsuario.ID)

        If T.Length <> 0 And filtrosRelatorio.ClassificacaoId = 0 Then
            select1.Append(" and p.classificacao_id in ")
            select1.Append(T)
        End If

        'Empresas do usuário
        T = minhasUsuarios.RetornaRestricoesEmpresas(minhaSESSAO.DadosUsuario.ID)

        If T.Length <> 0 And filtrosRelatorio.EmpresaId = 0 Then
            select1.Append(" and p.empresa_id in ")
            select1.Append(T)
        End If

        'Equipamentos do usuário
        T = minhasUsuarios.RetornaRestricoesEquipamentos(minhaSESSAO.DadosUsuario.ID)

        ' The equipment restriction goes into select2 so that it also applies inside the
        ' first-access subqueries.
        If T.Length <> 0 And filtrosRelatorio.Equipamentos.Length = 0 Then
            select2.Append(" and ea.equipamento_id in ")
            select2.Append(T)
        End If

        ' With this flag, each person keeps one event. The inner query finds the person's earliest
        ' hora among events that pass select2, and the outer selection keeps the lowest id at that
        ' hora. Example: ids 10 and 12 at hora 30000 and id 15 at 31000 leave only id 10. The
        ' person conditions in select1 still filter the outer rows.
        If filtrosRelatorio.SomentePrimeiroAcessoDoDia Then
            select1.Append(" and ea.id in ( ")
            select1.Append("select min(ea.id) as id ")
            select1.Append("from ( ")
            select1.Append("select min(ea.hora) as hora, ea.pessoa_id ")
            select1.Append("from eventos_registros ea ")
            select1.Append("where ")
            select1.Append(select2.ToString)
            select1.Append(" group by ea.pessoa_id) t ")
            ' Several events of one person can share the minimum hora. Joining back on hora and
            ' the same conditions (date included) and taking min(ea.id) keeps exactly one of that
            ' day's events per person.
            select1.Append("inner join eventos_registros ea on ea.hora = t.hora and ea.pessoa_id = t.pessoa_id and ")
            select1.Append(select2.ToString)
            select1.Append(" group by t.pessoa_id ")
            select1.Append(") ")
        Else
            select1.Append(" and ")
            select1.Append(select2.ToString)
        End If

        select1.Append(" ORDER BY ea.hora")

        Dim T1 = minhasConsultas.RetornaTabela(select1.ToString, 0, False)
        ' hora_c holds the hora formatted by HoraSegundos for display; the raw hora stays for
        ' ordering and for the presence sheet's arithmetic.
        T1.Columns.Add("hora_c", GetType(String))

        For Each item As DataRow In T1.Rows
            item("hora_c") = Comum.modPUBLICO.HoraSegundos(item("hora"))
        Next

        ' negado is True only for AcessoNegado events, so the report can set denied rows apart.
        T1.Columns.Add("negado", GetType(Boolean))

        For Each item As DataRow In T1.Rows
            Dim tipoEvento As EventosRegistrosEstacionamento.TipoRegistro = item("tipo")
            item("negado") = tipoEvento = EventosRegistrosEstacionamento.TipoRegistro.AcessoNegado
        Next

        Dim minhasFiltro1 As New Filtro1(minhaSESSAO)
        Dim minhasFiltro2 As New Filtro2(minhaSESSAO)

        'Adicionando novas colunas, com os valores dos filtros
        T1.Columns.Add("filtro1", GetType(String))
        T1.Columns.Add("filtro2", GetType(String))

        ' Each description is looked up with one call per row; a row with a null id keeps a null
        ' description.
        For Each item As DataRow In T1.Rows
            If item("filtro1_id") IsNot DBNull.Value Then
                item("filtro1") = minhasFiltro1.RetornaDescricao(item("filtro1_id"))
            End If

            If item("filtro2_id") IsNot DBNull.Value Then
                item("filtro2") = minhasFiltro2.RetornaDescricao(item("filtro2_id"))
            End If
        Next

        'Removendo as colunas com ids
        T1.Columns.Remove(T1.Columns("filtro1_id"))
        ' Only the resolved descriptions reach the report; the presence sheet does not read these
        ' id columns.
        T1.Columns.Remove(T1.Columns("filtro2_id"))

        ' The filter's EmpresaId is overwritten with the company of the first row, which is the
        ' earliest event because of the ORDER BY, or with 1 when nothing matched; the logo below
        ' uses it.
        If T1.Rows.Count > 0 Then
            filtrosRelatorio.EmpresaId = T1.Rows(0).Item("empresa_id")
        Else
            filtrosRelatorio.EmpresaId = 1
        End If

        T1.Columns("empresa_id").SetOrdinal(T1.Columns.Count - 1)

        ' The setting must equal exactly "True", a case-sensitive compare, before n_folha goes
        ' through OcultaColuna.
        If minhaSESSAO.LerConfig("UsarMascaraNFolha").Equals("True") Then
            Comum.modPUBLICO.OcultaColuna(T1, "n_folha")
        End If

        Dim logo = New Empresas(minhaSESSAO, False, False).RetornaLogo(filtrosRelatorio.EmpresaId)

        Dim relatorio As New stuRELATORIO
        relatorio.Logo = logo
        relatorio.DataTable = T1

        Return relatorio

    End Function

    ''' <summary>
    ''' Rebuilds a comma-separated id list from parsed integers. Example: " 4, 17" gives "4,17". Any
    ''' part that is not an integer, including the empty part in "4,,17" or after a trailing comma,
    ''' throws ArgumentException.
    ''' </summary>
    Private Shared Function ListaIdsNumericosSQL(ByVal ids As String) As String
        Dim partes As New System.Collections.Generic.List(Of String)
        For Each parte As String In ids.Split(","c)
            Dim id As Long
            If Not Long.TryParse(parte.Trim, Globalization.NumberStyles.Integer, Globalization.CultureInfo.InvariantCulture, id) Then
                Throw New ArgumentException("Lista de equipamentos inválida.")
            End If
            partes.Add(id.ToString(Globalization.CultureInfo.InvariantCulture))
        Next
        Return String.Join(",", partes.ToArray)
    End Function

    ''' <summary>
    ''' Runs the daily query with the same filters and hands its table to the table-based overload.
    ''' </summary>
    Public Function DtAcessosDiarioRelPresenca(ByVal filtrosRelatorio As Relatorios.FiltrosRelatorioAcessoDiario, Optional somenteTotais As Boolean = False, Optional somenteIncompletos As Boolean = False) As stuRELATORIO
        Return DtAcessosDiarioRelPresenca(DtAcessosDiario(filtrosRelatorio).DataTable, somenteTotais, somenteIncompletos)
    End Function

    ''' <summary>
    ''' Builds rows of Nome followed by Entrada1, Saida1, Entrada2 and Saida2. contadorRecepcao
    ''' indexes these by ordinal 1 to 4, so reordering the columns breaks the mapping.
    ''' </summary>
    Public Function DtAcessosDiarioRelPresenca(ByVal tabelaAcessoDiario As DataTable, Optional somenteTotais As Boolean = False, Optional somenteIncompletos As Boolean = False) As stuRELATORIO

        Dim minhasConsultas As New Consultas(minhaSESSAO)

        Dim dataTable1 As New DataTable

        ' contaRecepcao is the pessoa_id being processed and starts at 0. linha_rec is the row
        ' being filled, -1 for none. pendente holds the hora of an open entry; in incomplete mode
        ' -1 means no entry is open.
        Dim contaRecepcao As Integer = 0

        Dim nome_recepcao As String = ""
        Dim tot_rec As Integer = 0

        Dim contadorRecepcao As Integer = 1
        Dim linha_rec As Integer = -1

        Dim total_rec As Integer = 0
        Dim total_todos As Integer = 0

        Dim pendente As Integer = 0
        Dim nIdentificador As String = ""

        dataTable1.Columns.Add("Nome", GetType(String))
        dataTable1.Columns.Add("Entrada1", GetType(String))
        dataTable1.Columns.Add("Saida1", GetType(String))
        dataTable1.Columns.Add("Entrada2", GetType(String))
        dataTable1.Columns.Add("Saida2", GetType(String))
        dataTable1.Columns.Add("Total", GetType(String))
        dataTable1.Columns.Add("total_final", GetType(String))
        dataTable1.Columns.Add("n_identificador", GetType(String))

        Dim empresaId As Integer

        ' The sort and RowFilter are set on the caller's table view and remain after return.
        ' Denied events are filtered out, so they never count as an entry or an exit.
        With tabelaAcessoDiario
            .DefaultView.Sort = ("pessoa_id, hora")
            .DefaultView.RowFilter = "tipo <> " & EventosRegistrosEstacionamento.TipoRegistro.AcessoNegado
            ' In incomplete mode the sorted events alternate between entry and exit through
            ' pendente. The toggle is not reset when pessoa_id changes.
            If somenteIncompletos And .DefaultView.Count <> 0 Then pendente = -1
            For i As Integer = 0 To .DefaultView.Count - 1
                If somenteIncompletos Then
                    ' When the person changes while the previous person still has an open entry, a
                    ' row is added with that person's name, identifier, and the open entry's time
                    ' in Total.
                    If Not contaRecepcao = CInt(.DefaultView.Item(i).Item("pessoa_id")) And Not pendente = -1 Then
                        dataTable1.Rows.Add(dataTable1.NewRow)
                        linha_rec = dataTable1.Rows.Count - 1
                        dataTable1.Rows(linha_rec).Item("Nome") = nome_recepcao
                        dataTable1.Rows(linha_rec).Item("total") = Comum.modPUBLICO.HoraSegundos(pendente)
                        dataTable1.Rows(linha_rec).Item("n_identificador") = nIdentificador
                    End If
                    contaRecepcao = .DefaultView.Item(i).Item("pessoa_id")
                    nome_recepcao = .DefaultView.Item(i).Item("nome")
                    If Not .DefaultView.Item(i).Item("n_identificador") Is DBNull.Value Then
                        nIdentificador = .DefaultView.Item(i).Item("n_identificador")
                    Else
                        nIdentificador = ""
                    End If
                    If pendente = -1 Then
                        'Apontou entrada
                        pendente = .DefaultView.Item(i).Item("hora")
                    Else
                        'Apontou saída
                        pendente = -1
                    End If
                Else
                    ' A new person first gets the previous person's accumulated total written to
                    ' their last row. A fresh row then starts, and the counter and total reset.
                    If Not contaRecepcao = CInt(.DefaultView.Item(i).Item("pessoa_id")) Then
                        If Not linha_rec = -1 Then
                            dataTable1.Rows(linha_rec).Item("total") = (Comum.modPUBLICO.HoraSegundos(tot_rec))
                        End If
                        dataTable1.Rows.Add(dataTable1.NewRow)
                        linha_rec = dataTable1.Rows.Count - 1
                        contaRecepcao = .DefaultView.Item(i).Item("pessoa_id")
                        contadorRecepcao = 1
                        tot_rec = 0
                    End If
                    ' Once four times have filled Entrada1 to Saida2, a fifth event opens a
                    ' continuation row. With somenteTotais no times are written, so the same row
                    ' is reused.
                    If contadorRecepcao >= 5 Then
                        If Not somenteTotais Then
                            dataTable1.Rows.Add(dataTable1.NewRow) ' adiciona uma linha
                            linha_rec = dataTable1.Rows.Count - 1
                        End If
                        contadorRecepcao = 1
                    End If

                    dataTable1.Rows(linha_rec).Item("n_identificador") = .DefaultView.Item(i).Item("n_identificador")
                    dataTable1.Rows(linha_rec).Item("Nome") = .DefaultView.Item(i).Item("nome")

                    If Not somenteTotais Then dataTable1.Rows(linha_rec).Item(contadorRecepcao) = .DefaultView.Item(i).Item("hora_c")


                    ' Odd positions are entries and even positions close the pair. Example: 28800,
                    ' 43200, 46800 and 61200 add 14400 + 14400 = 28800 to tot_rec and total_todos.
                    ' An unmatched last entry adds nothing.
                    If contadorRecepcao Mod 2 = 1 Then
                        pendente = .DefaultView.Item(i).Item("hora")
                    Else
                        pendente = CInt(.DefaultView.Item(i).Item("hora")) - pendente
                        tot_rec = tot_rec + pendente
                        total_todos = total_todos + pendente
                    End If
                    contadorRecepcao = contadorRecepcao + 1
                End If
            Next
            ' An entry still open for the last person after the loop produces that person's row
            ' here.
            If somenteIncompletos AndAlso pendente <> -1 Then
                dataTable1.Rows.Add(dataTable1.NewRow)
                linha_rec = dataTable1.Rows.Count - 1
                dataTable1.Rows(linha_rec).Item("Nome") = nome_recepcao
                dataTable1.Rows(linha_rec).Item("total") = Comum.modPUBLICO.HoraSegundos(pendente)
                dataTable1.Rows(linha_rec).Item("n_identificador") = (nIdentificador)
            End If
        End With

        ' The last row gets the summary. In incomplete mode total_final is the row count.
        ' Otherwise it receives the last person's total, which no later person change wrote, and
        ' total_final gets the total across all people. The lookup "total" matches the "Total"
        ' column because DataTable column names are resolved without regard to case.
        If Not linha_rec = -1 Then
            If somenteIncompletos Then
                dataTable1.Rows(linha_rec).Item("total_final") = CStr(dataTable1.Rows.Count)
            Else
                dataTable1.Rows(linha_rec).Item("total") = Comum.modPUBLICO.HoraSegundos(tot_rec)
                dataTable1.Rows(linha_rec).Item("total_final") = Comum.modPUBLICO.HoraSegundos(total_todos)
            End If
        End If

        ' The company comes from the first underlying row, not the sorted view, and denied events
        ' count; it is 1 when the table is empty.
        If tabelaAcessoDiario.Rows.Count > 0 Then
            empresaId = tabelaAcessoDiario.Rows(0).Item("empresa_id")
        Else
            empresaId = 1
        End If

        Dim logo = New Empresas(minhaSESSAO, False, False).RetornaLogo(empresaId)
        Dim relatorio As New stuRELATORIO
        relatorio.Logo = logo
        relatorio.DataTable = dataTable1

        Return relatorio

    End Function

    ''' <summary>
    ''' Lists events over a date range, joined to equipment, classification and person. Left joins
    ''' bring the five filter descriptions, so a person without them still appears. An event whose
    ''' person has no matching classification row is dropped by c.id = p.classificacao_id.
    ''' </summary>
    Public Function DtAcessosEquipamentos(ByVal filtrosRelatorio As Relatorios.FiltrosRelatorioAcessoEquipamentos) As stuRELATORIO

        Dim minhasConsultas As New Consultas(minhaSESSAO)
        Dim select1 As New StringBuilder

        With select1
            .Append("SELECT p.nome, er.data, er.hora, er.descricao, er.tipo, ")
            .Append("e.descricao as nome_equipamento, c.descricao as nome_classif, ")
            .Append("p.empresa_id, p.obs, ")
            .Append("filtro1.descricao filtro1, filtro2.descricao filtro2, filtro3.descricao filtro3, ")
            .Append("filtro4.descricao filtro4, filtro5.descricao filtro5 ")
            .Append("FROM ")
            .Append(" eventos_registros er, equipamentos e, classificacoes c, pessoas p ")
            .Append(" left join filtro1 on filtro1.id = p.filtro1_id ")
            .Append(" left join filtro2 on filtro2.id = p.filtro2_id ")
            .Append(" left join filtro3 on filtro3.id = p.filtro3_id ")
            .Append(" left join filtro4 on filtro4.id = p.filtro4_id ")
            .Append(" left join filtro5 on filtro5.id = p.filtro5_id ")
            .Append("WHERE p.id = er.pessoa_id and e.id = er.equipamento_id ")
            .Append("and c.id = p.classificacao_id and p.estado <> " & (3).ToString)

            ' BETWEEN includes both the initial and the final date.
            .Append(" and (er.data between " & minhasConsultas.DataSQL(filtrosRelatorio.DataInicial) & " and " & minhasConsultas.DataSQL(filtrosRelatorio.DataFinal) & ") ")

            ' Keeps only the AcessoEntrada, AcessoSaida and Usuario types, so AcessoNegado events
            ' are excluded.
            If filtrosRelatorio.SomenteLiberados Then
                .Append(" and er.tipo in (" & EventosRegistrosEstacionamento.TipoRegistro.AcessoEntrada.GetHashCode & "," & EventosRegistrosEstacionamento.TipoRegistro.AcessoSaida.GetHashCode & "," & EventosRegistrosEstacionamento.TipoRegistro.Usuario.GetHashCode & ")")
            End If

        End With

        ' Equipment here is a single id rather than a list.
        If filtrosRelatorio.EquipamentoId > 0 Then
            select1.Append(" and er.equipamento_id = " & filtrosRelatorio.EquipamentoId)
        End If

        If filtrosRelatorio.ClassificacaoId > 0 Then
            select1.Append(" and p.classificacao_id = " & filtrosRelatorio.ClassificacaoId)
        End If

        If filtrosRelatorio.EmpresaId > 0 Then
            select1.Append(" and p.empresa_id = " & filtrosRelatorio.EmpresaId)
        End If

        If filtrosRelatorio.Filtro1Id > 0 Then
            select1.Append(" and p.filtro1_id = " & filtrosRelatorio.Filtro1Id)
        End If

        If filtrosRelatorio.Filtro2Id > 0 Then
            select1.Append(" and p.filtro2_id = " & filtrosRelatorio.Filtro2Id)
        End If

        If filtrosRelatorio.Filtro3Id > 0 Then
            select1.Append(" and p.filtro3_id = " & filtrosRelatorio.Filtro3Id)
        End If

        If filtrosRelatorio.Filtro4Id > 0 Then
            select1.Append(" and p.filtro4_id = " & filtrosRelatorio.Filtro4Id)
        End If

        If filtrosRelatorio.Filtro5Id > 0 Then
            select1.Append(" and p.filtro5_id = " & filtrosRelatorio.Filtro5Id)
        End If

        'Classificações do usuário
        Dim T As String
        Dim minhasUsuarios As New Usuarios(minhaSESSAO)
        T = minhasUsuarios.RetornaRestricoesClassif(minhaSESSAO.DadosUsuario.ID)

        If T.Length <> 0 And filtrosRelatorio.ClassificacaoId = 0 Then
            select1.Append(" and p.classificacao_id in ")
            select1.Append(T)
        End If

        'Empresas do usuário
        T = minhasUsuarios.RetornaRestricoesEmpresas(minhaSESSAO.DadosUsuario.ID)

        If T.Length <> 0 And filtrosRelatorio.EmpresaId = 0 Then
            select1.Append(" and p.empresa_id in ")
            select1.Append(T)
        End If

        'Equipamentos do usuário
        T = minhasUsuarios.RetornaRestricoesEquipamentos(minhaSESSAO.DadosUsuario.ID)

        ' The equipment restriction applies only when no single equipment was chosen.
        If T.Length <> 0 And filtrosRelatorio.EquipamentoId = 0 Then
            select1.Append(" and er.equipamento_id in ")
            select1.Append(T)
        End If

        select1.Append(" order by ")
        ' Ordering by equipment description first groups each equipment's events together, by date
        ' and time within each group.
        If filtrosRelatorio.OrdenarPorEquipamento Then
            select1.Append("e.descricao, ")
        End If
        select1.Append("er.data, er.hora")

        Dim T1 = minhasConsultas.RetornaTabela(select1.ToString, 0, False)

        ' The same display columns as the daily report: formatted hora_c and the negado flag.
        T1.Columns.Add("hora_c", GetType(String))
        For i As Integer = 0 To T1.Rows.Count - 1
            Dim horas = T1.Rows(i).Item("hora")
            T1.Rows(i).Item("hora_c") = Comum.modPUBLICO.HoraSegundos(horas)
        Next

        T1.Columns.Add("negado", GetType(Boolean))

        For Each item As DataRow In T1.Rows
            Dim tipoEvento As EventosRegistrosEstacionamento.TipoRegistro = item("tipo")
            item("negado") = tipoEvento = EventosRegistrosEstacionamento.TipoRegistro.AcessoNegado
        Next

        ' The same company choice as the daily report: the first row's company, or 1 when nothing
        ' matched.
        If T1.Rows.Count > 0 Then
            filtrosRelatorio.EmpresaId = T1.Rows(0).Item("empresa_id")
        Else
            filtrosRelatorio.EmpresaId = 1
        End If

        Dim logo = New Empresas(minhaSESSAO, False, False).RetornaLogo(filtrosRelatorio.EmpresaId)

        Dim relatorio As New stuRELATORIO
        relatorio.Logo = logo
        relatorio.DataTable = T1

        Return relatorio

    End Function

    ''' <summary>
    ''' Lists number-history records in a period. TipoData chooses whether the period tests each
    ''' record's start date or its end date.
    ''' </summary>
    Public Function DtRelNumerosUtilizados(ByVal filtrosRelatorio As Relatorios.FiltrosRelatorioNumerosUsados) As stuRELATORIO

        Dim select1 As New StringBuilder
        Dim minhasConsultas As New Consultas(minhaSESSAO)
        Dim TextoSubtitulo As New StringBuilder
        Dim campoData As String

        If filtrosRelatorio.TipoData = TipoDataRelatorioUnidade.DataEntrada Then
            campoData = "h.data_inicio"
        Else
            campoData = "h.data_fim"
        End If

        select1.Append("select p.nome,")
        select1.Append(" case")
        ' tipo_numero 0 and 1 are labelled with the configured field names; both fall back to the
        ' same default text.
        select1.Append(" when h.tipo_numero = 0 then '" & minhaSESSAO.RetornaNomeCampo("CONFIG_Nome_Pessoas_NIdentificador", "Nº Provisório") & "'")
        select1.Append(" when h.tipo_numero = 1 then '" & minhaSESSAO.RetornaNomeCampo("CONFIG_Nome_Pessoas_NProvisorio", "Nº Provisório") & "'")
        select1.Append(" end as tipo_numero,")
        select1.Append(" h.numero, h.data_inicio, h.hora_inicio, h.data_fim, h.hora_fim, p.empresa_id")
        select1.Append(" from numeros_historico h, pessoas p")
        select1.Append(" where h.pessoa_id = p.id")

        'Pessoas Desligadas
        If Not filtrosRelatorio.IncluirDesligados Then
            select1.Append(" and p.estado <> ")
            select1.Append((3).ToString)
        End If

        ' Both period bounds are inclusive and test the chosen date column.
        select1.Append(" and ")
        select1.Append(campoData)
        select1.Append(" >= ")
        select1.Append(minhasConsultas.DataSQL(filtrosRelatorio.DataInicio))
        select1.Append(" and ")
        select1.Append(campoData)
        select1.Append(" <= ")
        select1.Append(minhasConsultas.DataSQL(filtrosRelatorio.DataFim))

        ' The subtitle receives a translated description of each applied filter, in the order the
        ' filters are applied.
        TextoSubtitulo.Append(minhaSESSAO.TraduzPalavra("Período", False, False) & ": " & minhaSESSAO.TraduzPalavra("De", False, False) & " ")
        TextoSubtitulo.Append(filtrosRelatorio.DataInicio.ToString("dd/MM/yyyy"))
        TextoSubtitulo.Append(" " & minhaSESSAO.TraduzPalavra("até", False, False) & " ")
        TextoSubtitulo.Append(filtrosRelatorio.DataFim.ToString("dd/MM/yyyy"))
        TextoSubtitulo.Append(". ")

        ' When a person is chosen, the user's classification and company restrictions are skipped.
        ' Otherwise they always apply, because this report has no explicit classification or
        ' company filter. The If tests Length converted to Boolean.
        If filtrosRelatorio.PessoaId > 0 Then
            select1.Append(" and h.pessoa_id = ")
            select1.Append(filtrosRelatorio.PessoaId.ToString)
            TextoSubtitulo.Append(minhaSESSAO.TraduzPalavra("Pessoa", False, False) & " = ")
            TextoSubtitulo.Append(filtrosRelatorio.PessoaNome)
            TextoSubtitulo.Append(". ")
        Else
            Dim minhasUsuarios As New Usuarios(minhaSESSAO)
            Dim T = minhasUsuarios.RetornaRestricoesClassif(minhaSESSAO.DadosUsuario.ID)
            If T.Length Then
                select1.Append(" and p.classificacao_id in ")
                select1.Append(T)
            End If

            T = minhasUsuarios.RetornaRestricoesEmpresas(minhaSESSAO.DadosUsuario.ID)
            If T.Length Then
                select1.Append(" and p.empresa_id in ")
                select1.Append(T)
            End If
        End If

        ' A number filter applies only when Numero is not blank. It pairs TipoNumero with the
        ' number, and doubling quotes keeps the number a single literal. The subtitle shows Numero
        ' as entered; for any TipoNumero other than 0 the label is lowercased.
        If filtrosRelatorio.Numero.Trim <> "" Then
            select1.Append(" and h.tipo_numero = ")
            select1.Append(filtrosRelatorio.TipoNumero)
            select1.Append(" and h.numero = '")
            select1.Append(filtrosRelatorio.Numero.Replace("'", "''"))
            select1.Append("'")

            TextoSubtitulo.Append(minhaSESSAO.TraduzPalavra("Número", False, False))
            If filtrosRelatorio.TipoNumero = 0 Then
                TextoSubtitulo.Append(" " & minhaSESSAO.RetornaNomeCampo("CONFIG_Nome_Pessoas_NIdentificador", "Nº Provisório") & " = ")
            Else
                TextoSubtitulo.Append(" " & minhaSESSAO.RetornaNomeCampo("CONFIG_Nome_Pessoas_NProvisorio", "Nº Provisório").ToLower & " = ")
            End If
            TextoSubtitulo.Append(filtrosRelatorio.Numero)
            TextoSubtitulo.Append(". ")
        End If

        select1.Append(" order by p.nome, h.data_inicio, h.hora_inicio")

        Dim relatorio As New stuRELATORIO
        relatorio.DataTable = minhasConsultas.RetornaTabela(select1.ToString, 0, False)
        relatorio.Subtitulo = TextoSubtitulo.ToString

        ' The numero column goes through OcultaColuna only when the setting is exactly "True".
        If minhaSESSAO.LerConfig("UsarMascaraNIdentificador").Equals("True") Then
            Comum.modPUBLICO.OcultaColuna(relatorio.DataTable, "numero")
        End If

        Dim empresaId As Integer

        ' The logo follows the first row's company, which is the first name in order, or company 1
        ' when nothing matched.
        If relatorio.DataTable.Rows.Count > 0 Then
            empresaId = relatorio.DataTable.Rows(0).Item("empresa_id")
        Else
            empresaId = 1
        End If

        Dim logo = New Empresas(minhaSESSAO, False, False).RetornaLogo(empresaId)
        relatorio.Logo = logo
        Return relatorio

    End Function

End Class
