' Routes access-release requests that arrive through the online service contract to the driver
' object that runs each brand of device. Each of the three release methods finds the equipment by
' ID in lstEQUIPAMENTOS and reads connection state from arrCONFIGS at the same index. It then
' picks a branch from the brand string mapped from the equipment type and returns whether the
' driver reported success, writing a log line through log_comu only on success. Any exception
' raises GerouException, calls ReiniciarServicoOnline and returns False. Fingerprint calls go only
' to objSECBIO, with a Begin/End pair that runs capture on its own thread, and a helper bundles
' the online driver instances into a ComunicacaoOffline object.
Imports System.Threading
Imports Galnelia.Comum
Imports Galnelia.Comum.Equipamentos
Imports Galnelia.Comum.ScannersDigitais
Imports System.Drawing
Imports System.Drawing.Imaging
Imports System.Security.Cryptography
Imports System.Net.Sockets
Imports System.ServiceModel
Imports System.IO
Imports System.Collections.Concurrent

Partial Public Class ComunicacaoOnline
    Implements IWCFServicoOnline

#Region "EQUIPAMENTOS"

#Region "Carregamento na Abertura"

#End Region

#Region "Liberação de Acesso"

#Region "Comuns"

''' <summary>
''' Releases one passage on a device for a person. Returns False when the equipment list is not
''' loaded, the equipment is deactivated or not found, the brand refuses a Nenhuma request, or the
''' brand's driver fails. The portas sequence is read only by the branch that releases several
''' doors.
''' </summary>
Public Function LiberarAcessoPessoa(ByVal IDEquipamento As Integer, ByVal pessoaId As Integer, ByVal respostaOnline As stuRESPOSTA_ONLINE, ByVal portas As IEnumerable(Of Integer)) As Boolean Implements IWCFServicoOnline.LiberarAcessoPessoa
    Try
        ' No equipment list yet means nothing can be matched, so the method returns False without
        ' raising an event or restarting the service.
        If IsNothing(lstEQUIPAMENTOS) Then Return False
        ' eqps is used only to turn an equipment type into its brand string for the Select Case
        ' below.
        Dim eqps As New Comum.ListaEquipamentosDisponiveis(minhaSESSAO)

        Dim respostaAcesso As Boolean = False
        Dim objEquipamentos As New Comum.Equipamentos(minhaSESSAO)
        If objEquipamentos.EstaDesativado(IDEquipamento) Then Return False
        Dim tempoMensagem As Byte

        Dim gravarAcessoLiberacao As Boolean = False
        ' The setting is upper-cased before the comparison, so "true", "True" and "TRUE" all turn
        ' recording on, and any other text turns it off.
        gravarAcessoLiberacao = minhaSESSAO.LerConfig("GravarAcessoLiberacaoPessoa").ToUpper.Equals("TRUE")

        ' Linear search, and the first entry with a matching ID wins. contador also indexes
        ' arrCONFIGS, so both collections must stay in the same order and length.
        For contador = 0 To lstEQUIPAMENTOS.Count - 1
            If lstEQUIPAMENTOS(contador).ID = IDEquipamento Then
                If objEquipamentos.EstaDesativado(IDEquipamento) Then Return False
                tempoMensagem = lstEQUIPAMENTOS(contador).TempoMsg
                ' A zero message time falls back to 3 seconds. For example, TempoMsg 0 gives 3, so
                ' the giro deadline set below is 4 seconds ahead.
                If tempoMensagem = 0 Then tempoMensagem = 3
                ' Upper-casing lets the Case labels, which are all upper case, match regardless of
                ' how the brand is stored.
                Dim marca As String = eqps.RetornaMarca(lstEQUIPAMENTOS(contador).Tipo).ToUpper()
                ' Every brand except GALNELIA refuses a request whose Liberacao is Nenhuma.
                ' GALNELIA still releases and passes respostaOnline on unchanged.
                If marca <> "GALNELIA" AndAlso respostaOnline.Liberacao = TiposRespostaOnline.Nenhuma Then Return False
                Select Case marca
                    Case "HENRY" ' ###################################################### HENRY
                        ' A disconnected device leaves respostaAcesso False, so nothing is logged
                        ' or recorded.
                        If arrCONFIGS(contador).Conectado = True Then
                            Dim i As Integer

                            If lstEQUIPAMENTOS(contador).Tipo = Equipamentos.stuEQUIPAMENTO.tiposEQUIPAMENTOS.HenryMicroAcessoPrimme Then
                                For i = 0 To objPRIMME.Count - 1
                                    If objPRIMME.Item(i).DadosEquipamentoOnline.ID = lstEQUIPAMENTOS(contador).ID Then
                                        ' Only the first matching Primme instance is used, and
                                        ' success is set without reading anything back from the
                                        ' send call.
                                        objPRIMME.Item(i).EnviarLiberacaoCatracaUnica(0, TiposRespostaOnline.LiberarAcesso)
                                        respostaAcesso = True
                                        Exit For
                                    End If
                                Next
                            Else
                                ' Only VersaoEpron 7 is handled in this branch, so any other
                                ' version returns False.
                                If lstEQUIPAMENTOS(contador).VersaoEpron = 7 Then

                                    If mKernel.EnviaTipoCatraca(arrCONFIGS(contador).H7xIndice, Kernel7x.SStatusGiro.csgLibAmbosLados,
                                                                        tempoMensagem) = True Then
                                        ' The deadline is the message time plus one second from
                                        ' now, for example now + 4 s when tempoMensagem is 3. It
                                        ' is stored per device in arrCONFIGS.
                                        arrCONFIGS(contador).DataHoraControlarGiro = Now.AddSeconds(tempoMensagem + 1)
                                        Try
                                            respostaAcesso = True
                                        Catch ex As Exception

                                        End Try
                                    End If
                                End If
                            End If
                        End If
                    Case "GALNELIA" ' ###################################################### GALNELIA

                        ' 2017-03-08 - Liberação por ID. Deve-se verificar se a ID do equipamento esta definido como captor no servidor.

                        respostaAcesso = objSECBIO.AcionamentoAtivado(IDEquipamento)
                        If respostaAcesso = True Then
                            objSECBIO.LiberarAcesso(IDEquipamento, BiometriaGalnelia.TipoLiberacao.Unico, respostaOnline)
                        End If
                    Case "PROVEU"
                        ' A fixed argument is passed here, so the defaulted tempoMensagem is not
                        ' used for this brand.
                        respostaAcesso = objPROVEU.LiberarAcesso(IDEquipamento, 3)
                    Case "TRIX" ' ###################################################### TRIX
                        ' The two real-time turnstile types are driven through the per-device
                        ' objTRIXZK list. Every other type of this brand goes through the single
                        ' objTRIX object.
                        If lstEQUIPAMENTOS(contador).Tipo.Equals(stuEQUIPAMENTO.tiposEQUIPAMENTOS.Catraca_Tempo_Real_ZK_TS_1000) OrElse lstEQUIPAMENTOS(contador).Tipo.Equals(stuEQUIPAMENTO.tiposEQUIPAMENTOS.Catraca_Tempo_Real_ZK_TS_2000) Then

                            If arrCONFIGS(contador).Conectado Then
                                For i = 0 To objTRIXZK.Count - 1
                                    ' The loop does not stop at a match, so if several entries
                                    ' share the ID, the last one's communication result decides
                                    ' the return value.
                                    If IDEquipamento > 0 AndAlso objTRIXZK(i).EquipamentoId = IDEquipamento Then
                                        Dim liberacaoResult = objTRIXZK(i).LiberarAcesso(lstEQUIPAMENTOS(contador))
                                        respostaAcesso = Not (liberacaoResult.ErroComunicacao)
                                    End If
                                Next
                            End If
                        Else
                            respostaAcesso = objTRIX.LiberarAcesso(lstEQUIPAMENTOS(contador), TrixXTM.TipoLiberacao.Unico)
                        End If
                    Case "DIGICON" ' ###################################################### DIGICON
                        ' Only the two mechanical turnstile types are released. Any other type of
                        ' this brand returns False.
                        If lstEQUIPAMENTOS(contador).Tipo = Equipamentos.stuEQUIPAMENTO.tiposEQUIPAMENTOS.CatracasMecanicas_I OrElse
                        lstEQUIPAMENTOS(contador).Tipo = Equipamentos.stuEQUIPAMENTO.tiposEQUIPAMENTOS.CatracasMecanicas_II Then
                            Dim resultado As RespostaMcaNet
                            resultado = objMCANET.LiberarAcesso(lstEQUIPAMENTOS(contador))
                            respostaAcesso = Not resultado.ErroComunicacao
                        End If
                    Case "TECNIBRA" ' ################################################### TECNIBRA
                        If lstEQUIPAMENTOS(contador).Tipo = Equipamentos.stuEQUIPAMENTO.tiposEQUIPAMENTOS.Catraca_Tecnibra_Tecpass Then
                            ' A fresh response is built here instead of using respostaOnline. Its
                            ' text is two translated words, each padded to 16 characters (32 in
                            ' all). PadRight does not truncate, so a longer translation makes the
                            ' text longer.
                            Dim RespostaOnl As New Comum.stuRESPOSTA_ONLINE

                            With RespostaOnl
                                .Mensagem = minhaSESSAO.TraduzPalavra("Acesso").PadRight(16, " ") & minhaSESSAO.TraduzPalavra("Liberado").PadRight(16, " ")
                                .Liberacao = Comum.TiposRespostaOnline.LiberarAcesso
                                .TempoMensagem = tempoMensagem
                            End With

                            ' Only the first objTEC entry whose EquipamentoID matches receives the
                            ' release.
                            For i = 0 To objTEC.Count - 1
                                If lstEQUIPAMENTOS(contador).ID = objTEC(i).EquipamentoID Then
                                    objTEC(i).LiberarAcesso(RespostaOnl)
                                    respostaAcesso = True
                                    Exit For
                                End If
                            Next
                        End If
                    Case "TOPDATA" ' ##################################################### INNERS
                        ' The caller's respostaOnline has its time and text overwritten before
                        ' being passed on. Its Liberacao is kept, which the recording check below
                        ' still reads.
                        respostaOnline.TempoMensagem = tempoMensagem
                        respostaOnline.Mensagem = minhaSESSAO.TraduzPalavra("Acesso").PadRight(16, " ") & minhaSESSAO.TraduzPalavra("Liberado").PadRight(16, " ")
                        ' This driver is addressed by the equipment Codigo, while the branch below
                        ' uses the equipment ID.
                        respostaAcesso = m_gerenciadorInners.LiberarAcessoUnico(lstEQUIPAMENTOS(contador).Codigo, respostaOnline)
                    Case "CONTROL ID"
                        respostaOnline.TempoMensagem = tempoMensagem
                        respostaOnline.Mensagem = minhaSESSAO.TraduzPalavra("Acesso").PadRight(16, " ") & minhaSESSAO.TraduzPalavra("Liberado").PadRight(16, " ")
                        respostaAcesso = m_gerenciadorControliD.LiberarAcessoUnico(lstEQUIPAMENTOS(contador).ID, respostaOnline)
                    Case "ZK"
                        ' Each requested door is released in turn. falhaPorta never resets, so one
                        ' failed door makes the result False even if later doors succeed. For
                        ' example, doors {1, 2} with door 1 failing returns False. An empty portas
                        ' leaves the result False.
                        If arrCONFIGS(contador).Conectado Then
                            For i = 0 To objZK_InBio.Count - 1
                                If objZK_InBio(i).DadosEquipamentoOnline.ID = lstEQUIPAMENTOS(contador).ID Then
                                    '' ALTERAÇÃO PARA ZK INBIO 460.
                                    Dim falhaPorta As Boolean = False
                                    For Each porta In portas
                                        Dim resultado As ZKFPLoad.INBIOAPIRET = objZK_InBio(i).LiberarAcesso(porta, lstEQUIPAMENTOS(contador))
                                        If resultado.ErroComunicacao Then falhaPorta = True
                                        respostaAcesso = Not falhaPorta
                                    Next
                                End If
                            Next
                        End If
                End Select
                ' Recording and logging happen only after a reported success, so a failed release
                ' leaves no trace here.
                If respostaAcesso = True Then
                    If pessoaId > 0 Then
                        ' A passage event is recorded only when all of these hold: the release
                        ' succeeded, pessoaId is positive, the config is "TRUE" in any case,
                        ' and Liberacao is not Nenhuma. A GALNELIA release with Nenhuma
                        ' therefore opens the device but records no event.
                        If gravarAcessoLiberacao = True AndAlso respostaOnline.Liberacao <> Comum.TiposRespostaOnline.Nenhuma Then
                            ' The event is written through a new EventosRegistrosEstacionamento
                            ' built on the current session.
                            Dim eventos As New EventosRegistrosEstacionamento(minhaSESSAO)
                            Dim registro As EventosRegistrosEstacionamento.stuREGISTRO

                            With registro
                                ' Date and time are stored separately. The date is cut to midnight
                                ' through a short-date round trip, and the time is passed to
                                ' Segundos as 24-hour text.
                                .Data = CDate(Now.Date.ToShortDateString())
                                .Hora = Comum.modPUBLICO.Segundos(Now.ToString("HH:mm:ss"))
                                .EquipamentoID = IDEquipamento
                                .PessoaID = pessoaId
                                .Tipo = EventosRegistrosEstacionamento.TipoRegistro.Registro
                                .Descricao = minhaSESSAO.TraduzPalavra("Acesso liberado")
                            End With

                            eventos.IncluirRegistro(registro)
                        End If
                    End If

                    log_comu.SalvarLinha(Comum.TipoPacoteRegistro.ProcessamentoComum, minhaSESSAO.TraduzPalavra("Libera acesso") & " - " & minhaSESSAO.TraduzPalavra("Equipamento") & " ID: " & IDEquipamento.ToString)
                End If

                ' Returns as soon as the matching equipment is handled, so no later entries are
                ' examined.
                Return respostaAcesso
            End If
        Next
    Catch ex As System.Exception
        RaiseEvent GerouException(ex)
        ' Every exception in this method triggers a service restart before the False return.
        ReiniciarServicoOnline()
        Return False
    End Try
    ' Reached only when no equipment in the list has the requested ID.
    Return False
End Function

''' <summary>
''' Puts a device into continuous release. Unlike the single release, this method has no Nenhuma
''' check and records no passage event. Brands without a Case here return False.
''' </summary>
Public Function LiberarAcessoContinuo(ByVal IDEquipamento As Integer) As Boolean Implements IWCFServicoOnline.LiberarAcessoContinuo
    Try
        If IsNothing(lstEQUIPAMENTOS) Then Return False
        Dim eqps As New Comum.ListaEquipamentosDisponiveis(minhaSESSAO)

        Dim respostaAcesso As Boolean = False
        Dim objEquipamentos As New Comum.Equipamentos(minhaSESSAO)
        If objEquipamentos.EstaDesativado(IDEquipamento) Then Return False
        Dim tempoMensagem As Byte
        For contador = 0 To lstEQUIPAMENTOS.Count - 1
            If lstEQUIPAMENTOS(contador).ID = IDEquipamento Then

                tempoMensagem = lstEQUIPAMENTOS(contador).TempoMsg
                Dim marca As String = eqps.RetornaMarca(lstEQUIPAMENTOS(contador).Tipo).ToUpper
                Select Case marca
                    Case "HENRY" ' ###################################################### HENRY
                        If arrCONFIGS(contador).Conectado = True Then
                            Dim i As Integer
                            If lstEQUIPAMENTOS(contador).Tipo = Equipamentos.stuEQUIPAMENTO.tiposEQUIPAMENTOS.HenryMicroAcessoPrimme Then
                                For i = 0 To objPRIMME.Count - 1
                                    If objPRIMME.Item(i).DadosEquipamentoOnline.ID = lstEQUIPAMENTOS(contador).ID Then
                                        ' The Primme driver's own return value is the result here,
                                        ' unlike the single-release branch.
                                        respostaAcesso = objPRIMME.Item(i).EnviarLiberacaoCatracaContinuo(HenryPrimmeAcesso.TipoLiberacaoCatraca.LiberacaoContinua)
                                        Exit For
                                    End If
                                Next
                            Else
                                If lstEQUIPAMENTOS(contador).VersaoEpron = 7 Then

                                    ' The release is sent with no time limit. NaoControlarGiro is
                                    ' set to mark the device as held open, and
                                    ' CancelarAcessoContinuo clears it again.
                                    If arrCONFIGS(contador).Conectado = True AndAlso mKernel.EnviaTipoCatraca(arrCONFIGS(contador).H7xIndice, Kernel7x.SStatusGiro.csgLibAmbosLadosForever, 0) = True Then
                                        arrCONFIGS(contador).NaoControlarGiro = True
                                        respostaAcesso = True
                                    End If
                                End If
                            End If
                        End If

                    Case "GALNELIA"
                        respostaAcesso = objSECBIO.AcionamentoAtivado(IDEquipamento)
                        If respostaAcesso = True Then
                            ' A new, empty response is passed, because continuous release carries
                            ' no message from the caller.
                            objSECBIO.LiberarAcesso(IDEquipamento, BiometriaGalnelia.TipoLiberacao.Contínua, New stuRESPOSTA_ONLINE)
                        End If

                    Case "TOPDATA" ' ##################################################### INNERS

                        respostaAcesso = m_gerenciadorInners.LiberarAcessoContinuo(lstEQUIPAMENTOS(contador).Codigo)
                    Case "PROVEU"
                        ' This brand reports success without any device call.
                        respostaAcesso = True
                    Case "TRIX" ' ###################################################### TRIX
                        ' Instead of the lstEQUIPAMENTOS entry, the equipment record is passed to
                        ' LocalizarEquipamento by ID and then handed to the driver.
                        Dim objEquipamentos2 As New Comum.Equipamentos(minhaSESSAO)
                        Dim eq As Equipamentos.stuEQUIPAMENTO
                        objEquipamentos2.LocalizarEquipamento(IDEquipamento, eq)
                        respostaAcesso = objTRIX.LiberarAcesso(eq, Comum.TrixXTM.TipoLiberacao.Continuo)

                    Case "DIGICON" ' ###################################################### DIGICON
                        If lstEQUIPAMENTOS(contador).Tipo = Equipamentos.stuEQUIPAMENTO.tiposEQUIPAMENTOS.CatracasMecanicas_I OrElse
                            lstEQUIPAMENTOS(contador).Tipo = Equipamentos.stuEQUIPAMENTO.tiposEQUIPAMENTOS.CatracasMecanicas_II Then
                            Dim resultado As RespostaMcaNet
                            ' Success means the driver reported no communication error. Only the
                            ' two mechanical turnstile types are handled.
                            resultado = objMCANET.LiberarAcessoContinuo(lstEQUIPAMENTOS(contador))
                            respostaAcesso = Not resultado.ErroComunicacao
                        End If

                    Case "CONTROL ID"
                        respostaAcesso = m_gerenciadorControliD.LiberarAcessoContinuo(lstEQUIPAMENTOS(contador).ID)
                End Select
                ' Only successful continuous releases are logged.
                If respostaAcesso = True Then
                    log_comu.SalvarLinha(Comum.TipoPacoteRegistro.ProcessamentoComum, minhaSESSAO.TraduzPalavra("Libera acesso contínuo") & " - " & minhaSESSAO.TraduzPalavra("Equipamento") & " ID: " & IDEquipamento.ToString)
                End If

                Return respostaAcesso
            End If
        Next
    Catch ex As System.Exception
        RaiseEvent GerouException(ex)
        ReiniciarServicoOnline()
        Return False
    End Try
    Return False
End Function

''' <summary>
''' Ends a continuous release, following the same lookup, brand dispatch and error handling as
''' LiberarAcessoContinuo.
''' </summary>
Public Function CancelarAcessoContinuo(ByVal IDEquipamento As Integer) As Boolean Implements IWCFServicoOnline.CancelarAcessoContinuo
    Try
        If IsNothing(lstEQUIPAMENTOS) Then Return False
        Dim eqps As New Comum.ListaEquipamentosDisponiveis(minhaSESSAO)

        Dim respostaAcesso As Boolean = False
        Dim objEquipamentos As New Comum.Equipamentos(minhaSESSAO)
        If objEquipamentos.EstaDesativado(IDEquipamento) Then Return False
        Dim tempoMensagem As Byte
        For contador = 0 To lstEQUIPAMENTOS.Count - 1
            If lstEQUIPAMENTOS(contador).ID = IDEquipamento Then

                tempoMensagem = lstEQUIPAMENTOS(contador).TempoMsg
                Dim marca As String = eqps.RetornaMarca(lstEQUIPAMENTOS(contador).Tipo).ToUpper
                Select Case marca
                    Case "HENRY" ' ###################################################### HENRY
                        ' Unlike the release methods, this brand branch does not check arrCONFIGS
                        ' Conectado before sending.
                        If lstEQUIPAMENTOS(contador).Tipo = Equipamentos.stuEQUIPAMENTO.tiposEQUIPAMENTOS.HenryMicroAcessoPrimme Then
                            For i = 0 To objPRIMME.Count - 1
                                If objPRIMME.Item(i).DadosEquipamentoOnline.ID = lstEQUIPAMENTOS(contador).ID Then
                                    respostaAcesso = objPRIMME.Item(i).CancelarLiberacaoCatracaContinuo()
                                    Exit For
                                End If
                            Next
                        Else
                            If lstEQUIPAMENTOS(contador).VersaoEpron = 7 Then
                                ' The result comes from RetornaEstadoBracoHenry7x for this index,
                                ' and NaoControlarGiro is cleared whatever that result is.
                                respostaAcesso = RetornaEstadoBracoHenry7x(contador)

                                arrCONFIGS(contador).NaoControlarGiro = False
                            End If
                        End If

                    Case "GALNELIA"
                        respostaAcesso = objSECBIO.AcionamentoAtivado(IDEquipamento)
                        ' The cancel is sent through the same LiberarAcesso call, with the Cancela
                        ' type and an empty response.
                        If respostaAcesso = True Then objSECBIO.LiberarAcesso(IDEquipamento, BiometriaGalnelia.TipoLiberacao.Cancela, New Comum.stuRESPOSTA_ONLINE)

                    Case "TOPDATA" ' ##################################################### INNERS

                        respostaAcesso = m_gerenciadorInners.CancelarAcessoContinuo(lstEQUIPAMENTOS(contador).Codigo)

                    Case "PROVEU"
                        ' As with the release, this brand reports success without contacting a
                        ' device.
                        respostaAcesso = True

                    Case "TRIX" ' ###################################################### TRIX
                        Dim objEquipamentos2 As New Comum.Equipamentos(minhaSESSAO)
                        Dim eq As Equipamentos.stuEQUIPAMENTO
                        objEquipamentos2.LocalizarEquipamento(IDEquipamento, eq)
                        ' Cancelling also goes through LiberarAcesso, selected by the Cancela
                        ' type, on an equipment record passed to LocalizarEquipamento by ID.
                        respostaAcesso = objTRIX.LiberarAcesso(eq, Comum.TrixXTM.TipoLiberacao.Cancela)

                    Case "DIGICON" ' ###################################################### DIGICON
                        If lstEQUIPAMENTOS(contador).Tipo = Equipamentos.stuEQUIPAMENTO.tiposEQUIPAMENTOS.CatracasMecanicas_I OrElse
                            lstEQUIPAMENTOS(contador).Tipo = Equipamentos.stuEQUIPAMENTO.tiposEQUIPAMENTOS.CatracasMecanicas_II Then
                            Dim resultado As RespostaMcaNet
                            resultado = objMCANET.CancelarAcessoContinuo(lstEQUIPAMENTOS(contador))
                            respostaAcesso = Not resultado.ErroComunicacao
                        End If

                    Case "CONTROL ID"
                        respostaAcesso = m_gerenciadorControliD.CancelarAcessoContinuo(lstEQUIPAMENTOS(contador).ID)
                End Select
                ' Only successful cancellations are logged.
                If respostaAcesso = True Then
                    log_comu.SalvarLinha(Comum.TipoPacoteRegistro.ProcessamentoComum, minhaSESSAO.TraduzPalavra("Cancela acesso contínuo") & " - " & minhaSESSAO.TraduzPalavra("Equipamento") & " ID: " & IDEquipamento.ToString)
                End If

                Return respostaAcesso
            End If
        Next
    Catch ex As Exception
        RaiseEvent GerouException(ex)
        ReiniciarServicoOnline()
        Return False
    End Try
    Return False
End Function

#End Region

#Region "Liberação por Tag"

''' <summary>
''' Looks up a person by matricula for a tag read. It calls ProcessaAcessoOnline with the matricula
''' and equipment ID, fixed values for every other parameter, and returns that response unchanged.
''' </summary>
Public Function ProcuraPessoaServidor(ByVal matricula As String, ByVal IDEquipamento As Integer) As stuRESPOSTA_ONLINE Implements IWCFServicoOnline.ProcuraPessoaServidor
    Return ProcessaAcessoOnline(matricula, IDEquipamento, False, 255, False, Date.MinValue, TiposPerifericos.SemPeriferico, True, "", 0, False)
End Function

#End Region

#Region "Scanners Digitais"

''' <summary>
''' Only GalneliaCaptor is captured. Any other scanner returns an empty TemplateScanner.
''' </summary>
Public Function CapturarUmaDigital(ByVal tipoScanner As TiposBiometrias, ByVal templateComparar() As Byte, fazerCadastramento As Boolean) As TemplateScanner Implements IWCFServicoOnline.CapturarUmaDigital
    ' Starts as an empty TemplateScanner, so unsupported scanner types return it untouched.
    Dim resultado As TemplateScanner = New TemplateScanner
    Select Case tipoScanner
        Case TiposBiometrias.GalneliaCaptor
            resultado = objSECBIO.CapturarUmaDigital(templateComparar, fazerCadastramento)
    End Select

    ' Any captured image is encoded as JPEG into BytesImagem and Imagem is cleared, so the
    ' returned object carries only the byte array.
    If Not resultado.Imagem Is Nothing Then
        Using stream As New MemoryStream()
            resultado.Imagem.Save(stream, ImageFormat.Jpeg)
            resultado.BytesImagem = stream.ToArray()
        End Using
        resultado.Imagem = Nothing
    End If

    Return resultado
End Function

''' <summary>
''' Capture runs on a new thread, and the callback gets a ResultadoCapturarDigitalAsync holding
''' the result. The method returns that same object, holding the state, and it is what
''' EndCapturarUmaDigital expects. The callback must not be Nothing, because it is called
''' without a check.
''' </summary>
Public Function BeginCapturarUmaDigital(ByVal tipoScanner As TiposBiometrias, ByVal templateComparar() As Byte, fazerCadastramento As Boolean, ByVal callback As AsyncCallback, ByVal estado As Object) As IAsyncResult Implements IWCFServicoOnline.BeginCapturarUmaDigital
    ' The async result object keeps the caller's estado and is shared between this method, the
    ' worker thread and EndCapturarUmaDigital.
    Dim resultadoCapturarDigital = New ResultadoCapturarDigitalAsync(estado)
    Dim threadCapturarDigital As New Thread(Sub()
                                                Try
                                                    ' If capture throws, the exception is raised as
                                                    ' GerouException and ResultadoCaptura is not
                                                    ' assigned by this call. Completion and the callback
                                                    ' still follow.
                                                    resultadoCapturarDigital.ResultadoCaptura = Me.CapturarUmaDigital(tipoScanner, templateComparar, fazerCadastramento)
                                                Catch ex As Exception
                                                    RaiseEvent GerouException(ex)
                                                End Try
                                                ' Concluir runs before the callback, so the object
                                                ' is already marked complete when the callback calls
                                                ' EndCapturarUmaDigital.
                                                resultadoCapturarDigital.Concluir()
                                                callback(resultadoCapturarDigital)
                                            End Sub)
    threadCapturarDigital.Start()

    ' Returns right after the thread starts, before capture finishes.
    Return resultadoCapturarDigital
End Function

Public Function EndCapturarUmaDigital(ByVal resultado As System.IAsyncResult) As TemplateScanner Implements IWCFServicoOnline.EndCapturarUmaDigital
    ' The cast throws if the IAsyncResult did not come from BeginCapturarUmaDigital.
    Return DirectCast(resultado, ResultadoCapturarDigitalAsync).ResultadoCaptura
End Function

''' <summary>
''' Only GalneliaCaptor can be cancelled. Other scanner types do nothing.
''' </summary>
Public Sub CancelaCapturarUmaDigital(ByVal tipoScanner As TiposBiometrias) Implements IWCFServicoOnline.CancelaCapturarUmaDigital
    Select Case tipoScanner
        Case TiposBiometrias.GalneliaCaptor
            ' Cancels the capture in objSECBIO, which is the same object CapturarUmaDigital uses
            ' for this scanner type.
            objSECBIO.CancelaCapturaUmaDigital()
    End Select
End Sub

''' <summary>
''' This method is not part of IWCFServicoOnline. It returns False for any scanner other than
''' GalneliaCaptor.
''' </summary>
Public Function ConferirDigital(ByVal tipoScanner As TiposBiometrias, ByVal template() As Byte, ByVal digitalId As Integer) As Boolean
    Dim resultado As Boolean = False
    Select Case tipoScanner

        Case TiposBiometrias.GalneliaCaptor
            ' Checks the template against the stored fingerprint digitalId in objSECBIO. Other
            ' scanner types leave the result False.
            resultado = objSECBIO.ConferirDigital(template, digitalId)

    End Select
    Return resultado
End Function

#End Region

#End Region

#End Region

#Region "Funções Auxiliares"

''' <summary>
''' Builds a ComunicacaoOffline that shares this instance's online driver objects. Some are picked
''' for the given equipment ID through lookup helpers, and the others are passed whole as shared
''' objects.
''' </summary>
Private Function RetornarComunicacaoOffline(equipamentoId As Integer) As ComunicacaoOffline
    Dim resultado As New ComunicacaoOffline(minhaSESSAO)
    resultado.objHENRY7X_ONLINE = RetornaInstanciaHenry7xComunicacaoServidor(equipamentoId)
    resultado.objPROVEU_ONLINE = objPROVEU
    resultado.objMCANET_ONLINE = objMCANET
    resultado.objCQSTCA_ONLINE = objCQSTCA
    If Not IsNothing(objDimepMadisBioIp) Then
        ' Find returns the first item whose createOnline_CommunicationOffline result has the
        ' matching equipamentoId, calling that method on each item it checks. When the list is
        ' Nothing the field is left unset.
        resultado.objDimepMadisBioIp_ONLINE = objDimepMadisBioIp.Find(Function(item) item.createOnline_CommunicationOffline(minhaSESSAO).equipamentoId = equipamentoId)
    End If
    resultado.objPRIMME_ONLINE = RetornarInstanciaPrimme(equipamentoId)
    resultado.objINTERLAKEN_ONLINE = RetornarInstanciaInterlaken(equipamentoId)
    resultado.objNEOKOROS_ONLINE = objNEOKOROS
    resultado.objZigLock_ONLINE = objZigLock
    resultado.objBioliteNet_ONLINE = RetornarInstanciaBioliteNet(equipamentoId)
    resultado.objInbio_ONLINE = RetornarInstanciaZkInbio(equipamentoId)
    resultado.objCHECK_IN_ONLINE = objCHECK_IN
    resultado.objGERENCIADOR_INNERS_ONLINE = Me.m_gerenciadorInners
    resultado.objGERENCIADOR_CONTROL_ID_ONLINE = Me.m_gerenciadorControliD
    resultado.objGERENCIADOR_ZKPUSH_ONLINE = Me.m_gerenciadorZKPush

    ' The returned object refers to the same driver instances, so it acts on the devices this
    ' class is already connected to.
    Return resultado
End Function

#End Region

End Class
