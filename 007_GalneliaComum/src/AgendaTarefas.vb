Imports Galnelia.DBA

''' <summary>
''' Tarefas agendadas (tabela agenda_tarefas): atualização automática, importação de pessoas,
''' importação de eventos de arquivo e geração de contas a receber. O gerenciador de tarefas as
''' executa e grava ultima_execucao e resultado_execucao; as não executadas são marcadas por
''' AtualizarTarefasNaoExecutadas e aparecem nos avisos (AvisoTarefa).
''' </summary>
Public Class AgendaTarefas

    Private Const LOG_INCLUSAO_AGENDA As Integer = 716
    Private Const LOG_EXCLUSAO_AGENDA As Integer = 717

    ''' <summary>Texto gravado em resultado_execucao de uma tarefa que passou da hora sem rodar.</summary>
    Public Const RESULTADO_NAO_EXECUTADA As String = "Tarefa não executada"

    Private minhaSESSAO As Sessao

    Public Sub New(ByVal DLLSessao As Sessao)
        minhaSESSAO = DLLSessao
    End Sub

    Public Enum TipoTarefa
        AtualizacaoAutomatica = 1
        GERAR_CONTAS_RECEBER = 2
        ImportarPessoas = 3
        ImportacaoEventosArquivo = 4
    End Enum

    ''' <summary>
    ''' Quando a tarefa roda: Todos e Diariamente todo dia na hora; Semanalmente no dia da semana
    ''' da data; Mensalmente no dia do mês da data.
    ''' </summary>
    Public Enum TipoMomento
        Todos = 0
        Diariamente = 1
        Semanalmente = 2
        Mensalmente = 3
    End Enum

    Public Enum ResultadoGravacaoAgenda
        Gravado = 0
        JaExiste = 1
        HoraInvalida = 2
        DataInvalida = 3
        RepeticaoInvalida = 4
        ErroGravacao = 5
        ''' <summary>Usuário com restrição de inclusão em Agenda de Tarefas: nada é gravado.</summary>
        SemPermissao = 8
    End Enum

    Public Structure stuAGENDA
        Public ID As Integer
        Public TipoTarefa As TipoTarefa
        Public TipoMomento As TipoMomento
        ''' <summary>A partir de quando a tarefa vale; Date.MinValue = sem data.</summary>
        Public Data As Date
        ''' <summary>"HH:mm".</summary>
        Public Hora As String
        Public UltimaExecucao As Date
        Public Obs As String
        Public Lido As Boolean
        Public Resultado As String
        ''' <summary>Repetição em minutos depois da hora (0 = não repete).</summary>
        Public Repeticao As Integer
        Public BackupRemoto As Boolean
    End Structure

    ''' <summary>
    ''' Grava uma tarefa nova. A mesma tarefa (tipo, momento, data e hora) não é gravada duas vezes:
    ''' devolve JaExiste.
    ''' </summary>
    Public Function IncluirAgenda(ByVal Dados As stuAGENDA) As ResultadoGravacaoAgenda
        Return GravarAgenda(0, Dados)
    End Function

    ''' <summary>Regrava a tarefa ID, com as mesmas regras da inclusão (outra tarefa igual dá JaExiste).</summary>
    Public Function AlterarAgenda(ByVal ID As Integer, ByVal Dados As stuAGENDA) As ResultadoGravacaoAgenda
        Return GravarAgenda(ID, Dados)
    End Function

    Private Function GravarAgenda(ByVal ID As Integer, ByVal Dados As stuAGENDA) As ResultadoGravacaoAgenda
        Dim restricoes As New RestricoesCadastros(minhaSESSAO)
        If restricoes.VerificaRestricaoCadastro(minhaSESSAO.DadosUsuario.ID, RestricoesCadastros.TiposTelasCadastro.AgendaTarefas, If(ID = 0, RestricoesCadastros.TiposAcao.Incluir, RestricoesCadastros.TiposAcao.Alterar)) Then Return ResultadoGravacaoAgenda.SemPermissao

        Dim resultado As ResultadoGravacaoAgenda = ChecaDados(Dados)
        If resultado <> ResultadoGravacaoAgenda.Gravado Then Return resultado

        Dim minhaDB As IDBConnection = modPUBLICO.Cria_Database(minhaSESSAO)

        Dim sql As String = "select id from agenda_tarefas where tipo_tarefa = @tipo and tipo_momento = @momento and " &
                            If(Dados.Data = Date.MinValue, "data is null", "data = @data") & " and " &
                            If(String.IsNullOrEmpty(Dados.Hora), "hora is null", "hora = @hora") & " and id <> @id"
        minhaDB.PreparaSelectComando(sql)
        minhaDB.Insere_Parametro("@id", ID, TiposCampos.Inteiro)
        minhaDB.Insere_Parametro("@tipo", CInt(Dados.TipoTarefa), TiposCampos.Inteiro)
        minhaDB.Insere_Parametro("@momento", CInt(Dados.TipoMomento), TiposCampos.Inteiro)
        If Dados.Data <> Date.MinValue Then minhaDB.Insere_Parametro("@data", Dados.Data.Date, TiposCampos.Data)
        If Not String.IsNullOrEmpty(Dados.Hora) Then minhaDB.Insere_Parametro("@hora", Dados.Hora, TiposCampos.Texto)
        Using existentes As DataTable = minhaDB.RetornaSelectComando()
            If existentes.Rows.Count > 0 Then Return ResultadoGravacaoAgenda.JaExiste
        End Using

        If ID = 0 Then minhaDB.Inicia_Insert("agenda_tarefas") Else minhaDB.Inicia_Update("agenda_tarefas")
        minhaDB.Insere_Campo("tipo_tarefa", CInt(Dados.TipoTarefa), TiposCampos.Inteiro)
        minhaDB.Insere_Campo("tipo_momento", CInt(Dados.TipoMomento), TiposCampos.Inteiro)
        minhaDB.Insere_Campo("data", If(Dados.Data = Date.MinValue, DBNull.Value, CObj(Dados.Data.Date)), TiposCampos.Data)
        minhaDB.Insere_Campo("hora", If(String.IsNullOrEmpty(Dados.Hora), DBNull.Value, CObj(Dados.Hora)), TiposCampos.Texto)
        minhaDB.Insere_Campo("obs", If(Dados.Obs, ""), TiposCampos.Texto)
        minhaDB.Insere_Campo("ultima_execucao", If(Dados.UltimaExecucao = Date.MinValue, DBNull.Value, CObj(Dados.UltimaExecucao)), TiposCampos.DataHora)
        minhaDB.Insere_Campo("lido", Dados.Lido, TiposCampos.Logico)
        minhaDB.Insere_Campo("resultado_execucao", If(String.IsNullOrEmpty(Dados.Resultado), DBNull.Value, CObj(Dados.Resultado)), TiposCampos.Texto)
        minhaDB.Insere_Campo("repeticao_minutos", Dados.Repeticao, TiposCampos.Inteiro)
        minhaDB.Insere_Campo("backup_remoto", Dados.BackupRemoto, TiposCampos.Logico)
        If ID <> 0 Then minhaDB.Insere_Where("id", ID, TiposCampos.Inteiro)

        If minhaDB.Atualiza() > 0 Then
            If ID = 0 Then modPUBLICO.GeraLog(minhaSESSAO, LOG_INCLUSAO_AGENDA, "ID " & minhaDB.RetornaUltimoID("agenda_tarefas").ToString)
            Return ResultadoGravacaoAgenda.Gravado
        End If
        Return ResultadoGravacaoAgenda.ErroGravacao
    End Function

    Public Function ExcluirAgenda(ByVal ID As Integer) As Boolean
        Dim minhaDB As IDBConnection = modPUBLICO.Cria_Database(minhaSESSAO)
        minhaDB.Inicia_Delete("agenda_tarefas")
        minhaDB.Insere_Where("id", ID, TiposCampos.Inteiro)
        If minhaDB.Atualiza() > 0 Then
            modPUBLICO.GeraLog(minhaSESSAO, LOG_EXCLUSAO_AGENDA, "ID " & ID.ToString)
            Return True
        End If
        Return False
    End Function

    ''' <summary>
    ''' Marca as tarefas cujo último horário previsto já passou sem execução: resultado
    ''' "Tarefa não executada", lido falso (vira aviso) e ultima_execucao no horário perdido, para
    ''' que a mesma falta não seja avisada de novo.
    ''' </summary>
    Public Sub AtualizarTarefasNaoExecutadas()
        Dim minhaDB As IDBConnection = modPUBLICO.Cria_Database(minhaSESSAO)
        Using tarefas As DataTable = minhaDB.RetornaTabela("select id, tipo_momento, data, hora, repeticao_minutos, ultima_execucao from agenda_tarefas")
            For Each linha As DataRow In tarefas.Rows
                Dim momento As TipoMomento = CType(If(IsDBNull(linha("tipo_momento")), 0, CInt(linha("tipo_momento"))), TipoMomento)
                MarcarSeNaoExecutada(minhaDB, "agenda_tarefas", linha, momento)
            Next
        End Using
    End Sub

    ''' <summary>Usado também pela agenda de comunicação, que tem as mesmas colunas de horário.</summary>
    Friend Shared Sub MarcarSeNaoExecutada(ByVal minhaDB As IDBConnection, ByVal tabela As String, ByVal linha As DataRow, ByVal momento As TipoMomento)
        Dim data As Date = If(IsDBNull(linha("data")), Date.MinValue, CDate(linha("data")))
        Dim repeticao As Integer = If(IsDBNull(linha("repeticao_minutos")), 0, CInt(linha("repeticao_minutos")))
        Dim previsto As Date? = RetornarUltimoMomentoPrevisto(momento, data, linha("hora").ToString, repeticao, Now, IsDBNull(linha("ultima_execucao")))
        If Not previsto.HasValue Then Exit Sub

        If Not IsDBNull(linha("ultima_execucao")) AndAlso CDate(linha("ultima_execucao")) >= previsto.Value Then Exit Sub

        minhaDB.Inicia_Update(tabela)
        minhaDB.Insere_Campo("resultado_execucao", RESULTADO_NAO_EXECUTADA, TiposCampos.Texto)
        minhaDB.Insere_Campo("lido", False, TiposCampos.Logico)
        minhaDB.Insere_Campo("ultima_execucao", previsto.Value, TiposCampos.DataHora)
        minhaDB.Insere_Where("id", CInt(linha("id")), TiposCampos.Inteiro)
        minhaDB.Atualiza()
    End Sub

    ''' <summary>
    ''' Último horário em que a tarefa devia ter rodado até agora, ou Nothing (sem hora, ainda não
    ''' começou ou mensal sem data). Ex.: diária às 10:00, agora 09:00 do dia 5 → dia 4 às 10:00.
    ''' Sem data, uma tarefa que nunca rodou só começa hoje (não se sabe desde quando existe):
    ''' no mesmo exemplo, Nothing.
    ''' </summary>
    Public Shared Function RetornarUltimoMomentoPrevisto(ByVal momento As TipoMomento, ByVal data As Date, ByVal hora As String,
                                                         ByVal repeticao As Integer, ByVal agora As Date, ByVal NuncaExecutada As Boolean) As Date?
        Dim horario As TimeSpan
        If String.IsNullOrEmpty(hora) OrElse Not TimeSpan.TryParse(hora, horario) Then Return Nothing

        Dim inicio As Date = If(data <> Date.MinValue, data.Date + horario, If(NuncaExecutada, agora.Date, Date.MinValue))
        Dim dia As Date = agora.Date

        ' Procura para trás o último dia em que a tarefa vale (até 31 dias cobre a mensal).
        For recuo As Integer = 0 To 31
            Dim candidato As Date = dia.AddDays(-recuo)
            Dim vale As Boolean
            Select Case momento
                Case TipoMomento.Semanalmente
                    vale = data <> Date.MinValue AndAlso candidato.DayOfWeek = data.DayOfWeek
                Case TipoMomento.Mensalmente
                    vale = data <> Date.MinValue AndAlso candidato.Day = Math.Min(data.Day, Date.DaysInMonth(candidato.Year, candidato.Month))
                Case Else
                    vale = True
            End Select
            If Not vale Then Continue For

            Dim previsto As Date = candidato + horario
            If previsto > agora Then Continue For
            If repeticao > 0 AndAlso candidato = agora.Date Then
                ' Com repetição, vale a última repetição já passada no dia.
                While previsto.AddMinutes(repeticao) <= agora AndAlso previsto.AddMinutes(repeticao).Date = candidato
                    previsto = previsto.AddMinutes(repeticao)
                End While
            End If
            If previsto < inicio Then Return Nothing
            Return previsto
        Next
        Return Nothing
    End Function

    Private Function ChecaDados(ByRef Dados As stuAGENDA) As ResultadoGravacaoAgenda
        If Not String.IsNullOrEmpty(Dados.Hora) Then
            Dados.Hora = Dados.Hora.Trim
            Dim horario As TimeSpan
            If Not TimeSpan.TryParse(Dados.Hora, horario) OrElse horario.TotalHours >= 24 OrElse horario.Ticks < 0 Then Return ResultadoGravacaoAgenda.HoraInvalida
            Dados.Hora = horario.ToString("hh\:mm")
        End If
        If Dados.Data <> Date.MinValue AndAlso Not modPUBLICO.TestaPeriodoSmallDate(Dados.Data) Then Return ResultadoGravacaoAgenda.DataInvalida
        If Dados.Repeticao < 0 OrElse Dados.Repeticao > 1440 Then Return ResultadoGravacaoAgenda.RepeticaoInvalida
        Return ResultadoGravacaoAgenda.Gravado
    End Function

End Class
