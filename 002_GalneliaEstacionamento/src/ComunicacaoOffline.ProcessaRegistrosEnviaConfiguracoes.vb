' Imports offline access records collected from parking equipment into the event records, and
' sends configuration to a single device. ProcessaRegistrosOffline walks the offline list item by
' item. For each item it reads the equipment row and may skip items already received online. It
' then resolves the person through up to three lookups and either inserts a built record or logs a
' rejection. CancelarProcessaRegistrosOff sets the shared flag that this loop checks before each
' item, for example from a Processo event handler. EnviaConfiguracoes disconnects an online
' device, sends through the remote service or a brand-specific driver, then reconnects and clears
' the communicating mark.
Imports Galnelia.Comum
Imports Galnelia
Imports System.ServiceModel
Imports System.IO
Imports System.Text

Partial Public Class ComunicacaoOffline
    Implements IDisposable


    ''' <summary>
    ''' dataTableRejeitadas is ByRef, so when the caller passes Nothing a new table is created and
    ''' handed back. Rejections are tagged JaRecebido, NaoEncontraIdentificador,
    ''' EquipamentoDesativado or FormatoInvalido. Items skipped as already received online only add
    ''' to a counter and produce no rejection row.
    ''' </summary>
    Public Sub ProcessaRegistrosOffline(listaOffline As System.Collections.Generic.List(Of stuDADOSOFFLINE), Optional ByRef dataTableRejeitadas As Comum.DataTableRejeitados = Nothing)
        Dim objConsultas As New Galnelia.Comum.Consultas(minhaSESSAO)
        Dim strSQL As New StringBuilder
        Dim tabDados As DataTable
        Dim TabEquipamento As DataTable
        Dim pessoaNaoEncontrada As Boolean
        Dim Nidentificador As String
        Dim desativarProvisorio As Boolean
        Dim bln_inserir_registro As Boolean
        Dim DB As New Pessoas(minhaSESSAO)
        Dim objEventosEstacionamento = New Galnelia.Estacionamento.EventosRegistrosEstacionamento(minhaSESSAO, False)
        Dim registro As New EventosRegistrosEstacionamento.stuREGISTRO
        ' Counts items skipped because they were already received online; the total is reported
        ' once after the loop.
        Dim contadorRegDuplicado As Integer

        ' Translated labels are resolved once here rather than once per item.
        Dim _Registro_entrada As String = minhaSESSAO.TraduzPalavra("Entrada", False, False)
        Dim _Registro_saida As String = minhaSESSAO.TraduzPalavra("Saída", False, False)
        Dim _Registro_acesso_negado As String = minhaSESSAO.TraduzPalavra("Acesso Negado", False, False)
        Dim _mensagem As String = minhaSESSAO.TraduzPalavra("Importando", False, False) & " " & minhaSESSAO.TraduzPalavra("registros", False, False).ToLower

        If dataTableRejeitadas IsNot Nothing Then
            dataTableRejeitadas.InformarSessao(minhaSESSAO)
        Else
            dataTableRejeitadas = New DataTableRejeitados(minhaSESSAO)
        End If

        ' Only the exact string "True" enables clearing of provisional numbers; any other value
        ' leaves it False.
        If minhaSESSAO.LerConfig("Desativar_Provisorio") = "True" Then desativarProvisorio = True

        ' Reset at start so a cancel requested during an earlier run does not abort this one.
        _cancelarProcessaRegistrosOff = False

        For i = 0 To listaOffline.Count - 1
            ' Checked before each item, so a cancel takes effect at the next item; records already
            ' inserted stay inserted.
            If _cancelarProcessaRegistrosOff Then
                RaiseEvent Processo(0, 0, minhaSESSAO.TraduzPalavra("Cancelado", False, False))
                Exit For
            End If

            ' Progress is 1-based: the third item of ten reports (3, 10).
            RaiseEvent Processo(i + 1, listaOffline.Count, _mensagem)

            ' Row 0 of this equipment table supplies tipo, on_line, ignorar_registro and
            ' desativado for every check below.
            TabEquipamento = objConsultas.RetornaTabela("SELECT ignorar_registro, controlar_giro, tipo, on_line, desativado   from equipamentos where id = " & listaOffline(i).EquipamentoID.ToString, 0, False)

            pessoaNaoEncontrada = False
            ' The normalised identifier drives all person lookups and is stored on the record,
            ' while rejection rows keep the raw Matricula.
            Nidentificador = Galnelia.Comum.modPUBLICO.TiraZerosEsquerda(listaOffline(i).Matricula)

            ' A fresh structure per item keeps fields such as PessoaID from carrying over from the
            ' previous item.
            registro = New EventosRegistrosEstacionamento.stuREGISTRO
            registro.Data = listaOffline(i).Data
            registro.Hora = Galnelia.Comum.modPUBLICO.Segundos(listaOffline(i).Hora)
            registro.EquipamentoID = listaOffline(i).EquipamentoID

            registro.NIdentificador = Nidentificador

            ' verifica se controla giro
            If CInt(TabEquipamento.Rows(0).Item("tipo")) = 21 OrElse CInt(TabEquipamento.Rows(0).Item("tipo")) = 26 OrElse CInt(TabEquipamento.Rows(0).Item("tipo")) = 45 OrElse CInt(TabEquipamento.Rows(0).Item("tipo")) = 48 OrElse (CInt(TabEquipamento.Rows(0).Item("tipo")) = 33 AndAlso CBool(TabEquipamento.Rows(0).Item("on_line"))) Then
                ' Only equipment of tipo 21, 26, 45 or 48, or tipo 33 while on_line, is checked
                ' here. A True result skips the item entirely, with no insert and no rejection
                ' row.
                bln_inserir_registro = objEventosEstacionamento.EhRegistroDuplicado(listaOffline(i))

                If bln_inserir_registro Then
                    contadorRegDuplicado = contadorRegDuplicado + 1
                    Continue For
                End If

            End If

            ' Builds the shared SELECT prefix ending in "where"; each lookup appends its own
            ' condition with a leading space.
            strSQL.Clear()
            strSQL.Append("SELECT p.id, p.n_identificador, p.n_provisorio, p.ultimo_acesso_entrada, p.provisorio_inicio, ")
            strSQL.Append("p.provisorio_fim, c.descricao as classificacao ")
            strSQL.Append("from pessoas p join classificacoes c on c.id = p.classificacao_id where")

            ' First lookup is by n_identificador. If it finds nothing, the code tries
            ' n_provisorio, then pessoas_varios_numeros.
            objConsultas.PreparaSelectComando(strSQL.ToString & " p.n_identificador = @matricula", 0)
            objConsultas.Insere_Parametro("@matricula", Nidentificador, Galnelia.DBA.TiposCampos.Texto)
            tabDados = objConsultas.RetornaSelectComando

            If tabDados.Rows.Count = 0 Then
                objConsultas.PreparaSelectComando(strSQL.ToString & " p.n_provisorio = @matricula", 0)
                objConsultas.Insere_Parametro("@matricula", Nidentificador, Galnelia.DBA.TiposCampos.Texto)
                tabDados = objConsultas.RetornaSelectComando

                If tabDados.Rows.Count = 0 Then
                    ' tenta pelo numeros adicional cadastrado para a pessoa
                    objConsultas.PreparaSelectComando("select pessoa_id from pessoas_varios_numeros where numero = @numero", 0)
                    objConsultas.Insere_Parametro("@numero", Nidentificador, Galnelia.DBA.TiposCampos.Texto)
                    tabDados = objConsultas.RetornaSelectComando

                    If tabDados.Rows.Count > 0 Then
                        objConsultas.PreparaSelectComando(strSQL.ToString & " p.id = @PessoaID", 0)
                        ' The extra-numbers table yields only pessoa_id, so the full person row is
                        ' reloaded with the same column list as the other paths.
                        objConsultas.Insere_Parametro("@PessoaID", tabDados.Rows(0)("pessoa_id"), Galnelia.DBA.TiposCampos.Inteiro)
                        tabDados = objConsultas.RetornaSelectComando
                    Else
                        pessoaNaoEncontrada = True
                    End If
                End If
            Else
                ' Runs only when the person was found by n_identificador and also has a
                ' provisional number. With Desativar_Provisorio on, that provisional number is
                ' cleared.
                If Not IsDBNull(tabDados.Rows(0).Item("n_provisorio")) And desativarProvisorio Then
                    Call DB.AlterarNumero(CInt(tabDados.Rows(0).Item("id")), Galnelia.Comum.TiposNumero.Provisorio, "", Date.MinValue, Date.MinValue, False)
                End If
            End If

            ' When nobody is found, PessoaID stays at the structure default from the fresh record.
            If pessoaNaoEncontrada = False Then
                registro.PessoaID = CInt(tabDados.Rows(0).Item("id"))
            End If

            ' The tolerance check applies to found and not-found items alike and runs before any
            ' insert. A repeat is logged as JaRecebido and nothing is inserted.
            If Not String.IsNullOrWhiteSpace(minhaSESSAO.LerConfig("ToleranciaBatidasDuplicadas")) Then
                Dim valorTolerancia As Integer = CInt(minhaSESSAO.LerConfig("ToleranciaBatidasDuplicadas"))
                Dim repetido = objEventosEstacionamento.EhAcessoDuplicado(registro, valorTolerancia)
                If repetido Then
                    dataTableRejeitadas.IncluirLinha(listaOffline(i).Matricula, listaOffline(i).Data, listaOffline(i).Hora, listaOffline(i).EquipamentoCodigo, DataTableRejeitados.TiposMotivos.JaRecebido)
                    Continue For
                End If
            End If

            ' An unknown identifier is still inserted, as AcessoNegado with a "not found"
            ' description, and is also logged as a rejection. The Confirmado, ignorar_registro,
            ' desativado and date checks of the other branch do not apply here.
            If pessoaNaoEncontrada Then
                registro.Tipo = Galnelia.Estacionamento.EventosRegistrosEstacionamento.TipoRegistro.AcessoNegado
                registro.Descricao = minhaSESSAO.RetornaNomeCampo("CONFIG_Nome_Pessoas_NIdentificador", "Nº Provisório") & " " & minhaSESSAO.TraduzPalavra("não encontrado", False, False)

                objEventosEstacionamento.IncluirRegistro(registro)

                If dataTableRejeitadas IsNot Nothing Then dataTableRejeitadas.IncluirLinha(listaOffline(i).Matricula, listaOffline(i).Data, listaOffline(i).Hora, listaOffline(i).EquipamentoCodigo, DataTableRejeitados.TiposMotivos.NaoEncontraIdentificador)

                tabDados.Dispose()
                TabEquipamento.Dispose()
            Else

                ' A TipoRegistro outside these three cases leaves Descricao and Tipo at their
                ' structure defaults.
                Select Case listaOffline(i).TipoRegistro
                    Case TiposRegistroAcesso.Entrada
                        registro.Descricao = _Registro_entrada
                        registro.Tipo = EventosRegistrosEstacionamento.TipoRegistro.AcessoEntrada

                    Case TiposRegistroAcesso.saida
                        registro.Descricao = _Registro_saida
                        registro.Tipo = EventosRegistrosEstacionamento.TipoRegistro.AcessoSaida

                    Case TiposRegistroAcesso.Geral
                        registro.Descricao = minhaSESSAO.TraduzPalavra("Registro", False, False)
                        registro.Tipo = EventosRegistrosEstacionamento.TipoRegistro.Registro

                End Select

                ' Master and Negado stack. A denied master entry reads "Acesso Negado - Entrada -
                ' Master" in translated words, with Tipo forced to AcessoNegado.
                If listaOffline(i).Master Then
                    registro.Descricao &= " - Master"
                End If

                If listaOffline(i).Negado Then
                    registro.Tipo = Galnelia.Estacionamento.EventosRegistrosEstacionamento.TipoRegistro.AcessoNegado
                    registro.Descricao = _Registro_acesso_negado & " - " & registro.Descricao
                End If

                ' Confirmado is the starting decision. The checks below can only turn it False,
                ' never back to True.
                bln_inserir_registro = listaOffline(i).Confirmado

                'Verifica se o equipamento ignora o tipo de registro salvo no equip.
                If Not IsDBNull(TabEquipamento.Rows(0).Item("ignorar_registro")) Then
                    ' An ignorar_registro value of 2 drops exits and 1 drops entries; DBNull or
                    ' other values keep both. A dropped item gets no rejection row.
                    If (listaOffline(i).TipoRegistro = Galnelia.Comum.TiposRegistroAcesso.saida AndAlso CByte(TabEquipamento.Rows(0).Item("ignorar_registro")) = 2) OrElse
                       (listaOffline(i).TipoRegistro = Galnelia.Comum.TiposRegistroAcesso.Entrada AndAlso CByte(TabEquipamento.Rows(0).Item("ignorar_registro")) = 1) Then

                        bln_inserir_registro = False
                    End If
                End If

                ' Equipment marked desativado blocks the insert and logs a rejection row.
                If CBool(TabEquipamento.Rows(0).Item("desativado")) Then
                    bln_inserir_registro = False
                    dataTableRejeitadas.IncluirLinha(listaOffline(i).Matricula, listaOffline(i).Data, listaOffline(i).Hora, listaOffline(i).EquipamentoCodigo, DataTableRejeitados.TiposMotivos.EquipamentoDesativado)
                End If

                ' An unparseable Hora, or a Data equal to Date's default value, is logged as
                ' FormatoInvalido. An item can get this row as well as an EquipamentoDesativado
                ' row.
                If Not IsDate(listaOffline(i).Hora) Or (listaOffline(i).Data = #12:00:00 AM#) Then
                    dataTableRejeitadas.IncluirLinha(listaOffline(i).Matricula, listaOffline(i).Data, listaOffline(i).Hora, listaOffline(i).EquipamentoCodigo, DataTableRejeitados.TiposMotivos.FormatoInvalido)

                    bln_inserir_registro = False
                End If


                ' Inserted only when Confirmado held and no ignore, deactivation or format check
                ' cleared it.
                If bln_inserir_registro Then
                    objEventosEstacionamento.IncluirRegistro(registro)
                End If

                tabDados.Dispose()
                TabEquipamento.Dispose()
            End If

        Next

        ' One summary message is raised for all duplicates rather than one per item.
        If contadorRegDuplicado > 0 Then
            RaiseEvent MensagemEquipamento(contadorRegDuplicado.ToString & " " & minhaSESSAO.TraduzPalavra("registros já foram recebidos em online", False, False))
        End If

    End Sub

    ''' <summary>
    ''' Sets the flag that ProcessaRegistrosOffline reads before each item; items already processed
    ''' are not undone.
    ''' </summary>
    Public Sub CancelarProcessaRegistrosOff()
        _cancelarProcessaRegistrosOff = True
    End Sub

    ''' <summary>
    ''' ComunicandoServidor True forces the local driver path. It also skips the final reconnect and
    ''' the MarcaComunicando call.
    ''' </summary>
    Public Function EnviaConfiguracoes(IDEquipamento As Integer, Optional ComunicandoServidor As Boolean = False) As stuRESPOSTA_OFFLINE
        Dim resposta As New stuRESPOSTA_OFFLINE
        Dim objEquip As New Equipamentos(minhaSESSAO)
        Dim stuEquipamento As New Equipamentos.stuEQUIPAMENTO
        Dim objListaEquip As New Galnelia.Comum.ListaEquipamentosDisponiveis(minhaSESSAO, False)
        Dim objConsultas As New Comum.Consultas(minhaSESSAO)
        Dim tabModelo As DataTable
        Dim strCaminhoArquivoModelo As String = ""
        Dim strArgumentosModelo As String = ""

        ' The Online and Desativado values used later come from this structure filled here.
        objEquip.LocalizarEquipamento(IDEquipamento, stuEquipamento)

        'Primeiro desconecta o equipamento caso esteja online.
        If stuEquipamento.Online Then EnviaComandoDesconectar(IDEquipamento, True)


        ' Routes through the remote service only when the equipment is server-routed and this call
        ' is not already running for the server.
        If ComunicarPeloServidor(stuEquipamento) And ComunicandoServidor = False Then
            'Se a instalação possuir WCFs
            Try
                _servicoOnline = AbrirCanalComunicacaoOnline(0, Nothing)
                ' The channel is closed in Finally even when EnviarConfiguracoes throws.
                ' EndpointNotFoundException gets its own message without logging; other exceptions
                ' are logged through GravaErro.
                Try
                    resposta = _servicoOnline.EnviarConfiguracoes(IDEquipamento)
                Finally
                    FecharCanalComunicacaoOnline()
                End Try
            Catch ex As EndpointNotFoundException
                resposta.ErroComunicacao = True
                resposta.MensagemErro = minhaSESSAO.TraduzPalavra("Não foi possível conectar com o servidor", False, False)
            Catch ex As Exception
                Comum.modPUBLICO.GravaErro(minhaSESSAO, ex)
                resposta.ErroComunicacao = True
                resposta.MensagemErro = minhaSESSAO.TraduzPalavra("Houve um erro ao conectar com o servidor", False, False)
            End Try
        Else
            ' Stores the routing decision in the shared field before dispatching to a local
            ' driver.
            _comunicandoServidor = ComunicarPeloServidor(stuEquipamento)

            ' The brand name is upper-cased before matching. An unlisted brand, or a listed brand
            ' with an unhandled type, leaves resposta at its default.
            Select Case objListaEquip.RetornaMarca(CInt(stuEquipamento.Tipo), False, True).ToUpper()
                Case "HENRY"
                    ' Primme uses HenryPrimmeAcesso, VersaoEpron 6 uses Henry6x, and everything
                    ' else uses Henry7x.
                    If stuEquipamento.Tipo = TipoEquipamento.Primme Then
                        objPRIMME = New HenryPrimmeAcesso(minhaSESSAO)
                        resposta = objPRIMME.EnviaConfiguracoes(stuEquipamento)
                        objPRIMME = Nothing
                    ElseIf stuEquipamento.VersaoEpron = 6 Then
                        objHENRY6x = New Galnelia.Comum.Henry6x(minhaSESSAO)
                        resposta = objHENRY6x.EnviaConfiguracoes(stuEquipamento)
                        objHENRY6x = Nothing
                    Else
                        ' Unlike most drivers here, the Henry7x instance is kept in its field and
                        ' reused, being created only when it is Nothing.
                        If objHENRY7x Is Nothing Then
                            objHENRY7x = New Galnelia.Comum.Henry7x(minhaSESSAO)
                        End If
                        resposta = objHENRY7x.EnviaConfiguracoes(stuEquipamento)
                    End If

                Case "TOPDATA"
                    ' The Topdata manager is created for this send only and discarded right after.
                    Call CriarInstanciaGerenciadorInners()
                    resposta = objGERENCIADOR_INNERS.EnviarConfiguracoes(stuEquipamento)
                    Call DescartarInstanciaGerenciadorInners()

                Case "DIGICON"
                    If stuEquipamento.Tipo = TipoEquipamento.SecMCANet Then
                        objSECMCANET = New Galnelia.Comum.SecMCANet(minhaSESSAO)
                        resposta = objSECMCANET.EnviaConfiguracoes(stuEquipamento)
                        objSECMCANET = Nothing

                    ElseIf stuEquipamento.Tipo = TipoEquipamento.IDClass OrElse stuEquipamento.Tipo = TipoEquipamento.MCAEX Then
                        ' When objMCANET_ONLINE is set, it is reused instead of a new
                        ' DigiconMcaNet. objMCANET is cleared after the send either way.
                        If objMCANET_ONLINE IsNot Nothing Then
                            objMCANET = objMCANET_ONLINE
                        Else
                            objMCANET = New DigiconMcaNet(minhaSESSAO)
                        End If

                        resposta = objMCANET.EnviarConfiguracoes(stuEquipamento)
                        objMCANET = Nothing
                    End If

                Case "TRIX"
                    If stuEquipamento.Tipo = TipoEquipamento.Neokoros Then
                        Call CriarInstanciaNeokoros()
                        resposta = objNEOKOROS.EnviarConfiguracoes(stuEquipamento)
                    End If

                Case "RW"
                    CriarInstanciaZigLock()
                    resposta = objZIGLOCK.EnviaConfiguracoes(stuEquipamento)

                    ' When a matching online instance exists, the driver is told to continue
                    ' online communication after sending. The same pattern is used for ZK SDK,
                    ' Suprema, Madis and Dimep.
                    If objZigLock_ONLINE IsNot Nothing Then objZIGLOCK.ContinuarComunicacaoOnline()

                Case "ZK"
                    If stuEquipamento.Tipo = TipoEquipamento.ZKTechnologyIface700 OrElse stuEquipamento.Tipo = TipoEquipamento.ZKTechnologyProFace_X Then
                        ' The Iface700 and ProFace_X models go through the push manager, which is
                        ' created and discarded around the send.
                        Call CriarInstanciaGerenciadorZKPush()
                        resposta = objGERENCIADOR_ZKPUSH.EnviarConfiguracoes(stuEquipamento)
                        Call DescartarInstanciaGerenciadorZKPush()
                    Else
                        'antiga comunicação por SDK
                        CriarInstanciaZKInbio()
                        resposta = objINBIO.EnviaConfiguracoes(stuEquipamento)

                        If objInbio_ONLINE IsNot Nothing Then objINBIO.ContinuarComunicacaoOnline()
                    End If

                Case "SUPREMA"

                    CriarInstanciaBioliteNet()
                    resposta = objBIONETLITE.EnviarConfiguracoes(stuEquipamento)

                    If objBioliteNet_ONLINE IsNot Nothing Then objBIONETLITE.ContinuarComunicacaoOnline()

                Case "MADIS"
                    If stuEquipamento.Tipo = TipoEquipamento.DimepMadisBioIP Then 'Verifica caso seja modelo Madis BioIP
                        ' Madis and Dimep share one driver that differs only by
                        ' InformarFabricante. The equipment must be passed through
                        ' InformarConfiguracoesEquip before the parameterless EnviarConfiguracoes.
                        CriarInstanciaDimepMadisBioIp()
                        objDimepMadisBioIp.InformarFabricante(DimepMadisBioIp.ModeloFabricante.Madis)
                        objDimepMadisBioIp.InformarConfiguracoesEquip(stuEquipamento)
                        resposta = objDimepMadisBioIp.EnviarConfiguracoes()

                        If objDimepMadisBioIp_ONLINE IsNot Nothing Then objDimepMadisBioIp.ContinuarComunicacaoOnline()
                    End If

                Case "DIMEP"
                    CriarInstanciaDimepMadisBioIp()
                    objDimepMadisBioIp.InformarFabricante(DimepMadisBioIp.ModeloFabricante.Dimep)
                    objDimepMadisBioIp.InformarConfiguracoesEquip(stuEquipamento)
                    resposta = objDimepMadisBioIp.EnviarConfiguracoes()

                    If objDimepMadisBioIp_ONLINE IsNot Nothing Then objDimepMadisBioIp.ContinuarComunicacaoOnline()

                Case "MODELO"
                    ' The MODELO brand runs an external program. Column 0, prg_configuracao, holds
                    ' the command, prefixed by CaminhoApp when buscar_diretorio_sistema is true.
                    tabModelo = objConsultas.RetornaTabela("select prg_configuracao, buscar_diretorio_sistema from equipamentos_modelos where id = " & stuEquipamento.Tipo.ToString(), 0, False)

                    If tabModelo.Rows.Count <> 0 AndAlso CBool(tabModelo.Rows(0).Item("buscar_diretorio_sistema")) Then
                        strCaminhoArquivoModelo = Me.minhaSESSAO.CaminhoApp
                    End If

                    If tabModelo.Rows.Count <> 0 Then strCaminhoArquivoModelo &= tabModelo.Rows(0).Item(0).ToString


                    'verifica se deve mandar o numero do equipamento, para 
                    'caso não o tenha, contenha o parâmetro "/N" no caminho
                    'o "/N" deve vir acompanhado de um espaço em branco antes.
                    'Exemplo: /N
                    If strCaminhoArquivoModelo.Contains(" /N") Then
                        ' For example, "cfg.exe /N" for an equipment with Codigo 5 becomes
                        ' "cfg.exe 5".
                        strCaminhoArquivoModelo = strCaminhoArquivoModelo.Replace(" /N", " " & stuEquipamento.Codigo)
                    End If

                    ' The command is split after the first ".exe", case-insensitively. "cfg.exe 5"
                    ' gives path "cfg.exe" and arguments " 5", whose leading space separates them
                    ' from the quoted path. Without ".exe", the whole string is treated as the
                    ' path.
                    Dim extensao As Integer = strCaminhoArquivoModelo.IndexOf(".exe", StringComparison.CurrentCultureIgnoreCase)

                    If extensao <> -1 Then
                        extensao += 4

                        strArgumentosModelo = strCaminhoArquivoModelo.Substring(extensao)
                        strCaminhoArquivoModelo = strCaminhoArquivoModelo.Substring(0, extensao).Trim
                    End If

                    ' Shell waits with no timeout (-1) until the program exits. A missing file, a
                    ' missing model row or a DBNull command sets an error instead.
                    If tabModelo.Rows.Count <> 0 AndAlso Not IsDBNull(tabModelo.Rows(0).Item(0)) Then
                        If File.Exists(strCaminhoArquivoModelo) Then
                            'Executando o exe e aguardando fechar.
                            Shell("""" & strCaminhoArquivoModelo & """" & strArgumentosModelo, AppWinStyle.NormalFocus, True, -1)
                        Else
                            resposta.ErroComunicacao = True
                            resposta.MensagemErro = Me.minhaSESSAO.TraduzPalavra("Arquivo não encontrado", False, False) & ": " & strCaminhoArquivoModelo
                        End If
                    Else
                        resposta.ErroComunicacao = True
                        resposta.MensagemErro = Me.minhaSESSAO.TraduzPalavra("Falha na configuração do modelo", False, False)
                    End If

                    tabModelo.Dispose()

                Case "BIOMTECH"
                    ' The Biomtech instance is created per call and left in its field.
                    objBIOMTECH = New Galnelia.Comum.Biomtech(minhaSESSAO)
                    resposta = objBIOMTECH.EnviarConfiguracoes(stuEquipamento)

                Case "CONTROL ID"
                    CriarInstanciaGerenciadorControliD()
                    resposta = objGERENCIADOR_CONTROL_ID.EnviarConfiguracoes(stuEquipamento)

                Case "GALNELIA"
                    ' Under this brand, only the CheckIn type is handled.
                    If stuEquipamento.Tipo = TipoEquipamento.GalneliaCheckIn Then
                        CriarInstanciaCheckIn()
                        resposta = objCHECK_IN.EnviaConfiguracoes(stuEquipamento)
                        objCHECK_IN = Nothing
                    End If
            End Select
        End If

        ' verifica se o equipamento foi desativado durante a comunicação
        If stuEquipamento.Desativado Then
            ' When Desativado is set, the code returns early and overwrites any driver response
            ' with the deactivation message. The reconnect and MarcaComunicando steps are skipped.
            resposta.ErroComunicacao = True
            resposta.MensagemErro = MSG_EQUIPAMENTO_DESATIVADO
            Return resposta
        End If
        ' The remote-service path also reaches this step. The device is reconnected only if it was
        ' online, and the communicating mark is then cleared.
        If Not ComunicandoServidor Then
            'Enviando o comando para reconectar
            If stuEquipamento.Online Then EnviaComandoConectar(stuEquipamento.ID, True)
            'Marcando o equipamento como N_Comunicando OFF
            objEquip.MarcaComunicando(IDEquipamento, False)
        End If


        ' resposta carries either the remote or driver result, or the error flag and message set
        ' above.
        Return resposta
    End Function

End Class
