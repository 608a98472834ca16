Imports Galnelia.Comum
Imports Galnelia.DBA

''' <summary>
''' Faixas de um horário (horarios_itens): início e fim "HH:mm", dias da semana e feriado, limite
''' de acessos por período e sentido liberado. Um limite pode valer só para alguns equipamentos
''' (horarios_itens_equips); sem equipamentos ligados vale para todos.
''' </summary>
Public Class HorariosItens

    ''' <summary>
    ''' Session that supplies the connection and the current user ID (0 means none) for each call.
    ''' </summary>
    Private minhaSESSAO As Sessao

    Public Sub New(ByVal DLLSessao As Sessao)
        minhaSESSAO = DLLSessao
    End Sub

    ''' <summary>Sentido liberado na faixa; a ordem é a da lista da tela.</summary>
    Public Enum TipoLiberar As Short
        AmbosLados = 0
        Entrada = 1
        Saida = 2
    End Enum

    ''' <summary>Os sufixos numeram os valores; os códigos sem sufixo são os do campo Fim.</summary>
    Public Enum ResultadoGravacaoItensHorario
        OK = 0
        CaracteresInvalidos_1 = 1
        CamposObrigatorioNaoInformado_2 = 2
        CaracteresInvalidos = 3
        CamposObrigatorioNaoInformado_4 = 4
        ValidaHora_5 = 5
        ErroAoGravarRegistro_7 = 7
        RegistroNaoExiste_8 = 8
        UsuarioNaoExiste_9 = 9
    End Enum

    Public Structure stuHORARIOITENS
        Public ID As Integer
        Public HorarioID As Integer
        Public Inicio As String
        Public Fim As String
        Public Segunda As Boolean
        Public Terca As Boolean
        Public Quarta As Boolean
        Public Quinta As Boolean
        Public Sexta As Boolean
        Public Sabado As Boolean
        Public Domingo As Boolean
        Public Feriado As Boolean
        ''' <summary>0: sem limite.</summary>
        Public LimiteAcessos As Integer
        Public TipoLimite As TipoLimiteItemHorario
        Public Liberar As TipoLiberar
    End Structure

    ''' <summary>
    ''' Each time is trimmed, then checked for AntiSQLIn and then with IsDate: first Inicio, then
    ''' Fim, each with its own result code. Only a Fim strictly below Inicio, as compared through
    ''' Minutos, is refused, so a range whose start equals its end passes. The user and the
    ''' existence of the parent schedule are checked last, just before the insert.
    ''' </summary>
    Public Function IncluirItemHorario(ByVal Dados As stuHORARIOITENS) As ResultadoGravacaoItensHorario
        Dim DB As IDBConnection = Cria_Database(minhaSESSAO)

        Dados.Inicio = If(Dados.Inicio, "").Trim
        Dados.Fim = If(Dados.Fim, "").Trim
        If DB.AntiSQLIn(Dados.Inicio) Then Return ResultadoGravacaoItensHorario.CaracteresInvalidos_1
        ' IsDate uses the current culture and accepts more than "HH:mm", e.g. "8:05" or
        ' "08:30:45". The stored form is normalised further down.
        If Not IsDate(Dados.Inicio) Then Return ResultadoGravacaoItensHorario.CamposObrigatorioNaoInformado_2
        If DB.AntiSQLIn(Dados.Fim) Then Return ResultadoGravacaoItensHorario.CaracteresInvalidos
        If Not IsDate(Dados.Fim) Then Return ResultadoGravacaoItensHorario.CamposObrigatorioNaoInformado_4
        If Minutos(Dados.Fim) < Minutos(Dados.Inicio) Then Return ResultadoGravacaoItensHorario.ValidaHora_5
        If minhaSESSAO.DadosUsuario.ID = 0 Then Return ResultadoGravacaoItensHorario.UsuarioNaoExiste_9
        ' The parent schedule must exist. Without it the item would point to no schedule.
        If Not ExisteComParametros(DB, "select id from horarios where id = @p0", Dados.HorarioID) Then Return ResultadoGravacaoItensHorario.RegistroNaoExiste_8

        DB.Inicia_Insert("horarios_itens")
        DB.Insere_Campo("horario_id", Dados.HorarioID, TiposCampos.Inteiro)
        ' CDate parses the text again and it is formatted as two-digit 24-hour "HH:mm", so "8:05"
        ' is stored as "08:05" and "08:30:45" as "08:30", with the seconds dropped.
        DB.Insere_Campo("inicio", CDate(Dados.Inicio).ToString("HH:mm"), TiposCampos.Texto)
        DB.Insere_Campo("fim", CDate(Dados.Fim).ToString("HH:mm"), TiposCampos.Texto)
        DB.Insere_Campo("seg", Dados.Segunda, TiposCampos.Logico)
        DB.Insere_Campo("ter", Dados.Terca, TiposCampos.Logico)
        DB.Insere_Campo("qua", Dados.Quarta, TiposCampos.Logico)
        DB.Insere_Campo("qui", Dados.Quinta, TiposCampos.Logico)
        DB.Insere_Campo("sex", Dados.Sexta, TiposCampos.Logico)
        DB.Insere_Campo("sab", Dados.Sabado, TiposCampos.Logico)
        DB.Insere_Campo("dom", Dados.Domingo, TiposCampos.Logico)
        DB.Insere_Campo("fer", Dados.Feriado, TiposCampos.Logico)
        DB.Insere_Campo("limite_acessos", Dados.LimiteAcessos, TiposCampos.Inteiro)
        ' Both enums are stored as their integer values, so reordering their members would change
        ' the meaning of rows already saved.
        DB.Insere_Campo("tipo_limite", CInt(Dados.TipoLimite), TiposCampos.Inteiro)
        DB.Insere_Campo("liberar", CInt(Dados.Liberar), TiposCampos.Inteiro)

        ' Only success or failure is returned. The new item's ID is not, so a caller that wants to
        ' link equipment has to obtain it separately.
        If DB.Atualiza() > 0 Then Return ResultadoGravacaoItensHorario.OK
        Return ResultadoGravacaoItensHorario.ErroAoGravarRegistro_7
    End Function

    ''' <summary>Apaga todas as faixas do horário (os equipamentos ligados são apagados antes, por ApagaItensEquipamentos).</summary>
    Public Sub ExcluirItemHorarioGrupo(ByVal HorarioID As Integer)
        ' Deletes every item of the schedule in one statement. It returns nothing, and a schedule
        ' with no items is not an error.
        Dim DB As IDBConnection = Cria_Database(minhaSESSAO)
        DB.Inicia_Delete("horarios_itens")
        DB.Insere_Where("horario_id", HorarioID, TiposCampos.Inteiro)
        DB.Atualiza()
    End Sub

#Region "EQUIPAMENTOS DA FAIXA"
    ''' <summary>
    ''' Adds one item-to-equipment row. Nothing here checks for an existing pair, so calling it
    ''' twice for the same equipment adds two rows.
    ''' </summary>
    Public Sub IncluiItensEquipamentos(ByVal ItemHorarioID As Integer, ByVal EquipamentoID As Integer)
        Dim DB As IDBConnection = Cria_Database(minhaSESSAO)
        DB.Inicia_Insert("horarios_itens_equips")
        DB.Insere_Campo("horario_item_id", ItemHorarioID, TiposCampos.Inteiro)
        DB.Insere_Campo("equipamento_id", EquipamentoID, TiposCampos.Inteiro)
        DB.Atualiza()
    End Sub

    ''' <summary>
    ''' Removes all equipment links of one item, which makes its limit apply to every piece of
    ''' equipment again. Calling this and then IncluiItensEquipamentos for each chosen ID replaces
    ''' the set.
    ''' </summary>
    Public Sub ApagaItensEquipamentos(ByVal ItemHorarioID As Integer)
        Dim DB As IDBConnection = Cria_Database(minhaSESSAO)
        DB.Inicia_Delete("horarios_itens_equips")
        DB.Insere_Where("horario_item_id", ItemHorarioID, TiposCampos.Inteiro)
        DB.Atualiza()
    End Sub

    ''' <summary>Equipamentos ligados à faixa, como "(3, 7)"; vazio quando a faixa vale para todos.</summary>
    Public Function RetornaLigacoesEquipamentos(ByVal ItemHorarioID As Integer) As String
        ' Sorted by equipment ID, so the text is the same whatever order the links were added in.
        Return RetornaListaIdsComParametros(Cria_Database(minhaSESSAO), "select equipamento_id from horarios_itens_equips where horario_item_id = @p0 order by equipamento_id", ItemHorarioID)
    End Function
#End Region

End Class
