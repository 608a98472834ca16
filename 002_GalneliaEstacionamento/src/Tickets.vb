''' <summary>
''' Keeps parking tickets in the tickets table through their life cycle. Entry inserts an open row,
''' payment and exit update it, and the full insert, update, cancel, reactivate and delete methods
''' make other changes. Each method opens its own connection through Cria_Database. On SQL Server,
''' PostgreSQL, DB2 and Oracle, entry, payment, exit and number writes call stored procedures; other
''' databases get a generic statement built field by field. Most writes are checked by Checa_Dados,
''' logged unless SemLog was set, and recorded as an event by GravaEventoTicket, while entry and
''' exit move the occupancy count of the ticket's area.
''' </summary>
Public Class Tickets

    ''' <summary>
    ''' Session shared by every call: it supplies the database type, the current user ID,
    ''' configuration, translations and the connection factory argument.
    ''' </summary>
    Private minhaSESSAO As Galnelia.Comum.Sessao
    ''' <summary>
    ''' When True, every GeraLog call in this class is skipped; events, cash entries and error
    ''' logging still happen.
    ''' </summary>
    Private mSEMGERALOG As Boolean

    ''' <summary>
    ''' The session is stored as received and used by each later call, so its user and database type
    ''' at call time decide how tickets are written.
    ''' </summary>
    Sub New(ByRef SessaoAtual As Comum.Sessao, Optional ByVal SemLog As Boolean = False)
        minhaSESSAO = SessaoAtual
        mSEMGERALOG = SemLog
    End Sub

    ''' <summary>
    ''' Payment methods; the numeric value is what goes into the tipo_pagamento column, and LoadData
    ''' converts it back through CByte. The Description attributes carry Portuguese display text.
    ''' </summary>
    Public Enum TipoPagamento As Byte
        <ComponentModel.Description("Dinheiro")> Dinheiro = 0
        <ComponentModel.Description("Cheque")> Cheque = 1
        <ComponentModel.Description("Cartão de Crédito")> CartaoCredito = 2
        <ComponentModel.Description("Cartão de Débito")> CartaoDebito = 3
        <ComponentModel.Description("Transferência Bancária")> TransferenciaBancaria = 4
        <ComponentModel.Description("Outro")> Outro = 5
        <ComponentModel.Description("Convênio")> Convenio = 6
    End Enum

    ''' <summary>
    ''' Convenience overload that always updates the area occupancy, by passing alterarAmbiente as
    ''' True.
    ''' </summary>
    Public Function CriarTicketEntrada(ByVal equipamentoID As Integer, ByVal nIdentificador As String, ByVal tipoVeiculoId As Integer) As Tickets.stuTICKET
        Return CriarTicketEntrada(equipamentoID, nIdentificador, tipoVeiculoId, True)
    End Function

    ''' <summary>
    ''' Creates an open ticket stamped with the current time and user, finds the new row's ID, then
    ''' gives it a number, records the entry event and, if asked, adds one to the area count. Only
    ''' the entry equipment is set, never the entry station, so the area comes from the equipment.
    ''' Any exception is rethrown to the caller.
    ''' </summary>
    Public Function CriarTicketEntrada(ByVal equipamentoID As Integer, ByVal nIdentificador As String, ByVal tipoVeiculoId As Integer, ByVal alterarAmbiente As Boolean) As Tickets.stuTICKET
        Dim dadosTicket As New stuTICKET
        Try
            Dim xDB As Galnelia.DBA.IDBConnection
            Dim objDt As DataTable

            ' A new connection object per call; the insert and the ID query below share it.
            xDB = Galnelia.Comum.modPUBLICO.Cria_Database(minhaSESSAO)

            'Gravação
            With dadosTicket
                ' The entry time comes from the local clock of the machine running this code, not
                ' from the database server.
                .EntradaDataHora = Now
                .EntradaEquipamentoID = equipamentoID
                .EntradaUsuarioID = minhaSESSAO.DadosUsuario.ID
                .EntradaConfirmado = True
                .Estado = TipoEstadoTicket.Aberto
                .TipoVeiculoID = tipoVeiculoId

                ' Database families with the spo_ticket_entrada procedure take the procedure path;
                ' every other database gets a plain insert with the same columns under their own
                ' names.
                If ((minhaSESSAO.TipoBancoDeDados = Comum.TiposBancoDeDados.SqlServer) _
                    Or (minhaSESSAO.TipoBancoDeDados = Comum.TiposBancoDeDados.PostgreSQL) _
                    Or (minhaSESSAO.TipoBancoDeDados = Comum.TiposBancoDeDados.DB2) _
                    Or (minhaSESSAO.TipoBancoDeDados = Comum.TiposBancoDeDados.Oracle)) Then
                    xDB.Inicia_StoredProcedure("spo_ticket_entrada")
                    xDB.Insere_Parametro("@Vestado", CInt(.Estado), DBA.TiposCampos.Inteiro)
                    xDB.Insere_Parametro("@Ventrada_data_hora", .EntradaDataHora, DBA.TiposCampos.DataHora)
                    ' A zero ID means "none" and is written as NULL. For example, equipamentoID 0
                    ' leaves entrada_equip_id NULL, which the ID lookup below relies on.
                    If .EntradaEquipamentoID = 0 Then
                        xDB.Insere_Parametro("@Ventrada_equip_id", DBNull.Value, DBA.TiposCampos.Inteiro)
                    Else
                        xDB.Insere_Parametro("@Ventrada_equip_id", .EntradaEquipamentoID, DBA.TiposCampos.Inteiro)
                    End If
                    If .EntradaUsuarioID = 0 Then
                        xDB.Insere_Parametro("@Ventrada_usuario_id", DBNull.Value, DBA.TiposCampos.Inteiro)
                    Else
                        xDB.Insere_Parametro("@Ventrada_usuario_id", .EntradaUsuarioID, DBA.TiposCampos.Inteiro)
                    End If
                    xDB.Insere_Parametro("@Ventrada_confirmado", .EntradaConfirmado, DBA.TiposCampos.Logico)
                    If .TipoVeiculoID = 0 Then
                        xDB.Insere_Parametro("@Vtipo_veiculo_id", DBNull.Value, DBA.TiposCampos.Inteiro)
                    Else
                        xDB.Insere_Parametro("@Vtipo_veiculo_id", .TipoVeiculoID, DBA.TiposCampos.Inteiro)
                    End If
                Else
                    xDB.Inicia_Insert("tickets")
                    xDB.Insere_Campo("estado", CInt(.Estado), DBA.TiposCampos.Inteiro)
                    xDB.Insere_Campo("entrada_data_hora", .EntradaDataHora, DBA.TiposCampos.DataHora)
                    If .EntradaEquipamentoID = 0 Then
                        xDB.Insere_Campo("entrada_equip_id", DBNull.Value, DBA.TiposCampos.Inteiro)
                    Else
                        xDB.Insere_Campo("entrada_equip_id", .EntradaEquipamentoID, DBA.TiposCampos.Inteiro)
                    End If
                    If .EntradaUsuarioID = 0 Then
                        xDB.Insere_Campo("entrada_usuario_id", DBNull.Value, DBA.TiposCampos.Inteiro)
                    Else
                        xDB.Insere_Campo("entrada_usuario_id", .EntradaUsuarioID, DBA.TiposCampos.Inteiro)
                    End If
                    xDB.Insere_Campo("entrada_confirmado", .EntradaConfirmado, DBA.TiposCampos.Logico)
                    If .TipoVeiculoID = 0 Then
                        xDB.Insere_Campo("tipo_veiculo_id", DBNull.Value, DBA.TiposCampos.Inteiro)
                    Else
                        xDB.Insere_Campo("tipo_veiculo_id", .TipoVeiculoID, DBA.TiposCampos.Inteiro)
                    End If
                End If
                ' Runs the statement prepared above, either the procedure call or the insert.
                xDB.Atualiza()

                ' The new ID is taken as the highest ID for the same entry equipment. With no
                ' equipment it is the highest ID among tickets with no entry equipment, since
                ' that column was written as NULL above.
                If .EntradaEquipamentoID <> 0 Then
                    xDB.PreparaSelectComando("SELECT ID FROM tickets WHERE entrada_equip_id = @equip_id order by id desc", 1)
                    xDB.Insere_Parametro("@equip_id", .EntradaEquipamentoID, DBA.TiposCampos.Inteiro)
                Else
                    xDB.PreparaSelectComando("SELECT ID FROM tickets WHERE entrada_equip_id IS NULL order by id desc", 1)
                End If
                objDt = xDB.RetornaSelectComando()
                If objDt.Rows.Count <> 0 Then
                    .ID = CInt(objDt.Rows(0).Item(0))
                End If
                objDt.Dispose()
            End With

            ' Log entry 71 is shared with IncluirTicket and records the new ID.
            If Not mSEMGERALOG Then
                Galnelia.Comum.modPUBLICO.GeraLog(minhaSESSAO, 71, "ID: " & dadosTicket.ID)
            End If

            ' Gera e grava o número identificador
            If String.IsNullOrEmpty(nIdentificador) Then
                dadosTicket.NIdentificador = Me.CriaNIdentificador(dadosTicket.ID)
            Else
                dadosTicket.NIdentificador = nIdentificador.Trim()
            End If
            ' Stores the number on the ticket row and on any event rows that already exist for
            ' this ticket.
            Me.AtualizaNIdentificador(dadosTicket.ID, dadosTicket.NIdentificador)

            ' The number is written before the event, so the entry event carries it.
            GravaEventoTicket(dadosTicket)

            ' When no equipment was given, BuscarAmbienteId finds no area and returns 0, so no
            ' count changes even with alterarAmbiente True.
            If alterarAmbiente Then
                Dim ambienteId As Integer = Me.BuscarAmbienteId(dadosTicket)
                If ambienteId > 0 Then
                    Me.IncrementarQuantidadeAtualAmbiente(ambienteId)
                End If
            End If
        Catch ex As Exception
            ' A bare Throw rethrows the same exception with its original stack trace.
            Throw
        End Try

        Return dadosTicket
    End Function

    ''' <summary>
    ''' Outcomes returned by the save methods; every value except OK means nothing was written by
    ''' the main statement.
    ''' </summary>
    Public Enum ResultadoGravacaoTicket As Byte
        OK = 0
        TarifaUsadaCaracsInvalidos = 1
        NIdentificadorCaracsInvalidos = 2
        RegistroNaoEncontrado = 3
        UsuarioNaoEncontrado = 4
        HouveUmErro = 5
        ConvenioJustificativaCaracsInvalidos = 6
        ConvenioJustificativaObrigatorio = 7
        AmbienteAtingiuLotacaoMaxima = 8
        NIdentificadorJaExistente = 9
        NIdentificadorObrigatorio = 10
    End Enum

    ''' <summary>
    ''' Records payment on an existing ticket. It marks the ticket Pago with the payment data,
    ''' writes a Venda cash entry linked to the ticket, and records the payment event. Unlike entry,
    ''' all exceptions are logged with GravaErro and reported as HouveUmErro instead of being
    ''' rethrown. Validation failures return before any write.
    ''' </summary>
    Public Function SalvarPagamentoTicket(ByVal TicketID As Integer,
                                          ByVal EquipamentoID As Integer,
                                          ByVal EstacaoID As Integer,
                                          ByVal Valor As Double,
                                          ByVal TarifaUsada As String,
                                          ByVal convenioId As Integer,
                                          ByVal convenioJustificativa As String,
                                          ByVal valorDinheiro As Double,
                                          ByVal tipoPagamento As Tickets.TipoPagamento,
                                          ByVal obs As String,
                                          ByVal dataPagto As Date,
                                          ByVal cnpjCpfCliente As String) As ResultadoGravacaoTicket
        Dim defDados As New stuTICKET
        Dim CA As New Caixas(minhaSESSAO)
        Dim Caixa As New Caixas.stuCAIXA

        Try
            Dim xDB As Galnelia.DBA.IDBConnection
            xDB = Galnelia.Comum.modPUBLICO.Cria_Database(minhaSESSAO)

            'Gravação
            With defDados
                .PagtoDataHora = dataPagto
                .PagtoEquipamentoID = EquipamentoID
                .PagtoEstacaoID = EstacaoID
                .PagtoUsuarioID = minhaSESSAO.DadosUsuario.ID
                .PagtoValor = Valor
                .PagtoTarifaUsada = TarifaUsada
                .Estado = TipoEstadoTicket.Pago
                .ID = TicketID
                .ConvenioID = convenioId
                .ConvenioJustificativa = convenioJustificativa
                .PagtoCpfCnpjCliente = cnpjCpfCliente
                .Observacoes = obs
                .TipoPagamento = tipoPagamento
                .Dinheiro = valorDinheiro
            End With

            ' The structure passed here has no number and no entry station. Checa_Dados therefore
            ' takes its empty-number branch and skips the duplicate search. It still checks the
            ' tariff text, the session user and, when an agreement is given, the justification.
            Dim resultadoConsistencia = Checa_Dados(defDados, xDB, False)
            If resultadoConsistencia <> ResultadoGravacaoTicket.OK Then
                Return resultadoConsistencia
            End If

            With defDados

                ' The procedure call passes the ticket ID as @Vid; the generic path instead
                ' filters the update with a WHERE on id.
                If ((minhaSESSAO.TipoBancoDeDados = Comum.TiposBancoDeDados.SqlServer) _
                    Or (minhaSESSAO.TipoBancoDeDados = Comum.TiposBancoDeDados.PostgreSQL) _
                    Or (minhaSESSAO.TipoBancoDeDados = Comum.TiposBancoDeDados.DB2) _
                    Or (minhaSESSAO.TipoBancoDeDados = Comum.TiposBancoDeDados.Oracle)) Then
                    xDB.Inicia_StoredProcedure("spo_ticket_pagto")
                    xDB.Insere_Parametro("@Vid", TicketID, DBA.TiposCampos.Inteiro)
                    xDB.Insere_Parametro("@Vestado", CInt(.Estado), DBA.TiposCampos.Inteiro)
                    xDB.Insere_Parametro("@Vpagto_data_hora", .PagtoDataHora, DBA.TiposCampos.DataHora)
                    If .PagtoEquipamentoID = 0 Then
                        xDB.Insere_Parametro("@Vpagto_equip_id", DBNull.Value, DBA.TiposCampos.Inteiro)
                    Else
                        xDB.Insere_Parametro("@Vpagto_equip_id", .PagtoEquipamentoID, DBA.TiposCampos.Inteiro)
                    End If
                    If .PagtoEstacaoID = 0 Then
                        xDB.Insere_Parametro("@Vpagto_estacao_id", DBNull.Value, DBA.TiposCampos.Inteiro)
                    Else
                        xDB.Insere_Parametro("@Vpagto_estacao_id", .PagtoEstacaoID, DBA.TiposCampos.Inteiro)
                    End If
                    If .PagtoUsuarioID = 0 Then
                        xDB.Insere_Parametro("@Vpagto_usuario_id", DBNull.Value, DBA.TiposCampos.Inteiro)
                    Else
                        xDB.Insere_Parametro("@Vpagto_usuario_id", .PagtoUsuarioID, DBA.TiposCampos.Inteiro)
                    End If
                    xDB.Insere_Parametro("@Vpagto_valor", .PagtoValor, DBA.TiposCampos.Monetario)
                    xDB.Insere_Parametro("@Vpagto_tarifa_usada", .PagtoTarifaUsada, DBA.TiposCampos.Texto)
                    If convenioId = 0 Then
                        xDB.Insere_Parametro("@Vconvenio_id", DBNull.Value, DBA.TiposCampos.Inteiro)
                    Else
                        xDB.Insere_Parametro("@Vconvenio_id", .ConvenioID, DBA.TiposCampos.Inteiro)
                    End If
                    If String.IsNullOrEmpty(convenioJustificativa) Then
                        xDB.Insere_Parametro("@Vconvenio_justificativa", DBNull.Value, DBA.TiposCampos.Texto)
                    Else
                        xDB.Insere_Parametro("@Vconvenio_justificativa", .ConvenioJustificativa, DBA.TiposCampos.Texto)
                    End If
                    xDB.Insere_Parametro("@Vtipo_pagamento", CByte(.TipoPagamento), DBA.TiposCampos.Monetario)
                    ' A cash amount of exactly 0 is stored as NULL; any other value, including a
                    ' negative one, is written as given.
                    If .Dinheiro = 0 Then
                        xDB.Insere_Parametro("@Vvalor_dinheiro", DBNull.Value, DBA.TiposCampos.Monetario)
                    Else
                        xDB.Insere_Parametro("@Vvalor_dinheiro", .Dinheiro, DBA.TiposCampos.Monetario)
                    End If
                    If String.IsNullOrEmpty(.Observacoes) Then
                        xDB.Insere_Parametro("@Vobs", DBNull.Value, DBA.TiposCampos.Texto)
                    Else
                        xDB.Insere_Parametro("@Vobs", .Observacoes, DBA.TiposCampos.Texto)
                    End If
                    If String.IsNullOrEmpty(.PagtoCpfCnpjCliente) Then
                        xDB.Insere_Parametro("@Vcpf_cnpj_cliente", DBNull.Value, DBA.TiposCampos.Texto)
                    Else
                        xDB.Insere_Parametro("@Vcpf_cnpj_cliente", .PagtoCpfCnpjCliente, DBA.TiposCampos.Texto)
                    End If
                Else
                    xDB.Inicia_Update("tickets")
                    xDB.Insere_Campo("estado", CInt(.Estado), DBA.TiposCampos.Inteiro)
                    xDB.Insere_Campo("pagto_data_hora", .PagtoDataHora, DBA.TiposCampos.DataHora)
                    If .PagtoEquipamentoID = 0 Then
                        xDB.Insere_Campo("pagto_equip_id", DBNull.Value, DBA.TiposCampos.Inteiro)
                    Else
                        xDB.Insere_Campo("pagto_equip_id", .PagtoEquipamentoID, DBA.TiposCampos.Inteiro)
                    End If
                    If .PagtoEstacaoID = 0 Then
                        xDB.Insere_Campo("pagto_estacao_id", DBNull.Value, DBA.TiposCampos.Inteiro)
                    Else
                        xDB.Insere_Campo("pagto_estacao_id", .PagtoEstacaoID, DBA.TiposCampos.Inteiro)
                    End If
                    If .PagtoUsuarioID = 0 Then
                        xDB.Insere_Campo("pagto_usuario_id", DBNull.Value, DBA.TiposCampos.Inteiro)
                    Else
                        xDB.Insere_Campo("pagto_usuario_id", .PagtoUsuarioID, DBA.TiposCampos.Inteiro)
                    End If
                    xDB.Insere_Campo("pagto_valor", .PagtoValor, DBA.TiposCampos.Monetario)
                    xDB.Insere_Campo("pagto_tarifa_usada", .PagtoTarifaUsada, DBA.TiposCampos.Texto)
                    If .ConvenioID = 0 Then
                        xDB.Insere_Campo("convenio_id", DBNull.Value, DBA.TiposCampos.Inteiro)
                    Else
                        xDB.Insere_Campo("convenio_id", .ConvenioID, DBA.TiposCampos.Inteiro)
                    End If
                    If String.IsNullOrEmpty(.ConvenioJustificativa) Then
                        xDB.Insere_Campo("convenio_justificativa", DBNull.Value, DBA.TiposCampos.Texto)
                    Else
                        xDB.Insere_Campo("convenio_justificativa", .ConvenioJustificativa, DBA.TiposCampos.Texto)
                    End If
                    xDB.Insere_Campo("tipo_pagamento", CByte(.TipoPagamento), DBA.TiposCampos.Monetario)
                    If .Dinheiro = 0 Then
                        xDB.Insere_Campo("valor_dinheiro", DBNull.Value, DBA.TiposCampos.Monetario)
                    Else
                        xDB.Insere_Campo("valor_dinheiro", .Dinheiro, DBA.TiposCampos.Monetario)
                    End If
                    If String.IsNullOrEmpty(.Observacoes) Then
                        xDB.Insere_Campo("obs", DBNull.Value, DBA.TiposCampos.Texto)
                    Else
                        xDB.Insere_Campo("obs", .Observacoes, DBA.TiposCampos.Texto)
                    End If
                    If String.IsNullOrEmpty(.PagtoCpfCnpjCliente) Then
                        xDB.Insere_Campo("cpf_cnpj_cliente", DBNull.Value, DBA.TiposCampos.Texto)
                    Else
                        xDB.Insere_Campo("cpf_cnpj_cliente", .PagtoCpfCnpjCliente, DBA.TiposCampos.Texto)
                    End If
                    xDB.Insere_Where("id", TicketID, DBA.TiposCampos.Inteiro, "=")
                End If
                ' Applies the payment to the ticket row before the cash entry is created.
                xDB.Atualiza()

                ' The payment call did not receive the ticket number, so it is read back from the
                ' row for the event written below.
                .NIdentificador = Me.RetornaNIdentificadorTicket(TicketID)

            End With

            ' Log code 72 is shared by payment, exit, alteration and reprint.
            If Not mSEMGERALOG Then
                Galnelia.Comum.modPUBLICO.GeraLog(minhaSESSAO, 72, "ID: " & defDados.ID)
            End If

            ' The cash entry copies the payment time, amount, equipment, station and user, and
            ' points back to the ticket.
            With Caixa
                .DataHora = defDados.PagtoDataHora
                .Valor = defDados.PagtoValor
                .TipoOrigem = Caixas.TiposDeOrigemCaixas.Venda
                .EquipamentoID = defDados.PagtoEquipamentoID
                .EstacaoID = defDados.PagtoEstacaoID
                .TicketID = defDados.ID
                .UsuarioID = defDados.PagtoUsuarioID

                ' Observation is only filled for the revalidation fee. The match is an exact,
                ' case-sensitive comparison with the translated phrase, so PagtoTarifaUsada must
                ' hold the text in the session's language.
                Dim revalidacao As String = minhaSESSAO.TraduzPalavra("Multa Revalidação de Ticket")
                If defDados.PagtoTarifaUsada.Equals(revalidacao) Then
                    .OBS = defDados.PagtoTarifaUsada
                End If

            End With
            ' Caixas is built with the same session, so the cash entry uses the same database
            ' settings as the ticket update.
            CA.IncluirCaixa(Caixa)

            Me.GravaEventoTicket(defDados)

        Catch ex As Exception
            ' The exception is logged through the session and turned into a result code, so
            ' callers get HouveUmErro instead of an exception.
            Galnelia.Comum.modPUBLICO.GravaErro(minhaSESSAO, ex)
            Return ResultadoGravacaoTicket.HouveUmErro
        End Try

        Return ResultadoGravacaoTicket.OK
    End Function

    ''' <summary>
    ''' Closes a ticket at the exit. It marks the ticket Concluido with the current time, exit
    ''' equipment, station and user, records the exit event, and takes one off the area count. The
    ''' same validation and error handling as payment apply: failures return a code, exceptions
    ''' become HouveUmErro.
    ''' </summary>
    Public Function SalvarSaidaTicket(ByVal TicketID As Integer, _
                                      ByVal EquipamentoID As Integer, _
                                      ByVal EstacaoID As Integer) As ResultadoGravacaoTicket
        Dim DadosTicket As New stuTICKET

        Try
            Dim xDB As Galnelia.DBA.IDBConnection
            xDB = Galnelia.Comum.modPUBLICO.Cria_Database(minhaSESSAO)

            'Gravação
            With DadosTicket
                ' Exit time is the local clock at the moment of the call.
                .SaidaDataHora = Now
                .SaidaEquipamentoID = EquipamentoID
                .SaidaEstacaoID = EstacaoID
                .SaidaUsuarioID = minhaSESSAO.DadosUsuario.ID
                .Estado = TipoEstadoTicket.Concluido
                .SaidaConfirmado = True
                .ID = TicketID
            End With

            'Checar os dados
            Dim resultadoConsistencia = Checa_Dados(DadosTicket, xDB, False)
            ' Any validation failure returns before the database is touched, so the ticket stays
            ' in its previous state.
            If resultadoConsistencia <> ResultadoGravacaoTicket.OK Then
                Return resultadoConsistencia
            End If

            With DadosTicket

                If ((minhaSESSAO.TipoBancoDeDados = Comum.TiposBancoDeDados.SqlServer) _
                    Or (minhaSESSAO.TipoBancoDeDados = Comum.TiposBancoDeDados.PostgreSQL) _
                    Or (minhaSESSAO.TipoBancoDeDados = Comum.TiposBancoDeDados.DB2) _
                    Or (minhaSESSAO.TipoBancoDeDados = Comum.TiposBancoDeDados.Oracle)) Then

                    ' Procedure path for the server databases; the else branch writes the same
                    ' columns with an update filtered by id.
                    xDB.Inicia_StoredProcedure("spo_ticket_saida")
                    xDB.Insere_Parametro("@Vid", TicketID, DBA.TiposCampos.Inteiro)
                    xDB.Insere_Parametro("@Vestado", CInt(.Estado), DBA.TiposCampos.Inteiro)
                    xDB.Insere_Parametro("@Vsaida_data_hora", .SaidaDataHora, DBA.TiposCampos.DataHora)

                    If .SaidaEquipamentoID = 0 Then
                        xDB.Insere_Parametro("@Vsaida_equip_id", DBNull.Value, DBA.TiposCampos.Inteiro)
                    Else
                        xDB.Insere_Parametro("@Vsaida_equip_id", .SaidaEquipamentoID, DBA.TiposCampos.Inteiro)
                    End If

                    If .SaidaEstacaoID = 0 Then
                        xDB.Insere_Parametro("@Vsaida_estacao_id", DBNull.Value, DBA.TiposCampos.Inteiro)
                    Else
                        xDB.Insere_Parametro("@Vsaida_estacao_id", .SaidaEstacaoID, DBA.TiposCampos.Inteiro)
                    End If

                    If .SaidaUsuarioID = 0 Then
                        xDB.Insere_Parametro("@Vsaida_usuario_id", DBNull.Value, DBA.TiposCampos.Inteiro)
                    Else
                        xDB.Insere_Parametro("@Vsaida_usuario_id", .SaidaUsuarioID, DBA.TiposCampos.Inteiro)
                    End If

                    xDB.Insere_Parametro("@Vsaida_confirmado", .SaidaConfirmado, DBA.TiposCampos.Logico)

                Else
                    xDB.Inicia_Update("tickets")
                    xDB.Insere_Campo("estado", CInt(.Estado), DBA.TiposCampos.Inteiro)
                    xDB.Insere_Campo("saida_data_hora", .SaidaDataHora, DBA.TiposCampos.DataHora)
                    If .SaidaEquipamentoID = 0 Then
                        xDB.Insere_Campo("saida_equip_id", DBNull.Value, DBA.TiposCampos.Inteiro)
                    Else
                        xDB.Insere_Campo("saida_equip_id", .SaidaEquipamentoID, DBA.TiposCampos.Inteiro)
                    End If
                    If .SaidaEstacaoID = 0 Then
                        xDB.Insere_Campo("saida_estacao_id", DBNull.Value, DBA.TiposCampos.Inteiro)
                    Else
                        xDB.Insere_Campo("saida_estacao_id", .SaidaEstacaoID, DBA.TiposCampos.Inteiro)
                    End If
                    If .SaidaUsuarioID = 0 Then
                        xDB.Insere_Campo("saida_usuario_id", DBNull.Value, DBA.TiposCampos.Inteiro)
                    Else
                        xDB.Insere_Campo("saida_usuario_id", .SaidaUsuarioID, DBA.TiposCampos.Inteiro)
                    End If
                    xDB.Insere_Campo("saida_confirmado", .SaidaConfirmado, DBA.TiposCampos.Logico)

                    xDB.Insere_Where("id", TicketID, DBA.TiposCampos.Inteiro, "=")
                End If

                xDB.Atualiza()

            End With

            ' Exit uses the same log code 72 as payment.
            If Not mSEMGERALOG Then
                Galnelia.Comum.modPUBLICO.GeraLog(minhaSESSAO, 72, "ID: " & DadosTicket.ID)
            End If

            ' The number is read from the row so that the exit event carries it.
            DadosTicket.NIdentificador = Me.RetornaNIdentificadorTicket(TicketID)

            GravaEventoTicket(DadosTicket)

            ' Only exit data is set, so the area comes from the exit station if one was given,
            ' otherwise from the exit equipment. Without either nothing is decremented.
            Dim ambienteId As Integer = Me.BuscarAmbienteId(DadosTicket)
            If ambienteId > 0 Then
                Me.DecrementarQuantidadeAtualAmbiente(ambienteId)
            End If

        Catch ex As Exception
            Galnelia.Comum.modPUBLICO.GravaErro(minhaSESSAO, ex)
            Return ResultadoGravacaoTicket.HouveUmErro
        End Try

        Return ResultadoGravacaoTicket.OK
    End Function

    ''' <summary>
    ''' Writes a ticket number to the tickets row and to every eventos_registros row of the same
    ''' ticket. A non-empty number goes through TiraZerosEsquerda, and if that leaves "0" it is
    ''' stored as an empty string. Null or empty input is written unchanged.
    ''' </summary>
    Public Sub AtualizaNIdentificador(ByVal TicketID As Integer, ByVal NIdentificador As String)
        Dim xDB As Galnelia.DBA.IDBConnection

        xDB = Galnelia.Comum.modPUBLICO.Cria_Database(minhaSESSAO)

        ' Atualiza a tabela de tickets
        If Not String.IsNullOrEmpty(NIdentificador) Then
            ' This matches how LocalizarTicket and Checa_Dados prepare numbers before searching,
            ' so stored and searched forms agree.
            NIdentificador = Galnelia.Comum.modPUBLICO.TiraZerosEsquerda(NIdentificador)
            If NIdentificador = "0" Then
                NIdentificador = ""
            End If
        End If

        ' Only the tickets update has a procedure path; the event table is always updated with a
        ' generic statement.
        If ((minhaSESSAO.TipoBancoDeDados = Comum.TiposBancoDeDados.SqlServer) _
            Or (minhaSESSAO.TipoBancoDeDados = Comum.TiposBancoDeDados.PostgreSQL) _
            Or (minhaSESSAO.TipoBancoDeDados = Comum.TiposBancoDeDados.DB2) _
            Or (minhaSESSAO.TipoBancoDeDados = Comum.TiposBancoDeDados.Oracle)) Then
            xDB.Inicia_StoredProcedure("spo_ticket_at_nident")
            xDB.Insere_Parametro("@Vid", TicketID, DBA.TiposCampos.Inteiro)
            xDB.Insere_Parametro("@Vn_identificador", NIdentificador, DBA.TiposCampos.Texto)
        Else
            xDB.Inicia_Update("tickets")
            xDB.Insere_Campo("n_identificador", NIdentificador, DBA.TiposCampos.Texto)
            xDB.Insere_Where("id", TicketID, DBA.TiposCampos.Inteiro, "=")
        End If
        xDB.Atualiza()

        ' Atualiza também a tabela EVENTOS_REGISTROS
        xDB.Inicia_Update("eventos_registros")
        ' Keeps the number on earlier events in step with the ticket; with no events yet for the
        ' ticket the update affects no rows.
        xDB.Insere_Campo("n_identificador", NIdentificador, DBA.TiposCampos.Texto)
        xDB.Insere_Where("ticket_id", TicketID, DBA.TiposCampos.Inteiro, "=")
        xDB.Atualiza()
    End Sub

    ''' <summary>
    ''' Inserts a complete ticket supplied by the caller, for example from an import. The structure
    ''' is passed by reference: Checa_Dados may normalise its number, and the new ID is written back
    ''' into it. With viaImportacao, the capacity check, the agreement-justification check and the
    ''' area increment are all skipped.
    ''' </summary>
    Public Function IncluirTicket(ByRef DadosTicket As stuTICKET, ByVal viaImportacao As Boolean) As ResultadoGravacaoTicket
        Try
            Dim xDB As Galnelia.DBA.IDBConnection
            Dim objDt As DataTable
            xDB = Galnelia.Comum.modPUBLICO.Cria_Database(minhaSESSAO)

            ' Runs first and may already clear the number of a concluded ticket that is being
            ' reused, before the capacity check below can reject the insert.
            Dim resultadoConsistencia = Checa_Dados(DadosTicket, xDB, viaImportacao)
            If resultadoConsistencia <> ResultadoGravacaoTicket.OK Then
                Return resultadoConsistencia
            End If

            ' Fails with AmbienteAtingiuLotacaoMaxima when the ticket's area is full; imports skip
            ' this check.
            resultadoConsistencia = Me.ConsistirDadosIncluirTicket(DadosTicket, viaImportacao)
            If resultadoConsistencia <> ResultadoGravacaoTicket.OK Then
                Return resultadoConsistencia
            End If

            'Gravação

            xDB.Inicia_Insert("tickets")
            ' Unlike CriarTicketEntrada, the number is inserted with the row, in the form
            ' Checa_Dados left it.
            xDB.Insere_Campo("n_identificador", DadosTicket.NIdentificador, DBA.TiposCampos.Texto)
            xDB.Insere_Campo("estado", CInt(DadosTicket.Estado), DBA.TiposCampos.Inteiro)
            xDB.Insere_Campo("entrada_data_hora", DadosTicket.EntradaDataHora, DBA.TiposCampos.DataHora)
            If DadosTicket.EntradaEquipamentoID = 0 Then
                xDB.Insere_Campo("entrada_equip_id", DBNull.Value, DBA.TiposCampos.Inteiro)
            Else
                xDB.Insere_Campo("entrada_equip_id", DadosTicket.EntradaEquipamentoID, DBA.TiposCampos.Inteiro)
            End If
            If DadosTicket.EntradaEstacaoID = 0 Then
                xDB.Insere_Campo("entrada_estacao_id", DBNull.Value, DBA.TiposCampos.Inteiro)
            Else
                xDB.Insere_Campo("entrada_estacao_id", DadosTicket.EntradaEstacaoID, DBA.TiposCampos.Inteiro)
            End If
            If DadosTicket.EntradaUsuarioID = 0 Then
                xDB.Insere_Campo("entrada_usuario_id", DBNull.Value, DBA.TiposCampos.Inteiro)
            Else
                xDB.Insere_Campo("entrada_usuario_id", DadosTicket.EntradaUsuarioID, DBA.TiposCampos.Inteiro)
            End If
            xDB.Insere_Campo("entrada_confirmado", DadosTicket.EntradaConfirmado, DBA.TiposCampos.Logico)
            xDB.Insere_Campo("pagto_data_hora", DadosTicket.PagtoDataHora, DBA.TiposCampos.DataHora)
            If DadosTicket.PagtoEquipamentoID = 0 Then
                xDB.Insere_Campo("pagto_equip_id", DBNull.Value, DBA.TiposCampos.Inteiro)
            Else
                xDB.Insere_Campo("pagto_equip_id", DadosTicket.PagtoEquipamentoID, DBA.TiposCampos.Inteiro)
            End If
            If DadosTicket.PagtoEstacaoID = 0 Then
                xDB.Insere_Campo("pagto_estacao_id", DBNull.Value, DBA.TiposCampos.Inteiro)
            Else
                xDB.Insere_Campo("pagto_estacao_id", DadosTicket.PagtoEstacaoID, DBA.TiposCampos.Inteiro)
            End If
            If DadosTicket.PagtoUsuarioID = 0 Then
                xDB.Insere_Campo("pagto_usuario_id", DBNull.Value, DBA.TiposCampos.Inteiro)
            Else
                xDB.Insere_Campo("pagto_usuario_id", DadosTicket.PagtoUsuarioID, DBA.TiposCampos.Inteiro)
            End If
            ' A payment date still at the Date default (Nothing) means the ticket is unpaid. The
            ' amount is then NULL, whatever PagtoValor holds.
            If DadosTicket.PagtoDataHora = Nothing Then
                xDB.Insere_Campo("pagto_valor", DBNull.Value, DBA.TiposCampos.Monetario)
            Else
                xDB.Insere_Campo("pagto_valor", DadosTicket.PagtoValor, DBA.TiposCampos.Monetario)
            End If
            xDB.Insere_Campo("pagto_tarifa_usada", DadosTicket.PagtoTarifaUsada, DBA.TiposCampos.Texto)
            xDB.Insere_Campo("saida_data_hora", DadosTicket.SaidaDataHora, DBA.TiposCampos.DataHora)
            If DadosTicket.SaidaEquipamentoID = 0 Then
                xDB.Insere_Campo("saida_equip_id", DBNull.Value, DBA.TiposCampos.Inteiro)
            Else
                xDB.Insere_Campo("saida_equip_id", DadosTicket.SaidaEquipamentoID, DBA.TiposCampos.Inteiro)
            End If
            If DadosTicket.SaidaEstacaoID = 0 Then
                xDB.Insere_Campo("saida_estacao_id", DBNull.Value, DBA.TiposCampos.Inteiro)
            Else
                xDB.Insere_Campo("saida_estacao_id", DadosTicket.SaidaEstacaoID, DBA.TiposCampos.Inteiro)
            End If
            If DadosTicket.SaidaUsuarioID = 0 Then
                xDB.Insere_Campo("saida_usuario_id", DBNull.Value, DBA.TiposCampos.Inteiro)
            Else
                xDB.Insere_Campo("saida_usuario_id", DadosTicket.SaidaUsuarioID, DBA.TiposCampos.Inteiro)
            End If
            xDB.Insere_Campo("saida_confirmado", DadosTicket.SaidaConfirmado, DBA.TiposCampos.Logico)
            If DadosTicket.PessoaID = 0 Then
                xDB.Insere_Campo("pessoa_id", DBNull.Value, DBA.TiposCampos.Inteiro)
            Else
                xDB.Insere_Campo("pessoa_id", DadosTicket.PessoaID, DBA.TiposCampos.Inteiro)
            End If
            If DadosTicket.VeiculoID = 0 Then
                xDB.Insere_Campo("veiculo_id", DBNull.Value, DBA.TiposCampos.Inteiro)
            Else
                xDB.Insere_Campo("veiculo_id", DadosTicket.VeiculoID, DBA.TiposCampos.Inteiro)
            End If
            If DadosTicket.TipoVeiculoID = 0 Then
                xDB.Insere_Campo("tipo_veiculo_id", DBNull.Value, DBA.TiposCampos.Inteiro)
            Else
                xDB.Insere_Campo("tipo_veiculo_id", DadosTicket.TipoVeiculoID, DBA.TiposCampos.Inteiro)
            End If
            xDB.Insere_Campo("ticket_perdido", DadosTicket.TicketPerdido, DBA.TiposCampos.Logico)
            If DadosTicket.ConvenioID = 0 Then
                xDB.Insere_Campo("convenio_id", DBNull.Value, DBA.TiposCampos.Inteiro)
            Else
                xDB.Insere_Campo("convenio_id", DadosTicket.ConvenioID, DBA.TiposCampos.Inteiro)
            End If
            If String.IsNullOrEmpty(DadosTicket.ConvenioJustificativa) Then
                xDB.Insere_Campo("convenio_justificativa", DBNull.Value, DBA.TiposCampos.Texto)
            Else
                xDB.Insere_Campo("convenio_justificativa", DadosTicket.ConvenioJustificativa, DBA.TiposCampos.Texto)
            End If

            xDB.Insere_Campo("cancelado", DadosTicket.Cancelado, DBA.TiposCampos.Logico)
            ' Cancellation user uses a greater-than-zero test, so a negative ID is also stored as
            ' NULL.
            If DadosTicket.CancelamentoUsuarioId > 0 Then
                xDB.Insere_Campo("cancelamento_usuario_id", DadosTicket.CancelamentoUsuarioId, DBA.TiposCampos.Inteiro)
            Else
                xDB.Insere_Campo("cancelamento_usuario_id", DBNull.Value, DBA.TiposCampos.Inteiro)
            End If
            If DadosTicket.CancelamentoDataHora = Nothing Then
                xDB.Insere_Campo("cancelamento_data_hora", DBNull.Value, DBA.TiposCampos.DataHora)
            Else
                xDB.Insere_Campo("cancelamento_data_hora", DadosTicket.CancelamentoDataHora, DBA.TiposCampos.DataHora)
            End If
            xDB.Insere_Campo("tipo_pagamento", CInt(DadosTicket.TipoPagamento), DBA.TiposCampos.Inteiro)
            ' Only positive cash amounts are kept; zero or negative become NULL. This differs from
            ' SalvarPagamentoTicket, which only nulls exactly zero.
            If DadosTicket.Dinheiro > 0 Then
                xDB.Insere_Campo("valor_dinheiro", DadosTicket.Dinheiro, DBA.TiposCampos.Monetario)
            Else
                xDB.Insere_Campo("valor_dinheiro", DBNull.Value, DBA.TiposCampos.Monetario)
            End If
            If Not String.IsNullOrEmpty(DadosTicket.Observacoes) Then
                xDB.Insere_Campo("obs", DadosTicket.Observacoes, DBA.TiposCampos.Texto)
            Else
                xDB.Insere_Campo("obs", DBNull.Value, DBA.TiposCampos.Texto)
            End If
            If Not String.IsNullOrEmpty(DadosTicket.PagtoCpfCnpjCliente) Then
                xDB.Insere_Campo("cpf_cnpj_cliente", DadosTicket.PagtoCpfCnpjCliente, DBA.TiposCampos.Texto)
            Else
                xDB.Insere_Campo("cpf_cnpj_cliente", DBNull.Value, DBA.TiposCampos.Texto)
            End If
            xDB.Atualiza()

            ' The new ID is the newest ID for the entry equipment, or else for the entry station,
            ' or else among tickets with neither.
            If DadosTicket.EntradaEquipamentoID <> 0 Then
                xDB.PreparaSelectComando("SELECT ID FROM tickets WHERE entrada_equip_id = @equip_id order by id desc", 1)
                xDB.Insere_Parametro("@equip_id", DadosTicket.EntradaEquipamentoID, DBA.TiposCampos.Inteiro)
            ElseIf DadosTicket.EntradaEstacaoID <> 0 Then
                xDB.PreparaSelectComando("SELECT ID FROM tickets WHERE entrada_estacao_id = @estacao_id order by id desc", 1)
                xDB.Insere_Parametro("@estacao_id", DadosTicket.EntradaEstacaoID, DBA.TiposCampos.Inteiro)
            Else
                xDB.PreparaSelectComando("SELECT ID FROM tickets WHERE entrada_equip_id IS NULL AND entrada_estacao_id IS NULL order by id desc", 1)
            End If
            objDt = xDB.RetornaSelectComando()
            If objDt.Rows.Count <> 0 Then
                DadosTicket.ID = CInt(objDt.Rows(0).Item(0))
            End If
            objDt.Dispose()

            ' Same log code 71 as entry creation.
            If Not mSEMGERALOG Then
                Galnelia.Comum.modPUBLICO.GeraLog(minhaSESSAO, 71, "ID: " & DadosTicket.ID)
            End If

            GravaEventoTicket(DadosTicket)

            ' Imported tickets leave occupancy counts untouched; otherwise the area is taken from
            ' the entry station, else the entry equipment.
            If Not viaImportacao Then
                Dim ambienteId As Integer = BuscarAmbienteId(DadosTicket)
                If ambienteId > 0 Then
                    IncrementarQuantidadeAtualAmbiente(ambienteId)
                End If
            End If

            Return ResultadoGravacaoTicket.OK
        Catch ex As Exception
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Non-import insert: capacity is checked and the area count is incremented.
    ''' </summary>
    Public Function IncluirTicket(ByRef DadosTicket As stuTICKET) As ResultadoGravacaoTicket
        Return Me.IncluirTicket(DadosTicket, False)
    End Function

    ''' <summary>
    ''' Overwrites every column of an existing ticket, so the caller should pass a complete record,
    ''' typically one filled by LocalizarTicket. The row is chosen by DadosTicket.ID. There is no
    ''' capacity check and no area count change, even if stations or states change.
    ''' </summary>
    Public Function AlterarTicket(ByVal TicketID As Integer, _
                                  ByVal DadosTicket As stuTICKET, _
                                  ByVal viaImportacao As Boolean) As ResultadoGravacaoTicket
        Try
            Dim xDB As Galnelia.DBA.IDBConnection
            xDB = Galnelia.Comum.modPUBLICO.Cria_Database(minhaSESSAO)

            ' Because DadosTicket.ID is positive here, the duplicate-number search excludes the
            ' ticket itself, so keeping its own number is accepted.
            Dim resultadoConsistencia = Checa_Dados(DadosTicket, xDB, viaImportacao)
            If resultadoConsistencia <> ResultadoGravacaoTicket.OK Then
                Return resultadoConsistencia
            End If

            'Gravação

            xDB.Inicia_Update("tickets")
            xDB.Insere_Where("id", DadosTicket.ID, DBA.TiposCampos.Inteiro, "=")
            xDB.Insere_Campo("n_identificador", DadosTicket.NIdentificador, DBA.TiposCampos.Texto)
            xDB.Insere_Campo("estado", CInt(DadosTicket.Estado), DBA.TiposCampos.Inteiro)
            xDB.Insere_Campo("entrada_data_hora", DadosTicket.EntradaDataHora, DBA.TiposCampos.DataHora)
            If DadosTicket.EntradaEquipamentoID = 0 Then
                xDB.Insere_Campo("entrada_equip_id", DBNull.Value, DBA.TiposCampos.Inteiro)
            Else
                xDB.Insere_Campo("entrada_equip_id", DadosTicket.EntradaEquipamentoID, DBA.TiposCampos.Inteiro)
            End If
            If DadosTicket.EntradaEstacaoID = 0 Then
                xDB.Insere_Campo("entrada_estacao_id", DBNull.Value, DBA.TiposCampos.Inteiro)
            Else
                xDB.Insere_Campo("entrada_estacao_id", DadosTicket.EntradaEstacaoID, DBA.TiposCampos.Inteiro)
            End If
            If DadosTicket.EntradaUsuarioID = 0 Then
                xDB.Insere_Campo("entrada_usuario_id", DBNull.Value, DBA.TiposCampos.Inteiro)
            Else
                xDB.Insere_Campo("entrada_usuario_id", DadosTicket.EntradaUsuarioID, DBA.TiposCampos.Inteiro)
            End If
            xDB.Insere_Campo("entrada_confirmado", DadosTicket.EntradaConfirmado, DBA.TiposCampos.Logico)
            xDB.Insere_Campo("pagto_data_hora", DadosTicket.PagtoDataHora, DBA.TiposCampos.DataHora)
            If DadosTicket.PagtoEquipamentoID = 0 Then
                xDB.Insere_Campo("pagto_equip_id", DBNull.Value, DBA.TiposCampos.Inteiro)
            Else
                xDB.Insere_Campo("pagto_equip_id", DadosTicket.PagtoEquipamentoID, DBA.TiposCampos.Inteiro)
            End If
            If DadosTicket.PagtoEstacaoID = 0 Then
                xDB.Insere_Campo("pagto_estacao_id", DBNull.Value, DBA.TiposCampos.Inteiro)
            Else
                xDB.Insere_Campo("pagto_estacao_id", DadosTicket.PagtoEstacaoID, DBA.TiposCampos.Inteiro)
            End If
            If DadosTicket.PagtoUsuarioID = 0 Then
                xDB.Insere_Campo("pagto_usuario_id", DBNull.Value, DBA.TiposCampos.Inteiro)
            Else
                xDB.Insere_Campo("pagto_usuario_id", DadosTicket.PagtoUsuarioID, DBA.TiposCampos.Inteiro)
            End If
            If DadosTicket.PagtoDataHora = Nothing Then
                xDB.Insere_Campo("pagto_valor", DBNull.Value, DBA.TiposCampos.Monetario)
            Else
                xDB.Insere_Campo("pagto_valor", DadosTicket.PagtoValor, DBA.TiposCampos.Monetario)
            End If
            xDB.Insere_Campo("pagto_tarifa_usada", DadosTicket.PagtoTarifaUsada, DBA.TiposCampos.Texto)
            xDB.Insere_Campo("saida_data_hora", DadosTicket.SaidaDataHora, DBA.TiposCampos.DataHora)
            If DadosTicket.SaidaEquipamentoID = 0 Then
                xDB.Insere_Campo("saida_equip_id", DBNull.Value, DBA.TiposCampos.Inteiro)
            Else
                xDB.Insere_Campo("saida_equip_id", DadosTicket.SaidaEquipamentoID, DBA.TiposCampos.Inteiro)
            End If
            If DadosTicket.SaidaEstacaoID = 0 Then
                xDB.Insere_Campo("saida_estacao_id", DBNull.Value, DBA.TiposCampos.Inteiro)
            Else
                xDB.Insere_Campo("saida_estacao_id", DadosTicket.SaidaEstacaoID, DBA.TiposCampos.Inteiro)
            End If
            If DadosTicket.SaidaUsuarioID = 0 Then
                xDB.Insere_Campo("saida_usuario_id", DBNull.Value, DBA.TiposCampos.Inteiro)
            Else
                xDB.Insere_Campo("saida_usuario_id", DadosTicket.SaidaUsuarioID, DBA.TiposCampos.Inteiro)
            End If
            xDB.Insere_Campo("saida_confirmado", DadosTicket.SaidaConfirmado, DBA.TiposCampos.Logico)
            If DadosTicket.PessoaID = 0 Then
                xDB.Insere_Campo("pessoa_id", DBNull.Value, DBA.TiposCampos.Inteiro)
            Else
                xDB.Insere_Campo("pessoa_id", DadosTicket.PessoaID, DBA.TiposCampos.Inteiro)
            End If
            If DadosTicket.VeiculoID = 0 Then
                xDB.Insere_Campo("veiculo_id", DBNull.Value, DBA.TiposCampos.Inteiro)
            Else
                xDB.Insere_Campo("veiculo_id", DadosTicket.VeiculoID, DBA.TiposCampos.Inteiro)
            End If
            If DadosTicket.TipoVeiculoID = 0 Then
                xDB.Insere_Campo("tipo_veiculo_id", DBNull.Value, DBA.TiposCampos.Inteiro)
            Else
                xDB.Insere_Campo("tipo_veiculo_id", DadosTicket.TipoVeiculoID, DBA.TiposCampos.Inteiro)
            End If
            xDB.Insere_Campo("ticket_perdido", DadosTicket.TicketPerdido, DBA.TiposCampos.Logico)
            If DadosTicket.ConvenioID = 0 Then
                xDB.Insere_Campo("convenio_id", DBNull.Value, DBA.TiposCampos.Inteiro)
            Else
                xDB.Insere_Campo("convenio_id", DadosTicket.ConvenioID, DBA.TiposCampos.Inteiro)
            End If
            If String.IsNullOrEmpty(DadosTicket.ConvenioJustificativa) Then
                xDB.Insere_Campo("convenio_justificativa", DBNull.Value, DBA.TiposCampos.Texto)
            Else
                xDB.Insere_Campo("convenio_justificativa", DadosTicket.ConvenioJustificativa, DBA.TiposCampos.Texto)
            End If

            xDB.Insere_Campo("cancelado", DadosTicket.Cancelado, DBA.TiposCampos.Logico)
            If DadosTicket.CancelamentoUsuarioId > 0 Then
                xDB.Insere_Campo("cancelamento_usuario_id", DadosTicket.CancelamentoUsuarioId, DBA.TiposCampos.Inteiro)
            Else
                xDB.Insere_Campo("cancelamento_usuario_id", DBNull.Value, DBA.TiposCampos.Inteiro)
            End If
            If DadosTicket.CancelamentoDataHora = Nothing Then
                xDB.Insere_Campo("cancelamento_data_hora", DBNull.Value, DBA.TiposCampos.DataHora)
            Else
                xDB.Insere_Campo("cancelamento_data_hora", DadosTicket.CancelamentoDataHora, DBA.TiposCampos.DataHora)
            End If
            xDB.Insere_Campo("tipo_pagamento", CInt(DadosTicket.TipoPagamento), DBA.TiposCampos.Inteiro)
            If DadosTicket.Dinheiro > 0 Then
                xDB.Insere_Campo("valor_dinheiro", DadosTicket.Dinheiro, DBA.TiposCampos.Monetario)
            Else
                xDB.Insere_Campo("valor_dinheiro", DBNull.Value, DBA.TiposCampos.Monetario)
            End If
            If Not String.IsNullOrEmpty(DadosTicket.Observacoes) Then
                xDB.Insere_Campo("obs", DadosTicket.Observacoes, DBA.TiposCampos.Texto)
            Else
                xDB.Insere_Campo("obs", DBNull.Value, DBA.TiposCampos.Texto)
            End If
            If Not String.IsNullOrEmpty(DadosTicket.PagtoCpfCnpjCliente) Then
                xDB.Insere_Campo("cpf_cnpj_cliente", DadosTicket.PagtoCpfCnpjCliente, DBA.TiposCampos.Texto)
            Else
                xDB.Insere_Campo("cpf_cnpj_cliente", DBNull.Value, DBA.TiposCampos.Texto)
            End If
            xDB.Atualiza()

            ' Logged with code 72 like payment and exit, then recorded as an event whose
            ' description depends on the state passed in.
            If Not mSEMGERALOG Then
                Galnelia.Comum.modPUBLICO.GeraLog(minhaSESSAO, 72, "ID: " & DadosTicket.ID)
            End If

            ' GravaEvento
            GravaEventoTicket(DadosTicket)

        Catch ex As Exception
            Throw
        End Try

        Return ResultadoGravacaoTicket.OK

    End Function

    ''' <summary>
    ''' Marks the ticket as lost and rewrites only the amount, nulling it when the structure has no
    ''' payment date. There is no validation step; the row is picked by DadosTicket.ID and the event
    ''' reflects the structure's state.
    ''' </summary>
    Public Function AtualizarTicketReimpresso(ByVal TicketID As Integer, ByVal DadosTicket As stuTICKET) As ResultadoGravacaoTicket
        Try
            Dim xDB As Galnelia.DBA.IDBConnection
            xDB = Galnelia.Comum.modPUBLICO.Cria_Database(minhaSESSAO)

            xDB.Inicia_Update("tickets")
            xDB.Insere_Where("id", DadosTicket.ID, DBA.TiposCampos.Inteiro, "=")
            xDB.Insere_Campo("ticket_perdido", True, DBA.TiposCampos.Logico)

            If DadosTicket.PagtoDataHora = Nothing Then
                xDB.Insere_Campo("pagto_valor", DBNull.Value, DBA.TiposCampos.Monetario)
            Else
                xDB.Insere_Campo("pagto_valor", DadosTicket.PagtoValor, DBA.TiposCampos.Monetario)
            End If
            xDB.Atualiza()

            If Not mSEMGERALOG Then
                Galnelia.Comum.modPUBLICO.GeraLog(minhaSESSAO, 72, "ID: " & DadosTicket.ID)
            End If

            GravaEventoTicket(DadosTicket)
        Catch ex As Exception
            Throw
        End Try

        Return ResultadoGravacaoTicket.OK
    End Function
    ''' <summary>
    ''' Alteration without import, so agreement justification is enforced.
    ''' </summary>
    Public Function AlterarTicket(ByVal TicketID As Integer, ByVal DadosTicket As stuTICKET) As ResultadoGravacaoTicket
        Return Me.AlterarTicket(TicketID, DadosTicket, False)
    End Function

    ''' <summary>
    ''' Outcomes of ExcluirTicket.
    ''' </summary>
    Public Enum ResultadoExclusaoTicket As Byte
        OK = 0
        RegistroNaoEncontrado = 1
        UsuarioNaoEncontrado = 2
    End Enum

    ''' <summary>
    ''' Deletes the ticket row outright. A session with user ID 0 is refused before anything runs.
    ''' Event rows, cash entries and area counts are not touched here.
    ''' </summary>
    Public Function ExcluirTicket(ByVal TicketID As Integer) As ResultadoExclusaoTicket
        Try
            Dim xDB As Galnelia.DBA.IDBConnection
            xDB = Galnelia.Comum.modPUBLICO.Cria_Database(minhaSESSAO)

            If minhaSESSAO.DadosUsuario.ID = 0 Then
                Return ResultadoExclusaoTicket.UsuarioNaoEncontrado
            End If

            xDB.Inicia_Delete("tickets")
            xDB.Insere_Where("id", TicketID, DBA.TiposCampos.Inteiro, "=")
            ' Atualiza returns the affected row count; zero means no ticket had that ID.
            If xDB.Atualiza() = 0 Then
                Return ResultadoExclusaoTicket.RegistroNaoEncontrado
            End If

            If Not mSEMGERALOG Then
                Galnelia.Comum.modPUBLICO.GeraLog(minhaSESSAO, 73, "ID " & TicketID.ToString)
            End If

        Catch ex As Exception
            Throw
        End Try

        Return ResultadoExclusaoTicket.OK

    End Function

    ''' <summary>
    ''' Loads one ticket by ID into DadosTicket. It returns False and leaves the structure as it was
    ''' when the ID is unknown. Exceptions are logged and then rethrown.
    ''' </summary>
    Public Function LocalizarTicket(ByVal TicketID As Integer, ByRef DadosTicket As stuTICKET) As Boolean
        Try
            Dim xDB As Galnelia.DBA.IDBConnection
            xDB = Galnelia.Comum.modPUBLICO.Cria_Database(minhaSESSAO)
            Dim objDt As DataTable

            Dim sSQL As New Text.StringBuilder

            sSQL.Append("SELECT id, n_identificador, estado, entrada_data_hora, entrada_equip_id, ")
            sSQL.Append("entrada_estacao_id, entrada_usuario_id, entrada_confirmado, pagto_data_hora, ")
            sSQL.Append("pagto_equip_id , pagto_estacao_id, pagto_usuario_id, pagto_valor, ")
            sSQL.Append("pagto_tarifa_usada, saida_data_hora, saida_equip_id, saida_estacao_id, saida_usuario_id, saida_confirmado, pessoa_id , ")
            sSQL.Append("veiculo_id , ticket_perdido, tipo_veiculo_id, convenio_id, ")
            sSQL.Append("cancelado, cancelamento_usuario_id, cancelamento_data_hora, ")
            sSQL.Append("valor_dinheiro, tipo_pagamento, obs, ")
            sSQL.Append(" cpf_cnpj_cliente ")
            sSQL.Append("FROM tickets WHERE id = @id")
            ' The selected column names must match those LoadData reads by name; the other
            ' overload repeats the same list.
            xDB.PreparaSelectComando(sSQL.ToString, 0)
            xDB.Insere_Parametro("@id", TicketID, DBA.TiposCampos.Inteiro)
            objDt = xDB.RetornaSelectComando()
            ' Only the first row is read by LoadData, through the DataTable overload.
            If objDt.Rows.Count <> 0 Then
                Me.LoadData(objDt, DadosTicket)
                LocalizarTicket = True
                objDt.Dispose()
            Else
                Return False
            End If
        Catch ex As Exception
            Galnelia.Comum.modPUBLICO.GravaErro(minhaSESSAO, ex)
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Finds a ticket from a number read at a terminal. A number in the generated form is decoded
    ''' to an ID and checked; any other number is searched in n_identificador, newest ticket first.
    ''' The first row found is loaded into DadosTicket.
    ''' </summary>
    Public Function LocalizarTicket(ByVal NIdentificador As String,
                                    ByRef DadosTicket As stuTICKET) As Boolean
        Dim objDt As DataTable
        Dim IDTicket As Integer
        Dim xDB As Galnelia.DBA.IDBConnection

        Try
            ' Leading zeros are removed first, matching how numbers are stored by
            ' AtualizaNIdentificador and Checa_Dados.
            NIdentificador = Galnelia.Comum.modPUBLICO.TiraZerosEsquerda(NIdentificador)
            xDB = Galnelia.Comum.modPUBLICO.Cria_Database(minhaSESSAO)

            Dim sSQL As New Text.StringBuilder
            sSQL.Append("SELECT id, n_identificador, estado, entrada_data_hora, entrada_equip_id, ")
            sSQL.Append("entrada_estacao_id, entrada_usuario_id, entrada_confirmado, pagto_data_hora, ")
            sSQL.Append("pagto_equip_id , pagto_estacao_id, pagto_usuario_id, pagto_valor, ")
            sSQL.Append("pagto_tarifa_usada, saida_data_hora, saida_equip_id, saida_estacao_id, saida_usuario_id, saida_confirmado, pessoa_id , ")
            sSQL.Append("veiculo_id , ticket_perdido, tipo_veiculo_id, convenio_id, ")
            sSQL.Append("cancelado, cancelamento_usuario_id, cancelamento_data_hora, ")
            sSQL.Append("valor_dinheiro, tipo_pagamento, obs, ")
            sSQL.Append(" cpf_cnpj_cliente ")
            sSQL.Append("FROM tickets ")
            ' Generated numbers look like CriaNIdentificador output: "1", nine ID digits, a check
            ' digit, then "9". For ID 123, characters 1 to 9 are "000000123", which parses to 123,
            ' and character 10 is the check digit.
            If NIdentificador.Length = 12 AndAlso NIdentificador.StartsWith("1") AndAlso NIdentificador.EndsWith("9") Then
                Integer.TryParse(NIdentificador.Substring(1, 9), IDTicket)
                sSQL.Append(" WHERE id = @id ")
                ' If the check digit does not match, the ID becomes -1 and that ID is searched
                ' instead, so a mistyped number is not resolved to another ticket by its digits.
                If modPUBLICO.Modulo11(IDTicket.ToString) <> CInt(NIdentificador.Substring(10, 1)) Then
                    IDTicket = -1
                End If
            Else
                sSQL.Append(" WHERE n_identificador = @numero ")
                sSQL.Append(" order by id desc")
            End If

            xDB.PreparaSelectComando(sSQL.ToString, 1)
            ' IDTicket still 0 means the generic-number path was taken, so the @numero parameter
            ' matches the WHERE clause built above.
            If IDTicket = 0 Then
                xDB.Insere_Parametro("@numero", NIdentificador, DBA.TiposCampos.Texto)
            Else
                xDB.Insere_Parametro("@id", IDTicket, DBA.TiposCampos.Inteiro)
            End If
            objDt = xDB.RetornaSelectComando()
            If objDt.Rows.Count <> 0 Then
                LoadData(objDt, DadosTicket)
                LocalizarTicket = True
                objDt.Dispose()
            Else
                LocalizarTicket = False
            End If
        Catch ex As Exception
            Galnelia.Comum.modPUBLICO.GravaErro(minhaSESSAO, ex)
            Throw
        End Try
    End Function

    ''' <summary>
    ''' True when some ticket with this number is neither Concluido nor cancelled, such as an open
    ''' or paid one. The state and the boolean are written into the SQL as literals, with BooleanSQL
    ''' giving the database's own form of false.
    ''' </summary>
    Public Function EhTicketNaoFinalizado(ByVal NIdentificador As String) As Boolean
        Dim xSQL As New Text.StringBuilder
        Dim xDB As Galnelia.DBA.IDBConnection

        Try

            xDB = Galnelia.Comum.modPUBLICO.Cria_Database(minhaSESSAO)

            xSQL.Append("SELECT id FROM tickets ")
            xSQL.Append("WHERE n_identificador = @numero")
            xSQL.Append(" AND estado <> ")
            xSQL.Append(CByte(TipoEstadoTicket.Concluido))
            xSQL.Append(" AND cancelado = ")
            xSQL.Append(xDB.BooleanSQL(False))

            xDB.PreparaSelectComando(xSQL.ToString, 0)
            ' The number is stripped of leading zeros like every stored number before it is
            ' compared.
            xDB.Insere_Parametro("@numero", Galnelia.Comum.modPUBLICO.TiraZerosEsquerda(NIdentificador).ToString, DBA.TiposCampos.Texto)
            Using dt As DataTable = xDB.RetornaSelectComando()
                Return dt.Rows.Count > 0
            End Using

        Catch ex As Exception
            Throw
        End Try

    End Function

    ''' <summary>
    ''' Builds a generated number: a mode digit, the ID padded to nine digits, Modulo11 of that
    ''' padded text, and a final "9". For ID 123 in normal mode the result is "1000000123", then the
    ''' check digit, then "9".
    ''' </summary>
    Public Function CriaNIdentificador(ByVal TicketID As Integer) As String
        Dim Def As New Text.StringBuilder
        ' IDs above nine digits are not cut by PadLeft, which makes the result longer than the
        ' form LocalizarTicket decodes.
        Dim xID As String = TicketID.ToString.PadLeft(9, "0"c)

        ' In ESPECIAL_MODO_BILHETERIA the prefix is "2". Such numbers fail the "1" test in
        ' LocalizarTicket and are found through the n_identificador column instead.
        If Galnelia.Comum.modPUBLICO.ESPECIAL_MODO_BILHETERIA Then
            Def.Append("2")
        Else
            Def.Append("1")
        End If
        Def.Append(xID)
        Def.Append(modPUBLICO.Modulo11(xID))
        Def.Append("9")

        Return Def.ToString
    End Function

    ''' <summary>
    ''' Reads the stored number of a ticket; the ticket must exist, since Rows(0) raises an
    ''' exception when no row is returned.
    ''' </summary>
    Public Function RetornaNIdentificadorTicket(ByVal ticketId As Integer) As String
        Dim dataTable As New DataTable
        Dim xDB As Galnelia.DBA.IDBConnection
        xDB = Galnelia.Comum.modPUBLICO.Cria_Database(minhaSESSAO)

        xDB.PreparaSelectComando("SELECT n_identificador FROM tickets WHERE id = @idTicket", 0)
        xDB.Insere_Parametro("@idTicket", ticketId, DBA.TiposCampos.Inteiro)
        ' A NULL column gives an empty string through ToString.
        Return xDB.RetornaSelectComando().Rows(0).Item("n_identificador").ToString
    End Function

    ''' <summary>
    ''' Returns the newest ticket ID entered at a station; as with RetornaNIdentificadorTicket, a
    ''' station with no tickets makes Rows(0) raise an exception.
    ''' </summary>
    Public Function RetornarUltimoId(ByVal estacaoId As Integer) As Integer
        Dim xDB As Galnelia.DBA.IDBConnection
        xDB = Galnelia.Comum.modPUBLICO.Cria_Database(minhaSESSAO)
        Dim dataTable As New DataTable

        ' Sorted by id descending so that the first row is the highest ID for the station.
        xDB.PreparaSelectComando("SELECT id FROM tickets WHERE entrada_estacao_id = @idEstacao order by id desc", 1)
        xDB.Insere_Parametro("@idEstacao", estacaoId, DBA.TiposCampos.Inteiro)
        Return CInt(xDB.RetornaSelectComando().Rows(0).Item("id"))
    End Function

    ''' <summary>
    ''' Returns the newest ticket in the given state, cancelled ones included, fully loaded through
    ''' LocalizarTicket. If none exist the structure comes back empty, with ID 0.
    ''' </summary>
    Public Function RetornarDadosUltimoTicket(ByVal tipoTicket As TipoEstadoTicket) As stuTICKET
        Dim sql As New Text.StringBuilder
        sql.Append("SELECT id FROM tickets ")
        sql.Append("WHERE estado = ")
        sql.Append(CByte(tipoTicket))
        sql.Append(" ORDER BY id DESC")

        Dim xDB As Galnelia.DBA.IDBConnection = Galnelia.Comum.modPUBLICO.Cria_Database(minhaSESSAO)
        Dim dadosTicket As New stuTICKET

        ' RetornaTabela runs the text directly; the only variable part is the numeric state
        ' appended above.
        Using dt As DataTable = xDB.RetornaTabela(sql.ToString, 1)
            If dt.Rows.Count = 0 Then
                Return dadosTicket
            Else
                Me.LocalizarTicket(Convert.ToInt32(dt.Rows(0).Item("id")), dadosTicket)
                Return dadosTicket
            End If
        End Using

    End Function

    ''' <summary>
    ''' Tells whether the exit allowance after payment has run out, measured in minutes from
    ''' PagtoDataHora to now. An unpaid ticket has the default date, so the span is huge and the
    ''' result is True.
    ''' </summary>
    Public Function ExpirouToleranciaParaSaidaAposPagamento(ByVal estruturaTicket As stuTICKET,
                                                            ByVal tempoToleranciaSaidaAposPagamento As Integer) As Boolean
        Dim horaAtual As DateTime = Now
        Dim time As TimeSpan = horaAtual.Subtract(estruturaTicket.PagtoDataHora)
        Dim tempo As Double = time.TotalMinutes
        ' One extra minute of margin: with tolerance 15 and payment at 10:00, 10:16:00 gives 16,
        ' not over 16, so False, while 10:16:30 gives 16.5, so True.
        Return tempo > tempoToleranciaSaidaAposPagamento + 1
    End Function

    ''' <summary>
    ''' Gives the latest exit time after payment as "HH:mm", using the TempoMaximoSaidaTicket
    ''' setting in minutes, or 15 when it is empty. A non-numeric setting makes CInt throw.
    ''' </summary>
    Public Function CalcularHoraMaximaSaidaTicket(ByVal dataHoraPagamento As Date) As String
        Dim tempoConfig As String = minhaSESSAO.LerConfig("TempoMaximoSaidaTicket")
        Dim horaMaxima As String
        ' Only the hour and minute are returned, so the date is lost: payment at 23:50 with 15
        ' minutes gives "00:05".
        If tempoConfig = String.Empty Then
            horaMaxima = dataHoraPagamento.AddMinutes(15).ToString("HH:mm")
        Else
            horaMaxima = dataHoraPagamento.AddMinutes(CInt(tempoConfig)).ToString("HH:mm")
        End If

        Return horaMaxima
    End Function

    ''' <summary>
    ''' Marks a ticket cancelled by the session user at the current time. It returns True only if a
    ''' row was changed; errors are logged and give False. Area counts and events are not changed.
    ''' </summary>
    Public Function CancelarTicket(ByVal ticketId As Integer) As Boolean
        Try
            Dim xDB As Galnelia.DBA.IDBConnection = Galnelia.Comum.modPUBLICO.Cria_Database(minhaSESSAO)

            xDB.Inicia_Update("tickets")
            xDB.Insere_Campo("cancelado", True, DBA.TiposCampos.Logico)
            xDB.Insere_Campo("cancelamento_usuario_id", minhaSESSAO.DadosUsuario.ID, DBA.TiposCampos.Inteiro)
            xDB.Insere_Campo("cancelamento_data_hora", Date.Now, DBA.TiposCampos.DataHora)
            xDB.Insere_Where("id", ticketId, DBA.TiposCampos.Inteiro, "=")
            ' Zero affected rows, meaning an unknown ID, gives False.
            Return xDB.Atualiza() > 0

        Catch ex As Exception
            Galnelia.Comum.modPUBLICO.GravaErro(minhaSESSAO, ex)
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Reverses CancelarTicket by clearing the flag and nulling the cancelling user and time. It
    ''' returns True only when a row was updated; errors are logged and give False.
    ''' </summary>
    Public Function ReativarTicket(ByVal ticketId As Integer) As Boolean
        Try
            Dim xDB As Galnelia.DBA.IDBConnection = Galnelia.Comum.modPUBLICO.Cria_Database(minhaSESSAO)

            xDB.Inicia_Update("tickets")
            xDB.Insere_Campo("cancelado", False, DBA.TiposCampos.Logico)
            xDB.Insere_Campo("cancelamento_usuario_id", DBNull.Value, DBA.TiposCampos.Inteiro)
            xDB.Insere_Campo("cancelamento_data_hora", DBNull.Value, DBA.TiposCampos.DataHora)
            xDB.Insere_Where("id", ticketId, DBA.TiposCampos.Inteiro, "=")
            Return xDB.Atualiza() > 0

        Catch ex As Exception
            Galnelia.Comum.modPUBLICO.GravaErro(minhaSESSAO, ex)
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Loads the first row of the table; callers check Rows.Count before calling.
    ''' </summary>
    Private Sub LoadData(ByVal dataTable As DataTable, ByRef dadosTicket As stuTICKET)
        LoadData(dataTable.Rows(0), dadosTicket)
    End Sub

    ''' <summary>
    ''' Copies a tickets row into the structure. Nullable columns are only assigned when not NULL,
    ''' so those fields keep whatever the caller's structure already held; a fresh structure is
    ''' needed to avoid stale values. Number and tariff become empty strings when NULL.
    ''' </summary>
    Private Sub LoadData(ByVal dataRow As DataRow, ByRef dadosTicket As stuTICKET)
        With dadosTicket
            .ID = CInt(dataRow.Item("id"))

            If IsDBNull(dataRow.Item("n_identificador")) Then
                .NIdentificador = ""
            Else
                .NIdentificador = CStr(dataRow.Item("n_identificador"))
            End If
            ' The state, the confirmation flags, ticket_perdido, cancelado and tipo_pagamento are
            ' converted without NULL checks, so those columns must hold values.
            .Estado = CType(CInt(dataRow.Item("estado")), TipoEstadoTicket)
            If Not IsDBNull(dataRow.Item("entrada_data_hora")) Then
                .EntradaDataHora = CDate(dataRow.Item("entrada_data_hora"))
            End If
            If Not IsDBNull(dataRow.Item("entrada_equip_id")) Then
                .EntradaEquipamentoID = CInt(dataRow.Item("entrada_equip_id"))
            End If
            If Not IsDBNull(dataRow.Item("entrada_estacao_id")) Then
                .EntradaEstacaoID = CInt(dataRow.Item("entrada_estacao_id"))
            End If
            If Not IsDBNull(dataRow.Item("entrada_usuario_id")) Then
                .EntradaUsuarioID = CInt(dataRow.Item("entrada_usuario_id"))
            End If
            .EntradaConfirmado = CBool(dataRow.Item("entrada_confirmado"))
            If Not IsDBNull(dataRow.Item("pagto_data_hora")) Then
                .PagtoDataHora = CDate(dataRow.Item("pagto_data_hora"))
            End If
            If Not IsDBNull(dataRow.Item("pagto_equip_id")) Then
                .PagtoEquipamentoID = CInt(dataRow.Item("pagto_equip_id"))
            End If
            If Not IsDBNull(dataRow.Item("pagto_estacao_id")) Then
                .PagtoEstacaoID = CInt(dataRow.Item("pagto_estacao_id"))
            End If
            If Not IsDBNull(dataRow.Item("pagto_usuario_id")) Then
                .PagtoUsuarioID = CInt(dataRow.Item("pagto_usuario_id"))
            End If
            If Not IsDBNull(dataRow.Item("pagto_valor")) Then
                .PagtoValor = CDbl(dataRow.Item("pagto_valor"))
            End If
            If IsDBNull(dataRow.Item("pagto_tarifa_usada")) Then
                .PagtoTarifaUsada = ""
            Else
                .PagtoTarifaUsada = CStr(dataRow.Item("pagto_tarifa_usada"))
            End If
            If Not IsDBNull(dataRow.Item("saida_data_hora")) Then
                .SaidaDataHora = CDate(dataRow.Item("saida_data_hora"))
            End If
            If Not IsDBNull(dataRow.Item("saida_equip_id")) Then
                .SaidaEquipamentoID = CInt(dataRow.Item("saida_equip_id"))
            End If
            If Not IsDBNull(dataRow.Item("saida_estacao_id")) Then
                .SaidaEstacaoID = CInt(dataRow.Item("saida_estacao_id"))
            End If
            If Not IsDBNull(dataRow.Item("saida_usuario_id")) Then
                .SaidaUsuarioID = CInt(dataRow.Item("saida_usuario_id"))
            End If
            .SaidaConfirmado = CBool(dataRow.Item("saida_confirmado"))
            If Not IsDBNull(dataRow.Item("pessoa_id")) Then
                .PessoaID = CInt(dataRow.Item("pessoa_id"))
            End If
            If Not IsDBNull(dataRow.Item("veiculo_id")) Then
                .VeiculoID = CInt(dataRow.Item("veiculo_id"))
            End If
            If Not IsDBNull(dataRow.Item("tipo_veiculo_id")) Then
                .TipoVeiculoID = CInt(dataRow.Item("tipo_veiculo_id"))
            End If
            .TicketPerdido = CBool(dataRow.Item("ticket_perdido"))
            If Not IsDBNull(dataRow.Item("convenio_id")) Then
                .ConvenioID = CInt(dataRow.Item("convenio_id"))
            End If
            .Cancelado = CBool(dataRow.Item("cancelado"))
            If Not IsDBNull(dataRow.Item("cancelamento_usuario_id")) Then
                .CancelamentoUsuarioId = CInt(dataRow.Item("cancelamento_usuario_id"))
            End If
            If Not IsDBNull(dataRow.Item("cancelamento_data_hora")) Then
                .CancelamentoDataHora = CDate(dataRow.Item("cancelamento_data_hora"))
            End If
            ' Read through CByte, so the stored value must be within the Byte range of the
            ' TipoPagamento enum.
            .TipoPagamento = CType(CByte(dataRow.Item("tipo_pagamento")), TipoPagamento)

            ' Only a positive cash amount is copied; zero or negative leaves Dinheiro as it was.
            If Not IsDBNull(dataRow.Item("valor_dinheiro")) Then
                If CDbl(dataRow.Item("valor_dinheiro")) > 0 Then
                    .Dinheiro = CDbl(dataRow.Item("valor_dinheiro"))
                End If
            End If
            If Not IsDBNull(dataRow.Item("obs")) Then
                .Observacoes = dataRow.Item("obs").ToString
            End If
            If Not IsDBNull(dataRow.Item("cpf_cnpj_cliente")) Then
                .PagtoCpfCnpjCliente = dataRow.Item("cpf_cnpj_cliente").ToString
            End If
        End With
    End Sub

    ''' <summary>
    ''' Validates a ticket before it is written and normalises its number in the caller's structure,
    ''' passed by reference. Checks run in a fixed order and the first failure is returned. A
    ''' duplicate number that belongs to a concluded ticket can be freed when the entry station
    ''' allows reuse; that change is written at once.
    ''' </summary>
    Private Function Checa_Dados(ByRef DadosTicket As stuTICKET, ByRef xDB As Galnelia.DBA.IDBConnection, viaImportacao As Boolean) As ResultadoGravacaoTicket
        Dim ESTACOES_BLL As New Estacoes(minhaSESSAO)
        Dim DadosEstacao As New Estacoes.stuESTACAO
        ' Looks up the entry station even when its ID is 0; the two station flags used below come
        ' from whatever this fills in.
        ESTACOES_BLL.LocalizarEstacao(DadosTicket.EntradaEstacaoID, DadosEstacao)

        ' Stations that require manual numbering reject an empty or "0" number. Otherwise "0" is
        ' turned into an empty string and an empty number is accepted without a duplicate check.
        If String.IsNullOrEmpty(DadosTicket.NIdentificador) OrElse DadosTicket.NIdentificador = "0" Then
            If DadosEstacao.PreencherNumeroTicketManualmente Then
                Return ResultadoGravacaoTicket.NIdentificadorObrigatorio
            ElseIf DadosTicket.NIdentificador = "0" Then
                DadosTicket.NIdentificador = String.Empty
            End If
        Else
            ' The number is trimmed and stripped of leading zeros before both checks, and the
            ' normalised form stays in the structure that is saved later.
            DadosTicket.NIdentificador = Galnelia.Comum.modPUBLICO.TiraZerosEsquerda(DadosTicket.NIdentificador.Trim)
            ' AntiSQLIn reports forbidden content, which maps to NIdentificadorCaracsInvalidos.
            If xDB.AntiSQLIn(DadosTicket.NIdentificador) Then
                Return ResultadoGravacaoTicket.NIdentificadorCaracsInvalidos
            End If

            ' Verifica que já não existe outro ticket com o mesmo número.
            Dim sql As New Text.StringBuilder()
            sql.Append("select id, estado from tickets where n_identificador = @numero ")

            ' With a known ID the ticket itself is excluded, so an alteration that keeps its own
            ' number is not a duplicate. New tickets, with ID 0, are compared against every
            ' ticket.
            If DadosTicket.ID > 0 Then
                sql.Append(" and id <> @id ")
            End If

            ' A separate connection is used for the search, leaving the caller's xDB free for the
            ' statement it is building.
            Dim xDBConsulta As Galnelia.DBA.IDBConnection = Galnelia.Comum.modPUBLICO.Cria_Database(minhaSESSAO)
            xDBConsulta.PreparaSelectComando(sql.ToString, 0)
            xDBConsulta.Insere_Parametro("@numero", DadosTicket.NIdentificador, DBA.TiposCampos.Texto)
            If DadosTicket.ID > 0 Then
                xDBConsulta.Insere_Parametro("@id", DadosTicket.ID, DBA.TiposCampos.Inteiro)
            End If
            Using dt As DataTable = xDBConsulta.RetornaSelectComando()
                If dt.Rows.Count > 0 Then
                    ' Only the first matching row is examined. If it is concluded and the station
                    ' allows reuse, the old ticket's number is blanked so the new ticket can take
                    ' it; otherwise the number is rejected as already existing.
                    If DadosEstacao.PermitirReutilizarNumeroIdentificador AndAlso
                       CByte(dt.Rows(0).Item("estado")) = TipoEstadoTicket.Concluido Then

                        ' This update runs on its own connection before the remaining checks, so
                        ' it stays in place even if a later check or the capacity test fails.
                        Dim xdb2 As Galnelia.DBA.IDBConnection = Galnelia.Comum.modPUBLICO.Cria_Database(minhaSESSAO)
                        xdb2.Inicia_Update("tickets")
                        xdb2.Insere_Campo("n_identificador", "", DBA.TiposCampos.Texto)
                        xdb2.Insere_Where("id", dt.Rows(0).Item("id").ToString, DBA.TiposCampos.Inteiro, "=")
                        xdb2.Atualiza()
                    Else
                        Return ResultadoGravacaoTicket.NIdentificadorJaExistente
                    End If
                End If
            End Using
        End If

        ' The tariff text is checked for every caller, followed by the requirement for a logged-in
        ' user: ID 0 gives UsuarioNaoEncontrado.
        If xDB.AntiSQLIn(DadosTicket.PagtoTarifaUsada) Then
            Return ResultadoGravacaoTicket.TarifaUsadaCaracsInvalidos
        ElseIf minhaSESSAO.DadosUsuario.ID = 0 Then
            Return ResultadoGravacaoTicket.UsuarioNaoEncontrado
        End If
        ' Agreement checks apply only when an agreement is set and the data is not an import.
        If DadosTicket.ConvenioID > 0 AndAlso Not viaImportacao Then
            If xDB.AntiSQLIn(DadosTicket.ConvenioJustificativa) Then
                Return ResultadoGravacaoTicket.ConvenioJustificativaCaracsInvalidos
            End If
            Dim bllConvenios As Convenios = New Convenios(minhaSESSAO)
            ' Convenios decides per agreement whether a justification is needed; a value made only
            ' of spaces counts as missing.
            If bllConvenios.DeveExigirJustificativa(DadosTicket.ConvenioID) AndAlso String.IsNullOrEmpty(DadosTicket.ConvenioJustificativa.Trim) Then
                Return ResultadoGravacaoTicket.ConvenioJustificativaObrigatorio
            End If
        End If

        Return ResultadoGravacaoTicket.OK
    End Function

    ''' <summary>
    ''' Insert-only check that rejects a new ticket when its area is already full; imports skip it,
    ''' and a ticket with no area is always accepted.
    ''' </summary>
    Private Function ConsistirDadosIncluirTicket(ByVal dadosTicket As stuTICKET, ByVal viaImportacao As Boolean) As ResultadoGravacaoTicket
        If Not viaImportacao Then
            Dim objAmbientesBll As New Galnelia.Comum.Ambientes(minhaSESSAO)
            Dim ambienteId As Integer = BuscarAmbienteId(dadosTicket)
            ' AtingiuLotacaoMaxima is only consulted when BuscarAmbienteId found an area.
            Dim ambienteAtingiuLotacao As Boolean = (ambienteId > 0 AndAlso objAmbientesBll.AtingiuLotacaoMaxima(ambienteId))
            If ambienteAtingiuLotacao Then
                Return ResultadoGravacaoTicket.AmbienteAtingiuLotacaoMaxima
            End If
        End If

        Return ResultadoGravacaoTicket.OK
    End Function

    ''' <summary>
    ''' Writes a TicketSituacao event for the ticket's current state, taking equipment, station and
    ''' a translated description from the entry, payment or exit data. Interna and any other state
    ''' leave those three fields unset, with only the common fields written.
    ''' </summary>
    Private Sub GravaEventoTicket(ByVal estruturaTicket As stuTICKET)
        Dim EventosRegistros As New EventosRegistrosEstacionamento(minhaSESSAO, False)
        Dim registroEvento As New EventosRegistrosEstacionamento.stuREGISTRO
        registroEvento.Data = Date.Now().Date
        ' Time of day is stored as whole seconds since midnight: 14:30:15 becomes 52215.
        registroEvento.Hora = CInt(Fix(Date.Now().TimeOfDay.TotalSeconds))
        registroEvento.PessoaID = estruturaTicket.PessoaID
        registroEvento.NIdentificador = estruturaTicket.NIdentificador
        registroEvento.TicketID = estruturaTicket.ID
        registroEvento.ProcessoID = 0
        registroEvento.NIdentificador = estruturaTicket.NIdentificador
        registroEvento.Tipo = EventosRegistrosEstacionamento.TipoRegistro.TicketSituacao
        ' Choosing by state means a caller must set Estado before calling. For example, a Pago
        ' structure produces an event with the payment equipment and station.
        Select Case estruturaTicket.Estado
            Case TipoEstadoTicket.Aberto
                registroEvento.EquipamentoID = estruturaTicket.EntradaEquipamentoID
                registroEvento.EstacaoID = estruturaTicket.EntradaEstacaoID
                registroEvento.Descricao = minhaSESSAO.TraduzPalavra("Ticket Entrada")
            Case TipoEstadoTicket.Pago
                registroEvento.EquipamentoID = estruturaTicket.PagtoEquipamentoID
                registroEvento.EstacaoID = estruturaTicket.PagtoEstacaoID
                registroEvento.Descricao = minhaSESSAO.TraduzPalavra("Ticket Pago")
            Case TipoEstadoTicket.Concluido
                registroEvento.EquipamentoID = estruturaTicket.SaidaEquipamentoID
                registroEvento.EstacaoID = estruturaTicket.SaidaEstacaoID
                registroEvento.Descricao = minhaSESSAO.TraduzPalavra("Ticket Saída")
        End Select
        EventosRegistros.IncluirRegistro(registroEvento)
    End Sub

    ''' <summary>
    ''' Finds the area of a ticket. A station, entry first then exit, wins over equipment, also
    ''' entry first then exit. Returns 0 when the ticket has neither.
    ''' </summary>
    Private Function BuscarAmbienteId(ByVal dadosTicket As stuTICKET) As Integer
        If dadosTicket.EntradaEstacaoID > 0 OrElse dadosTicket.SaidaEstacaoID > 0 Then
            Dim objEstacoesBll As New Estacoes(minhaSESSAO)
            ' For example, entry station 0 with exit station 7 uses station 7, even when entry
            ' equipment is also set.
            Dim estacaoId As Integer = If(dadosTicket.EntradaEstacaoID > 0, dadosTicket.EntradaEstacaoID, dadosTicket.SaidaEstacaoID)
            Return objEstacoesBll.RetornaAmbienteId(estacaoId)
        ElseIf dadosTicket.EntradaEquipamentoID > 0 OrElse dadosTicket.SaidaEquipamentoID > 0 Then
            Dim objEquipamentosBll As New Comum.Equipamentos(minhaSESSAO)
            Dim equipamentoId As Integer = If(dadosTicket.EntradaEquipamentoID > 0, dadosTicket.EntradaEquipamentoID, dadosTicket.SaidaEquipamentoID)
            Return objEquipamentosBll.RetornaAmbienteId(equipamentoId)
        End If
        Return 0
    End Function

    ''' <summary>
    ''' Reads the area's current count, adds one and saves it; an area that cannot be found is left
    ''' alone. The read and the save are separate calls.
    ''' </summary>
    Private Sub IncrementarQuantidadeAtualAmbiente(ambienteId As Integer)
        Dim objAmbientesBll As New Galnelia.Comum.Ambientes(minhaSESSAO)
        Dim objAmbiente As New Galnelia.Comum.Ambientes.stuAMBIENTE
        If objAmbientesBll.LocalizarAmbiente(ambienteId, objAmbiente) Then
            Dim quantidadeAtual As Integer = objAmbiente.QuantidadeAtual
            quantidadeAtual += 1
            objAmbientesBll.SalvaQuantidadeAtual(ambienteId, quantidadeAtual)
        End If
    End Sub

    ''' <summary>
    ''' Same read and save as the increment, but the count never goes below zero: a count of 0 is
    ''' saved again as 0.
    ''' </summary>
    Private Sub DecrementarQuantidadeAtualAmbiente(ambienteId As Integer)
        Dim objAmbientesBll As New Galnelia.Comum.Ambientes(minhaSESSAO)
        Dim objAmbiente As New Galnelia.Comum.Ambientes.stuAMBIENTE
        If objAmbientesBll.LocalizarAmbiente(ambienteId, objAmbiente) Then
            Dim quantidadeAtual As Integer = objAmbiente.QuantidadeAtual
            If quantidadeAtual > 0 Then
                quantidadeAtual -= 1
            End If
            objAmbientesBll.SalvaQuantidadeAtual(ambienteId, quantidadeAtual)
        End If
    End Sub

    ''' <summary>
    ''' Ticket states; the numeric value is stored in the estado column and used as a literal in SQL
    ''' filters. Only Aberto, Pago and Concluido get a description in GravaEventoTicket.
    ''' </summary>
    Public Enum TipoEstadoTicket As Byte
        <ComponentModel.Description("Aberto")> Aberto = 0
        <ComponentModel.Description("Pago")> Pago = 1
        <ComponentModel.Description("Concluído")> Concluido = 2
        <ComponentModel.Description("Interna")> Interna = 3
    End Enum

    ''' <summary>
    ''' In-memory form of one tickets row. Zero IDs, Nothing dates and empty strings mean "absent"
    ''' and are written as NULL by most save paths.
    ''' </summary>
    Public Structure stuTICKET
        Public ID As Integer
        Public NIdentificador As String
        Public Estado As TipoEstadoTicket
        ''' <summary>
        ''' Date fields left at their default, Nothing, mean the step has not happened;
        ''' IncluirTicket and AlterarTicket use PagtoDataHora this way to decide whether an amount
        ''' exists.
        ''' </summary>
        Public EntradaDataHora As Date
        Public EntradaEquipamentoID As Integer
        Public EntradaEstacaoID As Integer
        Public EntradaUsuarioID As Integer
        Public EntradaConfirmado As Boolean
        ''' <summary>
        ''' Also the starting point of the exit allowance in
        ''' ExpirouToleranciaParaSaidaAposPagamento.
        ''' </summary>
        Public PagtoDataHora As Date
        Public PagtoEquipamentoID As Integer
        Public PagtoEstacaoID As Integer
        Public PagtoUsuarioID As Integer
        Public PagtoTarifaUsada As String
        Public PagtoValor As Double
        Public SaidaDataHora As Date
        Public SaidaEquipamentoID As Integer
        Public SaidaEstacaoID As Integer
        Public SaidaUsuarioID As Integer
        Public SaidaConfirmado As Boolean
        Public PessoaID As Integer
        Public VeiculoID As Integer
        Public TicketPerdido As Boolean
        Public TipoVeiculoID As Integer
        Public ConvenioID As Integer
        Public ConvenioJustificativa As String
        Public Cancelado As Boolean
        Public CancelamentoUsuarioId As Integer
        ''' <summary>
        ''' Filled only by CancelarTicket or a full insert or update; ReativarTicket nulls it in the
        ''' database.
        ''' </summary>
        Public CancelamentoDataHora As Date
        Public TipoPagamento As TipoPagamento
        Public Observacoes As String
        ''' <summary>
        ''' Cash amount handed over; zero or negative values are stored as NULL by the insert and
        ''' update paths.
        ''' </summary>
        Public Dinheiro As Double
        Public PagtoCpfCnpjCliente As String
    End Structure

End Class
