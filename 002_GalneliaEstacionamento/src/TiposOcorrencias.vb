Imports Galnelia.Comum
Imports System.Data.SqlClient
Imports Galnelia.DBA
Imports Galnelia.DBA.modSQL

''' <summary>
''' Each public method opens its own connection through Cria_Database and works on the
''' tipos_ocorrencias table. Outcomes come back as the enum values below rather than as exceptions.
''' </summary>
Public Class TiposOcorrencias
    ''' <summary>
    ''' Session given by the caller. It supplies the user ID tested before writes and deletes, the
    ''' restriction check and the context passed to GeraLog.
    ''' </summary>
    Private minhaSESSAO As Sessao

    Public Sub New(ByVal DLLSessao As Sessao)
        minhaSESSAO = DLLSessao
    End Sub

    ''' <summary>
    ''' Serves as input for inclusion and alteration, and as the ByRef output of
    ''' LocalizarTipoOcorrencia.
    ''' </summary>
    Public Structure stuTIPO_OCORRENCIA
        Public ID As Integer
        Public Descricao As String
    End Structure

    Public Enum ResultadoGravacaoTipoOcorrencia
        OK = 0
        DescricaoVazia = 1
        DescricaoJaExiste = 2
        DescricaoCaracteresInvalidos = 3
        RegistroNaoEncontrado = 4
        UsuarioNaoEncontrado = 5
    End Enum

    Public Enum ResultadoExclusaoTipoOcorrencia
        OK = 0
        RegistrosEmOcorrencias = 1
        RegistroNaoEncontrado = 2
        UsuarioNaoEncontrado = 3
    End Enum

#Region "INCLUIR"
    Public Function IncluirTipoOcorrencia(ByVal Dados As stuTIPO_OCORRENCIA) As ResultadoGravacaoTipoOcorrencia
        ' When the restriction check returns True, the method returns OK without opening a
        ' connection, writing anything or logging.
        If New RestricoesCadastros(minhaSESSAO).VerificaRestricaoCadastro(minhaSESSAO.DadosUsuario.ID, RestricoesCadastros.TiposTelasCadastro.TiposOcorrencias, RestricoesCadastros.TiposAcao.Incluir) Then
            Return ResultadoGravacaoTipoOcorrencia.OK
        End If

        Dim db As IDBConnection = Cria_Database(minhaSESSAO)

        ' ChecaDados takes Dados ByRef, so from here on Dados holds the trimmed and possibly
        ' shortened description. The duplicate check and the insert both use that cleaned text.
        Dim resultadoChecarDados = ChecaDados(Dados, db)
        If resultadoChecarDados <> ResultadoGravacaoTipoOcorrencia.OK Then
            Return resultadoChecarDados
        End If

        ' Exact-match duplicate test on the cleaned description. It runs before the insert, so a
        ' repeated name returns DescricaoJaExiste and no row is written.
        If db.TemRegistros("select id from tipos_ocorrencias where descricao = '" & Dados.Descricao & "'", 0) Then
            Return ResultadoGravacaoTipoOcorrencia.DescricaoJaExiste
        End If

        'INCLUIR
        db.Inicia_Insert("tipos_ocorrencias")
        db.Insere_Campo("descricao", Dados.Descricao, TiposCampos.tpCampoTexto)

        ' Atualiza returns the number of affected rows. A count of zero is reported as
        ' RegistroNaoEncontrado.
        If db.Atualiza > 0 Then
            ' The insert does not hand back the new ID, so it is read again by description. The
            ' check above makes that description unique.
            GeraLog(minhaSESSAO, 228, "ID " & RetornaID(Dados.Descricao).ToString)
            Return ResultadoGravacaoTipoOcorrencia.OK
        Else
            Return ResultadoGravacaoTipoOcorrencia.RegistroNaoEncontrado
        End If
    End Function
#End Region

#Region "ALTERAR"
    Public Function AlterarTipoOcorrencia(ByVal xID As Integer, ByVal Dados As stuTIPO_OCORRENCIA) As ResultadoGravacaoTipoOcorrencia
        If New RestricoesCadastros(minhaSESSAO).VerificaRestricaoCadastro(minhaSESSAO.DadosUsuario.ID, RestricoesCadastros.TiposTelasCadastro.TiposOcorrencias, RestricoesCadastros.TiposAcao.Alterar) Then
            Return ResultadoGravacaoTipoOcorrencia.OK
        End If

        Dim DB As IDBConnection = Cria_Database(minhaSESSAO)

        Dim resultadoChecarDados = ChecaDados(Dados, DB)
        If resultadoChecarDados <> ResultadoGravacaoTipoOcorrencia.OK Then
            Return resultadoChecarDados
        End If

        ' The id filter leaves out the row being edited, so saving a record with its own unchanged
        ' description is not reported as a duplicate.
        If DB.TemRegistros("select id from tipos_ocorrencias where descricao = '" & Dados.Descricao & "' and id <> " & xID.ToString, 0) Then
            Return ResultadoGravacaoTipoOcorrencia.DescricaoJaExiste
        End If

        'ALTERAR
        DB.Inicia_Update("tipos_ocorrencias")
        DB.Insere_Campo("descricao", Dados.Descricao, TiposCampos.tpCampoTexto)
        DB.Insere_Where("id", xID, TiposCampos.tpCampoNumerico, "=")

        ' If xID matches no row, the update affects zero rows and RegistroNaoEncontrado is
        ' returned.
        If DB.Atualiza > 0 Then
            GeraLog(minhaSESSAO, 229, "ID " & xID.ToString)
            Return ResultadoGravacaoTipoOcorrencia.OK
        Else
            Return ResultadoGravacaoTipoOcorrencia.RegistroNaoEncontrado
        End If
    End Function
#End Region

#Region "EXCLUIR"
    Public Function ExcluirTipoOcorrencia(ByVal xID As Integer) As ResultadoExclusaoTipoOcorrencia
        If New RestricoesCadastros(minhaSESSAO).VerificaRestricaoCadastro(minhaSESSAO.DadosUsuario.ID, RestricoesCadastros.TiposTelasCadastro.TiposOcorrencias, RestricoesCadastros.TiposAcao.Excluir) Then
            Return ResultadoExclusaoTipoOcorrencia.OK
        End If

        Dim db As IDBConnection = Cria_Database(minhaSESSAO)

        ' In exclusion the user test runs before the reference check. In ChecaDados it comes only
        ' after the description tests.
        If minhaSESSAO.DadosUsuario.ID = 0 Then
            Return ResultadoExclusaoTipoOcorrencia.UsuarioNaoEncontrado
        End If

        ' A type still used by any row in ocorrencias is refused, so no occurrence is left
        ' pointing at a deleted type.
        If db.TemRegistros("select id from ocorrencias where tipo_ocorrencia_id = " & xID.ToString, 0) Then
            Return ResultadoExclusaoTipoOcorrencia.RegistrosEmOcorrencias
        End If

        db.Inicia_Delete("tipos_ocorrencias")
        db.Insere_Where("id", xID, TiposCampos.tpCampoNumerico, "=")

        If db.Atualiza > 0 Then
            GeraLog(minhaSESSAO, 230, "ID " & xID.ToString)
            Return ResultadoExclusaoTipoOcorrencia.OK
        Else
            Return ResultadoExclusaoTipoOcorrencia.RegistroNaoEncontrado
        End If
    End Function
#End Region

#Region "LOCALIZAR"

    Public Function LocalizarTipoOcorrencia(ByVal xID As Integer, ByRef Dados As stuTIPO_OCORRENCIA) As Boolean
        ' Only the first row is read. When nothing matches, False is returned and Dados keeps
        ' whatever the caller passed in.
        Using dt As DataTable = Cria_Database(minhaSESSAO).RetornaTabela("select * from tipos_ocorrencias where id = " & xID.ToString, 0)
            If dt.Rows.Count = 0 Then
                Return False
            End If

            LoadData(dt.Rows(0), Dados)
        End Using

        Return True
    End Function

    Public Function RetornaID(ByVal Descricao As String) As Integer
        Dim DB As IDBConnection = Cria_Database(minhaSESSAO)

        ' Flagged input returns 0, the same value as a description that is not found, so 0 covers
        ' both cases.
        If DB.AntiSQLIn(Descricao) Then
            Return 0
        End If

        Using dt As DataTable = DB.RetornaTabela("select id from tipos_ocorrencias where descricao = '" & Descricao & "'", 0)
            If dt.Rows.Count > 0 Then
                Return CInt(dt.Rows(0).Item("id"))
            Else
                Return 0
            End If
        End Using
    End Function
#End Region

#Region "PRIVADO"

    Private Sub LoadData(ByVal dr As DataRow, ByRef Data As stuTIPO_OCORRENCIA)
        Data.ID = CInt(dr.Item("id"))
        Data.Descricao = dr.Item("descricao").ToString
    End Sub

    Private Function ChecaDados(ByRef Dados As stuTIPO_OCORRENCIA, ByVal xDB As IDBConnection) As ResultadoGravacaoTipoOcorrencia
        ' Trimming comes before the emptiness test, so a description of only spaces, e.g. "   ",
        ' becomes "" and yields DescricaoVazia.
        If Not String.IsNullOrEmpty(Dados.Descricao) Then Dados.Descricao = Dados.Descricao.Trim

        If String.IsNullOrEmpty(Dados.Descricao) Then
            Return ResultadoGravacaoTipoOcorrencia.DescricaoVazia
        End If

        ' The character check runs on the trimmed text, before any truncation.
        If xDB.AntiSQLIn(Dados.Descricao) Then
            Return ResultadoGravacaoTipoOcorrencia.DescricaoCaracteresInvalidos
        End If

        If minhaSESSAO.DadosUsuario.ID = 0 Then
            Return ResultadoGravacaoTipoOcorrencia.UsuarioNaoEncontrado
        End If

        ' Over-long text is cut silently instead of rejected. A 60-character description is stored
        ' as its first 50 characters, and the duplicate queries compare that shortened text.
        If Dados.Descricao.Length > 50 Then
            Dados.Descricao = Dados.Descricao.Substring(0, 50)
        End If

        Return ResultadoGravacaoTipoOcorrencia.OK
    End Function

#End Region
End Class
