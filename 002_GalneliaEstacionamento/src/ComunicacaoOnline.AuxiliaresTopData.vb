' Supports the online communication service with helpers and event handlers. They decide whether
' the reader that produced an access on a device has its mensalista flag set, count a person's
' access events, and broadcast callbacks to registered WCF clients while dropping dead ones. A
' polling loop turns plate image files into parking ticket entries and exits, and handlers react
' to the connection and access events that m_gerenciadorInners raises. The members share
' lstEQUIPAMENTOS and arrCONFIGS, which are read with the same index. AdicionarClienteContexto
' fills m_listaContextosClientesWcf and DispararMetodoCallback prunes it, and the popup events of
' m_processos feed that broadcast.
Imports System.ServiceModel
Imports Galnelia.Comum
Imports System.Globalization
Imports System.IO
Imports System.Threading
Partial Public Class ComunicacaoOnline
    Implements IWCFServicoOnline

    ''' <summary>
    ''' Resolves the device's brand, loads that brand's config parsed from the device's Config text,
    ''' and returns the mensalista flag matching tipoPeriferico; unknown brands, unlisted
    ''' peripherals and unmatched reader modes all leave the initial False.
    ''' </summary>
    Private Function EhLeitorMensalista(ByVal indiceEquipamento As Integer, ByVal tipoPeriferico As TiposPerifericos) As Boolean
        Dim resultado As Boolean = False

        Dim ListaEquipamentosDisponiveis = New ListaEquipamentosDisponiveis(minhaSESSAO, False)
        Dim marca As String
        ' Returns early, before any brand lookup, because an unidentified peripheral can never map
        ' to a reader flag.
        If tipoPeriferico = TiposPerifericos.NAO_IDENTIFICADO Then Return resultado

        ' The brand comes from the equipment type and is compared uppercased, so case differences
        ' in the stored brand do not matter.
        marca = ListaEquipamentosDisponiveis.RetornaMarca(lstEQUIPAMENTOS(indiceEquipamento).Tipo)
        ' Within this brand only equipment type 17 is evaluated; any other type of the same brand
        ' returns False.
        If marca.ToUpper = "HENRY" AndAlso lstEQUIPAMENTOS(indiceEquipamento).Tipo = 17 Then
            Dim configIHM As HenryPrimmeAcesso.sDadosConfigs = New HenryPrimmeAcesso(minhaSESSAO).RetornaConfig(lstEQUIPAMENTOS(indiceEquipamento).Config)

            ' Each reader check below overwrites resultado, so when several readers qualify the
            ' last one checked wins: Leitor5 beats the external reader, which beats Leitor2, which
            ' beats Leitor1. Example: Leitor1 in Entrada with its flag True and Leitor5 in
            ' Monitoramento with its flag False gives False.
            Select Case tipoPeriferico

                Case TiposPerifericos.Teclado
                    If configIHM.Leitor1.Configuracao = HenryPrimmeAcesso.ConfiguracoesLeitores.Entrada Or configIHM.Leitor1.Configuracao = HenryPrimmeAcesso.ConfiguracoesLeitores.Automatica Or configIHM.Leitor1.Configuracao = HenryPrimmeAcesso.ConfiguracoesLeitores.Monitoramento Then
                        resultado = configIHM.Leitor1ControlaMensalista
                    End If
                    If configIHM.Leitor2.Configuracao = HenryPrimmeAcesso.ConfiguracoesLeitores.Entrada Or configIHM.Leitor2.Configuracao = HenryPrimmeAcesso.ConfiguracoesLeitores.Automatica Or configIHM.Leitor2.Configuracao = HenryPrimmeAcesso.ConfiguracoesLeitores.Monitoramento Then
                        resultado = configIHM.Leitor2ControlaMensalista
                    End If
                    ' The external reader's mode is paired with the Leitor4ControlaMensalista
                    ' flag.
                    If configIHM.LeitorExterno.Configuracao = HenryPrimmeAcesso.ConfiguracoesLeitores.Entrada Or configIHM.LeitorExterno.Configuracao = HenryPrimmeAcesso.ConfiguracoesLeitores.Automatica Or configIHM.LeitorExterno.Configuracao = HenryPrimmeAcesso.ConfiguracoesLeitores.Monitoramento Then
                        resultado = configIHM.Leitor4ControlaMensalista
                    End If
                    If configIHM.Leitor5.Configuracao = HenryPrimmeAcesso.ConfiguracoesLeitores.Entrada Or configIHM.Leitor5.Configuracao = HenryPrimmeAcesso.ConfiguracoesLeitores.Automatica Or configIHM.Leitor5.Configuracao = HenryPrimmeAcesso.ConfiguracoesLeitores.Monitoramento Then
                        resultado = configIHM.Leitor5ControlaMensalista
                    End If
                ' Biometric reads use one flag and ignore reader modes.
                Case TiposPerifericos.LeitorBiometrico
                    resultado = configIHM.LeitorBiometriaControlaMensalista
                ' For proximity reads only readers in Entrada mode count; Automatica and
                ' Monitoramento are not accepted here, unlike the keypad case.
                Case TiposPerifericos.LeitorProximidade
                    If configIHM.Leitor1.Configuracao = HenryPrimmeAcesso.ConfiguracoesLeitores.Entrada Then
                        resultado = configIHM.Leitor1ControlaMensalista
                    End If
                    If configIHM.Leitor2.Configuracao = HenryPrimmeAcesso.ConfiguracoesLeitores.Entrada Then
                        resultado = configIHM.Leitor2ControlaMensalista
                    End If
                    If configIHM.LeitorExterno.Configuracao = HenryPrimmeAcesso.ConfiguracoesLeitores.Entrada Then
                        resultado = configIHM.Leitor4ControlaMensalista
                    End If
                    If configIHM.Leitor5.Configuracao = HenryPrimmeAcesso.ConfiguracoesLeitores.Entrada Then
                        resultado = configIHM.Leitor5ControlaMensalista
                    End If
                ' For barcode reads Entrada, QRCode, Saida and Monitoramento qualify, but
                ' Automatica does not.
                Case TiposPerifericos.LeitorCodigoBarras
                    If configIHM.Leitor1.Configuracao = HenryPrimmeAcesso.ConfiguracoesLeitores.Entrada Or configIHM.Leitor1.Configuracao = HenryPrimmeAcesso.ConfiguracoesLeitores.QRCode Or configIHM.Leitor1.Configuracao = HenryPrimmeAcesso.ConfiguracoesLeitores.Saida Or configIHM.Leitor1.Configuracao = HenryPrimmeAcesso.ConfiguracoesLeitores.Monitoramento Then
                        resultado = configIHM.Leitor1ControlaMensalista
                    End If
                    If configIHM.Leitor2.Configuracao = HenryPrimmeAcesso.ConfiguracoesLeitores.Entrada Or configIHM.Leitor2.Configuracao = HenryPrimmeAcesso.ConfiguracoesLeitores.QRCode Or configIHM.Leitor2.Configuracao = HenryPrimmeAcesso.ConfiguracoesLeitores.Saida Or configIHM.Leitor2.Configuracao = HenryPrimmeAcesso.ConfiguracoesLeitores.Monitoramento Then
                        resultado = configIHM.Leitor2ControlaMensalista
                    End If
                    If configIHM.LeitorExterno.Configuracao = HenryPrimmeAcesso.ConfiguracoesLeitores.Entrada Or configIHM.LeitorExterno.Configuracao = HenryPrimmeAcesso.ConfiguracoesLeitores.QRCode Or configIHM.LeitorExterno.Configuracao = HenryPrimmeAcesso.ConfiguracoesLeitores.Saida Or configIHM.LeitorExterno.Configuracao = HenryPrimmeAcesso.ConfiguracoesLeitores.Monitoramento Then
                        resultado = configIHM.Leitor4ControlaMensalista
                    End If
                    If configIHM.Leitor5.Configuracao = HenryPrimmeAcesso.ConfiguracoesLeitores.Entrada Or configIHM.Leitor5.Configuracao = HenryPrimmeAcesso.ConfiguracoesLeitores.QRCode Or configIHM.Leitor5.Configuracao = HenryPrimmeAcesso.ConfiguracoesLeitores.Saida Or configIHM.Leitor5.Configuracao = HenryPrimmeAcesso.ConfiguracoesLeitores.Monitoramento Then
                        resultado = configIHM.Leitor5ControlaMensalista
                    End If
                ' NAO_IDENTIFICADO cannot reach this point because of the early return;
                ' LeitorCartaoTurno also leaves resultado False.
                Case TiposPerifericos.NAO_IDENTIFICADO
                    'só para dizer que ele foi tratado assim o IDE para de reclamar
                Case TiposPerifericos.LeitorCartaoTurno

            End Select
        ElseIf marca.ToUpper = "TECNIBRA" Then

            ' This brand's config is read through a shared RetornaConfig and holds one flag per
            ' peripheral type, including a second proximity reader, with no reader-mode checks.
            Dim configIHM_tecnibra As TecnibraTCAIHM.stuConfiguracoes = TecnibraTCAIHM.RetornaConfig(lstEQUIPAMENTOS(indiceEquipamento).Config)

            Select Case tipoPeriferico
                Case TiposPerifericos.Teclado
                    resultado = configIHM_tecnibra.LeitorTecladoControlaMensalista
                Case TiposPerifericos.LeitorCodigoBarras
                    resultado = configIHM_tecnibra.LeitorBarrasControlaMensalista
                Case TiposPerifericos.LeitorBiometrico
                    resultado = configIHM_tecnibra.LeitorBiometricoControlaMensalista
                Case TiposPerifericos.LeitorProximidade
                    resultado = configIHM_tecnibra.LeitorProximidadeControlaMensalista
                Case TiposPerifericos.LeitorProximidade2
                    resultado = configIHM_tecnibra.LeitorProximidade2ControlaMensalista
                Case TiposPerifericos.NAO_IDENTIFICADO
                    'só para dizer que ele foi tratado assim o IDE para de reclamar
                Case TiposPerifericos.LeitorCartaoTurno
            End Select

        ElseIf marca.ToUpper = "TOPDATA" Then
            ' This brand's config is converted by an InnerNativo instance from the same Config
            ' text.
            Dim configIHM_topData As InnerNativo.DadosConfiguracao = New InnerNativo(minhaSESSAO).ConverterConfiguracao(lstEQUIPAMENTOS(indiceEquipamento).Config)

            Select Case tipoPeriferico
                Case TiposPerifericos.Teclado
                    resultado = configIHM_topData.TecladoControlaMensalista
                Case TiposPerifericos.LeitorBiometrico
                    resultado = configIHM_topData.ModuloBiometricoControlaMensalista
                ' For barcode and proximity reads, the reader that fired comes from the access
                ' data that m_gerenciadorInners returns for the device code, not from the config.
                ' An origin other than Leitor1 or Leitor2 leaves False.
                Case TiposPerifericos.LeitorCodigoBarras, TiposPerifericos.LeitorProximidade
                    Dim dadosacesso As InnerNativo.DadosRequisicaoAcesso = m_gerenciadorInners.RetornarDadosAcesso(lstEQUIPAMENTOS(indiceEquipamento).Codigo)
                    If dadosacesso.Origem = InnerNativo.TOrigem.Leitor1 Then
                        resultado = configIHM_topData.Leitor1ControlaMensalista
                    End If
                    If dadosacesso.Origem = InnerNativo.TOrigem.Leitor2 Then
                        resultado = configIHM_topData.Leitor2ControlaMensalista
                    End If
            End Select
        End If

        Return resultado
    End Function

    ''' <summary>
    ''' Counts the person's eventos_registros rows whose date is within the inclusive date range and
    ''' whose hora is within the hour range, excluding long-duration entries, optionally limited to
    ''' listed equipment. Date and hour are filtered independently, so days 1 to 3 with hours 08:00
    ''' to 18:00 count only the 08:00 to 18:00 part of each day, not one continuous span.
    ''' </summary>
    Private Function RetornarQuantidadeDeAcessos(dataInicio As Date, _
                                                 dataFim As Date, _
                                                 horaInicio As Date, _
                                                 horaFim As Date, _
                                                 pessoaID As Integer, _
                                                 listaEquipamentos As String) As Long

        Dim sql As New System.Text.StringBuilder
        Dim acessosDatabase As DBA.IDBConnection = Cria_Database(minhaSESSAO)

        sql.Append("select count(id) as quantidade from eventos_registros where data >= ")
        ' Only the date part of dataInicio and dataFim is used. DataSQL renders it in the
        ' connection's own date syntax.
        sql.Append(acessosDatabase.DataSQL(dataInicio.Date) & " and data <=")
        sql.Append(acessosDatabase.DataSQL(dataFim.Date))
        sql.Append(" and hora >=")
        ' Only the time part of horaInicio and horaFim is used, as HH:mm:ss text converted by
        ' Segundos to match the stored hora values.
        sql.Append(Segundos(horaInicio.ToString("HH:mm:ss")) & " and hora <=")
        sql.Append(Segundos(horaFim.ToString("HH:mm:ss")))
        sql.Append(" and pessoa_id =")
        sql.Append(pessoaID)
        sql.Append(" and tipo <> ")
        ' The enum is cast to Byte so its numeric value, not its name, goes into the SQL text.
        sql.Append(CByte(Con_Registros_Online.EntradaLongaDuracao))

        ' The comma list is rebuilt from parsed integers only, so only digits reach the SQL.
        ' Example: "3, 7,abc" becomes IN (3,7). If nothing parses, no equipment filter is added
        ' and all equipment is counted.
        If Not String.IsNullOrEmpty(listaEquipamentos) Then
            Dim idsEquipamentos As New List(Of String)
            For Each item As String In listaEquipamentos.Split(","c)
                Dim idEquipamento As Integer
                If Integer.TryParse(item.Trim(), idEquipamento) Then
                    idsEquipamentos.Add(idEquipamento.ToString())
                End If
            Next
            If idsEquipamentos.Count > 0 Then
                sql.Append(" and equipamento_id IN (")
                sql.Append(String.Join(",", idsEquipamentos))
                sql.Append(")")
            End If
        End If

        ' A count query always returns exactly one row, so Rows(0) exists even when nothing
        ' matches, giving 0.
        Return CLng(acessosDatabase.RetornaTabela(sql.ToString(), 0).Rows(0)("quantidade"))
    End Function

    ''' <summary>
    ''' Stops at the first equipment of type 29; an empty list returns False.
    ''' </summary>
    Private Function TemAlgumInterlakenOnline(lstEquipamentos As List(Of Equipamentos.stuEQUIPAMENTO)) As Boolean
        For Each equipamento In lstEquipamentos
            If equipamento.Tipo = 29 Then
                Return True
            End If
        Next

        Return False
    End Function

    ''' <summary>
    ''' m_processos is declared WithEvents, as Handles requires. When the state handler assigns a
    ''' new Processos, this subscription moves to the new instance.
    ''' </summary>
    Private Sub DispararProcessoMensagemPopup(texto As String) Handles m_processos.AdicionarProcessoMensagemPopup
        DispararMetodoCallback(Sub(cb) cb.ProcessoMensagemPopup(texto))
    End Sub

    ''' <summary>
    ''' Runs acao on every registered client's callback channel. Contexts whose channel is not
    ''' Opened, or whose callback throws, are collected and removed only after the loop, because
    ''' removing them during the For Each would break the enumeration. A failing client never stops
    ''' delivery to the rest.
    ''' </summary>
    Private Sub DispararMetodoCallback(acao As Action(Of IComunicacaoCallback))
        Dim listaContextosClientesParaLimpar As New List(Of OperationContext)

        For Each contextoCliente In m_listaContextosClientesWcf
            If contextoCliente.Channel.State <> CommunicationState.Opened Then
                listaContextosClientesParaLimpar.Add(contextoCliente)
            Else
                Try
                    acao(contextoCliente.GetCallbackChannel(Of IComunicacaoCallback)())
                Catch ex As Exception
                    listaContextosClientesParaLimpar.Add(contextoCliente)
                End Try
            End If
        Next

        For Each contextoCliente In listaContextosClientesParaLimpar
            m_listaContextosClientesWcf.Remove(contextoCliente)
        Next
    End Sub

    ''' <summary>
    ''' Each client must call this over its own session before it can receive callbacks, since only
    ''' contexts stored here are reached by DispararMetodoCallback.
    ''' </summary>
    Public Sub AdicionarClienteContexto() Implements Comum.IWCFServicoOnline.AdicionarClienteContexto
        m_listaContextosClientesWcf.Add(OperationContext.Current)
    End Sub

    ''' <summary>
    ''' Filters the shared default view of dtMSG_ONLINE by name and returns the first row's valor.
    ''' The filter stays applied afterwards, and a name with no row makes the index 0 lookup throw.
    ''' </summary>
    Private Function RetornarMensagemDisplay(ByVal nomeMensagem As String) As String
        dtMSG_ONLINE.DefaultView.RowFilter = "nome = '" & nomeMensagem & "'"
        Return dtMSG_ONLINE.DefaultView(0).Item("valor").ToString()
    End Function

    ''' <summary>
    ''' Runs only when ESPECIAL_SPEED_INTELBRAS is set and Speed_Intelbras_Pasta is configured. It
    ''' then blocks, polling the folder for .jpg files about once a second while _online_em_execucao
    ''' stays True. Each file name supplies a timestamp, a direction flag and a plate; the plate
    ''' drives ticket exit or ticket creation, and the file is moved to the lidas subfolder.
    ''' </summary>
    Private Sub Alteracao_Speed_Intelbras()
        Dim tkt As New Tickets(minhaSESSAO)
        Dim Ticket As Tickets.stuTICKET
        Dim Reg_Online As New EventosRegistros(minhaSESSAO)
        Dim tabelaTicket As New TabelaPrecos(minhaSESSAO)
        Dim veic As Veiculos.stuVEICULO
        Dim Ve As New Veiculos(minhaSESSAO)
        Dim Terminal_id As Integer
        Dim tipoVeiculoId As Integer
        Dim pessoaID As Integer
        Dim EventosRegistros_Estacionamento As New EventosRegistrosEstacionamento(minhaSESSAO, False)
        If ESPECIAL_SPEED_INTELBRAS Then
            Dim cs As New Consultas(minhaSESSAO)
            Dim Pessoa As New Pessoas(minhaSESSAO)
            Dim dados_online As stuRESPOSTA_ONLINE
            Dim pasta As String = minhaSESSAO.LerConfig("Speed_Intelbras_Pasta")
            If Not String.IsNullOrEmpty(pasta) Then
                ' A trailing backslash is needed because later paths are built by plain
                ' concatenation, such as pasta & nome and pasta & "lidas\".
                If Not pasta.EndsWith("\") Then
                    pasta = pasta & "\"
                End If
                ' The setting must be exactly "True", case-sensitive, for tolerance exits to be
                ' attempted.
                Dim permiteSairApos As Boolean = minhaSESSAO.LerConfig("PermitirSaidaTicketTolerancia").Equals("True")
                Dim TempoMaximoSairTicket As Integer
                Dim leituraTempoMaximoSairTicket As String = minhaSESSAO.LerConfig("TempoMaximoSaidaTicket")
                ' An empty setting defaults to 15. A non-numeric value makes CInt throw outside
                ' any Try, leaving the method.
                If leituraTempoMaximoSairTicket = "" Then
                    TempoMaximoSairTicket = 15
                Else
                    TempoMaximoSairTicket = CInt(leituraTempoMaximoSairTicket)
                End If

                Try

                    ' The terminal and the vehicle type used for new vehicles are simply the first
                    ' row each query returns. If either query fails, the error is logged and the
                    ' value stays 0.
                    Dim tabelaTerminais As DataTable = cs.RetornaTabela("SELECT ID FROM EQUIPAMENTOS", 1)
                    Terminal_id = tabelaTerminais.Rows(0).Item(0)
                    tabelaTerminais.Dispose()

                    Dim tabelaTiposVeiculos As DataTable = cs.RetornaTabela("SELECT ID FROM TIPOS_VEICULOS", 1)
                    tipoVeiculoId = CInt(tabelaTiposVeiculos.Rows(0).Item(0))
                    tabelaTiposVeiculos.Dispose()


                Catch ex As Exception
                    GravaErro(minhaSESSAO, ex)
                End Try

                ' Any exception in a pass is logged and aborts the rest of that pass's files. It
                ' also skips the Sleep, so the next pass starts at once.
                While _online_em_execucao
                    Try


                        For Each arquivo As String In Directory.GetFiles(pasta, "*.jpg")
                            Dim arr() As String, nome As String
                            Dim data_execucao As Date, placa As String, Entrada As Boolean, EhEntrada As Boolean
                            nome = arquivo.Substring(arquivo.LastIndexOf("\"c) + 1)
                            ' Fields are split on underscores: field 0 starts with a
                            ' yyyyMMddHHmmss timestamp, field 2 equal to "1" sets EhEntrada, and
                            ' field 3 is taken as the plate. If the plate is the last field, it
                            ' keeps the .jpg extension.
                            arr = nome.Split("_")


                            ' Names with fewer than four fields are neither processed nor moved,
                            ' so they are found again on every pass.
                            If arr.Length > 3 Then
                                placa = arr(3)
                                ' String.Compare returns 0 for equal strings, and a nonzero result
                                ' converts to True. Plates equal to Desconhecido, ignoring case,
                                ' are skipped and their files are left in place.
                                If String.Compare(placa, "Desconhecido", True) Then
                                    ' The timestamp falls back to Now when field 0 is shorter than
                                    ' 14 characters or does not parse exactly.
                                    If arr(0).Length < 14 OrElse Not Date.TryParseExact(arr(0).Substring(0, 14), "yyyyMMddHHmmss", CultureInfo.InvariantCulture, DateTimeStyles.None, data_execucao) Then
                                        data_execucao = Now
                                    End If
                                    EhEntrada = (arr(2) = "1")
                                    Ticket = Nothing
                                    ' Entrada records whether LocalizarTicket found a ticket for
                                    ' the plate and filled Ticket. Ticket is reset first so a
                                    ' previous file's ticket cannot leak in.
                                    Entrada = tkt.LocalizarTicket(placa, Ticket)

                                    ' A pessoaID of 0 means no person has this plate as
                                    ' identifier, and the access is then treated as released
                                    ' without online validation.
                                    pessoaID = Pessoa.RetornaID(Pessoas.CamposPesquisa.NIdentificador, placa)

                                    If pessoaID <> 0 Then
                                        ' A known person with field 2 "1" and a found ticket is
                                        ' released directly. Otherwise ProcessaAcessoOnline
                                        ' validates the access, and on NaoTemAcesso it replays the
                                        ' plate as an entry and then an exit, keeping only the
                                        ' exit's answer.
                                        If EhEntrada And Entrada Then
                                            dados_online = New stuRESPOSTA_ONLINE
                                            dados_online.Liberacao = TiposRespostaOnline.Liberado
                                        Else
                                            dados_online = ProcessaAcessoOnline(placa, Terminal_id, EhEntrada, 255, False, data_execucao, TiposPerifericos.NAO_IDENTIFICADO, False, "", 0, False)
                                            If dados_online.TipoAcessoNegado = TipoAcessoNegado.NaoTemAcesso Then
                                                dados_online = ProcessaAcessoOnline(placa, Terminal_id, True, 255, False, data_execucao, TiposPerifericos.NAO_IDENTIFICADO, False, "", 0, False)
                                                dados_online = ProcessaAcessoOnline(placa, Terminal_id, False, 255, False, data_execucao, TiposPerifericos.NAO_IDENTIFICADO, False, "", 0, False)
                                            End If
                                            ' The message is stored only in Ticket.Observacoes,
                                            ' which is saved only if the creation branch below
                                            ' inserts this Ticket.
                                            Ticket.Observacoes = dados_online.Mensagem.Trim()
                                        End If
                                    Else
                                        dados_online = New stuRESPOSTA_ONLINE
                                        dados_online.Liberacao = TiposRespostaOnline.Liberado
                                    End If
                                    ' A refused access writes nothing for the ticket, but the file
                                    ' is still moved to lidas below.
                                    If dados_online.Liberacao = TiposRespostaOnline.Liberado Then
                                        ' With field 2 "1", the found ticket is checked for
                                        ' release. An empty Msg_sql records the exit on the ticket
                                        ' and clears its NIdentificador; otherwise the reason is
                                        ' registered in EventosRegistros.
                                        If EhEntrada Then
                                            Dim Msg_sql As String = ""
                                            If Entrada = False Then
                                                Msg_sql = "Ticket Não Encontrado"
                                            ElseIf Ticket.Cancelado Then
                                                Msg_sql = "Ticket cancelado"
                                            ElseIf Ticket.Estado = 0 Then
                                                Msg_sql = "Validar ticket"
                                                If permiteSairApos Then
                                                    Dim dadosCalculoTarifa As New TabelaPrecos.stuDadosCalculoTarifa
                                                    dadosCalculoTarifa.TipoVeiculoId = Ticket.TipoVeiculoID
                                                    dadosCalculoTarifa.EntradaDataHora = Ticket.EntradaDataHora
                                                    dadosCalculoTarifa.SaidaDataHora = data_execucao
                                                    dadosCalculoTarifa.CobrancaDataHora = data_execucao
                                                    dadosCalculoTarifa.PagouEntrada = False

                                                    Dim resCalculo As TabelaPrecos.stuCALCULO_TARIFA = tabelaTicket.CalcularTarifaTicket(dadosCalculoTarifa)

                                                    If resCalculo.ValorPagar = 0.0 Then
                                                        'calcula e libera
                                                        tkt.SalvarPagamentoTicket(Ticket.ID, Terminal_id, 0, 0.0, resCalculo.TabelaPrecoDescricao, 0, "", 0.0, Tickets.TipoPagamento.Dinheiro, "", Now, "")
                                                        Msg_sql = ""
                                                    End If
                                                End If
                                            ElseIf Ticket.Estado = Tickets.TipoEstadoTicket.Concluido Then
                                                Msg_sql = "Ticket concluido"
                                            ElseIf Ticket.Estado = Tickets.TipoEstadoTicket.Pago Then
                                                ' A paid ticket is rejected once
                                                ' ExpirouToleranciaParaSaidaAposPagamento reports
                                                ' that TempoMaximoSairTicket minutes have passed.
                                                If tkt.ExpirouToleranciaParaSaidaAposPagamento(Ticket, TempoMaximoSairTicket) Then
                                                    Msg_sql = "Ticket vencido  "
                                                Else
                                                    Msg_sql = ""
                                                End If
                                            End If
                                            If Msg_sql = "" Then
                                                tkt.SalvarSaidaTicket(Ticket.ID, Terminal_id, 0)
                                                tkt.AtualizaNIdentificador(Ticket.ID, "")
                                            Else
                                                Reg_Online.IncluirRegistro(placa, Msg_sql, data_execucao, Terminal_id)
                                            End If

                                        Else
                                            ' With field 2 not "1", a plate that already has a
                                            ' ticket is rejected. Otherwise the vehicle is created
                                            ' if missing, an open ticket is inserted for it, and
                                            ' any nonzero insertion result is registered as an
                                            ' error.
                                            Dim Msg_sql As String = ""
                                            If Entrada Then
                                                Msg_sql = "Ticket Já Existente"
                                            Else
                                                veic = Nothing
                                                If Ve.LocalizarVeiculo(placa, veic) = False Then
                                                    veic.Placa = placa
                                                    veic.TipoVeiculoID = tipoVeiculoId
                                                    Ve.IncluirVeiculo(veic)
                                                    ' The vehicle is looked up again after insertion so
                                                    ' veic carries the ID the database assigned, which
                                                    ' the ticket needs.
                                                    Ve.LocalizarVeiculo(placa, veic)
                                                End If
                                                Ticket.EntradaDataHora = data_execucao
                                                Ticket.EntradaEquipamentoID = Terminal_id
                                                Ticket.EntradaUsuarioID = minhaSESSAO.DadosUsuario.ID
                                                Ticket.EntradaConfirmado = True
                                                Ticket.Estado = Tickets.TipoEstadoTicket.[Aberto]
                                                Ticket.NIdentificador = placa
                                                Ticket.PessoaID = pessoaID
                                                Ticket.VeiculoID = veic.ID
                                                Dim resultado_tkt As Tickets.ResultadoGravacaoTicket = tkt.IncluirTicket(Ticket)
                                                If resultado_tkt <> 0 Then
                                                    Msg_sql = "Erro Ticket - " & resultado_tkt.ToString
                                                End If

                                            End If
                                            If Msg_sql <> "" Then
                                                Reg_Online.IncluirRegistro(placa, Msg_sql, data_execucao, Terminal_id)
                                            End If

                                        End If
                                    End If

                                    ' File.Move throws when the destination exists, so a
                                    ' same-named file already in lidas is deleted first. This lets
                                    ' a reprocessed name be archived again.
                                    If File.Exists(pasta & "lidas\" & nome) Then
                                        File.Delete(pasta & "lidas\" & nome)
                                    End If
                                    File.Move(pasta & nome, pasta & "lidas\" & nome)
                                End If
                            End If
                        Next
                        Thread.Sleep(1000)
                    Catch ex As Exception
                        GravaErro(minhaSESSAO, ex)
                    End Try


                End While
            End If
        End If

    End Sub

    ''' <summary>
    ''' Logs the device ID and the translated state, then finds the device index by ID. It stores
    ''' the state in arrCONFIGS and runs the device's connected or disconnected process when that
    ''' process ID is nonzero.
    ''' </summary>
    Private Sub TopDataEstadoComunicacaoOnlineHandler(dadosEquipamento As Equipamentos.stuEQUIPAMENTO, conectado As Boolean) Handles m_gerenciadorInners.EstadoComunicacaoOnline
        Try
            Dim complementoLog As String

            If conectado Then
                complementoLog = " - " & minhaSESSAO.TraduzPalavra("Conectado")
            Else
                complementoLog = " - " & minhaSESSAO.TraduzPalavra("Desconectado")
            End If



            ' ID.ToString("000") pads to three digits; for example, device 7 logs as 007 -
            ' Conectado, after translation.
            log_comu.SalvarLinha(Con_Registros_LOG.Online, dadosEquipamento.ID.ToString("000") & complementoLog)

            ' Integer.MaxValue acts as a not-found marker: an ID missing from lstEQUIPAMENTOS
            ' fails the length check below and the handler exits without changes.
            Dim indiceEquipamento As Integer = Integer.MaxValue

            For i As Integer = 0 To lstEQUIPAMENTOS.Count - 1
                If lstEQUIPAMENTOS(i).ID = dadosEquipamento.ID Then
                    indiceEquipamento = i
                    Exit For
                End If
            Next

            If indiceEquipamento >= arrCONFIGS.Length Then
                Exit Sub
            End If

            arrCONFIGS(indiceEquipamento).Conectado = conectado

            ' A fresh Processos is created on every state change, and ExecutaProcesso receives Me
            ' as context.
            m_processos = New Processos(minhaSESSAO)
            If arrCONFIGS(indiceEquipamento).Conectado AndAlso lstEQUIPAMENTOS(indiceEquipamento).ProcessoConectadoID <> 0 Then
                m_processos.ExecutaProcesso(lstEQUIPAMENTOS(indiceEquipamento).ProcessoConectadoID, Me)

            ElseIf arrCONFIGS(indiceEquipamento).Conectado = False AndAlso lstEQUIPAMENTOS(indiceEquipamento).ProcessoDesconectadoID <> 0 Then
                m_processos.ExecutaProcesso(lstEQUIPAMENTOS(indiceEquipamento).ProcessoDesconectadoID, Me)
            End If
        Catch ex As Exception
            ' Exceptions are reported through GerouException instead of escaping into the device
            ' manager that raised the event.
            RaiseEvent GerouException(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Turns a device's online access event into a reply. It logs the raw event and decides entry
    ''' or exit, applies the urn rules for visitors, and validates through ProcessaAcessoOnline
    ''' unless a reply is already set. It then adjusts the reply, sends it with ResponderOnline and
    ''' logs what was sent.
    ''' </summary>
    Private Sub TopDataRegistroOnlineHandler(dadosEquipamento As Equipamentos.stuEQUIPAMENTO, dadosAcesso As InnerNativo.DadosAcessoOnline) Handles m_gerenciadorInners.RegistroOnline
        Try
            Dim eventoSaida As Boolean = dadosAcesso.TipoRegistro = InnerNativo.TRegistroOnline.Saida

            ' With urn control, every Leitor2 read counts as an exit whatever TipoRegistro says.
            If dadosEquipamento.ControlarUrna AndAlso dadosAcesso.Origem = InnerNativo.TOrigem.Leitor2 Then
                'se estiver controlando urna deve sempre entrar como se fosse saída (push do fim de curso de retorno)
                eventoSaida = True
            End If

            log_comu.SalvarLinha(dadosAcesso.Matricula, dadosAcesso.DataHora.Date, dadosAcesso.DataHora.ToString("HH:mm:ss"), dadosEquipamento.Codigo, dadosAcesso.EhMaster, dadosAcesso.Funcao, False, eventoSaida, Not dadosEquipamento.Catraca, dadosEquipamento.ID, 0, dadosAcesso.Periferico, "0")

            Dim dadosOnline As stuRESPOSTA_ONLINE = New stuRESPOSTA_ONLINE()
            Dim cadastroPessoas As Pessoas = New Pessoas(minhaSESSAO)
            Dim ehPush As Boolean = False

            ' For visitors at urn devices, an undefined registration may take its type from the
            ' reader, Leitor1 as Entrada and Leitor2 as Saida. eventoSaida is not recomputed, so
            ' this only affects the Indefinido check further down.
            If dadosEquipamento.ControlarUrna AndAlso cadastroPessoas.EhVisitante(dadosAcesso.Matricula) Then
                If dadosAcesso.IgnorarAmbosLadosParaVisitante AndAlso dadosAcesso.TipoRegistro = InnerNativo.TRegistroOnline.Indefinido Then
                    If dadosAcesso.Origem = InnerNativo.TOrigem.Leitor1 Then
                        dadosAcesso.TipoRegistro = InnerNativo.TRegistroOnline.Entrada
                    ElseIf dadosAcesso.Origem = InnerNativo.TOrigem.Leitor2 Then
                        dadosAcesso.TipoRegistro = InnerNativo.TRegistroOnline.Saida
                    End If
                ElseIf eventoSaida AndAlso dadosAcesso.Origem <> InnerNativo.TOrigem.Leitor2 Then
                    dadosOnline.Liberacao = TiposRespostaOnline.Liberado
                    dadosOnline.Mensagem = Tira_Acentos(CentralizaTexto(minhaSESSAO.TraduzPalavra("Deposite"), 16) & CentralizaTexto(minhaSESSAO.TraduzPalavra("o cartão"), 16))
                End If
            End If

            ' An empty Mensagem means no reply was decided yet, so the access is validated with
            ' Nothing as the date.
            If String.IsNullOrEmpty(dadosOnline.Mensagem) Then
                dadosOnline = ProcessaAcessoOnline(dadosAcesso.Matricula, dadosEquipamento.ID, eventoSaida, dadosAcesso.Funcao, dadosAcesso.EhMaster, Nothing, dadosAcesso.Periferico, False, "", 0, False)
            End If

            ' A visitor released for exit through Leitor2 on an urn device gets the Recolhendo
            ' message, and ehPush tells ResponderOnline to answer as a push.
            If dadosEquipamento.ControlarUrna AndAlso dadosOnline.EhVisitante AndAlso dadosOnline.Liberacao = TiposRespostaOnline.LiberadoSaida AndAlso dadosAcesso.Origem = InnerNativo.TOrigem.Leitor2 Then
                dadosOnline.Mensagem = Tira_Acentos(CentralizaTexto(minhaSESSAO.TraduzPalavra("Recolhendo"), 16) & CentralizaTexto(minhaSESSAO.TraduzPalavra("o cartão").ToLower(), 16))
                ehPush = True
            End If

            ' An undefined registration type is blocked unless the reply is plain Liberado or an
            ' automatic side was used. For example, LiberadoSaida with LadoAutomaticoUsado False
            ' becomes Bloqueado.
            If dadosAcesso.TipoRegistro = InnerNativo.TRegistroOnline.Indefinido AndAlso dadosOnline.Liberacao <> TiposRespostaOnline.Liberado AndAlso Not dadosOnline.LadoAutomaticoUsado Then
                dadosOnline.Liberacao = TiposRespostaOnline.Bloqueado
            End If

            ' A reply without a message time gets 3 as its default.
            If dadosOnline.TempoMensagem = 0 Then
                dadosOnline.TempoMensagem = 3
            End If

            m_gerenciadorInners.ResponderOnline(dadosEquipamento.Codigo, dadosOnline, ehPush)

            Dim mensagemLogNativa As String

            ' Builds the reply log line from the ID padded to 5 digits, the message, the time
            ' padded to 3 and the numeric Liberacao padded to 3. For example, ID 12, message OK,
            ' time 3 and a Liberacao value of 1 give 00012 OK 003 001.
            mensagemLogNativa = String.Format("{0} {1} {2} {3}", dadosEquipamento.ID.ToString.PadLeft(5, "0"c), dadosOnline.Mensagem, dadosOnline.TempoMensagem.ToString.PadLeft(3, "0"c), CInt(dadosOnline.Liberacao).ToString.PadLeft(3, "0"c))

            log_comu.SalvarLinha(TipoPacoteRegistro.Acionamento, mensagemLogNativa)
        Catch ex As Exception
            RaiseEvent GerouException(ex)
        End Try
    End Sub


End Class
