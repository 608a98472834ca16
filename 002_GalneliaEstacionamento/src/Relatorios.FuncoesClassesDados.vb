' Supports the report screens in three ways: it fills a running balance column for cash movement
' reports, it validates the people report filters and turns them into a SQL condition and ORDER BY
' fragment, and it declares the filter data classes that callers fill in.
' ValidarFiltrosRelatorioPessoas must pass before RetornarFiltrosSqlRelPessoas runs, because the
' builder calls Date.Parse on the same masked date strings without checking them again. The
' helpers share the minhaSESSAO session, which they use to create Caixas, Consultas and Usuarios
' objects.
Imports Galnelia.Comum.Constantes
Imports System.Data.SqlClient
Imports System.Collections.Generic
Imports Stimulsoft.Report
Imports Stimulsoft.Report.Dictionary
Imports Stimulsoft.Report.Web
Imports System.Text
Imports Stimulsoft.Report.Export
Imports Galnelia.Comum.Impressao
Imports System.Drawing.Printing


Partial Public Class Relatorios

#Region "Funções intermediárias"
    ''' <summary>
    ''' Adds a "saldo" column and fills it in place by walking the rows from last to first, so the
    ''' last row is taken as the oldest movement. Each row's balance is built from the balance of
    ''' the row below it. When DesdeUltimaAberturaCaixa is False, the walk starts from the station's
    ''' stored opening balance. Otherwise it starts from zero, the default value of a Double.
    ''' </summary>
    Private Sub CalcularColunaSaldoRelMovimentacoesCaixas(ByRef tabela As DataTable, ByVal filtrosRelatorio As FiltrosRelMovimentacoesCaixas)
        tabela.Columns.Add("saldo", GetType(System.Double))

        Dim saldoatual As Double

        If Not filtrosRelatorio.DesdeUltimaAberturaCaixa Then
            Dim EstacaoID As Integer = filtrosRelatorio.EstacaoId
            ' Cuts the start time back to midnight by formatting it with a zero time and reading
            ' it back with CDate. This round trip depends on the current culture reading the
            ' dd/MM/yyyy form.
            Dim DataHoraInicial As Date = CDate(filtrosRelatorio.DataHoraInicial.ToString("dd/MM/yyyy 00:00:00"))

            saldoatual = New Caixas(minhaSESSAO).RetornarSaldoInicialCaixa(EstacaoID, DataHoraInicial)
        End If

        ' Worked example with a starting balance of 100, reading upward: an opening row of 50
        ' gives 150, an entry of 20 gives 170, a cancelled entry of 30 stays at 170, and an
        ' outflow of 40 gives 130.
        For x As Integer = (tabela.Rows.Count - 1) To 0 Step -1
            Select Case CType(tabela.Rows(x).Item("tipo_origem"), Caixas.TiposDeOrigemCaixas)
                Case Caixas.TiposDeOrigemCaixas.ABERTURA_DE_CAIXA
                    ' When counting from the last opening, an opening row replaces the balance
                    ' with its own amount, so nothing carried from older rows survives it.
                    If filtrosRelatorio.DesdeUltimaAberturaCaixa Then
                        tabela.Rows(x).Item("saldo") = CDbl(tabela.Rows(x).Item("valor"))
                    Else
                        tabela.Rows(x).Item("saldo") = CDbl(saldoatual + CDbl(tabela.Rows(x).Item("valor")))
                    End If

                Case Caixas.TiposDeOrigemCaixas.ENTRADA_ESTACIONAMENTO, Caixas.TiposDeOrigemCaixas.MOVIMENTACAO_DE_ENTRADA
                    ' A null "cancelado" counts as not cancelled, so the row's amount is added.
                    If Not tabela.Rows(x).Item("cancelado") Is DBNull.Value AndAlso Convert.ToBoolean(tabela.Rows(x).Item("cancelado")) Then
                        'Linha cancelada não afeta o saldo atual
                        tabela.Rows(x).Item("saldo") = saldoatual
                    Else
                        'Linha não foi cancelada, afeta o saldo atual
                        tabela.Rows(x).Item("saldo") = CDbl(saldoatual + CDbl(tabela.Rows(x).Item("valor")))
                    End If
                ' Every other origin type is treated as money leaving the till and is subtracted.
                ' The "cancelado" flag is not checked for these rows.
                Case Else
                    tabela.Rows(x).Item("saldo") = CDbl(saldoatual - CDbl(tabela.Rows(x).Item("valor")))
            End Select
            ' Carries this row's balance up to the next, newer row.
            saldoatual = CDbl(tabela.Rows(x).Item("saldo"))
        Next x
    End Sub

    ''' <summary>
    ''' Returns the code of the first check that fails, in the order written, or OK. A date pair is
    ''' checked only when both ends differ from the empty input mask. If only one end is filled, the
    ''' pair is skipped here, and the SQL builder skips it too.
    ''' </summary>
    Private Function ValidarFiltrosRelatorioPessoas(ByVal filtrosRelatorio As FiltrosRelatorioPessoas) As ResultadoListagemPessoas

        If filtrosRelatorio.ValidadeInicio <> "__/__/____" And filtrosRelatorio.ValidadeFim <> "__/__/____" Then
            If Not IsDate(filtrosRelatorio.ValidadeInicio) Then
                Return ResultadoListagemPessoas.ValidosInicioInvalido
            End If

            If Not IsDate(filtrosRelatorio.ValidadeFim) Then
                Return ResultadoListagemPessoas.ValidosFimInvalido
            End If

            ' An equal start and end is accepted.
            If Date.Parse(filtrosRelatorio.ValidadeInicio) > Date.Parse(filtrosRelatorio.ValidadeFim) Then
                Return ResultadoListagemPessoas.ValidosInicioMaiorFim
            End If
        End If

        If filtrosRelatorio.AniversarioInicio <> "__/__" And filtrosRelatorio.AniversarioFim <> "__/__" Then
            ' A day/month birthday is checked by adding the current year to it, so "29/02" is
            ' rejected in a year that is not a leap year.
            If Not IsDate(filtrosRelatorio.AniversarioInicio & "/" & Date.Today.Year) Then
                Return ResultadoListagemPessoas.AniversarioInicioInvalido
            End If

            If Not IsDate(filtrosRelatorio.AniversarioFim & "/" & Date.Today.Year) Then
                Return ResultadoListagemPessoas.AniversarioFimInvalido
            End If

            ' Both ends are compared in the same year, so a range that crosses the new year, such
            ' as 01/12 to 31/01, is rejected as start after end.
            If Date.Parse(filtrosRelatorio.AniversarioInicio & "/" & Date.Today.Year) > Date.Parse(filtrosRelatorio.AniversarioFim & "/" & Date.Today.Year) Then
                Return ResultadoListagemPessoas.AniversarioInicioMaiorFim
            End If
        End If

        If filtrosRelatorio.InclusaoInicio <> "__/__/____" And filtrosRelatorio.InclusaoFim <> "__/__/____" Then
            If Not IsDate(filtrosRelatorio.InclusaoInicio) Then
                Return ResultadoListagemPessoas.InclusaoInicioInvalido
            End If

            If Not IsDate(filtrosRelatorio.InclusaoFim) Then
                Return ResultadoListagemPessoas.InclusaoFimInvalido
            End If

            If Date.Parse(filtrosRelatorio.InclusaoInicio) > Date.Parse(filtrosRelatorio.InclusaoFim) Then
                Return ResultadoListagemPessoas.InclusaoInicioMaiorFim
            End If
        End If

        ' Only the four free-text filters are screened. A True result from TestaAntiSQLInjection
        ' rejects the request, naming the field that was hit first.
        Dim Check As New Galnelia.Comum.Consultas(minhaSESSAO)

        If Check.TestaAntiSQLInjection(filtrosRelatorio.NIdentificador) Then
            Return ResultadoListagemPessoas.NumeroIdentificadorSqlInjection
        End If

        If Check.TestaAntiSQLInjection(filtrosRelatorio.Nome) Then
            Return ResultadoListagemPessoas.NomeSqlInjection
        End If

        If Check.TestaAntiSQLInjection(filtrosRelatorio.Observacao) Then
            Return ResultadoListagemPessoas.ObservacaoSqlInjection
        End If

        If Check.TestaAntiSQLInjection(filtrosRelatorio.Placa) Then
            Return ResultadoListagemPessoas.PlacaSqlInjection
        End If

        Return ResultadoListagemPessoas.OK
    End Function

    ''' <summary>
    ''' Joins the ids with ", ", so {3, 7, 9} becomes "3, 7, 9". An empty list gives "", but every
    ''' caller checks Count &gt; 0 first, so an empty IN () is never written.
    ''' </summary>
    Private Function MontarListaFiltrosAvancados(ByVal Lista As List(Of Integer)) As String
        Dim Result As New StringBuilder

        For x As Integer = 0 To Lista.Count - 1 Step 1
            If Result.Length > 0 Then
                Result.Append(", ")
            End If
            Result.Append(Lista(x).ToString)
        Next

        Return Result.ToString
    End Function

    ''' <summary>
    ''' Builds the text that follows the base query's own conditions. Most pieces start with " AND",
    ''' so the caller's query must already have a WHERE clause. The text ends with ORDER BY, so
    ''' nothing can be appended after it. Dates are parsed without checks, so the filters must
    ''' already have passed ValidarFiltrosRelatorioPessoas.
    ''' </summary>
    Private Function RetornarFiltrosSqlRelPessoas(ByRef filtrosRelatorio As FiltrosRelatorioPessoas) As String
        Dim Auxiliar As New Galnelia.Comum.Consultas(minhaSESSAO)
        Dim Result As New StringBuilder

        ' LIKE is used here with no wildcards added, so this is an exact match unless the user
        ' types % or _ themselves. Single quotes are doubled to keep the literal closed.
        If filtrosRelatorio.NIdentificador.Trim.Length <> 0 Then
            Result.Append(" AND pessoas.n_identificador LIKE '")
            Result.Append(filtrosRelatorio.NIdentificador.Replace("'", "''"))
            Result.Append("'")
        End If

        If filtrosRelatorio.Nome.Trim.Length <> 0 Then
            ' Finds names that start with the typed text, ignoring case, because only a trailing %
            ' is added and both sides go through UCASE.
            Result.Append(" AND UCASE(pessoas.nome) LIKE UCASE('")
            Result.Append(filtrosRelatorio.Nome.Replace("'", "''"))
            Result.Append("%')")
        End If

        If filtrosRelatorio.ListaEmpresasIds.Count > 0 Then
            Result.Append(" AND pessoas.empresa_id IN (")
            Result.Append(MontarListaFiltrosAvancados(filtrosRelatorio.ListaEmpresasIds))
            Result.Append(") ")
        End If

        If filtrosRelatorio.ListaClassificacoesIds.Count > 0 Then
            Result.Append(" AND pessoas.classificacao_id IN (")
            Result.Append(MontarListaFiltrosAvancados(filtrosRelatorio.ListaClassificacoesIds))
            Result.Append(") ")
        End If

        ' An id of zero or less means the extra filter is not used.
        If filtrosRelatorio.Filtro1Id > 0 Then
            Result.Append(" and pessoas.filtro1_id = ")
            Result.Append(filtrosRelatorio.Filtro1Id)
        End If
        If filtrosRelatorio.Filtro2Id > 0 Then
            Result.Append(" and pessoas.filtro2_id = ")
            Result.Append(filtrosRelatorio.Filtro2Id)
        End If
        If filtrosRelatorio.Filtro3Id > 0 Then
            Result.Append(" and pessoas.filtro3_id = ")
            Result.Append(filtrosRelatorio.Filtro3Id)
        End If
        If filtrosRelatorio.Filtro4Id > 0 Then
            Result.Append(" and pessoas.filtro4_id = ")
            Result.Append(filtrosRelatorio.Filtro4Id)
        End If
        If filtrosRelatorio.Filtro5Id > 0 Then
            Result.Append(" and pessoas.filtro5_id = ")
            Result.Append(filtrosRelatorio.Filtro5Id)
        End If

        ' A value of -1 means any state. Unlike the other conditions, AND is written here only
        ' when something comes before it, so with no earlier filter the text starts with the bare
        ' comparison.
        If filtrosRelatorio.Situacao <> -1 Then
            If Result.Length > 0 Then Result.Append(" AND")
            Result.Append(" pessoas.estado = ")
            Result.Append(filtrosRelatorio.Situacao)
        End If

        ' Zero means any schedule.
        If filtrosRelatorio.HorarioId <> 0 Then
            Result.Append(" AND pessoas.horario_id = ")
            Result.Append(filtrosRelatorio.HorarioId)
        End If

        If filtrosRelatorio.ListaNiveisIds.Count > 0 Then
            Result.Append(" AND pessoas.nivel_id IN (")
            Result.Append(MontarListaFiltrosAvancados(filtrosRelatorio.ListaNiveisIds))
            Result.Append(") ")
        End If

        ' The start date is compared with the validity start and the end date with the validity
        ' end, so a person's whole validity window must fall inside the range.
        If filtrosRelatorio.ValidadeInicio <> "__/__/____" And filtrosRelatorio.ValidadeFim <> "__/__/____" Then
            Result.Append(" AND pessoas.validade_data_ini >= ")
            Result.Append(Auxiliar.DataSQL(Date.Parse(filtrosRelatorio.ValidadeInicio)))
            Result.Append(" AND pessoas.validade_data_fim <= ")
            Result.Append(Auxiliar.DataSQL(Date.Parse(filtrosRelatorio.ValidadeFim)))
        End If

        If filtrosRelatorio.AniversarioInicio <> "__/__" And filtrosRelatorio.AniversarioFim <> "__/__" Then
            ' The birthday is compared as a MMDD number. For "15/03", the two Substring calls give
            ' "03" and "15", which make the literal 0315, read as 315. A birth on 10 March gives
            ' 3*100+10 = 310, so it is left out.
            Result.Append(" AND (MONTH(pessoas.nascimento) * 100 + DAY(pessoas.nascimento)) >= ")
            Result.Append(filtrosRelatorio.AniversarioInicio.Substring(3, 2))
            Result.Append(filtrosRelatorio.AniversarioInicio.Substring(0, 2))

            Result.Append(" AND (MONTH(pessoas.nascimento) * 100 + DAY(pessoas.nascimento)) <= ")
            Result.Append(filtrosRelatorio.AniversarioFim.Substring(3, 2))
            Result.Append(filtrosRelatorio.AniversarioFim.Substring(0, 2))
        End If

        If filtrosRelatorio.InclusaoInicio <> "__/__/____" And filtrosRelatorio.InclusaoFim <> "__/__/____" Then
            Result.Append(" AND pessoas.criacao_data >= ")
            Result.Append(Auxiliar.DataSQL(Date.Parse(filtrosRelatorio.InclusaoInicio)))
            Result.Append(" AND pessoas.criacao_data <= ")
            ' The end date is pushed to 23:59:59 so records created at any time on the last day
            ' are included. The start date stays at midnight.
            Result.Append(Auxiliar.DataSQL(Date.Parse(filtrosRelatorio.InclusaoFim & " 23:59:59")))
        End If

        If filtrosRelatorio.Observacao.Trim.Length > 0 Then
            ' Matches the text anywhere in the observation field, ignoring case.
            Result.Append(" AND UCASE(pessoas.obs) LIKE UCASE('%")
            Result.Append(filtrosRelatorio.Observacao.Replace("'", "''"))
            Result.Append("%')")
        End If

        If filtrosRelatorio.Placa.Trim.Length > 0 Then
            ' Adds the join conditions to the vehicle tables together with the plate filter, so
            ' the base query must list pessoas_veiculos and veiculos in its FROM.
            Result.Append(" and pessoas_veiculos.pessoa_id = pessoas.id and pessoas_veiculos.veiculo_id = veiculos.id")
            Result.Append(" and ucase(veiculos.placa) like ucase('%")
            Result.Append(filtrosRelatorio.Placa.Replace("'", "''"))
            Result.Append("%')")
        End If

        Dim UsuarioClass As New Galnelia.Comum.Usuarios(minhaSESSAO)
        Dim RestricoesClassif As String = UsuarioClass.RetornaRestricoesClassif(minhaSESSAO.DadosUsuario.ID)

        ' The user's restriction is applied whether or not a list of classifications was chosen.
        ' It is appended right after "in", so it must already carry its own parentheses.
        If (RestricoesClassif.Length <> 0) Then
            Result.Append(" and pessoas.classificacao_id in ")
            Result.Append(RestricoesClassif)
        End If

        Dim RestricoesEmpresas As String = UsuarioClass.RetornaRestricoesEmpresas(minhaSESSAO.DadosUsuario.ID)

        ' Like the classification restriction, this applies whether or not a company list was
        ' chosen.
        If (RestricoesEmpresas.Length <> 0) Then
            Result.Append(" and pessoas.empresa_id in ")
            Result.Append(RestricoesEmpresas)
        End If


        ' Ordem values 1 to 7 pick a sort column, and any other value sorts by name. Options 2, 3,
        ' 4 and 7 use the horarios, classificacoes, niveis and empresas tables, so the base query
        ' must include those tables.
        Result.Append(" ORDER BY ")
        Select Case filtrosRelatorio.Ordem
            Case 1
                Result.Append("pessoas.n_identificador")
            Case 2
                Result.Append("horarios.nome")
            Case 3
                Result.Append("classificacoes.descricao")
            Case 4
                Result.Append("niveis.descricao")
            Case 5
                Result.Append("pessoas.estado")
            Case 6
                Result.Append("pessoas.validade_data_fim")
            Case 7
                Result.Append("empresas.nome")
            Case Else
                Result.Append("pessoas.nome")
        End Select

        Return Result.ToString
    End Function
#End Region

#Region "Classe de Dados para os Relatórios"
    ''' <summary>
    ''' Holds the filters for the manual release report and has no logic of its own.
    ''' </summary>
    Public Class DadosRelLiberacoesManuais
        Public Property DataInicial As Date
        Public Property DataFinal As Date
        Public Property HoraInicial As Date
        Public Property HoraFinal As Date
        ''' <summary>
        ''' This list is not created by the class, so it stays Nothing until the caller assigns one.
        ''' </summary>
        Public Property ListaEquipamentosId As List(Of Integer)
        Public Property TipoLiberacao As Short
        Public Property UsuarioId As Integer
        Public Property PessoaId As Integer
    End Class

    ''' <summary>
    ''' Holds the filters for the ticket report: the date and time range, the vehicle type and the
    ''' user.
    ''' </summary>
    Public Class DadosRelTickets
        Public Property DataHoraInicial As Date
        Public Property DataHoraFinal As Date
        Public Property TipoVeiculo As Integer
        Public Property UsuarioId As Integer
    End Class

    ''' <summary>
    ''' Holds the filters for the cash movement report. CalcularColunaSaldoRelMovimentacoesCaixas
    ''' reads DataHoraInicial, EstacaoId and DesdeUltimaAberturaCaixa from it.
    ''' </summary>
    Public Class FiltrosRelMovimentacoesCaixas
        Public Property DataHoraInicial As Date
        Public Property DataHoraFinal As Date
        Public Property UsuarioId As Integer
        Public Property EstacaoId As Integer
        ''' <summary>
        ''' When True, the running balance starts at zero and each opening row resets it. When
        ''' False, the balance starts from the station's stored opening balance on the first day.
        ''' </summary>
        Public Property DesdeUltimaAberturaCaixa As Boolean
        Public Property ConvenioId As Integer
        Public Property TipoPagamento As Integer
        Public Property TipoRelatorio As TipoRelatorioMovimentacao
    End Class

    ''' <summary>
    ''' Holds the filters for the daily access report. The hour limits are kept as strings, and
    ''' Equipamentos is a single string rather than a list of ids.
    ''' </summary>
    Public Class FiltrosRelatorioAcessoDiario
        Public Property Data As Date
        Public Property EmpresaId As Integer
        Public Property ClassificacaoId As Integer
        Public Property HoraInicio As String
        Public Property HoraFim As String
        Public Property PessoaId As Integer
        Public Property FiltroTipoRegistro As EventosRegistrosEstacionamento.TipoRegistro
        Public Property Equipamentos As String

        Public Property Filtro1Id As Integer
        Public Property Filtro2Id As Integer
        Public Property Filtro3Id As Integer
        Public Property Filtro4Id As Integer
        Public Property Filtro5Id As Integer

        ''' <summary>
        ''' Asks for only each person's first access of the day.
        ''' </summary>
        Public Property SomentePrimeiroAcessoDoDia As Boolean
    End Class

    Partial Public Class FiltrosRelatorioAcessoEquipamentos
        ''' <summary>
        ''' Holds the date range, equipment, company and classification filters for the access by
        ''' equipment report. This is a Partial class, so more members may be declared alongside it.
        ''' </summary>
        Public Property DataInicial As Date
        Public Property DataFinal As Date
        Public Property EquipamentoId As Integer
        Public Property EmpresaId As Integer
        Public Property ClassificacaoId As Integer
        Public Property SomenteLiberados As Boolean
        Public Property AgruparClassificacoes As Boolean

        Public Property Filtro1Id As Integer
        Public Property Filtro2Id As Integer
    End Class
#End Region

End Class
