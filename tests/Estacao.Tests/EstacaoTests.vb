Imports Galnelia.Comum
Imports Galnelia.Estacionamento

''' <summary>
''' The station's jobs (StationWindow: GerarTicket, CalcularValorTicket, btnEFETUAR_PAGAMENTO,
''' ReceberDadosTicketSaida + btnGRAVAR_SAIDA, ListarUltimosLancamentosCaixa) through 002's
''' classes, called as the station calls them.
''' </summary>
<Collection("BancoEstacao")>
Public Class EstacaoTests

    Private ReadOnly _banco As BancoEstacaoFixture
    Private ReadOnly _ticket As Tickets

    Public Sub New(banco As BancoEstacaoFixture)
        _banco = banco
        _ticket = New Tickets(banco.Sessao, False)
    End Sub

    ''' <summary>GerarTicket: the entry, its ID read back, then its number.</summary>
    Private Function GerarTicket() As Tickets.stuTICKET
        Dim dadosTicket As New Tickets.stuTICKET With {.EntradaDataHora = Now, .EntradaUsuarioID = 1, .EntradaEstacaoID = _banco.DadosEstacao.ID,
                                                       .EntradaConfirmado = True, .Estado = Tickets.TipoEstadoTicket.Aberto, .TipoVeiculoID = _banco.TipoVeiculoID}
        Assert.Equal(Tickets.ResultadoGravacaoTicket.OK, _ticket.IncluirTicket(dadosTicket))
        dadosTicket.ID = _ticket.RetornarUltimoId(_banco.DadosEstacao.ID)
        dadosTicket.NIdentificador = _ticket.CriaNIdentificador(dadosTicket.ID)
        _ticket.AtualizaNIdentificador(dadosTicket.ID, dadosTicket.NIdentificador)
        Return dadosTicket
    End Function

    Private Function Pagar(ticketId As Integer, valor As Double) As Tickets.ResultadoGravacaoTicket
        Return _ticket.SalvarPagamentoTicket(ticketId, 0, _banco.DadosEstacao.ID, valor, "Tabela de teste", 0, "", valor, Tickets.TipoPagamento.Dinheiro, "", Now, "")
    End Function

    <Fact>
    Public Sub EntradaGravaTicketAbertoComNumero()
        Dim gerado = GerarTicket()

        Dim lido As New Tickets.stuTICKET
        Assert.False(String.IsNullOrEmpty(gerado.NIdentificador))
        Assert.True(_ticket.LocalizarTicket(gerado.NIdentificador, lido))
        Assert.Equal(gerado.ID, lido.ID)
        Assert.Equal(Tickets.TipoEstadoTicket.Aberto, lido.Estado)
    End Sub

    <Fact>
    Public Sub TarifaDoTicketVemDaTabelaDoTipoDeVeiculo()
        Dim tabelas As New TabelaPrecos(_banco.Sessao)
        tabelas.IncluirTabelaDePreco(New TabelaPrecos.stuTABELA_PRECOS With {.Descricao = "Tabela de teste", .Inicio = 0, .Fim = 1440,
            .Segunda = True, .Terca = True, .Quarta = True, .Quinta = True, .Sexta = True, .Sabado = True, .Domingo = True, .Feriado = True,
            .BasearEm = TabelaPrecos.BasearEm.HoraEntrada})
        Dim tabelaId As Integer = tabelas.RetornaID("Tabela de teste")
        tabelas.IncluiTabelaPrecoTipoVeiculo(tabelaId, _banco.TipoVeiculoID)
        Assert.Equal(TabelaPrecosItens.ResultadoGravacaoItensTabelaPrecos.OK, New TabelaPrecosItens(_banco.Sessao).SalvarItemTabela(
            New TabelaPrecosItens.stuTABELAITENS With {.TabelaPrecosID = tabelaId, .De = "00:00", .Ate = "23:59", .TipoValor = TabelaPrecosItens.TipoValorFaixa.Exato, .Valor = 12.5}))

        Dim tarifa = tabelas.CalcularTarifaTicket(New TabelaPrecos.stuDadosCalculoTarifa With {.TipoVeiculoId = _banco.TipoVeiculoID,
            .EntradaDataHora = Now.AddHours(-2), .SaidaDataHora = Now, .CobrancaDataHora = Now})

        Assert.False(tarifa.NaoTemTabelaTarifa Or tarifa.HouveErro)
        Assert.Equal("Tabela de teste", tarifa.TabelaPrecoDescricao)
        Assert.Equal(12.5, tarifa.ValorPagar)
    End Sub

    <Fact>
    Public Sub PagamentoDeixaTicketPagoComValorEEstacao()
        Dim gerado = GerarTicket()

        Assert.Equal(Tickets.ResultadoGravacaoTicket.OK, Pagar(gerado.ID, 10.5))

        Dim lido As New Tickets.stuTICKET
        Assert.True(_ticket.LocalizarTicket(gerado.ID, lido))
        Assert.Equal(Tickets.TipoEstadoTicket.Pago, lido.Estado)
        Assert.Equal(10.5, lido.PagtoValor)
        Assert.Equal(_banco.DadosEstacao.ID, lido.PagtoEstacaoID)
    End Sub

    <Fact>
    Public Sub SaidaSoDentroDaToleranciaAposPagamento()
        Dim gerado = GerarTicket()
        Pagar(gerado.ID, 5)
        Dim lido As New Tickets.stuTICKET
        _ticket.LocalizarTicket(gerado.ID, lido)

        Assert.False(_ticket.ExpirouToleranciaParaSaidaAposPagamento(lido, 15))
        Assert.True(_ticket.ExpirouToleranciaParaSaidaAposPagamento(New Tickets.stuTICKET With {.PagtoDataHora = Now.AddMinutes(-17)}, 15))

        Assert.Equal(Tickets.ResultadoGravacaoTicket.OK, _ticket.SalvarSaidaTicket(gerado.ID, 0, _banco.DadosEstacao.ID))
        _ticket.LocalizarTicket(gerado.ID, lido)
        Assert.Equal(Tickets.TipoEstadoTicket.Concluido, lido.Estado)
    End Sub

    <Fact>
    Public Sub SaldoDoCaixaSomaAberturaEPagamentos()
        Dim caixas As New Caixas(_banco.Sessao)
        Assert.Equal(Caixas.ResultadoGravacaoCaixas.Sucesso, caixas.IncluirCaixa(New Caixas.stuCAIXA With {.DataHora = Now, .Valor = 100,
            .TipoOrigem = Caixas.TiposDeOrigemCaixas.MANUAL, .EstacaoID = _banco.DadosEstacao.ID, .UsuarioID = 1}))

        Pagar(GerarTicket().ID, 10.5)

        Assert.False(caixas.CaixaEstaFechado(_banco.DadosEstacao.ID))
        Assert.Equal(110.5, caixas.CalcularSaldoAtual(_banco.DadosEstacao.ID), 2)
    End Sub

End Class
