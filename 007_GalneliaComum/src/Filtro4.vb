Imports Galnelia.DBA

''' <summary>
''' Filtro 4 das pessoas (tabela filtro4): agrupamento livre cujo nome a instalação escolhe
''' (config Nome_Filtro4). A tabela não guarda processos: ProcessoLiberadoID/ProcessoNegadoID ficam 0.
''' </summary>
Public Class Filtro4

    ''' <summary>
    ''' Codes passed to GeraLog for inclusion, alteration and exclusion. Filtro5 uses the next three
    ''' numbers, so the log entries of the two filters stay apart.
    ''' </summary>
    Private Const LOG_INCLUSAO As Integer = 412
    Private Const LOG_ALTERACAO As Integer = 413
    Private Const LOG_EXCLUSAO As Integer = 414

    ''' <summary>
    ''' Session given to the constructor. Every method uses it to open the database, check the
    ''' user's restrictions and write the log.
    ''' </summary>
    Private minhaSESSAO As Sessao

    Public Sub New(ByVal DLLSessao As Sessao)
        minhaSESSAO = DLLSessao
    End Sub

    Public Enum ResultadoGravacaoFiltro4
        OK = 0
        DescricaoVazia = 1
        DescricaoJaExiste = 2
        DescricaoCaracteresInvalidos = 3
        RegistroNaoEncontrado = 4
        UsuarioNaoEncontrado = 5
    End Enum

    Public Enum ResultadoExclusaoFiltro4
        OK = 0
        Associado = 1
        NaoEncontrado = 2
        UsuarioNaoEncontrado = 3
    End Enum

    Public Structure stuFILTRO4
        Public ID As Integer
        Public Descricao As String
        Public ProcessoLiberadoID As Integer
        Public ProcessoNegadoID As Integer
    End Structure

    Public Function IncluirFiltro4(ByVal Dados As stuFILTRO4) As ResultadoGravacaoFiltro4
        ' When VerificaRestricaoCadastro returns True, the method returns OK at once, with no
        ' validation, insert or log.
        If New RestricoesCadastros(minhaSESSAO).VerificaRestricaoCadastro(minhaSESSAO.DadosUsuario.ID, RestricoesCadastros.TiposTelasCadastro.Filtro4, RestricoesCadastros.TiposAcao.Incluir) Then Return ResultadoGravacaoFiltro4.OK

        Dim DB As IDBConnection = Cria_Database(minhaSESSAO)
        ' Passes 0 as the id because the row does not exist yet. Any result other than OK from
        ' ChecaDescricao is returned unchanged and nothing is written.
        Dim resultado As ResultadoGravacaoFiltro4 = ChecaDescricao(minhaSESSAO, DB, Dados.Descricao, "filtro4", 0)
        If resultado <> ResultadoGravacaoFiltro4.OK Then Return resultado

        DB.Inicia_Insert("filtro4")
        InsereCampos(DB, Dados)
        ' A positive count from Atualiza means the insert went through. A count of zero falls
        ' through to RegistroNaoEncontrado.
        If DB.Atualiza() > 0 Then
            ' The insert does not hand back the new id, so it is looked up again by the
            ' description just written and put into the log text, e.g. "ID 7".
            GeraLog(minhaSESSAO, LOG_INCLUSAO, "ID " & RetornaID(Dados.Descricao).ToString)
            Return ResultadoGravacaoFiltro4.OK
        End If
        Return ResultadoGravacaoFiltro4.RegistroNaoEncontrado
    End Function

    Public Function AlterarFiltro4(ByVal FiltroID As Integer, ByVal Dados As stuFILTRO4) As ResultadoGravacaoFiltro4
        ' Same early return as inclusion, checked against the Alterar action.
        If New RestricoesCadastros(minhaSESSAO).VerificaRestricaoCadastro(minhaSESSAO.DadosUsuario.ID, RestricoesCadastros.TiposTelasCadastro.Filtro4, RestricoesCadastros.TiposAcao.Alterar) Then Return ResultadoGravacaoFiltro4.OK

        Dim DB As IDBConnection = Cria_Database(minhaSESSAO)
        ' Unlike inclusion, the row's own FiltroID is passed to ChecaDescricao instead of 0.
        Dim resultado As ResultadoGravacaoFiltro4 = ChecaDescricao(minhaSESSAO, DB, Dados.Descricao, "filtro4", FiltroID)
        If resultado <> ResultadoGravacaoFiltro4.OK Then Return resultado

        DB.Inicia_Update("filtro4")
        InsereCampos(DB, Dados)
        ' The where on id limits the update to that row. If no row has this id, Atualiza returns 0
        ' and RegistroNaoEncontrado is returned.
        DB.Insere_Where("id", FiltroID, TiposCampos.Inteiro)
        If DB.Atualiza() > 0 Then
            GeraLog(minhaSESSAO, LOG_ALTERACAO, "ID " & FiltroID.ToString)
            Return ResultadoGravacaoFiltro4.OK
        End If
        Return ResultadoGravacaoFiltro4.RegistroNaoEncontrado
    End Function

    Public Function ExcluirFiltro4(ByVal FiltroID As Integer) As ResultadoExclusaoFiltro4
        If New RestricoesCadastros(minhaSESSAO).VerificaRestricaoCadastro(minhaSESSAO.DadosUsuario.ID, RestricoesCadastros.TiposTelasCadastro.Filtro4, RestricoesCadastros.TiposAcao.Excluir) Then Return ResultadoExclusaoFiltro4.OK
        ' Exclusion also returns UsuarioNaoEncontrado when the session's user ID is 0, a check
        ' that inclusion and alteration do not make here.
        If minhaSESSAO.DadosUsuario.ID = 0 Then Return ResultadoExclusaoFiltro4.UsuarioNaoEncontrado

        Dim DB As IDBConnection = Cria_Database(minhaSESSAO)
        ' If any person still has this id in filtro4_id, Associado is returned and the delete is
        ' never attempted.
        If PesExiste(DB, "select id from pessoas where filtro4_id = @p0", FiltroID) Then Return ResultadoExclusaoFiltro4.Associado

        DB.Inicia_Delete("filtro4")
        DB.Insere_Where("id", FiltroID, TiposCampos.Inteiro)
        If DB.Atualiza() > 0 Then
            GeraLog(minhaSESSAO, LOG_EXCLUSAO, "ID " & FiltroID.ToString)
            Return ResultadoExclusaoFiltro4.OK
        End If
        ' Zero rows deleted means no row had that id.
        Return ResultadoExclusaoFiltro4.NaoEncontrado
    End Function

    Public Function LocalizarFiltro4(ByVal FiltroID As Integer, ByRef Dados As stuFILTRO4) As Boolean
        Using dt As DataTable = PesSeleciona(Cria_Database(minhaSESSAO), "select * from filtro4 where id = @p0", FiltroID)
            ' An unknown id returns False and leaves Dados as the caller passed it.
            If dt.Rows.Count = 0 Then Return False
            Dados.ID = CInt(dt.Rows(0)("id"))
            ' Only ID and Descricao are read. Because Dados is ByRef, its other fields keep
            ' whatever the caller had set.
            Dados.Descricao = PesTexto(dt.Rows(0)("descricao"))

            Return True
        End Using
    End Function

    Public Function RetornaDescricao(ByVal FiltroID As Integer) As String
        ' Thin wrapper over the shared lookup, bound to the filtro4 table.
        Return RetornaDescricaoPorID(minhaSESSAO, "filtro4", FiltroID)
    End Function

    Public Function RetornaID(ByVal Descricao As String) As Integer
        ' Also used by IncluirFiltro4 to find the id of the row it just inserted.
        Return RetornaIDPorDescricao(minhaSESSAO, "filtro4", Descricao)
    End Function

    Private Sub InsereCampos(ByVal DB As IDBConnection, ByVal Dados As stuFILTRO4)
        ' Shared by insert and update, so both write only the descricao column.
        DB.Insere_Campo("descricao", Dados.Descricao, TiposCampos.Texto)

    End Sub

End Class
