' Copies data from an external database, reached through _conexaoExterna, into the current system
' through its business classes, with one private routine per source table: boleto return layouts,
' return history, product types, products, stock, receivables with their payments, payables, and
' equipment consistency pairs. Each routine follows the same pattern: it sets _mensagemProgresso
' and _passoImportacao, reads the whole source table, and walks it from
' RetornarIndicePrimeiraLinhaImportacao(). For every row it raises Progresso, honours _cancelar,
' builds a record, translates source ids through the Localizar...IdBancoBase helpers, and saves.
' Failures are logged with GravaErro and surface as ImportacaoBancoTabelaException, carrying the
' step and the row index.
Imports Galnelia.Comum
Imports Galnelia.Comum.modPUBLICO
Imports Galnelia.DBA

Partial Public Class ImportacaoBanco


#Region "Importação"

    ''' <summary>
    ''' Imports each source layout through SalvarLayout. Required position fields are converted
    ''' directly, while optional ones are copied only when present. The linked return occurrence is
    ''' matched by name, because the source id has no meaning in the destination.
    ''' </summary>
    Private Sub ImportarLayoutsBoletosRetornos()
        Dim boletosLayouts As New BoletosRetornosLayouts(_sessao)
        Dim boletoRetornoLayout As BoletosRetornosLayouts.DadosBoletoRetornoLayout
        Dim indicePosicao As Integer
        ' Reused for the occurrence lookup of each row, and emptied after each use so that queries
        ' from earlier rows don't pile up.
        Dim sbSql As New Text.StringBuilder
        ' Resolves destination occurrence ids by name, for rows that reference an
        ' ocorrencias_retorno record.
        Dim ocorrencias As New OcorrenciasRetorno(_sessao)

        ' Built once per step and sent with every Progresso event raised by the loop below.
        _mensagemProgresso = _sessao.TraduzPalavra("Importando", False, False) & " " &
                             _sessao.TraduzPalavra("layouts de retornos de boletos", False, False).ToLower

        ' Recorded before the Try, so that both catch paths can report which step was running when
        ' the failure happened.
        _passoImportacao = PassosImportacao.LayoutsBoletosRetornos

        ' indicePosicao is declared outside the Try, so the catch blocks can report the failing
        ' row. If the source query itself fails, it is still 0.
        Try
            ' The Using block disposes the table on every exit, including the early Exit Sub taken
            ' on cancellation and a thrown exception.
            Using layoutsBase As DataTable = _conexaoExterna.RetornaTabela("select * from boletos_retornos_layouts", 0)
                ' The starting index comes from RetornarIndicePrimeiraLinhaImportacao(), not from
                ' 0, so a step does not have to begin at the first source row.
                For indicePosicao = RetornarIndicePrimeiraLinhaImportacao() To layoutsBase.Rows.Count - 1
                    Dim layoutBase As DataRow = layoutsBase.Rows(indicePosicao)

                    ' Reports a 1-based position, so the last row reports Count of Count. For
                    ' example, row index 4 of 10 reports 5 of 10.
                    RaiseEvent Progresso(_mensagemProgresso, indicePosicao + 1, layoutsBase.Rows.Count)

                    ' Cancellation ends the step quietly, without an exception. Rows already saved
                    ' stay saved.
                    If _cancelar Then
                        Exit Sub
                    End If

                    ' A fresh structure for each row, so optional fields skipped below keep their
                    ' defaults instead of values from the previous layout.
                    boletoRetornoLayout = New BoletosRetornosLayouts.DadosBoletoRetornoLayout

                    ' These columns are treated as mandatory. A DBNull in any of them makes
                    ' Convert.ToInt32 throw, and the general catch then reports this row.
                    boletoRetornoLayout.Id = Convert.ToInt32(layoutBase.Item("id"))
                    boletoRetornoLayout.LinhaDetalhe = Convert.ToInt32(layoutBase.Item("linha_detalhe"))
                    boletoRetornoLayout.Nome = layoutBase.Item("nome").ToString
                    boletoRetornoLayout.ContaReceberDataFormato = layoutBase.Item("conta_data_formato").ToString
                    boletoRetornoLayout.IdentificacaoDetalhe = layoutBase.Item("identificacao_detalhe").ToString
                    boletoRetornoLayout.IdentificacaoDetalheInicio = Convert.ToInt32(layoutBase.Item("identificacao_detalhe_ini"))
                    boletoRetornoLayout.IdentificacaoDetalheTamanho = Convert.ToInt32(layoutBase.Item("identificacao_detalhe_tam"))
                    boletoRetornoLayout.ContaReceberNumeroInicio = Convert.ToInt32(layoutBase.Item("conta_numero_ini"))
                    boletoRetornoLayout.ContaReceberNumeroTamanho = Convert.ToInt32(layoutBase.Item("conta_numero_tam"))
                    boletoRetornoLayout.ContaReceberNumeroLinha = Convert.ToInt32(layoutBase.Item("conta_numero_linha"))
                    boletoRetornoLayout.ContaReceberDataInicio = Convert.ToInt32(layoutBase.Item("conta_data_ini"))
                    boletoRetornoLayout.ContaReceberDataTamanho = Convert.ToInt32(layoutBase.Item("conta_data_tam"))
                    boletoRetornoLayout.ContaReceberDataLinha = Convert.ToInt32(layoutBase.Item("conta_data_linha"))
                    boletoRetornoLayout.ContaReceberValorInteiroInicio = Convert.ToInt32(layoutBase.Item("conta_valor_int_ini"))
                    boletoRetornoLayout.ContaReceberValorInteiroTamanho = Convert.ToInt32(layoutBase.Item("conta_valor_int_tam"))
                    boletoRetornoLayout.ContaReceberValorInteiroLinha = Convert.ToInt32(layoutBase.Item("conta_valor_int_linha"))
                    boletoRetornoLayout.ContaReceberValorDecimalInicio = Convert.ToInt32(layoutBase.Item("conta_valor_dec_ini"))
                    boletoRetornoLayout.ContaReceberValorDecimalTamanho = Convert.ToInt32(layoutBase.Item("conta_valor_dec_tam"))
                    boletoRetornoLayout.ContaReceberValorDecimalLinha = Convert.ToInt32(layoutBase.Item("conta_valor_dec_linha"))

                    ' Optional positions are copied only when the source holds a value. Otherwise
                    ' the default from New DadosBoletoRetornoLayout is kept.
                    If layoutBase.Item("codigo_ocorrencia_retor_linha") IsNot DBNull.Value Then
                        boletoRetornoLayout.CodigoOcorrenciaRetornoLinha = Convert.ToInt32(layoutBase.Item("codigo_ocorrencia_retor_linha"))
                    End If
                    If layoutBase.Item("detalhamento_ocorrencia_linha") IsNot DBNull.Value Then
                        boletoRetornoLayout.OcorrenciaDetalhamentoLinha = Convert.ToInt32(layoutBase.Item("detalhamento_ocorrencia_linha"))
                    End If
                    If layoutBase.Item("conta_valor_abat_dec_linha") IsNot DBNull.Value Then
                        boletoRetornoLayout.ContaReceberAbatimentoDecimalLinha = Convert.ToInt32(layoutBase.Item("conta_valor_abat_dec_linha"))
                    End If
                    If layoutBase.Item("conta_valor_abat_int_linha") IsNot DBNull.Value Then
                        boletoRetornoLayout.ContaReceberAbatimentoInteiroLinha = Convert.ToInt32(layoutBase.Item("conta_valor_abat_int_linha"))
                    End If

                    If layoutBase.Item("codigo_ocorrencia_retor_ini") IsNot DBNull.Value Then
                        boletoRetornoLayout.CodigoOcorrenciaRetornoInicio = Convert.ToInt32(layoutBase.Item("codigo_ocorrencia_retor_ini"))
                    End If
                    If layoutBase.Item("codigo_ocorrencia_retor_tam") IsNot DBNull.Value Then
                        boletoRetornoLayout.CodigoOcorrenciaRetornoTamanho = Convert.ToInt32(layoutBase.Item("codigo_ocorrencia_retor_tam"))
                    End If
                    If layoutBase.Item("detalhamento_ocorrencia_ini") IsNot DBNull.Value Then
                        boletoRetornoLayout.OcorrenciaDetalhamentoInicio = Convert.ToInt32(layoutBase.Item("detalhamento_ocorrencia_ini"))
                    End If
                    If layoutBase.Item("detalhamento_ocorrencia_tam") IsNot DBNull.Value Then
                        boletoRetornoLayout.OcorrenciaDetalhamentoTamanho = Convert.ToInt32(layoutBase.Item("detalhamento_ocorrencia_tam"))
                    End If
                    If layoutBase.Item("conta_valor_abat_int_ini") IsNot DBNull.Value Then
                        boletoRetornoLayout.ContaReceberAbatimentoInteiroInicio = Convert.ToInt32(layoutBase.Item("conta_valor_abat_int_ini"))
                    End If
                    If layoutBase.Item("conta_valor_abat_int_tam") IsNot DBNull.Value Then
                        boletoRetornoLayout.ContaReceberAbatimentoInteiroTamanho = Convert.ToInt32(layoutBase.Item("conta_valor_abat_int_tam"))
                    End If
                    If layoutBase.Item("conta_valor_abat_dec_ini") IsNot DBNull.Value Then
                        boletoRetornoLayout.ContaReceberAbatimentoDecimalInicio = Convert.ToInt32(layoutBase.Item("conta_valor_abat_dec_ini"))
                    End If
                    If layoutBase.Item("conta_valor_abat_dec_tam") IsNot DBNull.Value Then
                        boletoRetornoLayout.ContaReceberAbatimentoDecimalTamanho = Convert.ToInt32(layoutBase.Item("conta_valor_abat_dec_tam"))
                    End If

                    ' The source stores its own occurrence id, so the name is fetched from the
                    ' source table first and then used as the key in the destination.
                    If layoutBase.Item("ocorrencias_retorno_id") IsNot DBNull.Value Then
                        sbSql.Append("SELECT nome ")
                        sbSql.Append("FROM ocorrencias_retorno ")
                        sbSql.Append("WHERE id = ")
                        sbSql.Append(Convert.ToInt32(layoutBase.Item("ocorrencias_retorno_id")).ToString)
                        Dim dtOcorrencia As DataTable
                        dtOcorrencia = _conexaoExterna.RetornaTabela(sbSql.ToString, 0)
                        ' Rows(0) assumes the source id exists. If it doesn't, an
                        ' IndexOutOfRangeException reaches the general catch and is reported for
                        ' this row.
                        Dim ocorrenciaId As Integer = ocorrencias.RetornarId(dtOcorrencia.Rows(0).Item("nome").ToString)
                        boletoRetornoLayout.OcorrenciaRetornoId = ocorrenciaId
                        ' Clearing happens only here, which is enough because sbSql is appended to
                        ' only inside this block.
                        sbSql.Clear()
                    End If

                    ' Any result other than Sucesso stops the step with a table exception for the
                    ' current row.
                    Dim resultado As BoletosRetornosLayouts.ResultadoGravacaoLayout = boletosLayouts.SalvarLayout(boletoRetornoLayout)
                    If resultado <> BoletosRetornosLayouts.ResultadoGravacaoLayout.Sucesso Then
                        Throw New ImportacaoBancoTabelaException(_passoImportacao, indicePosicao, "boletos_retornos_layouts")
                    End If
                Next
            End Using

        Catch ex1 As ImportacaoBancoTabelaException
            ' Rethrows the exception raised for a rejected layout unchanged, so it is neither
            ' logged nor wrapped a second time by the general catch below.
            Throw
        Catch ex As Exception
            ' Unexpected errors are logged first, then replaced by the step-level exception that
            ' callers handle.
            GravaErro(_sessao, ex)
            Throw New ImportacaoBancoTabelaException(_passoImportacao, indicePosicao, "boletos_retornos_layouts")
        End Try
    End Sub

    ''' <summary>
    ''' Imports boleto return history entries, skipping any that
    ''' ExisteHistoricoBoletoRetornoBancoBase reports as already present, so running this step again
    ''' adds no duplicates.
    ''' </summary>
    Private Sub ImportarHistoricoBoletosRetornos()
        Dim boletosRetornos As New BoletosRetornos(_sessao)
        ' One DadosHistorico instance is reused for all rows. Every field this routine uses is
        ' overwritten before each SalvarHistorico call.
        Dim historico As New BoletosRetornos.DadosHistorico
        Dim indicePosicao As Integer

        _mensagemProgresso = _sessao.TraduzPalavra("Importando", False, False) & " " & _sessao.TraduzPalavra("histórico de retornos de boletos", False, False).ToLower
        _passoImportacao = PassosImportacao.HistoricoBoletosRetornos

        Try
            Using historicosBase As DataTable = _conexaoExterna.RetornaTabela("select * from boletos_retornos_historico", 0)
                For indicePosicao = RetornarIndicePrimeiraLinhaImportacao() To historicosBase.Rows.Count - 1
                    Dim historicoBase As DataRow = historicosBase.Rows(indicePosicao)

                    RaiseEvent Progresso(_mensagemProgresso, indicePosicao + 1, historicosBase.Rows.Count)

                    If _cancelar Then
                        Exit Sub
                    End If

                    ' The existence check gets the whole source row, so the decision is made
                    ' inside that helper and not on a single key here.
                    If Not ExisteHistoricoBoletoRetornoBancoBase(historicoBase) Then
                        ' The source user id is translated to the destination user before it is
                        ' stored.
                        Dim usuarioId As Integer = LocalizarUsuarioIdBancoBase(CInt(historicoBase("usuario_id")))
                        historico.UsuarioId = usuarioId
                        historico.DataHora = Convert.ToDateTime(historicoBase("data_hora"))
                        historico.LocalArquivo = Convert.ToString(historicoBase("local_arquivo"))
                        historico.QuantidadeBoletos = Convert.ToInt32(historicoBase("quantidade_boletos"))
                        historico.QuantidadeQuitacoes = Convert.ToInt32(historicoBase("quantidade_quitacoes"))

                        boletosRetornos.SalvarHistorico(historico)
                    End If
                Next
            End Using

        Catch ex As Exception
            ' This step has no separate catch for ImportacaoBancoTabelaException, because nothing
            ' inside the loop throws it directly.
            GravaErro(_sessao, ex)
            Throw New ImportacaoBancoTabelaException(_passoImportacao, indicePosicao, "boletos_retornos_historico")
        End Try
    End Sub

    ''' <summary>
    ''' Upserts product types keyed on their description. A description already known in the
    ''' destination is altered, and any other is included.
    ''' </summary>
    Private Sub ImportarTiposProdutos()
        Dim tipos_produtos As New TiposProdutos(_sessao)

        Dim tipoProduto As TiposProdutos.stuTIPO_PRODUTO
        Dim indicePosicao As Integer

        _mensagemProgresso = _sessao.TraduzPalavra("Importando", False, False) & " " & _sessao.TraduzPalavra("Tipos de Produtos", False, False).ToLower
        _passoImportacao = PassosImportacao.TiposProdutos

        Try
            Using tiposProdutosBase As DataTable = _conexaoExterna.RetornaTabela("select * from produtos_tipos", 0)
                For indicePosicao = RetornarIndicePrimeiraLinhaImportacao() To tiposProdutosBase.Rows.Count - 1
                    ' Unlike the layout and account steps, this passes the 0-based index, so the
                    ' first row reports 0 of Count and the last reports Count-1.
                    RaiseEvent Progresso(_mensagemProgresso, indicePosicao, tiposProdutosBase.Rows.Count)

                    If _cancelar Then
                        Exit Sub
                    End If

                    Dim tipoProdutoBase As DataRow = tiposProdutosBase.Rows(indicePosicao)

                    tipoProduto = New TiposProdutos.stuTIPO_PRODUTO

                    tipoProduto.Descricao = tipoProdutoBase.Item("descricao").ToString
                    ' RetornaID looks the type up by description. Two source rows with the same
                    ' description both resolve to one destination type, and the second overwrites
                    ' the first.
                    tipoProduto.ID = tipos_produtos.RetornaID(tipoProduto.Descricao)

                    ' An ID above 0 means the description was found. Any other value leads to an
                    ' insert.
                    If tipoProduto.ID > 0 Then
                        tipos_produtos.AlterarTipoProduto(tipoProduto.ID, tipoProduto)
                    Else
                        tipos_produtos.IncluirTipoProduto(tipoProduto)
                    End If
                Next
            End Using

        Catch ex As Exception
            GravaErro(_sessao, ex)
            Throw New ImportacaoBancoTabelaException(_passoImportacao, indicePosicao, "tipos de produtos")
        End Try
    End Sub

    ''' <summary>
    ''' Upserts products keyed on description, not on codigo. Two source products that share a
    ''' description therefore end up as one destination product, and the last one read wins.
    ''' </summary>
    Private Sub ImportarProdutos()
        Dim produtos As New Produtos(_sessao)
        Dim produto As Produtos.stuPRODUTO

        Dim indicePosicao As Integer

        _mensagemProgresso = _sessao.TraduzPalavra("Importando", False, False) & " " & _sessao.TraduzPalavra("Produtos", False, False).ToLower
        _passoImportacao = PassosImportacao.Produtos

        Try
            Using produtoBase As DataTable = _conexaoExterna.RetornaTabela("select * from produtos", 0)
                For indicePosicao = RetornarIndicePrimeiraLinhaImportacao() To produtoBase.Rows.Count - 1
                    ' Passes the 0-based index, in the same way as the product type step.
                    RaiseEvent Progresso(_mensagemProgresso, indicePosicao, produtoBase.Rows.Count)

                    If _cancelar Then
                        Exit Sub
                    End If

                    Dim row As DataRow = produtoBase.Rows(indicePosicao)

                    produto = New Produtos.stuPRODUTO

                    produto.Codigo = row.Item("codigo").ToString
                    produto.Descricao = row.Item("descricao").ToString
                    ' The match is on description only. A product whose description changed in the
                    ' source is inserted as a new product.
                    produto.ID = produtos.RetornaID(produto.Descricao)
                    produto.Valor = row.Item("valor_venda")
                    produto.BloquearAcesso = row.Item("bloquear_acesso")
                    produto.BloquearTolerancia = row.Item("bloquear_tolerancia")
                    produto.EstoqueMinimo = row.Item("qt_minimo")
                    ' The source type id is translated into the destination type id before saving.
                    produto.TipoProdutoID = LocalizarTipoProdutoIdBancoBase(CInt(row.Item("tipo_produto_id")))

                    If produto.ID > 0 Then
                        produtos.AlterarProduto(produto.ID, produto)
                    Else
                        produtos.IncluirProduto(produto)
                    End If
                Next
            End Using

        Catch ex As Exception
            GravaErro(_sessao, ex)
            Throw New ImportacaoBancoTabelaException(_passoImportacao, indicePosicao, "produtos")
        End Try
    End Sub

    ''' <summary>
    ''' Imports stock movements, inserting only those that LocalizarMovimentacao does not already
    ''' find in the destination, so existing movements are not duplicated.
    ''' </summary>
    Private Sub ImportarEstoque()
        Dim estoque As New Estoque(_sessao)
        Dim est As Estoque.stuESTOQUE

        Dim indicePosicao As Integer

        _mensagemProgresso = _sessao.TraduzPalavra("Importando", False, False) & " " & _sessao.TraduzPalavra("Estoque", False, False).ToLower
        _passoImportacao = PassosImportacao.Estoque

        Try
            Using produtoEstoque As DataTable = _conexaoExterna.RetornaTabela("select * from produtos_estoque", 0)
                For indicePosicao = RetornarIndicePrimeiraLinhaImportacao() To produtoEstoque.Rows.Count - 1
                    ' Passes the 0-based index, as the product steps do.
                    RaiseEvent Progresso(_mensagemProgresso, indicePosicao, produtoEstoque.Rows.Count)

                    If _cancelar Then
                        Exit Sub
                    End If

                    Dim row As DataRow = produtoEstoque.Rows(indicePosicao)

                    ' A new structure for each row, so OBS and PessoaID stay at their defaults
                    ' when the source columns are null.
                    est = New Estoque.stuESTOQUE
                    est.Hora = row.Item("hora").ToString
                    est.Data = row.Item("data")
                    est.ValorUnitario = row.Item("valor_unitario")
                    est.Quantidade = row.Item("quantidade")
                    If row.Item("obs") IsNot DBNull.Value Then
                        est.OBS = row.Item("obs").ToString
                    End If
                    ' Product and person ids are translated to destination ids before the
                    ' duplicate check, so the check compares destination values.
                    est.ProdutoID = LocalizarProdutoIdBancoBase(CInt(row.Item("produto_id")))
                    If row.Item("pessoa_id") IsNot DBNull.Value Then
                        est.PessoaID = LocalizarPessoaIdBancoBase(CInt(row.Item("pessoa_id")))
                    End If
                    ' The whole movement is passed to LocalizarMovimentacao, so what counts as a
                    ' duplicate is decided there.
                    If Not estoque.LocalizarMovimentacao(est) Then
                        estoque.IncluirEstoque(est)
                    End If
                Next
            End Using

        Catch ex As Exception
            GravaErro(_sessao, ex)
            Throw New ImportacaoBancoTabelaException(_passoImportacao, indicePosicao, "estoque")
        End Try
    End Sub

    ''' <summary>
    ''' Imports receivables and then, for each one, its payments from contas_receber_pagtos. Each
    ''' payment is attached to the destination receivable just created, and an optional receipt
    ''' number is applied afterwards.
    ''' </summary>
    Private Sub ImportarContasAReceber()
        Dim contasReceber As New ContasReceber(_sessao)
        Dim contaReceber As ContasReceber.stuCONTA_RECEBER
        Dim contasReceberPagtos As New ContasReceberPagamento(_sessao)
        Dim contaReceberPagto As ContasReceberPagamento.stuCONTA_RECEBER_PAGAMENTO
        Dim indicePosicao As Integer
        ' Holds the destination id of the receivable just inserted, and is used as the parent key
        ' of its payments.
        Dim contaPagarId As Object

        _mensagemProgresso = _sessao.TraduzPalavra("Importando", False, False) & " " & _sessao.TraduzPalavra("contas a receber", False, False).ToLower
        _passoImportacao = PassosImportacao.ContasReceber
        Try
            ' The left join brings the boleto's date, value and bank account alongside each
            ' receivable, so LocalizarBoletoIdBancoBase can match the boleto. These columns are
            ' DBNull when no boleto is linked.
            Using contasRecebertable As DataTable = _conexaoExterna.RetornaTabela("select cr.*, b.data as boletodata, b.valor as boletovalor, b.conta_corrente_id, cr.numero_recibo from contas_receber cr left join boletos b on b.id = cr.boleto_id ", 0)
                For indicePosicao = RetornarIndicePrimeiraLinhaImportacao() To contasRecebertable.Rows.Count - 1
                    Dim contasReceberBase As DataRow = contasRecebertable.Rows(indicePosicao)

                    RaiseEvent Progresso(_mensagemProgresso, indicePosicao + 1, contasRecebertable.Rows.Count)

                    If _cancelar Then
                        Exit Sub
                    End If

                    contaReceber = New ContasReceber.stuCONTA_RECEBER

                    If contasReceberBase.Item("servico_id") IsNot DBNull.Value Then
                        contaReceber.ServicoID = LocalizarServicoIdBancoBase(contasReceberBase.Item("servico_id"))
                    End If

                    If contasReceberBase.Item("boleto_id") IsNot DBNull.Value Then
                        ' The source boleto id alone is not used. Its date, bank account and value
                        ' are passed too, for matching in the destination.
                        contaReceber.BoletoID = LocalizarBoletoIdBancoBase(contasReceberBase.Item("boleto_id"),
                                                                           contasReceberBase.Item("boletodata"),
                                                                           contasReceberBase.Item("conta_corrente_id"),
                                                                           contasReceberBase.Item("boletovalor"))
                    End If


                    ' pessoa_id is looked up without a DBNull check, unlike servico_id and
                    ' boleto_id, so this column must hold a value.
                    contaReceber.PessoaID = LocalizarPessoaIdBancoBase(contasReceberBase.Item("pessoa_id"))
                    contaReceber.Vencimento = contasReceberBase.Item("vencimento")
                    contaReceber.Valor = contasReceberBase.Item("valor")
                    If contasReceberBase.Item("observacao") IsNot DBNull.Value Then
                        contaReceber.Observacao = contasReceberBase.Item("observacao").ToString
                    End If
                    contaReceber.Quitado = contasReceberBase.Item("quitado")

                    ' A rejected receivable aborts the step with this row's index. The first catch
                    ' rethrows that exception as is.
                    Dim resultado As ContasReceber.ResultadoGravacaoContaReceber = contasReceber.IncluirContaReceber(contaReceber, False)
                    If resultado <> ContasReceber.ResultadoGravacaoContaReceber.Sucesso Then
                        Throw New ImportacaoBancoTabelaException(_passoImportacao, indicePosicao, "contas_receber")
                    End If

                    ' Takes the highest id in the destination contas_receber table, on the basis
                    ' that the row just inserted by IncluirContaReceber has it. The payments below
                    ' are linked to that id.
                    contaPagarId = _conexao.RetornaTabela("select id from contas_receber order by id desc ", 1).Rows(0).Item("id")

                    ' One payment structure is reused for every payment of this receivable. Each
                    ' field used is reassigned on every pass.
                    contaReceberPagto = New ContasReceberPagamento.stuCONTA_RECEBER_PAGAMENTO

                    ' The source receivable id is converted to an integer before it is
                    ' concatenated, so the query text holds only digits.
                    Using recebimentos As DataTable = _conexaoExterna.RetornaTabela("select * from contas_receber_pagtos where conta_receber_id = " & Convert.ToInt32(contasReceberBase.Item("id")).ToString, 0)
                        For Each contasReceberPagtoBase As DataRow In recebimentos.Rows
                            ' A receivable with no source payments skips this loop and is kept
                            ' with none.
                            contaReceberPagto.PagtoData = contasReceberPagtoBase.Item("pagto_data")
                            contaReceberPagto.PagtoValor = contasReceberPagtoBase.Item("pagto_valor")
                            contaReceberPagto.PagtoTipo = contasReceberPagtoBase.Item("pagto_tipo")
                            contaReceberPagto.ContaCorrenteID = LocalizarContaCorrenteIdBancoBase(contasReceberPagtoBase.Item("conta_corrente_id"))
                            contaReceberPagto.ContaReceberID = contaPagarId
                            contasReceberPagtos.IncluirContaReceberPagamento(contaReceberPagto)
                        Next
                    End Using

                    ' The receipt number is applied after the payments, and only when the source
                    ' provides one.
                    If contasReceberBase.Item("numero_recibo") IsNot DBNull.Value Then
                        AtualizarNumeroRecibo(contasReceber, contasReceberBase.Item("numero_recibo"))
                    End If
                Next
            End Using

        Catch ex1 As ImportacaoBancoTabelaException
            ' Keeps the exception for a rejected receivable intact, instead of logging and
            ' rewrapping it below.
            Throw
        Catch ex As Exception
            GravaErro(_sessao, ex)
            Throw New ImportacaoBancoTabelaException(_passoImportacao, indicePosicao, "contas_receber")
        End Try
    End Sub

    ''' <summary>
    ''' Imports payables one by one through IncluirContaPagar. Optional amounts and references are
    ''' copied only when present, and a rejected record stops the step at that row.
    ''' </summary>
    Private Sub ImportarContasAPagar()
        Dim contasPagar As New ContasPagar(_sessao)
        Dim contaPagar As ContasPagar.stuCONTA_PAGAR

        Dim indicePosicao As Integer

        _mensagemProgresso = _sessao.TraduzPalavra("Importando", False, False) & " " & _sessao.TraduzPalavra("contas a pagar", False, False).ToLower
        _passoImportacao = PassosImportacao.ContasPagar

        Try
            Using contasPagarTable As DataTable = _conexaoExterna.RetornaTabela("select * from contas_pagar", 0)
                For indicePosicao = RetornarIndicePrimeiraLinhaImportacao() To contasPagarTable.Rows.Count - 1
                    Dim contaPagarBase As DataRow = contasPagarTable.Rows(indicePosicao)

                    RaiseEvent Progresso(_mensagemProgresso, indicePosicao + 1, contasPagarTable.Rows.Count)

                    If _cancelar Then
                        Exit Sub
                    End If

                    contaPagar = New ContasPagar.stuCONTA_PAGAR

                    ' Nullable source columns are checked before they are assigned, so their
                    ' fields stay at their defaults when the source has no value.
                    If contaPagarBase.Item("observacao") IsNot DBNull.Value Then
                        contaPagar.Observacao = contaPagarBase.Item("observacao").ToString
                    End If

                    contaPagar.PrevisaoData = contaPagarBase.Item("previsao_data")
                    contaPagar.PrevisaoValor = contaPagarBase.Item("previsao_valor")
                    contaPagar.PagamentoTipo = contaPagarBase.Item("pagto_tipo")

                    ' The total, due date, fine, interest and discount are each optional and
                    ' copied independently.
                    If contaPagarBase.Item("valor_total") IsNot DBNull.Value Then
                        contaPagar.ValorTotal = contaPagarBase.Item("valor_total")
                    End If

                    If contaPagarBase.Item("vencimento") IsNot DBNull.Value Then
                        contaPagar.Vencimento = contaPagarBase.Item("vencimento")
                    End If

                    If contaPagarBase.Item("multa") IsNot DBNull.Value Then
                        contaPagar.Multa = contaPagarBase.Item("multa")
                    End If

                    If contaPagarBase.Item("juros") IsNot DBNull.Value Then
                        contaPagar.Juros = contaPagarBase.Item("juros")
                    End If

                    If contaPagarBase.Item("desconto") IsNot DBNull.Value Then
                        contaPagar.Desconto = contaPagarBase.Item("desconto")
                    End If

                    If contaPagarBase.Item("pessoa_id") IsNot DBNull.Value Then
                        contaPagar.PessoaID = LocalizarPessoaIdBancoBase(contaPagarBase.Item("pessoa_id"))
                    End If

                    If contaPagarBase.Item("empresa_id") IsNot DBNull.Value Then
                        contaPagar.EmpresaID = LocalizarEmpresaIdBancoBase(contaPagarBase.Item("empresa_id"))
                    End If

                    ' The bank account is looked up without a DBNull check, so every source
                    ' payable is expected to have one.
                    contaPagar.ContaCorrenteID = LocalizarContaCorrenteIdBancoBase(contaPagarBase.Item("conta_corrente_id"))

                    ' Any result other than Sucesso aborts the step for this row. The first catch
                    ' rethrows that exception unchanged.
                    Dim resultado As ContasPagar.ResultadoGravacaoContaPagar = contasPagar.IncluirContaPagar(contaPagar)
                    If resultado <> ContasPagar.ResultadoGravacaoContaPagar.Sucesso Then
                        Throw New ImportacaoBancoTabelaException(_passoImportacao, indicePosicao, "contas_pagar")
                    End If
                Next
            End Using

        Catch ex1 As ImportacaoBancoTabelaException
            ' Lets the exception for a rejected payable pass through without a second log entry.
            Throw
        Catch ex As Exception
            GravaErro(_sessao, ex)
            Throw New ImportacaoBancoTabelaException(_passoImportacao, indicePosicao, "contas_pagar")
        End Try
    End Sub

    ''' <summary>
    ''' Rebuilds equipment consistency pairs by translating both source equipment ids and linking
    ''' them with IncluiConsistencia.
    ''' </summary>
    Private Sub ImportarConsistencias()
        Dim equipamentos As New Equipamentos(_sessao)

        _mensagemProgresso = _sessao.TraduzPalavra("Importando", False, False) & " " & _sessao.TraduzPalavra("consistências", False, False).ToLower
        _passoImportacao = PassosImportacao.Consistencias

        Dim indicePosicao As Integer

        Try
            Using historicosBase As DataTable = _conexaoExterna.RetornaTabela("select * from equipamentos_consistencia", 0)
                For indicePosicao = RetornarIndicePrimeiraLinhaImportacao() To historicosBase.Rows.Count - 1
                    Dim historicoBase As DataRow = historicosBase.Rows(indicePosicao)

                    RaiseEvent Progresso(_mensagemProgresso, indicePosicao + 1, historicosBase.Rows.Count)

                    If _cancelar Then
                        Exit Sub
                    End If

                    ' Both ends of the pair are translated through the same equipment lookup, one
                    ' from equipamento_id and one from consistencia_id.
                    Dim equipamentoPrincipalId As Integer = LocalizarEquipamentoIdBancoBase(CInt(historicoBase("equipamento_id")))
                    Dim equipamentoConsistenciaId As Integer = LocalizarEquipamentoIdBancoBase(CInt(historicoBase("consistencia_id")))

                    ' A pair is included only when both lookups return a non-zero id. For example,
                    ' a pair whose second equipment lookup yields 0 is skipped silently, not
                    ' reported.
                    If equipamentoPrincipalId <> 0 AndAlso equipamentoConsistenciaId <> 0 Then
                        equipamentos.IncluiConsistencia(equipamentoPrincipalId, equipamentoConsistenciaId)
                    End If
                Next
            End Using

        Catch ex As Exception
            ' Any failure, including a lookup or an IncluiConsistencia call, is logged and
            ' reported with the current row index.
            GravaErro(_sessao, ex)
            Throw New ImportacaoBancoTabelaException(_passoImportacao, indicePosicao, "equipamentos_consistencia")
        End Try
    End Sub

#End Region

End Class
