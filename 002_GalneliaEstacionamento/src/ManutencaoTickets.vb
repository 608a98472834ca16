' Validates a ticket search filter, turns it into a SQL query over the tickets table, and maps
' each row into a ticket record with totals per movement stage. PesquisarTickets drives the flow.
' ConsistirDados must return Ok before MontarListaTickets (using MontarSqlPesquisaTickets and
' CarregarDadosTicket) and then CalcularSomatorias run. The session given to the constructor is
' shared by the methods for translating labels and for creating the database connection and helper
' objects. BuscarDadosRelatorioCrossTab separately reshapes a caller-supplied DataTable into one
' row per ticket and column, with a translated subtitle built from the same filter, while the two
' dictionary methods supply selectable movement and ticket states.
Imports System.ComponentModel
Imports System.Text
Imports Galnelia.Comum

Public Class ManutencaoTickets

#Region "Classes"

    ''' <summary>
    ''' Validation outcome of ConsistirDados, which checks the filter in the same order as values 1
    ''' to 6 and returns the first failure; any value other than Ok means the search was not run.
    ''' </summary>
    Public Enum ResultadoPesquisa As Byte
        Ok = 0
        DataInicialInvalida = 1
        DataFinalInvalida = 2
        DataInicialMaiorQueFinal = 3
        EstacaoVazia = 4
        TicketIdInvalido = 5
        TicketNroIdentificadorCaracsInvalidos = 6
    End Enum

    ''' <summary>
    ''' The Description text is read through RetornaDescricaoValorEnum and then translated; the
    ''' value also chooses which date column and which station column the search filters on.
    ''' </summary>
    Public Enum EstadoMovimentacaoTicket As Byte
        <Description("Entrada")>
        Entrada = 0
        <Description("Pagamento")>
        Pagamento = 1
        <Description("Saída")>
        Saida = 2
    End Enum

    ''' <summary>
    ''' When ResultadoPesquisa is not Ok, PesquisarTickets returns before filling Tickets and
    ''' Somatorias, so both stay Nothing.
    ''' </summary>
    Public Class DadosPesquisaTickets
        Public Property ResultadoPesquisa As ResultadoPesquisa
        Public Property Tickets As IEnumerable(Of DadosTicket)
        Public Property Somatorias As DadosSomatorias
    End Class

    ''' <summary>
    ''' EstacaoId must have a value, and zero or less means all stations. TicketEstado of -1 means
    ''' all states, matching the -1 key from BuscarEstadosTicket, so its default of 0 does filter by
    ''' state 0. Blank TicketId or TicketNumeroIdentificador skip those conditions.
    ''' </summary>
    Public Class FiltroPesquisa
        Public Property EstadoMovimentacaoTicket As EstadoMovimentacaoTicket
        Public Property DataInicial As Date
        Public Property DataFinal As Date
        Public Property EstacaoId As Integer?
        Public Property TicketId As String
        Public Property TicketNumeroIdentificador As String
        Public Property TicketEstado As Int16
        Public Property SomenteTicketsCancelados As Boolean
    End Class

    ''' <summary>
    ''' Dates stay at the default Date when the column is null, which is how CalcularSomatorias
    ''' tells which stages a ticket reached. Each EstacaoEquipamento field holds "equipment/station"
    ''' or whichever of the two exists.
    ''' </summary>
    Public Class DadosTicket
        Public Property Id As Integer
        Public Property NroIdentificador As String
        Public Property Estado As String

        Public Property EntradaDataHora As Date
        Public Property EntradaEstacaoEquipamento As String

        Public Property PagamentoDataHora As Date
        Public Property PagamentoEstacaoEquipamento As String
        Public Property PagamentoValor As String

        Public Property SaidaDataHora As Date
        Public Property SaidaEstacaoEquipamento As String

        Public Property Cancelado As Boolean
        Public Property UsuarioCancelamento As String
        Public Property DataHoraCancelamento As Date
    End Class

    ''' <summary>
    ''' Entries, payments and exits count each ticket in at most one bucket, by its furthest stage
    ''' reached; a ticket with none of the three dates is counted only in TotalGeral, so the three
    ''' can sum to less than it.
    ''' </summary>
    Public Class DadosSomatorias
        Public Property TotalEntradas As Integer
        Public Property TotalPagamentos As Integer
        Public Property TotalSaidas As Integer
        Public Property TotalGeral As Integer
        Public Property TotalValorPago As Double
    End Class

#End Region

#Region "Atributos"

    ''' <summary>
    ''' Used for translating words, creating the database connection and building Consultas,
    ''' Empresas and Estacoes.
    ''' </summary>
    Private m_sessao As Comum.Sessao

#End Region

#Region "Construtores"

    Public Sub New(sessao As Comum.Sessao)
        m_sessao = sessao
    End Sub

#End Region

#Region "Funções Friend Usadas na Camada de Serviço"

    ''' <summary>
    ''' Validation always runs first, so the SQL builder can assume the dates, station and ticket id
    ''' have already been checked.
    ''' </summary>
    Public Function PesquisarTickets(filtroPesquisa As FiltroPesquisa) As DadosPesquisaTickets
        Dim dadosPesquisa As New DadosPesquisaTickets()

        dadosPesquisa.ResultadoPesquisa = ConsistirDados(filtroPesquisa)

        If Not dadosPesquisa.ResultadoPesquisa = ResultadoPesquisa.Ok Then
            Return dadosPesquisa
        End If

        dadosPesquisa.Tickets = MontarListaTickets(filtroPesquisa)
        ' Totals come from the list already loaded, so no second query is made.
        dadosPesquisa.Somatorias = CalcularSomatorias(dadosPesquisa.Tickets)

        Return dadosPesquisa
    End Function

    ''' <summary>
    ''' Keys follow the enum's declaration order, and each value is the translated Description of
    ''' that key.
    ''' </summary>
    Public Function BuscarEstadosMovimentacaoTicket() As Dictionary(Of EstadoMovimentacaoTicket, String)
        Dim dicionarioEstadosMovimentacaoTicket As New Dictionary(Of EstadoMovimentacaoTicket, String)

        For Each estado As EstadoMovimentacaoTicket In [Enum].GetValues(GetType(EstadoMovimentacaoTicket))
            dicionarioEstadosMovimentacaoTicket.Add(estado, m_sessao.TraduzPalavra(RetornaDescricaoValorEnum(estado), False, False))
        Next

        Return dicionarioEstadosMovimentacaoTicket
    End Function

    Public Function BuscarEstadosTicket() As Dictionary(Of Int16, String)
        Dim dicionarioEstadosTicket As New Dictionary(Of Int16, String)

        dicionarioEstadosTicket.Add(-1, m_sessao.TraduzPalavra("Todos", False, False))

        For Each estado As Tickets.TipoEstadoTicket In [Enum].GetValues(GetType(Tickets.TipoEstadoTicket))
            ' The enum value is widened to Int16 to fit the dictionary key.
            dicionarioEstadosTicket.Add(estado, m_sessao.TraduzPalavra(RetornaDescricaoValorEnum(estado), False, False))
        Next

        Return dicionarioEstadosTicket
    End Function

    ''' <summary>
    ''' The input DataTable comes from the caller and must have an "id" column; its column captions
    ''' become the report's column names.
    ''' </summary>
    Public Function BuscarDadosRelatorioCrossTab(dataTable As DataTable,
                                                 filtro As FiltroPesquisa) As Relatorios.stuRELATORIO
        Dim dados As New Relatorios.stuRELATORIO()

        ' Monta o dataTable de estar sendo usado no relatório
        dados.DataTable = MontarDataTableRelatorioCrosstab(dataTable)

        ' Montagem do subtítulo do relatório 
        dados.Subtitulo = MontarSubtituloRelatorioCrossTab(filtro)

        ' Busca a logo da empresa
        Dim empresas As New Empresas(m_sessao, False, False)
        dados.Logo = empresas.RetornaLogo(1)

        Return dados
    End Function

#End Region

#Region "Funções Privadas Usadas na Camada de Serviço"

    Private Function ConsistirDados(filtroPesquisa As FiltroPesquisa) As ResultadoPesquisa
        'Testa a data inicial
        If filtroPesquisa.DataInicial = Nothing OrElse Not TestaPeriodoSmallDate(filtroPesquisa.DataInicial) Then
            ' A Date equal to Nothing is the default Date, treated as not filled in.
            Return ResultadoPesquisa.DataInicialInvalida
        End If

        'Testa a data final
        If filtroPesquisa.DataFinal = Nothing OrElse Not TestaPeriodoSmallDate(filtroPesquisa.DataFinal) Then
            Return ResultadoPesquisa.DataFinalInvalida
        End If

        'Compara as datas
        If filtroPesquisa.DataInicial > filtroPesquisa.DataFinal Then
            ' Only the order is checked here; equal dates pass and give a single full day, since
            ' the SQL widens the range to midnight through 23:59:59.
            Return ResultadoPesquisa.DataInicialMaiorQueFinal
        End If

        If Not filtroPesquisa.EstacaoId.HasValue Then
            ' Only a missing value is rejected; zero is accepted and means all stations in the SQL
            ' builder.
            Return ResultadoPesquisa.EstacaoVazia
        End If

        Dim ticketId As Integer

        ' TicketId is optional, but when present it must parse as Integer, because
        ' MontarSqlPesquisaTickets appends that string unquoted into the query.
        If Not String.IsNullOrWhiteSpace(filtroPesquisa.TicketId) AndAlso
            Not Integer.TryParse(filtroPesquisa.TicketId, ticketId) Then
            Return ResultadoPesquisa.TicketIdInvalido
        End If

        ' Testa parâmetro recebido
        Dim consultas As New Consultas(m_sessao)

        ' A True result from TestaAntiSQLInjection rejects the identifier before any SQL is built.
        If consultas.TestaAntiSQLInjection(filtroPesquisa.TicketNumeroIdentificador) Then
            Return ResultadoPesquisa.TicketNroIdentificadorCaracsInvalidos
        End If

        Return ResultadoPesquisa.Ok
    End Function

    ''' <summary>
    ''' The rows are copied into a List, so CalcularSomatorias can enumerate it several times
    ''' without querying again.
    ''' </summary>
    Private Function MontarListaTickets(filtroPesquisa As FiltroPesquisa) As IEnumerable(Of DadosTicket)
        ' Monta comando select 
        Dim dbantigo As DBA.IDBConnection = Cria_Database(m_sessao)
        Dim strSql As String

        strSql = MontarSqlPesquisaTickets(filtroPesquisa)

        ' Le tabela 
        Dim tbTickets As DataTable
        tbTickets = dbantigo.RetornaTabela(strSql, 0)

        ' Percorre as linhas, carregando os dados de ticket
        Dim dadosDosTickets As New List(Of DadosTicket)
        For Each ticket As DataRow In tbTickets.Rows
            ' Each DataRow is converted independently, so the list keeps the query's ORDER BY
            ' sequence.
            Dim dadosTicket As DadosTicket = CarregarDadosTicket(ticket)
            dadosDosTickets.Add(dadosTicket)
        Next

        Return dadosDosTickets
    End Function

    ''' <summary>
    ''' Builds the query by concatenating values, relying on ConsistirDados for the unquoted ones.
    ''' Example: stage Pagamento, station 7, dates D1 to D2 gives "WHERE tic.pagto_data_hora BETWEEN
    ''' D1 00:00:00 AND D2 23:59:59 AND tic.pagto_estacao_id = 7".
    ''' </summary>
    Private Function MontarSqlPesquisaTickets(filtroPesquisa As FiltroPesquisa) As String
        Dim consultas As New Consultas(m_sessao)

        Dim strSQL As New StringBuilder()

        strSQL.Append("SELECT ")
        strSQL.Append("    tic.id, tic.n_identificador, tic.estado, tic.pagto_valor, ")
        strSQL.Append("    tic.entrada_data_hora, equi_ent.descricao AS equi_ent_descricao, est_ent.nome AS estac_ent_nome, ")
        strSQL.Append("    tic.pagto_data_hora, equi_pagto.descricao AS equi_pagto_descricao, est_pagto.nome AS estac_pagto_nome, ")
        strSQL.Append("    tic.saida_data_hora, equi_sai.descricao AS equi_sai_descricao, est_sai.nome AS estac_sai_nome, ")
        strSQL.Append("    tic.cancelado, usu.nome AS usuario_nome, tic.cancelamento_data_hora ")
        strSQL.Append("FROM ")
        strSQL.Append("    tickets tic ")
        ' Every join is LEFT, so tickets lacking equipment, station or cancelling user still
        ' appear, with nulls that CarregarDadosTicket checks.
        strSQL.Append("LEFT JOIN ")
        strSQL.Append("    equipamentos equi_ent ON equi_ent.id = tic.entrada_equip_id ")
        strSQL.Append("LEFT JOIN ")
        strSQL.Append("    estacoes est_ent ON est_ent.id = tic.entrada_estacao_id ")
        strSQL.Append("LEFT JOIN ")
        strSQL.Append("    equipamentos equi_pagto ON equi_pagto.id = tic.pagto_equip_id ")
        strSQL.Append("LEFT JOIN ")
        strSQL.Append("    estacoes est_pagto ON est_pagto.id = tic.pagto_estacao_id ")
        strSQL.Append("LEFT JOIN ")
        strSQL.Append("    equipamentos equi_sai ON equi_sai.id = tic.saida_equip_id ")
        strSQL.Append("LEFT JOIN ")
        strSQL.Append("    estacoes est_sai ON est_sai.id = tic.saida_estacao_id ")
        strSQL.Append("LEFT JOIN ")
        strSQL.Append("    usuarios usu ON usu.id = tic.cancelamento_usuario_id ")
        strSQL.Append("WHERE ")
        ' The same stage chooses the date column here and the station column below, so a search by
        ' payment also filters on the payment station.
        Select Case filtroPesquisa.EstadoMovimentacaoTicket
            Case EstadoMovimentacaoTicket.Entrada
                strSQL.Append("tic.entrada_data_hora ")
            Case EstadoMovimentacaoTicket.Pagamento
                strSQL.Append("tic.pagto_data_hora ")
            Case EstadoMovimentacaoTicket.Saida
                strSQL.Append("tic.saida_data_hora ")
        End Select
        strSQL.Append("BETWEEN ")
        ' The short date with fixed times makes both ends inclusive whole days; DataSQL formats
        ' the culture-dependent date string for the database.
        strSQL.Append(consultas.DataSQL(filtroPesquisa.DataInicial.ToShortDateString() & " 00:00:00"))
        strSQL.Append(" AND ")
        strSQL.Append(consultas.DataSQL(filtroPesquisa.DataFinal.ToShortDateString() & " 23:59:59"))

        ' EstacaoId is known to have a value after ConsistirDados; zero or a negative id adds no
        ' station condition.
        If filtroPesquisa.EstacaoId > 0 Then
            Select Case filtroPesquisa.EstadoMovimentacaoTicket
                Case EstadoMovimentacaoTicket.Entrada
                    strSQL.Append(" AND tic.entrada_estacao_id = ")
                Case EstadoMovimentacaoTicket.Pagamento
                    strSQL.Append(" AND tic.pagto_estacao_id = ")
                Case EstadoMovimentacaoTicket.Saida
                    strSQL.Append(" AND tic.saida_estacao_id = ")
            End Select
            strSQL.Append(filtroPesquisa.EstacaoId)
        End If

        If Not String.IsNullOrWhiteSpace(filtroPesquisa.TicketId) Then
            ' Appended without quotes, which depends on the Integer check in ConsistirDados.
            strSQL.Append(" AND tic.id = ")
            strSQL.Append(filtroPesquisa.TicketId)
        End If

        If Not String.IsNullOrWhiteSpace(filtroPesquisa.TicketNumeroIdentificador) Then
            strSQL.Append(" AND tic.n_identificador = '")
            ' Single quotes are doubled so the identifier stays inside the SQL string literal.
            strSQL.Append(filtroPesquisa.TicketNumeroIdentificador.Replace("'", "''"))
            strSQL.Append("'")
        End If

        ' -1 is the "all states" value from BuscarEstadosTicket.
        If filtroPesquisa.TicketEstado > -1 Then
            strSQL.Append(" AND tic.estado = ")
            strSQL.Append(filtroPesquisa.TicketEstado)
        End If

        If filtroPesquisa.SomenteTicketsCancelados Then
            strSQL.Append(" AND tic.cancelado = ")
            ' When the flag is off, cancelled and non-cancelled tickets are both returned, not
            ' only active ones.
            strSQL.Append(consultas.BooleanSQL(True))
        End If

        strSQL.Append(" ORDER BY ")
        ' Ordering by id first keeps a ticket's rows grouped even when it appears more than once.
        strSQL.Append("id, entrada_data_hora, pagto_data_hora, saida_data_hora")

        Return strSQL.ToString
    End Function

    ''' <summary>
    ''' Nullable columns are tested with IsDBNull before assignment; id, estado and cancelado are
    ''' converted directly, so a null in any of them makes CInt, CByte or CBool throw.
    ''' </summary>
    Private Function CarregarDadosTicket(ticket As DataRow) As DadosTicket
        Dim dadosTicket As New DadosTicket()

        'Carrega dados de ID e Nro. Identificador
        dadosTicket.Id = CInt(ticket("id"))
        If Not IsDBNull(ticket("n_identificador")) Then
            dadosTicket.NroIdentificador = ticket("n_identificador")
        End If

        ' The stored state is narrowed to Byte to become the enum, whose Description is then
        ' translated.
        Dim estadoTicket As Tickets.TipoEstadoTicket = CByte(ticket("estado"))

        ' Carrega dados de Entrada
        dadosTicket.Estado = m_sessao.TraduzPalavra(RetornaDescricaoValorEnum(estadoTicket), False, False)

        If Not IsDBNull(ticket("entrada_data_hora")) Then
            dadosTicket.EntradaDataHora = ticket("entrada_data_hora")
        End If

        If Not IsDBNull(ticket("equi_ent_descricao")) Then
            dadosTicket.EntradaEstacaoEquipamento = ticket("equi_ent_descricao")
        End If

        If Not IsDBNull(ticket("estac_ent_nome")) Then
            ' Appends the station after the equipment. Example: equipment "E1" and station "S1"
            ' give "E1/S1"; only station "S1" gives "S1".
            If Not String.IsNullOrEmpty(dadosTicket.EntradaEstacaoEquipamento) Then
                dadosTicket.EntradaEstacaoEquipamento &= "/" & ticket("estac_ent_nome")
            Else
                dadosTicket.EntradaEstacaoEquipamento = ticket("estac_ent_nome")
            End If
        End If

        ' Carrega dados de Pagamento
        If Not IsDBNull(ticket("pagto_data_hora")) Then
            dadosTicket.PagamentoDataHora = ticket("pagto_data_hora")
        End If

        If Not IsDBNull(ticket("equi_pagto_descricao")) Then
            dadosTicket.PagamentoEstacaoEquipamento = ticket("equi_pagto_descricao")
        End If

        If Not IsDBNull(ticket("estac_pagto_nome")) Then
            If Not String.IsNullOrEmpty(dadosTicket.PagamentoEstacaoEquipamento) Then
                dadosTicket.PagamentoEstacaoEquipamento &= "/" & ticket("estac_pagto_nome")
            Else
                dadosTicket.PagamentoEstacaoEquipamento = ticket("estac_pagto_nome")
            End If
        End If

        If Not IsDBNull(ticket("pagto_valor")) Then
            ' The string produced here is parsed back with CDbl in CalcularSomatorias, which uses
            ' the current culture.
            dadosTicket.PagamentoValor = AcertaSeparador(ticket("pagto_valor"))
        End If

        ' Carrega dados de Saída
        If Not IsDBNull(ticket("saida_data_hora")) Then
            dadosTicket.SaidaDataHora = ticket("saida_data_hora")
        End If

        If Not IsDBNull(ticket("equi_sai_descricao")) Then
            dadosTicket.SaidaEstacaoEquipamento = ticket("equi_sai_descricao")
        End If

        If Not IsDBNull(ticket("estac_sai_nome")) Then
            If Not String.IsNullOrEmpty(dadosTicket.SaidaEstacaoEquipamento) Then
                dadosTicket.SaidaEstacaoEquipamento &= "/" & ticket("estac_sai_nome")
            Else
                dadosTicket.SaidaEstacaoEquipamento = ticket("estac_sai_nome")
            End If
        End If

        ' Carrega dados de Cancelamento
        dadosTicket.Cancelado = CBool(ticket("cancelado"))
        If Not IsDBNull(ticket("usuario_nome")) Then
            dadosTicket.UsuarioCancelamento = ticket("usuario_nome")
        End If

        If Not IsDBNull(ticket("cancelamento_data_hora")) Then
            dadosTicket.DataHoraCancelamento = ticket("cancelamento_data_hora")
        End If

        Return dadosTicket
    End Function

    ''' <summary>
    ''' Uses the default Date as "stage not reached". Example: a ticket with entry and payment but
    ''' no exit fails the entry test (payment set) and passes the payment test, so it counts only in
    ''' TotalPagamentos.
    ''' </summary>
    Private Function CalcularSomatorias(tickets As IEnumerable(Of DadosTicket)) As DadosSomatorias
        Dim somatorias As New DadosSomatorias()

        somatorias.TotalEntradas =
            tickets.
            Where(Function(x) x.EntradaDataHora <> Nothing AndAlso
                  x.PagamentoDataHora = Nothing AndAlso
                  x.SaidaDataHora = Nothing).
            Count()

        somatorias.TotalPagamentos =
            tickets.
            Where(Function(x) x.PagamentoDataHora <> Nothing AndAlso
                  x.SaidaDataHora = Nothing).
            Count()

        somatorias.TotalSaidas =
            tickets.
            Where(Function(x) x.SaidaDataHora <> Nothing).
            Count()

        somatorias.TotalGeral = tickets.Count()

        ' Sums PagamentoValor for every ticket, converting each string back to Double.
        somatorias.TotalValorPago =
            tickets.
            Sum(Function(x) CDbl(x.PagamentoValor))

        Return somatorias
    End Function

    ''' <summary>
    ''' Turns each source row into one output row per column, skipping the first column. Example: 2
    ''' rows and 5 columns give 2 × 4 = 8 rows of ticket_id, upper-cased caption and value text.
    ''' </summary>
    Private Function MontarDataTableRelatorioCrosstab(dataTable As DataTable) As Data.DataTable
        ' Translated once before the loops and reused for every "cancelado" cell.
        Dim sim = m_sessao.TraduzPalavra("Sim", False, False)
        Dim nao = m_sessao.TraduzPalavra("Não", False, False)

        Dim dataTableCrossTab As New Data.DataTable()
        dataTableCrossTab.Columns.Add("ticket_id", GetType(Integer))
        dataTableCrossTab.Columns.Add("nome_coluna", GetType(String))
        dataTableCrossTab.Columns.Add("valor", GetType(String))

        For linha = 0 To dataTable.Rows.Count - 1
            For coluna = 1 To dataTable.Columns.Count - 1
                Dim novaLinha = dataTableCrossTab.NewRow()
                ' The ticket id is read by column name, not by position, and its text is stored in
                ' the Integer column.
                novaLinha("ticket_id") = dataTable.Rows(linha)("id").ToString()
                novaLinha("nome_coluna") = dataTable.Columns(coluna).Caption.ToUpper()

                If dataTable.Columns(coluna).ColumnName = "cancelado" Then
                    ' Only the "cancelado" column becomes the translated Yes or No; other values
                    ' are copied as their text.
                    novaLinha("valor") = If(CBool(dataTable.Rows(linha)(coluna)), sim, nao)
                Else
                    novaLinha("valor") = dataTable.Rows(linha)(coluna).ToString()
                End If

                dataTableCrossTab.Rows.Add(novaLinha)
            Next
        Next

        Return dataTableCrossTab
    End Function

    ''' <summary>
    ''' Lists only the filters in use, each as "label: value. ". Example: stage Entrada with no
    ''' other filters gives "Período: Entrada. De D1 até D2. " with the labels translated.
    ''' </summary>
    Private Function MontarSubtituloRelatorioCrossTab(filtro As FiltroPesquisa) As String
        Dim subtitulo As New System.Text.StringBuilder()

        subtitulo.Append(m_sessao.TraduzPalavra("Período", False, False))
        subtitulo.Append(": ")
        subtitulo.Append(m_sessao.TraduzPalavra(RetornaDescricaoValorEnum(filtro.EstadoMovimentacaoTicket), False, False))
        subtitulo.Append(". ")
        subtitulo.Append(m_sessao.TraduzPalavra("De", False, False))
        subtitulo.Append(" ")
        subtitulo.Append(filtro.DataInicial.ToShortDateString())
        subtitulo.Append(" ")
        subtitulo.Append(m_sessao.TraduzPalavra("até", False, False))
        subtitulo.Append(" ")
        subtitulo.Append(filtro.DataFinal.ToShortDateString())
        subtitulo.Append(". ")

        ' The station name is looked up by id; zero or less means all stations and adds no station
        ' part.
        If filtro.EstacaoId > 0 Then
            subtitulo.Append(m_sessao.TraduzPalavra("Estação", False, False))
            subtitulo.Append(": ")
            subtitulo.Append(New Estacoes(m_sessao).RetornaNome(filtro.EstacaoId.Value))
            subtitulo.Append(". ")
        End If

        If Not String.IsNullOrWhiteSpace(filtro.TicketId) Then
            subtitulo.Append(m_sessao.TraduzPalavra("Ticket ID", False, False))
            subtitulo.Append(": ")
            subtitulo.Append(filtro.TicketId)
            subtitulo.Append(". ")
        End If

        If Not String.IsNullOrWhiteSpace(filtro.TicketNumeroIdentificador) Then
            subtitulo.Append(m_sessao.TraduzPalavra("Nº Identificador", False, False))
            subtitulo.Append(": ")
            subtitulo.Append(filtro.TicketNumeroIdentificador)
            subtitulo.Append(". ")
        End If

        If filtro.TicketEstado > -1 Then
            ' TicketEstado is narrowed to Byte to become the enum, so values above 255 would
            ' overflow.
            Dim estado As Tickets.TipoEstadoTicket = CByte(filtro.TicketEstado)

            subtitulo.Append(m_sessao.TraduzPalavra("Estado", False, False))
            subtitulo.Append(": ")
            subtitulo.Append(m_sessao.TraduzPalavra(RetornaDescricaoValorEnum(estado), False, False))
            subtitulo.Append(". ")
        End If

        If filtro.SomenteTicketsCancelados Then
            ' This part ends with "." and no trailing space, unlike the others.
            subtitulo.Append(m_sessao.TraduzPalavra("Somente tickets cancelados", False, False))
            subtitulo.Append(".")
        End If

        Return subtitulo.ToString()
    End Function

#End Region

End Class
