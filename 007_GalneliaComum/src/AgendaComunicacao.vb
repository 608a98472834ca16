Imports Galnelia.DBA

''' <summary>
''' Agendamentos de comunicação com os equipamentos (tabela agenda_comunicacao e os equipamentos
''' de cada um em agenda_comunicacao_equips): o que enviar e receber, em que data e hora.
''' Tarefa é o momento, com os códigos de AgendaTarefas.TipoMomento.
''' </summary>
Public Class AgendaComunicacao

    ''' <summary>
    ''' Log codes for inclusion and alteration; exclusion writes no log.
    ''' </summary>
    Private Const LOG_INCLUSAO_AGENDA_COM As Integer = 718
    Private Const LOG_ALTERACAO_AGENDA_COM As Integer = 719

    ''' <summary>
    ''' Used for every database connection and for the logs this class writes.
    ''' </summary>
    Private minhaSESSAO As Sessao

    Public Sub New(ByVal DLLSessao As Sessao)
        minhaSESSAO = DLLSessao
    End Sub

    ''' <summary>
    ''' Mirrors the columns of agenda_comunicacao written by InsereCampos. Tarefa holds an
    ''' AgendaTarefas.TipoMomento code.
    ''' </summary>
    Public Structure DadosAgendaCom
        Public ID As Integer
        ''' <summary>Date.MinValue = sem data.</summary>
        Public Data As Date
        ''' <summary>"HH:mm"; vazio = sem hora.</summary>
        Public Hora As String
        Public Tarefa As Integer
        Public Descricao As String
        ''' <summary>
        ''' Minutes between repetitions on the scheduled day; 0 means no repetition.
        ''' </summary>
        Public Repeticao As Integer
        Public EnviarData As Boolean
        Public EnviarPessoas As Boolean
        Public EnviarHorarios As Boolean
        Public EnviarAcionamentos As Boolean
        Public ReceberRegistros As Boolean
        Public EnviarDigitais As Boolean
        ''' <summary>
        ''' Stored in the digitais_tipo_acao column as an integer.
        ''' </summary>
        Public TipoEnvioDigital As Byte
        Public EnviarDigitaisLiberados As Boolean
        Public ReceberDigitais As Boolean
        Public ReceberSomenteDigitaisNovas As Boolean
        ''' <summary>
        ''' Date.MinValue is written as NULL.
        ''' </summary>
        Public UltimaExecucao As Date
        Public Lido As Boolean
        Public Resultado As String
    End Structure

    ''' <summary>
    ''' Inserts the row only; the equipment links are added afterwards with IncluiEquipamentoAgenda.
    ''' The ID in the log is read back by RetornarUltimoId on a separate connection. Returns False
    ''' when no row was inserted, and then no log is written.
    ''' </summary>
    Public Function IncluirAgendaCom(ByVal Dados As DadosAgendaCom) As Boolean
        Dim minhaDB As IDBConnection = modPUBLICO.Cria_Database(minhaSESSAO)
        minhaDB.Inicia_Insert("agenda_comunicacao")
        InsereCampos(minhaDB, Dados)
        If minhaDB.Atualiza() > 0 Then
            modPUBLICO.GeraLog(minhaSESSAO, LOG_INCLUSAO_AGENDA_COM, "ID " & RetornarUltimoId().ToString)
            Return True
        End If
        Return False
    End Function

    ''' <summary>
    ''' Rewrites every column of row ID through InsereCampos. Unlike AgendaTarefas, no duplicate
    ''' check is made. False means no row matched.
    ''' </summary>
    Public Function AlterarAgendaCom(ByVal ID As Integer, ByVal Dados As DadosAgendaCom) As Boolean
        Dim minhaDB As IDBConnection = modPUBLICO.Cria_Database(minhaSESSAO)
        minhaDB.Inicia_Update("agenda_comunicacao")
        InsereCampos(minhaDB, Dados)
        minhaDB.Insere_Where("id", ID, TiposCampos.Inteiro)
        If minhaDB.Atualiza() > 0 Then
            modPUBLICO.GeraLog(minhaSESSAO, LOG_ALTERACAO_AGENDA_COM, "ID " & ID.ToString)
            Return True
        End If
        Return False
    End Function

    ''' <summary>Exclui o agendamento e os equipamentos dele.</summary>
    Public Function ExcluirAgendaCom(ByVal ID As Integer) As Boolean
        ' The equipment links are deleted first, so they are gone even when the agenda delete
        ' affects no rows. The return value reflects only the agenda delete.
        ApagaEquipamentoAgenda(ID)
        Dim minhaDB As IDBConnection = modPUBLICO.Cria_Database(minhaSESSAO)
        minhaDB.Inicia_Delete("agenda_comunicacao")
        minhaDB.Insere_Where("id", ID, TiposCampos.Inteiro)
        Return minhaDB.Atualiza() > 0
    End Function

    ''' <summary>Id do último agendamento incluído (0 quando não há nenhum).</summary>
    Public Function RetornarUltimoId() As Integer
        Return modPUBLICO.Cria_Database(minhaSESSAO).RetornaUltimoID("agenda_comunicacao")
    End Function

    Public Sub ApagaEquipamentoAgenda(ByVal AgendaID As Integer)
        ' Removes all equipment links of the agenda. Followed by IncluiEquipamentoAgenda for each
        ' chosen equipment, this replaces the list.
        Dim minhaDB As IDBConnection = modPUBLICO.Cria_Database(minhaSESSAO)
        minhaDB.Inicia_Delete("agenda_comunicacao_equips")
        minhaDB.Insere_Where("agenda_id", AgendaID, TiposCampos.Inteiro)
        minhaDB.Atualiza()
    End Sub

    Public Sub IncluiEquipamentoAgenda(ByVal AgendaID As Integer, ByVal EquipamentoID As Integer)
        ' Adds one agenda-to-equipment link. ExecutarAgendaComunicacao iterates these rows.
        Dim minhaDB As IDBConnection = modPUBLICO.Cria_Database(minhaSESSAO)
        minhaDB.Inicia_Insert("agenda_comunicacao_equips")
        minhaDB.Insere_Campo("agenda_id", AgendaID, TiposCampos.Inteiro)
        minhaDB.Insere_Campo("equipamento_id", EquipamentoID, TiposCampos.Inteiro)
        minhaDB.Atualiza()
    End Sub

    ''' <summary>
    ''' Como AgendaTarefas.AtualizarTarefasNaoExecutadas, para os agendamentos de comunicação.
    ''' </summary>
    Public Sub AtualizarTarefasNaoExecutadas()
        Dim minhaDB As IDBConnection = modPUBLICO.Cria_Database(minhaSESSAO)
        Using agendas As DataTable = minhaDB.RetornaTabela("select id, tarefa, data, hora, repeticao_minutos, ultima_execucao from agenda_comunicacao")
            For Each linha As DataRow In agendas.Rows
                Dim momento As AgendaTarefas.TipoMomento = CType(If(IsDBNull(linha("tarefa")), 0, CInt(linha("tarefa"))), AgendaTarefas.TipoMomento)
                AgendaTarefas.MarcarSeNaoExecutada(minhaDB, "agenda_comunicacao", linha, momento)
            Next
        End Using
    End Sub

    Private Sub InsereCampos(ByVal minhaDB As IDBConnection, ByVal Dados As DadosAgendaCom)
        ' Shared by insert and update, so both always write every column. A date without time is
        ' stored date-only, and Date.MinValue becomes NULL.
        minhaDB.Insere_Campo("data", If(Dados.Data = Date.MinValue, DBNull.Value, CObj(Dados.Data.Date)), TiposCampos.Data)
        minhaDB.Insere_Campo("hora", If(String.IsNullOrEmpty(Dados.Hora), DBNull.Value, CObj(Dados.Hora)), TiposCampos.Texto)
        minhaDB.Insere_Campo("tarefa", Dados.Tarefa, TiposCampos.Inteiro)
        ' A Descricao of Nothing is stored as an empty string, not NULL.
        minhaDB.Insere_Campo("descricao", If(Dados.Descricao, ""), TiposCampos.Texto)
        minhaDB.Insere_Campo("repeticao_minutos", Dados.Repeticao, TiposCampos.Inteiro)
        minhaDB.Insere_Campo("enviar_data", Dados.EnviarData, TiposCampos.Logico)
        minhaDB.Insere_Campo("enviar_pessoas", Dados.EnviarPessoas, TiposCampos.Logico)
        minhaDB.Insere_Campo("enviar_horarios", Dados.EnviarHorarios, TiposCampos.Logico)
        minhaDB.Insere_Campo("enviar_acionamentos", Dados.EnviarAcionamentos, TiposCampos.Logico)
        minhaDB.Insere_Campo("receber_registros", Dados.ReceberRegistros, TiposCampos.Logico)
        minhaDB.Insere_Campo("enviar_digitais", Dados.EnviarDigitais, TiposCampos.Logico)
        minhaDB.Insere_Campo("digitais_tipo_acao", CInt(Dados.TipoEnvioDigital), TiposCampos.Inteiro)
        minhaDB.Insere_Campo("digitais_liberados", Dados.EnviarDigitaisLiberados, TiposCampos.Logico)
        minhaDB.Insere_Campo("receber_digitais", Dados.ReceberDigitais, TiposCampos.Logico)
        minhaDB.Insere_Campo("somente_digitais_novas", Dados.ReceberSomenteDigitaisNovas, TiposCampos.Logico)
        ' An update with UltimaExecucao = Date.MinValue clears ultima_execucao to NULL. The
        ' gerenciador's EstaNaHora then treats the schedule as never run.
        minhaDB.Insere_Campo("ultima_execucao", If(Dados.UltimaExecucao = Date.MinValue, DBNull.Value, CObj(Dados.UltimaExecucao)), TiposCampos.DataHora)
        minhaDB.Insere_Campo("lido", Dados.Lido, TiposCampos.Logico)
        ' An empty or Nothing result is stored as NULL.
        minhaDB.Insere_Campo("resultado_execucao", If(String.IsNullOrEmpty(Dados.Resultado), DBNull.Value, CObj(Dados.Resultado)), TiposCampos.Texto)
    End Sub

End Class
