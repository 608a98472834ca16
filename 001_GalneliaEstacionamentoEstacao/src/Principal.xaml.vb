Imports System.Windows
Imports System.Windows.Media.Imaging
Imports System.Windows.Threading
Imports Galnelia.Comum

Partial Public Class StationWindow
    Inherits System.Windows.Window

    Private _valoresCamposPagamento As PaymentFieldsControl.ValoresPagamento
    Private _ticket As Tickets
    Private _abrindoTela As Boolean
    Private _tempoMaximoSaidaTicketsAposPagamento As Integer
    Private _dadosRecibos As New Estacao.Recibos.DadosRecibos()
    Private _ticketVencido As Boolean = False
    Private _naoLocalizarTicket As Boolean

    Private WithEvents _timerMensagensUsuarios As DispatcherTimer

    Private _usuariosMensagens As UsuariosMensagens

    Private _ambientes As Galnelia.Comum.Ambientes
    Friend WithEvents frmPRINCIPAL As StationWindow

    Friend WithEvents LayoutRoot As System.Windows.Controls.Grid
    Friend WithEvents grdCENTRAL As System.Windows.Controls.Grid

    'Conteúdo superior
    Friend WithEvents lblESTACAO As System.Windows.Controls.Label
    Friend WithEvents pnlTOPO_DIREITO As System.Windows.Controls.StackPanel
    Friend WithEvents lblUSUARIO As System.Windows.Controls.Label
    Friend WithEvents lblTROCAR As System.Windows.Controls.Label
    Friend WithEvents lblBARRA_SEPARADORA As System.Windows.Controls.Label
    Friend WithEvents lblMENSAGENS As System.Windows.Controls.Label
    Friend WithEvents imgMENSAGEM_AVISO As System.Windows.Controls.Image
    Friend WithEvents imgICONE As System.Windows.Controls.Image
    Friend WithEvents lblSUBTITULO As System.Windows.Controls.Label
    Friend WithEvents lblTITULO As System.Windows.Controls.TextBlock
    'Barra inferior
    Friend WithEvents pnlBARRA As System.Windows.Controls.StackPanel

    Friend WithEvents btnENTRADAS As System.Windows.Controls.Button
    Friend WithEvents tbkENTRADAS As System.Windows.Controls.TextBlock
    Friend WithEvents btnPAGAMENTOS As System.Windows.Controls.Button
    Friend WithEvents tbkPAGAMENTOS As System.Windows.Controls.TextBlock
    Friend WithEvents btnSAIDAS As System.Windows.Controls.Button
    Friend WithEvents tbkSAIDAS As System.Windows.Controls.TextBlock
    Friend WithEvents btnCAIXA As System.Windows.Controls.Button
    Friend WithEvents tbkCAIXA As System.Windows.Controls.TextBlock
    Friend WithEvents btnOUTRAS_OPCOES As System.Windows.Controls.Button
    Friend WithEvents tbkOUTRAS_OPCOES As System.Windows.Controls.TextBlock
    Friend WithEvents btnSAIR As System.Windows.Controls.Button
    Friend WithEvents tbkSAIR As System.Windows.Controls.TextBlock
    'Entradas
    Friend WithEvents pnlENTRADAS_LISTA As System.Windows.Controls.Grid
    Friend WithEvents btnNOVA_ENTRADA As System.Windows.Controls.Button
    Friend WithEvents dtgENTRADAS As System.Windows.Controls.DataGrid
    Friend WithEvents pnlENTRADA As System.Windows.Controls.Grid
    Friend WithEvents PosicaoBotoesHeight As System.Windows.Controls.RowDefinition
    Friend WithEvents lblENT_TIPO_VEICULO As System.Windows.Controls.Label
    Friend WithEvents cboENT_TIPO_VEICULO As System.Windows.Controls.ComboBox
    Friend WithEvents lblENT_Placa As System.Windows.Controls.Label
    Friend WithEvents txtENT_Placa As System.Windows.Controls.TextBox
    Friend WithEvents lblENT_Quantidade As System.Windows.Controls.Label
    Friend WithEvents txtENT_Quantidade As System.Windows.Controls.TextBox
    Friend WithEvents txtENT_Numero As System.Windows.Controls.TextBox
    Friend WithEvents txtENT_Estado As System.Windows.Controls.TextBox
    Friend WithEvents txtENT_Entrada As System.Windows.Controls.TextBox
    Friend WithEvents txtENT_Estacao As System.Windows.Controls.TextBox
    Friend WithEvents txtENT_Usuario As System.Windows.Controls.TextBox
    Friend WithEvents camposPagamentoNaEntrada As PaymentFieldsControl
    Friend WithEvents btnNOVO_REGISTRO As System.Windows.Controls.Button
    Friend WithEvents btnENTRADA_VOLTAR As System.Windows.Controls.Button
    'Lotação máxima
    Friend WithEvents pnlLOTACAO_MAXIMA As System.Windows.Controls.Grid
    Friend WithEvents lblAMBIENTE As System.Windows.Controls.Label
    Friend WithEvents txtAMBIENTE As System.Windows.Controls.TextBox
    Friend WithEvents lblLOTACAO_MAXIMA As System.Windows.Controls.Label
    Friend WithEvents txtLOTACAO_MAXIMA As System.Windows.Controls.TextBox
    Friend WithEvents btnLOTACAO_MAXIMA_VOLTAR As System.Windows.Controls.Button
    'Pagamentos
    Friend WithEvents pnlPAGAMENTOS_LISTA As System.Windows.Controls.Grid
    Friend WithEvents btnNOVO_PAGAMENTO As System.Windows.Controls.Button
    Friend WithEvents dtgPAGAMENTOS As System.Windows.Controls.DataGrid
    Friend WithEvents pnlPAGAMENTO As System.Windows.Controls.Grid
    Friend WithEvents PosicaoBotoes As System.Windows.Controls.RowDefinition
    Friend WithEvents lblPagamentoTicket As System.Windows.Controls.Label
    Friend WithEvents cboTIPO As System.Windows.Controls.ComboBox
    Friend WithEvents txtNumero As System.Windows.Controls.TextBox
    Friend WithEvents btnLOCALIZAR As System.Windows.Controls.Button
    Friend WithEvents txtEstado As System.Windows.Controls.TextBox
    Friend WithEvents txtEntrada As System.Windows.Controls.TextBox
    Friend WithEvents txtPagamento As System.Windows.Controls.TextBox
    Friend WithEvents txtToleranciaSair As System.Windows.Controls.TextBox
    Friend WithEvents txtEstadia As System.Windows.Controls.TextBox
    Friend WithEvents camposPagamento As PaymentFieldsControl
    Friend WithEvents btnEFETUAR_PAGAMENTO As System.Windows.Controls.Button
    Friend WithEvents btnPAGAMENTO_VOLTAR As System.Windows.Controls.Button
    'Saídas
    Friend WithEvents pnlSAIDA_LISTA As System.Windows.Controls.Grid
    Friend WithEvents btnREGISTRAR_SAIDA As System.Windows.Controls.Button
    Friend WithEvents dtgSAIDAS As System.Windows.Controls.DataGrid
    Friend WithEvents pnlSAIDA As System.Windows.Controls.Grid
    Friend WithEvents cboTIPO_SAIDA As System.Windows.Controls.ComboBox
    Friend WithEvents txtSAIDA_Numero As System.Windows.Controls.TextBox
    Friend WithEvents btnSAIDA_LOCALIZAR As System.Windows.Controls.Button
    Friend WithEvents txtSAIDA_Estado As System.Windows.Controls.TextBox
    Friend WithEvents txtSAIDA_Entrada As System.Windows.Controls.TextBox
    Friend WithEvents txtSAIDA_Pagamento As System.Windows.Controls.TextBox
    Friend WithEvents txtSAIDA_Data As System.Windows.Controls.TextBox
    Friend WithEvents btnGRAVAR_SAIDA As System.Windows.Controls.Button
    Friend WithEvents btnSAIDA_VOLTAR As System.Windows.Controls.Button
    'Caixa
    Friend WithEvents pnlCAIXA As System.Windows.Controls.Grid
    Friend WithEvents btnCAIXA_REGISTRAR As System.Windows.Controls.Button
    Friend WithEvents btnCAIXA_IMPRIMIR As System.Windows.Controls.Button
    Friend WithEvents dtgCAIXA As System.Windows.Controls.DataGrid
    Friend WithEvents lblSALDO_ATUAL As System.Windows.Controls.TextBlock
    Friend WithEvents pnlCAIXA_LANCAMENTO As System.Windows.Controls.Grid
    Friend WithEvents cboTIPO_ORIGEM As System.Windows.Controls.ComboBox
    Friend WithEvents txtCAIXA_VALOR As System.Windows.Controls.TextBox
    Friend WithEvents txtCAIXA_DATA As System.Windows.Controls.TextBox
    Friend WithEvents txtCAIXA_Usuario As System.Windows.Controls.TextBox
    Friend WithEvents btnCAIXA_NOVO_REGISTRO As System.Windows.Controls.Button
    Friend WithEvents btnCAIXA_VOLTAR As System.Windows.Controls.Button
    'Outras opções
    Friend WithEvents pnlOUTRAS_OPCOES As System.Windows.Controls.Border
    Friend WithEvents btnLIBERACAO_MANUAL As System.Windows.Controls.Button
    Friend WithEvents imgLIBERACAO_MANUAL As System.Windows.Controls.Image
    Friend WithEvents lblLIBERACAO_MANUAL As System.Windows.Controls.Label
    Friend WithEvents txblLIBERACAO_MANUAL As System.Windows.Controls.TextBlock
    Friend WithEvents lblLIBERACAO_MANUAL_INFO As System.Windows.Controls.Label
    Friend WithEvents btnFECHAR_OUTRAS_OPCOES As System.Windows.Controls.Button

    Public Sub New()
        MyBase.New()

        ' Esta chamada é exigida pelo Windows Form Designer.
        InitializeComponent()

        ' The timer ticks every 3 seconds from construction on, before the window is shown.
        _timerMensagensUsuarios = New DispatcherTimer()
        _timerMensagensUsuarios.Interval = New TimeSpan(0, 0, 3)
        _timerMensagensUsuarios.Start()

        ' _sessao must already be set when the window is built, since these objects receive it
        ' here.
        _usuariosMensagens = New Galnelia.Comum.UsuariosMensagens(_sessao)

        _valoresCamposPagamento = New PaymentFieldsControl.ValoresPagamento()
        ' A single Tickets instance is kept for the window's lifetime.
        _ticket = New Tickets(_sessao, False)
        _ambientes = New Galnelia.Comum.Ambientes(_sessao)

        ' Adicione qualquer inicialização depois da chamada InitializeComponent().
    End Sub

    Private Sub InformarEstacaoUsuario()
        lblUSUARIO.Content = _sessao.DadosUsuario.Nome
        lblESTACAO.Content = _dadosEstacao.Nome

        ' Payments are enabled by ControlaCaixa, the same flag as the cash register, not by a
        ' separate permission.
        Me.btnSAIDAS.IsEnabled = _dadosEstacao.PermiteSaida
        Me.btnENTRADAS.IsEnabled = _dadosEstacao.PermiteEntrada
        Me.btnPAGAMENTOS.IsEnabled = _dadosEstacao.ControlaCaixa
        btnCAIXA.IsEnabled = _dadosEstacao.ControlaCaixa

        ' One starting panel is opened, in priority order: entries, then payments, then exits.
        ' Handlers called this way get Nothing for sender and args, so they must not use them.
        If _dadosEstacao.PermiteEntrada Then
            btnENTRADAS_Click(Nothing, Nothing)
        ElseIf _dadosEstacao.ControlaCaixa Then
            btnPAGAMENTOS_Click(Nothing, Nothing)
        ElseIf _dadosEstacao.PermiteSaida Then
            btnSAIDAS_Click(Nothing, Nothing)
        Else
            ' None of the three is allowed, so no panel is picked.
            AjustarPanels("")
        End If

        ' This is read before the manual release check but applied at the end.
        Dim TempoMaximoSaidaTicketsAposPagamento As String = _sessao.LerConfig("TempoMaximoSaidaTicket")

        ' All three manual release controls are enabled or disabled together from the
        ' station's permission.
        If Not _dadosEstacao.PermiteLiberacoesManuais Then
            btnLIBERACAO_MANUAL.IsEnabled = False
            lblLIBERACAO_MANUAL.IsEnabled = False
            lblLIBERACAO_MANUAL_INFO.IsEnabled = False
        Else
            btnLIBERACAO_MANUAL.IsEnabled = True
            lblLIBERACAO_MANUAL.IsEnabled = True
            lblLIBERACAO_MANUAL_INFO.IsEnabled = True
        End If

        ' A missing or empty setting falls back to 15. CInt throws on non-numeric text, so a
        ' malformed value aborts the rest of this method.
        If TempoMaximoSaidaTicketsAposPagamento = "" Then
            _tempoMaximoSaidaTicketsAposPagamento = 15
        Else
            _tempoMaximoSaidaTicketsAposPagamento = CInt(TempoMaximoSaidaTicketsAposPagamento)
        End If
    End Sub

    ''' <summary>
    ''' The offer is made only when the station controls the register and it is currently
    ''' closed. Declining leaves the register closed without further prompts.
    ''' </summary>
    Private Sub VerificarSeDeveAbrirCaixa()
        If Not _dadosEstacao.ControlaCaixa Then Exit Sub

        ' A new Caixas is built on each check, so the state is read when the method runs.
        Dim _caixas = New Caixas(_sessao)

        If Not _caixas.CaixaEstaFechado(_dadosEstacao.ID) Then Exit Sub

        Dim msg As String = _sessao.TraduzPalavra("Para fazer movimentações no caixa, é necessário realizar sua abertura. Deseja fazer isto agora?", False, False)

        If MsgBox(msg, MsgBoxStyle.Question Or MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
            ' The cash panel is shown first, then the registration is started as if its button
            ' were clicked.
            btnCAIXA_Click(Nothing, Nothing)
            btnCAIXA_REGISTRAR_Click(Nothing, Nothing)
        End If
    End Sub

    ''' <summary>
    ''' Returns True to cancel the close. That happens only when the station controls the
    ''' register, the register is still open, and the user answers No. Any other case returns
    ''' False and the close goes on.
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

        ' A logo file in the application folder takes precedence over the language icons. With
        ' Portuguese and no file, the icon from the markup is kept.
        If System.IO.File.Exists(_sessao.CaminhoApp & "jcm.lgt") Then
            Dim icon As New BitmapImage(New Uri(_sessao.CaminhoApp & "jcm.lgt"))
            imgICONE.Source = icon
        ElseIf _sessao.Idioma <> Comum.Idiomas.Pt Then
            Dim bmpImageII = New System.Windows.Media.Imaging.BitmapImage()
            bmpImageII.BeginInit()
            ' OnLoad reads the whole image at EndInit, so the resource is not kept open
            ' afterwards.
            bmpImageII.CacheOption = BitmapCacheOption.OnLoad

            Select Case _sessao.Idioma
                Case Comum.Idiomas.Es : bmpImageII.UriSource = New Uri("pack://application:,,,/Estacao;component/Imagens/imgICONE_ES.png", UriKind.Absolute)
                Case Comum.Idiomas.En : bmpImageII.UriSource = New Uri("pack://application:,,,/Estacao;component/Imagens/imgICONE_EN.png", UriKind.Absolute)
            End Select

            imgICONE.Source = bmpImageII
            bmpImageII.EndInit()
        End If

        ' The window icon is replaced only when this file exists. Otherwise the markup icon
        ' stays.
        If System.IO.File.Exists(_sessao.CaminhoApp & "jcm.icn") Then
            Dim imagemIcone As New BitmapImage(New Uri(_sessao.CaminhoApp & "jcm.icn"))
            Me.Icon = imagemIcone
        End If

        ' A customized build shows the translated "Estação" plus the application title, both
        ' in the header and in the window title.
        If EhPersonalizado() Then
            lblTITULO.Text = _sessao.TraduzPalavra("Estação", False, False)
            lblSUBTITULO.Content = _sessao.TituloAplicacao

            Title = _sessao.TraduzPalavra("Estação", False, False) & " - " & _sessao.TituloAplicacao
        End If

        ' Items.Add appends, so running this method twice lists each option twice. Index 0 is
        ' the ticket (or ingresso) number and index 1 is "ID", which is left untranslated.
        With cboTIPO
            If ESPECIAL_MODO_BILHETERIA Then
                .Items.Add(_sessao.TraduzPalavra("Número do Ingresso", False, False))
            Else
                .Items.Add(_sessao.TraduzPalavra("Número do Ticket", False, False))
            End If
            .Items.Add("ID")
            .SelectedIndex = 0
        End With

        ' This has the same layout and order as cboTIPO, so both lookups offer the same
        ' choices at the same indices.
        With cboTIPO_SAIDA
            If ESPECIAL_MODO_BILHETERIA Then
                .Items.Add(_sessao.TraduzPalavra("Número do Ingresso", False, False))
            Else
                .Items.Add(_sessao.TraduzPalavra("Número do Ticket", False, False))
            End If
            .Items.Add("ID")
            .SelectedIndex = 0
        End With

        EncherComboTipoOrigem(True)

        Dim consultas As New Comum.Consultas(_sessao)

        ' The first vehicle type by "ordem" becomes the default selection.
        Dim dtb As DataTable = consultas.RetornaTabela("select id, descricao from tipos_veiculos order by ordem", 0, False)

        With cboENT_TIPO_VEICULO
            .DataContext = dtb
            .DisplayMemberPath = "descricao"
            .SelectedValuePath = "id"
            .SelectedIndex = 0
        End With

        ' This runs after the combos are filled, because it may open a panel through a click
        ' handler.
        Me.InformarEstacaoUsuario()

        ' Ticketing mode relabels the payment panel and entry type, swaps the plate field for
        ' a quantity field, and renames or hides grid columns.
        If ESPECIAL_MODO_BILHETERIA Then
            lblPagamentoTicket.Content = _sessao.TraduzPalavra("Pagamento de Ingresso", False, False)
            lblENT_TIPO_VEICULO.Content = _sessao.TraduzPalavra("Tipo de Ingresso", False, False)

            lblENT_Placa.Visibility = Visibility.Collapsed
            txtENT_Placa.Visibility = Visibility.Collapsed

            lblENT_Quantidade.Visibility = Visibility.Visible
            txtENT_Quantidade.Visibility = Visibility.Visible

            ' These are fixed column positions from the markup. Reordering the grid columns
            ' changes which header is renamed and which column is hidden.
            dtgENTRADAS.Columns(3).Header = _sessao.TraduzPalavra("Tipo de Ingresso", False, False)
            dtgENTRADAS.Columns(4).Visibility = Visibility.Collapsed

            dtgCAIXA.Columns(4).Header = _sessao.TraduzPalavra("Ingresso ID", False, False)
        End If

        ' Both payment controls, on entry and on payment, get their agreement lists filled.
        camposPagamentoNaEntrada.PreencherComboConvenios()
        camposPagamento.PreencherComboConvenios()

        ' Fields are cleared after the mode labels and combos are set, then the cursor goes to
        ' the ticket number.
        Me.LimparTela(True)
        txtNumero.Focus()
    End Sub

End Class
