Imports Galnelia.Comum
Imports Galnelia.DBA

''' <summary>
''' Horários de acesso (nome único). As faixas de cada horário ficam em HorariosItens; o horário 1
''' ("Livre") é fixo do banco.
''' </summary>
Public Class Horarios

    ''' <summary>
    ''' Event codes passed to GeraLog for insert, update and delete of a schedule.
    ''' </summary>
    Private Const LOG_INCLUSAO As Integer = 634
    Private Const LOG_ALTERACAO As Integer = 635
    Private Const LOG_EXCLUSAO As Integer = 636

    ''' <summary>
    ''' Session that supplies the connection, the current user ID (0 means none) and the log target
    ''' for every method.
    ''' </summary>
    Private minhaSESSAO As Sessao

    Public Sub New(ByVal DLLSessao As Sessao)
        minhaSESSAO = DLLSessao
    End Sub

    Public Structure stuHORARIO
        Public ID As Integer
        Public Nome As String
        Public ControleReg As ControleDeRegistro
    End Structure

    Public Enum ResultadoGravacaoHorario
        OK = 0
        NomeNaoInformado = 1
        CaracteresInvalidos = 2
        ExisteHorario = 3
        RegistroNaoExiste = 4
        UsuarioNaoExiste = 5
    End Enum

    Public Enum ResultadoExclusaoHorario
        OK = 0
        NIVEIS_LIGADOS = 1
        PESSOAS_LIGADAS = 2
        REGISTRO_NAO_EXISTE = 3
        USUARIO_NAO_EXISTE = 4
    End Enum

    ''' <summary>
    ''' ID 0 in the duplicate check means the name is compared against every existing schedule.
    ''' ChecaDados trims and may shorten the name on this local copy, so the insert uses the
    ''' normalised name. The ID written to the log is read back by that name, which relies on names
    ''' being unique.
    ''' </summary>
    Public Function IncluirHorario(ByVal Dados As stuHORARIO) As ResultadoGravacaoHorario
        Dim DB As IDBConnection = Cria_Database(minhaSESSAO)
        Dim resultado = ChecaDados(Dados, DB, 0)
        If resultado <> ResultadoGravacaoHorario.OK Then Return resultado

        DB.Inicia_Insert("horarios")
        DB.Insere_Campo("nome", Dados.Nome, TiposCampos.Texto)
        DB.Insere_Campo("criacao_usu_id", minhaSESSAO.DadosUsuario.ID, TiposCampos.Inteiro)
        DB.Insere_Campo("criacao_data", Now, TiposCampos.DataHora)
        ' Atualiza returning 0 affected rows is reported as RegistroNaoExiste.
        If DB.Atualiza() > 0 Then
            GeraLog(minhaSESSAO, LOG_INCLUSAO, "ID " & RetornaID(Dados.Nome).ToString)
            Return ResultadoGravacaoHorario.OK
        End If
        Return ResultadoGravacaoHorario.RegistroNaoExiste
    End Function

    ''' <summary>
    ''' Passing HorarioID to ChecaDados leaves this record out of the duplicate check, so saving it
    ''' with its own name is accepted. An ID with no row updates nothing and returns
    ''' RegistroNaoExiste.
    ''' </summary>
    Public Function AlterarHorario(ByVal HorarioID As Integer, ByVal Dados As stuHORARIO) As ResultadoGravacaoHorario
        Dim DB As IDBConnection = Cria_Database(minhaSESSAO)
        Dim resultado = ChecaDados(Dados, DB, HorarioID)
        If resultado <> ResultadoGravacaoHorario.OK Then Return resultado

        DB.Inicia_Update("horarios")
        DB.Insere_Campo("nome", Dados.Nome, TiposCampos.Texto)
        DB.Insere_Campo("alteracao_usu_id", minhaSESSAO.DadosUsuario.ID, TiposCampos.Inteiro)
        DB.Insere_Campo("alteracao_data", Now, TiposCampos.DataHora)
        DB.Insere_Where("id", HorarioID, TiposCampos.Inteiro)
        If DB.Atualiza() > 0 Then
            GeraLog(minhaSESSAO, LOG_ALTERACAO, "ID " & HorarioID.ToString)
            Return ResultadoGravacaoHorario.OK
        End If
        Return ResultadoGravacaoHorario.RegistroNaoExiste
    End Function

    ''' <summary>Recusa o horário usado em níveis ou pessoas; as faixas e seus equipamentos saem junto.</summary>
    Public Function ExcluirHorario(ByVal HorarioID As Object) As ResultadoExclusaoHorario
        ' The Object argument goes through CInt, so a numeric string such as "5" works and a value
        ' that cannot convert raises.
        Dim id As Integer = CInt(HorarioID)
        Dim DB As IDBConnection = Cria_Database(minhaSESSAO)

        ' The user is checked first, then links to levels, then links to people. A schedule used
        ' by both reports NIVEIS_LIGADOS.
        If minhaSESSAO.DadosUsuario.ID = 0 Then Return ResultadoExclusaoHorario.USUARIO_NAO_EXISTE
        If ExisteComParametros(DB, "select id from niveis_itens where horario_id = @p0", id) Then Return ResultadoExclusaoHorario.NIVEIS_LIGADOS
        If ExisteComParametros(DB, "select id from pessoas where horario_id = @p0", id) Then Return ResultadoExclusaoHorario.PESSOAS_LIGADAS

        ' Children are removed before the parent. The equipment links of each item are deleted
        ' while the item IDs can still be read from horarios_itens, then the items, then the
        ' schedule. Deleting the items first would leave no IDs from which to find their links.
        Dim itens As New HorariosItens(minhaSESSAO)
        Using dt As DataTable = SelecionaComParametros(DB, "select id from horarios_itens where horario_id = @p0", id)
            For Each r As DataRow In dt.Rows
                itens.ApagaItensEquipamentos(CInt(r("id")))
            Next
        End Using
        itens.ExcluirItemHorarioGrupo(id)

        DB.Inicia_Delete("horarios")
        DB.Insere_Where("id", id, TiposCampos.Inteiro)
        ' For an ID with no schedule row, the child deletes find nothing and the result is
        ' REGISTRO_NAO_EXISTE.
        If DB.Atualiza() > 0 Then
            GeraLog(minhaSESSAO, LOG_EXCLUSAO, "ID " & id.ToString)
            Return ResultadoExclusaoHorario.OK
        End If
        Return ResultadoExclusaoHorario.REGISTRO_NAO_EXISTE
    End Function

    ''' <summary>
    ''' Returns False and leaves Dados untouched when the ID is not found. On success, ControleReg
    ''' is replaced, so values from an earlier record do not carry over. Audit columns that are NULL
    ''' keep the structure's defaults.
    ''' </summary>
    Public Function LocalizarHorario(ByVal HorarioID As Integer, ByRef Dados As stuHORARIO) As Boolean
        Using dt As DataTable = SelecionaComParametros(Cria_Database(minhaSESSAO), "select * from horarios where id = @p0", HorarioID)
            If dt.Rows.Count = 0 Then Return False
            With dt.Rows(0)
                Dados.ID = CInt(.Item("id"))
                Dados.Nome = TextoDe(.Item("nome"))
                Dados.ControleReg = New ControleDeRegistro
                If Not IsDBNull(.Item("criacao_usu_id")) Then Dados.ControleReg.CriacaoIDUsuario = CInt(.Item("criacao_usu_id"))
                If Not IsDBNull(.Item("criacao_data")) Then Dados.ControleReg.CriacaoData = CDate(.Item("criacao_data"))
                If Not IsDBNull(.Item("alteracao_usu_id")) Then Dados.ControleReg.AlteracaoIDUsuario = CInt(.Item("alteracao_usu_id"))
                If Not IsDBNull(.Item("alteracao_data")) Then Dados.ControleReg.AlteracaoData = CDate(.Item("alteracao_data"))
            End With
        End Using
        Return True
    End Function

    Public Function RetornaID(ByVal Nome As String) As Integer
        ' The name is trimmed before the lookup, matching how ChecaDados stores it. Callers in the
        ' importer treat a result of 0 as no match.
        Return RetornaInteiroComParametros(Cria_Database(minhaSESSAO), "select id from horarios where nome = @p0", If(Nome, "").Trim)
    End Function

    Public Function RetornaNome(ByVal HorarioID As Integer) As String
        Using dt As DataTable = SelecionaComParametros(Cria_Database(minhaSESSAO), "select nome from horarios where id = @p0", HorarioID)
            ' A missing ID gives an empty string, not an error.
            If dt.Rows.Count = 0 Then Return ""
            Return TextoDe(dt.Rows(0)("nome"))
        End Using
    End Function

    ''' <summary>
    ''' ByRef, so the trimmed and shortened name flows back to the caller's copy that is then saved.
    ''' The order is trim, empty check, AntiSQLIn, user, cut to 50 characters, uniqueness. Example:
    ''' "  Comercial  " becomes "Comercial". Two names that differ only after the 50th character
    ''' become the same name before the uniqueness query and collide as ExisteHorario.
    ''' </summary>
    Private Function ChecaDados(ByRef Dados As stuHORARIO, ByVal DB As IDBConnection, ByVal HorarioID As Integer) As ResultadoGravacaoHorario
        Dados.Nome = If(Dados.Nome, "").Trim
        If Dados.Nome = "" Then Return ResultadoGravacaoHorario.NomeNaoInformado
        If DB.AntiSQLIn(Dados.Nome) Then Return ResultadoGravacaoHorario.CaracteresInvalidos
        If minhaSESSAO.DadosUsuario.ID = 0 Then Return ResultadoGravacaoHorario.UsuarioNaoExiste
        If Dados.Nome.Length > 50 Then Dados.Nome = Dados.Nome.Substring(0, 50)
        ' "id <> @p1" leaves the record being edited out of the check. With 0 for a new schedule,
        ' no row is left out.
        If ExisteComParametros(DB, "select id from horarios where nome = @p0 and id <> @p1", Dados.Nome, HorarioID) Then
            Return ResultadoGravacaoHorario.ExisteHorario
        End If
        Return ResultadoGravacaoHorario.OK
    End Function

End Class
