Imports Galnelia.Comum
Imports System.Data.SqlClient
Imports Galnelia.DBA
Imports Galnelia.DBA.modSQL

''' <summary>
''' Each public method opens its own connection through Cria_Database against the tipos_veiculos
''' table. Besides the description, each type carries a numeric sort position in the ordem column.
''' </summary>
Public Class TiposVeiculos

    Private minhaSESSAO As Sessao

    Public Sub New(ByVal DLLSessao As Sessao)
        minhaSESSAO = DLLSessao
    End Sub

    ''' <summary>
    ''' Ordem is written as given. ChecarDados validates only Descricao.
    ''' </summary>
    Public Structure stuTIPO_VEICULO
        Public ID As Integer
        Public Descricao As String
        Public Ordem As Integer
    End Structure

    Public Enum ResultadoGravacaoTipoVeiculo
        OK = 0
        DescricaoVazia = 1
        DescricaoJaExiste = 2
        DescricaoCaracteresInvalidos = 3
        RegistroNaoEncontrado = 4
        UsuarioNaoEncontrado = 5
    End Enum

    Public Enum ResultadoExclusaoTipoVeiculo
        OK = 0
        RegistrosEmVeiculos = 1
        RegistrosEmTabelasPrecos = 2
        RegistroNaoEncontrado = 3
        UsuarioNaoEncontrado = 4
        RegistrosEmEquipamentos = 5
        RegistrosEmTickets = 6
    End Enum

#Region "INCLUIR"
    Public Function IncluirTipoVeiculo(ByVal dados As stuTIPO_VEICULO) As ResultadoGravacaoTipoVeiculo
        Dim DB As IDBConnection = Cria_Database(minhaSESSAO)

        ' ChecarDados receives dados ByRef, so the trimmed description of at most 50 characters is
        ' what gets checked for duplicates and inserted.
        Dim resultadoChecarDados = ChecarDados(dados, DB)
        If resultadoChecarDados <> ResultadoGravacaoTipoVeiculo.OK Then
            Return resultadoChecarDados
        End If

        ' Exact match on the cleaned description. An existing name stops the inclusion before
        ' anything is written.
        If DB.TemRegistros("select id from tipos_veiculos where descricao = '" & dados.Descricao & "'", 0) Then
            Return ResultadoGravacaoTipoVeiculo.DescricaoJaExiste
        End If

        'INCLUIR
        DB.Inicia_Insert("tipos_veiculos")
        DB.Insere_Campo("descricao", dados.Descricao, TiposCampos.tpCampoTexto)
        DB.Insere_Campo("ordem", dados.Ordem, TiposCampos.tpCampoNumerico)

        If DB.Atualiza > 0 Then
            ' The new ID is looked up again by the description just inserted, which the duplicate
            ' check keeps unique.
            GeraLog(minhaSESSAO, 58, "ID " & RetornaID(dados.Descricao).ToString)
            Return ResultadoGravacaoTipoVeiculo.OK
        End If

        ' Reached only when the insert affected no rows.
        Return ResultadoGravacaoTipoVeiculo.RegistroNaoEncontrado
    End Function
#End Region

#Region "ALTERAR"
    Public Function AlterarTipoVeiculo(ByVal tipoVeiculoId As Integer, ByVal dados As stuTIPO_VEICULO) As ResultadoGravacaoTipoVeiculo
        Dim DB As IDBConnection = Cria_Database(minhaSESSAO)

        Dim resultadoChecarDados = ChecarDados(dados, DB)
        If resultadoChecarDados <> ResultadoGravacaoTipoVeiculo.OK Then
            Return resultadoChecarDados
        End If

        ' Excluding the edited id lets a type keep its own description while its order changes.
        If DB.TemRegistros("select id from tipos_veiculos where descricao = '" & dados.Descricao & "' and id <> " & tipoVeiculoId.ToString, 0) Then
            Return ResultadoGravacaoTipoVeiculo.DescricaoJaExiste
        End If

        'ALTERAR
        DB.Inicia_Update("tipos_veiculos")
        DB.Insere_Campo("descricao", dados.Descricao, TiposCampos.tpCampoTexto)
        ' Alteration rewrites both descricao and ordem. ConfigurarOrdem changes only ordem and
        ' skips the description checks.
        DB.Insere_Campo("ordem", dados.Ordem, TiposCampos.tpCampoNumerico)
        DB.Insere_Where("id", tipoVeiculoId, TiposCampos.tpCampoNumerico, "=")

        If DB.Atualiza > 0 Then
            GeraLog(minhaSESSAO, 59, "ID " & tipoVeiculoId.ToString)
            Return ResultadoGravacaoTipoVeiculo.OK
        Else
            Return ResultadoGravacaoTipoVeiculo.RegistroNaoEncontrado
        End If
    End Function
#End Region

#Region "EXCLUIR"
    Public Function ExcluirTipoVeiculo(ByVal xID As Integer) As ResultadoExclusaoTipoVeiculo
        Dim DB As IDBConnection = Cria_Database(minhaSESSAO)

        ' The user test comes before the reference checks, so a session without a user gets
        ' UsuarioNaoEncontrado even for an unused type.
        If minhaSESSAO.DadosUsuario.ID = 0 Then
            Return ResultadoExclusaoTipoVeiculo.UsuarioNaoEncontrado
        End If

        ' Four dependent tables are checked in this fixed order, and the first one that still
        ' references xID decides the result. For example, a type used in both veiculos and tickets
        ' returns RegistrosEmVeiculos, never RegistrosEmTickets.
        If DB.TemRegistros("select id from veiculos where tipo_veiculo_id = " & xID.ToString, 0) Then
            Return ResultadoExclusaoTipoVeiculo.RegistrosEmVeiculos
        End If

        If DB.TemRegistros("select tipo_veiculo_id from tabela_precos_veiculos where tipo_veiculo_id = " & xID.ToString, 0) Then
            Return ResultadoExclusaoTipoVeiculo.RegistrosEmTabelasPrecos
        End If

        If DB.TemRegistros("select tipo_veiculo_id from equipamentos where tipo_veiculo_id = " & xID.ToString, 0) Then
            Return ResultadoExclusaoTipoVeiculo.RegistrosEmEquipamentos
        End If

        If DB.TemRegistros("select tipo_veiculo_id from tickets where tipo_veiculo_id = " & xID.ToString, 0) Then
            Return ResultadoExclusaoTipoVeiculo.RegistrosEmTickets
        End If

        ' The delete runs only after all four reference checks found nothing.
        DB.Inicia_Delete("tipos_veiculos")
        DB.Insere_Where("id", xID, TiposCampos.tpCampoNumerico, "=")

        If DB.Atualiza > 0 Then
            GeraLog(minhaSESSAO, 60, "ID " & xID.ToString)
            Return ResultadoExclusaoTipoVeiculo.OK
        Else
            Return ResultadoExclusaoTipoVeiculo.RegistroNaoEncontrado
        End If
    End Function
#End Region

#Region "LOCALIZAR"
    Public Function LocalizarTipoVeiculo(ByVal tipoVeiculoId As Integer, ByRef dados As stuTIPO_VEICULO) As Boolean
        ' Only the first row is loaded. On False, dados is left as the caller passed it.
        Using dt As DataTable = Cria_Database(minhaSESSAO).RetornaTabela("select * from tipos_veiculos where id = " & tipoVeiculoId.ToString, 0)
            If dt.Rows.Count = 0 Then
                Return False
            End If

            LoadData(dt.Rows(0), dados)
        End Using

        Return True
    End Function

    Public Function RetornaID(ByVal Descricao As String) As Integer
        Dim DB As IDBConnection = Cria_Database(minhaSESSAO)

        ' Returns 0 both for flagged input and for a description with no match.
        If DB.AntiSQLIn(Descricao) Then
            Return 0
        End If

        Using dt As DataTable = DB.RetornaTabela("select id from tipos_veiculos where descricao = '" & Descricao & "'", 0)
            If dt.Rows.Count > 0 Then
                Return CInt(dt.Rows(0).Item("id"))
            End If
        End Using

        Return 0
    End Function
#End Region

#Region "PUBLICO"
    ''' <summary>
    ''' Inserts four default types with consecutive Ordem values starting at ordemInicial. For
    ''' example, ordemInicial = 5 gives the orders 5, 6, 7 and 8 in the sequence written below.
    ''' </summary>
    Public Function IncluirPadroes(ByVal ordemInicial As Integer) As Boolean
        Try
            ' One struct is reused for all four calls. It is passed ByVal, so the trimming done
            ' inside IncluirTipoVeiculo never reaches it.
            Dim dadosTipoVeiculo As New stuTIPO_VEICULO()

            ' Each description goes through the session's TraduzPalavra before being stored, so
            ' the saved names follow that translation.
            dadosTipoVeiculo.Descricao = minhaSESSAO.TraduzPalavra("Carro", False, False)
            dadosTipoVeiculo.Ordem = ordemInicial
            ' The returned status is ignored, so a name that already exists is simply skipped and
            ' the later inserts still run. True means only that no exception occurred, not that
            ' four rows were added.
            IncluirTipoVeiculo(dadosTipoVeiculo)

            dadosTipoVeiculo.Descricao = minhaSESSAO.TraduzPalavra("Moto", False, False)
            dadosTipoVeiculo.Ordem = ordemInicial + 1
            IncluirTipoVeiculo(dadosTipoVeiculo)

            dadosTipoVeiculo.Descricao = minhaSESSAO.TraduzPalavra("Caminhão", False, False)
            dadosTipoVeiculo.Ordem = ordemInicial + 2
            IncluirTipoVeiculo(dadosTipoVeiculo)

            dadosTipoVeiculo.Descricao = minhaSESSAO.TraduzPalavra("Bicicleta", False, False)
            dadosTipoVeiculo.Ordem = ordemInicial + 3
            IncluirTipoVeiculo(dadosTipoVeiculo)

            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    Public Function ConfigurarOrdem(ByVal tipoVeiculoId As Integer, ByVal novaOrdem As Integer) As Boolean
        Try
            Dim db As IDBConnection = Cria_Database(minhaSESSAO)
            ' Existence is tested up front because the count returned by Atualiza below is never
            ' inspected. This is the only path that returns False.
            If Not db.TemRegistros("SELECT ID FROM tipos_veiculos WHERE ID = " & tipoVeiculoId, 0) Then
                Return False
            End If

            db.Inicia_Update("tipos_veiculos")
            db.Insere_Campo("ordem", novaOrdem, TiposCampos.tpCampoNumerico)
            db.Insere_Where("id", tipoVeiculoId, TiposCampos.tpCampoNumerico, "=")
            db.Atualiza()

            ' Logged with the same code as AlterarTipoVeiculo.
            GeraLog(minhaSESSAO, 59, "ID " & tipoVeiculoId)

            Return True
        Catch ex As Exception
            ' Exceptions are rethrown unchanged, so callers see database errors instead of a False
            ' result.
            Throw
        End Try
    End Function

    Public Function RetornarDescricao(ByVal tipoVeiculoId As Integer) As String
        ' Returns String.Empty when the ID matches no row.
        Using dt As DataTable = Cria_Database(minhaSESSAO).RetornaTabela("select descricao from tipos_veiculos where id = " & tipoVeiculoId, 0)
            If dt.Rows.Count > 0 Then
                Return dt.Rows(0).Item("descricao").ToString
            End If
        End Using

        Return String.Empty
    End Function
#End Region

#Region "PRIVADO"
    Private Sub LoadData(ByVal dataRow As DataRow, ByRef dadosTipoVeiculo As stuTIPO_VEICULO)
        dadosTipoVeiculo.ID = CInt(dataRow.Item("id"))
        dadosTipoVeiculo.Descricao = dataRow.Item("descricao").ToString
        dadosTipoVeiculo.Ordem = CInt(dataRow.Item("ordem"))
    End Sub

    Private Function ChecarDados(ByRef dados As stuTIPO_VEICULO, ByVal conexao As IDBConnection) As ResultadoGravacaoTipoVeiculo
        If Not String.IsNullOrEmpty(dados.Descricao) Then dados.Descricao = dados.Descricao.Trim

        If String.IsNullOrEmpty(dados.Descricao) Then
            Return ResultadoGravacaoTipoVeiculo.DescricaoVazia
        End If

        If conexao.AntiSQLIn(dados.Descricao) Then
            Return ResultadoGravacaoTipoVeiculo.DescricaoCaracteresInvalidos
        End If

        ' This user test runs after the description tests, so an empty description is reported
        ' before a missing user.
        If minhaSESSAO.DadosUsuario.ID = 0 Then
            Return ResultadoGravacaoTipoVeiculo.UsuarioNaoEncontrado
        End If

        ' Over-long text is cut silently. A 70-character description becomes its first 50
        ' characters, and that text is what gets compared and stored.
        If dados.Descricao.Length > 50 Then
            dados.Descricao = dados.Descricao.Substring(0, 50)
        End If

        Return ResultadoGravacaoTipoVeiculo.OK
    End Function
#End Region

End Class
