' Builds the data tables behind several reports: boletos in a date range, people with their
' services, deleted receivables, and people with their extra numbers. Each report assembles SQL
' text from a filter object, runs it through Consultas, and returns the rows with a translated
' subtitle and a company logo. A filter is added as an extra AND clause only when its field holds
' a value; -1, a non-positive id or a blank input mask means the filter is off. The subtitle grows
' in step with the SQL, so the printed header names the filters that reached the query. Two
' reports reshape their rows afterwards so that a person's details appear only on the first of
' that person's consecutive rows, and private helpers pad text, compute an account balance before
' a date, test a table for a person's record on a day and turn a year-month value into a month
' label.
Imports System.Text
Imports Galnelia.Comum

Partial Public Class Relatorios

    ''' <summary>
    ''' Tabela 138
    ''' </summary>
    Public Function DtRelBoletos(dadosBoleto As DadosRelatorioBoletos) As stuRELATORIO

        ' The three helpers share the session. ContasCorrentes and Pessoas are used only to turn
        ' the chosen ids into readable text for the subtitle.
        Dim ContasCorrentes As New ContasCorrentes(MinhaSESSAO)
        Dim oConsultas As New Consultas(MinhaSESSAO)
        Dim oPessoa As New Pessoas(MinhaSESSAO)

        Dim dtRetorno As DataTable
        Dim strSELECT As StringBuilder

        Dim strSQL As StringBuilder = New StringBuilder()
        Dim strSubtitulo As New StringBuilder()

        ' The CASE turns the numeric status into a translated label inside SQL. Each TipoStatus
        ' value is written as its byte and paired with its translated description, so a status
        ' outside these six comes back as NULL in situacao.
        strSELECT = New StringBuilder()
        strSELECT.AppendLine("SELECT bo.data,            ")
        strSELECT.AppendLine("       bo.valor,           ")
        strSELECT.AppendLine("       p.n_folha,          ")
        strSELECT.AppendLine("       p.nome,             ")
        strSELECT.AppendLine("       cr.id numero,       ")
        strSELECT.AppendLine("CASE bo.status             ")
        strSELECT.AppendFormat("WHEN {0} ", Convert.ToByte(Boletos.TipoStatus.Inserido))
        strSELECT.AppendFormat("THEN '{0}' ", MinhaSESSAO.TraduzPalavra(Comum.modPUBLICO.RetornaDescricaoValorEnum(Boletos.TipoStatus.Inserido)))
        strSELECT.AppendFormat("WHEN {0} ", Convert.ToByte(Boletos.TipoStatus.Confirmado))
        strSELECT.AppendFormat("THEN '{0}' ", MinhaSESSAO.TraduzPalavra(Comum.modPUBLICO.RetornaDescricaoValorEnum(Boletos.TipoStatus.Confirmado)))
        strSELECT.AppendFormat("WHEN {0} ", Convert.ToByte(Boletos.TipoStatus.EnviadoParaCp))
        strSELECT.AppendFormat("THEN '{0}' ", MinhaSESSAO.TraduzPalavra(Comum.modPUBLICO.RetornaDescricaoValorEnum(Boletos.TipoStatus.EnviadoParaCp)))
        strSELECT.AppendFormat("WHEN {0} ", Convert.ToByte(Boletos.TipoStatus.EnviadoParaCr))
        strSELECT.AppendFormat("THEN '{0}' ", MinhaSESSAO.TraduzPalavra(Comum.modPUBLICO.RetornaDescricaoValorEnum(Boletos.TipoStatus.EnviadoParaCr)))
        strSELECT.AppendFormat("WHEN {0} ", Convert.ToByte(Boletos.TipoStatus.Lancado))
        strSELECT.AppendFormat("THEN '{0}' ", MinhaSESSAO.TraduzPalavra(Comum.modPUBLICO.RetornaDescricaoValorEnum(Boletos.TipoStatus.Lancado)))
        strSELECT.AppendFormat("WHEN {0} ", Convert.ToByte(Boletos.TipoStatus.NaoLancado))
        strSELECT.AppendFormat("THEN '{0}' ", MinhaSESSAO.TraduzPalavra(Comum.modPUBLICO.RetornaDescricaoValorEnum(Boletos.TipoStatus.NaoLancado)))
        strSELECT.AppendLine("END situacao                   ")

        ' The inner joins keep only boletos that have a current account and a receivable with a
        ' person. A boleto linked to several receivables appears once per receivable.
        strSELECT.AppendLine("FROM boletos bo                ")
        strSELECT.AppendLine("   INNER JOIN contas_correntes cc ON bo.conta_corrente_id = cc.id ")
        strSELECT.AppendLine("   INNER JOIN contas_receber cr ON bo.id = cr.boleto_id ")
        strSELECT.AppendLine("   INNER JOIN pessoas p ON cr.pessoa_id = p.id ")

        ' BETWEEN is inclusive on both ends, so boletos dated exactly on VencimentoInicio or
        ' VencimentoFim are listed. The range is applied to bo.data.
        strSELECT.AppendLine("WHERE bo.data BETWEEN          ")
        strSELECT.AppendLine(oConsultas.DataSQL(dadosBoleto.VencimentoInicio))
        strSELECT.AppendLine(" AND ")
        strSELECT.AppendLine(oConsultas.DataSQL(dadosBoleto.VencimentoFim))

        ' strSQL now refers to the same builder as strSELECT, so the optional filters and the
        ' ORDER BY below are appended to the SELECT text.
        strSQL = strSELECT

        ' Each active filter adds one part to the subtitle, separated by ". ", so the header lists
        ' exactly the conditions added to the query.
        strSubtitulo.Append(MinhaSESSAO.TraduzPalavra("Período", False) & ": ")
        strSubtitulo.Append(dadosBoleto.VencimentoInicio.ToString("dd/MM/yyyy") & " ")
        strSubtitulo.Append(MinhaSESSAO.TraduzPalavra("até", False).ToLower() & " ")
        strSubtitulo.Append(dadosBoleto.VencimentoFim.ToString("dd/MM/yyyy"))

        ' A PessoaId of zero or below means no person filter. The name is looked up separately and
        ' only for the subtitle.
        If dadosBoleto.PessoaId > 0 Then
            strSQL.AppendLine(" AND pessoa_id = ")
            strSQL.AppendLine(dadosBoleto.PessoaId.ToString())

            strSubtitulo.Append(". " & MinhaSESSAO.TraduzPalavra("Pessoa", False) & ": ")
            strSubtitulo.Append(oPessoa.RetornaNome(dadosBoleto.PessoaId))
        End If

        If dadosBoleto.ContaCorrenteId > 0 Then
            strSQL.AppendLine(" AND conta_corrente_id = ")
            strSQL.AppendLine(dadosBoleto.ContaCorrenteId.ToString())

            strSubtitulo.Append(". " & MinhaSESSAO.TraduzPalavra("Conta Corrente", False) & ": ")
            strSubtitulo.Append(ContasCorrentes.RetornaDescricao(dadosBoleto.ContaCorrenteId))
        End If

        ' -1 means every status. Any other value must fit in a byte for the CByte conversion in
        ' the subtitle; otherwise an OverflowException is raised after the SQL text has been
        ' built.
        If dadosBoleto.SituacaoBoleto <> -1 Then
            strSQL.AppendLine(" AND bo.status = ")
            strSQL.AppendLine(dadosBoleto.SituacaoBoleto.ToString())

            strSubtitulo.Append(". " & MinhaSESSAO.TraduzPalavra("Situação", False) & ": ")
            strSubtitulo.Append(MinhaSESSAO.TraduzPalavra(Comum.modPUBLICO.RetornaDescricaoValorEnum(CType(CByte(dadosBoleto.SituacaoBoleto), Boletos.TipoStatus))))
        End If

        ' ORDER BY has to come after every optional AND clause, so it is appended last.
        strSQL.AppendLine("ORDER BY bo.data")

        dtRetorno = oConsultas.RetornaTabela(strSQL.ToString, 0)

        ' The logo of company 1 is used whatever the filters are.
        Dim oEmpresa As New Empresas(minhaSESSAO, False, False)

        Return CRIA_TABELA_RETORNO(dtRetorno, strSubtitulo.ToString, oEmpresa.RetornaLogo(1))

    End Function

    ''' <summary>
    ''' Retorna o resultado da consulta Pessoas/Servicos da 
    ''' Relação de Pessoas da Tela Inicial
    ''' </summary>
    ''' <param name="filtroTela">Informações do filtro avançado da tela</param>
    ''' <returns>Resultado da Consulta e dados dos filtros utilizados.</returns>
    Public Function PessoasServicos(filtroTela As FiltrosRelatorioPessoas) As DadosRelatorioPessoas

        ' strWhere collects every filter and, later, the ORDER BY. It is placed after the WHERE
        ' keyword once the default state condition has been decided.
        Dim strWhere As New Text.StringBuilder()
        Dim oConsultas As New Consultas(MinhaSESSAO)
        Dim SQL As New Text.StringBuilder()
        Dim retorno As New DadosRelatorioPessoas()
        Dim oUsuarios As New Usuarios(MinhaSESSAO)
        Dim restricoesUsuario As String
        Dim aniversarioInicio, aniversarioFim As Integer
        Dim oEmpresa As New Empresas(minhaSESSAO, False, False)

        Dim oPessoa As New Pessoas(MinhaSESSAO)
        Dim oClass As New Classificacoes(minhaSESSAO)
        Dim oHorario As New Horarios(minhaSESSAO)
        Dim oNivel As New Niveis(minhaSESSAO)
        Dim oEstadoCivil As New EstadosCivis(minhaSESSAO)
        Dim oFiltro1 As New Filtro1(minhaSESSAO)
        Dim oFiltro2 As New Filtro2(minhaSESSAO)
        Dim oFiltro3 As New Filtro3(minhaSESSAO)
        Dim oFiltro4 As New Filtro4(minhaSESSAO)
        Dim oFiltro5 As New Filtro5(minhaSESSAO)

        ' When validation rejects the filters, Resultado carries the reason and DataTable is
        ' Nothing. Callers must check Resultado before they read the table.
        retorno.Resultado = ValidarFiltrosRelatorioPessoas(filtroTela)

        If retorno.Resultado <> TipoValidacaoFiltro.Permitido Then
            retorno.DataTable = Nothing
            Return retorno
        End If

        strWhere.Length = 0

        ' No wildcards are added here, so the identifier must match exactly unless the user typed
        ' % or _ themselves. Apostrophes are doubled so the value stays inside the SQL literal.
        If filtroTela.NIdentificador.Trim.Length <> 0 Then
            strWhere.Append(" AND pessoas.n_identificador LIKE '")
            strWhere.Append(filtroTela.NIdentificador.Replace("'", "''"))
            strWhere.Append("'")
        End If

        ' Only a trailing % is added, so the name is matched as a prefix. UCASE on both sides
        ' makes the match case-insensitive.
        If filtroTela.Nome.Trim.Length <> 0 Then
            strWhere.Append(" AND UCASE(pessoas.nome) LIKE UCASE('")
            strWhere.Append(filtroTela.Nome.Replace("'", "''"))
            strWhere.Append("%')")
        End If

        ' MontarListaFiltrosAvancados turns the selected ids into the text that goes inside IN
        ' (...). The same pattern is used for classifications and levels.
        If filtroTela.ListaEmpresasIds.Count > 0 Then
            strWhere.Append(" AND pessoas.empresa_id IN (")
            strWhere.Append(MontarListaFiltrosAvancados(filtroTela.ListaEmpresasIds))
            strWhere.Append(") ")
        End If

        If filtroTela.ListaClassificacoesIds.Count > 0 Then
            strWhere.Append(" AND pessoas.classificacao_id IN (")
            strWhere.Append(MontarListaFiltrosAvancados(filtroTela.ListaClassificacoesIds))
            strWhere.Append(") ")
        End If

        ' Each of the five FiltroN ids filters only when it is positive.
        If filtroTela.Filtro1Id > 0 Then
            strWhere.Append(" and pessoas.filtro1_id = ")
            strWhere.Append(filtroTela.Filtro1Id)
        End If

        If filtroTela.Filtro2Id > 0 Then
            strWhere.Append(" and pessoas.filtro2_id = ")
            strWhere.Append(filtroTela.Filtro2Id)
        End If

        If filtroTela.Filtro3Id > 0 Then
            strWhere.Append(" and pessoas.filtro3_id = ")
            strWhere.Append(filtroTela.Filtro3Id)
        End If

        If filtroTela.Filtro4Id > 0 Then
            strWhere.Append(" and pessoas.filtro4_id = ")
            strWhere.Append(filtroTela.Filtro4Id)
        End If

        If filtroTela.Filtro5Id > 0 Then
            strWhere.Append(" and pessoas.filtro5_id = ")
            strWhere.Append(filtroTela.Filtro5Id)
        End If

        ' The state filter is the only clause that checks whether strWhere is still empty. When it
        ' comes first, it is written without a leading AND, so the assembly below can place it
        ' straight after "Where" in place of the default state condition.
        If filtroTela.Situacao <> -1 Then
            If strWhere.Length > 0 Then
                strWhere.Append(" AND")
            End If
            strWhere.Append(" pessoas.estado = ")
            strWhere.Append(filtroTela.Situacao)
        End If

        ' HorarioId filters whenever it is non-zero, negative values included.
        If filtroTela.HorarioId <> 0 Then
            strWhere.Append(" AND pessoas.horario_id = ")
            strWhere.Append(filtroTela.HorarioId)
        End If

        If filtroTela.ListaNiveisIds.Count > 0 Then
            strWhere.Append(" AND pessoas.nivel_id IN (")
            strWhere.Append(MontarListaFiltrosAvancados(filtroTela.ListaNiveisIds))
            strWhere.Append(") ")
        End If

        ' The masked text "__/__/____" marks an empty field, and both ends must be filled for the
        ' range to apply. Date.Parse reads them with the current culture, and people are kept when
        ' their validity starts on or after the first date and ends on or before the second.
        If filtroTela.ValidadeInicio <> "__/__/____" And filtroTela.ValidadeFim <> "__/__/____" Then
            strWhere.Append(" AND pessoas.validade_data_ini >= ")
            strWhere.Append(oConsultas.DataSQL(Date.Parse(filtroTela.ValidadeInicio)))
            strWhere.Append(" AND pessoas.validade_data_fim <= ")
            strWhere.Append(oConsultas.DataSQL(Date.Parse(filtroTela.ValidadeFim)))
        End If

        ' The mask is "dd/MM": characters 0–1 are the day and 3–4 the month. Month and day are
        ' compared together as month * 100 + day, so 10/03 to 20/05 keeps both 15/04 and 05/04.
        If filtroTela.AniversarioInicio <> "__/__" And filtroTela.AniversarioFim <> "__/__" Then
            strWhere.Append(" AND (MONTH(pessoas.nascimento) * 100 + DAY(pessoas.nascimento)) >= @aniversarioinicio")
            ' The bounds are sent as parameters, not as text. Because the test is a plain range, a
            ' start later than the end never matches anyone: 20/12 to 10/01 gives 1220 to 110.
            aniversarioInicio = Integer.Parse(filtroTela.AniversarioInicio.Substring(3, 2)) * 100 + Integer.Parse(filtroTela.AniversarioInicio.Substring(0, 2))
            strWhere.Append(" AND (MONTH(pessoas.nascimento) * 100 + DAY(pessoas.nascimento)) <= @aniversariofim")
            aniversarioFim = Integer.Parse(filtroTela.AniversarioFim.Substring(3, 2)) * 100 + Integer.Parse(filtroTela.AniversarioFim.Substring(0, 2))
        End If

        ' The end date is parsed with 23:59:59 appended, so the upper bound sits at the end of
        ' that day rather than at its midnight.
        If filtroTela.InclusaoInicio <> "__/__/____" And filtroTela.InclusaoFim <> "__/__/____" Then
            strWhere.Append(" AND pessoas.criacao_data >= ")
            strWhere.Append(oConsultas.DataSQL(Date.Parse(filtroTela.InclusaoInicio)))
            strWhere.Append(" AND pessoas.criacao_data <= ")
            strWhere.Append(oConsultas.DataSQL(Date.Parse(filtroTela.InclusaoFim + " 23:59:59")))
        End If

        ' Observation, and plate below, are matched as case-insensitive substrings, with % on both
        ' sides.
        If filtroTela.Observacao.Trim.Length > 0 Then
            strWhere.Append(" AND UCASE(pessoas.obs) LIKE UCASE('%")
            strWhere.Append(filtroTela.Observacao.Replace("'", "''"))
            strWhere.Append("%')")
        End If

        ' These conditions name pessoas_veiculos and veiculos. Those tables are joined into the
        ' FROM clause only under the same Placa test further down, so the two tests must stay in
        ' step or the WHERE would name tables that are not in the query.
        If filtroTela.Placa.Trim.Length > 0 Then
            strWhere.Append(" and pessoas_veiculos.pessoa_id = pessoas.id and pessoas_veiculos.veiculo_id = veiculos.id")
            strWhere.Append(" and ucase(veiculos.placa) like ucase('%")
            strWhere.Append(filtroTela.Placa.Replace("'", "''"))
            strWhere.Append("%')")
        End If

        restricoesUsuario = oUsuarios.RetornaRestricoesClassif(MinhaSESSAO.DadosUsuario.ID)

        ' The user's classification restriction always applies when it is set. The returned text
        ' is placed right after "in", so it must already be a parenthesised list.
        If restricoesUsuario.Length() <> 0 Then
            strWhere.Append(" and pessoas.classificacao_id in ")
            strWhere.Append(restricoesUsuario)
        End If

        ' The company restriction works like the classification one: its text goes right after
        ' "in" and always applies when it is set.
        restricoesUsuario = oUsuarios.RetornaRestricoesEmpresas(MinhaSESSAO.DadosUsuario.ID)

        If restricoesUsuario.Length() <> 0 Then
            strWhere.Append(" and pessoas.empresa_id in ")
            strWhere.Append(restricoesUsuario)
        End If
       
        ' ORDER BY goes into strWhere itself, so nothing appended after this point may be a
        ' filter.
        strWhere.Append(" ORDER BY ")

        ' Ordem values 1 to 7 choose the primary sort column. Any other value, 0 included, sorts
        ' by name.
        Select Case filtroTela.Ordem
            Case 1
                strWhere.Append("pessoas.n_identificador")
                Exit Select
            Case 2
                strWhere.Append("horarios.nome")
                Exit Select
            Case 3
                strWhere.Append("classificacoes.descricao")
                Exit Select
            Case 4
                strWhere.Append("niveis.descricao")
                Exit Select
            Case 5
                strWhere.Append("pessoas.estado")
                Exit Select
            Case 6
                strWhere.Append("pessoas.validade_data_fim")
                Exit Select
            Case 7
                strWhere.Append("empresas.nome")
                Exit Select
            Case Else
                strWhere.Append("pessoas.nome")
                Exit Select
        End Select

        ' pessoas.id and then servico follow the primary key, so one person's service rows sort
        ' together when the primary key ties.
        strWhere.Append(", pessoas.id, servico")

        '' Consulta SQL
        SQL.Clear()

        ' Each person–service pair becomes one row. The LEFT JOINs keep a person without services
        ' as a single row with a NULL servico, while the INNER JOINs drop anyone lacking a
        ' classification, company, schedule or level.
        SQL.Append(" SELECT pessoas.n_identificador, ")
        SQL.Append("        pessoas.nome, ")
        SQL.Append("        pessoas.rg, ")
        SQL.Append("        pessoas.email, ")
        SQL.Append("        classificacoes.descricao AS classificacao, ")
        SQL.Append("        pessoas.obs, ")
        SQL.Append("        pessoas.telefone, ")
        SQL.Append("        pessoas.empresa_id empresa_id, ")
        SQL.Append("        niveis.id nivel_id, ")
        SQL.Append("        servicos.descricao AS servico, ")
        SQL.Append("        pessoas.id ")
        SQL.Append("FROM pessoas inner join classificacoes ON pessoas.classificacao_id = classificacoes.id ")
        SQL.Append("INNER JOIN empresas ON pessoas.empresa_id = empresas.id ")
        SQL.Append("INNER JOIN horarios ON pessoas.horario_id = horarios.id ")
        SQL.Append("INNER JOIN niveis ON pessoas.nivel_id = niveis.id ")

        SQL.Append("LEFT JOIN pessoas_servicos ON pessoas.id = pessoas_servicos.pessoa_id ")
        SQL.Append("LEFT JOIN servicos ON servicos.id = pessoas_servicos.servico_id ")
        If filtroTela.Placa.Trim().Length > 0 Then
            SQL.Append("INNER JOIN pessoas_veiculos ON pessoas.id = pessoas_veiculos.pessoa_id ")
            SQL.Append("INNER JOIN veiculos ON  pessoas_veiculos.veiculo_id = veiculos.id ")
        End If

        ' "Where" is always written. It is followed either by the default state condition and then
        ' strWhere, or by strWhere alone when strWhere carries its own state filter.
        SQL.Append(" Where ")

        ''Normalmente, quando o relatório é emitido a partir da tela inicial, núnca teremos o filtro por situação. Por isso, o "Where" tem que começar filtrando os registros "Não Excluídos".
        'Porém, se o usuário fizer algum filtro por situação a partir desta tela (o que atualmente não é possível), ele só verá este tipo de situação no relatório.
        If Not strWhere.ToString().Contains("pessoas.estado =") Then
            ' Without an explicit state filter, inactive people are left out. strWhere then
            ' continues with its leading AND clauses, or only with ORDER BY when no filter is set.
            SQL.Append(" pessoas.estado <> ")
            SQL.Append(EstadosPessoas.Inativo.ToString())
        End If

        'Se a string com os filtros começar com "And" e tiver pessoas.estado, ela vai dar erro na pesquisa do relatório. 
        'Neste caso basta remover o primeiro "And" pois não precisa das duas condições.
        If strWhere.ToString().Trim().ToLower().StartsWith("and") AndAlso strWhere.ToString().Trim().Contains("pessoas.estado =") Then
            ' Remove(0, 4) works on the untrimmed text. Its first four characters are " AND" or "
            ' and", as every filter above writes them, so the next condition ends up directly
            ' after Where.
            Dim str As String = strWhere.ToString().Remove(0, 4)
            strWhere.Clear()
            strWhere.Append(str)
        End If
        SQL.Append(strWhere.ToString())

        '' Consulta o banco de dados
        oConsultas.PreparaSelectComando(SQL.ToString, 0)
        ' Parameters are added after PreparaSelectComando and before RetornaSelectComando. They
        ' are added only under the same test that wrote the @aniversario placeholders, so
        ' placeholders and parameters always match.
        If filtroTela.AniversarioInicio <> "__/__" And filtroTela.AniversarioFim <> "__/__" Then
            oConsultas.Insere_Parametro("@aniversarioinicio", aniversarioInicio, Galnelia.DBA.TiposCampos.Inteiro)
            oConsultas.Insere_Parametro("@aniversariofim", aniversarioFim, Galnelia.DBA.TiposCampos.Inteiro)
        End If
        retorno.DataTable = oConsultas.RetornaSelectComando()

        ' The columns are made writable so the loop below can blank the repeated person fields.
        For Each col As DataColumn In retorno.DataTable.Columns
            col.ReadOnly = False
        Next

        '' Seta o total de pessoas após a consulta
        retorno.DataTable.Columns.Add("total_pessoas", GetType(Integer))
        ' Every row of one person shares the primary sort value, and pessoas.id is the next key,
        ' so a person's rows are adjacent. The loop counts a person on the first row of each run
        ' and blanks the person fields on the following rows. Ids 7, 7, 9 give a total of 2, with
        ' the second row blanked.
        Dim id As Integer = 0
        Dim total As Integer = 0
        For Each row As DataRow In retorno.DataTable.Rows
            If id = CType(row("id"), Integer) Then
                row("n_identificador") = String.Empty
                row("nome") = String.Empty
                row("email") = String.Empty
                row("rg") = String.Empty
                row("telefone") = String.Empty
                row("obs") = String.Empty
                row("classificacao") = String.Empty
                Continue For
            End If

            total += 1
            id = CType(row("id"), Integer)
        Next

        ' The total is written only on the first row; the other rows keep DBNull in total_pessoas.
        ' The logo follows the first row's company, or company 1 when nothing matched.
        If retorno.DataTable.Rows.Count > 0 Then
            retorno.DataTable.Rows(0)("total_pessoas") = total
            retorno.Logo = oEmpresa.RetornaLogo(retorno.DataTable.Rows(0)("empresa_id"))
        Else
            retorno.Logo = oEmpresa.RetornaLogo(1)

        End If
       
        Return retorno
    End Function

    ''' <summary>
    ''' Lists deleted receivables with their service, person and the user who deleted them. The rows
    ''' fall within a date range on either the due date or the deletion date, and inactive people
    ''' are skipped.
    ''' </summary>
    Public Function DtRelContasExcluidas(dadosRelatorio As DadosRelatorioContasExcluidas) As stuRELATORIO

        Dim oConsultas As New Consultas(MinhaSESSAO)

        Dim retorno As New stuRELATORIO()
        Dim resultado As DataTable
        Dim SQL As New Text.StringBuilder()
        Dim subTitulo As New Text.StringBuilder

        Dim oUsuario As New Usuarios(MinhaSESSAO)
        Dim oPessoa As New Pessoas(MinhaSESSAO)

        Dim oEmpresas As New Empresas(MinhaSESSAO, False, False)


        SQL.Append(" SELECT pessoa.nome, ")
        SQL.Append("        servico.descricao AS servico, ")
        SQL.Append("        conta.valor, ")
        SQL.Append("        conta.vencimento, ")
        SQL.Append("        conta.observacao_conta_receber, ")
        SQL.Append("        conta.data_exclusao, ")
        SQL.Append("        usuario.nome AS usuario, ")
        SQL.Append("        conta.motivo_exclusao, ")
        SQL.Append("        pessoa.estado ")
        SQL.Append(" FROM contas_receber_exclusao conta ")
        SQL.Append(" INNER JOIN servicos servico ON conta.servico_id = servico.id ")
        SQL.Append(" INNER JOIN pessoas pessoa ON conta.pessoa_id = pessoa.id ")
        SQL.Append(" INNER JOIN usuarios usuario ON conta.usuario_exclusao = usuario.id ")
        ' The parenthesis opened here closes before the date range, which gets its own pair. This
        ' lets the optional person and user clauses join with a plain AND.
        SQL.Append(" WHERE (pessoa.estado <> ")
        SQL.Append(EstadosPessoas.Inativo.ToString)

        ' Any Tipo other than DataVencimento filters by data_exclusao, and the subtitle wording
        ' follows the same choice.
        If dadosRelatorio.Tipo = ContasReceberExclusao.TipoDeData.DataVencimento Then
            SQL.Append(") AND (conta.vencimento BETWEEN ")
            subTitulo.Append(MinhaSESSAO.TraduzPalavra("Vencimento entre", False))

        Else
            SQL.Append(") AND (conta.data_exclusao BETWEEN ")
            subTitulo.Append(MinhaSESSAO.TraduzPalavra("Data exclusão entre", False))

        End If

        ' BETWEEN includes both DataInicio and DataFim.
        SQL.Append(oConsultas.DataSQL(dadosRelatorio.DataInicio))
        SQL.Append(" AND ")
        SQL.Append(oConsultas.DataSQL(dadosRelatorio.DataFim))
        SQL.Append(") ")

        subTitulo.Append(" ")
        subTitulo.Append(dadosRelatorio.DataInicio.ToString("dd/MM/yyyy"))
        subTitulo.Append(" ")
        subTitulo.Append(MinhaSESSAO.TraduzPalavra("e", False).ToLower())
        subTitulo.Append(" ")
        subTitulo.Append(dadosRelatorio.DataFim.ToString("dd/MM/yyyy"))
        ' Each subtitle part ends with ". ". The user part comes last and has no separator after
        ' it.
        subTitulo.Append(". ")

        ''Verifico se utilizou filtro de pessoa
        If dadosRelatorio.PessoaId > 0 Then
            ' The person and user ids are numeric and are appended directly inside parentheses.
            SQL.Append(" AND conta.pessoa_id = (")
            SQL.Append(dadosRelatorio.PessoaId)
            SQL.Append(") ")

            subTitulo.Append(MinhaSESSAO.TraduzPalavra("Pessoa", False))
            subTitulo.Append(": ")
            subTitulo.Append(oPessoa.RetornaNome(dadosRelatorio.PessoaId))
            subTitulo.Append(". ")
        End If

        ''Verifico se utilizou filtro de usuario
        If dadosRelatorio.UsuarioId > 0 Then
            SQL.Append(" AND conta.usuario_exclusao = (")
            SQL.Append(dadosRelatorio.UsuarioId)
            SQL.Append(") ")

            subTitulo.Append(MinhaSESSAO.TraduzPalavra("Usuário", False))
            subTitulo.Append(": ")
            subTitulo.Append(oUsuario.RetornaNome(dadosRelatorio.UsuarioId))
        End If

        ''Obtenho a tabela
        resultado = oConsultas.RetornaTabela(SQL.ToString, 0)
        retorno.DataTable = resultado
        retorno.Subtitulo = subTitulo.ToString

        ' The logo always comes from company 1.
        retorno.Logo = oEmpresas.RetornaLogo(1)


        Return retorno
    End Function


    Public Function DtRelVariosNumeros(dadosRelatorio As DadosRelatorioVariosNumeros) As stuRELATORIO
        Dim retorno As New stuRELATORIO()
        Dim strSQL As New System.Text.StringBuilder()
        Dim sbSUBTITULO As New System.Text.StringBuilder()

        ' The LEFT JOINs give one row per number a person has. A person without numbers still gets
        ' one row, with NULL number, level and processes.
        strSQL.Append("SELECT ")
        strSQL.Append("    p.id, p.nome, p.n_identificador, v.numero, n.descricao Nivel, pl.descricao ProcessoLiberado, pn.descricao ProcessoNegado ")
        strSQL.Append("FROM ")
        strSQL.Append("    pessoas p ")
        strSQL.Append("LEFT JOIN ")
        strSQL.Append("    pessoas_varios_numeros v on v.pessoa_id = p.id  ")
        strSQL.Append("LEFT JOIN ")
        strSQL.Append("    niveis n on n.id = v.nivel_id ")
        strSQL.Append("LEFT JOIN ")
        strSQL.Append("    processos pl on pl.id = v.processo_id_liberado  ")
        strSQL.Append("LEFT JOIN ")
        strSQL.Append("    processos pn on pn.id = v.processo_id_negado  ")
        strSQL.Append("WHERE p.estado <> ")
        strSQL.Append(EstadosPessoas.Inativo)

        '' Verifica se o campo NIdentificador possui algum valor,
        '' se sim acrescenta ele no filtro
        If dadosRelatorio.NumeroIdentificador.Trim().Length() <> 0 Then
            ' The trimmed identifier must match exactly here.
            strSQL.Append(" AND p.n_identificador = '")
            strSQL.Append(dadosRelatorio.NumeroIdentificador.Trim.Replace("'", "''"))
            strSQL.Append("'")
            sbSUBTITULO.Append(MinhaSESSAO.RetornaNomeCampo("CONFIG_Nome_Pessoas_NIdentificador", "Nº Provisório"))
            sbSUBTITULO.Append(" = ")
            sbSUBTITULO.Append(dadosRelatorio.NumeroIdentificador.Trim)
            sbSUBTITULO.Append(" ")
        End If


        '' Verifica se o campo Nome possui algum valor,
        '' se sim acrescenta ele no filtro
        If dadosRelatorio.Nome.Trim().Length() <> 0 Then
            ' Only a trailing % is added, so the name is matched as a case-insensitive prefix.
            strSQL.Append(" AND UCASE(p.nome) LIKE UCASE('")
            strSQL.Append(dadosRelatorio.Nome.Replace("'", "''"))
            strSQL.Append("%')")
            sbSUBTITULO.Append(MinhaSESSAO.TraduzPalavra("Nome", False))
            sbSUBTITULO.Append(" = ")
            sbSUBTITULO.Append(dadosRelatorio.Nome.Trim)
            sbSUBTITULO.Append(" ")
        End If


        '' Verifica se o campo VariosNumeros possui algum valor,
        '' se sim acrescenta ele no filtro
        If dadosRelatorio.VariosNumeros.Trim().Length() <> 0 Then
            ' No wildcards are added, so the number matches exactly unless the user typed % or _.
            strSQL.Append(" AND v.numero LIKE '")
            strSQL.Append(dadosRelatorio.VariosNumeros.Trim.Replace("'", "''"))
            strSQL.Append("'")
            sbSUBTITULO.Append(MinhaSESSAO.TraduzPalavra("Vários Números", False))
            sbSUBTITULO.Append(" = ")
            sbSUBTITULO.Append(dadosRelatorio.VariosNumeros.Trim)
            sbSUBTITULO.Append(" ")
        End If

        'Verifica se é para mostrar as pessoas sem vários números cadastrados.
        If dadosRelatorio.ExibirPessoasSemVariosNumero = False Then
            strSQL.Append(" AND v.numero IS NOT NULL")
        End If


        strSQL.Append(" ORDER BY p.nome")

        Try
            ' nomeAnterior holds the previous row's person id as text. Name and identifier are
            ' written only on the first of consecutive rows with the same id, so a person's
            ' numbers are listed under one heading.
            Dim nomeAnterior As String = ""

            ' The query result is copied into dtNovo under fixed column names. DBNull values
            ' become empty strings through ToString.
            Using dt As DataTable = (New Consultas(MinhaSESSAO)).RetornaTabela(strSQL.ToString, 0)

                Using dtNovo As New DataTable
                    dtNovo.Columns.Add("Nome", GetType(String))
                    dtNovo.Columns.Add("NumeroIdentificador", GetType(String))
                    dtNovo.Columns.Add("Numero", GetType(String))
                    dtNovo.Columns.Add("Nivel", GetType(String))
                    dtNovo.Columns.Add("ProcessoLiberado", GetType(String))
                    dtNovo.Columns.Add("ProcessoNegado", GetType(String))

                    For Each dr As DataRow In dt.Rows
                        Dim row As DataRow = dtNovo.NewRow()

                        If Not (nomeAnterior = dr("id").ToString) Then
                            row("Nome") = dr("Nome").ToString
                            row("NumeroIdentificador") = dr("n_identificador").ToString
                            nomeAnterior = dr("id").ToString
                        End If

                        row("Numero") = dr("numero").ToString
                        row("Nivel") = dr("Nivel").ToString
                        row("ProcessoLiberado") = dr("ProcessoLiberado").ToString
                        row("ProcessoNegado") = dr("ProcessoNegado").ToString
                        dtNovo.Rows.Add(row)
                    Next

                    retorno.DataTable = dtNovo
                End Using
            End Using

            retorno.Subtitulo = sbSUBTITULO.ToString()
            retorno.Logo = (New Empresas(MinhaSESSAO, False, False)).RetornaLogo(1)
            Return retorno

        Catch ex As Exception
            GravaErro(minhaSESSAO, ex)
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Uses the table's DefaultView filter to test for a row with this person and this date,
    ''' written as dd/MM/yyyy. The filter is then cleared so the shared view shows every row again
    ''' for later users.
    ''' </summary>
    Private Function TemRegistroNoDia(dataTable As DataTable, pessoaId As Integer, data As Date) As Boolean
        Dim temRegistro As Boolean

        dataTable.DefaultView.RowFilter = "pessoa_id = " & pessoaId & " and data = '" & data.ToString("dd/MM/yyyy") & "'"

        If dataTable.DefaultView.Count > 0 Then
            temRegistro = True
        Else
            temRegistro = False
        End If

        dataTable.DefaultView.RowFilter = ""

        Return temRegistro
    End Function

    ''' <summary>
    ''' Pads or cuts the trimmed text to exactly Tamanho characters, then passes the result to
    ''' Tira_Acentos.
    ''' </summary>
    Private Function FormataTexto(Texto As String, Tamanho As Integer, Optional Centralizar As Boolean = False) As String

        Texto = Texto.Trim

        If Centralizar = True Then
            ' The start column centres the text: floor(Tamanho / 2) − floor(length / 2). For "ABC"
            ' in 10 this is 5 − 1 = 4, giving four spaces, ABC, then three spaces.
            Dim Inicio As Integer = Math.Floor(Tamanho / 2)
            Inicio = Inicio - Math.Floor(Texto.Length / 2)

            ' Text as long as the field or longer is cut to Tamanho and placed at column 0, so
            ' Insert never receives a negative start.
            If Texto.Trim.Length >= Tamanho Then
                Texto = Texto.Substring(0, Tamanho)
                Inicio = 0
            End If

            Texto = StrDup(Tamanho, " "c).Insert(Inicio, Texto).Substring(0, Tamanho)
        Else
            ' For left alignment, Tamanho spaces are appended before cutting, so short text is
            ' padded on the right and long text is truncated. "AB" with 5 gives "AB" plus three
            ' spaces.
            Texto = Texto & StrDup(Tamanho, " "c)
            Texto = Texto.Substring(0, Tamanho)
        End If

        Return Comum.modPUBLICO.Tira_Acentos(Texto)

    End Function

    ''' <summary>
    ''' Calcula o Saldo Real da Conta Corrente na data.
    ''' </summary>
    Private Function RetornaSaldoInicialFluxoCaixa(ContaCorrenteID As Integer, DataIni As Date) As Double

        ' Balance = initial balance − payables due before DataIni + receipts paid before DataIni;
        ' for example 1000 − 300 + 450 = 1150. Payables are taken by due date and receipts by
        ' payment date, both strictly before DataIni.
        Dim oConConta As New ContasCorrentes(MinhaSESSAO)
        Dim SaldoReal As Double
        Dim oConsultas As New Consultas(MinhaSESSAO)
        Dim strSQL As New Text.StringBuilder

        SaldoReal = oConConta.RetornaSaldoInicial(ContaCorrenteID)

        strSQL.Append("select sum(cp.valor_total) as valor from contas_pagar cp ")
        strSQL.Append("where cp.vencimento < ")
        strSQL.Append(oConsultas.DataSQL(DataIni))
        strSQL.Append(" and cp.conta_corrente_id = ")
        strSQL.Append(ContaCorrenteID.ToString)
        Using dt As DataTable = oConsultas.RetornaTabela(strSQL.ToString, 0)

            ' SUM over no matching rows still returns one row, holding NULL, so the DBNull check
            ' leaves the balance unchanged in that case.
            If Not dt.Rows(0)("valor") Is System.DBNull.Value Then
                SaldoReal = SaldoReal - CDbl(dt.Rows(0)("valor"))
            End If

        End Using

        ' Setting Length to 0 empties the builder so it can be reused for the second query.
        strSQL.Length = 0
        strSQL.Append("select sum(crp.pagto_valor) as valor from ")
        strSQL.Append("contas_receber_pagtos crp ")
        strSQL.Append("inner join contas_receber cr on crp.conta_receber_id = cr.id ")
        strSQL.Append("where crp.conta_corrente_id = ")
        strSQL.Append(ContaCorrenteID.ToString)
        strSQL.Append(" and crp.pagto_data < ")
        strSQL.Append(oConsultas.DataSQL(DataIni))

        Using dt As DataTable = oConsultas.RetornaTabela(strSQL.ToString, 0)

            ' Receipts are counted through their own conta_corrente_id. The join to contas_receber
            ' only requires that the receivable exists.
            If Not dt.Rows(0)("valor") Is System.DBNull.Value Then
                SaldoReal = SaldoReal + CDbl(dt.Rows(0)("valor"))
            End If

        End Using


        Return SaldoReal
    End Function
    ''' <summary>
    ''' Formata a data no relatório de quantidade de pessoas por nível. Relacionada a tabela 110.
    ''' </summary>
    ''' <param name="item">Linha a ser formatada.</param>
    Private Sub FormatarDataItem(ByRef item As DataRow)

        ' mes_ano is read as text whose first four characters are the year and the rest the month.
        ' A failed TryParse leaves 0, and New Date then throws for year or month 0; text shorter
        ' than four characters makes Substring throw.
        Dim ano As New Integer
        Dim mes As New Integer
        Dim data As String
        Dim vData As Date

        Integer.TryParse(item("mes_ano").ToString().Substring(0, 4), ano)
        Integer.TryParse(item("mes_ano").ToString().Substring(4), mes)
        vData = New Date(ano, mes, 1)
        ' "MMM/yyyy" uses the current culture's abbreviated month name.
        data = vData.ToString("MMM/yyyy")

        ' The row is changed in place, so the table must already have a mes column.
        item("mes") = Comum.modPUBLICO.PrimeiraLetraMaiuscula(data)

    End Sub

End Class
