' Handles the online side of a ControliD access device. An identification arrives as DadosAcesso.
' DispararRegistroOnline turns it into a DadosAcessoOnline and raises RegistroOnline, and
' ResponderAcessoOnline then builds the device reply from the answer that
' InformarRespostaAcessoOnline last stored in m_respostaOnline. Reader peripherals are recognised
' from an Int64 identifier whose bytes spell a short ASCII prefix, and each peripheral maps to an
' access direction held in m_configuracao. IniciarOnline starts a named worker thread and
' PararOnline stops it, then switches the device's communication state off.
Imports System.Text
Imports System.Security.Cryptography
Imports Newtonsoft
Imports System.Threading

Partial Public Class ControliD
    Implements IEquipamentoOffline, IEquipamentoComunicacaoUsb, IEquipamentoBase, IEquipamentoBiometria

    Private m_sessao As Sessao
    Private m_threadOnline As Thread
    ''' <summary>
    ''' Stop request for the online worker. PararOnline sets it and IniciarOnline clears it before
    ''' each new start.
    ''' </summary>
    Private m_pararOnline As Boolean
    ''' <summary>
    ''' Per-device configuration. It supplies the arm rotation, the per-peripheral directions and
    ''' the per-portal relay settings read by the access methods below.
    ''' </summary>
    Private m_configuracao As ControliD.DadosConfiguracao
    ''' <summary>
    ''' Latest answer from InformarRespostaAcessoOnline. ResponderAcessoOnline reads its Liberacao,
    ''' PessoaId and Mensagem to build the reply.
    ''' </summary>
    Private m_respostaOnline As stuRESPOSTA_ONLINE
    ''' <summary>
    ''' Created in the constructor, so it is never Nothing once the object exists.
    ''' </summary>
    Private m_registrosOffline As List(Of stuDADOSOFFLINE)
    Private m_dadosEquipamento As Equipamentos.stuEQUIPAMENTO
    Private m_usarMascaraWiegand As Boolean
    Private m_ipServidor As String
    Private m_portaServidor As String
    Private m_sessaoEquipamento As String

    ''' <summary>
    ''' Rotation words sent to the device. ObterSentidoBracoCatraca chooses among these three.
    ''' </summary>
    Private Const SENTIDO_ANTI_HORARIO As String = "anticlockwise"
    Private Const SENTIDO_HORARIO As String = "clockwise"
    Private Const SENTIDO_AMBOS As String = "both"
    Private Const AMBOS_LADOS_CONTROLADOS As String = "blocked"
    Private Const AMBOS_LADOS_LIBERADOS As String = "both_open"
    Private Const ENTRADA_LIBERADA As String = "entrance_open"
    Private Const SAIDA_LIBERADA As String = "exit_open"
    Private Const MODO_MIFARE_LSB As String = "LSB"
    Private Const MODO_MIFARE_WIEGAND26 As String = "W_26"
    Private Const NUMERO_ACIONAMENTOS_LEITORA As Integer = 4

    Private Const TAMANHO_LISTA_ENVIO As Integer = 100
    Private Const ACCESS_RULE_BLOQUEADO_ID As Int16 = Int16.MaxValue

    Public Property DeviceId As Int64
    Public Property Modelo As ModeloControliD
    Public Property UsarNumeroProvisorio As Boolean

    Public Property LocalIdentificacao As DadosAcesso.LocalIdentification

    Public Property SentidoLeitoraCartao As DadosAcesso.SentidoLeitora
    Public Property SentidoLeitoraTeclado As DadosAcesso.SentidoLeitora
    Public Property SentidoLeitoraBiometria As DadosAcesso.SentidoLeitora
    Public Property SentidoLeitoraExterna As DadosAcesso.SentidoLeitora

    Public Event RegistroOnline As RegistroOnlineEventHandler
    Public Event RegistroOffline As RegistroOfflineEventHandler
    Public Event EstadoComunicacaoOnline As EstadoComunicacaoOnlineEventHandler
    Public Event GirouBraco As GirouBracoEventHandler
    Public Event Mensagem As IEquipamentoOffline.MensagemEventHandler Implements IEquipamentoOffline.Mensagem, IEquipamentoComunicacaoUsb.Mensagem

    Public Sub New(sessao As Sessao)
        m_sessao = sessao
        Me.m_registrosOffline = New List(Of stuDADOSOFFLINE)
    End Sub

    ''' <summary>
    ''' The configured rotation counts as entry. Any other rotation counts as exit, and a withdrawal
    ''' (Desistencia) is reported as such whatever the configuration.
    ''' </summary>
    Public Sub GirouBracoCatraca(sentido As ControliD.DadosAcesso.SentidoGiroBracoCatraca) Implements IEquipamentoComunicacaoUsb.GirouBracoCatraca

        Dim Direcao As TiposRespostaOnline

        If sentido = DadosAcesso.SentidoGiroBracoCatraca.Desistencia Then
            Direcao = TiposRespostaOnline.Desistencia
        Else
            If Me.m_configuracao.SentidoGiroBraco = sentido Then
                Direcao = TiposRespostaOnline.Entrada
            Else
                Direcao = TiposRespostaOnline.Saida
            End If
        End If

        RaiseEvent GirouBraco(Me.m_dadosEquipamento, Direcao)
    End Sub

    ''' <summary>
    ''' Order matters. RegistroOnline is raised before m_respostaOnline is read, so an answer stored
    ''' through InformarRespostaAcessoOnline while the event runs decides grant or deny. PortalId is
    ''' 1-based, so Leitoras must hold an entry at PortalId - 1.
    ''' </summary>
    Public Function ResponderAcessoOnline(dadosAcesso As DadosAcesso) As MensagemRetornoComunicacao Implements IEquipamentoComunicacaoUsb.ResponderAcessoOnline
        ' Fills SentidoAcesso from the portal's online setting. DispararRegistroOnline uses this
        ' value only for iDBox.
        dadosAcesso.SentidoAcesso = Me.m_configuracao.Leitoras(dadosAcesso.PortalId - 1).Online.Sentido

        DispararRegistroOnline(dadosAcesso)

        Dim Actions As New List(Of AcaoEquipamento)

        dadosAcesso.TipoEquipamento = RetornarActionLiberarAcesso()
        dadosAcesso.Rele1 = RetornarActionParametersLiberarAcesso(1)

        ' An iDBox drives four relays and keeps each one only if its Acionamentos entry enables it
        ' for the outcome. Acionamentos therefore needs at least four entries.
        If Modelo = ModeloControliD.iDBox Then
            'LIBERAR OU NEGAR ACESSO
            dadosAcesso.Rele2 = RetornarActionParametersLiberarAcesso(2)
            dadosAcesso.Rele3 = RetornarActionParametersLiberarAcesso(3)
            dadosAcesso.Rele4 = RetornarActionParametersLiberarAcesso(4)

            ' Example: on a denial with Acionamentos(1).NegadoAtivado False, Rele2 becomes empty
            ' and no action is added for it below.
            If m_respostaOnline.Liberacao = TiposRespostaOnline.AcessoNegado Then
                dadosAcesso.TipoLiberacaoAcesso = DadosAcesso.TiposLiberacaoAcesso.AcessoNegado
                dadosAcesso.Rele1 = If(Me.m_configuracao.Leitoras(dadosAcesso.PortalId - 1).Online.Acionamentos(0).NegadoAtivado, dadosAcesso.Rele1, "")
                dadosAcesso.Rele2 = If(Me.m_configuracao.Leitoras(dadosAcesso.PortalId - 1).Online.Acionamentos(1).NegadoAtivado, dadosAcesso.Rele2, "")
                dadosAcesso.Rele3 = If(Me.m_configuracao.Leitoras(dadosAcesso.PortalId - 1).Online.Acionamentos(2).NegadoAtivado, dadosAcesso.Rele3, "")
                dadosAcesso.Rele4 = If(Me.m_configuracao.Leitoras(dadosAcesso.PortalId - 1).Online.Acionamentos(3).NegadoAtivado, dadosAcesso.Rele4, "")
            Else
                dadosAcesso.TipoLiberacaoAcesso = DadosAcesso.TiposLiberacaoAcesso.AcessoAutorizado
                dadosAcesso.Rele1 = If(Me.m_configuracao.Leitoras(dadosAcesso.PortalId - 1).Online.Acionamentos(0).LiberadoAtivado, dadosAcesso.Rele1, "")
                dadosAcesso.Rele2 = If(Me.m_configuracao.Leitoras(dadosAcesso.PortalId - 1).Online.Acionamentos(1).LiberadoAtivado, dadosAcesso.Rele2, "")
                dadosAcesso.Rele3 = If(Me.m_configuracao.Leitoras(dadosAcesso.PortalId - 1).Online.Acionamentos(2).LiberadoAtivado, dadosAcesso.Rele3, "")
                dadosAcesso.Rele4 = If(Me.m_configuracao.Leitoras(dadosAcesso.PortalId - 1).Online.Acionamentos(3).LiberadoAtivado, dadosAcesso.Rele4, "")
            End If

            If Not String.IsNullOrEmpty(dadosAcesso.Rele1) Then
                Actions.Add(New AcaoEquipamento() With {.action = dadosAcesso.TipoEquipamento, .parameters = dadosAcesso.Rele1})
            End If

            If Not String.IsNullOrEmpty(dadosAcesso.Rele2) Then
                Actions.Add(New AcaoEquipamento() With {.action = dadosAcesso.TipoEquipamento, .parameters = dadosAcesso.Rele2})
            End If

            If Not String.IsNullOrEmpty(dadosAcesso.Rele3) Then
                Actions.Add(New AcaoEquipamento() With {.action = dadosAcesso.TipoEquipamento, .parameters = dadosAcesso.Rele3})
            End If

            If Not String.IsNullOrEmpty(dadosAcesso.Rele4) Then
                Actions.Add(New AcaoEquipamento() With {.action = dadosAcesso.TipoEquipamento, .parameters = dadosAcesso.Rele4})
            End If
        Else
            ' For iDBlock, iDFlex, iDAccessPro and iDUHF, Rele2 keeps whatever value dadosAcesso
            ' already held.
            If Not {ModeloControliD.iDBlock, ModeloControliD.iDFlex, ModeloControliD.iDAccessPro, ModeloControliD.iDUHF}.Contains(Modelo) Then
                dadosAcesso.Rele2 = RetornarActionParametersLiberarAcesso(2)
            End If

            If m_respostaOnline.Liberacao = TiposRespostaOnline.AcessoNegado Then
                dadosAcesso.TipoLiberacaoAcesso = DadosAcesso.TiposLiberacaoAcesso.AcessoNegado
                ' On a denial every relay is cleared. Other models then get two actions with empty
                ' parameters.
                dadosAcesso.Rele1 = ""
                dadosAcesso.Rele2 = ""
                dadosAcesso.Rele3 = ""
                dadosAcesso.Rele4 = ""

                'Caso a negação seja por giro do braço da catraca
                If Modelo = ModeloControliD.iDBlock Then
                    ' Only iDBlock gets a deny parameter, such as "deny=clockwise", built from
                    ' ObterSentidoBracoCatraca.
                    dadosAcesso.Rele1 = String.Format("deny={0}", ObterSentidoBracoCatraca(m_respostaOnline.Liberacao))
                End If
            Else
                dadosAcesso.TipoLiberacaoAcesso = DadosAcesso.TiposLiberacaoAcesso.AcessoAutorizado
            End If

            ' Non-iDBox models always get exactly two actions, even when their parameters are
            ' empty.
            Actions.Add(New AcaoEquipamento() With {.action = dadosAcesso.TipoEquipamento, .parameters = dadosAcesso.Rele1})
            Actions.Add(New AcaoEquipamento() With {.action = dadosAcesso.TipoEquipamento, .parameters = dadosAcesso.Rele2})
        End If

        Dim mensagem = New ControliD.MensagemRetornoComunicacao With {
            .Result = New ControliD.ParametrosRetornoComunicacao With {
               .Evento = dadosAcesso.TipoLiberacaoAcesso,
               .UserId = m_respostaOnline.PessoaId,
               .PortalId = If(Me.Modelo = ModeloControliD.iDBox, 0, dadosAcesso.PortalId),
               .Username = m_respostaOnline.Mensagem,
               .Actions = Actions
           }
        }

        ' PessoaId must convert to Int64. When an image exists, its hash is computed over the
        ' Base64 text of its bytes, not over the raw bytes.
        Dim imagem = BuscarImagemPessoa(Convert.ToInt64(m_respostaOnline.PessoaId))
        If imagem IsNot Nothing Then
            mensagem.Result.UserImage = True
            mensagem.Result.UserImageHash = CalcularSHA1Hash(Convert.ToBase64String(ObterBytesImagem(imagem)))
        End If

        Return mensagem
    End Function

    ''' <summary>
    ''' Fixed denial reply for portal 1 with user 0. It carries the translated message and a single
    ''' "door" action with empty parameters.
    ''' </summary>
    Public Function RetornarMensagemAcessoNegado(mensagem As String) As MensagemRetornoComunicacao Implements IEquipamentoComunicacaoUsb.RetornarMensagemAcessoNegado
        Dim mensagemRetorno = New ControliD.MensagemRetornoComunicacao With {
            .Result = New ControliD.ParametrosRetornoComunicacao With {
               .Evento = DadosAcesso.TiposLiberacaoAcesso.AcessoNegado_Door_Office,
               .UserId = 0,
               .PortalId = 1,
               .Username = m_sessao.TraduzPalavra(mensagem, False, False),
               .Actions = New List(Of AcaoEquipamento) From {
                 New AcaoEquipamento() With {.action = "door", .parameters = ""}
               }
           }
        }

        Return mensagemRetorno
    End Function

    Public Sub IniciarOnline() Implements IEquipamentoComunicacaoUsb.IniciarOnline
        ' PararOnline leaves this True, so it is reset before the new worker starts.
        Me.m_pararOnline = False

        m_threadOnline = New Threading.Thread(AddressOf MonitorarEstadoEquipamento)
        ' The thread name carries the equipment ID so each device's worker can be told apart.
        m_threadOnline.Name = $"ControliD - Device {m_dadosEquipamento.ID}"
        m_threadOnline.Start()
    End Sub

    Public Sub PararOnline() Implements IEquipamentoComunicacaoUsb.PararOnline
        ' Without a started worker there is nothing to stop. This also makes a second call return
        ' at once.
        If m_threadOnline Is Nothing Then
            Exit Sub
        End If

        m_pararOnline = True

        Try
            ' Waits up to ten seconds for the worker to finish before aborting it.
            If Not m_threadOnline.Join(TimeSpan.FromSeconds(10)) Then
                m_threadOnline.Abort()
            End If
        Catch ex As Threading.ThreadAbortException

        Catch ex As Exception
            modPUBLICO.GravaErro(m_sessao, ex)
        End Try

        Try
            ' Makes sure a valid device session exists, logging in if needed, before switching
            ' communication off.
            If Not ValidarSessao() Then
                Login()
            End If

            ConfigurarEstadoComunicacao(False)
        Catch ex As Threading.ThreadAbortException

        Catch ex As Exception
            modPUBLICO.GravaErro(m_sessao, ex)
        End Try

        ' Cleared so a later PararOnline exits early and IniciarOnline can create a fresh thread.
        m_threadOnline = Nothing
    End Sub

    Public Sub InformarRespostaAcessoOnline(respostaOnline As stuRESPOSTA_ONLINE) Implements IEquipamentoComunicacaoUsb.InformarRespostaAcessoOnline
        Me.m_respostaOnline = respostaOnline

        ' A null Mensagem or one shorter than 16 characters is kept as it is. When the
        ' first 16 characters contain the translated, upper-cased "Liberado" or "Negado", those 16
        ' characters are removed wherever they occur, and the rest is kept as the text shown on
        ' the device.
        If respostaOnline.Mensagem IsNot Nothing AndAlso respostaOnline.Mensagem.Length >= 16 _
        AndAlso (respostaOnline.Mensagem.Substring(0, 16).Contains(m_sessao.TraduzPalavra("Liberado", False, False).ToUpper()) _
        OrElse respostaOnline.Mensagem.Substring(0, 16).Contains(m_sessao.TraduzPalavra("Negado", False, False).ToUpper())) Then

            Dim palavraIgnorar As String = respostaOnline.Mensagem.Substring(0, 16)
            Me.m_respostaOnline.Mensagem = respostaOnline.Mensagem.Replace(palavraIgnorar, "")
        End If
    End Sub
    ''' <summary>
    ''' Bar code, Mifare and proximity share the card setting. The urn allows exit only when
    ''' ControlarUrna is set. Unknown peripherals are blocked.
    ''' </summary>
    Public Function RetornarSentidoAcesso(periferico As TiposPerifericos) As DadosAcesso.SentidoLeitora
        Select Case periferico
            Case TiposPerifericos.Barras, TiposPerifericos.Mifare, TiposPerifericos.Proximidade
                Return Me.m_configuracao.TipoRespostaAcessoCartao
            Case TiposPerifericos.Teclado
                Return Me.m_configuracao.TipoRespostaAcessoTeclado
            Case TiposPerifericos.Biometria
                Return Me.m_configuracao.TipoRespostaAcessoBiometria
            Case TiposPerifericos.LeitoraExterna
                Return Me.m_configuracao.TipoRespostaAcessoLeitoraExterna
            Case TiposPerifericos.Urna
                Return If(Me.m_dadosEquipamento.ControlarUrna, DadosAcesso.SentidoLeitora.Saida, DadosAcesso.SentidoLeitora.Bloqueado)
            Case Else
                Return DadosAcesso.SentidoLeitora.Bloqueado
        End Select
    End Function


    ''' <summary>
    ''' Builds the online mark for RegistroOnline from the identification data.
    ''' </summary>
    Private Sub DispararRegistroOnline(dadosAcesso As DadosAcesso)
        Dim consultas As New Consultas(m_sessao)
        Dim dadosMarcacao As New DadosAcessoOnline()

        ' A card number wins unless it is blank or "0". Otherwise the user id is used, mapped
        ' through BuscarMatricula when the Wiegand mask is on. The PIN is copied only in that
        ' branch. If both are blank, Matricula stays unset.
        If Not String.IsNullOrWhiteSpace(dadosAcesso.Cartao) AndAlso dadosAcesso.Cartao <> "0" Then
            dadosMarcacao.Matricula = dadosAcesso.Cartao
        ElseIf Not String.IsNullOrWhiteSpace(dadosAcesso.UserId) Then
            dadosMarcacao.Matricula = If(m_usarMascaraWiegand, BuscarMatricula(Convert.ToInt64(dadosAcesso.UserId)), dadosAcesso.UserId)
            dadosMarcacao.Senha = dadosAcesso.Senha
        End If

        dadosMarcacao.TipoPeriferico = IdentificarTipoPeriferico(dadosAcesso.PerifericoId)
        dadosMarcacao.LeitoraTipoUrna = TestarTipoLeitoraUrna(dadosAcesso.PerifericoId)

        ' iDBox takes the portal direction set in ResponderAcessoOnline. Other models take the
        ' direction configured for the detected peripheral.
        Dim sentidoLeitora As DadosAcesso.SentidoLeitora = If(Modelo = ModeloControliD.iDBox, dadosAcesso.SentidoAcesso, RetornarSentidoAcesso(dadosMarcacao.TipoPeriferico))

        dadosMarcacao.SentidoAcesso = ConverterSentidoLeitorParaTipoRespostaOnline(sentidoLeitora)
        dadosMarcacao.EquipamentoId = ObterIdLeitoraAcesso(dadosAcesso.PortalId)

        RaiseEvent RegistroOnline(m_dadosEquipamento, dadosMarcacao)
    End Sub
    ''' <summary>
    ''' Maps an entry or exit answer to a rotation word relative to the configured arm rotation.
    ''' Example: with a Horario setup, Entrada gives "clockwise" and any other answer gives
    ''' "anticlockwise". AmbosOsLados, or a rotation that is neither Horario nor AntiHorario, gives
    ''' "both".
    ''' </summary>
    Private Function ObterSentidoBracoCatraca(sentido As TiposRespostaOnline) As String


        If sentido <> TiposRespostaOnline.AmbosOsLados Then
            If Me.m_configuracao.SentidoGiroBraco = DadosAcesso.SentidoGiroBracoCatraca.Horario Then
                Return If(sentido = TiposRespostaOnline.Entrada, SENTIDO_HORARIO, SENTIDO_ANTI_HORARIO)
            ElseIf Me.m_configuracao.SentidoGiroBraco = DadosAcesso.SentidoGiroBracoCatraca.AntiHorario Then
                Return If(sentido = TiposRespostaOnline.Entrada, SENTIDO_ANTI_HORARIO, SENTIDO_HORARIO)
            End If
        End If

        Return SENTIDO_AMBOS
    End Function

    Public Function TestarTipoLeitoraUrna(identificacao As Int64) As Boolean
        ' Same decoding as IdentificarTipoPeriferico. It is true only when the prefix reads "WIN"
        ' followed by the character with code 1.
        Dim identificacaoBytes = BitConverter.GetBytes(identificacao).Reverse().ToArray()
        Dim identificador As String = Encoding.ASCII.GetString(identificacaoBytes.Where(Function(x) x <> 0).ToArray).ToUpper

        Return identificador = "WIN" & Convert.ToChar(1)
    End Function

    Public Function IdentificarTipoPeriferico(identificacao As Int64) As TiposPerifericos
        ' The bytes are reversed and every zero byte is dropped, wherever it sits. Example:
        ' 0x57494E0000000000 becomes "WIN", and 0x57494E0100000000 becomes "WIN" plus the
        ' character with code 1. Upper-casing lets lower-case prefixes match too.
        Dim identificacaoBytes = BitConverter.GetBytes(identificacao).Reverse().ToArray()
        Dim identificador As String = Encoding.ASCII.GetString(identificacaoBytes.Where(Function(x) x <> 0).ToArray).ToUpper

        'É necessário validar 'WIN' apenas pelo fato deste identificador ser apresentado também na leitora de dois cartões do iDFace, 
        'no qual só consegue identificar via Prefixo.
        If identificador = "WIN" Then
            ' A bare "WIN" is an external reader only on iDBox and iDAccessPro. Other models fall
            ' through to the Select and get Proximidade.
            If ModeloControliD.iDBox = Modelo OrElse ModeloControliD.iDAccessPro = Modelo Then
                Return TiposPerifericos.LeitoraExterna
            End If
        End If

        Select Case identificador
            Case "WIN"
                Return TiposPerifericos.Proximidade
            Case "WIN" & Convert.ToChar(1)
                'Caso a leitora interna (cartão: proximidade) seja primária (giro de braço), a leitora de entrada será a urna.
                Return If(m_dadosEquipamento.Catraca, TiposPerifericos.Urna, TiposPerifericos.Proximidade)
            Case "WIN" & Convert.ToChar(2)
                Return TiposPerifericos.LeitoraExterna
            Case "WIN" & Convert.ToChar(3)
                Return TiposPerifericos.Proximidade

            Case "MIF"
                Return TiposPerifericos.Mifare
            Case "RFI", "UHF"
                Return TiposPerifericos.Proximidade
            Case "MAG"
                Return TiposPerifericos.Barras
            Case "BIO"
                Return TiposPerifericos.Biometria
            Case "GUI"
                Return TiposPerifericos.Teclado
            Case Else
                ' Any prefix not listed here becomes Outros, which RetornarSentidoAcesso blocks.
                Return TiposPerifericos.Outros
        End Select
    End Function
End Class
