Imports Galnelia.Comum
Imports Galnelia.DBA

''' <summary>
''' Níveis de acesso (descrição única). Os equipamentos e horários de cada nível ficam em
''' NiveisItens; o nível 1 ("Livre") é fixo do banco.
''' </summary>
Public Class Niveis

    ''' <summary>
    ''' Event codes handed to GeraLog, one for each kind of change; every log entry carries only "ID
    ''' " plus the level's number as its text.
    ''' </summary>
    Private Const LOG_INCLUSAO As Integer = 637
    Private Const LOG_ALTERACAO As Integer = 638
    Private Const LOG_EXCLUSAO As Integer = 639

    ''' <summary>
    ''' Supplies the database connection for every method and the current user, whose ID 0 makes
    ''' saves and deletions stop with UsuarioNaoEncontrado.
    ''' </summary>
    Private minhaSESSAO As Sessao

    Public Sub New(ByVal DLLSessao As Sessao)
        minhaSESSAO = DLLSessao
    End Sub

    Public Structure stuNIVEL
        Public ID As Integer
        Public Descricao As String
        ''' <summary>Os equipamentos devem ser passados na ordem (rota_ordem) dos itens.</summary>
        Public UsarRota As Boolean
    End Structure

    Public Enum ResultadoGravacaoNivelDeAcesso
        OK = 0
        DescricaoVazia = 1
        DescricaoCaracteresInvalidos = 2
        DescricaoJaExiste = 3
        RegistroNaoEncontrado = 4
        UsuarioNaoEncontrado = 5
    End Enum

    ''' <summary>RegistroEmUso: pessoas no nível; CadastroCompartilhado: números identificadores extras no nível.</summary>
    Public Enum ResultadoExclusaoNivelDeAcesso
        OK = 0
        RegistroEmUso = 1
        CadastroCompartilhado = 2
        RegistroNaoEncontrado = 3
        UsuarioNaoEncontrado = 4
    End Enum

    ''' <summary>
    ''' ChecaDados gets NivelID 0, so its duplicate query excludes only id 0 and any other level
    ''' with the same description blocks the insert.
    ''' </summary>
    Public Function IncluirNivelDeAcesso(ByVal Dados As stuNIVEL) As ResultadoGravacaoNivelDeAcesso
        Dim DB As IDBConnection = Cria_Database(minhaSESSAO)
        Dim resultado = ChecaDados(Dados, DB, 0)
        If resultado <> ResultadoGravacaoNivelDeAcesso.OK Then Return resultado

        DB.Inicia_Insert("niveis")
        DB.Insere_Campo("descricao", Dados.Descricao, TiposCampos.Texto)
        DB.Insere_Campo("usar_rota", Dados.UsarRota, TiposCampos.Logico)
        If DB.Atualiza() > 0 Then
            ' The insert returns only a row count, so the new ID is read back by description; this
            ' relies on ChecaDados having trimmed and cut Dados.Descricao (ByRef) to the stored
            ' text and on descriptions being unique.
            GeraLog(minhaSESSAO, LOG_INCLUSAO, "ID " & RetornaID(Dados.Descricao).ToString)
            Return ResultadoGravacaoNivelDeAcesso.OK
        End If
        ' An insert that affects no row is reported with RegistroNaoEncontrado, the same code the
        ' update uses.
        Return ResultadoGravacaoNivelDeAcesso.RegistroNaoEncontrado
    End Function

    Public Function AlterarNivelDeAcesso(ByVal NivelID As Integer, ByVal Dados As stuNIVEL) As ResultadoGravacaoNivelDeAcesso
        Dim DB As IDBConnection = Cria_Database(minhaSESSAO)
        ' Passing the level's own ID lets it keep its description: renaming level 5 to "Garagem"
        ' fails only if a level other than 5 already has that text.
        Dim resultado = ChecaDados(Dados, DB, NivelID)
        If resultado <> ResultadoGravacaoNivelDeAcesso.OK Then Return resultado

        DB.Inicia_Update("niveis")
        DB.Insere_Campo("descricao", Dados.Descricao, TiposCampos.Texto)
        DB.Insere_Campo("usar_rota", Dados.UsarRota, TiposCampos.Logico)
        DB.Insere_Where("id", NivelID, TiposCampos.Inteiro)
        If DB.Atualiza() > 0 Then
            GeraLog(minhaSESSAO, LOG_ALTERACAO, "ID " & NivelID.ToString)
            Return ResultadoGravacaoNivelDeAcesso.OK
        End If
        Return ResultadoGravacaoNivelDeAcesso.RegistroNaoEncontrado
    End Function

    ''' <summary>Recusa o nível em uso; os itens do nível saem junto com ele.</summary>
    Public Function ExcluirNivelDeAcesso(ByVal NivelID As Object) As ResultadoExclusaoNivelDeAcesso
        ' NivelID arrives as Object; CInt converts it and throws if the value cannot become an
        ' Integer.
        Dim id As Integer = CInt(NivelID)
        Dim DB As IDBConnection = Cria_Database(minhaSESSAO)

        ' The checks run in order (user, people, extra identifier numbers) and the first one that
        ' fails decides the result, so nothing is deleted unless all pass.
        If minhaSESSAO.DadosUsuario.ID = 0 Then Return ResultadoExclusaoNivelDeAcesso.UsuarioNaoEncontrado
        If ExisteComParametros(DB, "select id from pessoas where nivel_id = @p0", id) Then Return ResultadoExclusaoNivelDeAcesso.RegistroEmUso
        If ExisteComParametros(DB, "select id from pessoas_varios_numeros where nivel_id = @p0", id) Then Return ResultadoExclusaoNivelDeAcesso.CadastroCompartilhado

        ' The level's items are deleted before the level itself, and the number of rows removed is
        ' ignored, so a level with no items still goes on to be deleted.
        DB.Inicia_Delete("niveis_itens")
        DB.Insere_Where("nivel_id", id, TiposCampos.Inteiro)
        DB.Atualiza()

        DB.Inicia_Delete("niveis")
        DB.Insere_Where("id", id, TiposCampos.Inteiro)
        If DB.Atualiza() > 0 Then
            GeraLog(minhaSESSAO, LOG_EXCLUSAO, "ID " & id.ToString)
            Return ResultadoExclusaoNivelDeAcesso.OK
        End If
        Return ResultadoExclusaoNivelDeAcesso.RegistroNaoEncontrado
    End Function

    ''' <summary>
    ''' Dados is filled only when a row exists; on False the caller's structure keeps its previous
    ''' values. A NULL usar_rota reads as False.
    ''' </summary>
    Public Function LocalizarNivel(ByVal NivelID As Integer, ByRef Dados As stuNIVEL) As Boolean
        Using dt As DataTable = SelecionaComParametros(Cria_Database(minhaSESSAO), "select * from niveis where id = @p0", NivelID)
            If dt.Rows.Count = 0 Then Return False
            Dados.ID = CInt(dt.Rows(0)("id"))
            Dados.Descricao = TextoDe(dt.Rows(0)("descricao"))
            Dados.UsarRota = Not IsDBNull(dt.Rows(0)("usar_rota")) AndAlso CBool(dt.Rows(0)("usar_rota"))
        End Using
        Return True
    End Function

    Public Function RetornaID(ByVal Descricao As String) As Integer
        ' A Nothing description becomes "" and the text is trimmed, matching the way ChecaDados
        ' stores descriptions.
        Return RetornaInteiroComParametros(Cria_Database(minhaSESSAO), "select id from niveis where descricao = @p0", If(Descricao, "").Trim)
    End Function

    Public Function RetornaDescricao(ByVal NivelID As Integer) As String
        Using dt As DataTable = SelecionaComParametros(Cria_Database(minhaSESSAO), "select descricao from niveis where id = @p0", NivelID)
            ' An unknown ID yields an empty string rather than an error.
            If dt.Rows.Count = 0 Then Return ""
            Return TextoDe(dt.Rows(0)("descricao"))
        End Using
    End Function

    ''' <summary>
    ''' Dados is ByRef, so the caller saves the normalized text. Emptiness and AntiSQLIn are checked
    ''' on the trimmed full text, and the duplicate check runs on the cut text: a 60-character
    ''' description is stored as its first 50 characters and clashes with any other level that
    ''' already has those 50.
    ''' </summary>
    Private Function ChecaDados(ByRef Dados As stuNIVEL, ByVal DB As IDBConnection, ByVal NivelID As Integer) As ResultadoGravacaoNivelDeAcesso
        Dados.Descricao = If(Dados.Descricao, "").Trim
        If Dados.Descricao = "" Then Return ResultadoGravacaoNivelDeAcesso.DescricaoVazia
        If DB.AntiSQLIn(Dados.Descricao) Then Return ResultadoGravacaoNivelDeAcesso.DescricaoCaracteresInvalidos
        If minhaSESSAO.DadosUsuario.ID = 0 Then Return ResultadoGravacaoNivelDeAcesso.UsuarioNaoEncontrado
        If Dados.Descricao.Length > 50 Then Dados.Descricao = Dados.Descricao.Substring(0, 50)
        If ExisteComParametros(DB, "select id from niveis where descricao = @p0 and id <> @p1", Dados.Descricao, NivelID) Then
            Return ResultadoGravacaoNivelDeAcesso.DescricaoJaExiste
        End If
        Return ResultadoGravacaoNivelDeAcesso.OK
    End Function

End Class
