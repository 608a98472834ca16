' Builds and prepares the parking station window. The constructor creates a message timer and the
' helper objects that share the session in _sessao. AjustarTela translates the screen, loads the
' logo and icon, and fills the search and vehicle-type combos. It then calls
' InformarEstacaoUsuario, which enables features from the station's flags, opens the first panel
' and reads the exit time limit. Two methods check the cash register through Caixas: one offers to
' open it, and the other asks whether to close the window while it is still open.
Imports System.Windows
Imports System.Windows.Media.Imaging
Imports System.Windows.Threading
Imports Galnelia.Comum

Partial Public Class StationWindow
    Inherits System.Windows.Window

    ''' <summary>
    ''' Holds the payment field values in the layout that PaymentFieldsControl defines; the
    ''' constructor creates an empty instance.
    ''' </summary>
    Private _valoresCamposPagamento As PaymentFieldsControl.ValoresPagamento
    Private _ticket As Tickets
    Private _abrindoTela As Boolean
    ''' <summary>
    ''' Set by InformarEstacaoUsuario from the "TempoMaximoSaidaTicket" setting, and defaults to 15
    ''' when that setting is empty.
    ''' </summary>
    Private _tempoMaximoSaidaTicketsAposPagamento As Integer
    Private _dadosRecibos As New Recibos.DadosRecibos()
    Private _ticketVencido As Boolean = False
    Private _naoLocalizarTicket As Boolean

    ''' <summary>
    ''' Declared WithEvents so a Tick handler can attach to it with Handles.
    ''' </summary>
    Private WithEvents _timerMensagensUsuarios As DispatcherTimer

    Private _usuariosMensagens As UsuariosMensagens

    Private _ambientes As Galnelia.Comum.Ambientes
    ' The window's controls are declared by StationWindow.xaml.

    Public Sub New()
        MyBase.New()

        ' Esta chamada é exigida pelo Windows Form Designer.
        InitializeComponent()

        _timerMensagensUsuarios = New DispatcherTimer()
        _timerMensagensUsuarios.Interval = New TimeSpan(0, 0, 3)
        ' Started at construction, so it ticks every 3 seconds from the time the window is
        ' created.
        _timerMensagensUsuarios.Start()

        _usuariosMensagens = New Galnelia.Comum.UsuariosMensagens(_sessao)

        _valoresCamposPagamento = New PaymentFieldsControl.ValoresPagamento()
        _ticket = New Tickets(_sessao, False)
        _ambientes = New Galnelia.Comum.Ambientes(_sessao)

        ' Adicione qualquer inicialização depois da chamada InitializeComponent().
    End Sub

    Private Sub InformarEstacaoUsuario()
        lblUSUARIO.Content = _sessao.DadosUsuario.Nome
        lblESTACAO.Content = _dadosEstacao.Nome

        ' Each button follows its own station flag; the payments and cash buttons both depend on
        ' ControlaCaixa.
        Me.btnSAIDAS.IsEnabled = _dadosEstacao.PermiteSaida
        Me.btnENTRADAS.IsEnabled = _dadosEstacao.PermiteEntrada
        Me.btnPAGAMENTOS.IsEnabled = _dadosEstacao.ControlaCaixa
        btnCAIXA.IsEnabled = _dadosEstacao.ControlaCaixa

        ' Picks the first panel in the order entries, then payments, then exits. It calls the
        ' click handlers with Nothing so that their panel switching is reused; a station with none
        ' of the three flags gets AjustarPanels with an empty name.
        If _dadosEstacao.PermiteEntrada Then
            btnENTRADAS_Click(Nothing, Nothing)
        ElseIf _dadosEstacao.ControlaCaixa Then
            btnPAGAMENTOS_Click(Nothing, Nothing)
        ElseIf _dadosEstacao.PermiteSaida Then
            btnSAIDAS_Click(Nothing, Nothing)
        Else
            AjustarPanels("")
        End If

        Dim TempoMaximoSaidaTicketsAposPagamento As String = _sessao.LerConfig("TempoMaximoSaidaTicket")

        If Not _dadosEstacao.PermiteLiberacoesManuais Then
            btnLIBERACAO_MANUAL.IsEnabled = False
            lblLIBERACAO_MANUAL.IsEnabled = False
            lblLIBERACAO_MANUAL_INFO.IsEnabled = False
        Else
            btnLIBERACAO_MANUAL.IsEnabled = True
            lblLIBERACAO_MANUAL.IsEnabled = True
            lblLIBERACAO_MANUAL_INFO.IsEnabled = True
        End If

        ' An empty setting gives 15. Any other value must be numeric text, because CInt throws on
        ' anything else; for example "20" gives 20.
        If TempoMaximoSaidaTicketsAposPagamento = "" Then
            _tempoMaximoSaidaTicketsAposPagamento = 15
        Else
            _tempoMaximoSaidaTicketsAposPagamento = CInt(TempoMaximoSaidaTicketsAposPagamento)
        End If
    End Sub

    Private Sub VerificarSeDeveAbrirCaixa()
        If Not _dadosEstacao.ControlaCaixa Then Exit Sub

        Dim _caixas = New Caixas(_sessao)

        ' The prompt appears only when the station controls cash and its register is closed.
        If Not _caixas.CaixaEstaFechado(_dadosEstacao.ID) Then Exit Sub

        Dim msg As String = _sessao.TraduzPalavra("Para fazer movimentações no caixa, é necessário realizar sua abertura. Deseja fazer isto agora?", False, False)

        If MsgBox(msg, MsgBoxStyle.Question Or MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
            ' Opens the cash panel first and then runs its register action.
            btnCAIXA_Click(Nothing, Nothing)
            btnCAIXA_REGISTRAR_Click(Nothing, Nothing)
        End If
    End Sub

    ''' <summary>
    ''' Returns True to ask the caller to cancel closing. This happens only when the station
    ''' controls cash, its register is still open and the user answers No; every other case returns
    ''' False.
    ''' </summary>
    Private Function VerificarSeEstaFechandoComCaixaAberto() As Boolean
        If Not _dadosEstacao.ControlaCaixa Then Return False

        Dim _caixas = New Caixas(_sessao)

        If Not _caixas.CaixaEstaFechado(_dadosEstacao.ID) Then
            Dim msg As String = _sessao.TraduzPalavra("O fechamento do caixa ainda não foi realizado. Deseja sair mesmo assim?", False, False)

            If MsgBox(msg, MsgBoxStyle.Question Or MsgBoxStyle.YesNo) = MsgBoxResult.No Then
                Return True
            End If
        End If

        Return False
    End Function

    Private Sub AjustarTela()
        TraduzirTela()

        ' A logo file in the application folder takes precedence over the images for each
        ' language.
        If System.IO.File.Exists(_sessao.CaminhoApp & "jcm.lgt") Then
            Dim icon As New BitmapImage(New Uri(_sessao.CaminhoApp & "jcm.lgt"))
            imgICONE.Source = icon
        ElseIf _sessao.Idioma <> Comum.Idiomas.Pt Then
            Dim iconeIdioma = New System.Windows.Media.Imaging.BitmapImage()
            iconeIdioma.BeginInit()
            ' OnLoad reads the image fully when initialisation ends, so the resource is not held
            ' open afterwards.
            iconeIdioma.CacheOption = BitmapCacheOption.OnLoad

            Select Case _sessao.Idioma
                Case Comum.Idiomas.Es : iconeIdioma.UriSource = New Uri("pack://application:,,,/Estacao;component/Imagens/imgICONE_ES.png", UriKind.Absolute)
                Case Comum.Idiomas.En : iconeIdioma.UriSource = New Uri("pack://application:,,,/Estacao;component/Imagens/imgICONE_EN.png", UriKind.Absolute)
            End Select

            imgICONE.Source = iconeIdioma
            iconeIdioma.EndInit()
        End If

        If System.IO.File.Exists(_sessao.CaminhoApp & "jcm.icn") Then
            Dim imagemIcone As New BitmapImage(New Uri(_sessao.CaminhoApp & "jcm.icn"))
            Me.Icon = imagemIcone
        End If

        If EhPersonalizado() Then
            lblTITULO.Text = _sessao.TraduzPalavra("Estação", False, False)
            lblSUBTITULO.Content = _sessao.TituloAplicacao

            Title = _sessao.TraduzPalavra("Estação", False, False) & " - " & _sessao.TituloAplicacao
        End If

        ' Index 0 is the ticket number search (the ticket-office wording in ticket-office mode)
        ' and index 1 is ID.
        With cboTIPO
            If ESPECIAL_MODO_BILHETERIA Then
                .Items.Add(_sessao.TraduzPalavra("Número do Ingresso", False, False))
            Else
                .Items.Add(_sessao.TraduzPalavra("Número do Ticket", False, False))
            End If
            .Items.Add("ID")
            .SelectedIndex = 0
        End With

        With cboTIPO_SAIDA
            If ESPECIAL_MODO_BILHETERIA Then
                .Items.Add(_sessao.TraduzPalavra("Número do Ingresso", False, False))
            Else
                .Items.Add(_sessao.TraduzPalavra("Número do Ticket", False, False))
            End If
            .Items.Add("ID")
            .SelectedIndex = 0
        End With

        ' Fills the origin-type combo; the True argument is passed through to
        ' EncherComboTipoOrigem.
        EncherComboTipoOrigem(True)

        Dim consultas As New Comum.Consultas(_sessao)

        ' Vehicle types are listed by their ordem column, and index 0 preselects the first one.
        Dim dtb As DataTable = consultas.RetornaTabela("select id, descricao from tipos_veiculos order by ordem", 0, False)

        With cboENT_TIPO_VEICULO
            .DataContext = dtb
            .DisplayMemberPath = "descricao"
            .SelectedValuePath = "id"
            .SelectedIndex = 0
        End With

        Me.InformarEstacaoUsuario()

        ' The column indices depend on the column order declared for dtgENTRADAS and dtgCAIXA. In
        ' ticket-office mode the plate field gives way to a quantity field.
        If ESPECIAL_MODO_BILHETERIA Then
            lblPagamentoTicket.Content = _sessao.TraduzPalavra("Pagamento de Ingresso", False, False)
            lblENT_TIPO_VEICULO.Content = _sessao.TraduzPalavra("Tipo de Ingresso", False, False)

            lblENT_Placa.Visibility = Visibility.Collapsed
            txtENT_Placa.Visibility = Visibility.Collapsed

            lblENT_Quantidade.Visibility = Visibility.Visible
            txtENT_Quantidade.Visibility = Visibility.Visible

            dtgENTRADAS.Columns(3).Header = _sessao.TraduzPalavra("Tipo de Ingresso", False, False)
            dtgENTRADAS.Columns(4).Visibility = Visibility.Collapsed

            dtgCAIXA.Columns(4).Header = _sessao.TraduzPalavra("Ingresso ID", False, False)
        End If

        ' Both payment controls, on the entry panel and on the payment panel, get their agreement
        ' list filled.
        camposPagamentoNaEntrada.PreencherComboConvenios()
        camposPagamento.PreencherComboConvenios()

        ' Clears the screen with True and puts the cursor in the ticket number field.
        Me.LimparTela(True)
        txtNumero.Focus()
    End Sub

End Class
