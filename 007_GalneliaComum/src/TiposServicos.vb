Imports Galnelia.DBA

''' <summary>
''' Tipos de serviços (tabela tipos_servicos), que agrupam os serviços cobrados das pessoas.
''' </summary>
Public Class TiposServicos

    ''' <summary>
    ''' Session from the constructor: source of each connection, of the logged-in user checked by
    ''' ChecaDados and ExcluirTipoServico, and of the restriction lookup.
    ''' </summary>
    Private minhaSESSAO As Sessao

    Public Sub New(ByVal DLLSessao As Sessao)
        minhaSESSAO = DLLSessao
    End Sub

    Public Enum ResultadoGravacaoTipoServico
        Sucesso = 0
        CampoNaoPreenchido = 1
        CaracteresInvalidos = 2
        CadastroDuplicado = 3
        EstruturaIncorreta = 4
        UsuarioNaoEncontrado = 5
    End Enum

    Public Enum ResultadoExclusaoTipoServico
        Sucesso = 0
        TemServicoAssociado = 1
        RegistroNaoEncontrado = 2
        UsuarioNaoEncontrado = 3
    End Enum

    Public Structure stuTIPO_SERVICO
        Public ID As Integer
        Public Descricao As String
    End Structure

    ''' <summary>
    ''' Dados arrives by value, so the cleaned and truncated description that ChecaDados writes back
    ''' stays in this copy: the insert and the RetornaID lookup for the log both use it, and the
    ''' caller's structure is unchanged. Log code 310 is written after the insert whatever Atualiza
    ''' returned.
    ''' </summary>
    Public Function IncluirTipoServico(ByVal Dados As stuTIPO_SERVICO) As ResultadoGravacaoTipoServico
        If New RestricoesCadastros(minhaSESSAO).VerificaRestricaoCadastro(minhaSESSAO.DadosUsuario.ID, RestricoesCadastros.TiposTelasCadastro.TipoServico, RestricoesCadastros.TiposAcao.Incluir) Then Return ResultadoGravacaoTipoServico.Sucesso

        Dim resultado As ResultadoGravacaoTipoServico = ChecaDados(Dados, 0)
        If resultado <> ResultadoGravacaoTipoServico.Sucesso Then Return resultado

        Dim db As IDBConnection = Cria_Database(minhaSESSAO)
        db.Inicia_Insert("tipos_servicos")
        db.Insere_Campo("descricao", Dados.Descricao, TiposCampos.Texto)
        db.Atualiza()
        GeraLog(minhaSESSAO, 310, "ID " & RetornaID(Dados.Descricao).ToString)
        Return ResultadoGravacaoTipoServico.Sucesso
    End Function

    ''' <summary>Um id que não existe dá EstruturaIncorreta.</summary>
    Public Function AlterarTipoServico(ByVal xID As Integer, ByVal Dados As stuTIPO_SERVICO) As ResultadoGravacaoTipoServico
        If New RestricoesCadastros(minhaSESSAO).VerificaRestricaoCadastro(minhaSESSAO.DadosUsuario.ID, RestricoesCadastros.TiposTelasCadastro.TipoServico, RestricoesCadastros.TiposAcao.Alterar) Then Return ResultadoGravacaoTipoServico.Sucesso

        ' ChecaDados gets xID, so the row being changed is left out of the duplicate check; an id
        ' with no row passes every check and only fails at the update below.
        Dim resultado As ResultadoGravacaoTipoServico = ChecaDados(Dados, xID)
        If resultado <> ResultadoGravacaoTipoServico.Sucesso Then Return resultado

        Dim db As IDBConnection = Cria_Database(minhaSESSAO)
        db.Inicia_Update("tipos_servicos")
        db.Insere_Campo("descricao", Dados.Descricao, TiposCampos.Texto)
        db.Insere_Where("id", xID, TiposCampos.Inteiro)
        If db.Atualiza() = 0 Then Return ResultadoGravacaoTipoServico.EstruturaIncorreta
        GeraLog(minhaSESSAO, 311, "ID " & xID.ToString)
        Return ResultadoGravacaoTipoServico.Sucesso
    End Function

    Public Function ExcluirTipoServico(ByVal xID As Integer) As ResultadoExclusaoTipoServico
        If New RestricoesCadastros(minhaSESSAO).VerificaRestricaoCadastro(minhaSESSAO.DadosUsuario.ID, RestricoesCadastros.TiposTelasCadastro.TipoServico, RestricoesCadastros.TiposAcao.Excluir) Then Return ResultadoExclusaoTipoServico.Sucesso
        If minhaSESSAO.DadosUsuario.ID = 0 Then Return ResultadoExclusaoTipoServico.UsuarioNaoEncontrado
        ' A type still referenced by any row of servicos is refused before the delete runs, so no
        ' service is left pointing at a removed type.
        If FinExiste(minhaSESSAO, "select id from servicos where tipo_servico_id = @id", "@id", xID) Then Return ResultadoExclusaoTipoServico.TemServicoAssociado

        Dim db As IDBConnection = Cria_Database(minhaSESSAO)
        db.Inicia_Delete("tipos_servicos")
        db.Insere_Where("id", xID, TiposCampos.Inteiro)
        ' Zero affected rows means the id was not there; log code 312 is only written after a
        ' delete that removed a row.
        If db.Atualiza() = 0 Then Return ResultadoExclusaoTipoServico.RegistroNaoEncontrado
        GeraLog(minhaSESSAO, 312, "ID " & xID.ToString)
        Return ResultadoExclusaoTipoServico.Sucesso
    End Function

    ''' <summary>Id do tipo com a descrição; 0 quando não existe.</summary>
    Public Function RetornaID(ByVal Descricao As String) As Integer
        ' The description passes through FinLimpa before the lookup, the same cleaning ChecaDados
        ' applies before saving, so a raw caller text is compared in the form it is saved in.
        Using dt As DataTable = FinConsulta(minhaSESSAO, "select id from tipos_servicos where descricao = @descricao", "@descricao", FinLimpa(Descricao))
            If dt.Rows.Count = 0 Then Return 0
            Return CInt(dt.Rows(0)("id"))
        End Using
    End Function

    ''' <summary>
    ''' Checks run in a fixed order and the first failure is returned: empty after cleaning,
    ''' AntiSQLIn, logged-in user, then the same description on another id. Dados is ByRef, so the
    ''' cleaned text goes back into the calling method's copy.
    ''' </summary>
    Private Function ChecaDados(ByRef Dados As stuTIPO_SERVICO, ByVal xID As Integer) As ResultadoGravacaoTipoServico
        Dados.Descricao = FinLimpa(Dados.Descricao)
        If Dados.Descricao.Length = 0 Then Return ResultadoGravacaoTipoServico.CampoNaoPreenchido
        If Cria_Database(minhaSESSAO).AntiSQLIn(Dados.Descricao) Then Return ResultadoGravacaoTipoServico.CaracteresInvalidos
        If minhaSESSAO.DadosUsuario.ID = 0 Then Return ResultadoGravacaoTipoServico.UsuarioNaoEncontrado
        If FinExiste(minhaSESSAO, "select id from tipos_servicos where descricao = @descricao and id <> @id", "@descricao", Dados.Descricao, "@id", xID) Then Return ResultadoGravacaoTipoServico.CadastroDuplicado
        ' Truncation to 50 characters happens after the duplicate check, so the comparison used
        ' the full cleaned text. Example: a 60-character description is checked whole and saved as
        ' its first 50 characters.
        If Dados.Descricao.Length > 50 Then Dados.Descricao = Dados.Descricao.Substring(0, 50)
        Return ResultadoGravacaoTipoServico.Sucesso
    End Function

End Class
