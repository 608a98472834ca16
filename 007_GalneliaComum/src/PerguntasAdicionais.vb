Imports Galnelia.DBA

''' <summary>
''' Perguntas adicionais da ficha da pessoa (tabela perguntas_adicionais): cada pergunta tem um
''' grupo, uma ordem e o tamanho da resposta; NaoImprimir a tira da ficha impressa. As respostas
''' de cada pessoa ficam em PessoasRespostas.
''' </summary>
Public Class PerguntasAdicionais

    ''' <summary>
    ''' Each operation passes its own code to GeraLog.
    ''' </summary>
    Private Const LOG_INCLUSAO As Integer = 430
    Private Const LOG_ALTERACAO As Integer = 431
    Private Const LOG_EXCLUSAO As Integer = 432

    ''' <summary>
    ''' Session given to the constructor. Its DadosUsuario.ID also gates ExcluirPergunta.
    ''' </summary>
    Private minhaSESSAO As Sessao

    Public Sub New(ByVal DLLSessao As Sessao)
        minhaSESSAO = DLLSessao
    End Sub

    ''' <summary>
    ''' ChecaDados returns DescricaoCaracteresInvalidos for a flagged Grupo and otherwise the result
    ''' of ChecaDescricao. Include and alter return RegistroNaoEncontrado when Atualiza reports no
    ''' row written, even for an insert.
    ''' </summary>
    Public Enum ResultadoGravacaoPergunta
        OK = 0
        DescricaoVazia = 1
        DescricaoJaExiste = 2
        DescricaoCaracteresInvalidos = 3
        RegistroNaoEncontrado = 4
        UsuarioNaoEncontrado = 5
    End Enum

    ''' <summary>
    ''' UsuarioNaoEncontrado is decided before anything is deleted.
    ''' </summary>
    Public Enum ResultadoExclusaoPergunta
        OK = 0
        RegistroNaoEncontrado = 1
        UsuarioNaoEncontrado = 2
    End Enum

    ''' <summary>
    ''' A value type. The public methods take it ByVal, so the Grupo trimming done by ChecaDados
    ''' changes only the method's copy, and the caller keeps its untrimmed text.
    ''' </summary>
    Public Structure stuPERGUNTA
        Public ID As Integer
        Public Descricao As String
        Public Grupo As String
        Public Ordem As Integer
        Public Tamanho As Integer
        Public NaoImprimir As Boolean
    End Structure

    ''' <summary>
    ''' Passing 0 as the id means no existing row is excluded from the duplicate check. The new id
    ''' is fetched by description only to build the log text.
    ''' </summary>
    Public Function IncluirPergunta(ByVal Dados As stuPERGUNTA) As ResultadoGravacaoPergunta
        Dim DB As IDBConnection = Cria_Database(minhaSESSAO)
        Dim resultado As ResultadoGravacaoPergunta = ChecaDados(DB, Dados, 0)
        If resultado <> ResultadoGravacaoPergunta.OK Then Return resultado

        DB.Inicia_Insert("perguntas_adicionais")
        InsereCampos(DB, Dados)
        If DB.Atualiza() > 0 Then
            GeraLog(minhaSESSAO, LOG_INCLUSAO, "ID " & RetornaID(Dados.Descricao).ToString)
            Return ResultadoGravacaoPergunta.OK
        End If
        Return ResultadoGravacaoPergunta.RegistroNaoEncontrado
    End Function

    ''' <summary>
    ''' PerguntaID, not Dados.ID, picks the row and is left out of the duplicate check. Dados.ID is
    ''' never written.
    ''' </summary>
    Public Function AlterarPergunta(ByVal PerguntaID As Integer, ByVal Dados As stuPERGUNTA) As ResultadoGravacaoPergunta
        Dim DB As IDBConnection = Cria_Database(minhaSESSAO)
        Dim resultado As ResultadoGravacaoPergunta = ChecaDados(DB, Dados, PerguntaID)
        If resultado <> ResultadoGravacaoPergunta.OK Then Return resultado

        DB.Inicia_Update("perguntas_adicionais")
        InsereCampos(DB, Dados)
        DB.Insere_Where("id", PerguntaID, TiposCampos.Inteiro)
        If DB.Atualiza() > 0 Then
            GeraLog(minhaSESSAO, LOG_ALTERACAO, "ID " & PerguntaID.ToString)
            Return ResultadoGravacaoPergunta.OK
        End If
        Return ResultadoGravacaoPergunta.RegistroNaoEncontrado
    End Function

    ''' <summary>Exclui a pergunta e as respostas dadas a ela.</summary>
    Public Function ExcluirPergunta(ByVal PerguntaID As Integer) As ResultadoExclusaoPergunta
        ' With no logged-in user, nothing is deleted.
        If minhaSESSAO.DadosUsuario.ID = 0 Then Return ResultadoExclusaoPergunta.UsuarioNaoEncontrado
        Dim DB As IDBConnection = Cria_Database(minhaSESSAO)
        DB.Inicia_Delete("perguntas_adicionais")
        DB.Insere_Where("id", PerguntaID, TiposCampos.Inteiro)
        ' Answers are removed only after the question row itself was deleted. When the question is
        ' not found, its answers stay as they are.
        If DB.Atualiza() = 0 Then Return ResultadoExclusaoPergunta.RegistroNaoEncontrado

        DB.Inicia_Delete("pessoas_respostas")
        DB.Insere_Where("pergunta_id", PerguntaID, TiposCampos.Inteiro)
        DB.Atualiza()
        GeraLog(minhaSESSAO, LOG_EXCLUSAO, "ID " & PerguntaID.ToString)
        Return ResultadoExclusaoPergunta.OK
    End Function

    ''' <summary>
    ''' Fills the caller's structure through ByRef and returns True. On False, Dados keeps whatever
    ''' it held. A null nao_imprimir reads as False.
    ''' </summary>
    Public Function LocalizarPergunta(ByVal PerguntaID As Integer, ByRef Dados As stuPERGUNTA) As Boolean
        Using dt As DataTable = PesSeleciona(Cria_Database(minhaSESSAO), "select * from perguntas_adicionais where id = @p0", PerguntaID)
            If dt.Rows.Count = 0 Then Return False
            Dim linha As DataRow = dt.Rows(0)
            Dados.ID = CInt(linha("id"))
            Dados.Descricao = PesTexto(linha("descricao"))
            Dados.Grupo = PesTexto(linha("grupo"))
            Dados.Ordem = PesInteiroDe(linha("ordem"))
            Dados.Tamanho = PesInteiroDe(linha("tamanho"))
            Dados.NaoImprimir = Not IsDBNull(linha("nao_imprimir")) AndAlso CBool(linha("nao_imprimir"))
            Return True
        End Using
    End Function

    Public Function RetornaID(ByVal Descricao As String) As Integer
        Return RetornaIDPorDescricao(minhaSESSAO, "perguntas_adicionais", Descricao)
    End Function

    ''' <summary>
    ''' Shared by insert and update, so both write the same five columns. ID is not one of them.
    ''' </summary>
    Private Sub InsereCampos(ByVal DB As IDBConnection, ByVal Dados As stuPERGUNTA)
        DB.Insere_Campo("descricao", Dados.Descricao, TiposCampos.Texto)
        DB.Insere_Campo("grupo", Dados.Grupo, TiposCampos.Texto)
        DB.Insere_Campo("ordem", Dados.Ordem, TiposCampos.Inteiro)
        DB.Insere_Campo("tamanho", Dados.Tamanho, TiposCampos.Inteiro)
        DB.Insere_Campo("nao_imprimir", Dados.NaoImprimir, TiposCampos.Logico)
    End Sub

    ''' <summary>
    ''' Dados is ByRef so the trimmed Grupo reaches InsereCampos; Nothing becomes an empty string.
    ''' Descricao is passed to ChecaDescricao without being changed here.
    ''' </summary>
    Private Function ChecaDados(ByVal DB As IDBConnection, ByRef Dados As stuPERGUNTA, ByVal PerguntaID As Integer) As ResultadoGravacaoPergunta
        Dados.Grupo = If(Dados.Grupo, "").Trim
        If DB.AntiSQLIn(Dados.Grupo) Then Return ResultadoGravacaoPergunta.DescricaoCaracteresInvalidos
        Return ChecaDescricao(minhaSESSAO, DB, Dados.Descricao, "perguntas_adicionais", PerguntaID)
    End Function

End Class
