' Connects two device sources to the parking system: events from m_gerenciadorInners (offline
' records, arm turns, ticket printing) and from mKernel (offline-record notices, online card or
' fingerprint reads, connection and door status). Online reads arrive on the kernel callback and
' are passed to a new thread. That thread resolves the reporting device, asks ProcessaAcessoOnline
' for a decision and then reaches the NaoLibera7x label, where a reply is sent unless the read was
' marked for no reply. Offline records are collected, processed through ComunicacaoOffline and
' then deleted. arrCONFIGS and lstEQUIPAMENTOS are read as parallel collections with one position
' per device, and the handler threads share them along with lstSENHAS.
Option Explicit On

Imports System
Imports System.ServiceModel
Imports Galnelia.Comum
Imports Galnelia.Comum.InnerNativo
Imports Galnelia.Comum.Equipamentos
Imports Galnelia.Comum.TipoTicketConexao

Partial Public Class ComunicacaoOnline
    Implements Galnelia.Comum.IWCFServicoOnline

#Region "VariaveisPrivadas"

#End Region

#Region "Eventos"

#End Region

#Region "Ponte - Acesso Online, Envio de Online, Resposta dos 7x"

    ''' <summary>
    ''' Runs when the inners manager reports pending offline records for a device. The records are
    ''' read and deleted using the same CInt(Codigo) key, so both calls address the same device
    ''' store. An empty list does nothing beyond the two log lines.
    ''' </summary>
    Private Sub TopDataRegistroOfflineHandler(ByVal dadosEquipamento As Comum.Equipamentos.stuEQUIPAMENTO) Handles m_gerenciadorInners.ExistemRegistrosOffline

        Try

            log_comu.SalvarLinha(TipoPacoteRegistro.OUT_Geral, minhaSESSAO.TraduzPalavra("Existem Registros Offline") &
                               " - " & minhaSESSAO.TraduzPalavra("Equipamento") & " ID:" & dadosEquipamento.ID.ToString("00000"))

            log_comu.SalvarLinha(TipoPacoteRegistro.OUT_Geral, minhaSESSAO.TraduzPalavra("Coletar Registros Offline") &
                               " - " & minhaSESSAO.TraduzPalavra("Equipamento") & " ID:" & dadosEquipamento.ID.ToString("00000"))

            Dim lista_dadosOff As List(Of stuDADOSOFFLINE) = m_gerenciadorInners.RetornaListaDadosOffline(CInt(dadosEquipamento.Codigo))

            If lista_dadosOff.Count > 0 Then

                log_comu.SalvarLinha(TipoPacoteRegistro.OUT_Geral, minhaSESSAO.TraduzPalavra("Coletados") & " " & lista_dadosOff.Count & " " &
                    minhaSESSAO.TraduzPalavra("registros").ToLower & " - " & minhaSESSAO.TraduzPalavra("Equipamento") & " ID:" & dadosEquipamento.ID.ToString("00000"))

                Using OnOff As New ComunicacaoOffline(minhaSESSAO)

                    OnOff.ProcessaRegistrosOffline(lista_dadosOff)

                End Using

                ' Deletion happens only after ProcessaRegistrosOffline returns. If processing
                ' throws, the Catch skips this line and the records stay with the manager.
                m_gerenciadorInners.ApagaListaDadosOffline(CInt(dadosEquipamento.Codigo))

            End If

        Catch ex As Exception

            ' The error is surfaced as an event and not rethrown, so the manager's event dispatch
            ' is not interrupted and the online service is not restarted here.
            RaiseEvent GerouException(ex)

        End Try

    End Sub

    Private Sub TopDataGirouBracoHandler(dadosEquipamento As Comum.Equipamentos.stuEQUIPAMENTO, tipoRegistro As InnerNativo.TRegistroOnline) Handles m_gerenciadorInners.GirouBraco

        ' An entry-access register is recorded as giro "E", and any other register type as
        ' "S".
        Dim giro As Char = If(tipoRegistro = InnerNativo.TRegistroOnline.roAcessoEntrada, "E"c, "S"c)
        log_comu.SalvarLinha(TipoPacoteRegistro.IN_Geral, minhaSESSAO.TraduzPalavra("Equipamento") & " ID: " & dadosEquipamento.ID.ToString("00000") & " " &
            minhaSESSAO.TraduzPalavra("GIRO").ToUpper & " " & giro)

        ' The empty card text marks this as a plain arm turn with no card tied to it, unlike the
        ' online path, which passes the read card number.
        GravaGiro(dadosEquipamento.ID, giro, "", 0)

    End Sub

    ''' <summary>
    ''' imprimiu is ByRef and tells the event raiser whether a ticket was printed. It is set to True
    ''' only after a successful connection and print. On a failed connection or any exception, it
    ''' keeps the value the caller passed in.
    ''' </summary>
    Private Sub TopDataImprimirTicketHandler(equipamentoId As Integer, configuracoes As InnerNativo.DadosConfiguracao, ByRef imprimiu As Boolean) Handles m_gerenciadorInners.ImprimirTicket

        Dim imp As New ImpressoraTcpIp(minhaSESSAO, ImpressoraTcpIp.ModeloImpressora.TLO)

        Try
            Dim conectouImpressora = imp.AbrirComunicacaoImpressora(configuracoes.ImpressoraIp,
                                                                    configuracoes.ImpressoraPorta)
            If conectouImpressora Then
                Try
                    Dim dadosTicket = CriaNovoTicketOnline(equipamentoId,
                                                                TicketsLayouts.TipoTicket.EntradaViaTopdataInner)
                    imp.ImprimirTicketAcesso(dadosTicket.LinhasImpressora, dadosTicket.DadosTicket.NIdentificador)
                Finally
                    ' The Finally closes the printer connection even when ticket creation or
                    ' printing throws. That exception then reaches the outer Catch, which skips
                    ' setting imprimiu.
                    imp.FecharComunicacao()
                End Try
                imprimiu = True
            Else
                ' A failed connection is not an exception, so a synthetic one is built to record
                ' the error through the same GravaErro path.
                Comum.modPUBLICO.GravaErro(minhaSESSAO, New Exception(minhaSESSAO.TraduzPalavra("Ocorreu um erro ao conectar com a impressora")))
            End If
        Catch ex As Exception
            Comum.modPUBLICO.GravaErro(minhaSESSAO, ex)
        End Try

    End Sub

#End Region

#Region "Online - 7x"

    ' *******************************************************************************
    'Resposta para leitoras offline
    ' *******************************************************************************

    Private Sub mKernel_OnExistOff(ByVal pThreadIndex As Integer, ByVal pCount As Integer, ByVal pNumRel As Byte) Handles mKernel.OnExistOff

        ' The kernel thread index plus the relay number locate the device. On a shared 485 line,
        ' pNumRel selects which device on that line raised the event.
        Dim pos_arrCONFIGS As Integer = RetornaPosicaoIndiceKernel(pThreadIndex, pNumRel)
        ' Only the flag is set here, and no records are collected in this handler.
        arrCONFIGS(pos_arrCONFIGS).ColetarRegsOffline = True

        log_comu.SalvarLinha(TipoPacoteRegistro.OUT_Geral, minhaSESSAO.TraduzPalavra("Existem Registros Offline") & " - " & minhaSESSAO.TraduzPalavra("Equipamento") & " ID:" &
         lstEQUIPAMENTOS(pos_arrCONFIGS).ID.ToString("00000") & " - KIndex:" & pThreadIndex.ToString("000"))

    End Sub

    ' *******************************************************************************
    ' Leitura de cartao (Registro) OFFLINE
    ' *******************************************************************************
    Private Sub ProcessaRegistroOff(ByVal objINDICE As Object)

        ' objINDICE is a position in arrCONFIGS and lstEQUIPAMENTOS, typed Object so the method
        ' can serve as a thread start routine. idx is read only for the log line.
        Try

            Dim Henry7x As New Henry7x(minhaSESSAO)
            Dim OnOff As New ComunicacaoOffline(minhaSESSAO)
            Dim pos_arrCONFIGS As Integer = CInt(objINDICE)
            Dim idx As Integer = arrCONFIGS(pos_arrCONFIGS).H7xIndice

            Me.log_comu.SalvarLinha(TipoPacoteRegistro.OUT_Geral, minhaSESSAO.TraduzPalavra("Coletar Registros Offline") & " - " & minhaSESSAO.TraduzPalavra("Equipamento") & " ID:" & lstEQUIPAMENTOS(CInt(objINDICE)).ID.ToString("00000") & " - KIndex:" & idx.ToString("000"))

            Dim operacao As stuRESPOSTA_OFFLINE

            ' Only non-485 devices are collected here: wait, stop the online reader, collect, and
            ' restart it at the end. For 485 devices no collection call is made, and the count
            ' below reads whatever list the new instance returns.
            If Not arrCONFIGS(pos_arrCONFIGS).H7xConfig.Serial485 Then

                ' Espera um pouco, já que o sistema Offline também detecta o registro e pode dar conflito
                Threading.Thread.Sleep(1000)

                ' Para habilitar leitor online
                Me.Finalizar(lstEQUIPAMENTOS(pos_arrCONFIGS).ID)

                ' OnOff is told to leave online communication alone while this method controls
                ' Finalizar and Iniciar itself.
                OnOff.NaoAlterarComunicacaoOnline(True)

                operacao = Henry7x.RecebeRegistrosOffline(lstEQUIPAMENTOS(pos_arrCONFIGS), False)

                ' A communication error is only logged. Processing continues with whatever records
                ' were gathered.
                If operacao.ErroComunicacao Then
                    Me.log_comu.SalvarLinha(TipoPacoteRegistro.OUT_Geral, minhaSESSAO.TraduzPalavra("Houve um erro na coleta de registros") &
                        " - " & minhaSESSAO.TraduzPalavra("Equipamento") & " ID:" & lstEQUIPAMENTOS(CInt(objINDICE)).ID.ToString("00000") & " - " & operacao.MensagemErro)
                End If

            End If

            Dim qtdeDadosOffline As Integer = Henry7x.RetornaListaDadosOffline.Count

            If qtdeDadosOffline > 0 Then

                log_comu.SalvarLinha(TipoPacoteRegistro.OUT_Geral, minhaSESSAO.TraduzPalavra("Coletados") & " " & qtdeDadosOffline.ToString & " " &
                    minhaSESSAO.TraduzPalavra("registros").ToLower & " - " & minhaSESSAO.TraduzPalavra("Equipamento") & " ID:" & lstEQUIPAMENTOS(CInt(objINDICE)).ID.ToString("00000"))

                ' The same collect, process, delete order is used as in the inners handler.
                OnOff.ProcessaRegistrosOffline(Henry7x.RetornaListaDadosOffline)

                Henry7x.ApagaListaDadosOffline()

            End If

            Henry7x = Nothing
            ' Para habilitar leitor online
            Me.Iniciar(lstEQUIPAMENTOS(pos_arrCONFIGS).ID)

        Catch ex As Exception

            ' On failure, the Iniciar call above is skipped, and the whole online service is
            ' restarted instead of just this device's reader.
            RaiseEvent GerouException(ex)
            ReiniciarServicoOnline()

        End Try

    End Sub

    ' *******************************************************************************
    ' Leitura de cartao (Registro) ONLINE
    ' *******************************************************************************
    Private Sub mKernel_OnRegistro(ByVal pThreadIndex As Integer) Handles mKernel.OnRegistro

        ' This runs on the kernel's callback. It only checks that the thread index is known and
        ' hands the work to a new thread, so the callback returns quickly.
        Try

            Dim pos_arrCONFIGS As Integer

            ' If no config matches, the For counter finishes at arrCONFIGS.Length, which the next
            ' test treats as not found.
            For pos_arrCONFIGS = 0 To arrCONFIGS.Length - 1
                If arrCONFIGS(pos_arrCONFIGS).H7xIndice = pThreadIndex Then Exit For
            Next

            If pos_arrCONFIGS >= arrCONFIGS.Length Then
                Throw New Exception("KernelThreadIndex " & minhaSESSAO.TraduzPalavra("não encontrado").ToLower)
            End If

            ' Each read gets its own thread, so concurrent reads share arrCONFIGS, lstEQUIPAMENTOS
            ' and lstSENHAS. The thread receives the kernel index, not the position found above,
            ' and searches again.
            Dim myThread As New Threading.Thread(AddressOf ProcessaOnline7x)
            myThread.Start(pThreadIndex)

        Catch ex As Exception

            RaiseEvent GerouException(ex)
            ReiniciarServicoOnline()

        End Try

    End Sub

    ''' <summary>
    ''' Decides one online read for the kernel thread index in objINDICE and replies to the device.
    ''' On any path the code reaches NaoLibera7x, which sends Resp and rtn unless relRedir was set.
    ''' </summary>
    Private Sub ProcessaOnline7x(ByVal objINDICE As Object)

        Dim Resp As stuRESPOSTA_ONLINE = Nothing
        Dim cID As Integer = 0
        Dim relRedir As Boolean, retErroSERIAL As Boolean, ehRepP As Boolean
        Dim numRelREP As Byte
        Dim pos_arrCONFIGS As Integer
        Dim configControladora As Henry7x.Config7xControladora = Nothing
        Dim idx As Integer = CInt(objINDICE), rtn As Kernel7x.SAcessoOnline
        Dim auxREP As Byte = 0
        Dim h7x As New Henry7x(minhaSESSAO)
        Dim senha As String = ""

        ' These defaults are what the device receives if an exception or an early exit happens
        ' before a decision: a denial with the "Sem resposta / Tente novamente" text for 3
        ' seconds. Each half is centred in 16 characters.
        Resp.Liberacao = 0
        Resp.Mensagem = CentralizaTexto(minhaSESSAO.TraduzPalavra("Sem resposta", True, False), 16) &
                        CentralizaTexto(minhaSESSAO.TraduzPalavra("Tente novamente"), 16)
        Resp.TempoMensagem = 3
        rtn = Kernel7x.SAcessoOnline.canNegado

        Try
            Dim cID_ShortX7x As Byte, sentidoX7x As Byte
            Dim txtID_NUM As String = ""
            Dim dataENTRADA As Date
            Dim flagx7x As Kernel7x.SFlagRegistro
            Dim inner As Boolean
            Dim sentidoRegistro As Char
            Dim doQRCode As Boolean, anexouImagem As Boolean
            Dim fonte7x As Kernel7x.SFonteEntrada
            Dim flagx7xExt As Boolean
            Dim tipoNegado As Kernel7x.STipoNegado
            Dim tipo_pert As TiposPerifericos = Nothing
            Dim flag_leit As String

            '------------------------------------------------------------------------
            ' Verifica Equipamento onLine e se é 485
            '------------------------------------------------------------------------
            For pos_arrCONFIGS = 0 To lstEQUIPAMENTOS.Count - 1
                ' The loop bound comes from lstEQUIPAMENTOS while the test reads arrCONFIGS, so
                ' both must hold one entry per device in the same order.
                If arrCONFIGS(pos_arrCONFIGS).H7xIndice = idx Then
                    cID = lstEQUIPAMENTOS(pos_arrCONFIGS).ID
                    Exit For
                End If
            Next

            ' A cID of 0 means no device uses this kernel index. The throw falls through to
            ' NaoLibera7x, which sends the default denial.
            If cID = 0 Then
                Throw New Exception("KernelThreadIndex " & minhaSESSAO.TraduzPalavra("não encontrado").ToLower & " - " & idx.ToString)
            End If

            '------------------------------------------------------------------------
            ' Coleta Registro
            '------------------------------------------------------------------------

            If lstEQUIPAMENTOS(pos_arrCONFIGS).Tipo = 9 Then

                ' Tipo 9 reads through RegistroOnExt, which also returns the relay number in
                ' numRelREP. cID is then switched from the controller's ID to the ID of the device
                ' behind that relay.
                ehRepP = True
                '' Para confirmar se corresponde ao @cODIGO correto no Serial
                '' quando centrais REP (cabeada ou Rep Online):
                '' vamos procurar a @cODIGO (que é passada no Serial) da Central REP
                '' com a Central cID (no banco), que é onde está o cID do Serial.

                ' Se for REP P, recupera o numero da controladora do REP e
                ' muda o cID do equipamento para o do REP
                mKernel.RegistroOnExt(idx, cID_ShortX7x, sentidoX7x, txtID_NUM, dataENTRADA, flagx7x, inner, doQRCode,
                        fonte7x, anexouImagem, flagx7xExt, tipoNegado, numRelREP, auxREP)

                For pos_arrCONFIGS = 0 To lstEQUIPAMENTOS.Count - 1

                    Dim valID As Byte = 0

                    ' Byte.TryParse leaves valID at 0 when Codigo is not a number from 0 to 255,
                    ' so such devices only match relay 0.
                    Byte.TryParse(lstEQUIPAMENTOS(pos_arrCONFIGS).Codigo, valID)

                    ' Example: the controller has ID 5 and the read reports relay 12. The device
                    ' with ControladorID 5 and Codigo "12" is chosen, and its ID replaces cID.
                    If lstEQUIPAMENTOS(pos_arrCONFIGS).ControladorID = cID And numRelREP = valID Then
                        cID = lstEQUIPAMENTOS(pos_arrCONFIGS).ID
                        Exit For
                    End If
                Next
                ' No matching device leaves the counter at Count. retErroSERIAL then skips all
                ' access processing and sends the "Equipamento não encontrado" denial.
                If pos_arrCONFIGS = lstEQUIPAMENTOS.Count Then
                    Resp.Liberacao = 0
                    Resp.Mensagem = CentralizaTexto(minhaSESSAO.TraduzPalavra("Equipamento"), 16) &
                                CentralizaTexto(Tira_Acentos(minhaSESSAO.TraduzPalavra("não encontrado").ToLower), 16)
                    Resp.TempoMensagem = 3
                    rtn = Kernel7x.SAcessoOnline.canNegado
                    retErroSERIAL = True
                End If
            Else
                mKernel.RegistroOn(idx, cID_ShortX7x, sentidoX7x, txtID_NUM, dataENTRADA,
                                    flagx7x, inner, doQRCode, anexouImagem, flagx7xExt, fonte7x, tipoNegado)
                ' On a 485 line, one kernel thread serves several devices, so the device is found
                ' by matching cID_ShortX7x against Codigo. No ControladorID check is made here.
                ' pos_arrCONFIGS moves to that device, so the config reads below use it.
                If arrCONFIGS(pos_arrCONFIGS).H7xConfig.Serial485 Then

                    For pos_arrCONFIGS = 0 To lstEQUIPAMENTOS.Count - 1

                        Dim valID As Byte = 0

                        Byte.TryParse(lstEQUIPAMENTOS(pos_arrCONFIGS).Codigo, valID)

                        If cID_ShortX7x = valID Then
                            cID = lstEQUIPAMENTOS(pos_arrCONFIGS).ID
                            Exit For
                        End If
                    Next
                    If pos_arrCONFIGS = lstEQUIPAMENTOS.Count Then
                        Resp.Liberacao = 0
                        Resp.Mensagem = CentralizaTexto(minhaSESSAO.TraduzPalavra("Equipamento"), 16) &
                                    CentralizaTexto(Tira_Acentos(minhaSESSAO.TraduzPalavra("não encontrado").ToLower), 16)
                        Resp.TempoMensagem = 3
                        rtn = Kernel7x.SAcessoOnline.canNegado
                        retErroSERIAL = True
                    End If
                End If
            End If

            '------------------------------------------------------------------------
            ' Processa Acesso

            If Not retErroSERIAL Then
                ' For Tipo 4 or 7, a reader set to 3 forces inner to True: Leitor1 for card reads,
                ' Leitor3 for fingerprint reads. That turns the read into an exit ('S'). The flag
                ' is only ever set, never cleared.
                If lstEQUIPAMENTOS(pos_arrCONFIGS).Tipo = 4 Or lstEQUIPAMENTOS(pos_arrCONFIGS).Tipo = 7 Then
                    If fonte7x = Kernel7x.SFonteEntrada.cfeCracha Then
                        If arrCONFIGS(pos_arrCONFIGS).H7xConfig.Leitor1 = 3 Then
                            inner = True
                        End If
                    ElseIf fonte7x = Kernel7x.SFonteEntrada.cfeDigital11 Or fonte7x = Kernel7x.SFonteEntrada.cfeDigital1N Then
                        If arrCONFIGS(pos_arrCONFIGS).H7xConfig.Leitor3 = 3 Then
                            inner = True
                        End If
                    End If
                End If

                Select Case fonte7x
                    Case Kernel7x.SFonteEntrada.cfeCracha
                        tipo_pert = TiposPerifericos.leitor_Proximidade
                    Case Kernel7x.SFonteEntrada.cfeDigital11
                        tipo_pert = TiposPerifericos.leitor_Biometrico
                    Case Kernel7x.SFonteEntrada.cfeDigital1N
                        tipo_pert = TiposPerifericos.leitor_Biometrico
                    Case Kernel7x.SFonteEntrada.cfeTeclado
                        tipo_pert = TiposPerifericos.leitor_Teclado
                    Case Else
                        tipo_pert = TiposPerifericos.leitor_Outros
                End Select

                ' The flag is logged as a two-digit code; for example, value 5 gives "05".
                flag_leit = CInt(flagx7x).ToString("00")

                ' The argument after inner is True for non-turnstile equipment, or when the flag
                ' reports the arm turned.
                Me.log_comu.SalvarLinha(txtID_NUM, dataENTRADA.Date, dataENTRADA.ToString("HH:mm:ss"), lstEQUIPAMENTOS(pos_arrCONFIGS).Codigo,
                                        doQRCode, sentidoX7x, flagx7xExt, inner, Not lstEQUIPAMENTOS(pos_arrCONFIGS).Catraca OrElse flagx7x = Kernel7x.SFlagRegistro.sfrGirou,
                                         lstEQUIPAMENTOS(pos_arrCONFIGS).ID, idx, tipo_pert, flag_leit)
                If inner Then
                    sentidoRegistro = "S"c
                Else
                    sentidoRegistro = "E"c
                End If

                Dim origemGiro As Byte = 0

                ' origemGiro marks a turn report from a turnstile, as opposed to an access
                ' request.
                If flagx7x = Kernel7x.SFlagRegistro.sfrGirou And lstEQUIPAMENTOS(pos_arrCONFIGS).Catraca Then
                    origemGiro = 1
                End If

                '------------------------------------------------------------------------
                ' Processa Acesso

                If flagx7x >= 5 Then
                    ' Flags from 5 upward get no reply at all, because relRedir suppresses both
                    ' the response and its log line.
                    relRedir = True
                ElseIf origemGiro = 1 Then
                    ' A turn is recorded, and the reply suppressed, only when giro control is on
                    ' and the control time has passed. Otherwise relRedir stays False and the
                    ' device receives the default denial.
                    If Not arrCONFIGS(pos_arrCONFIGS).NaoControlarGiro Then
                        If Now > arrCONFIGS(pos_arrCONFIGS).DataHoraControlarGiro Then
                            relRedir = True

                            GravaGiro(cID, sentidoRegistro, txtID_NUM, 0)
                        End If
                    End If
                Else

                    ' With ESPECIAL_RALVIRO and online biometrics, access needs a card read
                    ' followed by a matching fingerprint on the same device. lstSENHAS holds the
                    ' pending card for each equipment.
                    If ESPECIAL_RALVIRO And arrCONFIGS(pos_arrCONFIGS).H7xConfig.BiometriaOnline Then

                        ' The first pending entry for this equipment is taken and removed. After a
                        ' mismatch, the card has to be presented again.
                        For n = 0 To lstSENHAS.Count - 1
                            If lstSENHAS(n).IDEquipamento = cID Then
                                senha = lstSENHAS(n).Senha
                                lstSENHAS.RemoveAt(n)
                                Exit For
                            End If
                        Next

                        Dim semDigital As Byte = 0
                        ' Leading zeros are stripped and single quotes doubled before the value
                        ' goes into the SQL text. The person is matched by n_identificador or by
                        ' n_provisorio.
                        Dim idSql As String = Replace(TiraZerosEsquerda(txtID_NUM), "'", "''")
                        Dim dtPes As DataTable = New Consultas(minhaSESSAO).RetornaTabela("select sem_digital from pessoas where n_identificador = '" & idSql & "' or n_provisorio = '" & idSql & "'", 0, False)

                        If dtPes.Rows.Count <> 0 Then

                            If CBool(dtPes.Rows(0)(0)) Then
                                semDigital = 1
                            End If
                        End If

                        dtPes.Dispose()

                        ' semDigital stays 0 when no person row is found, so unknown IDs also go
                        ' through the card-then-fingerprint check.
                        If semDigital = 0 Then
                            If fonte7x = Kernel7x.SFonteEntrada.cfeCracha Then
                                lstSENHAS.Add(New stuCTRL_SENHA With {.IDEquipamento = cID, .Senha = txtID_NUM})
                                ' The display shows characters 12 to 19 of the card text, so
                                ' txtID_NUM must have at least 20 characters here. The GoTo leaves
                                ' rtn as canNegado, so the device shows the prompt and does not
                                ' release.
                                Resp.Mensagem = "    " & txtID_NUM.Substring(12, 8) & "    " & "Informe digital "
                                Resp.TempoMensagem = 5
                                GoTo NaoLibera7x
                            Else
                                ' A fingerprint or keypad read must carry the same text as the
                                ' pending card. With no pending card, the user is told to read the
                                ' card first. When they match, execution continues to the normal
                                ' access decision.
                                If senha <> txtID_NUM Then
                                    If senha.Length = 0 Then
                                        Resp.Mensagem = "  " & "Use antes o       cracha      "
                                    Else
                                        Resp.Mensagem = "Digital e cracha sao diferentes "
                                    End If
                                    Resp.TempoMensagem = 5
                                    GoTo NaoLibera7x
                                End If
                            End If
                        End If
                    End If

                    ' The returned Resp replaces the default one, including its message and time.
                    Resp = ProcessaAcessoOnline(txtID_NUM, cID, inner, sentidoX7x, doQRCode, Nothing, tipo_pert, False, "", 0, False)

                    ' A Liberacao outside 0 to 3 leaves rtn at its initial canNegado.
                    Select Case Resp.Liberacao
                        Case 0 : rtn = Kernel7x.SAcessoOnline.canNegado
                        Case 1 : rtn = Kernel7x.SAcessoOnline.canLibEntrada
                        Case 2 : rtn = Kernel7x.SAcessoOnline.canLibSaida
                        Case 3 : rtn = Kernel7x.SAcessoOnline.canAmbosLados
                    End Select

                    ' A response with no display time is shown for 3 seconds.
                    If Resp.TempoMensagem = 0 Then
                        Resp.TempoMensagem = 3
                    End If

                    ' With LiberarAmbos, any release is widened to both sides unless one of two
                    ' exceptions applies. Example: an entry release (1) from a fingerprint read,
                    ' with no exception matching, is sent as canAmbosLados.
                    If Resp.Liberacao <> 0 Then
                        If arrCONFIGS(pos_arrCONFIGS).H7xConfig.LiberarAmbos Then
                            Dim anexouLados As Boolean = True
                            ' Se libera ambos os lados, bloqueia depois da entrada
                            If arrCONFIGS(pos_arrCONFIGS).H7xConfig.LeitorasNDigitais And Not _
                                arrCONFIGS(pos_arrCONFIGS).H7xConfig.AmbosLadosLeitoras AndAlso
                                (fonte7x = Kernel7x.SFonteEntrada.cfeCracha Or fonte7x = Kernel7x.SFonteEntrada.cfeTeclado) Then
                                anexouLados = False
                            End If

                            If Resp.EhVisitante And
                                arrCONFIGS(pos_arrCONFIGS).H7xConfig.AmbosLadosExcetoVisitantes Then
                                anexouLados = False
                            End If
                            If anexouLados Then
                                rtn = Kernel7x.SAcessoOnline.canAmbosLados
                            End If
                        End If
                    End If

                End If

            End If

        Catch ex As Exception

            ' After a failure, execution still falls through to NaoLibera7x. The device gets the
            ' current Resp and rtn, which is normally the default denial.
            RaiseEvent GerouException(ex)
            ReiniciarServicoOnline()

        End Try
' Common exit: normal decisions, the GoTo jumps from the biometric check and exceptions all reach
' this point.
NaoLibera7x:
        If Not relRedir Then
            Try
                ' Tipo 9 devices answer through RespostaOnB. It takes rtn converted to Boolean
                ' (True for any nonzero value), the relay number and the three relay settings read
                ' from the matched device's Config.
                If ehRepP Then
                    If Not retErroSERIAL Then
                        ' When no device matched, pos_arrCONFIGS is past the end, so the config
                        ' read is skipped and configControladora keeps its initial value.
                        configControladora = h7x.RetornaConfig7xControladora(lstEQUIPAMENTOS(pos_arrCONFIGS).Config)
                    End If
                    mKernel.RespostaOnB(idx, CBool(rtn), numRelREP, configControladora.Rele1, configControladora.Rele2, configControladora.Rele3)
                Else
                    mKernel.RespostaOn(idx, rtn, Resp.Mensagem, Resp.TempoMensagem)
                End If
            Catch ex As Exception

                RaiseEvent GerouException(ex)

                ReiniciarServicoOnline()

            End Try

            Try

                ' rtn is logged as its three-digit numeric value next to the message, time and
                ' kernel index.
                log_comu.SalvarLinha(TipoPacoteRegistro.OUT_Resp_Leitora, minhaSESSAO.TraduzPalavra("Equipamento") & " ID:" & cID.ToString("00000") & " " & Resp.Mensagem & " " & Resp.TempoMensagem.ToString &
                                   " " & CInt(rtn).ToString("000") & " KIndex:" & idx.ToString("000"))

            Catch ex As Exception

                RaiseEvent GerouException(ex)

                ReiniciarServicoOnline()

            End Try
        End If

    End Sub

    ''' <summary>
    ''' Updates the connection flag for a device, logs the status and runs any process configured
    ''' for that status. Errors here are only written with GravaErro, and the service is not
    ''' restarted.
    ''' </summary>
    Private Sub mKernel_OnStatus(ByVal pThreadIndex As Integer, ByVal pDeviceID As Integer, ByVal pStatus As Integer) Handles mKernel.OnStatus

        Try

            Dim msgSTATUS As String
            Dim pos_arrCONFIGS As Integer = RetornaPosicaoIndiceKernel(pThreadIndex, CByte(pDeviceID))

            ' An unknown kernel index or relay number gives a position past the end, and the event
            ' is ignored.
            If pos_arrCONFIGS >= arrCONFIGS.Length Then

                Exit Sub

            ElseIf arrCONFIGS(pos_arrCONFIGS).H7xConfig.Serial485 Then

                ' On a 485 line, a status that repeats the known connection state is dropped. That
                ' avoids duplicate logs and repeated connect or disconnect processes. Non-485
                ' devices are not filtered.
                If (pStatus = 0) And (arrCONFIGS(pos_arrCONFIGS).Conectado) Then

                    Exit Sub

                ElseIf (pStatus = 1) And (arrCONFIGS(pos_arrCONFIGS).Conectado = False) Then

                    Exit Sub

                End If

            End If

            ' Status codes: 0 connected, 1 disconnected, 2 door open, 3 button, 4 door broken, 5
            ' door forced. Any other code is logged as its number. Only 0 and 1 change Conectado.
            If pStatus = 0 Then
                arrCONFIGS(pos_arrCONFIGS).Conectado = True
                msgSTATUS = minhaSESSAO.TraduzPalavra("Conectado")
            ElseIf pStatus = 1 Then
                arrCONFIGS(pos_arrCONFIGS).Conectado = False
                msgSTATUS = minhaSESSAO.TraduzPalavra("Desconectado")
            ElseIf pStatus = 3 Then
                msgSTATUS = Tira_Acentos(minhaSESSAO.TraduzPalavra("Botão"))
            ElseIf pStatus = 2 Then
                msgSTATUS = minhaSESSAO.TraduzPalavra("Porta aberta")
            ElseIf pStatus = 4 Then
                msgSTATUS = minhaSESSAO.TraduzPalavra("Porta arrombada")
            ElseIf pStatus = 5 Then
                msgSTATUS = Tira_Acentos(minhaSESSAO.TraduzPalavra("Porta forçada"))
            Else
                msgSTATUS = pStatus.ToString
            End If

            log_comu.SalvarLinha(TipoPacoteRegistro.OUT_Geral, minhaSESSAO.TraduzPalavra("Equipamento") & " ID:" & lstEQUIPAMENTOS(pos_arrCONFIGS).ID.ToString("00000") &
                               " - KIndex:" & pThreadIndex.ToString("000") & " - Status: " & msgSTATUS & " - " & pDeviceID.ToString)
            ' A new Processos instance is created for every status event and kept in m_processos.
            Me.m_processos = New Processos(minhaSESSAO)

            ' A process ID of 0 means no process is configured for that status.
            If pStatus = 0 And Me.lstEQUIPAMENTOS(pos_arrCONFIGS).ProcessoConectadoID <> 0 Then
                Me.m_processos.ExecutaProcesso(Me.lstEQUIPAMENTOS(pos_arrCONFIGS).ProcessoConectadoID, Me)
            End If

            If pStatus = 1 And Me.lstEQUIPAMENTOS(pos_arrCONFIGS).ProcessoDesconectadoID <> 0 Then
                Me.m_processos.ExecutaProcesso(Me.lstEQUIPAMENTOS(pos_arrCONFIGS).ProcessoDesconectadoID, Me)
            End If

            If pStatus = 2 And Me.arrCONFIGS(pos_arrCONFIGS).H7xConfig.ProcessoPortaAbertaID <> 0 Then
                Me.m_processos.ExecutaProcesso(Me.arrCONFIGS(pos_arrCONFIGS).H7xConfig.ProcessoPortaAbertaID, Me)
            End If

            If pStatus = 4 And Me.arrCONFIGS(pos_arrCONFIGS).H7xConfig.ProcessoPortaArrombadaID <> 0 Then
                Me.m_processos.ExecutaProcesso(Me.arrCONFIGS(pos_arrCONFIGS).H7xConfig.ProcessoPortaArrombadaID, Me)
            End If

            If pStatus = 3 And Me.arrCONFIGS(pos_arrCONFIGS).H7xConfig.ProcessoBotoeiraID <> 0 Then
                Me.m_processos.ExecutaProcesso(Me.arrCONFIGS(pos_arrCONFIGS).H7xConfig.ProcessoBotoeiraID, Me)
            End If

            If pStatus = 5 And Me.arrCONFIGS(pos_arrCONFIGS).H7xConfig.ProcessoPortaForcadaID <> 0 Then
                Me.m_processos.ExecutaProcesso(Me.arrCONFIGS(pos_arrCONFIGS).H7xConfig.ProcessoPortaForcadaID, Me)
            End If

        Catch ex As Exception

            GravaErro(minhaSESSAO, ex)

        End Try

    End Sub

    ''' <summary>
    ''' Maps a kernel thread index to a device position. For a non-485 kernel, this is the matching
    ''' config's position. For a shared 485 kernel, it is the position in lstEQUIPAMENTOS whose
    ''' Codigo equals pNumRel. Example: index 2 is a 485 line, pNumRel is 7 and list position 4 has
    ''' Codigo "7", so the result is 4.
    ''' </summary>
    Private Function RetornaPosicaoIndiceKernel(IndiceKernel As Integer, pNumRel As Byte) As Integer

        Dim pos_arrCONFIGS As Integer
        Dim relRedir As Boolean

        For pos_arrCONFIGS = 0 To arrCONFIGS.Length - 1
            If arrCONFIGS(pos_arrCONFIGS).H7xIndice = IndiceKernel Then
                If Not arrCONFIGS(pos_arrCONFIGS).H7xConfig.Serial485 Then
                    Exit For
                End If
                ' Here relRedir only marks that the matched kernel is a shared 485 line.
                relRedir = True
                Exit For
            End If
        Next

        ' REP com 485 e Kernel único

        If relRedir Then
            Dim ID_EQ As Byte, pos_EQUIP As Integer
            For pos_EQUIP = 0 To lstEQUIPAMENTOS.Count - 1
                Byte.TryParse(lstEQUIPAMENTOS(pos_EQUIP).Codigo, ID_EQ)
                If ID_EQ = pNumRel Then Exit For
            Next
            ' If no Codigo matches, pos_EQUIP ends at Count. Callers treat a value past the end as
            ' not found, as they do when no kernel index matches.
            pos_arrCONFIGS = pos_EQUIP
        End If

        Return pos_arrCONFIGS

    End Function

    ''' <summary>
    ''' Forwards the error and restarts the online service, the same as the other fatal paths in
    ''' this class.
    ''' </summary>
    Private Sub objSECMCANET_GerouException(ex As Exception)

        RaiseEvent GerouException(ex)
        ReiniciarServicoOnline()

    End Sub

#End Region

End Class
