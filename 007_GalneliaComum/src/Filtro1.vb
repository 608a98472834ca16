Imports Galnelia.DBA

''' <summary>
''' Filtro 1 das pessoas (tabela filtro1): agrupamento livre cujo nome a instalação escolhe
''' (config Nome_Filtro1). O filtro pode ter processos a executar quando o acesso da pessoa é
''' liberado ou negado.
''' </summary>
Public Class Filtro1

    ''' <summary>
    ''' Operation codes passed to GeraLog; Filtro2 and Filtro3 use the next codes in the sequence.
    ''' </summary>
    Private Const LOG_INCLUSAO As Integer = 403
    Private Const LOG_ALTERACAO As Integer = 404
    Private Const LOG_EXCLUSAO As Integer = 405

    Private minhaSESSAO As Sessao

    Public Sub New(ByVal DLLSessao As Sessao)
        minhaSESSAO = DLLSessao
    End Sub

    Public Enum ResultadoGravacaoFiltro1
        OK = 0
        DescricaoVazia = 1
        DescricaoJaExiste = 2
        DescricaoCaracteresInvalidos = 3
        RegistroNaoEncontrado = 4
        UsuarioNaoEncontrado = 5
    End Enum

    Public Enum ResultadoExclusaoFiltro1
        OK = 0
        Associado = 1
        NaoEncontrado = 2
        UsuarioNaoEncontrado = 3
    End Enum

    Public Structure stuFILTRO1
        Public ID As Integer
        Public Descricao As String
        Public ProcessoLiberadoID As Integer
        Public ProcessoNegadoID As Integer
    End Structure

    ''' <summary>
    ''' When VerificaRestricaoCadastro returns True for this user and the Incluir action, the method
    ''' returns OK without writing anything. Callers see the same result as a real save.
    ''' </summary>
    Public Function IncluirFiltro1(ByVal Dados As stuFILTRO1) As ResultadoGravacaoFiltro1
        If New RestricoesCadastros(minhaSESSAO).VerificaRestricaoCadastro(minhaSESSAO.DadosUsuario.ID, RestricoesCadastros.TiposTelasCadastro.Filtro1, RestricoesCadastros.TiposAcao.Incluir) Then Return ResultadoGravacaoFiltro1.OK

        Dim DB As IDBConnection = Cria_Database(minhaSESSAO)
        ' ChecaDescricao holds the description rules shared by the filter tables. 0 is passed as
        ' the ID on insert.
        Dim resultado As ResultadoGravacaoFiltro1 = ChecaDescricao(minhaSESSAO, DB, Dados.Descricao, "filtro1", 0)
        If resultado <> ResultadoGravacaoFiltro1.OK Then Return resultado

        DB.Inicia_Insert("filtro1")
        InsereCampos(DB, Dados)
        If DB.Atualiza() > 0 Then
            ' The new row's ID is found again by its description so it can go into the log text.
            GeraLog(minhaSESSAO, LOG_INCLUSAO, "ID " & RetornaID(Dados.Descricao).ToString)
            Return ResultadoGravacaoFiltro1.OK
        End If
        ' Returned when Atualiza reports zero, and no log is written.
        Return ResultadoGravacaoFiltro1.RegistroNaoEncontrado
    End Function

    Public Function AlterarFiltro1(ByVal FiltroID As Integer, ByVal Dados As stuFILTRO1) As ResultadoGravacaoFiltro1
        If New RestricoesCadastros(minhaSESSAO).VerificaRestricaoCadastro(minhaSESSAO.DadosUsuario.ID, RestricoesCadastros.TiposTelasCadastro.Filtro1, RestricoesCadastros.TiposAcao.Alterar) Then Return ResultadoGravacaoFiltro1.OK

        Dim DB As IDBConnection = Cria_Database(minhaSESSAO)
        ' The edited row's own ID is passed to the description check, where insertion passes 0.
        Dim resultado As ResultadoGravacaoFiltro1 = ChecaDescricao(minhaSESSAO, DB, Dados.Descricao, "filtro1", FiltroID)
        If resultado <> ResultadoGravacaoFiltro1.OK Then Return resultado

        DB.Inicia_Update("filtro1")
        InsereCampos(DB, Dados)
        ' An ID with no row leaves Atualiza at zero, giving RegistroNaoEncontrado.
        DB.Insere_Where("id", FiltroID, TiposCampos.Inteiro)
        If DB.Atualiza() > 0 Then
            GeraLog(minhaSESSAO, LOG_ALTERACAO, "ID " & FiltroID.ToString)
            Return ResultadoGravacaoFiltro1.OK
        End If
        Return ResultadoGravacaoFiltro1.RegistroNaoEncontrado
    End Function

    Public Function ExcluirFiltro1(ByVal FiltroID As Integer) As ResultadoExclusaoFiltro1
        ' The restriction check comes before the user check, so a restricted caller gets OK even
        ' when the user ID is 0.
        If New RestricoesCadastros(minhaSESSAO).VerificaRestricaoCadastro(minhaSESSAO.DadosUsuario.ID, RestricoesCadastros.TiposTelasCadastro.Filtro1, RestricoesCadastros.TiposAcao.Excluir) Then Return ResultadoExclusaoFiltro1.OK
        If minhaSESSAO.DadosUsuario.ID = 0 Then Return ResultadoExclusaoFiltro1.UsuarioNaoEncontrado

        Dim DB As IDBConnection = Cria_Database(minhaSESSAO)
        ' A filter that any person still references through filtro1_id is not deleted.
        If PesExiste(DB, "select id from pessoas where filtro1_id = @p0", FiltroID) Then Return ResultadoExclusaoFiltro1.Associado

        DB.Inicia_Delete("filtro1")
        DB.Insere_Where("id", FiltroID, TiposCampos.Inteiro)
        If DB.Atualiza() > 0 Then
            GeraLog(minhaSESSAO, LOG_EXCLUSAO, "ID " & FiltroID.ToString)
            Return ResultadoExclusaoFiltro1.OK
        End If
        Return ResultadoExclusaoFiltro1.NaoEncontrado
    End Function

    Public Function LocalizarFiltro1(ByVal FiltroID As Integer, ByRef Dados As stuFILTRO1) As Boolean
        ' Returns False and leaves Dados as passed when no row has this ID.
        Using dt As DataTable = PesSeleciona(Cria_Database(minhaSESSAO), "select * from filtro1 where id = @p0", FiltroID)
            If dt.Rows.Count = 0 Then Return False
            Dados.ID = CInt(dt.Rows(0)("id"))
            Dados.Descricao = PesTexto(dt.Rows(0)("descricao"))
            ' The process columns can hold NULL, as InsereCampos writes them, and PesInteiroDe
            ' reads them into the integer fields.
            Dados.ProcessoLiberadoID = PesInteiroDe(dt.Rows(0)("processo_id_liberado"))
            Dados.ProcessoNegadoID = PesInteiroDe(dt.Rows(0)("processo_id_negado"))
            Return True
        End Using
    End Function

    Public Function RetornaDescricao(ByVal FiltroID As Integer) As String
        Return RetornaDescricaoPorID(minhaSESSAO, "filtro1", FiltroID)
    End Function

    Public Function RetornaID(ByVal Descricao As String) As Integer
        Return RetornaIDPorDescricao(minhaSESSAO, "filtro1", Descricao)
    End Function

    ''' <summary>
    ''' Insert and update share this method, so both write the description and both process columns.
    ''' </summary>
    Private Sub InsereCampos(ByVal DB As IDBConnection, ByVal Dados As stuFILTRO1)
        DB.Insere_Campo("descricao", Dados.Descricao, TiposCampos.Texto)
        ' A process ID of zero or less means no process and is stored as NULL.
        DB.Insere_Campo("processo_id_liberado", If(Dados.ProcessoLiberadoID > 0, CObj(Dados.ProcessoLiberadoID), DBNull.Value), TiposCampos.Inteiro)
        DB.Insere_Campo("processo_id_negado", If(Dados.ProcessoNegadoID > 0, CObj(Dados.ProcessoNegadoID), DBNull.Value), TiposCampos.Inteiro)
    End Sub

End Class
