' Sends maintenance commands to one access-control equipment record, either through a remote
' service channel or through a local driver for the equipment's brand, and reports the outcome in
' a stuRESPOSTA_OFFLINE. Each command method runs the same sequence: load the equipment by id,
' drop it from the online session if it is marked online, choose the route, run the command,
' overwrite the result if the equipment is disabled, then reconnect it and clear its communicating
' mark. The class-level fields _servicoOnline, _comunicandoServidor and the driver references such
' as objMCANET are set and released inside each call, so concurrent calls on one instance would
' share them. Two helpers list the biometric types in use and the per-type maximum count.
Imports System.ServiceModel
Imports Galnelia.Comum
Imports Galnelia.Comum.classes
Imports Galnelia.Comum.Equipamentos
Imports Galnelia.Comum.Equipamentos.Madis
Imports Galnelia.Comum.ScannersDigitais

Partial Public Class ComunicacaoOffline
    Implements IDisposable

    ''' <summary>
    ''' Maps a biometric type to a fixed maximum count. For example, BioSc gives 2 when
    ''' modPUBLICO.ESPECIAL_PROC_SP is set and 10 otherwise, ZkFinger gives 2, ZkIrisBio gives 5 and
    ''' Biofacial gives 9.
    ''' </summary>
    Public Function RetornaQuantidadeMaxDigitais(ByVal TipoBiometria As Galnelia.Comum.ScannersDigitais.TiposBiometrias) As Integer
        Select Case TipoBiometria
            Case ScannersDigitais.TiposBiometrias.BioSc
                ' BioSc is the only type whose limit depends on a global setting; every other case
                ' returns a constant.
                If Comum.modPUBLICO.ESPECIAL_PROC_SP Then
                    Return 2
                Else
                    Return 10
                End If
            Case ScannersDigitais.TiposBiometrias.Topdata
                Return 1
            Case ScannersDigitais.TiposBiometrias.Dex2Digital
                Return 1
            Case ScannersDigitais.TiposBiometrias.DigicomCS
                Return 1
            Case ScannersDigitais.TiposBiometrias.Secugen
                Return 10
            Case ScannersDigitais.TiposBiometrias.CardiasN
                Return 10
            Case ScannersDigitais.TiposBiometrias.Iclass
                Return 10
            Case ScannersDigitais.TiposBiometrias.Suprema
                Return 10
            Case ScannersDigitais.TiposBiometrias.ZkFinger
                Return 2
            Case ScannersDigitais.TiposBiometrias.ZkFace
                Return 10
            Case ScannersDigitais.TiposBiometrias.ZkIrisBio
                Return 5
            Case ScannersDigitais.TiposBiometrias.UrtechIrisBio
                Return 10
            Case ScannersDigitais.TiposBiometrias.SecugenCV
                Return 5
            Case ScannersDigitais.TiposBiometrias.Futronic
                Return 1
            Case ScannersDigitais.TiposBiometrias.DigitalPersona
                Return 10
            Case ScannersDigitais.TiposBiometrias.Madis
                Return 1
            Case ScannersDigitais.TiposBiometrias.HenryBioLeitor
                Return 10
            Case ScannersDigitais.TiposBiometrias.Biofacial
                Return 9
            Case ScannersDigitais.TiposBiometrias.ControliD
                Return 10
            Case ScannersDigitais.TiposBiometrias.Galnelia
                Return 5
            Case ScannersDigitais.TiposBiometrias.BioWeb
                Return 1
            ' Any type without its own case ends here, and Nothing converted to the Integer return
            ' type yields 0, so callers receive 0 instead of an exception.
            Case Else
                Return Nothing
        End Select
    End Function

    ''' <summary>
    ''' Builds the array of biometric types in use by running one existence query per type against
    ''' the equipamentos table. Types are appended in the order of the checks below, and each type
    ''' appears at most once because each has a single guarded Add. The result is an empty array
    ''' when nothing matches.
    ''' </summary>
    Public Function RetornaListaBiometrias() As Galnelia.Comum.ScannersDigitais.TiposBiometrias()
        Dim listaScanners As New List(Of TiposBiometrias)
        Dim objConsultas As New Galnelia.Comum.Consultas(minhaSESSAO)
        ' The disabled-row filter is built once and appended to every query, so only active
        ' equipment counts. BooleanSQL renders False in the form the database expects.
        Dim filtroEquipamento As String = " and desativado = " & objConsultas.BooleanSQL(False)

        ' Only existence matters here: the type is added as soon as TemRegistros reports a row for
        ' those tipo codes, whatever the number of matching rows.
        If objConsultas.TemRegistros("select id from equipamentos where tipo = 14 " & filtroEquipamento, 1) = True Then listaScanners.Add(TiposBiometrias.Dex2Digital)
        If objConsultas.TemRegistros("select id from equipamentos where tipo in (3, 4) " & filtroEquipamento, 1) = True Then listaScanners.Add(TiposBiometrias.BioSc)
        If objConsultas.TemRegistros("select id from equipamentos where tipo = 5 " & filtroEquipamento, 1) = True Then listaScanners.Add(TiposBiometrias.Topdata)
        If objConsultas.TemRegistros("select id from equipamentos where tipo in (8, 22, 24) " & filtroEquipamento, 1) = True Then listaScanners.Add(TiposBiometrias.DigicomCS)
        If objConsultas.TemRegistros("select id from equipamentos where tipo = 12 " & filtroEquipamento, 1) = True Then listaScanners.Add(TiposBiometrias.Secugen)
        If objConsultas.TemRegistros("select id from equipamentos where tipo = 11 " & filtroEquipamento, 1) = True Then listaScanners.Add(TiposBiometrias.CardiasN)
        If objConsultas.TemRegistros("select id from equipamentos where tipo in (17, 31) " & filtroEquipamento, 1) = True Then listaScanners.Add(TiposBiometrias.Iclass)
        If objConsultas.TemRegistros("select id from equipamentos where tipo = 19 " & filtroEquipamento, 1) = True Then listaScanners.Add(TiposBiometrias.Suprema)
        If objConsultas.TemRegistros("select id from equipamentos where tipo = 20 " & filtroEquipamento, 1) = True Then listaScanners.Add(TiposBiometrias.ZkFinger)
        If objConsultas.TemRegistros("select id from equipamentos where tipo = 18 " & filtroEquipamento, 1) = True Then listaScanners.Add(TiposBiometrias.ZkIrisBio)
        If objConsultas.TemRegistros("select id from equipamentos where tipo = 16 " & filtroEquipamento, 1) = True Then listaScanners.Add(TiposBiometrias.UrtechIrisBio)
        If objConsultas.TemRegistros("select id from equipamentos where tipo = 27 " & filtroEquipamento, 1) = True Then listaScanners.Add(TiposBiometrias.Futronic)
        If objConsultas.TemRegistros("select id from equipamentos where tipo = 25 " & filtroEquipamento, 1) = True Then listaScanners.Add(TiposBiometrias.SecugenCV)
        If objConsultas.TemRegistros("select id from equipamentos where tipo = 29 " & filtroEquipamento, 1) = True Then listaScanners.Add(TiposBiometrias.DigitalPersona)
        ' Several equipment tipo codes share one biometric type, so a single IN list covers them
        ' and the type is still added only once.
        If objConsultas.TemRegistros("select id from equipamentos where tipo in (21, 26, 33, 45, 48) " & filtroEquipamento, 1) = True Then listaScanners.Add(TiposBiometrias.ZkFace)
        If objConsultas.TemRegistros("select id from equipamentos where tipo = 34 " & filtroEquipamento, 1) = True Then listaScanners.Add(TiposBiometrias.HenryBioLeitor)
        If objConsultas.TemRegistros("select id from equipamentos where tipo = 35 " & filtroEquipamento, 1) = True Then listaScanners.Add(TiposBiometrias.Madis)
        If objConsultas.TemRegistros("select id from equipamentos where tipo = 37 " & filtroEquipamento, 1) = True Then listaScanners.Add(TiposBiometrias.Biofacial)
        If objConsultas.TemRegistros("select id from equipamentos where tipo in (30, 39, 42) " & filtroEquipamento, 1) = True Then listaScanners.Add(TiposBiometrias.ControliD)
        ' BioWeb is detected from configuration rather than from the equipamentos table: any
        ' non-empty CodigoClienteBioWeb value adds it, even with no BioWeb equipment registered.
        If String.IsNullOrEmpty(minhaSESSAO.LerConfig("CodigoClienteBioWeb")) = False Then listaScanners.Add(TiposBiometrias.BioWeb)
        Return listaScanners.ToArray
    End Function

    ''' <summary>
    ''' Runs a DigiconMcaNet command on one equipment. When the equipment is set for server routing
    ''' and comunicandoServidor is False, the command goes through the remote channel. Otherwise it
    ''' runs locally. Passing True forces the local route and also skips the final reconnect and
    ''' unmarking step.
    ''' </summary>
    Public Function EnviaComandoEquipamento(ByVal IdEquipamento As Int32, ByVal comando As Galnelia.Comum.DigiconMcaNet.TipoComando, Optional ByVal comunicandoServidor As Boolean = False) As stuRESPOSTA_OFFLINE

        'tento fazer a conexão online com o equipamento
        Dim retorno As New stuRESPOSTA_OFFLINE
        Dim objEQUIPAMENTO As New Galnelia.Comum.Equipamentos(minhaSESSAO)
        Dim EQUIPAMENTO_INFOS As New Galnelia.Comum.Equipamentos.stuEQUIPAMENTO
        Dim objListaEquiDisponiveis As New ListaEquipamentosDisponiveis(minhaSESSAO, False)
        Dim objConsultas As New Galnelia.Comum.Consultas(minhaSESSAO)

        ' EQUIPAMENTO_INFOS is filled once here, and every later decision (Online, routing, Tipo,
        ' Desativado) reads this snapshot rather than re-reading the database.
        objEQUIPAMENTO.LocalizarEquipamento(IdEquipamento, EQUIPAMENTO_INFOS)
        ' The equipment leaves its online session before the command so the command gets the
        ' connection. The same Online flag decides later whether EnviaComandoConectar restores it.
        If EQUIPAMENTO_INFOS.Online Then EnviaComandoDesconectar(IdEquipamento, True)

        ' And is not short-circuiting, so ComunicarPeloServidor is evaluated even when
        ' comunicandoServidor is True. The remote route is taken only when both conditions hold.
        If ComunicarPeloServidor(EQUIPAMENTO_INFOS) And Not comunicandoServidor Then
            Try
                ' The opened channel is stored in the shared _servicoOnline field and the result
                ' comes back from the service. Its returned stuRESPOSTA_OFFLINE replaces the local
                ' one entirely.
                _servicoOnline = AbrirCanalComunicacaoOnline(0, Nothing)
                retorno = _servicoOnline.EnviaComandoEquipamento(IdEquipamento, comando)
            Catch ex As EndpointNotFoundException
                retorno.ErroComunicacao = True
                retorno.MensagemErro = minhaSESSAO.TraduzPalavra("Não foi possível conectar com o servidor", False, False)
            Catch ex As Exception
                retorno.ErroComunicacao = True
                retorno.MensagemErro = minhaSESSAO.TraduzPalavra("Houve um erro ao conectar com o servidor", False, False)
                ' Any other failure is logged through GravaErro as well as flagged, so unexpected
                ' faults leave a trace while the caller only sees the generic translated message.
                Comum.modPUBLICO.GravaErro(minhaSESSAO, ex)
            Finally
                ' The channel is closed on every exit from the Try, including both error paths, so
                ' no open channel outlives the call.
                FecharCanalComunicacaoOnline()
            End Try
        Else

            ' On the local route, the shared field records whether the equipment is set for server
            ' routing before the driver runs. It is True here when the caller passed
            ' comunicandoServidor = True for a server-routed equipment.
            _comunicandoServidor = ComunicarPeloServidor(EQUIPAMENTO_INFOS)
            ' The brand name is upper-cased so the Case labels match regardless of how
            ' RetornaMarca capitalises it. Brands without a case leave retorno as constructed.
            Select Case objListaEquiDisponiveis.RetornaMarca(EQUIPAMENTO_INFOS.Tipo, False, True).ToUpper

                Case "DIGICON"
                    ' Only the IDClass and MCAEX types of this brand are handled. Other Digicon
                    ' types return the unmodified result without any error flag set.
                    If EQUIPAMENTO_INFOS.Tipo = TipoEquipamento.IDClass Or EQUIPAMENTO_INFOS.Tipo = TipoEquipamento.MCAEX Then
                        ' An existing online driver instance is reused so the command shares its
                        ' connection state. Otherwise a fresh DigiconMcaNet is created just for
                        ' this call.
                        If objMCANET_ONLINE IsNot Nothing Then
                            objMCANET = objMCANET_ONLINE
                        Else
                            objMCANET = New DigiconMcaNet(minhaSESSAO)
                        End If
                        retorno = objMCANET.ExecutarComandoEquipamento(EQUIPAMENTO_INFOS, comando)

                        ' Setting the field to Nothing only drops this reference. A reused
                        ' objMCANET_ONLINE instance stays alive through its own field, and Dispose
                        ' is not called here.
                        objMCANET = Nothing
                    End If
            End Select
        End If

        ' The disabled check runs after the command attempt and overrides whatever result was
        ' produced. The early Return also skips the reconnect and the unmarking below, so a
        ' disabled equipment stays disconnected and marked.
        If EQUIPAMENTO_INFOS.Desativado = True Then
            retorno.ErroComunicacao = True
            retorno.MensagemErro = MSG_EQUIPAMENTO_DESATIVADO
            Return retorno
        End If

        'caso o equipamento esteja online tenta colocar novamente na conexão
        If comunicandoServidor = False Then
            ' The reconnect depends on the Online value read at the start, so an equipment that
            ' was online before the command is put back into the online session even if the
            ' command failed.
            If EQUIPAMENTO_INFOS.Online Then EnviaComandoConectar(EQUIPAMENTO_INFOS.ID, True)
            objEQUIPAMENTO.MarcaComunicando(IdEquipamento, False) 'Desmarca o equipamento da tabela equipamentos_comunicando
        End If
        Return retorno

    End Function

    ''' <summary>
    ''' Sends a firmware update to one equipment using the same route selection,
    ''' disconnect/reconnect sequence and error handling as EnviaComandoEquipamento. The caminho
    ''' path is forwarded unchanged to the service or the driver, and no check on it is made here.
    ''' </summary>
    Public Function AtualizarFirmware(ByVal IdEquipamento As Int32, ByVal caminho As String, Optional ByVal comunicandoServidor As Boolean = False) As stuRESPOSTA_OFFLINE
        Dim retorno As New stuRESPOSTA_OFFLINE
        Dim objEQUIPAMENTO As New Galnelia.Comum.Equipamentos(minhaSESSAO)
        Dim EQUIPAMENTO_INFOS As New Galnelia.Comum.Equipamentos.stuEQUIPAMENTO
        Dim objListaEquiDisponiveis As New ListaEquipamentosDisponiveis(minhaSESSAO, False)

        objEQUIPAMENTO.LocalizarEquipamento(IdEquipamento, EQUIPAMENTO_INFOS)
        'somente faço o comando de equipamento online caso nao tenha sido feita a varredura para o equipamento
        If EQUIPAMENTO_INFOS.Online Then EnviaComandoDesconectar(IdEquipamento, True)

        ' For server-routed equipment, the path is passed to the remote service as given, so it
        ' must be meaningful on the machine that runs the service.
        If ComunicarPeloServidor(EQUIPAMENTO_INFOS) And Not comunicandoServidor Then
            Try
                _servicoOnline = AbrirCanalComunicacaoOnline(0, Nothing)
                retorno = _servicoOnline.AtualizarFirmware(IdEquipamento, caminho)
            Catch ex As EndpointNotFoundException
                retorno.ErroComunicacao = True
                retorno.MensagemErro = minhaSESSAO.TraduzPalavra("Não foi possível conectar com o servidor", False, False)
            Catch ex As Exception
                retorno.ErroComunicacao = True
                retorno.MensagemErro = minhaSESSAO.TraduzPalavra("Houve um erro ao conectar com o servidor", False, False)
                Comum.modPUBLICO.GravaErro(minhaSESSAO, ex)
            Finally
                FecharCanalComunicacaoOnline()
            End Try
        Else

            _comunicandoServidor = ComunicarPeloServidor(EQUIPAMENTO_INFOS)
            Select Case objListaEquiDisponiveis.RetornaMarca(EQUIPAMENTO_INFOS.Tipo, False, True).ToUpper

                Case "DIGICON"
                    If EQUIPAMENTO_INFOS.Tipo = TipoEquipamento.IDClass Or EQUIPAMENTO_INFOS.Tipo = TipoEquipamento.MCAEX Then
                        If objMCANET_ONLINE IsNot Nothing Then
                            objMCANET = objMCANET_ONLINE
                        Else
                            objMCANET = New DigiconMcaNet(minhaSESSAO)
                        End If
                        ' Only IDClass and MCAEX Digicon equipment reach the driver. For any other
                        ' type, the method returns an unflagged result without contacting the
                        ' equipment.
                        retorno = objMCANET.AtualizarFirmware(EQUIPAMENTO_INFOS, caminho)
                        objMCANET = Nothing
                    End If
            End Select
        End If

        ' A disabled equipment gets the disabled message even after a firmware attempt above, and
        ' its communicating mark is not cleared.
        If EQUIPAMENTO_INFOS.Desativado = True Then
            retorno.ErroComunicacao = True
            retorno.MensagemErro = MSG_EQUIPAMENTO_DESATIVADO
            Return retorno
        End If

        'caso o equipamento esteja online tenta colocar novamente na conexão
        If comunicandoServidor = False Then
            If EQUIPAMENTO_INFOS.Online Then EnviaComandoConectar(EQUIPAMENTO_INFOS.ID, True)
            objEQUIPAMENTO.MarcaComunicando(IdEquipamento, False) 'Desmarca o equipamento da tabela equipamentos_comunicando
        End If
        Return retorno
    End Function

    ''' <summary>
    ''' Requests the access-record backup between two dates. On the local Digicon route, it also
    ''' processes the records collected by the driver into datatableRejeitados. The ByRef table is
    ''' always replaced with a new instance, so anything the caller passed in is discarded.
    ''' </summary>
    Public Function SolicitarBackupAcessos(ByVal IdEquipamento As Int32, ByVal dataInicial As Date, ByVal dataFim As Date, ByRef datatableRejeitados As DataTableRejeitados, Optional ByVal comunicandoServidor As Boolean = False) As stuRESPOSTA_OFFLINE

        'tento fazer a conexão online com o equipamento
        Dim retorno As New stuRESPOSTA_OFFLINE
        Dim objEQUIPAMENTO As New Galnelia.Comum.Equipamentos(minhaSESSAO)
        Dim EQUIPAMENTO_INFOS As New Galnelia.Comum.Equipamentos.stuEQUIPAMENTO
        Dim objListaEquiDisponiveis As New ListaEquipamentosDisponiveis(minhaSESSAO, False)

        ' The rejected-records table is created before any routing, so callers receive a
        ' non-Nothing table even when communication fails or the equipment is disabled.
        datatableRejeitados = New DataTableRejeitados(minhaSESSAO)
        objEQUIPAMENTO.LocalizarEquipamento(IdEquipamento, EQUIPAMENTO_INFOS)
        'somente faço o comando de equipamento online caso nao tenha sido feita a varredura para o equipamento
        If EQUIPAMENTO_INFOS.Online Then EnviaComandoDesconectar(IdEquipamento, True)

        If ComunicarPeloServidor(EQUIPAMENTO_INFOS) And Not comunicandoServidor Then
            Try
                _servicoOnline = AbrirCanalComunicacaoOnline(0, Nothing)
                ' The remote service receives the Date values and the rejected-records table
                ' directly, while the local driver below receives the dates as strings.
                retorno = _servicoOnline.SolicitarBackupDeAcessos(IdEquipamento, dataInicial, dataFim, datatableRejeitados)
            Catch ex As EndpointNotFoundException
                retorno.ErroComunicacao = True
                retorno.MensagemErro = minhaSESSAO.TraduzPalavra("Não foi possível conectar com o servidor", False, False)
            Catch ex As Exception
                ' Here the error is logged before the flags are set, which is the reverse of the
                ' order in EnviaComandoEquipamento. The outcome for the caller is the same.
                Comum.modPUBLICO.GravaErro(minhaSESSAO, ex)
                retorno.ErroComunicacao = True
                retorno.MensagemErro = minhaSESSAO.TraduzPalavra("Houve um erro ao conectar com o servidor", False, False)
            Finally
                FecharCanalComunicacaoOnline()
            End Try
        Else
            _comunicandoServidor = ComunicarPeloServidor(EQUIPAMENTO_INFOS)
            Select Case objListaEquiDisponiveis.RetornaMarca(EQUIPAMENTO_INFOS.Tipo, False, True).ToUpper
                Case "DIGICON"
                    If EQUIPAMENTO_INFOS.Tipo = TipoEquipamento.IDClass Or EQUIPAMENTO_INFOS.Tipo = TipoEquipamento.MCAEX Then
                        If objMCANET_ONLINE IsNot Nothing Then
                            objMCANET = objMCANET_ONLINE
                        Else
                            objMCANET = New DigiconMcaNet(minhaSESSAO)
                        End If
                        ' Date.ToString uses the current culture's format, so the driver receives
                        ' culture-dependent text for both dates.
                        retorno = objMCANET.SolicitarBackupDeAcessos(EQUIPAMENTO_INFOS, dataInicial.ToString, dataFim.ToString)
                        ' Offline records are processed only when the driver reports no
                        ' communication error. A failed backup leaves datatableRejeitados empty.
                        If retorno.ErroComunicacao = False Then
                            ' ProcessaRegistrosOffline reads the driver's collected list and
                            ' writes rejections into the ByRef table. ApagarListaDadosOffline is
                            ' then called on the same driver, which may be the shared online
                            ' instance.
                            ProcessaRegistrosOffline(objMCANET.RetornarListaDadosOffline, datatableRejeitados)
                            objMCANET.ApagarListaDadosOffline()
                        End If
                        objMCANET = Nothing
                    End If
            End Select

        End If
        If EQUIPAMENTO_INFOS.Desativado = True Then
            retorno.ErroComunicacao = True
            retorno.MensagemErro = MSG_EQUIPAMENTO_DESATIVADO
            Return retorno
        End If
        'caso o equipamento esteja online tenta colocar novamente na conexão
        If comunicandoServidor = False Then
            If EQUIPAMENTO_INFOS.Online Then EnviaComandoConectar(EQUIPAMENTO_INFOS.ID, True)
            objEQUIPAMENTO.MarcaComunicando(IdEquipamento, False) 'Desmarca o equipamento da tabela equipamentos_comunicando
        End If
        Return retorno
    End Function

    ''' <summary>
    ''' Sends the holiday list to one equipment. Only the id is passed, so the service or the driver
    ''' gathers the holiday data itself. Routing, error handling and the disconnect/reconnect
    ''' sequence follow the same pattern as the other commands.
    ''' </summary>
    Public Function EnviarListaFeriados(ByVal IdEquipamento As Int32, Optional ByVal comunicandoServidor As Boolean = False) As stuRESPOSTA_OFFLINE

        'tento fazer a conexão online com o equipamento
        Dim retorno As New stuRESPOSTA_OFFLINE
        Dim objEQUIPAMENTO As New Galnelia.Comum.Equipamentos(minhaSESSAO)
        Dim EQUIPAMENTO_INFOS As New Galnelia.Comum.Equipamentos.stuEQUIPAMENTO
        Dim objListaEquiDisponiveis As New ListaEquipamentosDisponiveis(minhaSESSAO, False)

        objEQUIPAMENTO.LocalizarEquipamento(IdEquipamento, EQUIPAMENTO_INFOS)
        'somente faço o comando de equipamento online caso nao tenha sido feita a varredura para o equipamento
        If EQUIPAMENTO_INFOS.Online Then EnviaComandoDesconectar(IdEquipamento, True)

        If ComunicarPeloServidor(EQUIPAMENTO_INFOS) And Not comunicandoServidor Then
            Try
                _servicoOnline = AbrirCanalComunicacaoOnline(0, Nothing)
                ' The remote call returns the full response, which replaces the locally built one,
                ' including its error fields.
                retorno = _servicoOnline.EnviarListaFeriados(IdEquipamento)

            Catch ex As EndpointNotFoundException
                retorno.ErroComunicacao = True
                retorno.MensagemErro = minhaSESSAO.TraduzPalavra("Não foi possível conectar com o servidor", False, False)
            Catch ex As Exception
                Comum.modPUBLICO.GravaErro(minhaSESSAO, ex)
                retorno.ErroComunicacao = True
                retorno.MensagemErro = minhaSESSAO.TraduzPalavra("Houve um erro ao conectar com o servidor", False, False)
            Finally
                FecharCanalComunicacaoOnline()
            End Try
        Else
            _comunicandoServidor = ComunicarPeloServidor(EQUIPAMENTO_INFOS)

            Select Case objListaEquiDisponiveis.RetornaMarca(EQUIPAMENTO_INFOS.Tipo, False, True).ToUpper
                Case "DIGICON"
                    If EQUIPAMENTO_INFOS.Tipo = TipoEquipamento.IDClass Or EQUIPAMENTO_INFOS.Tipo = TipoEquipamento.MCAEX Then
                        If objMCANET_ONLINE IsNot Nothing Then
                            objMCANET = objMCANET_ONLINE
                        Else
                            objMCANET = New DigiconMcaNet(minhaSESSAO)
                        End If
                        ' The driver receives the whole equipment snapshot rather than the id, so
                        ' it works from the values loaded at the start of this call.
                        retorno = objMCANET.EnviarListaFeriados(EQUIPAMENTO_INFOS)
                        objMCANET = Nothing
                    End If
            End Select
        End If
        ' The disabled override applies after the holiday list was already attempted, and the
        ' early Return leaves the communicating mark set.
        If EQUIPAMENTO_INFOS.Desativado = True Then
            retorno.ErroComunicacao = True
            retorno.MensagemErro = MSG_EQUIPAMENTO_DESATIVADO
            Return retorno
        End If

        'caso o equipamento esteja online tenta colocar novamente na conexão
        If comunicandoServidor = False Then
            If EQUIPAMENTO_INFOS.Online Then EnviaComandoConectar(EQUIPAMENTO_INFOS.ID, True)
            objEQUIPAMENTO.MarcaComunicando(IdEquipamento, False) 'Desmarca o equipamento da tabela equipamentos_comunicando
        End If
        Return retorno

    End Function

    ''' <summary>
    ''' Reads the equipment's status into the ByRef lista and derives the error flag from whether a
    ''' table came back. Unlike the other commands, the local route also handles the DIMEP, MADIS
    ''' and ZK brands. For brands or types with no branch, lista is left as the caller passed it.
    ''' </summary>
    Public Function ReceberStatusEquipamento(ByVal IdEquipamento As Int32, ByRef lista As DataTable, Optional ByVal comunicandoServidor As Boolean = False) As stuRESPOSTA_OFFLINE
        'tento fazer a conexão online com o equipamento
        Dim retorno As New stuRESPOSTA_OFFLINE
        Dim objEQUIPAMENTO As New Galnelia.Comum.Equipamentos(minhaSESSAO)
        Dim EQUIPAMENTO_INFOS As New Galnelia.Comum.Equipamentos.stuEQUIPAMENTO
        Dim objListaEquiDisponiveis As New ListaEquipamentosDisponiveis(minhaSESSAO, False)

        objEQUIPAMENTO.LocalizarEquipamento(IdEquipamento, EQUIPAMENTO_INFOS)
        'somente faço o comando de equipamento online caso nao tenha sido feita a varredura para o equipamento
        If EQUIPAMENTO_INFOS.Online Then EnviaComandoDesconectar(IdEquipamento, True)

        If ComunicarPeloServidor(EQUIPAMENTO_INFOS) And Not comunicandoServidor Then
            Try
                _servicoOnline = AbrirCanalComunicacaoOnline(0, Nothing)

                ' A Nothing table from the service is treated as an equipment connection failure,
                ' even though the call itself succeeded. Any non-Nothing table, including an empty
                ' one, counts as success.
                lista = _servicoOnline.ReceberStatusEquipamento(IdEquipamento)
                If lista IsNot Nothing Then
                    retorno.ErroComunicacao = False
                Else
                    retorno.ErroComunicacao = True
                    retorno.MensagemErro = minhaSESSAO.TraduzPalavra("Não foi possível conectar com o equipamento", False, False)
                End If

            Catch ex As EndpointNotFoundException
                retorno.ErroComunicacao = True
                retorno.MensagemErro = minhaSESSAO.TraduzPalavra("Não foi possível conectar com o servidor", False, False)
            Catch ex As Exception
                Comum.modPUBLICO.GravaErro(minhaSESSAO, ex)
                retorno.ErroComunicacao = True
                retorno.MensagemErro = minhaSESSAO.TraduzPalavra("Houve um erro ao conectar com o servidor", False, False)
            Finally
                FecharCanalComunicacaoOnline()
            End Try
        Else

            _comunicandoServidor = ComunicarPeloServidor(EQUIPAMENTO_INFOS)
            Select Case objListaEquiDisponiveis.RetornaMarca(EQUIPAMENTO_INFOS.Tipo, False, True).ToUpper

                Case "DIGICON"
                    If EQUIPAMENTO_INFOS.Tipo = TipoEquipamento.IDClass Or EQUIPAMENTO_INFOS.Tipo = TipoEquipamento.MCAEX Then
                        If objMCANET_ONLINE IsNot Nothing Then
                            objMCANET = objMCANET_ONLINE
                        Else
                            objMCANET = New DigiconMcaNet(minhaSESSAO)
                        End If
                        lista = objMCANET.ReceberStatusEquipamento(EQUIPAMENTO_INFOS)
                        ' The same Nothing-means-failure rule as the remote route, so callers see
                        ' one consistent message whichever path ran.
                        If lista IsNot Nothing Then
                            retorno.ErroComunicacao = False
                        Else
                            retorno.ErroComunicacao = True
                            retorno.MensagemErro = minhaSESSAO.TraduzPalavra("Não foi possível conectar com o equipamento", False, False)
                        End If
                        objMCANET = Nothing
                    End If

                    Exit Select

                Case "DIMEP"

                    ' CriarInstanciaDimepMadisBioIp prepares objDimepMadisBioIp. The manufacturer
                    ' and the equipment settings must then be supplied in this order before
                    ' ReceberStatusEquipamento is called, since that call takes no arguments.
                    CriarInstanciaDimepMadisBioIp()
                    ' The same driver class serves both DIMEP and MADIS. The manufacturer passed
                    ' here selects which protocol variant the following calls use.
                    objDimepMadisBioIp.InformarFabricante(DimepMadisBioIp.ModeloFabricante.Dimep)
                    objDimepMadisBioIp.InformarConfiguracoesEquip(EQUIPAMENTO_INFOS)

                    lista = objDimepMadisBioIp.ReceberStatusEquipamento()
                    If lista IsNot Nothing Then
                        retorno.ErroComunicacao = False
                    Else
                        retorno.ErroComunicacao = True
                        retorno.MensagemErro = minhaSESSAO.TraduzPalavra("Não foi possível conectar com o equipamento", False, False)
                    End If

                    'caso o equipamento esteja online tenta colocar novamente na conexão
                    If objDimepMadisBioIp_ONLINE IsNot Nothing Then
                        ' When an online DimepMadisBioIp session exists, the driver is told to
                        ' resume it right after the status read. The EnviaComandoConectar call at
                        ' the end of the method still runs separately.
                        objDimepMadisBioIp.ContinuarComunicacaoOnline()
                    End If
                    Exit Select

                Case "MADIS"
                    ' For MADIS, only the DimepMadisBioIP type is handled. Other MADIS types leave
                    ' lista untouched and retorno without an error flag.
                    If EQUIPAMENTO_INFOS.Tipo = TipoEquipamento.DimepMadisBioIP Then

                        CriarInstanciaDimepMadisBioIp()
                        objDimepMadisBioIp.InformarFabricante(DimepMadisBioIp.ModeloFabricante.Madis)

                        objDimepMadisBioIp.InformarConfiguracoesEquip(EQUIPAMENTO_INFOS)

                        lista = objDimepMadisBioIp.ReceberStatusEquipamento()
                        If lista IsNot Nothing Then
                            retorno.ErroComunicacao = False
                        Else
                            retorno.ErroComunicacao = True
                            retorno.MensagemErro = minhaSESSAO.TraduzPalavra("Não foi possível conectar com o equipamento", False, False)
                        End If

                        'caso o equipamento esteja online tenta colocar novamente na conexão
                        If objDimepMadisBioIp_ONLINE IsNot Nothing Then
                            objDimepMadisBioIp.ContinuarComunicacaoOnline()
                        End If
                    End If

                    Exit Select

                Case "ZK"

                    ' The two face models go through the ZK push manager, while every other ZK
                    ' type goes through the Inbio driver.
                    If EQUIPAMENTO_INFOS.Tipo = TipoEquipamento.ZKTechnologyIface700 OrElse EQUIPAMENTO_INFOS.Tipo = TipoEquipamento.ZKTechnologyProFace_X Then
                        CriarInstanciaGerenciadorZKPush()
                        ' The push manager gets retorno alongside the equipment and returns the
                        ' status table. The manager instance is created and discarded around this
                        ' single call, so no push state is kept between calls.
                        lista = objGERENCIADOR_ZKPUSH.ReceberStatus(EQUIPAMENTO_INFOS, retorno)
                        DescartarInstanciaGerenciadorZKPush()
                    Else
                        CriarInstanciaZKInbio()
                        ' The Inbio driver returns the full response and fills lista through its
                        ' argument. Its result replaces retorno rather than being derived from
                        ' whether lista is Nothing.
                        retorno = objINBIO.ReceberStatus(EQUIPAMENTO_INFOS, lista, False)
                        ' Resumes the Inbio online session only when one exists. This mirrors the
                        ' DimepMadisBioIp handling above.
                        If objInbio_ONLINE IsNot Nothing Then objINBIO.ContinuarComunicacaoOnline()
                    End If

                    Exit Select
            End Select
        End If

        ' For a disabled equipment, a status table may already be in lista, yet the result is
        ' still flagged as an error with the disabled message.
        If EQUIPAMENTO_INFOS.Desativado = True Then
            retorno.ErroComunicacao = True
            retorno.MensagemErro = MSG_EQUIPAMENTO_DESATIVADO
            Return retorno
        End If

        'caso o equipamento esteja online tenta colocar novamente na conexão

        If comunicandoServidor = False Then
            If EQUIPAMENTO_INFOS.Online Then EnviaComandoConectar(EQUIPAMENTO_INFOS.ID, True)
            objEQUIPAMENTO.MarcaComunicando(IdEquipamento, False) 'Desmarca o equipamento da tabela equipamentos_comunicando
        End If
        Return retorno
    End Function

    ''' <summary>
    ''' Retrieves a list from the equipment into the ByRef lista. It uses the same server-or-local
    ''' routing as the status read, but only Digicon IDClass and MCAEX are handled locally. A
    ''' Nothing table is reported as an equipment connection failure.
    ''' </summary>
    Public Function RetornarListaEquipamento(ByVal IdEquipamento As Int32, ByRef lista As DataTable, Optional ByVal comunicandoServidor As Boolean = False) As stuRESPOSTA_OFFLINE
        Dim retorno As New stuRESPOSTA_OFFLINE
        Dim objEQUIPAMENTO As New Galnelia.Comum.Equipamentos(minhaSESSAO)
        Dim EQUIPAMENTO_INFOS As New Galnelia.Comum.Equipamentos.stuEQUIPAMENTO
        Dim objListaEquiDisponiveis As New ListaEquipamentosDisponiveis(minhaSESSAO, False)
        objEQUIPAMENTO.LocalizarEquipamento(IdEquipamento, EQUIPAMENTO_INFOS)

        'somente faço o comando de equipamento online caso nao tenha sido feita a varredura para o equipamento
        If EQUIPAMENTO_INFOS.Online Then EnviaComandoDesconectar(IdEquipamento, True)

        If ComunicarPeloServidor(EQUIPAMENTO_INFOS) And Not comunicandoServidor Then
            Try
                _servicoOnline = AbrirCanalComunicacaoOnline(0, Nothing)
                ' The service returns only the table, so the response flags are built here from
                ' whether the table is Nothing.
                lista = _servicoOnline.RetornarListaEquipamento(IdEquipamento)
                If lista IsNot Nothing Then
                    retorno.ErroComunicacao = False
                Else
                    retorno.ErroComunicacao = True
                    retorno.MensagemErro = minhaSESSAO.TraduzPalavra("Não foi possível conectar com o equipamento", False, False)
                End If
            Catch ex As EndpointNotFoundException
                retorno.ErroComunicacao = True
                retorno.MensagemErro = minhaSESSAO.TraduzPalavra("Não foi possível conectar com o servidor", False, False)
            Catch ex As Exception
                Comum.modPUBLICO.GravaErro(minhaSESSAO, ex)
                retorno.ErroComunicacao = True
                retorno.MensagemErro = minhaSESSAO.TraduzPalavra("Houve um erro ao conectar com o servidor", False, False)
            Finally
                FecharCanalComunicacaoOnline()
            End Try
        Else

            _comunicandoServidor = ComunicarPeloServidor(EQUIPAMENTO_INFOS)
            Select Case objListaEquiDisponiveis.RetornaMarca(EQUIPAMENTO_INFOS.Tipo, False, True).ToUpper

                Case "DIGICON"
                    If EQUIPAMENTO_INFOS.Tipo = TipoEquipamento.IDClass Or EQUIPAMENTO_INFOS.Tipo = TipoEquipamento.MCAEX Then
                        If objMCANET_ONLINE IsNot Nothing Then
                            objMCANET = objMCANET_ONLINE
                        Else
                            objMCANET = New DigiconMcaNet(minhaSESSAO)
                        End If
                        ' The driver is given the snapshot loaded at the start. For any other
                        ' brand or type, lista keeps whatever value the caller supplied.
                        lista = objMCANET.RetornarListaEquipamento(EQUIPAMENTO_INFOS)

                        If lista IsNot Nothing Then
                            retorno.ErroComunicacao = False
                        Else
                            retorno.ErroComunicacao = True
                            retorno.MensagemErro = minhaSESSAO.TraduzPalavra("Não foi possível conectar com o equipamento", False, False)
                        End If
                        objMCANET = Nothing
                    End If
            End Select
        End If

        If EQUIPAMENTO_INFOS.Desativado = True Then
            retorno.ErroComunicacao = True
            retorno.MensagemErro = MSG_EQUIPAMENTO_DESATIVADO
            Return retorno
        End If

        ' This final block runs only when the caller did not force the local route. A caller
        ' passing True must handle the reconnect and the unmarking itself.
        If comunicandoServidor = False Then
            If EQUIPAMENTO_INFOS.Online Then EnviaComandoConectar(EQUIPAMENTO_INFOS.ID, True)
            objEQUIPAMENTO.MarcaComunicando(IdEquipamento, False) 'Desmarca o equipamento da tabela equipamentos_comunicando
        End If

        Return retorno
    End Function

End Class
