' Builds two receivables reports, each returning a stuRELATORIO with a data table, a translated
' subtitle and a company logo. Each method turns its filter arguments into a SQL string and, in
' parallel, a subtitle that names the same filters in the same order, then runs the SQL through
' Consultas.RetornaTabela. The first method totals receivables per service and nests the payment
' data as a grouped subquery. The second method builds one shared FROM/WHERE fragment and uses it
' twice: once for expected amounts by due month and once for received amounts by payment month. It
' then sums both per month.
#Region "Imports"
Imports System.Text
Imports Galnelia.Comum
Imports Galnelia.Comum.Enumeradores
#End Region

Partial Public Class Relatorios

#Region "Declarações"

#End Region

    ''' <summary>
    ''' Returns one row per service with the receivable count, total value, number settled and total
    ''' paid. Every list argument must be a non-Nothing List, since its Count is read directly.
    ''' </summary>
    Public Function DtRelContasReceberServicoResumido(ByVal DataIni As Date,
                                                ByVal DataFim As Date,
                                                ByVal PessoaID As Integer,
                                                ByVal PessoaNome As String,
                                                ByVal ServicosIds As List(Of Integer),
                                                ByVal ServicoNome As String,
                                                ByVal ClassificacoesIds As List(Of Integer),
                                                ByVal ClassificacaoNome As String,
                                                ByVal TipoServicoID As Integer,
                                                ByVal TipoServicoNome As String,
                                                ByVal TipoPagamentoID As Integer,
                                                ByVal TipoPagamentoNome As String,
                                                ByVal Status As Int32,
                                                ByVal TipoData As Integer,
                                                ByVal UsuarioID As Integer,
                                                ByVal UsuarioPagamento As Boolean,
                                                ByVal Ordem As TipoOrdenacaoContasReceber,
                                                ByVal Decrescente As Boolean,
                                                ByVal PessoasDesligadas As Boolean) As stuRELATORIO

        Dim resultado As New stuRELATORIO
        Dim sqlSTR As New StringBuilder
        ' Every clause added here starts with a five-character " and " or " AND ", which the final
        ' WHERE strips from the first clause.
        Dim whereSTR As New StringBuilder

        Dim cns As New Consultas(minhaSESSAO)

        Dim Subtitulo As New StringBuilder

        Dim Dt As DataTable
        Dim emp As New Empresas(minhaSESSAO, False, False)
        Dim usu As New Galnelia.Comum.Usuarios(minhaSESSAO)

        ' The outer query reads from servicos and inner-joins the per-service totals. Services
        ' with no matching receivables, and receivables without a service, therefore do not
        ' appear.
        sqlSTR.Append("select s.descricao as servico, ")
        sqlSTR.Append("totais.quantidade, totais.valor, totais.quitados, totais.pagto_valor ")
        sqlSTR.Append("from servicos s ")
        sqlSTR.Append("inner join ")
        sqlSTR.Append("(select cr.servico_id, count(cr.id) as quantidade, ")
        sqlSTR.Append("sum(cr.valor) as valor, ")
        sqlSTR.Append("sum(case when cr.quitado = ")
        sqlSTR.Append(cns.BooleanSQL(True))
        sqlSTR.Append(" then 1 else 0 end) as quitados, ")
        sqlSTR.Append("sum(crp.pagto_valor) as pagto_valor ")
        sqlSTR.Append("from contas_receber cr ")

        ' Every filter tied to payments lives inside the payments subquery. An inner join drops
        ' receivables with no matching payment whenever such a filter is active. Otherwise a left
        ' join keeps unpaid receivables, whose null pagto_valor is then ignored by sum.
        If TipoPagamentoID > 0 Or TipoData = 1 Or (UsuarioID > 0 And UsuarioPagamento) Then
            sqlSTR.Append(" inner join ")
        Else
            sqlSTR.Append(" left join ")
        End If

        ' Payments are grouped per receivable, so each receivable joins at most one row. That
        ' keeps count(cr.id) and sum(cr.valor) from being multiplied by the number of payments.
        sqlSTR.Append(" (select max(crp.pagto_data) as pagto_data, " +
                                         "sum(crp.pagto_valor) as pagto_valor, " +
                                         "conta_receber_id ")
        sqlSTR.Append("from contas_receber_pagtos crp WHERE ")

        ' This clause ends in " and " so that the date clause below, which both branches always
        ' emit, completes the WHERE.
        If UsuarioID > 0 And UsuarioPagamento Then
            sqlSTR.Append(" crp.alteracao_usu_id = ")
            sqlSTR.Append(UsuarioID.ToString())
            sqlSTR.Append(" and ")
        End If

        ' When filtering by due date, payments are limited to receivables whose vencimento falls
        ' in the period. When filtering by payment date, they are limited by pagto_data.
        If TipoData = 0 Then
            sqlSTR.Append(" crp.conta_receber_id in ( ")
            sqlSTR.Append(" SELECT i.id FROM contas_receber i WHERE  ")
            sqlSTR.Append(" i.vencimento >= ")
            sqlSTR.Append(cns.DataSQL(DataIni))
            sqlSTR.Append(" and i.vencimento <= ")
            sqlSTR.Append(cns.DataSQL(DataFim))
            sqlSTR.Append(" ) ")
        Else
            sqlSTR.Append(" crp.pagto_data >= ")
            sqlSTR.Append(cns.DataSQL(DataIni))
            sqlSTR.Append(" and crp.pagto_data <= ")
            sqlSTR.Append(cns.DataSQL(DataFim))
        End If

        ' The argument is shifted down by one, because 0 means no filter. For example,
        ' TipoPagamentoID 2 keeps payments with pagto_tipo = 1.
        If TipoPagamentoID > 0 Then
            sqlSTR.Append(" AND crp.pagto_tipo = " + (TipoPagamentoID - 1).ToString)
        End If

        sqlSTR.Append(" group by conta_receber_id) crp on crp.conta_receber_id = cr.id ")
        sqlSTR.Append("inner join pessoas p on cr.pessoa_id = p.id ")

        ' The due-date range is applied again to the receivables themselves. Under the
        ' payment-date option, no date filter reaches cr, only the inner join on matching
        ' payments.
        If TipoData = 0 Then
            whereSTR.Append(" and cr.vencimento >= ")
            whereSTR.Append(cns.DataSQL(DataIni))
            whereSTR.Append(" and cr.vencimento <= ")
            whereSTR.Append(cns.DataSQL(DataFim))

            Subtitulo.Append(minhaSESSAO.TraduzPalavra("Vencimento", False, False))
        Else
            Subtitulo.Append(minhaSESSAO.TraduzPalavra("Pagamento", False, False))
        End If

        ' With dates in dd/MM/yyyy, the subtitle reads like "Vencimento de <start> até <end>. "
        ' and each active filter adds a "Label: value. " part after it.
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
            whereSTR.Append(" and p.id = ")
            whereSTR.Append(PessoaID.ToString)

            Subtitulo.Append(minhaSESSAO.TraduzPalavra("Pessoa", False, False))
            Subtitulo.Append(": ")
            Subtitulo.Append(PessoaNome)
            Subtitulo.Append(". ")
        End If
        ' A single id of 0 adds no SQL filter and is treated like all services. Several ids become
        ' an IN list. For example, {4, 7} gives " and cr.servico_id in ( 4,7 ) ".
        If ServicosIds.Count > 0 Then
            If ServicosIds.Count = 1 AndAlso ServicosIds(0) <> 0 Then
                whereSTR.Append(" and cr.servico_id = ")
                whereSTR.Append(ServicosIds(0).ToString)
            ElseIf ServicosIds.Count > 1 Then
                whereSTR.Append(" and cr.servico_id in ( ")

                For i As Integer = 0 To ServicosIds.Count - 1 Step 1
                    whereSTR.Append(ServicosIds(i).ToString)

                    If i < ServicosIds.Count - 1 Then
                        whereSTR.Append(",")
                    Else
                        whereSTR.Append(" ) ")
                    End If
                Next
            End If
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
        ' The classification list works like the service list. When the list is empty, the user's
        ' own classification restriction is applied instead. That restriction is appended right
        ' after "in", so the returned text must already be a parenthesised list.
        If ClassificacoesIds.Count > 0 Then
            If ClassificacoesIds.Count = 1 AndAlso ClassificacoesIds(0) <> 0 Then
                whereSTR.Append(" and p.classificacao_id = ")
                whereSTR.Append(ClassificacoesIds(0).ToString)
            ElseIf ClassificacoesIds.Count > 1 Then
                whereSTR.Append(" and p.classificacao_id in ( ")

                For i As Integer = 0 To ClassificacoesIds.Count - 1 Step 1
                    whereSTR.Append(ClassificacoesIds(i).ToString)

                    If i < ClassificacoesIds.Count - 1 Then
                        whereSTR.Append(",")
                    Else
                        whereSTR.Append(" ) ")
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
            Dim restricao = usu.RetornaRestricoesClassif(minhaSESSAO.DadosUsuario.ID)

            If restricao.Length > 0 Then
                whereSTR.Append(" and p.classificacao_id in ")
                whereSTR.Append(restricao)
            End If
        End If
        If TipoPagamentoID > 0 Then
            Subtitulo.Append(minhaSESSAO.TraduzPalavra("Tipo de Pagamento", False, False))
            Subtitulo.Append(": ")
            Subtitulo.Append(TipoPagamentoNome)
            Subtitulo.Append(". ")
        End If

        ' The company restriction for the logged-in user is applied in every case where it is
        ' non-empty, regardless of the other filters.
        Dim restricao2 = usu.RetornaRestricoesEmpresas(minhaSESSAO.DadosUsuario.ID)

        If restricao2.Length > 0 Then
            whereSTR.Append(" and p.empresa_id in ")
            whereSTR.Append(restricao2)
        End If
        ' Without the payment flag, the user filter applies to the receivable's alteracao_usu_id.
        ' With it, the filter was already placed on the payments in the subquery.
        If (UsuarioID > 0 And UsuarioPagamento = False) Then
            whereSTR.Append(" and cr.alteracao_usu_id = ")
            whereSTR.Append(UsuarioID.ToString)
        End If
        ' The user's name comes from a second Usuarios instance. "Pagamentos" is placed in front
        ' of it when the filter targeted payments.
        If UsuarioID > 0 Then
            If UsuarioPagamento Then
                Subtitulo.Append(minhaSESSAO.TraduzPalavra("Pagamentos", False, False))
                Subtitulo.Append(" ")
            End If

            Subtitulo.Append(minhaSESSAO.TraduzPalavra("Usuário", False, False))
            Subtitulo.Append(": ")
            Subtitulo.Append(New Galnelia.Comum.Usuarios(minhaSESSAO).RetornaNome(UsuarioID))
            Subtitulo.Append(". ")
        End If
        ' Status 1 keeps settled receivables and status 2 keeps unsettled ones. Status 0 adds
        ' nothing.
        If Status > 0 Then
            whereSTR.Append(" and cr.quitado = ")

            Subtitulo.Append(minhaSESSAO.TraduzPalavra("Status", False, False))
            Subtitulo.Append(": ")

            If Status = 1 Then
                whereSTR.Append(cns.BooleanSQL(True))

                Subtitulo.Append(minhaSESSAO.TraduzPalavra("Quitados", False, False))
            ElseIf Status = 2 Then
                whereSTR.Append(cns.BooleanSQL(False))

                Subtitulo.Append(minhaSESSAO.TraduzPalavra("A Quitar", False, False))
            End If

            Subtitulo.Append(". ")
        End If

        ' Unless PessoasDesligadas is set, people whose estado is 3 are excluded.
        If PessoasDesligadas = False Then
            whereSTR.Append(" AND p.estado <> ")
            whereSTR.Append(3)
        End If

        ' Substring(5) removes the leading " and " of the first clause. If nothing was added, the
        ' subquery has no WHERE at all.
        If whereSTR.Length > 0 Then
            sqlSTR.Append(" WHERE " + whereSTR.ToString.Substring(5))
        End If

        sqlSTR.Append(" group by cr.servico_id) totais on totais.servico_id = s.id")

        ' The service-type filter goes on the outer query over servicos, after the totals are
        ' grouped, as the only outer WHERE.
        If TipoServicoID > 0 Then
            sqlSTR.Append(" where s.tipo_servico_id = ")
            sqlSTR.Append(TipoServicoID.ToString)

            Subtitulo.Append(minhaSESSAO.TraduzPalavra("Tipo de Serviço", False, False))
            Subtitulo.Append(": ")
            Subtitulo.Append(TipoServicoNome)
            Subtitulo.Append(". ")
        End If

        sqlSTR.Append(" order by s.descricao")

        ' The query runs through Consultas.RetornaTabela, and the logo is always taken for company
        ' 1.
        Dt = cns.RetornaTabela(sqlSTR.ToString, 0, False)

        resultado.DataTable = Dt
        resultado.Subtitulo = Subtitulo.ToString
        resultado.Logo = emp.RetornaLogo(1)

        Return resultado
    End Function

    ''' <summary>
    ''' Returns one row per month with the expected total (receivable values by due month) and the
    ''' realised total (payment values by payment month). The list arguments must not be Nothing.
    ''' </summary>
    Public Function DtRelContasReceberEvolucaoGrafico(ByVal dataInicio As DateTime,
                                                      ByVal dataFim As DateTime,
                                                      ByVal pessoaId As Integer,
                                                      ByVal pessoaNome As String,
                                                      ByVal servicosIds As List(Of Integer),
                                                      ByVal servicoNome As String,
                                                      ByVal produtosIds As List(Of Integer),
                                                      ByVal produtoNome As String,
                                                      ByVal classificacoesIds As List(Of Integer),
                                                      ByVal classificacaoNome As String,
                                                      ByVal status As Integer,
                                                      ByVal tipoData As Integer,
                                                      ByVal turmaId As Integer,
                                                      ByVal tipoServicoId As Integer,
                                                      ByVal tipoServicoNome As String,
                                                      ByVal tipoProdutoId As Integer,
                                                      ByVal tipoProdutoNome As String,
                                                      ByVal usuarioId As Integer,
                                                      ByVal usuarioPagamento As Boolean,
                                                      ByVal tipoPagamentoId As Integer,
                                                      ByVal tipoPagamentoNome As String,
                                                      ByVal pessoasDesligadas As Boolean) As stuRELATORIO

        Dim consultas As New Galnelia.Comum.Consultas(minhaSESSAO)
        Dim empresas As New Empresas(minhaSESSAO, False, False)
        Dim usuarios As New Galnelia.Comum.Usuarios(minhaSESSAO)

        Dim sqlSTR As New StringBuilder
        Dim subtitulo As New StringBuilder
        ' empresaId stays 0 in this method, so the logo lookup at the end always uses company 1.
        Dim empresaId As Integer = 0

        ' sqlSTR holds only the FROM and WHERE part shared by both branches. Each branch prepends
        ' its own select list.
        sqlSTR.Append("from contas_receber cr ")
        ' Payments are joined row by row, not grouped. A receivable with several payments yields
        ' one row per payment, and the expected branch keeps one of them with distinct cr.id.
        sqlSTR.Append("left join contas_receber_pagtos crp on cr.id = crp.conta_receber_id ")
        sqlSTR.Append("left join contas_correntes cc on crp.conta_corrente_id = cc.id ")
        sqlSTR.Append("left join servicos s on cr.servico_id = s.id ")
        sqlSTR.Append("left join produtos pr on cr.produto_id = pr.id ")
        sqlSTR.Append("inner join pessoas p on cr.pessoa_id = p.id ")

        ' An inner join on the class membership keeps only receivables of people enrolled in the
        ' given turma.
        If turmaId > 0 Then
            sqlSTR.Append("inner join pessoas_turmas pt on pt.pessoa_id = cr.pessoa_id ")
            sqlSTR.Append("and pt.turma_id = ")
            sqlSTR.Append(turmaId.ToString)
            sqlSTR.Append(" ")
        End If

        ' The WHERE is always followed by the date clause, optionally preceded by the payment-user
        ' clause ending in " and ". Every later filter is then appended with a leading " and ".
        sqlSTR.Append(" WHERE ")

        If usuarioId > 0 And usuarioPagamento Then
            sqlSTR.Append(" crp.alteracao_usu_id = ")
            sqlSTR.Append(usuarioId.ToString())
            sqlSTR.Append(" and ")
        End If

        ' Filtering on crp.pagto_data discards receivables with no payment, despite the left join.
        ' Under this option, the expected branch only counts receivables paid within the period,
        ' still placed in their due month.
        If tipoData = 0 Then
            'Data de Vencimento
            sqlSTR.Append(" cr.vencimento >= ")
            sqlSTR.Append(consultas.DataSQL(dataInicio))
            sqlSTR.Append(" and cr.vencimento <= ")
            sqlSTR.Append(consultas.DataSQL(dataFim))

            subtitulo.Append(minhaSESSAO.TraduzPalavra("Vencimento", False, False))
        Else
            'Data de Pagamento
            sqlSTR.Append(" crp.pagto_data >= ")
            sqlSTR.Append(consultas.DataSQL(dataInicio))
            sqlSTR.Append(" and crp.pagto_data <= ")
            sqlSTR.Append(consultas.DataSQL(dataFim))

            subtitulo.Append(minhaSESSAO.TraduzPalavra("Pagamento", False, False))
        End If

        subtitulo.Append(" ")
        subtitulo.Append(minhaSESSAO.TraduzPalavra("De", False, False).ToLower)
        subtitulo.Append(" ")
        subtitulo.Append(dataInicio.ToString("dd/MM/yyyy"))
        subtitulo.Append(" ")
        subtitulo.Append(minhaSESSAO.TraduzPalavra("até", False, False).ToLower)
        subtitulo.Append(" ")
        subtitulo.Append(dataFim.ToString("dd/MM/yyyy"))
        subtitulo.Append(". ")

        If pessoaId > 0 Then
            sqlSTR.Append(" and p.id = ")
            sqlSTR.Append(pessoaId.ToString)
            subtitulo.Append(minhaSESSAO.TraduzPalavra("Pessoa", False, False))
            subtitulo.Append(": ")
            subtitulo.Append(pessoaNome)
            subtitulo.Append(". ")
        End If

        If servicosIds.Count > 0 Then
            If servicosIds.Count = 1 AndAlso servicosIds(0) <> 0 Then
                sqlSTR.Append(" and cr.servico_id = ")
                sqlSTR.Append(servicosIds(0).ToString)
            ElseIf servicosIds.Count > 1 Then
                sqlSTR.Append(" and cr.servico_id in ( ")

                For i As Integer = 0 To servicosIds.Count - 1 Step 1
                    sqlSTR.Append(servicosIds(i).ToString)

                    If i < servicosIds.Count - 1 Then
                        sqlSTR.Append(",")
                    Else
                        sqlSTR.Append(" ) ")
                    End If
                Next
            End If
            If servicoNome <> minhaSESSAO.TraduzPalavra("Todos", False, False) Then
                subtitulo.Append(minhaSESSAO.TraduzPalavra("Serviço", False, False))
                subtitulo.Append(": ")
                If Not String.IsNullOrEmpty(servicoNome) Then
                    subtitulo.Append(servicoNome)
                Else
                    subtitulo.Append(minhaSESSAO.TraduzPalavra("Vários", False, False))
                End If
                subtitulo.Append(". ")
            End If
        End If

        ' Services are left-joined, so this filter on s drops receivables that have no service.
        If tipoServicoId > 0 Then
            sqlSTR.Append(" and s.tipo_servico_id = ")
            sqlSTR.Append(tipoServicoId.ToString)
            subtitulo.Append(minhaSESSAO.TraduzPalavra("Tipo de Serviço", False, False))
            subtitulo.Append(": ")
            subtitulo.Append(tipoServicoNome)
            subtitulo.Append(". ")
        End If

        ' Products follow the same rules as services: 0 alone means all, and several ids become an
        ' IN list.
        If produtosIds.Count > 0 Then
            If produtosIds.Count = 1 AndAlso produtosIds(0) <> 0 Then
                sqlSTR.Append(" and cr.produto_id = ")
                sqlSTR.Append(produtosIds(0).ToString)
            ElseIf produtosIds.Count > 1 Then
                sqlSTR.Append(" and cr.produto_id in ( ")

                For i As Integer = 0 To produtosIds.Count - 1 Step 1
                    sqlSTR.Append(produtosIds(i).ToString)

                    If i < produtosIds.Count - 1 Then
                        sqlSTR.Append(",")
                    Else
                        sqlSTR.Append(" ) ")
                    End If
                Next
            End If
            If produtoNome <> minhaSESSAO.TraduzPalavra("Todos", False, False) Then
                subtitulo.Append(minhaSESSAO.TraduzPalavra("Produto", False, False))
                subtitulo.Append(": ")
                If Not String.IsNullOrEmpty(produtoNome) Then
                    subtitulo.Append(produtoNome)
                Else
                    subtitulo.Append(minhaSESSAO.TraduzPalavra("Vários", False, False))
                End If
                subtitulo.Append(". ")
            End If
        End If

        ' Like the service-type filter, this drops receivables with no product, because pr comes
        ' from a left join.
        If tipoProdutoId > 0 Then
            sqlSTR.Append(" and pr.tipo_produto_id = ")
            sqlSTR.Append(tipoProdutoId.ToString)
            subtitulo.Append(minhaSESSAO.TraduzPalavra("Tipo de Produto", False, False))
            subtitulo.Append(": ")
            subtitulo.Append(tipoProdutoNome)
            subtitulo.Append(". ")
        End If

        ' The id is shifted down by one, as in the summary report. Since the filter sits on crp in
        ' the WHERE, receivables without a matching payment are removed from both branches.
        If tipoPagamentoId > 0 Then
            sqlSTR.Append(" and crp.pagto_tipo = ")
            sqlSTR.Append((tipoPagamentoId - 1).ToString)
            subtitulo.Append(minhaSESSAO.TraduzPalavra("Tipo de Pagamento", False, False))
            subtitulo.Append(": ")
            subtitulo.Append(tipoPagamentoNome)
            subtitulo.Append(". ")
        End If

        ' An empty classification list falls back to the user's classification restriction, which
        ' must be a ready parenthesised list.
        If classificacoesIds.Count > 0 Then
            If classificacoesIds.Count = 1 AndAlso classificacoesIds(0) <> 0 Then
                sqlSTR.Append(" and p.classificacao_id = ")
                sqlSTR.Append(classificacoesIds(0).ToString)
            ElseIf classificacoesIds.Count > 1 Then
                sqlSTR.Append(" and p.classificacao_id in ( ")

                For i As Integer = 0 To classificacoesIds.Count - 1 Step 1
                    sqlSTR.Append(classificacoesIds(i).ToString)

                    If i < classificacoesIds.Count - 1 Then
                        sqlSTR.Append(",")
                    Else
                        sqlSTR.Append(" ) ")
                    End If
                Next
            End If
            If classificacaoNome <> minhaSESSAO.TraduzPalavra("Todos", False, False) Then
                subtitulo.Append(minhaSESSAO.TraduzPalavra("Classificação", False, False))
                subtitulo.Append(": ")
                If Not String.IsNullOrEmpty(classificacaoNome) Then
                    subtitulo.Append(classificacaoNome)
                Else
                    subtitulo.Append(minhaSESSAO.TraduzPalavra("Várias", False, False))
                End If
                subtitulo.Append(". ")
            End If
        Else
            Dim restricao = usuarios.RetornaRestricoesClassif(minhaSESSAO.DadosUsuario.ID)

            If restricao.Length > 0 Then
                sqlSTR.Append(" and p.classificacao_id in ")
                sqlSTR.Append(restricao)
            End If
        End If

        ' The turma name is fetched with its own query, and the first row is read without a check,
        ' so turmaId must exist in turmas.
        If turmaId > 0 Then
            Dim dtTurma = consultas.RetornaTabela("select nome from turmas where id = " + turmaId.ToString, 0, False)

            subtitulo.Append(minhaSESSAO.TraduzPalavra("Turma", False, False))
            subtitulo.Append(": ")
            subtitulo.Append(dtTurma.Rows(0)(0).ToString)
            subtitulo.Append(". ")
        End If

        ' Without the payment flag, the user filter targets the receivable. With it, the payment
        ' clause was already placed at the start of the WHERE.
        If usuarioId > 0 And usuarioPagamento = False Then
            sqlSTR.Append(" and cr.alteracao_usu_id = ")
            sqlSTR.Append(usuarioId.ToString)
        End If

        If usuarioId > 0 Then
            If usuarioPagamento Then
                subtitulo.Append(minhaSESSAO.TraduzPalavra("Pagamentos", False, False))
                subtitulo.Append(" ")
            End If

            subtitulo.Append(minhaSESSAO.TraduzPalavra("Usuário", False, False))
            subtitulo.Append(": ")
            subtitulo.Append(New Galnelia.Comum.Usuarios(minhaSESSAO).RetornaNome(usuarioId))
            subtitulo.Append(". ")
        End If

        Dim restricaoEmpresas = usuarios.RetornaRestricoesEmpresas(minhaSESSAO.DadosUsuario.ID)
        If restricaoEmpresas.Length > 0 Then
            sqlSTR.Append(" and p.empresa_id in ")
            sqlSTR.Append(restricaoEmpresas)
        End If

        ' Status 1 means settled and status 2 means not settled. Both filters apply to every
        ' payment row of a receivable alike.
        If status > 0 Then
            sqlSTR.Append(" and cr.quitado = ")
            subtitulo.Append(minhaSESSAO.TraduzPalavra("Status", False, False))
            subtitulo.Append(": ")
            If status = 1 Then
                sqlSTR.Append(consultas.BooleanSQL(True))
                subtitulo.Append(minhaSESSAO.TraduzPalavra("Quitados", False, False))
            ElseIf status = 2 Then
                sqlSTR.Append(consultas.BooleanSQL(False))
                subtitulo.Append(minhaSESSAO.TraduzPalavra("A Quitar", False, False))
            End If
            subtitulo.Append(". ")
        End If

        ' People whose estado is 3 are excluded unless pessoasDesligadas is set.
        If pessoasDesligadas = False Then
            sqlSTR.Append(" AND p.estado <> ")
            sqlSTR.Append(3)
        End If

        Dim sqlPrevisto As New StringBuilder

        ' mes_ano is the year followed by a two-digit month, with a '0' prepended when the month
        ' has one digit. A March due date yields the year followed by "03", so the key sorts in
        ' calendar order. Distinct can merge the repeated payment rows because every column in
        ' this branch depends only on cr.
        sqlPrevisto.Append("select distinct cr.id, ")
        sqlPrevisto.Append("cast(year(cr.vencimento) as nvarchar) + ")
        sqlPrevisto.Append("case len(cast(month(cr.vencimento) as nvarchar)) ")
        sqlPrevisto.Append("when 1 then '0' + cast(month(cr.vencimento) as nvarchar)")
        sqlPrevisto.Append("else cast(month(cr.vencimento) as nvarchar) end as mes_ano, ")
        sqlPrevisto.Append("cr.valor as valor_previsto,  ")
        sqlPrevisto.Append("0 as valor_realizado ")

        Dim sqlRealizado As New StringBuilder

        ' The realised branch has no distinct. Each payment row contributes its own value, in the
        ' month of its own payment date.
        sqlRealizado.Append("select cr.id, ")
        sqlRealizado.Append("cast(year(crp.pagto_data) as nvarchar) + ")
        sqlRealizado.Append("case len(cast(month(crp.pagto_data) as nvarchar)) ")
        sqlRealizado.Append("when 1 then '0' + cast(month(crp.pagto_data) as nvarchar)")
        sqlRealizado.Append("else cast(month(crp.pagto_data) as nvarchar) end as mes_ano, ")

        sqlRealizado.Append("0 as valor_previsto, ")
        sqlRealizado.Append("crp.pagto_valor as valor_realizado ")

        Dim sqlIDs As New StringBuilder

        sqlIDs.Append("select ")
        sqlIDs.Append("mes_ano, sum(valor_previsto) as total_previsto, sum(valor_realizado) as total_realizado ")

        ' Both branches go into a derived table joined by union all, so duplicate rows are kept
        ' and summed, and totals are grouped per mes_ano.
        sqlIDs.Append("from ( ")
        sqlIDs.Append(sqlPrevisto.ToString)
        ' The shared fragment is copied here before the not-null clause below is appended. Only
        ' the realised branch therefore skips receivables without payments, while the expected
        ' branch keeps them.
        sqlIDs.Append(sqlSTR.ToString)
        sqlIDs.Append(" union all ")
        sqlIDs.Append(sqlRealizado.ToString)

        sqlSTR.Append(" and crp.pagto_valor is not null ")

        sqlIDs.Append(sqlSTR.ToString)
        sqlIDs.Append(") tabela group by mes_ano")
        ' Casting the six-digit key to bigint orders the months chronologically.
        sqlIDs.Append(" order by cast(mes_ano as bigint)")

        Dim dados = consultas.RetornaTabela(sqlIDs.ToString, 0, False)

        ' The mes column is added before each row is passed to FormatarDataItem, and mes_ano is
        ' dropped only after the loop. Both columns therefore exist while it runs.
        dados.Columns.Add("mes", GetType(String))

        For Each row As DataRow In dados.Rows
            FormatarDataItem(row)
        Next

        dados.Columns.Remove("mes_ano")

        Return New stuRELATORIO With {
            .DataTable = dados,
            .Subtitulo = subtitulo.ToString,
            .Logo = empresas.RetornaLogo(If(empresaId <> 0, empresaId, 1))
        }
    End Function

End Class
