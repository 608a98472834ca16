' Reads settings and the fingerprint list from a device. It either forwards the request to the
' online service over a WCF channel or picks a driver object by the device's brand name. Both
' methods look up the device record by ID, turn away a disabled device, and, unless
' ComunicandoServidor is True, send a disconnect command first and a connect command plus a
' busy-mark release afterwards. ComunicandoServidor = True means the server side is making the
' call, so these steps and the forwarding are skipped. The methods share _servicoOnline,
' _comunicandoServidor and the driver fields of the partial class; some drivers live for one call,
' some are reused, and some take over an existing *_ONLINE instance.
Imports System.ServiceModel
Imports Galnelia.Comum
Imports Galnelia.Comum.Equipamentos
Imports Galnelia.Comum.modPUBLICO

Partial Public Class ComunicacaoOffline
    Implements IDisposable


#Region "Recebe Configuracao"
    ''' <summary>
    ''' DadosEquip is ByRef, so the caller gets back the record loaded by LocalizarEquipamento, even
    ''' when the method returns early for a disabled device. Unlike RecebeListaDigitais, this method
    ''' never sets the busy mark; it only clears it at the end.
    ''' </summary>
    Public Function RecebeConfiguracoes(ByVal IDEquipamento As Integer, ByRef DadosEquip As stuEQUIPAMENTO, Optional ByVal ComunicandoServidor As Boolean = False) As stuRESPOSTA_OFFLINE
        Dim minhaRESPOSTA As New stuRESPOSTA_OFFLINE

        Dim minhaEQUIPAMENTO As New Equipamentos(minhaSESSAO)
        Dim minhaLISTA As New ListaEquipamentosDisponiveis(minhaSESSAO)

        minhaEQUIPAMENTO.LocalizarEquipamento(IDEquipamento, DadosEquip)

        If DadosEquip.Desativado Then
            minhaRESPOSTA.ErroComunicacao = True
            minhaRESPOSTA.MensagemErro = MSG_EQUIPAMENTO_DESATIVADO
            Return minhaRESPOSTA
        End If

        ' Online monitoring is paused before the offline exchange and resumed near the end with
        ' EnviaComandoConectar. When the server itself is calling, the pause is left to that side.
        If ComunicandoServidor = False AndAlso DadosEquip.Online Then EnviaComandoDesconectar(IDEquipamento, True)

        ' Forwarding happens only for a device that is set up for server communication and only
        ' when the call does not already come from the server. Otherwise the else branch talks to
        ' the device directly, including when the server itself is the caller.
        If ComunicarPeloServidor(DadosEquip) And ComunicandoServidor = False Then
            Try
                ' The channel is always closed in Finally. A missing endpoint yields a connection
                ' message without logging, while any other exception is logged through GravaErro
                ' before a generic message is set.
                _servicoOnline = AbrirCanalComunicacaoOnline()
                minhaRESPOSTA = _servicoOnline.ReceberConfiguracoes(IDEquipamento, DadosEquip)
            Catch ex As EndpointNotFoundException
                minhaRESPOSTA.ErroComunicacao = True
                minhaRESPOSTA.MensagemErro = minhaSESSAO.TraduzPalavra("Não foi possível conectar com o servidor")
            Catch ex As Exception
                Call GravaErro(minhaSESSAO, ex)
                minhaRESPOSTA.ErroComunicacao = True
                minhaRESPOSTA.MensagemErro = minhaSESSAO.TraduzPalavra("Houve um erro ao conectar com o servidor")
            Finally
                Call FecharCanalComunicacaoOnline()
            End Try
        Else
            ' Stores whether this device would normally go through the server, so the driver code
            ' in this class can read it during the direct exchange.
            _comunicandoServidor = ComunicarPeloServidor(DadosEquip)
            ' The brand name is upper-cased before matching. A brand, or a model within a brand,
            ' with no case leaves minhaRESPOSTA as the freshly created response with no error set.
            Select Case minhaLISTA.RetornaMarca(DadosEquip.Tipo).ToUpper
                Case "HENRY"
                    If DadosEquip.Tipo = TipoEquipamento.Primme Then
                        ' This driver and the version-6 one below are created for this one call
                        ' and dropped right after it.
                        objPRIMME = New HenryPrimmeAcesso(minhaSESSAO)
                        minhaRESPOSTA = objPRIMME.RecebeConfiguracoes(DadosEquip)
                        objPRIMME = Nothing
                    ElseIf DadosEquip.VersaoEpron = 6 Then
                        objHENRY6x = New Henry6x(minhaSESSAO)
                        minhaRESPOSTA = objHENRY6x.RecebeConfiguracoes(DadosEquip)
                        objHENRY6x = Nothing
                    Else
                        ' The version-7 driver is created only once and then kept in its field for
                        ' later calls.
                        If objHENRY7x Is Nothing Then objHENRY7x = New Henry7x(minhaSESSAO)
                        minhaRESPOSTA = objHENRY7x.RecebeConfiguracoes(DadosEquip)
                    End If
                Case "TOPDATA"
                    ' The manager is created and discarded around the single call, so no instance
                    ' outlives this exchange.
                    CriarInstanciaGerenciadorInners()
                    minhaRESPOSTA = objGERENCIADOR_INNERS.ReceberConfiguracoes(DadosEquip)
                    DescartarInstanciaGerenciadorInners()
                Case "DIGICON"
                    objSECMCANET = New SecMCANet(minhaSESSAO)
                    minhaRESPOSTA = objSECMCANET.RecebeConfiguracoes(DadosEquip)
                    objSECMCANET = Nothing
                Case "TRIX"
                    If DadosEquip.Tipo = TipoEquipamento.Neokoros Then
                        CriarInstanciaNeokoros()
                        minhaRESPOSTA = objNEOKOROS.ReceberConfiguracoes(DadosEquip)
                    End If
                Case "RW"
                    ' When an online instance of this driver exists, the driver is told to resume
                    ' online communication once the offline read is done. The same pattern follows
                    ' for the other *_ONLINE checks.
                    CriarInstanciaZigLock()
                    minhaRESPOSTA = objZIGLOCK.RecebeConfiguracoes(DadosEquip)

                    If objZigLock_ONLINE IsNot Nothing Then
                        objZIGLOCK.ContinuarComunicacaoOnline()
                    End If
                Case "ZK"

                    ' Only these two models go through the push manager; every other model of this
                    ' brand uses the other driver.
                    If DadosEquip.Tipo = TipoEquipamento.ZKTechnologyIface700 OrElse DadosEquip.Tipo = TipoEquipamento.ZKTechnologyProFace_X Then
                        CriarInstanciaGerenciadorZKPush()
                        minhaRESPOSTA = objGERENCIADOR_ZKPUSH.ReceberConfiguracoes(DadosEquip)
                        DescartarInstanciaGerenciadorZKPush()
                    Else
                        CriarInstanciaZKInbio()
                        minhaRESPOSTA = objINBIO.RecebeConfiguracoes(DadosEquip)

                        If objInbio_ONLINE IsNot Nothing Then
                            objINBIO.ContinuarComunicacaoOnline()
                        End If
                    End If

                Case "SUPREMA"
                    CriarInstanciaBioliteNet()
                    minhaRESPOSTA = objBIONETLITE.ReceberConfiguracoes(DadosEquip)

                    If objBioliteNet_ONLINE IsNot Nothing Then
                        objBIONETLITE.ContinuarComunicacaoOnline()
                    End If
                Case "CONTROL ID"
                    ' Unlike the other managers here, this one is not discarded after the call.
                    CriarInstanciaGerenciadorControliD()
                    minhaRESPOSTA = objGERENCIADOR_CONTROL_ID.ReceberConfiguracoes(DadosEquip)
                Case "GALNELIA"
                    If DadosEquip.Tipo = TipoEquipamento.GalneliaCheckIn Then
                        CriarInstanciaCheckIn()
                        minhaRESPOSTA = objCHECK_IN.RecebeConfiguracoes(DadosEquip)
                        objCHECK_IN = Nothing
                    End If
            End Select
        End If

        ' Checked again after the exchange. If the flag is now set, the early return skips both
        ' the reconnect command and the busy-mark clearing below.
        If DadosEquip.Desativado Then
            minhaRESPOSTA.ErroComunicacao = True
            minhaRESPOSTA.MensagemErro = MSG_EQUIPAMENTO_DESATIVADO
            Return minhaRESPOSTA
        End If

        ' MarcaComunicando(False) releases the busy mark, so other operations can reach the device
        ' again.
        If ComunicandoServidor = False Then
            If DadosEquip.Online Then EnviaComandoConectar(DadosEquip.ID, True)
            minhaEQUIPAMENTO.MarcaComunicando(IDEquipamento, False)
        End If

        Return minhaRESPOSTA
    End Function
#End Region

#Region "Recebe Digitais"
    ''' <summary>
    ''' DadosEquip is local here, so the caller gets only the response and the Lista it passed
    ''' ByRef, which is filled by the service or by a driver.
    ''' </summary>
    Public Function RecebeListaDigitais(ByVal IDEquipamento As Integer, ByRef Lista As DataTableListaDigitais, Optional ByVal ComunicandoServidor As Boolean = False) As stuRESPOSTA_OFFLINE
        Dim minhaRESPOSTA As New stuRESPOSTA_OFFLINE

        Dim minhaEQUIPAMENTO As New Equipamentos(minhaSESSAO)
        Dim minhaLISTA As New ListaEquipamentosDisponiveis(minhaSESSAO)
        Dim DadosEquip As New stuEQUIPAMENTO

        minhaEQUIPAMENTO.LocalizarEquipamento(IDEquipamento, DadosEquip)

        If DadosEquip.Desativado Then
            minhaRESPOSTA.ErroComunicacao = True
            minhaRESPOSTA.MensagemErro = MSG_EQUIPAMENTO_DESATIVADO
            Return minhaRESPOSTA
        End If

        If ComunicandoServidor = False Then
            ' MarcaComunicando(True) returning False means another operation already holds the
            ' device. The method returns without disconnecting and without clearing a mark it does
            ' not own.
            If minhaEQUIPAMENTO.MarcaComunicando(IDEquipamento, True) = False Then
                minhaRESPOSTA.ErroComunicacao = True
                minhaRESPOSTA.MensagemErro = MSG_JA_COMUNICANDO
                Return minhaRESPOSTA
            End If

            If DadosEquip.Online Then EnviaComandoDesconectar(DadosEquip.ID, True)
        End If

        If ComunicarPeloServidor(DadosEquip) And ComunicandoServidor = False Then
            Try
                ' 1048576 = 1024 × 1024 bytes. This larger response limit is passed to the channel
                ' because the returned list can be big.
                Dim TamanhoMaximoResposta As Integer = 1048576 '1 MB
                _servicoOnline = AbrirCanalComunicacaoOnline(TamanhoMaximoResposta)
                minhaRESPOSTA = _servicoOnline.RecebeListaDigitais(IDEquipamento, Lista)
            Catch ex As EndpointNotFoundException
                minhaRESPOSTA.ErroComunicacao = True
                minhaRESPOSTA.MensagemErro = minhaSESSAO.TraduzPalavra("Não foi possível conectar com o servidor")
            Catch ex As Exception
                Call GravaErro(minhaSESSAO, ex)
                minhaRESPOSTA.ErroComunicacao = True
                minhaRESPOSTA.MensagemErro = minhaSESSAO.TraduzPalavra("Houve um erro ao conectar com o servidor")
            Finally
                Call FecharCanalComunicacaoOnline()
            End Try
        Else
            _comunicandoServidor = ComunicarPeloServidor(DadosEquip)
            Try
            ' The extra arguments to RetornaMarca are fixed for this call. The brand is
            ' upper-cased, as in RecebeConfiguracoes.
            Select Case minhaLISTA.RetornaMarca(DadosEquip.Tipo, False, True).ToUpper
                Case "HENRY"
                    If DadosEquip.Tipo = TipoEquipamento.Primme Then
                        CriarInstanciaHenryPrimme()
                        minhaRESPOSTA = objPRIMME.RecebeListaDigitais(DadosEquip, Lista)

                        If objPRIMME_ONLINE IsNot Nothing Then
                            objPRIMME.ContinuarComunicacaoOnline()
                        End If
                    Else
                        ' If an online version-7 instance is active, it is reused for the offline
                        ' read and flagged with ComunicandoServidor, instead of a second instance
                        ' being opened.
                        If objHENRY7X_ONLINE IsNot Nothing Then
                            objHENRY7x = objHENRY7X_ONLINE
                            objHENRY7x.ComunicandoServidor = True
                        End If

                        If objHENRY7x Is Nothing Then objHENRY7x = New Henry7x(minhaSESSAO)
                        minhaRESPOSTA = objHENRY7x.RecebeListaDigitais(DadosEquip, Lista)
                    End If
                Case "TOPDATA"
                    CriarInstanciaGerenciadorInners()
                    minhaRESPOSTA = objGERENCIADOR_INNERS.ReceberListaDigitais(DadosEquip, Lista)
                    DescartarInstanciaGerenciadorInners()
                ' The label is upper-cased so it compares equal to the upper-cased brand above.
                Case "IR/Schlage".ToUpper
                    objIR = New IRHandKey(minhaSESSAO)
                    minhaRESPOSTA = objIR.RecebeListaDigitais(DadosEquip, Lista)
                    ' This driver is disposed as well as cleared, because it is the only handler
                    ' here that is explicitly disposed after use.
                    objIR.Dispose()
                    objIR = Nothing
                Case "DIGICON"
                    If DadosEquip.Tipo = TipoEquipamento.SecMCANet Then
                        objSECMCANET = New SecMCANet(minhaSESSAO)
                        minhaRESPOSTA = objSECMCANET.RecebeListaDigitais(DadosEquip, Lista)
                        objSECMCANET = Nothing
                    ElseIf DadosEquip.Tipo = TipoEquipamento.IDClass OrElse DadosEquip.Tipo = TipoEquipamento.MCAEX Then
                        ' Reuses the active online instance when there is one. Setting objMCANET
                        ' to Nothing afterwards clears only this field, not objMCANET_ONLINE.
                        If objMCANET_ONLINE IsNot Nothing Then
                            objMCANET = objMCANET_ONLINE
                        Else
                            objMCANET = New DigiconMcaNet(minhaSESSAO)
                        End If

                        ' This driver returns the list instead of a response. A Nothing result is
                        ' turned into a communication error, and Lista is then left as Nothing for
                        ' the caller.
                        Lista = objMCANET.ListarDigitais(DadosEquip, Lista)

                        If Lista Is Nothing Then
                            minhaRESPOSTA.ErroComunicacao = True
                            minhaRESPOSTA.MensagemErro = minhaSESSAO.TraduzPalavra("Houve um erro na comunicação")
                        End If

                        objMCANET = Nothing
                    End If
                Case "TECNIBRA"
                    ' This driver needs the device data, an explicit connect, the read and then a
                    ' disconnect, in that order.
                    objIHM = New TecnibraTCAIHM(minhaSESSAO)
                    objIHM.InformaEquipamento(DadosEquip)
                    objIHM.Conectar()
                    minhaRESPOSTA = objIHM.RecebeListaDigitais(Lista)
                    objIHM.Desconectar()
                    objIHM = Nothing
                Case "TRIX"
                    If DadosEquip.Tipo = TipoEquipamento.Trix Then
                        objTRIX = New TrixXTM(minhaSESSAO)
                        minhaRESPOSTA = objTRIX.RecebeListaDigitais(DadosEquip, Lista)
                        objTRIX = Nothing
                    ElseIf DadosEquip.Tipo = TipoEquipamento.TrixIpClass Then
                        ' The driver is reused across calls once created, while the model above
                        ' gets a new one each time.
                        If objTRIXZK Is Nothing Then objTRIXZK = New TrixZK(minhaSESSAO)
                        minhaRESPOSTA = objTRIXZK.RecebeListaDigitais(DadosEquip, Lista)
                    End If
                Case "CONTROL ID"
                    If DadosEquip.Tipo = TipoEquipamento.ControliDElitec Then
                        If objCONTROLID Is Nothing Then objCONTROLID = New TrixZK(minhaSESSAO)
                        minhaRESPOSTA = objCONTROLID.RecebeListaDigitais(DadosEquip, Lista)
                    ElseIf DadosEquip.Tipo = TipoEquipamento.GerenciadorControliD OrElse DadosEquip.Tipo = TipoEquipamento.ControliDiDFlex OrElse DadosEquip.Tipo = TipoEquipamento.ControliDiDBlock Then
                        CriarInstanciaGerenciadorControliD()
                        minhaRESPOSTA = objGERENCIADOR_CONTROL_ID.ReceberListaDigitais(DadosEquip, Lista)
                    End If
                Case "ANVIZ"
                    If objANVIZ Is Nothing Then objANVIZ = New Anviz(minhaSESSAO)
                    minhaRESPOSTA = objANVIZ.RecebeListaDigitais(DadosEquip, Lista)
                Case "VETRONIC"
                    If objVETRONIC Is Nothing Then objVETRONIC = New Vetronic(minhaSESSAO)
                    minhaRESPOSTA = objVETRONIC.ReceberListaDigitais(DadosEquip, Lista)
                Case "DIMEP"
                    CriarInstanciaDimepMadisBioIp()
                    ' The same driver class serves two brands. The manufacturer is set before the
                    ' configuration is passed in and before the read.
                    objDimepMadisBioIp.InformarFabricante(DimepMadisBioIp.ModeloFabricante.Dimep)
                    objDimepMadisBioIp.InformarConfiguracoesEquip(DadosEquip)
                    minhaRESPOSTA = objDimepMadisBioIp.ReceberListaDigitais(Lista)

                    If objDimepMadisBioIp_ONLINE IsNot Nothing Then
                        objDimepMadisBioIp.ContinuarComunicacaoOnline()
                    End If
                Case "MADIS"

                    If DadosEquip.Tipo = TipoEquipamento.DimepMadisBioIP Then

                        CriarInstanciaDimepMadisBioIp()
                        objDimepMadisBioIp.InformarFabricante(DimepMadisBioIp.ModeloFabricante.Madis)
                        objDimepMadisBioIp.InformarConfiguracoesEquip(DadosEquip)
                        minhaRESPOSTA = objDimepMadisBioIp.ReceberListaDigitais(Lista)

                        If objDimepMadisBioIp_ONLINE IsNot Nothing Then
                            objDimepMadisBioIp.ContinuarComunicacaoOnline()
                        End If

                    End If

                Case "ZK"
                    If DadosEquip.Tipo = TipoEquipamento.ZKTechnologyIface700 OrElse DadosEquip.Tipo = TipoEquipamento.ZKTechnologyProFace_X Then
                        CriarInstanciaGerenciadorZKPush()
                        minhaRESPOSTA = objGERENCIADOR_ZKPUSH.ReceberListaDigitais(DadosEquip, Lista)
                        DescartarInstanciaGerenciadorZKPush()
                    Else
                        CriarInstanciaZKInbio()
                        minhaRESPOSTA = objINBIO.ReceberListaDigitais(DadosEquip, Lista)

                        If objInbio_ONLINE IsNot Nothing Then
                            objINBIO.ContinuarComunicacaoOnline()
                        End If
                    End If
                Case "SUPREMA"
                    CriarInstanciaBioliteNet()
                    minhaRESPOSTA = objBIONETLITE.ReceberListaDigitais(DadosEquip, Lista)

                    If objBioliteNet_ONLINE IsNot Nothing Then
                        objBIONETLITE.ContinuarComunicacaoOnline()
                    End If
                Case "VIRDI"
                    If objAC Is Nothing Then objAC = New VirdiAC(minhaSESSAO)
                    minhaRESPOSTA = objAC.ReceberListaDigitais(DadosEquip, Lista)
                Case "MODELO"
                    ' This brand is known but offers no list read, so an error is returned without
                    ' contacting the device.
                    minhaRESPOSTA.ErroComunicacao = True
                    minhaRESPOSTA.MensagemErro = minhaSESSAO.TraduzPalavra("Equipamento não suporta este tipo de comunicação")
                Case "PROVEU"
                    ' When an online instance is active it is reused and flagged as doing an
                    ' offline read during online work. In both branches Desconectar is called
                    ' after the read.
                    If objPROVEU_ONLINE IsNot Nothing Then
                        objPROVEU = objPROVEU_ONLINE
                        objPROVEU_ONLINE.ComunicandoOffineDuranteOnline = True
                    Else
                        objPROVEU = New ProveuAcesso(minhaSESSAO)
                    End If

                    minhaRESPOSTA = objPROVEU.ReceberListaDigitais(DadosEquip, Lista)
                    objPROVEU.Desconectar()
            End Select
            Catch
                ' Any exception thrown by a driver first resumes monitoring and releases the busy
                ' mark, and is then rethrown. This keeps a failed read from leaving the device
                ' marked busy. The server path has its own catch above.
                If ComunicandoServidor = False Then
                    If DadosEquip.Online Then EnviaComandoConectar(DadosEquip.ID, True)
                    minhaEQUIPAMENTO.MarcaComunicando(IDEquipamento, False)
                End If

                Throw
            End Try
        End If

        ' Resumes online monitoring and clears the busy mark before returning.
        If DadosEquip.Desativado Then
            ' Unlike RecebeConfiguracoes, the disabled-after-exchange path here also reconnects
            ' and releases the busy mark before it returns.
            minhaRESPOSTA.ErroComunicacao = True
            minhaRESPOSTA.MensagemErro = MSG_EQUIPAMENTO_DESATIVADO
            If ComunicandoServidor = False Then
                If DadosEquip.Online Then EnviaComandoConectar(DadosEquip.ID, True)
                minhaEQUIPAMENTO.MarcaComunicando(IDEquipamento, False)
            End If
            Return minhaRESPOSTA
        End If

        ' This is the normal exit. The reconnect runs only if the device was online, but the busy
        ' mark is always released when this side set it.
        If ComunicandoServidor = False Then
            If DadosEquip.Online Then EnviaComandoConectar(DadosEquip.ID, True)
            minhaEQUIPAMENTO.MarcaComunicando(IDEquipamento, False)
        End If

        Return minhaRESPOSTA
    End Function
#End Region

End Class
