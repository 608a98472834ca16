Imports Galnelia.Comum

''' <summary>
''' Tarefa diária sem data "A partir de", agendada para mais tarde hoje: ainda não estava na hora,
''' nem o ciclo do serviço a roda nem o programa principal a marca como não executada.
''' </summary>
<Collection("BancoGerTarefas")>
Public Class TarefaNuncaPrevistaTests

    Private ReadOnly _banco As BancoGerTarefasFixture

    Public Sub New(ByVal banco As BancoGerTarefasFixture)
        _banco = banco
    End Sub

    <Fact>
    Public Sub DiariaSemDataMaisTardeHojeNaoRodaAntesDaHora()
        ' 23:59 está mais tarde hoje, salvo no último minuto do dia.
        Dim agenda As New AgendaTarefas.stuAGENDA With {.TipoTarefa = AgendaTarefas.TipoTarefa.GERAR_CONTAS_RECEBER,
                                                         .TipoMomento = AgendaTarefas.TipoMomento.Diariamente, .Hora = "23:59"}
        Assert.Equal(AgendaTarefas.ResultadoGravacaoAgenda.Gravado, New AgendaTarefas(_banco.Gerenciador.Sessao).IncluirAgenda(agenda))
        Dim id As Integer = modPUBLICO.Cria_Database(_banco.Gerenciador.Sessao).RetornaUltimoID("agenda_tarefas")

        _banco.Gerenciador.ExecutarTarefasPendentes()
        Call New AgendaTarefas(_banco.Gerenciador.Sessao).AtualizarTarefasNaoExecutadas()

        Assert.True(IsDBNull(_banco.Execucao("agenda_tarefas", id)("ultima_execucao")))
    End Sub

End Class
