' Sends the person list of one access-control device, chosen by ID, either through the remote
' online service or through the driver class that matches the device's brand. EnviarPessoas loads
' the device record and refuses deactivated devices. Unless it is called on behalf of the server,
' it also claims the device with MarcaComunicando and drops the device's online connection while
' the send runs. The send then goes either to a service channel opened and closed around one call,
' or to a Select on the upper-cased brand name that picks a driver, often reusing a live online
' driver instance kept in class fields. On the normal exit, and before a driver exception is
' rethrown, the online connection is restored and the claim released.
Imports Galnelia.Comum.Equipamentos
Imports Galnelia.Comum.modPUBLICO
Imports Galnelia.Comum
Imports Galnelia.Comum.FuncoesBancoComConfg
Imports System.Runtime.CompilerServices
Imports Stimulsoft.Report
Imports Stimulsoft.Report.Export
Imports Galnelia.Comum.BaseLegada
Imports System.ServiceModel

Partial Public Class ComunicacaoOffline
    Implements IDisposable

#Region " Variáveis "

#End Region

    ''' <summary>
    ''' Returns the reply of the service or driver that handled the device. Not every sender takes
    ''' every flag: SomenteMasters reaches only the service and the Henry senders, and
    ''' ViaAgendamento changes only the MODELO path. When ComunicandoServidor is True, the device is
    ''' neither claimed nor disconnected and the remote service is never used, so the send always
    ''' runs locally.
    ''' </summary>
    Public Function EnviarPessoas(IDEquipamento As Integer, SomenteSemDigital As Boolean, IgnorarBloqueados As Boolean, enviarInadimplentesBloqueado As Boolean, Optional ComunicandoServidor As Boolean = False, Optional ViaAgendamento As Boolean = False, Optional SomenteMasters As Boolean = False) As stuRESPOSTA_OFFLINE
        Dim resposta As stuRESPOSTA_OFFLINE = Nothing

        Dim objEquipamento As New Equipamentos(minhaSESSAO)
        Dim equip As Equipamentos.stuEQUIPAMENTO = Nothing
        Dim tabelaEquipamentos As New ListaEquipamentosDisponiveis(minhaSESSAO, False)

        ' Fills equip from the stored device record. Every later decision (brand, type, online
        ' state, server routing) reads this copy, which is not reloaded during the method.
        objEquipamento.LocalizarEquipamento(IDEquipamento, equip)

        ' Checked before any claim or disconnect, so a deactivated device returns without changing
        ' the communication state.
        If equip.Desativado Then
            resposta.ErroComunicacao = True
            resposta.MensagemErro = MSG_EQUIPAMENTO_DESATIVADO

            Return resposta
        End If

        If Not ComunicandoServidor Then
            ' MarcaComunicando works as the claim on the device. False means another send already
            ' holds it, and the method stops before disconnecting anything. The claim is released
            ' at the end of the method or in the Catch below.
            If Not objEquipamento.MarcaComunicando(IDEquipamento, True) Then
                resposta.ErroComunicacao = True
                resposta.MensagemErro = MSG_JA_COMUNICANDO

                Return resposta
            End If

            If equip.Online = True Then
                ' The online session is disconnected for the length of the transfer and
                ' reconnected with EnviaComandoConectar afterwards, only for a device that was
                ' online.
                EnviaComandoDesconectar(IDEquipamento, True)
            End If
        End If

        ' Devices set for server communication are handed to the online service, unless this call
        ' already comes from the server side.
        If ComunicarPeloServidor(equip) = True And Not ComunicandoServidor Then
            Try
                _servicoOnline = AbrirCanalComunicacaoOnline(0, Nothing)

                ' The service signature takes SomenteMasters before enviarInadimplentesBloqueado,
                ' unlike the local driver calls.
                resposta = _servicoOnline.EnviarPessoas(IDEquipamento, SomenteSemDigital, IgnorarBloqueados, SomenteMasters, enviarInadimplentesBloqueado)
            Catch ex As EndpointNotFoundException
                ' A connection failure becomes an error reply instead of an exception, so
                ' execution reaches the reconnect and claim release at the end.
                resposta.ErroComunicacao = True
                resposta.MensagemErro = minhaSESSAO.TraduzPalavra("Não foi possível conectar com o servidor", False, False)
            Catch ex As Exception
                ' Any other failure is logged with GravaErro and likewise turned into an error
                ' reply.
                GravaErro(minhaSESSAO, ex)

                resposta.ErroComunicacao = True
                resposta.MensagemErro = minhaSESSAO.TraduzPalavra("Houve um erro ao conectar com o servidor", False, False)
            Finally
                ' The channel is closed whether the call succeeded or failed.
                FecharCanalComunicacaoOnline()
            End Try
        Else
            ' Stores in the class field whether the device is set for server communication, before
            ' any driver runs. On this branch it can be True only when ComunicandoServidor is
            ' True.
            _comunicandoServidor = ComunicarPeloServidor(equip)


            Try
            ' RetornaMarca maps the device type to a brand name, upper-cased to match the Case
            ' labels. A brand with no Case, or a type not covered inside its Case, leaves resposta
            ' as initialized, with no error flag set.
            Select Case tabelaEquipamentos.RetornaMarca(equip.Tipo, False, True).ToUpper
                Case "HENRY"
                    ' When an online Primme instance exists, ContinuarComunicacaoOnline is called
                    ' after the send. The DIMEP, Madis BioIP, ZK InBio, Suprema and RW paths
                    ' follow the same pattern.
                    If equip.Tipo = TipoEquipamento.Primme Then 'PRIMME PROX3P/4P/5P
                        CriarInstanciaHenryPrimme()
                        resposta = objPRIMME.EnviarPessoasHorarios(equip, SomenteSemDigital, IgnorarBloqueados, enviarInadimplentesBloqueado, SomenteMasters)
                        If objPRIMME_ONLINE IsNot Nothing Then
                            objPRIMME.ContinuarComunicacaoOnline()
                        End If
                    ElseIf equip.VersaoEpron = 6 Then
                        ' A fresh Henry6x is built for each call and dropped after it. The Maxtel,
                        ' SecMCANet, Virdi and Digicon MCA drivers are cleared the same way.
                        objHENRY6x = New Henry6x(minhaSESSAO)
                        resposta = objHENRY6x.EnviaListaAcesso(equip, SomenteSemDigital, IgnorarBloqueados, enviarInadimplentesBloqueado, SomenteMasters)
                        objHENRY6x = Nothing
                    Else
                        ' A live online Henry 7x instance is reused, with its ComunicandoServidor
                        ' property set to True. Otherwise an existing objHENRY7x is kept and a new
                        ' one is made only when none exists. objHENRY7x is never cleared here.
                        If objHENRY7X_ONLINE IsNot Nothing Then
                            objHENRY7x = objHENRY7X_ONLINE
                            objHENRY7x.ComunicandoServidor = True
                        End If

                        If objHENRY7x Is Nothing Then objHENRY7x = New Henry7x(minhaSESSAO)

                        resposta = objHENRY7x.EnviarPessoasHorarios(equip, SomenteSemDigital, IgnorarBloqueados, enviarInadimplentesBloqueado, SomenteMasters)
                    End If

                Case "TOPDATA"
                    ' The Inners manager is created just for this send and discarded right after
                    ' it, as is the ZKPush manager below.
                    CriarInstanciaGerenciadorInners()
                    resposta = objGERENCIADOR_INNERS.EnviarPessoasHorarios(equip, SomenteSemDigital, IgnorarBloqueados, enviarInadimplentesBloqueado)
                    DescartarInstanciaGerenciadorInners()

                Case "MODELO"
                    ' Only this path uses ViaAgendamento: scheduled runs pass "/lista" and other
                    ' runs pass "".
                    resposta = EnviaDadosModelo(equip, SomenteSemDigital, IgnorarBloqueados, If(ViaAgendamento, "/lista", ""))

                Case "TRIX"
                    If equip.Tipo = TipoEquipamento.Trix Then
                        objTRIX = New TrixXTM(minhaSESSAO)
                        resposta = objTRIX.EnviarPessoasHorarios(equip, SomenteSemDigital, IgnorarBloqueados, enviarInadimplentesBloqueado)
                    ElseIf equip.Tipo = TipoEquipamento.TrixIpClass Then
                        objTRIXZK = New TrixZK(minhaSESSAO)
                        resposta = objTRIXZK.EnviarPessoas(equip, SomenteSemDigital, IgnorarBloqueados, enviarInadimplentesBloqueado)
                    ElseIf equip.Tipo = TipoEquipamento.Neokoros Then
                        ' Neokoros devices get an error reply instead of a send.
                        resposta.ErroComunicacao = True
                        resposta.MensagemErro = minhaSESSAO.TraduzPalavra("Equipamento não suporta este tipo de comunicação", False, False)
                    End If

                Case "CONTROL ID"
                    If equip.Tipo = TipoEquipamento.ControliDElitec Then
                        objCONTROLID = New TrixZK(minhaSESSAO)
                        resposta = objCONTROLID.EnviarPessoas(equip, SomenteSemDigital, IgnorarBloqueados, enviarInadimplentesBloqueado)
                    ElseIf equip.Tipo = TipoEquipamento.GerenciadorControliD OrElse equip.Tipo = TipoEquipamento.ControliDiDFlex OrElse equip.Tipo = TipoEquipamento.ControliDiDBlock Then
                        CriarInstanciaGerenciadorControliD()
                        ' The fourth argument is fixed at False, so enviarInadimplentesBloqueado
                        ' is not forwarded to the Control iD manager. The ZKPush call does the
                        ' same.
                        resposta = objGERENCIADOR_CONTROL_ID.EnviarPessoas(equip, SomenteSemDigital, IgnorarBloqueados, False)
                    End If

                Case "MAXTEL"
                    objMAXTEL = New MaxtelUTRM(minhaSESSAO)
                    resposta = objMAXTEL.EnviaPessoasHorarios(equip, SomenteSemDigital, IgnorarBloqueados, enviarInadimplentesBloqueado)
                    objMAXTEL = Nothing

                Case "DIGICON"
                    If equip.Tipo = TipoEquipamento.SecMCANet Then
                        objSECMCANET = New SecMCANet(minhaSESSAO)
                        resposta = objSECMCANET.EnviarPessoasHorarios(equip, SomenteSemDigital, IgnorarBloqueados, enviarInadimplentesBloqueado)
                        objSECMCANET = Nothing
                    ElseIf equip.Tipo = TipoEquipamento.IDClass OrElse equip.Tipo = TipoEquipamento.MCAEX Then
                        ' When the MCA online driver is live, the send reuses it. Either way
                        ' objMCANET is cleared afterwards, which drops only this reference.
                        If objMCANET_ONLINE IsNot Nothing Then
                            objMCANET = objMCANET_ONLINE
                        Else
                            objMCANET = New DigiconMcaNet(minhaSESSAO)
                        End If

                        resposta = objMCANET.EnviarPessoas(equip, SomenteSemDigital, IgnorarBloqueados, enviarInadimplentesBloqueado)

                        objMCANET = Nothing
                    End If

                Case "VIRDI"
                    objAC = New VirdiAC(minhaSESSAO)
                    resposta = objAC.EnviaPessoasHorarios(equip, SomenteSemDigital, IgnorarBloqueados, enviarInadimplentesBloqueado)
                    objAC = Nothing

                Case "PROVEU"
                    'Se Proveu Online, chama o ONLINE
                    If objPROVEU_ONLINE IsNot Nothing Then
                        ' Proveu and CQS reuse their live online driver and flag it that an
                        ' offline send is running during online communication.
                        objPROVEU = objPROVEU_ONLINE
                        objPROVEU_ONLINE.ComunicandoOffineDuranteOnline = True
                    Else
                        objPROVEU = New ProveuAcesso(minhaSESSAO)
                    End If

                    resposta = objPROVEU.EnviarPessoasConfiguracoes(equip, SomenteSemDigital, IgnorarBloqueados, enviarInadimplentesBloqueado, False)
                    ' Desconectar runs after every Proveu send, even when the instance is the
                    ' shared online one.
                    objPROVEU.Desconectar()

                Case "ANVIZ"
                    ' The Anviz driver stays in its field across calls and is created only on
                    ' first use.
                    If objANVIZ Is Nothing Then objANVIZ = New Anviz(minhaSESSAO)
                    resposta = objANVIZ.EnviarPessoas(equip, SomenteSemDigital, IgnorarBloqueados, enviarInadimplentesBloqueado)

                Case "CQS"
                    'Se CQS Online, chama o ONLINE
                    If objCQSTCA_ONLINE IsNot Nothing Then
                        objCQSTCA = objCQSTCA_ONLINE
                        objCQSTCA_ONLINE.ComunicandoOfflineDuranteOnline = True
                    Else
                        objCQSTCA = New CqsTca(minhaSESSAO)
                    End If

                    resposta = objCQSTCA.EnviarPessoas(equip, SomenteSemDigital, IgnorarBloqueados, enviarInadimplentesBloqueado)

                Case "VETRONIC"
                    ' Vetronic reuses a live online driver without setting any flag on it, and
                    ' receives only equip and enviarInadimplentesBloqueado.
                    If objVETRONIC_ONLINE IsNot Nothing Then
                        objVETRONIC = objVETRONIC_ONLINE
                    Else
                        objVETRONIC = New Vetronic(minhaSESSAO)
                    End If

                    resposta = objVETRONIC.EnviarPessoasHorarios(equip, enviarInadimplentesBloqueado)

                Case "MADIS"
                    If equip.Tipo = TipoEquipamento.Madis2701 Then
                        objMADIS = New Madis2701(minhaSESSAO)
                        resposta = objMADIS.EnviarPessoas(equip, enviarInadimplentesBloqueado)
                    ElseIf equip.Tipo = TipoEquipamento.DimepMadisBioIP Then
                        CriarInstanciaDimepMadisBioIp()
                        resposta = objDimepMadisBioIp.EnviarListaCrachas(equip, SomenteSemDigital, IgnorarBloqueados, enviarInadimplentesBloqueado)
                        If objDimepMadisBioIp_ONLINE IsNot Nothing Then
                            objDimepMadisBioIp.ContinuarComunicacaoOnline()
                        End If
                    End If

                Case "DIMEP"
                    CriarInstanciaDimepMadisBioIp()
                    resposta = objDimepMadisBioIp.EnviarListaCrachas(equip, SomenteSemDigital, IgnorarBloqueados, enviarInadimplentesBloqueado)
                    If objDimepMadisBioIp_ONLINE IsNot Nothing Then
                        objDimepMadisBioIp.ContinuarComunicacaoOnline()
                    End If

                Case "DIXI"
                    objPRISMA = New HenryPrisma(minhaSESSAO)
                    resposta = objPRISMA.EnviarPessoas(equip, SomenteSemDigital, enviarInadimplentesBloqueado)

                Case "ID DATA"
                    objIDDATA = New IdData(minhaSESSAO)
                    resposta = objIDDATA.EnviarPessoasHorarios(equip, SomenteSemDigital, IgnorarBloqueados, enviarInadimplentesBloqueado)

                Case "ZK"
                    If equip.Tipo = TipoEquipamento.ZKTechnologyIface700 OrElse equip.Tipo = TipoEquipamento.ZKTechnologyProFace_X Then
                        CriarInstanciaGerenciadorZKPush()
                        resposta = objGERENCIADOR_ZKPUSH.EnviarPessoasHorarios(equip, SomenteSemDigital, IgnorarBloqueados, False)
                        DescartarInstanciaGerenciadorZKPush()
                    Else
                        CriarInstanciaZKInbio()
                        resposta = objINBIO.EnviarPessoasHorarios(equip, SomenteSemDigital, IgnorarBloqueados, enviarInadimplentesBloqueado)
                        If objInbio_ONLINE IsNot Nothing Then
                            objINBIO.ContinuarComunicacaoOnline()
                        End If
                    End If

                Case "SUPREMA"
                    CriarInstanciaBioliteNet()
                    resposta = objBIONETLITE.EnviarPessoas(equip, SomenteSemDigital, IgnorarBloqueados, enviarInadimplentesBloqueado)
                    If objBioliteNet_ONLINE IsNot Nothing Then
                        objBIONETLITE.ContinuarComunicacaoOnline()
                    End If

                Case "RW"
                    CriarInstanciaZigLock()
                    resposta = objZIGLOCK.EnviarPessoasHorarios(equip, SomenteSemDigital, IgnorarBloqueados, enviarInadimplentesBloqueado)
                    If objZigLock_ONLINE IsNot Nothing Then
                        objZIGLOCK.ContinuarComunicacaoOnline()
                    End If

                Case "AXIS 1001"
                    objAxis1001 = New AxisA1001(minhaSESSAO)
                    resposta = objAxis1001.EnviarPessoas(equip, IgnorarBloqueados, SomenteSemDigital, enviarInadimplentesBloqueado)

                Case "BIOMTECH"
                    objBIOMTECH = New Biomtech(minhaSESSAO)
                    resposta = objBIOMTECH.EnviarPessoas(equip, enviarInadimplentesBloqueado)

            End Select
            Catch
                ' A driver exception first restores the online connection and releases the claim,
                ' under the same condition as the normal exit, and is then rethrown unchanged.
                If Not ComunicandoServidor Then
                    If equip.Online = True Then
                        EnviaComandoConectar(equip.ID, True)
                    End If

                    objEquipamento.MarcaComunicando(IDEquipamento, False)
                End If

                Throw
            End Try
        End If

        If equip.Desativado Then
            resposta.ErroComunicacao = True
            resposta.MensagemErro = MSG_EQUIPAMENTO_DESATIVADO

            Return resposta
        End If

        ' Normal exit: reconnects a device that was online before the send and releases the claim
        ' taken at the start. Server-side calls took neither, so they skip both steps.
        If Not ComunicandoServidor Then
            If equip.Online = True Then
                EnviaComandoConectar(equip.ID, True)
            End If

            objEquipamento.MarcaComunicando(IDEquipamento, False)
        End If


        ' resposta holds whatever the chosen path produced: the service reply, a driver reply, or
        ' an error reply set above.
        Return resposta
    End Function

End Class
