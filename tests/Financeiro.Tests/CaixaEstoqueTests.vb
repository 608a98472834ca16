Imports Galnelia.Comum
Imports Galnelia.Estacionamento

''' <summary>Caixa da estação e estoque de produtos (classes de Galnelia.Estacionamento).</summary>
<Collection("BancoFinanceiro")>
Public Class CaixaEstoqueTests

    Private ReadOnly _banco As FinanceiroFixture

    Public Sub New(ByVal banco As FinanceiroFixture)
        _banco = banco
    End Sub

    <Fact>
    Public Sub CaixaAbreMovimentaEFecha()
        ' The station row is inserted directly through the database helper, and RetornaUltimoID
        ' gives its id for the cash register calls.
        Dim db = modPUBLICO.Cria_Database(_banco.Sessao)
        db.Inicia_Insert("estacoes")
        db.Insere_Campo("nome", "Estação Caixa", Galnelia.DBA.TiposCampos.Texto)
        db.Atualiza()
        Dim estacaoID As Integer = db.RetornaUltimoID("estacoes")

        Dim caixas As New Caixas(_banco.Sessao)
        ' A station with no entries counts as closed. Integer.MinValue is returned when there is
        ' no opening to point to.
        Assert.True(caixas.CaixaEstaFechado(estacaoID))
        Assert.Equal(Integer.MinValue, caixas.RetornarIdUltimaAberturaCaixa(estacaoID))
        ' The running balance works out as 100 at opening, plus 15 from the sale, minus 5 for the
        ' payment, giving the 110 asserted below.
        For Each lancamento In {Tuple.Create(Caixas.TiposDeOrigemCaixas.ABERTURA_DE_CAIXA, 100.0), Tuple.Create(Caixas.TiposDeOrigemCaixas.Venda, 15.0),
                                Tuple.Create(Caixas.TiposDeOrigemCaixas.PAGAMENTO, 5.0)}
            Assert.Equal(Caixas.ResultadoGravacaoCaixas.Sucesso, caixas.IncluirCaixa(New Caixas.stuCAIXA With {
                .DataHora = Now, .TipoOrigem = lancamento.Item1, .Valor = lancamento.Item2, .EstacaoID = estacaoID}))
        Next
        ' After an opening, the cash register counts as open.
        Assert.False(caixas.CaixaEstaFechado(estacaoID))
        Assert.Equal(110.0, caixas.CalcularSaldoAtual(estacaoID))
        ' Every entry is later than an hour ago, so the balance at that moment is still 0.
        Assert.Equal(0.0, caixas.RetornarSaldoInicialCaixa(estacaoID, Now.AddHours(-1)))

        ' Fechamento: a saída do saldo todo.
        caixas.IncluirCaixa(New Caixas.stuCAIXA With {.DataHora = Now.AddSeconds(1), .TipoOrigem = Caixas.TiposDeOrigemCaixas.SAIDA, .Valor = 110, .EstacaoID = estacaoID})
        Assert.True(caixas.CaixaEstaFechado(estacaoID))
    End Sub

    <Fact>
    Public Sub EstoqueNaoFicaNegativo()
        ' The product starts with no stock and is inserted directly through the database helper.
        Dim db = modPUBLICO.Cria_Database(_banco.Sessao)
        db.Inicia_Insert("produtos")
        db.Insere_Campo("descricao", "Água", Galnelia.DBA.TiposCampos.Texto)
        db.Insere_Campo("qt_disponivel", 0, Galnelia.DBA.TiposCampos.Decimal)
        db.Insere_Campo("qt_minimo", 1, Galnelia.DBA.TiposCampos.Decimal)
        db.Insere_Campo("valor_venda", 3, Galnelia.DBA.TiposCampos.Monetario)
        db.Insere_Campo("tipo_produto_id", 1, Galnelia.DBA.TiposCampos.Inteiro)
        db.Insere_Campo("bloquear_acesso", False, Galnelia.DBA.TiposCampos.Logico)
        db.Atualiza()
        Dim produtoID As Integer = db.RetornaUltimoID("produtos")

        ' frmCONTROLE_ESTOQUE: entrada de 10, depois uma retirada maior que o estoque é recusada.
        Dim estoque As New Estoque(_banco.Sessao)
        Dim movimento As New Estoque.stuESTOQUE With {.ProdutoID = produtoID, .Data = Now.Date, .Hora = "10:00:00", .Quantidade = 10,
                                                      .TipoOrigem = Estoque.TiposDeOrigemEstoque.PorEntradaTraloucaProdutoDentroEstacionamento, .OBS = "Compra"}
        ' An entry of 10 is accepted, and LocalizarMovimentacao then finds the stored movement.
        Assert.Equal(Estoque.ResultadoGravacaoEstoque.SemErro, estoque.IncluirEstoque(movimento))
        Assert.True(estoque.LocalizarMovimentacao(movimento))
        ' Taking out 11 from a stock of 10 would leave it negative, so the movement is refused.
        movimento.Quantidade = -11
        movimento.Hora = "11:00:00"
        Assert.Equal(Estoque.ResultadoGravacaoEstoque.CampoHoraQuantidadeInvalida, estoque.IncluirEstoque(movimento))
        ' The quantity is still invalid, yet CampoHoraInvalido is returned, so the hour error is
        ' reported when both are wrong.
        movimento.Hora = "25h"
        Assert.Equal(Estoque.ResultadoGravacaoEstoque.CampoHoraInvalido, estoque.IncluirEstoque(movimento))
        ' The refused movements changed neither the stock nor the movement count: 10 in stock and
        ' a single row.
        Assert.Equal(10D, CDec(_banco.Valor("select qt_disponivel from produtos where id = " & produtoID)))
        Assert.Equal(1L, CLng(_banco.Valor("select count(*) from produtos_estoque where produto_id = " & produtoID)))
    End Sub

End Class
