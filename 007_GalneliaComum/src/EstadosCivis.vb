Imports Galnelia.DBA

''' <summary>Estados civis das pessoas (tabela estado_civil).</summary>
Public Class EstadosCivis

    ''' <summary>
    ''' Codes passed to GeraLog only after Atualiza reports at least one changed row.
    ''' </summary>
    Private Const LOG_INCLUSAO As Integer = 418
    Private Const LOG_ALTERACAO As Integer = 419
    Private Const LOG_EXCLUSAO As Integer = 420

    Private minhaSESSAO As Sessao

    Public Sub New(ByVal DLLSessao As Sessao)
        minhaSESSAO = DLLSessao
    End Sub

    ''' <summary>Os números são os que frmESTADOCIVIL_DADOS testa (1 vazia, 2 repetida...).</summary>
    Public Enum ResultadoGravacaoEstCivil
        OK = 0
        DescricaoVazia = 1
        DescricaoJaExiste = 2
        DescricaoCaracteresInvalidos = 3
        ''' <summary>
        ''' Also returned by IncluirEstadoCivil when the insert changes no rows.
        ''' </summary>
        RegistroNaoEncontrado = 4
        UsuarioNaoEncontrado = 5
    End Enum

    Public Enum ResultadoExclusaoEstCivil
        Excluido = 0
        PessoasNoEstadoCivil = 1
        RegistroNaoEncontrado = 2
        UsuarioNaoEncontrado = 3
    End Enum

    Public Structure stuESTADOCIVIL
        Public ID As Integer
        Public Descricao As String
    End Structure

    Public Function IncluirEstadoCivil(ByVal Dados As stuESTADOCIVIL) As ResultadoGravacaoEstCivil
        ' When VerificaRestricaoCadastro returns True, the method returns OK without writing or
        ' logging, the same result the caller gets for a real save.
        If New RestricoesCadastros(minhaSESSAO).VerificaRestricaoCadastro(minhaSESSAO.DadosUsuario.ID, RestricoesCadastros.TiposTelasCadastro.EstadosCivis, RestricoesCadastros.TiposAcao.Incluir) Then Return ResultadoGravacaoEstCivil.OK

        Dim DB As IDBConnection = Cria_Database(minhaSESSAO)
        ' Id 0 makes any existing row with the same description a repeat; AlterarEstadoCivil
        ' passes the record's own id so it is not compared with itself.
        Dim resultado As ResultadoGravacaoEstCivil = ChecaDescricao(minhaSESSAO, DB, Dados.Descricao, "estado_civil", 0)
        If resultado <> ResultadoGravacaoEstCivil.OK Then Return resultado

        DB.Inicia_Insert("estado_civil")
        DB.Insere_Campo("descricao", Dados.Descricao, TiposCampos.Texto)
        If DB.Atualiza() > 0 Then
            ' The new id is looked up again by description with RetornaID, a separate query after
            ' the insert.
            GeraLog(minhaSESSAO, LOG_INCLUSAO, "ID " & RetornaID(Dados.Descricao).ToString)
            Return ResultadoGravacaoEstCivil.OK
        End If
        Return ResultadoGravacaoEstCivil.RegistroNaoEncontrado
    End Function

    Public Function AlterarEstadoCivil(ByVal EstadoCivilID As Integer, ByVal Dados As stuESTADOCIVIL) As ResultadoGravacaoEstCivil
        ' Same restriction rule as the insert: True returns OK with nothing changed.
        If New RestricoesCadastros(minhaSESSAO).VerificaRestricaoCadastro(minhaSESSAO.DadosUsuario.ID, RestricoesCadastros.TiposTelasCadastro.EstadosCivis, RestricoesCadastros.TiposAcao.Alterar) Then Return ResultadoGravacaoEstCivil.OK

        Dim DB As IDBConnection = Cria_Database(minhaSESSAO)
        Dim resultado As ResultadoGravacaoEstCivil = ChecaDescricao(minhaSESSAO, DB, Dados.Descricao, "estado_civil", EstadoCivilID)
        If resultado <> ResultadoGravacaoEstCivil.OK Then Return resultado

        DB.Inicia_Update("estado_civil")
        DB.Insere_Campo("descricao", Dados.Descricao, TiposCampos.Texto)
        DB.Insere_Where("id", EstadoCivilID, TiposCampos.Inteiro)
        ' Zero changed rows means no row had this id, reported as RegistroNaoEncontrado.
        If DB.Atualiza() > 0 Then
            GeraLog(minhaSESSAO, LOG_ALTERACAO, "ID " & EstadoCivilID.ToString)
            Return ResultadoGravacaoEstCivil.OK
        End If
        Return ResultadoGravacaoEstCivil.RegistroNaoEncontrado
    End Function

    Public Function ExcluirEstadoCivil(ByVal EstadoCivilID As Integer) As ResultadoExclusaoEstCivil
        If New RestricoesCadastros(minhaSESSAO).VerificaRestricaoCadastro(minhaSESSAO.DadosUsuario.ID, RestricoesCadastros.TiposTelasCadastro.EstadosCivis, RestricoesCadastros.TiposAcao.Excluir) Then Return ResultadoExclusaoEstCivil.Excluido
        ' Only the delete checks for a nonzero user id, and only after the restriction check has
        ' passed.
        If minhaSESSAO.DadosUsuario.ID = 0 Then Return ResultadoExclusaoEstCivil.UsuarioNaoEncontrado

        Dim DB As IDBConnection = Cria_Database(minhaSESSAO)
        ' Any person still linked through estado_civil_id blocks the delete before the delete
        ' statement is built.
        If PesExiste(DB, "select id from pessoas where estado_civil_id = @p0", EstadoCivilID) Then Return ResultadoExclusaoEstCivil.PessoasNoEstadoCivil

        DB.Inicia_Delete("estado_civil")
        DB.Insere_Where("id", EstadoCivilID, TiposCampos.Inteiro)
        If DB.Atualiza() > 0 Then
            GeraLog(minhaSESSAO, LOG_EXCLUSAO, "ID " & EstadoCivilID.ToString)
            Return ResultadoExclusaoEstCivil.Excluido
        End If
        Return ResultadoExclusaoEstCivil.RegistroNaoEncontrado
    End Function

    Public Function LocalizarEstadoCivil(ByVal EstadoCivilID As Integer, ByRef Dados As stuESTADOCIVIL) As Boolean
        ' Using disposes the table on both returns; only the first row is read.
        Using dt As DataTable = PesSeleciona(Cria_Database(minhaSESSAO), "select id, descricao from estado_civil where id = @p0", EstadoCivilID)
            If dt.Rows.Count = 0 Then Return False
            Dados.ID = CInt(dt.Rows(0)("id"))
            ' The description goes through PesTexto, while the id is read with CInt directly.
            Dados.Descricao = PesTexto(dt.Rows(0)("descricao"))
            Return True
        End Using
    End Function

    Public Function RetornaDescricao(ByVal EstadoCivilID As Integer) As String
        Return RetornaDescricaoPorID(minhaSESSAO, "estado_civil", EstadoCivilID)
    End Function

    Public Function RetornaID(ByVal Descricao As String) As Integer
        Return RetornaIDPorDescricao(minhaSESSAO, "estado_civil", Descricao)
    End Function

End Class
