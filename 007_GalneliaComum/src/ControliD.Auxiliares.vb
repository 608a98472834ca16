Imports System.IO
Imports System.Net
Imports System.Threading
Imports Newtonsoft.Json
Imports Newtonsoft.Json.Linq
Imports Galnelia.DBA

' ControliD's private helpers that its operations call: the release actions,
' the online-server registration loop, the conversion of access logs, the system's schedules,
' people, photos and templates as the device objects take them (time_zones, time_spans, users,
' templates, access_logs), and the date/time, master password and Mifare settings.
Partial Public Class ControliD

    ''' <summary>Id of the iDFlex/iDAccessPro security box that drives the relay.</summary>
    Private Const SEC_BOX_ID As String = "65793"

    Private Const INTERVALO_MONITORAMENTO_MS As Integer = 5000

#Region "Ações de liberação"

    ''' <summary>The device action that opens the passage: turnstile, security box or door relay.</summary>
    Private Function RetornarActionLiberarAcesso() As String
        Select Case Modelo
            Case ModeloControliD.iDBlock
                Return "catra"
            Case ModeloControliD.iDFlex, ModeloControliD.iDAccessPro
                Return "sec_box"
            Case Else
                Return "door"
        End Select
    End Function

    ''' <summary>Parameters of the release action for the current online answer.</summary>
    Private Function RetornarActionParametersLiberarAcesso(numeroRele As Integer) As String
        Return RetornarActionParametersLiberarAcesso(m_respostaOnline.Liberacao, numeroRele)
    End Function

    Private Function RetornarActionParametersLiberarAcesso(liberacao As TiposRespostaOnline, numeroRele As Integer) As String
        Select Case Modelo
            Case ModeloControliD.iDBlock
                Return $"allow={ObterSentidoBracoCatraca(liberacao)}"
            Case ModeloControliD.iDFlex, ModeloControliD.iDAccessPro
                Return $"id={SEC_BOX_ID},reason=3"
            Case Else
                Return $"door={numeroRele}"
        End Select
    End Function

#End Region

#Region "Comunicação online"

    ''' <summary>
    ''' Online thread: while not stopped, keeps a device session, registers this server as the
    ''' device's online server (devices object + online_client) and switches online mode on,
    ''' raising EstadoComunicacaoOnline whenever the connection state changes.
    ''' </summary>
    Private Sub MonitorarEstadoEquipamento()
        Dim conectado As Boolean? = Nothing

        While Not m_pararOnline
            Dim agoraConectado As Boolean
            Try
                If conectado <> True OrElse Not ValidarSessao() Then
                    Login()
                    DestruirDeviceServidor()
                    CriarObjeto(New List(Of DadosDevice) From {
                        New DadosDevice With {
                            .Id = m_dadosEquipamento.ID,
                            .Name = m_dadosEquipamento.Descricao,
                            .Ip = $"{m_ipServidor}:{m_portaServidor}",
                            .PublicKey = ""
                        }
                    }, "devices")
                    DefinirClienteOnline()
                    ConfigurarEstadoComunicacao(True)
                End If
                agoraConectado = True
            Catch ex As ThreadAbortException
                Throw
            Catch ex As Exception
                agoraConectado = False
            End Try

            If Not conectado.HasValue OrElse conectado.Value <> agoraConectado Then
                conectado = agoraConectado
                RaiseEvent EstadoComunicacaoOnline(m_dadosEquipamento, agoraConectado)
            End If

            Dim espera = 0
            While Not m_pararOnline AndAlso espera < INTERVALO_MONITORAMENTO_MS
                Thread.Sleep(100)
                espera += 100
            End While
        End While
    End Sub

    Private Function ConverterSentidoLeitorParaTipoRespostaOnline(sentido As DadosAcesso.SentidoLeitora) As TiposRespostaOnline
        Select Case sentido
            Case DadosAcesso.SentidoLeitora.Entrada
                Return TiposRespostaOnline.Entrada
            Case DadosAcesso.SentidoLeitora.Saida
                Return TiposRespostaOnline.Saida
            Case DadosAcesso.SentidoLeitora.Ambos
                Return TiposRespostaOnline.AmbosOsLados
            Case Else
                Return TiposRespostaOnline.AcessoNegado
        End Select
    End Function

    ''' <summary>
    ''' Equipment id of the reader behind a portal (1-based): the reader's own EquipamentoId when
    ''' set, else this equipment.
    ''' </summary>
    Private Function ObterIdLeitoraAcesso(portalId As Integer) As Integer
        If m_configuracao IsNot Nothing AndAlso portalId >= 1 AndAlso portalId <= m_configuracao.Leitoras.Count AndAlso
           m_configuracao.Leitoras(portalId - 1).EquipamentoId > 0 Then
            Return m_configuracao.Leitoras(portalId - 1).EquipamentoId
        End If
        Return m_dadosEquipamento.ID
    End Function

#End Region

#Region "Registros offline"

    ''' <summary>
    ''' One access log as an offline punch: the device's time (Unix seconds of its own clock) as
    ''' date and hour, the user mapped back to the person's number, the direction of the reader,
    ''' and denied when the device denied it.
    ''' </summary>
    Private Function ConverterAcessoParaRegistroOffline(registro As AccessLogs) As stuDADOSOFFLINE
        Dim dataHora = DateTimeOffset.FromUnixTimeSeconds(registro.Time).DateTime
        Dim tipoPeriferico = IdentificarTipoPeriferico(registro.IdentifierId)

        Dim sentido As DadosAcesso.SentidoLeitora
        If Modelo = ModeloControliD.iDBox AndAlso registro.PortalId >= 1 AndAlso registro.PortalId <= m_configuracao.Leitoras.Count Then
            sentido = m_configuracao.Leitoras(CInt(registro.PortalId) - 1).Online.Sentido
        Else
            sentido = RetornarSentidoAcesso(tipoPeriferico)
        End If

        Return New stuDADOSOFFLINE With {
            .Data = dataHora.Date,
            .Hora = dataHora.ToString("HH:mm:ss"),
            .Matricula = If(m_usarMascaraWiegand, BuscarMatricula(registro.UserId), BuscarMatricula(registro.UserId, tipoPeriferico)),
            .TipoRegistro = If(sentido = DadosAcesso.SentidoLeitora.Saida, TiposRegistroAcesso.Saida, TiposRegistroAcesso.Entrada),
            .TipoPeriferico = tipoPeriferico,
            .EquipamentoCodigo = m_dadosEquipamento.Codigo,
            .EquipamentoID = ObterIdLeitoraAcesso(CInt(registro.PortalId)),
            .Negado = registro.Evento = DadosAcesso.TiposLiberacaoAcesso.AcessoNegado,
            .Funcao = "0",
            .Confirmado = registro.Evento = DadosAcesso.TiposLiberacaoAcesso.AcessoAutorizado,
            .Master = False
        }
    End Function

#End Region

#Region "Configurações"

    Private Sub EnviarDataHora()
        Dim agora = DateTime.Now
        Dim resposta = EnviarRequisicao(CriarUrlRequisicao(Url.SET_SYSTEM_TIME), New With {
            .day = agora.Day, .month = agora.Month, .year = agora.Year,
            .hour = agora.Hour, .minute = agora.Minute, .second = agora.Second
        })
        If resposta.CodigoHttp <> HttpStatusCode.OK Then Throw New Exception("Falha ao enviar data e hora")
    End Sub

    Private Sub EnviarSenhaMaster()
        Dim resposta = EnviarRequisicao(CriarUrlRequisicao(Url.MASTER_PASSWORD), New With {.password = m_configuracao.SenhaMaster})
        If resposta.CodigoHttp <> HttpStatusCode.OK Then Throw New Exception("Falha ao enviar senha master")
    End Sub

    ''' <summary>Mifare card number format: "LSB" or Wiegand 26 ("W_26").</summary>
    Private Sub EnviarConfiguracaoModuloMifare()
        Dim modo = If(m_configuracao.ModoMifare = ModoMifare.LSB, MODO_MIFARE_LSB, MODO_MIFARE_WIEGAND26)
        Dim resposta = EnviarRequisicao(CriarUrlRequisicao(Url.SET_CONFIGURATION), New With {.mifare = New With {.byte_order = modo}})
        If resposta.CodigoHttp <> HttpStatusCode.OK Then Throw New Exception("Falha ao enviar configurações do módulo Mifare")
    End Sub

    ''' <summary>An unknown or missing value leaves ModoMifare unchanged.</summary>
    Private Sub ReceberConfiguracaoModuloMifare()
        Dim resposta = EnviarRequisicao(CriarUrlRequisicao(Url.GET_CONFIGURATION), New With {.mifare = New String() {"byte_order"}})
        If resposta.CodigoHttp <> HttpStatusCode.OK Then Throw New Exception("Falha ao receber configurações do módulo Mifare")

        Dim modo = JObject.Parse(resposta.Conteudo).SelectToken("mifare.byte_order")?.ToString()
        If modo = MODO_MIFARE_LSB Then
            m_configuracao.ModoMifare = ModoMifare.LSB
        ElseIf modo = MODO_MIFARE_WIEGAND26 Then
            m_configuracao.ModoMifare = ModoMifare.W_26
        End If
        For Each leitora In m_configuracao.Leitoras
            leitora.ModoMifare = m_configuracao.ModoMifare
        Next
    End Sub

#End Region

#Region "Pessoas"

    ''' <summary>The person as a device user: id = Matricula, validity as Unix seconds, password hashed by the device.</summary>
    Private Function MontarObjetoPessoaJson(pessoa As Pessoa) As User
        Dim user As New User With {
            .Id = pessoa.Matricula,
            .Registration = pessoa.Matricula.ToString(),
            .Name = pessoa.Nome,
            .BeginTime = SegundosUnix(pessoa.ValidadeDataInicio, pessoa.ValidadeHoraInicio),
            .EndTime = SegundosUnix(pessoa.ValidadeDataFim, pessoa.ValidadeHoraFim),
            .Password = "",
            .Salt = ""
        }

        If Not String.IsNullOrEmpty(pessoa.Senha) Then
            Dim hash = GerarHashSenha(pessoa.Senha)
            user.Password = hash.Password
            user.Salt = hash.Salt
        End If

        Return user
    End Function

    ''' <summary>0 (no limit) for an unset date.</summary>
    Private Shared Function SegundosUnix(data As DateTime, hora As String) As Integer
        If data = DateTime.MinValue Then Return 0
        Dim dataHora = DateTime.SpecifyKind(data.Date.AddSeconds(modPUBLICO.Segundos(If(hora, ""))), DateTimeKind.Utc)
        Return CInt(New DateTimeOffset(dataHora).ToUnixTimeSeconds())
    End Function

    Private Function BuscarPessoaNumeroIdentificador(pessoaId As Long) As String
        Dim banco As IDBConnection = Cria_Database(m_sessao)
        banco.PreparaSelectComando("SELECT n_identificador FROM pessoas WHERE id = @id")
        banco.Insere_Parametro("@id", pessoaId, TiposCampos.Int32Type)
        Using tabela = banco.RetornaSelectComando()
            If tabela.Rows.Count > 0 AndAlso Not IsDBNull(tabela.Rows(0)(0)) Then Return tabela.Rows(0)(0).ToString()
        End Using
        Return pessoaId.ToString()
    End Function

    ''' <summary>
    ''' Sets each person's schedule for this equipment from the access level, as the other
    ''' equipment loads do: a person on schedule 1 takes the schedule of their level's item for
    ''' this equipment; with no item the level does not reach it and the person goes as blocked.
    ''' Released people go on schedule 1 (free); blocked people only under the blocking rule
    ''' (ACCESS_RULE_BLOQUEADO_ID), so each person has one card.
    ''' </summary>
    Private Sub AssociarPessoasNiveis(pessoas As List(Of Pessoa))
        Dim banco As IDBConnection = Cria_Database(m_sessao)
        banco.PreparaSelectComando("SELECT nivel_id, horario_id FROM niveis_itens WHERE equipamento_id = @equipamento")
        banco.Insere_Parametro("@equipamento", m_dadosEquipamento.ID, TiposCampos.Int32Type)

        Dim horariosNiveis As New Dictionary(Of Integer, Long)
        Using tabela = banco.RetornaSelectComando()
            For Each linha As DataRow In tabela.Rows
                Dim nivelId = Convert.ToInt32(linha("nivel_id"))
                If Not horariosNiveis.ContainsKey(nivelId) Then horariosNiveis.Add(nivelId, Convert.ToInt64(linha("horario_id")))
            Next
        End Using

        For Each pessoa In pessoas
            If pessoa.Estado = TipoEstadoPessoa.Bloqueado Then
                pessoa.HorarioId = ACCESS_RULE_BLOQUEADO_ID
            ElseIf pessoa.Estado = TipoEstadoPessoa.Liberado Then
                pessoa.HorarioId = HORARIO_LIVRE
            ElseIf pessoa.HorarioId = HORARIO_LIVRE AndAlso pessoa.Id <> 0 Then
                Dim nivelId = RetornaNivelIDPorPessoaEquipamento(pessoa.Id, m_dadosEquipamento.ID, m_sessao)
                If horariosNiveis.ContainsKey(nivelId) Then
                    pessoa.HorarioId = horariosNiveis(nivelId)
                Else
                    pessoa.Estado = TipoEstadoPessoa.Bloqueado
                    pessoa.HorarioId = ACCESS_RULE_BLOQUEADO_ID
                End If
            End If
        Next
    End Sub

#End Region

#Region "Horários"

    ''' <summary>Every schedule id, plus the blocking rule id (people in the blocked state).</summary>
    Private Function BuscarHorariosId() As List(Of Long)
        Dim ids = BuscarHorariosSistema().Select(Function(x) x.Id).ToList()
        ids.Add(ACCESS_RULE_BLOQUEADO_ID)
        Return ids
    End Function

    ''' <summary>
    ''' Card number as the device stores it: "facility,code" gives facility * 2^32 + code (the
    ''' inverse of CriarNumeroComVirgula); a plain number is split into its Wiegand 26 facility
    ''' (bits 16 up) and code (low 16 bits) first.
    ''' </summary>
    Private Function ConverterNumeroParaPadraoWiegand(cartao As String) As ULong
        Dim facility As ULong
        Dim codigo As ULong
        If cartao.Contains(",") Then
            Dim partes = cartao.Split(","c)
            facility = Convert.ToUInt64(partes(0))
            codigo = Convert.ToUInt64(partes(1))
        Else
            Dim numero = Convert.ToUInt64(If(String.IsNullOrEmpty(cartao), "0", cartao))
            facility = numero >> 16
            codigo = numero And &HFFFFUL
        End If
        Return (facility << 32) + codigo
    End Function

#End Region

#Region "Imagens"

    ''' <summary>
    ''' The person's photo of the first photo type (fotos_cadastro by ordem), "id-type.jpg" in the
    ''' photo folder or, with SalvarImagensNoBancoDeDados, in the database (as Pessoas.AbreFoto
    ''' opens it). Nothing when there is none.
    ''' </summary>
    Private Function BuscarImagemPessoa(pessoaId As Long) As Image
        Dim tipoFotoId As Integer
        Using tipos = New Consultas(m_sessao).RetornaTabela("SELECT id FROM fotos_cadastro ORDER BY ordem", 1, False)
            If tipos.Rows.Count = 0 Then Return Nothing
            tipoFotoId = Convert.ToInt32(tipos.Rows(0)("id"))
        End Using

        Dim pasta = m_sessao.LerConfig("PastaFotos")
        If pasta = "" Then pasta = m_sessao.CaminhoApp & "fotos\"
        If Not pasta.EndsWith("\") Then pasta &= "\"
        Dim arquivo = $"{pasta}{pessoaId}-{tipoFotoId}.jpg"

        If m_sessao.LerConfig("SalvarImagensNoBancoDeDados") = "True" Then Return modPUBLICO.RetornaImagemBD(m_sessao, arquivo)
        Return modPUBLICO.AbrirImagem(arquivo)
    End Function

    ''' <summary>The image as JPEG bytes, the format the device takes for user photos.</summary>
    Private Shared Function ObterBytesImagem(imagem As Image) As Byte()
        Using fluxo As New MemoryStream()
            imagem.Save(fluxo, Imaging.ImageFormat.Jpeg)
            Return fluxo.ToArray()
        End Using
    End Function

    Private Shared Function ObterBase64Imagem(imagem As Image) As String
        Return Convert.ToBase64String(ObterBytesImagem(imagem))
    End Function

#End Region

#Region "Biometrias"

    Private Function BuscarTemplatePessoa(templateCodigo As String) As Byte()
        Dim banco As IDBConnection = Cria_Database(m_sessao)
        banco.PreparaSelectComando("SELECT template FROM pessoas_digitais WHERE template_codigo = @codigo")
        banco.Insere_Parametro("@codigo", templateCodigo, TiposCampos.StringType)
        Using tabela = banco.RetornaSelectComando()
            If tabela.Rows.Count = 0 OrElse IsDBNull(tabela.Rows(0)(0)) Then Return Nothing
            Return CType(tabela.Rows(0)(0), Byte())
        End Using
    End Function

    ''' <summary>
    ''' Replaces the person's ControliD templates with those read from the device, coded
    ''' "device user id - template id" as ReceberListaDigitais lists them and ExcluirBiometrias reads
    ''' them back.
    ''' </summary>
    Private Sub SalvarBiometrias(templates As List(Of DadosTemplate), pessoaId As Integer, equipamentoId As Integer)
        Dim banco As IDBConnection = Cria_Database(m_sessao)

        banco.Inicia_Delete("pessoas_digitais")
        banco.Insere_Where("pessoa_id", pessoaId, TiposCampos.Int32Type)
        banco.Insere_Where("tipo_biometria", CInt(ScannersDigitais.TiposBiometrias.ControliD), TiposCampos.Int32Type)
        banco.Atualiza()

        For Each template In templates
            banco.Inicia_Insert("pessoas_digitais")
            banco.Insere_Campo("pessoa_id", pessoaId, TiposCampos.Int32Type)
            banco.Insere_Campo("template", template.Template, TiposCampos.Blob)
            banco.Insere_Campo("template_codigo", $"{template.UserId} - {template.Id}", TiposCampos.StringType)
            banco.Insere_Campo("dedo", template.FingerPosition, TiposCampos.Int32Type)
            banco.Insere_Campo("panico", template.FingerType <> 0, TiposCampos.Booleano)
            banco.Insere_Campo("tipo_biometria", CInt(ScannersDigitais.TiposBiometrias.ControliD), TiposCampos.Int32Type)
            banco.Insere_Campo("data", Date.Today, TiposCampos.Data)
            banco.Insere_Campo("criacao_data", DateTime.Now, TiposCampos.DataHora)
            banco.Atualiza()
        Next
    End Sub

#End Region

#Region "Membros das classes de objetos do equipamento"

    Partial Public Class Pessoa
        ''' <summary>The number that identifies the person on the device: the device user's id (Matricula).</summary>
        Public ReadOnly Property Pis As Long
            Get
                Return Matricula
            End Get
        End Property
    End Class

    Partial Private Class User
        ''' <summary>The device user's id, compared with Pessoa.Pis; not sent.</summary>
        <JsonIgnore>
        Public ReadOnly Property Pis As Long
            Get
                Return Id
            End Get
        End Property
    End Class

    Partial Private Class TimeSpans
        <JsonProperty("id")>
        Public Property Id As Long
    End Class

#End Region

End Class
