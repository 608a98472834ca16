' Receives events from the access devices, the sensor boards and the turnstile link, and exposes
' the service interface's offline operations. Access requests are logged to log_comu, decided by
' ProcessaAcessoOnline and answered back to the same device. Turnstile rotations go to GravaGiro.
' Connection changes and sensor changes start configured processes through a fresh Processos held
' in the shared m_processos field. lstEQUIPAMENTOS and arrCONFIGS are read by the same index, so a
' device's position in one must match its position in the other. Most handlers report errors by
' raising GerouException and then calling ReiniciarServicoOnline.
Imports Galnelia.Comum

Partial Public Class ComunicacaoOnline
    Implements Comum.IWCFServicoOnline

#Region "Variáveis"

    'Declarações das variaveis para os equipamentos

    'EVENTOS--------------------------------------------------------------

#End Region

#Region "Serviço Galnelia 1000"
    ''' <summary>
    ''' Answers an online access request from a Galnelia 1000 device. The reply starts as a denial
    ''' showing "Sem resposta" and "Tente novamente", each centered at width 16, shown for 3. If
    ''' ProcessaAcessoOnline throws before returning, this default reply is what gets sent.
    ''' </summary>
    Private Sub objSECMCANET_RegistroOnline(ByVal Registro As Comum.SecMCANet.McaNetRegistro)
        Dim RespOnline As Comum.stuRESPOSTA_ONLINE

        RespOnline.Liberacao = Comum.TiposRespostaOnline.AcessoNaoPermitido
        RespOnline.Mensagem = Comum.modPUBLICO.CentralizaTexto(minhaSESSAO.TraduzPalavra("Sem resposta", True), 16) & Comum.modPUBLICO.CentralizaTexto(minhaSESSAO.TraduzPalavra("Tente novamente", False), 16)
        RespOnline.TempoMensagem = 3

        ' Finds the position of the requesting equipment in objSECMCANET. The reply at the end of
        ' the method is sent through the object at that position.
        Dim Ind As Integer
        For Ind = 0 To objSECMCANET.Count - 1
            If objSECMCANET.Item(Ind).EquipamentoID = Registro.EquipamentoID Then Exit For
        Next

        Try
            Dim TipoPerif As TiposPerifericos = TiposPerifericos.Indefinido
            ' Converts the device's peripheral enum into the application's TiposPerifericos. Any
            ' value not listed here becomes SeculoID, not Indefinido.
            Select Case Registro.Periferico
                Case Comum.SecMCANet.McaNetTipoPeriferico.Biometria : TipoPerif = TiposPerifericos.Biometria
                Case Comum.SecMCANet.McaNetTipoPeriferico.CartaoMagnetico : TipoPerif = TiposPerifericos.CartaoMagnetico
                Case Comum.SecMCANet.McaNetTipoPeriferico.CartaoProximidade : TipoPerif = TiposPerifericos.CartaoProximidade
                Case Comum.SecMCANet.McaNetTipoPeriferico.Prox_MIFARE : TipoPerif = TiposPerifericos.Prox_MIFARE
                Case Comum.SecMCANet.McaNetTipoPeriferico.Senha : TipoPerif = TiposPerifericos.Senha
                Case Else
                    TipoPerif = Comum.TiposPerifericos.SeculoID
            End Select

            ' Records the raw request before any decision is made: identifier, today's date, the
            ' time as HH:mm, the exit flag, the equipment and the peripheral. The remaining fields
            ' are zero or empty.
            log_comu.SalvarLinha(Registro.NIdentificador,
                Now.Date, Now.ToString("HH:mm"),
                "", 0, 0, 0, Registro.EhSaida, 0, Registro.EquipamentoID, 0, TipoPerif, "")

            ' The returned structure replaces the default reply entirely, including its message
            ' and display time.
            RespOnline = ProcessaAcessoOnline(Registro.NIdentificador,
                                      Registro.EquipamentoID,
                                      Registro.EhSaida,
                                      Byte.MaxValue,
                                      False,
                                      Date.MinValue,
                                      TipoPerif,
                                      False,
                                      String.Empty,
                                      0,
                                      False)

            TipoPerif = TiposPerifericos.Indefinido
            ' A decision that comes back with a display time of 0 is given the same 3 used by the
            ' default reply.
            If RespOnline.TempoMensagem = 0 Then
                RespOnline.TempoMensagem = 3
            End If
        Catch ex As System.Exception
            ' The service is restarted, but execution continues to the reply block below, so the
            ' device still gets an answer.
            RaiseEvent GerouException(ex)
            ReiniciarServicoOnline()
        End Try

        Try
            ' Sent in its own Try so that a failure during the decision does not stop the device
            ' from being answered.
            objSECMCANET(Ind).EnviaRespostaOnline(RespOnline.Liberacao, RespOnline.Mensagem, RespOnline.TempoMensagem)

            ' Writes the equipment ID padded to five digits, then the liberation value, then the
            ' message. For example, equipment 12 with message "OK" gives "00012 <value> OK". The
            ' unary plus makes the liberation value print as a number.
            log_comu.SalvarLinha(Comum.TipoPacoteRegistro.Status, Registro.EquipamentoID.ToString("00000") & " " & (+RespOnline.Liberacao).ToString & " " & RespOnline.Mensagem)
        Catch ex As System.Exception
            RaiseEvent GerouException(ex)
            ReiniciarServicoOnline()
        End Try
    End Sub

    ''' <summary>
    ''' Handles a Galnelia 1000 turnstile rotation. An exit is recorded as 'S' and anything else as
    ''' 'E'. For equipment 7 exiting, the log line is "00007 - GIRO: S", with the translated word in
    ''' uppercase.
    ''' </summary>
    Private Sub objSECMCANET_SensorGiroCatraca(ByVal EquipamentoID As Integer, ByVal EhSaida As Boolean)
        Dim SB As New System.Text.StringBuilder
        Dim Delimitador As Char
        If EhSaida Then Delimitador = "S"c Else Delimitador = "E"c

        SB.Append(EquipamentoID.ToString("00000"))
        SB.Append(" - ")
        SB.Append(minhaSESSAO.TraduzPalavra("Giro", False).ToUpper)
        SB.Append(": ")
        SB.Append(Delimitador)

        log_comu.SalvarLinha(Comum.TipoPacoteRegistro.Requisicao, SB.ToString)
        ' The Galnelia 1000 path has no virtual equipment, so 0 is passed.
        Call GravaGiro(EquipamentoID, Delimitador, "", 0)
    End Sub

    ''' <summary>
    ''' Handles a Galnelia 1000 connection change. It logs the change, stores the new state in
    ''' arrCONFIGS and runs either the connected process or the disconnected process set for the
    ''' equipment.
    ''' </summary>
    Private Sub objSECMCANET_MudouEstadoOnline(ByVal Conectado As Boolean, ByVal EquipamentoID As Integer)
        Dim SB As New System.Text.StringBuilder
        SB.Append(EquipamentoID.ToString("00000"))
        SB.Append(" - ")
        If Conectado Then
            SB.Append(minhaSESSAO.TraduzPalavra("Conectado", False))
        Else
            SB.Append(minhaSESSAO.TraduzPalavra("Desconectado", False))
        End If

        log_comu.SalvarLinha(Comum.TipoPacoteRegistro.Requisicao, SB.ToString)

        ' Integer.MaxValue acts as the "not found" marker. If no equipment matches, the range
        ' check below ends the method without touching arrCONFIGS.
        Dim TempID As Integer = Integer.MaxValue
        Try
            'carrega o obj de Equipamentos
            Dim p As Integer
            For p = 0 To lstEQUIPAMENTOS.Count - 1
                If lstEQUIPAMENTOS.Item(p).ID = EquipamentoID Then
                    'marca como desconectado para nao verificar toda a lista de equipamentos 
                    TempID = p
                    Exit For
                End If
            Next
            ' Also guards against a position found in lstEQUIPAMENTOS that has no matching entry
            ' in arrCONFIGS.
            If TempID >= arrCONFIGS.Length Then
                Exit Sub
            End If
            arrCONFIGS(TempID).Conectado = Conectado

            ' A new Processos replaces the shared m_processos field on every connection change.
            m_processos = New Processos(minhaSESSAO)
            ' The process ID is used as the condition itself. A zero ID means no process is
            ' configured, and nothing runs.
            If arrCONFIGS(TempID).Conectado AndAlso lstEQUIPAMENTOS.Item(TempID).ProcessoConectadoID Then
                m_processos.ExecutaProcesso(lstEQUIPAMENTOS.Item(TempID).ProcessoConectadoID, Me)
            End If

            If Not arrCONFIGS(TempID).Conectado Then
                'executa os processos encerrados quando desconectado 
                If lstEQUIPAMENTOS.Item(TempID).ProcessoDesconectadoID Then
                    m_processos.ExecutaProcesso(lstEQUIPAMENTOS.Item(TempID).ProcessoDesconectadoID, Me)
                End If
            End If
        Catch ex As System.Exception
            ' This path records the error with GravaErro instead of raising GerouException. It
            ' still restarts the service.
            Comum.modPUBLICO.GravaErro(minhaSESSAO, ex)
            ReiniciarServicoOnline()
        End Try

    End Sub

    ''' <summary>
    ''' Offline records from the Galnelia 1000 are processed in the same way as those from MCANet.
    ''' </summary>
    Private Sub objSECMCANET_ReceberRegistrosOff(ByVal RegistrosOff As System.Collections.Generic.List(Of Comum.stuDADOSOFFLINE))
        ' A separate ComunicacaoOffline is created for each batch. Nothing is passed as the second
        ' argument to ProcessaRegistrosOffline.
        Dim CO As New ComunicacaoOffline(minhaSESSAO)

        CO.ProcessaRegistrosOffline(RegistrosOff, Nothing)
    End Sub

    ''' <summary>
    ''' Passes device communication text straight into the request log.
    ''' </summary>
    Private Sub objSECMCANET_LogComunicacao(ByVal Texto As String)
        log_comu.SalvarLinha(Comum.TipoPacoteRegistro.Requisicao, Texto)
    End Sub

#End Region

#Region "Serviço MCANet"

    ''' <summary>
    ''' Denies a pending access on an MCANet device, using the last event structure stored for that
    ''' equipment in arrCONFIGS.
    ''' </summary>
    Private Sub objMCANET_NegarAcessoPendente(ByVal equipamentoId As Integer) Handles objMCANET.NegarAcessoPendente
        Try
            Dim EvEst As New EventosRegistrosEstacionamento(minhaSESSAO, False)
            Dim Obj_RegOn As EventosRegistrosEstacionamento.stuREGISTRO

            'evento negar acesso Ponte Neg
            Dim stuEquip As EventosRegistrosEstacionamento.stuREGISTRO

            'procura qual equipamento mandou registro 
            Dim PosEquipamento As Integer
            For PosEquipamento = 0 To lstEQUIPAMENTOS.Count - 1
                If equipamentoId = lstEQUIPAMENTOS.Item(PosEquipamento).ID Then
                    ' The last-access time is updated as soon as the equipment is found, even if
                    ' the method exits below because there is no person.
                    arrCONFIGS(PosEquipamento).UltimoAcesso = Now
                    stuEquip = arrCONFIGS(PosEquipamento).EstruturaEventosRegistros
                    Exit For
                End If
            Next
            ' If the loop runs to the end without a match, the counter equals Count and there is
            ' nothing to deny.
            If PosEquipamento = lstEQUIPAMENTOS.Count Then Exit Sub

            ' A stored event with no person ID gives nothing to deny, so the method stops.
            If stuEquip.PessoaID = Nothing Then Exit Sub

            'preenche o objeto 
            Obj_RegOn = stuEquip
            ' The description is replaced by the display message for blocked entry, with its
            ' leading spaces removed, before the denial is recorded.
            Obj_RegOn.Descricao = RetornarMensagemDisplay("MSG_Bloq_Entrada_dig").TrimStart
            EvEst.NegarAcesso(Obj_RegOn)
        Catch ex As System.Exception
            RaiseEvent GerouException(ex)
            ReiniciarServicoOnline()
        End Try
    End Sub

    ''' <summary>
    ''' Collects offline records from MCANet. It logs the start of collection, processes the
    ''' records, logs how many were collected and then clears the device-side list.
    ''' </summary>
    Private Sub objMCANET_RecebeuRegistrosOffline(ByVal EquipamentosOnline As System.Collections.Generic.List(Of Integer)) Handles objMCANET.RecebeuRegistrosOffline
        Dim ComOff As New ComunicacaoOffline(minhaSESSAO)
        Dim RegOff As List(Of Comum.stuDADOSOFFLINE) = objMCANET.RetornarListaDadosOffline
        ' The count is taken before processing, so the log below reports the size of the list as
        ' it was received.
        Dim QtdRegistros As Integer = RegOff.Count

        ' Lists the equipment IDs separated by ", ". For IDs 3 and 7 the line ends with ":3, 7".
        log_comu.SalvarLinha(Comum.TipoPacoteRegistro.Requisicao, minhaSESSAO.TraduzPalavra("Inicia coleta registros offline") & " - " & _
                    minhaSESSAO.TraduzPalavra("Equipamentos") & " :" & String.Join(", ", EquipamentosOnline.ToArray))

        ComOff.ProcessaRegistrosOffline(RegOff, Nothing)

        ' A summary line is written only when records arrived. For 15 records from IDs 3 and 7 it
        ' reads "Coletados 15 registros - Equipamentos :3,7", in translated words, with no space
        ' after the comma.
        If QtdRegistros > 0 Then
            log_comu.SalvarLinha(Comum.TipoPacoteRegistro.Requisicao, minhaSESSAO.TraduzPalavra("Coletados") & " " & _
                        QtdRegistros.ToString & " " & minhaSESSAO.TraduzPalavra("registros").ToLower & " - " & _
                        minhaSESSAO.TraduzPalavra("Equipamentos") & " :" & String.Join(",", EquipamentosOnline.ToArray))
        End If

        ' The list is cleared only after ProcessaRegistrosOffline returns, so records are
        ' processed before they are discarded. If processing throws, this line is not reached.
        Call objMCANET.ApagarListaDadosOffline()
    End Sub

    ''' <summary>
    ''' Works like the Galnelia 1000 connection handler, with two differences. The ID is padded to
    ''' three digits (equipment 5 logs "005 - Conectado"), and errors are raised through
    ''' GerouException.
    ''' </summary>
    Private Sub objMCANET_MudouEstadoOnline(ByVal conectado As Boolean, ByVal equipamentoId As Integer) Handles objMCANET.MudouEstadoOnline
        Dim Texto As String
        Dim TempId As Integer = Integer.MaxValue
        Try
            If conectado Then
                Texto = " - " & minhaSESSAO.TraduzPalavra("Conectado")
            Else
                Texto = " - " & minhaSESSAO.TraduzPalavra("Desconectado")
            End If

            log_comu.SalvarLinha(Comum.TipoPacoteRegistro.Requisicao, equipamentoId.ToString("000") & Texto)

            'carrega o obj de Equipamentos
            Dim p As Integer
            For p = 0 To lstEQUIPAMENTOS.Count - 1
                If lstEQUIPAMENTOS.Item(p).ID = equipamentoId Then
                    'marca como desconectado para nao verificar toda a lista de equipamentos 
                    TempId = p
                    Exit For
                End If
            Next

            ' TempId stays at Integer.MaxValue when the ID is not in lstEQUIPAMENTOS, so this
            ' check also covers an unknown equipment.
            If TempId >= arrCONFIGS.Length Then
                Exit Sub
            End If

            arrCONFIGS(TempId).Conectado = conectado

            m_processos = New Processos(minhaSESSAO)
            ' As in the other connection handler, a zero process ID counts as no process and
            ' nothing runs.
            If arrCONFIGS(TempId).Conectado AndAlso lstEQUIPAMENTOS.Item(TempId).ProcessoConectadoID Then
                m_processos.ExecutaProcesso(lstEQUIPAMENTOS.Item(TempId).ProcessoConectadoID, Me)
            End If

            If Not arrCONFIGS(TempId).Conectado Then
                'executa os processos quando ficar offline 
                If lstEQUIPAMENTOS.Item(TempId).ProcessoDesconectadoID Then
                    m_processos.ExecutaProcesso(lstEQUIPAMENTOS.Item(TempId).ProcessoDesconectadoID, Me)
                End If
            End If
        Catch ex As System.Exception
            RaiseEvent GerouException(ex)
            ReiniciarServicoOnline()
        End Try
    End Sub

    ''' <summary>
    ''' Handles an MCANet turnstile rotation. A Saida direction becomes 'S' and every other
    ''' direction becomes 'E'. Unlike the Galnelia 1000 path, the virtual equipment ID is passed on
    ''' to GravaGiro.
    ''' </summary>
    Private Sub objMCANET_GirouBracoCatraca(ByVal dadosGiro As Comum.DigiconMcaNet.DadosGiro) Handles objMCANET.GirouBraco
        Dim TipoGiro As Char
        Dim SB As New System.Text.StringBuilder

        If dadosGiro.Sentido = TiposRegistroAcesso.Saida Then TipoGiro = "S"c Else TipoGiro = "E"c

        SB.Append(dadosGiro.EquipamentoID.ToString("00000"))
        SB.Append(" - ")
        SB.Append(minhaSESSAO.TraduzPalavra("Giro", False).ToUpper)
        SB.Append(": ")
        SB.Append(TipoGiro)

        log_comu.SalvarLinha(Comum.TipoPacoteRegistro.Requisicao, SB.ToString)

        Call GravaGiro(dadosGiro.EquipamentoID, TipoGiro, "", dadosGiro.EquipamentoVirtualId)

    End Sub

    ''' <summary>
    ''' Same flow as the Galnelia 1000 handler. A default denial is prepared, the decision replaces
    ''' it, and the reply is sent in its own Try so the device is always answered.
    ''' </summary>
    Private Sub objMCANET_RecebeuRegistroOnline(ByVal registro As Comum.DigiconMcaNet.DadosAcessoOnline) Handles objMCANET.RecebeuRegistroOnline
        Dim respostaOnline As Comum.stuRESPOSTA_ONLINE

        respostaOnline.Senha = String.Empty
        respostaOnline.Liberacao = TiposRespostaOnline.AcessoNaoPermitido
        respostaOnline.Mensagem = Comum.modPUBLICO.CentralizaTexto(minhaSESSAO.TraduzPalavra("Sem resposta", True), 16) & Comum.modPUBLICO.CentralizaTexto(minhaSESSAO.TraduzPalavra("Tente novamente", False), 16)
        respostaOnline.TempoMensagem = 3
        respostaOnline.Senha = String.Empty

        Try
            ' The registration number is logged as text, and the exit flag is derived from the
            ' direction.
            log_comu.SalvarLinha(registro.Matricula.ToString(),
                Now.Date, Now.ToString("HH:mm"),
                "", 0, 0, 0, registro.Sentido = TiposRegistroAcesso.Saida, 0, registro.EquipamentoDados.ID, 0, registro.Periferico, "")

            ' Nothing for a Date parameter is Date.MinValue in Visual Basic, so this passes the
            ' same date as the Galnelia 1000 path does.
            respostaOnline = ProcessaAcessoOnline(registro.Matricula.ToString,
                                                 registro.EquipamentoDados.ID,
                                                 registro.Sentido = TiposRegistroAcesso.Saida,
                                                 Byte.MaxValue,
                                                 False,
                                                 Nothing,
                                                 registro.Periferico,
                                                 False,
                                                 String.Empty,
                                                 registro.EquipamentoVirtualId,
                                                 False)

            ' A zero display time returned by the decision is replaced with 3, as in the default
            ' reply.
            If respostaOnline.TempoMensagem = 0 Then
                respostaOnline.TempoMensagem = 3
            End If

        Catch ex As System.Exception
            RaiseEvent GerouException(ex)
            ReiniciarServicoOnline()
        End Try

        Try
            ' The reply is addressed by the equipment's Codigo, converted with CInt, together with
            ' the reader that read the credential and the registration number.
            Call objMCANET.ResponderAcessoOnline(respostaOnline,
                                                 CInt(registro.EquipamentoDados.Codigo),
                                                 registro.LeitoraId,
                                                 registro.Matricula.ToString)

            ' Uses the same status line format as the Galnelia 1000 path: the five-digit equipment
            ' ID, the numeric liberation value and the message.
            log_comu.SalvarLinha(Comum.TipoPacoteRegistro.Status, registro.EquipamentoDados.ID.ToString("00000") & " " & (+respostaOnline.Liberacao).ToString & " " & respostaOnline.Mensagem)

        Catch ex As System.Exception
            RaiseEvent GerouException(ex)
            ReiniciarServicoOnline()
        End Try
    End Sub

    ''' <summary>
    ''' Runs the process on a new thread, so the device event returns without waiting for the
    ''' process to finish. The equipment ID received here is not passed on.
    ''' </summary>
    Private Sub objMCANET_ExecutarProcesso(ByVal processoId As Integer, ByVal equipamentoId As Long) Handles objMCANET.ExecutarProcesso
        m_processos = New Processos(minhaSESSAO)
        Dim MeuThread As New Threading.Thread(Sub() m_processos.ExecutaProcesso(processoId, Me))
        MeuThread.Start()
    End Sub

#End Region

#Region "Comunicações Offline"

    ''' <summary>
    ''' Gets its ComunicacaoOffline from RetornarComunicacaoOffline, and the Using block disposes it
    ''' after the send. The request is logged as "Enviar configurações ID: 00012" for equipment 12.
    ''' </summary>
    Public Function EnviarConfiguracoes(ByVal IdEquipamento As Integer) As Comum.stuRESPOSTA_OFFLINE Implements Comum.IWCFServicoOnline.EnviarConfiguracoes
        Dim Resposta As Comum.stuRESPOSTA_OFFLINE
        Using CO As ComunicacaoOffline = RetornarComunicacaoOffline(IdEquipamento)
            log_comu.SalvarLinha(Comum.TipoPacoteRegistro.Requisicao, _
                minhaSESSAO.TraduzPalavra("Enviar configurações") & " ID: " & IdEquipamento.ToString("00000"))
            Resposta = CO.EnviaConfiguracoes(IdEquipamento, True)
        End Using
        Return Resposta
    End Function

    ''' <summary>
    ''' DadosEquipamento is passed by reference to RecebeConfiguracoes, so the caller's structure
    ''' receives whatever that method writes into it.
    ''' </summary>
    Public Function ReceberConfiguracoes(ByVal IdEquipamento As Integer, ByRef DadosEquipamento As Comum.Equipamentos.stuEQUIPAMENTO) As Comum.stuRESPOSTA_OFFLINE Implements Comum.IWCFServicoOnline.ReceberConfiguracoes
        Dim Resposta As Comum.stuRESPOSTA_OFFLINE
        Using CO As ComunicacaoOffline = RetornarComunicacaoOffline(IdEquipamento)
            log_comu.SalvarLinha(Comum.TipoPacoteRegistro.Requisicao, _
                 minhaSESSAO.TraduzPalavra("Receber configurações") & " ID: " & IdEquipamento.ToString("00000"))
            Resposta = CO.RecebeConfiguracoes(IdEquipamento, DadosEquipamento, True)
        End Using
        Return Resposta
    End Function

    ''' <summary>
    ''' Builds a ComunicacaoOffline that shares this service's objMCANET, so the command goes out
    ''' through the existing online MCANet object.
    ''' </summary>
    Public Function EnviaComandoEquipamento(ByVal IDEquipamento As Integer, ByVal comando As Comum.DigiconMcaNet.TipoComando) As Comum.stuRESPOSTA_OFFLINE Implements Comum.IWCFServicoOnline.EnviaComandoEquipamento
        Dim co As New ComunicacaoOffline(minhaSESSAO)
        co.objMCANET_ONLINE = Me.objMCANET
        Return co.EnviaComandoEquipamento(IDEquipamento, comando, True)

    End Function

    ''' <summary>
    ''' Passes the firmware path to ComunicacaoOffline unchanged, using the shared online MCANet
    ''' object.
    ''' </summary>
    Public Function AtualizarFirmware(ByVal IDEquipamento As Integer, ByVal caminho As String) As Comum.stuRESPOSTA_OFFLINE Implements Comum.IWCFServicoOnline.AtualizarFirmware

        Dim co As New ComunicacaoOffline(minhaSESSAO)
        co.objMCANET_ONLINE = Me.objMCANET
        Return co.AtualizarFirmware(IDEquipamento, caminho, True)
    End Function

    ''' <summary>
    ''' Passes the date range and the rejected-records table through to SolicitarBackupAcessos on a
    ''' ComunicacaoOffline that shares the online MCANet object.
    ''' </summary>
    Public Function SolicitarBackupDeAcessos(ByVal IdEquipamento As Integer, ByVal dataInicial As Date, ByVal dataFim As Date, ByVal datatableRejeitados As Comum.DataTableRejeitados) As Comum.stuRESPOSTA_OFFLINE Implements Comum.IWCFServicoOnline.SolicitarBackupDeAcessos

        Dim co As New ComunicacaoOffline(minhaSESSAO)
        co.objMCANET_ONLINE = Me.objMCANET
        Return co.SolicitarBackupAcessos(IdEquipamento, dataInicial, dataFim, datatableRejeitados, True)
    End Function

    ''' <summary>
    ''' Sends the holiday list through a ComunicacaoOffline that shares the online MCANet object.
    ''' </summary>
    Public Function EnviarListaFeriados(ByVal IdEquipamento As Integer) As Comum.stuRESPOSTA_OFFLINE Implements Comum.IWCFServicoOnline.EnviarListaFeriados
        Dim co As New ComunicacaoOffline(minhaSESSAO)
        co.objMCANET_ONLINE = Me.objMCANET
        Return co.EnviarListaFeriados(IdEquipamento, True)
    End Function

    ''' <summary>
    ''' Sends the card map of the given type through a ComunicacaoOffline that shares the online
    ''' MCANet object.
    ''' </summary>
    Public Function EnviarMapaCartao(ByVal IdEquipamento As Integer, ByVal tipo As Comum.DigiconMcaNet.TipoMapa) As Comum.stuRESPOSTA_OFFLINE Implements Comum.IWCFServicoOnline.EnviarMapaCartao
        Dim co As New ComunicacaoOffline(minhaSESSAO)
        co.objMCANET_ONLINE = Me.objMCANET
        Return co.EnviarMapaCartao(IdEquipamento, tipo, True)

    End Function

    ''' <summary>
    ''' The table is created here and handed to ReceberStatusEquipamento to be filled. The method
    ''' returns the table, not the response structure.
    ''' </summary>
    Public Function ReceberStatusEquipamento(ByVal IdEquipamento As Integer) As System.Data.DataTable Implements Comum.IWCFServicoOnline.ReceberStatusEquipamento
        Dim retorno As DataTable = New DataTable
        Using CO As ComunicacaoOffline = RetornarComunicacaoOffline(IdEquipamento)
            Dim resposta As Comum.stuRESPOSTA_OFFLINE = CO.ReceberStatusEquipamento(IdEquipamento, retorno, True)
            ' A DataTable with no TableName cannot be serialized, and this table is returned
            ' across the service interface.
            retorno.TableName = "TabelaStatus"
        End Using
        Return retorno
    End Function

    ''' <summary>
    ''' Returns Nothing when the response reports a communication error. Otherwise it returns the
    ''' table that RetornarListaEquipamento put into datatTemp.
    ''' </summary>
    Public Function RetornarListaEquipamento(ByVal IdEquipamento As Integer) As System.Data.DataTable Implements Comum.IWCFServicoOnline.RetornarListaEquipamento
        Dim co As New ComunicacaoOffline(minhaSESSAO)
        co.objMCANET_ONLINE = Me.objMCANET
        Dim datatTemp As DataTable = Nothing
        Dim retorno As Comum.stuRESPOSTA_OFFLINE = co.RetornarListaEquipamento(IdEquipamento, datatTemp, True)
        If retorno.ErroComunicacao Then
            Return Nothing
        Else
            Return datatTemp
        End If

    End Function

    ''' <summary>
    ''' Erases the list of the given type through a ComunicacaoOffline that shares the online MCANet
    ''' object.
    ''' </summary>
    Public Function ApagarLista(ByVal IdEquipamento As Integer, ByVal tipo As Comum.DigiconMcaNet.TipoLista) As Comum.stuRESPOSTA_OFFLINE Implements Comum.IWCFServicoOnline.ApagarLista
        Dim co As New ComunicacaoOffline(minhaSESSAO)
        co.objMCANET_ONLINE = Me.objMCANET
        Return co.ApagarLista(IdEquipamento, tipo, True)
    End Function

    ''' <summary>
    ''' Cancels an offline communication. The ComunicacaoOffline is built around the shared online
    ''' MCANet object, so the cancellation reaches communication made through that object.
    ''' </summary>
    Public Sub CancelarComunicacaoOffline(ByVal IdEquipamento As Integer) Implements Comum.IWCFServicoOnline.CancelarComunicacaoOffline
        Dim co As New ComunicacaoOffline(minhaSESSAO)
        co.objMCANET_ONLINE = Me.objMCANET
        co.CancelarComunicacao(IdEquipamento, True)
    End Sub
#End Region

    ''' <summary>
    ''' Passes biometric collection progress text straight into the request log.
    ''' </summary>
    Private Sub objMCANET_MensagemColetaBiometrias(ByVal Texto As String) Handles objMCANET.MensagemColetaBiometrias
        log_comu.SalvarLinha(Comum.TipoPacoteRegistro.Requisicao, Texto)
    End Sub

#Region "Monitoramento dos sensores no MIO_Galnelia"
    ''' <summary>
    ''' Turns a sensor change on a board into a configured process. Each board whose equipment ID
    ''' matches is checked. The sensor number, 1 to 24, selects a pair of process settings, and the
    ''' state picks one of the two. For example, sensor 3 becoming Ativo uses Sensor3ProcessoAtivar,
    ''' and any other state uses Sensor3ProcessoDesativar.
    ''' </summary>
    Private Sub mMIOSeries_MudouEstadoSensor(ByVal Estado As CommboxMIO.EstadoInput, ByVal Id_Equip As Integer, ByVal NumSensor As Integer)


        log_comu.SalvarLinha(Galnelia.Comum.TipoPacoteRegistro.Evento, minhaSESSAO.TraduzPalavra("Estado") & "=" & Estado & " IdEquip=" & Id_Equip.ToString & " NumSensor=" & NumSensor.ToString)

        Try
            Dim InfProcesso As Integer = 0

            Dim n As Integer
            ' Every board is checked. If two boards share an equipment ID, the later match
            ' overwrites InfProcesso.
            For n = 0 To mMIOSeries.Length - 1

                If mMIOSeries(n).DadosEquipamento.ID = Id_Equip Then
                    With mMIOSeries(n).ConfigPlaca
                        Select Case NumSensor
                            Case 1
                                If Estado = CommboxMIO.EstadoInput.Ativo Then
                                    InfProcesso = .Sensor1ProcessoAtivar
                                Else
                                    InfProcesso = .Sensor1ProcessoDesativar
                                End If
                            Case 2
                                If Estado = CommboxMIO.EstadoInput.Ativo Then
                                    InfProcesso = .Sensor2ProcessoAtivar
                                Else
                                    InfProcesso = .Sensor2ProcessoDesativar
                                End If
                            Case 3
                                If Estado = CommboxMIO.EstadoInput.Ativo Then
                                    InfProcesso = .Sensor3ProcessoAtivar
                                Else
                                    InfProcesso = .Sensor3ProcessoDesativar
                                End If
                            Case 4
                                If Estado = CommboxMIO.EstadoInput.Ativo Then
                                    InfProcesso = .Sensor4ProcessoAtivar
                                Else
                                    InfProcesso = .Sensor4ProcessoDesativar
                                End If
                            Case 5
                                If Estado = CommboxMIO.EstadoInput.Ativo Then
                                    InfProcesso = .Sensor5ProcessoAtivar
                                Else
                                    InfProcesso = .Sensor5ProcessoDesativar
                                End If
                            Case 6
                                If Estado = CommboxMIO.EstadoInput.Ativo Then
                                    InfProcesso = .Sensor6ProcessoAtivar
                                Else
                                    InfProcesso = .Sensor6ProcessoDesativar
                                End If
                            Case 7
                                If Estado = CommboxMIO.EstadoInput.Ativo Then
                                    InfProcesso = .Sensor7ProcessoAtivar
                                Else
                                    InfProcesso = .Sensor7ProcessoDesativar
                                End If
                            Case 8
                                If Estado = CommboxMIO.EstadoInput.Ativo Then
                                    InfProcesso = .Sensor8ProcessoAtivar
                                Else
                                    InfProcesso = .Sensor8ProcessoDesativar
                                End If
                            Case 9
                                If Estado = CommboxMIO.EstadoInput.Ativo Then
                                    InfProcesso = .Sensor9ProcessoAtivar
                                Else
                                    InfProcesso = .Sensor9ProcessoDesativar
                                End If
                            Case 10
                                If Estado = CommboxMIO.EstadoInput.Ativo Then
                                    InfProcesso = .Sensor10ProcessoAtivar
                                Else
                                    InfProcesso = .Sensor10ProcessoDesativar
                                End If
                            Case 11
                                If Estado = CommboxMIO.EstadoInput.Ativo Then
                                    InfProcesso = .Sensor11ProcessoAtivar
                                Else
                                    InfProcesso = .Sensor11ProcessoDesativar
                                End If
                            Case 12
                                If Estado = CommboxMIO.EstadoInput.Ativo Then
                                    InfProcesso = .Sensor12ProcessoAtivar
                                Else
                                    InfProcesso = .Sensor12ProcessoDesativar
                                End If
                            Case 13
                                If Estado = CommboxMIO.EstadoInput.Ativo Then
                                    InfProcesso = .Sensor13ProcessoAtivar
                                Else
                                    InfProcesso = .Sensor13ProcessoDesativar
                                End If
                            Case 14
                                If Estado = CommboxMIO.EstadoInput.Ativo Then
                                    InfProcesso = .Sensor14ProcessoAtivar
                                Else
                                    InfProcesso = .Sensor14ProcessoDesativar
                                End If
                            Case 15
                                If Estado = CommboxMIO.EstadoInput.Ativo Then
                                    InfProcesso = .Sensor15ProcessoAtivar
                                Else
                                    InfProcesso = .Sensor15ProcessoDesativar
                                End If
                            Case 16
                                If Estado = CommboxMIO.EstadoInput.Ativo Then
                                    InfProcesso = .Sensor16ProcessoAtivar
                                Else
                                    InfProcesso = .Sensor16ProcessoDesativar
                                End If
                            Case 17
                                If Estado = CommboxMIO.EstadoInput.Ativo Then
                                    InfProcesso = .Sensor17ProcessoAtivar
                                Else
                                    InfProcesso = .Sensor17ProcessoDesativar
                                End If
                            Case 18
                                If Estado = CommboxMIO.EstadoInput.Ativo Then
                                    InfProcesso = .Sensor18ProcessoAtivar
                                Else
                                    InfProcesso = .Sensor18ProcessoDesativar
                                End If
                            Case 19
                                If Estado = CommboxMIO.EstadoInput.Ativo Then
                                    InfProcesso = .Sensor19ProcessoAtivar
                                Else
                                    InfProcesso = .Sensor19ProcessoDesativar
                                End If
                            Case 20
                                If Estado = CommboxMIO.EstadoInput.Ativo Then
                                    InfProcesso = .Sensor20ProcessoAtivar
                                Else
                                    InfProcesso = .Sensor20ProcessoDesativar
                                End If
                            Case 21
                                If Estado = CommboxMIO.EstadoInput.Ativo Then
                                    InfProcesso = .Sensor21ProcessoAtivar
                                Else
                                    InfProcesso = .Sensor21ProcessoDesativar
                                End If
                            Case 22
                                If Estado = CommboxMIO.EstadoInput.Ativo Then
                                    InfProcesso = .Sensor22ProcessoAtivar
                                Else
                                    InfProcesso = .Sensor22ProcessoDesativar
                                End If
                            Case 23
                                If Estado = CommboxMIO.EstadoInput.Ativo Then
                                    InfProcesso = .Sensor23ProcessoAtivar
                                Else
                                    InfProcesso = .Sensor23ProcessoDesativar
                                End If
                            Case 24
                                If Estado = CommboxMIO.EstadoInput.Ativo Then
                                    InfProcesso = .Sensor24ProcessoAtivar
                                Else
                                    InfProcesso = .Sensor24ProcessoDesativar
                                End If
                            Case Else
                                ' A sensor number outside 1 to 24 is recorded as an error.
                                ' InfProcesso keeps its previous value, so no process runs unless
                                ' an earlier board set one.
                                Comum.modPUBLICO.GravaErro(minhaSESSAO, New Exception(minhaSESSAO.TraduzPalavra("Sensor não esperado foi acionado.") & NumSensor.ToString))
                        End Select
                    End With
                End If
            Next

            ' Zero means no process is set for this sensor and state, so only a nonzero value
            ' starts a process.
            If InfProcesso <> 0 Then
                log_comu.SalvarLinha(Galnelia.Comum.TipoPacoteRegistro.Requisicao, minhaSESSAO.TraduzPalavra("Evento/Processo para equipamento") & " " & Id_Equip.ToString)
                'passo o comando para rodar o Processo/Evento
                m_processos = New Processos(minhaSESSAO)

                m_processos.ExecutaProcesso(InfProcesso, Me)
            End If
        Catch ex As System.Exception
            ' Errors here are only recorded. The service is not restarted.
            Comum.modPUBLICO.GravaErro(minhaSESSAO, ex)
        End Try
    End Sub
#End Region


#Region "Evento link_MIO_Galnelia"

    ''' <summary>
    ''' Turnstile rotation from the link. The side character is passed to GravaGiro as received,
    ''' with virtual equipment 0.
    ''' </summary>
    Private Sub objTEC_Girou(ByVal Lado As Char, ByVal Id_Equipamento As Integer)
        log_comu.SalvarLinha(Galnelia.Comum.TipoPacoteRegistro.Evento, Id_Equipamento.ToString("00000") & " - GIRO " & Lado.ToString)

        Call GravaGiro(Id_Equipamento, Lado, "", 0)
    End Sub

    ''' <summary>
    ''' A card deposit into the safe is only logged. No process or record is created.
    ''' </summary>
    Private Sub objTEC_DepositouCartao(ByVal Id_Equipamento As Integer)
        log_comu.SalvarLinha(Galnelia.Comum.TipoPacoteRegistro.Evento, Id_Equipamento.ToString("00000") & " - DEPOSITOU CARTAO NO COFRE")
    End Sub

    ''' <summary>
    ''' Errors from the link follow the same path as device errors: raise GerouException, then
    ''' restart the service.
    ''' </summary>
    Private Sub objTEC_Erro(ByVal Erro As System.Exception)
        RaiseEvent GerouException(Erro)
        ReiniciarServicoOnline()
    End Sub


#End Region

End Class
