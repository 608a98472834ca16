' Handles connection-state and access events from several device managers (ZKPush, Neokoros,
' Biolite, Ziglock, Virdi, Artis-style online equipment and Alphadigi parking cameras) for the
' ComunicacaoOnline class. Each state handler logs the new status, finds the device's position in
' lstEQUIPAMENTOS, writes the flag into arrCONFIGS at that same position, and runs the device's
' configured connected or disconnected process through a newly created Processos held in
' m_processos. Online access handlers log the read, call ProcessaAcessoOnline for a decision and
' send the reply back through the manager that raised the event. Offline records go to
' ComunicacaoOffline.ProcessaRegistrosOffline inside a Using block, so that object is disposed
' after each batch.
Imports Galnelia.Comum
Imports Galnelia.Comum.Equipamentos

Partial Public Class ComunicacaoOnline
    Implements IWCFServicoOnline

#Region "Gerenciador ZKPush"

    ''' <summary>
    ''' Searches the list by hand, so idx stays -1 when no device has the reported ID, and every
    ''' failure inside is turned into a GerouException event rather than reaching the ZKPush
    ''' manager.
    ''' </summary>
    Private Sub ZKPushEstadoComunicacaoOnlineHandler(ByVal dadosEquipamento As Galnelia.Comum.Equipamentos.stuEQUIPAMENTO, ByVal conectado As Boolean) Handles m_gerenciadorZKPush.EstadoComunicacaoOnline
        Dim idx As Integer = -1
        Try
            Dim msg As String
            If conectado Then
                msg = minhaSESSAO.TraduzPalavra("Conectado", False, False)
            Else
                msg = minhaSESSAO.TraduzPalavra("Desconectado", False, False)
            End If

            ' The {0:000} format pads the ID to at least three digits, e.g. ID 7 logs as "007 -
            ' Conectado", while ID 1234 is written unchanged.
            log_comu.SalvarLinha(Galnelia.Comum.TipoPacoteRegistro.Informação, String.Format("{0:000} - {1}", dadosEquipamento.ID, msg))

            For I = 0 To lstEQUIPAMENTOS.Count - 1
                If lstEQUIPAMENTOS(I).ID = dadosEquipamento.ID Then
                    idx = I
                    Exit For
                End If
            Next

            ' arrCONFIGS is read at the same position as lstEQUIPAMENTOS, so an unknown device or
            ' a position past the end of arrCONFIGS returns before any flag is written or process
            ' run.
            If idx = -1 OrElse idx >= arrCONFIGS.Length Then
                Return
            End If

            arrCONFIGS(idx).Conectado = conectado

            ' A fresh Processos replaces m_processos on each state change, so the field always
            ' holds the one made for the latest event handled here.
            m_processos = New Processos(minhaSESSAO)
            ' A process ID of 0 means none is configured; since Conectado is a single Boolean, at
            ' most one of the two processes runs per event.
            If arrCONFIGS(idx).Conectado = True AndAlso lstEQUIPAMENTOS(idx).ProcessoConectadoID <> 0 Then
                m_processos.ExecutaProcesso(lstEQUIPAMENTOS(idx).ProcessoConectadoID, Me, lstEQUIPAMENTOS(idx).ID)
            End If
            If arrCONFIGS(idx).Conectado = False AndAlso lstEQUIPAMENTOS(idx).ProcessoDesconectadoID <> 0 Then
                m_processos.ExecutaProcesso(lstEQUIPAMENTOS(idx).ProcessoDesconectadoID, Me, lstEQUIPAMENTOS(idx).ID)
            End If
        Catch ex As Exception
            RaiseEvent GerouException(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Despite arriving as an online event, the record is handled like offline data: it is logged,
    ''' then wrapped in a one-element list and processed by a ComunicacaoOffline that is disposed
    ''' when the Using block ends.
    ''' </summary>
    Private Sub ZKPushReportarEventoOnlineHandler(ByVal dadosEquipamento As Galnelia.Comum.Equipamentos.stuEQUIPAMENTO, ByVal dadosAcesso As Galnelia.Comum.stuDADOSOFFLINE) Handles m_gerenciadorZKPush.ReportarEventoOnline
        Try
            ' The direction is passed as a Boolean that is True only when TipoRegistro is Saida,
            ' and the denial flag comes straight from the record.
            log_comu.SalvarLinha(dadosAcesso.Matricula, dadosAcesso.Data, dadosAcesso.Hora, dadosEquipamento.Codigo, False, 255, dadosAcesso.Negado, (dadosAcesso.TipoRegistro = TiposRegistroAcesso.Saida), True, dadosEquipamento.ID, 0, dadosAcesso.TipoPeriferico, "")

            Dim RegistrosOffline As New List(Of stuDADOSOFFLINE) From {dadosAcesso}

            Using objCOMOFF As New ComunicacaoOffline(minhaSESSAO)
                objCOMOFF.ProcessaRegistrosOffline(RegistrosOffline, Nothing)
            End Using
        Catch ex As Exception
            RaiseEvent GerouException(ex)
        End Try
    End Sub

#End Region

#Region "Gerenciador NEOKOROS"

    ''' <summary>
    ''' Same pattern as the ZKPush state handler but without a Try, so an exception from logging,
    ''' lookup or a process goes back to whatever raised the event. PadLeft(5, "0") turns ID 42 into
    ''' "00042".
    ''' </summary>
    Private Sub objNEOKOROS_MudouEstadoOnline(ByVal conectado As Boolean, ByVal equipamentoId As Integer) Handles objNEOKOROS.MudouEstadoOnline
        log_comu.SalvarLinha(TipoPacoteRegistro.Informação, equipamentoId.ToString.PadLeft(5, "0") & " - Status: " & minhaSESSAO.TraduzPalavra(If(conectado, "Conectado", "Desconectado"), False, False))

        Dim idx As Integer = lstEQUIPAMENTOS.FindIndex(Function(eq) eq.ID = equipamentoId)
        If idx = -1 OrElse idx >= arrCONFIGS.Length Then
            Return
        End If

        arrCONFIGS(idx).Conectado = conectado

        m_processos = New Processos(minhaSESSAO)
        If conectado AndAlso lstEQUIPAMENTOS(idx).ProcessoConectadoID <> 0 Then
            m_processos.ExecutaProcesso(lstEQUIPAMENTOS(idx).ProcessoConectadoID, equipamentoId, Me, 0)
        ElseIf Not conectado AndAlso lstEQUIPAMENTOS(idx).ProcessoDesconectadoID <> 0 Then
            m_processos.ExecutaProcesso(lstEQUIPAMENTOS(idx).ProcessoDesconectadoID, equipamentoId, Me, 0)
        End If
    End Sub

    ''' <summary>
    ''' The reply starts as SemLiberacao with "Sem resposta" and "Tente novamente", each centred in
    ''' 16 characters, so if the first Try fails before a decision is made, this default is what the
    ''' device receives.
    ''' </summary>
    Private Sub objNEOKOROS_RecebeuRegistroOnline(ByVal acessoOnline As Galnelia.Comum.NeokorosSdk.AcessoOnline) Handles objNEOKOROS.RecebeuRegistroOnline
        Dim dadosRESPOSTA_ONLINE As New Galnelia.Comum.stuRESPOSTA_ONLINE
        dadosRESPOSTA_ONLINE.Liberacao = TiposRespostaOnline.SemLiberacao
        dadosRESPOSTA_ONLINE.TempoMensagem = 3
        dadosRESPOSTA_ONLINE.Senha = String.Empty
        dadosRESPOSTA_ONLINE.Mensagem = Galnelia.Comum.modPUBLICO.CentralizaTexto(minhaSESSAO.TraduzPalavra("Sem resposta", True, False), 16) & Galnelia.Comum.modPUBLICO.CentralizaTexto(minhaSESSAO.TraduzPalavra("Tente novamente", False, False), 16)

        Dim bImpedirAcesso As Boolean
        Try
            'como não há gravação de log de comunicação em outros tipos de registro
            'vou fazer a gravação aqui, independente do resultado
            log_comu.SalvarLinha(acessoOnline.Matricula, Now.Date, Now.ToString("HH:mm"), "", False, 0, False, acessoOnline.Sentido = TiposRegistroAcesso.Saida, False, acessoOnline.Equipamento.ID, 0, acessoOnline.Periferico, "")

            ' EhVisitante is set here only for the urn check; when ProcessaAcessoOnline runs, the
            ' whole structure is replaced by its result.
            dadosRESPOSTA_ONLINE.EhVisitante = New Pessoas(minhaSESSAO).EhVisitante(acessoOnline.Matricula)
            If acessoOnline.Equipamento.ControlarUrna = True Then
                If dadosRESPOSTA_ONLINE.EhVisitante Then
                    If acessoOnline.Leitora.ControlaUrna Then
                    End If
                Else
                    'se não for um cartão de transportador, avalio a urna
                    If acessoOnline.Leitora.ControlaUrna Then
                        ' The first line has accents removed before the whole two-line text is
                        ' upper-cased, and Liberacao 0 goes out as the reply because the flag set
                        ' below makes the method skip ProcessaAcessoOnline.
                        dadosRESPOSTA_ONLINE.Liberacao = 0
                        dadosRESPOSTA_ONLINE.Mensagem = (Galnelia.Comum.modPUBLICO.CentralizaTexto(Galnelia.Comum.modPUBLICO.Tira_Acentos(minhaSESSAO.TraduzPalavra("Não utilize", False, False)), 16) & Galnelia.Comum.modPUBLICO.CentralizaTexto(minhaSESSAO.TraduzPalavra("A Urna", False, False), 16)).ToUpper
                        dadosRESPOSTA_ONLINE.TempoMensagem = 3
                        'seto o flag que sinaliza que com urna e dado qualquer outra falha, o acesso será negado 
                        bImpedirAcesso = True
                    End If
                End If
            End If

            ' Runs the normal access decision only when the urn check did not already produce a
            ' denial; its result overwrites every field set above.
            If bImpedirAcesso = False Then
                dadosRESPOSTA_ONLINE = ProcessaAcessoOnline(acessoOnline.Matricula, acessoOnline.Equipamento.ID, (acessoOnline.Sentido = TiposRegistroAcesso.Saida), 255, False, #12:00:00 AM#, acessoOnline.Periferico, False, "", 0, False)
            End If

            ' A message time of 0 from the decision is replaced by 3, the same value used by the
            ' default and urn replies.
            If dadosRESPOSTA_ONLINE.TempoMensagem = 0 Then dadosRESPOSTA_ONLINE.TempoMensagem = 3

        Catch ex As Exception
            RaiseEvent GerouException(ex)
            ' After a failure the service is restarted, but execution still continues to the reply
            ' block, so the device gets the default or partly filled response.
            ReiniciarServicoOnline()
        End Try

        Try
            ' Kept in its own Try so that a failure while answering the device is also reported
            ' and triggers a restart, independently of the decision step.
            objNEOKOROS.ResponderAcessoOnline(dadosRESPOSTA_ONLINE, acessoOnline.Leitora, acessoOnline.Equipamento.IP)
            log_comu.SalvarLinha(TipoPacoteRegistro.Dados, acessoOnline.Equipamento.ID.ToString("00000") & " " & dadosRESPOSTA_ONLINE.Liberacao & " " & dadosRESPOSTA_ONLINE.Mensagem)

        Catch ex As Exception
            RaiseEvent GerouException(ex)
            ReiniciarServicoOnline()
        End Try
    End Sub

    ''' <summary>
    ''' The turn direction from the SDK is logged and passed straight to GravaGiro, with no lookup
    ''' in lstEQUIPAMENTOS or arrCONFIGS.
    ''' </summary>
    Private Sub objNEOKOROS_GirouBraco(ByVal dadosGiro As Galnelia.Comum.NeokorosSdk.GiroCatraca) Handles objNEOKOROS.GirouBraco
        Dim msg As String = String.Format("Giro - Equipamento ID: {0} - Sentido: {1}", dadosGiro.Equipamento.ID, dadosGiro.Sentido)
        log_comu.SalvarLinha(TipoPacoteRegistro.Rede, msg)

        GravaGiro(dadosGiro.Equipamento.ID, dadosGiro.Sentido, "", 0)
    End Sub

#End Region

#Region "Gerenciador BIOLITE"

    ''' <summary>
    ''' Mirrors the Neokoros state handler, taking the ID from the equipment structure; with no Try,
    ''' exceptions reach the caller.
    ''' </summary>
    Private Sub objBIOLITE_MudouEstadoConexao(ByVal dadosEquip As Galnelia.Comum.Equipamentos.stuEQUIPAMENTO, ByVal conectado As Boolean)
        log_comu.SalvarLinha(TipoPacoteRegistro.Informação, dadosEquip.ID.ToString.PadLeft(5, "0") & " - Status: " & minhaSESSAO.TraduzPalavra(If(conectado, "Conectado", "Desconectado"), False, False))

        Dim idx As Integer = lstEQUIPAMENTOS.FindIndex(Function(eq) eq.ID = dadosEquip.ID)
        If idx = -1 OrElse idx >= arrCONFIGS.Length Then
            Return
        End If

        arrCONFIGS(idx).Conectado = conectado

        m_processos = New Processos(minhaSESSAO)
        If conectado AndAlso lstEQUIPAMENTOS(idx).ProcessoConectadoID <> 0 Then
            m_processos.ExecutaProcesso(lstEQUIPAMENTOS(idx).ProcessoConectadoID, dadosEquip.ID, Me, 0)
        ElseIf Not conectado AndAlso lstEQUIPAMENTOS(idx).ProcessoDesconectadoID <> 0 Then
            m_processos.ExecutaProcesso(lstEQUIPAMENTOS(idx).ProcessoDesconectadoID, dadosEquip.ID, Me, 0)
        End If
    End Sub

    Private Sub objBIOLITE_ReportarRegistroOffline(ByVal dadosEquipamento As Galnelia.Comum.Equipamentos.stuEQUIPAMENTO, ByVal dadosAcesso As Galnelia.Comum.stuDADOSOFFLINE)
        ' The direction goes to the log as 0 for Entrada and 1 for any other type, and the flag
        ' after it is the inverse of the equipment's Catraca setting.
        log_comu.SalvarLinha(dadosAcesso.Matricula, dadosAcesso.Data, dadosAcesso.Hora, dadosEquipamento.Codigo, False, 255, False, If(dadosAcesso.TipoRegistro = TiposRegistroAcesso.Entrada, 0, 1),
                             Not dadosEquipamento.Catraca, dadosEquipamento.ID, 0, dadosAcesso.TipoPeriferico, "0")
        ' A single record is placed in a list because ProcessaRegistrosOffline takes a collection;
        ' the ComunicacaoOffline instance is disposed right after it is used.
        Dim RegistrosOffline As New List(Of stuDADOSOFFLINE)
        RegistrosOffline.Add(dadosAcesso)
        Using objCOMOFF As New ComunicacaoOffline(minhaSESSAO)
            objCOMOFF.ProcessaRegistrosOffline(RegistrosOffline, Nothing)
        End Using
    End Sub

#End Region

#Region "Gerenciador Ziglock"

    ''' <summary>
    ''' Same state logic as the Biolite handler: unknown IDs or positions past arrCONFIGS return
    ''' early, and a process ID of 0 means nothing runs.
    ''' </summary>
    Private Sub ObjZIGLOCK_MudouEstadoConexao(ByVal dadosEquip As Galnelia.Comum.Equipamentos.stuEQUIPAMENTO, ByVal conectado As Boolean)
        log_comu.SalvarLinha(TipoPacoteRegistro.Informação, dadosEquip.ID.ToString.PadLeft(5, "0") & " - Status: " & minhaSESSAO.TraduzPalavra(If(conectado, "Conectado", "Desconectado"), False, False))

        Dim idx As Integer = lstEQUIPAMENTOS.FindIndex(Function(eq) eq.ID = dadosEquip.ID)
        If idx = -1 OrElse idx >= arrCONFIGS.Length Then
            Return
        End If

        arrCONFIGS(idx).Conectado = conectado

        m_processos = New Processos(minhaSESSAO)
        If conectado AndAlso lstEQUIPAMENTOS(idx).ProcessoConectadoID <> 0 Then
            m_processos.ExecutaProcesso(lstEQUIPAMENTOS(idx).ProcessoConectadoID, dadosEquip.ID, Me, 0)
        ElseIf Not conectado AndAlso lstEQUIPAMENTOS(idx).ProcessoDesconectadoID <> 0 Then
            m_processos.ExecutaProcesso(lstEQUIPAMENTOS(idx).ProcessoDesconectadoID, dadosEquip.ID, Me, 0)
        End If
    End Sub

    Private Sub ObjZIGLOCK_ReportarRegistroOffline(ByVal dadosEquipamento As Galnelia.Comum.Equipamentos.stuEQUIPAMENTO, ByVal dadosAcesso As Galnelia.Comum.stuDADOSOFFLINE)
        ' Logged with the same arguments as the Biolite offline record before the single record is
        ' processed through ComunicacaoOffline.
        log_comu.SalvarLinha(dadosAcesso.Matricula, dadosAcesso.Data, dadosAcesso.Hora, dadosEquipamento.Codigo, False, 255, False, If(dadosAcesso.TipoRegistro = TiposRegistroAcesso.Entrada, 0, 1),
                             Not dadosEquipamento.Catraca, dadosEquipamento.ID, 0, dadosAcesso.TipoPeriferico, "0")
        Dim RegistrosOffline As New List(Of stuDADOSOFFLINE) From {dadosAcesso}
        Using objCOMOFF As New ComunicacaoOffline(minhaSESSAO)
            objCOMOFF.ProcessaRegistrosOffline(RegistrosOffline, Nothing)
        End Using
    End Sub

#End Region

#Region "Gerenciador VIRDI"

    ''' <summary>
    ''' Unlike the Neokoros and Biolite versions, a failure here is reported and followed by
    ''' ReiniciarServicoOnline; the ID is padded to three digits, e.g. 5 becomes "005".
    ''' </summary>
    Private Sub objVirdi_MudouEstadoConexao(ByVal Conectado As Boolean, ByVal EquipamentoId As Integer)
        Try
            log_comu.SalvarLinha(TipoPacoteRegistro.Informação, String.Concat(EquipamentoId.ToString("000"), " - ", minhaSESSAO.TraduzPalavra(If(Conectado, "Conectado", "Desconectado"), False, False)))
            Dim idx As Integer = lstEQUIPAMENTOS.FindIndex(Function(eq) eq.ID = EquipamentoId)

            If idx = -1 OrElse idx >= arrCONFIGS.Length Then
                Return
            End If

            arrCONFIGS(idx).Conectado = Conectado

            m_processos = New Processos(minhaSESSAO)
            If arrCONFIGS(idx).Conectado = True _
            AndAlso lstEQUIPAMENTOS(idx).ProcessoConectadoID <> 0 Then
                m_processos.ExecutaProcesso(lstEQUIPAMENTOS(idx).ProcessoConectadoID, lstEQUIPAMENTOS(idx).ID, Me, 0)
            End If

            If arrCONFIGS(idx).Conectado = False _
            AndAlso lstEQUIPAMENTOS(idx).ProcessoDesconectadoID <> 0 Then
                m_processos.ExecutaProcesso(lstEQUIPAMENTOS(idx).ProcessoDesconectadoID, lstEQUIPAMENTOS(idx).ID, Me, 0)
            End If

        Catch ex As Exception
            RaiseEvent GerouException(ex)
            ReiniciarServicoOnline()
        End Try
    End Sub

    ''' <summary>
    ''' Prepares the same default reply as the Neokoros handler, then decides access for the badge,
    ''' always as an entry and with no peripheral.
    ''' </summary>
    Private Sub objVirdi_RegistroOnline(ByVal codigoEquipamento As Integer, ByVal equipamentoId As Integer, ByVal numeroCracha As String, ByVal dataHora As String)
        Dim dadosRESPOSTA_ONLINE As New Galnelia.Comum.stuRESPOSTA_ONLINE
        dadosRESPOSTA_ONLINE.Liberacao = TiposRespostaOnline.SemLiberacao
        dadosRESPOSTA_ONLINE.Mensagem = Galnelia.Comum.modPUBLICO.CentralizaTexto(minhaSESSAO.TraduzPalavra("Sem resposta", True, False), 16) & Galnelia.Comum.modPUBLICO.CentralizaTexto(minhaSESSAO.TraduzPalavra("Tente novamente", False, False), 16)
        dadosRESPOSTA_ONLINE.TempoMensagem = 3

        Try
            Dim idx As Integer = lstEQUIPAMENTOS.FindIndex(Function(eq) eq.ID = equipamentoId)

            ' This Return leaves the whole method, so a badge from an equipment ID missing from
            ' lstEQUIPAMENTOS gets no reply at all, not even the default.
            If idx = -1 OrElse idx >= lstEQUIPAMENTOS.Count Then
                Return
            End If

            log_comu.SalvarLinha(numeroCracha, Now.Date, Now.ToString("HH:mm"), lstEQUIPAMENTOS(idx).Codigo, False, 0, False, False, False, equipamentoId, 0, TiposPerifericos.SemPeriferico, "")

            dadosRESPOSTA_ONLINE = ProcessaAcessoOnline(numeroCracha, equipamentoId, False, 255, False, #12:00:00 AM#, TiposPerifericos.SemPeriferico, False, "", 0, False)

            If dadosRESPOSTA_ONLINE.TempoMensagem = 0 Then dadosRESPOSTA_ONLINE.TempoMensagem = 3

        Catch ex As Exception
            RaiseEvent GerouException(ex)
            ReiniciarServicoOnline()
        End Try

        Try
            ' The Virdi manager list is searched by EquipamentoId; with no match FindIndex gives
            ' -1, the indexer throws, and the Catch reports it and restarts the service.
            Dim idxVirdi As Integer = objVirdi.FindIndex(Function(vac) (vac.EquipamentoId = equipamentoId))
            objVirdi(idxVirdi).ResponderAcessoOnline(codigoEquipamento, dadosRESPOSTA_ONLINE, numeroCracha)
            ' Logs liberation, message and message time separated by " - " after the reply has
            ' been handed to the device manager.
            log_comu.SalvarLinha(TipoPacoteRegistro.Dados, dadosRESPOSTA_ONLINE.Liberacao & " - " & dadosRESPOSTA_ONLINE.Mensagem & " - " & dadosRESPOSTA_ONLINE.TempoMensagem)

        Catch ex As Exception
            RaiseEvent GerouException(ex)
            ReiniciarServicoOnline()
        End Try
    End Sub

    ''' <summary>
    ''' Runs when a Virdi device reports stored records. It collects them, processes them through
    ''' ComunicacaoOffline and clears the device's list only after processing returns.
    ''' </summary>
    Private Sub objVirdi_ExistemRegistrosOffline(ByVal equipamentoId As Integer)
        Try
            log_comu.SalvarLinha(TipoPacoteRegistro.Informação, minhaSESSAO.TraduzPalavra("Existem Registros Offline", False, False) & " - " & minhaSESSAO.TraduzPalavra("Equipamento", False, False) & " ID:" & equipamentoId.ToString("00000"))

            Using objCOMOFF As New ComunicacaoOffline(minhaSESSAO)
            log_comu.SalvarLinha(TipoPacoteRegistro.Informação, minhaSESSAO.TraduzPalavra("Coletar Registros Offline", False, False) & " - " & minhaSESSAO.TraduzPalavra("Equipamento", False, False) & " ID:" & equipamentoId.ToString("00000"))

            Dim qtRegistros As Integer
            Dim idxVirdi As Integer = objVirdi.FindIndex(Function(vac) (vac.EquipamentoId = equipamentoId))
            ' RetornaListaDadosOffline is called once here only to count; the list is fetched
            ' again below when it is actually processed.
            qtRegistros = objVirdi(idxVirdi).RetornaListaDadosOffline().Count

            If qtRegistros > 0 Then
                log_comu.SalvarLinha(TipoPacoteRegistro.Informação, minhaSESSAO.TraduzPalavra("Coletados", False, False) & " " & qtRegistros.ToString & " " & minhaSESSAO.TraduzPalavra("registros", False, False).ToLower & " - " & minhaSESSAO.TraduzPalavra("Equipamento", False, False) & " ID:" & equipamentoId.ToString("00000"))
                objCOMOFF.ProcessaRegistrosOffline(objVirdi(idxVirdi).RetornaListaDadosOffline(), Nothing)
                ' Clearing comes after ProcessaRegistrosOffline, so if processing throws, the
                ' Catch runs first and the records are not cleared.
                objVirdi(idxVirdi).ApagaListaDadosOffline()
            End If
            End Using
        Catch ex As Exception
            RaiseEvent GerouException(ex)
            ReiniciarServicoOnline()
        End Try
    End Sub

#End Region

#Region "Gerenciador ARTIS"

    ''' <summary>
    ''' No Try here, so an exception from logging, the decision or the reply goes back to the
    ''' caller. objEQUIP_ONLINE is indexed by the equipment ID, not by its position in
    ''' lstEQUIPAMENTOS.
    ''' </summary>
    Private Sub objEQUIP_ONLINE_RegistroOnline(ByVal equipamento As stuEQUIPAMENTO, ByVal dados As DadosRegistroOnline)
        Dim dadosRESPOSTA_ONLINE As New Galnelia.Comum.stuRESPOSTA_ONLINE

        ' This log keeps seconds in the time and passes the inverse of Catraca, as the Biolite and
        ' Ziglock offline logs do.
        log_comu.SalvarLinha(dados.Matricula, dados.DataHora.Date, dados.DataHora.ToString("HH:mm:ss"), equipamento.Codigo, False, 255, False, dados.EhSaida, Not equipamento.Catraca, equipamento.ID, 0, dados.Periferico, "0")

        dadosRESPOSTA_ONLINE = ProcessaAcessoOnline(dados.Matricula, equipamento.ID, dados.EhSaida, 255, False, #12:00:00 AM#, dados.Periferico, False, "", 0, False)

        If dadosRESPOSTA_ONLINE.TempoMensagem = 0 Then dadosRESPOSTA_ONLINE.TempoMensagem = 3

        objEQUIP_ONLINE(equipamento.ID).ResponderOnline(dadosRESPOSTA_ONLINE)

        ' Pads ID to 5, message time to 3 and the numeric Liberacao to 3 digits, e.g. ID 7, time
        ' 3, Liberacao 1 gives "00007 <message> 003 001".
        Dim log As String = String.Format("{0} {1} {2} {3}", equipamento.ID.ToString.PadLeft(5, "0"), dadosRESPOSTA_ONLINE.Mensagem,
                                          dadosRESPOSTA_ONLINE.TempoMensagem.ToString.PadLeft(3, "0"),
                                          CInt(dadosRESPOSTA_ONLINE.Liberacao).ToString.PadLeft(3, "0"))

        log_comu.SalvarLinha(TipoPacoteRegistro.Dados, log)
    End Sub

    Private Sub objEQUIP_ONLINE_MudouEstado(ByVal Equipamento As stuEQUIPAMENTO, ByVal conectado As Boolean)
        log_comu.SalvarLinha(TipoPacoteRegistro.Informação, String.Concat(Equipamento.ID.ToString.PadLeft(5, "0"), " - Status: ", minhaSESSAO.TraduzPalavra(If(conectado, "Conectado", "Desconectado"), False, False)))

        Dim idx As Integer
        ' After Exit For the loop variable keeps the matching position; with no match the loop
        ' finishes with idx equal to lstEQUIPAMENTOS.Count, e.g. 4 for four devices.
        For idx = 0 To lstEQUIPAMENTOS.Count - 1 Step 1
            If lstEQUIPAMENTOS(idx).ID = Equipamento.ID Then
                Exit For
            End If
        Next

        If idx >= arrCONFIGS.Length Then
            Return
        End If

        arrCONFIGS(idx).Conectado = conectado

        m_processos = New Processos(minhaSESSAO)

        If conectado AndAlso lstEQUIPAMENTOS(idx).ProcessoConectadoID <> 0 Then
            ' Uses the two-argument ExecutaProcesso, which passes no equipment ID, unlike the
            ' other state handlers.
            m_processos.ExecutaProcesso(lstEQUIPAMENTOS(idx).ProcessoConectadoID, Me)

        ElseIf Not conectado AndAlso lstEQUIPAMENTOS(idx).ProcessoDesconectadoID <> 0 Then
            m_processos.ExecutaProcesso(lstEQUIPAMENTOS(idx).ProcessoDesconectadoID, Me)
        End If
    End Sub

    Public Sub objEQUIP_ONLINE_GirouBraco(ByVal equipamento As stuEQUIPAMENTO, ByVal dados As DadosRegistroGiro)
        ' The badge number is left-padded with zeros to 20 characters in the log, e.g. "123"
        ' becomes seventeen zeros followed by 123.
        log_comu.SalvarLinha(TipoPacoteRegistro.Rede, minhaSESSAO.TraduzPalavra("Equipamento", False, False) & " ID: " & equipamento.ID & " - Giro: " & dados.Matricula.PadLeft(20, "0") & " " & If(dados.EhSaida, minhaSESSAO.TraduzPalavra("Saída", False, False), minhaSESSAO.TraduzPalavra("Entrada", False, False)))

        Dim idx As Integer
        Dim sentido As Char
        ' The position found here serves only as the bounds check below; it is not used to read
        ' any configuration.
        For idx = 0 To lstEQUIPAMENTOS.Count - 1 Step 1
            If lstEQUIPAMENTOS(idx).ID = equipamento.ID Then
                Exit For
            End If
        Next

        If idx >= arrCONFIGS.Length Then
            Return
        End If

        ' GravaGiro is given 'S' for an exit and 'E' for an entry; this handler converts the
        ' Boolean, while the Neokoros handler passes the SDK's direction as is.
        If dados.EhSaida Then
            sentido = "S"c
        Else
            sentido = "E"c
        End If

        GravaGiro(equipamento.ID, sentido, "", 0)
    End Sub

#End Region

#Region "AlphadigiParkingCam"

    ''' <summary>
    ''' The plate read by the camera acts as the identifier for both the log and the access
    ''' decision, with the peripheral fixed as DispositivoBiometrico.
    ''' </summary>
    Private Sub m_alphadigiParkingCams_RegistroOnline(equipamento As stuEQUIPAMENTO, dados As AlphadigiParkingCam.AlphaDigiParkingCamDadosAcessoOnline) Handles m_alphadigiParkingCams.RegistroOnline
        Try
            log_comu.SalvarLinha(dados.Placa, Now.Date, Now.ToString("HH:mm:ss"), equipamento.Codigo, False, 255, False, dados.Sentido = AlphadigiParkingCam.TipoSentido.Saida, True, equipamento.ID, 0, TiposPerifericos.DispositivoBiometrico, "")

            ' Unlike the other online handlers, no default reply is prepared and a message time of
            ' 0 is not replaced, so the camera receives the decision exactly as returned.
            Dim resposta = ProcessaAcessoOnline(dados.Placa, equipamento.ID, dados.Sentido = AlphadigiParkingCam.TipoSentido.Saida, 255, False, #12:00:00 AM#, TiposPerifericos.DispositivoBiometrico, False, "", 0, False)
            m_alphadigiParkingCams.ResponderRegistroOnline(equipamento, resposta)

            ' Produces lines such as "ID: 007. C: 00123. <message> 3", with the code padded to
            ' five characters.
            log_comu.SalvarLinha(TipoPacoteRegistro.Dados, String.Format("ID: {0}. C: {1}. {2} {3}", equipamento.ID.ToString("000"), equipamento.Codigo.PadLeft(5, "0"), resposta.Mensagem, resposta.TempoMensagem))
        Catch ex As Exception
            RaiseEvent GerouException(ex)
        End Try
    End Sub

    Private Sub m_alphadigiParkingCams_EstadoComunicacaoOnline(equipamento As stuEQUIPAMENTO, conectado As Boolean) Handles m_alphadigiParkingCams.EstadoComunicacaoOnline
        Try
            Dim msgConectado = If(conectado, minhaSESSAO.TraduzPalavra("Conectado", False, False), minhaSESSAO.TraduzPalavra("Desconectado", False, False))
            Dim msg = String.Format("ID: {0}. C: {1}. {2}", equipamento.ID.ToString("000"), equipamento.Codigo.PadLeft(5, "0"), msgConectado)
            log_comu.SalvarLinha(TipoPacoteRegistro.Informação, msg)

            ' Linear search like the ZKPush handler; idx stays -1 when no device in
            ' lstEQUIPAMENTOS has this ID.
            Dim idx = -1
            For I = 0 To lstEQUIPAMENTOS.Count - 1
                If lstEQUIPAMENTOS(I).ID = equipamento.ID Then
                    idx = I
                    Exit For
                End If
            Next

            If idx = -1 Then
                Return
            End If

            arrCONFIGS(idx).Conectado = conectado

            m_processos = New Processos(minhaSESSAO)
            ' Passes the equipment ID as the third argument, as the ZKPush handler does; a process
            ' ID of 0 means nothing is configured for that state.
            If arrCONFIGS(idx).Conectado = True AndAlso lstEQUIPAMENTOS(idx).ProcessoConectadoID <> 0 Then
                m_processos.ExecutaProcesso(lstEQUIPAMENTOS(idx).ProcessoConectadoID, Me, equipamento.ID)
            End If
            If arrCONFIGS(idx).Conectado = False AndAlso lstEQUIPAMENTOS(idx).ProcessoDesconectadoID <> 0 Then
                m_processos.ExecutaProcesso(lstEQUIPAMENTOS(idx).ProcessoDesconectadoID, Me, equipamento.ID)
            End If
        Catch ex As Exception
            RaiseEvent GerouException(ex)
        End Try
    End Sub

#End Region

End Class
