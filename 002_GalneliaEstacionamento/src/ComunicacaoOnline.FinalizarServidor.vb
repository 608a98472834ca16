' Shuts down online communication with access-control equipment and exposes service operations
' that act on that state. Finalizar walks lstEQUIPAMENTOS and arrCONFIGS by the same index, picks
' each device's brand through ListaEquipamentosDisponiveis, and calls that brand's stop routine,
' often dropping the per-device object from its list and clearing Conectado and TentouConectar. It
' then finalizes the matching instances registered in objEQUIP_ONLINE, detaching the handlers that
' AdicionarEquipamentoOnline attached. With ID 0 it also closes the service host, saves the
' server-online flag as off and disconnects the relay boards. The service methods route
' single-device stop and start into Finalizar and Iniciar, read connection status, look up
' templates and fire relays.
Imports Galnelia.Comum.Equipamentos
Imports Galnelia.Estacionamento.Modelos.Entidades
Imports Galnelia.Estacionamento.Servicos.Validadores
Imports Galnelia.Comum.HenryPControladora
Imports Galnelia.Comum.CommboxMIO
Imports Galnelia.Comum.Console

Partial Public Class ComunicacaoOnline
    Implements Galnelia.Comum.IWCFServicoOnline

#Region "Atributos"

#Region "Equipamentos disponíveis"
#End Region

#End Region

    ''' <summary>
    ''' A repeated ID keeps the instance already stored. The three handlers are attached only when
    ''' the instance is added, and IniciarOnline runs again on every call.
    ''' </summary>
    Private Sub AdicionarEquipamentoOnline(ByVal dadosEquipamento As Comum.Equipamentos.stuEQUIPAMENTO, ByVal equipamentoOnline As Comum.IEquipamentoOnline)
        ' The dictionary is created on first use, so adding works whether or not anything else
        ' built it earlier.
        If objEQUIP_ONLINE Is Nothing Then objEQUIP_ONLINE = New Dictionary(Of Integer, Comum.IEquipamentoOnline)

        If objEQUIP_ONLINE.ContainsKey(dadosEquipamento.ID) = False Then
            objEQUIP_ONLINE.Add(dadosEquipamento.ID, equipamentoOnline)

            ' The handlers are attached through the dictionary entry.
            ' RemoverHandlersEquipamentoOnline must detach these same three method references, or
            ' a removed instance keeps calling into this class.
            AddHandler objEQUIP_ONLINE(dadosEquipamento.ID).RegistroOnline, AddressOf objEQUIP_ONLINE_RegistroOnline
            AddHandler objEQUIP_ONLINE(dadosEquipamento.ID).EstadoComunicacaoOnline, AddressOf objEQUIP_ONLINE_MudouEstado
            AddHandler objEQUIP_ONLINE(dadosEquipamento.ID).GirouBraco, AddressOf objEQUIP_ONLINE_GirouBraco
        End If

        ' The current dadosEquipamento is passed on each call, so changed settings reach an
        ' instance that was already stored.
        objEQUIP_ONLINE(dadosEquipamento.ID).IniciarOnline(dadosEquipamento)
    End Sub

    ''' <summary>
    ''' Detaches exactly the three delegates added in AdicionarEquipamentoOnline. Finalizar calls it
    ''' after the instance's own Finalizar and before the instance leaves the dictionary.
    ''' </summary>
    Private Sub RemoverHandlersEquipamentoOnline(ByVal equipamentoOnline As Comum.IEquipamentoOnline)
        RemoveHandler equipamentoOnline.RegistroOnline, AddressOf objEQUIP_ONLINE_RegistroOnline
        RemoveHandler equipamentoOnline.EstadoComunicacaoOnline, AddressOf objEQUIP_ONLINE_MudouEstado
        RemoveHandler equipamentoOnline.GirouBraco, AddressOf objEQUIP_ONLINE_GirouBraco
    End Sub

#Region "Public"
    ''' <summary>
    ''' A new ComunicacaoOffline is built on the same session for each batch, so no offline state is
    ''' kept between calls.
    ''' </summary>
    Private Sub ImportarRegistrosOff(ByVal Registros As List(Of Comum.stuDADOSOFFLINE))
        Dim objCOMUOFF As New ComunicacaoOffline(minhaSESSAO)
        objCOMUOFF.ProcessaRegistrosOffline(Registros)
    End Sub

    ''' <summary>
    ''' IDEquipamento 0 means every device plus a full server shutdown. A nonzero ID stops only that
    ''' device's entries. The result is False only when a Henry 7x RemoveCard reports failure or an
    ''' exception reaches the outer Catch. Other brands' stop calls never change it.
    ''' </summary>
    Public Function Finalizar(Optional ByVal IDEquipamento As Integer = 0) As Boolean
        Dim retorno As Boolean = True

        Try
#Region "Declarações"
            Dim i As Integer
            Dim K As Integer

            Dim AchouEquipaOnline As Boolean

            ' Built once before the loop and used only to turn each device's Tipo into a brand
            ' name.
            Dim objLISTA As New Comum.ListaEquipamentosDisponiveis(minhaSESSAO, False)
            Dim Marca As String
#End Region

            ' The index i reads both lstEQUIPAMENTOS and arrCONFIGS, so the two must stay aligned
            ' entry for entry.
            For i = 0 To lstEQUIPAMENTOS.Count - 1
                AchouEquipaOnline = True
                ' With ID 0, every device is processed. With an ID, only the matching device is
                ' processed, and it is skipped too when its H7x config has Serial485 set. For
                ' example, ID 12 with Serial485 True runs no brand branch, so only the
                ' objEQUIP_ONLINE removal and the one-second pause happen.
                If IDEquipamento <> 0 Then
                    If lstEQUIPAMENTOS(i).ID <> IDEquipamento Then
                        AchouEquipaOnline = False
                    Else
                        If arrCONFIGS(i).H7xConfig.Serial485 = True Then
                            AchouEquipaOnline = False
                        End If
                    End If
                End If

                If AchouEquipaOnline = True Then
#Region "Finaliza TCP/IP"

                    ' The ID is padded to five digits in the log; ID 42 is written as 00042.
                    log_comu.SalvarLinha(CType(2, Comum.TipoPacoteRegistro), minhaSESSAO.TraduzPalavra("Finaliza", False, False) & " - " & minhaSESSAO.TraduzPalavra("Equipamento", False, False) & " ID:" & lstEQUIPAMENTOS(i).ID.ToString("00000"))

                    Dim dadosEquipam = lstEQUIPAMENTOS(i)

                    ' Aguarda até 5 segundos para o processamento de comunicação terminar
                    For K = 1 To 10
                        ' If Processando is still True after the ten checks, shutdown goes ahead
                        ' anyway.
                        If arrCONFIGS(i).Processando = False Then
                            Exit For
                        Else
                            System.Threading.Thread.Sleep(500)
                        End If
                    Next

                    Marca = objLISTA.RetornaMarca(dadosEquipam.Tipo, False, False)
                    ' "Henry" is matched case-sensitively, while the other brands are upper-cased
                    ' first. A Henry device with Tipo 10 matches no branch at all, so it gets no
                    ' stop call and keeps its flags.
                    If Marca = "Henry" And dadosEquipam.Tipo <> 10 Then

                        If dadosEquipam.Tipo = Comum.TipoEquipamento.Primme Then
                            For K = 0 To objPRIMME.Count - 1
                                If objPRIMME(K).DadosEquipamentoOnline.ID = dadosEquipam.ID Then
                                    objPRIMME(K).FinalizaOnline()

                                    ' Count and ID are checked again after FinalizaOnline, so
                                    ' RemoveAt removes only when slot K still holds this device.
                                    If objPRIMME.Count > K Then
                                        If objPRIMME(K).DadosEquipamentoOnline.ID = dadosEquipam.ID Then
                                            objPRIMME.RemoveAt(K)
                                        End If
                                    End If
                                    Exit For
                                End If
                            Next

                            arrCONFIGS(i).Conectado = False
                            arrCONFIGS(i).TentouConectar = False

                        Else

                            ' Only EPROM versions 7 and 6 are handled. Any other version gets no
                            ' stop call and keeps its flags.
                            If dadosEquipam.VersaoEpron = 7 Then

                                ' H7xIndice above -1 means the card is registered in the kernel.
                                ' It is marked disconnected before removal.
                                If arrCONFIGS(i).H7xIndice > -1 Then
                                    mKernel.SetConectado(arrCONFIGS(i).H7xIndice, False)
                                    Try
                                        ' A False return still resets the index but makes
                                        ' Finalizar return False. If RemoveCard throws, the error
                                        ' is logged and H7xIndice keeps its value, because the
                                        ' reset below is skipped.
                                        If mKernel.RemoveCard(arrCONFIGS(i).H7xIndice) = False Then
                                            retorno = False
                                        End If
                                        ' -99 fails the "> -1" test above, so a later shutdown
                                        ' does not remove the card twice.
                                        arrCONFIGS(i).H7xIndice = -99
                                    Catch ex As Exception
                                        Galnelia.Comum.modPUBLICO.GravaErro(minhaSESSAO, ex)
                                    End Try
                                End If

                                arrCONFIGS(i).Conectado = False
                                arrCONFIGS(i).TentouConectar = False

                            ElseIf dadosEquipam.VersaoEpron = 6 Then
                                ' Polling is stopped before the object leaves objHENRY6x. Only the
                                ' first object with this ID is handled.
                                For K = 0 To objHENRY6x.Count - 1
                                    If objHENRY6x(K).EquipamentoID = dadosEquipam.ID Then
                                        objHENRY6x(K).PararPoolingOnline()
                                        objHENRY6x.RemoveAt(K)
                                        Exit For
                                    End If
                                Next

                                arrCONFIGS(i).Conectado = False
                                arrCONFIGS(i).TentouConectar = False
                            End If
                        End If
                    ElseIf Marca.ToUpper = "TOPDATA" Then

                        ' The shared Topdata manager is stopped on full shutdown, or when this
                        ' device is not set to ComunicarServidor. Stopping one
                        ' server-communicating device leaves the manager running for the others.
                        If IDEquipamento = 0 OrElse lstEQUIPAMENTOS(i).ComunicarServidor = False Then
                            m_gerenciadorInners.Parar()
                        End If

                        arrCONFIGS(i).Conectado = False
                        arrCONFIGS(i).TentouConectar = False

                    ElseIf Marca.ToUpper = "DIGICON" Then

                        ' SecMCANet devices have their own objects, and flags are cleared only for
                        ' this type.
                        If dadosEquipam.Tipo = Comum.TipoEquipamento.SecMCANet Then
                            For K = 0 To objSECMCANET.Count - 1
                                If objSECMCANET(K).EquipamentoID = dadosEquipam.ID Then
                                    objSECMCANET(K).FinalizaOnline()
                                    objSECMCANET.RemoveAt(K)
                                    Exit For
                                End If
                            Next

                            arrCONFIGS(i).Conectado = False
                            arrCONFIGS(i).TentouConectar = False
                        End If

                        ' IDClass and MCAEX share objMCANET, which is stopped only on full
                        ' shutdown. A single-ID stop of those types changes nothing, flags
                        ' included.
                        If (dadosEquipam.Tipo = Comum.TipoEquipamento.IDClass OrElse dadosEquipam.Tipo = Comum.TipoEquipamento.MCAEX) AndAlso IDEquipamento = 0 Then
                            objMCANET.FinalizarOnline()
                        End If

                    ElseIf Marca.ToUpper = "TECNIBRA" Then
                        ' Tecnibra objects are disconnected and removed, but arrCONFIGS flags are
                        ' not touched here.
                        For K = 0 To objTEC.Count - 1
                            If objTEC(K).EquipamentoID = dadosEquipam.ID Then
                                objTEC(K).Desconectar()
                                objTEC.RemoveAt(K)
                                Exit For
                            End If
                        Next

                    ElseIf Marca.ToUpper = "TRIX" OrElse Marca.ToUpper = "CONTROL ID" Then
                        ' Flags are cleared for every Trix and Control iD type, including types
                        ' that match none of the branches below.
                        arrCONFIGS(i).Conectado = False
                        arrCONFIGS(i).TentouConectar = False

                        If dadosEquipam.Tipo = Comum.TipoEquipamento.Trix Then
                            If IDEquipamento = 0 Then
                                objTRIX.FinalizarOnline()
                            Else
                                objTRIX.FinalizarOnline(IDEquipamento)
                            End If
                        ElseIf dadosEquipam.Tipo = Comum.TipoEquipamento.TrixIpClass OrElse dadosEquipam.Tipo = Comum.TipoEquipamento.ControliDElitec Then
                            For K = 0 To objTRIXZK.Count - 1
                                If objTRIXZK(K).EquipamentoId = lstEQUIPAMENTOS(i).ID Then
                                    ' For these types the object only stops receiving events for
                                    ' the device. It stays in objTRIXZK.
                                    objTRIXZK(K).RemoverEquipamentoReceberEventosOnline()
                                    Exit For
                                End If
                            Next
                        ElseIf dadosEquipam.Tipo = Comum.TipoEquipamento.GerenciadorControliD OrElse
                                dadosEquipam.Tipo = Comum.TipoEquipamento.ControliDiDFlex OrElse
                                dadosEquipam.Tipo = Comum.TipoEquipamento.ControliDiDBlock Then
                            ' The Control iD manager and the Neokoros object are shared and
                            ' stopped even for a single-ID request, which affects every device
                            ' they serve.
                            m_gerenciadorControliD.Parar()
                        ElseIf dadosEquipam.Tipo = Comum.TipoEquipamento.Neokoros Then
                            objNEOKOROS.FinalizarOnline()
                        End If

                    ElseIf Marca.ToUpper = "ZK" Then
                        If dadosEquipam.Tipo = Comum.TipoEquipamento.ZKTechnologyIface700 OrElse dadosEquipam.Tipo = Comum.TipoEquipamento.ZKTechnologyProFace_X Then

                            ' Same rule as the Topdata manager: the shared push manager survives a
                            ' single-ID stop of a server-communicating device.
                            If IDEquipamento = 0 OrElse lstEQUIPAMENTOS(i).ComunicarServidor = False Then
                                m_gerenciadorZKPush.Parar()
                            End If
                        Else
                            For K = 0 To objZK_InBio.Count - 1
                                If objZK_InBio(K).DadosEquipamentoOnline.ID = dadosEquipam.ID Then
                                    ' InBio objects are finalized but stay in objZK_InBio.
                                    objZK_InBio(K).FinalizarOnline()
                                    Exit For
                                End If
                            Next
                        End If

                        arrCONFIGS(i).Conectado = False
                        arrCONFIGS(i).TentouConectar = False

                    ElseIf Marca.ToUpper = "IR/Schlage".ToUpper Then
                        arrCONFIGS(i).Conectado = False
                        arrCONFIGS(i).TentouConectar = False

                        For K = 0 To objIR.Count - 1
                            If objIR(K).EquipamentoID = dadosEquipam.ID Then
                                objIR(K).PararPooling()
                                objIR(K).Dispose()
                                objIR.RemoveAt(K)
                                Exit For
                            End If
                        Next

                    ElseIf Marca.ToUpper = "MAXTEL" Then
                        arrCONFIGS(i).Conectado = False
                        arrCONFIGS(i).TentouConectar = False

                        For K = 0 To objMAXTEL.Count - 1
                            If objMAXTEL(K).EquipamentoID = dadosEquipam.ID Then
                                objMAXTEL(K).PararOnline()
                                objMAXTEL.RemoveAt(K)
                                Exit For
                            End If
                        Next

                    ElseIf Marca.ToUpper = "PROVEU" Then
                        ' A single-ID request does nothing for Proveu. On full shutdown,
                        ' IDEquipamento passed here is always 0.
                        If IDEquipamento = 0 Then
                            arrCONFIGS(i).Conectado = False
                            arrCONFIGS(i).TentouConectar = False

                            objPROVEU.FinalizaOnline(IDEquipamento)
                        End If
                    ElseIf Marca.ToUpper = "GALNELIA" Then
                        If dadosEquipam.Tipo = Comum.TipoEquipamento.GalneliaCheckIn Then
                            ' The check-in object is shared and stops for any single-ID request of
                            ' this type.
                            objCHECK_IN.PararOnline()
                        ElseIf dadosEquipam.Tipo = Comum.TipoEquipamento.ParkingCam Then
                            For K = 0 To objCamerasBioWeb.Count - 1
                                If objCamerasBioWeb(K).EquipamentoId = dadosEquipam.ID Then
                                    objCamerasBioWeb(K).PararOnline()
                                    objCamerasBioWeb.RemoveAt(K)
                                    Exit For
                                End If
                            Next
                        Else
                            ' Tipo 40 and the Galnelia types other than 43 use one shared object,
                            ' so stopping one of them stops that object for all.
                            objSECBIO.PararOnline()
                        End If
                        arrCONFIGS(i).Conectado = False
                        arrCONFIGS(i).TentouConectar = False
                    ElseIf Marca.ToUpper = "CQS" Then
                        arrCONFIGS(i).Conectado = False
                        arrCONFIGS(i).TentouConectar = False
                        ' 0 stops every CQS device. Otherwise only the given ID is passed on.
                        If IDEquipamento = 0 Then
                            objCQSTCA.FinalizarOnline()
                        Else
                            objCQSTCA.FinalizarOnline(IDEquipamento)
                        End If
                    ElseIf Marca.ToUpper = "VETRONIC" Then
                        For K = 0 To objVETRONIC.Count - 1
                            If objVETRONIC(K).EquipamentoId = dadosEquipam.ID Then
                                objVETRONIC(K).PararOnline()
                                objVETRONIC.RemoveAt(K)
                                Exit For
                            End If
                        Next
                        arrCONFIGS(i).Conectado = False
                        arrCONFIGS(i).TentouConectar = False
                    ElseIf Marca.ToUpper = "DIMEP" Then
                        ' Dimep devices and Madis Tipo 35 devices share objDimepMadisBioIp, so
                        ' both branches search the same list.
                        For K = 0 To objDimepMadisBioIp.Count - 1
                            If objDimepMadisBioIp(K).EquipamentoId = dadosEquipam.ID Then
                                objDimepMadisBioIp(K).Desconectar()
                                objDimepMadisBioIp.RemoveAt(K)
                                Exit For
                            End If
                        Next
                        arrCONFIGS(i).Conectado = False
                        arrCONFIGS(i).TentouConectar = False
                    ElseIf Marca.ToUpper = "MADIS" AndAlso dadosEquipam.Tipo = 35 Then
                        For K = 0 To objDimepMadisBioIp.Count - 1
                            If objDimepMadisBioIp(K).EquipamentoId = dadosEquipam.ID Then
                                objDimepMadisBioIp(K).Desconectar()
                                objDimepMadisBioIp.RemoveAt(K)
                                Exit For
                            End If
                        Next
                        arrCONFIGS(i).Conectado = False
                        arrCONFIGS(i).TentouConectar = False
                    ElseIf Marca.ToUpper = "SUPREMA" Then
                        arrCONFIGS(i).Conectado = False
                        arrCONFIGS(i).TentouConectar = False
                        For K = 0 To objBIOLITE.Count - 1
                            If objBIOLITE(K).EquipamentoId = dadosEquipam.ID Then
                                ' Suprema objects are finalized but stay in objBIOLITE.
                                objBIOLITE(K).FinalizarOnline()
                                Exit For
                            End If
                        Next
                    ElseIf Marca.ToUpper = "RW" Then
                        ' Only a device still marked Conectado triggers the disconnect. objZigLock
                        ' is a single object, so stopping any connected RW device disconnects it
                        ' for all.
                        If arrCONFIGS(i).Conectado = True Then
                            arrCONFIGS(i).Conectado = False
                            arrCONFIGS(i).TentouConectar = False
                            objZigLock.Desconectar()
                        End If
                    ElseIf Marca.ToUpper = "VIRDI" Then
                        For K = 0 To objVirdi.Count - 1
                            If objVirdi(K).EquipamentoId = dadosEquipam.ID Then
                                objVirdi(K).FinalizarOnline()
                                objVirdi.RemoveAt(K)
                                Exit For
                            End If
                        Next
                        arrCONFIGS(i).Conectado = False
                        arrCONFIGS(i).TentouConectar = False
                    ElseIf Marca.ToUpper = "ALPHADIGI" Then
                        ' The parking-camera server is stopped only on full shutdown. Flags are
                        ' cleared either way.
                        If IDEquipamento = 0 Then
                            m_alphadigiParkingCams.PararServidor()
                        End If
                        arrCONFIGS(i).Conectado = False
                        arrCONFIGS(i).TentouConectar = False
                    End If
#End Region
                End If
            Next

            ' Remove todos os online com servidor configurado
            If objEQUIP_ONLINE IsNot Nothing Then
                ' Every instance is finalized and detached inside the loop, and Clear runs
                ' afterwards, because removing keys during For Each over Values would break the
                ' enumeration. This block also runs for a device that the Serial485 rule skipped
                ' above.
                If IDEquipamento = 0 Then
                    For Each equipamentoOnline In objEQUIP_ONLINE.Values
                        equipamentoOnline.Finalizar()
                        RemoverHandlersEquipamentoOnline(equipamentoOnline)
                    Next
                    objEQUIP_ONLINE.Clear()
                ElseIf objEQUIP_ONLINE.ContainsKey(IDEquipamento) Then
                    objEQUIP_ONLINE(IDEquipamento).Finalizar()
                    RemoverHandlersEquipamentoOnline(objEQUIP_ONLINE(IDEquipamento))
                    objEQUIP_ONLINE.Remove(IDEquipamento)
                End If
            End If

            If IDEquipamento = 0 Then
                ' Full shutdown marks the server as stopped in memory and saves the same flag in
                ' the session config.
                _online_em_execucao = False
                minhaSESSAO.SalvarConfig("ServidorOnline_Ativo", Boolean.FalseString)

                If IsNothing(mSERVICE_HOST) = False Then
                    Try
                        ' Errors while closing the host are swallowed, so the Henry and MIO boards
                        ' below still get disconnected.
                        mSERVICE_HOST.Close()
                    Catch ex As Exception

                    End Try
                End If

                If Not mHPlaca Is Nothing Then
#Region "Disconnect Henry hphelper"
                    ' Every Henry board is disconnected; an exception here ends Finalizar through
                    ' the outer Catch with False.
                    For i = 0 To mHPlaca.Length - 1
                        mHPlaca(i).Desconectar()
                    Next
#End Region
                End If

                If Not mMIOSeries Is Nothing Then
#Region "Disconnect CommBox MIO"
                    For i = 0 To mMIOSeries.Length - 1
                        mMIOSeries(i).Desconectar()
                    Next
#End Region
                End If
            Else
                ' The single-device path blocks the caller for one second before returning.
                Threading.Thread.Sleep(1000)
            End If

        Catch ex As Exception
            RaiseEvent GerouException(ex)
            retorno = False
        End Try

        Return retorno
    End Function

    ''' <summary>
    ''' On any lookup exception it raises GerouException, restarts the online service and returns
    ''' "", so callers see the same result as a template that was not found.
    ''' </summary>
    Function ConsultaTemplateServidor(ByVal DadosTemplate As Comum.ScannersDigitais.TemplateScanner, ByVal tipoDigital As Comum.ScannersDigitais.TiposBiometrias) As String
        Dim retorno As String

        Try
            retorno = ProcuraPessoaTemplate(DadosTemplate, tipoDigital)
        Catch ex As Exception
            RaiseEvent GerouException(ex)
            ReiniciarServicoOnline()

            retorno = ""
        End Try

        Return retorno
    End Function

    Public Function PararEquipamentoServidor(ByVal IDEquipamento As Integer) As Boolean Implements Galnelia.Comum.IWCFServicoOnline.PararEquipamentoServidor
        ' An ID of 0 passed here causes a full server shutdown, because Finalizar treats 0 as all
        ' devices.
        Return Finalizar(IDEquipamento)
    End Function

    Public Function ConectarOnlineEquipamentoServidor(ByVal IDEquipamento As Integer) As Boolean Implements Galnelia.Comum.IWCFServicoOnline.ConectarOnlineEquipamentoServidor
        ' Delegates to Iniciar with the same ID and returns its result.
        Return Iniciar(IDEquipamento)
    End Function

    ''' <summary>
    ''' Returns Conectado for the first entry with this ID. The result is False when the list is
    ''' Nothing or no entry matches. The index is shared with arrCONFIGS.
    ''' </summary>
    Public Function VerificaStatusEquipamentoServidor(ByVal IDEquipamento As Integer) As Boolean Implements Galnelia.Comum.IWCFServicoOnline.VerificaStatusEquipamentoServidor
        Dim retorno As Boolean

        If Not IsNothing(lstEQUIPAMENTOS) Then
            For i = 0 To lstEQUIPAMENTOS.Count - 1
                If lstEQUIPAMENTOS(i).ID = IDEquipamento Then
                    retorno = arrCONFIGS(i).Conectado

                    Exit For
                End If
            Next
        End If

        Return retorno
    End Function

    ''' <summary>
    ''' The template is searched with biometry type 0. A found identifier goes through
    ''' ProcessaAcessoOnline with fixed arguments, and the response carries its message. Negado is
    ''' True only when Liberacao is 0. DataHora is set to Now on both paths.
    ''' </summary>
    Function ConsultaTemplateAcessoSuprema(ByVal Dados As Comum.stuACESSO_SUPREMA) As Comum.stuRESPOSTA_ACESSO_SUPREMA Implements Galnelia.Comum.IWCFServicoOnline.ConsultaTemplateAcessoSuprema
        Dim Retorno As New Comum.stuRESPOSTA_ACESSO_SUPREMA
        Dim ObjConsultas As New Comum.Consultas(minhaSESSAO)
        Dim ID As String

        ID = ProcuraPessoaTemplate(New Comum.ScannersDigitais.TemplateScanner With {.Template = Dados.Template}, 0)

        Retorno.DataHora = Now
        If String.IsNullOrEmpty(ID) = False Then
            Dim liberacao = ProcessaAcessoOnline(ID, Dados.EquipamentoID, Dados.Saida, 255, False, Nothing, CType(0, Comum.TiposPerifericos), False, String.Empty, 0, False)
            ' Single quotes are doubled before the identifier goes into the SQL text; ab'c becomes
            ' ab''c. PessoaID is 0 when no row matches.
            Using db = ObjConsultas.RetornaTabela("select id from pessoas where n_identificador = '" & ID.Replace("'", "''") & "'", 0, False)
                If db.Rows.Count > 0 Then
                    Retorno.PessoaID = CInt(db.Rows(0).Item("id"))
                Else
                    Retorno.PessoaID = 0
                End If
            End Using
            Retorno.Resposta = liberacao.Mensagem
            Retorno.Negado = liberacao.Liberacao = 0
        Else
            ' An unknown template is denied with a message built from translated words. PessoaID
            ' keeps its default value.
            Retorno.Resposta = minhaSESSAO.TraduzPalavra("ACESSO").ToUpper & " " & minhaSESSAO.TraduzPalavra("NEGADO").ToUpper & " " & minhaSESSAO.TraduzPalavra("Digital") & " " & minhaSESSAO.TraduzPalavra("não encontrada").ToLower
            Retorno.Negado = True
        End If

        Return Retorno
    End Function

    ''' <summary>
    ''' TemposReles holds byte times separated by ";". A Nothing value throws at the Split, which
    ''' this method does not catch.
    ''' </summary>
    Sub EquipEspeciasAcionarRele(ByVal EquipEspecialID As Integer, ByVal TemposReles As String) Implements Galnelia.Comum.IWCFServicoOnline.EquipEspeciasAcionarRele
        Dim i As Integer = 0
        Dim Tempos() = TemposReles.Split(";")
        Dim Tempo1, Tempo2, Tempo3 As Byte

        If IsNothing(mHPlaca) = False Then
            ' When no board matches, the For loop leaves i equal to Length, which the check below
            ' uses to skip the call.
            For i = 0 To mHPlaca.Length - 1
                If mHPlaca(i).IDEquipEspecial = EquipEspecialID Then
                    Exit For
                End If
            Next

            If i < mHPlaca.Length Then
                Try
                    ' Parsing stops at the first entry that is missing or not a byte, and the
                    ' later times stay 0. For example, "5;x;3" gives 5, 0, 0, and the relays are
                    ' still fired with those values.
                    Tempo1 = CByte(Tempos(0))
                    Tempo2 = CByte(Tempos(1))
                    Tempo3 = CByte(Tempos(2))
                Catch ex As Exception

                End Try

                mHPlaca(i).AcionaReles(Tempo1, Tempo2, Tempo3)
            End If
        End If

        If IsNothing(mMIOSeries) = False Then
            ' Unlike the Henry loop, every MIO board with this ID fires, each with its own new
            ' struct.
            For i = 0 To mMIOSeries.Length - 1
                If mMIOSeries(i).DadosEquipamento.IDEquipEspecial = EquipEspecialID Then
                    Dim rele = New stuRelesAcionar

                    Try
                        ' The same partial-parse rule applies over 24 times. For example, "2;3"
                        ' sets Tempo1 to 2 and Tempo2 to 3, and Tempo3 through Tempo24 stay 0.
                        rele.Tempo1 = CByte(Tempos(0))
                        rele.Tempo2 = CByte(Tempos(1))
                        rele.Tempo3 = CByte(Tempos(2))
                        rele.Tempo4 = CByte(Tempos(3))
                        rele.Tempo5 = CByte(Tempos(4))
                        rele.Tempo6 = CByte(Tempos(5))
                        rele.Tempo7 = CByte(Tempos(6))
                        rele.Tempo8 = CByte(Tempos(7))
                        rele.Tempo9 = CByte(Tempos(8))
                        rele.Tempo10 = CByte(Tempos(9))
                        rele.Tempo11 = CByte(Tempos(10))
                        rele.Tempo12 = CByte(Tempos(11))
                        rele.Tempo13 = CByte(Tempos(12))
                        rele.Tempo14 = CByte(Tempos(13))
                        rele.Tempo15 = CByte(Tempos(14))
                        rele.Tempo16 = CByte(Tempos(15))
                        rele.Tempo17 = CByte(Tempos(16))
                        rele.Tempo18 = CByte(Tempos(17))
                        rele.Tempo19 = CByte(Tempos(18))
                        rele.Tempo20 = CByte(Tempos(19))
                        rele.Tempo21 = CByte(Tempos(20))
                        rele.Tempo22 = CByte(Tempos(21))
                        rele.Tempo23 = CByte(Tempos(22))
                        rele.Tempo24 = CByte(Tempos(23))
                    Catch ex As Exception
                    End Try

                    mMIOSeries(i).AcionaRele(rele)
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' indice is a position in lstEQUIPAMENTOS and arrCONFIGS, not an equipment ID.
    ''' TipoLiberacaoBraco values 0, 4 and 5 send blocked, free-entry and free-exit turnstile modes.
    ''' Any other value sends nothing and returns False, and so does an exception such as an
    ''' out-of-range index, after GerouException is raised.
    ''' </summary>
    Function RetornaEstadoBracoHenry7x(ByVal indice As Integer) As Boolean Implements Galnelia.Comum.IWCFServicoOnline.RetornaEstadoBracoHenry7x
        Dim retorno As Boolean

        Try
            Dim config = New Comum.Henry7x(minhaSESSAO).RetornaConfigEquipamento(lstEQUIPAMENTOS(indice).Config)
            Dim finalizou = False

            If config.TipoLiberacaoBraco = 0 Then
                finalizou = mKernel.EnviaTipoCatraca(arrCONFIGS(indice).H7xIndice, Kernel7x.SStatusGiro.csgBloqueada, 0)
            ElseIf config.TipoLiberacaoBraco = 4 Then
                finalizou = mKernel.EnviaTipoCatraca(arrCONFIGS(indice).H7xIndice, Kernel7x.SStatusGiro.csgLibEntradaForever, 0)
            ElseIf config.TipoLiberacaoBraco = 5 Then
                finalizou = mKernel.EnviaTipoCatraca(arrCONFIGS(indice).H7xIndice, Kernel7x.SStatusGiro.csgLibSaidaForever, 0)
            End If

            retorno = finalizou
        Catch ex As Exception
            RaiseEvent GerouException(ex)
            retorno = False
        End Try

        Return retorno
    End Function

    Function LiberarAcesso(ByVal IDEquipamento As Integer, ByVal respostaOnline As Comum.stuRESPOSTA_ONLINE) As Boolean Implements Comum.IWCFServicoOnline.LiberarAcesso
        ' Passes Integer.MinValue and an empty sequence as the remaining LiberarAcessoPessoa
        ' arguments, and returns its result unchanged.
        Return LiberarAcessoPessoa(IDEquipamento, Integer.MinValue, respostaOnline, Enumerable.Empty(Of Integer))
    End Function
#End Region

End Class
