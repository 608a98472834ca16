Imports Galnelia.DBA

''' <summary>Respostas de cada pessoa às perguntas adicionais (tabela pessoas_respostas).</summary>
Public Class PessoasRespostas

    ''' <summary>
    ''' Each method builds its own connection from this session with Cria_Database, so no connection
    ''' is kept between calls.
    ''' </summary>
    Private minhaSESSAO As Sessao

    Public Sub New(ByVal DLLSessao As Sessao)
        minhaSESSAO = DLLSessao
    End Sub

    ''' <summary>
    ''' OK is returned only when Atualiza reports at least one row written. Any other row count
    ''' becomes RegistroNaoEncontrado, and that holds for the insert as well.
    ''' </summary>
    Public Enum ResultadoGravacaoResposta
        OK = 0
        RespostaCaracteresInvalidos = 1
        RegistroNaoEncontrado = 2
    End Enum

    Public Structure stuRESPOSTA
        Public PessoaID As Integer
        Public PerguntaID As Integer
        Public Resposta As String
    End Structure

    ''' <summary>
    ''' When AntiSQLIn flags the answer, the method returns RespostaCaracteresInvalidos without
    ''' writing anything. Otherwise it inserts one row for the person and question given in Dados.
    ''' </summary>
    Public Function IncluirResposta(ByVal Dados As stuRESPOSTA) As ResultadoGravacaoResposta
        Dim DB As IDBConnection = Cria_Database(minhaSESSAO)
        If DB.AntiSQLIn(Dados.Resposta) Then Return ResultadoGravacaoResposta.RespostaCaracteresInvalidos
        DB.Inicia_Insert("pessoas_respostas")
        DB.Insere_Campo("pessoa_id", Dados.PessoaID, TiposCampos.Inteiro)
        DB.Insere_Campo("pergunta_id", Dados.PerguntaID, TiposCampos.Inteiro)
        DB.Insere_Campo("resposta", Dados.Resposta, TiposCampos.Texto)
        If DB.Atualiza() > 0 Then Return ResultadoGravacaoResposta.OK
        Return ResultadoGravacaoResposta.RegistroNaoEncontrado
    End Function

    ''' <summary>
    ''' The key comes from the two parameters, so only Dados.Resposta is read. When zero rows are
    ''' updated, no answer exists for that person and question.
    ''' </summary>
    Public Function AlterarResposta(ByVal PessoaID As Integer, ByVal PerguntaID As Integer, ByVal Dados As stuRESPOSTA) As ResultadoGravacaoResposta
        Dim DB As IDBConnection = Cria_Database(minhaSESSAO)
        If DB.AntiSQLIn(Dados.Resposta) Then Return ResultadoGravacaoResposta.RespostaCaracteresInvalidos
        DB.Inicia_Update("pessoas_respostas")
        DB.Insere_Campo("resposta", Dados.Resposta, TiposCampos.Texto)
        DB.Insere_Where("pessoa_id", PessoaID, TiposCampos.Inteiro)
        DB.Insere_Where("pergunta_id", PerguntaID, TiposCampos.Inteiro)
        If DB.Atualiza() > 0 Then Return ResultadoGravacaoResposta.OK
        Return ResultadoGravacaoResposta.RegistroNaoEncontrado
    End Function

    ''' <summary>
    ''' Dados is filled only when a row is found; on False it keeps what the caller passed in. The
    ''' ids are copied from the arguments, and only the answer is read from the row, through
    ''' PesTexto.
    ''' </summary>
    Public Function LocalizarResposta(ByVal PessoaID As Integer, ByVal PerguntaID As Integer, ByRef Dados As stuRESPOSTA) As Boolean
        Using dt As DataTable = PesSeleciona(Cria_Database(minhaSESSAO), "select pessoa_id, pergunta_id, resposta from pessoas_respostas where pessoa_id = @p0 and pergunta_id = @p1", PessoaID, PerguntaID)
            If dt.Rows.Count = 0 Then Return False
            Dados.PessoaID = PessoaID
            Dados.PerguntaID = PerguntaID
            Dados.Resposta = PesTexto(dt.Rows(0)("resposta"))
            Return True
        End Using
    End Function

End Class
