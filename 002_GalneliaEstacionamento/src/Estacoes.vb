Imports Galnelia.DBA

''' <summary>
''' Manages parking station records: creating, updating, deleting and reading them, plus the
''' per-equipment peripheral settings stored for each station. IncluirEstacao and AlterarEstacao
''' first check the session user's register restriction, then validate through Checa_Dados, then
''' check that the name is unique. After that they build the write with the connection's builder
''' sequence: Inicia_Insert, Inicia_Update or Inicia_Delete, then Insere_Campo and Insere_Where,
''' then Atualiza. Both LocalizarEstacao overloads fill a stuESTACAO through LoadData, which also
''' runs the ticket-activity queries. Every method gets a fresh connection from the shared session
''' through Cria_Database, and ExcluirEstacao clears the liberation rows before removing the
''' station.
''' </summary>
Public Class Estacoes

    ''' <summary>
    ''' Session passed to the constructor. Every method uses it to open connections and to read the
    ''' current user's ID for restriction checks, audit columns and logs.
    ''' </summary>
    Private minhaSESSAO As Comum.Sessao

    Public Sub New(ByRef SessaoAtual As Comum.Sessao)
        minhaSESSAO = SessaoAtual
    End Sub

    ''' <summary>
    ''' Upserts the peripherals text for one station and equipment pair, using that pair as the key.
    ''' The result comes from Atualiza, so a falsy result from the write gives False.
    ''' </summary>
    Public Function IncluirLiberacaoEstacao(ByVal estacaoId As Integer, ByVal equipamentoId As Integer, ByVal perifericos As String) As Boolean
        Dim Database As IDBConnection = Comum.modPUBLICO.Cria_Database(minhaSESSAO)

        ' If the pair already exists, the builder is set up as an UPDATE filtered on both keys.
        ' Otherwise it becomes an INSERT that carries both keys as fields, so the shared
        ' perifericos field below fits either branch.
        If Database.TemRegistros($"SELECT estacao_id FROM estacoes_liberacao_equipamento WHERE estacao_id = {estacaoId} AND equipamento_id = {equipamentoId}", 0) Then
            Database.Inicia_Update("estacoes_liberacao_equipamento")
            Database.Insere_Where("estacao_id", estacaoId, TiposCampos.Inteiro, "=")
            Database.Insere_Where("equipamento_id", equipamentoId, TiposCampos.Inteiro, "=")
        Else

            Database.Inicia_Insert("estacoes_liberacao_equipamento")
            Database.Insere_Campo("estacao_id", estacaoId, TiposCampos.Inteiro)
            Database.Insere_Campo("equipamento_id", equipamentoId, TiposCampos.Inteiro)
        End If

        ' Added after the branch on purpose, so the same call supplies the updated column or the
        ' inserted column.
        Database.Insere_Campo("perifericos", perifericos, TiposCampos.Texto)

        If Database.Atualiza() Then
            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Removes every liberation row for the station, whatever its equipment. ExcluirEstacao runs
    ''' the same delete inline.
    ''' </summary>
    Public Function ApagarLiberacaoEstacao(ByVal estacaoId As Integer) As Boolean
        Dim Database As IDBConnection = Comum.modPUBLICO.Cria_Database(minhaSESSAO)

        Database.Inicia_Delete("estacoes_liberacao_equipamento")
        Database.Insere_Where("estacao_id", estacaoId, TiposCampos.Inteiro, "=")

        If Database.Atualiza() Then
            Return True
        Else
            Return False
        End If
    End Function

#Region " Enums "

    ''' <summary>
    ''' Outcome codes for station writes. Checa_Dados returns them in a fixed order, so only the
    ''' first failing check is reported. Stored as Byte.
    ''' </summary>
    Public Enum ResultadoGravacaoEstacao As Byte
        OK
        NomeVazio
        NomeJaExistente
        NomeCaracsInvalidos
        EnderecoCaracsInvalidos
        BairroCaracsInvalidos
        CidadeCaracsInvalidos
        CepCaracsInvalidos
        UFCaracsInvalidos
        TelefoneCaracsInvalidos
        FaxCaracsInvalidos
        OBSCaracsInvalidos
        ResponsavelCaracsInvalidos
        RegistroNaoEncontrado
        UsuarioNaoEncontrado
        NenhumaOpcaoAtivada
        LimiteEstacoesAtingido
    End Enum

    ''' <summary>
    ''' Outcome codes for ExcluirEstacao. The ticket and cash-entry codes block a delete while other
    ''' records still point at the station.
    ''' </summary>
    Public Enum ResultadoExclusaoEstacao As Byte
        OK
        RegistroEmTickets
        RegistroNaoEncontrado
        UsuarioNaoEncontrado
        RegistroEmLancamentosCaixas
    End Enum

#End Region

#Region " Structs / Estruturas "

    ''' <summary>
    ''' Station record as moved between the database and callers. LoadData maps most fields from
    ''' columns of the estacoes table. Fields left unmapped keep their defaults.
    ''' </summary>
    Public Structure stuESTACAO
        Dim ID As Integer
        Dim Nome As String
        Dim PermiteEntrada As Boolean
        Dim PermiteSaida As Boolean
        Dim ControlaCaixa As Boolean
        Dim PermiteDescontos As Boolean
        Dim Endereco As String
        Dim Bairro As String
        Dim Cidade As String
        Dim CEP As String
        Dim UF As String
        Dim Telefone As String
        Dim Fax As String
        Dim Obs As String
        Dim Responsavel As String
        Dim UltimoLoginUsuarioID As Integer
        Dim UltimoLoginData As Date
        ''' <summary>
        ''' Filled by LoadData from the criacao_* and alteracao_* columns, and only when those
        ''' columns are not null.
        ''' </summary>
        Dim ControleReg As Galnelia.Comum.ControleDeRegistro
        Dim ExigirPagamentoEntrada As Boolean
        Dim PermiteLiberacoesManuais As Boolean
        Dim AmbienteID As Integer

        ''' <summary>
        ''' Not stored in estacoes. CarregarDadosUltimoTicketMovimentado derives these from the
        ''' tickets table whenever a station is loaded.
        ''' </summary>
        Dim UltimoTicketMovimentadoID As Integer
        Dim UltimoTicketMovimentadoData As Date

        ''' <summary>
        ''' Mapped to the identificador_manual_ticket, reutilizar_numero and valor_reimpressao
        ''' columns respectively.
        ''' </summary>
        Public PreencherNumeroTicketManualmente As Boolean
        Public PermitirReutilizarNumeroIdentificador As Boolean
        Public ValorReimpressao As Double
    End Structure

#End Region

    ''' <summary>
    ''' Inserts a new station and returns the first failing validation code, NomeJaExistente, or OK.
    ''' Exceptions are rethrown unchanged.
    ''' </summary>
    Public Function IncluirEstacao(ByVal DadosEstacao As stuESTACAO) As ResultadoGravacaoEstacao
        Dim Database As IDBConnection
        Dim ResultadoCheck As ResultadoGravacaoEstacao

        Try

            'VERIFICAR RESTRICAO
            If (New Comum.RestricoesCadastros(minhaSESSAO).VerificaRestricaoCadastro(Me.minhaSESSAO.DadosUsuario.ID, Comum.RestricoesCadastros.TiposTelasCadastro.Estacoes, Comum.RestricoesCadastros.TiposAcao.Incluir)) Then
                ' Taken when VerificaRestricaoCadastro returns True. The method then returns OK
                ' without validating or writing anything, so callers cannot tell this case apart
                ' from a real insert.
                Return ResultadoGravacaoEstacao.OK
            End If

            Database = Comum.modPUBLICO.Cria_Database(minhaSESSAO)

            ' Passes the record's own ID as the station ID. When the record's ID is 0, Checa_Dados
            ' counts this station against the equipment limit. Because Checa_Dados takes the
            ' record ByRef, its trimmed Nome is what the uniqueness check and the insert use.
            ResultadoCheck = Me.Checa_Dados(DadosEstacao, DadosEstacao.ID)
            If (ResultadoCheck <> ResultadoGravacaoEstacao.OK) Then
                Return ResultadoCheck
            End If

            'VERIFICA SE O NOME JA EXISTE
            If (Database.TemRegistros("SELECT ID FROM estacoes WHERE nome = '" & DadosEstacao.Nome & "'", 0)) Then ResultadoCheck = ResultadoGravacaoEstacao.NomeJaExistente

            ' A duplicate name found by the query above leaves ResultadoCheck as NomeJaExistente,
            ' which skips the insert and is returned.
            If (ResultadoCheck = ResultadoGravacaoEstacao.OK) Then
                Database.Inicia_Insert("estacoes")
                Database.Insere_Campo("nome", DadosEstacao.Nome, TiposCampos.Texto)
                Database.Insere_Campo("permite_entrada", DadosEstacao.PermiteEntrada, TiposCampos.Booleano)
                Database.Insere_Campo("permite_saida", DadosEstacao.PermiteSaida, TiposCampos.Booleano)
                Database.Insere_Campo("controla_caixa", DadosEstacao.ControlaCaixa, TiposCampos.Booleano)
                Database.Insere_Campo("permite_descontos", DadosEstacao.PermiteDescontos, TiposCampos.Booleano)
                Database.Insere_Campo("endereco", DadosEstacao.Endereco, TiposCampos.Texto)
                Database.Insere_Campo("bairro", DadosEstacao.Bairro, TiposCampos.Texto)
                Database.Insere_Campo("cidade", DadosEstacao.Cidade, TiposCampos.Texto)
                Database.Insere_Campo("cep", DadosEstacao.CEP, TiposCampos.Texto)
                Database.Insere_Campo("UF", DadosEstacao.UF, TiposCampos.Texto)
                Database.Insere_Campo("telefone", DadosEstacao.Telefone, TiposCampos.Texto)
                Database.Insere_Campo("fax", DadosEstacao.Fax, TiposCampos.Texto)
                Database.Insere_Campo("obs", DadosEstacao.Obs, TiposCampos.Texto)
                Database.Insere_Campo("responsavel", DadosEstacao.Responsavel, TiposCampos.Texto)
                Database.Insere_Campo("exigir_pagamento_entrada", DadosEstacao.ExigirPagamentoEntrada, TiposCampos.Booleano)
                Database.Insere_Campo("permite_liberacoes_manuais", DadosEstacao.PermiteLiberacoesManuais, TiposCampos.Booleano)

                ' Audit columns are set from the session user and the local clock. The update path
                ' writes alteracao_* instead.
                Database.Insere_Campo("criacao_usu_id", Me.minhaSESSAO.DadosUsuario.ID, TiposCampos.Inteiro)
                Database.Insere_Campo("criacao_data", Now, TiposCampos.DataHora)

                ' With no environment (0 or negative), ambiente_id is simply left out of the
                ' insert.
                If (DadosEstacao.AmbienteID > 0) Then
                    Database.Insere_Campo("ambiente_id", DadosEstacao.AmbienteID, TiposCampos.Inteiro)
                End If

                Database.Insere_Campo("identificador_manual_ticket", DadosEstacao.PreencherNumeroTicketManualmente, TiposCampos.Booleano)
                Database.Insere_Campo("reutilizar_numero", DadosEstacao.PermitirReutilizarNumeroIdentificador, TiposCampos.Booleano)

                ' A reprint value of zero or less is stored as NULL. RetornaValorMultaReimpressao
                ' then returns an empty string for this station.
                If (DadosEstacao.ValorReimpressao > 0) Then
                    Database.Insere_Campo("valor_reimpressao", DadosEstacao.ValorReimpressao, TiposCampos.Real)
                Else
                    Database.Insere_Campo("valor_reimpressao", DBNull.Value, TiposCampos.Real)
                End If

                ' The result of Atualiza is not checked here. OK is reported once the insert is
                ' issued.
                Database.Atualiza()

                ResultadoCheck = ResultadoGravacaoEstacao.OK

                ' The new ID is not returned by the insert, so it is looked up again by the
                ' trimmed name, which the earlier check made unique.
                DadosEstacao.ID = Me.RetornaID(DadosEstacao.Nome)
                Comum.modPUBLICO.GeraLog(minhaSESSAO, Comum.DllVHLog.Operacoes.Estacoes_Inclusao, "ID " & Me.RetornaID(DadosEstacao.Nome))
            End If

            Return ResultadoCheck

        Catch ex As Exception
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Updates the station with EstacaoID using the same validations and field set as
    ''' IncluirEstacao, plus an existence check.
    ''' </summary>
    Public Function AlterarEstacao(ByVal EstacaoID As Integer, ByVal DadosEstacao As stuESTACAO) As ResultadoGravacaoEstacao
        Dim Database As IDBConnection
        Dim ResultadoCheck As ResultadoGravacaoEstacao

        Try

            'VERIFICAR RESTRICAO
            If (New Comum.RestricoesCadastros(minhaSESSAO).VerificaRestricaoCadastro(Me.minhaSESSAO.DadosUsuario.ID, Comum.RestricoesCadastros.TiposTelasCadastro.Estacoes, Comum.RestricoesCadastros.TiposAcao.Alterar)) Then
                ' Same restriction rule as the insert path: a True result returns OK and changes
                ' nothing.
                Return ResultadoGravacaoEstacao.OK
            End If

            Database = Comum.modPUBLICO.Cria_Database(minhaSESSAO)

            ' A nonzero EstacaoID means Checa_Dados does not add one to the installed count.
            ' Editing an existing station therefore passes the limit check as long as the current
            ' count is within it.
            ResultadoCheck = Me.Checa_Dados(DadosEstacao, EstacaoID)
            If (ResultadoCheck <> ResultadoGravacaoEstacao.OK) Then
                Return ResultadoCheck
            End If

            'VERIFICA SE O ID EXISTE
            If (Not Database.TemRegistros("SELECT ID FROM estacoes WHERE ID = " & EstacaoID, 0)) Then
                ' A missing ID takes priority over a name clash. The name query excludes the
                ' station's own ID, so keeping the current name is allowed.
                ResultadoCheck = ResultadoGravacaoEstacao.RegistroNaoEncontrado
            ElseIf (Database.TemRegistros("SELECT ID FROM estacoes WHERE ID <> " & EstacaoID & " AND nome = '" & DadosEstacao.Nome & "'", 0)) Then
                ResultadoCheck = ResultadoGravacaoEstacao.NomeJaExistente
            End If

            ' Same columns as the insert, except the audit fields are alteracao_*.
            If (ResultadoCheck = ResultadoGravacaoEstacao.OK) Then
                Database.Inicia_Update("estacoes")
                Database.Insere_Campo("nome", DadosEstacao.Nome, TiposCampos.Texto)
                Database.Insere_Campo("permite_entrada", DadosEstacao.PermiteEntrada, TiposCampos.Booleano)
                Database.Insere_Campo("permite_saida", DadosEstacao.PermiteSaida, TiposCampos.Booleano)
                Database.Insere_Campo("controla_caixa", DadosEstacao.ControlaCaixa, TiposCampos.Booleano)
                Database.Insere_Campo("permite_descontos", DadosEstacao.PermiteDescontos, TiposCampos.Booleano)
                Database.Insere_Campo("endereco", DadosEstacao.Endereco, TiposCampos.Texto)
                Database.Insere_Campo("bairro", DadosEstacao.Bairro, TiposCampos.Texto)
                Database.Insere_Campo("cidade", DadosEstacao.Cidade, TiposCampos.Texto)
                Database.Insere_Campo("cep", DadosEstacao.CEP, TiposCampos.Texto)
                Database.Insere_Campo("UF", DadosEstacao.UF, TiposCampos.Texto)
                Database.Insere_Campo("telefone", DadosEstacao.Telefone, TiposCampos.Texto)
                Database.Insere_Campo("fax", DadosEstacao.Fax, TiposCampos.Texto)
                Database.Insere_Campo("obs", DadosEstacao.Obs, TiposCampos.Texto)
                Database.Insere_Campo("responsavel", DadosEstacao.Responsavel, TiposCampos.Texto)
                Database.Insere_Campo("exigir_pagamento_entrada", DadosEstacao.ExigirPagamentoEntrada, TiposCampos.Booleano)
                Database.Insere_Campo("permite_liberacoes_manuais", DadosEstacao.PermiteLiberacoesManuais, TiposCampos.Booleano)

                Database.Insere_Campo("alteracao_usu_id", Me.minhaSESSAO.DadosUsuario.ID, TiposCampos.Inteiro)
                Database.Insere_Campo("alteracao_data", Now, TiposCampos.DataHora)

                ' Unlike the insert, a zero environment here writes NULL, which clears any
                ' environment set before.
                If (DadosEstacao.AmbienteID > 0) Then
                    Database.Insere_Campo("ambiente_id", DadosEstacao.AmbienteID, TiposCampos.Inteiro)
                Else
                    Database.Insere_Campo("ambiente_id", DBNull.Value, TiposCampos.Real)
                End If

                Database.Insere_Campo("identificador_manual_ticket", DadosEstacao.PreencherNumeroTicketManualmente, TiposCampos.Booleano)
                Database.Insere_Campo("reutilizar_numero", DadosEstacao.PermitirReutilizarNumeroIdentificador, TiposCampos.Booleano)

                If (DadosEstacao.ValorReimpressao > 0) Then
                    Database.Insere_Campo("valor_reimpressao", DadosEstacao.ValorReimpressao, TiposCampos.Real)
                Else
                    Database.Insere_Campo("valor_reimpressao", DBNull.Value, TiposCampos.Real)
                End If

                ' The WHERE clause is added last, after all fields, and limits the UPDATE to this
                ' station.
                Database.Insere_Where("id", EstacaoID, TiposCampos.Inteiro, "=")
                Database.Atualiza()

                Comum.modPUBLICO.GeraLog(minhaSESSAO, Comum.DllVHLog.Operacoes.Estacoes_Alteracao, "ID " & EstacaoID)
                ResultadoCheck = ResultadoGravacaoEstacao.OK
            End If

            Return ResultadoCheck

        Catch ex As Exception
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Deletes a station only when no tickets or cash entries refer to it. It first removes the
    ''' station's equipment liberation rows.
    ''' </summary>
    Public Function ExcluirEstacao(ByVal EstacaoID As Integer) As ResultadoExclusaoEstacao
        Dim Database As IDBConnection
        Dim SBComando As System.Text.StringBuilder

        Try
            ' A session with user ID 0 is rejected before any restriction check or query.
            If (minhaSESSAO.DadosUsuario.ID = 0) Then
                Return ResultadoExclusaoEstacao.UsuarioNaoEncontrado
            End If

            'VERIFICAR RESTRICAO
            If (New Comum.RestricoesCadastros(minhaSESSAO).VerificaRestricaoCadastro(Me.minhaSESSAO.DadosUsuario.ID, Comum.RestricoesCadastros.TiposTelasCadastro.Estacoes, Comum.RestricoesCadastros.TiposAcao.Excluir)) Then
                ' A True restriction result skips the delete and returns OK.
                Return ResultadoExclusaoEstacao.OK 'RETORNA OK...
            End If

            ' Looks for any ticket that used this station for entry, payment or exit. Finding one
            ' returns RegistroEmTickets.
            SBComando = New System.Text.StringBuilder
            SBComando.Append("select id from tickets where entrada_estacao_id = ")
            SBComando.Append(EstacaoID.ToString)
            SBComando.Append(" or pagto_estacao_id = ")
            SBComando.Append(EstacaoID.ToString)
            SBComando.Append(" or saida_estacao_id = ")
            SBComando.Append(EstacaoID.ToString)

            Database = Comum.modPUBLICO.Cria_Database(minhaSESSAO)

            If (Database.TemRegistros(SBComando.ToString, 1)) Then
                Return ResultadoExclusaoEstacao.RegistroEmTickets
            End If

            ' The builder is reused for the cash-entry check, so it must be cleared first.
            SBComando.Clear()
            SBComando.Append("SELECT id FROM lancamentos_caixas ")
            SBComando.Append("WHERE estacao_id = ")
            SBComando.Append(EstacaoID)

            If (Database.TemRegistros(SBComando.ToString, 1)) Then
                Return ResultadoExclusaoEstacao.RegistroEmLancamentosCaixas
            End If

            'APAGAR A LIBERACAO DE EQUIPAMENTOS
            Database.Inicia_Delete("estacoes_liberacao_equipamento")
            Database.Insere_Where("estacao_id", EstacaoID, TiposCampos.Inteiro, "=")
            Database.Atualiza()

            ' The station row is deleted only after the liberation rows, so no liberation row is
            ' left keyed to a removed station ID.
            Database.Inicia_Delete("estacoes")
            Database.Insere_Where("id", EstacaoID, TiposCampos.Inteiro, "=")

            ' Atualiza returning 0 is read as no station having that ID. The liberation delete
            ' above has already run in that case.
            If (Database.Atualiza() = 0) Then
                Return ResultadoExclusaoEstacao.RegistroNaoEncontrado
            End If

            Comum.modPUBLICO.GeraLog(minhaSESSAO, Comum.DllVHLog.Operacoes.Estacoes_Exclusao, "ID " & EstacaoID)
            Return ResultadoExclusaoEstacao.OK

        Catch ex As Exception
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Finds a station by exact name. If AntiSQLIn flags the name, the method returns False without
    ''' querying. When several rows match, only the first row is loaded.
    ''' </summary>
    Public Function LocalizarEstacao(ByVal Nome As String, ByRef DadosEstacao As stuESTACAO) As Boolean
        Dim Database As IDBConnection
        Dim DT As System.Data.DataTable

        Try

            Database = Comum.modPUBLICO.Cria_Database(minhaSESSAO)

            If (Database.AntiSQLIn(Nome)) Then
                Return False
            End If

            DT = Database.RetornaTabela("SELECT * FROM estacoes WHERE nome = '" & Nome & "'", 0)

            If (DT.Rows.Count = 0) Then
                Return False

            Else
                ' LoadData also runs the ticket-activity queries, so a successful lookup always
                ' costs several extra selects.
                LoadData(DT, DadosEstacao)
                DT.Dispose()
                Return True
            End If
        Catch ex As Exception
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Returns the ID of the first station with this exact name. It returns 0 when the name is
    ''' flagged by AntiSQLIn or not found, so 0 means "no station".
    ''' </summary>
    Public Function RetornaID(ByVal Nome As String) As Integer
        Dim Database As IDBConnection
        Dim DT As System.Data.DataTable
        Dim RetID As Integer = 0

        Try

            Database = Comum.modPUBLICO.Cria_Database(minhaSESSAO)

            If (Database.AntiSQLIn(Nome)) Then
                Return 0
            End If

            DT = Database.RetornaTabela("SELECT ID FROM estacoes WHERE nome = '" & Nome & "'", 0)

            ' The first column of the first row is the ID. With no rows, RetID stays 0.
            If (DT.Rows.Count <> 0) Then RetID = CInt(DT.Rows(0).Item(0))

            DT.Dispose()
            Return RetID

        Catch ex As Exception
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Returns the station's ambiente_id, or 0 when the station does not exist or the column is
    ''' NULL.
    ''' </summary>
    Public Function RetornaAmbienteId(ByVal estacaoId As Integer) As Integer
        Dim ambienteId As Integer
        Try
            Using dt As System.Data.DataTable = Comum.modPUBLICO.Cria_Database(minhaSESSAO).RetornaTabela("SELECT ambiente_id FROM estacoes WHERE id = " & estacaoId, 0)

                If dt.Rows.Count > 0 AndAlso Not IsDBNull(dt.Rows(0)("ambiente_id")) Then
                    ambienteId = CInt(dt.Rows(0)("ambiente_id"))
                End If

            End Using

        Catch ex As Exception
            Throw
        End Try
        Return ambienteId
    End Function

    ''' <summary>
    ''' Returns the reprint value as text. It returns an empty string when the station is missing or
    ''' valor_reimpressao is NULL, which IncluirEstacao and AlterarEstacao store for values of zero
    ''' or less.
    ''' </summary>
    Public Function RetornaValorMultaReimpressao(ByVal estacaoId As Integer) As String
        Try
            Dim database As IDBConnection = Comum.modPUBLICO.Cria_Database(minhaSESSAO)
            Dim valorReimpressao As String = ""

            Using dt As System.Data.DataTable = database.RetornaTabela("SELECT valor_reimpressao FROM estacoes WHERE id = " & estacaoId, 0)

                If dt.Rows.Count > 0 AndAlso Not IsDBNull(dt.Rows(0)("valor_reimpressao")) Then
                    ' The column value is converted to String implicitly on assignment.
                    valorReimpressao = dt.Rows(0)("valor_reimpressao")
                End If

            End Using

            Return valorReimpressao

        Catch ex As Exception
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Returns the station's name, or an empty string when no row has that ID.
    ''' </summary>
    Public Function RetornaNome(ByVal EstacaoID As Integer) As String
        Dim Database As IDBConnection
        Dim DT As System.Data.DataTable
        Dim RetNome As String = ""

        Try

            Database = Comum.modPUBLICO.Cria_Database(minhaSESSAO)
            DT = Database.RetornaTabela("SELECT nome FROM estacoes WHERE id = " & EstacaoID, 0)

            ' Only the first row is used. The value is converted to String implicitly.
            If (DT.Rows.Count <> 0) Then RetNome = DT.Rows(0).Item(0)

            DT.Dispose()
            Return RetNome

        Catch ex As Exception
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Loads the station with this ID into DadosEstacao and returns False when it does not exist.
    ''' Like the name overload, it also fills the last-ticket fields.
    ''' </summary>
    Public Function LocalizarEstacao(ByVal EstacaoID As Integer, ByRef DadosEstacao As stuESTACAO) As Boolean
        Dim Database As IDBConnection
        Dim DT As System.Data.DataTable = Nothing

        Try

            Database = Comum.modPUBLICO.Cria_Database(minhaSESSAO)
            DT = Database.RetornaTabela("SELECT * FROM estacoes WHERE ID = " & EstacaoID, 0)

            If (DT.Rows.Count = 0) Then
                Return False

            Else
                LoadData(DT, DadosEstacao)
                DT.Dispose()
                Return True
            End If
        Catch ex As Exception
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Records the last user login on the station. LoadData reads these columns back into
    ''' UltimoLoginUsuarioID and UltimoLoginData.
    ''' </summary>
    Public Sub RegistraLogin(ByVal EstacaoID As Integer, ByVal UsuarioID As Integer)
        Dim Database As IDBConnection

        Try

            Database = Comum.modPUBLICO.Cria_Database(minhaSESSAO)
            Database.Inicia_Update("estacoes")
            Database.Insere_Campo("login_usu_id", UsuarioID, TiposCampos.Inteiro)
            Database.Insere_Campo("login_data", Now, TiposCampos.DataHora)
            Database.Insere_Where("id", EstacaoID, TiposCampos.Inteiro, "=")
            Database.Atualiza()

        Catch ex As Exception
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Finds the ticket tied to this station's newest ticket event, meaning the event with the
    ''' highest ID. It returns 0 when the station has no events or no ticket refers to that event.
    ''' </summary>
    Public Function BuscaUltimoTicketID(ByVal EstacaoID As Integer) As Integer
        Dim Database As IDBConnection
        Dim DTEV As System.Data.DataTable
        Dim DTTK As System.Data.DataTable

        Dim RetID As Integer = 0

        Try

            Database = Comum.modPUBLICO.Cria_Database(minhaSESSAO)
            ' Sorted by ID descending, so row 0 is the newest event.
            DTEV = Database.RetornaTabela("select id from tickets_eventos where estacao_id = " & EstacaoID.ToString & " order by id desc", 1)

            If (DTEV.Rows.Count <> 0) Then
                Dim uteID As String = DTEV.Rows(0).Item(0).ToString

                ' The event can be a ticket's entry, payment or exit event, so all three link
                ' columns are checked.
                DTTK = Database.RetornaTabela("select id from tickets where evento_entrada_id = " & uteID & " or evento_pagto_id = " & uteID & " or evento_saida_id = " & uteID, 0)

                If (DTTK.Rows.Count <> 0) Then RetID = CInt(DTTK.Rows(0).Item(0))
                DTTK.Dispose()

            End If

            DTEV.Dispose()
            Return RetID

        Catch ex As Exception
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Fills UltimoTicketMovimentadoID and UltimoTicketMovimentadoData with the latest ticket this
    ''' station moved, whether by entry, exit or payment. It first finds the latest timestamp of
    ''' each kind, then fetches the ticket behind the largest one.
    ''' </summary>
    Public Sub CarregarDadosUltimoTicketMovimentado(ByRef dadosEstacao As stuESTACAO)
        Dim database As IDBConnection = Comum.modPUBLICO.Cria_Database(minhaSESSAO)

        ' Three aggregate subqueries are cross-joined, so the result always has exactly one row.
        ' Any of the three columns is NULL when the station never did that kind of movement.
        Dim sbTicket As New System.Text.StringBuilder
        sbTicket.Append("select * from ")
        sbTicket.Append("(select max(entrada_data_hora) as entrada_data_hora from tickets where entrada_estacao_id = ")
        sbTicket.Append(dadosEstacao.ID)
        sbTicket.Append(") maxent, ")
        sbTicket.Append("(select max(saida_data_hora) as saida_data_hora from tickets where saida_estacao_id = ")
        sbTicket.Append(dadosEstacao.ID)
        sbTicket.Append(") maxsai, ")
        sbTicket.Append("(select max(pagto_data_hora) as pagto_data_hora from tickets where pagto_estacao_id = ")
        sbTicket.Append(dadosEstacao.ID)
        sbTicket.Append(") maxpagto")

        Using dt As System.Data.DataTable = database.RetornaTabela(sbTicket.ToString, 0)
            Dim dataEntrada As Date
            Dim dataSaida As Date
            Dim dataPagto As Date

            ' A NULL maximum becomes Nothing, the minimum Date. It then never wins the comparisons
            ' below.
            If dt.Rows(0)("entrada_data_hora") Is DBNull.Value Then
                dataEntrada = Nothing
            Else
                dataEntrada = dt.Rows(0)("entrada_data_hora")
            End If

            If dt.Rows(0)("saida_data_hora") Is DBNull.Value Then
                dataSaida = Nothing
            Else
                dataSaida = dt.Rows(0)("saida_data_hora")
            End If

            If dt.Rows(0)("pagto_data_hora") Is DBNull.Value Then
                dataPagto = Nothing
            Else
                dataPagto = dt.Rows(0)("pagto_data_hora")
            End If

            sbTicket.Clear()

            ' Picks the largest of the three timestamps. Example: entry 10:00, exit 09:30, payment
            ' NULL gives the entry query. Entry 10:00, exit 10:00, payment 09:00 falls to the exit
            ' branch, because entry is not strictly greater.
            If dataEntrada > dataSaida AndAlso dataEntrada > dataPagto Then
                sbTicket.Append("select id, entrada_data_hora as data from tickets where entrada_data_hora >= ")
                sbTicket.Append(database.DataSQL(dataEntrada))
                sbTicket.Append(" and entrada_estacao_id = @estacao_id")
                sbTicket.Append(" order by entrada_data_hora desc, id desc")
            ElseIf dataSaida > dataPagto Then
                sbTicket.Append("select id, saida_data_hora as data from tickets where saida_data_hora >= ")
                sbTicket.Append(database.DataSQL(dataSaida))
                sbTicket.Append(" and saida_estacao_id = @estacao_id")
                sbTicket.Append(" order by saida_data_hora desc, id desc")
            ElseIf dataPagto > Nothing Then
                sbTicket.Append("select id, pagto_data_hora as data from tickets where pagto_data_hora >= ")
                sbTicket.Append(database.DataSQL(dataPagto))
                sbTicket.Append(" and pagto_estacao_id = @estacao_id")
                sbTicket.Append(" order by pagto_data_hora desc, id desc")
            End If

            ' With no activity at all, the query is skipped and the two fields keep their previous
            ' values.
            If sbTicket.Length > 0 Then
                database.PreparaSelectComando(sbTicket.ToString, 0)
                database.Insere_Parametro("@estacao_id", dadosEstacao.ID, TiposCampos.Inteiro)
                Using dtTickets As System.Data.DataTable = database.RetornaSelectComando()
                    ' The query orders by time descending and ID descending, so row 0 is the
                    ' newest ticket. Among tickets with the same timestamp, it is the one with the
                    ' highest ID.
                    dadosEstacao.UltimoTicketMovimentadoID = dtTickets.Rows(0)("id")
                    dadosEstacao.UltimoTicketMovimentadoData = dtTickets.Rows(0)("data")
                End Using
            End If
        End Using
    End Sub

    ''' <summary>
    ''' Copies row 0 of a SELECT * on estacoes into the record. It then calls
    ''' CarregarDadosUltimoTicketMovimentado, which needs Data.ID to be set first.
    ''' </summary>
    Private Sub LoadData(ByRef xDT As System.Data.DataTable, ByRef Data As stuESTACAO)
        With xDT
            ' These six columns are read without a NULL check. The optional columns below keep the
            ' record's existing values when they are NULL.
            Data.ID = .Rows(0)("id")
            Data.Nome = .Rows(0)("nome")
            Data.PermiteEntrada = .Rows(0)("permite_entrada")
            Data.PermiteSaida = .Rows(0)("permite_saida")
            Data.ControlaCaixa = .Rows(0)("controla_caixa")
            Data.PermiteDescontos = .Rows(0)("permite_descontos")
            If Not IsDBNull(.Rows(0)("endereco")) Then Data.Endereco = .Rows(0)("endereco")
            If Not IsDBNull(.Rows(0)("bairro")) Then Data.Bairro = .Rows(0)("bairro")
            If Not IsDBNull(.Rows(0)("cidade")) Then Data.Cidade = .Rows(0)("cidade")
            If Not IsDBNull(.Rows(0)("cep")) Then Data.CEP = .Rows(0)("cep")
            If Not IsDBNull(.Rows(0)("uf")) Then Data.UF = .Rows(0)("uf")
            If Not IsDBNull(.Rows(0)("telefone")) Then Data.Telefone = .Rows(0)("telefone")
            If Not IsDBNull(.Rows(0)("fax")) Then Data.Fax = .Rows(0)("fax")
            If Not IsDBNull(.Rows(0)("obs")) Then Data.Obs = .Rows(0)("obs")
            If Not IsDBNull(.Rows(0)("responsavel")) Then Data.Responsavel = .Rows(0)("responsavel")
            If Not IsDBNull(.Rows(0)("criacao_usu_id")) Then Data.ControleReg.CriacaoIDUsuario = .Rows(0)("criacao_usu_id")
            If Not IsDBNull(.Rows(0)("criacao_data")) Then Data.ControleReg.CriacaoData = .Rows(0)("criacao_data")
            If Not IsDBNull(.Rows(0)("alteracao_usu_id")) Then Data.ControleReg.AlteracaoIDUsuario = .Rows(0)("alteracao_usu_id")
            If Not IsDBNull(.Rows(0)("alteracao_data")) Then Data.ControleReg.AlteracaoData = .Rows(0)("alteracao_data")
            If Not IsDBNull(.Rows(0)("login_usu_id")) Then Data.UltimoLoginUsuarioID = .Rows(0)("login_usu_id")
            If Not IsDBNull(.Rows(0)("login_data")) Then Data.UltimoLoginData = .Rows(0)("login_data")
            If Not IsDBNull(.Rows(0)("exigir_pagamento_entrada")) Then Data.ExigirPagamentoEntrada = .Rows(0)("exigir_pagamento_entrada")
            If Not IsDBNull(.Rows(0)("permite_liberacoes_manuais")) Then Data.PermiteLiberacoesManuais = .Rows(0)("permite_liberacoes_manuais")
            If Not IsDBNull(.Rows(0)("ambiente_id")) Then Data.AmbienteID = .Rows(0)("ambiente_id")

            If Not IsDBNull(.Rows(0)("identificador_manual_ticket")) Then Data.PreencherNumeroTicketManualmente = .Rows(0)("identificador_manual_ticket")
            If Not IsDBNull(.Rows(0)("reutilizar_numero")) Then Data.PermitirReutilizarNumeroIdentificador = .Rows(0)("reutilizar_numero")
            If Not IsDBNull(.Rows(0)("valor_reimpressao")) Then Data.ValorReimpressao = .Rows(0)("valor_reimpressao")

        End With

        ' Runs after the mapping above because it queries tickets using the ID just loaded.
        CarregarDadosUltimoTicketMovimentado(Data)

    End Sub

    ''' <summary>
    ''' Validates a record before insert or update and returns the first failing code. It trims Nome
    ''' back into the caller's record through ByRef.
    ''' </summary>
    Private Function Checa_Dados(ByRef DadosEstacao As stuESTACAO, ByVal estacaoId As Integer) As ResultadoGravacaoEstacao
        Dim con As IDBConnection
        ' The installed equipment count and the allowed count both come from the registration
        ' configuration.
        Dim CONFIGS As vhc.stuCONFIGS_REGISTRO = New Comum.RegistroSistema(minhaSESSAO).RetornaConfigsDLL(True)

        'this if prevents the installed base
        If estacaoId = 0 Then CONFIGS.SistemaNEquips += 1

        ' Example: NEquipamentos 5 and SistemaNEquips 5. A new station (ID 0) counts as 6, so
        ' LimiteEstacoesAtingido is returned. An edit stays at 5 and passes.
        If CONFIGS.SistemaNEquips > CONFIGS.NEquipamentos Then
            Return ResultadoGravacaoEstacao.LimiteEstacoesAtingido
        End If

        ' The name is trimmed before the emptiness check, so a name of only spaces becomes empty
        ' and is reported as NomeVazio.
        If Not String.IsNullOrEmpty(DadosEstacao.Nome) Then DadosEstacao.Nome = DadosEstacao.Nome.Trim

        'VERIFICAR NOME
        If (String.IsNullOrEmpty(DadosEstacao.Nome)) Then
            Return ResultadoGravacaoEstacao.NomeVazio
        End If

        con = Comum.modPUBLICO.Cria_Database(minhaSESSAO)

        ' Each text field is passed to AntiSQLIn in a fixed order, and a True result rejects that
        ' field with its own code. Later fields are checked only after earlier ones pass.
        If (con.AntiSQLIn(DadosEstacao.Nome)) Then
            Return ResultadoGravacaoEstacao.NomeCaracsInvalidos
        ElseIf (con.AntiSQLIn(DadosEstacao.Endereco)) Then
            Return ResultadoGravacaoEstacao.EnderecoCaracsInvalidos
        ElseIf (con.AntiSQLIn(DadosEstacao.Bairro)) Then
            Return ResultadoGravacaoEstacao.BairroCaracsInvalidos
        ElseIf (con.AntiSQLIn(DadosEstacao.Cidade)) Then
            Return ResultadoGravacaoEstacao.CidadeCaracsInvalidos
        ElseIf (con.AntiSQLIn(DadosEstacao.CEP)) Then
            Return ResultadoGravacaoEstacao.CepCaracsInvalidos
        ElseIf (con.AntiSQLIn(DadosEstacao.UF)) Then
            Return ResultadoGravacaoEstacao.UFCaracsInvalidos
        ElseIf (con.AntiSQLIn(DadosEstacao.Telefone)) Then
            Return ResultadoGravacaoEstacao.TelefoneCaracsInvalidos
        ElseIf (con.AntiSQLIn(DadosEstacao.Fax)) Then
            Return ResultadoGravacaoEstacao.FaxCaracsInvalidos
        ElseIf (con.AntiSQLIn(DadosEstacao.Obs)) Then
            Return ResultadoGravacaoEstacao.OBSCaracsInvalidos
        ElseIf (con.AntiSQLIn(DadosEstacao.Responsavel)) Then
            Return ResultadoGravacaoEstacao.ResponsavelCaracsInvalidos
        ElseIf (DadosEstacao.ControlaCaixa = False And DadosEstacao.PermiteSaida = False And DadosEstacao.PermiteEntrada = False And DadosEstacao.PermiteDescontos = False) Then
            Return ResultadoGravacaoEstacao.NenhumaOpcaoAtivada
        ElseIf minhaSESSAO.DadosUsuario.ID = 0 Then
            Return ResultadoGravacaoEstacao.UsuarioNaoEncontrado
        End If

        Return ResultadoGravacaoEstacao.OK

    End Function

End Class
