Imports System.Data.OleDb
Imports System.Threading
Imports System.ServiceModel
Imports System.ServiceModel.Channels

Imports Galnelia.Comum
Imports Galnelia.Comum.Equipamentos

Imports Galnelia.Comum.Equipamentos.stuEQUIPAMENTO
Imports Galnelia.Comum.DigiconMcaNet
Imports Galnelia.Comum.PessoasDigitais

Partial Public Class ComunicacaoOffline

    Implements IDisposable

    ''' <summary>
    ''' Handler signatures for the events of this class: MensagemEquipamento carries one status
    ''' text, ProcessoEventHandler carries a step, a total and a message, and ProcessoMensagemPopup
    ''' carries the text of a popup.
    ''' </summary>
    Public Delegate Sub MensagemEquipamentoEventHandler(ByVal Texto As String)
    Public Delegate Sub ProcessoEventHandler(ByVal Passo As Long, ByVal Total As Long, ByVal Mensagem As String)
    Public Delegate Sub ProcessoMensagemPopupEventHandler(ByVal mensagem As String)

#Region "Declaração Objetos"

#End Region

    ''' <summary>
    ''' Clears a list of the given tipo on one device. The device is looked up first. If it is
    ''' online, it is taken off the online link. The request then either goes through the server
    ''' channel or is handled locally. Locally, only the Digicon_REP_1510 Ethernet and USB types do
    ''' anything, so any other brand or type returns the empty resposta created here.
    ''' </summary>
    Public Function ApagarLista(IdEquipamento As Integer, tipo As Comum.DigiconMcaNet.TipoLista, Optional ByVal comunicandoServidor As Boolean = False) As Comum.stuRESPOSTA_OFFLINE
        Dim resposta As New stuRESPOSTA_OFFLINE
        Dim equipamentos As New Equipamentos(minhaSESSAO)
        Dim dadosEquipamento As New stuEQUIPAMENTO
        Dim listaDisponiveis As New ListaEquipamentosDisponiveis(minhaSESSAO, False)

        ' LocalizarEquipamento fills dadosEquipamento. Every later decision reads the type,
        ' Online, Desativado and ComunicarServidor from it.
        equipamentos.LocalizarEquipamento(IdEquipamento, dadosEquipamento)

        ' The device leaves the online link so the offline operation can reach it. It is put back
        ' near the end, but only when it is not disabled and the server is not the caller.
        If (dadosEquipamento.Online = True) Then
            EnviaComandoDesconectar(IdEquipamento, True)
        End If

        ' Because And does not short-circuit, ComunicarPeloServidor runs even when
        ' comunicandoServidor is True. True for comunicandoServidor means this call already runs
        ' on the server side, so it is handled locally instead of being forwarded again.
        If ComunicarPeloServidor(dadosEquipamento) And Not comunicandoServidor Then
            Try
                ' The proxy is kept in _servicoOnline. The Finally block closes the factory on
                ' success and on every failure path.
                _servicoOnline = AbrirCanalComunicacaoOnline()
                resposta = _servicoOnline.ApagarLista(IdEquipamento, tipo)

            Catch e As EndpointNotFoundException
                resposta.ErroComunicacao = True
                resposta.MensagemErro = minhaSESSAO.TraduzPalavra("Não foi possível conectar com o servidor", False, False)

            Catch ex As Exception
                GravaErro(minhaSESSAO, ex)

                resposta.ErroComunicacao = True
                resposta.MensagemErro = minhaSESSAO.TraduzPalavra("Houve um erro ao conectar com o servidor", False, False)

            Finally
                FecharCanalComunicacaoOnline()
            End Try
        Else
            ' InformarMensagem reads _comunicandoServidor. When it is True, driver messages go to
            ' the WCF callback of the current operation instead of the local event.
            _comunicandoServidor = ComunicarPeloServidor(dadosEquipamento)
            ' The brand text is uppercased, so the match against "DIGICON" does not depend on how
            ' RetornaMarca capitalises it.
            Select Case (listaDisponiveis.RetornaMarca(dadosEquipamento.Tipo, False, True).ToUpper)

                Case "DIGICON"
                    If dadosEquipamento.Tipo = EQUIPAMENTO_TIPO.Digicon_REP_1510_Ethernet OrElse dadosEquipamento.Tipo = EQUIPAMENTO_TIPO.Digicon_REP_1510_USB Then

                        ' The instance already held by the online link is reused when there is
                        ' one, so no second driver instance is opened for the same device.
                        If Not objMCANET_ONLINE Is Nothing Then
                            objMCANET = objMCANET_ONLINE
                        Else
                            objMCANET = New Comum.DigiconMcaNet(minhaSESSAO)
                        End If

                        resposta = objMCANET.ApagarLista(dadosEquipamento, tipo)
                        ' Only the WithEvents field is cleared, which detaches its handler. When
                        ' the online instance was reused, objMCANET_ONLINE still holds it.
                        objMCANET = Nothing

                    End If


            End Select

        End If

        ' A disabled device always ends with this error, and it replaces any result from the
        ' channel or the driver. The early return also skips the reconnect and the
        ' MarcaComunicando step.
        If dadosEquipamento.Desativado = True Then
            resposta.ErroComunicacao = True
            resposta.MensagemErro = MSG_EQUIPAMENTO_DESATIVADO
            Return resposta
        Else
            ' When the server is the caller, both the reconnect and the unmark step are skipped
            ' here.
            If comunicandoServidor = False Then

                If (dadosEquipamento.Online = True) Then
                    EnviaComandoConectar(dadosEquipamento.ID, True)
                End If

                ' Clears the communicating mark for this device. This runs whether or not the
                ' operation succeeded.
                equipamentos.MarcaComunicando(IdEquipamento, False)
            End If
            Return resposta
        End If


    End Function

    ''' <summary>
    ''' Follows the same flow as ApagarLista. Locally it calls EnviarMapaSmartCard on the Digicon
    ''' driver with the map tipo.
    ''' </summary>
    Public Function EnviarMapaCartao(IdEquipamento As Integer, tipo As Comum.DigiconMcaNet.TipoMapa, Optional comunicandoServidor As Boolean = False) As Comum.stuRESPOSTA_OFFLINE
        Dim resposta As New stuRESPOSTA_OFFLINE
        Dim equipamentos As New Equipamentos(minhaSESSAO)
        Dim dadosEquipamento As New stuEQUIPAMENTO
        Dim listaDisponiveis As New ListaEquipamentosDisponiveis(minhaSESSAO, False)

        equipamentos.LocalizarEquipamento(IdEquipamento, dadosEquipamento)

        If (dadosEquipamento.Online = True) Then
            EnviaComandoDesconectar(IdEquipamento, True)
        End If

        If ComunicarPeloServidor(dadosEquipamento) And Not comunicandoServidor Then
            Try
                _servicoOnline = AbrirCanalComunicacaoOnline()
                resposta = _servicoOnline.EnviarMapaCartao(IdEquipamento, tipo)

            Catch e As EndpointNotFoundException
                resposta.ErroComunicacao = True
                resposta.MensagemErro = minhaSESSAO.TraduzPalavra("Não foi possível conectar com o servidor", False, False)

            Catch ex As Exception
                GravaErro(minhaSESSAO, ex)

                resposta.ErroComunicacao = True
                resposta.MensagemErro = minhaSESSAO.TraduzPalavra("Houve um erro ao conectar com o servidor", False, False)

            Finally
                FecharCanalComunicacaoOnline()
            End Try
        Else

            _comunicandoServidor = ComunicarPeloServidor(dadosEquipamento)

            Select Case (listaDisponiveis.RetornaMarca(dadosEquipamento.Tipo, False, True).ToUpper)

                Case "DIGICON"
                    If dadosEquipamento.Tipo = EQUIPAMENTO_TIPO.Digicon_REP_1510_Ethernet OrElse dadosEquipamento.Tipo = EQUIPAMENTO_TIPO.Digicon_REP_1510_USB Then

                        If Not objMCANET_ONLINE Is Nothing Then
                            objMCANET = objMCANET_ONLINE
                        Else
                            objMCANET = New Comum.DigiconMcaNet(minhaSESSAO)
                        End If

                        resposta = objMCANET.EnviarMapaSmartCard(dadosEquipamento, tipo)
                        objMCANET = Nothing
                    End If


            End Select

        End If

        If dadosEquipamento.Desativado = True Then
            resposta.ErroComunicacao = True
            resposta.MensagemErro = MSG_EQUIPAMENTO_DESATIVADO
            Return resposta
        Else
            If comunicandoServidor = False Then

                If (dadosEquipamento.Online = True) Then
                    EnviaComandoConectar(dadosEquipamento.ID, True)
                End If

                equipamentos.MarcaComunicando(IdEquipamento, False)
            End If
            Return resposta
        End If


    End Function
    ''' <summary>
    ''' Decides whether a device is reached through the server. For the two Digicon_REP_1510 types
    ''' and Gerenciador_Digicon_Ethernet, the result is True when the device is online or flagged
    ''' ComunicarServidor. Failing that, it falls back to a database and service check. For example,
    ''' a USB REP that is offline and unflagged gives True only if some type 22 or 24 device is
    ''' online and the service is running. Any other type returns its ComunicarServidor flag alone.
    ''' </summary>
    Public Function ComunicarPeloServidor(dadosEquipamento As stuEQUIPAMENTO) As Boolean
        If dadosEquipamento.Tipo = EQUIPAMENTO_TIPO.Digicon_REP_1510_Ethernet OrElse dadosEquipamento.Tipo = EQUIPAMENTO_TIPO.Digicon_REP_1510_USB OrElse dadosEquipamento.Tipo = EQUIPAMENTO_TIPO.Gerenciador_Digicon_Ethernet Then

            If dadosEquipamento.Online OrElse dadosEquipamento.ComunicarServidor Then
                Return True
            End If

            ' AndAlso means ServicoRodando is consulted only when the query found at least one
            ' online row.
            Return TemDigiconOuInterlakenOnline() AndAlso Comum.modPUBLICO.ServicoRodando(minhaSESSAO)
        End If

        Return dadosEquipamento.ComunicarServidor
    End Function

    ''' <summary>
    ''' Returns True when at least one equipamentos row with tipo 22 or 24 has on_line true.
    ''' BooleanSQL supplies the literal for True in this database. An empty table gives False.
    ''' </summary>
    Public Function TemDigiconOuInterlakenOnline() As Boolean
        Dim consultas = New Consultas(minhaSESSAO)

        Dim result = consultas.RetornaTabela("select id from equipamentos where tipo in(22, 24) and on_line = " & consultas.BooleanSQL(True), 0, False)

        Return result.Rows.Count > 0
    End Function

    ''' <summary>
    ''' Uses the same routing as ApagarLista but returns nothing. There is also no closing step
    ''' here, so this method neither reconnects an online device that it disconnected nor unmarks
    ''' it.
    ''' </summary>
    Public Sub CancelarComunicacao(idEquipamento As Integer, Optional comunicandoServidor As Boolean = False)
        Dim equipamentos As New Equipamentos(minhaSESSAO)
        Dim dadosEquipamento As New stuEQUIPAMENTO
        Dim listaDisponiveis As New ListaEquipamentosDisponiveis(minhaSESSAO, False)

        equipamentos.LocalizarEquipamento(idEquipamento, dadosEquipamento)

        If (dadosEquipamento.Online = True) Then
            EnviaComandoDesconectar(idEquipamento, True)
        End If

        If ComunicarPeloServidor(dadosEquipamento) And Not comunicandoServidor Then
            Try
                _servicoOnline = AbrirCanalComunicacaoOnline()
                _servicoOnline.CancelarComunicacaoOffline(idEquipamento)

            Catch e As EndpointNotFoundException
            Catch ex As Exception
                ' Only exceptions other than EndpointNotFoundException reach the error log. The
                ' caller gets no result either way.
                GravaErro(minhaSESSAO, ex)
            Finally
                FecharCanalComunicacaoOnline()
            End Try
        Else
            _comunicandoServidor = ComunicarPeloServidor(dadosEquipamento)
            Select Case (listaDisponiveis.RetornaMarca(dadosEquipamento.Tipo, False, True).ToUpper)
                Case "DIGICON"
                    If dadosEquipamento.Tipo = EQUIPAMENTO_TIPO.Digicon_REP_1510_Ethernet OrElse dadosEquipamento.Tipo = EQUIPAMENTO_TIPO.Digicon_REP_1510_USB Then
                        ' When there is no online instance, an objMCANET already assigned is kept
                        ' rather than replaced. The field is not cleared after the call, so the
                        ' driver stays assigned.
                        If Not objMCANET_ONLINE Is Nothing Then
                            objMCANET = objMCANET_ONLINE
                        ElseIf objMCANET Is Nothing Then
                            objMCANET = New Comum.DigiconMcaNet(minhaSESSAO)
                        End If

                        objMCANET.CancelarComunicacaoOffline(dadosEquipamento)
                    End If

            End Select
        End If
    End Sub

    ''' <summary>
    ''' Prefers the online BioLiteNet instance and pauses its online communication before offline
    ''' work. A new instance is created only when the field is still Nothing, so an instance left
    ''' from an earlier call is reused. Callers resume the link with ContinuarComunicacaoOnline when
    ''' an online instance exists.
    ''' </summary>
    Private Sub CriarInstanciaBioliteNet()
        If Not objBioliteNet_ONLINE Is Nothing Then
            objBIONETLITE = objBioliteNet_ONLINE
            objBIONETLITE.PausarComunicacaoOnline()
        End If

        If objBIONETLITE Is Nothing Then
            objBIONETLITE = New Comum.BioLiteNet(minhaSESSAO)
        End If
    End Sub

    ''' <summary>
    ''' Uses the same rule as CriarInstanciaBioliteNet for the ZigLock driver.
    ''' </summary>
    Private Sub CriarInstanciaZigLock()
        If Not objZigLock_ONLINE Is Nothing Then
            objZIGLOCK = objZigLock_ONLINE
            objZIGLOCK.PausarComunicacaoOnline()
        End If

        If objZIGLOCK Is Nothing Then
            objZIGLOCK = New Comum.ZigLock(minhaSESSAO)
        End If
    End Sub

    ''' <summary>
    ''' Uses the same rule for the InBio driver. ReceberStatusEquipamento resumes the link only when
    ''' objInbio_ONLINE exists.
    ''' </summary>
    Private Sub CriarInstanciaZKInbio()
        If Not objInbio_ONLINE Is Nothing Then
            objINBIO = objInbio_ONLINE
            objINBIO.PausarComunicacaoOnline()
        End If

        If objINBIO Is Nothing Then
            objINBIO = New Comum.ZkInBio(minhaSESSAO)
        End If
    End Sub

    ''' <summary>
    ''' Before the online instance is paused, it is also flagged ComunicarPeloServidor = True.
    ''' </summary>
    Private Sub CriarInstanciaDimepMadisBioIp()
        If Not objDimepMadisBioIp_ONLINE Is Nothing Then
            objDimepMadisBioIp = objDimepMadisBioIp_ONLINE
            objDimepMadisBioIp.ComunicarPeloServidor = True
            objDimepMadisBioIp.PausarComunicacaoOnline()
        End If

        If objDimepMadisBioIp Is Nothing Then
            objDimepMadisBioIp = New Comum.DimepMadisBioIp(minhaSESSAO)
        End If
    End Sub

    ''' <summary>
    ''' The Control iD manager is reused or created without pausing and without any Iniciar call.
    ''' </summary>
    Private Sub CriarInstanciaGerenciadorControliD()
        If Not objGERENCIADOR_CONTROL_ID_ONLINE Is Nothing Then
            objGERENCIADOR_CONTROL_ID = objGERENCIADOR_CONTROL_ID_ONLINE
        End If

        If objGERENCIADOR_CONTROL_ID Is Nothing Then
            objGERENCIADOR_CONTROL_ID = New Comum.GerenciadorControliD(minhaSESSAO)
        End If
    End Sub

    ''' <summary>
    ''' A newly created Inners manager is started with Iniciar. A reused online instance is not
    ''' started again.
    ''' </summary>
    Private Sub CriarInstanciaGerenciadorInners()
        If Not objGERENCIADOR_INNERS_ONLINE Is Nothing Then
            objGERENCIADOR_INNERS = objGERENCIADOR_INNERS_ONLINE
        End If

        If objGERENCIADOR_INNERS Is Nothing Then
            objGERENCIADOR_INNERS = New Comum.GerenciadorInners(minhaSESSAO)
            objGERENCIADOR_INNERS.Iniciar()
        End If
    End Sub

    ''' <summary>
    ''' Parar is called only when there is no online instance, which means the field holds one
    ''' created by CriarInstanciaGerenciadorInners. The online manager keeps running and only the
    ''' field is cleared. This must follow the create call, because Parar is called on the field
    ''' itself.
    ''' </summary>
    Private Sub DescartarInstanciaGerenciadorInners()
        If objGERENCIADOR_INNERS_ONLINE Is Nothing Then
            objGERENCIADOR_INNERS.Parar()
        End If

        objGERENCIADOR_INNERS = Nothing
    End Sub

    ''' <summary>
    ''' Works like the Inners pair. ReceberStatusEquipamento wraps every ZK push status read between
    ''' this method and DescartarInstanciaGerenciadorZKPush.
    ''' </summary>
    Private Sub CriarInstanciaGerenciadorZKPush()
        If Not objGERENCIADOR_ZKPUSH_ONLINE Is Nothing Then
            objGERENCIADOR_ZKPUSH = objGERENCIADOR_ZKPUSH_ONLINE
        End If

        If objGERENCIADOR_ZKPUSH Is Nothing Then
            objGERENCIADOR_ZKPUSH = New Comum.GerenciadorZKPush(minhaSESSAO)
            objGERENCIADOR_ZKPUSH.Iniciar()
        End If
    End Sub

    ''' <summary>
    ''' Stops only a manager created locally. The shared online manager is left running.
    ''' </summary>
    Private Sub DescartarInstanciaGerenciadorZKPush()
        If objGERENCIADOR_ZKPUSH_ONLINE Is Nothing Then
            objGERENCIADOR_ZKPUSH.Parar()
        End If

        objGERENCIADOR_ZKPUSH = Nothing
    End Sub

    Public Function AbrirCanalComunicacaoOnline(Optional ByVal maxBufferSize As Integer = 0, Optional ByVal timeout As TimeSpan? = Nothing) As Comum.IWCFServicoOnline

        Dim binding = New NetTcpBinding()
        binding.Security.Mode = SecurityMode.None

        If (Not timeout.HasValue) Then
            binding.OpenTimeout = New TimeSpan(0, 0, 3) ' Três segundos
            ' Sem limite: TimeSpan.MaxValue o Mono recusa no socket; este é o maior prazo que ele aceita.
            binding.SendTimeout = TimeSpan.FromMilliseconds(Integer.MaxValue)
            binding.ReceiveTimeout = TimeSpan.MaxValue
        Else
            binding.OpenTimeout = timeout.Value
            binding.SendTimeout = timeout.Value
            binding.ReceiveTimeout = timeout.Value
        End If

        If (maxBufferSize > 0) Then
            binding.MaxBufferSize = maxBufferSize
        End If

        ' Sem o TransactionFlowBindingElement, que no Mono deixa uma transação aberta no thread que abre o canal.
        Dim canal As New Channels.CustomBinding(binding)
        canal.Elements.Remove(Of Channels.TransactionFlowBindingElement)()
        ' ComunicacaoCallback(Me) receives server pushes for this instance. Each call overwrites
        ' _canalFactory, so every open must be paired with FecharCanalComunicacaoOnline, as each
        ' caller here does in its Finally.
        _canalFactory = New DuplexChannelFactory(Of Comum.IWCFServicoOnline)(New ComunicacaoCallback(Me), canal, "net.tcp://" & ip_servidor & ":" & porta)
        Try
            Return _canalFactory.CreateChannel()
        Catch ex As Net.Sockets.SocketException
            ' O Mono já conecta ao criar o canal e devolve a recusa como SocketException.
            Throw New EndpointNotFoundException(ex.Message, ex)
        End Try
    End Function


    ''' <summary>
    ''' Does nothing when no factory was ever created. Close is tried first for an orderly shutdown,
    ''' and Abort runs if Close throws. The field is not cleared afterwards.
    ''' </summary>
    Public Sub FecharCanalComunicacaoOnline()
        If _canalFactory Is Nothing Then Exit Sub
        Try
            _canalFactory.Close()

        Catch ex As Exception
            _canalFactory.Abort()

        End Try

    End Sub

    ''' <summary>
    ''' Returns True only while the factory is in the Opened state. Created, Closing, Closed and
    ''' Faulted all give False.
    ''' </summary>
    Public Function VerificarClienteConectado() As Boolean
        If _canalFactory.State = CommunicationState.Opened Then
            Return True
        End If

        Return False
    End Function


    ''' <summary>
    ''' ComunicacaoCallback calls this method, so text pushed from the server arrives as a local
    ''' MensagemEquipamento event.
    ''' </summary>
    Public Sub Mensagem(ByVal texto As String)
        RaiseEvent MensagemEquipamento(texto)
    End Sub

    ''' <summary>
    ''' When this instance is not acting for the server, the message is raised locally. Otherwise it
    ''' is relayed to the callback channel of the WCF operation being served. Outside a service
    ''' operation, OperationContext.Current is Nothing and the message is dropped.
    ''' </summary>
    Public Sub InformarMensagem(mensagem As String)
        If Not _comunicandoServidor Then
            RaiseEvent MensagemEquipamento(mensagem)
        Else
            Dim clienteCanal = OperationContext.Current

            If clienteCanal IsNot Nothing Then
                clienteCanal.GetCallbackChannel(Of Global.Galnelia.Comum.IComunicacaoCallback).Mensagem(mensagem)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Checks fresh instances in a fixed order, HenryPrimmeAcesso first and then ControliD. It
    ''' returns the first one whose EhComunicacaoUsb is True for the id, or Nothing when neither
    ''' matches.
    ''' </summary>
    Public Function BuscarInstanciaComunicacaoUsb(equipamentoId As Integer) As IEquipamentoComunicacaoUsb
        Dim instancias() As IEquipamentoComunicacaoUsb = {New HenryPrimmeAcesso(minhaSESSAO),
                                                          New ControliD(minhaSESSAO)}

        For Each instancia In instancias
            If (instancia.EhComunicacaoUsb(equipamentoId)) Then
                Return instancia
            End If
        Next

        Return Nothing
    End Function

    ''' <summary>
    ''' Stores each fingerprint in list order through IncluirDigital, always passing 0 as the second
    ''' argument. An empty list writes nothing.
    ''' </summary>
    Public Sub ReceberDigitais(ByVal digitais As List(Of Comum.PessoasDigitais.stuDIGITAL))
        ' Recebe as digitais do aparelho remoto e grava no banco na própria estação
        Dim pes As New PessoasDigitais(minhaSESSAO)

        digitais.ForEach(Sub(i) pes.IncluirDigital(i, 0))
    End Sub

#Region "Eventos recebidos dos objetos online"

    ''' <summary>
    ''' Every driver's Mensagem event is funnelled through InformarMensagem, so all brands follow
    ''' the same local-or-server routing. A Handles clause is bound only while its WithEvents field
    ''' holds an instance.
    ''' </summary>
    Private Sub objHENRY7x_Mensagem(Texto As String) Handles objHENRY7x.Mensagem
        InformarMensagem(Texto)
    End Sub

    Private Sub objPROVEU_Mensagem(Texto As String) Handles objPROVEU.Mensagem
        InformarMensagem(Texto)
    End Sub

    Private Sub objTRIXZK_Mensagem(Texto As String) Handles objTRIXZK.Mensagem
        InformarMensagem(Texto)
    End Sub

    Private Sub objCONTROLID_Mensagem(Texto As String) Handles objCONTROLID.Mensagem
        InformarMensagem(Texto)
    End Sub

    Private Sub objBIOMTECH_Mensagem(texto As String) Handles objBIOMTECH.Mensagem
        InformarMensagem(texto)
    End Sub

    Private Sub objANVIZ_Mensagem(Texto As String) Handles objANVIZ.Mensagem
        InformarMensagem(Texto)
    End Sub

    Private Sub objCqsTCA_Mensagem(texto As String) Handles objCQSTCA.Mensagem
        InformarMensagem(texto)
    End Sub
    Private Sub objMADIS_Mensagem(texto As String) Handles objMADIS.Mensagem
        InformarMensagem(texto)
    End Sub

    Private Sub objSF_Mensagem(Texto As String) Handles objSF.Mensagem
        InformarMensagem(Texto)
    End Sub

    Private Sub objSECMCANET_Mensagem(Texto As String) Handles objSECMCANET.Mensagem
        InformarMensagem(Texto)
    End Sub

    Private Sub objHENRY6x_Mensagem(Texto As String) Handles objHENRY6x.Mensagem
        InformarMensagem(Texto)
    End Sub

    Private Sub objGERENCIADOR_INNER_Mensagem(texto As String) Handles objGERENCIADOR_INNERS.Mensagem
        InformarMensagem(texto)
    End Sub

    Private Sub objAC_Mensagem(Texto As String) Handles objAC.Mensagem
        InformarMensagem(Texto)
    End Sub

    Private Sub objPRIMME_Mensagem(Texto As String) Handles objPRIMME.Mensagem
        InformarMensagem(Texto)
    End Sub

    Private Sub objIHM_Mensagem(mensagem As String) Handles objIHM.Mensagem
        InformarMensagem(mensagem)
    End Sub

    Private Sub objTRIX_Mensagem(Texto As String) Handles objTRIX.Mensagem
        InformarMensagem(Texto)
    End Sub

    Private Sub objMCANET_Mensagem(Texto As String) Handles objMCANET.Mensagem
        InformarMensagem(Texto)
    End Sub

    Private Sub objVETRONIC_Mensagem(Texto As String) Handles objVETRONIC.Mensagem
        InformarMensagem(Texto)
    End Sub

    Private Sub objDIMEP_Mensagem(texto As String) Handles objDimepMadisBioIp.Mensagem
        InformarMensagem(texto)
    End Sub

    Private Sub objGERENCIADOR_CONTROL_ID_Mensagem(texto As String) Handles objGERENCIADOR_CONTROL_ID.Mensagem
        InformarMensagem(texto)
    End Sub

    Private Sub objPRISMA_Mensagem(texto As String) Handles objPRISMA.Mensagem
        InformarMensagem(texto)
    End Sub

    Private Sub objIDDATA_Mensagem(texto As String) Handles objIDDATA.Mensagem
        InformarMensagem(texto)
    End Sub

    Private Sub objINBIO_Mensagem(Texto As String) Handles objINBIO.Mensagem
        InformarMensagem(Texto)
    End Sub

    Private Sub objBIONETLITE_Mensagem(Texto As String) Handles objBIONETLITE.Mensagem
        InformarMensagem(Texto)
    End Sub

    Private Sub objNEOKOROS_Mensagem(mensagem As String) Handles objNEOKOROS.Mensagem
        InformarMensagem(mensagem)
    End Sub

    ''' <summary>
    ''' ComunicacaoCallback.ProcessoMensagemPopup calls this method, turning a popup pushed by the
    ''' server into the local ProcessoMensagemPopup event.
    ''' </summary>
    Public Sub ProcessoExecucaoMensagemPopup(texto As String)
        RaiseEvent ProcessoMensagemPopup(texto)
    End Sub

    Private Sub objZIGLOCK_Mensagem(Texto As String) Handles objZIGLOCK.Mensagem
        InformarMensagem(Texto)
    End Sub

    Private Sub objAxis1001_Mensagem(texto As String) Handles objAxis1001.Mensagem
        InformarMensagem(texto)
    End Sub

    Private Sub objGERENCIADOR_ZKPUSH_Mensagem(texto As String) Handles objGERENCIADOR_ZKPUSH.Mensagem
        InformarMensagem(texto)
    End Sub

#End Region


#Region "IDisposable Support"

    ' IDisposable
    Protected Overridable Sub Dispose(disposing As Boolean)
        ' Only the first call clears the fields. objHENRY7x is the only driver disposed. The
        ' online references and all other drivers are just set to Nothing, and the disposing
        ' argument is not consulted.
        If Not Me.disposedValue Then
            objHENRY7X_ONLINE = Nothing
            objPROVEU_ONLINE = Nothing

            objCQSTCA_ONLINE = Nothing
            objVETRONIC_ONLINE = Nothing
            objPRIMME_ONLINE = Nothing
            objINTERLAKEN_ONLINE = Nothing
            objNEOKOROS_ONLINE = Nothing
            objZigLock_ONLINE = Nothing
            objBioliteNet_ONLINE = Nothing
            objDimepMadisBioIp_ONLINE = Nothing
            objInbio_ONLINE = Nothing
            objGERENCIADOR_INNERS_ONLINE = Nothing
            objGERENCIADOR_CONTROL_ID_ONLINE = Nothing
            objGERENCIADOR_ZKPUSH_ONLINE = Nothing

            If Not IsNothing(objHENRY7x) Then
                objHENRY7x.Dispose()

            End If

            objSECMCANET = Nothing
            objIHM = Nothing
            objSF = Nothing
            objTRIX = Nothing
            objIR = Nothing
            objMAXTEL = Nothing
            objHENRY6x = Nothing
            objAC = Nothing
            objPRIMME = Nothing
            objPROVEU = Nothing
            objANVIZ = Nothing
            objTRIXZK = Nothing
            objCONTROLID = Nothing
            objCQSTCA = Nothing
            objMCANET = Nothing
            objVETRONIC = Nothing
            objPRISMA = Nothing
            objIDDATA = Nothing
            objINBIO = Nothing
            objNEOKOROS = Nothing
            objBIONETLITE = Nothing
            objZIGLOCK = Nothing
            objAxis1001 = Nothing
            objDimepMadisBioIp = Nothing

            objGERENCIADOR_INNERS = Nothing
            objGERENCIADOR_CONTROL_ID = Nothing
            objGERENCIADOR_ZKPUSH = Nothing
        End If
        Me.disposedValue = True
    End Sub

    ' This code added by Visual Basic to correctly implement the disposable pattern.
    Public Sub Dispose() Implements IDisposable.Dispose
        ' Do not change this code.  Put cleanup code in Dispose(disposing As Boolean) above.
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub
#End Region

    ''' <summary>
    ''' This callback object is handed to the DuplexChannelFactory in AbrirCanalComunicacaoOnline.
    ''' It keeps the owning ComunicacaoOffline and forwards server messages and popups to it.
    ''' </summary>
    Public Class ComunicacaoCallback
        Implements IComunicacaoCallback

        ''' <summary>
        ''' This is the instance that created the channel, and every forwarded call lands on it.
        ''' </summary>
        Private _comunicacaoOffline As Global.Galnelia.Estacionamento.ComunicacaoOffline

        Public Sub New(ByVal comunicacaoOffline As Global.Galnelia.Estacionamento.ComunicacaoOffline)
            _comunicacaoOffline = comunicacaoOffline
        End Sub

        Public Sub Mensagem(mensagem As String) Implements IComunicacaoCallback.Mensagem
            _comunicacaoOffline.Mensagem(mensagem)
        End Sub

        ''' <summary>
        ''' Remote-execution notifications are accepted and ignored here.
        ''' ProcessoExecucaoRemotoSistemaPrincipal below does the same.
        ''' </summary>
        Public Sub ProcessoExecucaoRemotoRecepcao(processoRemoto As ExecucaoProgramaRemoto) Implements IComunicacaoCallback.ProcessoExecucaoRemotoRecepcao

        End Sub

        Public Sub ProcessoExecucaoRemotoSistemaPrincipal(processoRemoto As ExecucaoProgramaRemoto) Implements IComunicacaoCallback.ProcessoExecucaoRemotoSistemaPrincipal
        End Sub

        Public Sub ProcessoMensagemPopup(mensagem As String) Implements IComunicacaoCallback.ProcessoMensagemPopup
            _comunicacaoOffline.ProcessoExecucaoMensagemPopup(mensagem)
        End Sub
    End Class

End Class
