Imports System.IO
Imports System.Net
Imports System.Net.Sockets
Imports Galnelia.Comum
Imports Galnelia.DBA

''' <summary>
''' Each test gets its session from a database fixture shared by the whole class, so rows one test
''' leaves behind are seen by the others. The row counts asserted below assume no other test left
''' rows of the same kind.
''' </summary>
Public Class FerramentasTests
    Implements IClassFixture(Of BancoFerramentasFixture)

    Private ReadOnly _banco As BancoFerramentasFixture

    Public Sub New(ByVal banco As BancoFerramentasFixture)
        _banco = banco
    End Sub

    <Fact>
    Public Sub AgendaDeAtualizacaoAutomaticaComoOPrincipalAgenda()
        Dim sessao = _banco.Sessao()
        Dim tarefas As New AgendaTarefas(sessao)
        ' Como frmPRINCIPAL.VerificarAtivacaoPadraoServicosAdicionais.
        Dim agenda As New AgendaTarefas.stuAGENDA With {.Hora = "10:00", .Data = Now,
            .TipoMomento = AgendaTarefas.TipoMomento.Todos, .TipoTarefa = AgendaTarefas.TipoTarefa.AtualizacaoAutomatica}

        ' The same schedule added a second time must report JaExiste instead of storing another
        ' row. The single row counted further down confirms this.
        Assert.Equal(AgendaTarefas.ResultadoGravacaoAgenda.Gravado, tarefas.IncluirAgenda(agenda))
        Assert.Equal(AgendaTarefas.ResultadoGravacaoAgenda.JaExiste, tarefas.IncluirAgenda(agenda))
        ' Both the hour and the minute parts are out of range. Only the hour changed from the
        ' stored row, so HoraInvalida must come from the hour check.
        agenda.Hora = "25:70"
        Assert.Equal(AgendaTarefas.ResultadoGravacaoAgenda.HoraInvalida, tarefas.IncluirAgenda(agenda))

        ' A lista de frmSO_AT_AUTOMATICAS.
        Dim lista = New Consultas(sessao).RetornaTabela("select * from agenda_tarefas where tipo_tarefa = " & CInt(AgendaTarefas.TipoTarefa.AtualizacaoAutomatica).ToString())
        ' A single row shows that neither the repeated entry nor the invalid one was written.
        Assert.Equal(1, lista.Rows.Count)
        Assert.Equal("10:00", lista.Rows(0)("hora").ToString)
        ' Deleting by the id read back leaves no schedule of this type for other tests.
        ' ExcluirAgenda must return True on success.
        Assert.True(tarefas.ExcluirAgenda(CInt(lista.Rows(0)("id"))))
    End Sub

    <Fact>
    Public Sub TarefaQuePassouDaHoraFicaComoNaoExecutada()
        Dim sessao = _banco.Sessao()
        Dim tarefas As New AgendaTarefas(sessao)
        ' Formatting with HH:mm drops the seconds, so the stored hour has minute precision. Going
        ' five minutes back makes today's occurrence already past, unless the clock has just
        ' crossed midnight.
        Dim hora As String = Now.AddMinutes(-5).ToString("HH:mm")
        ' Lido starts as True, so the pass below has to set it back to False for the missed run to
        ' show up as a notice.
        Dim agenda As New AgendaTarefas.stuAGENDA With {.Hora = hora, .Data = Today.AddDays(-10),
            .TipoMomento = AgendaTarefas.TipoMomento.Diariamente, .TipoTarefa = AgendaTarefas.TipoTarefa.ImportarPessoas, .Lido = True}
        Assert.Equal(AgendaTarefas.ResultadoGravacaoAgenda.Gravado, tarefas.IncluirAgenda(agenda))
        ' Uma semanal cujo dia ainda não chegou nesta semana não vira aviso.
        Dim futura As New AgendaTarefas.stuAGENDA With {.Hora = hora, .Data = Today.AddDays(3),
            .TipoMomento = AgendaTarefas.TipoMomento.Semanalmente, .TipoTarefa = AgendaTarefas.TipoTarefa.GERAR_CONTAS_RECEBER, .Lido = True}
        ' The weekly schedule acts as a control: the single result row expected below shows that
        ' the pass leaves it untouched.
        Assert.Equal(AgendaTarefas.ResultadoGravacaoAgenda.Gravado, tarefas.IncluirAgenda(futura))

        ' The pass records a missed run by filling resultado_execucao, so the query below selects
        ' only the rows it changed.
        tarefas.AtualizarTarefasNaoExecutadas()
        Dim linhas = New Consultas(sessao).RetornaTabela("select tipo_tarefa, lido, resultado_execucao, ultima_execucao from agenda_tarefas where resultado_execucao is not null")
        Assert.Equal(1, linhas.Rows.Count)
        Assert.Equal(CInt(AgendaTarefas.TipoTarefa.ImportarPessoas), CInt(linhas.Rows(0)("tipo_tarefa")))
        Assert.False(CBool(linhas.Rows(0)("lido")))
        Assert.Equal(AgendaTarefas.RESULTADO_NAO_EXECUTADA, linhas.Rows(0)("resultado_execucao"))
        ' The expected value is today's date plus the stored hour. Example: at 00:02 the hour is
        ' 23:57, and today at 23:57 lies in the future, so the next line moves it back to
        ' yesterday at 23:57.
        Dim previsto As Date = Today + TimeSpan.Parse(hora)
        If previsto > Now Then previsto = previsto.AddDays(-1)
        ' ultima_execucao must hold the scheduled moment that was missed, not the time the pass
        ' ran.
        Assert.Equal(previsto, CDate(linhas.Rows(0)("ultima_execucao")))
    End Sub

    <Fact>
    Public Sub AvisosDasDuasAgendasComoOPrincipalMostra()
        Dim sessao = _banco.Sessao()
        Dim comunicacao As New AgendaComunicacao(sessao)
        Assert.True(comunicacao.IncluirAgendaCom(New AgendaComunicacao.DadosAgendaCom With {.Descricao = "Coleta", .Tarefa = AgendaTarefas.TipoMomento.Diariamente,
            .Data = Today.AddDays(-3), .Hora = Now.AddMinutes(-5).ToString("HH:mm"), .ReceberRegistros = True, .Lido = True}))
        ' RetornarUltimoId is read right after the insert, so it gives the schedule just created.
        ' The equipment link and the MarcarComoLido call both use that id.
        Dim id As Integer = comunicacao.RetornarUltimoId()
        comunicacao.IncluiEquipamentoAgenda(id, 7)

        ' Como frmPRINCIPAL.VerificarAvisos.
        Call New AgendaTarefas(sessao).AtualizarTarefasNaoExecutadas()
        comunicacao.AtualizarTarefasNaoExecutadas()
        Dim avisos As New AvisoTarefa(sessao)
        ' DataTable.Select with a filter expression keeps only the rows whose origem equals the
        ' communication constant.
        Dim pendentes = avisos.RetornarAvisosPendentes().Select("origem = '" & AvisoTarefa.ORIGEM_COMUNICACAO & "'")
        Assert.Equal(1, pendentes.Length)
        Assert.Equal("Coleta", pendentes(0)("descricao"))

        ' Lido o aviso, a mesma falta não volta.
        avisos.MarcarComoLido(AvisoTarefa.ORIGEM_COMUNICACAO, id)
        comunicacao.AtualizarTarefasNaoExecutadas()
        Assert.Empty(avisos.RetornarAvisosPendentes().Select("origem = '" & AvisoTarefa.ORIGEM_COMUNICACAO & "'"))
    End Sub

    <Fact>
    Public Sub RelatorioPersonalizadoComParametros()
        Dim sessao = _banco.Sessao()
        Dim relatorios As New RelatoriosPersonalizados(sessao)
        Dim dados As New RelatoriosPersonalizados.DadosRelatorioPersonalizado With {.DadosSql = New RelatoriosPersonalizados.DadosSql(sessao)}

        ' InformarComandoSql returns an empty string when it accepts the command and a message
        ' otherwise. Here the test expects a delete command to be refused.
        Assert.NotEqual("", dados.DadosSql.InformarComandoSql("delete from pessoas"))
        Assert.Equal("", dados.DadosSql.InformarComandoSql("select nome from pessoas where criacao_data >= @DataInicio and nome like @Nome or nome = @nome"))
        ' The command names @DataInicio, @Nome and @nome, but only two parameters come back, in
        ' order of first appearance. Names that differ only by case count once, and the first
        ' spelling is the one kept.
        Assert.Equal({"DataInicio", "Nome"}, dados.DadosSql.Parametros.Select(Function(p) p.Nome).ToArray)
        ' Types are assigned by parameter name after the command is parsed. Localizar must return
        ' the same types later.
        dados.DadosSql.DefinirTipoParametro("DataInicio", TiposCampos.Data)

        ' Salvar validates the name first and the report file second. Only when both are filled
        ' does it return Sucesso and set dados.Id, which Localizar and Excluir use below.
        Assert.Equal(RelatoriosPersonalizados.ResultadoGravacaoRelatorioPersonalizado.NomeNaoPreenchido, relatorios.Salvar(dados))
        dados.Nome = "Pessoas novas"
        Assert.Equal(RelatoriosPersonalizados.ResultadoGravacaoRelatorioPersonalizado.MrtNaoPreenchido, relatorios.Salvar(dados))
        dados.ArquivoMrt = {1, 2, 3}
        Assert.Equal(RelatoriosPersonalizados.ResultadoGravacaoRelatorioPersonalizado.Sucesso, relatorios.Salvar(dados))

        ' Como frmREL_PERSONALIZADOS_IMPRIMIR: o relatório volta com os tipos dos parâmetros.
        Dim lido As New RelatoriosPersonalizados.DadosRelatorioPersonalizado With {.DadosSql = New RelatoriosPersonalizados.DadosSql(sessao)}
        Assert.True(relatorios.Localizar(dados.Id, lido))
        Assert.Equal(TiposCampos.Data, lido.DadosSql.Parametros.First(Function(p) p.Nome = "DataInicio").Tipo)
        Assert.Equal(New Byte() {1, 2, 3}, lido.ArquivoMrt)

        ' This name differs from the saved one only by case and a trailing space, yet it is
        ' rejected as an existing name.
        Dim outro As New RelatoriosPersonalizados.DadosRelatorioPersonalizado With {.Nome = "pessoas novas ", .ArquivoMrt = {1}, .DadosSql = lido.DadosSql}
        Assert.Equal(RelatoriosPersonalizados.ResultadoGravacaoRelatorioPersonalizado.NomeExistente, relatorios.Salvar(outro))
        Assert.True(relatorios.Excluir(dados.Id))
        ' Once the report is deleted, RetornarId returns 0 for its name.
        Assert.Equal(0, relatorios.RetornarId("Pessoas novas"))
    End Sub

    <Fact>
    Public Sub BackupAutomaticoGravaUmaCopiaDoBanco()
        Dim sessao = _banco.Sessao()
        Dim backup As New BackupAutomatico(sessao)
        Dim mensagens As New List(Of String)
        ' Collects every message raised through the Progresso event during the run.
        AddHandler backup.Progresso, Sub(m) mensagens.Add(m)

        Assert.False(backup.VerificarBackupAutomaticoJaExecutado())
        ' ExecutarBackupAutomatico returns an empty string on success. The copy must exist at
        ' RetornarCaminhoBackupLocal and must not be empty.
        Assert.Equal("", backup.ExecutarBackupAutomatico())
        Assert.True(File.Exists(backup.RetornarCaminhoBackupLocal()))
        Assert.True(New FileInfo(backup.RetornarCaminhoBackupLocal()).Length > 0)
        Assert.NotEmpty(mensagens)
        ' Como frmPRINCIPAL.BackupAutomatizado: nas 24 horas seguintes não há outro.
        Assert.True(New BackupAutomatico(sessao).VerificarBackupAutomaticoJaExecutado())

        ' Sem onde gravar (um arquivo no lugar da pasta Backup): a mensagem volta e BackupErro
        ' avisa o administrador.
        Dim pasta As String = Path.Combine(Path.GetTempPath(), "ferramentas_sem_pasta_" & Guid.NewGuid.ToString("N"))
        Directory.CreateDirectory(pasta)
        File.WriteAllText(Path.Combine(pasta, "Backup"), "")
        Dim semPasta = _banco.Sessao()
        semPasta.CaminhoApp = pasta & "\"
        Assert.NotEqual("", New BackupAutomatico(semPasta).ExecutarBackupAutomatico())
        ' The error flag is read through the first session even though the second session failed.
        ' The flag must therefore be written to configuration that both sessions share.
        Assert.Equal("True", sessao.LerConfig("BackupErro"))
        ' Deletes the temporary folder together with the file that blocked it.
        Directory.Delete(pasta, True)
    End Sub

    <Fact>
    Public Sub EmailVaiAoServidorSmtpDasConfiguracoes()
        Dim sessao = _banco.Sessao()
        Dim emails As New Emails(sessao)
        sessao.SalvarConfig("Email_Servidor_SMTP", "")
        ' With an empty SMTP server setting, Enviar throws InvalidOperationException.
        Assert.Throws(Of InvalidOperationException)(Sub() emails.Enviar("cliente@exemplo.com", "Aviso", "Texto", Nothing))

        ' Port 0 lets the system choose a free port. The chosen port is read back from
        ' LocalEndpoint and saved as the SMTP port.
        Dim servidor As New TcpListener(IPAddress.Loopback, 0)
        servidor.Start()
        Dim recebido As String = ""
        ' The fake server runs on a pool thread, so it can accept the connection while this thread
        ' calls Enviar.
        Dim atendimento = Task.Run(Sub() recebido = AtenderSmtp(servidor))
        sessao.SalvarConfig("Email_Servidor_SMTP", "127.0.0.1")
        sessao.SalvarConfig("Email_Porta_SMTP", CType(servidor.LocalEndpoint, IPEndPoint).Port.ToString)
        sessao.SalvarConfig("Email_Endereco_Origem", "estacionamento@exemplo.com")

        emails.Enviar("cliente@exemplo.com", "Pagamento em atraso", "Sua mensalidade venceu", Nothing)
        ' Wait returns False if the SMTP dialogue has not finished within ten seconds, so the test
        ' fails instead of hanging.
        Assert.True(atendimento.Wait(10000))
        servidor.Stop()
        ' The recipient from the RCPT command and the subject carried in the DATA section must
        ' both appear in the recorded dialogue.
        Assert.Contains("RCPT TO:<cliente@exemplo.com>", recebido)
        Assert.Contains("Pagamento em atraso", recebido)
    End Sub

    ''' <summary>Servidor SMTP mínimo: aceita uma mensagem e devolve o diálogo recebido.</summary>
    Private Shared Function AtenderSmtp(ByVal servidor As TcpListener) As String
        ' Serves exactly one client. It sends the 220 greeting first, answers DATA with 354 and
        ' then gathers body lines until a line holding only a dot. It answers QUIT with 221 and
        ' every other command with 250. AutoFlush sends each reply at once, and NewLine is set to
        ' CRLF as SMTP requires.
        Using cliente = servidor.AcceptTcpClient(), fluxo = cliente.GetStream(),
              leitor As New StreamReader(fluxo), escritor As New StreamWriter(fluxo) With {.AutoFlush = True, .NewLine = vbCrLf}
            Dim recebido As New Text.StringBuilder
            escritor.WriteLine("220 teste")
            Dim dados As Boolean
            Do
                Dim linha = leitor.ReadLine()
                ' A null line means the client closed the connection, which ends the loop.
                If linha Is Nothing Then Exit Do
                recebido.AppendLine(linha)
                ' While in data mode, every line is only recorded; just the lone dot ends the
                ' message and gets a 250 reply.
                If dados Then
                    If linha = "." Then dados = False : escritor.WriteLine("250 ok")
                ElseIf linha.StartsWith("DATA") Then
                    dados = True : escritor.WriteLine("354 fim com .")
                ElseIf linha.StartsWith("QUIT") Then
                    escritor.WriteLine("221 tchau") : Exit Do
                Else
                    escritor.WriteLine("250 ok")
                End If
            Loop
            Return recebido.ToString
        End Using
    End Function

End Class
