Imports Galnelia.DBA

''' <summary>
''' Classificações de pessoas (mensalista, visitante, funcionário...): cada pessoa tem uma, e a
''' classificação pode exigir que a pessoa tenha ao menos um serviço (exigir_servico).
''' </summary>
Public Class Classificacoes

    ''' <summary>
    ''' Log codes passed to GeraLog after a successful insert, update or delete.
    ''' </summary>
    Private Const LOG_INCLUSAO As Integer = 400
    Private Const LOG_ALTERACAO As Integer = 401
    Private Const LOG_EXCLUSAO As Integer = 402

    Private minhaSESSAO As Sessao

    Public Sub New(ByVal DLLSessao As Sessao)
        minhaSESSAO = DLLSessao
    End Sub

    Public Enum ResultadoGravacaoClassif
        OK = 0
        DescricaoVazia = 1
        DescricaoJaExiste = 2
        DescricaoCaracteresInvalidos = 3
        RegistroNaoEncontrado = 4
        UsuarioNaoEncontrado = 5
    End Enum

    Public Enum ResultadoExclusaoClassif
        OK = 0
        PessoasNaClassificacao = 1
        RegistroNaoEncontrado = 2
        UsuarioNaoEncontrado = 3
    End Enum

    Public Structure stuCLASSIF
        Public ID As Integer
        Public Descricao As String
        Public ExigirServicos As Boolean
    End Structure

    Public Function IncluirClassificacao(ByVal Dados As stuCLASSIF) As ResultadoGravacaoClassif
        ' When VerificaRestricaoCadastro returns True for this user, screen and action, the method
        ' returns OK without writing. A caller cannot tell a blocked insert from a saved one.
        If New RestricoesCadastros(minhaSESSAO).VerificaRestricaoCadastro(minhaSESSAO.DadosUsuario.ID, RestricoesCadastros.TiposTelasCadastro.Classificacao, RestricoesCadastros.TiposAcao.Incluir) Then Return ResultadoGravacaoClassif.OK

        Dim DB As IDBConnection = Cria_Database(minhaSESSAO)
        ' ChecaDescricao is the shared check for description tables. It receives 0 here and the
        ' row's own id in AlterarClassificacao.
        Dim resultado As ResultadoGravacaoClassif = ChecaDescricao(minhaSESSAO, DB, Dados.Descricao, "classificacoes", 0)
        If resultado <> ResultadoGravacaoClassif.OK Then Return resultado

        DB.Inicia_Insert("classificacoes")
        DB.Insere_Campo("descricao", Dados.Descricao, TiposCampos.Texto)
        DB.Insere_Campo("exigir_servico", Dados.ExigirServicos, TiposCampos.Logico)
        If DB.Atualiza() > 0 Then
            ' The new id is looked up by description, because the insert does not return it.
            GeraLog(minhaSESSAO, LOG_INCLUSAO, "ID " & RetornaID(Dados.Descricao).ToString)
            Return ResultadoGravacaoClassif.OK
        End If
        ' An insert that affects no row is reported as RegistroNaoEncontrado.
        Return ResultadoGravacaoClassif.RegistroNaoEncontrado
    End Function

    Public Function AlterarClassificacao(ByVal ClassificacaoID As Integer, ByVal Dados As stuCLASSIF) As ResultadoGravacaoClassif
        ' A restriction returns OK with no update, the same as in IncluirClassificacao.
        If New RestricoesCadastros(minhaSESSAO).VerificaRestricaoCadastro(minhaSESSAO.DadosUsuario.ID, RestricoesCadastros.TiposTelasCadastro.Classificacao, RestricoesCadastros.TiposAcao.Alterar) Then Return ResultadoGravacaoClassif.OK

        Dim DB As IDBConnection = Cria_Database(minhaSESSAO)
        Dim resultado As ResultadoGravacaoClassif = ChecaDescricao(minhaSESSAO, DB, Dados.Descricao, "classificacoes", ClassificacaoID)
        If resultado <> ResultadoGravacaoClassif.OK Then Return resultado

        DB.Inicia_Update("classificacoes")
        DB.Insere_Campo("descricao", Dados.Descricao, TiposCampos.Texto)
        DB.Insere_Campo("exigir_servico", Dados.ExigirServicos, TiposCampos.Logico)
        ' Zero affected rows means no classification has this id.
        DB.Insere_Where("id", ClassificacaoID, TiposCampos.Inteiro)
        If DB.Atualiza() > 0 Then
            GeraLog(minhaSESSAO, LOG_ALTERACAO, "ID " & ClassificacaoID.ToString)
            Return ResultadoGravacaoClassif.OK
        End If
        Return ResultadoGravacaoClassif.RegistroNaoEncontrado
    End Function

    Public Function ExcluirClassificacao(ByVal ClassificacaoID As Integer) As ResultadoExclusaoClassif
        ' The restriction check comes before the user check. A restricted user with ID 0 therefore
        ' gets OK, not UsuarioNaoEncontrado.
        If New RestricoesCadastros(minhaSESSAO).VerificaRestricaoCadastro(minhaSESSAO.DadosUsuario.ID, RestricoesCadastros.TiposTelasCadastro.Classificacao, RestricoesCadastros.TiposAcao.Excluir) Then Return ResultadoExclusaoClassif.OK
        If minhaSESSAO.DadosUsuario.ID = 0 Then Return ResultadoExclusaoClassif.UsuarioNaoEncontrado

        Dim DB As IDBConnection = Cria_Database(minhaSESSAO)
        ' Any pessoas row with this classificacao_id blocks the delete.
        If PesExiste(DB, "select id from pessoas where classificacao_id = @p0", ClassificacaoID) Then Return ResultadoExclusaoClassif.PessoasNaClassificacao

        DB.Inicia_Delete("classificacoes")
        DB.Insere_Where("id", ClassificacaoID, TiposCampos.Inteiro)
        If DB.Atualiza() > 0 Then
            GeraLog(minhaSESSAO, LOG_EXCLUSAO, "ID " & ClassificacaoID.ToString)
            Return ResultadoExclusaoClassif.OK
        End If
        Return ResultadoExclusaoClassif.RegistroNaoEncontrado
    End Function

    Public Function LocalizarClassificacao(ByVal ClassificacaoID As Integer, ByRef Dados As stuCLASSIF) As Boolean
        Using dt As DataTable = PesSeleciona(Cria_Database(minhaSESSAO), "select * from classificacoes where id = @p0", ClassificacaoID)
            If dt.Rows.Count = 0 Then Return False
            Dados.ID = CInt(dt.Rows(0)("id"))
            Dados.Descricao = PesTexto(dt.Rows(0)("descricao"))
            ' A null exigir_servico reads as False.
            Dados.ExigirServicos = Not IsDBNull(dt.Rows(0)("exigir_servico")) AndAlso CBool(dt.Rows(0)("exigir_servico"))
            Return True
        End Using
    End Function

    ''' <summary>True quando a classificação exige que a pessoa tenha um serviço.</summary>
    Public Function VerificarExigirServicos(ByVal ClassificacaoID As Integer) As Boolean
        Dim dados As New stuCLASSIF
        ' AndAlso short-circuits, so an unknown id returns False without reading the flag.
        Return LocalizarClassificacao(ClassificacaoID, dados) AndAlso dados.ExigirServicos
    End Function

    Public Function RetornaDescricao(ByVal ClassificacaoID As Integer) As String
        ' Delegates to the shared lookup by table name.
        Return RetornaDescricaoPorID(minhaSESSAO, "classificacoes", ClassificacaoID)
    End Function

    Public Function RetornaID(ByVal Descricao As String) As Integer
        ' Delegates to the shared lookup by table name. The insert methods use it to find the id
        ' of a row they have just written.
        Return RetornaIDPorDescricao(minhaSESSAO, "classificacoes", Descricao)
    End Function

End Class
