' Stores, edits, deletes and looks up event rows in the eventos_registros table, where each row
' may link to a process, a person, an identifier, equipment, a ticket and a station. Every public
' method opens its own connection from the session with Cria_Database, so the session and the
' no-log flag set in the constructor are the only state the calls share. Inserts and updates first
' pass through ChecarDados, then build the statement one field at a time and, unless logging is
' off, call GeraLog. Reads map a row back into stuREGISTRO through LoadData, and the duplicate
' checks count rows that match equipment, date and an hour given in seconds of the day.
Imports System.Text
Imports Galnelia.DBA
Imports Galnelia.Comum
Imports Galnelia.Comum.modPUBLICO

Public Class EventosRegistrosEstacionamento
    ''' <summary>
    ''' The session supplies the connection for every query, and its user ID must be nonzero before
    ''' any insert, update or delete goes ahead.
    ''' </summary>
    Private _minhaSESSAO As Comum.Sessao
    ''' <summary>
    ''' When True, IncluirRegistro, AlterarRegistro and ExcluirRegistro skip their GeraLog calls.
    ''' The write itself is unchanged.
    ''' </summary>
    Private _semGerarLog As Boolean

    Public Enum ResultadoExclusaoRegistro As Byte
        OK = 0
        RegistroNaoEncontrado = 1
        UsuarioNaoEncontrado = 2
    End Enum

    Public Enum ResultadoGravacaoRegistro As Byte
        OK = 0
        DataVazia = 1
        HoraVazia = 2
        DescricaoCaracsInvalidos = 3
        RegistroNaoEncontrado = 4
        UsuarioNaoEncontrado = 5
    End Enum

    ''' <summary>
    ''' Stored in the tipo column as a number. Filtrar_Todos shares the value 0, so a Tipo read back
    ''' from a row with tipo 0 cannot be told apart from it.
    ''' </summary>
    Public Enum TipoRegistro As Byte
        Registro = 0
        AcessoNegado = 1
        AcessoEntrada = 2
        AcessoSaida = 3
        TicketSituacao = 4
        ''' <summary>Acesso liberado à mão por um usuário.</summary>
        Usuario = 5
        ''' <summary>Filtro dos relatórios: todos os tipos (o valor do registro interno, que não se filtra).</summary>
        Filtrar_Todos = 0
    End Enum

    Public Structure stuREGISTRO
        Public ID As Integer
        Public Data As Date
        ''' <summary>
        ''' Time of day in seconds since midnight, as VerificarAcessoDuplicado compares it. For
        ''' example, 08:30:15 is 30615.
        ''' </summary>
        Public Hora As Integer
        Public ProcessoID As Integer
        Public Descricao As String
        Public Tipo As TipoRegistro
        Public PessoaID As Integer
        Public NIdentificador As String
        Public EquipamentoID As Integer
        Public TicketID As Integer
        Public EstacaoID As Integer
        ''' <summary>Observações do evento; eventos_registros não as grava, então vem vazio.</summary>
        Public Observacoes As String
    End Structure

    Public Sub New(ByRef SessaoAtual As Comum.Sessao, Optional SemLog As Boolean = False)
        _minhaSESSAO = SessaoAtual

        _semGerarLog = SemLog
    End Sub

    ''' <summary>
    ''' Validates, then inserts one row. It returns the first failing ResultadoGravacaoRegistro
    ''' without writing anything. Exceptions from the database layer reach the caller unchanged,
    ''' because the Catch only rethrows.
    ''' </summary>
    Public Function IncluirRegistro(ByVal dadosRegistro As stuREGISTRO) As ResultadoGravacaoRegistro
        Try
            Dim xDB As IDBConnection = Comum.modPUBLICO.Cria_Database(_minhaSESSAO)
            ' ChecarDados takes the structure ByRef, so the quote-escaped description it produces
            ' is the one written below.
            Dim retorno As ResultadoGravacaoRegistro = ChecarDados(dadosRegistro, xDB)
            If retorno <> ResultadoGravacaoRegistro.OK Then
                Return retorno
            End If

            xDB.Inicia_Insert("eventos_registros")
            xDB.Insere_Campo("data", dadosRegistro.Data, TiposCampos.CampoData)
            xDB.Insere_Campo("hora", dadosRegistro.Hora, TiposCampos.CampoNumerico)
            xDB.Insere_Campo("descricao", dadosRegistro.Descricao, TiposCampos.CampoTexto)
            xDB.Insere_Campo("tipo", CByte(dadosRegistro.Tipo), TiposCampos.CampoNumerico)
            ' negado is True only when the type is AcessoNegado. NegarAcesso sets it again later
            ' on rows already saved.
            xDB.Insere_Campo("negado", dadosRegistro.Tipo = TipoRegistro.AcessoNegado, TiposCampos.Logico)

            ' ProcessoID and PessoaID are written only when they are positive. The equipment,
            ' ticket and station IDs below are written for any nonzero value, negatives included.
            If dadosRegistro.ProcessoID > 0 Then
                xDB.Insere_Campo("processo_id", dadosRegistro.ProcessoID, TiposCampos.CampoNumerico)
            Else
                xDB.Insere_Campo("processo_id", DBNull.Value, TiposCampos.CampoNumerico)
            End If

            If dadosRegistro.PessoaID > 0 Then
                xDB.Insere_Campo("pessoa_id", dadosRegistro.PessoaID, TiposCampos.CampoNumerico)
            Else
                xDB.Insere_Campo("pessoa_id", Nothing, TiposCampos.CampoNumerico)
            End If

            ' A Nothing identifier is not equal to String.Empty under this comparison, so it also
            ' takes this branch.
            If dadosRegistro.NIdentificador = String.Empty Then
                xDB.Insere_Campo("n_identificador", Nothing, TiposCampos.CampoTexto)
            Else
                xDB.Insere_Campo("n_identificador", dadosRegistro.NIdentificador, TiposCampos.CampoTexto)
            End If

            If dadosRegistro.EquipamentoID <> 0 Then
                xDB.Insere_Campo("equipamento_id", dadosRegistro.EquipamentoID, TiposCampos.CampoNumerico)
            Else
                xDB.Insere_Campo("equipamento_id", Nothing, TiposCampos.CampoNumerico)
            End If

            If dadosRegistro.TicketID <> 0 Then
                xDB.Insere_Campo("ticket_id", dadosRegistro.TicketID, TiposCampos.CampoNumerico)
            Else
                xDB.Insere_Campo("ticket_id", Nothing, TiposCampos.CampoNumerico)
            End If

            If dadosRegistro.EstacaoID <> 0 Then
                xDB.Insere_Campo("estacao_id", dadosRegistro.EstacaoID, TiposCampos.CampoNumerico)
            Else
                xDB.Insere_Campo("estacao_id", Nothing, TiposCampos.CampoNumerico)
            End If

            xDB.Atualiza()

            If Not _semGerarLog Then
                GeraLog(_minhaSESSAO, 107, "PRO: " & dadosRegistro.ProcessoID & " DATA: " & dadosRegistro.Data & " HORA: " & dadosRegistro.Hora)
            End If

            Return retorno
        Catch ex As Exception
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Convenience insert for a plain Registro event. It splits the given date-time into the date
    ''' part and a time-of-day value, and leaves process, person, ticket and station at 0 so that
    ''' those columns are written as empty.
    ''' </summary>
    Public Function IncluirRegistro(matricula As String, descricao As String, data As Date, equipamento_id As Integer) As ResultadoGravacaoRegistro
        Dim dadosRegistro As New stuREGISTRO

        dadosRegistro.Descricao = descricao
        ' Keeps only the date part.
        dadosRegistro.Data = data.Date
        ' The time of day is turned into text first and then converted by Segundos into the stored
        ' hour.
        dadosRegistro.Hora = Segundos(data.ToString("HH:mm:ss"))
        dadosRegistro.ProcessoID = 0
        dadosRegistro.PessoaID = 0
        dadosRegistro.NIdentificador = matricula
        dadosRegistro.Tipo = TipoRegistro.Registro
        dadosRegistro.TicketID = 0
        dadosRegistro.EstacaoID = 0
        dadosRegistro.EquipamentoID = equipamento_id

        Return IncluirRegistro(dadosRegistro)
    End Function

    ''' <summary>
    ''' Validation runs before the existence check, so a session with no user reports
    ''' UsuarioNaoEncontrado even when the ID does not exist. The update leaves n_identificador and
    ''' negado as they are stored.
    ''' </summary>
    Public Function AlterarRegistro(ByVal registroID As Integer, ByVal dadosRegistro As stuREGISTRO) As ResultadoGravacaoRegistro
        Try
            Dim xDB As IDBConnection = Comum.modPUBLICO.Cria_Database(_minhaSESSAO)
            Dim retorno As ResultadoGravacaoRegistro = ChecarDados(dadosRegistro, xDB)
            If retorno <> ResultadoGravacaoRegistro.OK Then
                Return retorno
            End If

            ' The ID is an Integer, so concatenating it straight into the query can only produce a
            ' number.
            If Not xDB.TemRegistros("SELECT ID FROM eventos_registros WHERE ID = " & registroID, 0) Then
                retorno = ResultadoGravacaoRegistro.RegistroNaoEncontrado
            End If

            If retorno = ResultadoGravacaoRegistro.OK Then
                xDB.Inicia_Update("eventos_registros")
                xDB.Insere_Campo("data", dadosRegistro.Data, TiposCampos.CampoData)
                xDB.Insere_Campo("hora", dadosRegistro.Hora, TiposCampos.CampoNumerico)
                xDB.Insere_Campo("descricao", dadosRegistro.Descricao, TiposCampos.CampoTexto)
                xDB.Insere_Campo("tipo", CByte(dadosRegistro.Tipo), TiposCampos.CampoNumerico)

                If dadosRegistro.PessoaID > 0 Then
                    xDB.Insere_Campo("pessoa_id", dadosRegistro.PessoaID, TiposCampos.CampoNumerico)
                Else
                    xDB.Insere_Campo("pessoa_id", Nothing, TiposCampos.CampoNumerico)
                End If

                If dadosRegistro.ProcessoID > 0 Then
                    xDB.Insere_Campo("processo_id", dadosRegistro.ProcessoID, TiposCampos.CampoNumerico)
                Else
                    xDB.Insere_Campo("processo_id", DBNull.Value, TiposCampos.CampoNumerico)
                End If

                If dadosRegistro.EquipamentoID <> 0 Then
                    xDB.Insere_Campo("equipamento_id", dadosRegistro.EquipamentoID, TiposCampos.CampoNumerico)
                Else
                    xDB.Insere_Campo("equipamento_id", Nothing, TiposCampos.CampoNumerico)
                End If

                If dadosRegistro.TicketID <> 0 Then
                    xDB.Insere_Campo("ticket_id", dadosRegistro.TicketID, TiposCampos.CampoNumerico)
                Else
                    xDB.Insere_Campo("ticket_id", Nothing, TiposCampos.CampoNumerico)
                End If

                If dadosRegistro.EstacaoID <> 0 Then
                    xDB.Insere_Campo("estacao_id", dadosRegistro.EstacaoID, TiposCampos.CampoNumerico)
                Else
                    xDB.Insere_Campo("estacao_id", Nothing, TiposCampos.CampoNumerico)
                End If

                xDB.Insere_Where("id", registroID, TiposCampos.CampoNumerico, "=")
                xDB.Atualiza()

                If Not _semGerarLog Then
                    GeraLog(_minhaSESSAO, 108, "PRO: " & dadosRegistro.ProcessoID & " DATA: " & dadosRegistro.Data & " HORA: " & dadosRegistro.Hora)
                End If
            End If

            Return retorno
        Catch ex As Exception
            Throw
        End Try
    End Function

    ''' <summary>
    ''' The delete is only attempted when the session has a user. The row count that Atualiza
    ''' returns tells a missing ID apart from a successful delete.
    ''' </summary>
    Public Function ExcluirRegistro(ByVal registroID As Integer) As ResultadoExclusaoRegistro
        Try
            Dim xDB As IDBConnection = Comum.modPUBLICO.Cria_Database(_minhaSESSAO)

            If _minhaSESSAO.DadosUsuario.ID = 0 Then
                Return ResultadoExclusaoRegistro.UsuarioNaoEncontrado
            End If

            xDB.Inicia_Delete("eventos_registros")
            xDB.Insere_Where("id", registroID, TiposCampos.CampoNumerico, "=")

            If xDB.Atualiza = 0 Then
                Return ResultadoExclusaoRegistro.RegistroNaoEncontrado
            End If

            If Not _semGerarLog Then
                GeraLog(_minhaSESSAO, 109, "ID " & registroID)
            End If

            Return ResultadoExclusaoRegistro.OK
        Catch ex As Exception
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Fills DadosRegistro from the row with this ID and returns True. It returns False and leaves
    ''' the structure untouched when no row matches.
    ''' </summary>
    Public Function LocalizarRegistro(ByVal RegistroID As Integer, ByRef DadosRegistro As stuREGISTRO) As Boolean
        Try
            Dim xDT As DataTable

            xDT = Comum.modPUBLICO.Cria_Database(_minhaSESSAO).RetornaTabela("SELECT * FROM eventos_registros WHERE ID = " & RegistroID, 0)

            ' A nonzero Integer count converts to True, so any row found takes this branch.
            If xDT.Rows.Count Then
                LoadData(xDT, DadosRegistro)

                xDT.Dispose()

                Return True
            Else
                Return False
            End If

        Catch ex As Exception
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Marks the newest row of the given equipment, the one with the highest id, as a denied
    ''' access. Only EquipamentoID and Descricao are read from acesso. Because the structure is
    ''' passed ByVal, the caller's copy keeps its original Tipo. It returns False only when that
    ''' equipment has no rows.
    ''' </summary>
    Public Function NegarAcesso(acesso As stuREGISTRO) As Boolean

        Dim xDB As IDBConnection = Comum.modPUBLICO.Cria_Database(_minhaSESSAO)
        Dim dt As DataTable = xDB.RetornaTabela("select id, descricao, tipo from eventos_registros where equipamento_id = " & acesso.EquipamentoID & " order by id desc", 1)

        If dt.Rows.Count = 0 Then
            Return False
        End If

        ' A blank incoming description keeps the stored one, so the update below rewrites it
        ' unchanged instead of clearing it.
        If acesso.Descricao = "" AndAlso Not IsDBNull(dt.Rows(0)("descricao")) Then
            acesso.Descricao = CStr(dt.Rows(0)("descricao"))
        End If

        acesso.Tipo = TipoRegistro.AcessoNegado

        xDB.Inicia_Update("eventos_registros")
        xDB.Insere_Campo("descricao", acesso.Descricao, TiposCampos.CampoTexto)
        xDB.Insere_Campo("tipo", CInt(acesso.Tipo), TiposCampos.CampoNumerico)
        xDB.Insere_Campo("negado", True, TiposCampos.Logico)
        xDB.Insere_Where("id", CInt(dt.Rows(0)("id")), TiposCampos.CampoNumerico, "=")
        xDB.Atualiza()

        Return True
    End Function

    ''' <summary>
    ''' Reports whether a row with exactly the same date, hour in seconds and equipment already
    ''' exists. Person and identifier are not compared.
    ''' </summary>
    Public Function EhRegistroDuplicado(dadosOffline As stuDADOSOFFLINE) As Boolean
        Try
            Dim xDB As IDBConnection = Comum.modPUBLICO.Cria_Database(_minhaSESSAO)
            Dim sSQL As New StringBuilder
            sSQL.Append("select id from ")
            sSQL.Append(" eventos_registros")
            sSQL.Append(" where data = ")
            sSQL.Append(xDB.DataSQL(dadosOffline.Data))
            sSQL.Append(" and  hora = ")
            sSQL.Append(Comum.modPUBLICO.Segundos(dadosOffline.Hora))
            sSQL.Append(" and equipamento_id = ")
            sSQL.Append(dadosOffline.EquipamentoID)
            Using dt As DataTable = xDB.RetornaTabela(sSQL.ToString, 0)
                Return dt.Rows.Count > 0
            End Using
        Catch ex As Exception
            Throw
        End Try
    End Function

    ''' <summary>
    ''' The stored hour is already in seconds, so it is only turned into the text form that
    ''' VerificarAcessoDuplicado expects.
    ''' </summary>
    Public Function EhAcessoDuplicado(estruturaRegistro As stuREGISTRO, tempoTolerancia As Integer) As Boolean
        Dim hora = CStr(estruturaRegistro.Hora)
        Return VerificarAcessoDuplicado(estruturaRegistro.EquipamentoID, estruturaRegistro.NIdentificador, estruturaRegistro.Data, hora, estruturaRegistro.PessoaID, tempoTolerancia)
    End Function

    Public Function EhAcessoDuplicado(equipamentoId As Integer, matricula As String, dataHora As Date, pessoaId As Integer, tempoTolerancia As Integer) As Boolean
        Dim data = dataHora.Date
        ' Fix drops fractional seconds. For example, 14:05:09.7 becomes 50709.
        Dim hora = CStr(Fix(dataHora.TimeOfDay.TotalSeconds))
        Return VerificarAcessoDuplicado(equipamentoId, matricula, data, hora, pessoaId, tempoTolerancia)
    End Function

    ''' <summary>
    ''' Reads only the first row of the table. Null columns become 0 or an empty string, so the
    ''' structure follows the same zero means none convention the write methods use.
    ''' </summary>
    Private Sub LoadData(ByRef xDT As DataTable, ByRef Data As stuREGISTRO)
        With xDT
            Data.ID = .Rows(0)("id")

            Data.Data = .Rows(0)("data")

            Data.Hora = .Rows(0)("hora")

            If .Rows(0)("processo_id") IsNot DBNull.Value Then
                Data.ProcessoID = .Rows(0)("processo_id")
            Else
                Data.ProcessoID = 0
            End If

            ' Only values 0 to 4 are mapped. Any other stored value, 5 included, leaves Data.Tipo
            ' at whatever the caller's structure already held.
            Select Case CInt(.Rows(0)("tipo"))
                Case 0
                    Data.Tipo = TipoRegistro.Registro
                Case 1
                    Data.Tipo = TipoRegistro.AcessoNegado
                Case 2
                    Data.Tipo = TipoRegistro.AcessoEntrada
                Case 3
                    Data.Tipo = TipoRegistro.AcessoSaida
                Case 4
                    Data.Tipo = TipoRegistro.TicketSituacao
            End Select

            If IsDBNull(.Rows(0)("descricao")) Then
                Data.Descricao = ""
            Else
                Data.Descricao = .Rows(0)("descricao")
            End If

            If Not IsDBNull(.Rows(0)("pessoa_id")) Then
                Data.PessoaID = CInt(.Rows(0)("pessoa_id"))
            Else
                Data.PessoaID = 0
            End If

            If Not .Rows(0)("n_identificador") Is DBNull.Value Then
                Data.NIdentificador = .Rows(0)("n_identificador")
            Else
                Data.NIdentificador = ""
            End If

            If Not .Rows(0)("equipamento_id") Is DBNull.Value Then
                Data.EquipamentoID = CInt(.Rows(0)("equipamento_id"))
            Else
                Data.EquipamentoID = 0
            End If

            If Not .Rows(0)("ticket_id") Is DBNull.Value Then
                Data.TicketID = CInt(.Rows(0)("ticket_id"))
            Else
                Data.TicketID = 0
            End If

            If Not .Rows(0)("estacao_id") Is DBNull.Value Then
                Data.EstacaoID = CInt(.Rows(0)("estacao_id"))
            Else
                Data.EstacaoID = 0
            End If
        End With
    End Sub

    ''' <summary>
    ''' Checks run in a fixed order: date, hour, quote escaping, then the session user. A failure on
    ''' date or hour returns before the description is escaped.
    ''' </summary>
    Private Function ChecarDados(ByRef DadosRegistro As stuREGISTRO, ByRef xDB As IDBConnection) As ResultadoGravacaoRegistro
        ' CDate(Nothing) is the default Date value, so only a Data that was never set is rejected.
        If DadosRegistro.Data = CDate(Nothing) Then
            Return ResultadoGravacaoRegistro.DataVazia
        ElseIf DadosRegistro.Hora < 0 Then
            Return ResultadoGravacaoRegistro.HoraVazia
        End If

        DadosRegistro.Descricao = xDB.CorrigeAspasSQL(DadosRegistro.Descricao)

        If _minhaSESSAO.DadosUsuario.ID = 0 Then
            Return ResultadoGravacaoRegistro.UsuarioNaoEncontrado
        End If

        Return ResultadoGravacaoRegistro.OK
    End Function

    ''' <summary>
    ''' Looks for an earlier row from the same equipment on the same date whose hour lies in the
    ''' inclusive window from hora minus tolerancia up to hora. The identifier and person filters
    ''' are added only when they are given.
    ''' </summary>
    Private Function VerificarAcessoDuplicado(equipamentoId As Integer, matricula As String, data As Date, hora As String, pessoaId As Integer, tolerancia As Integer) As Boolean
        Dim xDB As IDBConnection = Comum.modPUBLICO.Cria_Database(_minhaSESSAO)
        Dim sSQL As New StringBuilder
        ' For example, with hora 50709 and tolerancia 120 the window is 50589 to 50709. Near
        ' midnight the lower bound can go negative, but the date filter still limits the search to
        ' the same day.
        Dim horaTolerancia = CInt(hora) - tolerancia
        sSQL.Append("select id from ")
        sSQL.Append(" eventos_registros ")
        sSQL.Append(" where equipamento_id = ")
        sSQL.Append(equipamentoId)
        sSQL.Append(" and data = ")
        sSQL.Append(xDB.DataSQL(data))
        sSQL.Append(" and  hora between ")
        sSQL.Append(horaTolerancia)
        sSQL.Append("  and ")
        sSQL.Append(hora)
        ' The identifier is the only text in the query, so it is escaped and quoted. A blank or
        ' whitespace-only identifier removes the filter altogether rather than matching empty
        ' values.
        If Not String.IsNullOrWhiteSpace(matricula) Then
            sSQL.Append(" and n_identificador = '")
            sSQL.Append(xDB.CorrigeAspasSQL(matricula))
            sSQL.Append("'")
        End If
        ' Person IDs of zero or below are treated as no person, the same as in the insert methods.
        If pessoaId > 0 Then
            sSQL.Append(" and pessoa_id = ")
            sSQL.Append(pessoaId)
        End If
        Using dt As DataTable = xDB.RetornaTabela(sSQL.ToString, 0)
            Return dt.Rows.Count > 0
        End Using
    End Function
End Class
