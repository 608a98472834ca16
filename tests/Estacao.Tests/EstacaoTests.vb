Imports Galnelia.Comum
Imports Galnelia.Estacionamento

''' <summary>
''' The station's jobs (StationWindow: GerarTicket + ImprimirTicket, CalcularValorTicket, btnEFETUAR_PAGAMENTO + RevalidarTicket,
''' ReceberDadosTicketSaida + btnGRAVAR_SAIDA, ListarUltimosLancamentosCaixa + GerarRelatorio) through 002's
''' classes, called as the station calls them.
''' </summary>
<Collection("BancoEstacao")>
Public Class EstacaoTests

    ''' <summary>
    ''' Collection fixture of "BancoEstacao". Every test of the class reads the same session,
    ''' station and vehicle type from it, and nothing here deletes rows, so each test's data stays
    ''' in the database for the tests that follow.
    ''' </summary>
    Private ReadOnly _banco As BancoEstacaoFixture
    ''' <summary>
    ''' xUnit builds a new class instance for each test, so each test gets its own Tickets, all on
    ''' the fixture's one session.
    ''' </summary>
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
        ' The insert leaves the struct without an ID, so the ID is read back as the station's
        ' latest one. Only then can the number be derived from it and stored. Another insert for
        ' the same station in between would hand back the wrong ID.
        dadosTicket.ID = _ticket.RetornarUltimoId(_banco.DadosEstacao.ID)
        dadosTicket.NIdentificador = _ticket.CriaNIdentificador(dadosTicket.ID)
        ' Until this update, the number exists only in the returned struct. The update writes it
        ' to the ticket row, which is what the lookup by number later finds.
        _ticket.AtualizaNIdentificador(dadosTicket.ID, dadosTicket.NIdentificador)
        Return dadosTicket
    End Function

    ''' <summary>
    ''' Cash payment of the whole value, with valor passed in both amount positions and the other
    ''' arguments zero or empty. The result is returned unchecked, so each test decides whether to
    ''' assert it.
    ''' </summary>
    Private Function Pagar(ticketId As Integer, valor As Double) As Tickets.ResultadoGravacaoTicket
        Return _ticket.SalvarPagamentoTicket(ticketId, 0, _banco.DadosEstacao.ID, valor, "Tabela de teste", 0, "", valor, Tickets.TipoPagamento.Dinheiro, "", Now, "")
    End Function

    <Fact>
    Public Sub EntradaGravaTicketAbertoComNumero()
        Dim gerado = GerarTicket()

        Dim lido As New Tickets.stuTICKET
        ' An empty number would make the lookup below meaningless, so it is checked first.
        ' LocalizarTicket takes the number here and the integer ID in the other tests.
        Assert.False(String.IsNullOrEmpty(gerado.NIdentificador))
        Assert.True(_ticket.LocalizarTicket(gerado.NIdentificador, lido))
        Assert.Equal(gerado.ID, lido.ID)
        Assert.Equal(Tickets.TipoEstadoTicket.Aberto, lido.Estado)

        ' ImprimirTicket: the entry layout goes to the thermal printer with the ticket's number.
        Assert.Equal("", New ImpressaoTicket(_banco.Sessao).ImprimirTicket(gerado))
        ' A successful print returns an empty string, and the layout lands in
        ' impressora_termica.txt in the application folder. The folder's trailing backslash is
        ' trimmed before Path.Combine.
        Assert.Contains(gerado.NIdentificador, IO.File.ReadAllText(IO.Path.Combine(_banco.CaminhoApp.TrimEnd("\"c), "impressora_termica.txt")))
    End Sub

    <Fact>
    Public Sub TarifaDoTicketVemDaTabelaDoTipoDeVeiculo()
        ' The table as the main program registers it (IncluirTabelaDePreco passes basear_em as an
        ' untyped enum, which Galnelia.DBA does not yet convert for PostgreSQL).
        Dim db = modPUBLICO.Cria_Database(_banco.Sessao)
        ' Inicia_Insert opens a row for tabela_precos, each Insere_Campo adds one typed column,
        ' and Atualiza writes the row.
        db.Inicia_Insert("tabela_precos")
        db.Insere_Campo("descricao", "Tabela de teste", Galnelia.DBA.TiposCampos.Texto)
        For Each campo In {"inicio", "fim", "basear_em", "tolerancia", "valor_maximo"}
            ' Every integer column gets 0 except fim, which gets 1440, and basear_em, which gets
            ' the HoraEntrada value as a plain Integer.
            db.Insere_Campo(campo, If(campo = "fim", 1440, If(campo = "basear_em", CInt(TabelaPrecos.BasearEm.HoraEntrada), 0)), Galnelia.DBA.TiposCampos.Inteiro)
        Next
        For Each campo In {"desativado", "reinicia_diaria", "reiniciar_tarifa_meia_noite", "seg", "ter", "qua", "qui", "sex", "sab", "dom", "fer"}
            ' campo.Length = 3 is True only for the three-letter day columns seg through dom and
            ' fer, so the table applies on every day. Desativado, reinicia_diaria and
            ' reiniciar_tarifa_meia_noite get False.
            db.Insere_Campo(campo, campo.Length = 3, Galnelia.DBA.TiposCampos.Booleano)
        Next
        db.Atualiza()
        Dim tabelas As New TabelaPrecos(_banco.Sessao)
        ' The table is found by its description and then linked to the fixture's vehicle type, the
        ' key CalcularTarifaTicket is given below.
        Dim tabelaId As Integer = tabelas.RetornaID("Tabela de teste")
        tabelas.IncluiTabelaPrecoTipoVeiculo(tabelaId, _banco.TipoVeiculoID)
        ' One exact-value band from 00:00 to 23:59 covers the whole day, so a two-hour stay falls
        ' in it and costs 12.5.
        Assert.Equal(TabelaPrecosItens.ResultadoGravacaoItensTabelaPrecos.OK, New TabelaPrecosItens(_banco.Sessao).SalvarItemTabela(
            New TabelaPrecosItens.stuTABELAITENS With {.TabelaPrecosID = tabelaId, .De = "00:00", .Ate = "23:59", .TipoValor = TabelaPrecosItens.TipoValorFaixa.Exato, .Valor = 12.5}))

        ' Entry is two hours before now, and exit and charge time are now.
        Dim tarifa = tabelas.CalcularTarifaTicket(New TabelaPrecos.stuDadosCalculoTarifa With {.TipoVeiculoId = _banco.TipoVeiculoID,
            .EntradaDataHora = Now.AddHours(-2), .SaidaDataHora = Now, .CobrancaDataHora = Now})

        ' Or evaluates both flags, and both must be False for the fare to count.
        Assert.False(tarifa.NaoTemTabelaTarifa Or tarifa.HouveErro)
        Assert.Equal("Tabela de teste", tarifa.TabelaPrecoDescricao)
        Assert.Equal(12.5, tarifa.ValorPagar)
    End Sub

    <Fact>
    Public Sub PagamentoDeixaTicketPagoComValorEEstacao()
        Dim gerado = GerarTicket()

        ' Paying records the state, the value and the paying station on the ticket, all read back
        ' below by ID.
        Assert.Equal(Tickets.ResultadoGravacaoTicket.OK, Pagar(gerado.ID, 10.5))

        Dim lido As New Tickets.stuTICKET
        Assert.True(_ticket.LocalizarTicket(gerado.ID, lido))
        Assert.Equal(Tickets.TipoEstadoTicket.Pago, lido.Estado)
        Assert.Equal(10.5, lido.PagtoValor)
        Assert.Equal(_banco.DadosEstacao.ID, lido.PagtoEstacaoID)

        ' RevalidarTicket: the fine of a paid ticket is a new payment whose cash entry is marked as the fine.
        Dim multa As String = _banco.Sessao.TraduzPalavra("Multa Revalidação de Ticket", False, False)
        ' A second payment of 7 on the already paid ticket, with the translated fine text as its
        ' description.
        Assert.Equal(Tickets.ResultadoGravacaoTicket.OK, _ticket.SalvarPagamentoTicket(gerado.ID, 0, _banco.DadosEstacao.ID, 7, multa, 0, "", 7, Tickets.TipoPagamento.Dinheiro, "", Now, ""))
        ' The first payment was 10.5, so valor = 7 singles out the fine's cash entry, whose obs
        ' holds the text passed.
        Assert.Equal(multa, modPUBLICO.Cria_Database(_banco.Sessao).RetornaTabela("select obs from lancamentos_caixas where ticket_id = " & gerado.ID & " and valor = 7").Rows(0)(0).ToString)
    End Sub

    <Fact>
    Public Sub SaidaSoDentroDaToleranciaAposPagamento()
        Dim gerado = GerarTicket()
        ' The result is left unchecked. The reload below fills PagtoDataHora for the tolerance
        ' check.
        Pagar(gerado.ID, 5)
        Dim lido As New Tickets.stuTICKET
        _ticket.LocalizarTicket(gerado.ID, lido)

        ' The ticket was paid a moment ago, well inside the tolerance of 15.
        Assert.False(_ticket.ExpirouToleranciaParaSaidaAposPagamento(lido, 15))
        ' A bare struct paid 17 minutes ago is 2 past the tolerance of 15, so it counts as
        ' expired.
        Assert.True(_ticket.ExpirouToleranciaParaSaidaAposPagamento(New Tickets.stuTICKET With {.PagtoDataHora = Now.AddMinutes(-17)}, 15))

        ' An exit after payment closes the ticket as Concluido.
        Assert.Equal(Tickets.ResultadoGravacaoTicket.OK, _ticket.SalvarSaidaTicket(gerado.ID, 0, _banco.DadosEstacao.ID))
        _ticket.LocalizarTicket(gerado.ID, lido)
        Assert.Equal(Tickets.TipoEstadoTicket.Concluido, lido.Estado)
    End Sub

    <Fact>
    Public Sub SaldoDoCaixaSomaAberturaEPagamentos()
        Dim caixas As New Caixas(_banco.Sessao)
        ' The fresh manual opening of 100 starts a new window for this station. Payments other
        ' tests made here earlier fall before it, which the exact totals below require.
        Assert.Equal(Caixas.ResultadoGravacaoCaixas.Sucesso, caixas.IncluirCaixa(New Caixas.stuCAIXA With {.DataHora = Now, .Valor = 100,
            .TipoOrigem = Caixas.TiposDeOrigemCaixas.MANUAL, .EstacaoID = _banco.DadosEstacao.ID, .UsuarioID = 1}))

        Pagar(GerarTicket().ID, 10.5)

        Assert.False(caixas.CaixaEstaFechado(_banco.DadosEstacao.ID))
        ' The opening of 100 plus the payment of 10.5 gives 110.5, compared to 2 decimal places.
        Assert.Equal(110.5, caixas.CalcularSaldoAtual(_banco.DadosEstacao.ID), 2)

        ' GerarRelatorio: the movements since the last opening.
        Dim rel = New Relatorios(_banco.Sessao).DtRelMovimentacaoDeCaixas(New Relatorios.FiltrosRelMovimentacoesCaixas With {.EstacaoId = _banco.DadosEstacao.ID, .DesdeUltimaAberturaCaixa = True}, 0)
        ' DataTable.Compute sums the valor column of the report rows, the opening and the payment,
        ' to the same 110.5.
        Assert.Equal(110.5, CDbl(rel.DataTable.Compute("sum(valor)", "")), 2)
    End Sub

    ''' <summary>
    ''' The messages label: the unread count (the timer), the oldest unread one marked read when
    ''' opened, and the reply (CreateMessageWindow) counted for its addressee.
    ''' </summary>
    <Fact>
    Public Sub MensagemContadaLidaERespondida()
        Dim mensagens As New UsuariosMensagens(_banco.Sessao)
        ' Sender and addressee are both user 1, so the message is pending for user 1.
        Dim resposta As New UsuariosMensagens.stUsuarioMensagem With {.RemetenteID = 1, .DestinoID = 1, .Data = Now, .Assunto = "RE: teste", .Texto = "ok"}
        Assert.Equal(UsuariosMensagens.ResultadoGravacaoMensagem.GravadoComSucesso, mensagens.IncluirMensagem(resposta))
        ' A count of exactly 1 requires user 1 to have no other unread message in the shared
        ' database.
        Assert.Equal(1, mensagens.QuantidadeMensagensPendentes(1))

        ' RetornaUltimoID gives the row just inserted, which is the one marked read.
        mensagens.MarcarLido(modPUBLICO.Cria_Database(_banco.Sessao).RetornaUltimoID("usuarios_mensagens"))
        Assert.Equal(0, mensagens.QuantidadeMensagensPendentes(1))
        resposta.Assunto = ""
        ' The same struct with an empty subject is refused with AssuntoNaoInformado.
        Assert.Equal(UsuariosMensagens.ResultadoGravacaoMensagem.AssuntoNaoInformado, mensagens.IncluirMensagem(resposta))
    End Sub

End Class
