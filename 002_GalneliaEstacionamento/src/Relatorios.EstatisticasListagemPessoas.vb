Option Strict Off
Imports System
Imports System.Drawing.Imaging
Imports System.Data
Imports System.Text
Imports Galnelia.Comum
Imports Galnelia.DBA
Imports Galnelia.Comum.modPUBLICO
Imports System.Drawing.Drawing2D

Partial Public Class Relatorios

    ''' <summary>
    ''' Counts non-internal access events of non-inactive people per day and per classification in
    ''' the chosen date range. It applies the optional equipment, company, classification and
    ''' filter1–5 filters, plus the current user's restrictions, and returns the grouped table with
    ''' a formatted date column and a company logo.
    ''' </summary>
    Public Function DtEstatisticaDiaClassif(filtrosRelatorio As FiltrosRelatorioEstatisticas) As stuRELATORIO
        Dim RelLocal As New stuRELATORIO
        Dim SQLString As New StringBuilder
        Dim minhaCON As New Consultas(minhaSESSAO)
        Dim dt As DataTable
        Dim minhaUSU As New Usuarios(minhaSESSAO)

        ' The three tables are joined in the WHERE clause, linking each event to its person and
        ' the person to a classification. Every optional filter below is only one more " and ..."
        ' clause, so the order in which the filters are added does not change the result.
        With SQLString
            .Append("SELECT count(er.id) as Quant, er.Data, c.descricao as ")
            .Append("classificacao ")
            .Append("FROM ")
            .Append(" eventos_registros er, classificacoes c, pessoas p ")
            .Append("where er.tipo <> ")
            .Append(TipoEventoRegistro.Interno)
            .Append(" AND p.classificacao_id = c.id ")
            .Append(" AND p.id = er.pessoa_id ")
            .Append(" and p.estado <> ")
            .Append(EstadoPessoa.Inativo.ToString)
            .Append(" AND (er.data between ")
            .Append(minhaCON.DataSQL(filtrosRelatorio.DataInicio))
            .Append(" AND ")
            .Append(minhaCON.DataSQL(filtrosRelatorio.DataFim))
            .Append(") ")

            ' Any nonzero equipment id narrows the query to that device. Company, classification
            ' and the five filter ids are only applied when they are positive.
            If filtrosRelatorio.EquipamentoId <> 0 Then
                .Append(" and er.equipamento_id = ")
                .Append(filtrosRelatorio.EquipamentoId)
            End If

            If filtrosRelatorio.EmpresaId > 0 Then
                .Append(" and p.empresa_id = ")
                .Append(filtrosRelatorio.EmpresaId)
            End If

            If filtrosRelatorio.ClassificacaoId > 0 Then
                .Append(" and p.classificacao_id = ")
                .Append(filtrosRelatorio.ClassificacaoId)
            End If


            ' Filter1 to Filter5 are independent person attributes. A value of zero or less leaves
            ' the attribute unfiltered.
            If filtrosRelatorio.Filtro1Id > 0 Then
                SQLString.Append(" and p.filtro1_id = ")
                SQLString.Append(filtrosRelatorio.Filtro1Id)
            End If

            If filtrosRelatorio.Filtro2Id > 0 Then
                SQLString.Append(" and p.filtro2_id = ")
                SQLString.Append(filtrosRelatorio.Filtro2Id)
            End If

            If filtrosRelatorio.Filtro3Id > 0 Then
                SQLString.Append(" and p.filtro3_id = ")
                SQLString.Append(filtrosRelatorio.Filtro3Id)
            End If

            If filtrosRelatorio.Filtro4Id > 0 Then
                SQLString.Append(" and p.filtro4_id = ")
                SQLString.Append(filtrosRelatorio.Filtro4Id)
            End If

            If filtrosRelatorio.Filtro5Id > 0 Then
                SQLString.Append(" and p.filtro5_id = ")
                SQLString.Append(filtrosRelatorio.Filtro5Id)
            End If

            ' The user restrictions are appended right after " in ", so the strings returned by
            ' Usuarios must already be parenthesised lists. An empty string means the user has no
            ' restriction of that kind.
            Dim sRestClassif As String
            Dim sRestricaoEmp As String
            Dim sRestricaoEq As String
            sRestClassif = minhaUSU.RetornaRestricoesClassif(minhaSESSAO.DadosUsuario.ID)
            ' A restriction list is only used when the report has no explicit classification. When
            ' one is chosen, only the equality clause above applies. The same rule holds for
            ' company and equipment below.
            If sRestClassif.Length <> 0 And filtrosRelatorio.ClassificacaoId = 0 Then
                SQLString.Append(" and p.classificacao_id in ")
                SQLString.Append(sRestClassif)
            End If

            sRestricaoEmp = minhaUSU.RetornaRestricoesEmpresas(minhaSESSAO.DadosUsuario.ID)
            If sRestricaoEmp.Length <> 0 And filtrosRelatorio.EmpresaId = 0 Then
                SQLString.Append(" and p.empresa_id in ")
                SQLString.Append(sRestricaoEmp)
            End If

            sRestricaoEq = minhaUSU.RetornaRestricoesEquipamentos(minhaSESSAO.DadosUsuario.ID)
            If sRestricaoEq.Length <> 0 And filtrosRelatorio.EquipamentoId = 0 Then
                SQLString.Append(" and er.equipamento_id in ")
                SQLString.Append(sRestricaoEq)
            End If

            ' Grouping by date and description gives one row per day and classification pair. The
            ' ORDER BY keeps the days in sequence, with the classifications in alphabetical order
            ' within each day.
            .Append(" GROUP BY er.data, c.descricao")
            .Append(" ORDER BY er.data, c.descricao")

        End With

        dt = minhaCON.RetornaTabela(SQLString.ToString, 0, False)

        ' Adds a text copy of each day in day/month/year form for display, because the raw data
        ' column stays a date value.
        dt.Columns.Add("data_f", GetType(String))
        For i As Integer = 0 To dt.Rows.Count - 1
            dt.Rows(i).Item("data_f") = CDate(dt.Rows(i).Item("data")).ToString("dd/MM/yyyy")
        Next

        'RELATÓRIO MANTÉM O PADRAO ANTIGO
        If filtrosRelatorio.EmpresaId = 0 Then
            filtrosRelatorio.EmpresaId = 1
        End If

        ' If the user is limited to certain companies, the logo comes from the first company that
        ' the lookup returns. This replaces both the chosen id and the default of 1.
        Dim sRestricaoEmps As String = minhaUSU.RetornaRestricoesEmpresas(minhaSESSAO.DadosUsuario.ID)
        If Not String.IsNullOrEmpty(sRestricaoEmps) Then
            Using EmpTab As DataTable = minhaCON.RetornaTabela(String.Concat("select id from empresas where id in ", sRestricaoEmps), 1, False)
                If EmpTab.Rows.Count > 0 Then
                    filtrosRelatorio.EmpresaId = CInt(EmpTab.Rows(0)("id"))
                End If
            End Using
        End If

        ' RetornaLogo receives the company id settled by the two steps above.
        Dim minhaEMP As New Empresas(minhaSESSAO, False, False)
        RelLocal.Logo = minhaEMP.RetornaLogo(filtrosRelatorio.EmpresaId)

        RelLocal.DataTable = dt

        Return RelLocal
    End Function

    ''' <summary>
    ''' Same filters and user restrictions as the daily report, but the events are bucketed by hour
    ''' of the day instead of by date. It returns, per hour and classification, how many events
    ''' happened, with a readable hour label and a company logo.
    ''' </summary>
    Public Function DtEstatisticaMaiorMovimento(filtrosRelatorio As FiltrosRelatorioEstatisticas) As stuRELATORIO
        Dim RelLocal As New stuRELATORIO
        Dim SQLString As New StringBuilder
        Dim minhaCON As New Consultas(minhaSESSAO)
        Dim dt As DataTable
        Dim minhaUSU As New Usuarios(minhaSESSAO)

        With SQLString
            ' er.hora is divided by 3600 and labelled in hours, so it is treated as seconds from
            ' midnight. The database rounds the quotient to the nearest hour. For example, 30600 /
            ' 3600 = 8.5, which lands in bucket 8 or 9 depending on the database's rounding.
            .Append("SELECT count(er.id) as Quant, round(er.hora / 3600, 0) as hora_c, ")
            .Append("c.descricao as classificacao ")
            .Append("FROM ")
            .Append(" eventos_registros er, classificacoes c, pessoas p ")
            .Append(" where er.tipo <> ")
            .Append(TipoEventoRegistro.Interno)
            .Append(" AND p.classificacao_id = c.id ")
            .Append(" AND p.id = er.pessoa_id ")
            .Append(" and p.estado <> ")
            ' Here the enum is appended directly rather than through ToString as in the daily
            ' query. The value that ends up in the SQL text is whatever StringBuilder.Append
            ' produces for this enum.
            .Append(EstadoPessoa.Inativo)
            .Append(" AND (er.data between ")
            .Append(minhaCON.DataSQL(filtrosRelatorio.DataInicio))
            .Append(" AND ")
            .Append(minhaCON.DataSQL(filtrosRelatorio.DataFim))
            .Append(") ")

            If filtrosRelatorio.EquipamentoId <> 0 Then
                .Append(" and er.equipamento_id = ")
                .Append(filtrosRelatorio.EquipamentoId)
            End If

            If filtrosRelatorio.EmpresaId > 0 Then
                .Append(" and p.empresa_id = ")
                .Append(filtrosRelatorio.EmpresaId)
            End If

            If filtrosRelatorio.ClassificacaoId > 0 Then
                .Append(" and p.classificacao_id = ")
                .Append(filtrosRelatorio.ClassificacaoId)
            End If

            If filtrosRelatorio.Filtro1Id > 0 Then
                SQLString.Append(" and p.filtro1_id = ")
                SQLString.Append(filtrosRelatorio.Filtro1Id)
            End If

            If filtrosRelatorio.Filtro2Id > 0 Then
                SQLString.Append(" and p.filtro2_id = ")
                SQLString.Append(filtrosRelatorio.Filtro2Id)
            End If

            If filtrosRelatorio.Filtro3Id > 0 Then
                SQLString.Append(" and p.filtro3_id = ")
                SQLString.Append(filtrosRelatorio.Filtro3Id)
            End If

            If filtrosRelatorio.Filtro4Id > 0 Then
                SQLString.Append(" and p.filtro4_id = ")
                SQLString.Append(filtrosRelatorio.Filtro4Id)
            End If

            If filtrosRelatorio.Filtro5Id > 0 Then
                SQLString.Append(" and p.filtro5_id = ")
                SQLString.Append(filtrosRelatorio.Filtro5Id)
            End If


            Dim sRestClassif As String
            Dim sRestricaoEmp As String
            Dim sRestricaoEq As String
            sRestClassif = minhaUSU.RetornaRestricoesClassif(minhaSESSAO.DadosUsuario.ID)
            ' As in the daily report, the user's classification, company and equipment
            ' restrictions only apply when the matching explicit filter is zero.
            If sRestClassif.Length <> 0 And filtrosRelatorio.ClassificacaoId = 0 Then
                SQLString.Append(" and p.classificacao_id in ")
                SQLString.Append(sRestClassif)
            End If

            sRestricaoEmp = minhaUSU.RetornaRestricoesEmpresas(minhaSESSAO.DadosUsuario.ID)
            If sRestricaoEmp.Length <> 0 And filtrosRelatorio.EmpresaId = 0 Then
                SQLString.Append(" and p.empresa_id in ")
                SQLString.Append(sRestricaoEmp)
            End If

            sRestricaoEq = minhaUSU.RetornaRestricoesEquipamentos(minhaSESSAO.DadosUsuario.ID)
            If sRestricaoEq.Length <> 0 And filtrosRelatorio.EquipamentoId = 0 Then
                SQLString.Append(" and er.equipamento_id in ")
                SQLString.Append(sRestricaoEq)
            End If

            ' The GROUP BY repeats the same rounded expression as the SELECT, so each output row
            ' is one hour bucket and classification. There is no ORDER BY, so the row order is
            ' left to the database.
            .Append(" GROUP BY round(er.hora / 3600, 0), c.descricao")

        End With

        dt = minhaCON.RetornaTabela(SQLString.ToString, 0, False)

        ' Builds hora_f as a two-digit hour followed by the translated, lowercased word for
        ' "hours". For example, bucket 9 becomes "09 " followed by that word.
        Dim HoraInt As Integer
        dt.Columns.Add("hora_f", GetType(String))
        For i As Integer = 0 To dt.Rows.Count - 1
            ' The hour comes back as text. Dots are swapped for commas before CInt parses it with
            ' the current culture, so a value such as "9.0" becomes "9,0" and is read as 9 where
            ' the comma is the decimal separator.
            HoraInt = CInt(dt.Rows(i).Item("hora_c").ToString.Replace(".", ","))
            dt.Rows(i).Item("hora_f") = String.Concat(HoraInt.ToString("00"), " ", minhaSESSAO.TraduzPalavra("horas", False, False).ToLower)
        Next

        'RELATÓRIO MANTÉM O PADRAO ANTIGO
        If filtrosRelatorio.EmpresaId = 0 Then
            filtrosRelatorio.EmpresaId = 1
        End If

        Dim sRestricaoEmps As String = minhaUSU.RetornaRestricoesEmpresas(minhaSESSAO.DadosUsuario.ID)
        If Not String.IsNullOrEmpty(sRestricaoEmps) Then
            Using EmpTab As DataTable = minhaCON.RetornaTabela(String.Concat("select id from empresas where id in ", sRestricaoEmps), 1, False)
                If EmpTab.Rows.Count > 0 Then
                    filtrosRelatorio.EmpresaId = CInt(EmpTab.Rows(0)("id"))
                End If
            End Using
        End If

        ' The logo is from the first company in the user's restriction list when one exists,
        ' otherwise from the chosen company or 1.
        Dim minhaEMP As New Empresas(minhaSESSAO, False, False)
        RelLocal.Logo = minhaEMP.RetornaLogo(filtrosRelatorio.EmpresaId)

        RelLocal.DataTable = dt

        Return RelLocal
    End Function

    ''' <summary>
    ''' Lists people matching the report filters, joined with classification, company, schedule and
    ''' level. Tipo 1 adds the five filter descriptions, and Tipo 3 sorts by level id first. The
    ''' returned data also carries a status and a logo.
    ''' </summary>
    Public Function PessoasListagemSimples(ByRef filtrosRelatorio As FiltrosRelatorioPessoas, Optional Tipo As Integer = 0) As DadosRelatorioPessoas
        Dim minhaCON As New Galnelia.Comum.Consultas(minhaSESSAO)
        Dim SQLString As New StringBuilder

        Dim Dados As New DadosRelatorioPessoas

        ' Validation runs before any SQL is built. On any status other than OK, the caller gets
        ' that status with a Nothing table and no query is run.
        Dados.Resultado = ValidarFiltrosRelatorioPessoas(filtrosRelatorio)
        If Dados.Resultado <> StatusRelatorio.OK Then
            Dados.DataTable = Nothing
            Return Dados
        End If

        ' StrFiltroPessoas collects the WHERE conditions followed by the ORDER BY. Each condition
        ' except the situation one starts with " AND", which the fix-up before the query relies
        ' on.
        Dim StrFiltroPessoas As New StringBuilder
        Dim AniversarioInicio, AniversarioFim As Integer

        ' No wildcard is added to the identifier, so it matches exactly unless the user types LIKE
        ' wildcards. Single quotes are doubled so the value stays inside the literal.
        If filtrosRelatorio.NIdentificador.Trim.Length <> 0 Then
            StrFiltroPessoas.Append(" AND pessoas.n_identificador LIKE '")
            StrFiltroPessoas.Append(filtrosRelatorio.NIdentificador.Replace("'", "''"))
            StrFiltroPessoas.Append("'")
        End If

        ' The name matching ignores case and is a prefix match, because only a trailing % is
        ' added.
        If filtrosRelatorio.Nome.Trim.Length <> 0 Then
            StrFiltroPessoas.Append(" AND UCASE(pessoas.nome) LIKE UCASE('")
            StrFiltroPessoas.Append(filtrosRelatorio.Nome.Replace("'", "''"))
            StrFiltroPessoas.Append("%')")
        End If

        ' The company, classification and level lists are turned into IN (...) lists by
        ' MontarListaFiltrosAvancados. An empty list adds no condition.
        If filtrosRelatorio.ListaEmpresasIds.Count > 0 Then
            StrFiltroPessoas.Append(" AND pessoas.empresa_id IN (")
            StrFiltroPessoas.Append(MontarListaFiltrosAvancados(filtrosRelatorio.ListaEmpresasIds))
            StrFiltroPessoas.Append(") ")
        End If

        If filtrosRelatorio.ListaClassificacoesIds.Count > 0 Then
            StrFiltroPessoas.Append(" AND pessoas.classificacao_id IN (")
            StrFiltroPessoas.Append(MontarListaFiltrosAvancados(filtrosRelatorio.ListaClassificacoesIds))
            StrFiltroPessoas.Append(") ")
        End If

        If filtrosRelatorio.Filtro1Id > 0 Then
            StrFiltroPessoas.Append(" and pessoas.filtro1_id = ")
            StrFiltroPessoas.Append(filtrosRelatorio.Filtro1Id)
        End If

        If filtrosRelatorio.Filtro2Id > 0 Then
            StrFiltroPessoas.Append(" and pessoas.filtro2_id = ")
            StrFiltroPessoas.Append(filtrosRelatorio.Filtro2Id)
        End If

        If filtrosRelatorio.Filtro3Id > 0 Then
            StrFiltroPessoas.Append(" and pessoas.filtro3_id = ")
            StrFiltroPessoas.Append(filtrosRelatorio.Filtro3Id)
        End If

        If filtrosRelatorio.Filtro4Id > 0 Then
            StrFiltroPessoas.Append(" and pessoas.filtro4_id = ")
            StrFiltroPessoas.Append(filtrosRelatorio.Filtro4Id)
        End If

        If filtrosRelatorio.Filtro5Id > 0 Then
            StrFiltroPessoas.Append(" and pessoas.filtro5_id = ")
            StrFiltroPessoas.Append(filtrosRelatorio.Filtro5Id)
        End If

        ' A situation of -1 means any state. This is the only condition that does not start with
        ' AND by itself; it adds AND only when something was already appended. When it is the
        ' first condition, the string begins with " pessoas.estado =".
        If filtrosRelatorio.Situacao <> -1 Then
            If StrFiltroPessoas.Length > 0 Then
                StrFiltroPessoas.Append(" AND")
            End If
            StrFiltroPessoas.Append(" pessoas.estado = ")
            StrFiltroPessoas.Append(filtrosRelatorio.Situacao)
        End If

        If filtrosRelatorio.HorarioId <> 0 Then
            StrFiltroPessoas.Append(" AND pessoas.horario_id = ")
            StrFiltroPessoas.Append(filtrosRelatorio.HorarioId)
        End If

        If filtrosRelatorio.ListaNiveisIds.Count > 0 Then
            StrFiltroPessoas.Append(" AND pessoas.nivel_id IN (")
            StrFiltroPessoas.Append(MontarListaFiltrosAvancados(filtrosRelatorio.ListaNiveisIds))
            StrFiltroPessoas.Append(") ")
        End If

        ' "__/__/____" is the empty masked date input. Both ends must be filled, and then the
        ' whole validity period must fall inside the range: it starts on or after the first date
        ' and ends on or before the second.
        If filtrosRelatorio.ValidadeInicio <> "__/__/____" AndAlso filtrosRelatorio.ValidadeFim <> "__/__/____" Then
            StrFiltroPessoas.Append(" AND pessoas.validade_data_ini >= ")
            StrFiltroPessoas.Append(minhaCON.DataSQL(Date.Parse(filtrosRelatorio.ValidadeInicio)))
            StrFiltroPessoas.Append(" AND pessoas.validade_data_fim <= ")
            StrFiltroPessoas.Append(minhaCON.DataSQL(Date.Parse(filtrosRelatorio.ValidadeFim)))
        End If

        ' Birthdays are compared as month*100 + day, so the year is ignored. For example, "15/03"
        ' becomes 3*100 + 15 = 315. A row only matches when its value lies between the two
        ' numbers, so the start must not be after the end in this form.
        If filtrosRelatorio.AniversarioInicio <> "__/__" And filtrosRelatorio.AniversarioFim <> "__/__" Then
            StrFiltroPessoas.Append(" AND (MONTH(pessoas.nascimento) * 100 + DAY(pessoas.nascimento)) >= @aniversarioinicio")
            ' The "dd/MM" text is parsed with the invariant culture, so Substring(3,2) is the
            ' month and Substring(0,2) is the day, and neither depends on the machine's culture.
            AniversarioInicio = Integer.Parse(filtrosRelatorio.AniversarioInicio.Substring(3, 2), Globalization.CultureInfo.InvariantCulture) * 100 + Integer.Parse(filtrosRelatorio.AniversarioInicio.Substring(0, 2), Globalization.CultureInfo.InvariantCulture)
            StrFiltroPessoas.Append(" AND (MONTH(pessoas.nascimento) * 100 + DAY(pessoas.nascimento)) <= @aniversariofim")
            AniversarioFim = Integer.Parse(filtrosRelatorio.AniversarioFim.Substring(3, 2), Globalization.CultureInfo.InvariantCulture) * 100 + Integer.Parse(filtrosRelatorio.AniversarioFim.Substring(0, 2), Globalization.CultureInfo.InvariantCulture)
        End If

        ' The inclusion date range needs both ends filled. The end date gets " 23:59:59" so that
        ' people created at any time on the last day are included.
        If filtrosRelatorio.InclusaoInicio <> "__/__/____" And filtrosRelatorio.InclusaoFim <> "__/__/____" Then
            StrFiltroPessoas.Append(" AND pessoas.criacao_data >= ")
            StrFiltroPessoas.Append(minhaCON.DataSQL(Date.Parse(filtrosRelatorio.InclusaoInicio)))
            StrFiltroPessoas.Append(" AND pessoas.criacao_data <= ")
            StrFiltroPessoas.Append(minhaCON.DataSQL(Date.Parse(String.Concat(filtrosRelatorio.InclusaoFim, " 23:59:59"))))
        End If

        ' Observation and plate use % on both sides, so they match any text containing the typed
        ' value, ignoring case.
        If filtrosRelatorio.Observacao.Trim.Length > 0 Then
            StrFiltroPessoas.Append(" AND UCASE(pessoas.obs) LIKE UCASE('%")
            StrFiltroPessoas.Append(filtrosRelatorio.Observacao.Replace("'", "''"))
            StrFiltroPessoas.Append("%')")
        End If

        ' When a plate is given, the WHERE also repeats the vehicle join conditions. This filter
        ' depends on the two INNER JOINs added to the FROM further down under the same test.
        If filtrosRelatorio.Placa.Trim.Length > 0 Then
            StrFiltroPessoas.Append(" and pessoas_veiculos.pessoa_id = pessoas.id and pessoas_veiculos.veiculo_id = veiculos.id")
            StrFiltroPessoas.Append(" and ucase(veiculos.placa) like ucase('%")
            StrFiltroPessoas.Append(filtrosRelatorio.Placa.Replace("'", "''"))
            StrFiltroPessoas.Append("%')")
        End If

        Dim sRestricaoClassif As String
        Dim sRestricaoEmp As String
        Dim minhaUSU As New Usuarios(minhaSESSAO)

        ' Unlike the statistics reports, the user's classification and company restrictions are
        ' always added here. They are combined with any explicit lists, so a person must satisfy
        ' both.
        sRestricaoClassif = minhaUSU.RetornaRestricoesClassif(minhaSESSAO.DadosUsuario.ID)
        If sRestricaoClassif.Length <> 0 Then
            StrFiltroPessoas.Append(" and pessoas.classificacao_id in ")
            StrFiltroPessoas.Append(sRestricaoClassif)
        End If


        sRestricaoEmp = minhaUSU.RetornaRestricoesEmpresas(minhaSESSAO.DadosUsuario.ID)
        If sRestricaoEmp.Length <> 0 Then
            StrFiltroPessoas.Append(" and pessoas.empresa_id in ")
            StrFiltroPessoas.Append(sRestricaoEmp)
        End If

        ' The ORDER BY is added to the same builder after every condition, which is why this
        ' builder is appended last to the query.
        StrFiltroPessoas.Append(" ORDER BY ")
        ' Tipo 3 groups the listing by level before applying the chosen order.
        If Tipo = 3 Then
            StrFiltroPessoas.Append("niveis.id, ")
        End If

        Select Case filtrosRelatorio.Ordem
            Case ClassificacaoRelatorio.AlfabeticaListagemSimples
                StrFiltroPessoas.Append("pessoas.n_identificador")
            Case ClassificacaoRelatorio.Horario
                StrFiltroPessoas.Append("horarios.nome")
            Case ClassificacaoRelatorio.Classificacao
                StrFiltroPessoas.Append("classificacoes.descricao")
            Case ClassificacaoRelatorio.Nivel
                StrFiltroPessoas.Append("niveis.descricao")
            Case ClassificacaoRelatorio.Situacao
                StrFiltroPessoas.Append("pessoas.estado")
            Case ClassificacaoRelatorio.Validade
                StrFiltroPessoas.Append("pessoas.validade_data_fim")
            Case ClassificacaoRelatorio.Empresa
                StrFiltroPessoas.Append("empresas.nome")
            ' Any order not listed here, including the default, sorts by person name.
            Case Else
                StrFiltroPessoas.Append("pessoas.nome")
        End Select

        ' Empties the builder before the SELECT is written.
        SQLString.Length = 0
        ' empresa_id is selected so the logo can be taken from the first row later.
        ' n_identificador is what the identifier mask can hide.
        SQLString.Append("SELECT pessoas.n_identificador, pessoas.nome, pessoas.rg, classificacoes.descricao AS classificacao, pessoas.obs, pessoas.empresa_id, niveis.id, niveis.descricao ")
        ' The raw filter ids are only fetched for Tipo 1, where they are swapped for descriptions
        ' after the query.
        If Tipo = 1 Then
            SQLString.Append(", pessoas.filtro1_id, pessoas.filtro2_id, pessoas.filtro3_id, pessoas.filtro4_id, pessoas.filtro5_id ")
        End If
        SQLString.Append("FROM pessoas inner join classificacoes ON pessoas.classificacao_id = classificacoes.id ")
        SQLString.Append("INNER JOIN empresas ON pessoas.empresa_id = empresas.id ")
        SQLString.Append("INNER JOIN horarios ON pessoas.horario_id = horarios.id ")
        SQLString.Append("INNER JOIN niveis ON pessoas.nivel_id = niveis.id ")

        If filtrosRelatorio.Placa.Trim.Length > 0 Then
            SQLString.Append("INNER JOIN pessoas_veiculos ON pessoas.id = pessoas_veiculos.pessoa_id ")
            SQLString.Append("INNER JOIN veiculos ON  pessoas_veiculos.veiculo_id = veiculos.id")
        End If
        ' What follows WHERE must start with a condition and not with AND. The next two steps make
        ' sure of that.
        SQLString.Append(" Where ")

        ' Inactive people are left out by default unless the user chose a situation explicitly. In
        ' that case the explicit state condition replaces this default.
        If Not StrFiltroPessoas.ToString.Contains("pessoas.estado =") Then
            SQLString.Append(" pessoas.estado <> ")
            SQLString.Append(Galnelia.Comum.EstadoPessoa.Inativo.ToString)
        End If


        ' Without the default condition, the WHERE would start with " AND ...". Remove(0, 4) drops
        ' the leading " AND", which every other condition starts with. For example, " AND
        ' pessoas.nome ... AND pessoas.estado = 1" becomes " pessoas.nome ... AND pessoas.estado =
        ' 1".
        If StrFiltroPessoas.ToString.Trim.ToLower.StartsWith("and") AndAlso StrFiltroPessoas.ToString.Trim.Contains("pessoas.estado =") Then
            Dim StrSQLFiltro As String = StrFiltroPessoas.ToString.Remove(0, 4)
            StrFiltroPessoas.Clear()
            StrFiltroPessoas.Append(StrSQLFiltro)
        End If

        SQLString.Append(StrFiltroPessoas.ToString)


        Dim Empresa_id As Integer

        ' Only the birthday bounds are sent as parameters. Every other value is already written
        ' into the SQL text, so the parameters are inserted only when the birthday placeholders
        ' were appended.
        minhaCON.PreparaSelectComando(SQLString.ToString, 0)
        If filtrosRelatorio.AniversarioInicio <> "__/__" And filtrosRelatorio.AniversarioFim <> "__/__" Then
            minhaCON.Insere_Parametro("@aniversarioinicio", AniversarioInicio, TiposCampos.Inteiro)
            minhaCON.Insere_Parametro("@aniversariofim", AniversarioFim, TiposCampos.Inteiro)
        End If
        Dados.DataTable = minhaCON.RetornaSelectComando()
        ' A person linked to several matching vehicles comes back once per link; the repeats are dropped.
        If filtrosRelatorio.Placa.Trim.Length > 0 Then Dados.DataTable = Dados.DataTable.DefaultView.ToTable(True)


        ' For Tipo 1, each row gets text columns holding the description of each filter id. The id
        ' columns are removed afterwards, so consumers only see the descriptions.
        If Tipo = 1 Then
            Dados.DataTable.Columns.Add("filtro1", GetType(String))
            Dados.DataTable.Columns.Add("filtro2", GetType(String))
            Dados.DataTable.Columns.Add("filtro3", GetType(String))
            Dados.DataTable.Columns.Add("filtro4", GetType(String))
            Dados.DataTable.Columns.Add("filtro5", GetType(String))


            Dim filtro1 As New Comum.Filtro1(minhaSESSAO)
            Dim filtro2 As New Comum.Filtro2(minhaSESSAO)
            Dim filtro3 As New Comum.Filtro3(minhaSESSAO)
            Dim filtro4 As New Comum.Filtro4(minhaSESSAO)
            Dim filtro5 As New Comum.Filtro5(minhaSESSAO)

            ' Descriptions are looked up one row at a time. A null id leaves that description
            ' column empty.
            For Each dr As DataRow In Dados.DataTable.Rows
                If (dr("filtro1_id") IsNot DBNull.Value) Then
                    dr("filtro1") = filtro1.RetornaDescricao(dr("filtro1_id"))
                End If

                If (dr("filtro2_id") IsNot DBNull.Value) Then
                    dr("filtro2") = filtro2.RetornaDescricao(dr("filtro2_id"))
                End If

                If (dr("filtro3_id") IsNot DBNull.Value) Then
                    dr("filtro3") = filtro3.RetornaDescricao(dr("filtro3_id"))
                End If

                If (dr("filtro4_id") IsNot DBNull.Value) Then
                    dr("filtro4") = filtro4.RetornaDescricao(dr("filtro4_id"))
                End If

                If (dr("filtro5_id") IsNot DBNull.Value) Then
                    dr("filtro5") = filtro5.RetornaDescricao(dr("filtro5_id"))
                End If
            Next

            Dados.DataTable.Columns.Remove("filtro1_id")
            Dados.DataTable.Columns.Remove("filtro2_id")
            Dados.DataTable.Columns.Remove("filtro3_id")
            Dados.DataTable.Columns.Remove("filtro4_id")
            Dados.DataTable.Columns.Remove("filtro5_id")
        End If

        ' A column is only hidden when the configuration value is exactly the string "True". Any
        ' other value leaves the column as it is.
        If minhaSESSAO.LerConfig("UsarMascaraNIdentificador").Equals("True") Then
            OcultaColuna(Dados.DataTable, "n_identificador")
        End If

        If minhaSESSAO.LerConfig("UsarMascaraNFolha").Equals("True") Then
            OcultaColuna(Dados.DataTable, "n_folha")
        End If
        ' The logo follows the first row's company. With no rows, company 1 is used.
        If Dados.DataTable.Rows.Count > 0 Then
            Empresa_id = CInt(Dados.DataTable.Rows(0).Item("empresa_id"))
        Else
            Empresa_id = 1
        End If
        Dim minhaEMP As New Empresas(minhaSESSAO, False, False)
        Dados.Logo = minhaEMP.RetornaLogo(Empresa_id)

        Return Dados

    End Function

End Class
