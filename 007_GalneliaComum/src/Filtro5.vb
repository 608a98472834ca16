Imports Galnelia.DBA

''' <summary>
''' Filtro 5 das pessoas (tabela filtro5): agrupamento livre cujo nome a instalação escolhe
''' (config Nome_Filtro5). A tabela não guarda processos: ProcessoLiberadoID/ProcessoNegadoID ficam 0.
''' </summary>
Public Class Filtro5

    ''' <summary>
    ''' Log codes for this filter, following those of Filtro4.
    ''' </summary>
    Private Const LOG_INCLUSAO As Integer = 415
    Private Const LOG_ALTERACAO As Integer = 416
    Private Const LOG_EXCLUSAO As Integer = 417

    ''' <summary>
    ''' Session given to the constructor, used for the database, the restriction check and the log.
    ''' </summary>
    Private minhaSESSAO As Sessao

    Public Sub New(ByVal DLLSessao As Sessao)
        minhaSESSAO = DLLSessao
    End Sub

    Public Enum ResultadoGravacaoFiltro5
        OK = 0
        DescricaoVazia = 1
        DescricaoJaExiste = 2
        DescricaoCaracteresInvalidos = 3
        RegistroNaoEncontrado = 4
        UsuarioNaoEncontrado = 5
    End Enum

    Public Enum ResultadoExclusaoFiltro5
        OK = 0
        Associado = 1
        NaoEncontrado = 2
        UsuarioNaoEncontrado = 3
    End Enum

    Public Structure stuFILTRO5
        Public ID As Integer
        Public Descricao As String
        Public ProcessoLiberadoID As Integer
        Public ProcessoNegadoID As Integer
    End Structure

    Public Function IncluirFiltro5(ByVal Dados As stuFILTRO5) As ResultadoGravacaoFiltro5
        ' When VerificaRestricaoCadastro returns True for the Incluir action, OK is returned
        ' without validating, inserting or logging.
        If New RestricoesCadastros(minhaSESSAO).VerificaRestricaoCadastro(minhaSESSAO.DadosUsuario.ID, RestricoesCadastros.TiposTelasCadastro.Filtro5, RestricoesCadastros.TiposAcao.Incluir) Then Return ResultadoGravacaoFiltro5.OK

        Dim DB As IDBConnection = Cria_Database(minhaSESSAO)
        ' Id 0 is passed because the row is new. A non-OK result from ChecaDescricao is returned
        ' as is, before anything is written.
        Dim resultado As ResultadoGravacaoFiltro5 = ChecaDescricao(minhaSESSAO, DB, Dados.Descricao, "filtro5", 0)
        If resultado <> ResultadoGravacaoFiltro5.OK Then Return resultado

        DB.Inicia_Insert("filtro5")
        InsereCampos(DB, Dados)
        ' Atualiza gives the count of rows written. Only a positive count counts as success.
        If DB.Atualiza() > 0 Then
            ' The new id is read back through RetornaID using the description just inserted, then
            ' placed in the log text.
            GeraLog(minhaSESSAO, LOG_INCLUSAO, "ID " & RetornaID(Dados.Descricao).ToString)
            Return ResultadoGravacaoFiltro5.OK
        End If
        Return ResultadoGravacaoFiltro5.RegistroNaoEncontrado
    End Function

    Public Function AlterarFiltro5(ByVal FiltroID As Integer, ByVal Dados As stuFILTRO5) As ResultadoGravacaoFiltro5
        ' Same early OK as inclusion, for the Alterar action.
        If New RestricoesCadastros(minhaSESSAO).VerificaRestricaoCadastro(minhaSESSAO.DadosUsuario.ID, RestricoesCadastros.TiposTelasCadastro.Filtro5, RestricoesCadastros.TiposAcao.Alterar) Then Return ResultadoGravacaoFiltro5.OK

        Dim DB As IDBConnection = Cria_Database(minhaSESSAO)
        ' The id being altered is passed here, where inclusion passes 0.
        Dim resultado As ResultadoGravacaoFiltro5 = ChecaDescricao(minhaSESSAO, DB, Dados.Descricao, "filtro5", FiltroID)
        If resultado <> ResultadoGravacaoFiltro5.OK Then Return resultado

        DB.Inicia_Update("filtro5")
        InsereCampos(DB, Dados)
        ' The update touches only the row with this id. A missing id leaves Atualiza at 0 and
        ' returns RegistroNaoEncontrado.
        DB.Insere_Where("id", FiltroID, TiposCampos.Inteiro)
        If DB.Atualiza() > 0 Then
            GeraLog(minhaSESSAO, LOG_ALTERACAO, "ID " & FiltroID.ToString)
            Return ResultadoGravacaoFiltro5.OK
        End If
        Return ResultadoGravacaoFiltro5.RegistroNaoEncontrado
    End Function

    Public Function ExcluirFiltro5(ByVal FiltroID As Integer) As ResultadoExclusaoFiltro5
        If New RestricoesCadastros(minhaSESSAO).VerificaRestricaoCadastro(minhaSESSAO.DadosUsuario.ID, RestricoesCadastros.TiposTelasCadastro.Filtro5, RestricoesCadastros.TiposAcao.Excluir) Then Return ResultadoExclusaoFiltro5.OK
        ' A session whose user ID is 0 gets UsuarioNaoEncontrado before the database is opened.
        If minhaSESSAO.DadosUsuario.ID = 0 Then Return ResultadoExclusaoFiltro5.UsuarioNaoEncontrado

        Dim DB As IDBConnection = Cria_Database(minhaSESSAO)
        ' A filter still set in any person's filtro5_id returns Associado, and the row stays.
        If PesExiste(DB, "select id from pessoas where filtro5_id = @p0", FiltroID) Then Return ResultadoExclusaoFiltro5.Associado

        DB.Inicia_Delete("filtro5")
        DB.Insere_Where("id", FiltroID, TiposCampos.Inteiro)
        If DB.Atualiza() > 0 Then
            GeraLog(minhaSESSAO, LOG_EXCLUSAO, "ID " & FiltroID.ToString)
            Return ResultadoExclusaoFiltro5.OK
        End If
        ' Reached when the delete removed no row, meaning the id was not found.
        Return ResultadoExclusaoFiltro5.NaoEncontrado
    End Function

    Public Function LocalizarFiltro5(ByVal FiltroID As Integer, ByRef Dados As stuFILTRO5) As Boolean
        Using dt As DataTable = PesSeleciona(Cria_Database(minhaSESSAO), "select * from filtro5 where id = @p0", FiltroID)
            ' No row for the id returns False and Dados is left unchanged.
            If dt.Rows.Count = 0 Then Return False
            Dados.ID = CInt(dt.Rows(0)("id"))
            ' Only ID and Descricao are filled. The process fields of the ByRef Dados keep the
            ' caller's values.
            Dados.Descricao = PesTexto(dt.Rows(0)("descricao"))

            Return True
        End Using
    End Function

    Public Function RetornaDescricao(ByVal FiltroID As Integer) As String
        ' Delegates to the shared lookup, bound to the filtro5 table.
        Return RetornaDescricaoPorID(minhaSESSAO, "filtro5", FiltroID)
    End Function

    Public Function RetornaID(ByVal Descricao As String) As Integer
        ' IncluirFiltro5 relies on this to get the id for its log entry.
        Return RetornaIDPorDescricao(minhaSESSAO, "filtro5", Descricao)
    End Function

    Private Sub InsereCampos(ByVal DB As IDBConnection, ByVal Dados As stuFILTRO5)
        ' Used by both insert and update, so the two write the same single column.
        DB.Insere_Campo("descricao", Dados.Descricao, TiposCampos.Texto)

    End Sub

End Class
