Imports Galnelia.DBA

''' <summary>
''' Filtro 2 das pessoas (tabela filtro2): agrupamento livre cujo nome a instalação escolhe
''' (config Nome_Filtro2). O filtro pode ter processos a executar quando o acesso da pessoa é
''' liberado ou negado.
''' </summary>
Public Class Filtro2

    ''' <summary>
    ''' Operation codes for GeraLog, following those of Filtro1.
    ''' </summary>
    Private Const LOG_INCLUSAO As Integer = 406
    Private Const LOG_ALTERACAO As Integer = 407
    Private Const LOG_EXCLUSAO As Integer = 408

    Private minhaSESSAO As Sessao

    Public Sub New(ByVal DLLSessao As Sessao)
        minhaSESSAO = DLLSessao
    End Sub

    Public Enum ResultadoGravacaoFiltro2
        OK = 0
        DescricaoVazia = 1
        DescricaoJaExiste = 2
        DescricaoCaracteresInvalidos = 3
        RegistroNaoEncontrado = 4
        UsuarioNaoEncontrado = 5
    End Enum

    Public Enum ResultadoExclusaoFiltro2
        OK = 0
        PessoasNoFiltro2 = 1
        NaoEncontrado = 2
        UsuarioNaoEncontrado = 3
    End Enum

    Public Structure stuFILTRO2
        Public ID As Integer
        Public Descricao As String
        Public ProcessoLiberadoID As Integer
        Public ProcessoNegadoID As Integer
    End Structure

    ''' <summary>
    ''' If VerificaRestricaoCadastro returns True for this user and the Incluir action, OK is
    ''' returned and nothing is written, exactly as after a successful insert.
    ''' </summary>
    Public Function IncluirFiltro2(ByVal Dados As stuFILTRO2) As ResultadoGravacaoFiltro2
        If New RestricoesCadastros(minhaSESSAO).VerificaRestricaoCadastro(minhaSESSAO.DadosUsuario.ID, RestricoesCadastros.TiposTelasCadastro.Filtro2, RestricoesCadastros.TiposAcao.Incluir) Then Return ResultadoGravacaoFiltro2.OK

        Dim DB As IDBConnection = Cria_Database(minhaSESSAO)
        ' ChecaDescricao validates the description against the filtro2 table. ID 0 is used because
        ' the row does not exist yet.
        Dim resultado As ResultadoGravacaoFiltro2 = ChecaDescricao(minhaSESSAO, DB, Dados.Descricao, "filtro2", 0)
        If resultado <> ResultadoGravacaoFiltro2.OK Then Return resultado

        DB.Inicia_Insert("filtro2")
        InsereCampos(DB, Dados)
        If DB.Atualiza() > 0 Then
            ' The log text needs the new ID, which is looked up by the description just saved.
            GeraLog(minhaSESSAO, LOG_INCLUSAO, "ID " & RetornaID(Dados.Descricao).ToString)
            Return ResultadoGravacaoFiltro2.OK
        End If
        ' Atualiza reported zero rows, so nothing is logged.
        Return ResultadoGravacaoFiltro2.RegistroNaoEncontrado
    End Function

    Public Function AlterarFiltro2(ByVal FiltroID As Integer, ByVal Dados As stuFILTRO2) As ResultadoGravacaoFiltro2
        If New RestricoesCadastros(minhaSESSAO).VerificaRestricaoCadastro(minhaSESSAO.DadosUsuario.ID, RestricoesCadastros.TiposTelasCadastro.Filtro2, RestricoesCadastros.TiposAcao.Alterar) Then Return ResultadoGravacaoFiltro2.OK

        Dim DB As IDBConnection = Cria_Database(minhaSESSAO)
        ' Unlike insertion, the row's own ID is handed to the description check.
        Dim resultado As ResultadoGravacaoFiltro2 = ChecaDescricao(minhaSESSAO, DB, Dados.Descricao, "filtro2", FiltroID)
        If resultado <> ResultadoGravacaoFiltro2.OK Then Return resultado

        DB.Inicia_Update("filtro2")
        InsereCampos(DB, Dados)
        ' The update touches only the row with FiltroID. If there is none, RegistroNaoEncontrado
        ' is returned.
        DB.Insere_Where("id", FiltroID, TiposCampos.Inteiro)
        If DB.Atualiza() > 0 Then
            GeraLog(minhaSESSAO, LOG_ALTERACAO, "ID " & FiltroID.ToString)
            Return ResultadoGravacaoFiltro2.OK
        End If
        Return ResultadoGravacaoFiltro2.RegistroNaoEncontrado
    End Function

    Public Function ExcluirFiltro2(ByVal FiltroID As Integer) As ResultadoExclusaoFiltro2
        ' The restriction check runs before the user check, so a restricted call returns OK even
        ' with user ID 0.
        If New RestricoesCadastros(minhaSESSAO).VerificaRestricaoCadastro(minhaSESSAO.DadosUsuario.ID, RestricoesCadastros.TiposTelasCadastro.Filtro2, RestricoesCadastros.TiposAcao.Excluir) Then Return ResultadoExclusaoFiltro2.OK
        If minhaSESSAO.DadosUsuario.ID = 0 Then Return ResultadoExclusaoFiltro2.UsuarioNaoEncontrado

        Dim DB As IDBConnection = Cria_Database(minhaSESSAO)
        ' Deletion is refused while any person has filtro2_id set to this filter.
        If PesExiste(DB, "select id from pessoas where filtro2_id = @p0", FiltroID) Then Return ResultadoExclusaoFiltro2.PessoasNoFiltro2

        DB.Inicia_Delete("filtro2")
        DB.Insere_Where("id", FiltroID, TiposCampos.Inteiro)
        If DB.Atualiza() > 0 Then
            GeraLog(minhaSESSAO, LOG_EXCLUSAO, "ID " & FiltroID.ToString)
            Return ResultadoExclusaoFiltro2.OK
        End If
        Return ResultadoExclusaoFiltro2.NaoEncontrado
    End Function

    Public Function LocalizarFiltro2(ByVal FiltroID As Integer, ByRef Dados As stuFILTRO2) As Boolean
        ' With no matching row, False is returned and the caller's Dados stays as it was.
        Using dt As DataTable = PesSeleciona(Cria_Database(minhaSESSAO), "select * from filtro2 where id = @p0", FiltroID)
            If dt.Rows.Count = 0 Then Return False
            Dados.ID = CInt(dt.Rows(0)("id"))
            Dados.Descricao = PesTexto(dt.Rows(0)("descricao"))
            ' Process columns may hold NULL, which InsereCampos writes for missing processes, and
            ' PesInteiroDe converts them to integers.
            Dados.ProcessoLiberadoID = PesInteiroDe(dt.Rows(0)("processo_id_liberado"))
            Dados.ProcessoNegadoID = PesInteiroDe(dt.Rows(0)("processo_id_negado"))
            Return True
        End Using
    End Function

    Public Function RetornaDescricao(ByVal FiltroID As Integer) As String
        Return RetornaDescricaoPorID(minhaSESSAO, "filtro2", FiltroID)
    End Function

    Public Function RetornaID(ByVal Descricao As String) As Integer
        Return RetornaIDPorDescricao(minhaSESSAO, "filtro2", Descricao)
    End Function

    ''' <summary>
    ''' Insert and update share this method, so both write the same three columns.
    ''' </summary>
    Private Sub InsereCampos(ByVal DB As IDBConnection, ByVal Dados As stuFILTRO2)
        DB.Insere_Campo("descricao", Dados.Descricao, TiposCampos.Texto)
        ' A process ID of zero or less is written as NULL.
        DB.Insere_Campo("processo_id_liberado", If(Dados.ProcessoLiberadoID > 0, CObj(Dados.ProcessoLiberadoID), DBNull.Value), TiposCampos.Inteiro)
        DB.Insere_Campo("processo_id_negado", If(Dados.ProcessoNegadoID > 0, CObj(Dados.ProcessoNegadoID), DBNull.Value), TiposCampos.Inteiro)
    End Sub

End Class
