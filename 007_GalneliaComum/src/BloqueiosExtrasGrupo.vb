Imports Galnelia.DBA

''' <summary>
''' Grupos de bloqueios extras (descrição única). Excluir um grupo exclui os bloqueios dele.
''' </summary>
Public Class BloqueiosExtrasGrupo

    ''' <summary>
    ''' Event codes passed to GeraLog for inserting, updating and deleting a group.
    ''' </summary>
    Private Const LOG_INCLUSAO As Integer = 631
    Private Const LOG_ALTERACAO As Integer = 632
    Private Const LOG_EXCLUSAO As Integer = 633

    Private minhaSESSAO As Sessao

    Public Sub New(ByVal DLLSessao As Sessao)
        minhaSESSAO = DLLSessao
    End Sub

    Public Structure stuBLOQEXTRASGRUPO
        Public ID As Integer
        Public Descricao As String
    End Structure

    ''' <summary>Resultado da inclusão, alteração e exclusão de um grupo.</summary>
    Public Enum ResultadoGravacaoGrupoBloqueioExtra
        OK = 0
        DescricaoVazia = 1
        DescricaoCaracteresInvalidos = 2
        DescricaoJaExiste = 3
        RegistroNaoEncontrado = 4
        UsuarioNaoEncontrado = 5
    End Enum

    Public Function IncluirGrupoBloqueioExtra(ByVal Dados As stuBLOQEXTRASGRUPO) As ResultadoGravacaoGrupoBloqueioExtra
        Dim DB As IDBConnection = Cria_Database(minhaSESSAO)
        ' ChecaDados runs on the same connection later used for the insert. Passing 0 as the group
        ' id means the duplicate check only leaves out a row with id 0.
        Dim resultado = ChecaDados(Dados, DB, 0)
        If resultado <> ResultadoGravacaoGrupoBloqueioExtra.OK Then Return resultado

        DB.Inicia_Insert("bloqueios_extras_grupo")
        DB.Insere_Campo("descricao", Dados.Descricao, TiposCampos.Texto)
        If DB.Atualiza() > 0 Then
            ' The logged id is looked up by description, which ChecaDados has just shown to be
            ' unused by any other group.
            GeraLog(minhaSESSAO, LOG_INCLUSAO, "ID " & RetornaID(Dados.Descricao).ToString)
            Return ResultadoGravacaoGrupoBloqueioExtra.OK
        End If
        Return ResultadoGravacaoGrupoBloqueioExtra.RegistroNaoEncontrado
    End Function

    Public Function AlterarGrupoBloqueioExtra(ByVal GrupoID As Integer, ByVal Dados As stuBLOQEXTRASGRUPO) As ResultadoGravacaoGrupoBloqueioExtra
        Dim DB As IDBConnection = Cria_Database(minhaSESSAO)
        ' Passing GrupoID lets the group keep its own description while rejecting a description
        ' used by another group.
        Dim resultado = ChecaDados(Dados, DB, GrupoID)
        If resultado <> ResultadoGravacaoGrupoBloqueioExtra.OK Then Return resultado

        DB.Inicia_Update("bloqueios_extras_grupo")
        DB.Insere_Campo("descricao", Dados.Descricao, TiposCampos.Texto)
        DB.Insere_Where("id", GrupoID, TiposCampos.Inteiro)
        ' No changed row means no group has this id, and nothing is logged.
        If DB.Atualiza() > 0 Then
            GeraLog(minhaSESSAO, LOG_ALTERACAO, "ID " & GrupoID.ToString)
            Return ResultadoGravacaoGrupoBloqueioExtra.OK
        End If
        Return ResultadoGravacaoGrupoBloqueioExtra.RegistroNaoEncontrado
    End Function

    Public Function ExcluirGrupoBloqueioExtra(ByVal GrupoID As Integer) As ResultadoGravacaoGrupoBloqueioExtra
        If minhaSESSAO.DadosUsuario.ID = 0 Then Return ResultadoGravacaoGrupoBloqueioExtra.UsuarioNaoEncontrado

        Dim DB As IDBConnection = Cria_Database(minhaSESSAO)
        ' The group's blocks are deleted first and their count is ignored, so a group with no
        ' blocks still goes on to its own deletion. No block is left pointing at a removed group.
        DB.Inicia_Delete("bloqueios_extras")
        DB.Insere_Where("grupo_bloqueio_id", GrupoID, TiposCampos.Inteiro)
        DB.Atualiza()

        DB.Inicia_Delete("bloqueios_extras_grupo")
        DB.Insere_Where("id", GrupoID, TiposCampos.Inteiro)
        ' The result depends only on whether the group row itself was deleted.
        If DB.Atualiza() > 0 Then
            GeraLog(minhaSESSAO, LOG_EXCLUSAO, "ID " & GrupoID.ToString)
            Return ResultadoGravacaoGrupoBloqueioExtra.OK
        End If
        Return ResultadoGravacaoGrupoBloqueioExtra.RegistroNaoEncontrado
    End Function

    Public Function RetornaID(ByVal Descricao As String) As Integer
        ' Nothing becomes "" and the text is trimmed exactly as in ChecaDados, so the lookup
        ' matches the stored form.
        Return RetornaInteiroComParametros(Cria_Database(minhaSESSAO), "select id from bloqueios_extras_grupo where descricao = @p0", If(Descricao, "").Trim)
    End Function

    Private Function ChecaDados(ByRef Dados As stuBLOQEXTRASGRUPO, ByVal DB As IDBConnection, ByVal GrupoID As Integer) As ResultadoGravacaoGrupoBloqueioExtra
        ' Dados is ByRef, so the trimmed description written back here is what the callers save.
        ' Nothing is treated as empty and fails as DescricaoVazia.
        Dados.Descricao = If(Dados.Descricao, "").Trim
        If Dados.Descricao = "" Then Return ResultadoGravacaoGrupoBloqueioExtra.DescricaoVazia
        If DB.AntiSQLIn(Dados.Descricao) Then Return ResultadoGravacaoGrupoBloqueioExtra.DescricaoCaracteresInvalidos
        If minhaSESSAO.DadosUsuario.ID = 0 Then Return ResultadoGravacaoGrupoBloqueioExtra.UsuarioNaoEncontrado
        ' The parameters are positional: @p0 takes the description and @p1 the group id, so the
        ' group being edited is left out of the comparison.
        If ExisteComParametros(DB, "select id from bloqueios_extras_grupo where descricao = @p0 and id <> @p1", Dados.Descricao, GrupoID) Then
            Return ResultadoGravacaoGrupoBloqueioExtra.DescricaoJaExiste
        End If
        Return ResultadoGravacaoGrupoBloqueioExtra.OK
    End Function

End Class
