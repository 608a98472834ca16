' Builds two accounts-receivable reports by assembling SQL text from filter arguments, running it
' through Consultas.RetornaTabela, and returning the resulting table with a translated subtitle
' and a company logo in a stuRELATORIO. Each function grows a query StringBuilder and a subtitle
' StringBuilder side by side, so most filters that narrow the query also add a translated phrase
' such as "Pessoa: name. " to the subtitle. DtRelContasReceber lists receivables joined to each of
' their payment rows, while DtRelContasReceberServicoCompleto collapses payments per receivable
' and keeps only receivables tied to a service. Both apply the logged-in user's classification and
' company restrictions from Usuarios, take the logo from the first returned row's empresa_id (1
' when no rows), and drop that column before returning. minhaSESSAO supplies translation,
' configuration and the current user's ID throughout.
Partial Public Class Relatorios

    ''' <summary>
    ''' Returns one row per receivable per payment: because contas_receber_pagtos is left-joined, a
    ''' receivable with two payments yields two rows, and one without payments yields a single row
    ''' with null payment columns. ID arguments of zero or less mean no filter, TipoData 0 filters
    ''' by due date and any other value by payment date, and Status 1 and 2 select settled and open
    ''' receivables. The three ID lists are read through Count directly, so they must not be
    ''' Nothing; an empty list means no filter.
    ''' </summary>
    Function DtRelContasReceber(ByVal DataIni As Date, ByVal DataFim As Date, ByVal PessoaID As Integer, ByVal PessoaNome As String, ByVal servicosIds As List(Of Integer),
                                ByVal servicoNome As String, ByVal produtosIds As List(Of Integer), ByVal produtoNome As String, ByVal classificacoesIds As List(Of Integer), ByVal classificacaoNome As String,
                                ByVal Status As Integer, ByVal TipoData As Integer, ByVal Ordem As TipoOrdenacaoContasReceber,
                                ByVal Decrescente As Boolean, ByVal TipoServicoID As Integer, ByVal TipoServicoNome As String,
                                ByVal TipoProdutoID As Integer, ByVal TipoProdutoNome As String, ByVal UsuarioID As Integer,
                                ByVal UsuarioPagamento As Boolean, ByVal TipoPagamentoID As Integer, ByVal TipoPagamentoNome As String,
                                ByVal PessoasDesligadas As Boolean, ByVal situacaoFinanceira As TiposSituacaoFinanceira) As stuRELATORIO

        Dim retorno As New stuRELATORIO
        Dim texto As New System.Text.StringBuilder
        Dim CS As New Galnelia.Comum.Consultas(minhaSESSAO)
        Dim subtitulo As New System.Text.StringBuilder
        Dim empresaId As Integer = 0

        Dim tabela As DataTable
        ' Only used at the end, to fetch the logo for the company of the first result row.
        Dim empreLOGO As New Empresas(minhaSESSAO, False, False)

        ' Supplies the per-user classification and company restriction fragments appended further
        ' down.
        Dim s As New Comum.Usuarios(minhaSESSAO)

        texto.Append("select p.id, p.n_folha, p.n_identificador, p.nome, p.cpf, c.descricao as classificacao, p.empresa_id, ")
        ' The servico column shows the product description when the receivable has a product_id
        ' and the service description otherwise, so one column covers both kinds of receivable.
        texto.Append("cr.id as crid, cr.vencimento as data, case when cr.produto_id is null then s.descricao else pr.descricao end as servico, cr.valor, cr.quitado, cr.observacao, ")
        texto.Append("crp.pagto_data, crp.pagto_valor, crp.pagto_tipo, cc.descricao as conta_corrente ")
        texto.Append("from contas_receber cr ")
        texto.Append("left join contas_receber_pagtos crp on cr.id = crp.conta_receber_id ")
        texto.Append("left join contas_correntes cc on crp.conta_corrente_id = cc.id ")
        texto.Append("left join servicos s on cr.servico_id = s.id ")
        texto.Append("left join produtos pr on cr.produto_id = pr.id ")
        texto.Append("inner join pessoas p on cr.pessoa_id = p.id ")
        texto.Append("inner join classificacoes c on p.classificacao_id = c.id ")
        ' WHERE is written before any condition, so the first condition must not begin with "and";
        ' the optional payment-user clause carries its own trailing " and ", and the date range
        ' that always follows is the anchor every later " and ..." attaches to.
        texto.Append(" WHERE ")

        ' When UsuarioPagamento is set, the user filter applies to who recorded the payment
        ' (crp.alteracao_usu_id); the otherwise-case filters on the receivable's recording user
        ' further down.
        If UsuarioID > 0 And UsuarioPagamento = True Then
            texto.Append(" crp.alteracao_usu_id = ")
            texto.Append(UsuarioID.ToString)
            texto.Append(" and ")
        End If

        ' Both bounds are inclusive. With any TipoData other than 0 the range is tested on
        ' crp.pagto_data, which is null for receivables without payments, so those receivables
        ' fall out of the result.
        If TipoData = 0 Then
            texto.Append(" cr.vencimento >= ")
            texto.Append(CS.DataSQL(DataIni))
            texto.Append(" and cr.vencimento <= ")
            texto.Append(CS.DataSQL(DataFim))
            subtitulo.Append(minhaSESSAO.TraduzPalavra("Vencimento", False, False))
        Else
            texto.Append(" crp.pagto_data >= ")
            texto.Append(CS.DataSQL(DataIni))
            texto.Append(" and crp.pagto_data <= ")
            texto.Append(CS.DataSQL(DataFim))
            subtitulo.Append(minhaSESSAO.TraduzPalavra("Pagamento", False, False))
        End If
        ' Subtitle reads like "Vencimento de dd/MM/yyyy até dd/MM/yyyy. ", with the connecting
        ' words translated and lower-cased and the dates always in day/month/year form regardless
        ' of culture.
        subtitulo.Append(" ")
        subtitulo.Append(minhaSESSAO.TraduzPalavra("De", False, False).ToLower)
        subtitulo.Append(" ")
        subtitulo.Append(DataIni.ToString("dd/MM/yyyy"))
        subtitulo.Append(" ")
        subtitulo.Append(minhaSESSAO.TraduzPalavra("até", False, False).ToLower)
        subtitulo.Append(" ")
        subtitulo.Append(DataFim.ToString("dd/MM/yyyy"))
        subtitulo.Append(". ")

        If PessoaID > 0 Then
            texto.Append(" and p.id = ")
            texto.Append(PessoaID.ToString)
            subtitulo.Append(minhaSESSAO.TraduzPalavra("Pessoa", False, False))
            subtitulo.Append(": ")
            subtitulo.Append(PessoaNome)
            subtitulo.Append(". ")
        End If

        ' Four cases: an empty list adds nothing; a single 0 adds no condition but can still write
        ' a subtitle; a single nonzero ID becomes an equality; two or more become an IN list, for
        ' example {4, 7, 9} gives "in ( 4,7,9 ) ", with the closing parenthesis written after the
        ' last element.
        If servicosIds.Count > 0 Then
            If servicosIds.Count = 1 AndAlso servicosIds.Item(0) <> 0 Then
                texto.Append(" and cr.servico_id = ")
                texto.Append(servicosIds.Item(0).ToString)
            ElseIf servicosIds.Count > 1 Then
                texto.Append(" and cr.servico_id in ( ")
                For i As Integer = 0 To servicosIds.Count - 1
                    texto.Append(servicosIds.Item(i).ToString)
                    If i < servicosIds.Count - 1 Then
                        texto.Append(",")
                    Else
                        texto.Append(" ) ")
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

        ' s is left-joined, so this condition also drops receivables that carry only a product,
        ' whose s.tipo_servico_id is null.
        If TipoServicoID > 0 Then
            texto.Append(" and s.tipo_servico_id = ")
            texto.Append(TipoServicoID.ToString)
            subtitulo.Append(minhaSESSAO.TraduzPalavra("Tipo de Serviço", False, False))
            subtitulo.Append(": ")
            subtitulo.Append(TipoServicoNome)
            subtitulo.Append(". ")
        End If

        ' Same four-case pattern as the service list, applied to cr.produto_id.
        If produtosIds.Count > 0 Then
            If produtosIds.Count = 1 AndAlso produtosIds.Item(0) <> 0 Then
                texto.Append(" and cr.produto_id = ")
                texto.Append(produtosIds.Item(0).ToString)
            ElseIf produtosIds.Count > 1 Then
                texto.Append(" and cr.produto_id in ( ")
                For i As Integer = 0 To produtosIds.Count - 1
                    texto.Append(produtosIds.Item(i).ToString)
                    If i < produtosIds.Count - 1 Then
                        texto.Append(",")
                    Else
                        texto.Append(" ) ")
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

        ' pr is left-joined, so filtering on product type drops service-only receivables whose pr
        ' columns are null.
        If TipoProdutoID > 0 Then
            texto.Append(" and pr.tipo_produto_id = ")
            texto.Append(TipoProdutoID.ToString)
            subtitulo.Append(minhaSESSAO.TraduzPalavra("Tipo de Produto", False, False))
            subtitulo.Append(": ")
            subtitulo.Append(TipoProdutoNome)
            subtitulo.Append(". ")
        End If

        ' The stored pagto_tipo is one lower than TipoPagamentoID, so a caller passing 3 filters
        ' on pagto_tipo = 2; because the condition is on crp, receivables without payments are
        ' excluded.
        If TipoPagamentoID > 0 Then
            texto.Append(" and crp.pagto_tipo = ")
            texto.Append((TipoPagamentoID - 1).ToString())
            subtitulo.Append(minhaSESSAO.TraduzPalavra("Tipo de Pagamento", False, False))
            subtitulo.Append(": ")
            subtitulo.Append(TipoPagamentoNome)
            subtitulo.Append(". ")
        End If

        ' An explicit classification list replaces the user's classification restriction instead
        ' of combining with it; the restriction from the Else branch is used only when the list is
        ' empty.
        If classificacoesIds.Count > 0 Then
            If classificacoesIds.Count = 1 AndAlso classificacoesIds.Item(0) <> 0 Then
                texto.Append(" and p.classificacao_id = ")
                texto.Append(classificacoesIds.Item(0).ToString)
            ElseIf classificacoesIds.Count > 1 Then
                texto.Append(" and p.classificacao_id in ( ")
                For i As Integer = 0 To classificacoesIds.Count - 1
                    texto.Append(classificacoesIds.Item(i).ToString)
                    If i < classificacoesIds.Count - 1 Then
                        texto.Append(",")
                    Else
                        texto.Append(" ) ")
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
            ' An empty string means the user has no classification restriction; otherwise the
            ' fragment is appended straight after "in", so it must already be a parenthesised
            ' list.
            Dim restricoesClassif = s.RetornaRestricoesClassif(minhaSESSAO.DadosUsuario.ID)
            If restricoesClassif.Length > 0 Then
                texto.Append(" and p.classificacao_id in ")
                texto.Append(restricoesClassif)
            End If
        End If

        ' Used only when UsuarioPagamento is False, filtering on who recorded the receivable
        ' itself.
        If UsuarioID > 0 And UsuarioPagamento = False Then
            texto.Append(" and cr.alteracao_usu_id = ")
            texto.Append(UsuarioID.ToString)
        End If

        ' Subtitle becomes "Pagamentos Usuário: name. " for the payment-user filter and "Usuário:
        ' name. " for the receivable-user filter, with the name looked up by ID.
        If UsuarioID > 0 Then
            If UsuarioPagamento Then
                subtitulo.Append(minhaSESSAO.TraduzPalavra("Pagamentos", False, False))
                subtitulo.Append(" ")
            End If
            subtitulo.Append(minhaSESSAO.TraduzPalavra("Usuário", False, False))
            subtitulo.Append(": ")
            subtitulo.Append(New Galnelia.Comum.Usuarios(minhaSESSAO).RetornaNome(UsuarioID))
            subtitulo.Append(". ")
        End If

        ' Unlike the classification restriction, the company restriction is applied
        ' unconditionally whenever the user has one.
        Dim restricoesEmpre = s.RetornaRestricoesEmpresas(minhaSESSAO.DadosUsuario.ID)
        If restricoesEmpre.Length > 0 Then
            texto.Append(" and p.empresa_id in ")
            texto.Append(restricoesEmpre)
        End If

        ' Values above 2 are not handled by either branch below; only 1 (settled) and 2 (to
        ' settle) produce a comparison value and subtitle text.
        If Status > 0 Then
            texto.Append(" and cr.quitado = ")
            subtitulo.Append(minhaSESSAO.TraduzPalavra("Status", False, False))
            subtitulo.Append(": ")
            If Status = 1 Then
                texto.Append(CS.BooleanSQL(True))
                subtitulo.Append(minhaSESSAO.TraduzPalavra("Quitados", False, False))
            ElseIf Status = 2 Then
                texto.Append(CS.BooleanSQL(False))
                subtitulo.Append(minhaSESSAO.TraduzPalavra("A Quitar", False, False))
            End If
            subtitulo.Append(". ")
        End If

        ' Unless PessoasDesligadas is set, people whose estado is 3 are left out of the report.
        If PessoasDesligadas = False Then
            texto.Append(" AND p.estado <> ")
            texto.Append(3)
        End If

        'ORDENAÇÃO
        texto.Append(" order by ")
        ' Person name is the leading sort key except when sorting by person or by n_folha, so
        ' DataPrevisto yields "order by p.nome, cr.vencimento".
        If Not Ordem = TipoOrdenacaoContasReceber.Pessoa And Not Ordem = TipoOrdenacaoContasReceber.Matricula Then
            texto.Append("p.nome, ")
        End If

        Select Case Ordem
            Case TipoOrdenacaoContasReceber.DataPrevisto
                texto.Append("cr.vencimento")
            Case TipoOrdenacaoContasReceber.DataRealizado
                texto.Append("crp.pagto_data")
            Case TipoOrdenacaoContasReceber.Pessoa
                texto.Append("p.nome")
            Case TipoOrdenacaoContasReceber.Matricula
                texto.Append("p.n_folha")
            Case TipoOrdenacaoContasReceber.Servico
                texto.Append("s.descricao")
            Case TipoOrdenacaoContasReceber.Produto
                texto.Append("pr.descricao")
            Case TipoOrdenacaoContasReceber.NConta
                texto.Append("cr.id")
            Case TipoOrdenacaoContasReceber.ValorPrevisto
                texto.Append("cr.valor")
            Case TipoOrdenacaoContasReceber.ValorRealizado
                texto.Append("crp.pagto_valor")
        End Select

        ' "desc" attaches only to the last key, so the leading p.nome key stays ascending and only
        ' the chosen key is reversed within each person.
        If Decrescente Then
            texto.Append(" desc")
        End If

        tabela = CS.RetornaTabela(texto.ToString, 0, False)

        ' Replaces the numeric pagto_tipo with a translated name: a string column is added, filled
        ' per row, the original removed and the new one renamed, so consumers still find a column
        ' called pagto_tipo but holding text and placed last in the table. Rows with null or
        ' unlisted payment types keep DBNull.
        tabela.Columns.Add("pagto_tipo_nome", GetType(String))
        For Each dr As DataRow In tabela.Rows
            If dr.Item("pagto_tipo") IsNot DBNull.Value Then
                Select Case CType(dr.Item("pagto_tipo"), Comum.ContasReceberPagamento.TipoPagto)
                    Case Comum.ContasReceberPagamento.TipoPagto.Dinheiro
                        dr.Item("pagto_tipo_nome") = minhaSESSAO.TraduzPalavra("Dinheiro", False, False)
                    Case Comum.ContasReceberPagamento.TipoPagto.Cheque
                        dr.Item("pagto_tipo_nome") = minhaSESSAO.TraduzPalavra("Cheque", False, False)
                    Case Comum.ContasReceberPagamento.TipoPagto.CartaoCredito
                        dr.Item("pagto_tipo_nome") = minhaSESSAO.TraduzPalavra("Cartão de Crédito", False, False)
                    Case Comum.ContasReceberPagamento.TipoPagto.CartaoDebito
                        dr.Item("pagto_tipo_nome") = minhaSESSAO.TraduzPalavra("Cartão de Débito", False, False)
                    Case Comum.ContasReceberPagamento.TipoPagto.TransfBancaria
                        dr.Item("pagto_tipo_nome") = minhaSESSAO.TraduzPalavra("Transferência Bancária", False, False)
                    Case Comum.ContasReceberPagamento.TipoPagto.Outro
                        dr.Item("pagto_tipo_nome") = minhaSESSAO.TraduzPalavra("Outro", False, False)
                End Select
            End If
        Next
        tabela.Columns.Remove("pagto_tipo")
        tabela.Columns("pagto_tipo_nome").ColumnName = "pagto_tipo"

        ' Applied after the query, on the DataTable itself, using the person column "id";
        ' SomenteLiberados passes True and any other nonzero value passes False, with the subtitle
        ' saying "Liberado" or "Bloqueado" to match.
        If situacaoFinanceira <> 0 Then
            Dim cr As New Galnelia.Comum.ContasReceber(minhaSESSAO)

            subtitulo.Append(minhaSESSAO.TraduzPalavra("Situação Financeira", False, False))
            subtitulo.Append(": ")

            If situacaoFinanceira = TiposSituacaoFinanceira.SomenteLiberados Then
                cr.RemoverPessoasDataTableSituacaoFinanceira(tabela, True, "id")
                subtitulo.Append(minhaSESSAO.TraduzPalavra("Liberado", False, False))
            Else
                cr.RemoverPessoasDataTableSituacaoFinanceira(tabela, False, "id")
                subtitulo.Append(minhaSESSAO.TraduzPalavra("Bloqueado", False, False))
            End If

            subtitulo.Append(". ")
        End If

        ' Runs after the financial-situation step so the logo comes from a row that is actually
        ' returned; with rows from several companies the sort order decides which company's logo
        ' is used, and an empty table falls back to company 1.
        If tabela.Rows.Count > 0 Then
            empresaId = tabela.Rows(0).Item("empresa_id")
        Else
            empresaId = 1
        End If
        ' empresa_id was selected only to choose the logo and is removed so it does not reach the
        ' report.
        tabela.Columns.Remove("empresa_id")

        ' The configuration value must equal the exact string "True" for n_identificador to be
        ' passed to OcultaColuna.
        If minhaSESSAO.LerConfig("UsarMascaraNIdentificador").Equals("True") Then
            Comum.modPUBLICO.OcultaColuna(tabela, "n_identificador")
        End If

        retorno.DataTable = tabela
        retorno.Subtitulo = subtitulo.ToString
        retorno.Logo = empreLOGO.RetornaLogo(empresaId)

        Return retorno
    End Function

    ''' <summary>
    ''' Produces one row per service receivable with its payments aggregated: pagto_data is the
    ''' latest payment date and pagto_valor the sum, so payments of 40 and 60 on one receivable show
    ''' as 100 with the later date. Receivable conditions go into subTexto and payment conditions
    ''' into the derived payment table, which is why the filters are split between the two builders.
    ''' </summary>
    Function DtRelContasReceberServicoCompleto(ByVal DataIni As Date, ByVal DataFim As Date, ByVal PessoaID As Integer, ByVal PessoaNome As String, ByVal ServicosIds As List(Of Integer), ByVal ServicoNome As String, ByVal ClassificacoesIds As List(Of Integer), ByVal ClassificacaoNome As String, ByVal TipoServicoID As Integer, ByVal TipoServicoNome As String, ByVal TipoPagamentoID As Integer, ByVal TipoPagamentoNome As String, ByVal Status As Integer, ByVal TipoData As Integer, ByVal UsuarioID As Integer, ByVal UsuarioPagamento As Boolean, ByVal Ordem As TipoOrdenacaoContasReceber, ByVal Decrescente As Boolean, ByVal PessoasDesligadas As Boolean) As stuRELATORIO

        Dim retorno As New stuRELATORIO
        Dim texto As New System.Text.StringBuilder
        Dim subTexto As New System.Text.StringBuilder
        Dim CS As New Galnelia.Comum.Consultas(minhaSESSAO)
        Dim subtitulo As New System.Text.StringBuilder
        Dim empresaId As Integer = 0

        Dim tabela As DataTable
        Dim empreLOGO As New Empresas(minhaSESSAO, False, False)

        Dim u As New Comum.Usuarios(minhaSESSAO)

        texto.Append("select s.id as servico_id, s.descricao as servico, p.n_folha, ")
        texto.Append("p.nome, cr.id, cr.vencimento, cr.valor, crp.pagto_data, crp.pagto_valor, p.empresa_id ")
        texto.Append("from contas_receber cr ")

        ' Inner join whenever a payment-side filter is active (payment type, payment-date range or
        ' payment user), so receivables with no qualifying payment vanish; otherwise a left join
        ' keeps unpaid receivables with null payment columns.
        If TipoPagamentoID > 0 Or TipoData = 1 Or (UsuarioID > 0 And UsuarioPagamento = True) Then
            texto.Append(" inner join ")
        Else
            texto.Append(" left join ")
        End If

        ' Derived table groups payments by conta_receber_id; its WHERE always gets a date
        ' condition below, so the optional user clause again supplies its own trailing " and ".
        texto.Append(" (select max(crp.pagto_data) as pagto_data, sum(crp.pagto_valor) as pagto_valor, conta_receber_id ")
        texto.Append("from contas_receber_pagtos crp WHERE ")

        If UsuarioID > 0 And UsuarioPagamento = True Then
            texto.Append(" crp.alteracao_usu_id = ")
            texto.Append(UsuarioID.ToString)
            texto.Append(" and ")
        End If

        ' With due-date mode the payments are limited to receivables due in the range through an
        ' id IN subselect, and the outer query repeats the due-date range on cr; in payment-date
        ' mode only the payments are range-limited, and the inner join chosen above removes
        ' receivables with no payment in range.
        If TipoData = 0 Then
            texto.Append(" crp.conta_receber_id in ( ")
            texto.Append(" SELECT i.id FROM contas_receber i WHERE  ")
            texto.Append(" i.vencimento >= ")
            texto.Append(CS.DataSQL(DataIni))
            texto.Append(" and i.vencimento <= ")
            texto.Append(CS.DataSQL(DataFim))
            texto.Append(" ) ")
        Else
            texto.Append(" crp.pagto_data >= ")
            texto.Append(CS.DataSQL(DataIni))
            texto.Append(" and crp.pagto_data <= ")
            texto.Append(CS.DataSQL(DataFim))
        End If

        ' Filtering inside the derived table means max and sum cover only payments of the chosen
        ' type, using the same minus-one mapping as the detailed report (TipoPagamentoID 3 matches
        ' pagto_tipo 2).
        If TipoPagamentoID > 0 Then
            texto.Append(" AND crp.pagto_tipo = ")
            texto.Append((TipoPagamentoID - 1).ToString())
        End If

        ' servicos is inner-joined, so receivables without a service_id, such as product
        ' receivables, never appear in this report.
        texto.Append(" group by conta_receber_id) crp on crp.conta_receber_id = cr.id ")
        texto.Append("inner join pessoas p on cr.pessoa_id = p.id ")
        texto.Append("inner join servicos s on cr.servico_id = s.id ")

        ' Every subTexto condition starts with " and "; the leading one is stripped when the WHERE
        ' is assembled, so new conditions must keep that prefix.
        If TipoData = 0 Then
            subTexto.Append(" and cr.vencimento >= ")
            subTexto.Append(CS.DataSQL(DataIni))
            subTexto.Append(" and cr.vencimento <= ")
            subTexto.Append(CS.DataSQL(DataFim))
            subtitulo.Append(minhaSESSAO.TraduzPalavra("Vencimento", False, False))
        Else
            ' In payment-date mode no outer date condition is added, because the range was already
            ' applied inside the derived payment table.
            subtitulo.Append(minhaSESSAO.TraduzPalavra("Pagamento", False, False))
        End If
        subtitulo.Append(" ")
        subtitulo.Append(minhaSESSAO.TraduzPalavra("De", False, False).ToLower)
        subtitulo.Append(" ")
        subtitulo.Append(DataIni.ToString("dd/MM/yyyy"))
        subtitulo.Append(" ")
        subtitulo.Append(minhaSESSAO.TraduzPalavra("até", False, False).ToLower)
        subtitulo.Append(" ")
        subtitulo.Append(DataFim.ToString("dd/MM/yyyy"))
        subtitulo.Append(". ")

        If PessoaID > 0 Then
            subTexto.Append(" and p.id = ")
            subTexto.Append(PessoaID.ToString)
            subtitulo.Append(minhaSESSAO.TraduzPalavra("Pessoa", False, False))
            subtitulo.Append(": ")
            subtitulo.Append(PessoaNome)
            subtitulo.Append(". ")
        End If

        If ServicosIds.Count > 0 Then
            If ServicosIds.Count = 1 AndAlso ServicosIds.Item(0) <> 0 Then
                subTexto.Append(" and cr.servico_id = ")
                subTexto.Append(ServicosIds.Item(0).ToString)
            ElseIf ServicosIds.Count > 1 Then
                subTexto.Append(" and cr.servico_id in ( ")
                For i As Integer = 0 To ServicosIds.Count - 1
                    subTexto.Append(ServicosIds.Item(i).ToString)
                    If i < ServicosIds.Count - 1 Then
                        subTexto.Append(",")
                    Else
                        subTexto.Append(" ) ")
                    End If
                Next
            End If

            If ServicoNome <> minhaSESSAO.TraduzPalavra("Todos", False, False) Then
                subtitulo.Append(minhaSESSAO.TraduzPalavra("Serviço", False, False))
                subtitulo.Append(": ")
                If Not String.IsNullOrEmpty(ServicoNome) Then
                    subtitulo.Append(ServicoNome)
                Else
                    subtitulo.Append(minhaSESSAO.TraduzPalavra("Vários", False, False))
                End If
                subtitulo.Append(". ")
            End If
        End If

        ' As in the detailed report, an explicit classification list takes the place of the user's
        ' classification restriction.
        If ClassificacoesIds.Count > 0 Then
            If ClassificacoesIds.Count = 1 AndAlso ClassificacoesIds.Item(0) <> 0 Then
                subTexto.Append(" and p.classificacao_id = ")
                subTexto.Append(ClassificacoesIds.Item(0).ToString)
            ElseIf ClassificacoesIds.Count > 1 Then
                subTexto.Append(" and p.classificacao_id in ( ")
                For i As Integer = 0 To ClassificacoesIds.Count - 1
                    subTexto.Append(ClassificacoesIds.Item(i).ToString)
                    If i < ClassificacoesIds.Count - 1 Then
                        subTexto.Append(",")
                    Else
                        subTexto.Append(" ) ")
                    End If
                Next
            End If

            If ClassificacaoNome <> minhaSESSAO.TraduzPalavra("Todos", False, False) Then
                subtitulo.Append(minhaSESSAO.TraduzPalavra("Classificação", False, False))
                subtitulo.Append(": ")
                If Not String.IsNullOrEmpty(ClassificacaoNome) Then
                    subtitulo.Append(ClassificacaoNome)
                Else
                    subtitulo.Append(minhaSESSAO.TraduzPalavra("Várias", False, False))
                End If
                subtitulo.Append(". ")
            End If
        Else
            Dim restricoesClassif = u.RetornaRestricoesClassif(minhaSESSAO.DadosUsuario.ID)
            If restricoesClassif.Length > 0 Then
                subTexto.Append(" and p.classificacao_id in ")
                subTexto.Append(restricoesClassif)
            End If
        End If

        If TipoServicoID > 0 Then
            subTexto.Append(" and s.tipo_servico_id = ")
            subTexto.Append(TipoServicoID.ToString)
            subtitulo.Append(minhaSESSAO.TraduzPalavra("Tipo de Serviço", False, False))
            subtitulo.Append(": ")
            subtitulo.Append(TipoServicoNome)
            subtitulo.Append(". ")
        End If

        ' Only the subtitle is written here; the payment-type condition was already placed inside
        ' the derived payment table.
        If TipoPagamentoID > 0 Then
            subtitulo.Append(minhaSESSAO.TraduzPalavra("Tipo de Pagamento", False, False))
            subtitulo.Append(": ")
            subtitulo.Append(TipoPagamentoNome)
            subtitulo.Append(". ")
        End If

        ' Company restriction is applied whenever the user has one, independent of the other
        ' filters.
        Dim restricoesEmpres = u.RetornaRestricoesEmpresas(minhaSESSAO.DadosUsuario.ID)
        If restricoesEmpres.Length > 0 Then
            subTexto.Append(" and p.empresa_id in ")
            subTexto.Append(restricoesEmpres)
        End If

        If UsuarioID > 0 And UsuarioPagamento = False Then
            subTexto.Append(" and cr.alteracao_usu_id = ")
            subTexto.Append(UsuarioID.ToString)
        End If

        If UsuarioID > 0 Then
            If UsuarioPagamento Then
                subtitulo.Append(minhaSESSAO.TraduzPalavra("Pagamentos", False, False))
                subtitulo.Append(" ")
            End If
            subtitulo.Append(minhaSESSAO.TraduzPalavra("Usuário", False, False))
            subtitulo.Append(": ")
            subtitulo.Append(New Galnelia.Comum.Usuarios(minhaSESSAO).RetornaNome(UsuarioID))
            subtitulo.Append(". ")
        End If

        If Status > 0 Then
            subTexto.Append(" and cr.quitado = ")
            subtitulo.Append(minhaSESSAO.TraduzPalavra("Status", False, False))
            subtitulo.Append(": ")
            If Status = 1 Then
                subTexto.Append(CS.BooleanSQL(True))
                subtitulo.Append(minhaSESSAO.TraduzPalavra("Quitados", False, False))
            ElseIf Status = 2 Then
                subTexto.Append(CS.BooleanSQL(False))
                subtitulo.Append(minhaSESSAO.TraduzPalavra("A Quitar", False, False))
            End If
            subtitulo.Append(". ")
        End If

        ' Excludes people whose estado is 3 unless PessoasDesligadas is set, matching the detailed
        ' report.
        If PessoasDesligadas = False Then
            subTexto.Append(" and p.estado <> ")
            subTexto.Append(3)
        End If

        ' Substring(5) removes the first " and " (five characters) so the clause reads "WHERE
        ' cr.vencimento >= ..."; when no condition was added, as in payment-date mode with no
        ' filters, the query has no outer WHERE at all.
        If subTexto.Length > 0 Then
            texto.Append(" WHERE " & subTexto.ToString.Substring(5))
        End If

        'ORDENAÇÃO
        texto.Append(" order by ")
        ' Service description is the leading sort key unless the order is by service itself (or by
        ' product, which this report sorts by service description).
        If Not Ordem = TipoOrdenacaoContasReceber.Servico And Not Ordem = TipoOrdenacaoContasReceber.Produto Then
            texto.Append("s.descricao, ")
        End If

        ' There is no product join in this query, so the Produto order falls back to s.descricao,
        ' the same key as Servico.
        Select Case Ordem
            Case TipoOrdenacaoContasReceber.DataPrevisto
                texto.Append("cr.vencimento")
            Case TipoOrdenacaoContasReceber.DataRealizado
                texto.Append("crp.pagto_data")
            Case TipoOrdenacaoContasReceber.Pessoa
                texto.Append("p.nome")
            Case TipoOrdenacaoContasReceber.Matricula
                texto.Append("p.n_folha")
            Case TipoOrdenacaoContasReceber.Servico, TipoOrdenacaoContasReceber.Produto
                texto.Append("s.descricao")
            Case TipoOrdenacaoContasReceber.NConta
                texto.Append("cr.id")
            Case TipoOrdenacaoContasReceber.ValorPrevisto
                texto.Append("cr.valor")
            Case TipoOrdenacaoContasReceber.ValorRealizado
                texto.Append("crp.pagto_valor")
        End Select

        ' Only the final key is reversed; the leading s.descricao key stays ascending.
        If Decrescente Then
            texto.Append(" desc")
        End If

        tabela = CS.RetornaTabela(texto.ToString, 0, False)

        ' The logo company is taken from the first row in sort order, with company 1 when the
        ' query returns nothing, and empresa_id is then dropped from the output.
        If tabela.Rows.Count > 0 Then
            empresaId = tabela.Rows(0).Item("empresa_id")
        Else
            empresaId = 1
        End If
        tabela.Columns.Remove("empresa_id")

        retorno.DataTable = tabela
        retorno.Subtitulo = subtitulo.ToString
        retorno.Logo = empreLOGO.RetornaLogo(empresaId)

        Return retorno
    End Function

End Class
