Imports Galnelia.DBA

''' <summary>
''' Pagamentos das contas a receber (tabela contas_receber_pagtos): uma conta pode ser paga em
''' várias vezes e formas.
''' </summary>
Public Class ContasReceberPagamento

    Private minhaSESSAO As Sessao

    Public Sub New(ByVal DLLSessao As Sessao)
        minhaSESSAO = DLLSessao
    End Sub

    ''' <summary>Forma de pagamento, na ordem das listas das telas (0 a 5).</summary>
    Public Enum TipoPagto As Byte
        ''' <summary>
        ''' Several names share one value (CartaoCredito and Credito are both 2; TransfBancaria,
        ''' Transferencia and TRANSFERENCIA_BANCARIA are all 4), so a value read back cannot tell
        ''' which alias was used.
        ''' </summary>
        Dinheiro = 0
        Cheque = 1
        CartaoCredito = 2
        Credito = 2
        CartaoDebito = 3
        Debito = 3
        TransfBancaria = 4
        Transferencia = 4
        TRANSFERENCIA_BANCARIA = 4
        Outro = 5
    End Enum

    ''' <summary>
    ''' Only Sucesso has an explicit value; the others follow as 1, 2 and 3.
    ''' </summary>
    Public Enum ResultadoGravacaoContaReceberPagamento
        Sucesso = 0
        ContaNaoEncontrada
        ValorInvalido
        UsuarioNaoEncontrado
    End Enum

    Public Structure stuCONTA_RECEBER_PAGAMENTO
        Public ContaReceberID As Integer
        Public PagtoData As Date
        Public PagtoValor As Double
        Public PagtoTipo As TipoPagto
        Public ContaCorrenteID As Integer
        ''' <summary>0: sem cheque.</summary>
        Public ChequeID As Integer
    End Structure

    Public Function IncluirContaReceberPagamento(ByVal Dados As stuCONTA_RECEBER_PAGAMENTO) As ResultadoGravacaoContaReceberPagamento
        ' Checks run in order and the first failure returns before anything is written: with no
        ' user and a value of 0, the result is UsuarioNaoEncontrado, not ValorInvalido.
        If minhaSESSAO.DadosUsuario.ID = 0 Then Return ResultadoGravacaoContaReceberPagamento.UsuarioNaoEncontrado
        If Dados.PagtoValor <= 0 Then Return ResultadoGravacaoContaReceberPagamento.ValorInvalido
        ' The account's existence is confirmed by a separate query before the insert, so a missing
        ' ContaReceberID returns ContaNaoEncontrada instead of writing an orphan row.
        If Not FinExiste(minhaSESSAO, "select id from contas_receber where id = @id", "@id", Dados.ContaReceberID) Then Return ResultadoGravacaoContaReceberPagamento.ContaNaoEncontrada

        Dim db As IDBConnection = Cria_Database(minhaSESSAO)
        db.Inicia_Insert("contas_receber_pagtos")
        db.Insere_Campo("conta_receber_id", Dados.ContaReceberID, TiposCampos.Inteiro)
        db.Insere_Campo("pagto_data", Dados.PagtoData, TiposCampos.DataHora)
        db.Insere_Campo("pagto_valor", Dados.PagtoValor, TiposCampos.Monetario)
        ' The Byte enum is widened to Integer for the column, so aliases sharing a number store
        ' the same value.
        db.Insere_Campo("pagto_tipo", CInt(Dados.PagtoTipo), TiposCampos.Inteiro)
        db.Insere_Campo("conta_corrente_id", FinIdOuNulo(Dados.ContaCorrenteID), TiposCampos.Inteiro)
        db.Insere_Campo("cheque_id", FinIdOuNulo(Dados.ChequeID), TiposCampos.Inteiro)
        ' The audit columns come from the session user and the local clock, not from PagtoData.
        db.Insere_Campo("alteracao_usu_id", minhaSESSAO.DadosUsuario.ID, TiposCampos.Inteiro)
        db.Insere_Campo("alteracao_data", Now, TiposCampos.DataHora)
        db.Atualiza()
        Return ResultadoGravacaoContaReceberPagamento.Sucesso
    End Function

    ''' <summary>Apaga os pagamentos da conta (a tela grava a lista inteira de novo).</summary>
    Public Sub ExcluiPagamentosPorContaReceber(ByVal ContaReceberID As Integer)
        ' Removes every payment row of the account and checks no user; the new list is then
        ' written one item at a time through IncluirContaReceberPagamento.
        Dim db As IDBConnection = Cria_Database(minhaSESSAO)
        db.Inicia_Delete("contas_receber_pagtos")
        db.Insere_Where("conta_receber_id", ContaReceberID, TiposCampos.Inteiro)
        db.Atualiza()
    End Sub

End Class
