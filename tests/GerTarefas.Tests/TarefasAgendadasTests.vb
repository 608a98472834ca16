Imports Galnelia.Comum

''' <summary>
''' Cada tipo de tarefa pelo ciclo do serviço (GerenciadorTarefas.ExecutarTarefasPendentes, o
''' que o timer do serviço chama): na hora, roda e grava ultima_execucao / resultado_execucao.
''' </summary>
<Collection("BancoGerTarefas")>
Public Class TarefasAgendadasTests

    Private ReadOnly _banco As BancoGerTarefasFixture

    Public Sub New(ByVal banco As BancoGerTarefasFixture)
        _banco = banco
    End Sub

    <Fact>
    Public Sub GerarContasReceberNaHoraRodaUmaVez()
        ' The schedule is due one minute ago, so the very next cycle should run it.
        Dim id As Integer = _banco.AgendaNaHora(AgendaTarefas.TipoTarefa.GERAR_CONTAS_RECEBER)
        _banco.Gerenciador.ExecutarTarefasPendentes()

        Dim execucao As DataRow = _banco.Execucao("agenda_tarefas", id)
        Assert.Equal("Geração concluída com êxito", execucao("resultado_execucao").ToString)
        Assert.False(CBool(execucao("lido")))
        ' The task also records today's date, in dd/MM/yyyy form, in the session config.
        Assert.Equal(Now.ToString("dd/MM/yyyy"), _banco.Gerenciador.Sessao.LerConfig("Data_Ult_Geracao_Contas_Receber"))

        ' Já executada neste horário: o próximo ciclo não a repete.
        _banco.Gerenciador.ExecutarTarefasPendentes()
        ' The first run's timestamp is compared with the one after the second cycle; an equal
        ' value shows the task was not run again.
        Assert.Equal(CDate(execucao("ultima_execucao")), CDate(_banco.Execucao("agenda_tarefas", id)("ultima_execucao")))
    End Sub

    <Fact>
    Public Sub AtualizacaoAutomaticaConsultaOServicoOnline()
        ' The flag is saved before the schedule is made, so the cycle sees it when the task runs.
        _banco.Gerenciador.Sessao.SalvarConfig("HabilitaAtAuto", "True")
        Dim id As Integer = _banco.AgendaNaHora(AgendaTarefas.TipoTarefa.AtualizacaoAutomatica)
        _banco.Gerenciador.ExecutarTarefasPendentes()

        ' O serviço online (stand-in) não responde.
        Assert.Contains("Verifique sua conexão com a internet", _banco.Execucao("agenda_tarefas", id)("resultado_execucao").ToString)
    End Sub

    <Fact>
    Public Sub ImportacoesLeemOArquivoDaTela()
        ' Both paths point inside the temporary program folder at files that are never created, so
        ' each import reports the same message.
        _banco.Gerenciador.Sessao.SalvarConfig("ImpPesArquivo", _banco.CaminhoApp & "nao_existe_pessoas.txt")
        _banco.Gerenciador.Sessao.SalvarConfig("ImpRegArquivo", _banco.CaminhoApp & "nao_existe_registros.txt")
        Dim pessoas As Integer = _banco.AgendaNaHora(AgendaTarefas.TipoTarefa.ImportarPessoas)
        Dim eventos As Integer = _banco.AgendaNaHora(AgendaTarefas.TipoTarefa.ImportacaoEventosArquivo)
        ' One cycle runs both due schedules.
        _banco.Gerenciador.ExecutarTarefasPendentes()

        Assert.Equal("Arquivo de importação não encontrado.", _banco.Execucao("agenda_tarefas", pessoas)("resultado_execucao").ToString)
        Assert.Equal("Arquivo de importação não encontrado.", _banco.Execucao("agenda_tarefas", eventos)("resultado_execucao").ToString)
    End Sub

    <Fact>
    Public Sub BackupAutomaticoUmaVezPorDia()
        ' No schedule is made: the cycle alone is expected to make the daily backup. Because the
        ' fixture is shared, an earlier test's cycle may already have made it, and the asserts
        ' still hold.
        _banco.Gerenciador.ExecutarTarefasPendentes()

        Assert.NotEqual("", _banco.Gerenciador.Sessao.LerConfig("UltimoBackupAutomatico"))
        ' The Backup folder sits inside the program folder, so Dispose removes it with the rest.
        Assert.NotEmpty(IO.Directory.GetFiles(IO.Path.Combine(_banco.CaminhoApp.TrimEnd("\"c), "Backup")))
    End Sub

End Class
