' Builds the data for four reports: payables per creditor for a chart, overdue receivables per
' person, and a detailed and a daily-summary cash flow for one checking account. Each method
' assembles a SQL string in a StringBuilder, runs it through Consultas and reshapes the rows in
' memory. It then returns the table, or wraps it in a stuRELATORIO with a translated subtitle and
' a company logo. The two cash-flow methods share a pattern. They insert an opening-balance row
' dated the day before the period and compute a running balance from it. They read and write the
' ByRef UltimoSaldo, so one call's closing balance can seed the next call's opening balance.
Imports Galnelia.Comum
Imports Galnelia.Comum.modPUBLICO

Partial Public Class Relatorios

   ''' <summary>
   ''' Sums contas_pagar.valor_total per creditor within an inclusive date range and returns the
   ''' table, a subtitle describing the filters, and a logo. tipoData 0 filters on previsao_data;
   ''' any other value filters on vencimento. An empresaId or pessoaId of zero or less applies no
   ''' filter for that field.
   ''' </summary>
   Public Function DtContasPagarGrafico(ByVal dataInicio As Date, ByVal dataFim As Date, ByVal empresaId As Integer, ByVal pessoaId As Integer, ByVal tipoData As Integer) As stuRELATORIO

      Dim stu As New stuRELATORIO
      Dim sql As New System.Text.StringBuilder
      Dim sWhere As New System.Text.StringBuilder
      Dim DT As DataTable
      Dim consultas As New Comum.Consultas(minhaSESSAO)
      Dim empresas As New Empresas(minhaSESSAO, False, False)
      Dim pessoas As New Pessoas(minhaSESSAO)

      'seleciona os valores e o responsavel
      sql.Append("select sum(cp.valor_total) as valor_total, ")
      ' The creditor is the company name when empresa_id is set, otherwise the person name;
      ' empresa_id is also returned so the logo can be picked from the result below.
      sql.Append("case when cp.empresa_id is null then p.nome else e.nome end as credor, cp.empresa_id ")
      sql.Append("from contas_pagar cp ")
      ' Left joins keep payables linked to only a company or only a person; the unused side comes
      ' back null and the CASE above picks the other name.
      sql.Append("left join empresas e on cp.empresa_id = e.id ")
      sql.Append("left join pessoas p on cp.pessoa_id = p.id ")

      ' The subtitle label follows the same switch: tipoData 0 is labelled "Data de Vencimento",
      ' any other value "Data de Pagamento".
      If tipoData = 0 Then
         sql.Append(" where cp.previsao_data >= ")
         sql.Append(consultas.DataSQL(dataInicio))
         sql.Append(" and cp.previsao_data <= ")
         sql.Append(consultas.DataSQL(dataFim))

         sWhere.Append(minhaSESSAO.TraduzPalavra("Data de Vencimento", False, False))
      Else
         sql.Append(" where cp.vencimento >= ")
         sql.Append(consultas.DataSQL(dataInicio))
         sql.Append(" and cp.vencimento <= ")
         sql.Append(consultas.DataSQL(dataFim))

         sWhere.Append(minhaSESSAO.TraduzPalavra("Data de Pagamento", False, False))
      End If

      ' The subtitle reads like "<label>: dd/MM/yyyy até dd/MM/yyyy. ", with the word "até"
      ' translated and lower-cased.
      sWhere.Append(": ")
      sWhere.Append(dataInicio.ToString("dd/MM/yyyy"))
      sWhere.Append(" ")
      sWhere.Append(minhaSESSAO.TraduzPalavra("até", False, False).ToLower)
      sWhere.Append(" ")
      sWhere.Append(dataFim.ToString("dd/MM/yyyy"))
      sWhere.Append(". ")

      ' The company and person filters are independent; if both are positive, both conditions are
      ' ANDed and the subtitle gets two "Credor" entries.
      If empresaId > 0 Then
         sql.Append(" and cp.empresa_id = ")
         sql.Append(empresaId.ToString)

         sWhere.Append(minhaSESSAO.TraduzPalavra("Credor", False, False))
         sWhere.Append(": ")
         sWhere.Append(empresas.RetornaNome(empresaId))
         sWhere.Append(". ")
      End If

      If pessoaId > 0 Then
         sql.Append(" and cp.pessoa_id = ")
         sql.Append(pessoaId.ToString)

         sWhere.Append(minhaSESSAO.TraduzPalavra("Credor", False, False))
         sWhere.Append(": ")
         sWhere.Append(pessoas.RetornaNome(pessoaId))
         sWhere.Append(". ")
      End If

      ' Grouping on both names plus empresa_id yields one summed row per distinct creditor.
      sql.Append(" group by p.nome, e.nome, cp.empresa_id, cp.empresa_id ")

      'vai descobrir o nome da empresa para pegar o logo do relatorio
      DT = consultas.RetornaTabela(sql.ToString(), 0, False)

      ' Without a company filter, the logo comes from the first row's empresa_id. If there are no
      ' rows, or the first creditor is a person (null empresa_id), company 1 is used. Only the
      ' local copy of the ByVal parameter changes.
      If empresaId = 0 Then
         If DT.Rows.Count > 0 AndAlso DT.Rows(0).Item("empresa_id") IsNot DBNull.Value Then
            empresaId = DT.Rows(0).Item("empresa_id")
         Else
            empresaId = 1
         End If
      End If

      stu.DataTable = DT
      stu.Subtitulo = sWhere.ToString
      stu.Logo = empresas.RetornaLogo(empresaId)

      DtContasPagarGrafico = stu


   End Function

   ''' <summary>
   ''' Lists people with unpaid receivables due before today, showing the amount still owed and the
   ''' age of the oldest overdue item. A first query returns gross overdue sums per person. A second
   ''' query sums the payments already made on those same receivables. The payments are subtracted
   ''' in memory, and the list is re-sorted when ordering by value.
   ''' </summary>
   Public Function DtContasReceberEmAtraso(ByVal stuFILTRO As stuFILTRO_CONTA_RECEBER_ATRASO) As DataTable

      Dim consultas As New Consultas(minhaSESSAO)
      Dim database As Galnelia.DBA.IDBConnection = Comum.modPUBLICO.Cria_Database(minhaSESSAO)
      Dim sql As New System.Text.StringBuilder

      ' Wrapping the query in derived table t lets the outer WHERE and ORDER BY use the computed
      ' alias dias.
      sql.Append("select t.* from (")
      sql.Append("select p.id, p.n_folha, p.nome, pc.valor, p.telefone, p.celular, p.email, c.descricao as classificacao, ")

      ' Each dialect branch computes whole days between the oldest overdue due date and today.
      If (minhaSESSAO.TipoBancoDeDados = Galnelia.Comum.TiposBancoDeDados.MSSql) Or (minhaSESSAO.TipoBancoDeDados = Galnelia.Comum.TiposBancoDeDados.Firebird) Then
         sql.Append("datediff(day, pc.vencimento, getdate()) as dias ")
      ElseIf (minhaSESSAO.TipoBancoDeDados = Galnelia.Comum.TiposBancoDeDados.Oracle) Or (minhaSESSAO.TipoBancoDeDados = Galnelia.Comum.TiposBancoDeDados.Interbase) Then
         sql.Append(" (select (to_date(to_char(sysdate, 'dd-MM-yyyy'))) - to_date(to_char(pc.vencimento, 'dd-MM-yyyy')) from dual) as dias ")
      ElseIf (minhaSESSAO.TipoBancoDeDados = Galnelia.Comum.TiposBancoDeDados.PostgreSQL) Then
         sql.Append(" current_date - pc.vencimento as dias ")
      End If

      sql.Append("from pessoas p ")
      sql.Append("inner join classificacoes c on p.classificacao_id = c.id ")

      ' The classification filter is appended to the inner join's ON clause; because the join is
      ' inner, it removes non-matching people just as a WHERE would.
      If stuFILTRO.Classificacao > 0 Then
         sql.Append(" and p.classificacao_id = ")
         sql.Append(stuFILTRO.Classificacao.ToString)
         sql.Append(" ")
      End If

      ' Per person, min(vencimento) is the oldest overdue due date, which dias is measured from,
      ' and sum(valor) is the gross amount before payments.
      sql.Append("inner join	( select cr.pessoa_id, min(cr.vencimento) as vencimento, sum(cr.valor) as valor from contas_receber cr ")

      If stuFILTRO.TipoServicoID > 0 Then

         ' The service-type filter is an inner join, so receivables without a service of that type
         ' drop out of the sum. The product-type join below works the same way, and both must
         ' match when both are set.
         sql.Append(" inner join servicos on servicos.tipo_servico_id =  ")
         sql.Append(stuFILTRO.TipoServicoID.ToString)
         sql.Append(" and servicos.id = cr.servico_id ")

      End If

      If stuFILTRO.TipoProdutoID > 0 Then

         sql.Append(" inner join produtos on produtos.tipo_produto_id =  ")
         sql.Append(stuFILTRO.TipoProdutoID.ToString)
         sql.Append(" and produtos.id = cr.produto_id ")

      End If

      ' Overdue means due strictly before today and not settled; an item due today is not
      ' included.
      sql.Append("where cr.vencimento < ")
      sql.Append(database.DataSQL(Now.Date))
      sql.Append(" and cr.quitado = ")
      sql.Append(database.BooleanSQL(False))

      If stuFILTRO.Servico > 0 Then
         sql.Append(" and cr.servico_id = " & stuFILTRO.Servico.ToString)
      End If

      If stuFILTRO.ProdutoID > 0 Then
         sql.Append(" and cr.produto_id = " & stuFILTRO.ProdutoID.ToString)
      End If

      sql.Append(" group by cr.pessoa_id ) ")
      sql.Append(" pc on pc.pessoa_id = p.id ")

      ' Unless PessoasDesligadas is set, people with estado 3 are excluded; the condition becomes
      ' part of the ON clause of the pc join.
      If (stuFILTRO.PessoasDesligadas = False) Then
         sql.Append(" AND p.estado <> ")
         sql.Append("3")
      End If

      If stuFILTRO.Pessoa > 0 Then
         sql.Append(" and p.id = ")
         sql.Append(stuFILTRO.Pessoa.ToString)
      End If

      sql.Append(") t")

      ' The day filter applies only for DiasAtraso above zero. Maior maps to >= and Menor to <=,
      ' so bounds are inclusive: DiasAtraso 30 with Maior keeps dias of 30 or more.
      If stuFILTRO.DiasAtraso > 0 Then
         sql.Append(" where dias ")
         Select Case stuFILTRO.TipoOperador
            Case TOperadorContasReceber.Igual
               sql.Append(" = ")
            Case TOperadorContasReceber.Maior
               sql.Append(" >= ")
            Case TOperadorContasReceber.Menor
               sql.Append(" <= ")
         End Select
         sql.Append(stuFILTRO.DiasAtraso.ToString)
      End If

      ' This order is final for Matricula and Nome; for ValorEmAtraso it is redone after payments
      ' are subtracted.
      Select Case stuFILTRO.Ordenar

         Case ContasReceberAtrasoOrdem.Matricula
            sql.Append(" order by n_folha ")
         Case ContasReceberAtrasoOrdem.Nome

            sql.Append(" order by nome ")
         Case ContasReceberAtrasoOrdem.ValorEmAtraso
            sql.Append(" order by valor ")
      End Select

      If stuFILTRO.Decrescente Then
         sql.Append(" desc ")
      End If

      'As contas a receber base são os pagamentos de serviço
      Dim DTcontas As DataTable = consultas.RetornaTabela(sql.ToString(), 0, False)

      ' A typed copy is built so valor can be rewritten as a Double after subtracting payments;
      ' dias is kept as text.
      Dim DTvalores As New DataTable

      DTvalores.Columns.Add("id", GetType(Integer))
      DTvalores.Columns.Add("n_folha", GetType(String))
      DTvalores.Columns.Add("nome", GetType(String))
      DTvalores.Columns.Add("valor", GetType(Double))
      DTvalores.Columns.Add("telefone", GetType(String))
      DTvalores.Columns.Add("celular", GetType(String))
      DTvalores.Columns.Add("email", GetType(String))
      DTvalores.Columns.Add("classificacao", GetType(String))
      DTvalores.Columns.Add("dias", GetType(String))

      ' Columns are copied by position, so the order of the Add calls above must match the index
      ' used for each field.
      For Each dr As DataRow In DTcontas.Rows
         Dim DRnova As DataRow = DTvalores.NewRow

         'id
         DRnova.Item(0) = dr("id")
         'matricula
         DRnova.Item(1) = dr("n_folha")
         'nome
         DRnova.Item(2) = dr("nome")

         'saldo
         DRnova.Item(3) = dr("valor")
         'telefone
         DRnova.Item(4) = dr("telefone")
         'celular
         DRnova.Item(5) = dr("celular")
         'email
         DRnova.Item(6) = dr("email")
         'classificacao
         DRnova.Item(7) = dr("classificacao")
         'dias
         DRnova.Item(8) = dr("dias")

         DTvalores.Rows.Add(DRnova)

      Next

      ' Setting Length to 0 empties the builder so it can be reused for the payments query.
      sql.Length = 0

      'Pega os pagamentos realizados porque o valor vai ser o total de todas as diárias menos o que já foi pago
      sql.Append("select cr.pessoa_id, sum(crp.pagto_valor) total_pago ")
      ' The same overdue, unsettled receivables are selected as in the first query, summed per
      ' person over their recorded payments. Service and product filters are repeated as
      ' parameters and subqueries. Classification, person and estado filters are not applied here;
      ' extra people in this result simply match no row in the loop below.
      sql.Append("from contas_receber cr, contas_receber_pagtos crp ")
      sql.Append("where cr.vencimento < ")
      sql.Append(database.DataSQL(Now.Date))
      sql.Append(" and quitado = ")
      sql.Append(database.BooleanSQL(False))
      sql.Append(" and crp.conta_receber_id = cr.id ")

      If stuFILTRO.Servico > 0 Then
         sql.Append(" and cr.servico_id = @servico")
      End If

      If stuFILTRO.ProdutoID > 0 Then
         sql.Append(" and cr.produto_id = @produto")
      End If

      If stuFILTRO.TipoServicoID > 0 Then
         sql.Append(" and cr.servico_id in (select servicos.id from servicos where servicos.tipo_servico_id = @tiposervico) ")
      End If

      If stuFILTRO.TipoProdutoID > 0 Then
         sql.Append(" and cr.produto_id in (select produtos.id from produtos where produtos.tipo_produto_id = @tipoproduto) ")
      End If

      sql.Append(" group by cr.pessoa_id ")

      ' The command must be prepared before parameters are inserted. Each parameter is added under
      ' the same condition that appended its placeholder, so names in the SQL and parameters
      ' always line up.
      consultas.PreparaSelectComando(sql.ToString(), 0)
      If stuFILTRO.Servico > 0 Then consultas.Insere_Parametro("@servico", stuFILTRO.Servico, Galnelia.DBA.TiposCampos.Inteiro)
      If stuFILTRO.ProdutoID > 0 Then consultas.Insere_Parametro("@produto", stuFILTRO.ProdutoID, Galnelia.DBA.TiposCampos.Inteiro)
      If stuFILTRO.TipoServicoID > 0 Then consultas.Insere_Parametro("@tiposervico", stuFILTRO.TipoServicoID, Galnelia.DBA.TiposCampos.Inteiro)
      If stuFILTRO.TipoProdutoID > 0 Then consultas.Insere_Parametro("@tipoproduto", stuFILTRO.TipoProdutoID, Galnelia.DBA.TiposCampos.Inteiro)
      Dim DTpagos As DataTable = consultas.RetornaSelectComando()

      'vai abater do valor a ser pagoo valor j' pago
      For iLoop1 As Integer = 0 To DTvalores.Rows.Count - 1

         For iLoop2 As Integer = 0 To DTpagos.Rows.Count - 1

            If CInt(DTpagos.Rows(iLoop2).Item("pessoa_id")) = CInt(DTvalores.Rows(iLoop1).Item("id")) Then
               'subtrai o valor j' pago
               Dim valor As Double = DTvalores.Rows(iLoop1).Item("valor")
               valor -= CDbl(DTpagos.Rows(iLoop2).Item("total_pago"))

               ' The result is formatted to two decimals and assigned back to the Double column,
               ' which rounds it to cents.
               DTvalores.Rows(iLoop1).Item("valor") = valor.ToString("0.00")
            End If
         Next

      Next

      ' The SQL sorted by gross value, and subtracting payments can change the order. Example: A
      ' owes 500 with 450 paid, B owes 200 with nothing paid; ascending SQL order is B, A, but the
      ' net values 50 and 200 need A first. ToTable returns a new table in the view's sort order.
      If stuFILTRO.Ordenar = ContasReceberAtrasoOrdem.ValorEmAtraso Then

         'sempre reordenar porque depois destes recalculos, não 'h garantias que continue ordenado
         Dim DV = DTvalores.DefaultView

         If stuFILTRO.Decrescente Then
            DTvalores.DefaultView.Sort = "valor desc"
         Else
            DTvalores.DefaultView.Sort = "valor"
         End If

         DtContasReceberEmAtraso = DTvalores.DefaultView.ToTable
      Else
         DtContasReceberEmAtraso = DTvalores
      End If



   End Function


   ''' <summary>
   ''' Lists every payable and receivable entry for a checking account within the period, with a
   ''' running balance. TipoPeriodo 0 uses forecast dates and amounts; any other value uses realized
   ''' values. For receivables, realized means one row per payment made in the period into the
   ''' account. TipoMovimentacao narrows the list to inflows or outflows, and AgruparTipoPagamento
   ''' orders by payment type before date.
   ''' </summary>
   Public Function DtRelFluxoCaixaAnalitico(ByVal TipoPeriodo As Integer, ByVal DataIni As Date, ByVal DataFim As Date,
                                            ByVal ContaCorrenteID As Integer, ByVal TipoMovimentacao As Integer,
                                            ByRef UltimoSaldo As Double?, ByVal UsarBomPara As Boolean, ByVal AgruparTipoPagamento As Boolean) As stuRELATORIO
      '===================================================================================
      '=== Monta a tabela de informações do Relatório de Fluxo de Caixa Analítico ========
      '===================================================================================
      Dim stu As New stuRELATORIO
      Dim DT As DataTable
      Dim sql As New System.Text.StringBuilder
      Dim sHead As New System.Text.StringBuilder
      Dim consultas As New Comum.Consultas(minhaSESSAO)
      Dim empresas As New Empresas(minhaSESSAO, False, False)
      Dim ContaCorrente As New Galnelia.Comum.ContasCorrentes(minhaSESSAO)
      Dim DataAux As Date = Nothing
      Dim Saldo As Double

      ' Wrapping the union in fluxo lets the date-range and movement filters be applied once to
      ' both branches.
      sql.Append("select fluxo.* from (")

      '=== Detalha Contas a Pagar ===
      sql.Append("select ")

      If TipoPeriodo = 0 Then
         sql.Append("cp.previsao_data as data, ")
      Else
         sql.Append("cp.vencimento as data, ")
      End If

      ' The description is the creditor's name followed by " - observation" when an observation
      ' exists. The N'' literals are turned into plain quotes for PostgreSQL at the end.
      sql.Append("case when cp.empresa_id is null then p.nome else e.nome end + case when cp.observacao is null " +
                 "then N'' else N' - ' + cp.observacao end as historico, ")

      sql.Append("u.nome as usuario_nome, ")

      ' A null entrada marks the row as an outflow; the balance loop relies on this to subtract
      ' saida instead of adding entrada.
      sql.Append("null as entrada, ")

      ' In realized mode both union branches add tipo_pagamento and its description under the same
      ' condition, so the branches keep the same column count. Codes 0 to 4 get names, and any
      ' other code becomes "Outro".
      If TipoPeriodo = 0 Then
         sql.Append("cp.previsao_valor as saida ")
      Else
         sql.Append("cp.valor_total as saida ")
         sql.Append(", cp.pagto_tipo as tipo_pagamento, case when cp.pagto_tipo = 0 then 'Dinheiro' " +
              " when cp.pagto_tipo = 1 then 'Cheque' " +
              " when cp.pagto_tipo = 2 then 'Cartão de Crédito' " +
              "when cp.pagto_tipo = 3 then 'Cartão de Débito' " +
              "when cp.pagto_tipo = 4 then 'Transferência Bancária' " +
              "Else 'Outro' End As tipo_pagamento_descricao ")
      End If

      sql.Append("from contas_pagar cp ")
      sql.Append("left join empresas e on cp.empresa_id = e.id ")
      sql.Append("left join pessoas p on cp.pessoa_id = p.id ")
      ' The inner join on usuarios drops entries whose alteracao_usu_id has no matching user.
      sql.Append("join usuarios u on cp.alteracao_usu_id = u.id ")
      ' Payables are restricted to the account here. In forecast mode, the receivables branch
      ' below has no account condition.
      sql.Append("where cp.conta_corrente_id = ")
      sql.Append(ContaCorrenteID.ToString)

      '=== Filtra pelos Lançamentos Realizados ===
      If TipoPeriodo = 1 Then
         ' In realized mode only payables with a recorded valor_total are listed.
         sql.Append(" and cp.valor_total is not null ")
      End If

      sql.Append(" union all ")

      '=== Detalha Contas a Receber ===
      sql.Append("select ")

      ' Forecast receivables are dated by due date; PostgreSQL casts it to date so the time of day
      ' is dropped.
      If TipoPeriodo = 0 Then
         sql.Append(If(minhaSESSAO.TipoBancoDeDados = TiposBancoDeDados.PostgreSQL, "cast(cr.vencimento as date)", "cr.vencimento") & " as data, ")
      Else
         ' With UsarBomPara, a cheque payment that has a bom_para date is dated by that date
         ' instead of its payment date.
         If UsarBomPara Then
            sql.Append("case when (crp.cheque_id is not null and ch.bom_para is not null) then ch.bom_para else " & If(minhaSESSAO.TipoBancoDeDados = TiposBancoDeDados.PostgreSQL, "cast(crp.data as date)", "crp.data") & " end as data, ")
         Else
            sql.Append($"{If(minhaSESSAO.TipoBancoDeDados = TiposBancoDeDados.PostgreSQL, "cast(crp.data as date), ", "crp.data, ")}")
         End If

      End If

      ' The receivable description is the product description when produto_id is set, otherwise
      ' the service description, then the person's name and an optional observation.
      sql.Append(" case when cr.produto_id is null then s.descricao else pr.descricao end + ")
      sql.Append(" N' - ' + p.nome + case when cr.observacao is null then N'' else N' - ' + cr.observacao end as historico, ")

      sql.Append("u.nome as usuario_nome, ")

      ' Forecast inflow is the receivable's value; realized inflow is each payment's value, so one
      ' receivable can produce several rows.
      If TipoPeriodo = 0 Then
         sql.Append("cr.valor as entrada, ")
      Else
         sql.Append("crp.valor as entrada, ")
      End If

      sql.Append("null as saida ")
      If TipoPeriodo = 1 Then
         sql.Append(", crp.pagto_tipo as tipo_pagamento, case when crp.pagto_tipo = 0 then 'Dinheiro' " +
              " when crp.pagto_tipo = 1 then 'Cheque' " +
              " when crp.pagto_tipo = 2 then 'Cartão de Crédito' " +
              "when crp.pagto_tipo = 3 then 'Cartão de Débito' " +
              "when crp.pagto_tipo = 4 then 'Transferência Bancária' " +
              "Else 'Outro' End As tipo_pagamento_descricao ")

      End If
      sql.Append("from contas_receber cr ")

      ' Realized receivables come through an inner join with a derived table of payments. These
      ' are already filtered by effective date range and by account, so receivables with no
      ' payment in range do not appear.
      If TipoPeriodo = 1 Then
         sql.Append("inner join (")
         If UsarBomPara Then
            sql.Append(" Select Case When (crpaux.cheque_id Is Not null And crpaux.bom_para Is Not null) Then crpaux.bom_para Else " &
                       If(minhaSESSAO.TipoBancoDeDados = TiposBancoDeDados.PostgreSQL, "cast(crpaux.pagto_data As Date)", "crpaux.pagto_data") & " End As data, ")
         Else
            sql.Append(" Select pagto_data As data, ")

         End If

         sql.Append(" pagto_valor As valor, cheque_id, conta_receber_id ")

         sql.Append(", pagto_tipo ")

         If UsarBomPara Then
            ' With UsarBomPara the innermost query brings each payment's cheque bom_para. The same
            ' CASE that picks the effective date is then used both for the range test and for the
            ' data column of the crpaux wrapper.
            sql.Append(" from (Select contas_receber_pagtos.*, cheques.bom_para from contas_receber_pagtos ")
            sql.Append(" Left Join cheques On cheques.id = contas_receber_pagtos.cheque_id where")
         Else
            sql.Append(" from contas_receber_pagtos where ")
         End If

         If UsarBomPara Then
            sql.Append(" Case When (cheque_id Is Not null And bom_para Is Not null) Then bom_para Else " &
                       If(minhaSESSAO.TipoBancoDeDados = TiposBancoDeDados.PostgreSQL, "cast(pagto_data As Date)", "pagto_data") & " End >= ")
         Else
            sql.Append(" pagto_data >= ")
         End If

         sql.Append(consultas.DataSQL(DataIni))
         sql.Append(" And ")

         If UsarBomPara Then
            sql.Append(" Case When (cheque_id Is Not null And bom_para Is Not null) Then bom_para Else " &
                       If(minhaSESSAO.TipoBancoDeDados = TiposBancoDeDados.PostgreSQL, "cast(pagto_data As Date)", "pagto_data") & " End <= ")
         Else
            sql.Append(" pagto_data <= ")
         End If

         ' The upper bound is DataFim at 23:59:59, so entries stamped with a time on the last day
         ' are still included.
         sql.Append(consultas.DataSQL(Date.Parse(DataFim & " 23:59:59")))

         ' The account condition lands in the crpaux wrapper's WHERE with UsarBomPara, and is
         ' ANDed onto the inner WHERE otherwise.
         If UsarBomPara Then
            sql.Append(") crpaux ")
            sql.Append(" where ")
         Else
            sql.Append(" and ")
         End If

         sql.Append(" conta_corrente_id = ")
         sql.Append(ContaCorrenteID.ToString)
         sql.Append(") crp on crp.conta_receber_id = cr.id ")

         ' Cheques are joined again as ch because the outer data expression for realized
         ' receivables reads ch.bom_para.
         If UsarBomPara Then
            sql.Append(" left join cheques ch on ch.id = crp.cheque_id ")
         End If

      End If

      ' The inner join on pessoas excludes receivables without a person.
      sql.Append("inner join pessoas p on cr.pessoa_id = p.id ")
      sql.Append("left join servicos s on cr.servico_id = s.id ")
      sql.Append("left join produtos pr on cr.produto_id = pr.id ")
      sql.Append("join usuarios u on cr.alteracao_usu_id = u.id ")
      sql.Append(") fluxo ")
      ' This outer range also bounds payables, whose branch has no date condition of its own.
      sql.Append("where fluxo.data >= ")
      sql.Append(consultas.DataSQL(DataIni))
      sql.Append(" and fluxo.data <= ")
      sql.Append(consultas.DataSQL(Date.Parse(DataFim & " 23:59:59")))

      '=== Filtra pela Movimentação ===
      If TipoMovimentacao = 1 Then
         sql.Append(" and fluxo.entrada is not null ")
      ElseIf TipoMovimentacao = 2 Then
         sql.Append(" and fluxo.saida is not null ")
      End If

      '=== Ordena pela Data ===

      If AgruparTipoPagamento Then
         sql.Append("order by fluxo.tipo_pagamento, fluxo.data ")
      Else
         sql.Append("order by fluxo.data")
      End If

      ' Replacing every N' with ' strips the N prefix from the literals. For example, N' - '
      ' becomes ' - '.
      If minhaSESSAO.TipoBancoDeDados = TiposBancoDeDados.PostgreSQL Then
         sql.Replace("N'", "'")
      End If

      DT = consultas.RetornaTabela(sql.ToString(), 0, False)

      '=== Cria a Coluna Saldo ===
      DT.Columns.Add("saldo", GetType(Double))

      '=== Permite Configurar os Dados da Coluna de Data ===
      DT.Columns("data").ReadOnly = False
      DT.Columns("data").AllowDBNull = True

      '=== Exibe o Saldo de Inicio ===
      Dim DR As DataRow = DT.NewRow
      ' The opening row is dated the day before DataIni, has no inflow or outflow, and is labelled
      ' "Saldo Inicial". In realized mode it gets payment type 255, outside the coded range 0 to
      ' 4.
      DR("data") = DataIni.AddDays(-1)
      DR("historico") = minhaSESSAO.TraduzPalavra("Saldo Inicial", False, False)
      DR("usuario_nome") = String.Empty
      DR("entrada") = DBNull.Value
      DR("saida") = DBNull.Value
      If TipoPeriodo = 1 Then
         DR("tipo_pagamento") = 255
         DR("tipo_pagamento_descricao") = ""
      End If
      ' A caller-supplied UltimoSaldo becomes the opening balance; otherwise it comes from
      ' RetornaSaldoInicialFluxoCaixa for this account and start date.
      If UltimoSaldo.HasValue Then
         'Usa o Último Saldo da Pesquisa de Rodapé
         DR("saldo") = UltimoSaldo
      Else
         'Retorna o Saldo de Inicio de Acordo com a Conta Corrente
         DR("saldo") = RetornaSaldoInicialFluxoCaixa(ContaCorrenteID, DataIni)
      End If

      ' Inserting at index 0 lets the loop start at 1 and always read the previous row's balance.
      DT.Rows.InsertAt(DR, 0)

      '=== Calcula o Saldo ===
      For i As Integer = 1 To DT.Rows.Count - 1
         '=== Pega o saldo anterior ===
         Saldo = DT.Rows(i - 1).Item("saldo")

         '=== Verifica se é uma entrada ou saída de dinheiro ===
         If DT.Rows(i).Item("entrada") Is DBNull.Value Then
            'Valor de Saída
            Saldo -= CDbl(DT.Rows(i).Item("saida"))
         Else
            'Valor de Entrada
            Saldo += CDbl(DT.Rows(i).Item("entrada"))
         End If
         ' Each balance is the previous one plus entrada, or minus saida when entrada is null.
         ' Example: opening 1000, an inflow of 250 gives 1250, then an outflow of 400 gives 850.
         DT.Rows(i).Item("saldo") = Saldo

         '=== Verifica se ja exibiu a data nas linhas anteriores ===
         If DataAux <> CDate(DT.Rows(i).Item("data")) Then
            'Usa a Última Data
            DataAux = DT.Rows(i).Item("data")
         Else
            'Apaga a Data
            DT.Rows(i).Item("data") = DBNull.Value
         End If
      Next

      ' With no data rows the loop never runs, so the opening balance is taken as the closing
      ' balance; otherwise Saldo already holds the last row's balance.
      If DT.Rows.Count = 1 Then
         Saldo = DT.Rows(0).Item("saldo")
      End If

      '=== Monta o Cabeçalho do Relatório ===
      sHead.Append(minhaSESSAO.TraduzPalavra("Período", False, False))
      sHead.Append(" ")
      If TipoPeriodo = 0 Then
         sHead.Append(minhaSESSAO.TraduzPalavra("Previsto", False, False))
      Else
         sHead.Append(minhaSESSAO.TraduzPalavra("Realizado", False, False))
      End If
      sHead.Append(": ")
      sHead.Append(DataIni.ToString("dd/MM/yyyy"))
      sHead.Append(" ")
      sHead.Append(minhaSESSAO.TraduzPalavra("até", False, False).ToLower)
      sHead.Append(" ")
      sHead.Append(DataFim.ToString("dd/MM/yyyy"))
      sHead.Append(". ")

      ' The account description is added to the header only in realized mode.
      If TipoPeriodo <> 0 Then
         'Se o período for realizado, adiciona a conta corrente
         sHead.Append(minhaSESSAO.TraduzPalavra("Conta Corrente", False, False))
         sHead.Append(": ")
         sHead.Append(ContaCorrente.RetornaDescricao(ContaCorrenteID))
         sHead.Append(". ")
      End If

      If TipoMovimentacao > 0 Then
         'Se nao for trazer os dois tipos de lançamentos, adiciona o tipo de movimentação
         sHead.Append(minhaSESSAO.TraduzPalavra("Somente", False, False))
         sHead.Append(" ")
         If TipoMovimentacao = 1 Then
            'Somente Contas a Receber
            sHead.Append(minhaSESSAO.TraduzPalavra("Contas a Receber", False, False))
         ElseIf TipoMovimentacao = 2 Then
            'Somente Contas a Pagar
            sHead.Append(minhaSESSAO.TraduzPalavra("Contas a Pagar", False, False))
         End If
         sHead.Append(". ")
      End If

      stu.DataTable = DT
      ' The logo is always company 1's.
      stu.Logo = empresas.RetornaLogo(1)
      stu.Subtitulo = sHead.ToString
      ' The closing balance is written back to the caller so it can be passed as the opening
      ' balance of a following call.
      UltimoSaldo = Saldo

      DtRelFluxoCaixaAnalitico = stu
   End Function

   ''' <summary>
   ''' Gives one row per date with total inflow and outflow and a running balance, using the same
   ''' forecast or realized choice as the detailed report. Branches are left out instead of filtered
   ''' when TipoMovimentacao restricts the movement. Each branch is pre-aggregated by date, and the
   ''' outer query sums both branches per date.
   ''' </summary>
   Public Function DtRelFluxoCaixaSimples(ByVal TipoPeriodo As Integer, ByVal DataIni As Date, ByVal DataFim As Date,
                                          ByVal ContaCorrenteID As Integer, ByVal TipoMovimentacao As Integer,
                                          ByRef UltimoSaldo As Double?, ByVal UsarBomPara As Boolean) As stuRELATORIO
      '===================================================================================
      '=== Monta a tabela de informações do Relatório de Fluxo de Caixa Simples ==========
      '===================================================================================
      Dim stu As New stuRELATORIO
      Dim DT As DataTable
      Dim sql As New System.Text.StringBuilder
      Dim sHead As New System.Text.StringBuilder
      Dim consultas As New Comum.Consultas(minhaSESSAO)
      Dim empresas As New Empresas(minhaSESSAO, False, False)
      Dim ContaCorrente As New Galnelia.Comum.ContasCorrentes(minhaSESSAO)
      Dim Saldo As Double
      Dim DR As DataRow

      sql.Append("select fluxo.data, ")
      ' When only outflows (2) are requested, entrada is a constant 0.0; when only inflows (1) are
      ' requested, saida is 0.0.
      If TipoMovimentacao = 2 Then
         sql.Append("0.0 as entrada, ")
      Else
         sql.Append("sum(fluxo.entrada) as entrada, ")
      End If
      If TipoMovimentacao = 1 Then
         sql.Append("0.0 as saida ")
      Else
         sql.Append("sum(fluxo.saida) as saida ")
      End If
      sql.Append("from (")

      ' The payables branch is included unless only inflows are requested. The union is written
      ' only for TipoMovimentacao 0, when both branches are present.
      If TipoMovimentacao <> 1 Then
         '=== Detalha Contas a Pagar ===
         sql.Append("select ")

         If TipoPeriodo = 0 Then
            sql.Append("cp.previsao_data as data, ")
         Else
            sql.Append("cp.vencimento as data, ")
         End If

         sql.Append("null as entrada, ")

         If TipoPeriodo = 0 Then
            sql.Append("sum(cp.previsao_valor) as saida ")
         Else
            sql.Append("sum(cp.valor_total) as saida ")
         End If

         sql.Append("from contas_pagar cp ")
         sql.Append("where cp.conta_corrente_id = ")
         sql.Append(ContaCorrenteID.ToString)

         '=== Filtra pelos Lançamentos Realizados ===
         If TipoPeriodo = 1 Then
            sql.Append(" and cp.valor_total is not null ")
         End If
         ' Grouping uses the same column chosen as the date, giving one payables total per day.
         If TipoPeriodo = 0 Then
            sql.Append(" group by cp.previsao_data")
         Else
            sql.Append(" group by cp.vencimento")
         End If
      End If
      If TipoMovimentacao = 0 Then
         sql.Append(" union all ")
      End If


      If TipoMovimentacao <> 2 Then
         '=== Detalha Contas a Receber ===
         If TipoPeriodo = 0 Then
            sql.Append("select cr.vencimento as data, ")
            sql.Append("sum(cr.valor) as entrada, ")
            sql.Append("null as saida ")
            sql.Append("from contas_receber cr group by cr.vencimento ")
         Else
            ' Realized receivables are taken directly from payments into the account, dated by
            ' bom_para for cheques when UsarBomPara is set and by pagto_data otherwise.
            If UsarBomPara Then
               sql.Append("select case when (crp.cheque_id is not null and ch.bom_para is not null) then ch.bom_para else " & If(minhaSESSAO.TipoBancoDeDados = TiposBancoDeDados.PostgreSQL, "cast(crp.pagto_data as date)", "crp.pagto_data") & " end as data, ")
            Else
               sql.Append("select " & If(minhaSESSAO.TipoBancoDeDados = TiposBancoDeDados.PostgreSQL, "cast(crp.pagto_data as date)", "crp.pagto_data") & " as data, ")
            End If
            sql.Append("sum(crp.pagto_valor) as entrada, ")
            sql.Append("null as saida ")
            sql.Append("from contas_receber_pagtos crp ")
            If UsarBomPara Then
               sql.Append(" left join cheques ch on ch.id = crp.cheque_id ")
            End If
            sql.Append("where crp.conta_corrente_id = ")
            sql.Append(ContaCorrenteID.ToString)
            ' With UsarBomPara, grouping also by cheque and bom_para keeps the CASE date
            ' consistent within each group; the outer GROUP BY then merges groups that share an
            ' effective date.
            sql.Append(" group by crp.pagto_data")
            If UsarBomPara Then
               sql.Append(", crp.cheque_id, ch.bom_para")
            End If
         End If
      End If

      ' The outer GROUP BY merges payables and receivables falling on the same date into one row.
      ' The date range uses the same whole-last-day bound as the detailed report.
      sql.Append(") fluxo ")
      sql.Append("where fluxo.data >= ")
      sql.Append(consultas.DataSQL(DataIni))
      sql.Append(" and fluxo.data <= ")
      sql.Append(consultas.DataSQL(Date.Parse(DataFim & " 23:59:59")))
      sql.Append(" group by fluxo.data order by fluxo.data")

      DT = consultas.RetornaTabela(sql.ToString(), 0, False)

      '=== Cria a Coluna Saldo ===
      DT.Columns.Add("saldo", GetType(Double))

      '=== Exibe o Saldo de Inicio ===
      DR = DT.NewRow()
      ' The opening row has zero inflow and outflow, so only its balance matters.
      DR("data") = DataIni.AddDays(-1)
      DR("entrada") = 0
      DR("saida") = 0
      If UltimoSaldo.HasValue Then
         'Usa o Último Saldo da Pesquisa de Rodapé
         DR("saldo") = UltimoSaldo
      Else
         'Retorna o Saldo de Inicio de Acordo com a Conta Corrente
         DR("saldo") = RetornaSaldoInicialFluxoCaixa(ContaCorrenteID, DataIni)
      End If
      DT.Rows.InsertAt(DR, 0)

      '=== Calcula o Saldo ===
      For i As Integer = 1 To DT.Rows.Count - 1
         '=== Pega o saldo anterior ===
         Saldo = DT.Rows(i - 1).Item("saldo")

         '=== Verifica se tem entrada ===
         If Not (DT.Rows(i).Item("entrada") Is DBNull.Value) Then
            Saldo += CDbl(DT.Rows(i).Item("entrada"))
         End If

         '=== Verifica se tem saída ===
         If Not (DT.Rows(i).Item("saida") Is DBNull.Value) Then
            Saldo -= CDbl(DT.Rows(i).Item("saida"))
         End If

         DT.Rows(i).Item("saldo") = Saldo
      Next

      ' With no data rows the opening balance becomes the closing balance returned through
      ' UltimoSaldo.
      If DT.Rows.Count = 1 Then
         Saldo = DT.Rows(0).Item("saldo")
      End If

      '=== Monta o Cabeçalho do Relatório ===
      sHead.Append(minhaSESSAO.TraduzPalavra("Período", False, False))
      sHead.Append(" ")
      If TipoPeriodo = 0 Then
         sHead.Append(minhaSESSAO.TraduzPalavra("Previsto", False, False))
      Else
         sHead.Append(minhaSESSAO.TraduzPalavra("Realizado", False, False))
      End If
      sHead.Append(": ")
      sHead.Append(DataIni.ToString("dd/MM/yyyy"))
      sHead.Append(" ")
      sHead.Append(minhaSESSAO.TraduzPalavra("até", False, False).ToLower)
      sHead.Append(" ")
      sHead.Append(DataFim.ToString("dd/MM/yyyy"))
      sHead.Append(". ")
      If TipoPeriodo <> 0 Then
         'Se o período for realizado, adiciona a conta corrente
         sHead.Append(minhaSESSAO.TraduzPalavra("Conta Corrente", False, False))
         sHead.Append(": ")
         sHead.Append(ContaCorrente.RetornaDescricao(ContaCorrenteID))
         sHead.Append(". ")
      End If
      If TipoMovimentacao > 0 Then
         'Se nao for trazer os dois tipos de lançamentos, adiciona o tipo de movimentação
         sHead.Append(minhaSESSAO.TraduzPalavra("Somente", False, False))
         sHead.Append(" ")
         If TipoMovimentacao = 1 Then
            'Somente Contas a Receber
            sHead.Append(minhaSESSAO.TraduzPalavra("Contas a Receber", False, False))
         ElseIf TipoMovimentacao = 2 Then
            'Somente Contas a Pagar
            sHead.Append(minhaSESSAO.TraduzPalavra("Contas a Pagar", False, False))
         End If
         sHead.Append(". ")
      End If

      stu.DataTable = DT
      stu.Logo = empresas.RetornaLogo(1)
      stu.Subtitulo = sHead.ToString
      ' The closing balance is returned to the caller for use as the next call's opening balance.
      UltimoSaldo = Saldo

      DtRelFluxoCaixaSimples = stu
   End Function

End Class
