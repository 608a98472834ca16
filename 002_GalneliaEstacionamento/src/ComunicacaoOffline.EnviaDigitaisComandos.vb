' Sends fingerprint templates, starts on-device biometric enrolment and pushes specific messages
' to access-control equipment. Each operation goes either through the online service channel or to
' a brand-specific driver object, chosen from the equipment's brand and type. The usual sequence
' is: look up the equipment record, reject it when deactivated, take it off the online service
' while working, do the transfer, check deactivation again, reconnect it, and clear the busy flag.
' EnviaComandoDesconectar and EnviaComandoConectar perform the pause and resume step. Driver
' instances, _servicoOnline and _comunicandoServidor are class fields shared by all these methods.
Imports System.ServiceModel
Imports Galnelia.Comum

Partial Public Class ComunicacaoOffline : Implements IDisposable

#Region "Métodos de comunicação"

    ''' <summary>
    ''' Errors come back in ErroComunicacao and MensagemErro rather than as exceptions, because the
    ''' outer Catch absorbs everything. With ComunicandoServidor True the call is treated as already
    ''' running server-side: the empty-list check, the busy flag, the disconnect/reconnect and the
    ''' send-date update are all skipped, and the server-channel path is never taken.
    ''' </summary>
    Public Function EnviaDigitais(ByVal IDEquipamento As Integer, ByRef Lista As DataTableListaDigitais, Optional ByVal ComunicandoServidor As Boolean = False) As stuRESPOSTA_OFFLINE

        Dim objEQUIPAMENTOS As New Equipamentos(minhaSESSAO)
        Dim objEQUIP As New Equipamentos.stuEQUIPAMENTO
        Dim objLISTA As New ListaEquipamentosDisponiveis(minhaSESSAO, False)
        Dim objPESSOADIGI As New PessoasDigitais(minhaSESSAO)
        Dim result As New stuRESPOSTA_OFFLINE
        ' Captured once before any sending, so every row updated afterwards gets the same send
        ' timestamp.
        Dim dataAtualizacao As Date = Now
        ' These two flags record what this call changed, so the Catch undoes only its own busy
        ' flag and its own disconnect.
        Dim marcouComunicando As Boolean = False
        Dim desconectou As Boolean = False

        Try

            objEQUIPAMENTOS.LocalizarEquipamento(IDEquipamento, objEQUIP)

            If objEQUIP.Desativado Then
                result.ErroComunicacao = True
                result.MensagemErro = MSG_EQUIPAMENTO_DESATIVADO
                Return result
            End If

            If Not ComunicandoServidor Then

                ' An empty list returns the default result with ErroComunicacao unset. This
                ' happens before the busy flag is taken, so there is nothing to undo.
                If Lista.Rows.Count = 0 Then
                    Return result
                End If

                ' A False return means the flag could not be taken because another operation is
                ' already communicating with this equipment. The call then reports
                ' MSG_JA_COMUNICANDO and leaves the flag alone.
                If Not objEQUIPAMENTOS.MarcaComunicando(IDEquipamento, True) Then
                    result.ErroComunicacao = True
                    result.MensagemErro = MSG_JA_COMUNICANDO
                    Return result
                End If
                marcouComunicando = True

            End If

            ' ListaDig is the input filtered or converted for the equipment's biometry type, and
            ' it can be empty even when Lista is not. When empty, nothing is sent and no dates are
            ' updated, but the busy flag is still cleared further down. The server path and the
            ' DIMEP, INTERLAKEN, DIXI, ZK Inbio, SUPREMA, MADIS and VIRDI branches pass the
            ' original Lista instead.
            Dim ListaDig = PreparaListaDigitaisEnvio(Lista, objEQUIPAMENTOS.RetornaTipoBiometria(objEQUIP.ID))
            Dim marca As String

            If ListaDig.Rows.Count > 0 Then

                'Caso tenha ficado desativado depois que limpou a lista de digitais...
                If objEQUIP.Desativado Then
                    result.ErroComunicacao = True
                    result.MensagemErro = MSG_EQUIPAMENTO_DESATIVADO
                    Return result
                End If

                ' The equipment is taken off the online service before the transfer. desconectou
                ' is set whatever EnviaComandoDesconectar returns, so an error later always
                ' triggers a reconnect attempt.
                If Not ComunicandoServidor Then
                    If objEQUIP.Online Then
                        'DESCONECTAR DA INTERNET
                        EnviaComandoDesconectar(objEQUIP.ID)
                        desconectou = True
                    End If
                End If

                ' Iris equipment is excluded from the server path even when it is configured for
                ' it. It always falls through to the local Neokoros branch below.
                If ComunicarPeloServidor(objEQUIP) AndAlso Not ComunicandoServidor AndAlso Not objEQUIP.Tipo = TipoEquipamento.Iris Then
                    Try
                        ' 1024 * 1024 * 1 evaluates to 1,048,576, passed as the first argument
                        ' when opening the channel.
                        Dim timeout As Integer = 1024 * 1024 * 1

                        _servicoOnline = AbrirCanalComunicacaoOnline(timeout, Nothing)

                        ' The service's response replaces the whole result, including any error it
                        ' reports.
                        result = _servicoOnline.EnviaDigitais(IDEquipamento, Lista)

                    Catch ex As EndpointNotFoundException
                        ' An unreachable endpoint gets its own message and is not logged; any
                        ' other failure is logged with GravaErro. In both cases the Finally closes
                        ' the channel.
                        result.ErroComunicacao = True
                        result.MensagemErro = minhaSESSAO.TraduzPalavra("Não foi possível conectar com o servidor", False, False)
                    Catch ex As Exception
                        GravaErro(minhaSESSAO, ex)
                        result.ErroComunicacao = True
                        result.MensagemErro = minhaSESSAO.TraduzPalavra("Houve um erro ao conectar com o servidor", False, False)
                    Finally
                        FecharCanalComunicacaoOnline()
                    End Try
                Else

                    ' Stores in the shared field whether the equipment is configured for server
                    ' communication, before a local driver is used. This can be True here when the
                    ' call itself is already server-side.
                    _comunicandoServidor = ComunicarPeloServidor(objEQUIP)

                    ' The brand is upper-cased and compared against upper-case literals, which is
                    ' why the IR/Schlage literal is upper-cased too. A brand with no matching
                    ' branch leaves result at its default, with no error flagged.
                    marca = objLISTA.RetornaMarca(objEQUIP.Tipo, False, True).ToUpper

                    If marca = "HENRY" Then

                        If objEQUIP.Tipo = TipoEquipamento.Primme Then

                            ' When an online Primme instance exists, it is told to continue online
                            ' communication after the send.
                            CriarInstanciaHenryPrimme()
                            result = objPRIMME.EnviaDigitais(objEQUIP, ListaDig)
                            If objPRIMME_ONLINE IsNot Nothing Then objPRIMME.ContinuarComunicacaoOnline()

                        Else

                            ' An existing online Henry 7x instance is reused for the offline send
                            ' and flagged with ComunicandoServidor. A new instance is created only
                            ' when neither the online nor the offline field holds one.
                            If objHENRY7X_ONLINE IsNot Nothing Then
                                objHENRY7x = objHENRY7X_ONLINE
                                objHENRY7x.ComunicandoServidor = True
                            End If

                            If objHENRY7x Is Nothing Then objHENRY7x = New Henry7x(minhaSESSAO)
                            result = objHENRY7x.EnviaDigitais(objEQUIP, ListaDig)

                        End If

                    ElseIf marca = "TOPDATA" Then

                        ' The TopData manager is created for this send and discarded right after
                        ' it.
                        CriarInstanciaGerenciadorInners()
                        result = objGERENCIADOR_INNERS.EnviarDigitais(objEQUIP, ListaDig)
                        DescartarInstanciaGerenciadorInners()

                    ElseIf marca = "IR/Schlage".ToUpper Then

                        ' A fresh IR instance is used per call and disposed immediately. If
                        ' EnviaDigitais throws, Dispose is skipped and the outer Catch handles the
                        ' error.
                        objIR = New IRHandKey(minhaSESSAO)
                        result = objIR.EnviaDigitais(objEQUIP, ListaDig)
                        objIR.Dispose()
                        objIR = Nothing

                    ElseIf marca = "DIGICON" Then

                        If objEQUIP.Tipo = TipoEquipamento.SecMCANet Then

                            objSECMCANET = New SecMCANet(minhaSESSAO)
                            result = objSECMCANET.EnviaDigitais(objEQUIP, ListaDig)
                            objSECMCANET = Nothing

                        ElseIf (objEQUIP.Tipo = TipoEquipamento.IDClass) OrElse (objEQUIP.Tipo = TipoEquipamento.MCAEX) Then

                            ' The online MCANet instance is reused when present. Either way the
                            ' offline field is cleared after the send.
                            If objMCANET_ONLINE IsNot Nothing Then
                                objMCANET = objMCANET_ONLINE
                            Else
                                objMCANET = New DigiconMcaNet(minhaSESSAO)
                            End If

                            result = objMCANET.EnviarDigitais(objEQUIP, ListaDig)
                            objMCANET = Nothing

                        End If

                    ElseIf marca = "TECNIBRA" Then

                        ' The equipment must be set with InformaEquipamento before Conectar, and
                        ' Desconectar runs only if the send returns normally.
                        objIHM = New TecnibraTCAIHM(minhaSESSAO)
                        objIHM.InformaEquipamento(objEQUIP)
                        objIHM.Conectar()
                        result = objIHM.EnviaDigitais(ListaDig)
                        objIHM.Desconectar()
                        objIHM = Nothing

                    ElseIf marca = "TRIX" Then

                        If objEQUIP.Tipo = TipoEquipamento.Trix Then

                            objTRIX = New TrixXTM(minhaSESSAO)
                            result = objTRIX.EnviaDigitais(objEQUIP, ListaDig)
                            objTRIX = Nothing

                        ElseIf objEQUIP.Tipo = TipoEquipamento.TrixIpClass Then

                            If objTRIXZK Is Nothing Then objTRIXZK = New TrixZK(minhaSESSAO)
                            result = objTRIXZK.EnviaDigitais(objEQUIP, ListaDig)

                        ElseIf objEQUIP.Tipo = TipoEquipamento.Iris Then

                            ' Biometric maintenance on Iris equipment is refused while the online
                            ' service runs. Otherwise only the first row's n_identificador is
                            ' passed. For example, with rows for persons 10 and 11, only 10 is
                            ' updated.
                            If ServicoRodando(minhaSESSAO) Then
                                result.ErroComunicacao = True
                                result.MensagemErro = minhaSESSAO.TraduzPalavra("Não é possivel fazer manutenção de biometrias com o Serviço Online iniciado.", False, False)
                            Else
                                CriarInstanciaNeokoros()
                                result = objNEOKOROS.AtualizarDigitais(ListaDig.Rows(0).Item("n_identificador"))
                            End If

                        End If

                    ElseIf marca = "CONTROL ID" Then

                        If objEQUIP.Tipo = TipoEquipamento.ControliDElitec Then

                            ' Control iD Elitec equipment is driven through a TrixZK instance kept
                            ' in its own field, objCONTROLID.
                            If objCONTROLID Is Nothing Then objCONTROLID = New TrixZK(minhaSESSAO)
                            result = objCONTROLID.EnviaDigitais(objEQUIP, ListaDig)

                        ElseIf objEQUIP.Tipo = TipoEquipamento.GerenciadorControliD OrElse objEQUIP.Tipo = TipoEquipamento.ControliDiDFlex OrElse objEQUIP.Tipo = TipoEquipamento.ControliDiDBlock Then

                            ' Only the three Control iD types listed use the manager; any other
                            ' Control iD type leaves result at its default.
                            CriarInstanciaGerenciadorControliD()
                            result = objGERENCIADOR_CONTROL_ID.EnviarDigitais(objEQUIP, ListaDig)

                        End If

                    ElseIf marca = "ANVIZ" Then

                        If objANVIZ Is Nothing Then objANVIZ = New Anviz(minhaSESSAO)
                        result = objANVIZ.EnviaDigitais(objEQUIP, ListaDig)

                    ElseIf marca = "PROVEU" Then

                        ' The online instance is reused and flagged
                        ' ComunicandoOffineDuranteOnline. Desconectar is called after the send in
                        ' both cases.
                        If objPROVEU_ONLINE IsNot Nothing Then
                            objPROVEU = objPROVEU_ONLINE
                            objPROVEU_ONLINE.ComunicandoOffineDuranteOnline = True
                        Else
                            objPROVEU = New ProveuAcesso(minhaSESSAO)
                        End If

                        result = objPROVEU.EnviarDigitais(objEQUIP, ListaDig)
                        objPROVEU.Desconectar()

                    ElseIf marca = "VETRONIC" Then

                        If objVETRONIC Is Nothing Then objVETRONIC = New Vetronic(minhaSESSAO)
                        result = objVETRONIC.EnviarDigitais(objEQUIP, ListaDig)

                    ElseIf marca = "DIMEP" Then

                        ' Configuration is supplied before sending. The full Lista is passed, and
                        ' online communication is resumed afterwards when an online instance
                        ' exists.
                        CriarInstanciaDimepMadisBioIp()
                        objDimepMadisBioIp.InformarConfiguracoesEquip(objEQUIP)
                        result = objDimepMadisBioIp.EnviarDigitais(Lista)
                        If objDimepMadisBioIp_ONLINE IsNot Nothing Then objDimepMadisBioIp.ContinuarComunicacaoOnline()

                    ElseIf marca = "INTERLAKEN" Then

                        CriarInstanciaInterlaken()
                        result = objINTERLAKEN.SolicitarEnviarListaDigitais(objEQUIP.Codigo, Lista)

                    ElseIf marca = "DIXI" Then

                        If objPRISMA Is Nothing Then objPRISMA = New HenryPrisma(minhaSESSAO)
                        result = objPRISMA.EnviarDigitais(objEQUIP, Lista)

                    ElseIf marca = "ZK" Then

                        ' These two ZK models use the push manager, which is created and discarded
                        ' per call. Every other ZK type goes through the Inbio driver with the
                        ' full Lista.
                        If objEQUIP.Tipo = TipoEquipamento.ZKTechnologyIface700 OrElse objEQUIP.Tipo = TipoEquipamento.ZKTechnologyProFace_X Then

                            CriarInstanciaGerenciadorZKPush()
                            result = objGERENCIADOR_ZKPUSH.EnviarDigitais(objEQUIP, ListaDig)
                            DescartarInstanciaGerenciadorZKPush()

                        Else

                            CriarInstanciaZKInbio()
                            result = objINBIO.EnviarDigitais(objEQUIP, Lista)

                            If objInbio_ONLINE IsNot Nothing Then objINBIO.ContinuarComunicacaoOnline()

                        End If

                    ElseIf marca = "SUPREMA" Then

                        CriarInstanciaBioliteNet()
                        result = objBIONETLITE.EnviarDigitais(objEQUIP, Lista)
                        If objBioliteNet_ONLINE IsNot Nothing Then objBIONETLITE.ContinuarComunicacaoOnline()


                    ElseIf marca = "MADIS" Then

                        ' Only the Henry_FR_Prox_SW type is handled under MADIS, with the
                        ' manufacturer set to Madis. Other types leave result at its default.
                        If objEQUIP.Tipo = TipoEquipamento.Henry_FR_Prox_SW Then

                            CriarInstanciaDimepMadisBioIp()
                            objDimepMadisBioIp.InformarConfiguracoesEquip(objEQUIP)
                            objDimepMadisBioIp.InformarFabricante(DimepMadisBioIp.ModeloFabricante.Madis)
                            result = objDimepMadisBioIp.EnviarDigitais(Lista)
                            If objDimepMadisBioIp_ONLINE IsNot Nothing Then objDimepMadisBioIp.ContinuarComunicacaoOnline()

                        End If

                    ElseIf marca = "RW" Then

                        If objZIGLOCK Is Nothing Then objZIGLOCK = New ZigLock(minhaSESSAO)
                        result = objZIGLOCK.EnviarDigitais(objEQUIP, ListaDig)

                    ElseIf marca = "VIRDI" Then

                        If objAC Is Nothing Then objAC = New VirdiAC(minhaSESSAO)
                        result = objAC.EnviarDigitais(objEQUIP, Lista)

                    ElseIf marca = "MODELO" Then
                        'Os equipamento de reconhecimento facial não utiliza a biometria de digitais.
                        result.ErroComunicacao = True
                        result.MensagemErro = minhaSESSAO.TraduzPalavra("Equipamento não suporta este tipo de comunicação", False, False)
                    End If

                End If

                'essa foi criada para casos em que o equipamento é desativado enquanto estava enviando as digitais
                If objEQUIP.Desativado Then
                    result.ErroComunicacao = True
                    result.MensagemErro = MSG_EQUIPAMENTO_DESATIVADO
                    Return result
                End If

                ' Send dates are written only on success, for each row of the full Lista rather
                ' than ListaDig. Each template_codigo is first resolved to its record ID.
                If Not ComunicandoServidor Then

                    If Not result.ErroComunicacao Then
                        For Each w As DataRow In Lista.Rows
                            objPESSOADIGI.AtualizaDataEnvio(objPESSOADIGI.RetornaID(w!template_codigo.ToString), IDEquipamento, dataAtualizacao)
                        Next
                    End If

                    ' Reconnection depends on objEQUIP.Online, the same condition that caused the
                    ' disconnect earlier.
                    If objEQUIP.Online Then EnviaComandoConectar(objEQUIP.ID)

                End If

            End If

            If objEQUIP.Desativado Then
                result.ErroComunicacao = True
                result.MensagemErro = MSG_EQUIPAMENTO_DESATIVADO
                Return result
            End If

            ' The busy flag is cleared here, or by the Catch on an error, only when this call set it.
            If Not ComunicandoServidor Then
                objEQUIPAMENTOS.MarcaComunicando(IDEquipamento, False)
            End If

        Catch ex As Exception
            ' On an exception the raw exception message is returned. The equipment is reconnected
            ' and the busy flag cleared only if this call had disconnected it or set the flag.
            GravaErro(minhaSESSAO, ex)
            result.ErroComunicacao = True
            result.MensagemErro = ex.Message
            If desconectou Then EnviaComandoConectar(objEQUIP.ID)
            If marcouComunicando Then objEQUIPAMENTOS.MarcaComunicando(IDEquipamento, False)
        End Try

        Return result

    End Function

    ''' <summary>
    ''' Starts biometric capture on the equipment for the person identified by matricula, which is
    ''' trimmed before every use. The sequence of deactivation checks, busy flag, disconnect, work
    ''' and reconnect matches EnviaDigitais, including the undo in the Catch.
    ''' </summary>
    Public Function CadastrarBiometria(ByVal equipamentoId As Integer, ByVal matricula As String, Optional ByVal ComunicandoServidor As Boolean = False) As stuRESPOSTA_OFFLINE
        Dim result As New stuRESPOSTA_OFFLINE
        Dim objEQUIPAMENTOS As New Equipamentos(minhaSESSAO)
        Dim objEQUIP As New Equipamentos.stuEQUIPAMENTO
        Dim objLISTA As New ListaEquipamentosDisponiveis(minhaSESSAO, False)

        Dim marcouComunicando As Boolean = False
        Dim desconectou As Boolean = False

        Try
            objEQUIPAMENTOS.LocalizarEquipamento(equipamentoId, objEQUIP)
            ' Only Primme, the Inners manager, the Control iD manager and iDFlex are accepted. A
            ' Primme must additionally pass the Henry 8x enrolment-support check below.
            If Not (objEQUIP.Tipo = TipoEquipamento.Primme OrElse objEQUIP.Tipo = TipoEquipamento.GerenciadorInners _
                    OrElse objEQUIP.Tipo = TipoEquipamento.GerenciadorControliD OrElse objEQUIP.Tipo = TipoEquipamento.ControliDiDFlex) Then

                result.ErroComunicacao = True
                result.MensagemErro = minhaSESSAO.TraduzPalavra("Opção não suportada pelo equipamento", False, False)
                Return result
            End If

            If objEQUIP.Tipo = TipoEquipamento.Primme AndAlso Not objLISTA.EhHenry8xSuportaCadastroBiometriaViaEquipamento(equipamentoId) Then
                result.ErroComunicacao = True
                result.MensagemErro = minhaSESSAO.TraduzPalavra("Opção não suportada pelo equipamento", False, False)
                Return result
            End If

            If objEQUIP.Desativado Then
                result.ErroComunicacao = True
                result.MensagemErro = MSG_EQUIPAMENTO_DESATIVADO
                Return result
            End If

            If Not ComunicandoServidor Then
                If Not objEQUIPAMENTOS.MarcaComunicando(equipamentoId, True) Then
                    result.ErroComunicacao = True
                    result.MensagemErro = MSG_JA_COMUNICANDO
                    Return result
                End If
                marcouComunicando = True
            End If

            If objEQUIP.Desativado Then
                result.ErroComunicacao = True
                result.MensagemErro = MSG_EQUIPAMENTO_DESATIVADO
                Return result
            End If

            'Primeiro desconecta da Internet, quando for o caso
            If Not ComunicandoServidor Then
                If objEQUIP.Online Then
                    EnviaComandoDesconectar(objEQUIP.ID)
                    desconectou = True
                End If
            End If

            'Verifica se o equipamento está definido para comunicação com servidor
            If ComunicarPeloServidor(objEQUIP) And Not ComunicandoServidor Then
                Try
                    Dim timeout As Integer = 1024 * 1024 * 1

                    _servicoOnline = AbrirCanalComunicacaoOnline(timeout, Nothing)
                    ' The service receives the trimmed matricula and does the enrolment itself,
                    ' and its response becomes the result.
                    result = _servicoOnline.CadastrarUmaBiometria(equipamentoId, matricula.Trim)

                Catch ex As EndpointNotFoundException
                    result.ErroComunicacao = True
                    result.MensagemErro = minhaSESSAO.TraduzPalavra("Não foi possível conectar com o servidor", False, False)

                Catch ex As Exception
                    GravaErro(minhaSESSAO, ex)
                    result.ErroComunicacao = True
                    result.MensagemErro = minhaSESSAO.TraduzPalavra("Houve um erro ao conectar com o servidor", False, False)
                Finally
                    FecharCanalComunicacaoOnline()
                End Try
            Else
                ' Local dispatch is chosen by equipment ID checks rather than by type. When none
                ' of the three checks matches, result stays at its default.
                _comunicandoServidor = ComunicarPeloServidor(objEQUIP)

                If objLISTA.EhHenry8xSuportaCadastroBiometriaViaEquipamento(equipamentoId) Then
                    CriarInstanciaHenryPrimme()
                    result = objPRIMME.CadastrarBiometria(objEQUIP, matricula.Trim)
                    If objPRIMME_ONLINE IsNot Nothing Then objPRIMME.ContinuarComunicacaoOnline()

                ElseIf objLISTA.EhInterlaken(equipamentoId) Then
                    CriarInstanciaInterlaken()
                    ' Interlaken and Control iD need the person's ID, found by looking up
                    ' matricula in the NIdentificador field.
                    Dim idPessoa = (New Pessoas(minhaSESSAO)).RetornaID(Pessoas.CamposPesquisa.NIdentificador, matricula.Trim)
                    result = objINTERLAKEN.SolicitarCadastroBiometria(objEQUIP.Codigo, matricula.Trim, idPessoa)

                ElseIf objLISTA.EhControlIDiDaccess(equipamentoId) Then
                    CriarInstanciaGerenciadorControliD()
                    Dim idPessoa = (New Pessoas(minhaSESSAO)).RetornaID(Pessoas.CamposPesquisa.NIdentificador, matricula.Trim)
                    result = objGERENCIADOR_CONTROL_ID.CapturarBiometriaEquipamento(objEQUIP, idPessoa)
                End If
            End If

            If objEQUIP.Desativado Then
                result.ErroComunicacao = True
                result.MensagemErro = MSG_EQUIPAMENTO_DESATIVADO
                Return result
            End If

            'Depois conecta novamente na Internet, quando for o caso
            If Not ComunicandoServidor Then
                If objEQUIP.Online Then EnviaComandoConectar(objEQUIP.ID)
            End If

            If objEQUIP.Desativado Then
                result.ErroComunicacao = True
                result.MensagemErro = MSG_EQUIPAMENTO_DESATIVADO
                Return result
            End If

            If Not ComunicandoServidor Then
                objEQUIPAMENTOS.MarcaComunicando(equipamentoId, False)
            End If

        Catch ex As Exception
            GravaErro(minhaSESSAO, ex)
            result.ErroComunicacao = True
            result.MensagemErro = ex.Message
            If desconectou Then EnviaComandoConectar(objEQUIP.ID)
            If marcouComunicando Then objEQUIPAMENTOS.MarcaComunicando(equipamentoId, False)
        End Try

        Return result
    End Function

    ''' <summary>
    ''' Returns False when the service isn't running or mNAO_ALTERAR_ONLINE is set, and True without
    ''' contacting the service for families that need no pause. Neokoros, Ziglock, BioliteNet,
    ''' TopData, CheckIn and ParkingCam always return True. Dimep/Madis, Control iD and ZK return
    ''' True only when DeveManterConectado is True. For example, ZK with DeveManterConectado False
    ''' passes every early return and reaches PararEquipamentoServidor.
    ''' </summary>
    Public Function EnviaComandoDesconectar(ByVal IDEquipamento As Integer, Optional ByVal DeveManterConectado As Boolean = True) As Boolean

        If Not ServicoRodando(minhaSESSAO) Then Return False
        If mNAO_ALTERAR_ONLINE Then Return False

        Dim objLISTA As New ListaEquipamentosDisponiveis(minhaSESSAO, False)

        If objLISTA.EhNeokorosSdk(IDEquipamento) Then Return True

        If EhZiglockComuncarServidor(IDEquipamento) Then Return True

        If EhBioliteNetComuncarServidor(IDEquipamento) Then Return True

        If EhDimepMadisBioIpComunicarServidor(IDEquipamento) AndAlso DeveManterConectado Then Return True

        If EhControliDComunicarPeloServidor(IDEquipamento) AndAlso DeveManterConectado = True Then Return True

        If EhZKComunicarServidor(IDEquipamento) AndAlso DeveManterConectado Then Return True

        If EhTopDataComunicarServidor(IDEquipamento) Then Return True

        ' Henry 7x/8x or Interlaken with the default DeveManterConectado returns False without
        ' contacting the service. With False, the call falls through to the remaining checks and
        ' may reach the service call.
        If EhHenry7xOu8xComunicarServidor(IDEquipamento) OrElse objLISTA.EhInterlaken(IDEquipamento) Then
            If DeveManterConectado Then Return False
        End If

        If objLISTA.EhGalneliaCheckIn(IDEquipamento) Then Return True

        If objLISTA.EhParkingCam(IDEquipamento) Then Return True

        Try
            ' The 10-second TimeSpan goes to the channel opener. Any exception, including a
            ' failure to connect, is reported only as False, and the Finally always closes the
            ' channel.
            Dim tempoRestante As New TimeSpan(0, 0, 10)
            _servicoOnline = AbrirCanalComunicacaoOnline(0, tempoRestante)
            Return _servicoOnline.PararEquipamentoServidor(IDEquipamento)
        Catch ex As Exception
            Return False
        Finally
            FecharCanalComunicacaoOnline()
        End Try

    End Function

    ''' <summary>
    ''' Mirror of EnviaComandoDesconectar that resumes online communication. BioliteNet is the one
    ''' difference: it returns True only when DeveManterDesconectado is True, so with False it can
    ''' reach the service call. Every caller in this file uses the default True.
    ''' </summary>
    Public Function EnviaComandoConectar(ByVal IDEquipamento As Integer, Optional ByVal DeveManterDesconectado As Boolean = True) As Boolean

        If Not ServicoRodando(minhaSESSAO) Then Return False
        If mNAO_ALTERAR_ONLINE Then Return False

        Dim objLISTA As New ListaEquipamentosDisponiveis(minhaSESSAO, False)

        If objLISTA.EhNeokorosSdk(IDEquipamento) Then Return True

        If EhZiglockComuncarServidor(IDEquipamento) Then Return True

        If EhBioliteNetComuncarServidor(IDEquipamento) Then
            If DeveManterDesconectado Then Return True
        End If

        If EhDimepMadisBioIpComunicarServidor(IDEquipamento) AndAlso DeveManterDesconectado Then Return True

        If EhControliDComunicarPeloServidor(IDEquipamento) AndAlso DeveManterDesconectado Then Return True

        If EhZKComunicarServidor(IDEquipamento) AndAlso DeveManterDesconectado Then Return True

        If EhTopDataComunicarServidor(IDEquipamento) Then Return True

        ' Henry 7x/8x or Interlaken with the default flag returns False without calling
        ' ConectarOnlineEquipamentoServidor.
        If EhHenry7xOu8xComunicarServidor(IDEquipamento) OrElse objLISTA.EhInterlaken(IDEquipamento) Then
            If DeveManterDesconectado Then Return False
        End If

        If objLISTA.EhGalneliaCheckIn(IDEquipamento) Then Return True

        If objLISTA.EhParkingCam(IDEquipamento) Then Return True

        Try
            Dim tempoRestante As New TimeSpan(0, 0, 10)
            _servicoOnline = AbrirCanalComunicacaoOnline(0, tempoRestante)
            Return _servicoOnline.ConectarOnlineEquipamentoServidor(IDEquipamento)
        Catch ex As Exception
            Return False
        Finally
            FecharCanalComunicacaoOnline()
        End Try

    End Function

    ''' <summary>
    ''' Pushes equipment-specific messages for Henry, Dimep and Madis equipment; any other brand
    ''' returns the default result. There is no Try around the body, so exceptions from lookup or
    ''' drivers reach the caller, except those from the service channel. The busy flag is not set
    ''' here, but it is cleared at the end when the call is not server-side.
    ''' </summary>
    Public Function EnviaMensagensEspeficicas(ByVal id_equip As Integer, Optional ByVal ComunicandoServidor As Boolean = False) As stuRESPOSTA_OFFLINE

        Dim objLISTA As New ListaEquipamentosDisponiveis(minhaSESSAO, False)
        Dim objEQUIPAMENTOS As New Equipamentos(minhaSESSAO)
        Dim objEQUIP As New Equipamentos.stuEQUIPAMENTO
        Dim result As New stuRESPOSTA_OFFLINE

        objEQUIPAMENTOS.LocalizarEquipamento(id_equip, objEQUIP)

        If objEQUIP.Desativado Then
            result.ErroComunicacao = True
            result.MensagemErro = MSG_EQUIPAMENTO_DESATIVADO
            Return result
        End If

        If Not ComunicandoServidor Then
            'Primeiro desconecta da Internet, quando for o caso
            If objEQUIP.Online Then
                ' The return value is ignored and no flag is kept. Reconnection below relies only
                ' on objEQUIP.Online.
                EnviaComandoDesconectar(id_equip)
            End If
        End If

        If ComunicarPeloServidor(objEQUIP) And Not ComunicandoServidor Then
            Try
                ' The channel here is opened with 0 as the first argument, unlike EnviaDigitais
                ' and CadastrarBiometria.
                _servicoOnline = AbrirCanalComunicacaoOnline(0, Nothing)
                result = _servicoOnline.EnviaMensagensEspeficicas(id_equip)

            Catch ex As EndpointNotFoundException
                result.ErroComunicacao = True
                result.MensagemErro = minhaSESSAO.TraduzPalavra("Não foi possível conectar com o servidor", False, False)

            Catch ex As Exception
                GravaErro(minhaSESSAO, ex)
                result.ErroComunicacao = True
                result.MensagemErro = minhaSESSAO.TraduzPalavra("Houve um erro ao conectar com o servidor", False, False)
            Finally
                FecharCanalComunicacaoOnline()
            End Try

        Else
            _comunicandoServidor = ComunicarPeloServidor(objEQUIP)

            Dim marca As String = objLISTA.RetornaMarca(objEQUIP.Tipo, False, True).ToUpper

            If marca = "HENRY" Then

                ' Firmware version 6 uses a fresh Henry6x instance that is discarded after the
                ' call. Every other version reuses or creates the shared Henry 7x instance.
                If objEQUIP.VersaoEpron = 6 Then

                    objHENRY6x = New Henry6x(minhaSESSAO)
                    result = objHENRY6x.EnviaMensagensEspecificas(objEQUIP)
                    objHENRY6x = Nothing

                Else

                    If objHENRY7x Is Nothing Then objHENRY7x = New Henry7x(minhaSESSAO)
                    result = objHENRY7x.EnviaMensagensEspecificas(objEQUIP)

                End If

            ElseIf marca = "DIMEP" Then

                ' The manufacturer is set to Dimep before the configuration and the send, and
                ' online communication is resumed afterwards when an online instance exists.
                CriarInstanciaDimepMadisBioIp()
                objDimepMadisBioIp.InformarFabricante(DimepMadisBioIp.ModeloFabricante.Dimep)
                objDimepMadisBioIp.InformarConfiguracoesEquip(objEQUIP)
                result = objDimepMadisBioIp.EnviarMensagens()
                If objDimepMadisBioIp_ONLINE IsNot Nothing Then objDimepMadisBioIp.ContinuarComunicacaoOnline()

            ElseIf marca = "MADIS" Then

                ' Only the Henry_FR_Prox_SW type is handled for MADIS; other types leave result at
                ' its default.
                If objEQUIP.Tipo = TipoEquipamento.Henry_FR_Prox_SW Then

                    CriarInstanciaDimepMadisBioIp()
                    objDimepMadisBioIp.InformarFabricante(DimepMadisBioIp.ModeloFabricante.Madis)
                    objDimepMadisBioIp.InformarConfiguracoesEquip(objEQUIP)
                    result = objDimepMadisBioIp.EnviarMensagens()
                    If objDimepMadisBioIp_ONLINE IsNot Nothing Then objDimepMadisBioIp.ContinuarComunicacaoOnline()

                End If
            End If

        End If

        ' A deactivation here returns before reconnecting or clearing the busy flag.
        If objEQUIP.Desativado Then
            result.ErroComunicacao = True
            result.MensagemErro = MSG_EQUIPAMENTO_DESATIVADO
            Return result
        End If

        If Not ComunicandoServidor Then
            'Depois conecta novamente na Internet, quando for o caso
            If objEQUIP.Online Then
                EnviaComandoConectar(objEQUIP.ID)
            End If

            ' The busy flag is cleared after the reconnect attempt whenever the call is not
            ' server-side.
            objEQUIPAMENTOS.MarcaComunicando(id_equip, False)
        End If

        Return result

    End Function

#End Region

End Class
