' Pushes the current date and time to an access-control device, and for generic "MODELO" devices
' writes fixed-width schedule and person files before running the model's external program.
' EnviarDataHora loads the device record, rejects disabled devices and claims the device's
' communicating mark unless it was called from the server. It then either forwards the request
' over the online service channel or picks a brand-specific driver, reusing any online instance
' the class already holds. Afterwards it reconnects online devices and releases the mark, and it
' does the same before rethrowing when a driver throws. The CriarInstancia helpers and the
' biometrics event handler share the driver fields with the rest of the partial class.
Imports System.Text
Imports Galnelia.Comum
Imports Galnelia.Comum.Equipamentos
Imports System.ServiceModel

Partial Public Class ComunicacaoOffline
    Implements IDisposable

#Region "Variaveis Privadas"

#End Region


#Region "Metodo comuns para promover a centralização do canal"

    Private porta As String = ""

    ''' <summary>
    ''' Builds the two input files for a model-driven device and then runs its program
    ''' synchronously. On configuration or table errors it returns early with a translated message.
    ''' The flags narrow which people are exported, and OperacaoAgendamentoModelo is appended to the
    ''' program's command-line arguments.
    ''' </summary>
    Private Function EnviaDadosModelo(ByRef stEQUIP As Equipamentos.stuEQUIPAMENTO,
                                      ByVal SomenteSemDigital As Boolean,
                                      ByVal IgnorarBloqueados As Boolean,
                                      Optional OperacaoAgendamentoModelo As String = "") As stuRESPOSTA_OFFLINE

        Dim stRetorno As New stuRESPOSTA_OFFLINE
        With stRetorno

            Dim tabela As DataTable

            Dim objCon As New Consultas(minhaSESSAO)
            Dim i, j As Integer, strHorarios As New StringBuilder
            ' The model row is found by the equipment's Tipo, so every device of the same type
            ' shares one program definition.
            tabela = objCon.RetornaTabela("select * from equipamentos_modelos where id = " & stEQUIP.Tipo.ToString, ObjetoID:=0)

            ' With no model row or no program command there is nothing to run, so the method
            ' returns with only the message set and ErroComunicacao left False.
            If tabela.Rows.Count = 0 OrElse IsDBNull(tabela.Rows(0)("prg_env_dados")) Then
                .ErroComunicacao = False
                .MensagemErro = minhaSESSAO.TraduzPalavra("Falha na configuração do modelo")
            Else

                Dim linha As DataRow = tabela.Rows(0)
                Dim arqPrg As String = "", argPrg As String = "", dirPrg As String = ""

                ' When buscar_diretorio_sistema is set, the stored command is relative to the
                ' application path and is prefixed with it.
                If CBool(linha("buscar_diretorio_sistema")) Then arqPrg = minhaSESSAO.CaminhoApp
                arqPrg &= linha("prg_env_dados").ToString
                ' The " /N" token is replaced by the device code. For example, "C:\App\env.exe /N"
                ' for code 12 becomes "C:\App\env.exe 12".
                If arqPrg.Contains(" /N") Then arqPrg = arqPrg.Replace(" /N", " " & stEQUIP.Codigo)

                ' Everything after ".exe" becomes the argument string, matched case-insensitively.
                ' In the example, argPrg becomes " 12" and arqPrg becomes "C:\App\env.exe".
                ' Without ".exe", the whole text stays in arqPrg and argPrg stays empty.
                Dim ind As Integer = arqPrg.IndexOf(".exe", StringComparison.CurrentCultureIgnoreCase)
                If ind <> -1 Then
                    ind += 4
                    argPrg = arqPrg.Substring(ind)
                    arqPrg = arqPrg.Substring(0, ind).Trim
                End If

                ' The output directory is the executable's folder including the trailing
                ' backslash, here "C:\App\". With no backslash, LastIndexOf gives -1 and dirPrg
                ' becomes empty, so the files are written relative to the current directory.
                ind = arqPrg.LastIndexOf("\"c)
                dirPrg = arqPrg.Substring(0, ind + 1)

                ' The operation switch, such as "/datahora" from EnviarDataHora, is appended after
                ' the device code and separated by a space.
                If OperacaoAgendamentoModelo.Length > 0 Then
                    argPrg &= " " & OperacaoAgendamentoModelo
                End If

                Dim horarios_faixas As DataTable
                Dim horarios As DataTable
                Dim arquivo As IO.StreamWriter

                Try
                    ' All time ranges are loaded once and ordered by schedule. Schedule id 1 is
                    ' excluded from hor_sai.txt, because people tied to it are resolved through
                    ' access levels further down.
                    horarios_faixas = objCon.RetornaTabela("select * from horarios_itens order by horario_id", ObjetoID:=0)
                    horarios = objCon.RetornaTabela("select id from horarios where id <> 1 order by id", ObjetoID:=0)

                    ' hor_sai.txt is written next to the program, overwriting any previous copy.
                    arquivo = New IO.StreamWriter(dirPrg & "hor_sai.txt")

                    For i = 0 To horarios.Rows.Count - 1

                        For dia As Integer = 1 To 7

                            ' The same StringBuilder is cleared and reused for each schedule/day
                            ' line, and later for the people SQL and each person line.
                            strHorarios.Length = 0

                            ' Each line starts with the schedule id as two digits followed by the
                            ' day digit. For schedule 5 on day 3 the line begins "053".
                            strHorarios.Append(CInt(horarios.Rows(i).Item(0)).ToString("00"))
                            strHorarios.Append(dia)

                            ' The view is refiltered to the current schedule and sorted by start
                            ' time, so its ranges are appended in chronological order.
                            With horarios_faixas.DefaultView
                                .RowFilter = "horario_id = " & horarios.Rows(i).Item(0).ToString
                                .Sort = "inicio"
                                For j = 0 To .Count - 1
                                    ' Day flags are read by column position, so day 1 reads column
                                    ' index 4 and day 7 reads column index 10. This relies on the
                                    ' column order of horarios_itens. Only ranges enabled for that
                                    ' day add their inicio and fim values.
                                    If CBool(.Item(j)(dia + 3)) Then
                                        strHorarios.Append(.Item(j)("inicio"))
                                        strHorarios.Append(.Item(j)("fim"))
                                    End If
                                Next
                            End With

                            ' Every line is forced to exactly 60 characters. Longer lines are
                            ' truncated, which drops trailing ranges, and shorter lines are padded
                            ' with spaces.
                            If strHorarios.Length >= 60 Then
                                strHorarios.Length = 60
                            Else
                                strHorarios.Append(" "c, 60 - strHorarios.Length)
                            End If

                            arquivo.WriteLine(strHorarios.ToString)
                        Next
                    Next
                    arquivo.Close()

                    horarios_faixas.Dispose()
                Catch ex As Exception
                    .ErroComunicacao = True
                    .MensagemErro = minhaSESSAO.TraduzPalavra("Erro ao abrir tabela") & " " & minhaSESSAO.TraduzPalavra("de").ToLower & " " &
                        minhaSESSAO.TraduzPalavra("horários").ToLower
                    Return stRetorno
                End Try


                ' Level-to-schedule links for this device only, used to resolve people whose own
                ' schedule is id 1.
                Dim niveis_itens As DataTable = objCon.RetornaTabela("select nivel_id, horario_id from niveis_itens where equipamento_id = " & stEQUIP.ID.ToString, ObjetoID:=0)

                Dim pessoas As DataTable
                Dim horario_pessoa As Integer
                Dim nivel_id As Integer

                With strHorarios
                    .Length = 0
                    ' Only people with an identifier are exported. The optional filters below are
                    ' appended in SQL before the ordering clause.
                    .Append("SELECT n_identificador, sem_digital, horario_id, estado, nome, id ")
                    .Append("FROM pessoas ")
                    .Append("WHERE n_identificador is not null")

                    ' BooleanSQL supplies the database-specific literal for true.
                    If SomenteSemDigital Then
                        .Append(" AND sem_digital = ")
                        .Append(objCon.BooleanSQL(True))
                    End If

                    ' Blocked people are dropped in SQL here, and people without a released level
                    ' are dropped again in the loop.
                    If IgnorarBloqueados Then
                        .Append(" AND estado <> ")
                        .Append(CInt(TipoEstadoPessoa.bloqueado))
                    End If
                    ' The cast sorts identifiers numerically rather than as text, which requires
                    ' every n_identificador to hold digits.
                    .Append(" ORDER BY cast(n_identificador as bigint)")

                    Try
                        pessoas = objCon.RetornaTabela(.ToString, ObjetoID:=0)
                    Catch ex As Exception
                        stRetorno.ErroComunicacao = True
                        stRetorno.MensagemErro = minhaSESSAO.TraduzPalavra("Erro ao abrir tabela") & " " & minhaSESSAO.TraduzPalavra("de").ToLower & " " &
                            minhaSESSAO.TraduzPalavra("pessoas").ToLower

                        Return stRetorno
                    End Try


                    ' fun_sai.txt is written next to the program with one fixed-width line per
                    ' exported person.
                    arquivo = New IO.StreamWriter(dirPrg & "fun_sai.txt")

                    For i = 0 To pessoas.Rows.Count - 1

                        Dim ignorarEstaPessoa As Boolean

                        ' Reset per person so no schedule carries over from the previous row.
                        horario_pessoa = 0

                        ' Normal people with schedule 1 take the schedule from their access level
                        ' on this device. Normal people with another schedule keep their own.
                        ' "liberado" maps to 999, and every other state maps to 998.
                        Select Case CType(pessoas.Rows(i)("estado"), TipoEstadoPessoa)
                            Case TipoEstadoPessoa.normal
                                If CInt(pessoas.Rows(i)("horario_id")) = 1 Then
                                    nivel_id = RetornaNivelIDPorPessoaEquipamento(CInt(pessoas.Rows(i)("id")), stEQUIP.ID, minhaSESSAO)

                                    ' RetornaNivelIDPorPessoaEquipamento supplies the level, and
                                    ' filtering niveis_itens by it leaves the level's schedule
                                    ' rows for this device. Only the first row is used.
                                    niveis_itens.DefaultView.RowFilter = "nivel_id = " & nivel_id.ToString

                                    If niveis_itens.DefaultView.Count = 0 Then 'Nivel Nao Liberado
                                        horario_pessoa = 998

                                    ElseIf CInt(niveis_itens.DefaultView(0)("horario_id")) = 1 Then 'Nivel Livre
                                        horario_pessoa = 999

                                    Else
                                        horario_pessoa = CInt(niveis_itens.DefaultView(0)("horario_id"))
                                    End If
                                Else
                                    horario_pessoa = CInt(pessoas.Rows(i)("horario_id"))
                                End If
                            Case TipoEstadoPessoa.liberado
                                horario_pessoa = 999

                            Case Else
                                horario_pessoa = 998
                        End Select

                        ' With IgnorarBloqueados, anyone who ends up at 998 is skipped, including
                        ' normal people whose level is not released on this device.
                        ignorarEstaPessoa = IgnorarBloqueados And horario_pessoa = 998
                        If Not ignorarEstaPessoa Then

                            .Length = 0

                            ' Line layout: a 20-digit zero-padded identifier, a 3-digit schedule,
                            ' N/S, and a 50-character name, 74 characters in total. For example,
                            ' id "1234", schedule 7 and sem_digital true give
                            ' "00000000000000001234007N" followed by the padded name.
                            .Append(pessoas.Rows(i)("n_identificador").ToString.PadLeft(20, "0"c))
                            .Append(horario_pessoa.ToString("000"))

                            ' "N" is written when sem_digital is set, and "S" otherwise.
                            If CBool(pessoas.Rows(i)("sem_digital")) Then
                                .Append("N")
                            Else
                                .Append("S")
                            End If

                            ' Names are cut or right-padded to exactly 50 characters so the
                            ' columns stay aligned.
                            If pessoas.Rows(i)("nome").ToString.Length >= 50 Then
                                .Append(pessoas.Rows(i)("nome").ToString.Substring(0, 50))
                            Else
                                .Append(pessoas.Rows(i)("nome").ToString.PadRight(50))
                            End If

                            arquivo.WriteLine(.ToString)
                        End If
                    Next

                    arquivo.Close()
                    arquivo.Dispose()
                End With


                niveis_itens.Dispose()
                pessoas.Dispose()
                horarios.Dispose()
                tabela.Dispose()

                ' The program runs only after both files are closed. The path is quoted so folders
                ' with spaces work, and Wait=True blocks until the program exits.
                Shell("""" & arqPrg & """" & argPrg, AppWinStyle.NormalFocus, True)

            End If
        End With

        Return stRetorno
    End Function

    ''' <summary>
    ''' Filters a fingerprint list down to the templates usable by scanner type Tipo. It keeps exact
    ''' matches, rows with type -1, and the R503/URU4000 pair in either direction, which are treated
    ''' as interchangeable.
    ''' </summary>
    Private Function PreparaListaDigitaisEnvio(ByVal Lista As DataTableListaDigitais, ByVal Tipo As ScannersDigitais.TiposBiometrias) As DataTableListaDigitais
        Dim TipoDigitalDaLista As ScannersDigitais.TiposBiometrias = CType(-1, ScannersDigitais.TiposBiometrias)
        Dim retorno As New DataTableListaDigitais With {.minhaSESSAO = minhaSESSAO}

        With Lista

            ' The loop walks backwards, so the returned table holds the kept rows in reverse of
            ' the input order.
            For Count As Integer = .Rows.Count - 1 To 0 Step -1
                TipoDigitalDaLista = DirectCast(.Rows(Count)("tipo_biometria"), ScannersDigitais.TiposBiometrias)

                If TipoDigitalDaLista = Tipo Or CInt(TipoDigitalDaLista) = -1 Or
                   (Tipo = ScannersDigitais.TiposBiometrias.R503 And TipoDigitalDaLista = ScannersDigitais.TiposBiometrias.URU4000) Or
                   (Tipo = ScannersDigitais.TiposBiometrias.URU4000 And TipoDigitalDaLista = ScannersDigitais.TiposBiometrias.R503) Then
                    ' Rows are copied by ItemArray into a new table, leaving the input list
                    ' unchanged.
                    retorno.Rows.Add(.Rows(Count).ItemArray)
                End If
            Next
        End With

        Return retorno
    End Function

    ''' <summary>
    ''' Runs when the Henry 7x or Primme driver raises BiometriasEnviadas. Because the handler is
    ''' tied to the fields, it follows whichever instance those fields hold. Each reported template
    ''' id gets the current time as its send date for this device.
    ''' </summary>
    Private Sub AtualizarDataEnvioDigitais(ByVal equipamentoId As Integer, ByVal listaDigitaisId As List(Of Int32)) Handles objHENRY7x.BiometriasEnviadas, objPRIMME.BiometriasEnviadas
        Dim pD = New PessoasDigitais(minhaSESSAO)

        For Each id As Int32 In listaDigitaisId
            pD.AtualizaDataEnvio(id, equipamentoId, Now)
        Next
    End Sub

#End Region

#Region "Criar e Descartar Objetos"

    ''' <summary>
    ''' Reuses the online Primme instance when one exists and pauses its online communication.
    ''' EnviarDataHora resumes it afterwards. A new instance is created only when neither an online
    ''' nor an earlier offline instance is held.
    ''' </summary>
    Private Sub CriarInstanciaHenryPrimme()

        If Not objPRIMME_ONLINE Is Nothing Then
            Me.objPRIMME = Me.objPRIMME_ONLINE
            objPRIMME.PausarComunicacaoOnline()
        End If

        If Me.objPRIMME Is Nothing Then
            Me.objPRIMME = New HenryPrimmeAcesso(minhaSESSAO)
        End If

    End Sub

    ''' <summary>
    ''' Same reuse rule as the Primme helper, but without pausing: the online instance wins, then
    ''' any existing offline one, and otherwise a new one is created.
    ''' </summary>
    Private Sub CriarInstanciaInterlaken()

        If Me.objINTERLAKEN_ONLINE IsNot Nothing Then
            Me.objINTERLAKEN = Me.objINTERLAKEN_ONLINE
        End If

        If Me.objINTERLAKEN Is Nothing Then
            Me.objINTERLAKEN = New Interlaken(minhaSESSAO)
        End If

    End Sub

    Private Sub CriarInstanciaNeokoros()

        If Me.objNEOKOROS_ONLINE IsNot Nothing Then
            Me.objNEOKOROS = Me.objNEOKOROS_ONLINE
        End If

        If Me.objNEOKOROS Is Nothing Then
            Me.objNEOKOROS = New NeokorosSdk(minhaSESSAO)
        End If

    End Sub

    Private Sub CriarInstanciaCheckIn()

        If Me.objCHECK_IN_ONLINE IsNot Nothing Then
            Me.objCHECK_IN = Me.objCHECK_IN_ONLINE
        End If

        If Me.objCHECK_IN Is Nothing Then
            Me.objCHECK_IN = New CheckIn(Me.minhaSESSAO)
        End If

    End Sub

#End Region


    ''' <summary>
    ''' Stores the session and resolves the online server address and port up front. It also builds
    ''' the translated busy and disabled messages once, for reuse in every call.
    ''' </summary>
    Sub New(ByRef SessaoAtual As Sessao)


        minhaSESSAO = SessaoAtual
        Comum.modPUBLICO.RetornaIPePortaServidorOnline(ip_servidor, porta, minhaSESSAO)

        MSG_JA_COMUNICANDO = minhaSESSAO.TraduzPalavra("Não foi possível conectar com o equipamento")
        MSG_JA_COMUNICANDO &= " "
        MSG_JA_COMUNICANDO &= minhaSESSAO.TraduzPalavra("neste momento pois outro usuário está utilizando ele")
        MSG_EQUIPAMENTO_DESATIVADO = minhaSESSAO.TraduzPalavra("Não é possível comunicar com um equipamento desativado")

    End Sub

    ''' <summary>
    ''' Stores the flag in mNAO_ALTERAR_ONLINE for the rest of the class to read.
    ''' </summary>
    Public Sub NaoAlterarComunicacaoOnline(ByVal status As Boolean)

        mNAO_ALTERAR_ONLINE = status

    End Sub


    ''' <summary>
    ''' Returns the device's outcome in stuRESPOSTA_OFFLINE. ComunicandoServidor is True when the
    ''' call already runs on the server side, which skips the communicating mark and online
    ''' disconnect/reconnect. ViaAgendamento is needed for "MODELO" devices to do anything.
    ''' </summary>
    Public Function EnviarDataHora(ByVal IDEquipamento As Integer, Optional ByVal ComunicandoServidor As Boolean = False, Optional ByVal ViaAgendamento As Boolean = False) As stuRESPOSTA_OFFLINE

        Dim stRetorno As New stuRESPOSTA_OFFLINE
        With stRetorno

            Dim objEQUIP As New Comum.Equipamentos(minhaSESSAO)
            Dim stEQUIP As New Comum.Equipamentos.stuEQUIPAMENTO
            Dim objListaEquip As New ListaEquipamentosDisponiveis(minhaSESSAO, False)

            ' Fills stEQUIP from the database. Every later branch reads Tipo, Online, Desativado
            ' and ID from this copy.
            objEQUIP.LocalizarEquipamento(ID:=IDEquipamento, Registro:=stEQUIP)

            If stEQUIP.Desativado Then
                .ErroComunicacao = True
                .MensagemErro = MSG_EQUIPAMENTO_DESATIVADO
                Return stRetorno
            End If

            If Not ComunicandoServidor Then
                ' MarcaComunicando returns False when the device is already marked as
                ' communicating, for example by another user, and the call then stops with the
                ' busy message. A successful mark must be released on every later path.
                If Not objEQUIP.MarcaComunicando(IDEquipamento, True) Then
                    .ErroComunicacao = True
                    .MensagemErro = MSG_JA_COMUNICANDO
                    Return stRetorno
                End If
                ' An online device is disconnected first, so the offline driver can take the
                ' connection.
                If stEQUIP.Online Then
                    Me.EnviaComandoDesconectar(IDEquipamento, True)
                End If
            End If

            ' Devices that communicate through the server are forwarded over the online service
            ' channel unless this call is already the server's. The channel is closed in Finally
            ' on both success and failure.
            If ComunicarPeloServidor(stEQUIP) And Not ComunicandoServidor Then
                Try
                    _servicoOnline = AbrirCanalComunicacaoOnline(0, Nothing)
                    stRetorno = _servicoOnline.EnviarDataHora(IDEquipamento)
                Catch en As EndpointNotFoundException
                    .ErroComunicacao = True
                    .MensagemErro = minhaSESSAO.TraduzPalavra("Não foi possível conectar com o servidor")
                Catch ex As Exception
                    Comum.modPUBLICO.GravaErro(minhaSESSAO, ex)
                    .ErroComunicacao = True
                    .MensagemErro = minhaSESSAO.TraduzPalavra("Houve um erro ao conectar com o servidor")
                Finally
                    FecharCanalComunicacaoOnline()
                End Try
            Else
                ' Entered either for devices handled locally or when this call already runs on the
                ' server. The flag is True only in the second case.
                _comunicandoServidor = (ComunicarPeloServidor(stEQUIP))
                Try
                ' The brand text is uppercased, so each Case label must be in uppercase.
                ' "IR/Schlage".ToUpper is evaluated at run time to meet that.
                Select Case objListaEquip.RetornaMarca(stEQUIP.Tipo).ToUpper
                    Case "HENRY"

                        If stEQUIP.Tipo = TipoEquipamento.Henry_FR_Prox_SW Then

                            ' Short-lived drivers are created, used and cleared within the call.
                            ' Others, such as Henry 7x, stay in their fields so their events keep
                            ' firing.
                            Me.objSF = New HenrySF(minhaSESSAO)
                            stRetorno = Me.objSF.EnviaDataHora(stEQUIP)
                            Me.objSF = Nothing

                        ElseIf stEQUIP.Tipo = TipoEquipamento.Primme Then

                            CriarInstanciaHenryPrimme()
                            stRetorno = objPRIMME.EnviaDataHora(stEQUIP)

                            If Not Me.objPRIMME_ONLINE Is Nothing Then
                                objPRIMME.ContinuarComunicacaoOnline()
                            End If

                        ElseIf stEQUIP.VersaoEpron = 6 Then
                            Me.objHENRY6x = New Henry6x(minhaSESSAO)
                            stRetorno = Me.objHENRY6x.EnviaDataHora(stEQUIP)
                            Me.objHENRY6x = Nothing
                        Else
                            ' A Henry 7x online instance is reused and told it is working for the
                            ' server. Otherwise the existing or a new offline instance is used.
                            If Not Me.objHENRY7X_ONLINE Is Nothing Then
                                Me.objHENRY7x = objHENRY7X_ONLINE
                                objHENRY7x.ComunicandoServidor = True
                            End If
                            If Me.objHENRY7x Is Nothing Then Me.objHENRY7x = New Henry7x(minhaSESSAO)
                            stRetorno = Me.objHENRY7x.EnviarDataHora(stEQUIP)
                        End If

                    Case "TOPDATA"
                        ' The Inner manager is created and discarded around this single call.
                        CriarInstanciaGerenciadorInners()
                        stRetorno = objGERENCIADOR_INNERS.EnviarDataHora(stEQUIP)
                        DescartarInstanciaGerenciadorInners()
                    Case "DIGICON"
                        If stEQUIP.Tipo = TipoEquipamento.SecMCANet Then
                            Me.objSECMCANET = New SecMCANet(minhaSESSAO)
                            stRetorno = Me.objSECMCANET.EnviaDataHora(stEQUIP)
                            Me.objSECMCANET = Nothing
                        ElseIf stEQUIP.Tipo = TipoEquipamento.IDClass OrElse stEQUIP.Tipo = TipoEquipamento.MCAEX Then

                            ' IDClass and MCAEX reuse the online McaNet driver when one exists.
                            ' SecMCANet always gets a new driver.
                            If objMCANET_ONLINE IsNot Nothing Then
                                Me.objMCANET = objMCANET_ONLINE
                            Else
                                Me.objMCANET = New DigiconMcaNet(minhaSESSAO)
                            End If

                            stRetorno = Me.objMCANET.EnviarDataHora(stEQUIP)
                            Me.objMCANET = Nothing
                        End If

                    Case "TECNIBRA"
                        ' The Tecnibra driver returns only success or failure, so the error
                        ' message is built here and the device is disconnected in either case.
                        Me.objIHM = New TecnibraTCAIHM(minhaSESSAO)
                        Me.objIHM.InformaEquipamento(stEQUIP)
                        Me.objIHM.Conectar()

                        If Not Me.objIHM.EnviarDataHora Then
                            .ErroComunicacao = True
                            .MensagemErro = minhaSESSAO.TraduzPalavra("Não foi possível conectar com o equipamento")
                        End If

                        Me.objIHM.Desconectar()

                    Case "TRIX"
                        If stEQUIP.Tipo = TipoEquipamento.Trix Then

                            Me.objTRIX = New TrixXTM(minhaSESSAO)
                            Me.objTRIX.AdicionaEquipamento(stEQUIP)
                            stRetorno = Me.objTRIX.EnviaDataHora(stEQUIP)
                            Me.objTRIX = Nothing

                        ElseIf stEQUIP.Tipo = TipoEquipamento.TrixIpClass Then 'Trix ZK

                            Me.objTRIXZK = New TrixZK(minhaSESSAO)
                            stRetorno = Me.objTRIXZK.EnviaDataHora(stEQUIP)

                        ElseIf stEQUIP.Tipo = TipoEquipamento.Neokoros Then 'Digital Persona FingerVein - Neokoros Sdk

                            CriarInstanciaNeokoros()

                            stRetorno = objNEOKOROS.EnviarDataHora(stEQUIP)

                        End If

                    Case "CONTROL ID"

                        If stEQUIP.Tipo = TipoEquipamento.ControliDElitec Then
                            Me.objCONTROLID = New TrixZK(minhaSESSAO)
                            stRetorno = Me.objCONTROLID.EnviaDataHora(stEQUIP)
                        ElseIf stEQUIP.Tipo = TipoEquipamento.GerenciadorControliD OrElse stEQUIP.Tipo = TipoEquipamento.ControliDiDFlex OrElse stEQUIP.Tipo = TipoEquipamento.ControliDiDBlock Then
                            CriarInstanciaGerenciadorControliD()
                            stRetorno = objGERENCIADOR_CONTROL_ID.EnviarDataHora(stEQUIP)
                        End If

                    Case "IR/Schlage".ToUpper
                        Me.objIR = New IRHandKey(minhaSESSAO)
                        stRetorno = Me.objIR.EnviaDataHora(stEQUIP)
                        Me.objIR.Dispose()
                        Me.objIR = Nothing

                    Case "MAXTEL"
                        Me.objMAXTEL = New MaxtelUTRM(minhaSESSAO)
                        stRetorno = Me.objMAXTEL.EnviaDataHora(stEQUIP)
                        Me.objMAXTEL = Nothing

                    ' Without ViaAgendamento, model devices are skipped and the default response
                    ' is returned.
                    Case "MODELO"
                        If ViaAgendamento Then
                            stRetorno = Me.EnviaDadosModelo(stEQUIP, True, True, "/datahora")
                        End If

                    Case "PROVEU"
                        ' Proveu and CQS reuse the online driver and set a flag on it saying
                        ' offline work is running during the online session.
                        If Not objPROVEU_ONLINE Is Nothing Then
                            Me.objPROVEU = objPROVEU_ONLINE
                            objPROVEU_ONLINE.ComunicandoOffineDuranteOnline = True
                        Else
                            Me.objPROVEU = New ProveuAcesso(minhaSESSAO)
                        End If
                        stRetorno = objPROVEU.EnviarDataHora(stEQUIP)
                        objPROVEU.Desconectar()

                    Case "ANVIZ"
                        If Me.objANVIZ Is Nothing Then
                            Me.objANVIZ = New Comum.Anviz(minhaSESSAO)
                        End If

                        stRetorno = objANVIZ.EnviaDataHora(stEQUIP)

                    Case "CQS"
                        If objCQSTCA_ONLINE IsNot Nothing Then
                            Me.objCQSTCA = objCQSTCA_ONLINE
                            objCQSTCA_ONLINE.ComunicandoOfflineDuranteOnline = True
                        Else
                            Me.objCQSTCA = New Comum.CqsTca(minhaSESSAO)
                        End If
                        stRetorno = objCQSTCA.EnviarDataHora(stEQUIP)

                    Case "VETRONIC"
                        If Me.objVETRONIC_ONLINE IsNot Nothing Then
                            Me.objVETRONIC = Me.objVETRONIC_ONLINE
                        Else
                            Me.objVETRONIC = New Vetronic(minhaSESSAO)
                        End If
                        stRetorno = Me.objVETRONIC.EnviarDataHora(stEQUIP)

                    Case "MADIS"
                        If stEQUIP.Tipo = TipoEquipamento.Madis2701 Then
                            Me.objMADIS = New Madis2701(minhaSESSAO)
                            stRetorno = Me.objMADIS.EnviarDataHora(stEQUIP)
                        ElseIf stEQUIP.Tipo = TipoEquipamento.DimepMadisBioIP Then
                            Me.CriarInstanciaDimepMadisBioIp()
                            stRetorno = Me.objDimepMadisBioIp.EnviarDataHora(stEQUIP)

                            ' Resumes the online session that CriarInstanciaDimepMadisBioIp
                            ' presumably paused when it reused the online instance, the same
                            ' pattern as Primme, Inbio, BioliteNet and ZigLock.
                            If Not objDimepMadisBioIp_ONLINE Is Nothing Then
                                objDimepMadisBioIp.ContinuarComunicacaoOnline()
                            End If
                        End If

                    Case "DIMEP"
                        Me.CriarInstanciaDimepMadisBioIp()
                        stRetorno = Me.objDimepMadisBioIp.EnviarDataHora(stEQUIP)

                        If Not objDimepMadisBioIp_ONLINE Is Nothing Then
                            objDimepMadisBioIp.ContinuarComunicacaoOnline()
                        End If

                    Case "DIXI"
                        Me.objPRISMA = New HenryPrisma(minhaSESSAO)
                        stRetorno = Me.objPRISMA.EnviarDataHora(stEQUIP)

                    Case "ID DATA"
                        Me.objIDDATA = New IdData(minhaSESSAO)
                        stRetorno = Me.objIDDATA.EnviarDataHora(stEQUIP)

                    Case "ZK"
                        If stEQUIP.Tipo = TipoEquipamento.ZKTechnologyIface700 OrElse stEQUIP.Tipo = TipoEquipamento.ZKTechnologyProFace_X Then 'Ultra Vefy
                            CriarInstanciaGerenciadorZKPush()
                            stRetorno = objGERENCIADOR_ZKPUSH.EnviarDataHora(stEQUIP)
                            DescartarInstanciaGerenciadorZKPush()
                        Else
                            CriarInstanciaZKInbio()
                            stRetorno = Me.objINBIO.EnviarDataHora(stEQUIP)

                            If Not Me.objInbio_ONLINE Is Nothing Then
                                objINBIO.ContinuarComunicacaoOnline()
                            End If
                        End If

                    Case "SUPREMA"
                        CriarInstanciaBioliteNet()
                        stRetorno = Me.objBIONETLITE.EnviarDataHora(stEQUIP)

                        If Not Me.objBioliteNet_ONLINE Is Nothing Then
                            objBIONETLITE.ContinuarComunicacaoOnline()
                        End If

                    Case "RW"
                        CriarInstanciaZigLock()
                        stRetorno = Me.objZIGLOCK.EnviaDataHora(stEQUIP)

                        If Not Me.objZigLock_ONLINE Is Nothing Then
                            objZIGLOCK.ContinuarComunicacaoOnline()
                        End If
                    Case "AXIS 1001"
                        Me.objAxis1001 = New AxisA1001(minhaSESSAO)
                        stRetorno = Me.objAxis1001.EnviarDataHora(stEQUIP)

                    Case "BIOMTECH"
                        ' This brand does not support setting the time, so a fresh error response
                        ' is returned.
                        stRetorno = New stuRESPOSTA_OFFLINE
                        stRetorno.ErroComunicacao = True
                        stRetorno.MensagemErro = minhaSESSAO.TraduzPalavra("Função não suportada pelo equipamento")
                End Select
                Catch
                    If Not ComunicandoServidor Then
                        If stEQUIP.Online Then
                            Me.EnviaComandoConectar(stEQUIP.ID, True)
                        End If
                        objEQUIP.MarcaComunicando(IDEquipamento, False)
                    End If

                    Throw
                End Try
            End If

            If stEQUIP.Desativado Then
                .ErroComunicacao = True
                .MensagemErro = MSG_EQUIPAMENTO_DESATIVADO
                Return stRetorno
            End If

            ' On normal completion this mirrors the cleanup in the Catch: it reconnects online
            ' devices and clears the communicating mark claimed at the start.
            If Not ComunicandoServidor Then
                If stEQUIP.Online Then
                    Me.EnviaComandoConectar(stEQUIP.ID, True)
                End If
                objEQUIP.MarcaComunicando(IDEquipamento, False)
            End If


            Return stRetorno
        End With

    End Function

End Class
