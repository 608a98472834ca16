' Polls the event register once per second and shows the newest access that matches the chosen
' equipment and classification filters, with its time, identifier, equipment, type, name,
' classification and photo, then clears it after a set delay. Loaded builds the report object and
' the filter, sets the newest event id as a baseline so that older events are never shown, and
' starts the poll timer. Each tick stops the timer, runs the check and restarts it. Pressing Enter
' on a typed identifier asks the online service to find the person and release access. On close,
' the selections, window size and clear options go to user settings, and the constructor and
' PreencheLista read them back on the next start.
Imports Galnelia.Comum
Imports Galnelia.Comum.modPUBLICO
Imports Galnelia.Estacionamento
Imports System.Text
Imports System.ServiceModel
Imports System.Windows
Imports System.Windows.Input
Imports System.Windows.Media.Imaging

Public Class AccessViewerWindow

    ''' <summary>
    ''' True only while the window is maximized by an access, so the clear timer minimizes a window
    ''' it raised itself and never one the user maximized.
    ''' </summary>
    Private maximiza_por_acesso As Boolean

    ''' <summary>
    ''' Backing lists for the two list boxes; their Selecionado flags are both the filter sent to
    ''' the report and what is saved on close.
    ''' </summary>
    Private lEquipamentos As List(Of Lista) = New List(Of Lista)
    Private lClassificacoes As List(Of Lista) = New List(Of Lista)
    ''' <summary>
    ''' Chooses whether the identifier is shown in the password box or the text box;
    ''' SetaTextoNIdentificador and the Enter handler both read it.
    ''' </summary>
    Private UsarMascaraNIdentificador As Boolean = False
    ''' <summary>
    ''' Captured in Loaded after the theme applies, and restored by LimpaCampos; they are Nothing
    ''' before Loaded, which is why LimpaCampos checks them.
    ''' </summary>
    Private background_fora, background_dentro As System.Windows.Media.Brush

    ''' <summary>
    ''' Raises GerarAviso, handled at the end of the class; filtro carries ultimoAcesso, the id of
    ''' the last access shown, between ticks.
    ''' </summary>
    Private WithEvents m_acompanhamentos As RelatoriosAcompanhamentos
    Private filtro As RelatoriosAcompanhamentos.FiltroAcompanhamentos
    ''' <summary>
    ''' Poll timer, off until Loaded has set the baseline id.
    ''' </summary>
    Private WithEvents tmrACESSOS As New Windows.Threading.DispatcherTimer() With {.Interval = TimeSpan.FromSeconds(1), .IsEnabled = False}
    ''' <summary>
    ''' One-shot clear timer; the 3 s default is replaced by the saved or typed seconds.
    ''' </summary>
    Private WithEvents tmrLIMPAR As New Windows.Threading.DispatcherTimer() With {.Interval = TimeSpan.FromSeconds(3), .IsEnabled = False}
    ''' <summary>
    ''' Visible only while the window is minimized to the tray.
    ''' </summary>
    Private WithEvents ntiICONE As New System.Windows.Forms.NotifyIcon() With {.Icon = My.Resources.icone, .Text = "Visualizador de Acessos"}
    Private WithEvents m_monitorProcessos As MonitorProcessosRemotos

    ''' <summary>
    ''' CriarSessao is called before AjustaTela, which already reads SessaoSistema for the field
    ''' label, the language and the tray text.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
        CriarSessao()
        AjustaTela()
    End Sub

#Region "Métodos ao carregar Canvas CONFIGURAÇÕES"
    ''' <summary>
    ''' Both the border and the canvas must be shown for the settings panel to appear.
    ''' </summary>
    Private Sub lnkCONFIG_MouseDown(sender As System.Object, e As System.Windows.Input.MouseButtonEventArgs) Handles lnkCONFIG.MouseDown
        brdCONFIGURACOES.Visibility = Windows.Visibility.Visible
        canCONFIGURACOES.Visibility = Windows.Visibility.Visible
    End Sub
    ''' <summary>
    ''' Example: "10" sets a 10 s interval; blank text with the no-clear box unchecked becomes "3"
    ''' and 3 s; blank with the box checked leaves the interval as it was.
    ''' </summary>
    Private Sub lnkFECHAR_CONFIGURACOES_MouseDown(sender As System.Object, e As System.Windows.Input.MouseButtonEventArgs) Handles lnkFECHAR_CONFIGURACOES.PreviewMouseDown
        'Ao fechar as configurações, a partir de um número, libera função. Se deixar zerado ou em branco, passa 3 segundos para o tempo e nao libera função
        If IsNumeric(txtLIMPAR_SEGUNDOS.Text) AndAlso (txtLIMPAR_SEGUNDOS.Text > 0) Then
            tmrLIMPAR.Interval = TimeSpan.FromSeconds(CInt(txtLIMPAR_SEGUNDOS.Text))
        ElseIf Not chkNAO_LIMPAR.IsChecked Then
            txtLIMPAR_SEGUNDOS.Text = "3"
            tmrLIMPAR.Interval = TimeSpan.FromSeconds(CInt(txtLIMPAR_SEGUNDOS.Text))
        End If

        brdCONFIGURACOES.Visibility = Windows.Visibility.Hidden
        canCONFIGURACOES.Visibility = Windows.Visibility.Hidden
    End Sub
#End Region
#Region "Métodos principais da tela"
    ''' <summary>
    ''' Closing raises Closed, where settings are saved.
    ''' </summary>
    Private Sub lnkSAIR_MouseDown(sender As System.Object, e As System.Windows.Input.MouseButtonEventArgs) Handles lnkSAIR.MouseDown
        Me.Close()
    End Sub
    ''' <summary>
    ''' Reverses the hide done in StateChanged when the window is minimized.
    ''' </summary>
    Private Sub ntiICONE_DoubleClick(sender As Object, e As System.EventArgs) Handles ntiICONE.DoubleClick
        Me.Visibility = Windows.Visibility.Visible
        Me.ntiICONE.Visible = False
        Me.Show()
        Me.WindowState = WindowState.Normal
    End Sub
    ''' <summary>
    ''' Clearing every flag makes RetornarItensSelecionados return no ids for the next filter;
    ''' Items.Refresh redraws the rows because the flags were changed on the items directly.
    ''' </summary>
    Private Sub radEQUIPAMENTOS_SELECIONAR_Unchecked(ByVal sender As Object, ByVal e As System.Windows.RoutedEventArgs) Handles radEQUIPAMENTOS_SELECIONAR.Unchecked
        'DESECLECIONA TODOS QUANDO CLICAR EM "TODOS"
        For posicao As Integer = 0 To lEquipamentos.Count - 1
            lEquipamentos.Item(posicao).Selecionado = False
        Next
        lstEQUIPAMENTOS.Items.Refresh()

        'DESABILITA O LISTBOX
        lstEQUIPAMENTOS.IsEnabled = False

    End Sub
    ''' <summary>
    ''' Turns the equipment list back on when selection mode is chosen.
    ''' </summary>
    Private Sub radEQUIPAMENTOS_TODOS_Unchecked(ByVal sender As Object, ByVal e As System.Windows.RoutedEventArgs) Handles radEQUIPAMENTOS_TODOS.Unchecked
        'HABILITA O LISTBOX
        lstEQUIPAMENTOS.IsEnabled = True

    End Sub
    ''' <summary>
    ''' Stopped first so the next second counts from the end of the check; TestaAcessos restarts it.
    ''' </summary>
    Private Sub tmrACESSOS_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles tmrACESSOS.Tick
        tmrACESSOS.Stop()
        TestaAcessos()

    End Sub
    ''' <summary>
    ''' Runs once per access: it clears the fields and, if that option is on, minimizes again only
    ''' when the access itself raised the window.
    ''' </summary>
    Private Sub tmrLIMPAR_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles tmrLIMPAR.Tick
        tmrLIMPAR.Stop()
        LimpaCampos()
        If chkMAXIMIZAR_EM_ACESSOS.IsChecked Then MaximizaOuMinimizaTelaAoFazerAcesso(False)

    End Sub

#End Region

#Region "Form"
    ''' <summary>
    ''' Timers and the tray icon are turned off and the monitor is stopped before saving, so no tick
    ''' or popup runs while the window goes away.
    ''' </summary>
    Private Sub winVISU_ACESSOS_Closed(sender As Object, e As System.EventArgs) Handles MyBase.Closed

        'Quando fecha form, guarda última configuração usada
        'Parar Timer
        tmrACESSOS.IsEnabled = False
        tmrLIMPAR.IsEnabled = False
        ntiICONE.Visible = False
        m_monitorProcessos.PararMonitoramentoProcesso = True
        m_monitorProcessos.PararMonitoramento()

        ' Selected ids are written as "(id)" pairs, e.g. ids 3 and 12 give "(3)(12)"; the brackets
        ' keep the Contains test in PreencheLista from matching "(1)" inside "(12)".
        Dim linha As StringBuilder = New Text.StringBuilder

        For posicao As Integer = 0 To lEquipamentos.Count - 1
            If lEquipamentos.Item(posicao).Selecionado Then
                linha.Append("(")
                linha.Append(lEquipamentos.Item(posicao).ID.ToString)
                linha.Append(")")
            End If
        Next
        My.Settings.Equipamentos = linha.ToString
        ' Reuses the same builder for the classification list.
        linha.Length = 0
        For posicao As Integer = 0 To lClassificacoes.Count - 1
            If lClassificacoes.Item(posicao).Selecionado Then
                linha.Append("(")
                linha.Append(lClassificacoes.Item(posicao).ID.ToString)
                linha.Append(")")
            End If
        Next
        My.Settings.Classificacoes = linha.ToString

        ' Stored as "Max" or as "height;width;left;top", the two forms AjustaTela parses.
        If WindowState = WindowState.Maximized Then
            My.Settings.TamanhoJanela = "Max"
        Else
            My.Settings.TamanhoJanela = Me.Height.ToString & ";" & Me.Width.ToString & ";" & Me.Left.ToString & ";" & Me.Top.ToString
        End If

        My.Settings.NaoLimparDados = chkNAO_LIMPAR.IsChecked
        My.Settings.MaximizarEmAcessos = chkMAXIMIZAR_EM_ACESSOS.IsChecked

        ' Blank seconds are stored when no-clear is on, and Loaded then skips the interval.
        If chkNAO_LIMPAR.IsChecked Then
            My.Settings.TempoLimparTela = ""
        Else
            My.Settings.TempoLimparTela = txtLIMPAR_SEGUNDOS.Text
        End If
        My.Settings.Save()
        lEquipamentos = Nothing
        lClassificacoes = Nothing
        SessaoSistema = Nothing
        GC.Collect()

    End Sub
    ''' <summary>
    ''' Order matters: the report object and filter must exist before the poll timer starts, and the
    ''' baseline id must be set before the first tick, or every past event would count as new.
    ''' </summary>
    Private Sub winVISU_ACESSOS_Loaded(ByVal sender As Object, ByVal e As System.Windows.RoutedEventArgs) Handles MyBase.Loaded

        m_acompanhamentos = New RelatoriosAcompanhamentos(SessaoSistema)
        filtro = New RelatoriosAcompanhamentos.FiltroAcompanhamentos

        SessaoSistema.TraduzTela(Me)

        Me.Title = SessaoSistema.TraduzPalavra("Estacionamento.Net", False, False) & " - " & SessaoSistema.TraduzPalavra("Visualizador de Acessos", False, False)
        lblTITULO.Content = SessaoSistema.TraduzPalavra("Estacionamento.Net", False, False) & " - " & SessaoSistema.TraduzPalavra("Visualizador de Acessos", False, False)
        lblEQUIPAMENTO_ESTACAO.Content = SessaoSistema.TraduzPalavra("Equipamento", False, False) + " / " + SessaoSistema.TraduzPalavra("Estação", False, False)
        lblNOME_TICKET_ID.Content = SessaoSistema.TraduzPalavra("Nome", False, False) + " / " + SessaoSistema.TraduzPalavra("Ticket ID", False, False)

        PreencheLista()

        ' An empty value leaves the identifier read-only; otherwise the value is the equipment id
        ' that the Enter handler passes to the online service.
        If String.IsNullOrEmpty(SessaoSistema.LerConfig("Permitir_Acessos_Via_Visualizador")) Then
            txtN_IDENTIFICADOR.IsReadOnly = True
            pwdN_IDENTIFICADOR.IsEnabled = False
        Else
            'Seta cor de fundo da txt de forma insistente caso o tema tenha sobre-escrito
            txtN_IDENTIFICADOR.Background = System.Windows.Media.Brushes.LightYellow
            pwdN_IDENTIFICADOR.Background = System.Windows.Media.Brushes.LightYellow
        End If

        ' Checking the box here fires chkNAO_LIMPAR_Checked, which blanks and disables the seconds
        ' box.
        chkNAO_LIMPAR.IsChecked = My.Settings.NaoLimparDados
        chkMAXIMIZAR_EM_ACESSOS.IsChecked = My.Settings.MaximizarEmAcessos

        If chkNAO_LIMPAR.IsChecked = False Then
            ' Blank or non-numeric saved seconds fall back to 3.
            If String.IsNullOrEmpty(My.Settings.TempoLimparTela) Or Not IsNumeric(My.Settings.TempoLimparTela) Then
                txtLIMPAR_SEGUNDOS.Text = "3"
            Else
                txtLIMPAR_SEGUNDOS.Text = My.Settings.TempoLimparTela
            End If
            tmrLIMPAR.Interval = TimeSpan.FromSeconds(CInt(txtLIMPAR_SEGUNDOS.Text))
        End If

        ' Only the exact text "True" turns the masked password box on.
        UsarMascaraNIdentificador = SessaoSistema.LerConfig("UsarMascaraNIdentificador").Equals("True")
        If UsarMascaraNIdentificador Then
            txtN_IDENTIFICADOR.Visibility = Windows.Visibility.Hidden
            pwdN_IDENTIFICADOR.Visibility = Windows.Visibility.Visible
        Else
            txtN_IDENTIFICADOR.Visibility = Windows.Visibility.Visible
            pwdN_IDENTIFICADOR.Visibility = Windows.Visibility.Hidden
        End If

        Dim consulta As New Consultas(SessaoSistema)

        ' Rows are sorted by id descending, so the first row holds the newest event id.
        Dim ultimoEventoTable As DataTable = consulta.RetornaTabela("select id from eventos_registros order by id desc", 1, False)
        If ultimoEventoTable.Rows.Count > 0 Then
            filtro.ultimoAcesso = ultimoEventoTable.Rows(0)("id")
        End If
        tmrACESSOS.Start()

        ' Saved once here so LimpaCampos can undo the colors of each access.
        background_fora = Me.Background
        background_dentro = canPRINCIPAL.Background

        ' A blank "tipo" or the default product name is replaced by the translated default name,
        ' which makes EhPersonalizado return False.
        SessaoSistema.TituloAplicacao = SessaoSistema.LerConfig("tipo")
        If SessaoSistema.TituloAplicacao.ToUpper = "ESTACIONAMENTO.NET" Or String.IsNullOrEmpty(SessaoSistema.TituloAplicacao) Then
            SessaoSistema.TituloAplicacao = SessaoSistema.TraduzPalavra("Estacionamento.Net", False, False)
        End If

        ' A file of this name in the application folder replaces the logo; otherwise a non-zero
        ' language loads a translated image from the shared module.
        If System.IO.File.Exists(SessaoSistema.CaminhoApp & "jcm.lgt") Then
            Dim imagem As New BitmapImage(New Uri(SessaoSistema.CaminhoApp & "jcm.lgt"))
            imgICONE.Source = imagem
        ElseIf SessaoSistema.Idioma <> 0 Then
            imgICONE.Source = ConverterBitmapEmBitmapImage(modPUBLICO.BuscarCuboSistemaTraduzido(SessaoSistema))
        End If
        'MODIFICA TELA QUANDO FOR PERSONALIZADO
        If EhPersonalizado() Then
            Me.Title = SessaoSistema.TraduzPalavra("Visualizador de Acessos", False, False) & " - " & SessaoSistema.TituloAplicacao
            lblTITULO.Content = SessaoSistema.TraduzPalavra("Visualizador de Acessos", False, False)
            lblSUBTITULO.Content = SessaoSistema.TituloAplicacao
        End If

        ' Started last; its popups come through ExibirMensagemPopup.
        m_monitorProcessos = New Galnelia.Estacionamento.MonitorProcessosRemotos(SessaoSistema)
        m_monitorProcessos.IniciarMonitoramentoProcessos(Processos.TiposAcoes.RelogioVirtual)
    End Sub
    ''' <summary>
    ''' Minimizing hides the window from the taskbar and leaves only the tray icon to restore it.
    ''' </summary>
    Private Sub winVISU_ACESSOS_StateChanged(sender As Object, e As System.EventArgs) Handles MyBase.StateChanged
        If Me.WindowState = WindowState.Minimized Then
            Me.Visibility = Windows.Visibility.Hidden
            Me.ntiICONE.Visible = True
        End If
    End Sub
    ''' <summary>
    ''' The masked box shares the text box's Enter handling.
    ''' </summary>
    Private Sub pwdN_IDENTIFICADOR_KeyDown(sender As Object, e As System.Windows.Input.KeyEventArgs) Handles pwdN_IDENTIFICADOR.KeyDown
        txtN_IDENTIFICADOR_KeyDown(sender, e)
    End Sub

    ''' <summary>
    ''' Only Enter with a non-blank trimmed code contacts the server; the code comes from whichever
    ''' control is visible.
    ''' </summary>
    Private Sub txtN_IDENTIFICADOR_KeyDown(sender As Object, e As System.Windows.Input.KeyEventArgs) Handles txtN_IDENTIFICADOR.KeyDown
        If e.Key = Key.Enter Then
            Dim codigo As String

            If UsarMascaraNIdentificador Then
                codigo = pwdN_IDENTIFICADOR.Password.Trim()
            Else
                codigo = txtN_IDENTIFICADOR.Text.Trim()
            End If

            If codigo <> String.Empty Then
                Try
                    Dim servicoWCFOnline As IWCFServicoOnline
                    Dim timeout = New TimeSpan(0, 0, 10)
                    Dim offline = New Galnelia.Estacionamento.ComunicacaoOffline(SessaoSistema)
                    ' The channel has a 10 s timeout; the inner Finally closes it even when the
                    ' lookup or release throws.
                    servicoWCFOnline = offline.AbrirCanalComunicacaoOnline(0, timeout)

                    Try
                        ' A non-numeric config value throws here; the outer Catch reports it, and
                        ' the channel is still closed first.
                        Dim equipamentoId As Integer = CInt(SessaoSistema.LerConfig("Permitir_Acessos_Via_Visualizador"))
                        Dim respostaOnline = servicoWCFOnline.ProcuraPessoaServidor(codigo, equipamentoId)
                        LiberarAcesso(servicoWCFOnline, equipamentoId, respostaOnline)
                    Finally
                        offline.FecharCanalComunicacaoOnline()
                    End Try

                Catch ex As EndpointNotFoundException
                    MsgBox(SessaoSistema.TraduzPalavra("Não foi possível conectar com o servidor online", False, False), MsgBoxStyle.Exclamation)
                Catch ex As Exception
                    MsgBox((SessaoSistema.TraduzPalavra("Houve um erro ao comunicar com o servidor", False, False) + vbNewLine + vbNewLine + ex.Message), MsgBoxStyle.Critical)
                End Try
            End If
        End If
    End Sub

    Private Sub radCLASSIFICACOES_TODAS_Unchecked(sender As Object, e As System.Windows.RoutedEventArgs) Handles radCLASSIFICACOES_TODAS.Unchecked
        'HABILITA O LISTBOX
        lstCLASSIFICACOES.IsEnabled = True
    End Sub

    ''' <summary>
    ''' Same as the equipment handler: leaving selection mode clears every classification flag and
    ''' disables the list.
    ''' </summary>
    Private Sub radCLASSIFICACOES_SELECIONAR_Unchecked(sender As Object, e As System.Windows.RoutedEventArgs) Handles radCLASSIFICACOES_SELECIONAR.Unchecked

        'DESECLECIONA TODOS QUANDO CLICAR EM "TODOS"
        For posicao As Integer = 0 To lClassificacoes.Count - 1
            lClassificacoes.Item(posicao).Selecionado = False
        Next
        lstCLASSIFICACOES.Items.Refresh()

        'DESABILITA O LISTBOX
        lstCLASSIFICACOES.IsEnabled = False

    End Sub

    ''' <summary>
    ''' Blank text here is what Closed saves as "no clear time".
    ''' </summary>
    Private Sub chkNAO_LIMPAR_Checked(sender As System.Object, e As System.Windows.RoutedEventArgs) Handles chkNAO_LIMPAR.Checked
        txtLIMPAR_SEGUNDOS.IsEnabled = False
        txtLIMPAR_SEGUNDOS.Text = ""
    End Sub

    Private Sub chkNAO_LIMPAR_Unchecked(sender As System.Object, e As System.Windows.RoutedEventArgs) Handles chkNAO_LIMPAR.Unchecked
        txtLIMPAR_SEGUNDOS.IsEnabled = True
        txtLIMPAR_SEGUNDOS.Text = "3"
    End Sub

    ''' <summary>
    ''' Normalizes the text: "7" stays 7, while "abc", "0", "-5" or "2.5" fail the check or parse to
    ''' 0 or less and become 3.
    ''' </summary>
    Private Sub txtLIMPAR_SEGUNDOS_LostFocus(sender As System.Object, e As System.Windows.RoutedEventArgs) Handles txtLIMPAR_SEGUNDOS.LostFocus
        Dim contador As Integer
        Integer.TryParse(txtLIMPAR_SEGUNDOS.Text, contador)
        If contador <= 0 Then contador = 3
        txtLIMPAR_SEGUNDOS.Text = contador.ToString
    End Sub

#End Region

#Region "Funções"
    ''' <summary>
    ''' True when the "tipo" config gave a name other than the translated default, so Loaded swaps
    ''' the title and subtitle.
    ''' </summary>
    Public Function EhPersonalizado() As Boolean
        Return Not SessaoSistema.TituloAplicacao = SessaoSistema.TraduzPalavra("Estacionamento.Net", False, False)
    End Function
    ''' <summary>
    ''' Runs from the constructor, before Loaded; LimpaCampos skips the background restore here
    ''' because the brushes are not captured yet.
    ''' </summary>
    Private Sub AjustaTela()
        LimpaCampos()

        lblN_IDENTIFICADOR.Content = SessaoSistema.RetornaNomeCampo("CONFIG_Nome_Pessoas_NIdentificador", "Nº Provisório")

        If My.Settings.TamanhoJanela.ToUpper <> "MAX" Then
            Me.WindowState = Windows.WindowState.Normal

            ' Example: "700;900;10;20" gives height 700, width 900, left 10, top 20; a part that
            ' is not an integer falls back to 752, 854, 0 or 0.
            Dim dados As String() = My.Settings.TamanhoJanela.Split(";"c)
            Dim resultado As Integer = 0

            Me.Height = If(Integer.TryParse(dados(0), resultado), resultado, 752)
            Me.Width = If(Integer.TryParse(dados(1), resultado), resultado, 854)
            Me.Left = If(Integer.TryParse(dados(2), resultado), resultado, 0)
            Me.Top = If(Integer.TryParse(dados(3), resultado), resultado, 0)
        End If

        ' In any language other than English, the seconds box and its label shift 30 units left.
        If SessaoSistema.Idioma <> Idiomas.EnUs Then
            txtLIMPAR_SEGUNDOS.Margin = New Thickness(txtLIMPAR_SEGUNDOS.Margin.Left - 30, txtLIMPAR_SEGUNDOS.Margin.Top, txtLIMPAR_SEGUNDOS.Margin.Right, txtLIMPAR_SEGUNDOS.Margin.Bottom)
            lblSegundos.Margin = New Thickness(lblSegundos.Margin.Left - 30, lblSegundos.Margin.Top, lblSegundos.Margin.Right, lblSegundos.Margin.Bottom)
        End If

        ntiICONE.Text = SessaoSistema.TraduzPalavra(ntiICONE.Text, False, False)
    End Sub

    ''' <summary>
    ''' Fills both lists from the database and checks the items whose "(id)" appears in the saved
    ''' settings text.
    ''' </summary>
    Private Sub PreencheLista()
        Dim consultas As New Consultas(SessaoSistema)

        'BUSCAR EQUIPAMENTOS
        Dim equipamentosTable As DataTable = consultas.RetornaTabela("select id, codigo + ' - ' + descricao as descricao from equipamentos order by codigo", 0, False)

        lEquipamentos.Clear()

        If equipamentosTable.Rows.Count > 0 Then
            For Each mdr As DataRow In equipamentosTable.Rows
                'A VERIFICAÇÃO QUE IRA EXIBIR O BOTAO SE O ITEM NESTES SETTINGS, ELE JA SERA CHECKADO
                lEquipamentos.Add(New Lista With {.ID = Integer.Parse(mdr.Item("id").ToString), .Descricao = mdr.Item("descricao").ToString, .Selecionado = My.Settings.Equipamentos.Contains("(" & mdr.Item("id").ToString & ")")})
            Next
        End If

        ' If any saved item was selected, the form starts in selection mode instead of "all".
        For posicao As Integer = 0 To lEquipamentos.Count - 1
            If lEquipamentos.Item(posicao).Selecionado Then
                radEQUIPAMENTOS_SELECIONAR.IsChecked = True
                Exit For
            End If
        Next
        ' Bound after the flags are set, so the checked state shows at once.
        lstEQUIPAMENTOS.ItemsSource = lEquipamentos

        'BUSCAR Classificações
        Dim classificacoesTable As DataTable = consultas.RetornaTabela("select id, descricao from classificacoes order by descricao", 0, False)

        lClassificacoes.Clear()

        If classificacoesTable.Rows.Count > 0 Then
            For Each mdr As DataRow In classificacoesTable.Rows
                'A VERIFICAÇÃO QUE IRA EXIBIR O BOTAO SE O ITEM NESTES SETTINGS, ELE JA SERA CHECKADO
                lClassificacoes.Add(New Lista With {.ID = Integer.Parse(mdr.Item("id").ToString), .Descricao = mdr.Item("descricao").ToString, .Selecionado = My.Settings.Classificacoes.Contains("(" & mdr.Item("id").ToString & ")")})
            Next
        End If

        For posicao As Integer = 0 To lClassificacoes.Count - 1
            If lClassificacoes.Item(posicao).Selecionado Then
                radCLASSIFICACOES_SELECIONAR.IsChecked = True
                Exit For
            End If
        Next
        lstCLASSIFICACOES.ItemsSource = lClassificacoes

    End Sub
    ''' <summary>
    ''' Resets every field and the backgrounds between accesses.
    ''' </summary>
    Private Sub LimpaCampos()
        txtDATA_HORA.Text = ""
        SetaTextoNIdentificador("")
        txtEQUIPAMENTO_ESTACAO.Text = ""
        txtTIPO.Text = ""
        txtNOME_TICKET.Text = ""
        txtCLASSIFICACAO.Text = ""
        imgFOTO.Source = Nothing
        lblACESSO.Content = ""
        If background_dentro IsNot Nothing Then canPRINCIPAL.Background = background_dentro
        If background_fora IsNot Nothing Then Me.Background = background_fora
    End Sub

    ''' <summary>
    ''' Any error is swallowed and the timer always restarts, so one failed check does not stop
    ''' polling.
    ''' </summary>
    Private Sub TestaAcessos()
        Try
            VerificaEventosRegistros()
        Catch ex As Exception
            ' A failed check is tried again on the next tick.
        End Try
        tmrACESSOS.Start()
    End Sub

    ''' <summary>
    ''' Writes only to the control that is visible, set by UsarMascaraNIdentificador.
    ''' </summary>
    Private Sub SetaTextoNIdentificador(ByVal texto As String)
        If UsarMascaraNIdentificador Then
            pwdN_IDENTIFICADOR.Password = texto
        Else
            txtN_IDENTIFICADOR.Text = texto
        End If
    End Sub

#Region "Codigo duplicado"
    ''' <summary>
    ''' Access is released only when the equipment exists and its type is the access viewer;
    ''' otherwise nothing happens and no message is shown.
    ''' </summary>
    Private Sub LiberarAcesso(servicoOnline As IWCFServicoOnline, equipamentoId As Integer, respostaOnline As stuRESPOSTA_ONLINE)
        Dim cadastroEquipamentos = New Galnelia.Comum.Equipamentos(SessaoSistema)
        Dim equipamento As New Galnelia.Comum.Equipamentos.stuEQUIPAMENTO
        If cadastroEquipamentos.LocalizarEquipamento(equipamentoId, equipamento) AndAlso equipamento.Tipo = modPUBLICO.TIPO_EQUIPAMENTOS.VisuDeAcesso Then
            servicoOnline.LiberarAcesso(equipamentoId, respostaOnline)
        End If
    End Sub
#End Region

    ''' <summary>
    ''' True raises the window only if it is not maximized, and sets Topmost and the flag; False
    ''' minimizes and hides only when that flag is set, then clears it.
    ''' </summary>
    Public Sub MaximizaOuMinimizaTelaAoFazerAcesso(estado As Boolean)
        If estado Then
            If WindowState <> Windows.WindowState.Maximized Then
                Me.WindowState = Windows.WindowState.Maximized
                Me.Visibility = Windows.Visibility.Visible
                Me.Topmost = True
                Me.Activate()
                maximiza_por_acesso = True
            End If
        Else
            If maximiza_por_acesso Then
                Me.WindowState = Windows.WindowState.Minimized
                Me.Visibility = Windows.Visibility.Hidden
                maximiza_por_acesso = False
            End If
        End If
    End Sub

    ''' <summary>
    ''' Compares the newest event id with filtro.ultimoAcesso. Example: newest 50, last shown 40, so
    ''' the report runs. If no row passes the filter, ultimoAcesso stays 40, and each tick runs the
    ''' report again until a matching row arrives.
    ''' </summary>
    Private Sub VerificaEventosRegistros()
        Dim consulta As New Consultas(SessaoSistema)
        Dim ultimoEventoTable As DataTable = consulta.RetornaTabela("select id from eventos_registros order by id desc", 1, False)
        If ultimoEventoTable.Rows.Count > 0 Then

            Dim ultimoEventoId As Integer = ultimoEventoTable.Rows(0)("id")

            If ultimoEventoId > filtro.ultimoAcesso Then
                ObterFiltros()
                Dim dtAcompanhamentos As DataTable = m_acompanhamentos.RetornarDatatableAcompanhamentos(filtro, True)

                If dtAcompanhamentos.Rows.Count > 0 Then
                    ' Stopping the clear timer lets a new access restart the countdown instead of
                    ' being cleared early.
                    tmrLIMPAR.Stop()
                    LimpaCampos()
                    filtro.ultimoAcesso = dtAcompanhamentos.Rows(0)("id")
                    ' "tipo" becomes a TipoRegistro: an exit shows red, and every other type shows
                    ' green.
                    lblACESSO.Foreground = ObterCorLabelAcesso(CByte(dtAcompanhamentos.Rows(0)("tipo")))

                    lblACESSO.Content = dtAcompanhamentos.Rows(0)("descricao").ToString
                    ' Classification and photo are filled only when the row has a person id.
                    If Not dtAcompanhamentos.Rows(0)("pessoa_id") Is DBNull.Value Then
                        txtCLASSIFICACAO.Text = dtAcompanhamentos.Rows(0)("classificacao").ToString
                        VerificaFoto(dtAcompanhamentos.Rows(0)("pessoa_id"))
                    End If

                    ' Date as dd/MM/yyyy, then the "hora" integer formatted by HoraSegundos.
                    txtDATA_HORA.Text = CDate(dtAcompanhamentos.Rows(0)("data")).ToString("dd/MM/yyyy") & " - " & HoraSegundos(CInt(dtAcompanhamentos.Rows(0)("hora")))
                    SetaTextoNIdentificador(dtAcompanhamentos.Rows(0)("n_identificador").ToString)
                    txtEQUIPAMENTO_ESTACAO.Text = dtAcompanhamentos.Rows(0)("equipamento").ToString
                    txtTIPO.Text = dtAcompanhamentos.Rows(0)("descricao").ToString
                    txtNOME_TICKET.Text = dtAcompanhamentos.Rows(0)("nome").ToString

                    ' The window is raised only when the option is on and it is minimized.
                    If chkMAXIMIZAR_EM_ACESSOS.IsChecked And Me.WindowState = WindowState.Minimized Then
                        MaximizaOuMinimizaTelaAoFazerAcesso(True)
                    End If

                    ' With no-clear on, the access stays on screen until the next one.
                    If Not chkNAO_LIMPAR.IsChecked Then
                        tmrLIMPAR.Start()
                    End If
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Rebuilt before each report so changes to the checkboxes apply on the next access.
    ''' </summary>
    Private Sub ObterFiltros()
        filtro.equipamentos = RetornarItensSelecionados(lEquipamentos)
        filtro.classificacoes = RetornarItensSelecionados(lClassificacoes)
    End Sub

    ''' <summary>
    ''' Only exits get red.
    ''' </summary>
    Private Function ObterCorLabelAcesso(tipoAcesso As EventosRegistrosEstacionamento.TipoRegistro) As System.Windows.Media.Brush
        If tipoAcesso = EventosRegistrosEstacionamento.TipoRegistro.AcessoSaida Then
            Return System.Windows.Media.Brushes.Red
        End If
        Return System.Windows.Media.Brushes.Green
    End Function

    ''' <summary>
    ''' Example: items 3, 7 and 12 with only 7 checked give the list {7}; none checked gives an
    ''' empty list.
    ''' </summary>
    Private Function RetornarItensSelecionados(ByVal listBox As List(Of Lista)) As List(Of Integer)
        Dim itensSelecionados = New List(Of Integer)
        For Each lista In listBox
            If lista.Selecionado Then
                itensSelecionados.Add(lista.ID)
            End If
        Next
        Return itensSelecionados
    End Function

    ''' <summary>
    ''' Tries the photo slots marked for the viewer in display order and keeps the first one found;
    ''' if no slot is marked, slot 1 is tried.
    ''' </summary>
    Private Sub VerificaFoto(pessoaId As Integer)
        Dim pessoas = New Pessoas(SessaoSistema)
        Dim consulta = New Consultas(SessaoSistema)
        Dim foto As System.Drawing.Image = Nothing

        Using tabela_fotos As DataTable = consulta.RetornaTabela("select id from fotos_cadastro where mostrar_visu = " & consulta.BooleanSQL(True) & " order by ordem", 0, False)
            If tabela_fotos.Rows.Count > 0 Then
                For Each mdr As DataRow In tabela_fotos.Rows
                    foto = pessoas.AbreFoto(pessoaId, CInt(mdr("id")))
                    If foto IsNot Nothing Then
                        'Finaliza o For assim que encontrar uma foto da pessoa
                        Exit For
                    End If
                Next
            Else
                foto = pessoas.AbreFoto(pessoaId, 1)
            End If
        End Using

        ' The drawing image is turned into a WPF image through a GIF in memory; the stream stays
        ' open as the image's source, while the drawing image is disposed.
        If foto IsNot Nothing Then
            Dim ms As New System.IO.MemoryStream
            foto.Save(ms, System.Drawing.Imaging.ImageFormat.Gif)
            foto.Dispose()
            Dim bi As New BitmapImage
            bi.BeginInit()
            bi.StreamSource = ms
            bi.EndInit()
            imgFOTO.Source = bi
        End If
    End Sub
#End Region

#Region "Trata eventos do monitor de processos"
    ''' <summary>
    ''' Each message opens a new notice window; Invoke blocks the calling thread until the window
    ''' has been shown.
    ''' </summary>
    Private Sub ExibirMensagemPopup(mensagem As String) Handles m_monitorProcessos.MensagemPopup
        Dispatcher.Invoke(Sub() ' Deixa o código dentro do bloco executar na UI Thread, coisas como DoEvents também seriam executadas assincronamente
                                ' Sem a UI Thread, quaisquer métodos de update (Refresh, Update, Invalidate, Me.Text = ...) no monitor de processo falhariam
                                ' por tentarem realizar ações em algo que não é da thread atual.
                              Dim aviso As New winAVISO_ACESSO()
                              aviso.ExibirMensagemPopup(mensagem)
                              aviso.Show()
                          End Sub)
    End Sub
#End Region
#Region "Trata eventos dos avisos de acessos"
    ''' <summary>
    ''' Forwards the report's notice event.
    ''' </summary>
    Private Sub objRel_GeraAviso(id As Integer) Handles m_acompanhamentos.GerarAviso
        TestarMostrarAviso(id)
    End Sub

    ''' <summary>
    ''' A returned id above zero opens a notice for that accompaniment; zero or less shows nothing.
    ''' </summary>
    Private Sub TestarMostrarAviso(ByVal acessoId As Integer)
        Dim acompId As Integer = m_acompanhamentos.AcompanhamentosTestaMostraAviso(acessoId)
        If acompId > 0 Then
            Dim aviso As New winAVISO_ACESSO()
            aviso.ExibirMensagemEspecifica(acompId)
            aviso.Show()
        End If
    End Sub
#End Region
End Class
