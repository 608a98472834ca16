Imports Galnelia.Comum
Imports Galnelia.DBA
Imports Galnelia.Estacionamento

Public Class WpfPartsTests
    Implements IClassFixture(Of BancoWpfFixture)

    Private ReadOnly _banco As BancoWpfFixture

    Public Sub New(ByVal banco As BancoWpfFixture)
        _banco = banco
    End Sub

    ''' <summary>
    ''' 005 (AccessViewerWindow): Loaded starts from the newest event; each tick asks
    ''' RelatoriosAcompanhamentos for the newer events of the chosen equipment and shows the first
    ''' row (type, name, classification, equipment, time) and the notice for it.
    ''' </summary>
    <Fact>
    Public Sub VisualizadorMostraOAcessoNovoDoEquipamentoEscolhido()
        Dim db = modPUBLICO.Cria_Database(_banco.CriarSessao())
        Dim portaria = Incluir(db, "equipamentos", {"codigo", "01", "descricao", "Portaria"})
        Dim garagem = Incluir(db, "equipamentos", {"codigo", "02", "descricao", "Garagem"})
        Dim mensalista = Incluir(db, "classificacoes", {"descricao", "Mensalista"})
        Dim ana = Incluir(db, "pessoas", {"nome", "Ana", "classificacao_id", mensalista})

        ' The accesses are written by the server's session, which has a user.
        Dim servidor = _banco.CriarSessao()
        servidor.DadosUsuario = New Usuarios.stuUSUARIOS With {.ID = 1}
        Dim eventos As New EventosRegistrosEstacionamento(servidor, True)
        Dim acesso = Sub(tipo As EventosRegistrosEstacionamento.TipoRegistro, equipamento As Integer, pessoa As Integer)
                         eventos.IncluirRegistro(New EventosRegistrosEstacionamento.stuREGISTRO With {
                             .Data = Today, .Hora = 8 * 3600 + 5, .Descricao = tipo.ToString, .Tipo = tipo,
                             .EquipamentoID = equipamento, .PessoaID = pessoa, .NIdentificador = "77"})
                     End Sub
        acesso(EventosRegistrosEstacionamento.TipoRegistro.AcessoEntrada, portaria, ana)

        ' winVISU_ACESSOS_Loaded
        Dim sessao = _banco.CriarSessao()
        Dim acompanhamentos As New RelatoriosAcompanhamentos(sessao)
        Dim filtro As New RelatoriosAcompanhamentos.FiltroAcompanhamentos
        filtro.ultimoAcesso = New Consultas(sessao).RetornaTabela("select id from eventos_registros order by id desc", 1, False).Rows(0)("id")
        Dim avisos As New List(Of Integer)
        AddHandler acompanhamentos.GerarAviso, Sub(id) avisos.Add(id)

        acesso(EventosRegistrosEstacionamento.TipoRegistro.AcessoSaida, portaria, ana)
        acesso(EventosRegistrosEstacionamento.TipoRegistro.AcessoEntrada, garagem, 0)

        ' VerificaEventosRegistros with only the first equipment chosen, every classification.
        filtro.equipamentos = New List(Of Integer) From {portaria}
        filtro.classificacoes = New List(Of Integer)
        Dim linhas = acompanhamentos.RetornarDatatableAcompanhamentos(filtro, True)

        Assert.Equal(1, linhas.Rows.Count)
        Dim linha = linhas.Rows(0)
        Assert.Equal(EventosRegistrosEstacionamento.TipoRegistro.AcessoSaida, CType(CByte(linha("tipo")), EventosRegistrosEstacionamento.TipoRegistro))
        Assert.Equal("Ana", linha("nome").ToString)
        Assert.Equal("Mensalista", linha("classificacao").ToString)
        Assert.Equal("Portaria", linha("equipamento").ToString)
        Assert.Equal("77", linha("n_identificador").ToString)
        Assert.Equal("08:00:05", modPUBLICO.HoraSegundos(CInt(linha("hora"))))
        Assert.Contains(CInt(linha("id")), avisos)
    End Sub

    ''' <summary>
    ''' 008 (frmPRINCIPAL) on its station, the Estacao of Autoatendimento.exe.config that
    ''' IniciarPrograma looks up by name: btnEFETUAR_PAGAMENTO sends the ticket's total
    ''' (CalcularValorTicket) in cents to the TEF client through PagamentoCartao. The stand-in
    ''' declines (the kiosk shows an error); set to approve, the payment is confirmed (CNF) after the
    ''' card slip is printed, PagamentoCompleto leaves the ticket paid with a cash entry on the
    ''' station, and the receipt (ImprimirReciboPagamento) names the station.
    ''' </summary>
    <Fact>
    Public Sub PagamentoComCartaoRecusadoEAprovado()
        Dim cultura = Threading.Thread.CurrentThread.CurrentCulture
        Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("pt-BR")
        Dim tef As New TefDial.ClienteTefDial(PagamentoCartao.Constantes.PASTA_TEF)
        tef.Iniciar()
        Try
            Dim sessao = _banco.CriarSessao()
            sessao.DadosUsuario = New Usuarios.stuUSUARIOS With {.ID = 1}
            Incluir(modPUBLICO.Cria_Database(sessao), "estacoes", {"nome", "Totem 1", "controla_caixa", True})
            Dim estacao As New Estacoes.stuESTACAO
            Assert.True(New Estacoes(sessao).LocalizarEstacao("Totem 1", estacao))
            Dim tickets As New Tickets(sessao)
            Dim ticket As New Tickets.stuTICKET With {.NIdentificador = "1001", .EntradaDataHora = Now.AddHours(-1), .EntradaUsuarioID = 1,
                                                      .EntradaConfirmado = True, .Estado = Tickets.TipoEstadoTicket.Aberto}
            Assert.Equal(Tickets.ResultadoGravacaoTicket.OK, tickets.IncluirTicket(ticket))
            Assert.True(tickets.LocalizarTicket("1001", ticket))

            ' CalcularValorTicket with a fare of 12,50 (no taxes registered), then the button.
            Dim imposto = modPUBLICO.AcertaSeparador(New Impostos(sessao).CalcularImpostos(12.5))
            Dim total = modPUBLICO.AcertaSeparador(12.5 + CDbl(imposto))
            Dim clique = Function() New PagamentoCartao.DadosPagamento With {.Valor = total.Replace(",", ""),
                .Identificacao = Convert.ToInt64(ticket.NIdentificador), .Pagamento = PagamentoCartao.TipoPagamento.Credito}
            Assert.Equal("1250", clique().Valor)
            Dim pagamento As New PagamentoCartao(sessao)
            Assert.Equal(PagamentoCartao.ResultadoDoPagamento.Erro, pagamento.EfetuarComunicacao(clique()))

            tef.Aprovar = True
            Assert.Equal(PagamentoCartao.ResultadoDoPagamento.OK, pagamento.EfetuarComunicacao(clique()))
            Dim impresso = Function() IO.File.ReadAllText(IO.Path.Combine(_banco.CaminhoApp.TrimEnd("\"c), "impressora_termica.txt"))
            Assert.Matches("VALOR: 12[.,]50", impresso())

            ' PagamentoCompleto
            Dim totalPago As Double
            Double.TryParse(total, totalPago)
            Assert.Equal(Tickets.ResultadoGravacaoTicket.OK, tickets.SalvarPagamentoTicket(ticket.ID, 0, estacao.ID, totalPago, "Tabela de teste", 0, "", 0,
                                                                                          Tickets.TipoPagamento.CartaoCredito, "", Now, ""))
            Dim pago As New Tickets.stuTICKET
            tickets.LocalizarTicket(ticket.ID, pago)
            Assert.Equal(Tickets.TipoEstadoTicket.Pago, pago.Estado)
            Assert.Equal(estacao.ID, pago.PagtoEstacaoID)
            Dim caixa = modPUBLICO.Cria_Database(sessao).RetornaTabela("select estacao_id, valor from lancamentos_caixas where ticket_id = " & ticket.ID)
            Assert.Equal(estacao.ID, CInt(caixa.Rows(0)("estacao_id")))
            Assert.Equal(12.5, CDbl(caixa.Rows(0)("valor")))

            ' ImprimirReciboPagamento
            Dim recibo As New Recibos.DadosRecibos With {.EstacaoNome = estacao.Nome, .TotalPago = total, .DadosTickets = pago}
            Call New Empresas(sessao).LocalizarEmpresa(1, recibo.DadosEmpresas)
            Call New Recibos(sessao).ImprimirReciboEstacionamento(recibo)
            Assert.Matches("Nro Ticket: +1001", impresso())
            Assert.Contains("Totem 1", impresso())
        Finally
            tef.Parar()
            Threading.Thread.CurrentThread.CurrentCulture = cultura
        End Try
    End Sub

    ''' <summary>
    ''' 008 with Debito chosen: the sale request (800-001) carries the debit type. No TEF client
    ''' answers here, so the request waits in Req until the acknowledgement times out.
    ''' </summary>
    <Fact>
    Public Sub PagamentoNoDebitoEnviaOTipoDebito()
        Dim requisicao = PagamentoCartao.Constantes.ARQUIVO_REQUISICOES_MAQUINA
        IO.Directory.CreateDirectory(IO.Path.GetDirectoryName(requisicao))
        Dim envio = Threading.Tasks.Task.Run(Function() New PagamentoCartao(_banco.CriarSessao()).EfetuarComunicacao(
            New PagamentoCartao.DadosPagamento With {.Valor = "1250", .Identificacao = 1002, .Pagamento = PagamentoCartao.TipoPagamento.Debito}))
        Dim linhas As String() = {}
        While linhas.Length = 0 AndAlso Not envio.IsCompleted
            If IO.File.Exists(requisicao) Then linhas = IO.File.ReadAllLines(requisicao)
            Threading.Thread.Sleep(100)
        End While
        Assert.Contains("800-001 = " & CInt(PagamentoCartao.TipoPagamento.Debito), linhas)
        Assert.Equal(PagamentoCartao.ResultadoDoPagamento.Erro, envio.Result)
    End Sub

    ''' <summary>Inserts one row (column, value pairs) and returns its id.</summary>
    Private Shared Function Incluir(ByVal db As IDBConnection, ByVal tabela As String, ByVal campos As Object()) As Integer
        db.Inicia_Insert(tabela)
        For i As Integer = 0 To campos.Length - 1 Step 2
            db.Insere_Campo(CStr(campos(i)), campos(i + 1))
        Next
        db.Atualiza()
        Return db.RetornaUltimoID(tabela)
    End Function

End Class
