Imports Galnelia.DBA

''' <summary>
''' Tipos de fotos do cadastro de pessoas (tabela fotos_cadastro): cada tipo é uma foto que a
''' tela de pessoas guarda, na ordem dada (a primeira é a foto principal).
''' </summary>
Public Class TiposFotos

    ''' <summary>
    ''' These three codes are passed to GeraLog to tell inclusion, alteration and exclusion of a
    ''' photo type apart; the log text carries the affected id.
    ''' </summary>
    Private Const LOG_INCLUSAO As Integer = 421
    Private Const LOG_ALTERACAO As Integer = 422
    Private Const LOG_EXCLUSAO As Integer = 423

    ''' <summary>
    ''' Session handed in by the constructor; every method builds its own connection from it through
    ''' Cria_Database, and ExcluirTipoFoto reads the logged-in user from it.
    ''' </summary>
    Private minhaSESSAO As Sessao

    Public Sub New(ByVal DLLSessao As Sessao)
        minhaSESSAO = DLLSessao
    End Sub

    Public Enum ResultadoGravacaoTiposFotos
        OK = 0
        DescricaoVazia = 1
        DescricaoJaExiste = 2
        DescricaoCaracteresInvalidos = 3
        RegistroNaoEncontrado = 4
        UsuarioNaoEncontrado = 5
        OrdemJaExiste = 6
    End Enum

    Public Enum ResultadoExclusaoTiposFotos
        OK = 0
        RegistroNaoEncontrado = 1
        UsuarioNaoEncontrado = 2
    End Enum

    Public Structure stuFOTO
        Public ID As Integer
        Public Descricao As String
        Public Ordem As Integer
    End Structure

    ''' <summary>
    ''' Validates through ChecaDados with id 0, so the order check compares against every row whose
    ''' id is not 0, then inserts description and order. After a written row the new id is looked up
    ''' again by description for the log text; when Atualiza reports no row the result is
    ''' RegistroNaoEncontrado.
    ''' </summary>
    Public Function IncluirTipoFoto(ByVal Dados As stuFOTO) As ResultadoGravacaoTiposFotos
        Dim DB As IDBConnection = Cria_Database(minhaSESSAO)
        Dim resultado As ResultadoGravacaoTiposFotos = ChecaDados(DB, Dados, 0)
        If resultado <> ResultadoGravacaoTiposFotos.OK Then Return resultado

        DB.Inicia_Insert("fotos_cadastro")
        DB.Insere_Campo("descricao", Dados.Descricao, TiposCampos.Texto)
        DB.Insere_Campo("ordem", Dados.Ordem, TiposCampos.Inteiro)
        If DB.Atualiza() > 0 Then
            GeraLog(minhaSESSAO, LOG_INCLUSAO, "ID " & RetornaID(Dados.Descricao).ToString)
            Return ResultadoGravacaoTiposFotos.OK
        End If
        Return ResultadoGravacaoTiposFotos.RegistroNaoEncontrado
    End Function

    ''' <summary>
    ''' Same checks as inclusion but with TipoFotoID, so the row being changed does not clash with
    ''' its own description or order. An id with no row passes the checks and then updates nothing,
    ''' giving RegistroNaoEncontrado without a log.
    ''' </summary>
    Public Function AlterarTipoFoto(ByVal TipoFotoID As Integer, ByVal Dados As stuFOTO) As ResultadoGravacaoTiposFotos
        Dim DB As IDBConnection = Cria_Database(minhaSESSAO)
        Dim resultado As ResultadoGravacaoTiposFotos = ChecaDados(DB, Dados, TipoFotoID)
        If resultado <> ResultadoGravacaoTiposFotos.OK Then Return resultado

        DB.Inicia_Update("fotos_cadastro")
        DB.Insere_Campo("descricao", Dados.Descricao, TiposCampos.Texto)
        DB.Insere_Campo("ordem", Dados.Ordem, TiposCampos.Inteiro)
        DB.Insere_Where("id", TipoFotoID, TiposCampos.Inteiro)
        If DB.Atualiza() > 0 Then
            GeraLog(minhaSESSAO, LOG_ALTERACAO, "ID " & TipoFotoID.ToString)
            Return ResultadoGravacaoTiposFotos.OK
        End If
        Return ResultadoGravacaoTiposFotos.RegistroNaoEncontrado
    End Function

    Public Function ExcluirTipoFoto(ByVal TipoFotoID As Integer) As ResultadoExclusaoTiposFotos
        ' A DadosUsuario.ID of 0 stops the exclusion before any database work; a delete that
        ' removes no row gives RegistroNaoEncontrado.
        If minhaSESSAO.DadosUsuario.ID = 0 Then Return ResultadoExclusaoTiposFotos.UsuarioNaoEncontrado
        Dim DB As IDBConnection = Cria_Database(minhaSESSAO)
        DB.Inicia_Delete("fotos_cadastro")
        DB.Insere_Where("id", TipoFotoID, TiposCampos.Inteiro)
        If DB.Atualiza() > 0 Then
            GeraLog(minhaSESSAO, LOG_EXCLUSAO, "ID " & TipoFotoID.ToString)
            Return ResultadoExclusaoTiposFotos.OK
        End If
        Return ResultadoExclusaoTiposFotos.RegistroNaoEncontrado
    End Function

    ''' <summary>
    ''' Reads one row by id into Dados; with no row it returns False and leaves Dados as the caller
    ''' passed it.
    ''' </summary>
    Public Function LocalizarTipoFoto(ByVal TipoFotoID As Integer, ByRef Dados As stuFOTO) As Boolean
        Using dt As DataTable = PesSeleciona(Cria_Database(minhaSESSAO), "select id, descricao, ordem from fotos_cadastro where id = @p0", TipoFotoID)
            If dt.Rows.Count = 0 Then Return False
            Dados.ID = CInt(dt.Rows(0)("id"))
            Dados.Descricao = PesTexto(dt.Rows(0)("descricao"))
            Dados.Ordem = PesInteiroDe(dt.Rows(0)("ordem"))
            Return True
        End Using
    End Function

    Public Function RetornaID(ByVal Descricao As String) As Integer
        Return RetornaIDPorDescricao(minhaSESSAO, "fotos_cadastro", Descricao)
    End Function

    ''' <summary>A ordem é a posição da foto na tela: dois tipos não dividem a mesma.</summary>
    Private Function ChecaDados(ByVal DB As IDBConnection, ByRef Dados As stuFOTO, ByVal TipoFotoID As Integer) As ResultadoGravacaoTiposFotos
        ' The description result is returned as it comes, and the order check runs only after it
        ' passes. Example: changing id 5 to order 2 while id 7 holds order 2 gives OrdemJaExiste;
        ' if only id 5 holds order 2, its own row is excluded by "id <> @p1" and the result is OK.
        Dim resultado As ResultadoGravacaoTiposFotos = ChecaDescricao(minhaSESSAO, DB, Dados.Descricao, "fotos_cadastro", TipoFotoID)
        If resultado <> ResultadoGravacaoTiposFotos.OK Then Return resultado
        If PesExiste(DB, "select id from fotos_cadastro where ordem = @p0 and id <> @p1", Dados.Ordem, TipoFotoID) Then Return ResultadoGravacaoTiposFotos.OrdemJaExiste
        Return ResultadoGravacaoTiposFotos.OK
    End Function

End Class
