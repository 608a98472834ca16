Imports Galnelia.Comum

''' <summary>
''' Maintains places in the locais table: inserts and updates with a unique trimmed description,
''' deletes that are refused while any ocorrencias row references the place, and lookups by id or
''' description.
''' </summary>
Public Class Locais

    ''' <summary>
    ''' Session used for the user id, restriction checks and logging. Each method opens its own
    ''' connection through Cria_Database rather than sharing one.
    ''' </summary>
    Dim minhaSESSAO As Sessao

    Public Sub New(DLLSessao As Sessao)
        minhaSESSAO = DLLSessao
    End Sub

    Public Enum ResultadoGravacaoLocal
        OK = 0
        DescricaoVazia = 1
        DescricaoJaExiste = 2
        DescricaoCaracteresInvalidos = 3
        RegistroNaoEncontrado = 4
        UsuarioNaoEncontrado = 5
    End Enum

    Public Enum ResultadoExclusaoLocal
        OK = 0
        RegistrosEmOcorrencias = 1
        RegistroNaoEncontrado = 2
        UsuarioNaoEncontrado = 3
    End Enum

    Public Structure stuLOCAL
        Public ID As Integer
        Public Descricao As String
    End Structure

    ''' <summary>
    ''' When VerificaRestricaoCadastro returns True, the method returns OK at once without writing.
    ''' Otherwise it validates, checks for a duplicate description, inserts, and logs event 225 with
    ''' the id read back by description.
    ''' </summary>
    Public Function IncluirLocal(ByVal Dados As stuLOCAL) As ResultadoGravacaoLocal
        Dim minhasRestricoesPTT As New RestricoesCadastros(minhaSESSAO)
        If minhasRestricoesPTT.VerificaRestricaoCadastro(minhaSESSAO.DadosUsuario.ID, RestricoesCadastros.TiposTelasCadastro.telaLocais, RestricoesCadastros.TiposAcao.Incluir) Then Return ResultadoGravacaoLocal.OK

        Dim minhaDB As DBA.IDBConnection = Galnelia.Comum.modPUBLICO.Cria_Database(minhaSESSAO)

        'Primeira validação dos campos
        Dim resultado As ResultadoGravacaoLocal = ChecaDados(Dados, minhaDB)
        ' ChecaDados takes Dados ByRef, so the duplicate check and insert below use the trimmed
        ' and possibly shortened description.
        If resultado <> ResultadoGravacaoLocal.OK Then Return resultado

        ' The comparison uses the trimmed value, so "  Garagem " clashes with an existing
        ' "Garagem".
        If minhaDB.TemRegistros("select id from locais where descricao = '" & Dados.Descricao & "'") Then Return ResultadoGravacaoLocal.DescricaoJaExiste

        minhaDB.Inicia_Insert("locais")
        minhaDB.Insere_Campo("descricao", Dados.Descricao, DBA.TiposCampos.Texto)

        If minhaDB.Atualiza > 0 Then
            Galnelia.Comum.modPUBLICO.GeraLog(minhaSESSAO, 225, "ID " & RetornaID(Dados.Descricao).ToString)
            Return ResultadoGravacaoLocal.OK
        Else
            Return ResultadoGravacaoLocal.RegistroNaoEncontrado
        End If

    End Function

    ''' <summary>
    ''' Follows the same flow as IncluirLocal for an existing id. The duplicate check ignores the
    ''' record itself, zero affected rows returns RegistroNaoEncontrado, and success logs event 226.
    ''' </summary>
    Public Function AlterarLocal(ByVal xID As Integer, ByVal Dados As stuLOCAL) As ResultadoGravacaoLocal
        Dim minhasRestricoesPTT As New RestricoesCadastros(minhaSESSAO)
        If minhasRestricoesPTT.VerificaRestricaoCadastro(minhaSESSAO.DadosUsuario.ID, RestricoesCadastros.TiposTelasCadastro.telaLocais, RestricoesCadastros.TiposAcao.Alterar) Then Return ResultadoGravacaoLocal.OK

        Dim minhaDB As DBA.IDBConnection = Galnelia.Comum.modPUBLICO.Cria_Database(minhaSESSAO)

        'Primeira validação dos campos
        Dim resultado As ResultadoGravacaoLocal = ChecaDados(Dados, minhaDB)
        If resultado <> ResultadoGravacaoLocal.OK Then Return resultado

        If minhaDB.TemRegistros("select id from locais where descricao = '" & Dados.Descricao & "' and id <> " & xID.ToString) Then Return ResultadoGravacaoLocal.DescricaoJaExiste

        minhaDB.Inicia_Update("locais")
        minhaDB.Insere_Campo("descricao", Dados.Descricao, DBA.TiposCampos.Texto)
        minhaDB.Insere_Where("id", xID, DBA.TiposCampos.Inteiro)
        If minhaDB.Atualiza() > 0 Then
            Galnelia.Comum.modPUBLICO.GeraLog(minhaSESSAO, 226, "ID " & xID.ToString)
            Return ResultadoGravacaoLocal.OK
        Else
            Return ResultadoGravacaoLocal.RegistroNaoEncontrado
        End If

    End Function

    Public Function ExcluirLocal(ByVal xID As Integer) As ResultadoExclusaoLocal
        Dim minhasRestricoesPTT As New RestricoesCadastros(minhaSESSAO)
        If minhasRestricoesPTT.VerificaRestricaoCadastro(minhaSESSAO.DadosUsuario.ID, RestricoesCadastros.TiposTelasCadastro.telaLocais, RestricoesCadastros.TiposAcao.Excluir) Then Return ResultadoExclusaoLocal.OK

        Dim minhaDB As DBA.IDBConnection = Galnelia.Comum.modPUBLICO.Cria_Database(minhaSESSAO)

        ' Checked after the restriction check, so for user id 0 the restriction result is applied
        ' first.
        If minhaSESSAO.DadosUsuario.ID = 0 Then Return ResultadoExclusaoLocal.UsuarioNaoEncontrado

        ' Any ocorrencias row with this local_id blocks the delete before anything is removed.
        If minhaDB.TemRegistros("select id from ocorrencias where local_id = " & xID.ToString) Then Return ResultadoExclusaoLocal.RegistrosEmOcorrencias

        minhaDB.Inicia_Delete("locais")
        minhaDB.Insere_Where("id", xID, DBA.TiposCampos.Inteiro)
        If minhaDB.Atualiza > 0 Then
            Galnelia.Comum.modPUBLICO.GeraLog(minhaSESSAO, 227, "ID " & xID.ToString)
            Return ResultadoExclusaoLocal.OK
        Else
            Return ResultadoExclusaoLocal.RegistroNaoEncontrado
        End If

    End Function

    Public Function LocalizarLocal(ByVal xID As Integer, ByRef Dados As stuLOCAL) As Boolean
        ' Using disposes the table on both return paths.
        Using datatable = Galnelia.Comum.modPUBLICO.Cria_Database(minhaSESSAO).RetornaTabela("select * from locais where id = " & xID.ToString)
            If datatable.Rows.Count = 0 Then Return False

            LoadData(datatable.Rows(0), Dados)
            Return True
        End Using
    End Function

    ''' <summary>
    ''' Returns 0 (Nothing for an Integer) when AntiSQLIn flags the description or no row matches,
    ''' and otherwise the id of the first matching row.
    ''' </summary>
    Public Function RetornaID(ByVal Descricao As String) As Integer
        Dim minhaDB As DBA.IDBConnection = Galnelia.Comum.modPUBLICO.Cria_Database(minhaSESSAO)

        If minhaDB.AntiSQLIn(Descricao) Then Return Nothing

        Using datatable = minhaDB.RetornaTabela("select id from locais where descricao = '" & Descricao & "'")
            If datatable.Rows.Count > 0 Then
                Return CInt(datatable.Rows(0).Item("id"))
            Else
                Return Nothing
            End If
        End Using
    End Function

    Private Sub LoadData(ByVal dr As DataRow, ByRef Data As stuLOCAL)
        Data.ID = CInt(dr.Item("id"))
        Data.Descricao = dr.Item("descricao").ToString()
    End Sub

    ''' <summary>
    ''' Trims the description in place, then rejects an empty description, one flagged by AntiSQLIn,
    ''' or a missing user, in that order. Only after validation is a description over 50 characters
    ''' cut to its first 50, so 60 characters become 50.
    ''' </summary>
    Private Function ChecaDados(ByRef Dados As stuLOCAL, ByVal xDB As DBA.IDBConnection) As ResultadoGravacaoLocal
        ' Trim runs only on a non-empty value, which avoids calling it on Nothing. A description
        ' of only spaces becomes "" and is then reported as DescricaoVazia.
        If Not String.IsNullOrEmpty(Dados.Descricao) Then Dados.Descricao = Dados.Descricao.Trim

        If String.IsNullOrEmpty(Dados.Descricao) Then
            Return ResultadoGravacaoLocal.DescricaoVazia
        ElseIf xDB.AntiSQLIn(Dados.Descricao) Then
            Return ResultadoGravacaoLocal.DescricaoCaracteresInvalidos
        ElseIf minhaSESSAO.DadosUsuario.ID = 0 Then
            Return ResultadoGravacaoLocal.UsuarioNaoEncontrado
        End If

        If Dados.Descricao.Length > 50 Then Dados.Descricao = Dados.Descricao.Substring(0, 50)

        Return ResultadoGravacaoLocal.OK
    End Function

End Class
