Imports Galnelia.Comum
Imports Galnelia.DBA

''' <summary>
''' O trabalho de cada ciclo do serviço: as tarefas de agenda_tarefas e os agendamentos de
''' agenda_comunicacao cujo horário (AgendaTarefas.RetornarUltimoMomentoPrevisto) já passou sem
''' execução são executados; ultima_execucao, resultado_execucao e lido = falso ficam gravados,
''' e viram os avisos de AvisoTarefa no programa principal. Depois, o backup automático, se não
''' houve um nas últimas 24 horas.
''' </summary>
Partial Public Class GerenciadorTarefas

    ''' <summary>
    ''' Set once by the constructor. The service's timer handler also reads it to log errors that
    ''' escape ExecutarTarefasPendentes.
    ''' </summary>
    Public ReadOnly Sessao As Sessao

    Public Sub New(ByVal Sessao As Sessao)
        Me.Sessao = Sessao
    End Sub

    ''' <summary>
    ''' One cycle, in a fixed order. First the due agenda_tarefas rows, then the due
    ''' agenda_comunicacao rows, then the automatic backup check. Each due row runs synchronously
    ''' and its result is written before the next row is examined.
    ''' </summary>
    Public Sub ExecutarTarefasPendentes()
        ' When the session's RFT flag is set, nothing runs in this cycle, the backup included.
        If Sessao.RFT Then Exit Sub

        Dim minhaDB As IDBConnection = Cria_Database(Sessao)
        Using tarefas As DataTable = minhaDB.RetornaTabela("select id, tipo_tarefa, tipo_momento, data, hora, repeticao_minutos, ultima_execucao from agenda_tarefas order by id")
            For Each linha As DataRow In tarefas.Rows
                If EstaNaHora(linha, linha("tipo_momento")) Then
                    GravarExecucao("agenda_tarefas", CInt(linha("id")), ExecutarTarefa(CType(CInt(linha("tipo_tarefa")), AgendaTarefas.TipoTarefa)))
                End If
            Next
        End Using

        ' select * is used because ExecutarAgendaComunicacao reads the send/receive flag columns
        ' from the same row. In this table the moment code is stored in the column named tarefa.
        Using agendas As DataTable = minhaDB.RetornaTabela("select * from agenda_comunicacao order by id")
            For Each linha As DataRow In agendas.Rows
                If EstaNaHora(linha, linha("tarefa")) Then
                    GravarExecucao("agenda_comunicacao", CInt(linha("id")), ExecutarAgendaComunicacao(linha))
                End If
            Next
        End Using

        Dim backup As New BackupAutomatico(Sessao)
        ' The backup runs only when BackupAutomatico reports that none has been done yet. It is
        ' checked after the schedules, whatever their results.
        If Not backup.VerificarBackupAutomaticoJaExecutado() Then backup.ExecutarBackupAutomatico()
    End Sub

    Private Function EstaNaHora(ByVal linha As DataRow, ByVal momento As Object) As Boolean
        ' DBNull data becomes Date.MinValue and DBNull repeticao_minutos becomes 0. A DBNull hora
        ' turns into "" through ToString, for which no moment is returned, so such a row is never
        ' due.
        Dim previsto As Date? = AgendaTarefas.RetornarUltimoMomentoPrevisto(CType(If(IsDBNull(momento), 0, CInt(momento)), AgendaTarefas.TipoMomento),
                                                                             If(IsDBNull(linha("data")), Date.MinValue, CDate(linha("data"))), linha("hora").ToString,
                                                                             If(IsDBNull(linha("repeticao_minutos")), 0, CInt(linha("repeticao_minutos"))), Now,
                                                                             IsDBNull(linha("ultima_execucao")))
        ' A row is due when a planned moment exists and the row never ran or last ran before that
        ' moment. Example: daily at 10:00, now day 5 at 10:01, last run day 4 at 10:00:30. The
        ' planned moment is day 5 at 10:00, so the row is due. After GravarExecucao writes Now,
        ' the next minute finds ultima_execucao later than day 5 at 10:00, so it does not run
        ' again.
        Return previsto.HasValue AndAlso (IsDBNull(linha("ultima_execucao")) OrElse CDate(linha("ultima_execucao")) < previsto.Value)
    End Function

    Private Sub GravarExecucao(ByVal Tabela As String, ByVal ID As Integer, ByVal Resultado As String)
        Dim minhaDB As IDBConnection = Cria_Database(Sessao)
        minhaDB.Inicia_Update(Tabela)
        ' Writes the finish time (Now), not the planned moment. Because Now is later than the
        ' planned moment, the next cycle's EstaNaHora returns False for this row.
        minhaDB.Insere_Campo("ultima_execucao", Now, TiposCampos.DataHora)
        minhaDB.Insere_Campo("resultado_execucao", Resultado, TiposCampos.Texto)
        ' lido = False makes the result show as an unread notice in the main program.
        minhaDB.Insere_Campo("lido", False, TiposCampos.Logico)
        minhaDB.Insere_Where("id", ID, TiposCampos.Inteiro)
        minhaDB.Atualiza()
    End Sub

    ''' <summary>Executa a tarefa e devolve o texto do resultado.</summary>
    Private Function ExecutarTarefa(ByVal Tipo As AgendaTarefas.TipoTarefa) As String
        ' Any exception from a task is logged and turned into a result text. The row still gets
        ' ultima_execucao written, so it is not retried every minute, and the remaining rows are
        ' still processed.
        Try
            Select Case Tipo
                Case AgendaTarefas.TipoTarefa.AtualizacaoAutomatica
                    Return ExecutarAtualizacaoAutomatica()
                Case AgendaTarefas.TipoTarefa.GERAR_CONTAS_RECEBER
                    ' GerarContas reports success or failure as a Boolean, which becomes one of
                    ' two fixed texts.
                    If New ContasReceber(Sessao).GerarContas() Then Return Sessao.TraduzPalavra("Geração concluída com êxito")
                    Return Sessao.TraduzPalavra("Houve um erro ao gerar contas")
                Case AgendaTarefas.TipoTarefa.ImportarPessoas
                    Return ExecutarImportacaoPessoas()
                Case AgendaTarefas.TipoTarefa.ImportacaoEventosArquivo
                    Return ExecutarImportacaoEventos()
                ' An unrecognised tipo_tarefa still receives a result and an execution time.
                Case Else
                    Return Sessao.TraduzPalavra("Tarefa desconhecida")
            End Select
        Catch ex As Exception
            GravaErro(Sessao, ex)
            Return Sessao.TraduzPalavra("Houve um erro inesperado") & ": " & ex.Message
        End Try
    End Function

    ''' <summary>
    ''' Como frmSO_AT_AUTOMATICAS.Atualizar, sem janelas: consulta o serviço online e baixa a versão
    ''' disponível para a pasta Atualizacoes (o programa principal a instala ao iniciar).
    ''' </summary>
    Private Function ExecutarAtualizacaoAutomatica() As String
        ' The setting is compared in lower case, so "True" and "TRUE" both enable the update.
        If Sessao.LerConfig("HabilitaAtAuto").ToLower <> "true" Then Return Sessao.TraduzPalavra("Atualização automática desabilitada")

        Dim cnpj As String = ""
        ' The CNPJ comes from company id 1. With no such row it stays "". Somente_Numeros is
        ' applied before the query is sent.
        Using empresa As DataTable = Cria_Database(Sessao).RetornaTabela("select cnpj from empresas where id = 1")
            If empresa.Rows.Count > 0 Then cnpj = empresa.Rows(0)("cnpj").ToString
        End Using

        Dim servico As New ServicosOnline(Sessao)
        ' The running assembly's major, minor and build numbers are reported to the online service
        ' before the check.
        Dim versao As Version = GetType(GerenciadorTarefas).Assembly.GetName.Version
        servico.InformaVersao(versao.Major.ToString, versao.Minor.ToString, versao.Build.ToString)

        Dim strVersao As String = ""
        Dim strUrl As String = ""
        ' strVersao and strUrl are filled through the call's ByRef arguments.
        Select Case servico.VerificaAtualizacaoAutomatica(Somente_Numeros(cnpj), 0, strVersao, strUrl)
            Case ServicosOnline.ResultadoVerificacaoAtualizacaoAutomatica.VersaoDisponivel
                ' strVersao becomes part of a file name, so Nothing or any invalid file-name
                ' character stops the task before anything is downloaded.
                If strVersao Is Nothing OrElse strVersao.IndexOfAny(IO.Path.GetInvalidFileNameChars()) >= 0 Then Return Sessao.TraduzPalavra("Caminho do arquivo local inválido")
                Dim pasta As String = Sessao.CaminhoApp & "Atualizacoes\"
                ' Paths are built with backslashes and converted to the platform separator only
                ' when the file system is touched. The configuration stores caminhoLocal in its
                ' backslash form.
                IO.Directory.CreateDirectory(pasta.Replace("\", IO.Path.DirectorySeparatorChar))
                ' Example: strVersao "2.5.1" gives Atualizacoes\at-EstacionamentoNet_2.5.1.exe
                ' under CaminhoApp.
                Dim caminhoLocal As String = pasta & "at-EstacionamentoNet_" & strVersao & ".exe"
                Dim inicio As Date = Now
                Using cliente As New Net.WebClient
                    ' DownloadFile blocks until it finishes. A failure throws into
                    ' ExecutarTarefa's Catch, so neither setting below is saved and no online log
                    ' is written.
                    cliente.DownloadFile(strUrl, caminhoLocal.Replace("\", IO.Path.DirectorySeparatorChar))
                End Using
                Sessao.SalvarConfig("UltVersaoBaixada", strVersao)
                Sessao.SalvarConfig("UltCaminhoVersaoBaixada", caminhoLocal)
                ' The log records the start time taken before the download and the end time after
                ' it.
                servico.SalvarLog(0, inicio, Now, Sessao.TraduzPalavra("Atualização automática") & " - " & Sessao.TraduzPalavra("OK"), ServicosOnline.TipoServicoOnline.AtualizacaoAutomatica)
                Return Sessao.TraduzPalavra("Atualização baixada") & ": " & strVersao
            Case ServicosOnline.ResultadoVerificacaoAtualizacaoAutomatica.VersaoMaisRecente
                Return Sessao.TraduzPalavra("Você já possui a última versão do sistema.")
            Case ServicosOnline.ResultadoVerificacaoAtualizacaoAutomatica.ContratoNaoEncontrado
                Return Sessao.TraduzPalavra("O sistema não conseguiu localizar o contrato do serviço para a empresa. Entre em contato com seu revendedor para mais informações.")
            Case ServicosOnline.ResultadoVerificacaoAtualizacaoAutomatica.ContratoVencido
                Return Sessao.TraduzPalavra("A validade do contrato do serviço para a empresa foi excedida. Entre em contato com seu revendedor para mais informações.")
            Case ServicosOnline.ResultadoVerificacaoAtualizacaoAutomatica.FalhaAutenticacao
                Return Sessao.TraduzPalavra("Houve uma falha na autenticação com o servidor. Tente novamente.")
            Case Else
                Return Sessao.TraduzPalavra("Não foi possível consultar o estado do serviço. Verifique sua conexão com a internet.")
        End Select
    End Function

End Class
