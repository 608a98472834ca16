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
    ''' 008 (frmPRINCIPAL.EfetuarPagamento): PagamentoCartao's file exchange with the TEF client.
    ''' The stand-in declines (the kiosk shows an error); set to approve, the payment is confirmed
    ''' (CNF) after the slip from the response is printed, and the kiosk's receipt follows it.
    ''' </summary>
    <Fact>
    Public Sub PagamentoComCartaoRecusadoEAprovado()
        Dim tef As New TefDial.ClienteTefDial(PagamentoCartao.Constantes.PASTA_TEF)
        tef.Iniciar()
        Try
            Dim pagamento As New PagamentoCartao(_banco.CriarSessao())
            Dim dados As New PagamentoCartao.DadosPagamento With {.Valor = "1250", .Identificacao = 1001, .Pagamento = PagamentoCartao.TipoPagamento.Credito}
            Assert.Equal(PagamentoCartao.ResultadoDoPagamento.Erro, pagamento.EfetuarComunicacao(dados))

            tef.Aprovar = True
            dados = New PagamentoCartao.DadosPagamento With {.Valor = "1250", .Identificacao = 1001, .Pagamento = PagamentoCartao.TipoPagamento.Debito}
            Assert.Equal(PagamentoCartao.ResultadoDoPagamento.OK, pagamento.EfetuarComunicacao(dados))

            ' FinalizarPagamento: after the card slip, ImprimirReciboPagamento prints the receipt.
            Dim sessao = _banco.CriarSessao()
            Dim recibo As New Recibos.DadosRecibos With {.EstacaoNome = "Totem 1", .TotalPago = "12,50",
                .DadosTickets = New Tickets.stuTICKET With {.NIdentificador = "1001", .EntradaDataHora = Now.AddHours(-1), .PagtoDataHora = Now}}
            Call New Empresas(sessao).LocalizarEmpresa(1, recibo.DadosEmpresas)
            Call New Recibos(sessao).ImprimirReciboEstacionamento(recibo)
            Dim impresso = IO.File.ReadAllText(IO.Path.Combine(_banco.CaminhoApp.TrimEnd("\"c), "impressora_termica.txt"))
            Assert.Contains("IDENTIFICACAO: 1001", impresso)
            Assert.Matches("Nro Ticket: +1001", impresso)
        Finally
            tef.Parar()
        End Try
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
