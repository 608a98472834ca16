' Builds three accounts-receivable reports for the Relatorios class. Each returns a stuRELATORIO
' holding a DataTable, a subtitle and a logo. Each method grows a SQL string from its filter
' arguments, runs it through Consultas.RetornaTabela, and at the same time writes a translated
' subtitle that echoes the active filters. The two product reports share one filter pipeline.
' Their conditions are collected in a separate builder, each starting with " and ", and joined
' into a single WHERE at the end. DtContasReceber appends its conditions straight after a fixed
' WHERE, then fills payment and boleto columns row by row with one extra query per account.
Imports Galnelia.Comum
Imports Galnelia.Comum.Consultas
Imports System.Text

Partial Public Class Relatorios

    ''' <summary>
    ''' Returns one row per receivable account with its product, person, due value and aggregated
    ''' payment. Rows are filtered by due or payment dates and the other arguments, and sorted by
    ''' Ordem. TipoData 0 filters on due date and any other value filters on payment date. Status 1
    ''' keeps settled accounts and 2 keeps unsettled ones. ProdutosIds and ClassificacoesIds must
    ''' not be Nothing, because their Count is read directly.
    ''' </summary>
    Public Function DtRelContasReceberProdutoCompleto(ByVal DataIni As Date, ByVal DataFim As Date, ByVal PessoaID As Integer,
                                             ByVal PessoaNome As String, ByVal ProdutosIds As List(Of Integer), ByVal ProdutoNome As String,
                                             ByVal ClassificacoesIds As List(Of Integer), ByVal ClassificacaoNome As String, ByVal TipoProdutoID As Integer,
                                             ByVal TipoProdutoNome As String, ByVal TipoPagamentoID As Integer, ByVal TipoPagamentoNome As String,
                                             ByVal Status As Integer, ByVal TipoData As Integer, ByVal UsuarioID As Integer,
                                             ByVal UsuarioPagamento As Boolean, ByVal Ordem As TipoOrdenacaoContasReceber, ByVal Decrescente As Boolean,
                                             ByVal PessoasDesligadas As Boolean) As stuRELATORIO
        Dim retorno As New stuRELATORIO

        Dim sql As New StringBuilder
        Dim sqlWhere As New StringBuilder
        Dim cons As New Galnelia.Comum.Consultas(minhaSESSAO)
        Dim subT As New StringBuilder
        ' Chooses which company logo goes on the report. It is set after the query runs, from the
        ' first returned row.
        Dim EmpId As Integer = 0

        Dim dt As DataTable
        Dim empre As New Empresas(minhaSESSAO, False, False)
        Dim User As New Galnelia.Comum.Usuarios(minhaSESSAO)

        ' p.empresa_id is selected only to pick the logo. It is removed from the table before the
        ' table is returned.
        sql.Append("select pr.id as produto_id, pr.descricao as produto, p.n_folha, ")
        sql.Append("p.nome, cr.id, cr.vencimento, cr.valor, crp.pagto_data, crp.pagto_valor, p.empresa_id ")
        sql.Append("from contas_receber cr ")
        ' An inner join keeps only accounts that have at least one payment passing the subquery
        ' filters. That matters when the report filters by payment type, payment date or paying
        ' user. Otherwise a left join keeps every account, and unpaid ones carry null pagto_data
        ' and pagto_valor.
        If TipoPagamentoID > 0 Or TipoData = 1 Or (UsuarioID > 0 And UsuarioPagamento = True) Then
            sql.Append(" inner join ")
        Else
            sql.Append(" left join ")
        End If
        ' Collapses each account's payments into one row: the latest payment date and the summed
        ' amount. The join therefore never duplicates an account with several payments.
        sql.Append(" (select max(crp.pagto_data) as pagto_data, sum(crp.pagto_valor) as pagto_valor, conta_receber_id ")
        sql.Append("from contas_receber_pagtos crp WHERE ")
        ' When UsuarioPagamento is True, only payments recorded by that user are counted. The
        ' trailing " and " joins this to the date condition that always follows.
        If (UsuarioID > 0 And UsuarioPagamento = True) Then
            sql.Append(" crp.alteracao_usu_id = ")
            sql.Append(UsuarioID.ToString)
            sql.Append(" and ")
        End If
        ' In due-date mode the payments are limited to accounts due within the range, whatever
        ' their own payment date. In the other mode the payments themselves must fall within the
        ' range.
        If TipoData = 0 Then
            sql.Append(" crp.conta_receber_id in ( ")
            sql.Append(" SELECT i.id FROM contas_receber i WHERE  ")
            sql.Append(" i.vencimento >= ")
            sql.Append(cons.DataSQL(DataIni))
            sql.Append(" and i.vencimento <= ")
            sql.Append(cons.DataSQL(DataFim))
            sql.Append(" ) ")
        Else
            sql.Append(" crp.pagto_data >= ")
            sql.Append(cons.DataSQL(DataIni))
            sql.Append(" and crp.pagto_data <= ")
            sql.Append(cons.DataSQL(DataFim))
        End If
        ' The argument is shifted down by one before comparing with pagto_tipo. For example,
        ' TipoPagamentoID 1 matches pagto_tipo 0, while 0 or less means any type.
        If TipoPagamentoID > 0 Then
            sql.Append(" AND crp.pagto_tipo = ")
            sql.Append((TipoPagamentoID - 1).ToString)
        End If
        ' The derived table is aliased crp, the same alias used inside it. Later references such
        ' as crp.pagto_data and crp.pagto_valor therefore refer to the aggregated values.
        sql.Append(" group by conta_receber_id) crp on crp.conta_receber_id = cr.id ")
        sql.Append("inner join pessoas p on cr.pessoa_id = p.id ")
        sql.Append("inner join produtos pr on cr.produto_id = pr.id ")

        ' The due-date range is applied again to the outer accounts. In payment-date mode no outer
        ' date filter exists, and the join type alone decides which accounts appear.
        If TipoData = 0 Then
            sqlWhere.Append(" and cr.vencimento >= ")
            sqlWhere.Append(cons.DataSQL(DataIni))
            sqlWhere.Append(" and cr.vencimento <= ")
            sqlWhere.Append(cons.DataSQL(DataFim))

            ' The subtitle starts with the date mode and range. For example, it reads "Vencimento
            ' de 01/03/2024 até 31/03/2024. " when the translations return the words unchanged.
            subT.Append(minhaSESSAO.TraduzPalavra("Vencimento", False, False))
        Else
            subT.Append(minhaSESSAO.TraduzPalavra("Pagamento", False, False))
        End If
        subT.Append(" ")
        subT.Append(minhaSESSAO.TraduzPalavra("De", False, False).ToLower)
        subT.Append(" ")
        subT.Append(DataIni.ToString("dd/MM/yyyy"))
        subT.Append(" ")
        subT.Append(minhaSESSAO.TraduzPalavra("até", False, False).ToLower())
        subT.Append(" ")
        subT.Append(DataFim.ToString("dd/MM/yyyy"))
        subT.Append(". ")

        ' A PessoaID of zero or less means all persons. The caller supplies PessoaNome for the
        ' subtitle, since it is not looked up here.
        If PessoaID > 0 Then
            sqlWhere.Append(" and p.id = ")
            sqlWhere.Append(PessoaID.ToString)

            subT.Append(minhaSESSAO.TraduzPalavra("Pessoa", False, False))
            subT.Append(": ")
            subT.Append(PessoaNome)
            subT.Append(". ")
        End If

        ' An empty list adds neither a filter nor a subtitle part. A single element of 0 also adds
        ' no filter, but may still add the subtitle text.
        If ProdutosIds.Count > 0 Then
            If ProdutosIds.Count = 1 AndAlso ProdutosIds(0) <> 0 Then
                sqlWhere.Append(" and cr.produto_id = ")
                sqlWhere.Append(ProdutosIds(0).ToString)

            ElseIf ProdutosIds.Count > 1 Then
                ' Builds an IN list from every id. For example, ids 4, 9 and 12 produce " and
                ' cr.produto_id in ( 4,9,12 ) ", with the closing parenthesis added after the last
                ' element.
                sqlWhere.Append(" and cr.produto_id in ( ")
                Dim m As Integer
                For m = 0 To ProdutosIds.Count - 1
                    sqlWhere.Append(ProdutosIds(m).ToString)
                    If m < (ProdutosIds.Count - 1) Then
                        sqlWhere.Append(",")
                    Else
                        sqlWhere.Append(" ) ")
                    End If
                Next
            End If

            If ProdutoNome <> minhaSESSAO.TraduzPalavra("Todos", False, False) Then
                subT.Append(minhaSESSAO.TraduzPalavra("Produto", False, False))
                subT.Append(": ")
                If Not String.IsNullOrEmpty(ProdutoNome) Then
                    subT.Append(ProdutoNome)
                Else
                    subT.Append(minhaSESSAO.TraduzPalavra("Vários", False, False))
                End If
                subT.Append(". ")
            End If
        End If

        ' An explicit classification list replaces the current user's classification restriction.
        ' The restriction from RetornaRestricoesClassif is applied only when the list is empty.
        If ClassificacoesIds.Count > 0 Then
            If ClassificacoesIds.Count = 1 AndAlso ClassificacoesIds(0) <> 0 Then
                sqlWhere.Append(" and p.classificacao_id = ")
                sqlWhere.Append(ClassificacoesIds(0).ToString)

            ElseIf ClassificacoesIds.Count > 1 Then
                sqlWhere.Append(" and p.classificacao_id in ( ")
                Dim m As Integer
                For m = 0 To ClassificacoesIds.Count - 1
                    sqlWhere.Append(ClassificacoesIds(m).ToString)
                    If m < (ClassificacoesIds.Count - 1) Then
                        sqlWhere.Append(",")
                    Else
                        sqlWhere.Append(" ) ")
                    End If
                Next
            End If

            If ClassificacaoNome <> minhaSESSAO.TraduzPalavra("Todos", False, False) Then
                subT.Append(minhaSESSAO.TraduzPalavra("Classificação", False, False))
                subT.Append(": ")
                If Not String.IsNullOrEmpty(ClassificacaoNome) Then
                    subT.Append(ClassificacaoNome)
                Else
                    subT.Append(minhaSESSAO.TraduzPalavra("Várias", False, False))
                End If
                subT.Append(". ")
            End If
        Else
            ' The returned restriction text is appended directly after IN, so it must already be a
            ' complete SQL list. It is used only when it has at least one character.
            Dim restric As String = User.RetornaRestricoesClassif(minhaSESSAO.DadosUsuario.ID)
            If restric.Length > 0 Then
                sqlWhere.Append(" and p.classificacao_id in ")
                sqlWhere.Append(restric)
            End If
        End If

        ' Filters on the product's type through the joined produtos table. Zero or less means
        ' every type.
        If TipoProdutoID > 0 Then
            sqlWhere.Append(" and pr.tipo_produto_id = ")
            sqlWhere.Append(TipoProdutoID.ToString)

            subT.Append(minhaSESSAO.TraduzPalavra("Tipo de Produto", False, False))
            subT.Append(": ")
            subT.Append(TipoProdutoNome)
            subT.Append(". ")
        End If

        ' The payment-type SQL filter already sits inside the payment subquery. Only the subtitle
        ' is written here.
        If TipoPagamentoID > 0 Then
            subT.Append(minhaSESSAO.TraduzPalavra("Tipo de Pagamento", False, False))
            subT.Append(": ")
            subT.Append(TipoPagamentoNome)
            subT.Append(". ")
        End If

        ' With UsuarioPagamento False, the user filter applies to who last changed the account
        ' itself. With True, it was already applied to the payments inside the subquery.
        If UsuarioID > 0 And UsuarioPagamento = False Then
            sqlWhere.Append(" and cr.alteracao_usu_id = ")
            sqlWhere.Append(UsuarioID.ToString)
        End If
        ' The subtitle names the user in both modes, prefixed with the translated "Pagamentos"
        ' when payments are being filtered. The name comes from a fresh Usuarios instance.
        If UsuarioID > 0 Then
            If UsuarioPagamento Then
                subT.Append(minhaSESSAO.TraduzPalavra("Pagamentos", False, False))
                subT.Append(" ")
            End If
            subT.Append(minhaSESSAO.TraduzPalavra("Usuário", False, False))
            subT.Append(": ")
            subT.Append(New Galnelia.Comum.Usuarios(minhaSESSAO).RetornaNome(UsuarioID))
            subT.Append(". ")
        End If

        ' The company restriction for the logged-in user is always checked, independent of any
        ' argument. When it is non-empty, it limits persons to those companies.
        Dim restEmp As String = User.RetornaRestricoesEmpresas(minhaSESSAO.DadosUsuario.ID)
        If restEmp.Length > 0 Then
            sqlWhere.Append(" and p.empresa_id in ")
            sqlWhere.Append(restEmp)
        End If
        ' Status 1 keeps settled accounts and Status 2 keeps unsettled ones. The comparison value
        ' comes from BooleanSQL so it matches the database's boolean format.
        If Status > 0 Then
            sqlWhere.Append(" and cr.quitado = ")
            subT.Append(minhaSESSAO.TraduzPalavra("Status", False, False))
            subT.Append(": ")
            If Status = 1 Then
                sqlWhere.Append(cons.BooleanSQL(True))
                subT.Append(minhaSESSAO.TraduzPalavra("Quitados", False, False))
            ElseIf Status = 2 Then
                sqlWhere.Append(cons.BooleanSQL(False))
                subT.Append(minhaSESSAO.TraduzPalavra("A Quitar", False, False))
            End If
            subT.Append(". ")
        End If
        ' Unless PessoasDesligadas is True, persons whose estado equals 3 are excluded.
        If PessoasDesligadas = False Then
            sqlWhere.Append(" AND p.estado <> ")
            sqlWhere.Append(3)
        End If

        ' Every fragment in sqlWhere begins with a five-character " and " or " AND ", so
        ' Substring(5) strips the first one. For example, " and p.id = 7 and cr.quitado = 1"
        ' becomes "p.id = 7 and cr.quitado = 1".
        If sqlWhere.Length > 0 Then
            sql.Append(" WHERE " & sqlWhere.ToString.Substring(5))
        End If

        sql.Append(" order by ")
        ' Except for the Servico ordering, rows are grouped by product description first, and the
        ' chosen key sorts within each product. For example, Ordem Pessoa gives "order by
        ' pr.descricao, p.nome".
        If Ordem <> TipoOrdenacaoContasReceber.Servico Then
            sql.Append("pr.descricao, ")
        End If

        Select Case Ordem
            Case TipoOrdenacaoContasReceber.DataPrevisto
                sql.Append("cr.vencimento")
            Case TipoOrdenacaoContasReceber.DataRealizado
                sql.Append("crp.pagto_data")
            Case TipoOrdenacaoContasReceber.Pessoa
                sql.Append("p.nome")
            Case TipoOrdenacaoContasReceber.Matricula
                sql.Append("p.n_folha")
            Case TipoOrdenacaoContasReceber.Produto, TipoOrdenacaoContasReceber.Servico
                sql.Append("pr.descricao")
            Case TipoOrdenacaoContasReceber.NConta
                sql.Append("cr.id")
            Case TipoOrdenacaoContasReceber.ValorPrevisto
                sql.Append("cr.valor")
            Case TipoOrdenacaoContasReceber.ValorRealizado
                sql.Append("crp.pagto_valor")
        End Select

        ' Only the last sort key is reversed. The leading pr.descricao stays ascending.
        If Decrescente = True Then
            sql.Append(" desc")
        End If

        ' Runs the finished query and hands back the rows as a DataTable.
        dt = cons.RetornaTabela(sql.ToString, 0, False)
        ' The logo follows the company of the first returned person. For example, if row 0 has
        ' empresa_id 2 the logo of company 2 is used, and an empty result falls back to company 1.
        If dt.Rows.Count > 0 Then
            EmpId = CInt(dt.Rows(0)("empresa_id"))
        Else
            EmpId = 1
        End If
        ' Removes the helper column so the report table shows only the selected report fields.
        dt.Columns.Remove("empresa_id")

        retorno.DataTable = dt
        retorno.Subtitulo = subT.ToString
        retorno.Logo = empre.RetornaLogo(EmpId)

        Return retorno
    End Function

    ''' <summary>
    ''' Returns one totals row per product that has at least one account matching the same filters
    ''' as the detailed report. The totals are the account count, the due total, the number of
    ''' settled accounts and the total paid. Rows are always sorted by product description, and the
    ''' logo is always that of company 1.
    ''' </summary>
    Public Function DtRelContasReceberProdutoResumido(ByVal DataIni As Date, ByVal DataFim As Date, ByVal PessoaID As Integer, ByVal PessoaNome As String,
                                             ByVal ProdutosIds As List(Of Integer), ByVal ProdutoNome As String, ByVal ClassificacoesIds As List(Of Integer), ByVal ClassificacaoNome As String,
                                             ByVal TipoProdutoID As Integer, ByVal TipoProdutoNome As String, ByVal TipoPagamentoID As Integer,
                                             ByVal TipoPagamentoNome As String, ByVal Status As Integer, ByVal TipoData As Integer, ByVal UsuarioID As Integer,
                                             ByVal UsuarioPagamento As Boolean, ByVal Ordem As TipoOrdenacaoContasReceber, ByVal Decrescente As Boolean,
                                             ByVal PessoasDesligadas As Boolean) As stuRELATORIO
        Dim retorno As New stuRELATORIO

        Dim sql As New StringBuilder
        Dim sqlWhere As New StringBuilder
        Dim cons As New Galnelia.Comum.Consultas(minhaSESSAO)
        Dim subT As New StringBuilder

        Dim dt As DataTable
        Dim empre As New Empresas(minhaSESSAO, False, False)
        Dim User As New Galnelia.Comum.Usuarios(minhaSESSAO)

        ' The outer query only adds the product description. All figures come from the grouped
        ' derived table totais.
        sql.Append("select pr.descricao as produto, totais.quantidade, totais.valor, totais.quitados, totais.pagto_valor ")
        sql.Append("from produtos pr ")
        ' quitados counts settled accounts through a CASE over BooleanSQL(True). For example,
        ' three accounts of which two are settled give quantidade 3 and quitados 2.
        sql.Append("inner join (select cr.produto_id, count(cr.id) as quantidade, sum(cr.valor) as valor, sum(case when cr.quitado = ")
        sql.Append(cons.BooleanSQL(True))
        sql.Append(" then 1 else 0 end) as quitados, sum(crp.pagto_valor) as pagto_valor ")
        sql.Append("from contas_receber cr ")
        ' The join choice is the same as in the detailed report. With an inner join, products
        ' whose accounts have no qualifying payments vanish from the totals entirely.
        If TipoPagamentoID > 0 Or TipoData = 1 Or (UsuarioID > 0 And UsuarioPagamento = True) Then
            sql.Append(" inner join ")
        Else
            sql.Append(" left join ")
        End If
        sql.Append(" (select max(crp.pagto_data) as pagto_data, sum(crp.pagto_valor) as pagto_valor, conta_receber_id ")
        sql.Append("from contas_receber_pagtos crp WHERE ")
        If (UsuarioID > 0 And UsuarioPagamento = True) Then
            sql.Append(" crp.alteracao_usu_id = ")
            sql.Append(UsuarioID.ToString)
            sql.Append(" and ")
        End If
        ' Uses the same date-mode logic as the detailed report, so counts and sums cover the same
        ' accounts that report would list.
        If TipoData = 0 Then
            sql.Append(" crp.conta_receber_id in ( ")
            sql.Append(" SELECT i.id FROM contas_receber i WHERE  ")
            sql.Append(" i.vencimento >= ")
            sql.Append(cons.DataSQL(DataIni))
            sql.Append(" and i.vencimento <= ")
            sql.Append(cons.DataSQL(DataFim))
            sql.Append(" ) ")
        Else
            sql.Append(" crp.pagto_data >= ")
            sql.Append(cons.DataSQL(DataIni))
            sql.Append(" and crp.pagto_data <= ")
            sql.Append(cons.DataSQL(DataFim))
        End If
        If TipoPagamentoID > 0 Then
            sql.Append(" AND crp.pagto_tipo = ")
            sql.Append((TipoPagamentoID - 1).ToString)
        End If
        sql.Append(" group by conta_receber_id) crp on crp.conta_receber_id = cr.id ")
        sql.Append("inner join pessoas p on cr.pessoa_id = p.id ")
        sql.Append("inner join produtos pr on cr.produto_id = pr.id ")

        ' These conditions, and the others collected in sqlWhere, end up inside the totais
        ' subquery. They filter accounts before they are grouped by product.
        If TipoData = 0 Then
            sqlWhere.Append(" and cr.vencimento >= ")
            sqlWhere.Append(cons.DataSQL(DataIni))
            sqlWhere.Append(" and cr.vencimento <= ")
            sqlWhere.Append(cons.DataSQL(DataFim))

            subT.Append(minhaSESSAO.TraduzPalavra("Vencimento", False, False))
        Else
            subT.Append(minhaSESSAO.TraduzPalavra("Pagamento", False, False))
        End If
        subT.Append(" ")
        subT.Append(minhaSESSAO.TraduzPalavra("De", False, False).ToLower)
        subT.Append(" ")
        subT.Append(DataIni.ToString("dd/MM/yyyy"))
        subT.Append(" ")
        subT.Append(minhaSESSAO.TraduzPalavra("até", False, False).ToLower())
        subT.Append(" ")
        subT.Append(DataFim.ToString("dd/MM/yyyy"))
        subT.Append(". ")

        If PessoaID > 0 Then
            sqlWhere.Append(" and p.id = ")
            sqlWhere.Append(PessoaID.ToString)

            subT.Append(minhaSESSAO.TraduzPalavra("Pessoa", False, False))
            subT.Append(": ")
            subT.Append(PessoaNome)
            subT.Append(". ")
        End If

        If ProdutosIds.Count > 0 Then
            If ProdutosIds.Count = 1 AndAlso ProdutosIds(0) <> 0 Then
                sqlWhere.Append(" and cr.produto_id = ")
                sqlWhere.Append(ProdutosIds(0).ToString)

            ElseIf ProdutosIds.Count > 1 Then
                sqlWhere.Append(" and cr.produto_id in ( ")
                Dim m As Integer
                For m = 0 To ProdutosIds.Count - 1
                    sqlWhere.Append(ProdutosIds(m).ToString)
                    If m < (ProdutosIds.Count - 1) Then
                        sqlWhere.Append(",")
                    Else
                        sqlWhere.Append(" ) ")
                    End If
                Next
            End If

            If ProdutoNome <> minhaSESSAO.TraduzPalavra("Todos", False, False) Then
                subT.Append(minhaSESSAO.TraduzPalavra("Produto", False, False))
                subT.Append(": ")
                If Not String.IsNullOrEmpty(ProdutoNome) Then
                    subT.Append(ProdutoNome)
                Else
                    subT.Append(minhaSESSAO.TraduzPalavra("Vários", False, False))
                End If
                subT.Append(". ")
            End If
        End If

        If ClassificacoesIds.Count > 0 Then
            If ClassificacoesIds.Count = 1 AndAlso ClassificacoesIds(0) <> 0 Then
                sqlWhere.Append(" and p.classificacao_id = ")
                sqlWhere.Append(ClassificacoesIds(0).ToString)

            ElseIf ClassificacoesIds.Count > 1 Then
                sqlWhere.Append(" and p.classificacao_id in ( ")
                Dim m As Integer
                For m = 0 To ClassificacoesIds.Count - 1
                    sqlWhere.Append(ClassificacoesIds(m).ToString)
                    If m < (ClassificacoesIds.Count - 1) Then
                        sqlWhere.Append(",")
                    Else
                        sqlWhere.Append(" ) ")
                    End If
                Next
            End If

            If ClassificacaoNome <> minhaSESSAO.TraduzPalavra("Todos", False, False) Then
                subT.Append(minhaSESSAO.TraduzPalavra("Classificação", False, False))
                subT.Append(": ")
                If Not String.IsNullOrEmpty(ClassificacaoNome) Then
                    subT.Append(ClassificacaoNome)
                Else
                    subT.Append(minhaSESSAO.TraduzPalavra("Várias", False, False))
                End If
                subT.Append(". ")
            End If
        Else
            ' As in the detailed report, the user's classification restriction applies only when
            ' no classification list is given.
            Dim restric As String = User.RetornaRestricoesClassif(minhaSESSAO.DadosUsuario.ID)
            If restric.Length > 0 Then
                sqlWhere.Append(" and p.classificacao_id in ")
                sqlWhere.Append(restric)
            End If
        End If

        If TipoProdutoID > 0 Then
            sqlWhere.Append(" and pr.tipo_produto_id = ")
            sqlWhere.Append(TipoProdutoID.ToString)

            subT.Append(minhaSESSAO.TraduzPalavra("Tipo de Produto", False, False))
            subT.Append(": ")
            subT.Append(TipoProdutoNome)
            subT.Append(". ")
        End If

        If TipoPagamentoID > 0 Then
            subT.Append(minhaSESSAO.TraduzPalavra("Tipo de Pagamento", False, False))
            subT.Append(": ")
            subT.Append(TipoPagamentoNome)
            subT.Append(". ")
        End If

        If UsuarioID > 0 And UsuarioPagamento = False Then
            sqlWhere.Append(" and cr.alteracao_usu_id = ")
            sqlWhere.Append(UsuarioID.ToString)
        End If
        If UsuarioID > 0 Then
            If UsuarioPagamento Then
                subT.Append(minhaSESSAO.TraduzPalavra("Pagamentos", False, False))
                subT.Append(" ")
            End If
            subT.Append(minhaSESSAO.TraduzPalavra("Usuário", False, False))
            subT.Append(": ")
            subT.Append(New Galnelia.Comum.Usuarios(minhaSESSAO).RetornaNome(UsuarioID))
            subT.Append(". ")
        End If

        ' Restricts the accounts to the companies allowed for the logged-in user when that
        ' restriction is non-empty.
        Dim rest As String = User.RetornaRestricoesEmpresas(minhaSESSAO.DadosUsuario.ID)
        If rest.Length > 0 Then
            sqlWhere.Append(" and p.empresa_id in ")
            sqlWhere.Append(rest)
        End If
        If Status > 0 Then
            sqlWhere.Append(" and cr.quitado = ")
            subT.Append(minhaSESSAO.TraduzPalavra("Status", False, False))
            subT.Append(": ")
            If Status = 1 Then
                sqlWhere.Append(cons.BooleanSQL(True))
                subT.Append(minhaSESSAO.TraduzPalavra("Quitados", False, False))
            ElseIf Status = 2 Then
                sqlWhere.Append(cons.BooleanSQL(False))
                subT.Append(minhaSESSAO.TraduzPalavra("A Quitar", False, False))
            End If
            subT.Append(". ")
        End If
        ' Excludes persons whose estado equals 3 unless PessoasDesligadas is True.
        If PessoasDesligadas = False Then
            sqlWhere.Append(" AND p.estado <> ")
            sqlWhere.Append(3)
        End If

        ' Strips the leading five-character " and " from the first condition, as in the detailed
        ' report.
        If sqlWhere.Length > 0 Then
            sql.Append(" WHERE " & sqlWhere.ToString.Substring(5))
        End If

        ' Closes the derived table with one row per product id. The inner join to produtos keeps
        ' only products that have accounts passing the filters.
        sql.Append(" group by cr.produto_id) totais on totais.produto_id = pr.id ")
        sql.Append("order by pr.descricao")

        ' Runs the grouped query and hands back one row per product.
        dt = cons.RetornaTabela(sql.ToString, 0, False)

        retorno.DataTable = dt
        retorno.Subtitulo = subT.ToString
        ' Here the logo is always taken from company 1, independent of the returned data.
        retorno.Logo = empre.RetornaLogo(1)

        Return retorno
    End Function

    ''' <summary>
    ''' Lists receivable accounts due within the date range, ordered by person name and due date.
    ''' Each row shows a service or product description, the latest payment date, the paid total and
    ''' a translated boleto status. Zero filter arguments, or empty type lists, mean no restriction,
    ''' and EmpresaID also decides the logo when given.
    ''' </summary>
    Public Function DtContasReceber(ByVal DataIni As Date, ByVal DataFim As Date, Optional ByVal PessoaID As Integer = 0,
                                    Optional ByVal EmpresaID As Integer = 0, Optional ByVal ClassificacaoID As Integer = 0,
                                    Optional ByVal TiposServicos As String = "", Optional ByVal TiposProdutos As String = "",
                                    Optional ByVal StatusConta As Integer = 0, Optional ByVal Filtro1ID As Integer = 0,
                                    Optional ByVal Filtro2ID As Integer = 0, Optional ByVal Filtro3ID As Integer = 0,
                                    Optional ByVal Filtro4ID As Integer = 0, Optional ByVal Filtro5ID As Integer = 0) As stuRELATORIO
        Dim retorno As New stuRELATORIO

        Dim dt As DataTable

        Dim sql As New StringBuilder
        Dim subT As New StringBuilder
        Dim cons As New Galnelia.Comum.Consultas(minhaSESSAO)
        Dim objPessoas As New Pessoas(minhaSESSAO)
        Dim empre As New Empresas(minhaSESSAO, False, False)
        Dim objClassificacoes As New Galnelia.Comum.Classificacoes(minhaSESSAO)

        Dim objFiltro1 As New Galnelia.Comum.Filtro1(minhaSESSAO)
        Dim objFiltro2 As New Galnelia.Comum.Filtro2(minhaSESSAO)
        Dim objFiltro3 As New Galnelia.Comum.Filtro3(minhaSESSAO)
        Dim objFiltro4 As New Galnelia.Comum.Filtro4(minhaSESSAO)
        Dim objFiltro5 As New Galnelia.Comum.Filtro5(minhaSESSAO)

        ' The description column takes the service description when the account has no product,
        ' and otherwise the product description.
        sql.Append("select cr.id, case when cr.produto_id is null then s.descricao else prod.descricao end as servico,")
        sql.Append("cr.vencimento, cr.valor, cr.observacao, cr.quitado, p.empresa_id, prod.id as produto_id, s.id as servico_id, cr.numero_recibo, b.status ")
        sql.Append("from contas_receber cr ")
        sql.Append("left join servicos s on cr.servico_id = s.id ")
        sql.Append("left join boletos b on b.id = cr.boleto_id ")
        ' Persons are joined with the older comma syntax, and the fixed WHERE ties them to
        ' accounts. Every later condition can therefore be appended directly with " and ".
        sql.Append("left join produtos prod on prod.id = cr.produto_id, pessoas p  ")
        sql.Append("where cr.pessoa_id = p.id")
        sql.Append(" and cr.vencimento >= ")
        sql.Append(cons.DataSQL(DataIni))
        sql.Append(" and cr.vencimento <= ")
        sql.Append(cons.DataSQL(DataFim))

        ' The subtitle gives the due-date range. The person, company and classification names are
        ' looked up by id here rather than passed in.
        subT.Append(minhaSESSAO.TraduzPalavra("De", False, False))
        subT.Append(" ")
        subT.Append(DataIni.ToString("dd/MM/yyyy"))
        subT.Append(" ")
        subT.Append(minhaSESSAO.TraduzPalavra("até", False, False).ToLower())
        subT.Append(" ")
        subT.Append(DataFim.ToString("dd/MM/yyyy"))
        subT.Append(". ")

        If PessoaID > 0 Then
            sql.Append(" and p.id = ")
            sql.Append(PessoaID.ToString)

            subT.Append(minhaSESSAO.TraduzPalavra("Pessoa", False, False))
            subT.Append(": ")
            subT.Append(objPessoas.RetornaNome(PessoaID))
            subT.Append(". ")
        End If

        If EmpresaID > 0 Then
            sql.Append(" and p.empresa_id = ")
            sql.Append(EmpresaID.ToString)

            subT.Append(minhaSESSAO.TraduzPalavra("Empresa", False, False))
            subT.Append(": ")
            subT.Append(empre.RetornaNome(EmpresaID))
            subT.Append(". ")
        End If

        If ClassificacaoID > 0 Then
            sql.Append(" and p.classificacao_id = ")
            sql.Append(ClassificacaoID.ToString)

            subT.Append(minhaSESSAO.TraduzPalavra("Classificação", False, False))
            subT.Append(": ")
            subT.Append(objClassificacoes.RetornaDescricao(ClassificacaoID))
            subT.Append(". ")
        End If

        If Not String.IsNullOrEmpty(TiposServicos) Then
            ' The list is appended to the SQL as given, so it is first checked to contain only
            ' digits, parentheses, commas and spaces. For example, "(1, 2)" passes and "(1;2)"
            ' raises ArgumentException.
            If TiposServicos.Any(Function(c) Not (Char.IsDigit(c) OrElse "(), ".IndexOf(c) >= 0)) Then
                Throw New ArgumentException("Lista de tipos de serviço inválida.", "TiposServicos")
            End If
            sql.Append(" and s.tipo_servico_id in ")
            sql.Append(TiposServicos)
        End If

        ' Uses the same character check as the service list, here applied to the product types.
        If Not String.IsNullOrEmpty(TiposProdutos) Then
            If TiposProdutos.Any(Function(c) Not (Char.IsDigit(c) OrElse "(), ".IndexOf(c) >= 0)) Then
                Throw New ArgumentException("Lista de tipos de produto inválida.", "TiposProdutos")
            End If
            sql.Append(" and prod.tipo_produto_id in ")
            sql.Append(TiposProdutos)
        End If

        ' Adds "Somente contas" to the subtitle, followed by the chosen status word.
        If StatusConta > 0 Then
            subT.Append(minhaSESSAO.TraduzPalavra("Somente", False, False))
            subT.Append(" ")
            subT.Append(minhaSESSAO.TraduzPalavra("Contas", False, False).ToLower())
            subT.Append(" ")
            Select Case StatusConta
                ' Case 1 keeps unsettled accounts due today or later. The date boundary is the
                ' current date, not the report range.
                Case 1
                    sql.Append(" and cr.quitado = ")
                    sql.Append(cons.BooleanSQL(False))
                    sql.Append(" and cr.vencimento >= ")
                    sql.Append(cons.DataSQL(Now.Date))
                    subT.Append(minhaSESSAO.TraduzPalavra("A Vencer", False, False).ToLower())
                ' Case 2 keeps unsettled accounts whose due date is before today.
                Case 2
                    sql.Append(" and cr.quitado = ")
                    sql.Append(cons.BooleanSQL(False))
                    sql.Append(" and cr.vencimento < ")
                    sql.Append(cons.DataSQL(Now.Date))
                    subT.Append(minhaSESSAO.TraduzPalavra("Em Atraso", False, False).ToLower())
                ' Case 3 keeps settled accounts regardless of due date.
                Case 3
                    sql.Append(" and cr.quitado = ")
                    sql.Append(cons.BooleanSQL(True))
                    subT.Append(minhaSESSAO.TraduzPalavra("Quitadas", False, False).ToLower())
            End Select
            subT.Append(". ")
        End If

        ' Each of the five person filters labels itself with the name stored in the configuration
        ' key Nome_FiltroN. The same block repeats for filters 2 to 5.
        If Filtro1ID > 0 Then
            sql.Append(" and p.filtro1_id = ")
            sql.Append(Filtro1ID.ToString)
            subT.Append(minhaSESSAO.LerConfig("Nome_Filtro1"))
            subT.Append(": ")
            subT.Append(objFiltro1.RetornaDescricao(Filtro1ID))
            subT.Append(". ")
        End If

        If Filtro2ID > 0 Then
            sql.Append(" and p.filtro2_id = ")
            sql.Append(Filtro2ID.ToString)
            subT.Append(minhaSESSAO.LerConfig("Nome_Filtro2"))
            subT.Append(": ")
            subT.Append(objFiltro2.RetornaDescricao(Filtro2ID))
            subT.Append(". ")
        End If

        If Filtro3ID > 0 Then
            sql.Append(" and p.filtro3_id = ")
            sql.Append(Filtro3ID.ToString)
            subT.Append(minhaSESSAO.LerConfig("Nome_Filtro3"))
            subT.Append(": ")
            subT.Append(objFiltro3.RetornaDescricao(Filtro3ID))
            subT.Append(". ")
        End If

        If Filtro4ID > 0 Then
            sql.Append(" and p.filtro4_id = ")
            sql.Append(Filtro4ID.ToString)
            subT.Append(minhaSESSAO.LerConfig("Nome_Filtro4"))
            subT.Append(": ")
            subT.Append(objFiltro4.RetornaDescricao(Filtro4ID))
            subT.Append(". ")
        End If

        If Filtro5ID > 0 Then
            sql.Append(" and p.filtro5_id = ")
            sql.Append(Filtro5ID.ToString)
            subT.Append(minhaSESSAO.LerConfig("Nome_Filtro5"))
            subT.Append(": ")
            subT.Append(objFiltro5.RetornaDescricao(Filtro5ID))
            subT.Append(". ")
        End If

        ' Runs the main query. The payment and boleto columns are filled afterwards, row by row.
        sql.Append(" order by p.nome, cr.vencimento")
        dt = cons.RetornaTabela(sql.ToString, 0, False)
        ' Adds empty columns to the fetched table so each row can hold its own payment summary and
        ' status text.
        dt.Columns.Add("data_pago", GetType(Date))
        dt.Columns.Add("valor_pago", GetType(Double))
        dt.Columns.Add("status_boleto", GetType(String))

        For Each dr As DataRow In dt.Rows
            ' One extra query per account gets its latest payment date and paid total. The
            ' aggregates always return one row, with nulls when the account has no payments, so
            ' Rows(0) is always present.
            Using dt2 As DataTable = cons.RetornaTabela("select max(pagto_data) as data_pago, sum(pagto_valor) as valor_pago from contas_receber_pagtos where conta_receber_id = " & dr("id").ToString, 0, False)
                dr("data_pago") = dt2.Rows(0)("data_pago")
                dr("valor_pago") = dt2.Rows(0)("valor_pago")
            End Using

            ' Accounts without a boleto have a null status and keep a null status_boleto.
            If dr("status") IsNot DBNull.Value Then
                ' The status is read as a byte and cast to Boletos.TipoStatus. Only Aguardando and
                ' Exportado get translated text, and any other value leaves the column null.
                Select Case CType(CByte(dr("status")), Galnelia.Comum.Boletos.TipoStatus)
                    Case Galnelia.Comum.Boletos.TipoStatus.Aguardando : dr("status_boleto") = minhaSESSAO.TraduzPalavra("A Exportar", False, False)
                    Case Galnelia.Comum.Boletos.TipoStatus.Exportado : dr("status_boleto") = minhaSESSAO.TraduzPalavra("Exportado", False, False)
                End Select
            End If
        Next

        ' A given EmpresaID chooses the logo directly. Otherwise the first row's company is used,
        ' and company 1 is used when there are no rows.
        If EmpresaID = 0 Then
            If dt.Rows.Count > 0 Then
                EmpresaID = CInt(dt.Rows(0)("empresa_id"))
            Else
                EmpresaID = 1
            End If
        End If
        ' Removes the helper column after it has served the logo choice, so it does not appear in
        ' the report table.
        dt.Columns.Remove("empresa_id")

        retorno.DataTable = dt
        retorno.Subtitulo = subT.ToString
        retorno.Logo = empre.RetornaLogo(EmpresaID)

        Return retorno
    End Function

End Class
