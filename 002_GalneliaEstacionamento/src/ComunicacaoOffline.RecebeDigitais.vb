' Both methods fetch biometric records from one device, identified by its ID. Each loads the
' device's record and returns early if it is disabled. Unless the caller is already running on the
' server side, it claims the device's communicating flag and takes an online device off its online
' session. It then either forwards the request over the online service channel or picks a device
' driver from the brand string that RetornaMarca returns. When the work ends, normally or by
' exception, it reconnects the device and then releases the flag. Driver instances live in shared
' fields of the partial class; some are rebuilt on every call, others are created once and reused.
Imports Galnelia.Comum

Partial Public Class ComunicacaoOffline
    Implements IDisposable

    ''' <summary>
    ''' Builds its own request table for one person from n_identificador, where RecebeDigitais takes
    ''' a caller-supplied table. When comunicandoServidor is True, the method skips claiming and
    ''' releasing the device, skips the disconnect and reconnect, and never forwards to the server.
    ''' Failures come back in ErroComunicacao and MensagemErro instead of being thrown, except
    ''' exceptions raised inside the local driver branch, which are rethrown.
    ''' </summary>
    Public Function ReceberDigitaisPessoa(ByVal idEquipamento As Integer, ByVal n_identificador As String, ByVal comunicandoServidor As Boolean) As stuRESPOSTA_OFFLINE
        Dim ret As New stuRESPOSTA_OFFLINE

        Dim equ As New Equipamentos(minhaSESSAO)

        Dim reg As New Equipamentos.stuEQUIPAMENTO

        Dim lstEqDis As New ListaEquipamentosDisponiveis(minhaSESSAO, False)

        ' The rest of the method reads reg's Desativado, Online, Tipo and ID as filled in here.
        equ.LocalizarEquipamento(idEquipamento, reg)

        ' Checked before the claim, so a disabled device returns with nothing to undo.
        If reg.Desativado Then
            ret.ErroComunicacao = True
            ret.MensagemErro = MSG_EQUIPAMENTO_DESATIVADO
            Return ret
        End If

        If Not comunicandoServidor Then

            ' A False result means the claim failed. The method returns MSG_JA_COMUNICANDO before
            ' any disconnect, so there is nothing to release on this path.
            If Not equ.MarcaComunicando(idEquipamento, True) Then
                ret.ErroComunicacao = True
                ret.MensagemErro = MSG_JA_COMUNICANDO
                Return ret
            End If

            ' Only online devices are disconnected. The matching EnviaComandoConectar on both exit
            ' paths tests the same reg.Online, so the disconnect and the reconnect stay paired.
            If reg.Online Then
                EnviaComandoDesconectar(idEquipamento, True)
            End If
        End If

        ' The NEOKOR100 type is excluded from forwarding, so it always falls to the local branch,
        ' where the TRIX case refuses it while the online service is running. For example, that
        ' type with ComunicarPeloServidor True still runs locally, with _comunicandoServidor set
        ' to True.
        If ComunicarPeloServidor(reg) AndAlso Not comunicandoServidor AndAlso reg.Tipo <> TECNOLOGIA_ESTRANGEIRA.NEOKOR100 Then
            Try
                _servicoOnline = AbrirCanalComunicacaoOnline()
                ret = _servicoOnline.ReceberDigitaisPessoa(idEquipamento, n_identificador)
            Catch ex As System.ServiceModel.EndpointNotFoundException
                ret.ErroComunicacao = True
                ret.MensagemErro = minhaSESSAO.TraduzPalavra("Não foi possível conectar com o servidor")
            Catch ex As Exception
                GravaErro(minhaSESSAO, ex)
                ret.ErroComunicacao = True
                ret.MensagemErro = minhaSESSAO.TraduzPalavra("Houve um erro ao conectar com o servidor")
            Finally
                ' Runs on success and on both handled failures, so the channel opened just above
                ' is never left open by this method.
                FecharCanalComunicacaoOnline()
            End Try
        Else
            ' Records in the shared field whether this device normally goes through the server,
            ' even though this call is handling it locally.
            _comunicandoServidor = ComunicarPeloServidor(reg)

            ' Starts empty. Each brand case below adds its own rows, tagged with that driver's
            ' TiposBiometrias value, before calling the driver; some cases pass the identifier
            ' straight to the driver instead.
            Dim DigitaisPessoa As New DataTableListaDigitais()
            DigitaisPessoa.minhaSESSAO = minhaSESSAO

            Try
            ' The brand string is upper-cased, so every case label must be upper case too, which
            ' is why one label calls ToUpper. A brand with no case leaves ret as the freshly
            ' created default, with no error set.
            Select Case lstEqDis.RetornaMarca(reg.Tipo, , True).ToUpper
                Case "HENRY"
                    ' Only this type is received here. Every other type of this brand gets an
                    ' error message pointing to a different screen.
                    If reg.Tipo = TECNOLOGIA_ESTRANGEIRA.PRIMME Then
                        CriarInstanciaHenryPrimme()
                        DigitaisPessoa.IncluirLinha(n_identificador, "", False, False, "", ScannersDigitais.TiposBiometrias.Primme)
                        ret = objPRIMME.RecebeDigitais(reg, DigitaisPessoa)
                        ' When a shared online instance exists, the driver is told to resume
                        ' online communication after the receive.
                        If objPRIMME_ONLINE IsNot Nothing Then
                            objPRIMME.ContinuarComunicacaoOnline()
                        End If
                    Else
                        ret.ErroComunicacao = True
                        ret.MensagemErro = minhaSESSAO.TraduzPalavra("Recebimento de biometrias para equipamentos 7x devem ser feitos através de Manutenção de Biometrias")
                    End If

                Case "TOPDATA"
                    ' The fifth column gets the identifier left-padded with zeros to 10
                    ' characters, so "123" becomes "0000000123". Longer identifiers are not cut.
                    DigitaisPessoa.IncluirLinha(n_identificador, "", False, False, n_identificador.PadLeft(10, "0"c), ScannersDigitais.TiposBiometrias.Inners)
                    CriarInstanciaGerenciadorInners()

                    ' The manager is created just before this call and discarded right after it,
                    ' so no instance of it outlives the call on the normal path.
                    ret = objGERENCIADOR_INNERS.ReceberDigitais(reg, DigitaisPessoa)

                    DescartarInstanciaGerenciadorInners()
                Case "IR/Schlage".ToUpper
                    ' A new driver is made on every call, then disposed and cleared after the
                    ' receive.
                    objIR = New IRHandKey(minhaSESSAO)

                    DigitaisPessoa.IncluirLinha(n_identificador, "", False, False, "", ScannersDigitais.TiposBiometrias.IRHand)
                    ret = objIR.RecebeDigitais(reg, DigitaisPessoa)
                    objIR.Dispose()
                    objIR = Nothing
                Case "DIGICON"
                    ' Only devices for which EhFirmwareDigicon returns False are received this
                    ' way. The others get a "not supported" error.
                    If Not ListaEquipamentosDisponiveis.EhFirmwareDigicon(reg) Then
                        objSECMCANET = New Galnelia.Comum.SecMCANet(minhaSESSAO)
                        DigitaisPessoa.IncluirLinha(n_identificador, "", False, False, "", ScannersDigitais.TiposBiometrias.SecMCANet)
                        ret = objSECMCANET.RecebeDigitais(reg, DigitaisPessoa)
                        objSECMCANET = Nothing
                    Else
                        ret.ErroComunicacao = True
                        ret.MensagemErro = minhaSESSAO.TraduzPalavra("Equipamento não suporta este tipo de comunicação")
                    End If
                Case "TECNIBRA"
                    objIHM = New TecnibraTCAIHM(minhaSESSAO)
                    objIHM.InformaEquipamento(reg)
                    objIHM.Conectar()
                    ' Asc("A") to Asc("K") gives 11 rows. The letter goes in the second column,
                    ' and idneg adds a zero-based index. For identifier "55" this gives ("A",
                    ' "55-0") through ("K", "55-10").
                    For i As Integer = Asc("A") To Asc("K")
                        Dim idneg As String = n_identificador & "-" & (i - Asc("A")).ToString

                        DigitaisPessoa.IncluirLinha(n_identificador, Chr(i), False, False, idneg, ScannersDigitais.TiposBiometrias.IHM)
                    Next
                    ret = objIHM.RecebeDigitais(DigitaisPessoa)

                    ' This exact driver message clears the error flag while keeping the message.
                    ' That one failure is therefore returned as an ordinary result rather than a
                    ' communication error.
                    If ret.MensagemErro = "SFM DLL Error - Não foi possível receber biometria" Then
                        ret.ErroComunicacao = False
                    End If

                    ' The driver is disconnected only after the receive and the message check,
                    ' then dropped so that the next call builds a fresh one.
                    objIHM.Desconectar()

                    objIHM = Nothing
                Case "TRIX"
                    If reg.Tipo = TECNOLOGIA_ESTRANGEIRA.ICARD Then
                        DigitaisPessoa.IncluirLinha(n_identificador, "", False, False, "", ScannersDigitais.TiposBiometrias.ICARD)
                        objTRIX = New Galnelia.Comum.TrixXTM(minhaSESSAO)
                        ret = objTRIX.RecebeDigitais(reg, DigitaisPessoa)
                        objTRIX = Nothing
                    ElseIf reg.Tipo = TECNOLOGIA_ESTRANGEIRA.TRIXZK Then
                        ' This instance is kept across calls once created. It receives by
                        ' identifier, and DigitaisPessoa stays unused on this path.
                        If objTRIXZK Is Nothing Then
                            objTRIXZK = New TrixZK(minhaSESSAO)
                        End If
                        ret = objTRIXZK.ReceberDigitaisPessoa(n_identificador, reg)
                    ElseIf reg.Tipo = TECNOLOGIA_ESTRANGEIRA.NEOKOR100 Then
                        ' Refused while the online service runs; otherwise the driver is created
                        ' and receives by identifier alone. Other types of this brand leave ret at
                        ' its default.
                        If ServicoRodando(minhaSESSAO) Then
                            ret.ErroComunicacao = True
                            ret.MensagemErro = minhaSESSAO.TraduzPalavra("Não é possivel fazer manutenção de biometrias com o Serviço Online iniciado.")
                        Else
                            CriarInstanciaNeokoros()
                            ret = objNEOKOROS.ReceberDigitais(n_identificador)
                        End If
                    End If
                Case "CONTROL ID"
                    If reg.Tipo = TECNOLOGIA_ESTRANGEIRA.CONTROLID Then
                        DigitaisPessoa.IncluirLinha(n_identificador, "", False, False, "", ScannersDigitais.TiposBiometrias.CONTROLID)
                        ' Held in its own field, separate from objTRIXZK, although it is built
                        ' from the same class.
                        If objCONTROLID Is Nothing Then
                            objCONTROLID = New TrixZK(minhaSESSAO)
                        End If
                        ret = objCONTROLID.RecebeDigitais(reg, DigitaisPessoa)
                    ElseIf reg.Tipo = TECNOLOGIA_ESTRANGEIRA.TOPDATA_T9 OrElse reg.Tipo = TECNOLOGIA_ESTRANGEIRA.CONTROLID_OLD OrElse reg.Tipo = TECNOLOGIA_ESTRANGEIRA.MiniTouch Then
                        DigitaisPessoa.IncluirLinha(n_identificador, "", False, False, "", ScannersDigitais.TiposBiometrias.ControlIDter)
                        CriarInstanciaGerenciadorControliD()
                        ' The third argument is True here. RecebeDigitais passes False for the
                        ' same types.
                        ret = objGERENCIADOR_CONTROL_ID.ReceberDigitais(reg, DigitaisPessoa, True)
                    End If
                Case "ANVIZ"
                    DigitaisPessoa.IncluirLinha(n_identificador, "", False, False, "", ScannersDigitais.TiposBiometrias.ANVIZ)
                    If objANVIZ Is Nothing Then
                        objANVIZ = New Anviz(minhaSESSAO)
                    End If
                    ret = objANVIZ.RecebeDigitais(reg, DigitaisPessoa)
                Case "DIXI"
                    If objPRISMA Is Nothing Then
                        objPRISMA = New HenryPrisma(minhaSESSAO)
                    End If
                    DigitaisPessoa.IncluirLinha(n_identificador, String.Empty, False, False, n_identificador, ScannersDigitais.TiposBiometrias.Primme)
                    ret = objPRISMA.ReceberDigitais(reg, DigitaisPessoa)
                Case "ZK"
                    ' Push types get the identifier as a separate argument and no table row is
                    ' added first. Other types of this brand use a two-step receive.
                    If reg.Tipo = TECNOLOGIA_ESTRANGEIRA.ZKPush OrElse reg.Tipo = TECNOLOGIA_ESTRANGEIRA.ZKPushMini Then
                        CriarInstanciaGerenciadorZKPush()

                        ret = objGERENCIADOR_ZKPUSH.ReceberDigitais(reg, DigitaisPessoa, n_identificador)

                        DescartarInstanciaGerenciadorZKPush()
                    Else
                        CriarInstanciaZKInbio()
                        ret = objINBIO.ReceberListaDigitais(reg, DigitaisPessoa, n_identificador)

                        ' The second step runs only when the first reported no error, and its
                        ' result replaces the first one.
                        If Not ret.ErroComunicacao Then
                            ret = objINBIO.ReceberDigitais(reg, DigitaisPessoa)
                        End If

                        If objInbio_ONLINE IsNot Nothing Then
                            objINBIO.ContinuarComunicacaoOnline()
                        End If
                    End If
                Case "SUPREMA"
                    CriarInstanciaBioliteNet()
                    ret = objBIONETLITE.ReceberListaDigitais(reg, DigitaisPessoa)

                    ' Same two-step pattern: the list step must succeed before the records are
                    ' fetched, and only the last result is returned.
                    If Not ret.ErroComunicacao Then
                        ret = objBIONETLITE.ReceberDigitais(DigitaisPessoa, n_identificador)
                    End If

                    If objBioliteNet_ONLINE IsNot Nothing Then
                        objBIONETLITE.ContinuarComunicacaoOnline()
                    End If
                Case "MADIS"
                    ' Only this type is refused. Other types of this brand fall through with the
                    ' default ret.
                    If reg.Tipo = TECNOLOGIA_NACIONAL.DimepMadisBioIP Then
                        ret.ErroComunicacao = True
                        ret.MensagemErro = minhaSESSAO.TraduzPalavra("Equipamento não suporta este tipo de comunicação")
                    End If
                Case "VIRDI"
                    If objAC Is Nothing Then
                        objAC = New VirdiAC(minhaSESSAO)
                    End If

                    DigitaisPessoa.IncluirLinha(n_identificador, String.Empty, False, False, n_identificador, ScannersDigitais.TiposBiometrias.Zk)
                    ret = objAC.ReceberListaDigitais(reg, DigitaisPessoa)
                    ' Records are fetched only if the list step succeeded. The second result
                    ' overwrites the first.
                    If Not ret.ErroComunicacao Then
                        ret = objAC.ReceberDigitais(reg, DigitaisPessoa)
                    End If
                Case "MODELO"
                    ret.ErroComunicacao = True
                    ret.MensagemErro = minhaSESSAO.TraduzPalavra("Equipamento não suporta este tipo de comunicação")
            End Select
            Catch
                If Not comunicandoServidor Then
                    If reg.Online Then
                        EnviaComandoConectar(reg.ID, True)
                    End If

                    equ.MarcaComunicando(idEquipamento, False)
                End If

                Throw
            End Try
        End If
        If reg.Desativado Then
            ret.ErroComunicacao = True
            ret.MensagemErro = MSG_EQUIPAMENTO_DESATIVADO
            Return ret
        Else
            ' Normal exit. Reconnects an online device before releasing the claim, and only when
            ' this call made the claim.
            If Not comunicandoServidor Then
                If reg.Online Then
                    EnviaComandoConectar(reg.ID, True)
                End If

                equ.MarcaComunicando(idEquipamento, False)
            End If

            Return ret
        End If
    End Function

    ''' <summary>
    ''' Fills the caller's Lista through whichever driver matches the brand. With
    ''' ComunicandoServidor left at False, the method claims, disconnects, reconnects and releases
    ''' the device itself. Unlike ReceberDigitaisPessoa, it has no NEOKOR100 exclusion and no
    ''' firmware check. It also handles the other types of the first brand, plus cases missing from
    ''' that method.
    ''' </summary>
    Public Function RecebeDigitais(ByVal IDEquipamento As Integer, ByRef Lista As DataTableListaDigitais, Optional ByVal ComunicandoServidor As Boolean = False) As stuRESPOSTA_OFFLINE
        Dim ret As New Comum.stuRESPOSTA_OFFLINE

        Dim equ As New Galnelia.Comum.Equipamentos(minhaSESSAO)

        Dim reg As New Equipamentos.stuEQUIPAMENTO

        Dim lstEqDis As New ListaEquipamentosDisponiveis(minhaSESSAO, False)

        ' reg is loaded once here and read for the rest of the method.
        equ.LocalizarEquipamento(IDEquipamento, reg)

        If reg.Desativado Then
            ret.ErroComunicacao = True
            ret.MensagemErro = MSG_EQUIPAMENTO_DESATIVADO
            Return ret
        End If

        If Not ComunicandoServidor Then

            ' A failed claim returns at once, before any disconnect, so nothing needs undoing.
            If Not equ.MarcaComunicando(IDEquipamento, True) Then
                ret.ErroComunicacao = True
                ret.MensagemErro = MSG_JA_COMUNICANDO
                Return ret
            End If

            If reg.Online Then
                EnviaComandoDesconectar(IDEquipamento, True)
            End If

        End If

        ' "And" evaluates both sides, so ComunicarPeloServidor(reg) is called even when
        ' ComunicandoServidor is True, and it is called again in the Else branch.
        If ComunicarPeloServidor(reg) And Not ComunicandoServidor Then
            Try
                _servicoOnline = AbrirCanalComunicacaoOnline()
                ret = _servicoOnline.RecebeDigitais(IDEquipamento, Lista)
            Catch ex As System.ServiceModel.EndpointNotFoundException
                ret.ErroComunicacao = True
                ret.MensagemErro = minhaSESSAO.TraduzPalavra("Não foi possível conectar com o servidor")
            Catch ex As Exception
                GravaErro(minhaSESSAO, ex)
                ret.ErroComunicacao = True
                ret.MensagemErro = minhaSESSAO.TraduzPalavra("Houve um erro ao conectar com o servidor")
            Finally
                FecharCanalComunicacaoOnline()
            End Try
        Else
            ' Saved to the shared field before any driver is used.
            _comunicandoServidor = ComunicarPeloServidor(reg)

            Try
            ' Upper-cased brand dispatch. An unmatched brand returns the default ret with no
            ' error.
            Select Case lstEqDis.RetornaMarca(reg.Tipo, , True).ToUpper
                Case "HENRY"
                    If reg.Tipo = TECNOLOGIA_ESTRANGEIRA.PRIMME Then
                        CriarInstanciaHenryPrimme()
                        ret = objPRIMME.RecebeDigitais(reg, Lista)
                        If objPRIMME_ONLINE IsNot Nothing Then
                            objPRIMME.ContinuarComunicacaoOnline()
                        End If
                    Else
                        ' If a shared online instance exists, it is reused for this call and
                        ' marked as working for the server. Otherwise an existing local instance
                        ' is kept, or a new one is created.
                        If objHENRY7X_ONLINE IsNot Nothing Then
                            objHENRY7x = objHENRY7X_ONLINE
                            objHENRY7x.ComunicandoServidor = True
                        End If
                        If objHENRY7x Is Nothing Then
                            objHENRY7x = New Galnelia.Comum.Henry7x(minhaSESSAO)
                        End If
                        ret = objHENRY7x.RecebeDigitais(reg, Lista)
                    End If

                Case "TOPDATA"
                    ' Unlike the per-person method, the caller's rows are passed unchanged, with
                    ' no zero padding.
                    CriarInstanciaGerenciadorInners()

                    ret = objGERENCIADOR_INNERS.ReceberDigitais(reg, Lista)

                    DescartarInstanciaGerenciadorInners()
                Case "IR/Schlage".ToUpper
                    objIR = New IRHandKey(minhaSESSAO)
                    ret = objIR.RecebeDigitais(reg, Lista)
                    objIR.Dispose()
                    objIR = Nothing
                Case "DIGICON"
                    ' Built on every call and cleared afterwards, with no firmware check in this
                    ' method.
                    objSECMCANET = New Galnelia.Comum.SecMCANet(minhaSESSAO)
                    ret = objSECMCANET.RecebeDigitais(reg, Lista)
                    objSECMCANET = Nothing
                Case "TECNIBRA"
                    ' The equipment must be set before Conectar, and Desconectar follows the
                    ' receive.
                    objIHM = New TecnibraTCAIHM(minhaSESSAO)
                    objIHM.InformaEquipamento(reg)
                    objIHM.Conectar()
                    ret = objIHM.RecebeDigitais(Lista)
                    objIHM.Desconectar()
                    objIHM = Nothing
                Case "TRIX"
                    ' Other types of this brand leave ret at its default.
                    If reg.Tipo = TECNOLOGIA_ESTRANGEIRA.ICARD Then
                        objTRIX = New Galnelia.Comum.TrixXTM(minhaSESSAO)
                        ret = objTRIX.RecebeDigitais(reg, Lista)
                        objTRIX = Nothing
                    ElseIf reg.Tipo = TECNOLOGIA_ESTRANGEIRA.TRIXZK Then
                        If objTRIXZK Is Nothing Then
                            objTRIXZK = New TrixZK(minhaSESSAO)
                        End If
                        ret = objTRIXZK.RecebeDigitais(reg, Lista)
                    End If
                Case "CONTROL ID"
                    If reg.Tipo = TECNOLOGIA_ESTRANGEIRA.CONTROLID Then
                        If objCONTROLID Is Nothing Then
                            objCONTROLID = New TrixZK(minhaSESSAO)
                        End If
                        ret = objCONTROLID.RecebeDigitais(reg, Lista)
                    ElseIf reg.Tipo = TECNOLOGIA_ESTRANGEIRA.TOPDATA_T9 OrElse reg.Tipo = TECNOLOGIA_ESTRANGEIRA.CONTROLID_OLD OrElse reg.Tipo = TECNOLOGIA_ESTRANGEIRA.MiniTouch Then
                        CriarInstanciaGerenciadorControliD()
                        ret = objGERENCIADOR_CONTROL_ID.ReceberDigitais(reg, Lista, False)
                    End If
                Case "ANVIZ"
                    If objANVIZ Is Nothing Then
                        objANVIZ = New Anviz(minhaSESSAO)
                    End If
                    ret = objANVIZ.RecebeDigitais(reg, Lista)
                Case "VETRONIC"
                    ' Created once and reused. This driver receives into Lista without reg.
                    If objVETRONIC Is Nothing Then
                        objVETRONIC = New Galnelia.Comum.Vetronic(minhaSESSAO)
                    End If
                    ret = objVETRONIC.ReceberDigitais(Lista)
                Case "DIMEP"
                    ' Configured from reg first, because ReceberDigitais here takes only the list.
                    CriarInstanciaDimepMadisBioIp()
                    objDimepMadisBioIp.InformarConfiguracoesEquip(reg)
                    ret = objDimepMadisBioIp.ReceberDigitais(Lista)
                    If objDimepMadisBioIp_ONLINE IsNot Nothing Then
                        objDimepMadisBioIp.ContinuarComunicacaoOnline()
                    End If
                Case "DIXI"
                    If objPRISMA Is Nothing Then
                        objPRISMA = New HenryPrisma(minhaSESSAO)
                    End If
                    ret = objPRISMA.ReceberDigitais(reg, Lista)
                Case "ZK"
                    If reg.Tipo = TECNOLOGIA_ESTRANGEIRA.ZKPush OrElse reg.Tipo = TECNOLOGIA_ESTRANGEIRA.ZKPushMini Then
                        CriarInstanciaGerenciadorZKPush()

                        ret = objGERENCIADOR_ZKPUSH.ReceberDigitais(reg, Lista)

                        DescartarInstanciaGerenciadorZKPush()
                    Else
                        CriarInstanciaZKInbio()
                        ret = objINBIO.ReceberDigitais(reg, Lista)
                        If objInbio_ONLINE IsNot Nothing Then
                            objINBIO.ContinuarComunicacaoOnline()
                        End If
                    End If
                Case "SUPREMA"
                    CriarInstanciaBioliteNet()
                    ' An empty identifier is passed, where the per-person method passes
                    ' n_identificador.
                    ret = objBIONETLITE.ReceberDigitais(Lista, "")
                    If objBioliteNet_ONLINE IsNot Nothing Then
                        objBIONETLITE.ContinuarComunicacaoOnline()
                    End If
                Case "VIRDI"
                    If objAC Is Nothing Then
                        objAC = New VirdiAC(minhaSESSAO)
                    End If
                    ret = objAC.ReceberDigitais(reg, Lista)
                Case "MADIS"
                    ' Besides the configuration from reg, the manufacturer model is set before
                    ' receiving. Other types of this brand leave ret at its default.
                    If reg.Tipo = TECNOLOGIA_NACIONAL.DimepMadisBioIP Then
                        CriarInstanciaDimepMadisBioIp()
                        objDimepMadisBioIp.InformarConfiguracoesEquip(reg)
                        objDimepMadisBioIp.InformarFabricante(DimepMadisBioIp.ModeloFabricante.DimepMadisBioIP)
                        ret = objDimepMadisBioIp.ReceberDigitais(Lista)
                        If objDimepMadisBioIp_ONLINE IsNot Nothing Then
                            objDimepMadisBioIp.ContinuarComunicacaoOnline()
                        End If
                    End If
                Case "MODELO"
                    ret.ErroComunicacao = True
                    ret.MensagemErro = minhaSESSAO.TraduzPalavra("Equipamento não suporta este tipo de comunicação")
                Case "PROVEU"
                    ' Reuses the online instance when there is one, setting its
                    ' ComunicandoOffineDuranteOnline flag. Otherwise a new instance is made.
                    ' Either way, Desconectar runs after the receive.
                    If objPROVEU_ONLINE IsNot Nothing Then
                        objPROVEU = objPROVEU_ONLINE
                        objPROVEU_ONLINE.ComunicandoOffineDuranteOnline = True
                    Else
                        objPROVEU = New Galnelia.Comum.ProveuAcesso(minhaSESSAO)
                    End If
                    ret = objPROVEU.RecebeDigitais(reg, Lista)
                    objPROVEU.Desconectar()
            End Select
            Catch
                ' Same undo order as the normal exit, followed by a rethrow of the original
                ' exception.
                If Not ComunicandoServidor Then
                    If reg.Online Then
                        EnviaComandoConectar(reg.ID, True)
                    End If

                    equ.MarcaComunicando(IDEquipamento, False)
                End If

                Throw
            End Try
        End If

        If reg.Desativado Then
            ret.ErroComunicacao = True
            ret.MensagemErro = MSG_EQUIPAMENTO_DESATIVADO
            Return ret
        Else
            ' Reconnect, then release, and only when this call made the claim.
            If Not ComunicandoServidor Then
                If reg.Online Then
                    EnviaComandoConectar(reg.ID, True)
                End If

                equ.MarcaComunicando(IDEquipamento, False)
            End If
            Return ret
        End If
    End Function

End Class
