Imports Galnelia.DBA

''' <summary>
''' Filtro 3 das pessoas (tabela filtro3): agrupamento livre cujo nome a instalação escolhe
''' (config Nome_Filtro3). A tabela não guarda processos: ProcessoLiberadoID/ProcessoNegadoID ficam 0.
''' </summary>
Public Class Filtro3

    ''' <summary>
    ''' Operation codes for GeraLog, following those of Filtro2.
    ''' </summary>
    Private Const LOG_INCLUSAO As Integer = 409
    Private Const LOG_ALTERACAO As Integer = 410
    Private Const LOG_EXCLUSAO As Integer = 411

    Private minhaSESSAO As Sessao

    Public Sub New(ByVal DLLSessao As Sessao)
        minhaSESSAO = DLLSessao
    End Sub

    Public Enum ResultadoGravacaoFiltro3
        OK = 0
        DescricaoVazia = 1
        DescricaoJaExiste = 2
        DescricaoCaracteresInvalidos = 3
        RegistroNaoEncontrado = 4
        UsuarioNaoEncontrado = 5
    End Enum

    Public Enum ResultadoExclusaoFiltro3
        OK = 0
        Associado = 1
        NaoEncontrado = 2
        UsuarioNaoEncontrado = 3
    End Enum

    ''' <summary>
    ''' ProcessoLiberadoID and ProcessoNegadoID are neither written by InsereCampos nor read by
    ''' LocalizarFiltro3.
    ''' </summary>
    Public Structure stuFILTRO3
        Public ID As Integer
        Public Descricao As String
        Public ProcessoLiberadoID As Integer
        Public ProcessoNegadoID As Integer
    End Structure

    ''' <summary>
    ''' If VerificaRestricaoCadastro returns True for this user and the Incluir action, the method
    ''' returns OK with nothing written.
    ''' </summary>
    Public Function IncluirFiltro3(ByVal Dados As stuFILTRO3) As ResultadoGravacaoFiltro3
        If New RestricoesCadastros(minhaSESSAO).VerificaRestricaoCadastro(minhaSESSAO.DadosUsuario.ID, RestricoesCadastros.TiposTelasCadastro.Filtro3, RestricoesCadastros.TiposAcao.Incluir) Then Return ResultadoGravacaoFiltro3.OK

        Dim DB As IDBConnection = Cria_Database(minhaSESSAO)
        ' ChecaDescricao checks the description against filtro3. ID 0 is passed on insert.
        Dim resultado As ResultadoGravacaoFiltro3 = ChecaDescricao(minhaSESSAO, DB, Dados.Descricao, "filtro3", 0)
        If resultado <> ResultadoGravacaoFiltro3.OK Then Return resultado

        DB.Inicia_Insert("filtro3")
        InsereCampos(DB, Dados)
        If DB.Atualiza() > 0 Then
            ' The new ID is looked up by description to build the log text.
            GeraLog(minhaSESSAO, LOG_INCLUSAO, "ID " & RetornaID(Dados.Descricao).ToString)
            Return ResultadoGravacaoFiltro3.OK
        End If
        ' Atualiza reported zero, so no log entry is made.
        Return ResultadoGravacaoFiltro3.RegistroNaoEncontrado
    End Function

    Public Function AlterarFiltro3(ByVal FiltroID As Integer, ByVal Dados As stuFILTRO3) As ResultadoGravacaoFiltro3
        If New RestricoesCadastros(minhaSESSAO).VerificaRestricaoCadastro(minhaSESSAO.DadosUsuario.ID, RestricoesCadastros.TiposTelasCadastro.Filtro3, RestricoesCadastros.TiposAcao.Alterar) Then Return ResultadoGravacaoFiltro3.OK

        Dim DB As IDBConnection = Cria_Database(minhaSESSAO)
        ' The row's own ID goes to the description check here, where insertion passes 0.
        Dim resultado As ResultadoGravacaoFiltro3 = ChecaDescricao(minhaSESSAO, DB, Dados.Descricao, "filtro3", FiltroID)
        If resultado <> ResultadoGravacaoFiltro3.OK Then Return resultado

        DB.Inicia_Update("filtro3")
        InsereCampos(DB, Dados)
        ' Only the row with FiltroID is changed. When it does not exist, Atualiza gives zero and
        ' RegistroNaoEncontrado follows.
        DB.Insere_Where("id", FiltroID, TiposCampos.Inteiro)
        If DB.Atualiza() > 0 Then
            GeraLog(minhaSESSAO, LOG_ALTERACAO, "ID " & FiltroID.ToString)
            Return ResultadoGravacaoFiltro3.OK
        End If
        Return ResultadoGravacaoFiltro3.RegistroNaoEncontrado
    End Function

    Public Function ExcluirFiltro3(ByVal FiltroID As Integer) As ResultadoExclusaoFiltro3
        ' The restriction check precedes the user check, so a restricted call returns OK even with
        ' user ID 0.
        If New RestricoesCadastros(minhaSESSAO).VerificaRestricaoCadastro(minhaSESSAO.DadosUsuario.ID, RestricoesCadastros.TiposTelasCadastro.Filtro3, RestricoesCadastros.TiposAcao.Excluir) Then Return ResultadoExclusaoFiltro3.OK
        If minhaSESSAO.DadosUsuario.ID = 0 Then Return ResultadoExclusaoFiltro3.UsuarioNaoEncontrado

        Dim DB As IDBConnection = Cria_Database(minhaSESSAO)
        ' The filter is kept while any person still references it through filtro3_id.
        If PesExiste(DB, "select id from pessoas where filtro3_id = @p0", FiltroID) Then Return ResultadoExclusaoFiltro3.Associado

        DB.Inicia_Delete("filtro3")
        DB.Insere_Where("id", FiltroID, TiposCampos.Inteiro)
        If DB.Atualiza() > 0 Then
            GeraLog(minhaSESSAO, LOG_EXCLUSAO, "ID " & FiltroID.ToString)
            Return ResultadoExclusaoFiltro3.OK
        End If
        Return ResultadoExclusaoFiltro3.NaoEncontrado
    End Function

    Public Function LocalizarFiltro3(ByVal FiltroID As Integer, ByRef Dados As stuFILTRO3) As Boolean
        ' Returns False when no row matches. On success only ID and Descricao are filled, so the
        ' process fields keep the caller's values.
        Using dt As DataTable = PesSeleciona(Cria_Database(minhaSESSAO), "select * from filtro3 where id = @p0", FiltroID)
            If dt.Rows.Count = 0 Then Return False
            Dados.ID = CInt(dt.Rows(0)("id"))
            Dados.Descricao = PesTexto(dt.Rows(0)("descricao"))

            Return True
        End Using
    End Function

    Public Function RetornaDescricao(ByVal FiltroID As Integer) As String
        Return RetornaDescricaoPorID(minhaSESSAO, "filtro3", FiltroID)
    End Function

    Public Function RetornaID(ByVal Descricao As String) As Integer
        Return RetornaIDPorDescricao(minhaSESSAO, "filtro3", Descricao)
    End Function

    ''' <summary>
    ''' Only the description is written, on both insert and update.
    ''' </summary>
    Private Sub InsereCampos(ByVal DB As IDBConnection, ByVal Dados As stuFILTRO3)
        DB.Insere_Campo("descricao", Dados.Descricao, TiposCampos.Texto)

    End Sub

End Class
