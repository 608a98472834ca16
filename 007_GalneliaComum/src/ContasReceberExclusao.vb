Imports Galnelia.DBA

''' <summary>
''' Justificativas das contas a receber excluídas (tabela contas_receber_exclusao), exigidas pela
''' configuração ExigirJustificativaExcluirContasReceber.
''' </summary>
Public Class ContasReceberExclusao

    Private minhaSESSAO As Sessao

    Public Sub New(ByVal DLLSessao As Sessao)
        minhaSESSAO = DLLSessao
    End Sub

    ''' <summary>Data pela qual o relatório de exclusões filtra.</summary>
    Public Enum TipoDeData
        DataVencimento = 0
        DataExclusao = 1
    End Enum

    Public Structure ContasReceberExclusaoDados
        Public DataExclusao As Date
        Public MotivoExclusao As String
        Public UsuarioExclusao As Integer
    End Structure

    ''' <summary>Grava a conta excluída (pessoa, serviço, valor, vencimento, observação) com o motivo.</summary>
    Public Sub IncluirJustificativa(ByVal Conta As ContasReceber.stuCONTA_RECEBER, ByVal Dados As ContasReceberExclusaoDados)
        Dim db As IDBConnection = Cria_Database(minhaSESSAO)
        db.Inicia_Insert("contas_receber_exclusao")
        db.Insere_Campo("pessoa_id", FinIdOuNulo(Conta.PessoaID), TiposCampos.Inteiro)
        db.Insere_Campo("servico_id", FinIdOuNulo(Conta.ServicoID), TiposCampos.Inteiro)
        db.Insere_Campo("valor", Conta.Valor, TiposCampos.Monetario)
        db.Insere_Campo("vencimento", FinDataOuNulo(Conta.Vencimento), TiposCampos.DataHora)
        db.Insere_Campo("observacao_conta_receber", Conta.Observacao, TiposCampos.Texto)
        db.Insere_Campo("data_exclusao", FinDataOuNulo(Dados.DataExclusao), TiposCampos.DataHora)
        db.Insere_Campo("motivo_exclusao", Dados.MotivoExclusao, TiposCampos.Texto)
        db.Insere_Campo("usuario_exclusao", FinIdOuNulo(Dados.UsuarioExclusao), TiposCampos.Inteiro)
        db.Atualiza()
    End Sub

End Class
