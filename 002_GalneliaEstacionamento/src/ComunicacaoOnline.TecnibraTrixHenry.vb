' Event handlers for several families of access devices (TecniBra, Trix, GAR, MAXTEL, Henry6x,
' Primme) that connect driver objects to this online service. Most handlers find the equipment's
' position in lstEQUIPAMENTOS by ID and use that same position in arrCONFIGS, so the two
' collections are expected to stay aligned by index. State-change handlers store the Conectado
' flag and run the configured connect or disconnect process through a new Processos instance kept
' in m_processos. Access handlers pass the request to ProcessaAcessoOnline and send the result
' back to the matching driver object. Offline records go through ComunicacaoOffline, and many
' failures restart the online service through ReiniciarServicoOnline.
Imports System.Threading
Imports Galnelia.Comum
Partial Public Class ComunicacaoOnline
    Implements IWCFServicoOnline

#Region "TecniBra Catraca"

    ''' <summary>
    ''' Handles a TecniBra connection change: runs the connect or disconnect process, records the
    ''' state, and on connect collects the device's buffered offline records. It works with two
    ''' indexes: indiceEquip points into lstEQUIPAMENTOS and arrCONFIGS, and indiceLista points into
    ''' objTEC.
    ''' </summary>
    Private Sub objTEC_MudouEstadoComunicacao(Conectado As Boolean, IDEquipamento As Integer)
        Dim indiceLista As Integer
        Dim i As Integer
        Dim indiceEquip As Integer
        Dim strConectado As String
        Dim ObjCom As New ComunicacaoOffline(minhaSESSAO)

        Try

            For i = 0 To lstEQUIPAMENTOS.Count - 1
                If lstEQUIPAMENTOS(i).ID = IDEquipamento Then
                    indiceEquip = i
                    Exit For
                End If
            Next

            ' Guards the arrCONFIGS access below, because lstEQUIPAMENTOS may hold more entries
            ' than arrCONFIGS.
            If indiceEquip >= Me.arrCONFIGS.Length Then Exit Sub

            'retorna o objeto que gerou evento
            For indiceLista = 0 To objTEC.Count - 1
                If objTEC(indiceLista).EquipamentoID = IDEquipamento Then
                    Exit For
                End If
            Next
            ' When the loop runs to the end without a match, indiceLista equals objTEC.Count, so
            ' no driver object raised this event and nothing is done.
            If indiceLista >= objTEC.Count Then Exit Sub

            ' A new Processos is created for each state change and stored in m_processos, where
            ' other handlers such as the printer-button handler also read it.
            m_processos = New Processos(minhaSESSAO)

            If Conectado AndAlso lstEQUIPAMENTOS(indiceEquip).ProcessoConectadoID <> 0 Then
                m_processos.ExecutaProcesso(lstEQUIPAMENTOS(indiceEquip).ProcessoConectadoID, Me)
            End If
            If (Not Conectado) AndAlso lstEQUIPAMENTOS(indiceEquip).ProcessoDesconectadoID <> 0 Then
                m_processos.ExecutaProcesso(lstEQUIPAMENTOS(indiceEquip).ProcessoDesconectadoID, Me)
            End If

            Me.arrCONFIGS(indiceEquip).Conectado = Conectado

            If Conectado Then
                strConectado = " - " & minhaSESSAO.TraduzPalavra("Conectado")
            Else
                strConectado = " - " & minhaSESSAO.TraduzPalavra("Desconectado")
            End If
            ' The ID is zero-padded to five digits, so equipment 42 is logged as "00042 -
            ' Conectado" (the word is translated).
            log_comu.SalvarLinha(TipoPacoteRegistro.GERAL, IDEquipamento.ToString("00000") & strConectado)

            If Conectado Then

                ' Processando stays True while offline records are collected and goes back to
                ' False only when the loop ends. If an exception is thrown, the Catch block
                ' restarts the service and the flag is not reset here.
                Me.arrCONFIGS(indiceEquip).Processando = True

                ObjCom.NaoAlterarComunicacaoOnline(True)

                Dim equip As TecnibraTCAIHM = objTEC(indiceLista)

                ' Polls up to five times with a 3-second sleep after each failed check, so it
                ' waits up to 15 seconds. For example, if the device reports its offline records
                ' on the third check, they are processed after 6 seconds of sleep. If it never
                ' reports them, they are not collected.
                For i = 1 To 5
                    If equip.RecebeRegistrosOffline Then
                        ObjCom.ProcessaRegistrosOffline(equip.RetornaListaDadosOffline, Nothing)
                        ' The device's list is cleared only after ProcessaRegistrosOffline
                        ' returns, so a failure during processing leaves the records on the driver
                        ' object.
                        equip.ApagaListaDadosOffline()
                        Exit For
                    End If
                    Thread.Sleep(3000)
                Next
                equip = Nothing

                Me.arrCONFIGS(indiceEquip).Processando = False

            End If

        Catch ex As Exception
            GravaErro(minhaSESSAO, ex)
            Me.ReiniciarServicoOnline()
        End Try
    End Sub

    ''' <summary>
    ''' A reconnection only marks the equipment as connected again. Unlike a full connection change,
    ''' it runs no process and collects no offline records.
    ''' </summary>
    Private Sub objTEC_HouveReconexao(IDEquipamento As Integer)
        Try
            ' The translated text is passed through Tira_Acentos before it is logged.
            log_comu.SalvarLinha(TipoPacoteRegistro.GERAL, IDEquipamento.ToString("00000") & " - " & Comum.modPUBLICO.Tira_Acentos(minhaSESSAO.TraduzPalavra("Houve Reconexão")))
            Dim indiceEquip As Integer
            For i As Integer = 0 To Me.lstEQUIPAMENTOS.Count - 1
                If lstEQUIPAMENTOS(i).ID = IDEquipamento Then
                    indiceEquip = i
                    Exit For
                End If
            Next
            If indiceEquip >= Me.arrCONFIGS.Length Then Exit Sub

            Me.arrCONFIGS(indiceEquip).Conectado = True

        Catch ex As Exception
            GravaErro(minhaSESSAO, ex)
            Me.ReiniciarServicoOnline()
        End Try
    End Sub

    ''' <summary>
    ''' Handles the ticket-printer button: it builds a default entry ticket and either prints it on
    ''' the device or shows the message on the display. Only the first objTEC entry with a matching
    ''' ID is served.
    ''' </summary>
    Public Sub objTEC_BotaoImpressoraPressionado(Id_Equip As Integer)

        Try
            Dim indice As Integer = 0
            log_comu.SalvarLinha(TipoPacoteRegistro.GERAL, "BOTAO IMPRESSORA " & Id_Equip.ToString)

            For indice = 0 To objTEC.Count - 1
                If objTEC(indice).EquipamentoID = Id_Equip Then

                    ' Cria a resposta online com o ticket padrão
                    Dim mensagemOnline As sDADOS_TICKET_ONLINE = CriaNovoTicketOnline(Id_Equip, TicketsLayouts.TipoTicket.EntradaViaTecnibraIhm)

                    ' Verifica se deve executar o processo por botao
                    Dim equip = lstEQUIPAMENTOS.Find(Function(g) g.ID = Id_Equip)
                    ' Find returns the default value when no equipment has this ID. Any resulting
                    ' exception is caught below and logged, and this handler does not restart the
                    ' service.
                    Dim config = TecnibraTCAIHM.RetornaConfig(equip.Config)

                    ' Executa o processo
                    If config.ProcessoBotaoId <> 0 AndAlso Not Comum.modPUBLICO.UsaMiniAcesso Then
                        ' Runs the configured button process unless the configured ID is 0 or
                        ' UsaMiniAcesso is set. It uses whatever Processos instance m_processos
                        ' currently holds.
                        m_processos.ExecutaProcesso(config.ProcessoBotaoId, Me)
                    End If

                    ' MensagemDisplay is read as two 16-character display lines (0–15 and 16–31),
                    ' so it must be at least 32 characters long. A shorter message makes Substring
                    ' throw, and the exception ends up in the Catch block.
                    If mensagemOnline.DadosTicket.NIdentificador IsNot Nothing Then
                        ' Imprime no equipamento
                        objTEC(indice).EnviaImpressaoTicket(mensagemOnline.MensagemDisplay.Substring(0, 16), mensagemOnline.MensagemDisplay.Substring(16, 16), mensagemOnline.DadosTicket.NIdentificador, String.Join(String.Empty, mensagemOnline.LinhasImpressora))
                    Else
                        ' Envia a mensagem para o display
                        objTEC(indice).MensagemOnlineDisplay(mensagemOnline.MensagemDisplay)
                    End If

                    Exit For
                End If
            Next
        Catch ex As Exception
            GravaErro(minhaSESSAO, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Printer status reports are logged. Only an OK status, meaning the ticket was printed, goes
    ''' on to release the barrier on the same equipment.
    ''' </summary>
    Public Sub objTEC_StatusImpressora(Id_Equip As Integer, Status As TecnibraTCAIHM.TipoStatusImpressora)
        log_comu.SalvarLinha(TipoPacoteRegistro.GERAL, "STATUS IMPRESSORA " & Id_Equip.ToString & " " & Status.ToString)

        If Status = TecnibraTCAIHM.TipoStatusImpressora.OK Then
            'aciona a saída depois da bilhetagem

            Dim dadosEquip As Equipamentos.stuEQUIPAMENTO
            Dim i As Integer
            Try
                'seta a msg e o tempo defaul de 3 segundos
                i = 0
                dadosEquip = Nothing
                For i = 0 To lstEQUIPAMENTOS.Count - 1
                    If lstEQUIPAMENTOS(i).ID = Id_Equip Then
                        dadosEquip = lstEQUIPAMENTOS(i)
                        Exit For
                    End If
                Next

                ' TempoMsg is the display time. When it is 0 (not set), 3 seconds is used instead.
                If dadosEquip.TempoMsg = 0 Then dadosEquip.TempoMsg = 3

                For i = 0 To objTEC.Count - 1
                    If objTEC(i).EquipamentoID = Id_Equip Then
                        ' Both display texts are exactly 16 characters long, which fills one
                        ' display line each. "D" and the time are passed to the device together
                        ' with them.
                        objTEC(i).EnviaAcessoLiberado("    Acionando   ", "     cancela    ", "D", dadosEquip.TempoMsg)
                        Exit For
                    End If
                Next

            Catch ex As Exception
                GravaErro(minhaSESSAO, ex)
            End Try
        End If
    End Sub

#End Region

#Region "Trix"

    ''' <summary>
    ''' Collects the offline records a Trix device has reported. The list is read once to count it
    ''' and again to process it, and it is cleared only when the count was above zero.
    ''' </summary>
    Private Sub objTRIX_ColetouOff(equipamentoId As Integer) Handles objTRIX.ColetouOff
        Try
            Dim qtdRegs As Integer
            log_comu.SalvarLinha(TipoPacoteRegistro.GERAL, minhaSESSAO.TraduzPalavra("Existem Registros Offline") & " - " & minhaSESSAO.TraduzPalavra("Equipamento") & " ID:" & equipamentoId.ToString("00000"))
            Dim ObjCom As New ComunicacaoOffline(minhaSESSAO)

            log_comu.SalvarLinha(TipoPacoteRegistro.GERAL, minhaSESSAO.TraduzPalavra("Coletar Registros Offline") & " - " & minhaSESSAO.TraduzPalavra("Equipamento") & " ID:" & equipamentoId.ToString("00000"))

            ' An empty list produces no "collected" log line, no processing and no clear.
            qtdRegs = objTRIX.RetornaListaDadosOffline(equipamentoId).Count
            If qtdRegs > 0 Then
                log_comu.SalvarLinha(TipoPacoteRegistro.GERAL, minhaSESSAO.TraduzPalavra("Coletados") & " " & qtdRegs.ToString & " " & minhaSESSAO.TraduzPalavra("registros").ToLower & " - " & minhaSESSAO.TraduzPalavra("Equipamento") & " ID:" & equipamentoId.ToString("00000"))
                ObjCom.ProcessaRegistrosOffline(objTRIX.RetornaListaDadosOffline(equipamentoId), Nothing)
                objTRIX.ApagaListaDadosOffline(equipamentoId)
            End If
        Catch ex As Exception
            ' Unlike the TecniBra handlers, this handler raises GerouException instead of calling
            ' GravaErro, and then restarts the service.
            RaiseEvent GerouException(ex)
            Me.ReiniciarServicoOnline()
        End Try
    End Sub

    ''' <summary>
    ''' Trix connection change. It logs the state, finds the equipment's position, runs the connect
    ''' or disconnect process and stores the flag.
    ''' </summary>
    Private Sub objTrix_MudouEstado(Conectado As Boolean, EquipamentoId As Integer) Handles objTRIX.MudouEstado
        If Conectado Then
            log_comu.SalvarLinha(TipoPacoteRegistro.GERAL, minhaSESSAO.TraduzPalavra("EquipamentoId") & ": " & EquipamentoId.ToString & " - " & "Status: " & minhaSESSAO.TraduzPalavra("Conectado"))
        Else
            log_comu.SalvarLinha(TipoPacoteRegistro.GERAL, minhaSESSAO.TraduzPalavra("EquipamentoId") & ": " & EquipamentoId.ToString & " - " & "Status: " & minhaSESSAO.TraduzPalavra("Desconectado"))
        End If
        Dim indiceEquip As Integer
        For indiceEquip = 0 To lstEQUIPAMENTOS.Count - 1
            If lstEQUIPAMENTOS(indiceEquip).ID = EquipamentoId Then
                Exit For
            End If
        Next

        ' When the loop finds no match, it ends with indiceEquip equal to lstEQUIPAMENTOS.Count.
        ' This check then skips the update whenever that value is not a valid arrCONFIGS position.
        If indiceEquip < Me.arrCONFIGS.Length Then

            m_processos = New Processos(minhaSESSAO)

            If Conectado AndAlso lstEQUIPAMENTOS(indiceEquip).ProcessoConectadoID <> 0 Then
                m_processos.ExecutaProcesso(lstEQUIPAMENTOS(indiceEquip).ProcessoConectadoID, Me)
            End If
            If (Not Conectado) AndAlso lstEQUIPAMENTOS(indiceEquip).ProcessoDesconectadoID <> 0 Then
                m_processos.ExecutaProcesso(lstEQUIPAMENTOS(indiceEquip).ProcessoDesconectadoID, Me)
            End If

            arrCONFIGS(indiceEquip).Conectado = Conectado
        End If

    End Sub

    ''' <summary>
    ''' Records an arm rotation: the direction comes from the driver, and empty/zero values are
    ''' passed for the remaining GravaGiro arguments.
    ''' </summary>
    Private Sub objTRIX_GirouBraco(DadosGiro As Comum.TrixXTM.stDadosGiro) Handles objTRIX.Girou
        Dim log As String = String.Format("Giro - EquipamentoId: {0} - Sentido: {1}", DadosGiro.id_Equip, DadosGiro.Sentido)
        log_comu.SalvarLinha(TipoPacoteRegistro.GIRO, log)
        GravaGiro(DadosGiro.id_Equip, DadosGiro.Sentido, "", 0)
    End Sub

    ''' <summary>
    ''' Handles an online access request from Trix: it logs the raw access, asks
    ''' ProcessaAcessoOnline for a decision, sends it to the device addressed by its numeric code,
    ''' and logs the result.
    ''' </summary>
    Private Sub objTRIX_RecebeuRegistroOn(DadosRecebidos As Comum.TrixXTM.stDadosAcesso) Handles objTRIX.RegistroOnline
        Dim resp As New stuRESPOSTA_ONLINE
        Dim mensagem As String
        Dim i As Integer = 0

        For i = 0 To Me.lstEQUIPAMENTOS.Count - 1
            If Me.lstEQUIPAMENTOS(i).ID = DadosRecebidos.Equipamento_id Then
                ' The access is logged once for every lstEQUIPAMENTOS entry with this ID. The flag
                ' argument is the inverse of that entry's Catraca setting.
                log_comu.SalvarLinha(DadosRecebidos.Matricula, DadosRecebidos.DataHora.Date, DadosRecebidos.DataHora.ToString("HH:mm:ss"), DadosRecebidos.Equipamento_codigo, False, 255, False, DadosRecebidos.EhSaida, Not Me.lstEQUIPAMENTOS(i).Catraca, DadosRecebidos.Equipamento_id, 0, DadosRecebidos.Periferico, "0")
            End If
        Next
        resp = ProcessaAcessoOnline(DadosRecebidos.Matricula, DadosRecebidos.Equipamento_id, DadosRecebidos.EhSaida, 255, False, Nothing, DadosRecebidos.Periferico, False, "", 0, False)
        ' Equipamento_codigo is converted with CByte, so any code outside 0–255 throws here, and
        ' this handler has no Catch.
        objTRIX.EnviarRespostaOnline(resp, CByte(DadosRecebidos.Equipamento_codigo))

        ' The response has already been sent by this point, so the 3-second default only changes
        ' the logged text, not what the device received.
        If resp.TempoMensagem = 0 Then
            resp.TempoMensagem = 3
        End If
        mensagem = String.Format("{0} ID:{1} {2} {3}", minhaSESSAO.TraduzPalavra("Equipamento"), DadosRecebidos.Equipamento_codigo, resp.Mensagem, resp.TempoMensagem)

        log_comu.SalvarLinha(TipoPacoteRegistro.LIBERACAO, mensagem)
    End Sub

    ''' <summary>
    ''' Forwards log lines produced inside the Trix driver to the shared communication log.
    ''' </summary>
    Public Sub objTRIX_SalvarLog(Tipo As TipoPacoteRegistro, Linha As String) Handles objTRIX.SalvarLog
        log_comu.SalvarLinha(Tipo, Linha)
    End Sub

#End Region

#Region "GAR"

    ''' <summary>
    ''' GAR online read. The card is always treated as an entry (Saida False) with function 255, and
    ''' the decision is sent to every objIR entry with this ID.
    ''' </summary>
    Private Sub objIR_RegistroOn(NIdentificador As String, EquipID As Integer)
        Dim strCartao As String = NIdentificador
        ' Pads the card to 20 digits and the ID to 5, so card "1234" on equipment 7 is logged as
        ' sixteen zeros followed by "1234 - 00007".
        log_comu.SalvarLinha(TipoPacoteRegistro.ENTRADA, strCartao.ToString.PadLeft(20, "0"c) & " - " & EquipID.ToString.PadLeft(5, "0"c))
        Dim resp As stuRESPOSTA_ONLINE = ProcessaAcessoOnline(strCartao, EquipID, False, 255, False, Nothing, Nothing, False, "", 0, False)
        ' The loop has no Exit For, so two drivers with the same ID would each get the response
        ' and each write a LIBERACAO line.
        For i = 0 To objIR.Count - 1
            If objIR(i).EquipamentoID = EquipID Then
                log_comu.SalvarLinha(TipoPacoteRegistro.LIBERACAO, resp.Mensagem & " - " & CInt(resp.Liberacao).ToString)
                objIR(i).ResponderOnline(resp)
            End If
        Next
    End Sub

#End Region

#Region "MAXTEL"

    ''' <summary>
    ''' MAXTEL online read. It follows the same path as the GAR handler, except that the device
    ''' supplies the entry or exit direction, which is passed on and logged.
    ''' </summary>
    Private Sub objMAXTEL_RegistroOn(Cartao As String, EquipamentoID As Integer, Saida As Boolean)
        Dim strCartao As String = Cartao
        log_comu.SalvarLinha(TipoPacoteRegistro.ENTRADA, strCartao.ToString.PadLeft(20, "0"c) & " - " & EquipamentoID.ToString.PadLeft(5, "0"c) & " - " & Saida.ToString)
        Dim resp As stuRESPOSTA_ONLINE = ProcessaAcessoOnline(strCartao, EquipamentoID, Saida, 255, False, Nothing, Nothing, False, "", 0, False)
        For i = 0 To objMAXTEL.Count - 1
            If objMAXTEL(i).EquipamentoID = EquipamentoID Then
                log_comu.SalvarLinha(TipoPacoteRegistro.LIBERACAO, resp.Mensagem & " - " & CInt(resp.Liberacao).ToString)
                objMAXTEL(i).ResponderOnline(resp)
            End If
        Next
    End Sub

#End Region

#Region "Henry6x"

    ''' <summary>
    ''' Collects a Henry6x device's offline records. Online communication for that equipment is
    ''' stopped with Finalizar first and started again with Iniciar afterwards, so the collection
    ''' does not run in parallel with online traffic.
    ''' </summary>
    Private Sub objHENRY6x_ExistemRegistrosOff(DadosEquip As Equipamentos.stuEQUIPAMENTO)
        Try
            Dim ObjCom As New ComunicacaoOffline(minhaSESSAO)

            Finalizar(DadosEquip.ID)

            log_comu.SalvarLinha(TipoPacoteRegistro.GERAL, minhaSESSAO.TraduzPalavra("Inicia coleta registros offline") & " - " & minhaSESSAO.TraduzPalavra("Equipamento") & " ID:" & DadosEquip.ID.ToString("00000"))
            ' A communication error during collection is only logged. Iniciar still runs. An
            ' exception skips Iniciar and goes to the Catch block, which restarts the whole
            ' service.
            Dim resp As stuRESPOSTA_OFFLINE = ObjCom.RecebeRegistros(DadosEquip.ID, Nothing, True, False)
            If resp.ErroComunicacao Then
                log_comu.SalvarLinha(TipoPacoteRegistro.GERAL, minhaSESSAO.TraduzPalavra("Coleta offline concluída com erros") & ": " & resp.MensagemErro & " - " & minhaSESSAO.TraduzPalavra("Equipamento") & " ID:" & DadosEquip.ID.ToString("00000"))
            Else
                log_comu.SalvarLinha(TipoPacoteRegistro.GERAL, minhaSESSAO.TraduzPalavra("Coleta offline concluída com êxito") & " - " & minhaSESSAO.TraduzPalavra("Equipamento") & " ID:" & DadosEquip.ID.ToString("00000"))
            End If

            Iniciar(DadosEquip.ID)

        Catch ex As Exception
            RaiseEvent GerouException(ex)
            Me.ReiniciarServicoOnline()
        End Try
    End Sub

    ''' <summary>
    ''' Henry6x connection change. The flag is stored in arrCONFIGS first, and that stored value is
    ''' then read back to choose the connect or disconnect process.
    ''' </summary>
    Private Sub objHENRY6x_MudouEstado(Equip As Equipamentos.stuEQUIPAMENTO, Conectado As Boolean)
        Try
            Dim strConectado As String
            If Conectado Then
                strConectado = " - " & minhaSESSAO.TraduzPalavra("Conectado")
            Else
                strConectado = " - " & minhaSESSAO.TraduzPalavra("Desconectado")
            End If
            ' Here the ID is padded to only three digits, so equipment 7 is logged as "007".
            log_comu.SalvarLinha(TipoPacoteRegistro.GERAL, Equip.ID.ToString("000") & strConectado)

            Dim i, indice As Integer

            For i = 0 To lstEQUIPAMENTOS.Count - 1
                If lstEQUIPAMENTOS(i).ID = Equip.ID Then
                    indice = i
                    Exit For
                End If
            Next

            If indice >= Me.arrCONFIGS.Length Then Exit Sub

            Me.arrCONFIGS(indice).Conectado = Conectado

            m_processos = New Processos(minhaSESSAO)
            If Me.arrCONFIGS(indice).Conectado AndAlso lstEQUIPAMENTOS(indice).ProcessoConectadoID <> 0 Then
                m_processos.ExecutaProcesso(lstEQUIPAMENTOS(indice).ProcessoConectadoID, Me)
            End If

            If (Not Me.arrCONFIGS(indice).Conectado) AndAlso lstEQUIPAMENTOS(indice).ProcessoDesconectadoID <> 0 Then
                m_processos.ExecutaProcesso(lstEQUIPAMENTOS(indice).ProcessoDesconectadoID, Me)
            End If

        Catch ex As Exception
            RaiseEvent GerouException(ex)
            Me.ReiniciarServicoOnline()
        End Try
    End Sub

    ''' <summary>
    ''' Handles a Henry6x online request. A "Sem resposta / Tente novamente" refusal is prepared
    ''' first and then replaced by the ProcessaAcessoOnline decision, which is sent to the matching
    ''' objHENRY6x driver.
    ''' </summary>
    Private Sub objHENRY6x_RegistroOnline(Equip As Equipamentos.stuEQUIPAMENTO, Matricula As String, Saida As Boolean, Master As Boolean, Funcao As Byte)
        Dim resp As New stuRESPOSTA_ONLINE
        Try
            Dim objAcesso As Comum.Henry6x = Nothing

            resp.Liberacao = TiposRespostaOnline.NaoLiberado
            ' Each phrase is centred in 16 characters, which gives the two display lines.
            resp.Mensagem = CentralizaTexto(minhaSESSAO.TraduzPalavra("Sem resposta", True), 16) & CentralizaTexto(minhaSESSAO.TraduzPalavra("Tente novamente"), 16)
            resp.TempoMensagem = 3

            Dim i As Integer = 0
            For i = 0 To objHENRY6x.Count - 1
                If objHENRY6x(i).EquipamentoID = Equip.ID Then
                    objAcesso = objHENRY6x(i)
                    Exit For
                End If
            Next

            If i >= lstEQUIPAMENTOS.Count Then
                Exit Sub
            End If


            ' The log uses the server's current time in HH:mm, not a time reported by the device.
            log_comu.SalvarLinha(Matricula, Now.Date, Now.ToString("HH:mm"), Equip.Codigo, False, Funcao, False, Saida, False, Equip.ID, 0)
            resp = ProcessaAcessoOnline(Matricula, Equip.ID, Saida, Funcao, Master, Nothing, Nothing, False, "", 0, False)
            objAcesso.ResponderOnline(resp)

            log_comu.SalvarLinha(TipoPacoteRegistro.LIBERACAO, (CInt(resp.Liberacao)).ToString & " - " & resp.Mensagem)

        Catch ex As Exception
            RaiseEvent GerouException(ex)
            Me.ReiniciarServicoOnline()
        End Try
    End Sub

    Private Sub objHENRY6x_GirouBraco(Equip As Equipamentos.stuEQUIPAMENTO, Saida As Boolean)
        Try
            log_comu.SalvarLinha(TipoPacoteRegistro.GIRO, "GIRO " & Equip.ID.ToString("00000") & " " & If(Saida, "S", "E"))
            GravaGiro(Equip.ID, If(Saida, "S"c, "E"c), "", 0)

        Catch ex As Exception
            RaiseEvent GerouException(ex)
            Me.ReiniciarServicoOnline()
        End Try
    End Sub

#End Region

#Region "Primme"

    ''' <summary>
    ''' Primme online request. It may resolve the person by fingerprint, may replace a push-button
    ''' placeholder with a ticket number, and gets the access decision. A second Try block then
    ''' sends a response, even the fallback one, to the device.
    ''' </summary>
    Private Sub objPRIMME_RegistroOnline(Registro As Comum.HenryPrimmeAcesso.sAcessoOnline)
        Dim resp As New stuRESPOSTA_ONLINE
        Dim i As Integer = 0

        Try
            Dim equipPrimme As HenryPrimmeAcesso = Nothing

            For i = 0 To objPRIMME.Count - 1
                If objPRIMME(i).DadosEquipamentoOnline.ID = Registro.EquipamentoID Then
                    equipPrimme = objPRIMME(i)
                    Exit For
                End If
            Next
            If i >= lstEQUIPAMENTOS.Count Then Exit Sub

            log_comu.SalvarLinha(Registro.Matricula, Now.Date, Now.ToString("HH:mm"), equipPrimme.DadosEquipamentoOnline.Codigo, False, 0, False, Registro.EhSaida, False, Registro.EquipamentoID, 0)

            If Registro.Biometria IsNot Nothing Then

                Dim template As New Galnelia.Comum.ScannersDigitais.TemplateScanner
                template.Template = Registro.Biometria

                ' When the device sends a fingerprint template, the person found by
                ' ProcuraPessoaTemplate replaces whatever Matricula the device sent.
                Registro.Matricula = Me.ProcuraPessoaTemplate(template, Galnelia.Comum.ScannersDigitais.TiposBiometrias.Digital)

            End If

            ' Verifica se é um acesso por botoeira
            If equipPrimme.RetornaConfig(equipPrimme.DadosEquipamentoOnline.Config).DeveCriarTicketPadraoDataEHoraParaMatriculaPorBotoeira Then
                ' Caso seja aceso por botoeira e o módulo que gera o ticket antes de fazer a pesquisa biométrica não está ativo, então a matrícula é trocada para o padrão do ticket gerado e o mesmo é apresentado ao usuário
                If Registro.Matricula = "99999999999999999999" Then
                    ' The ticket number is 12 digits in the order year, month, day, second,
                    ' minute, hour, two digits each.
                    Registro.Matricula = Registro.DataHora.ToString("yyMMddssmmHH")
                End If
            End If

            resp = ProcessaAcessoOnline(Registro.Matricula, Registro.EquipamentoID, Registro.EhSaida, 255, Registro.EhMaster, Nothing, Registro.Periferico, False, "", 0, False)


        Catch ex As Exception
            ' On any failure while building the decision, the device gets a refusal with the
            ' centred "Sem resposta / Tente novamente" text for 3 seconds instead of no answer.
            resp.Senha = String.Empty
            resp.Liberacao = TiposRespostaOnline.NaoLiberado
            resp.Mensagem = CentralizaTexto(minhaSESSAO.TraduzPalavra("Sem resposta", True), 16) & CentralizaTexto(minhaSESSAO.TraduzPalavra("Tente novamente"), 16)
            resp.TempoMensagem = 3
            resp.Senha = String.Empty
            RaiseEvent GerouException(ex)
            Me.ReiniciarServicoOnline()
        End Try

        Try
            ' i is the position found in objPRIMME by the loop above, so the response goes to the
            ' same driver that raised the request, on the peripheral it came from.
            Me.objPRIMME(i).RespostaOnline(resp, Registro.Periferico)

            log_comu.SalvarLinha(TipoPacoteRegistro.LIBERACAO, (CInt(resp.Liberacao)).ToString & " - " & resp.Mensagem & " - " & resp.TempoMensagem.ToString)

        Catch ex As Exception
            RaiseEvent GerouException(ex)
            Me.ReiniciarServicoOnline()
        End Try
    End Sub

    ''' <summary>
    ''' Primme connection change. It does the same as the Henry6x handler: log with a three-digit
    ''' ID, store the flag, then run the matching process.
    ''' </summary>
    Private Sub objPRIMME_MudouEstadoOnline(Conectado As Boolean, EquipamentoID As Integer)
        Try
            Dim strConectado As String
            If Conectado Then
                strConectado = " - " & minhaSESSAO.TraduzPalavra("Conectado")
            Else
                strConectado = " - " & minhaSESSAO.TraduzPalavra("Desconectado")
            End If
            log_comu.SalvarLinha(TipoPacoteRegistro.GERAL, EquipamentoID.ToString("000") & strConectado)

            Dim i, indice As Integer

            For i = 0 To lstEQUIPAMENTOS.Count - 1
                If lstEQUIPAMENTOS(i).ID = EquipamentoID Then
                    indice = i
                    Exit For
                End If
            Next

            If indice >= Me.arrCONFIGS.Length Then Exit Sub

            Me.arrCONFIGS(indice).Conectado = Conectado

            m_processos = New Processos(minhaSESSAO)
            If Me.arrCONFIGS(indice).Conectado AndAlso lstEQUIPAMENTOS(indice).ProcessoConectadoID <> 0 Then
                m_processos.ExecutaProcesso(lstEQUIPAMENTOS(indice).ProcessoConectadoID, Me)
            End If

            If (Not Me.arrCONFIGS(indice).Conectado) AndAlso lstEQUIPAMENTOS(indice).ProcessoDesconectadoID <> 0 Then
                m_processos.ExecutaProcesso(lstEQUIPAMENTOS(indice).ProcessoDesconectadoID, Me)
            End If
        Catch ex As Exception
            RaiseEvent GerouException(ex)
            Me.ReiniciarServicoOnline()
        End Try
    End Sub

    ''' <summary>
    ''' Exceptions raised inside the Primme driver are passed to this service's GerouException event
    ''' and lead to a service restart.
    ''' </summary>
    Private Sub objPRIMME_GerouException(ex As Exception)
        RaiseEvent GerouException(ex)
        Me.ReiniciarServicoOnline()
    End Sub

    ''' <summary>
    ''' This handler does not collect anything. It only sets ColetarRegsOffline on the equipment's
    ''' configuration so that collection can happen elsewhere.
    ''' </summary>
    Private Sub objPRIMME_ExistemRegistrosOffline(equipamentoID As Integer, quantidade As Integer)
        Try
            Dim i As Integer = 0

            For i = 0 To lstEQUIPAMENTOS.Count - 1
                If lstEQUIPAMENTOS(i).ID = equipamentoID Then
                    Exit For
                End If
            Next

            ' When no ID matched, i equals lstEQUIPAMENTOS.Count and the handler stops.
            If i >= lstEQUIPAMENTOS.Count Then Exit Sub

            ' A quantity of 0 leaves the flag as it was. It is never cleared here.
            If quantidade > 0 Then Me.arrCONFIGS(i).ColetarRegsOffline = True

        Catch ex As Exception
            RaiseEvent GerouException(ex)
            Me.ReiniciarServicoOnline()
        End Try
    End Sub
#End Region

End Class
