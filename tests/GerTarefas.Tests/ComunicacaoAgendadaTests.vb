Imports Galnelia.Comum
Imports Galnelia.Comum.Equipamentos

''' <summary>
''' Agendamento de comunicação pelo ciclo do serviço: roda ComunicacaoOffline (002) para os
''' equipamentos do agendamento e grava o resultado. O ControliD ativo responde pelo stand-in
''' do aparelho (ControliDDevice) em 127.0.0.1; o desativado, que não comunica, tem outro IP (o
''' cadastro não repete IP).
''' </summary>
<Collection("BancoGerTarefas")>
Public Class ComunicacaoAgendadaTests

    Private ReadOnly _banco As BancoGerTarefasFixture
    Private ReadOnly m_dispositivo As New ControliDDevice.Dispositivo()
    Private ReadOnly m_endereco As String = m_dispositivo.Iniciar(0)

    Public Sub New(ByVal banco As BancoGerTarefasFixture)
        _banco = banco
    End Sub

    Private Function IncluiControliD(ByVal Codigo As String, ByVal Desativado As Boolean) As Integer
        Dim cadastro As New Equipamentos(_banco.Gerenciador.Sessao)
        Dim config As String = New ControliD(_banco.Gerenciador.Sessao).ConverterConfiguracao(New ControliD.DadosConfiguracao With {.PortaWeb = New Uri(m_endereco).Port})
        cadastro.IncluirEquipamento(New stuEQUIPAMENTO With {.Codigo = Codigo, .Descricao = "ControliD " & Codigo, .Tipo = TipoEquipamento.ControliDiDAccess,
                                                             .TipoComunicacao = TipoComunicacao.TCP, .IP = If(Desativado, "127.0.0.2", "127.0.0.1"), .Config = config, .Desativado = Desativado})
        Return cadastro.RetornaID("ControliD " & Codigo)
    End Function

    <Fact>
    Public Sub AgendamentoNaHoraComunicaComCadaEquipamentoEGravaOsErros()
        Dim ativo As Integer = IncluiControliD("81", False)
        Dim desativado As Integer = IncluiControliD("82", True)
        Dim agenda As New AgendaComunicacao(_banco.Gerenciador.Sessao)
        Assert.True(agenda.IncluirAgendaCom(New AgendaComunicacao.DadosAgendaCom With {
            .Data = Now.Date.AddDays(-1), .Hora = Now.AddMinutes(-1).ToString("HH:mm"), .Tarefa = AgendaTarefas.TipoMomento.Diariamente,
            .Descricao = "Relógios, pessoas e registros", .EnviarData = True, .EnviarPessoas = True, .ReceberRegistros = True}))
        Dim id As Integer = agenda.RetornarUltimoId()
        agenda.IncluiEquipamentoAgenda(id, ativo)
        agenda.IncluiEquipamentoAgenda(id, desativado)

        _banco.Gerenciador.ExecutarTarefasPendentes()

        ' O equipamento ativo comunica sem erro; o desativado é recusado e o erro dele fica gravado.
        Dim execucao As DataRow = _banco.Execucao("agenda_comunicacao", id)
        Dim resultado As String = execucao("resultado_execucao").ToString
        Assert.False(IsDBNull(execucao("ultima_execucao")))
        Assert.False(CBool(execucao("lido")))
        Assert.StartsWith("Houve um erro na comunicação: Equipamento " & desativado & ": Não é possível comunicar com um equipamento desativado.", resultado)
        Assert.DoesNotContain("Equipamento " & ativo & ":", resultado)
    End Sub

End Class
