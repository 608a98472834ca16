Imports Galnelia.Comum
Imports System.Timers
Imports System.Threading
Partial Public Class ComunicacaoOnline
    Implements IWCFServicoOnline

    ''' <summary>
    ''' Starts online communication and returns True on success. With the default ID of 0 it does a
    ''' full start: it reloads every online, non-deactivated device, rebuilds the message table,
    ''' starts each brand's driver, then opens the network service, timers and special boards. With
    ''' a non-zero ID it reruns the per-device loop for that device only and skips the full-start
    ''' blocks. Any exception raises GerouException and returns False; work already done before the
    ''' failure is left in place.
    ''' </summary>
    Public Function Iniciar(Optional ByVal IDEquipamento As Integer = 0) As Boolean
        Try
            Dim objEQUIP As New Equipamentos(minhaSESSAO)
            Dim objLISTA As New ListaEquipamentosDisponiveis(minhaSESSAO, False)
            Dim objHENRY7x As New Henry7x(minhaSESSAO)
            ' Set by any device whose configuration needs biometrics; after the loop it decides
            ' whether fingerprints are loaded and the fingerprint timer started.
            Dim HaBiometria As Boolean = False

            ' The comparison is exact and case-sensitive, so only "True" enables the flag. The
            ' field is only ever set to True here, so any other value leaves it as it already was.
            If minhaSESSAO.LerConfig("PermitirSaidaTicketTolerancia").Equals("True") Then
                _permiteSaidaDentroTolerancia = True
            End If

            ' An empty setting gives the default of 15. Any other value goes through CInt, so a
            ' non-numeric value throws and the whole start ends in the Catch with False.
            Dim valor = minhaSESSAO.LerConfig("TempoMaximoSaidaTicket")
            If valor = "" Then
                _tempoMaximoSaidaTicketsAposPagamento = 15
            Else
                _tempoMaximoSaidaTicketsAposPagamento = CInt(valor)
            End If

            ' This connection is used both for the device query in the full start and for the
            ' special-board query at the end.
            Dim con = Comum.modPUBLICO.Cria_Database(minhaSESSAO)

            ' Teardown runs with the same argument before anything is rebuilt, so both a full
            ' start and a single-device restart begin from a stopped state.
            Finalizar(IDEquipamento)

            ' A full start clears the device list and drops the config array. Both are rebuilt
            ' below so that arrCONFIGS(i) always belongs to lstEQUIPAMENTOS(i). The running flag
            ' is raised before the work, and a later failure leaves it raised.
            If IDEquipamento = 0 Then
                _online_em_execucao = True
                lstEQUIPAMENTOS.Clear()
                arrCONFIGS = Nothing

                ' A 16-character centred header. Most messages below are this header followed by a
                ' 16-column text, giving two 16-character display lines. Untranslated, "ACESSO
                ' NEGADO" is 14 characters, centred to 16.
                Dim msg_curta =
                    Comum.modPUBLICO.CentralizaTexto(minhaSESSAO.TraduzPalavra("ACESSO", False, False).ToUpper & "  " & minhaSESSAO.TraduzPalavra("NEGADO", False, False).ToUpper, 16)

                ' Each row's "nome" doubles as a config key, so the loop after this block can
                ' replace the default text with a stored one.
                dtMSG_ONLINE = New DataTable
                With dtMSG_ONLINE
                    .Columns.Add("nome", GetType(String))
                    .Columns.Add("valor", GetType(String))

                    ' PadRight pads but never truncates. Untranslated, "Entrada negada" (14
                    ' characters) becomes 16 characters, while "Ticket já existente" stays 19 and
                    ' spills past the 16-column second line.
                    .Rows.Add("MSG_Acesso_Limit", msg_curta & minhaSESSAO.TraduzPalavra("Acesso limitado", True, False).PadRight(16))
                    .Rows.Add("MSG_Acesso_Restr", msg_curta & minhaSESSAO.TraduzPalavra("Acesso restrito", True, False).PadRight(16))
                    .Rows.Add("MSG_Aguardar_Rev", msg_curta & minhaSESSAO.TraduzPalavra("Aguardar revista", True, False).PadRight(16))
                    .Rows.Add("MSG_Amb_Lotado", msg_curta & minhaSESSAO.TraduzPalavra("Ambiente lotado", True, False).PadRight(16))
                    .Rows.Add("MSG_Entrada_Neg", msg_curta & minhaSESSAO.TraduzPalavra("Entrada negada", True, False).PadRight(16))
                    .Rows.Add("MSG_Equip_N_Existe", msg_curta & minhaSESSAO.TraduzPalavra("Equip. n. existe", True, False).PadRight(16))
                    .Rows.Add("MSG_Fora_Rota", msg_curta & minhaSESSAO.TraduzPalavra("Fora da rota", True, False).PadRight(16))
                    .Rows.Add("MSG_Fora_Validade", msg_curta & minhaSESSAO.TraduzPalavra("Fora da validade", True, False).PadRight(16))
                    ' Some texts go through Tira_Acentos before padding; the others are padded as
                    ' translated.
                    .Rows.Add("MSG_Fora_Horario", msg_curta & Comum.modPUBLICO.Tira_Acentos(minhaSESSAO.TraduzPalavra("Fora do horário", True, False)).PadRight(16))
                    ' This row has no header. It is the translated word wrapped in "** ... **" and
                    ' centred to 16; untranslated that is 14 characters centred in 16.
                    .Rows.Add("MSG_Liberado", Comum.modPUBLICO.CentralizaTexto("** " & minhaSESSAO.TraduzPalavra("LIBERADO", False, False).ToUpper & " **", 16))
                    .Rows.Add("MSG_N_Prov_Bloq", msg_curta & Comum.modPUBLICO.Tira_Acentos(minhaSESSAO.TraduzPalavra("Provisório Bloq.", True, False)).PadRight(16))
                    .Rows.Add("MSG_Nao_encontrado", msg_curta & Comum.modPUBLICO.Tira_Acentos(minhaSESSAO.TraduzPalavra("Não encontrado", True, False)).PadRight(16))
                    .Rows.Add("MSG_Pessoa_Bloq", msg_curta & minhaSESSAO.TraduzPalavra("Pessoa bloqueada", True, False).PadRight(16))
                    .Rows.Add("MSG_Saida_Neg", msg_curta & Comum.modPUBLICO.Tira_Acentos(minhaSESSAO.TraduzPalavra("Saída negada", True, False)).PadRight(16))
                    .Rows.Add("MSG_Saldo_Indisp", msg_curta & minhaSESSAO.TraduzPalavra("Saldo indispo.", True, False).PadRight(16))
                    .Rows.Add("MSG_Senha_Incorreta", msg_curta & minhaSESSAO.TraduzPalavra("Senha incorreta", True, False).PadRight(16))
                    .Rows.Add("MSG_Tempo_esgotado", msg_curta & minhaSESSAO.TraduzPalavra("Tempo esgotado", True, False).PadRight(16))
                    .Rows.Add("MSG_Interv_curto", msg_curta & minhaSESSAO.TraduzPalavra("Intervalo curto", True, False).PadRight(16))
                    .Rows.Add("MSG_Consultar_Finan", msg_curta & minhaSESSAO.TraduzPalavra("Consultar Finan", True, False).PadRight(16))
                    .Rows.Add("MSG_Pessoa_Deslig", msg_curta & minhaSESSAO.TraduzPalavra("Pessoa desligada", True, False).PadRight(16))
                    ' This row and "MSG_Ticket_Criado" carry no "ACESSO NEGADO" header, only the
                    ' padded text.
                    .Rows.Add("MSG_Feliz_Aniver", minhaSESSAO.TraduzPalavra("Feliz aniver", True, False).PadRight(16))
                    .Rows.Add("MSG_Ticket_Existente", msg_curta & minhaSESSAO.TraduzPalavra("Ticket já existente", True, False).PadRight(16))
                    .Rows.Add("MSG_Ticket_Criado", minhaSESSAO.TraduzPalavra("Ticket Criado", True, False).PadRight(16))
                    .Rows.Add("MSG_Bloq_Entrada_dig", msg_curta & minhaSESSAO.TraduzPalavra("Entrada Digital", True, False).PadRight(16))
                    .Rows.Add("MSG_Equip_Desativado", msg_curta & minhaSESSAO.TraduzPalavra("Equip desativado", True, False).PadRight(16))
                End With

                ' A non-empty config value stored under a row's name replaces that row's default
                ' text as is, with no padding. An empty value keeps the default.
                For i = 0 To dtMSG_ONLINE.Rows.Count - 1
                    Dim valor_str As String = minhaSESSAO.LerConfig(dtMSG_ONLINE.Rows(i)("nome").ToString)
                    If valor_str.Length > 0 Then
                        dtMSG_ONLINE.Rows(i)("valor") = valor_str
                    End If
                Next
                ' Only devices marked online and not deactivated are loaded. BooleanSQL turns the
                ' flag into whatever literal the database expects.
                Dim DT_EQUIPS = con.RetornaTabela("SELECT id FROM equipamentos WHERE on_line = " & con.BooleanSQL(True) & " and desativado = " & con.BooleanSQL(False), 0)

                For linha = 0 To DT_EQUIPS.Rows.Count - 1
                    Dim stuE As New Equipamentos.stuEQUIPAMENTO
                    ' Each located record is appended in query order, and that order fixes the
                    ' index shared with arrCONFIGS.
                    objEQUIP.LocalizarEquipamento(CInt(DT_EQUIPS.Rows(linha)(0)), stuE)
                    lstEQUIPAMENTOS.Add(stuE)
                Next
                DT_EQUIPS.Dispose()

                ' arrCONFIGS was set to Nothing above, so Preserve keeps nothing here and the
                ' array gets one slot per device. With zero devices the bound is -1, which gives
                ' an empty array, and the loops below do nothing.
                ReDim Preserve arrCONFIGS(lstEQUIPAMENTOS.Count - 1)

                ' Every slot starts at -99. The 7x branch stores the kernel's returned index, most
                ' other branches write -1, and branches that write neither leave -99 after a full
                ' start.
                For i = 0 To arrCONFIGS.Length - 1
                    arrCONFIGS(i).H7xIndice = -99
                Next

            End If

            ' A local instance created on first need and shared by every device of that brand
            ' handled in this call.
            Dim objINTERLAKEN As Interlaken = Nothing
            ' The URI conversion is switched off once, before any such device is added, and only
            ' when the list holds at least one of them.
            If TemAlgumInterlakenOnline(lstEQUIPAMENTOS) Then
                Interlaken.DesativarConversaoDeUri()
            End If

            For cont = 0 To lstEQUIPAMENTOS.Count - 1

                Dim ContinuaLoop As Boolean = True
                ' On a single-device restart, every other entry is skipped. The matching entry is
                ' reloaded from the database so that changes made since startup take effect.
                If IDEquipamento <> 0 Then
                    If IDEquipamento <> lstEQUIPAMENTOS(cont).ID Then
                        ContinuaLoop = False
                    Else
                        Dim stuNovoEquip As New Equipamentos.stuEQUIPAMENTO
                        objEQUIP.LocalizarEquipamento(IDEquipamento, stuNovoEquip)
                        lstEQUIPAMENTOS(cont) = stuNovoEquip
                        ' This check reads the H7xConfig stored by the earlier full start, since
                        ' the reload above replaces only the device record. A device flagged
                        ' Serial485 is therefore never restarted individually.
                        If arrCONFIGS(cont).H7xConfig.Serial485 = True Then
                            ContinuaLoop = False
                        End If
                    End If
                End If

                ' This also catches a device deactivated since the full start, whose reloaded
                ' record now carries the flag.
                If lstEQUIPAMENTOS(cont).Desativado Then
                    ContinuaLoop = False
                End If

                If ContinuaLoop Then

                    ' The ID is zero-padded to five digits, so ID 42 is logged as "00042".
                    log_comu.SalvarLinha(TipoPacoteRegistro.INFORMACAO, minhaSESSAO.TraduzPalavra("Inicia", False, False) & " - " & minhaSESSAO.TraduzPalavra("Equipamento", False, False) & ": ID:" & lstEQUIPAMENTOS(cont).ID.ToString("00000") & " - Cod:" & lstEQUIPAMENTOS(cont).Codigo & " - Desc:" & lstEQUIPAMENTOS(cont).Descricao)

                    ' Brand dispatch. The first comparison is exact and case-sensitive and
                    ' excludes type 10. Every later one upper-cases the brand name first.
                    Dim nome_marca = objLISTA.RetornaMarca(lstEQUIPAMENTOS(cont).Tipo, False, False)
                    If nome_marca = "Henry" And Not lstEQUIPAMENTOS(cont).Tipo = 10 Then

                        ' This type gets its own instance in a growing list. All five handlers are
                        ' attached before IniciaOnline, so events raised while it starts already
                        ' have subscribers.
                        If lstEQUIPAMENTOS(cont).Tipo = TipoEquipamento.Primme Then
                            If objPRIMME Is Nothing Then
                                objPRIMME = New List(Of HenryPrimmeAcesso)
                            End If
                            objPRIMME.Add(New HenryPrimmeAcesso(minhaSESSAO))
                            arrCONFIGS(cont).H7xIndice = -1
                            arrCONFIGS(cont).TentouConectar = True

                            AddHandler objPRIMME(objPRIMME.Count - 1).MudouEstadoOnline, AddressOf objPRIMME_MudouEstadoOnline
                            AddHandler objPRIMME(objPRIMME.Count - 1).RegistroOnline, AddressOf objPRIMME_RegistroOnline
                            AddHandler objPRIMME(objPRIMME.Count - 1).EventoOnline, AddressOf objPRIMME_EventoOnline
                            AddHandler objPRIMME(objPRIMME.Count - 1).ExistemRegistrosOffline, AddressOf objPRIMME_ExistemRegistrosOffline
                            AddHandler objPRIMME(objPRIMME.Count - 1).GerouException, AddressOf objPRIMME_GerouException

                            ' When the device's configuration enables online biometrics, the
                            ' shared kernel object is created even though this device is not added
                            ' to it. The biometric settings applied after the loop call methods on
                            ' that kernel, so it must exist.
                            If objPRIMME(objPRIMME.Count - 1).RetornaConfig(lstEQUIPAMENTOS(cont).Config).BiometriaOnline Then
                                If mKernel Is Nothing Then
                                    mKernel = New Kernel7x.Alternativo
                                End If
                                HaBiometria = True
                                bioOnlineHenry7x = True
                            End If

                            objPRIMME(objPRIMME.Count - 1).IniciaOnline(lstEQUIPAMENTOS(cont))

                        ElseIf lstEQUIPAMENTOS(cont).VersaoEpron = 7 Then

                            ' One kernel object is shared by every device of this generation. Each
                            ' device is added to it as a card, and the card's index is stored in
                            ' arrCONFIGS.
                            If mKernel Is Nothing Then
                                mKernel = New Kernel7x.Alternativo
                            End If

                            Dim objConfig = objHENRY7x.RetornaConfigEquipamento(lstEQUIPAMENTOS(cont).Config)
                            arrCONFIGS(cont).H7xConfig = objConfig

                            Dim ModoCOM_7x As Kernel7x.SModoComunicacao
                            ' There is no Case Else here. A mode outside the four listed leaves
                            ' ModoCOM_7x at its enum's default value.
                            Select Case arrCONFIGS(cont).H7xConfig.ModoComunicacao
                                Case Henry7x.ModoCom7x.Offline
                                    ModoCOM_7x = Kernel7x.SModoComunicacao.cmcOffline
                                Case Henry7x.ModoCom7x.Online
                                    ModoCOM_7x = Kernel7x.SModoComunicacao.cmcOnline
                                Case Henry7x.ModoCom7x.OnOff
                                    ModoCOM_7x = Kernel7x.SModoComunicacao.cmcOnOff
                                Case Henry7x.ModoCom7x.OnOffControlado
                                    ModoCOM_7x = Kernel7x.SModoComunicacao.cmcOnOffCtrl
                            End Select

                            Dim Velocidade7x As Kernel7x.SVelocidade
                            ' Only these four speeds are mapped. Any other stored speed leaves
                            ' Velocidade7x at its enum's default value.
                            Select Case lstEQUIPAMENTOS(cont).Velocidade
                                Case 9600
                                    Velocidade7x = Kernel7x.SVelocidade.cv9600
                                Case 19200
                                    Velocidade7x = Kernel7x.SVelocidade.cv19200
                                Case 57600
                                    Velocidade7x = Kernel7x.SVelocidade.cv57600
                                Case 115200
                                    Velocidade7x = Kernel7x.SVelocidade.cv115200
                            End Select

                            Dim valorIndice As Integer
                            Select Case lstEQUIPAMENTOS(cont).TipoComunicacao
                                Case TipoComunicacao.TCP_IP
                                    Dim enderecoIP As String = lstEQUIPAMENTOS(cont).IP
                                    'Caso o IP seja um Nome/URL, pega apenas o IP
                                    If Not String.IsNullOrEmpty(enderecoIP) AndAlso Not Char.IsNumber(enderecoIP(0)) Then
                                        Try
                                            ' Only a value that does not start with a digit is
                                            ' resolved. The first address returned is used, and a
                                            ' value starting with a digit is passed on unchanged.
                                            Dim endereco = Net.Dns.GetHostEntry(enderecoIP)
                                            enderecoIP = endereco.AddressList(0).ToString()
                                        Catch ex As Exception
                                            Gravalog(minhaSESSAO, "Falha ao resolver endereco do equipamento ID " & lstEQUIPAMENTOS(cont).ID.ToString & " (" & enderecoIP & "): " & ex.Message)
                                            ' On a failed lookup the error is logged and an empty
                                            ' address is passed to the kernel, so the card is
                                            ' still added rather than the start being aborted.
                                            enderecoIP = ""
                                        End Try
                                    End If

                                    ' Each AdicionaCard call returns the card's index in the
                                    ' kernel. A value of -1 or lower is treated below as a failed
                                    ' add.
                                    valorIndice = mKernel.AdicionaCardTcpIp(enderecoIP, "", arrCONFIGS(cont).H7xConfig.PortaTCPIP, lstEQUIPAMENTOS(cont).Catraca, ModoCOM_7x)
                                Case TipoComunicacao.SERIAL
                                    If arrCONFIGS(cont).H7xConfig.Serial485 Then
                                        ' The device code becomes the bus address through CByte,
                                        ' so a code above 255 throws OverflowException and ends
                                        ' the whole start with False. The port number is prefixed,
                                        ' so PortaCOM 3 becomes "COM3".
                                        valorIndice = mKernel.AdicionaCardSerial485(CByte(lstEQUIPAMENTOS(cont).Codigo), "COM" & lstEQUIPAMENTOS(cont).PortaCOM, Velocidade7x, lstEQUIPAMENTOS(cont).Catraca, ModoCOM_7x)
                                    Else
                                        valorIndice = mKernel.AdicionaCardSerial(CByte(lstEQUIPAMENTOS(cont).Codigo), "COM" & lstEQUIPAMENTOS(cont).PortaCOM, Velocidade7x, lstEQUIPAMENTOS(cont).Catraca, ModoCOM_7x)
                                    End If
                                Case TipoComunicacao.GPRS
                                    ' A GPRS card is registered by port only, with no address. Its
                                    ' reset timeout comes from the device configuration.
                                    valorIndice = mKernel.AdicionaCardGPRS(lstEQUIPAMENTOS(cont).Catraca, arrCONFIGS(cont).H7xConfig.PortaTCPIP, ModoCOM_7x)
                                    mKernel.setGPRSResetTimeout(valorIndice, arrCONFIGS(cont).H7xConfig.GPRSResetConexao)
                            End Select

                            If lstEQUIPAMENTOS(cont).Tipo = 9 Then 'Se for online puro.
                                mKernel.SetConcentrador(valorIndice, True)
                            End If

                            ' ICMP is enabled unless the configuration disables it, and the card
                            ' is then marked connected and set to synchronise.
                            mKernel.SetICMPProtocol(valorIndice, Not arrCONFIGS(cont).H7xConfig.DesativarICMP)
                            mKernel.SetConectado(valorIndice, True)

                            mKernel.SetSincronizar(valorIndice, True)

                            ' Non-485 devices whose stored index differs from the new one are
                            ' checked against every other slot, and a clash is only logged.
                            ' Because the current slot's own value differs, the scan can match
                            ' only other slots; on a full start it can match only devices already
                            ' added. 485 devices are not checked.
                            If arrCONFIGS(cont).H7xConfig.Serial485 = False And arrCONFIGS(cont).H7xIndice <> valorIndice Then
                                For i = 0 To arrCONFIGS.Length - 1
                                    If arrCONFIGS(i).H7xIndice = valorIndice Then
                                        Gravalog(minhaSESSAO, "TEM INDICE DUPLICADO!!!! " & valorIndice.ToString)
                                    End If

                                Next
                            End If

                            ' The index is stored even when negative, so a failed add is recorded
                            ' in the slot as well.
                            arrCONFIGS(cont).H7xIndice = valorIndice

                            ' A failed add marks the slot not connected and leaves TentouConectar
                            ' unchanged. A successful one sets TentouConectar and may switch on
                            ' the biometric flags.
                            If valorIndice > -1 Then

                                arrCONFIGS(cont).TentouConectar = True

                                If arrCONFIGS(cont).H7xConfig.DesativarICMP Then
                                    mKernel.SetICMPProtocol(valorIndice, False)
                                End If

                                If arrCONFIGS(cont).H7xConfig.BiometriaOnline Then
                                    HaBiometria = True
                                    bioOnlineHenry7x = True
                                End If
                            Else

                                arrCONFIGS(cont).Conectado = False

                            End If

                        ElseIf lstEQUIPAMENTOS(cont).VersaoEpron = 6 Then

                            ' This generation polls per device. Each gets its own instance with
                            ' four handlers attached before polling starts.
                            If objHENRY6x Is Nothing Then
                                objHENRY6x = New List(Of Henry6x)
                            End If

                            objHENRY6x.Add(New Henry6x(minhaSESSAO))
                            arrCONFIGS(cont).H7xIndice = -1
                            arrCONFIGS(cont).TentouConectar = True

                            AddHandler objHENRY6x(objHENRY6x.Count - 1).ExistemRegistrosOff, AddressOf objHENRY6x_ExistemRegistrosOff
                            AddHandler objHENRY6x(objHENRY6x.Count - 1).MudouEstado, AddressOf objHENRY6x_MudouEstado
                            AddHandler objHENRY6x(objHENRY6x.Count - 1).RegistroOnline, AddressOf objHENRY6x_RegistroOnline
                            AddHandler objHENRY6x(objHENRY6x.Count - 1).GirouBraço, AddressOf objHENRY6x_GirouBraco

                            objHENRY6x(objHENRY6x.Count - 1).IniciarPoolingOnline(lstEQUIPAMENTOS(cont))

                        End If

                    ElseIf nome_marca.ToUpper = "TOPDATA" Then

                        ' A single manager is created and started on first need and shared by the
                        ' brand. The device itself is not handed to it in this method; only its
                        ' slot is marked -1.
                        If m_gerenciadorInners Is Nothing Then
                            m_gerenciadorInners = New GerenciadorInners(minhaSESSAO)
                            m_gerenciadorInners.Iniciar()
                        End If
                        arrCONFIGS(cont).H7xIndice = -1

                    ElseIf nome_marca.ToUpper = "DIGICON" Then

                        ' This type gets its own instance per device, and LigaOnline runs before
                        ' its six handlers are attached.
                        If lstEQUIPAMENTOS(cont).Tipo = TipoEquipamento.SecMCANet Then

                            If objSECMCANET Is Nothing Then
                                objSECMCANET = New List(Of SecMCANet)
                            End If

                            objSECMCANET.Add(New SecMCANet(minhaSESSAO))
                            objSECMCANET(objSECMCANET.Count - 1).LigaOnline(lstEQUIPAMENTOS(cont))
                            arrCONFIGS(cont).H7xIndice = -1
                            arrCONFIGS(cont).TentouConectar = True

                            AddHandler objSECMCANET(objSECMCANET.Count - 1).GerouException, AddressOf objSECMCANET_GerouException
                            AddHandler objSECMCANET(objSECMCANET.Count - 1).RegistroOnline, AddressOf objSECMCANET_RegistroOnline
                            AddHandler objSECMCANET(objSECMCANET.Count - 1).SensorGiroCatraca, AddressOf objSECMCANET_SensorGiroCatraca
                            AddHandler objSECMCANET(objSECMCANET.Count - 1).MudouEstadoOnline, AddressOf objSECMCANET_MudouEstadoOnline
                            AddHandler objSECMCANET(objSECMCANET.Count - 1).LogComunicacao, AddressOf objSECMCANET_LogComunicacao
                            AddHandler objSECMCANET(objSECMCANET.Count - 1).ReceberRegistrosOff, AddressOf objSECMCANET_ReceberRegistrosOff

                        ElseIf lstEQUIPAMENTOS(cont).Tipo = TipoEquipamento.IDClass OrElse lstEQUIPAMENTOS(cont).Tipo = TipoEquipamento.MCAEX Then

                            ' Both types share one object that collects devices here. It is
                            ' started once after the loop.
                            If objMCANET Is Nothing Then
                                objMCANET = New DigiconMcaNet(minhaSESSAO)
                            End If

                            objMCANET.AdicionarEquipamentoOnline(lstEQUIPAMENTOS(cont))
                            arrCONFIGS(cont).H7xIndice = -1
                            arrCONFIGS(cont).TentouConectar = True

                        End If

                    ElseIf nome_marca.ToUpper = "TRIX" OrElse nome_marca.ToUpper = "CONTROL ID" Then

                        ' Devices of this type are collected in one shared object, started after
                        ' the loop only if it holds at least one online device.
                        If lstEQUIPAMENTOS(cont).Tipo = TipoEquipamento.Trix Then
                            If objTRIX Is Nothing Then
                                objTRIX = New TrixXTM(minhaSESSAO)
                            End If
                            objTRIX.AdicionaEquipamento(lstEQUIPAMENTOS(cont))
                        ElseIf lstEQUIPAMENTOS(cont).Tipo = TipoEquipamento.TrixIpClass OrElse lstEQUIPAMENTOS(cont).Tipo = TipoEquipamento.ControliDElitec Then
                            If objTRIXZK Is Nothing Then
                                objTRIXZK = New List(Of TrixZK)
                            End If

                            objTRIXZK.Add(New TrixZK(minhaSESSAO))
                            ' This type gets a per-device instance. Its ID is also stored on the
                            ' instance once the handlers are attached.
                            objTRIXZK(objTRIXZK.Count - 1).AdicionarEquipamentoReceberEventosOnline(lstEQUIPAMENTOS(cont).ID)

                            AddHandler objTRIXZK(objTRIXZK.Count - 1).ReportarRegistroOff, AddressOf ObjTrixZK_ReportarEventoOnline
                            AddHandler objTRIXZK(objTRIXZK.Count - 1).MudouEstadoConexao, AddressOf ObjTrixZK_MudouEstadoConexao

                            arrCONFIGS(cont).TentouConectar = True
                            objTRIXZK(objTRIXZK.Count - 1).EquipamentoId = lstEQUIPAMENTOS(cont).ID
                        ElseIf lstEQUIPAMENTOS(cont).Tipo = TipoEquipamento.GerenciadorControliD OrElse lstEQUIPAMENTOS(cont).Tipo = TipoEquipamento.ControliDiDFlex OrElse lstEQUIPAMENTOS(cont).Tipo = TipoEquipamento.ControliDiDBlock Then
                            'Controli-D - iD, iDFlex, iNext e iDClass
                            If m_gerenciadorControliD Is Nothing Then
                                ' The manager's endpoint server is started only when the manager
                                ' is first created, so later devices are just registered with it.
                                m_gerenciadorControliD = New GerenciadorControliD(minhaSESSAO)
                                m_gerenciadorControliD.IniciarServidorEndPoint()
                            End If

                            m_gerenciadorControliD.AdicionarEquipamentoOnline(lstEQUIPAMENTOS(cont))
                        ElseIf lstEQUIPAMENTOS(cont).Tipo = TipoEquipamento.Neokoros Then
                            If objNEOKOROS Is Nothing Then
                                objNEOKOROS = New NeokorosSdk(minhaSESSAO)
                            End If

                            objNEOKOROS.AdicionarEquipamentoOnline(lstEQUIPAMENTOS(cont))

                        End If

                        ' These two assignments run for every device of this brand, including a
                        ' type that matches none of the cases above.
                        arrCONFIGS(cont).H7xIndice = -1
                        arrCONFIGS(cont).TentouConectar = True

                    ElseIf nome_marca.ToUpper = "ZK" Then

                        If lstEQUIPAMENTOS(cont).Tipo = TipoEquipamento.ZKTechnologyIface700 OrElse lstEQUIPAMENTOS(cont).Tipo = TipoEquipamento.ZKTechnologyProFace_X Then
                            ' The push manager is created and started once and shared. The other
                            ' types of this brand get a per-device instance instead; that path
                            ' does not touch H7xIndice, so the slot keeps -99 after a full start.
                            If m_gerenciadorZKPush Is Nothing Then
                                m_gerenciadorZKPush = New GerenciadorZKPush(minhaSESSAO)
                                m_gerenciadorZKPush.Iniciar()
                            End If

                            arrCONFIGS(cont).H7xIndice = -1

                        Else
                            If objZK_InBio Is Nothing Then
                                objZK_InBio = New List(Of ZkInBio)
                            End If

                            objZK_InBio.Add(New ZkInBio(minhaSESSAO))
                            AddHandler objZK_InBio(objZK_InBio.Count - 1).ReportarRegistroOffline, AddressOf ObjZKInBio_ReportarRegistroOffline
                            AddHandler objZK_InBio(objZK_InBio.Count - 1).MudouEstadoConexao, AddressOf ObjZKInBio_MudouEstadoConexao
                            objZK_InBio(objZK_InBio.Count - 1).AdicionarEquipamentoReceberEventosOnline(lstEQUIPAMENTOS(cont))
                            arrCONFIGS(cont).TentouConectar = True
                        End If

                    ElseIf nome_marca.ToUpper = "TECNIBRA" Then

                        If objTEC Is Nothing Then
                            objTEC = New List(Of TecnibraTCAIHM)
                        End If
                        objTEC.Add(New TecnibraTCAIHM(minhaSESSAO))

                        ' The device is registered and its configuration parsed before the
                        ' handlers are attached, and the connection is opened only after all eight
                        ' handlers are in place.
                        With objTEC(objTEC.Count - 1)
                            .InformaEquipamento(lstEQUIPAMENTOS(cont))
                            .ParametrosConfiguracao = TecnibraTCAIHM.RetornaConfig(lstEQUIPAMENTOS(cont).Config)

                            AddHandler .RegistroOnline, AddressOf objTEC_RegistroOn
                            AddHandler .GirouBraco, AddressOf objTEC_Girou
                            AddHandler .ErroOcorrido, AddressOf objTEC_Erro
                            AddHandler .MudouEstadoComunicacao, AddressOf objTEC_MudouEstadoComunicacao
                            AddHandler .HouveReconexao, AddressOf objTEC_HouveReconexao
                            AddHandler .DepositouCartaoCofre, AddressOf objTEC_DepositouCartao
                            AddHandler .StatusImpressora, AddressOf objTEC_StatusImpressora
                            AddHandler .BotaoImpressoraPressionado, AddressOf objTEC_BotaoImpressoraPressionado

                            .Conectar()

                            ' Any biometric mode other than Inativo enables biometrics, and both
                            ' counters start again from zero.
                            If .ParametrosConfiguracao.BiometriaOnline <> TecnibraTCAIHM.tBiometriaOnline.Inativo Then
                                HaBiometria = True
                                bioOnlineTecnibraIHM = True
                                IHMDigTotalBanco = 0
                                IHMDigUltimoId = 0
                            End If
                        End With

                        arrCONFIGS(cont).H7xIndice = -1
                        arrCONFIGS(cont).TentouConectar = True

                    ElseIf nome_marca.ToUpper = "IR/Schlage".ToUpper Then

                        If objIR Is Nothing Then
                            objIR = New List(Of IRHandKey)
                        End If

                        objIR.Add(New IRHandKey(minhaSESSAO))

                        With objIR(objIR.Count - 1)
                            ' Polling starts before the record handler is attached.
                            .IniciarPooling(lstEQUIPAMENTOS(cont))
                            AddHandler .RegistroOn, AddressOf objIR_RegistroOn
                        End With

                        arrCONFIGS(cont).H7xIndice = -1
                        arrCONFIGS(cont).TentouConectar = True

                    ElseIf nome_marca.ToUpper = "MAXTEL" Then

                        If objMAXTEL Is Nothing Then
                            objMAXTEL = New List(Of MaxtelUTRM)
                        End If

                        objMAXTEL.Add(New MaxtelUTRM(minhaSESSAO))

                        With objMAXTEL(objMAXTEL.Count - 1)
                            .IniciarOnline(lstEQUIPAMENTOS(cont))
                            AddHandler .RegistroOn, AddressOf objMAXTEL_RegistroOn
                        End With

                        arrCONFIGS(cont).H7xIndice = -1
                        arrCONFIGS(cont).TentouConectar = True
                        ' This brand is marked connected as soon as its online start is called,
                        ' without waiting for a connection-state event.
                        arrCONFIGS(cont).Conectado = True

                    ElseIf nome_marca.ToUpper = "PROVEU" Then

                        If objPROVEU Is Nothing Then
                            objPROVEU = New ProveuAcesso(minhaSESSAO)
                        End If

                        ' Comparing an Integer with Nothing compares it with 0, so this device is
                        ' added only during a full start. A single-device restart of it only
                        ' ensures the shared object exists.
                        If IDEquipamento = Nothing Then
                            objPROVEU.LigaOnline(lstEQUIPAMENTOS(cont))
                            arrCONFIGS(cont).H7xIndice = -1
                            arrCONFIGS(cont).TentouConectar = True
                            If objPROVEU.RetornaConfig(lstEQUIPAMENTOS(cont).Config).ReconhecimentoRemotoDigital Then
                                HaBiometria = True
                                bioOnlineProveu = True
                            End If
                        End If

                    ElseIf nome_marca.ToUpper = "GALNELIA" Then

                        ' Three kinds of device share this brand: check-in devices and the default
                        ' biometric type are collected in shared objects, and cameras get
                        ' per-device instances. All three leave the slot marked not connected.
                        If lstEQUIPAMENTOS(cont).Tipo = TipoEquipamento.GalneliaCheckIn Then

                            If objCHECK_IN Is Nothing Then
                                objCHECK_IN = New CheckIn(minhaSESSAO)
                            End If

                            ' As in the branch above, the device is added only on a full start,
                            ' and the shared object is started after the loop.
                            If IDEquipamento = Nothing Then
                                objCHECK_IN.AdicionarEquipamentoOnline(lstEQUIPAMENTOS(cont))
                            End If

                        ElseIf lstEQUIPAMENTOS(cont).Tipo = TipoEquipamento.ParkingCam Then

                            If objCamerasBioWeb Is Nothing Then
                                objCamerasBioWeb = New List(Of CameraBioWeb)
                            End If

                            objCamerasBioWeb.Add(New CameraBioWeb(minhaSESSAO))
                            ' The camera's online start runs before its two handlers are attached.
                            objCamerasBioWeb(objCamerasBioWeb.Count - 1).IniciarOnline(lstEQUIPAMENTOS(cont))

                            AddHandler objCamerasBioWeb(objCamerasBioWeb.Count - 1).AcessoOnline, AddressOf objCamerasBioWeb_AcessoOnline
                            AddHandler objCamerasBioWeb(objCamerasBioWeb.Count - 1).MudouEstadoConexao, AddressOf objCamerasBioWeb_MudouEstado

                        Else

                            If objSECBIO Is Nothing Then
                                objSECBIO = New BiometriaGalnelia(minhaSESSAO)
                            End If

                            If IDEquipamento = Nothing Then
                                objSECBIO.AdicionarEquipamentoOnline(lstEQUIPAMENTOS(cont))
                            End If

                        End If

                        arrCONFIGS(cont).H7xIndice = -1
                        arrCONFIGS(cont).TentouConectar = True
                        arrCONFIGS(cont).Conectado = False

                    ElseIf nome_marca.ToUpper = "CQS" Then

                        If objCQSTCA Is Nothing Then
                            objCQSTCA = New CqsTca(minhaSESSAO)
                        End If

                        ' Added only on a full start. Its shared object is started after the loop
                        ' only when it holds online devices.
                        If IDEquipamento = Nothing Then
                            objCQSTCA.AdicionarEquipamento(lstEQUIPAMENTOS(cont))
                            arrCONFIGS(cont).H7xIndice = -1
                            arrCONFIGS(cont).TentouConectar = True
                        End If

                    ElseIf nome_marca.ToUpper = "VETRONIC" Then

                        If objVETRONIC Is Nothing Then
                            objVETRONIC = New List(Of Vetronic)
                        End If

                        objVETRONIC.Add(New Vetronic(minhaSESSAO))
                        ' IniciarOnline runs before the four handlers are attached.
                        objVETRONIC(objVETRONIC.Count - 1).IniciarOnline(lstEQUIPAMENTOS(cont))
                        arrCONFIGS(cont).H7xIndice = -1
                        arrCONFIGS(cont).TentouConectar = True

                        AddHandler objVETRONIC(objVETRONIC.Count - 1).RegistroOnline, AddressOf objVETRONIC_RegistroOnline
                        AddHandler objVETRONIC(objVETRONIC.Count - 1).GirouBraco, AddressOf objVETRONIC_GirouBraco
                        AddHandler objVETRONIC(objVETRONIC.Count - 1).MudouEstadoConexao, AddressOf objVETRONIC_MudouEstado
                        AddHandler objVETRONIC(objVETRONIC.Count - 1).ReceberRegistrosOff, AddressOf objVETRONIC_ReceberRegistrosOffline

                    ElseIf nome_marca.ToUpper = "DIMEP" Then

                        ' Handlers are attached first, then the device's settings are passed in,
                        ' and only then is the connection opened.
                        If objDimepMadisBioIp Is Nothing Then
                            objDimepMadisBioIp = New List(Of DimepMadisBioIp)
                        End If

                        objDimepMadisBioIp.Add(New DimepMadisBioIp(minhaSESSAO))
                        AddHandler objDimepMadisBioIp(objDimepMadisBioIp.Count - 1).AcessoOnline, AddressOf objDimepMadisBioIp_RegistroOnline
                        AddHandler objDimepMadisBioIp(objDimepMadisBioIp.Count - 1).MudouEstadoConexao, AddressOf objDimepMadisBioIp_MudouEstado
                        AddHandler objDimepMadisBioIp(objDimepMadisBioIp.Count - 1).GirouBraco, AddressOf objDimepMadisBioIp_GirouBraco
                        AddHandler objDimepMadisBioIp(objDimepMadisBioIp.Count - 1).RecebeuRegistroOffline, AddressOf objDimepMadisBioIp_RecebeuRegistrosOffline

                        objDimepMadisBioIp(objDimepMadisBioIp.Count - 1).InformarConfiguracoesEquip(lstEQUIPAMENTOS(cont))
                        objDimepMadisBioIp(objDimepMadisBioIp.Count - 1).Conectar()

                        arrCONFIGS(cont).H7xIndice = -1
                        arrCONFIGS(cont).TentouConectar = True

                    ElseIf nome_marca.ToUpper = "MADIS" Then

                        If lstEQUIPAMENTOS(cont).Tipo = TipoEquipamento.Madis2701 Then

                            ' Each device of this type gets a new instance, handed to the class's
                            ' own AdicionarEquipamentoOnline overload.
                            AdicionarEquipamentoOnline(lstEQUIPAMENTOS(cont), New Madis2701(minhaSESSAO))
                            arrCONFIGS(cont).H7xIndice = -1
                            arrCONFIGS(cont).TentouConectar = True
                        ElseIf lstEQUIPAMENTOS(cont).Tipo = TipoEquipamento.DimepMadisBioIP Then

                            ' Same setup as the branch above, into the same list, so devices of
                            ' this type reached through either brand name end up together.
                            If objDimepMadisBioIp Is Nothing Then
                                objDimepMadisBioIp = New List(Of DimepMadisBioIp)
                            End If

                            objDimepMadisBioIp.Add(New DimepMadisBioIp(minhaSESSAO))
                            AddHandler objDimepMadisBioIp(objDimepMadisBioIp.Count - 1).AcessoOnline, AddressOf objDimepMadisBioIp_RegistroOnline
                            AddHandler objDimepMadisBioIp(objDimepMadisBioIp.Count - 1).MudouEstadoConexao, AddressOf objDimepMadisBioIp_MudouEstado
                            AddHandler objDimepMadisBioIp(objDimepMadisBioIp.Count - 1).GirouBraco, AddressOf objDimepMadisBioIp_GirouBraco
                            AddHandler objDimepMadisBioIp(objDimepMadisBioIp.Count - 1).RecebeuRegistroOffline, AddressOf objDimepMadisBioIp_RecebeuRegistrosOffline

                            objDimepMadisBioIp(objDimepMadisBioIp.Count - 1).InformarConfiguracoesEquip(lstEQUIPAMENTOS(cont))
                            objDimepMadisBioIp(objDimepMadisBioIp.Count - 1).Conectar()

                            arrCONFIGS(cont).H7xIndice = -1
                            arrCONFIGS(cont).TentouConectar = True
                        End If

                    ElseIf nome_marca.ToUpper = "INTERLAKEN" Then

                        If objINTERLAKEN Is Nothing Then
                            objINTERLAKEN = New Interlaken(minhaSESSAO)
                        End If

                        ' Every device of this brand in this call is added with the same local
                        ' instance created above.
                        AdicionarEquipamentoOnline(lstEQUIPAMENTOS(cont), objINTERLAKEN)
                        arrCONFIGS(cont).H7xIndice = -1
                        arrCONFIGS(cont).TentouConectar = True

                    ElseIf nome_marca.ToUpper = "SUPREMA" Then

                        If objBIOLITE Is Nothing Then
                            objBIOLITE = New List(Of BioLiteNet)
                        End If

                        objBIOLITE.Add(New BioLiteNet(minhaSESSAO))

                        ' A per-device instance with handlers attached before it starts receiving
                        ' events. H7xIndice is not written, so the slot keeps its earlier value.
                        AddHandler objBIOLITE(objBIOLITE.Count - 1).ReportarRegistroOffline, AddressOf objBIOLITE_ReportarRegistroOffline
                        AddHandler objBIOLITE(objBIOLITE.Count - 1).MudouEstadoConexao, AddressOf objBIOLITE_MudouEstadoConexao

                        objBIOLITE(objBIOLITE.Count - 1).AdicionarEquipamentoReceberEventosOnline(lstEQUIPAMENTOS(cont))
                        arrCONFIGS(cont).TentouConectar = True

                    ElseIf nome_marca.ToUpper = "RW" Then

                        ' Handlers are attached only when the shared object is created, so several
                        ' devices of this brand do not attach each handler more than once.
                        If objZigLock Is Nothing Then
                            objZigLock = New ZigLock(minhaSESSAO)
                            AddHandler objZigLock.ReportarRegistroOffline, AddressOf ObjZIGLOCK_ReportarRegistroOffline
                            AddHandler objZigLock.MudouEstadoConexao, AddressOf ObjZIGLOCK_MudouEstadoConexao

                        End If

                        objZigLock.AdicionarEquipamentoReceberEventosOnline(lstEQUIPAMENTOS(cont).ID)
                        arrCONFIGS(cont).TentouConectar = True

                    ElseIf nome_marca.ToUpper = "VIRDI" Then

                        If objVirdi Is Nothing Then
                            objVirdi = New List(Of VirdiAC)
                        End If

                        objVirdi.Add(New VirdiAC(minhaSESSAO))

                        objVirdi(objVirdi.Count - 1).AdicionarEquipamentoOnline(lstEQUIPAMENTOS(cont))

                        AddHandler objVirdi(objVirdi.Count - 1).RegistroOnline, AddressOf objVirdi_RegistroOnline
                        AddHandler objVirdi(objVirdi.Count - 1).MudouEstadoConexao, AddressOf objVirdi_MudouEstadoConexao
                        AddHandler objVirdi(objVirdi.Count - 1).ExistemRegistrosOffline, AddressOf objVirdi_ExistemRegistrosOffline

                        arrCONFIGS(cont).H7xIndice = -1
                        arrCONFIGS(cont).TentouConectar = True
                        ' Biometrics are switched on for every device of this brand, with no
                        ' configuration check.
                        HaBiometria = True
                        bioOnlineVirdi = True

                    ElseIf nome_marca.ToUpper = "ALPHADIGI" Then

                        If m_alphadigiParkingCams Is Nothing Then
                            ' The shared server starts once, on first need. This branch does not
                            ' write H7xIndice or TentouConectar.
                            m_alphadigiParkingCams = New AlphadigiParkingCam(minhaSESSAO)
                            m_alphadigiParkingCams.IniciarServidor()
                        End If

                        m_alphadigiParkingCams.AdicionarEquipamento(lstEQUIPAMENTOS(cont))

                    End If

                End If

            Next
            ' Drivers that collected devices during the loop are started once, here. These calls
            ' also run on a single-device restart whenever the objects already exist.
            If Not objTRIX Is Nothing Then
                If objTRIX.TotalEquipsOnline > 0 Then
                    objTRIX.IniciarOnline()
                End If
            End If
            If Not objSECBIO Is Nothing Then
                objSECBIO.IniciarOnline()
            End If
            If Not objCHECK_IN Is Nothing Then
                objCHECK_IN.IniciarOnline()
            End If
            If Not objCQSTCA Is Nothing Then
                If objCQSTCA.TotalEquipsOnline > 0 Then
                    objCQSTCA.IniciarOnline()
                End If
            End If
            If Not objMCANET Is Nothing Then
                objMCANET.IniciarOnline()
            End If
            If Not objNEOKOROS Is Nothing Then
                objNEOKOROS.IniciarOnline()
            End If
            ' Everything from here on runs only on a full start.
            If IDEquipamento = Nothing Then
                If HaBiometria = True Then
                    ' Fingerprints are loaded once before the repeating timer is started. 10000 ms
                    ' is every 10 seconds, and AutoReset keeps it firing.
                    CarregarDigitais()
                    tmrDIGITAIS = New System.Timers.Timer
                    tmrDIGITAIS.Interval = 10000
                    tmrDIGITAIS.AutoReset = True
                    tmrDIGITAIS.Enabled = True

                    If bioOnlineHenry7x Then
                        ' Applied only when a 7x-generation device or a Primme device with online
                        ' biometrics set the flag, which guarantees the kernel object exists. A
                        ' numeric value above 255 overflows in CByte and fails the whole start.
                        Dim valor_config = minhaSESSAO.LerConfig("Henry7x_Nivel_Seguranca")

                        If IsNumeric(valor_config) Then
                            mKernel.SetSecurityLevel(CByte(valor_config))
                        End If

                        ' A numeric value of 0 or less is ignored, so the kernel keeps its own
                        ' search timeout. For example, "5" is passed on as 5.
                        valor_config = minhaSESSAO.LerConfig("Henry7x_Tempo_Pesquisa")
                        If IsNumeric(valor_config) Then
                            If CInt(valor_config) > 0 Then
                                mKernel.SetSearchTimeout(CInt(valor_config))
                            End If
                        End If

                    End If

                End If

                ' Unless the address is set manually, the machine's local IP is saved as the
                ' server address. The server is then flagged active in the config.
                If minhaSESSAO.LerConfig("IPServidor_Manualmente") <> "True" Then
                    minhaSESSAO.SalvarConfig("IPServidorOnline", Comum.modPUBLICO.RetornaIPLocal)
                End If

                minhaSESSAO.SalvarConfig("ServidorOnline_Ativo", "True")

                Dim IP As String = ""
                Dim Porta As String = ""

                ' Only Porta is used afterwards. The base URI is always localhost with that port.
                RetornaIPePortaServidorOnline(IP, Porta, minhaSESSAO)

                Dim uriTcpBase = New Uri("net.tcp://localhost:" & Porta)
                Dim tcpBinding = New System.ServiceModel.NetTcpBinding()
                ' The host serves this same object, so service calls work on the device lists,
                ' configs and messages built above.
                mSERVICE_HOST = New System.ServiceModel.ServiceHost(Me, {uriTcpBase})
                tcpBinding.Security.Mode = System.ServiceModel.SecurityMode.None
                tcpBinding.MaxBufferSize = 1048576 '1MB Buffer
                ' In buffered transfer the two limits must be equal, so the received-message limit
                ' and the array quota both follow MaxBufferSize at 1048576 bytes.
                tcpBinding.MaxReceivedMessageSize = tcpBinding.MaxBufferSize
                tcpBinding.ReaderQuotas.MaxArrayLength = tcpBinding.MaxBufferSize

                ' Sem o TransactionFlowBindingElement, que no Mono deixa uma transação aberta no thread que abre o canal.
                Dim binding As New System.ServiceModel.Channels.CustomBinding(tcpBinding)
                binding.Elements.Remove(Of System.ServiceModel.Channels.TransactionFlowBindingElement)()
                ' An empty relative address puts the endpoint on the base URI itself.
                mSERVICE_HOST.AddServiceEndpoint(GetType(IWCFServicoOnline), binding, "")
                mSERVICE_HOST.Open()

                tmrTESTA_CONEXAO = New System.Timers.Timer
                'A cada "3 minutos"
                tmrTESTA_CONEXAO.Interval = 1000 * 60 * 3
                tmrTESTA_CONEXAO.AutoReset = True
                tmrTESTA_CONEXAO.Enabled = True


                tmrREGS_OFF = New System.Timers.Timer()
                'A cada "1 minuto"
                tmrREGS_OFF.Interval = 1000 * 60
                tmrREGS_OFF.AutoReset = True
                tmrREGS_OFF.Enabled = True

                If Comum.modPUBLICO.ESPECIAL_SPEED_INTELBRAS = True Then
                    thrSPEED_INTELBRAS = New Thread(AddressOf Alteracao_Speed_Intelbras)
                    thrSPEED_INTELBRAS.Start()
                End If

                'Carrega HenryPLACA
                Dim DT_EQUIP_ESPECIAL = con.RetornaTabela("SELECT id, ip, config, tipo FROM equips_especiais where ip is not null", 0)
                ' A row of type 1 becomes a controller board, and a row of any other type becomes
                ' an I/O unit. Rows without an IP were already excluded by the query.
                For linha = 0 To DT_EQUIP_ESPECIAL.Rows.Count - 1
                    If CInt(DT_EQUIP_ESPECIAL.Rows(linha)("tipo")) = 1 Then 'Henry
                        Dim CX As Integer
                        If mHPlaca Is Nothing Then
                            CX = 0
                        Else
                            CX = mHPlaca.Length
                        End If
                        ' Grows the array by one slot and appends: from Nothing, CX is 0 and the
                        ' array gets one element; with length 2, CX is 2 and the array becomes
                        ' length 3.
                        ReDim Preserve mHPlaca(CX)
                        mHPlaca(CX) = New HenryPControladora
                        With mHPlaca(CX)
                            .IPRemoto = DT_EQUIP_ESPECIAL.Rows(linha)("ip").ToString
                            .IDEquipEspecial = DT_EQUIP_ESPECIAL.Rows(linha)("id")
                            ' A NULL config leaves the board's config at its default. Otherwise it
                            ' is parsed from the stored text before the connection is made.
                            If Not IsDBNull(DT_EQUIP_ESPECIAL.Rows(linha)("config")) Then
                                .ConfigPlaca = .RetornaEstruturaConfig(DT_EQUIP_ESPECIAL.Rows(linha)("config").ToString)
                            End If
                            ' This board gets its sensor handler before it connects.
                            AddHandler .MudouEstadoSensor, AddressOf mHPlaca_MudouEstadoSensor
                            .Conectar()
                        End With
                    Else
                        Dim CX As Integer
                        If mMIOSeries Is Nothing Then
                            CX = 0
                        Else
                            CX = mMIOSeries.Length
                        End If
                        ' Grows and appends exactly as for the controller boards above.
                        ReDim Preserve mMIOSeries(CX)
                        mMIOSeries(CX) = New CommboxMIO
                        Dim x = mMIOSeries(CX).DadosEquipamento
                        Dim objE As New CommboxMIO.stuEquipamento
                        ' The row's id fills both ID, as an Integer, and IDEquipEspecial, taken as
                        ' the raw field value.
                        objE.ID = CInt(DT_EQUIP_ESPECIAL.Rows(linha)("id"))
                        objE.IP = DT_EQUIP_ESPECIAL.Rows(linha)("ip").ToString
                        objE.IDEquipEspecial = DT_EQUIP_ESPECIAL.Rows(linha)("id")
                        mMIOSeries(CX).DadosEquipamento = objE
                        If Not IsDBNull(DT_EQUIP_ESPECIAL.Rows(linha)("config")) Then
                            mMIOSeries(CX).ConfigPlaca = mMIOSeries(CX).RetornaEstruturaConfig(DT_EQUIP_ESPECIAL.Rows(linha)("config").ToString)
                        End If
                        ' This unit connects first and has its sensor handler attached afterwards.
                        mMIOSeries(CX).Conectar()
                        AddHandler mMIOSeries(CX).MudouEstadoSensor, AddressOf mMIOSeries_MudouEstadoSensor
                    End If
                Next
                DT_EQUIP_ESPECIAL.Dispose()
            End If
            Return True
        Catch ex As Exception
            ' Any exception from the steps above lands here: GerouException is raised with it, and
            ' the method returns False.
            RaiseEvent GerouException(ex)
            Return False
        End Try
    End Function

End Class
