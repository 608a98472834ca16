Imports Galnelia.Comum

''' <summary>Cadastros do financeiro pelas classes, como as telas de cadastro as chamam.</summary>
<Collection("BancoFinanceiro")>
Public Class CadastrosFinanceirosTests

    Private ReadOnly _banco As FinanceiroFixture

    Public Sub New(ByVal banco As FinanceiroFixture)
        _banco = banco
    End Sub

    <Fact>
    Public Sub BancoGravaRecusaRepetidoEEmUso()
        Dim bancos As New Bancos(_banco.Sessao)
        ' The description is saved trimmed of its spaces, which is why RetornaID finds the bank by
        ' the trimmed name.
        Assert.Equal(Bancos.ResultadoGravacaoBanco.Concluido, bancos.IncluirBanco(New Bancos.stuBANCO With {.Descricao = " Banco Teste ", .Numero = 341}))
        Dim id As Integer = bancos.RetornaID("Banco Teste")
        Assert.Equal(341, CInt(_banco.Valor("select numero from bancos where id = " & id)))
        ' A repeated description is refused even when no number is given.
        Assert.Equal(Bancos.ResultadoGravacaoBanco.DescricaoJaCadastrada, bancos.IncluirBanco(New Bancos.stuBANCO With {.Descricao = "Banco Teste"}))
        ' A description made only of spaces counts as empty.
        Assert.Equal(Bancos.ResultadoGravacaoBanco.SemDescricao, bancos.IncluirBanco(New Bancos.stuBANCO With {.Descricao = "  "}))

        ' Um cheque no banco impede a exclusão (frmBANCOS).
        Dim cheques As New Cheques(_banco.Sessao)
        ' A cheque drawn on this bank ties the bank to a cheque.
        Dim cheque As New Cheques.stuCHEQUE With {.banco_id = id, .n_cheque = "100", .agencia = "1", .n_conta_corrente = "2", .titular = "Ana", .valor = 50}
        Assert.Equal(Cheques.ResultadoGravacaoCheque.Sucesso, cheques.IncluirCheque(cheque))
        ' Checa_Dados is given id -1, so no stored cheque is treated as the one being edited. A
        ' cheque with the same bank, number, branch and account must then be reported as JaExiste.
        Assert.Equal(Cheques.ResultadoGravacaoCheque.JaExiste, cheques.Checa_Dados(New Cheques.stuCHEQUE With {.id = -1, .banco_id = id, .n_cheque = "100", .agencia = "1", .n_conta_corrente = "2", .titular = "Ana", .valor = 50}, Nothing))
        ' While the cheque exists, the bank cannot be deleted.
        Assert.Equal(Bancos.ResultadoExclusaoBanco.FalhaCampoBancoChequeUtilizado, bancos.ExcluirBanco(id))
        ' The cheque is found by number, bank, branch and account and removed, after which the
        ' bank can be deleted.
        cheques.ExcluirCheque(cheques.RetornaID("100", id, "1", "2"))
        Assert.Equal(Bancos.ResultadoExclusaoBanco.Concluido, bancos.ExcluirBanco(id))
    End Sub

    <Fact>
    Public Sub ContaCorrenteQueGeraBoletosExigeLayoutCadastrado()
        Dim contas As New ContasCorrentes(_banco.Sessao)
        Dim dados As New ContasCorrentes.stuCONTA_CORRENTE With {.Descricao = "Conta Boletos", .GeraBoletos = True, .Agencia = "1234", .NumeroContaCorrente = "5678",
                                                                 .CodCedente = "99", .Carteira = "109", .LayoutBoleto = "Nao Existe", .SaldoInicial = 10.5}
        ' When GeraBoletos is set, LayoutBoleto must name an existing layout; this one does not
        ' exist.
        Assert.Equal(ContasCorrentes.ResultadoGravacaoContaCorrente.SemLayoutBoletoInvalido, contas.IncluirContaCorrente(dados))
        ' With GeraBoletos turned off, the same unknown layout name no longer blocks saving.
        dados.GeraBoletos = False
        Assert.Equal(ContasCorrentes.ResultadoGravacaoContaCorrente.Concluido, contas.IncluirContaCorrente(dados))
        Dim id As Integer = contas.RetornaID("Conta Boletos")
        Dim lida As New ContasCorrentes.stuCONTA_CORRENTE
        Assert.True(contas.LocalizarContaCorrente(id, lida))
        Assert.Equal("5678", lida.NumeroContaCorrente)
        ' The opening balance of 10.5 must be read back unchanged.
        Assert.Equal(10.5, contas.RetornaSaldoInicial(id))
        ' Saving the same description a second time is refused.
        Assert.Equal(ContasCorrentes.ResultadoGravacaoContaCorrente.DescricaoJaCadastrada, contas.IncluirContaCorrente(dados))

        ' Conta com contas a pagar não é excluída (frmCONTAS_CORRENTES).
        Dim pagar As New ContasPagar.stuCONTA_PAGAR With {.EmpresaID = 1, .PrevisaoData = Now.Date, .PrevisaoValor = 80, .ContaCorrenteID = id, .Vencimento = Date.MinValue}
        ' The payable points at this current account. It is what must block the account's deletion
        ' below.
        Assert.Equal(ContasPagar.ResultadoGravacaoContaPagar.Ok, New ContasPagar(_banco.Sessao).IncluirContaPagar(pagar))
        Assert.Equal(ContasCorrentes.ResultadoExclusaoContaCorrente.ExistemContasAPagarAssociadas, contas.ExcluirContaCorrente(id))
    End Sub

    <Fact>
    Public Sub ContaPagarPagaExigeDataECredor()
        Dim contaCorrente As New ContasCorrentes(_banco.Sessao)
        contaCorrente.IncluirContaCorrente(New ContasCorrentes.stuCONTA_CORRENTE With {.Descricao = "Caixa Pagar"})
        Dim cp As New ContasPagar(_banco.Sessao)
        Dim dados As New ContasPagar.stuCONTA_PAGAR With {.PrevisaoData = Now.Date, .PrevisaoValor = 100, .ContaCorrenteID = contaCorrente.RetornaID("Caixa Pagar"), .Vencimento = Date.MinValue, .Observacao = "Luz"}
        ' Without a creditor (EmpresaID), the payable is refused first.
        Assert.Equal(ContasPagar.ResultadoGravacaoContaPagar.CredorInvalido, cp.IncluirContaPagar(dados))
        dados.EmpresaID = 1
        ' With a creditor and a ValorTotal filled in, the test expects DataInvalida.
        dados.ValorTotal = 100
        Assert.Equal(ContasPagar.ResultadoGravacaoContaPagar.DataInvalida, cp.IncluirContaPagar(dados))
        ' With ValorTotal back at zero, the payable is saved as one still to be paid.
        dados.ValorTotal = 0
        Assert.Equal(ContasPagar.ResultadoGravacaoContaPagar.Sucesso, cp.IncluirContaPagar(dados))
        Dim id As Integer = CInt(_banco.Valor("select max(id) from contas_pagar where observacao = 'Luz'"))
        ' A quitar: valor_total nulo (Relatorios.DtContasPagar).
        Assert.True(IsDBNull(_banco.Valor("select valor_total from contas_pagar where id = " & id)))
        Dim lida As New ContasPagar.stuCONTA_PAGAR
        Assert.True(cp.LocalizarContaPagar(id, lida))
        ' A Vencimento of Date.MinValue must survive the round trip unchanged.
        Assert.Equal(Date.MinValue, lida.Vencimento)
        ' Saving stamps the session user's id as the last user to change the record.
        Assert.Equal(_banco.Sessao.DadosUsuario.ID, lida.ControleReg.AlteracaoIDUsuario)
    End Sub

    <Fact>
    Public Sub OcorrenciasRetornoEDetalhamento()
        Dim detalhamentos As New OcorrenciasDetalhamento(_banco.Sessao)
        Dim detalhe As New OcorrenciasDetalhamento.DadosDetalhamento With {.Nome = "Motivos"}
        detalhe.ListaDetalhamentoItens.Add(New OcorrenciasDetalhamento.DadosDetalhamentoItem With {.Codigo = "A1", .Descricao = "Valor divergente"})
        ' The detail list is saved together with its items.
        Assert.Equal(OcorrenciasDetalhamento.ResultadoGravacaoDetalhamento.OK, detalhamentos.Incluir(detalhe))
        Dim idDetalhe As Integer = detalhamentos.RetornarId("Motivos")

        Dim retornos As New OcorrenciasRetorno(_banco.Sessao)
        Dim retorno As New OcorrenciasRetorno.DadosRetorno With {.Nome = "Banco X"}
        ' The return item points at the detail list through DetalhamentoId and carries a boleto
        ' status as its situation.
        retorno.ListaRetornoItens.Add(New OcorrenciasRetorno.DadosRetornoItem With {.Codigo = "03", .Descricao = "Rejeitado", .TipoSituacao = Boletos.TipoStatus.NaoLancado, .DetalhamentoId = idDetalhe})
        Assert.Equal(OcorrenciasRetorno.ResultadoGravacaoOcorrencia.Sucesso, retornos.Incluir(retorno))
        ' A second return table with the same name is refused, even with no items.
        Assert.Equal(OcorrenciasRetorno.ResultadoGravacaoOcorrencia.ExisteNomeCadastrado, retornos.Incluir(New OcorrenciasRetorno.DadosRetorno With {.Nome = "Banco X"}))
        ' Exactly one item must come back, holding the same situation and the same detail id.
        Dim item = retornos.RetornarListaOcorrenciasRetornoItens(retornos.RetornarId("Banco X")).Single
        Assert.Equal(Boletos.TipoStatus.NaoLancado, item.TipoSituacao)
        Assert.Equal(idDetalhe, item.DetalhamentoId)

        ' O detalhamento usado numa tabela de retorno não é excluído.
        Assert.Equal(OcorrenciasDetalhamento.ResultadoExclusaoDetalhamento.RegistroEmUso, detalhamentos.Excluir(idDetalhe))
    End Sub

    <Fact>
    Public Sub NumeroPorExtenso()
        Dim extenso As New NumeroExtenso(_banco.Sessao)
        ' One thousand is written as mil with no um before it, and the cents are spelled out after
        ' the e.
        Assert.Equal("mil duzentos e trinta e quatro reais e cinquenta e seis centavos", extenso.NumeroParaExtenso(1234.56D))
        ' One takes the singular real, and no cents part is added when the cents are zero.
        Assert.Equal("um real", extenso.NumeroParaExtenso(1D))
        ' One cent takes the singular centavo.
        Assert.Equal("cem reais e um centavo", extenso.NumeroParaExtenso(100.01D))
        ' Millions take the plural milhões, and e joins the thousands group that follows.
        Assert.Equal("dois milhões e cem mil reais", extenso.NumeroParaExtenso(2100000D))
    End Sub

End Class
