Imports Galnelia.DBA

''' <summary>
''' Avisos das tarefas agendadas e dos agendamentos de comunicação: cada execução (ou falta de
''' execução) com resultado ainda não lido.
''' </summary>
Public Class AvisoTarefa

    ''' <summary>
    ''' These origin values are also the table names. MarcarComoLido uses them directly as the table
    ''' to update.
    ''' </summary>
    Public Const ORIGEM_TAREFA As String = "agenda_tarefas"
    Public Const ORIGEM_COMUNICACAO As String = "agenda_comunicacao"

    Private minhaSESSAO As Sessao

    Public Sub New(ByVal DLLSessao As Sessao)
        minhaSESSAO = DLLSessao
    End Sub

    ''' <summary>
    ''' Avisos não lidos, mais recentes primeiro. Colunas: origem (a tabela), id, descricao,
    ''' ultima_execucao e resultado.
    ''' </summary>
    Public Function RetornarAvisosPendentes() As DataTable
        ' The table is built by hand so that rows from both sources share one set of columns
        ' before sorting.
        Dim avisos As New DataTable("avisos")
        avisos.Columns.Add("origem", GetType(String))
        avisos.Columns.Add("id", GetType(Integer))
        avisos.Columns.Add("descricao", GetType(String))
        avisos.Columns.Add("ultima_execucao", GetType(Date))
        avisos.Columns.Add("resultado", GetType(String))

        Dim minhaDB As IDBConnection = modPUBLICO.Cria_Database(minhaSESSAO)

        ' Only unread rows that have an execution result become notices. Executions that never
        ' produced a result do not appear.
        Using tarefas As DataTable = minhaDB.RetornaTabela("select id, tipo_tarefa, ultima_execucao, resultado_execucao from agenda_tarefas where lido = " & minhaDB.BooleanSQL(False) & " and resultado_execucao is not null")
            For Each linha As DataRow In tarefas.Rows
                ' A NULL tipo_tarefa becomes 0 before the cast. DescricaoTarefa then falls back to
                ' the generic name unless 0 is one of its listed cases.
                Dim tipo As AgendaTarefas.TipoTarefa = CType(If(IsDBNull(linha("tipo_tarefa")), 0, CInt(linha("tipo_tarefa"))), AgendaTarefas.TipoTarefa)
                ' ultima_execucao is copied as read, so a DBNull stays DBNull in the Date column.
                avisos.Rows.Add(ORIGEM_TAREFA, CInt(linha("id")), DescricaoTarefa(tipo), linha("ultima_execucao"), linha("resultado_execucao").ToString)
            Next
        End Using

        Using agendas As DataTable = minhaDB.RetornaTabela("select id, descricao, ultima_execucao, resultado_execucao from agenda_comunicacao where lido = " & minhaDB.BooleanSQL(False) & " and resultado_execucao is not null")
            For Each linha As DataRow In agendas.Rows
                Dim descricao As String = linha("descricao").ToString
                ' DBNull.ToString yields "", so a NULL or empty description gets the translated
                ' default name.
                If descricao = "" Then descricao = minhaSESSAO.TraduzPalavra("Agendamento de comunicação")
                avisos.Rows.Add(ORIGEM_COMUNICACAO, CInt(linha("id")), descricao, linha("ultima_execucao"), linha("resultado_execucao").ToString)
            Next
        End Using

        ' The sort runs over the merged rows, so tasks and communication schedules interleave by
        ' date. ToTable copies them in that order.
        avisos.DefaultView.Sort = "ultima_execucao desc"
        Return avisos.DefaultView.ToTable()
    End Function

    ''' <summary>Marca um aviso como lido (origem e id como em RetornarAvisosPendentes).</summary>
    Public Sub MarcarComoLido(ByVal Origem As String, ByVal ID As Integer)
        ' Any other origin is ignored without error. The name therefore reaches Inicia_Update only
        ' when it is one of the two known tables.
        If Origem <> ORIGEM_TAREFA AndAlso Origem <> ORIGEM_COMUNICACAO Then Exit Sub
        Dim minhaDB As IDBConnection = modPUBLICO.Cria_Database(minhaSESSAO)
        minhaDB.Inicia_Update(Origem)
        ' Sets the flag without checking that the ID exists. An unknown ID simply updates nothing.
        minhaDB.Insere_Campo("lido", True, TiposCampos.Logico)
        minhaDB.Insere_Where("id", ID, TiposCampos.Inteiro)
        minhaDB.Atualiza()
    End Sub

    ''' <summary>
    ''' Maps the task type to a translated display name. Types without a case, including a NULL type
    ''' read as 0, get the generic "Tarefa".
    ''' </summary>
    Private Function DescricaoTarefa(ByVal tipo As AgendaTarefas.TipoTarefa) As String
        Select Case tipo
            Case AgendaTarefas.TipoTarefa.AtualizacaoAutomatica
                Return minhaSESSAO.TraduzPalavra("Atualização automática")
            Case AgendaTarefas.TipoTarefa.GERAR_CONTAS_RECEBER
                Return minhaSESSAO.TraduzPalavra("Gerar contas a receber")
            Case AgendaTarefas.TipoTarefa.ImportarPessoas
                Return minhaSESSAO.TraduzPalavra("Importar pessoas")
            Case AgendaTarefas.TipoTarefa.ImportacaoEventosArquivo
                Return minhaSESSAO.TraduzPalavra("Importação de eventos de arquivo")
            Case Else
                Return minhaSESSAO.TraduzPalavra("Tarefa")
        End Select
    End Function

End Class
