' Removes fingerprint records from an access-control device: either every record, or a given list
' of them. Both functions look up the equipment, reject deactivated units, claim a per-equipment
' busy flag and, for online units, send a disconnect command before talking to the device. The
' work then goes either to the remote online service, through a channel opened and closed around a
' single call, or straight to a brand-specific driver picked from the brand name that RetornaMarca
' gives for the equipment type. On success the send dates of the fingerprint records are cleared
' for that equipment, and then the unit is reconnected and the busy flag released.
#If Not CLIENTE Then
Imports Galnelia.Comum

Partial Public Class ComunicacaoOffline
    Implements IDisposable

#Region "Apaga digitais todas"
    ''' <summary>
    ''' Erases every fingerprint on the equipment identified by IDEquipamento and returns the
    ''' response from the service or driver. With ComunicandoServidor True, the busy flag, the
    ''' disconnect/reconnect, the server route and the database update are all skipped, and only the
    ''' driver branch runs. Service failures come back through ErroComunicacao and MensagemErro.
    ''' Exceptions raised inside a driver are not caught here, so they propagate after the Finally
    ''' block has released the flag.
    ''' </summary>
    Public Function ApagarDigitaisTodas(IDEquipamento As Int32, Optional ByVal ComunicandoServidor As Boolean = False) As Galnelia.Comum.stuRESPOSTA_OFFLINE

        Dim objRESP As New Galnelia.Comum.stuRESPOSTA_OFFLINE

        ' Equipamentos does the lookup and sets and clears the busy flag; objEQUIPS is used only
        ' to turn the equipment type into a brand name.
        Dim Equipamentos As New Galnelia.Comum.Equipamentos(minhaSESSAO)
        Dim objEQUIPS As New Galnelia.Comum.ListaEquipamentosDisponiveis(minhaSESSAO)
        Dim objEQUIP As New Galnelia.Comum.Equipamentos.stuEQUIPAMENTO
        Dim objPD As New Comum.PessoasDigitais(minhaSESSAO)
        Dim objCons As New Galnelia.Comum.Consultas(minhaSESSAO)
        ' Records whether this call set the busy flag, so the Finally block reconnects and clears
        ' the flag only when this call claimed it. A call that found the flag already set must
        ' leave another call's flag alone.
        Dim blnMarcado As Boolean = False
        ' LocalizarEquipamento fills objEQUIP, and every later decision reads Desativado, Online,
        ' Tipo or ID from it.
        Equipamentos.LocalizarEquipamento(IDEquipamento, objEQUIP)

        ' Checked before the flag is claimed, so this early return leaves nothing to undo.
        If objEQUIP.Desativado Then
            objRESP.ErroComunicacao = True
            objRESP.MensagemErro = MSG_EQUIPAMENTO_DESATIVADO
            Return objRESP
        End If

        Try
        If Not ComunicandoServidor Then
            ' A False return means the flag could not be claimed. The method returns before
            ' blnMarcado is set, so the Finally block does nothing for this call.
            If Not Equipamentos.MarcaComunicando(IDEquipamento, True) Then
                objRESP.ErroComunicacao = True
                objRESP.MensagemErro = MSG_JA_COMUNICANDO
                Return objRESP
            End If
            blnMarcado = True
            ' Online units get a disconnect command before the offline session. The matching
            ' EnviaComandoConectar runs in the Finally block.
            If objEQUIP.Online Then EnviaComandoDesconectar(IDEquipamento, True)
        End If

        ' The server route is taken only when the equipment is set up for it and this call does
        ' not itself carry ComunicandoServidor. A call that does carry it falls into the driver
        ' branch even when ComunicarPeloServidor is True. Because the operator is And, both
        ' operands are evaluated.
        If ComunicarPeloServidor(objEQUIP) = True And Not ComunicandoServidor Then
            ' Apaga via Servidor Online
            Try
                ' The channel is opened for this one call, and the Finally clause closes it
                ' whether the call returned or threw.
                _servicoOnline = AbrirCanalComunicacaoOnline()
                objRESP = _servicoOnline.ApagarDigitaisTodas(IDEquipamento)
            Catch exEndPoint As System.ServiceModel.EndpointNotFoundException
                objRESP.ErroComunicacao = True
                objRESP.MensagemErro = minhaSESSAO.TraduzPalavra("Não foi possível conectar com o servidor")
            Catch ex As Exception
                Galnelia.Comum.modPUBLICO.GravaErro(minhaSESSAO, ex)
                objRESP.ErroComunicacao = True
                objRESP.MensagemErro = minhaSESSAO.TraduzPalavra("Houve um erro ao conectar com o servidor")
            Finally
                FecharCanalComunicacaoOnline()
            End Try
        Else
            ' Apaga via expediente
            _comunicandoServidor = ComunicarPeloServidor(objEQUIP)
            ' The brand is upper-cased before matching, so every case label is upper case; that is
            ' why the IR label is written as "IR/Schlage".ToUpper. For example, a HenryPrime unit
            ' must map to a brand that upper-cases to "HENRY" to reach the Prime branch below.
            Select Case objEQUIPS.RetornaMarca(objEQUIP.Tipo).ToUpper
                Case "HENRY"

                    If objEQUIP.Tipo = Galnelia.Comum.Equipamentos.Tipos.HenryPrime Then
                        CriarInstanciaHenryPrimme()
                        objRESP = objPRIMME.ApagarDigitaisTodas(objEQUIP)
                        ' When an online Prime instance exists, it is told to resume online
                        ' communication after the offline deletion.
                        If objPRIMME_ONLINE IsNot Nothing Then
                            objPRIMME.ContinuarComunicacaoOnline()
                        End If

                    Else

                        ' Reuses the online Henry 7x instance and flags it ComunicandoServidor.
                        ' Otherwise a new driver is created once and kept in the field for later
                        ' calls.
                        If objHENRY7X_ONLINE IsNot Nothing Then
                            objHENRY7x = objHENRY7X_ONLINE
                            objHENRY7x.ComunicandoServidor = True
                        End If

                        If objHENRY7x Is Nothing Then
                            objHENRY7x = New Galnelia.Comum.Henry7x(minhaSESSAO)

                        End If

                        objRESP = objHENRY7x.ApagarDigitaisTodas(objEQUIP)

                    End If

                Case "TOPDATA"
                    ' The Topdata manager is created for this call and discarded right after it.
                    CriarInstanciaGerenciadorInners()
                    objRESP = objGERENCIADOR_INNERS.ApagarTodasDigitais(objEQUIP)
                    DescartarInstanciaGerenciadorInners()
                Case "IR/Schlage".ToUpper
                    ' The IR driver is built, used and disposed within this branch.
                    objIR = New Comum.IRHandKey(minhaSESSAO)
                    objRESP = objIR.ApagaDigitaisTodas(objEQUIP)
                    objIR.Dispose()
                    objIR = Nothing
                Case "DIGICON"
                    ' Digicon is split by equipment type. A Digicon type other than these three
                    ' leaves objRESP as it was constructed.
                    If objEQUIP.Tipo = Comum.Equipamentos.Tipos.SecMCANet Then
                        objSECMCANET = New Comum.SecMCANet(minhaSESSAO)
                        objRESP = objSECMCANET.ApagarDigitaisTodas(objEQUIP)
                        objSECMCANET = Nothing
                    ElseIf objEQUIP.Tipo = Comum.Equipamentos.Tipos.DigiconMCANet OrElse objEQUIP.Tipo = Comum.Equipamentos.Tipos.MCANetMatrix Then
                        ' An MCANet instance already open for online communication is reused in
                        ' place of a new one.
                        If objMCANET_ONLINE IsNot Nothing Then
                            objMCANET = objMCANET_ONLINE
                        Else
                            objMCANET = New Comum.DigiconMcaNet(minhaSESSAO)
                        End If
                        objRESP = objMCANET.ApagarListaDigitais(objEQUIP)
                        objMCANET = Nothing
                    End If
                Case "TECNIBRA"
                    ' Tecnibra needs InformaEquipamento before Conectar, because the deletion call
                    ' takes no equipment argument; Desconectar closes the connection afterwards.
                    objIHM = New Comum.TecnibraTCAIHM(minhaSESSAO)
                    objIHM.InformaEquipamento(objEQUIP)
                    objIHM.Conectar()
                    objRESP = objIHM.ApagarDigitaisTodas()
                    objIHM.Desconectar()
                    objIHM = Nothing
                Case "TRIX"
                    If objEQUIP.Tipo = Comum.Equipamentos.Tipos.TrixXTM Then
                        objTRIX = New Comum.TrixXTM(minhaSESSAO)
                        objRESP = objTRIX.ApagarDigitaisTodas(objEQUIP)
                        objTRIX = Nothing
                    ElseIf objEQUIP.Tipo = Comum.Equipamentos.Tipos.TrixZK3 Then
                        ' TrixZK, Anviz, Vetronic and Virdi drivers are created on first use and
                        ' kept in their fields across calls.
                        If objTRIXZK Is Nothing Then objTRIXZK = New TrixZK(minhaSESSAO)
                        objRESP = objTRIXZK.ApagarTodasDigitais(objEQUIP)
                    End If
                Case "CONTROL ID"
                    If objEQUIP.Tipo = Comum.Equipamentos.Tipos.ControlIdIDSecure Then
                        If objCONTROLID Is Nothing Then objCONTROLID = New TrixZK(minhaSESSAO)
                        objRESP = objCONTROLID.ApagarTodasDigitais(objEQUIP)
                    ElseIf objEQUIP.Tipo = Comum.Equipamentos.Tipos.ControlIdIDAccess OrElse objEQUIP.Tipo = Comum.Equipamentos.Tipos.ControlIdIDFlex OrElse objEQUIP.Tipo = Comum.Equipamentos.Tipos.ControlIdIDBlock Then
                        CriarInstanciaGerenciadorControliD()
                        objRESP = objGERENCIADOR_CONTROL_ID.ApagarTodasDigitais(objEQUIP)
                    End If
                Case "ANVIZ"
                    If objANVIZ Is Nothing Then objANVIZ = New Galnelia.Comum.Anviz(minhaSESSAO)
                    objRESP = objANVIZ.ApagarTodasDigitais(objEQUIP)
                Case "VETRONIC"
                    If objVETRONIC Is Nothing Then objVETRONIC = New Galnelia.Comum.Vetronic(minhaSESSAO)
                    objRESP = objVETRONIC.ApagarDigitaisTodas(objEQUIP)
                Case "DIMEP"
                    ' The Dimep driver receives the equipment settings through
                    ' InformarConfiguracoesEquip before the argument-less deletion, and resumes
                    ' online communication afterwards when an online instance exists.
                    CriarInstanciaDimepMadisBioIp()
                    objDimepMadisBioIp.InformarConfiguracoesEquip(objEQUIP)
                    objRESP = objDimepMadisBioIp.ApagarDigitaisTodas()
                    If objDimepMadisBioIp_ONLINE IsNot Nothing Then
                        objDimepMadisBioIp.ContinuarComunicacaoOnline()
                    End If

                Case "MADIS"
                    If objEQUIP.Tipo = Comum.Equipamentos.Tipos.DimepMadises Then
                        CriarInstanciaDimepMadisBioIp()
                        ' MADIS reuses the Dimep driver with the manufacturer set to Madis before
                        ' the settings are passed. Only the DimepMadises type is handled.
                        objDimepMadisBioIp.InformarFabricante(Comum.DimepMadisBioIp.ModeloFabricante.Madis)
                        objDimepMadisBioIp.InformarConfiguracoesEquip(objEQUIP)
                        objRESP = objDimepMadisBioIp.ApagarDigitaisTodas()
                        If objDimepMadisBioIp_ONLINE IsNot Nothing Then
                            objDimepMadisBioIp.ContinuarComunicacaoOnline()
                        End If
                    End If
                Case "ZK"

                    ' ZK push types go through a manager created and discarded around the call.
                    ' Every other ZK type uses the Inbio driver, which resumes online
                    ' communication when an online instance exists.
                    If objEQUIP.Tipo = Comum.Equipamentos.Tipos.ZigPush OrElse objEQUIP.Tipo = Comum.Equipamentos.Tipos.ZkTecoPush Then

                        CriarInstanciaGerenciadorZKPush()

                        objRESP = objGERENCIADOR_ZKPUSH.ApagarTodasDigitais(objEQUIP)

                        DescartarInstanciaGerenciadorZKPush()

                    Else

                        CriarInstanciaZKInbio()
                        objRESP = objINBIO.ApagarTodasDigitais(objEQUIP)
                        If objInbio_ONLINE IsNot Nothing Then
                            objINBIO.ContinuarComunicacaoOnline()
                        End If

                    End If

                Case "SUPREMA"

                    CriarInstanciaBioliteNet()
                    objRESP = objBIONETLITE.ApagarTodasDigitais(objEQUIP)
                    If objBioliteNet_ONLINE IsNot Nothing Then
                        objBIONETLITE.ContinuarComunicacaoOnline()
                    End If

                Case "VIRDI"
                    If objAC Is Nothing Then objAC = New Comum.VirdiAC(minhaSESSAO)
                    objRESP = objAC.ApagarDigitaisTodas(objEQUIP)

                ' Brand "MODELO" always returns an error response saying the equipment does not
                ' support this kind of communication.
                Case "MODELO"
                    objRESP.ErroComunicacao = True
                    objRESP.MensagemErro = minhaSESSAO.TraduzPalavra("Equipamento não suporta este tipo de comunicação")

                Case "PROVEU"

                    ' An existing online Proveu instance is reused and flagged
                    ' ComunicandoOffineDuranteOnline; otherwise a new one is built. Either way
                    ' Desconectar runs after the deletion.
                    If objPROVEU_ONLINE IsNot Nothing Then
                        objPROVEU = objPROVEU_ONLINE
                        objPROVEU_ONLINE.ComunicandoOffineDuranteOnline = True
                    Else
                        objPROVEU = New Comum.ProveuAcesso(minhaSESSAO)
                    End If

                    objRESP = objPROVEU.ApagarDigitaisTodas(objEQUIP)
                    objPROVEU.Desconectar()


            End Select
        End If

        ' Send dates are touched only on the top-level call; a call carrying ComunicandoServidor
        ' leaves the database alone.
        If Not ComunicandoServidor Then

            ' Runs only after a response without error, and never for brand HENRY.
            If Not objRESP.ErroComunicacao AndAlso Not objEQUIPS.RetornaMarca(objEQUIP.Tipo).ToUpper.Equals("HENRY") Then


                ' Every id in pessoas_digitais gets its send date for this equipment set to
                ' Nothing. With four rows, AtualizaDataEnvio runs four times, each time with
                ' IDEquipamento.
                Using dtb As DataTable = objCons.RetornaTabela("select id from pessoas_digitais", 0)

                    For Each dRow As DataRow In dtb.Rows
                        objPD.AtualizaDataEnvio(CInt(dRow("id")), IDEquipamento, Nothing)
                    Next

                End Using

            End If

        End If
        Finally
            ' Runs on every exit after the flag was claimed, including the early return from a
            ' server error and driver exceptions. Reconnection is sent only to online units.
            If blnMarcado Then
                If objEQUIP.Online Then EnviaComandoConectar(objEQUIP.ID, True)
                Equipamentos.MarcaComunicando(IDEquipamento, False)
            End If
        End Try


        Return objRESP

    End Function
#End Region

#Region "Apagar Digitais"
    ''' <summary>
    ''' Removes the fingerprints listed in ArrayDigitais from one equipment, routing them like
    ''' ApagarDigitaisTodas. The flag is released in two places instead of one Finally block: in a
    ''' Catch around the driver Select for exceptions, and at the end for the normal path.
    ''' </summary>
    Public Function ApagarDigitais(IDEquipamento As Int32, ByRef ArrayDigitais() As String, Optional ByVal ComunicandoServidor As Boolean = False) As Galnelia.Comum.stuRESPOSTA_OFFLINE

        Dim objRESP As New Galnelia.Comum.stuRESPOSTA_OFFLINE
        Dim Equipamentos As New Galnelia.Comum.Equipamentos(minhaSESSAO)
        Dim objEQUIP As New Galnelia.Comum.Equipamentos.stuEQUIPAMENTO
        Dim objPD As New Comum.PessoasDigitais(minhaSESSAO)
        Dim objEQUIPS As New Galnelia.Comum.ListaEquipamentosDisponiveis(minhaSESSAO)
        Equipamentos.LocalizarEquipamento(IDEquipamento, objEQUIP)


        If objEQUIP.Desativado Then
            objRESP.ErroComunicacao = True
            objRESP.MensagemErro = MSG_EQUIPAMENTO_DESATIVADO
            Return objRESP
        End If

        If Not ComunicandoServidor Then
            ' On a top-level call, an empty list returns a default response before the flag is
            ' claimed or any command is sent.
            If ArrayDigitais.Length = 0 Then Return objRESP
            If Not Equipamentos.MarcaComunicando(IDEquipamento, True) Then
                objRESP.ErroComunicacao = True
                objRESP.MensagemErro = MSG_JA_COMUNICANDO
                Return objRESP
            End If
            If objEQUIP.Online Then EnviaComandoDesconectar(IDEquipamento, True)
        End If

        ' Neokoros equipment never goes through the online service. It always reaches the driver
        ' branch, where the TRIX case handles it.
        If ComunicarPeloServidor(objEQUIP) = True AndAlso Not ComunicandoServidor AndAlso objEQUIP.Tipo <> Comum.Equipamentos.Tipos.Neokoros Then
            ' Apaga via Servidor Online
            Try

                _servicoOnline = AbrirCanalComunicacaoOnline()
                objRESP = _servicoOnline.ApagarDigitais(IDEquipamento, ArrayDigitais)

            Catch exEndPoint As System.ServiceModel.EndpointNotFoundException
                objRESP.ErroComunicacao = True
                objRESP.MensagemErro = minhaSESSAO.TraduzPalavra("Não foi possível conectar com o servidor")
            Catch ex As Exception
                Galnelia.Comum.modPUBLICO.GravaErro(minhaSESSAO, ex)
                objRESP.ErroComunicacao = True
                objRESP.MensagemErro = minhaSESSAO.TraduzPalavra("Houve um erro ao conectar com o servidor")
            Finally
                FecharCanalComunicacaoOnline()
            End Try
        Else
            ' Apaga via expediente
            _comunicandoServidor = ComunicarPeloServidor(objEQUIP)
            ' Only the driver Select is guarded. On any driver exception, the online unit is
            ' reconnected and the flag released, and Throw then rethrows the original exception.
            Try
            Select Case objEQUIPS.RetornaMarca(objEQUIP.Tipo).ToUpper
                Case "HENRY"

                    If objEQUIP.Tipo = Galnelia.Comum.Equipamentos.Tipos.HenryPrime Then
                        CriarInstanciaHenryPrimme()
                        objRESP = objPRIMME.ApagarDigitais(objEQUIP, ArrayDigitais)
                        If objPRIMME_ONLINE IsNot Nothing Then
                            objPRIMME.ContinuarComunicacaoOnline()
                        End If

                    Else

                        If objHENRY7X_ONLINE IsNot Nothing Then
                            objHENRY7x = objHENRY7X_ONLINE
                            objHENRY7x.ComunicandoServidor = True
                        End If

                        If objHENRY7x Is Nothing Then
                            objHENRY7x = New Galnelia.Comum.Henry7x(minhaSESSAO)
                        End If

                        objRESP = objHENRY7x.ApagarDigitais(objEQUIP, ArrayDigitais)

                    End If

                Case "TOPDATA"
                    CriarInstanciaGerenciadorInners()
                    objRESP = objGERENCIADOR_INNERS.ApagarDigitais(objEQUIP, ArrayDigitais)
                    DescartarInstanciaGerenciadorInners()
                Case "IR/Schlage".ToUpper
                    objIR = New Comum.IRHandKey(minhaSESSAO)
                    objRESP = objIR.ApagaDigitais(objEQUIP, ArrayDigitais)
                    objIR.Dispose()
                    objIR = Nothing
                Case "DIGICON"
                    If objEQUIP.Tipo = Comum.Equipamentos.Tipos.SecMCANet Then
                        objSECMCANET = New Comum.SecMCANet(minhaSESSAO)
                        objRESP = objSECMCANET.ApagarDigitais(objEQUIP, ArrayDigitais)
                        objSECMCANET = Nothing
                    ElseIf objEQUIP.Tipo = Comum.Equipamentos.Tipos.DigiconMCANet OrElse objEQUIP.Tipo = Comum.Equipamentos.Tipos.MCANetMatrix Then
                        If objMCANET_ONLINE IsNot Nothing Then
                            objMCANET = objMCANET_ONLINE
                        Else
                            objMCANET = New Comum.DigiconMcaNet(minhaSESSAO)
                        End If
                        objRESP = objMCANET.ApagarDigitais(objEQUIP, ArrayDigitais)
                        objMCANET = Nothing
                    End If
                Case "TECNIBRA"
                    objIHM = New Comum.TecnibraTCAIHM(minhaSESSAO)
                    objIHM.InformaEquipamento(objEQUIP)
                    objIHM.Conectar()
                    objRESP = objIHM.ApagarDigitais(ArrayDigitais)
                    objIHM.Desconectar()
                    objIHM = Nothing
                Case "TRIX"
                    If objEQUIP.Tipo = Comum.Equipamentos.Tipos.TrixXTM Then
                        objTRIX = New Comum.TrixXTM(minhaSESSAO)
                        objRESP = objTRIX.ApagarDigitais(objEQUIP, ArrayDigitais)
                        objTRIX = Nothing
                    ElseIf objEQUIP.Tipo = Comum.Equipamentos.Tipos.TrixZK3 Then
                        If objTRIXZK Is Nothing Then objTRIXZK = New TrixZK(minhaSESSAO)
                        objRESP = objTRIXZK.ApagarDigitais(objEQUIP, ArrayDigitais)
                    ElseIf objEQUIP.Tipo = Comum.Equipamentos.Tipos.Neokoros Then
                        ' Neokoros maintenance is refused while the online service is running.
                        ' Exit Select leaves with the error set, so the date update below is
                        ' skipped.
                        If Galnelia.Comum.modPUBLICO.ServicoRodando(minhaSESSAO) Then
                            objRESP.ErroComunicacao = True
                            objRESP.MensagemErro = minhaSESSAO.TraduzPalavra("Não é possivel fazer manutenção de biometrias com o Serviço Online iniciado.")
                            Exit Select
                        End If
                        CriarInstanciaNeokoros()
                        ' Only ArrayDigitais(0) is passed to the Neokoros driver, so later entries
                        ' in the array are not sent to it.
                        objRESP = objNEOKOROS.ApagarDigitais(ArrayDigitais(0))
                    End If
                Case "CONTROL ID"
                    If objEQUIP.Tipo = Comum.Equipamentos.Tipos.ControlIdIDSecure Then
                        If objCONTROLID Is Nothing Then objCONTROLID = New TrixZK(minhaSESSAO)
                        objRESP = objCONTROLID.ApagarDigitais(objEQUIP, ArrayDigitais)
                    ElseIf objEQUIP.Tipo = Comum.Equipamentos.Tipos.ControlIdIDAccess OrElse objEQUIP.Tipo = Comum.Equipamentos.Tipos.ControlIdIDFlex OrElse objEQUIP.Tipo = Comum.Equipamentos.Tipos.ControlIdIDBlock Then
                        CriarInstanciaGerenciadorControliD()
                        objRESP = objGERENCIADOR_CONTROL_ID.ApagarDigitais(objEQUIP, ArrayDigitais)
                    End If
                Case "ANVIZ"
                    If objANVIZ Is Nothing Then objANVIZ = New Galnelia.Comum.Anviz(minhaSESSAO)
                    objRESP = objANVIZ.ApagarDigitais(objEQUIP, ArrayDigitais)
                Case "PROVEU"

                    If objPROVEU_ONLINE IsNot Nothing Then
                        objPROVEU = objPROVEU_ONLINE
                        objPROVEU_ONLINE.ComunicandoOffineDuranteOnline = True
                    Else
                        objPROVEU = New Comum.ProveuAcesso(minhaSESSAO)
                    End If

                    objRESP = objPROVEU.ApagarDigitais(objEQUIP, ArrayDigitais)
                    objPROVEU.Desconectar()
                Case "VETRONIC"
                    If objVETRONIC Is Nothing Then objVETRONIC = New Galnelia.Comum.Vetronic(minhaSESSAO)
                    objRESP = objVETRONIC.ApagarDigitais(objEQUIP, ArrayDigitais)
                ' Unlike the delete-all operation, DIMEP cannot delete a list, so it returns the
                ' unsupported message.
                Case "DIMEP"
                    objRESP.ErroComunicacao = True
                    objRESP.MensagemErro = minhaSESSAO.TraduzPalavra("Equipamento não suporta este tipo de comunicação")

                Case "MADIS"
                    If objEQUIP.Tipo = Comum.Equipamentos.Tipos.DimepMadises Then

                        objRESP.ErroComunicacao = True
                        objRESP.MensagemErro = minhaSESSAO.TraduzPalavra("Equipamento não suporta este tipo de comunicação")


                    End If
                Case "INTERLAKEN"

                    CriarInstanciaInterlaken()
                    ' Interlaken is addressed by the equipment's Codigo rather than the whole
                    ' equipment structure.
                    objRESP = objINTERLAKEN.SolicitarExcluirListaDigitais(objEQUIP.Codigo, ArrayDigitais)

                Case "DIXI"

                    ' DIXI equipment is driven through a HenryPrisma instance created on first
                    ' use.
                    If objPRISMA Is Nothing Then objPRISMA = New Comum.HenryPrisma(minhaSESSAO)
                    objRESP = objPRISMA.ApagarDigitais(objEQUIP, ArrayDigitais)

                Case "ZK"
                    If objEQUIP.Tipo = Comum.Equipamentos.Tipos.ZigPush OrElse objEQUIP.Tipo = Comum.Equipamentos.Tipos.ZkTecoPush Then

                        CriarInstanciaGerenciadorZKPush()

                        objRESP = objGERENCIADOR_ZKPUSH.ApagarDigitais(objEQUIP, ArrayDigitais)

                        DescartarInstanciaGerenciadorZKPush()


                    Else
                        CriarInstanciaZKInbio()
                        objRESP = objINBIO.ApagarDigitais(objEQUIP, ArrayDigitais)
                        If objInbio_ONLINE IsNot Nothing Then
                            objINBIO.ContinuarComunicacaoOnline()
                        End If

                    End If
                Case "SUPREMA"
                    CriarInstanciaBioliteNet()
                    objRESP = objBIONETLITE.ApagarDigitais(objEQUIP, ArrayDigitais)
                    If objBioliteNet_ONLINE IsNot Nothing Then
                        objBIONETLITE.ContinuarComunicacaoOnline()
                    End If

                ' RW equipment uses a ZigLock driver kept in its field after the first call.
                Case "RW"


                    If objZIGLOCK Is Nothing Then objZIGLOCK = New Comum.ZigLock(minhaSESSAO)
                    objRESP = objZIGLOCK.ApagarDigitais(objEQUIP, ArrayDigitais)

                Case "VIRDI"
                    If objAC Is Nothing Then objAC = New Comum.VirdiAC(minhaSESSAO)
                    objRESP = objAC.ApagarDigitais(objEQUIP, ArrayDigitais)

                Case "MODELO"
                    objRESP.ErroComunicacao = True
                    objRESP.MensagemErro = minhaSESSAO.TraduzPalavra("Equipamento não suporta este tipo de comunicação")

            End Select
            Catch
                ' Cleanup applies only to a top-level call, mirroring the claim made before the
                ' routing.
                If Not ComunicandoServidor Then
                    If objEQUIP.Online Then EnviaComandoConectar(objEQUIP.ID, True)
                    Equipamentos.MarcaComunicando(IDEquipamento, False)
                End If

                Throw
            End Try
        End If

        If objEQUIP.Desativado Then
            objRESP.ErroComunicacao = True
            objRESP.MensagemErro = MSG_EQUIPAMENTO_DESATIVADO
            Return objRESP
        End If

        If Not ComunicandoServidor Then
            If Not objRESP.ErroComunicacao Then
                ' se não houve erro, apaga a hora de envio da pessoa
                For Each dig As String In ArrayDigitais
                    ' RetornaID turns each fingerprint string into the id whose send date is
                    ' cleared. Two entries in the array give two AtualizaDataEnvio calls for
                    ' IDEquipamento.
                    objPD.AtualizaDataEnvio(objPD.RetornaID(dig), IDEquipamento, Nothing)
                Next
            End If
            ' Reached after both success and error responses, because server-route exceptions are
            ' caught above. Online units are reconnected and the busy flag cleared here.
            If objEQUIP.Online Then EnviaComandoConectar(objEQUIP.ID, True)
            Equipamentos.MarcaComunicando(IDEquipamento, False)
        End If

        Return objRESP

    End Function
#End Region



End Class
#End If
