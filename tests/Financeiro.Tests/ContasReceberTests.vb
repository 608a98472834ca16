Imports Galnelia.Comum

''' <summary>Serviços, geração e baixa das contas a receber, na ordem da tela de contas a receber.</summary>
<Collection("BancoFinanceiro")>
Public Class ContasReceberTests

    Private ReadOnly _banco As FinanceiroFixture

    Public Sub New(ByVal banco As FinanceiroFixture)
        _banco = banco
    End Sub

    ''' <summary>
    ''' Creates the Mensalidades service type on first use and reuses it afterwards. It fills in the
    ''' description and type on the given data, saves the service, and returns its id looked up by
    ''' description.
    ''' </summary>
    Private Function NovoServico(ByVal Descricao As String, ByVal Dados As Servicos.stuSERVICO) As Integer
        Dim tipos As New TiposServicos(_banco.Sessao)
        If tipos.RetornaID("Mensalidades") = 0 Then Assert.Equal(TiposServicos.ResultadoGravacaoTipoServico.Sucesso, tipos.IncluirTipoServico(New TiposServicos.stuTIPO_SERVICO With {.Descricao = "Mensalidades"}))
        Dados.Descricao = Descricao
        Dados.TipoServicoID = tipos.RetornaID("Mensalidades")
        Dim servicos As New Servicos(_banco.Sessao)
        Assert.Equal(Servicos.ResultadoGravacaoServico.Sucesso, servicos.IncluirServico(Dados))
        Return servicos.RetornaID(Descricao)
    End Function

    <Fact>
    Public Sub ServicoPeriodicoGeraUmaContaPorMes()
        Dim servicos As New Servicos(_banco.Sessao)
        Dim periodico As New Servicos.stuSERVICO With {.Valor = 120, .Desconto = 20, .Geracao = Servicos.TipoGeracao.Periodica, .DiaVencimento = 10, .Intervalo = 1, .Descricao = "Mensal"}
        ' A service with no service type is refused with TipoServicoInvalido.
        Assert.Equal(Servicos.ResultadoGravacaoServico.TipoServicoInvalido, servicos.IncluirServico(periodico))
        Dim semDia As Servicos.stuSERVICO = periodico
        semDia.DiaVencimento = 0
        semDia.TipoServicoID = New TiposServicos(_banco.Sessao).RetornaID("Mensalidades")
        ' Due day 0 is refused, but this check only runs when the Mensalidades type already exists
        ' in the shared database.
        If semDia.TipoServicoID > 0 Then Assert.Equal(Servicos.ResultadoGravacaoServico.DiaVencimentoInvalido, servicos.IncluirServico(semDia))
        Dim servicoID As Integer = NovoServico("Mensalidade Academia", periodico)

        Dim pessoaID As Integer = _banco.NovaPessoa("Carlos")
        Dim ligacoes As New PessoasServicos(_banco.Sessao)
        ' The link starts two months back and charges 120 less a discount of 20.
        Dim ligacao As New PessoasServicos.stuPESSOAS_SERVICOS With {.PessoaID = pessoaID, .ServicoID = servicoID, .DataInicio = Now.Date.AddMonths(-2), .DiaVencimento = 10, .Valor = 120, .Desconto = 20}
        Assert.Equal(PessoasServicos.ResultadoGravacaoPessoasServicos.Sucesso, ligacoes.IncluirPessoaServico(ligacao))
        ' Linking the same person to the same service twice is refused.
        Assert.Equal(PessoasServicos.ResultadoGravacaoPessoasServicos.PessoaServicoJaExiste, ligacoes.IncluirPessoaServico(ligacao))

        ' Aviso de geração ao abrir o sistema (frmPRINCIPAL.TestaGerarContas) até gerar.
        Dim contas As New ContasReceber(_banco.Sessao)
        ' Before generation, the check reports that receivables are due to be generated. After
        ' GerarContas it reports nothing pending.
        Assert.True(contas.ChecaDataGeracaoContasReceber())
        Assert.True(contas.GerarContas())
        ' Generating again for just this person still leaves a single receivable, so nothing is
        ' duplicated.
        Assert.True(contas.GerarContas(pessoaID))
        Assert.False(contas.ChecaDataGeracaoContasReceber())

        Using dt = New Consultas(_banco.Sessao).RetornaTabela("select vencimento, valor from contas_receber where pessoa_id = " & pessoaID)
            ' Although the link started two months ago, only one receivable exists: the one due on
            ' day 10 of the current month. Its value is 120 minus 20, which is 100.
            Assert.Equal(1, dt.Rows.Count)
            Assert.Equal(New Date(Now.Year, Now.Month, 10), CDate(dt.Rows(0)("vencimento")))
            Assert.Equal(100D, CDec(dt.Rows(0)("valor")))
        End Using
        ' A service that already has receivables cannot be deleted.
        Assert.Equal(Servicos.ResultadoExclusaoServico.PossuiLancamento, servicos.ExcluirServico(servicoID))
    End Sub

    <Fact>
    Public Sub PagamentoComChequeQuitaEExclusaoJustificada()
        Dim servicoID As Integer = NovoServico("Taxa Bloqueio", New Servicos.stuSERVICO With {.Valor = 200, .Geracao = Servicos.TipoGeracao.Manual, .BloquearAcesso = True,
                                                                                          .BloquearTolerancia = 5, .CobrarMultaJuros = True, .Multa = 2, .Juros = 3})
        Dim pessoaID As Integer = _banco.NovaPessoa("Beatriz")
        Dim contas As New ContasReceber(_banco.Sessao)
        Dim conta As New ContasReceber.stuCONTA_RECEBER With {.ServicoID = servicoID, .Vencimento = Now.Date.AddDays(-30), .Valor = 200, .Observacao = "Taxa"}
        ' A receivable without PessoaID is refused.
        Assert.Equal(ContasReceber.ResultadoGravacaoContaReceber.CampoPessoaIDInvalido, contas.IncluirContaReceber(conta, True))
        conta.PessoaID = pessoaID
        Assert.Equal(ContasReceber.ResultadoGravacaoContaReceber.Gravado, contas.IncluirContaReceber(conta, True))
        Dim contaID As Integer = CInt(_banco.Valor("select id from contas_receber order by id desc"))

        ' 30 dias de atraso: multa de 2% mais 3% ao mês; acesso bloqueado após 5 dias de tolerância.
        Assert.True(contas.LocalizarContaReceber(contaID, conta))
        ' The account is 30 days late. The fine is 2% of 200, which is 4, and interest of 3% for
        ' one month adds 6, for a total of 10.
        Assert.Equal(10D, CDec(conta.MultaJuros))
        ' The person is blocked because the service blocks access and the account is past the
        ' 5-day tolerance.
        Assert.False(contas.ConsultarAcesso(pessoaID))

        ' frmCONTAS_RECEBER.btnREG_OK_Click: grava o cheque, o pagamento e oferece a quitação.
        Dim bancos As New Bancos(_banco.Sessao)
        bancos.IncluirBanco(New Bancos.stuBANCO With {.Descricao = "Banco Cheques"})
        Dim cheques As New Cheques(_banco.Sessao)
        Dim cheque As New Cheques.stuCHEQUE With {.banco_id = bancos.RetornaID("Banco Cheques"), .n_cheque = "555", .agencia = "10", .n_conta_corrente = "20", .titular = "Beatriz", .valor = 200}
        cheques.IncluirCheque(cheque)
        Dim chequeID As Integer = cheques.RetornaID("555", cheque.banco_id, "10", "20")
        Dim contasCorrentes As New ContasCorrentes(_banco.Sessao)
        contasCorrentes.IncluirContaCorrente(New ContasCorrentes.stuCONTA_CORRENTE With {.Descricao = "Caixa Receber"})
        Dim pagamentos As New ContasReceberPagamento(_banco.Sessao)
        Dim pagamento As New ContasReceberPagamento.stuCONTA_RECEBER_PAGAMENTO With {.ContaReceberID = contaID, .PagtoData = Now, .PagtoValor = 150,
            .PagtoTipo = ContasReceberPagamento.TipoPagto.Cheque, .ContaCorrenteID = contasCorrentes.RetornaID("Caixa Receber"), .ChequeID = chequeID}
        ' A cheque payment of 150 is recorded against the receivable.
        Assert.Equal(ContasReceberPagamento.ResultadoGravacaoContaReceberPagamento.Sucesso, pagamentos.IncluirContaReceberPagamento(pagamento))
        ' 150 of 200 leaves the account not yet fully paid.
        Assert.False(contas.VerificaEstadoConta(contaID))
        pagamento.PagtoValor = 50
        pagamento.ChequeID = 0
        pagamentos.IncluirContaReceberPagamento(pagamento)
        ' The 50 added brings the total to exactly 200, so the check compares payments with the
        ' value itself and leaves out the 10 of fine and interest.
        Assert.True(contas.VerificaEstadoConta(contaID))
        contas.QuitarConta(contaID)
        ' Once the account is settled, the person regains access.
        Assert.True(contas.ConsultarAcesso(pessoaID))
        ' Only the first payment had a cheque, so its id is the only one returned.
        Assert.Equal(New List(Of Integer) From {chequeID}, contas.RetornaIDsDosChequesDaConta(contaID))
        ' The first receipt for this account is numbered 1.
        Assert.Equal(1, contas.RetornarNumeroSequencialRecibo(contaID))

        ' lnkEXCLUIR_LinkClicked: exclusão com justificativa; pagamentos e cheque vão junto.
        Assert.True(contas.LocalizarContaReceber(contaID, conta))
        Assert.Equal(ContasReceber.ResultadoExclusaoContaReceber.Excluido, contas.ExcluirContaReceber(contaID))
        Call New ContasReceberExclusao(_banco.Sessao).IncluirJustificativa(conta, New ContasReceberExclusao.ContasReceberExclusaoDados With {
            .DataExclusao = Now.Date, .MotivoExclusao = "Lançada em duplicidade", .UsuarioExclusao = _banco.Sessao.DadosUsuario.ID})
        ' Deleting the account also removes its payments and the cheque used to pay it.
        Assert.Equal(0L, CLng(_banco.Valor("select count(*) from contas_receber_pagtos where conta_receber_id = " & contaID)))
        Assert.Equal(0L, CLng(_banco.Valor("select count(*) from cheques where id = " & chequeID)))
        Assert.Equal("Lançada em duplicidade", _banco.Valor("select motivo_exclusao from contas_receber_exclusao where pessoa_id = " & pessoaID).ToString)
        ' Deleting an account that is already gone gives RegistroNaoLocalizado.
        Assert.Equal(ContasReceber.ResultadoExclusaoContaReceber.RegistroNaoLocalizado, contas.ExcluirContaReceber(contaID))
    End Sub

    ''' <summary>Contas em atraso filtradas por serviço: o pagamento parcial da conta em aberto de outro serviço não abate o valor devido.</summary>
    <Fact>
    Public Sub ContasEmAtrasoPorServicoNaoAbatemPagamentoDeOutroServico()
        Dim servicoA As Integer = NovoServico("Vaga Coberta", New Servicos.stuSERVICO With {.Valor = 100, .Geracao = Servicos.TipoGeracao.Manual})
        Dim servicoB As Integer = NovoServico("Lavagem", New Servicos.stuSERVICO With {.Valor = 100, .Geracao = Servicos.TipoGeracao.Manual})
        Dim pessoaID As Integer = _banco.NovaPessoa("Diego")
        _banco.Valor("insert into classificacoes (descricao) values ('Atraso')")
        ' The person's estado and a new classification are set directly in the table before the
        ' overdue report is read.
        _banco.Valor("update pessoas set estado = 0, classificacao_id = (select max(id) from classificacoes) where id = " & pessoaID)
        Dim contas As New ContasReceber(_banco.Sessao)
        For Each servicoID In {servicoA, servicoB}
            Assert.Equal(ContasReceber.ResultadoGravacaoContaReceber.Gravado, contas.IncluirContaReceber(New ContasReceber.stuCONTA_RECEBER With {.PessoaID = pessoaID, .ServicoID = servicoID, .Vencimento = Now.Date.AddDays(-10), .Valor = 100}, True))
        Next
        ' The payment of 40 goes to the receivable of service A. It is found by servico_id, which
        ' matches a single row because service A was just created.
        Call New ContasReceberPagamento(_banco.Sessao).IncluirContaReceberPagamento(New ContasReceberPagamento.stuCONTA_RECEBER_PAGAMENTO With {
            .ContaReceberID = CInt(_banco.Valor("select id from contas_receber where servico_id = " & servicoA)), .PagtoData = Now, .PagtoValor = 40, .PagtoTipo = ContasReceberPagamento.TipoPagto.Dinheiro})

        Dim linhas = New Galnelia.Estacionamento.Relatorios(_banco.Sessao).DtContasReceberEmAtraso(New Galnelia.Estacionamento.Relatorios.stuFILTRO_CONTA_RECEBER_ATRASO With {.Pessoa = pessoaID, .Servico = servicoB})
        ' Filtering by service B shows its full 100 owed, so the 40 paid toward service A is not
        ' subtracted here.
        Assert.Equal(100.0, CDbl(linhas.Rows(0)("valor")))
    End Sub

End Class
