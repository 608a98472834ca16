Imports System.IO
Imports Galnelia.Comum

''' <summary>Remessa de boletos pelo layout e baixa pelo arquivo de retorno.</summary>
<Collection("BancoFinanceiro")>
Public Class BoletosTests

    Private ReadOnly _banco As FinanceiroFixture

    Public Sub New(ByVal banco As FinanceiroFixture)
        _banco = banco
    End Sub

    <Fact>
    Public Sub RemessaPeloLayoutERetornoQuitaAConta()
        ' Layout: detalhe "1" + nosso número (6 dígitos) + vencimento ddMMaa + valor em centavos (10) + nome (10).
        Dim layouts As New BoletosLayouts(_banco.Sessao)
        ' The same structure is reused for every field: the name and the Detalhe section stay
        ' fixed, and TextosEmMaiusculo makes the payer name come out in upper case.
        Dim campo As New BoletosLayouts.stuLAYOUT With {.Nome = "Remessa Teste", .Secao = BoletosLayouts.TSecaoLayout.Detalhe, .TextosEmMaiusculo = True}
        ' Each pair is a field type and its setting. The zero masks give the width of a
        ' zero-padded number, ddMMaa is the date pattern, and 10 is the width of the name.
        For Each par In {Tuple.Create(BoletosLayouts.TCampoLayout.Fixo, "1"), Tuple.Create(BoletosLayouts.TCampoLayout.NossoNumero, "000000"),
                         Tuple.Create(BoletosLayouts.TCampoLayout.DataVencimento, "ddMMaa"), Tuple.Create(BoletosLayouts.TCampoLayout.ValorDocumento, "0000000000"),
                         Tuple.Create(BoletosLayouts.TCampoLayout.NomeSacado, "10")}
            campo.Campo = par.Item1
            campo.Valor = par.Item2
            ' NovaOrdem returns the next position within the layout, so the fields are written in
            ' the order they are added.
            campo.Ordem = layouts.NovaOrdem(campo.Nome)
            Assert.Equal(BoletosLayouts.ResultadoGravacaoLayout.OK, layouts.IncluirLayout(campo))
        Next
        campo.Campo = BoletosLayouts.TCampoLayout.ValorDocumento
        ' 12a is not a zero mask, so the layout refuses the setting.
        campo.Valor = "12a"
        campo.Ordem = layouts.NovaOrdem(campo.Nome)
        Assert.Equal(BoletosLayouts.ResultadoGravacaoLayout.CAMPO_CONFIG_INVALIDO, layouts.IncluirLayout(campo))

        Dim contasCorrentes As New ContasCorrentes(_banco.Sessao)
        Assert.Equal(ContasCorrentes.ResultadoGravacaoContaCorrente.Concluido, contasCorrentes.IncluirContaCorrente(New ContasCorrentes.stuCONTA_CORRENTE With {
            .Descricao = "Conta Cobrança", .GeraBoletos = True, .Agencia = "1", .NumeroContaCorrente = "2", .CodCedente = "3", .Carteira = "4", .LayoutBoleto = "Remessa Teste"}))
        Dim contaCorrenteID As Integer = contasCorrentes.RetornaID("Conta Cobrança")
        ' The layout cannot be deleted even though no boleto exists yet. The current account that
        ' names it is enough to block the deletion.
        Assert.Equal(BoletosLayouts.ResultadoExclusaoLayout.LayoutPossuiBoletos, layouts.ExcluirLayout("Remessa Teste"))

        ' frmCONTAS_RECEBER.btnOK_GERACAO_Click: boleto para a conta e ligado a ela.
        Dim pessoaID As Integer = _banco.NovaPessoa("Joaquim Ávila")
        Dim contas As New ContasReceber(_banco.Sessao)
        Dim conta As New ContasReceber.stuCONTA_RECEBER With {.PessoaID = pessoaID, .Vencimento = New Date(2030, 5, 10), .Valor = 12.5, .Observacao = ""}
        ' The new receivable's id is then taken as the highest id, and the row is loaded back, so
        ' AlterarContaReceber gets the full record.
        contas.IncluirContaReceber(conta, False)
        Dim contaID As Integer = CInt(_banco.Valor("select max(id) from contas_receber"))
        contas.LocalizarContaReceber(contaID, conta)
        Dim boletos As New Boletos(_banco.Sessao)
        ' A current account id that does not exist must give RegistroInexistente.
        Assert.Equal(Boletos.ResultadoGravacaoBoleto.RegistroInexistente, boletos.IncluirBoleto(New Boletos.DadosBoleto With {.ContaCorrenteId = 999999}, True))
        Assert.Equal(Boletos.ResultadoGravacaoBoleto.Sucesso, boletos.IncluirBoleto(New Boletos.DadosBoleto With {
            .Data = conta.Vencimento, .Status = Boletos.TipoStatus.APagar, .Valor = conta.Valor, .ContaCorrenteId = contaCorrenteID}, True))
        ' The boleto just inserted is linked by saving its id on the receivable.
        conta.BoletoID = boletos.RetornaUltimoId
        contas.AlterarContaReceber(contaID, conta)

        ' frmBOLETOS: a lista a exportar e o arquivo.
        Dim tabela = boletos.RetornarTabelaBoletos(New Boletos.FiltroTabelaBoletos With {.ContaCorrenteId = contaCorrenteID})
        Assert.Equal(1, tabela.Rows.Count)
        ' A new boleto is listed with the status A Exportar until a file is generated.
        Assert.Equal("A Exportar", tabela.Rows(0)("status").ToString)
        Dim arquivo As String = Path.Combine(_banco.CaminhoApp.TrimEnd("\"c), "remessa.txt")
        ' GerarArquivo returns an empty string on success and writes one line per boleto.
        Assert.Equal("", boletos.GerarArquivo(New List(Of Integer) From {conta.BoletoID}, contaCorrenteID, arquivo))
        ' The line is built as follows. A value of 12.5 becomes 1250 cents, padded to 10 digits as
        ' 0000001250. The name is upper-cased, its accent is dropped, and it is cut to 10
        ' characters. The due date is written in ddMMaa form.
        Dim esperado As String = "1" & conta.BoletoID.ToString("000000") & "100530" & "0000001250" & "JOAQUIM AV" & vbCrLf
        Assert.Equal(esperado, File.ReadAllText(arquivo))
        ' Once exported, the boleto no longer appears in the listing for this account.
        Assert.Equal(0, boletos.RetornarTabelaBoletos(New Boletos.FiltroTabelaBoletos With {.ContaCorrenteId = contaCorrenteID}).Rows.Count)
        ' The first history row is expected to be this export, and it stores the file's exact
        ' content.
        Assert.Equal(esperado, boletos.RetornarBackupArquivo(CInt(boletos.RetornarHistorico().Rows(0)("id"))))

        ' Retorno: "R" + número da conta (6) + data do pagamento ddMMaaaa + valor (8 + 2 decimais).
        Dim layoutRetorno As New BoletosRetornosLayouts.DadosBoletoRetornoLayout With {
            .Nome = "Retorno Teste", .IdentificacaoDetalhe = "R", .IdentificacaoDetalheInicio = 1, .IdentificacaoDetalheTamanho = 1,
            .ContaReceberNumeroInicio = 2, .ContaReceberNumeroTamanho = 6, .ContaReceberDataInicio = 8, .ContaReceberDataTamanho = 8, .ContaReceberDataFormato = "ddMMaaaa",
            .ContaReceberValorInteiroInicio = 16, .ContaReceberValorInteiroTamanho = 8, .ContaReceberValorDecimalInicio = 24, .ContaReceberValorDecimalTamanho = 2}
        ' With a date field 8 characters wide, the layout must refuse the ddMMaa format and accept
        ' ddMMaaaa.
        Dim retornosLayouts As New BoletosRetornosLayouts(_banco.Sessao)
        layoutRetorno.ContaReceberDataFormato = "ddMMaa"
        Assert.Equal(BoletosRetornosLayouts.ResultadoGravacaoLayout.DATA_FORMATO_INVALIDO, retornosLayouts.SalvarLayout(layoutRetorno))
        layoutRetorno.ContaReceberDataFormato = "ddMMaaaa"
        Assert.Equal(BoletosRetornosLayouts.ResultadoGravacaoLayout.Ok, retornosLayouts.SalvarLayout(layoutRetorno))

        Dim arquivoRetorno As String = Path.Combine(_banco.CaminhoApp.TrimEnd("\"c), "retorno.txt")
        ' The R line places the receivable id in columns 2 to 7 and the payment date in columns 8
        ' to 15. The integer part 00000012 sits in columns 16 to 23 and the cents 50 in columns 24
        ' and 25, giving 12.50. The header and trailer lines do not have R in column 1, so they
        ' are skipped.
        File.WriteAllLines(arquivoRetorno, {"HEADER", "R" & contaID.ToString("000000") & "12052030" & "00000012" & "50", "TRAILER"})
        Dim retornos As New BoletosRetornos(_banco.Sessao)
        ' An unknown layout name gives LayoutNaoEncontrado before the file is read.
        Assert.Equal(BoletosRetornos.ResultadoProcessamentoArquivo.LayoutNaoEncontrado, retornos.ProcessarArquivo("Nenhum", arquivoRetorno))
        Assert.Equal(BoletosRetornos.ResultadoProcessamentoArquivo.Sucesso, retornos.ProcessarArquivo("Retorno Teste", arquivoRetorno))
        ' Only the single R line is counted as a boleto.
        Assert.Equal(1, retornos.QuantidadeBoletos)
        Assert.Equal(BoletosRetornos.ResultadoImportacaoRetornos.Sucesso, retornos.ImportarRetornos(contaCorrenteID))
        Dim lista = retornos.RetornarListaBoletos()
        Assert.Equal(4, CInt(lista.Rows(0)("TipoSituacao")))
        ' The list links the returned line to the payer of the receivable whose number was in the
        ' file.
        Assert.Equal(pessoaID, CInt(lista.Rows(0)("PessoaId")))

        Assert.True(contas.LocalizarContaReceber(contaID, conta))
        Assert.True(conta.Quitado)
        ' The receivable is settled with one payment of the full 12.50 read from the file.
        Assert.Equal(12.5D, CDec(_banco.Valor("select pagto_valor from contas_receber_pagtos where conta_receber_id = " & contaID)))
        ' The return history records one settlement.
        Assert.Equal(1, CInt(_banco.Valor("select quantidade_quitacoes from boletos_retornos_historico")))
        ' Importar de novo não paga duas vezes.
        Assert.Equal(BoletosRetornos.ResultadoImportacaoRetornos.ComRegistrosQuitados, retornos.ImportarRetornos(contaCorrenteID))
    End Sub

End Class
