' Builds two report payloads from database queries: cash-register movements at one station, and a
' summary of accounts receivable with their payments. Each method follows the same path. It
' appends a SQL statement piece by piece from the filter arguments and, alongside it, a translated
' subtitle that describes those same filters. It then runs the query through
' Consultas.RetornaTabela, adjusts the returned DataTable, and packs the table, subtitle and a
' company logo into a stuRELATORIO. The session object minhaSESSAO is shared by both methods for
' translation, lookups and the current user's restrictions.
Imports Galnelia.Comum
Imports System.Text
Imports Galnelia.Estacionamento.Tickets

Partial Public Class Relatorios

#Region "Movimentação de Caixa"

    ''' <summary>
    ''' Returns grouped totals per payment type and origin when the report type is Sintetico, and
    ''' one row per cash entry otherwise. valorTotal is assigned only in the Sintetico case, so the
    ''' caller's value is left unchanged for the detailed report.
    ''' </summary>
    Public Function DtRelMovimentacaoDeCaixas(ByVal filtrosRelatorio As FiltrosRelMovimentacoesCaixas, ByRef valorTotal As Double) As stuRELATORIO

        Dim TxtSQL As New System.Text.StringBuilder
        Dim subtituloFiltro As New System.Text.StringBuilder

        Dim Consultas As New Consultas(minhaSESSAO)
        Dim relRETORNO As New stuRELATORIO

        ' The two SELECT lists differ, so later steps that read columns such as cancelado, veiculo
        ' or ticket_id must run only in the detailed mode.
        If FiltrosRelatorio.TipoRelatorio = TipoRelatorioMovimentacao.Sintetico Then
            TxtSQL.Append("SELECT tickets.tipo_pagamento, Sum(lc.valor) as valor, lc.tipo_origem as tipo_origem ")
        Else
            TxtSQL.Append("SELECT lc.data_hora, lc.obs, lc.tipo_origem, lc.ticket_id, tv.descricao as veiculo, ")
            TxtSQL.Append(" u.nome AS usuario_nome, lc.valor, tickets.cancelado, c.descricao AS convenio, ")
            TxtSQL.Append("tickets.tipo_pagamento ")
        End If

        ' The station name is selected in both modes, and the Sintetico GROUP BY lists e.nome for
        ' that reason.
        TxtSQL.Append(",e.nome As estacao_nome ")

        TxtSQL.Append("FROM lancamentos_caixas lc ")
        TxtSQL.Append("LEFT JOIN estacoes e ON e.id = lc.estacao_id ")
        TxtSQL.Append("LEFT JOIN usuarios u ON u.id = lc.usuario_id ")
        TxtSQL.Append("LEFT JOIN tickets ON tickets.id = lc.ticket_id ")
        TxtSQL.Append("LEFT JOIN tipos_veiculos tv ON tv.id = tickets.tipo_veiculo_id ")
        TxtSQL.Append("LEFT JOIN convenios c ON tickets.convenio_id = c.id")
        TxtSQL.Append(" where ")

        ' The station filter is always applied, so the WHERE clause always has a first condition
        ' and every later filter can safely start with " and ".
        TxtSQL.Append(" e.id = ")
        TxtSQL.Append(filtrosRelatorio.EstacaoId)

        subtituloFiltro.Append(minhaSESSAO.TraduzPalavra("Estação", False, False))
        subtituloFiltro.Append(" ")
        subtituloFiltro.Append((New Galnelia.Estacionamento.Estacoes(minhaSESSAO)).RetornaNome(filtrosRelatorio.EstacaoId))
        subtituloFiltro.Append(". ")

        ' Selects either entries from the last register opening onward, by entry id, or a
        ' calendar-date range. Only the date range is described in the subtitle.
        If filtrosRelatorio.DesdeUltimaAberturaCaixa Then
            Dim idUltimaAbertura As Integer = (New Galnelia.Estacionamento.Caixas(minhaSESSAO)).RetornarIdUltimaAberturaCaixa(filtrosRelatorio.EstacaoId)
            ' Integer.MinValue is treated as "no opening found", and in that case no lower bound
            ' on lc.id is added, so every entry of the station matches.
            If idUltimaAbertura <> Integer.MinValue Then
                TxtSQL.Append(" and lc.id >= ")
                TxtSQL.Append(idUltimaAbertura.ToString)
            End If
        Else
            ' Widens the range to whole days: a start time of 14:20 becomes 00:00:00 of that day,
            ' and the end moves to 23:59:59 of its day, so entries late on the final day are kept.
            Dim DataInicialTeste = CDate(filtrosRelatorio.DataHoraInicial.ToString("dd/MM/yyyy 00:00:00"))
            Dim DataFinalTeste = CDate(filtrosRelatorio.DataHoraFinal.ToString("dd/MM/yyyy 23:59:59"))

            TxtSQL.Append(" and lc.data_hora BETWEEN ")
            TxtSQL.Append(Consultas.DataSQL(DataInicialTeste))
            TxtSQL.Append(" AND ")
            TxtSQL.Append(Consultas.DataSQL(DataFinalTeste))

            subtituloFiltro.Append(minhaSESSAO.TraduzPalavra("De", False, False))
            subtituloFiltro.Append(" ")
            subtituloFiltro.Append(DataInicialTeste.ToShortDateString)
            subtituloFiltro.Append(" ")
            subtituloFiltro.Append(minhaSESSAO.TraduzPalavra("até", False, False))
            subtituloFiltro.Append(" ")
            subtituloFiltro.Append(DataFinalTeste.ToShortDateString)
            subtituloFiltro.Append(". ")
        End If

        ' A user id of zero or below means no user filter, and the subtitle then says nothing
        ' about users.
        If filtrosRelatorio.UsuarioId > 0 Then
            TxtSQL.Append(" and u.id = ")
            TxtSQL.Append(filtrosRelatorio.UsuarioId)
            subtituloFiltro.Append(minhaSESSAO.TraduzPalavra("Usuário", False, False))
            subtituloFiltro.Append(" ")
            subtituloFiltro.Append((New Galnelia.Comum.Usuarios(minhaSESSAO)).RetornaNome(filtrosRelatorio.UsuarioId))
            subtituloFiltro.Append(". ")
        End If

        ' Defaults the subtitle text to the "indifferent" agreement label, which is used when
        ' ConvenioId is 0 and no agreement filter is added.
        Dim convenio As String = "(" & minhaSESSAO.TraduzPalavra(Comum.modPUBLICO.RetornaDescricaoValorEnum(TipoConvenio.Indiferente), False, False) & ")"
        If filtrosRelatorio.ConvenioId <> 0 Then
            ' -2 keeps tickets that have any agreement and -1 keeps tickets with none. Any other
            ' non-zero value is treated as a specific agreement id, and its description is shown
            ' in the subtitle.
            Select Case filtrosRelatorio.ConvenioId
                Case -2 'Qualquer Um
                    convenio = "(" & minhaSESSAO.TraduzPalavra(Comum.modPUBLICO.RetornaDescricaoValorEnum(TipoConvenio.QualquerUm), False, False) & ")"
                    TxtSQL.Append(" and tickets.convenio_id Is Not null ")
                Case -1 'Sem Convênio
                    convenio = "(" & minhaSESSAO.TraduzPalavra(Comum.modPUBLICO.RetornaDescricaoValorEnum(TipoConvenio.SemConvenio), False, False) & ")"
                    TxtSQL.Append(" and tickets.convenio_id Is null ")
                Case Else
                    convenio = (New Convenios(minhaSESSAO)).RetornarDescricao(filtrosRelatorio.ConvenioId)
                    TxtSQL.Append(" and tickets.convenio_id = ")
                    TxtSQL.Append(filtrosRelatorio.ConvenioId)
            End Select
        End If
        subtituloFiltro.Append(minhaSESSAO.TraduzPalavra("Convênio", False, False))
        subtituloFiltro.Append(" ")
        subtituloFiltro.Append(convenio)
        subtituloFiltro.Append(". ")

        ' The payment-type filter is applied only in Sintetico mode, and a negative TipoPagamento
        ' turns it off. The value is cast to the TipoPagamento enum to find the subtitle label.
        If FiltrosRelatorio.TipoRelatorio = TipoRelatorioMovimentacao.Sintetico Then
            If FiltrosRelatorio.TipoPagamento >= 0 Then
                TxtSQL.Append(" and tickets.tipo_pagamento = ")
                TxtSQL.Append(FiltrosRelatorio.TipoPagamento)
                subtituloFiltro.Append(minhaSESSAO.TraduzPalavra("Tipo Pagamento", False, False))
                subtituloFiltro.Append(" ")
                subtituloFiltro.Append(minhaSESSAO.TraduzPalavra(Comum.modPUBLICO.RetornaDescricaoValorEnum(CType(FiltrosRelatorio.TipoPagamento, TipoPagamento)), False, False))
                subtituloFiltro.Append(". ")
            End If
            ' Grouping by payment type, station and origin gives one summed row per combination.
            ' Entries without a ticket fall into a group with a null payment type.
            TxtSQL.Append(" group by tickets.tipo_pagamento, e.nome, lc.tipo_origem ")
        Else
            ' The detailed rows come newest first, and that is the order the table has when it is
            ' handed to CalcularColunaSaldoRelMovimentacoesCaixas below.
            TxtSQL.Append(" ORDER BY lc.data_hora DESC")
        End If

        Dim dtLancamentos As DataTable = Consultas.RetornaTabela(TxtSQL.ToString, 0, False)

        ' The three display columns are added in both modes, so the table shape stays the same; in
        ' Sintetico mode ticket_veiculo is never filled.
        dtLancamentos.Columns.Add("tipo_origem_nome", GetType(String))
        dtLancamentos.Columns.Add("ticket_veiculo", GetType(String))
        dtLancamentos.Columns.Add("tipo_pagamento_nome", GetType(String))

        For Each dr As DataRow In dtLancamentos.Rows

            ' Detailed rows get the translated origin name from the Caixas.TiposDeOrigemCaixas
            ' enum, plus a ticket/vehicle label built as "ticket_id - veiculo".
            If FiltrosRelatorio.TipoRelatorio <> TipoRelatorioMovimentacao.Sintetico Then
                Dim TipoOrigemNome As String = minhaSESSAO.TraduzPalavra(Comum.modPUBLICO.RetornaDescricaoValorEnum(CType(dr.Item("tipo_origem"), Caixas.TiposDeOrigemCaixas)), False, False)
                ' Cancellation comes from the joined ticket, so entries without a ticket are null
                ' here and never receive the cancelled suffix.
                If dr("cancelado") IsNot DBNull.Value AndAlso Convert.ToBoolean(dr("cancelado")) Then
                    TipoOrigemNome += " - " + minhaSESSAO.TraduzPalavra("Cancelada", False, False)
                End If
                dr.Item("tipo_origem_nome") = TipoOrigemNome

                dr.Item("ticket_veiculo") = dr.Item("ticket_id").ToString & " - " & dr.Item("veiculo").ToString
            End If

            ' Rows with a payment type show its translated name. In Sintetico mode, rows without
            ' one (grouped entries with no ticket) show their origin name in the payment-type
            ' column, so the summary has a readable label for every group.
            If dr.Item("tipo_pagamento") IsNot DBNull.Value Then
                Dim tipoPag As TipoPagamento = CType(dr.Item("tipo_pagamento"), TipoPagamento)
                dr.Item("tipo_pagamento_nome") = minhaSESSAO.TraduzPalavra(Comum.modPUBLICO.RetornaDescricaoValorEnum(tipoPag), False, False)
            ElseIf FiltrosRelatorio.TipoRelatorio = TipoRelatorioMovimentacao.Sintetico AndAlso dr("tipo_origem") IsNot DBNull.Value Then
                dr.Item("tipo_origem_nome") = minhaSESSAO.TraduzPalavra(Comum.modPUBLICO.RetornaDescricaoValorEnum(CType(dr.Item("tipo_origem"), Caixas.TiposDeOrigemCaixas)), False, False)
                dr.Item("tipo_pagamento_nome") = dr.Item("tipo_origem_nome")
            End If
        Next

        ' The total adds up only rows that have a payment type. Groups labelled by origin alone
        ' are still listed in the table but are left out of valorTotal.
        If FiltrosRelatorio.TipoRelatorio = TipoRelatorioMovimentacao.Sintetico Then
            valorTotal = (From x As DataRow In dtLancamentos.Rows
                          Where x.Item("tipo_pagamento") IsNot DBNull.Value
                          Select Convert.ToDouble(x.Item("valor"))).Sum()
        End If

        ' Runs after the translations are filled in and works on the rows in their newest-first
        ' order.
        If FiltrosRelatorio.TipoRelatorio <> TipoRelatorioMovimentacao.Sintetico Then
            CalcularColunaSaldoRelMovimentacoesCaixas(dtLancamentos, FiltrosRelatorio)
        End If

        ' The logo comes from the company with the lowest id. Id 1 is used if the empresas table
        ' is empty.
        Using dtEmpresas As DataTable = Consultas.RetornaTabela("SELECT id FROM empresas ORDER BY id", 1, False)
            Dim Empresa As New Empresas(minhaSESSAO, False, False)
            If dtEmpresas.Rows.Count > 0 Then
                relRETORNO.Logo = Empresa.RetornaLogo(CInt(dtEmpresas.Rows(0).Item("id")))
            Else
                relRETORNO.Logo = Empresa.RetornaLogo(1)
            End If
        End Using

        relRETORNO.DataTable = dtLancamentos
        relRETORNO.Subtitulo = subtituloFiltro.ToString

        Return relRETORNO

    End Function

#End Region

    ''' <summary>
    ''' Status 1 keeps settled accounts and 2 keeps unsettled ones. TipoData 0 filters by due date
    ''' and any other value by payment date. Ordem and Decrescente choose the sort column and
    ''' direction. A list holding only a 0 puts no restriction on services, products or
    ''' classifications.
    ''' </summary>
    Public Function DtRelContasReceberResumido(ByVal DataIni As Date, ByVal DataFim As Date, ByVal PessoaID As Integer, ByVal PessoaNome As String, ByVal ServicosIds As List(Of Integer), ByVal ServicoNome As String, ByVal ProdutosIds As List(Of Integer), ByVal ProdutoNome As String, ByVal ClassificacoesIds As List(Of Integer), ByVal ClassificacaoNome As String, ByVal Status As Integer, ByVal TipoData As Integer, ByVal Ordem As TipoOrdenacaoContasReceber, ByVal Decrescente As Boolean, ByVal TipoServicoID As Integer, ByVal TipoServicoNome As String, ByVal TipoProdutoID As Integer, ByVal TipoProdutoNome As String, ByVal UsuarioID As Integer, UsuarioPagamento As Boolean, ByVal TipoPagamentoID As Integer, ByVal TipoPagamentoNome As String, ByVal PessoasDesligadas As Boolean, ByVal situacaoFinanceira As TiposSituacaoFinanceira) As Galnelia.Estacionamento.Relatorios.stuRELATORIO

        Dim relRETORNO As New Galnelia.Estacionamento.Relatorios.stuRELATORIO
        Dim TxtSQL As New System.Text.StringBuilder
        Dim Condicao As New System.Text.StringBuilder
        Dim Consultas As New Galnelia.Comum.Consultas(minhaSESSAO)
        Dim Subtitulo As New System.Text.StringBuilder
        Dim EmpresaId As Integer = 0
        Dim dt As DataTable

        Dim Empresa As New Empresas(minhaSESSAO, False, False)
        Dim Usuario As New Galnelia.Comum.Usuarios(minhaSESSAO)

        ' crp.* brings in the aggregated payment columns from the subquery below: latest payment
        ' date, total paid and conta_receber_id.
        TxtSQL.Append("select p.empresa_id, p.n_folha, p.nome, cr.id as conta_numero, case when cr.produto_id is null then s.descricao else pr.descricao end as servico, cr.vencimento, cr.valor, crp.* ")

        ' The person id is selected only when a financial-situation filter is used, because
        ' RemoverPessoasDataTableSituacaoFinanceira reads the "id" column. That column is removed
        ' again afterwards.
        If situacaoFinanceira <> Galnelia.Estacionamento.Relatorios.TiposSituacaoFinanceira.Indiferente Then
            TxtSQL.Append(", p.id ")
        End If

        TxtSQL.Append("from contas_receber cr ")
        TxtSQL.Append("inner join pessoas p on p.id = cr.pessoa_id ")
        TxtSQL.Append("left join servicos s on s.id = cr.servico_id ")
        TxtSQL.Append("left join produtos pr on pr.id = cr.produto_id ")

        ' When the report depends on payments (by payment type, by payment date, or by paying
        ' user), an inner join drops accounts that have no matching payment. Otherwise a left join
        ' keeps unpaid accounts, with null payment columns.
        If TipoPagamentoID > 0 Or TipoData = 1 Or (UsuarioID > 0 And UsuarioPagamento) Then
            TxtSQL.Append(" inner join ")
        Else
            TxtSQL.Append(" left join ")
        End If

        ' Collapses all of an account's payments into one row, so each account appears once
        ' however many partial payments it has.
        TxtSQL.Append(" (select max(crp.pagto_data) as pagto_data, sum(crp.pagto_valor) as pagto_valor, conta_receber_id ")
        TxtSQL.Append("from contas_receber_pagtos crp WHERE ")

        ' Putting the user filter inside the subquery restricts which payments count, instead of
        ' which accounts are listed. The trailing " and " joins it to the date condition that
        ' always follows.
        If UsuarioID > 0 And UsuarioPagamento Then
            TxtSQL.Append(" crp.alteracao_usu_id = ")
            TxtSQL.Append(UsuarioID.ToString)
            TxtSQL.Append(" and ")
        End If

        ' With due-date mode, payments are limited to accounts due in the range, matching the
        ' outer due-date filter. With payment-date mode, only payments made within the range are
        ' summed.
        If TipoData = 0 Then
            TxtSQL.Append(" crp.conta_receber_id in ( ")
            TxtSQL.Append(" SELECT i.id FROM contas_receber i WHERE  ")
            TxtSQL.Append(" i.vencimento >= ")
            TxtSQL.Append(Consultas.DataSQL(DataIni))
            TxtSQL.Append(" and i.vencimento <= ")
            TxtSQL.Append(Consultas.DataSQL(DataFim))
            TxtSQL.Append(" ) ")
        Else
            TxtSQL.Append(" crp.pagto_data >= ")
            TxtSQL.Append(Consultas.DataSQL(DataIni))
            TxtSQL.Append(" and crp.pagto_data <= ")
            TxtSQL.Append(Consultas.DataSQL(DataFim))
        End If

        ' The payment-type id is stored one lower than the selected id, so a selected id of 1
        ' filters pagto_tipo 0.
        If TipoPagamentoID > 0 Then
            TxtSQL.Append(" AND crp.pagto_tipo = ")
            TxtSQL.Append((TipoPagamentoID - 1).ToString())
        End If

        TxtSQL.Append(" group by conta_receber_id) crp on crp.conta_receber_id = cr.id ")

        ' Only due-date mode adds an outer date condition. Payment-date mode relies on the inner
        ' join and the subquery's range instead.
        If TipoData = 0 Then
            Condicao.Append(" and cr.vencimento >= ")
            Condicao.Append(Consultas.DataSQL(DataIni))
            Condicao.Append(" and cr.vencimento <= ")
            Condicao.Append(Consultas.DataSQL(DataFim))
            Subtitulo.Append(minhaSESSAO.TraduzPalavra("Vencimento", False, False))
        Else
            Subtitulo.Append(minhaSESSAO.TraduzPalavra("Pagamento", False, False))
        End If
        Subtitulo.Append(" ")
        Subtitulo.Append(minhaSESSAO.TraduzPalavra("De", False, False).ToLower)
        Subtitulo.Append(" ")
        Subtitulo.Append(DataIni.ToString("dd/MM/yyyy"))
        Subtitulo.Append(" ")
        Subtitulo.Append(minhaSESSAO.TraduzPalavra("até", False, False).ToLower)
        Subtitulo.Append(" ")
        Subtitulo.Append(DataFim.ToString("dd/MM/yyyy"))
        Subtitulo.Append(". ")

        If PessoaID > 0 Then
            Condicao.Append(" and p.id = ")
            Condicao.Append(PessoaID.ToString)
            Subtitulo.Append(minhaSESSAO.TraduzPalavra("Pessoa", False, False))
            Subtitulo.Append(": ")
            Subtitulo.Append(PessoaNome)
            Subtitulo.Append(". ")
        End If

        ' Without the payment flag, the user filter applies to the account itself
        ' (cr.alteracao_usu_id) rather than to its payments.
        If UsuarioID > 0 And Not UsuarioPagamento Then
            Condicao.Append(" and cr.alteracao_usu_id = ")
            Condicao.Append(UsuarioID.ToString)
        End If

        If UsuarioID > 0 Then
            If UsuarioPagamento Then
                Subtitulo.Append(minhaSESSAO.TraduzPalavra("Pagamentos", False, False))
                Subtitulo.Append(" ")
            End If

            Subtitulo.Append(minhaSESSAO.TraduzPalavra("Usuário", False, False))
            Subtitulo.Append(": ")
            Subtitulo.Append((New Galnelia.Comum.Usuarios(minhaSESSAO)).RetornaNome(UsuarioID))
            Subtitulo.Append(". ")
        End If

        ' An empty list or a single 0 adds no service filter. Several ids become an IN list; for
        ' example {4, 7, 9} gives " and cr.servico_id in ( 4,7,9 ) ".
        If ServicosIds.Count > 0 Then
            If ServicosIds.Count = 1 AndAlso ServicosIds(0) <> 0 Then
                Condicao.Append(" and cr.servico_id = ")
                Condicao.Append(ServicosIds(0).ToString)
            ElseIf ServicosIds.Count > 1 Then
                Condicao.Append(" and cr.servico_id in ( ")
                For I As Integer = 0 To ServicosIds.Count - 1
                    Condicao.Append(ServicosIds(I).ToString)
                    If I < ServicosIds.Count - 1 Then
                        Condicao.Append(",")
                    Else
                        Condicao.Append(" ) ")
                    End If
                Next
            End If

            ' The subtitle skips the service part when the name equals the translated word for
            ' "all". An empty name shows "various", which covers multiple selections.
            If ServicoNome <> minhaSESSAO.TraduzPalavra("Todos", False, False) Then
                Subtitulo.Append(minhaSESSAO.TraduzPalavra("Serviço", False, False))
                Subtitulo.Append(": ")
                If Not String.IsNullOrEmpty(ServicoNome) Then
                    Subtitulo.Append(ServicoNome)
                Else
                    Subtitulo.Append(minhaSESSAO.TraduzPalavra("Vários", False, False))
                End If
                Subtitulo.Append(". ")
            End If
        End If

        If TipoServicoID > 0 Then
            Condicao.Append(" and s.tipo_servico_id = ")
            Condicao.Append(TipoServicoID.ToString)

            Subtitulo.Append(minhaSESSAO.TraduzPalavra("Tipo de Serviço", False, False))
            Subtitulo.Append(": ")
            Subtitulo.Append(TipoServicoNome)
            Subtitulo.Append(". ")
        End If

        ' Products follow the same single-id, IN-list and subtitle rules as services.
        If ProdutosIds.Count > 0 Then
            If ProdutosIds.Count = 1 AndAlso ProdutosIds(0) <> 0 Then
                Condicao.Append(" and cr.produto_id = ")
                Condicao.Append(ProdutosIds(0).ToString)
            ElseIf ProdutosIds.Count > 1 Then
                Condicao.Append(" and cr.produto_id in ( ")
                For I As Integer = 0 To ProdutosIds.Count - 1
                    Condicao.Append(ProdutosIds(I).ToString)
                    If I < ProdutosIds.Count - 1 Then
                        Condicao.Append(",")
                    Else
                        Condicao.Append(" ) ")
                    End If
                Next
            End If

            If ProdutoNome <> minhaSESSAO.TraduzPalavra("Todos", False, False) Then
                Subtitulo.Append(minhaSESSAO.TraduzPalavra("Produto", False, False))
                Subtitulo.Append(": ")
                If Not String.IsNullOrEmpty(ProdutoNome) Then
                    Subtitulo.Append(ProdutoNome)
                Else
                    Subtitulo.Append(minhaSESSAO.TraduzPalavra("Vários", False, False))
                End If
                Subtitulo.Append(". ")
            End If
        End If

        If TipoProdutoID > 0 Then
            Condicao.Append(" and pr.tipo_produto_id = ")
            Condicao.Append(TipoProdutoID.ToString)

            Subtitulo.Append(minhaSESSAO.TraduzPalavra("Tipo de Produto", False, False))
            Subtitulo.Append(": ")
            Subtitulo.Append(TipoProdutoNome)
            Subtitulo.Append(". ")
        End If

        If TipoPagamentoID > 0 Then
            Subtitulo.Append(minhaSESSAO.TraduzPalavra("Tipo de Pagamento", False, False))
            Subtitulo.Append(": ")
            Subtitulo.Append(TipoPagamentoNome)
            Subtitulo.Append(". ")
        End If

        ' Classifications follow the same rules, but when no list is given, the classification
        ' restrictions of the logged-in user are applied instead.
        If ClassificacoesIds.Count > 0 Then
            If ClassificacoesIds.Count = 1 AndAlso ClassificacoesIds(0) <> 0 Then
                Condicao.Append(" and p.classificacao_id = ")
                Condicao.Append(ClassificacoesIds(0).ToString)
            ElseIf ClassificacoesIds.Count > 1 Then
                Condicao.Append(" and p.classificacao_id in ( ")
                For ConId As Integer = 0 To ClassificacoesIds.Count - 1
                    Condicao.Append(ClassificacoesIds(ConId).ToString)
                    If ConId < ClassificacoesIds.Count - 1 Then
                        Condicao.Append(",")
                    Else
                        Condicao.Append(" ) ")
                    End If
                Next
            End If

            If ClassificacaoNome <> minhaSESSAO.TraduzPalavra("Todos", False, False) Then
                Subtitulo.Append(minhaSESSAO.TraduzPalavra("Classificação", False, False))
                Subtitulo.Append(": ")
                If Not String.IsNullOrEmpty(ClassificacaoNome) Then
                    Subtitulo.Append(ClassificacaoNome)
                Else
                    Subtitulo.Append(minhaSESSAO.TraduzPalavra("Várias", False, False))
                End If
                Subtitulo.Append(". ")
            End If
        Else
            ' The returned restriction text is appended straight after "in", so it must already be
            ' a bracketed list. An empty string means the user has no restriction.
            Dim restricoes As String = Usuario.RetornaRestricoesClassif(minhaSESSAO.DadosUsuario.ID)
            If restricoes.Length > 0 Then
                Condicao.Append(" and p.classificacao_id in ")
                Condicao.Append(restricoes)
            End If
        End If

        ' Company restrictions of the logged-in user are applied whatever the other filters are.
        Dim restricoesEmp As String = Usuario.RetornaRestricoesEmpresas(minhaSESSAO.DadosUsuario.ID)
        If restricoesEmp.Length > 0 Then
            Condicao.Append(" and p.empresa_id in ")
            Condicao.Append(restricoesEmp)
        End If

        If Status > 0 Then
            Condicao.Append(" and cr.quitado = ")
            Subtitulo.Append(minhaSESSAO.TraduzPalavra("Status", False, False))
            Subtitulo.Append(": ")
            If Status = 1 Then
                Condicao.Append(Consultas.BooleanSQL(True))
                Subtitulo.Append(minhaSESSAO.TraduzPalavra("Quitados", False, False))
            ElseIf Status = 2 Then
                Condicao.Append(Consultas.BooleanSQL(False))
                Subtitulo.Append(minhaSESSAO.TraduzPalavra("A Quitar", False, False))
            End If
            Subtitulo.Append(". ")
        End If

        ' Unless PessoasDesligadas is set, people whose estado is 3 are excluded.
        If Not PessoasDesligadas Then
            Condicao.Append(" AND p.estado <> ")
            Condicao.Append(3)
        End If

        ' Every condition starts with a five-character " and " or " AND ". Substring(5) removes
        ' the first one, so " and p.id = 5 and ..." becomes "p.id = 5 and ...".
        If Condicao.Length > 0 Then
            TxtSQL.Append(" WHERE " + Condicao.ToString.Substring(5))
        End If

        ' If Ordem matches none of the cases, " order by " is left without a column.
        TxtSQL.Append(" order by ")
        Select Case Ordem
            Case TipoOrdenacaoContasReceber.DataPrevisto
                TxtSQL.Append("cr.vencimento")
            Case TipoOrdenacaoContasReceber.DataRealizado
                TxtSQL.Append("crp.pagto_data")
            Case TipoOrdenacaoContasReceber.Pessoa
                TxtSQL.Append("p.nome")
            Case TipoOrdenacaoContasReceber.Matricula
                TxtSQL.Append("p.n_folha")
            Case TipoOrdenacaoContasReceber.Servico
                TxtSQL.Append("s.descricao")
            Case TipoOrdenacaoContasReceber.Produto
                TxtSQL.Append("pr.descricao")
            Case TipoOrdenacaoContasReceber.NConta
                TxtSQL.Append("cr.id")
            Case TipoOrdenacaoContasReceber.ValorPrevisto
                TxtSQL.Append("cr.valor")
            Case TipoOrdenacaoContasReceber.ValorRealizado
                TxtSQL.Append("crp.pagto_valor")
        End Select

        If Decrescente Then
            TxtSQL.Append(" desc")
        End If
        dt = Consultas.RetornaTabela(TxtSQL.ToString, 0, False)

        ' The financial-situation filter runs after the query, on the DataTable itself. True keeps
        ' released people and False keeps blocked ones, matched through the "id" column.
        If situacaoFinanceira <> TiposSituacaoFinanceira.Indiferente Then
            Dim classeCR = New Galnelia.Comum.ContasReceber(minhaSESSAO)
            Subtitulo.Append(minhaSESSAO.TraduzPalavra("Situação Financeira", False, False))
            Subtitulo.Append(": ")
            If situacaoFinanceira = TiposSituacaoFinanceira.SomenteLiberados Then
                classeCR.RemoverPessoasDataTableSituacaoFinanceira(dt, True, "id")
                Subtitulo.Append(minhaSESSAO.TraduzPalavra("Liberado", False, False))
            Else
                classeCR.RemoverPessoasDataTableSituacaoFinanceira(dt, False, "id")
                Subtitulo.Append(minhaSESSAO.TraduzPalavra("Bloqueado", False, False))
            End If
            dt.Columns.Remove("id")
            Subtitulo.Append(". ")
        End If

        ' The logo company is taken from the first remaining row, or company 1 when no rows
        ' remain. The empresa_id column is then removed so it does not show up in the report
        ' table.
        If dt.Rows.Count > 0 Then
            EmpresaId = CInt(dt.Rows(0).Item("empresa_id"))
        Else
            EmpresaId = 1
        End If
        dt.Columns.Remove("empresa_id")
        relRETORNO.DataTable = dt

        relRETORNO.Subtitulo = Subtitulo.ToString
        relRETORNO.Logo = Empresa.RetornaLogo(EmpresaId)
        Return relRETORNO
    End Function

End Class
