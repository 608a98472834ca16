' Collects the stored offline records of one piece of equipment and returns the result as a
' stuRESPOSTA_OFFLINE. After loading the equipment record and refusing deactivated equipment, the
' caller marks it as communicating and drops its online connection. It then either forwards the
' request to the remote service over a WCF channel, or picks a brand-specific driver by brand and
' type. In the driver case it reads the driver's offline list, hands it to
' ProcessaRegistrosOffline together with the rejects table, and then clears the list. On the way
' out, and also before rethrowing any exception from the local branch, it reconnects online and
' clears the communicating mark. Several driver fields are shared with the online side: when an
' object ending in _ONLINE exists, that live instance is reused or resumed instead of a new one
' being created.
Imports System.ServiceModel
Imports Galnelia.Comum

Partial Public Class ComunicacaoOffline
    Implements IDisposable

#Region "Classes globais"

#End Region

#Region "Funções de tradução"
#End Region

#Region "Funções de comunicação"

    ''' <summary>
    ''' ComunicandoServidor = True means this call is already running on the server side, so the
    ''' communicating mark, the online disconnect/reconnect and the remote delegation are all
    ''' skipped. dtREJEITADOS is ByRef, so a table created here reaches the caller.
    ''' ViaAgendamentoComunicacao is only used by the "MODELO" brand.
    ''' </summary>
    Public Function RecebeRegistros(ByVal IDEquipamento As Integer, Optional ByRef dtREJEITADOS As DataTableRejeitados = Nothing, Optional ByVal ComunicandoServidor As Boolean = False, Optional ByVal ViaAgendamentoComunicacao As Boolean = False) As stuRESPOSTA_OFFLINE
        Dim RESPOSTA As New stuRESPOSTA_OFFLINE
        Dim odbEQUIPAMENTOS As New Equipamentos(minhaSESSAO)
        Dim stuEQUIPAMENTO As New Equipamentos.stuEQUIPAMENTO
        'Variável para recuperar a Marca do equipamento
        Dim odbMarcasDisponiveis As New ListaEquipamentosDisponiveis(minhaSESSAO)

        ' Guarantees that every ProcessaRegistrosOffline call and the remote service receive a
        ' table, and that the caller can read the rejected records afterwards even when it passed
        ' none.
        If dtREJEITADOS Is Nothing Then
            dtREJEITADOS = New DataTableRejeitados(minhaSESSAO)
        End If

        ' Fills stuEQUIPAMENTO, which drives every later decision: Desativado, Online, Tipo,
        ' VersaoEpron, Codigo and ID.
        odbEQUIPAMENTOS.LocalizarEquipamento(IDEquipamento, stuEQUIPAMENTO)

        ' Checked before the communicating mark is set, so returning here leaves nothing to undo.
        If stuEQUIPAMENTO.Desativado Then
            RESPOSTA.ErroComunicacao = True
            RESPOSTA.MensagemErro = MSG_EQUIPAMENTO_DESATIVADO

            RecebeRegistros = RESPOSTA

            Exit Function
        End If

        If Not ComunicandoServidor Then

            ' A False return means the mark could not be taken, and the call ends with
            ' MSG_JA_COMUNICANDO. The online connection is not touched, and the mark is not
            ' cleared, since this call never set it.
            If odbEQUIPAMENTOS.MarcaComunicando(IDEquipamento, True) = False Then
                RESPOSTA.ErroComunicacao = True
                RESPOSTA.MensagemErro = MSG_JA_COMUNICANDO

                RecebeRegistros = RESPOSTA

                Exit Function
            End If

            'Foi necessário fechar temporariamente toda comunicação Online (on-line) para que o equipamento não possa receber novas informações
            '1° caso: Foi apagado o limite de cartões do colaborador quando o acesso é imediato
            '2° caso: Foram excluídos o ID dos cartões do equipamento quando o acesso é OFF-LINE
            If stuEQUIPAMENTO.Online Then
                ' The online link is closed so the equipment cannot take new data while offline
                ' records are read. It is reopened by EnviaComandoConectar both at the end and in
                ' the Catch block.
                Me.EnviaComandoDesconectar(IDEquipamento, True)
            End If

        End If
        'O Online não pode ser processado no servidor

        If ComunicarPeloServidor(stuEQUIPAMENTO) And Not ComunicandoServidor Then
            ' Taken only when the equipment is routed through the server and this call is not
            ' itself the server-side one. RESPOSTA is replaced by the service's answer, and the
            ' service receives the same rejects table.
            Try
                _servicoOnline = AbrirCanalComunicacaoOnline()

                RESPOSTA = _servicoOnline.RecebeRegistros(IDEquipamento, dtREJEITADOS)
            Catch ex As EndpointNotFoundException
                ' An unreachable endpoint only yields a translated message and is not logged.
                ' Neither exception is rethrown, so execution continues to the reconnect and
                ' unmark steps below.
                RESPOSTA.ErroComunicacao = True
                RESPOSTA.MensagemErro = minhaSESSAO.TraduzPalavra("Não foi possível conectar com o servidor")
            Catch ex As Exception
                ' Any other failure is logged through GravaErro before the generic translated
                ' message is set.
                GravaErro(minhaSESSAO, ex)

                RESPOSTA.ErroComunicacao = True
                RESPOSTA.MensagemErro = minhaSESSAO.TraduzPalavra("Houve um erro ao conectar com o servidor")
            Finally
                ' The channel is closed whether the remote call succeeded or failed.
                FecharCanalComunicacaoOnline()
            End Try
        Else
            ' In this branch the value is True only when the equipment is server-routed and
            ' ComunicandoServidor is True, i.e. the call is running on the server for that
            ' equipment. A locally handled equipment gives False.
            _comunicandoServidor = ComunicarPeloServidor(stuEQUIPAMENTO)
            Try
            ' The brand text is uppercased and compared with uppercase literals. A brand with no
            ' matching Case leaves RESPOSTA as the fresh structure created at the start, with no
            ' error flag set.
            Select Case odbMarcasDisponiveis.RetornaMarca(stuEQUIPAMENTO.Tipo).ToUpper
                Case "HENRY"
                    ' Henry equipment is split first by Tipo (FR Prox SW, Primme) and then by
                    ' VersaoEpron. Everything else falls to the Henry7x driver.
                    If stuEQUIPAMENTO.Tipo = TipoEquipamento.Henry_FR_Prox_SW Then

                        objSF = New HenrySF(minhaSESSAO)


                        RESPOSTA = objSF.RecebeRegistrosOffline(stuEQUIPAMENTO)
                        ' Here the driver's own RegistrosProcessados decides whether there is
                        ' anything to process. The list is cleared only after it has been
                        ' processed, so a failure inside processing leaves it intact.
                        If RESPOSTA.RegistrosProcessados > 0 Then
                            Me.ProcessaRegistrosOffline(objSF.RetornaListaDadosOffline, dtREJEITADOS)
                            objSF.ApagaListaDadosOffline()
                        End If

                        ' This driver is created per call and released. The Primme and Henry7x
                        ' objects, by contrast, stay in their fields.
                        objSF = Nothing
                    ElseIf stuEQUIPAMENTO.Tipo = TipoEquipamento.Primme Then 'Henry Primme Acesso
                        'Vamos coletar os registros offline apenas do Henry Primme Acesso
                        Me.CriarInstanciaHenryPrimme()

                        ' objPRIMME is expected to be set by CriarInstanciaHenryPrimme, which this
                        ' branch calls just before.
                        RESPOSTA = objPRIMME.RecebeRegistrosOffline(stuEQUIPAMENTO)

                        If RESPOSTA.RegistrosProcessados > 0 Then
                            Me.ProcessaRegistrosOffline(objPRIMME.RetornaListaDadosOffline, dtREJEITADOS)

                            objPRIMME.ApagaListaDadosOffline()
                        End If

                        ' If an online Primme session exists, it is resumed after the offline read
                        ' instead of waiting for the general reconnect.
                        If objPRIMME_ONLINE IsNot Nothing Then
                            objPRIMME.ContinuarComunicacaoOnline()
                        End If
                    ElseIf stuEQUIPAMENTO.VersaoEpron = 6 Then ' Most = 5, 6 indica Remote Plus
                        ' Remote Plus (VersaoEpron 6) gets a fresh Henry6x driver for each call.
                        objHENRY6x = New Henry6x(minhaSESSAO)

                        RESPOSTA = objHENRY6x.RecebeRegistrosOffline(stuEQUIPAMENTO)
                        If RESPOSTA.RegistrosProcessados > 0 Then
                            Me.ProcessaRegistrosOffline(objHENRY6x.RetornaListaDadosOffline, dtREJEITADOS)
                            objHENRY6x.ApagaListaDadosOffline()
                        End If

                        objHENRY6x = Nothing
                    Else
                        'Encerrar a conexão Online para coletar registros offline
                        '---------------------------------
                        If objHENRY7X_ONLINE IsNot Nothing Then
                            ' The live online instance is reused, and its ComunicandoServidor flag
                            ' is set to True. That flag is then passed into RecebeRegistrosOffline
                            ' below.
                            objHENRY7x = objHENRY7X_ONLINE
                            objHENRY7x.ComunicandoServidor = True
                        End If

                        'Coleta de registros off-line
                        If objHENRY7x Is Nothing Then
                            ' objHENRY7x is not reset after use, so a later call reuses the same
                            ' instance rather than creating another.
                            objHENRY7x = New Henry7x(minhaSESSAO)
                        End If

                        RESPOSTA = objHENRY7x.RecebeRegistrosOffline(stuEQUIPAMENTO, objHENRY7x.ComunicandoServidor)
                        ' The driver's count is overwritten with the actual list size. For
                        ' example, a list of 12 records gives RegistrosProcessados = 12, whatever
                        ' the driver reported.
                        RESPOSTA.RegistrosProcessados = objHENRY7x.RetornaListaDadosOffline.Count

                        If RESPOSTA.RegistrosProcessados > 0 Then
                            Me.ProcessaRegistrosOffline(objHENRY7x.RetornaListaDadosOffline, dtREJEITADOS)
                            objHENRY7x.ApagaListaDadosOffline()
                        End If

                    End If
                Case "TOPDATA"
                    ' The Inners manager is created for this call and discarded at the end of the
                    ' Case.
                    Me.CriarInstanciaGerenciadorInners()

                    RESPOSTA = objGERENCIADOR_INNERS.ReceberRegistrosOffline(stuEQUIPAMENTO)

                    ' The manager keys its offline lists by the numeric value of Codigo, not by
                    ' the equipment ID.
                    Dim IDEquipamentoInners As Integer = CInt(stuEQUIPAMENTO.Codigo)

                    Dim lstDadosOFFLINE As List(Of stuDADOSOFFLINE) = objGERENCIADOR_INNERS.RetornaListaDadosOffline(IDEquipamentoInners)
                    ' RegistrosProcessados comes from the list size. An empty list skips both
                    ' processing and clearing.
                    RESPOSTA.RegistrosProcessados = lstDadosOFFLINE.Count

                    If RESPOSTA.RegistrosProcessados > 0 Then
                        Me.ProcessaRegistrosOffline(lstDadosOFFLINE, dtREJEITADOS)
                        objGERENCIADOR_INNERS.ApagaListaDadosOffline(IDEquipamentoInners)
                    End If

                    Me.DescartarInstanciaGerenciadorInners()

                Case "TECNIBRA"
                    ' The equipment data must be passed in before Conectar. The driver then
                    ' returns a Boolean rather than a response structure.
                    objIHM = New TecnibraTCAIHM(minhaSESSAO)
                    objIHM.InformaEquipamento(stuEQUIPAMENTO)
                    objIHM.Conectar()

                    If objIHM.RecebeRegistrosOffline = False Then
                        RESPOSTA.ErroComunicacao = True
                        RESPOSTA.MensagemErro = minhaSESSAO.TraduzPalavra("Não foi possível conectar com o equipamento")

                    End If

                    If RESPOSTA.ErroComunicacao = False Then
                        RaiseEvent MensagemEquipamento(minhaSESSAO.TraduzPalavra("Coletando") + " " + objIHM.RetornaListaDadosOffline.Count.ToString + " " + minhaSESSAO.TraduzPalavra("registros").ToLower)
                        RESPOSTA.RegistrosProcessados = objIHM.RetornaListaDadosOffline.Count
                        ProcessaRegistrosOffline(objIHM.RetornaListaDadosOffline, dtREJEITADOS)
                        objIHM.ApagaListaDadosOffline()
                    End If

                    ' Disconnects on both success and failure of the read, as long as no exception
                    ' occurs.
                    objIHM.Desconectar()
                    objIHM = Nothing

                Case "MODELO"
                    ' The "MODELO" brand builds the whole response itself, including processing
                    ' into the rejects table.
                    RESPOSTA = RecebeDadosCadModelos(stuEQUIPAMENTO, dtREJEITADOS, ViaAgendamentoComunicacao)

                Case "TRIX"
                    ' The Trix brand has three handled types. Neokoros is answered with an
                    ' unsupported-communication error, and any other type keeps the default
                    ' response.
                    If stuEQUIPAMENTO.Tipo = TipoEquipamento.Trix Then
                        objTRIX = New TrixXTM(minhaSESSAO)

                        RESPOSTA = objTRIX.RecebeRegistrosOffline(stuEQUIPAMENTO)
                        If Not RESPOSTA.ErroComunicacao Then
                            RESPOSTA.RegistrosProcessados = objTRIX.RetornaListaDadosOffline.Count
                            ProcessaRegistrosOffline(objTRIX.RetornaListaDadosOffline, dtREJEITADOS)
                            objTRIX.ApagaListaDadosOffline()
                        End If
                    ElseIf stuEQUIPAMENTO.Tipo = TipoEquipamento.TrixIpClass Then
                        objTRIXZK = New TrixZK(minhaSESSAO)

                        RESPOSTA = objTRIXZK.RecebeRegistrosOffline(stuEQUIPAMENTO)

                        If Not RESPOSTA.ErroComunicacao Then
                            RESPOSTA.RegistrosProcessados = objTRIXZK.RetornaListaDadosOffline.Count
                            ProcessaRegistrosOffline(objTRIXZK.RetornaListaDadosOffline, dtREJEITADOS)
                            objTRIXZK.ApagaListaDadosOffline()
                        End If
                    ElseIf stuEQUIPAMENTO.Tipo = TipoEquipamento.Neokoros Then
                        RESPOSTA.ErroComunicacao = True
                        RESPOSTA.MensagemErro = minhaSESSAO.TraduzPalavra("Equipamento não suporta este tipo de comunicação")
                    End If
                Case "CONTROL ID"
                    If stuEQUIPAMENTO.Tipo = TipoEquipamento.ControliDElitec Then
                        ' ControliDElitec uses the same TrixZK driver class as Trix IP Class,
                        ' stored in its own field.
                        objCONTROLID = New TrixZK(minhaSESSAO)

                        RESPOSTA = objCONTROLID.RecebeRegistrosOffline(stuEQUIPAMENTO)

                        If Not RESPOSTA.ErroComunicacao Then
                            RESPOSTA.RegistrosProcessados = objCONTROLID.RetornaListaDadosOffline.Count
                            ProcessaRegistrosOffline(objCONTROLID.RetornaListaDadosOffline, dtREJEITADOS)
                            objCONTROLID.ApagaListaDadosOffline()
                        End If

                    ElseIf stuEQUIPAMENTO.Tipo = TipoEquipamento.GerenciadorControliD OrElse stuEQUIPAMENTO.Tipo = TipoEquipamento.ControliDiDFlex OrElse stuEQUIPAMENTO.Tipo = TipoEquipamento.ControliDiDBlock Then

                        ' The Control iD manager covers three types, and its offline list is keyed
                        ' by stuEQUIPAMENTO.ID. The manager is not discarded in this branch.
                        Me.CriarInstanciaGerenciadorControliD()

                        RESPOSTA = objGERENCIADOR_CONTROL_ID.ReceberRegistrosOffline(stuEQUIPAMENTO)

                        Dim lstDados As List(Of stuDADOSOFFLINE) = objGERENCIADOR_CONTROL_ID.RetornarListaDadosOffline(stuEQUIPAMENTO.ID)
                        RESPOSTA.RegistrosProcessados = lstDados.Count

                        If RESPOSTA.RegistrosProcessados > 0 Then
                            Me.ProcessaRegistrosOffline(lstDados, dtREJEITADOS)
                            objGERENCIADOR_CONTROL_ID.ApagarListaDadosOffline(stuEQUIPAMENTO.ID)
                        End If
                    End If
                ' Uppercasing the literal keeps it comparable with the uppercased brand from
                ' RetornaMarca.
                Case "IR/Schlage".ToUpper
                    objIR = New IRHandKey(minhaSESSAO)

                    ' RegistrosProcessados is whatever the driver returned. It is not recomputed
                    ' from the list here.
                    RESPOSTA = objIR.RecebeRegistrosOffline(stuEQUIPAMENTO)
                    If Not RESPOSTA.ErroComunicacao Then
                        ProcessaRegistrosOffline(objIR.RetornaListaDadosOffline, dtREJEITADOS)
                        objIR.ApagaListaDadosOffline()
                    End If

                    ' The IR driver is disposed before the reference is dropped.
                    objIR.Dispose()
                    objIR = Nothing
                Case "MAXTEL"
                    ' A fresh driver is created per call and released afterwards. On error the
                    ' list is neither processed nor cleared.
                    objMAXTEL = New MaxtelUTRM(minhaSESSAO)

                    RESPOSTA = objMAXTEL.RecebeRegistrosOffline(stuEQUIPAMENTO)
                    If Not RESPOSTA.ErroComunicacao Then
                        RESPOSTA.RegistrosProcessados = objMAXTEL.RetornaListaDadosOffline.Count
                        ProcessaRegistrosOffline(objMAXTEL.RetornaListaDadosOffline, dtREJEITADOS)
                        objMAXTEL.ApagaListaDadosOffline()
                    End If

                    objMAXTEL = Nothing
                Case "DIGICON"
                    If stuEQUIPAMENTO.Tipo = TipoEquipamento.SecMCANet Then
                        ' In this branch the count, processing and clearing do not depend on
                        ' ErroComunicacao.
                        objSECMCANET = New SecMCANet(minhaSESSAO)

                        RESPOSTA = objSECMCANET.RecebeRegistrosOffline(stuEQUIPAMENTO)
                        RESPOSTA.RegistrosProcessados = objSECMCANET.RetornaListaDadosOffline.Count
                        ProcessaRegistrosOffline(objSECMCANET.RetornaListaDadosOffline, dtREJEITADOS)
                        objSECMCANET.ApagaListaDadosOffline()

                        objSECMCANET = Nothing
                    ElseIf stuEQUIPAMENTO.Tipo = TipoEquipamento.IDClass OrElse stuEQUIPAMENTO.Tipo = TipoEquipamento.MCAEX Then 'MCANet Top e Control
                        ' MCANet Top and Control reuse the live online instance when one exists,
                        ' so both modes share one connection object.
                        If objMCANET_ONLINE IsNot Nothing Then
                            objMCANET = objMCANET_ONLINE
                        Else
                            objMCANET = New DigiconMcaNet(minhaSESSAO)
                        End If

                        RESPOSTA = objMCANET.ReceberRegistrosOffline(stuEQUIPAMENTO)

                        If Not RESPOSTA.ErroComunicacao Then
                            RESPOSTA.RegistrosProcessados = objMCANET.RetornarListaDadosOffline.Count
                            ProcessaRegistrosOffline(objMCANET.RetornarListaDadosOffline, dtREJEITADOS)
                            objMCANET.ApagarListaDadosOffline()
                        End If

                    End If
                Case "VIRDI"
                    objAC = New VirdiAC(minhaSESSAO)

                    RESPOSTA = objAC.RecebeRegistrosOffline(stuEQUIPAMENTO)
                    If Not RESPOSTA.ErroComunicacao Then
                        RESPOSTA.RegistrosProcessados = objAC.RetornaListaDadosOffline.Count
                        ProcessaRegistrosOffline(objAC.RetornaListaDadosOffline, dtREJEITADOS)
                        objAC.ApagaListaDadosOffline()
                    End If

                    objAC = Nothing
                Case "PROVEU"


                    ' When reusing the online Proveu instance, it is flagged as doing offline work
                    ' during online. Desconectar runs only after a successful read.
                    If objPROVEU_ONLINE IsNot Nothing Then
                        objPROVEU = objPROVEU_ONLINE
                        objPROVEU_ONLINE.ComunicandoOffineDuranteOnline = True
                    Else
                        objPROVEU = New ProveuAcesso(minhaSESSAO)
                    End If

                    RESPOSTA = objPROVEU.RecebeRegistrosOffline(stuEQUIPAMENTO)
                    If Not RESPOSTA.ErroComunicacao Then
                        RESPOSTA.RegistrosProcessados = objPROVEU.RetornaListaDadosOffline.Count
                        ProcessaRegistrosOffline(objPROVEU.RetornaListaDadosOffline, dtREJEITADOS)
                        objPROVEU.ApagaListaDadosOffline()
                        objPROVEU.Desconectar()
                    End If

                Case "ANVIZ"
                    ' The Anviz driver is created once and kept in its field across calls.
                    If objANVIZ Is Nothing Then
                        objANVIZ = New Anviz(minhaSESSAO)
                    End If

                    RESPOSTA = objANVIZ.RecebeRegistrosOffline(stuEQUIPAMENTO)
                    If Not RESPOSTA.ErroComunicacao Then
                        RESPOSTA.RegistrosProcessados = objANVIZ.RetornaListaDadosOffline.Count
                        ProcessaRegistrosOffline(objANVIZ.RetornaListaDadosOffline, dtREJEITADOS)
                        objANVIZ.ApagaListaDadosOffline()
                    End If

                Case "CQS"
                    ' CQS only returns the driver's response. No list is processed or cleared in
                    ' this branch.
                    If objCQSTCA_ONLINE IsNot Nothing Then
                        objCQSTCA = objCQSTCA_ONLINE
                        objCQSTCA_ONLINE.ComunicandoOfflineDuranteOnline = True
                    Else
                        objCQSTCA = New CqsTca(minhaSESSAO)
                    End If

                    RESPOSTA = objCQSTCA.ReceberRegistrosOffline(stuEQUIPAMENTO)

                Case "VETRONIC"
                    ' Vetronic reuses the online instance when present and otherwise creates a new
                    ' one.
                    If objVETRONIC_ONLINE IsNot Nothing Then
                        objVETRONIC = objVETRONIC_ONLINE
                    Else
                        objVETRONIC = New Vetronic(minhaSESSAO)
                    End If

                    RESPOSTA = objVETRONIC.ReceberRegistrosOffLine(stuEQUIPAMENTO)

                    If Not RESPOSTA.ErroComunicacao Then
                        RESPOSTA.RegistrosProcessados = objVETRONIC.RetornarListaDadosOffline.Count
                        ProcessaRegistrosOffline(objVETRONIC.RetornarListaDadosOffline, dtREJEITADOS)
                        objVETRONIC.ApagarListaDadosOffline()
                    End If

                Case "MADIS"
                    ' Madis 2701 follows the usual read, count, process and clear sequence.
                    ' DimepMadisBioIP follows the same path as the "DIMEP" brand.
                    If (stuEQUIPAMENTO.Tipo = TipoEquipamento.Madis2701) Then
                        objMADIS = New Madis2701(minhaSESSAO)

                        RESPOSTA = objMADIS.ReceberRegistrosOffline(stuEQUIPAMENTO)

                        If Not RESPOSTA.ErroComunicacao Then
                            RESPOSTA.RegistrosProcessados = objMADIS.RetornarListaDadosOffline.Count
                            ProcessaRegistrosOffline(objMADIS.RetornarListaDadosOffline(), dtREJEITADOS)
                            objMADIS.ApagarListaDadosOffline()
                        End If

                    ElseIf stuEQUIPAMENTO.Tipo = TipoEquipamento.DimepMadisBioIP Then
                        ' The BioIP driver is read without passing the equipment structure. No
                        ' list is processed here, so RESPOSTA is exactly what the driver returns.
                        Me.CriarInstanciaDimepMadisBioIp()

                        RESPOSTA = objDimepMadisBioIp.ReceberRegistrosOffline()

                        If objDimepMadisBioIp_ONLINE IsNot Nothing Then
                            objDimepMadisBioIp.ContinuarComunicacaoOnline()
                        End If
                    End If

                Case "DIMEP"
                    ' If an online BioIP session exists, it is resumed after the offline read.
                    Me.CriarInstanciaDimepMadisBioIp()

                    RESPOSTA = objDimepMadisBioIp.ReceberRegistrosOffline()

                    If objDimepMadisBioIp_ONLINE IsNot Nothing Then
                        objDimepMadisBioIp.ContinuarComunicacaoOnline()
                    End If


                Case "DIXI"
                    ' The "DIXI" brand is served by the HenryPrisma driver. RegistrosProcessados
                    ' is left as the driver reported it.
                    objPRISMA = New HenryPrisma(minhaSESSAO)

                    RESPOSTA = objPRISMA.ReceberRegistrosOffline(stuEQUIPAMENTO)

                    If Not RESPOSTA.ErroComunicacao Then
                        ProcessaRegistrosOffline(objPRISMA.RetornarListaDadosOffline, dtREJEITADOS)
                        objPRISMA.ApagaListaDadosOffline()
                    End If

                Case "ID DATA"
                    ' ID Data follows the same read, process and clear sequence, without
                    ' recounting records.
                    objIDDATA = New IdData(minhaSESSAO)

                    RESPOSTA = objIDDATA.ReceberRegistrosOffline(stuEQUIPAMENTO)

                    If Not RESPOSTA.ErroComunicacao Then
                        ProcessaRegistrosOffline(objIDDATA.RetornarListaDadosOffline, dtREJEITADOS)
                        objIDDATA.ApagarListaDadosOffline()
                    End If

                Case "ZK"
                    ' These two ZK face models go through the push manager, which keys lists by
                    ' the equipment structure. Every other ZK type uses the Inbio driver.
                    If stuEQUIPAMENTO.Tipo = TipoEquipamento.ZKTechnologyIface700 OrElse stuEQUIPAMENTO.Tipo = TipoEquipamento.ZKTechnologyProFace_X Then
                        Me.CriarInstanciaGerenciadorZKPush()

                        RESPOSTA = objGERENCIADOR_ZKPUSH.ReceberRegistrosOffline(stuEQUIPAMENTO)

                        Dim lstDados As List(Of stuDADOSOFFLINE) = objGERENCIADOR_ZKPUSH.RetornarListaDadosOffline(stuEQUIPAMENTO)
                        RESPOSTA.RegistrosProcessados = lstDados.Count

                        If RESPOSTA.RegistrosProcessados > 0 Then
                            Me.ProcessaRegistrosOffline(lstDados, dtREJEITADOS)
                            objGERENCIADOR_ZKPUSH.ApagarListaDadosOffline(stuEQUIPAMENTO)
                        End If

                        ' The push manager is discarded after each collection.
                        Me.DescartarInstanciaGerenciadorZKPush()
                    Else

                        Me.CriarInstanciaZKInbio()


                        ' objINBIO is expected to be prepared by CriarInstanciaZKInbio just above.
                        RESPOSTA = objINBIO.ReceberRegistrosOffline(stuEQUIPAMENTO)
                        If Not RESPOSTA.ErroComunicacao Then
                            ProcessaRegistrosOffline(objINBIO.RetornarListaDadosOffline, dtREJEITADOS)
                            objINBIO.ApagarListaDadosOffline()
                        End If

                        If objInbio_ONLINE IsNot Nothing Then
                            'Continuar comunicação online
                            objINBIO.ContinuarComunicacaoOnline()
                        End If

                    End If

                Case "SUPREMA"
                    ' Suprema uses a shared BioliteNet instance. An online session, if present, is
                    ' resumed after the read.
                    CriarInstanciaBioliteNet()

                    RESPOSTA = objBIONETLITE.RecebeRegistrosOffline(stuEQUIPAMENTO)
                    If Not RESPOSTA.ErroComunicacao Then
                        Me.ProcessaRegistrosOffline(objBIONETLITE.RetornarListaDadosOffline, dtREJEITADOS)
                        objBIONETLITE.ApagarListaDadosOffline()
                    End If

                    If objBioliteNet_ONLINE IsNot Nothing Then
                        objBIONETLITE.ContinuarComunicacaoOnline()
                    End If
                Case "RW"
                    CriarInstanciaZigLock()

                    RESPOSTA = objZIGLOCK.RecebeRegistrosOffline(stuEQUIPAMENTO)
                    ' For "RW", processing depends on the driver's RegistrosProcessados, not on
                    ' ErroComunicacao.
                    If RESPOSTA.RegistrosProcessados > 0 Then
                        Me.ProcessaRegistrosOffline(objZIGLOCK.RetornaListaDadosOffline, dtREJEITADOS)

                        objZIGLOCK.ApagaListaDadosOffline()
                    End If

                    If objZigLock_ONLINE IsNot Nothing Then
                        objZIGLOCK.ContinuarComunicacaoOnline()
                    End If

                Case "AXIS 1001"
                    ' Axis A1001 and Biomtech get new driver objects for each call.
                    Me.objAxis1001 = New AxisA1001(minhaSESSAO)

                    RESPOSTA = Me.objAxis1001.ReceberRegistrosOffline(stuEQUIPAMENTO)
                    If Not RESPOSTA.ErroComunicacao Then
                        Me.ProcessaRegistrosOffline(Me.objAxis1001.RetornarListaDadosOffline, dtREJEITADOS)
                        Me.objAxis1001.ApagarListaDadosOffline()
                    End If

                Case "BIOMTECH"
                    Me.objBIOMTECH = New Biomtech(minhaSESSAO)

                    RESPOSTA = Me.objBIOMTECH.ReceberRegistrosOffline(stuEQUIPAMENTO)
                    If Not RESPOSTA.ErroComunicacao Then
                        Me.ProcessaRegistrosOffline(Me.objBIOMTECH.RetornarListaDadosOffline, dtREJEITADOS)
                        Me.objBIOMTECH.ApagarListaDadosOffline()
                    End If
            End Select
            Catch
                ' Mirrors the normal exit: only a caller that set the communicating mark
                ' reconnects online and clears it. Throw then rethrows the original exception with
                ' its stack trace.
                If Not ComunicandoServidor Then
                    If stuEQUIPAMENTO.Online Then
                        EnviaComandoConectar(stuEQUIPAMENTO.ID, True)
                    End If

                    odbEQUIPAMENTOS.MarcaComunicando(IDEquipamento, False)
                End If

                Throw
            End Try

        End If


        If stuEQUIPAMENTO.Desativado Then
            RESPOSTA.ErroComunicacao = True
            RESPOSTA.MensagemErro = MSG_EQUIPAMENTO_DESATIVADO

            RecebeRegistros = RESPOSTA

            Exit Function
        End If

        ' Same condition as the block that set the mark, so a server-side call never reconnects or
        ' unmarks on behalf of the caller.
        If Not ComunicandoServidor Then
            'Reconectar on-line
            If stuEQUIPAMENTO.Online Then
                EnviaComandoConectar(stuEQUIPAMENTO.ID, True)
            End If

            odbEQUIPAMENTOS.MarcaComunicando(IDEquipamento, False)

        End If

        ' Returns the remote service's answer, the driver's answer, or the default structure when
        ' no Case matched.
        RecebeRegistros = RESPOSTA
    End Function

#End Region

End Class
