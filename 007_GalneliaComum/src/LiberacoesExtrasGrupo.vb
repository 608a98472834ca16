Imports Galnelia.DBA

''' <summary>
''' Grupos de liberações extras (descrição única). Excluir um grupo exclui as liberações dele.
''' </summary>
Public Class LiberacoesExtrasGrupo

    ''' <summary>
    ''' Log codes for GeraLog after a successful insert, rename or delete of a group.
    ''' </summary>
    Private Const LOG_INCLUSAO As Integer = 626
    Private Const LOG_ALTERACAO As Integer = 627
    Private Const LOG_EXCLUSAO As Integer = 628

    ''' <summary>
    ''' Session used for the user check in ChecaDados and ExcluirGrupoLibExtra and for every
    ''' connection.
    ''' </summary>
    Private minhaSESSAO As Sessao

    Public Sub New(ByVal DLLSessao As Sessao)
        minhaSESSAO = DLLSessao
    End Sub

    ''' <summary>
    ''' Only Descricao is read by the methods here. AlterarGrupoLibExtra and ExcluirGrupoLibExtra
    ''' take the group id as a separate argument, so ID is not used by them.
    ''' </summary>
    Public Structure stuLIBEXTRAGRUPO
        Public ID As Integer
        Public Descricao As String
    End Structure

    ''' <summary>
    ''' ChecaDados returns these in order: empty, characters, user, duplicate. RegistroNaoEncontrado
    ''' is returned when the insert or update affects no rows.
    ''' </summary>
    Public Enum ResultadoGravacaoGrupoLibExtra
        OK = 0
        DescricaoVazia = 1
        DescricaoCaracteresInvalidos = 2
        DescricaoJaExiste = 3
        RegistroNaoEncontrado = 4
        UsuarioNaoEncontrado = 5
    End Enum

    Public Enum ResultadoExclusaoGrupoLibExtra
        OK = 0
        NaoEncontrado = 1
        UsuarioNaoEncontrado = 2
    End Enum

    ''' <summary>
    ''' Dados arrives ByVal, so the trimming ChecaDados does through its ByRef parameter changes
    ''' this local copy. The trimmed text is what gets inserted, and the caller's structure keeps
    ''' its original text.
    ''' </summary>
    Public Function IncluirGrupoLibExtra(ByVal Dados As stuLIBEXTRAGRUPO) As ResultadoGravacaoGrupoLibExtra
        Dim DB As IDBConnection = Cria_Database(minhaSESSAO)
        ' GrupoID 0 makes the duplicate query's "id <> 0" compare the description against every
        ' existing group.
        Dim resultado = ChecaDados(Dados, DB, 0)
        If resultado <> ResultadoGravacaoGrupoLibExtra.OK Then Return resultado

        DB.Inicia_Insert("liberacoes_extras_grupo")
        DB.Insere_Campo("descricao", Dados.Descricao, TiposCampos.Texto)
        If DB.Atualiza() > 0 Then
            ' The new id is found by looking up the description. This relies on ChecaDados having
            ' just rejected duplicates, so the lookup matches this row.
            GeraLog(minhaSESSAO, LOG_INCLUSAO, "ID " & RetornaID(Dados.Descricao).ToString)
            Return ResultadoGravacaoGrupoLibExtra.OK
        End If
        Return ResultadoGravacaoGrupoLibExtra.RegistroNaoEncontrado
    End Function

    ''' <summary>
    ''' Passing GrupoID to ChecaDados excludes the group's own row from the duplicate search. For
    ''' example, renaming group 5 from "A" to " A " trims to "A", finds no other row, and returns
    ''' OK.
    ''' </summary>
    Public Function AlterarGrupoLibExtra(ByVal GrupoID As Integer, ByVal Dados As stuLIBEXTRAGRUPO) As ResultadoGravacaoGrupoLibExtra
        Dim DB As IDBConnection = Cria_Database(minhaSESSAO)
        Dim resultado = ChecaDados(Dados, DB, GrupoID)
        If resultado <> ResultadoGravacaoGrupoLibExtra.OK Then Return resultado

        DB.Inicia_Update("liberacoes_extras_grupo")
        DB.Insere_Campo("descricao", Dados.Descricao, TiposCampos.Texto)
        DB.Insere_Where("id", GrupoID, TiposCampos.Inteiro)
        ' ChecaDados never checks that GrupoID exists. An unknown id gets through validation, the
        ' update touches no rows, and the method returns RegistroNaoEncontrado.
        If DB.Atualiza() > 0 Then
            GeraLog(minhaSESSAO, LOG_ALTERACAO, "ID " & GrupoID.ToString)
            Return ResultadoGravacaoGrupoLibExtra.OK
        End If
        Return ResultadoGravacaoGrupoLibExtra.RegistroNaoEncontrado
    End Function

    ''' <summary>
    ''' The user check runs before any deletion. The group's liberações are deleted first, so no
    ''' liberação is left pointing at a removed group.
    ''' </summary>
    Public Function ExcluirGrupoLibExtra(ByVal GrupoID As Integer) As ResultadoExclusaoGrupoLibExtra
        If minhaSESSAO.DadosUsuario.ID = 0 Then Return ResultadoExclusaoGrupoLibExtra.UsuarioNaoEncontrado

        Dim DB As IDBConnection = Cria_Database(minhaSESSAO)
        DB.Inicia_Delete("liberacoes_extras")
        DB.Insere_Where("grupo_extra_id", GrupoID, TiposCampos.Inteiro)
        ' The count is ignored, because a group with no liberações is normal. If the group row
        ' itself is then not found, NaoEncontrado is returned, but liberações carrying that
        ' grupo_extra_id have already been removed.
        DB.Atualiza()

        DB.Inicia_Delete("liberacoes_extras_grupo")
        DB.Insere_Where("id", GrupoID, TiposCampos.Inteiro)
        If DB.Atualiza() > 0 Then
            GeraLog(minhaSESSAO, LOG_EXCLUSAO, "ID " & GrupoID.ToString)
            Return ResultadoExclusaoGrupoLibExtra.OK
        End If
        Return ResultadoExclusaoGrupoLibExtra.NaoEncontrado
    End Function

    Public Function RetornaID(ByVal Descricao As String) As Integer
        ' A Nothing description is treated as "", and the text is trimmed the same way ChecaDados
        ' trims before storing, so " A " finds the group saved as "A".
        Return RetornaInteiroComParametros(Cria_Database(minhaSESSAO), "select id from liberacoes_extras_grupo where descricao = @p0", If(Descricao, "").Trim)
    End Function

    ''' <summary>
    ''' ByRef lets the trim and the Nothing-to-"" replacement reach the caller's copy, which is then
    ''' written to the database.
    ''' </summary>
    Private Function ChecaDados(ByRef Dados As stuLIBEXTRAGRUPO, ByVal DB As IDBConnection, ByVal GrupoID As Integer) As ResultadoGravacaoGrupoLibExtra
        Dados.Descricao = If(Dados.Descricao, "").Trim
        If Dados.Descricao = "" Then Return ResultadoGravacaoGrupoLibExtra.DescricaoVazia
        If DB.AntiSQLIn(Dados.Descricao) Then Return ResultadoGravacaoGrupoLibExtra.DescricaoCaracteresInvalidos
        ' The user is checked only after the description passes its own checks, so a blank
        ' description reports DescricaoVazia even without a logged-in user.
        If minhaSESSAO.DadosUsuario.ID = 0 Then Return ResultadoGravacaoGrupoLibExtra.UsuarioNaoEncontrado
        ' @p1 is the group being edited, or 0 on insert. The match is on the already trimmed text.
        If ExisteComParametros(DB, "select id from liberacoes_extras_grupo where descricao = @p0 and id <> @p1", Dados.Descricao, GrupoID) Then
            Return ResultadoGravacaoGrupoLibExtra.DescricaoJaExiste
        End If
        Return ResultadoGravacaoGrupoLibExtra.OK
    End Function

End Class
