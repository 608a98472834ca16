' These handlers connect the events of several turnstile and reader drivers (CqsTca, Vetronic,
' DimepMadisBioIp, TRIX/ZK, Control iD, ZK/In.Bio) to the shared access logic of
' ComunicacaoOnline. An online read is logged with log_comu, decided by ProcessaAcessoOnline,
' answered back to the driver instance that raised it, and the resulting message is logged.
' Offline records, and the events some drivers report one by one, go in a list to
' ComunicacaoOffline.ProcessaRegistrosOffline. A connection change sets Conectado in arrCONFIGS at
' the equipment's position in lstEQUIPAMENTOS, replaces m_processos and may run a configured
' process. An arm turn is logged and passed to GravaGiro with an entry or exit letter.
Imports System.ServiceModel
Imports System.Net.Sockets

Imports Galnelia.Comum
Imports Galnelia.Comum.Helper
Imports System.ServiceModel.Description
Imports Galnelia.Comum.Equipamentos
Imports Galnelia.Comum.Enumeradores
Imports Galnelia.Comum.Online.REP.DadosRep
Imports Galnelia.Estacionamento.ComunicacaoOffline

Imports Galnelia.DBA

Partial Public Class ComunicacaoOnline

    Implements IWCFServicoOnline
#Region "Declaracoes"


#End Region

#Region "CqsTca"

    ''' <summary>
    ''' Treats a record the CqsTca driver reports as offline like a batch of one. It logs the record
    ''' first, so the log line exists even if offline processing fails.
    ''' </summary>
    Private Sub objCQSTCA_RecebeuRegistroOff(dadosEquipamento As stuEQUIPAMENTO, dadosAcesso As stuDADOSOFFLINE) Handles objCQSTCA.RecebeuRegistroOffline

        ' The direction argument is 0 for an entry and 1 for any other registration type.
        log_comu.SalvarLinha(dadosAcesso.Matricula, dadosAcesso.Data, dadosAcesso.Hora, dadosEquipamento.Codigo, False, 255, False, If(dadosAcesso.TipoRegistro = TiposRegistroAcesso.Entrada, 0, 1), Not dadosEquipamento.Catraca, dadosEquipamento.ID, 0, dadosAcesso.TipoPeriferico, "0")
        ' ProcessaRegistrosOffline takes a list, so the single record is wrapped in a new list,
        ' and Nothing is passed for its second argument.
        Dim registros As New List(Of stuDADOSOFFLINE)
        registros.Add(dadosAcesso)

        Dim comOff As New ComunicacaoOffline(minhaSESSAO)
        comOff.ProcessaRegistrosOffline(registros, Nothing)

    End Sub

    ''' <summary>
    ''' The same connection-state steps are repeated for each vendor below: log the status, find the
    ''' equipment's position, store the flag in arrCONFIGS, then run the configured connect or
    ''' disconnect process.
    ''' </summary>
    Private Sub objCQSTCA_MudouEstado(conectado As Boolean, equipamentoID As Integer) Handles objCQSTCA.AlterouEstadoOnline
        If conectado Then
            log_comu.SalvarLinha(TipoPacoteRegistro.Conexao, minhaSESSAO.TraduzPalavra("Equipamento", False, False) & " ID: " & equipamentoID & " - Status: " & minhaSESSAO.TraduzPalavra("Conectado", False, False))
        Else
            log_comu.SalvarLinha(TipoPacoteRegistro.Conexao, minhaSESSAO.TraduzPalavra("Equipamento", False, False) & " ID: " & equipamentoID & " - Status: " & minhaSESSAO.TraduzPalavra("Desconectado", False, False))
        End If

        ' Linear search by ID. If no ID matches, the loop ends with idx equal to
        ' lstEQUIPAMENTOS.Count, for example 3 when three equipments are loaded.
        Dim idx As Integer = 0
        For idx = 0 To lstEQUIPAMENTOS.Count - 1 Step 1
            If lstEQUIPAMENTOS.Item(idx).ID = equipamentoID Then Exit For
        Next

        ' arrCONFIGS is read at the same position as lstEQUIPAMENTOS, so both must keep the same
        ' order. This bound check is what stops a past-the-end idx, such as 3 with a 3-element
        ' array, from indexing the array.
        If idx < arrCONFIGS.Length Then
            arrCONFIGS(idx).Conectado = conectado

            ' Each state change builds a new Processos and stores it in the shared m_processos
            ' field, replacing the previous instance.
            m_processos = New Processos(minhaSESSAO)

            ' A process ID of 0 means no process is configured for this transition, so nothing
            ' runs.
            If conectado Then
                'Processo que simula pela primeira vez o status online
                If lstEQUIPAMENTOS(idx).ProcessoConectadoID <> 0 Then
                    m_processos.ExecutaProcesso(lstEQUIPAMENTOS(idx).ProcessoConectadoID, Me)
                End If
            Else
                'Processo que simula pela primeira vez o status OFFLINE
                If lstEQUIPAMENTOS(idx).ProcessoDesconectadoID <> 0 Then
                    m_processos.ExecutaProcesso(lstEQUIPAMENTOS(idx).ProcessoDesconectadoID, Me)
                End If
            End If
        End If


    End Sub

    ''' <summary>
    ''' Logs the turn with the equipment ID and the driver's direction, then records it through
    ''' GravaGiro with an empty string and 0 for its last two arguments.
    ''' </summary>
    Private Sub objCQSTCA_GirouBraco(dadosGiro As CqsTca.DadosGiro) Handles objCQSTCA.GirouBracoCatraca
        Dim msg As String = String.Format("Giro - Equipamento ID: {0} - Sentido: {1}", dadosGiro.EquipamentoID, dadosGiro.Sentido)
        log_comu.SalvarLinha(TipoPacoteRegistro.Giro, msg)

        GravaGiro(dadosGiro.EquipamentoID, dadosGiro.Sentido, "", 0)
    End Sub

    ''' <summary>
    ''' Handles a live read from a CqsTca device. It logs the read, asks ProcessaAcessoOnline for a
    ''' decision, sends that decision back, and logs the message shown.
    ''' </summary>
    Private Sub objCQSTCA_RecebeuRegistroOn(dadosRecebidos As CqsTca.DadosAcesso) Handles objCQSTCA.RecebeuDadosOnline
        Dim rtn As New stuRESPOSTA_ONLINE

        ' The read is logged only when the equipment ID is found in lstEQUIPAMENTOS, because the
        ' turnstile flag comes from that entry. The decision and reply below still happen when no
        ' entry is found.
        For ref As Integer = 0 To lstEQUIPAMENTOS.Count - 1 Step 1
            If lstEQUIPAMENTOS(ref).ID = dadosRecebidos.EquipamentoID Then
                log_comu.SalvarLinha(dadosRecebidos.Matricula, dadosRecebidos.DataHora.Date, dadosRecebidos.DataHora.ToString("HH:mm:ss"), dadosRecebidos.EquipamentoCodigo, False, 255, False, dadosRecebidos.SentidoSaida, Not lstEQUIPAMENTOS(ref).Catraca, dadosRecebidos.EquipamentoID, 0, dadosRecebidos.Periferico, "0")
                Exit For
            End If
        Next

        ' The decision is made from the card number, equipment ID, exit flag and peripheral. The
        ' remaining arguments are the same fixed values used by the other vendors' online
        ' handlers.
        rtn = Me.ProcessaAcessoOnline(dadosRecebidos.Matricula, dadosRecebidos.EquipamentoID, dadosRecebidos.SentidoSaida, 255, False, Date.MinValue, dadosRecebidos.Periferico, False, "", 0, False)

        ' The reply is sent before TempoMensagem is defaulted, so the device gets the value
        ' exactly as ProcessaAcessoOnline returned it.
        objCQSTCA.EnviarRespostaOnline(rtn, dadosRecebidos)

        ' A message time of 0 becomes 3 only for the log line written next.
        If rtn.TempoMensagem = 0 Then rtn.TempoMensagem = 3

        Dim msgLog As String = String.Format("{0} ID: {1} {2} {3}", minhaSESSAO.TraduzPalavra("Equipamento", False, False), dadosRecebidos.EquipamentoID, rtn.Mensagem, rtn.TempoMensagem)
        log_comu.SalvarLinha(TipoPacoteRegistro.Mensagem, msgLog)

    End Sub

    ''' <summary>
    ''' Public so driver-generated log lines can be written straight to the same communication log
    ''' with their own packet type.
    ''' </summary>
    Public Sub objCQSTCA_SalvarLog(tipo As TipoPacoteRegistro, linha As String) Handles objCQSTCA.GerouLog
        log_comu.SalvarLinha(tipo, linha)
    End Sub

#End Region


#Region "VETRONIC"

    ''' <summary>
    ''' Vetronic version of the online read flow. It also finds the Vetronic instance whose
    ''' EquipamentoId matches, so the reply goes to the device that sent the read.
    ''' </summary>
    Private Sub objVETRONIC_RegistroOnline(Equipamento As stuEQUIPAMENTO, dadosAcesso As Vetronic.DadosAcesso)
        Dim rtn As New stuRESPOSTA_ONLINE
        Dim msg As String

        For Ref As Integer = 0 To lstEQUIPAMENTOS.Count - 1 Step 1
            If lstEQUIPAMENTOS.Item(Ref).ID = Equipamento.ID Then
                log_comu.SalvarLinha(dadosAcesso.NIdentificador, dadosAcesso.DataHora.Date, dadosAcesso.DataHora.ToString("HH:mm:ss"), Equipamento.Codigo, False, 255, False, dadosAcesso.Saida, Not lstEQUIPAMENTOS(Ref).Catraca, Equipamento.ID, 0, dadosAcesso.Periferico, "0")
                Exit For
            End If
        Next

        rtn = Me.ProcessaAcessoOnline(dadosAcesso.NIdentificador, Equipamento.ID, dadosAcesso.Saida, 255, False, Date.MinValue, dadosAcesso.Periferico, False, "", 0, False)

        Dim idx As Integer
        ' Searches objVETRONIC, the list of driver instances, not lstEQUIPAMENTOS. The index found
        ' there is used only within this list.
        For idx = 0 To objVETRONIC.Count - 1 Step 1
            If objVETRONIC.Item(idx).EquipamentoId = Equipamento.ID Then Exit For
        Next

        ' Unlike the CqsTca reply, the Vetronic reply also carries the identifier that was read.
        objVETRONIC.Item(idx).ResponderAcesso(rtn, dadosAcesso.NIdentificador)

        If rtn.TempoMensagem = 0 Then rtn.TempoMensagem = 3

        msg = String.Format("{0} ID: {1} {2} {3}", minhaSESSAO.TraduzPalavra("Equipamento", False, False), Equipamento.ID, rtn.Mensagem, rtn.TempoMensagem)
        log_comu.SalvarLinha(TipoPacoteRegistro.Mensagem, msg)


    End Sub

    ''' <summary>
    ''' Same as the CqsTca turn handler, using the Vetronic event's equipment ID and direction.
    ''' </summary>
    Private Sub objVETRONIC_GirouBraco(dadosGiro As Vetronic.DadosGiro)

        Dim msg As String = String.Format("Giro - Equipamento ID: {0} - Sentido: {1}", dadosGiro.EquipamentoId, dadosGiro.Sentido)
        log_comu.SalvarLinha(TipoPacoteRegistro.Giro, msg)

        GravaGiro(dadosGiro.EquipamentoId, dadosGiro.Sentido, "", 0)

    End Sub

    ''' <summary>
    ''' Same connection-state steps as objCQSTCA_MudouEstado, keyed by Equipamento.ID instead of a
    ''' bare integer.
    ''' </summary>
    Private Sub objVETRONIC_MudouEstado(Equipamento As stuEQUIPAMENTO, conectado As Boolean)
        If conectado Then
            log_comu.SalvarLinha(TipoPacoteRegistro.Conexao, minhaSESSAO.TraduzPalavra("Equipamento", False, False) & " ID: " & Equipamento.ID & " - Status: " & minhaSESSAO.TraduzPalavra("Conectado", False, False))
        Else
            log_comu.SalvarLinha(TipoPacoteRegistro.Conexao, minhaSESSAO.TraduzPalavra("Equipamento", False, False) & " ID: " & Equipamento.ID & " - Status: " & minhaSESSAO.TraduzPalavra("Desconectado", False, False))
        End If

        Dim idx As Integer = 0
        For idx = 0 To lstEQUIPAMENTOS.Count - 1 Step 1
            If lstEQUIPAMENTOS.Item(idx).ID = Equipamento.ID Then Exit For
        Next

        If idx < arrCONFIGS.Length Then
            arrCONFIGS(idx).Conectado = conectado

            m_processos = New Processos(minhaSESSAO)

            If conectado Then
                'Processo que simula pela primeira vez o status online
                If lstEQUIPAMENTOS(idx).ProcessoConectadoID <> 0 Then
                    m_processos.ExecutaProcesso(lstEQUIPAMENTOS(idx).ProcessoConectadoID, Me)
                End If
            Else
                'Processo que simula pela primeira vez o status OFFLINE
                If lstEQUIPAMENTOS(idx).ProcessoDesconectadoID <> 0 Then
                    m_processos.ExecutaProcesso(lstEQUIPAMENTOS(idx).ProcessoDesconectadoID, Me)
                End If
            End If
        End If

    End Sub

    ''' <summary>
    ''' Processes a batch of Vetronic offline records. On any exception the error is raised to
    ''' listeners through GerouException and the online service is restarted.
    ''' </summary>
    Private Sub objVETRONIC_ReceberRegistrosOffline(registrosOff As List(Of stuDADOSOFFLINE))
        Try
            Dim comOff As New ComunicacaoOffline(minhaSESSAO)
            comOff.ProcessaRegistrosOffline(registrosOff, Nothing)
        Catch ex As Exception
            RaiseEvent GerouException(ex)
            ReiniciarServicoOnline()
        End Try

    End Sub

#End Region

#Region "DimepMadisBioIp"

    ''' <summary>
    ''' Online read from a DimepMadisBioIp device. It logs using the Catraca flag of the event's own
    ''' equipment data, so no lstEQUIPAMENTOS lookup is done before logging.
    ''' </summary>
    Private Sub objDimepMadisBioIp_RegistroOnline(Equipamento As stuEQUIPAMENTO, dadosAcesso As DimepMadisBioIp.DadosAcesso)
        Dim rtn As New stuRESPOSTA_ONLINE

        log_comu.SalvarLinha(dadosAcesso.NIdentificador, dadosAcesso.DataHora.Date, dadosAcesso.DataHora.ToString("HH:mm:ss"), Equipamento.Codigo, False, 255, False, dadosAcesso.Saida, Not Equipamento.Catraca, Equipamento.ID, 0, dadosAcesso.Periferico, "0")

        rtn = Me.ProcessaAcessoOnline(dadosAcesso.NIdentificador, Equipamento.ID, dadosAcesso.Saida, 255, False, Date.MinValue, dadosAcesso.Periferico, False, "", 0, False)

        Dim idx As Integer
        ' Finds the DimepMadisBioIp instance for this equipment so that ResponderAcesso answers
        ' the right device.
        For idx = 0 To objDimepMadisBioIp.Count - 1 Step 1
            If objDimepMadisBioIp.Item(idx).EquipamentoId = Equipamento.ID Then
                Exit For
            End If
        Next

        objDimepMadisBioIp.Item(idx).ResponderAcesso(rtn)

        If rtn.TempoMensagem = 0 Then rtn.TempoMensagem = 3

        Dim msg As String = String.Format("{0} ID: {1} {2} {3}", minhaSESSAO.TraduzPalavra("Equipamento", False, False), Equipamento.ID, rtn.Mensagem, rtn.TempoMensagem)
        log_comu.SalvarLinha(TipoPacoteRegistro.Mensagem, msg)
    End Sub

    ''' <summary>
    ''' Builds the status word with If(conectado, ...), then follows the same state-update steps as
    ''' the other vendors.
    ''' </summary>
    Private Sub objDimepMadisBioIp_MudouEstado(Equipamento As stuEQUIPAMENTO, conectado As Boolean)
        log_comu.SalvarLinha(TipoPacoteRegistro.Conexao, minhaSESSAO.TraduzPalavra("Equipamento", False, False) & " ID: " & Equipamento.ID & " - Status: " & minhaSESSAO.TraduzPalavra(If(conectado, "Conectado", "Desconectado"), False, False))

        Dim idx As Integer = 0
        For idx = 0 To lstEQUIPAMENTOS.Count - 1 Step 1
            If lstEQUIPAMENTOS.Item(idx).ID = Equipamento.ID Then Exit For
        Next

        If idx < arrCONFIGS.Length Then
            arrCONFIGS(idx).Conectado = conectado

            m_processos = New Processos(minhaSESSAO)

            If conectado Then
                'Processo que simula pela primeira vez o status online
                If lstEQUIPAMENTOS(idx).ProcessoConectadoID <> 0 Then
                    m_processos.ExecutaProcesso(lstEQUIPAMENTOS(idx).ProcessoConectadoID, Me)
                End If
            Else
                'Processo que simula pela primeira vez o status OFFLINE
                If lstEQUIPAMENTOS(idx).ProcessoDesconectadoID <> 0 Then
                    m_processos.ExecutaProcesso(lstEQUIPAMENTOS(idx).ProcessoDesconectadoID, Me)
                End If
            End If
        End If

    End Sub

    ''' <summary>
    ''' The device only signals which equipment has pending records. The records are then pulled
    ''' from the matching driver instance, processed, and cleared from it.
    ''' </summary>
    Private Sub objDimepMadisBioIp_RecebeuRegistrosOffline(equipamentoId As Integer)
        Dim comOff As New ComunicacaoOffline(minhaSESSAO)

        ' -1 marks that no driver instance matched, and in that case nothing is collected or
        ' cleared.
        Dim idxEquip As Integer = -1

        For idx = 0 To objDimepMadisBioIp.Count - 1 Step 1
            If objDimepMadisBioIp.Item(idx).EquipamentoId = equipamentoId Then
                idxEquip = idx
                Exit For
            End If
        Next

        If idxEquip <> -1 Then
            Dim registrosOff = objDimepMadisBioIp.Item(idxEquip).RetornarListaRegistrosOffline()
            ' The count is taken before processing so the "Coletados" line reports how many
            ' records were handed over. The ID is padded to five digits, so 42 becomes "00042".
            Dim totalRegistros As Integer = registrosOff.Count

            log_comu.SalvarLinha(TipoPacoteRegistro.Conexao, minhaSESSAO.TraduzPalavra("Inicia coleta registros offline", False, False) & " - " & minhaSESSAO.TraduzPalavra("Equipamento", False, False) & " :" & equipamentoId.ToString("00000"))

            ' ProcessaRegistrosOffline runs before ApagarListaRegistrosOffline. If it throws, the
            ' clear is not reached and the records stay in the driver's list.
            comOff.ProcessaRegistrosOffline(registrosOff, Nothing)

            If totalRegistros > 0 Then
                log_comu.SalvarLinha(TipoPacoteRegistro.Conexao, minhaSESSAO.TraduzPalavra("Coletados", False, False) & " " & totalRegistros.ToString() & " " & minhaSESSAO.TraduzPalavra("registros", False, False).ToLower & " - " & minhaSESSAO.TraduzPalavra("Equipamento", False, False) & " :" & equipamentoId.ToString("00000"))
            End If
            ' The list is cleared whenever an instance matched, including when it had no records.
            objDimepMadisBioIp.Item(idxEquip).ApagarListaRegistrosOffline()
        End If

    End Sub

    ''' <summary>
    ''' Records a DimepMadisBioIp turn only when TipoAcesso is 1 (entry) or 2 (exit). The log line
    ''' is written first in every case.
    ''' </summary>
    Public Sub objDimepMadisBioIp_GirouBraco(dadosEquipamento As stuEQUIPAMENTO, NIdentificador As String, TipoRegistro As Integer, TipoAcesso As Integer)
        ' The identifier is left-padded with zeros to 20 characters, so "123" becomes seventeen
        ' zeros followed by "123".
        log_comu.SalvarLinha(TipoPacoteRegistro.Giro, minhaSESSAO.TraduzPalavra("Equipamento", False, False) & " ID: " & dadosEquipamento.ID & " - Giro: " & NIdentificador.PadLeft(20, "0"c) & " " & TipoRegistro.ToString() & " " & TipoAcesso.ToString())

        Dim idxEquip As Integer = 0

        For idxEquip = 0 To lstEQUIPAMENTOS.Count - 1 Step 1
            If lstEQUIPAMENTOS.Item(idxEquip).ID = dadosEquipamento.ID Then Exit For
        Next

        ' idxEquip is used only for this check, which skips recording when the equipment is not
        ' matched within arrCONFIGS.
        If idxEquip < arrCONFIGS.Length Then

            Dim sentido As Char = " "c
            ' Maps the numeric access type to the letter GravaGiro receives. Any value other than
            ' 1 or 2 leaves the method without recording the turn.
            Select Case TipoAcesso
                Case 1
                    sentido = "E"c
                Case 2
                    sentido = "S"c
                Case Else
                    Exit Sub
            End Select

            GravaGiro(dadosEquipamento.ID, sentido, "", 0)

        End If
    End Sub

#End Region

#Region " TRIX/ZK-ZPASS "

    ''' <summary>
    ''' Events reported by the TRIX/ZK driver are logged and then processed as single offline
    ''' records, the same way as the CqsTca offline handler.
    ''' </summary>
    Private Sub ObjTrixZK_ReportarEventoOnline(dadosEquip As stuEQUIPAMENTO, dadosAcesso As stuDADOSOFFLINE)

        log_comu.SalvarLinha(dadosAcesso.Matricula, dadosAcesso.Data, dadosAcesso.Hora, dadosEquip.Codigo, False, 255, False, If(dadosAcesso.TipoRegistro = TiposRegistroAcesso.Entrada, 0, 1), Not dadosEquip.Catraca, dadosEquip.ID, 0, dadosAcesso.TipoPeriferico, "0")

        Dim registros As New List(Of stuDADOSOFFLINE)
        registros.Add(dadosAcesso)

        Dim comOff As New ComunicacaoOffline(minhaSESSAO)
        comOff.ProcessaRegistrosOffline(registros, Nothing)

    End Sub

    ''' <summary>
    ''' The log line carries only the equipment ID padded to five digits, for example 7 becomes
    ''' "00007", followed by the translated status. The state update is the same as for the other
    ''' vendors.
    ''' </summary>
    Private Sub ObjTrixZK_MudouEstadoConexao(dadosEquip As stuEQUIPAMENTO, conectado As Boolean)
        log_comu.SalvarLinha(TipoPacoteRegistro.Conexao, dadosEquip.ID.ToString().PadLeft(5, "0"c) & " - Status: " & minhaSESSAO.TraduzPalavra(If(conectado, "Conectado", "Desconectado"), False, False))

        Dim idx As Integer = 0
        For idx = 0 To lstEQUIPAMENTOS.Count - 1 Step 1
            If lstEQUIPAMENTOS.Item(idx).ID = dadosEquip.ID Then Exit For
        Next

        If idx < arrCONFIGS.Length Then
            arrCONFIGS(idx).Conectado = conectado

            m_processos = New Processos(minhaSESSAO)
            If conectado Then
                'Processo que simula pela primeira vez o status online
                If lstEQUIPAMENTOS(idx).ProcessoConectadoID <> 0 Then
                    m_processos.ExecutaProcesso(lstEQUIPAMENTOS(idx).ProcessoConectadoID, Me)
                End If
            Else
                'Processo que simula pela primeira vez o status OFFLINE
                If lstEQUIPAMENTOS(idx).ProcessoDesconectadoID <> 0 Then
                    m_processos.ExecutaProcesso(lstEQUIPAMENTOS(idx).ProcessoDesconectadoID, Me)
                End If
            End If
        End If

    End Sub
#End Region

#Region "Control iD"

    ''' <summary>
    ''' Control iD signals an equipment with offline records. They are fetched from the manager,
    ''' processed, and then deleted from it. Any exception is raised through GerouException and does
    ''' not restart the service.
    ''' </summary>
    Private Sub ControliDRegistroOfflineHandler(dadosEquipamento As stuEQUIPAMENTO) Handles m_gerenciadorControliD.RegistroOffline

        Try

            log_comu.SalvarLinha(TipoPacoteRegistro.Conexao, minhaSESSAO.TraduzPalavra("Coletar Registros Offline", False, False) & " - " & minhaSESSAO.TraduzPalavra("Equipamento", False, False) & " ID:" & dadosEquipamento.ID.ToString("00000"))

            ' Records are fetched by equipment ID from m_gerenciadorControliD.
            Dim registros As List(Of stuDADOSOFFLINE) = m_gerenciadorControliD.RetornarListaDadosOffline(dadosEquipamento.ID)

            If registros.Count > 0 Then

                log_comu.SalvarLinha(TipoPacoteRegistro.Conexao, minhaSESSAO.TraduzPalavra("Coletados", False, False) & " " & registros.Count & " " & minhaSESSAO.TraduzPalavra("registros", False, False).ToLower & " - " & minhaSESSAO.TraduzPalavra("Equipamento", False, False) & " ID:" & dadosEquipamento.ID.ToString("00000"))

                ' Using disposes the ComunicacaoOffline instance once the batch has been
                ' processed.
                Using comOff As New ComunicacaoOffline(minhaSESSAO)
                    comOff.ProcessaRegistrosOffline(registros, Nothing)
                End Using

                ' Deletion happens only after processing succeeds and only when records were
                ' returned. An exception in processing leaves the records in the manager.
                m_gerenciadorControliD.ApagarListaDadosOffline(dadosEquipamento.ID)

            End If
        Catch ex As Exception
            RaiseEvent GerouException(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Online read from a Control iD device. The decision from ProcessaAcessoOnline is adjusted for
    ''' two-way readers and for visitors on urn-controlled equipment, logged, and then sent to the
    ''' device.
    ''' </summary>
    Private Sub ControliDRegistroOnlineHandler(dadosEquipamento As stuEQUIPAMENTO, dadosAcesso As Comum.ControliD.DadosAcessoOnline) Handles m_gerenciadorControliD.RegistroOnline

        Try

            ' The event's own time is not used here: the log line takes the current date and time,
            ' and the direction is passed as False.
            log_comu.SalvarLinha(dadosAcesso.Matricula, Date.Now.Date, Date.Now.ToString("HH:mm:ss"), dadosEquipamento.Codigo, False, 255, False, False, Not dadosEquipamento.Catraca, dadosAcesso.EquipamentoId, 0, dadosAcesso.TipoPeriferico, "0")

            Dim respostaOnline As New stuRESPOSTA_ONLINE
            ' Visitor status is looked up before the decision because, on urn-controlled
            ' equipment, it decides which direction is requested.
            respostaOnline.EhVisitante = (New Pessoas(minhaSESSAO)).EhVisitante(dadosAcesso.Matricula)
            respostaOnline.TempoMensagem = 3

            Dim sentidoAcesso As Boolean = False

            ' sentidoAcesso True means exit. Every reader direction other than Saida, including
            ' Ambos, is requested as an entry.
            If dadosAcesso.SentidoAcesso = TiposRespostaOnline.Saida Then
                sentidoAcesso = True
            End If

            ' For a visitor on urn-controlled equipment, the direction comes from the reader type:
            ' a read at the urn reader is requested as an exit.
            If dadosEquipamento.ControlarUrna AndAlso respostaOnline.EhVisitante Then
                sentidoAcesso = dadosAcesso.LeitoraTipoUrna
            End If

            ' This assignment replaces respostaOnline with the returned value, so the checks below
            ' read EhVisitante and Liberacao from the decision result.
            respostaOnline = Me.ProcessaAcessoOnline(dadosAcesso.Matricula, dadosAcesso.EquipamentoId, sentidoAcesso, 255, False, Date.MinValue, dadosAcesso.TipoPeriferico, False, dadosAcesso.Senha, 0, False)

            ' On a two-way reader, a non-visitor who is not denied is allowed in both directions.
            If dadosAcesso.SentidoAcesso = TiposRespostaOnline.Ambos AndAlso respostaOnline.Liberacao <> TiposRespostaOnline.Negada AndAlso (Not respostaOnline.EhVisitante) Then
                respostaOnline.Liberacao = TiposRespostaOnline.Ambos
            End If

            ' A visitor on a two-way reader also gets both directions when the equipment does not
            ' control the urn.
            If dadosAcesso.SentidoAcesso = TiposRespostaOnline.Ambos AndAlso respostaOnline.Liberacao <> TiposRespostaOnline.Negada AndAlso respostaOnline.EhVisitante AndAlso dadosEquipamento.ControlarUrna = False Then
                respostaOnline.Liberacao = TiposRespostaOnline.Ambos
            End If

            ' Example: a visitor at a non-urn reader on urn-controlled equipment, with Liberacao
            ' returned as Saida. The two rules above are skipped (visitor, urn), and this rule
            ' sets Entrada, so the visitor can only enter there.
            If respostaOnline.EhVisitante AndAlso (dadosAcesso.LeitoraTipoUrna = False) AndAlso dadosEquipamento.ControlarUrna AndAlso respostaOnline.Liberacao <> TiposRespostaOnline.Negada Then
                respostaOnline.Liberacao = TiposRespostaOnline.Entrada
            End If

            ' Unlike the other vendors, the message is logged before the reply, with the ID padded
            ' to five digits and TempoMensagem as returned, with no default of 3.
            log_comu.SalvarLinha(TipoPacoteRegistro.Mensagem, String.Format("ID: {0} {1} {2}", dadosEquipamento.ID.ToString("00000"), respostaOnline.Mensagem, respostaOnline.TempoMensagem))

            m_gerenciadorControliD.ResponderOnline(dadosEquipamento.ID, respostaOnline)

        Catch ex As Exception
            RaiseEvent GerouException(ex)
        End Try

    End Sub

    ''' <summary>
    ''' Control iD connection changes follow the same state-update steps as the other vendors,
    ''' inside a Try that reports errors through GerouException.
    ''' </summary>
    Private Sub ControliDEstadoComunicacaoOnlineHandler(dadosEquipamento As stuEQUIPAMENTO, conectado As Boolean) Handles m_gerenciadorControliD.EstadoComunicacaoOnline

        Try

            Dim estadoComunicacao As String

            If conectado Then
                estadoComunicacao = " - " & minhaSESSAO.TraduzPalavra("Conectado", False, False)
            Else
                estadoComunicacao = " - " & minhaSESSAO.TraduzPalavra("Desconectado", False, False)
            End If

            ' The ID is padded to three digits here, so 7 becomes "007", and IDs over 999 keep all
            ' their digits.
            log_comu.SalvarLinha(TipoPacoteRegistro.Conexao, dadosEquipamento.ID.ToString("000") & estadoComunicacao)

            Dim idxEquip As Integer
            For idxEquip = 0 To lstEquipamentos.Count - 1 Step 1
                If lstEquipamentos.Item(idxEquip).ID = dadosEquipamento.ID Then Exit For
            Next

            If idxEquip < arrCONFIGS.Length Then
                arrCONFIGS(idxEquip).Conectado = conectado

                m_processos = New Processos(minhaSESSAO)

                If conectado Then
                    'Processo que simula pela primeira vez o status online
                    If lstEQUIPAMENTOS(idxEquip).ProcessoConectadoID <> 0 Then
                        m_processos.ExecutaProcesso(lstEQUIPAMENTOS(idxEquip).ProcessoConectadoID, Me)
                    End If
                Else
                    'Processo que simula pela primeira vez o status OFFLINE
                    If lstEQUIPAMENTOS(idxEquip).ProcessoDesconectadoID <> 0 Then
                        m_processos.ExecutaProcesso(lstEQUIPAMENTOS(idxEquip).ProcessoDesconectadoID, Me)
                    End If
                End If
            End If
        Catch ex As Exception
            RaiseEvent GerouException(ex)
        End Try

    End Sub

    ''' <summary>
    ''' Converts the Control iD registration type to the letter passed to GravaGiro: S for exit, E
    ''' for entry, N for none.
    ''' </summary>
    Private Sub ControliDGirouBracoHandler(dadosEquipamento As stuEQUIPAMENTO, tipoRegistro As TiposRespostaOnline) Handles m_gerenciadorControliD.GirouBraco

        ' Any other registration type, such as Ambos, leaves sentido at the Char default ChrW(0),
        ' and that value is logged and recorded.
        Dim sentido As Char

        Select Case tipoRegistro
            Case TiposRespostaOnline.Saida
                sentido = "S"c
            Case TiposRespostaOnline.Entrada
                sentido = "E"c
            Case TiposRespostaOnline.Nenhuma
                sentido = "N"c
        End Select

        log_comu.SalvarLinha(TipoPacoteRegistro.Giro, minhaSESSAO.TraduzPalavra("Equipamento", False, False) & " ID: " & dadosEquipamento.ID.ToString("00000") & " " & minhaSESSAO.TraduzPalavra("GIRO", False, False).ToUpper & " " & sentido)

        GravaGiro(dadosEquipamento.ID, sentido, "", 0)

    End Sub

#End Region

#Region " ZK/In.Bio "

    ''' <summary>
    ''' ZK/In.Bio reports its records one at a time. Each is logged and processed as a one-item
    ''' offline batch, like the CqsTca and TRIX/ZK handlers.
    ''' </summary>
    Private Sub ObjZKInBio_ReportarRegistroOffline(Equipamento As stuEQUIPAMENTO, dadosAcesso As stuDADOSOFFLINE)

        log_comu.SalvarLinha(dadosAcesso.Matricula, dadosAcesso.Data, dadosAcesso.Hora, Equipamento.Codigo, False, 255, False, If(dadosAcesso.TipoRegistro = TiposRegistroAcesso.Entrada, 0, 1), Not Equipamento.Catraca, Equipamento.ID, 0, dadosAcesso.TipoPeriferico, "0")

        Dim registros As New List(Of stuDADOSOFFLINE)
        registros.Add(dadosAcesso)

        Dim comOff As New ComunicacaoOffline(minhaSESSAO)
        comOff.ProcessaRegistrosOffline(registros, Nothing)

    End Sub

    ''' <summary>
    ''' Same connection-state steps as the other vendors, but the lookup uses FindIndex instead of a
    ''' loop.
    ''' </summary>
    Private Sub ObjZKInBio_MudouEstadoConexao(dadosEquip As stuEQUIPAMENTO, conectado As Boolean)

        log_comu.SalvarLinha(TipoPacoteRegistro.Conexao, dadosEquip.ID.ToString().PadLeft(5, "0"c) & " - Status: " & minhaSESSAO.TraduzPalavra(If(conectado, "Conectado", "Desconectado"), False, False))

        ' FindIndex returns -1 when no ID matches, so -1 is checked explicitly next to the
        ' arrCONFIGS bound.
        Dim idx As Integer = lstEQUIPAMENTOS.FindIndex(Function(x) x.ID = dadosEquip.ID)
        If idx <> -1 AndAlso idx < arrCONFIGS.Length Then

            arrCONFIGS(idx).Conectado = conectado

            m_processos = New Processos(minhaSESSAO)
            If conectado Then
                'Processo que simula pela primeira vez o status online
                If lstEQUIPAMENTOS(idx).ProcessoConectadoID <> 0 Then
                    m_processos.ExecutaProcesso(lstEQUIPAMENTOS(idx).ProcessoConectadoID, Me)
                End If
            Else
                'Processo que simula pela primeira vez o status OFFLINE
                If lstEQUIPAMENTOS(idx).ProcessoDesconectadoID <> 0 Then
                    m_processos.ExecutaProcesso(lstEQUIPAMENTOS(idx).ProcessoDesconectadoID, Me)
                End If
            End If
        End If

    End Sub

#End Region

End Class
