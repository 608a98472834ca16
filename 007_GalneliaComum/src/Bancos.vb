Imports Galnelia.DBA

''' <summary>
''' Cadastro de bancos (tabela bancos), usados pelas contas correntes e pelos cheques.
''' </summary>
Public Class Bancos

    ''' <summary>
    ''' Session passed in by the constructor. Every method reads the database factory, the current
    ''' user and the log through it.
    ''' </summary>
    Private minhaSESSAO As Sessao

    Public Sub New(ByVal DLLSessao As Sessao)
        minhaSESSAO = DLLSessao
    End Sub

    ''' <summary>Concluido (0) é o sucesso.</summary>
    Public Enum ResultadoGravacaoBanco
        ''' <summary>
        ''' IncluirBanco and AlterarBanco return these values. ChecaDados produces SemDescricao,
        ''' CaracteresInvalidos, UsuarioNaoEncontrado and DescricaoJaCadastrada, checked in that
        ''' order, so the first failing check decides the result. AlterarBanco can also return
        ''' RegistroNaoEncontrado.
        ''' </summary>
        Concluido = 0
        SemDescricao = 1
        CaracteresInvalidos = 2
        DescricaoJaCadastrada = 3
        RegistroNaoEncontrado = 4
        UsuarioNaoEncontrado = 5
    End Enum

    Public Enum ResultadoExclusaoBanco
        ''' <summary>
        ''' ExcluirBanco checks cheques before contas correntes. A bank used by both is therefore
        ''' reported as FalhaCampoBancoChequeUtilizado.
        ''' </summary>
        Concluido = 0
        FalhaCampoBancoChequeUtilizado = 1
        FalhaClienteBanco = 2
        FalhaCaixaBanco = 3
        RegistroNaoEncontrado = 4
        UsuarioNaoEncontrado = 5
    End Enum

    ''' <summary>
    ''' ID is not read when saving. AlterarBanco takes the bank id as a separate argument.
    ''' </summary>
    Public Structure stuBANCO
        Public ID As Integer
        Public Descricao As String
        Public Numero As Integer
    End Structure

    Public Function IncluirBanco(ByVal Dados As stuBANCO) As ResultadoGravacaoBanco
        If New RestricoesCadastros(minhaSESSAO).VerificaRestricaoCadastro(minhaSESSAO.DadosUsuario.ID, RestricoesCadastros.TiposTelasCadastro.Bancos, RestricoesCadastros.TiposAcao.Incluir) Then Return ResultadoGravacaoBanco.Concluido

        ' The id 0 means the duplicate check's "id <> @id" clause leaves out only a row with id 0.
        ' ChecaDados cleans and may cut Dados.Descricao in place, and that changed text is what
        ' gets inserted.
        Dim resultado As ResultadoGravacaoBanco = ChecaDados(Dados, 0)
        If resultado <> ResultadoGravacaoBanco.Concluido Then Return resultado

        Dim db As IDBConnection = Cria_Database(minhaSESSAO)
        db.Inicia_Insert("bancos")
        db.Insere_Campo("descricao", Dados.Descricao, TiposCampos.Texto)
        db.Insere_Campo("numero", Dados.Numero, TiposCampos.Inteiro)
        db.Atualiza()
        ' The new id is looked up by description. This works because ChecaDados has just rejected
        ' any other bank with the same description.
        GeraLog(minhaSESSAO, 301, "ID " & RetornaID(Dados.Descricao).ToString)
        Return ResultadoGravacaoBanco.Concluido
    End Function

    Public Function AlterarBanco(ByVal xID As Integer, ByVal Dados As stuBANCO) As ResultadoGravacaoBanco
        If New RestricoesCadastros(minhaSESSAO).VerificaRestricaoCadastro(minhaSESSAO.DadosUsuario.ID, RestricoesCadastros.TiposTelasCadastro.Bancos, RestricoesCadastros.TiposAcao.Alterar) Then Return ResultadoGravacaoBanco.Concluido

        ' Passing xID leaves the bank being edited out of the duplicate check, so it can be saved
        ' with its own unchanged description.
        Dim resultado As ResultadoGravacaoBanco = ChecaDados(Dados, xID)
        If resultado <> ResultadoGravacaoBanco.Concluido Then Return resultado

        Dim db As IDBConnection = Cria_Database(minhaSESSAO)
        db.Inicia_Update("bancos")
        db.Insere_Campo("descricao", Dados.Descricao, TiposCampos.Texto)
        db.Insere_Campo("numero", Dados.Numero, TiposCampos.Inteiro)
        db.Insere_Where("id", xID, TiposCampos.Inteiro)
        ' Atualiza gives the number of rows changed. 0 means no bank has this id, and then nothing
        ' is logged.
        If db.Atualiza() = 0 Then Return ResultadoGravacaoBanco.RegistroNaoEncontrado
        GeraLog(minhaSESSAO, 302, "ID " & xID.ToString)
        Return ResultadoGravacaoBanco.Concluido
    End Function

    ''' <summary>
    ''' Recusa o banco usado por cheques ou por contas correntes.
    ''' </summary>
    Public Function ExcluirBanco(ByVal xID As Integer) As ResultadoExclusaoBanco
        If New RestricoesCadastros(minhaSESSAO).VerificaRestricaoCadastro(minhaSESSAO.DadosUsuario.ID, RestricoesCadastros.TiposTelasCadastro.Bancos, RestricoesCadastros.TiposAcao.Excluir) Then Return ResultadoExclusaoBanco.Concluido
        ' Without a logged-in user (ID 0), no usage check or delete is attempted.
        If minhaSESSAO.DadosUsuario.ID = 0 Then Return ResultadoExclusaoBanco.UsuarioNaoEncontrado

        ' Both usage checks run before the delete, so a bank still referenced by a cheque or a
        ' conta corrente is not removed.
        If FinExiste(minhaSESSAO, "select id from cheques where banco_id = @id", "@id", xID) Then Return ResultadoExclusaoBanco.FalhaCampoBancoChequeUtilizado
        If FinExiste(minhaSESSAO, "select id from contas_correntes where banco_id = @id", "@id", xID) Then Return ResultadoExclusaoBanco.FalhaClienteBanco

        Dim db As IDBConnection = Cria_Database(minhaSESSAO)
        db.Inicia_Delete("bancos")
        db.Insere_Where("id", xID, TiposCampos.Inteiro)
        If db.Atualiza() = 0 Then Return ResultadoExclusaoBanco.RegistroNaoEncontrado
        GeraLog(minhaSESSAO, 303, "ID " & xID.ToString)
        Return ResultadoExclusaoBanco.Concluido
    End Function

    ''' <summary>Id do banco com a descrição; 0 quando não existe.</summary>
    Public Function RetornaID(ByVal Descricao As String) As Integer
        ' The description goes through FinLimpa, as in ChecaDados, so it is compared in the same
        ' cleaned form in which it was saved.
        Using dt As DataTable = FinConsulta(minhaSESSAO, "select id from bancos where descricao = @descricao", "@descricao", FinLimpa(Descricao))
            If dt.Rows.Count = 0 Then Return 0
            Return CInt(dt.Rows(0)("id"))
        End Using
    End Function

    Public Function RetornaDescricao(ByVal xID As Integer) As String
        Using dt As DataTable = FinConsulta(minhaSESSAO, "select descricao from bancos where id = @id", "@id", xID)
            If dt.Rows.Count = 0 Then Return ""
            Return FinTexto(dt.Rows(0)("descricao"))
        End Using
    End Function

    ''' <summary>
    ''' Dados is ByRef. The cleaned and possibly shortened description is written back into the
    ''' caller's copy, and that copy is what IncluirBanco and AlterarBanco then save.
    ''' </summary>
    Private Function ChecaDados(ByRef Dados As stuBANCO, ByVal xID As Integer) As ResultadoGravacaoBanco
        Dados.Descricao = FinLimpa(Dados.Descricao)
        If Dados.Descricao.Length = 0 Then Return ResultadoGravacaoBanco.SemDescricao
        If Cria_Database(minhaSESSAO).AntiSQLIn(Dados.Descricao) Then Return ResultadoGravacaoBanco.CaracteresInvalidos
        If minhaSESSAO.DadosUsuario.ID = 0 Then Return ResultadoGravacaoBanco.UsuarioNaoEncontrado
        ' The "id <> @id" clause lets an edited bank keep its own description. Another bank with
        ' the same cleaned text counts as a duplicate.
        If FinExiste(minhaSESSAO, "select id from bancos where descricao = @descricao and id <> @id", "@descricao", Dados.Descricao, "@id", xID) Then Return ResultadoGravacaoBanco.DescricaoJaCadastrada
        ' A description longer than 50 characters keeps only its first 50. For example, a
        ' 60-character name is saved as characters 0 to 49.
        If Dados.Descricao.Length > 50 Then Dados.Descricao = Dados.Descricao.Substring(0, 50)
        Return ResultadoGravacaoBanco.Concluido
    End Function

End Class
