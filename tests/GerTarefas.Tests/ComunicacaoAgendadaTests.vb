Imports Galnelia.Comum

''' <summary>
''' Agendamento de comunicação pelo ciclo do serviço: roda ComunicacaoOffline (002) para os
''' equipamentos do agendamento e grava o resultado.
''' </summary>
<Collection("BancoGerTarefas")>
Public Class ComunicacaoAgendadaTests

    Private ReadOnly _banco As BancoGerTarefasFixture

    Public Sub New(ByVal banco As BancoGerTarefasFixture)
        _banco = banco
    End Sub

    <Fact>
    Public Sub AgendamentoNaHoraComunicaComOsEquipamentos()
        Dim agenda As New AgendaComunicacao(_banco.Gerenciador.Sessao)
        Assert.True(agenda.IncluirAgendaCom(New AgendaComunicacao.DadosAgendaCom With {
            .Data = Now.Date.AddDays(-1), .Hora = Now.AddMinutes(-1).ToString("HH:mm"), .Tarefa = AgendaTarefas.TipoMomento.Diariamente,
            .Descricao = "Acertar relógios", .EnviarData = True}))
        Dim id As Integer = agenda.RetornarUltimoId()
        agenda.IncluiEquipamentoAgenda(id, 999)

        _banco.Gerenciador.ExecutarTarefasPendentes()

        ' Equipamento 999 não existe: a comunicação roda e o erro dele fica no resultado.
        Dim execucao As DataRow = _banco.Execucao("agenda_comunicacao", id)
        Assert.False(IsDBNull(execucao("ultima_execucao")))
        Assert.StartsWith("Houve um erro na comunicação", execucao("resultado_execucao").ToString)
    End Sub

End Class
