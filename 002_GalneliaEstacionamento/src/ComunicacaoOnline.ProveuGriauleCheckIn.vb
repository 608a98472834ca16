' Reacts to events raised by the access devices held in objPRIMME, objPROVEU, objSECBIO,
' objCHECK_IN and objCamerasBioWeb, turning each event into log lines, access decisions, turnstile
' rotation records or configured processes. Most handlers first find the device by ID in
' lstEQUIPAMENTOS and reuse that position in arrCONFIGS, so both collections must keep the same
' order. Access requests are logged and passed to ProcessaAcessoOnline, and its stuRESPOSTA_ONLINE
' goes back to the device. Check-in and camera requests may then forward a granted decision to
' another configured device through LiberarAcesso. Offline batches are read from a device, handed
' to ComunicacaoOffline.ProcessaRegistrosOffline and cleared only afterwards, and failures are
' raised as GerouException, with most device handlers also calling ReiniciarServicoOnline.
Imports Galnelia.Comum.Equipamentos
Imports System.ServiceModel
Imports System.Threading

Partial Public Class ComunicacaoOnline
    Implements Comum.IWCFServicoOnline

#Region "Eventos Classes PORT do Acesso"
    ''' <summary>
    ''' Coleta os registros offline de um equipamento específico
    ''' </summary>
    Private Sub ColetarRegistrosOffPrimme(ByVal indiceEquipamento As Integer)


        ' Looks for the objPRIMME entry with the same ID as lstEQUIPAMENTOS(indiceEquipamento);
        ' indiceEquipamento must be a valid position in lstEQUIPAMENTOS, and when no entry
        ' matches, the method returns before logging anything.
        Dim eq_objetoPrimme As Integer
        Try

            eq_objetoPrimme = -1
            For i As Integer = 0 To objPRIMME.Count - 1
                If objPRIMME(i).DadosEquipamentoOnline.ID = lstEQUIPAMENTOS(indiceEquipamento).ID Then
                    eq_objetoPrimme = i
                    Exit For
                End If
            Next

            If eq_objetoPrimme = -1 Then Exit Sub

            Dim col_registros As New ComunicacaoOffline(minhaSESSAO)
            Dim resp As Comum.stuRESPOSTA_OFFLINE
            Dim equipamento As Comum.HenryPrimmeAcesso = objPRIMME.Item(eq_objetoPrimme)
            Dim codEquipamento As Integer = equipamento.DadosEquipamentoOnline.ID

            log_comu.SalvarLinha(Comum.TipoPacoteRegistro.TextoLivre2PC, minhaSESSAO.TraduzPalavra("Inicia coleta registros offline") & " - " & minhaSESSAO.TraduzPalavra("Equipamento") & " ID:" & codEquipamento.ToString("00000"))

            ' The request must be sent before the wait below, which polls ColetaOffEmEspera every
            ' 100 ms on the calling thread; there is no time limit, so this method blocks for as
            ' long as the device keeps that flag set.
            equipamento.SolicitarInicioColetaOff()

            While (equipamento IsNot Nothing AndAlso equipamento.ColetaOffEmEspera)
                System.Threading.Thread.Sleep(100)
            End While

            If equipamento Is Nothing Then Exit Sub
            col_registros.ProcessaRegistrosOffline(equipamento.RetornaListaDadosOffline)
            If equipamento Is Nothing Then LogarFimColetaOffline(codEquipamento, False) : Exit Sub

            ' Clearing comes only after ProcessaRegistrosOffline returns, so if processing throws,
            ' control jumps to the Catch and the device keeps its list for a later collection.
            equipamento.ApagaListaDadosOffline()
            LogarFimColetaOffline(codEquipamento, resp.ErroComunicacao)

        Catch ex As Exception
            RaiseEvent GerouException(ex)
        End Try

    End Sub
    ''' <summary>
    ''' Efetua log indicando com sucesso ou erro a coleta dos regsitros offline de um equipamento
    ''' </summary>
    Private Sub LogarFimColetaOffline(ByVal codigoEquipamento As Integer, ByVal erro As Boolean)
        ' The phrase is chosen before TraduzPalavra, so the translation key is the whole sentence
        ' ending in "erros" or "êxito". The separator is ": " on error and " - " on success, and
        ' the ID is padded to five digits, e.g. 7 becomes "00007".
        log_comu.SalvarLinha(Comum.TipoPacoteRegistro.TextoLivre2PC, _
                             minhaSESSAO.TraduzPalavra(String.Format("Coleta offline concluída com {0}", If(erro, "erros", "êxito"))) & _
                             If(erro, ": ", " - ") & _
                             minhaSESSAO.TraduzPalavra("Equipamento") & " ID:" & codigoEquipamento.ToString("00000"))
    End Sub

    ''' <summary>
    ''' Registra os movimentos executados pelo operador no aparelho.
    ''' </summary>
    Private Sub objPRIMME_EventoOnline(ByVal equipamentoID As Integer, ByVal dados As String)
        ' Handles a raw text message from an objPRIMME device: the payload is logged with the
        ' device ID, split into fields and acted on according to its first field, either as a
        ' rotation record or as a ticket to print.
        Dim dadosCapturados() As String
        Dim sentido As Char
        Dim varNumeroCracha As String
        Dim tkt As ComunicacaoOnline.sDADOS_TICKET_ONLINE
        Dim equip As Comum.HenryPrimmeAcesso

        log_comu.SalvarLinha(Comum.TipoPacoteRegistro.TextoLivre2PC, equipamentoID.ToString("000") & " " & dados)

        ' Splitting on "]" yields positional fields; for example "81]123]x]2" gives "81", "123",
        ' "x", "2", which below records a rotation in direction "S" for badge "123".
        dadosCapturados = dados.ToString().Split("]"c)

        ' For codes "81" and "84" the message needs at least four fields. Only a fourth field
        ' equal to "2" gives "S"; any other value, including an empty one, is recorded as "E".
        If dadosCapturados(0) = "81" Or dadosCapturados(0) = "84" Then
            'registro de giro
            If dadosCapturados(3) = "2" Then
                sentido = "S"
            Else
                sentido = "E"
            End If
            varNumeroCracha = dadosCapturados(1)
            ' GravaGiro gets the badge from the second field and 0 as its last argument, the same
            ' 0 that the status-based rotation handlers pass with an empty badge.
            GravaGiro(equipamentoID, sentido, varNumeroCracha, 0)
        End If

        If dadosCapturados(0) = "95" Then
            ' For code "95" a ticket is printed only when the device's online data has
            ' ControlarTicketsEstacionamento set. The ticket is built by CriaNovoTicketOnline, and
            ' its printer lines and NIdentificador go back to the same device through
            ' ImprimirTicketAcesso.
            equip = RetornarInstanciaPrimme(equipamentoID)

            If equip.DadosEquipamentoOnline.ControlarTicketsEstacionamento = True Then

                ' ******************************
                '  TICKETS OBRIGATORIOS
                ' ******************************
                Dim t As Tickets
                t = New Tickets(minhaSESSAO, False)

                tkt = CriaNovoTicketOnline(equipamentoID, TicketsLayouts.TipoTicket.EntradaViaHenryLinha8x)

                equip.ImprimirTicketAcesso(equip.DadosEquipamentoOnline, tkt.LinhasImpressora, tkt.DadosTicket.NIdentificador)
            End If
        End If

    End Sub

    ''' <summary>
    ''' Handles a connection change from objPROVEU: it logs the change, stores the new state in
    ''' arrCONFIGS at the device's position and runs the process configured for that state, where a
    ''' process ID of 0 means none.
    ''' </summary>
    Private Sub objPROVEU_MudouEstadoOnline(ByVal Conectado As Boolean, ByVal EquipamentoID As Integer) Handles objPROVEU.MudouEstadoOnline
        Dim indiceEquipamento As Integer = -1
        Dim txtStatus As String

        Try

            If Conectado = True Then
                txtStatus = " - " & minhaSESSAO.TraduzPalavra("Conectado")
            Else
                txtStatus = " - " & minhaSESSAO.TraduzPalavra("Desconectado")
            End If

            log_comu.SalvarLinha(Comum.TipoPacoteRegistro.TextoLivre2PC, EquipamentoID.ToString("000") & txtStatus)

            For indiceEQP As Integer = 0 To lstEQUIPAMENTOS.Count - 1
                If lstEQUIPAMENTOS(indiceEQP).ID = EquipamentoID Then
                    indiceEquipamento = indiceEQP
                    Exit For
                End If
            Next

            ' arrCONFIGS is indexed by the position found in lstEQUIPAMENTOS, so both must list
            ' equipment in the same order. This guard stops an equipment that was not found or
            ' an index past the end of arrCONFIGS.
            If indiceEquipamento = -1 OrElse indiceEquipamento >= arrCONFIGS.Length Then Exit Sub

            arrCONFIGS(indiceEquipamento).Conectado = Conectado

            ' A new Processos replaces m_processos on every state change, so that field holds the
            ' instance from the most recent change handled here.
            m_processos = New Processos(minhaSESSAO)

            If arrCONFIGS(indiceEquipamento).Conectado = True Then
                If lstEQUIPAMENTOS(indiceEquipamento).ProcessoConectadoID <> 0 Then
                    m_processos.ExecutaProcesso(lstEQUIPAMENTOS(indiceEquipamento).ProcessoConectadoID, Me)
                End If
            Else
                If lstEQUIPAMENTOS(indiceEquipamento).ProcessoDesconectadoID <> 0 Then
                    m_processos.ExecutaProcesso(lstEQUIPAMENTOS(indiceEquipamento).ProcessoDesconectadoID, Me)
                End If
            End If
        Catch ex As Exception

            RaiseEvent GerouException(ex)

            ' Any failure while handling the change is reported and the online service is
            ' restarted, unlike the check-in and camera handlers, which only report.
            ReiniciarServicoOnline()

        End Try

    End Sub

    ''' <summary>
    ''' Answers an access request from an objPROVEU unit; indiceProveu is passed back unchanged to
    ''' RespondeOnline so the reply reaches the unit that asked.
    ''' </summary>
    Private Sub objPROVEU_RegistroOnline(ByVal indiceProveu As Integer, ByVal idEquipamento As Integer, ByVal numeroCracha As String, ByVal periferico As Comum.TiposPerifericos, ByVal operacao As Comum.ProveuAcesso.TipoSentidoProveu, ByVal dataHora As String, ByVal crachaMestre As String) Handles objPROVEU.RegistroOnline

        Dim resp As New Comum.stuRESPOSTA_ONLINE

        ' The default answer denies access with a "Sem resposta / Tente novamente" message. The
        ' unit receives it if ProcessaAcessoOnline throws, because the reply block below still
        ' runs after the first Catch.
        With resp
            .Liberacao = Comum.TiposRespostaOnline.Nao

            ' Each line is centred to 16 characters, giving 32 characters that the reply below
            ' cuts back into two 16-character halves.
            .Mensagem = Comum.modPUBLICO.CentralizaTexto(minhaSESSAO.TraduzPalavra("Sem resposta", True), 16) & _
                        Comum.modPUBLICO.CentralizaTexto(minhaSESSAO.TraduzPalavra("Tente novamente"), 16)
            .TempoMensagem = 3
        End With

        Dim stmIndiceEquipamento As Integer = -1
        Try
            For j = 0 To lstEQUIPAMENTOS.Count - 1
                If lstEQUIPAMENTOS(j).ID = idEquipamento Then
                    stmIndiceEquipamento = j
                    Exit For
                End If
            Next

            ' When the ID is not in lstEQUIPAMENTOS, the method exits without sending any reply to
            ' the unit.
            If stmIndiceEquipamento = -1 OrElse stmIndiceEquipamento >= lstEQUIPAMENTOS.Count Then Exit Sub

            ' The request is logged with the current date and HH:mm time before any decision, so a
            ' request whose decision fails still leaves this line.
            log_comu.SalvarLinha(numeroCracha, Now.Date, Now.ToString("HH:mm"), lstEQUIPAMENTOS(stmIndiceEquipamento).Codigo, False, 0, False, _
                                 operacao = Comum.ProveuAcesso.TipoSentidoProveu.Saida, False, idEquipamento, _
                                 , periferico)

            ' The exit flag is true only when the unit reported TipoSentidoProveu.Saida; every
            ' other direction, including NaoIdentificado, is processed as an entry.
            resp = ProcessaAcessoOnline(numeroCracha, idEquipamento, operacao = Comum.ProveuAcesso.TipoSentidoProveu.Saida, 255, False, Nothing, periferico, False, "", 0, False)

            ' A time of 0 from ProcessaAcessoOnline is replaced by 3, the same value the default
            ' answer uses.
            If resp.TempoMensagem = 0 Then
                resp.TempoMensagem = 3
            End If

        Catch ex As Exception

            RaiseEvent GerouException(ex)

            ReiniciarServicoOnline()

        End Try

        Dim liberenaoGiro As Comum.ProveuAcesso.TipoAcaoAcesso
        ' Maps the decision to a unit action. A denial gives Naoliberou, and any granted answer
        ' for an unidentified direction gives NaoentrouGirou, as IgnoraTudo also does;
        ' LiberaEntrada and LiberaSaida give EntrouGirou and SaiuGirou. The direction test comes
        ' first, so an unidentified direction never yields EntrouGirou or SaiuGirou.
        Try
            'Calcula se ouve giro depois da liberação
            If resp.Liberacao = Comum.TiposRespostaOnline.Nao Then
                liberenaoGiro = Comum.ProveuAcesso.TipoAcaoAcesso.Naoliberou
            Else
                If operacao = Comum.ProveuAcesso.TipoSentidoProveu.NaoIdentificado Then
                    liberenaoGiro = Comum.ProveuAcesso.TipoAcaoAcesso.NaoentrouGirou
                ElseIf resp.Liberacao = Comum.TiposRespostaOnline.LiberaEntrada Then
                    liberenaoGiro = Comum.ProveuAcesso.TipoAcaoAcesso.EntrouGirou
                ElseIf resp.Liberacao = Comum.TiposRespostaOnline.LiberaSaida Then
                    liberenaoGiro = Comum.ProveuAcesso.TipoAcaoAcesso.SaiuGirou
                ElseIf resp.Liberacao = Comum.TiposRespostaOnline.IgnoraTudo Then
                    liberenaoGiro = Comum.ProveuAcesso.TipoAcaoAcesso.NaoentrouGirou
                End If
            End If

            'Resposta para o PROVEU
            objPROVEU.RespondeOnline(indiceProveu, liberenaoGiro, Comum.ProveuAcesso.TipoAcaoBiometria.Nada, resp.Mensagem.PadRight(32).Substring(0, 16), resp.Mensagem.PadRight(32).Substring(16, 16), resp.TempoMensagem)

            ' The reply just sent padded Mensagem to 32 characters and split it in two. A
            ' 20-character text therefore shows its first 16 characters, then 4 characters plus 12
            ' spaces, and anything past 32 characters is not shown; this log line keeps the full
            ' message.
            log_comu.SalvarLinha(Comum.TipoPacoteRegistro.RespostaComum2PC, CInt(resp.Liberacao).ToString & " - " & resp.Mensagem & " - " & resp.TempoMensagem.ToString)

        Catch ex As Exception

            RaiseEvent GerouException(ex)

            ReiniciarServicoOnline()

        End Try

    End Sub

    ''' <summary>
    ''' Records a rotation when an objPROVEU unit reports Entrou ("E") or Saiu ("S"), passing an
    ''' empty badge and 0. Desistencia, NaoReconheceu and Timeout are only logged, and any other
    ''' status does nothing.
    ''' </summary>
    Private Sub objPROVEU_StatusOnline(ByVal EquipamentoID As Integer, ByVal status As Comum.ProveuAcesso.TipoStatusProveu) Handles objPROVEU.StatusOnline
        Dim sentidoGiro As Char

        Try

            For i As Integer = 0 To lstEQUIPAMENTOS.Count - 1
                If lstEQUIPAMENTOS(i).ID = EquipamentoID Then
                    Exit For
                End If
            Next

            If status = Comum.ProveuAcesso.TipoStatusProveu.Entrou Or status = Comum.ProveuAcesso.TipoStatusProveu.Saiu Then
                If status = Comum.ProveuAcesso.TipoStatusProveu.Entrou Then
                    sentidoGiro = "E"

                ElseIf status = Comum.ProveuAcesso.TipoStatusProveu.Saiu Then
                    sentidoGiro = "S"
                End If

                log_comu.SalvarLinha(Comum.TipoPacoteRegistro.LogdeGiro0, "GIRO " & EquipamentoID.ToString & " " & sentidoGiro.ToString())

                GravaGiro(EquipamentoID, sentidoGiro, "", 0)

            ElseIf status = Comum.ProveuAcesso.TipoStatusProveu.Desistencia Then

                log_comu.SalvarLinha(Comum.TipoPacoteRegistro.LogdeGiro0, EquipamentoID.ToString & " - Desistencia de Acesso")

            ElseIf status = Comum.ProveuAcesso.TipoStatusProveu.NaoReconheceu Then

                log_comu.SalvarLinha(Comum.TipoPacoteRegistro.LogdeGiro0, EquipamentoID.ToString & " - Falha na Verificação Biometrica")

            ElseIf status = Comum.ProveuAcesso.TipoStatusProveu.Timeout Then

                log_comu.SalvarLinha(Comum.TipoPacoteRegistro.LogdeGiro0, EquipamentoID.ToString & " - Nao Girou")

            End If
        Catch ex As Exception

            RaiseEvent GerouException(ex)

            ReiniciarServicoOnline()

        End Try

    End Sub

    ''' <summary>
    ''' Reads the offline list that objPROVEU holds for the device, processes it and clears it; an
    ''' empty list is only logged, so nothing is processed or cleared.
    ''' </summary>
    Private Sub objPROVEU_ExistemRegistrosOffline(EquipamentoID As Integer) Handles objPROVEU.ExistemRegistrosOffline

        Try
            Dim qtdeRecebida As Integer
            Dim coletarOffline As ComunicacaoOffline

            log_comu.SalvarLinha(Comum.TipoPacoteRegistro.TextoLivre2PC, minhaSESSAO.TraduzPalavra("Existem Registros Offline") & " - " & minhaSESSAO.TraduzPalavra("Equipamento") & " ID:" & EquipamentoID.ToString("00000"))

            coletarOffline = New ComunicacaoOffline(minhaSESSAO)

            log_comu.SalvarLinha(Comum.TipoPacoteRegistro.TextoLivre2PC, minhaSESSAO.TraduzPalavra("Coletar Registros Offline") & " - " & minhaSESSAO.TraduzPalavra("Equipamento") & " ID:" & EquipamentoID.ToString("00000"))

            ' RetornaListaDadosOffline is called again at the processing step, so the count logged
            ' here and the records processed come from separate calls.
            qtdeRecebida = objPROVEU.RetornaListaDadosOffline(EquipamentoID).Count

            If qtdeRecebida > 0 Then
                log_comu.SalvarLinha(Comum.TipoPacoteRegistro.TextoLivre2PC, minhaSESSAO.TraduzPalavra("Coletados") & " " & qtdeRecebida.ToString() & " " & minhaSESSAO.TraduzPalavra("registros").ToLower() & " - " & minhaSESSAO.TraduzPalavra("Equipamento") & " ID:" & EquipamentoID.ToString("00000"))
                coletarOffline.ProcessaRegistrosOffline(objPROVEU.RetornaListaDadosOffline(EquipamentoID))
                ' Clearing follows processing, so a throw from ProcessaRegistrosOffline leaves the
                ' records on objPROVEU and restarts the service through the Catch.
                objPROVEU.ApagaListaDadosOffline(EquipamentoID)
            End If
        Catch ex As Exception

            RaiseEvent GerouException(ex)

            ReiniciarServicoOnline()

        End Try

    End Sub

#End Region

#Region "Eventos Griaule"

    ''' <summary>
    ''' Handles an objSECBIO access request: it logs the request, then either denies it at once when
    ''' semDigital is set or asks ProcessaAcessoOnline, and sends the resulting stuRESPOSTA_ONLINE
    ''' back through ResponderOnline.
    ''' </summary>
    Private Sub objGRIAULE_AcessoOnline(pessoaId As Integer, matricula As String, equipamentoId As Integer, sentido As Comum.BiometriaGalnelia.Sentido, semDigital As Boolean, periferico As Comum.TiposPerifericos) Handles objSECBIO.AcessoOnline

        Try

            Dim indexEquipamento As Integer = -1

            For indexAux As Integer = 0 To lstEQUIPAMENTOS.Count() - 1
                If lstEQUIPAMENTOS(indexAux).ID = equipamentoId Then
                    indexEquipamento = indexAux
                    Exit For
                End If
            Next indexAux

            ' An ID missing from lstEQUIPAMENTOS ends the handler with no reply to the device.
            If indexEquipamento = -1 Then
                Return
            End If

            ' The attempt is logged with the time to the second before any decision is made.
            log_comu.SalvarLinha(matricula, Date.Now.Date, Date.Now.ToString("HH:mm:ss"), _
                                 lstEQUIPAMENTOS(indexEquipamento).Codigo, _
                                 False, 255, Not semDigital, sentido = Comum.BiometriaGalnelia.Sentido.Saida, _
                                 Not lstEQUIPAMENTOS(indexEquipamento).Catraca, equipamentoId, , periferico, "0")

            Dim respostaOnline As New Comum.stuRESPOSTA_ONLINE
            Dim registro As New Comum.EventosRegistros.stuREGISTRO

            ' registro is filled in both branches, but IncluirRegistro stores it, as a
            ' NegadoPorPessoa event, only on the semDigital path.
            With registro
                .PessoaID = pessoaId
                .Data = Date.Now.Date
                .Hora = Comum.modPUBLICO.Segundos(Date.Now.ToString("HH:mm:ss"))
                .EquipamentoID = equipamentoId
                .Tipo = Comum.EventosRegistros.TipoEventoRegistro.NegadoPorPessoa

                If semDigital Then
                    Dim eventosRegistros As New Comum.EventosRegistros(minhaSESSAO)
                    ' The text is two 16-character lines. The first is the translated words ACESSO
                    ' and NEGADO, upper-cased, joined by two spaces and centred; the second is the
                    ' translated "Não permitido" padded on the right. The same text becomes both
                    ' the event description and the reply, with TempoMensagem 0.
                    .Descricao = Comum.modPUBLICO.CentralizaTexto(String.Format("{0}  {1}", _
                                                                          minhaSESSAO.TraduzPalavra("ACESSO").ToUpper(), _
                                                                          minhaSESSAO.TraduzPalavra("NEGADO").ToUpper()), _
                                                            16) & minhaSESSAO.TraduzPalavra("Não permitido").PadRight(16)
                    .Descricao.TrimStart()

                    respostaOnline.TempoMensagem = 0
                    respostaOnline.Mensagem = .Descricao

                    eventosRegistros.IncluirRegistro(registro)
                Else
                    ' Without semDigital, the exit flag is true only for Sentido.Saida, and the
                    ' response comes entirely from ProcessaAcessoOnline.
                    respostaOnline = ProcessaAcessoOnline(matricula, equipamentoId, sentido = Comum.BiometriaGalnelia.Sentido.Saida, _
                                                      255, False, Nothing, periferico, False, "", 0, False)
                End If
            End With

            objSECBIO.ResponderOnline(equipamentoId, respostaOnline)

            log_comu.SalvarLinha(Comum.TipoPacoteRegistro.RespostaComum2PC, _
                    String.Format("{0} ID:{1} {2} {3}", _
                                  minhaSESSAO.TraduzPalavra("Equipamento"), _
                                  equipamentoId.ToString("00000"), respostaOnline.Mensagem, _
                                  respostaOnline.TempoMensagem))

        Catch ex As Exception

            RaiseEvent GerouException(ex)

            ReiniciarServicoOnline()

        End Try

    End Sub

    ''' <summary>
    ''' Same connection-change handling as for objPROVEU: the state goes into arrCONFIGS at the
    ''' device's lstEQUIPAMENTOS position, and the connected or disconnected process runs when its
    ''' ID is not 0.
    ''' </summary>
    Private Sub objSECBIO_EstadoComunicacao(equipamentoId As Integer, conectado As Boolean) Handles objSECBIO.EstadoComunicacao

        Try
            Dim indexEquipamento As Integer = -1

            For indexAux As Integer = 0 To lstEQUIPAMENTOS.Count() - 1
                If lstEQUIPAMENTOS(indexAux).ID = equipamentoId Then
                    indexEquipamento = indexAux
                    Exit For
                End If
            Next indexAux

            If indexEquipamento = -1 Then
                Return
            End If

            arrCONFIGS(indexEquipamento).Conectado = conectado

            m_processos = New Processos(minhaSESSAO)

            If arrCONFIGS(indexEquipamento).Conectado = True Then
                If lstEQUIPAMENTOS(indexEquipamento).ProcessoConectadoID <> 0 Then
                    m_processos.ExecutaProcesso(lstEQUIPAMENTOS(indexEquipamento).ProcessoConectadoID, Me)
                End If
            Else
                If lstEQUIPAMENTOS(indexEquipamento).ProcessoDesconectadoID <> 0 Then
                    m_processos.ExecutaProcesso(lstEQUIPAMENTOS(indexEquipamento).ProcessoDesconectadoID, Me)
                End If
            End If

        Catch ex As Exception

            RaiseEvent GerouException(ex)

            ReiniciarServicoOnline()

        End Try

    End Sub

    Private Sub objGRIAULE_GirouBraco(equipamentoId As Integer, sentido As Char?) Handles objSECBIO.GirouBraco

        Try
            ' sentido may be empty; Nothing becomes a space, so the log and GravaGiro receive " "
            ' instead of a direction letter.
            Dim sentidoChar As Char = If(sentido.HasValue = False, " "c, sentido.Value)

            log_comu.SalvarLinha(Comum.TipoPacoteRegistro.LogdeGiro0, _
                     String.Format("{0} - {1} Id: {2} - {3}: {4}", _
                     minhaSESSAO.TraduzPalavra("Giro"), _
                     minhaSESSAO.TraduzPalavra("Equipamento"), _
                     equipamentoId, _
                     minhaSESSAO.TraduzPalavra("Sentido"), _
                     sentidoChar))

            GravaGiro(equipamentoId, sentidoChar, "", 0)

        Catch ex As Exception

            RaiseEvent GerouException(ex)

            ReiniciarServicoOnline()

        End Try

    End Sub

#End Region

#Region "Evento Check-In"

    ''' <summary>
    ''' Handles a check-in request. It logs the request, decides through ProcessaAcessoOnline with
    ''' the CheckIn peripheral type and answers the check-in device by its code. When access was
    ''' granted, it forwards the decision to the device configured as EquipamentoLiberaAcesso.
    ''' </summary>
    Private Sub objCHECK_IN_AcessoOnline(equipamentoId As Integer, equipamentoCodigo As String, identificador As String, ehSaida As Boolean) Handles objCHECK_IN.AcessoOnline

        Try
            log_comu.SalvarLinha(identificador, Date.Now.Date, Date.Now.ToString("HH:mm:ss"), equipamentoCodigo, _
                                     False, 255, False, False, True, equipamentoId, , Comum.TiposPerifericos.CheckIn)

            Dim resposta As Comum.stuRESPOSTA_ONLINE = ProcessaAcessoOnline(identificador, equipamentoId, ehSaida, 255, False, Nothing, Comum.TiposPerifericos.CheckIn, False, "", Nothing, True)
            objCHECK_IN.ResponderAcessoOnline(equipamentoCodigo, resposta)


            ' The forward target comes from the check-in device's own stored configuration, read
            ' through RetornaConfig and ConverterConfiguracoes; a value of 0 or less means no
            ' forward.
            Dim eqp As New Galnelia.Comum.Equipamentos(minhaSESSAO)
            Dim configCheckin As Galnelia.Comum.CheckIn.ConfiguracoesCheckIn = objCHECK_IN.ConverterConfiguracoes(eqp.RetornaConfig(equipamentoId))
            Dim liberarEquipamentoId As Integer = configCheckin.EquipamentoLiberaAcesso

            If resposta.Liberacao <> Comum.TiposRespostaOnline.Nao AndAlso liberarEquipamentoId > 0 Then
                Dim equipamentoLiberar As New Comum.Equipamentos.stuEQUIPAMENTO
                eqp.LocalizarEquipamento(liberarEquipamentoId, equipamentoLiberar)
                ' The forwarded response copies the identifier, decision, person data and message
                ' from the check-in decision but takes its TempoMensagem from the target's
                ' TempoMsg as found by LocalizarEquipamento.
                LiberarAcesso(liberarEquipamentoId, New Comum.stuRESPOSTA_ONLINE With {.NIdentificador = identificador, .Liberacao = resposta.Liberacao, .TempoMensagem = equipamentoLiberar.TempoMsg, .PessoaNome = resposta.PessoaNome, .PessoaFoto = resposta.PessoaFoto, .EhVisitante = resposta.EhVisitante, .PessoaClassificacao = resposta.PessoaClassificacao, .Mensagem = resposta.Mensagem})
            End If

            ' The code is left-padded with zeros to five characters, e.g. "42" becomes "00042";
            ' longer codes are kept whole.
            log_comu.SalvarLinha(Comum.TipoPacoteRegistro.RespostaComum2PC, String.Format("ID: {0}. C: {1}. {2} {3}", equipamentoId.ToString("000"), equipamentoCodigo.PadLeft(5, "0"c), resposta.Mensagem, resposta.TempoMensagem))
        Catch ex As Exception
            RaiseEvent GerouException(ex)
        End Try

    End Sub

    ''' <summary>
    ''' Same connection handling as the other devices, with the state logged by ID and zero-padded
    ''' code; failures are only reported, without restarting the service.
    ''' </summary>
    Private Sub objCHECK_IN_EstadoComunicacao(equipamentoId As Integer, equipamentoCodigo As String, conectado As Boolean) Handles objCHECK_IN.EstadoComunicacao

        Try
            Dim estado As String = If(conectado, minhaSESSAO.TraduzPalavra("Conectado"), minhaSESSAO.TraduzPalavra("Desconectado"))
            Dim logTexto As String = String.Format("ID: {0}. C: {1}. {2}", equipamentoId.ToString("000"), equipamentoCodigo.PadLeft(5, "0"c), estado)

            log_comu.SalvarLinha(Comum.TipoPacoteRegistro.TextoLivre2PC, logTexto)

            Dim indexEquipamento As Integer = -1

            For indexAux As Integer = 0 To lstEQUIPAMENTOS.Count() - 1
                If lstEQUIPAMENTOS(indexAux).ID = equipamentoId Then
                    indexEquipamento = indexAux
                    Exit For
                End If
            Next indexAux

            If indexEquipamento = -1 Then
                Return
            End If

            arrCONFIGS(indexEquipamento).Conectado = conectado

            m_processos = New Processos(minhaSESSAO)

            If arrCONFIGS(indexEquipamento).Conectado = True Then
                If lstEQUIPAMENTOS(indexEquipamento).ProcessoConectadoID <> 0 Then
                    m_processos.ExecutaProcesso(lstEQUIPAMENTOS(indexEquipamento).ProcessoConectadoID, Me)
                End If
            Else
                If lstEQUIPAMENTOS(indexEquipamento).ProcessoDesconectadoID <> 0 Then
                    m_processos.ExecutaProcesso(lstEQUIPAMENTOS(indexEquipamento).ProcessoDesconectadoID, Me)
                End If
            End If
        Catch ex As Exception
            RaiseEvent GerouException(ex)
        End Try

    End Sub

#End Region

#Region "Evento CamerasBioWeb"

    ''' <summary>
    ''' Handles a camera access request the same way as check-in, but the forward target is read
    ''' from the device's Config in lstEQUIPAMENTOS through the matching objCamerasBioWeb entry.
    ''' </summary>
    Private Sub objCamerasBioWeb_AcessoOnline(equipamentoId As Integer, equipamentoCodigo As String, numeroIdentificador As String, ehSaida As Boolean)

        Try
            log_comu.SalvarLinha(numeroIdentificador, Date.Now.Date, Date.Now.ToString("HH:mm:ss"), equipamentoCodigo, _
                                     False, 255, False, False, True, equipamentoId, , Comum.TiposPerifericos.CameraBioWeb)

            Dim resposta As Comum.stuRESPOSTA_ONLINE = ProcessaAcessoOnline(numeroIdentificador, equipamentoId, ehSaida, 255, False, Nothing, Comum.TiposPerifericos.CameraBioWeb, False, "", 0, True)

            ' First throws when no item matches, either here or in objCamerasBioWeb below; the
            ' Catch then reports the failure, and no response log line is written.
            Dim ConfigProcesso As String = lstEQUIPAMENTOS.First(Function(item) item.ID = equipamentoId).Config
            'Obtem EquipamentoID do equipamento config
            Dim camConfig As Comum.CameraBioWeb = objCamerasBioWeb.First(Function(item) item.EquipamentoID = equipamentoId)
            Dim liberarEquipamentoId As Integer = camConfig.ConverterConfiguracoes(ConfigProcesso).EquipamentoLiberaAcesso
            If resposta.Liberacao <> Comum.TiposRespostaOnline.Nao AndAlso liberarEquipamentoId > 0 Then

                ' A decision is forwarded only if the target is also in lstEQUIPAMENTOS, whose
                ' TempoMsg then sets the forwarded display time.
                If lstEQUIPAMENTOS.Any(Function(item) item.ID = liberarEquipamentoId) Then
                    Dim equipamentoLiberar As Comum.Equipamentos.stuEQUIPAMENTO = lstEQUIPAMENTOS.First(Function(item) item.ID = liberarEquipamentoId)
                    LiberarAcesso(liberarEquipamentoId, New Comum.stuRESPOSTA_ONLINE With {.NIdentificador = numeroIdentificador, .Liberacao = resposta.Liberacao, .TempoMensagem = equipamentoLiberar.TempoMsg, .PessoaNome = resposta.PessoaNome, .PessoaFoto = resposta.PessoaFoto, .EhVisitante = resposta.EhVisitante, .PessoaClassificacao = resposta.PessoaClassificacao, .Mensagem = resposta.Mensagem})
                End If

            End If

            log_comu.SalvarLinha(Comum.TipoPacoteRegistro.RespostaComum2PC, String.Format("ID: {0}. C: {1}. {2} {3}", equipamentoId.ToString("000"), equipamentoCodigo.PadLeft(5, "0"c), resposta.Mensagem, resposta.TempoMensagem))
        Catch ex As Exception
            RaiseEvent GerouException(ex)
        End Try

    End Sub

    ''' <summary>
    ''' Connection change for a camera device. This handler has no Try, so a failure propagates to
    ''' the caller, and unlike the other state handlers it passes the device ID as a third argument
    ''' to ExecutaProcesso.
    ''' </summary>
    Private Sub objCamerasBioWeb_MudouEstado(equipamento As Comum.Equipamentos.stuEQUIPAMENTO, conectado As Boolean)
        log_comu.SalvarLinha( _
                Comum.TipoPacoteRegistro.TextoLivre2PC, _
                equipamento.ID.ToString().PadLeft(5, "0"c) & " - Status: " & _
                minhaSESSAO.TraduzPalavra(If(conectado, "Conectado", "Desconectado")))

        Dim indiceEquipamento As Integer = -1
        For i As Integer = 0 To lstEQUIPAMENTOS.Count - 1
            If lstEQUIPAMENTOS(i).ID = equipamento.ID Then
                indiceEquipamento = i
                Exit For
            End If
        Next
        ' A device not in lstEQUIPAMENTOS, or whose position is past the end of arrCONFIGS, is
        ' only logged.
        If indiceEquipamento = -1 OrElse indiceEquipamento >= arrCONFIGS.Length Then Exit Sub
        arrCONFIGS(indiceEquipamento).Conectado = conectado

        m_processos = New Processos(minhaSESSAO)

        If conectado = True Then
            If lstEQUIPAMENTOS(indiceEquipamento).ProcessoConectadoID <> 0 Then
                m_processos.ExecutaProcesso(lstEQUIPAMENTOS(indiceEquipamento).ProcessoConectadoID, _
                                            Me, _
                                            lstEQUIPAMENTOS(indiceEquipamento).ID)
            End If
        Else
            If lstEQUIPAMENTOS(indiceEquipamento).ProcessoDesconectadoID <> 0 Then
                m_processos.ExecutaProcesso(lstEQUIPAMENTOS(indiceEquipamento).ProcessoDesconectadoID, _
                                            Me, _
                                            lstEQUIPAMENTOS(indiceEquipamento).ID)
            End If
        End If
    End Sub

#End Region


End Class
