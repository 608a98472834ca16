' Login window for the station application: it restores the last user and station from settings,
' applies branding images and translations when shown, and fills the station list from the
' database. On OK it checks the chosen station, asks Usuarios to validate the credentials, and on
' success stores the user in the session, records the login, saves the user and station to
' settings, and loads the station data into _dadosEstacao. Only after these steps does it hide
' itself and open StationWindow. The TelaJaAberta flag decides whether the splash and
' StationWindow are opened at all.
Imports System.IO
Imports System.Windows.Input
Imports System.Windows.Media.Imaging
Imports Galnelia.Comum

Public Class frmLOGIN
    ''' <summary>
    ''' When True, a successful login only hides this window: EsconderTela skips the splash and
    ''' ChamarSistema skips opening StationWindow.
    ''' </summary>
    Public TelaJaAberta As Boolean

#Region " EVENTOS DA TELA "

    Private Sub frmLOGIN_Activated(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Initialized
        ' Prefills the user last saved by btnOK_Click, so Loaded can move focus straight to the
        ' password box.
        Me.txtUsuario.Text = My.Settings.UltimoUsuario
        Try
            ' Any exception from restoring the saved station is swallowed, so a bad stored value
            ' leaves the combo unselected instead of stopping the window.
            Me.cboESTACAO.SelectedValue = My.Settings.UltimaEstacao
        Catch ex As Exception

        End Try
    End Sub

    Private Sub frmLOGIN_Loaded(ByVal sender As Object, ByVal e As System.Windows.RoutedEventArgs) Handles Me.Loaded
        'Fecha a tela de Splash e abre a tela de login
        frmSPLASH.FechaSplashWindow()
        '------------------------------------------------------------------------------------
        'Traduz as Labels, Textos e Titulo da tela
        _sessao.TraduzTela(Me)
        '------------------------------------------------------------------------------------
        'Configura o Logo das empresas
        If File.Exists(_sessao.CaminhoApp & "jcm.lgn") Then
            Dim bmp_Logo As New BitmapImage(New Uri(_sessao.CaminhoApp & "jcm.lgn"))
            Me.imgLOGIN.Source = bmp_Logo
        End If
        '------------------------------------------------------------------------------------
        'Configura o Icone Exe, se for uma marca específica
        If File.Exists(_sessao.CaminhoApp & "jcm.icn") Then
            Dim bmp_logo As New BitmapImage(New Uri(_sessao.CaminhoApp & "jcm.icn"))
            Me.Icon = bmp_logo
            ' A custom icon replaces the default brand, so the subtitle text is cleared.
            Me.lblSUBTITULO.Content = ""
        End If
        '------------------------------------------------------------------------------------
        'Configura o Icone do canto superior da tela, se for uma marca específica
        If File.Exists(_sessao.CaminhoApp & "jcm.lgt") Then
            Dim bmp_Logo As New BitmapImage(New Uri(_sessao.CaminhoApp & "jcm.lgt"))
            Me.imgICONE.Source = bmp_Logo
            Me.lblSUBTITULO.Content = ""
        Else
            ' Portuguese keeps the icon from the XAML; only Spanish and English swap in a
            ' language-specific embedded image.
            If _sessao.Idioma <> Idiomas.LTipoPortugues Then

                Dim bmp_Logo = New BitmapImage()
                bmp_Logo.BeginInit()
                ' OnLoad reads the image fully at EndInit, so the resource stream is not held open
                ' afterwards.
                bmp_Logo.CacheOption = BitmapCacheOption.OnLoad
                Select Case _sessao.Idioma
                    Case Idiomas.LTipoEspanhol
                        bmp_Logo.UriSource = New Uri("pack://application:,,,/Estacao;component/Imagens/imgICONE_ES.png", UriKind.Absolute)
                    Case Idiomas.LTipoIngles
                        bmp_Logo.UriSource = New Uri("pack://application:,,,/Estacao;component/Imagens/imgICONE_EN.png", UriKind.Absolute)
                End Select
                Me.imgICONE.Source = bmp_Logo
                bmp_Logo.EndInit()
            End If
        End If
        '------------------------------------------------------------------------------------
        'coloca o Titulo
        Me.lblTITULO.Text = _sessao.TituloAplicacao

        ' The subtitle stays visible only when the title equals the translated default application
        ' name; any custom title hides it.
        If Me.lblTITULO.Text.ToString <> _sessao.TraduzPalavra("Estacionamento.Net") Then
            Me.lblSUBTITULO.Visibility = Windows.Visibility.Hidden
        End If
        '------------------------------------------------------------------------------------
        'Carrega as estações
        Dim conConsultas As New Consultas(_sessao)
        Dim dtbESTACOES As DataTable = conConsultas.RetornaTabela("select id, nome from estacoes order by nome")
        With Me.cboESTACAO
            .DataContext = dtbESTACOES
            ' Rows show the station name, and SelectedValue yields the id column, which
            ' btnOK_Click converts with CInt.
            .DisplayMemberPath = "nome"
            .SelectedValuePath = "id"
        End With
        '------------------------------------------------------------------------------------
        'dá foco ao controle necessário
        If Me.txtUsuario.Text.Length = 0 Then
            Me.cboESTACAO.Focus()
        Else
            Me.txtSenha.Focus()
        End If

    End Sub

#End Region

#Region " EVENTOS DOS CONTROLES "

    Private Sub btnCANCELAR_Click(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs) Handles btnCANCELAR.Click
        Me.Close()
    End Sub

#End Region

#Region " METODOS DA TELA"

    Private Sub btnDICA_Click(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs) Handles btnDICA.Click

        'Tenta retornar a dica da senha
        Dim conUsuarios As New Usuarios(_sessao)
        Dim dica As String = ""
        ' And does not short-circuit, so both sides are always evaluated; a hint made only of
        ' spaces is treated as no hint.
        If conUsuarios.RetornaDicaSenha(Me.txtUsuario.Text, dica) And dica.Trim.Length > 0 Then
            MsgBox(_sessao.TraduzPalavra("Dica") & ": " & dica, MsgBoxStyle.Information)
        Else
            MsgBox(_sessao.TraduzPalavra("Não há dica cadastrada para este usuário"), MsgBoxStyle.Exclamation)
        End If
    End Sub

    Private Sub EsconderTela()

        Me.Hide()

        ' The splash is shown only on the first login, while StationWindow is being prepared.
        If Not Me.TelaJaAberta Then
            frmSPLASH.AbreSplashWindow()
        End If
    End Sub

    Private Sub ChamarSistema()

        If Me.TelaJaAberta = False Then

            Dim frmCHAMOSISTEMA As New StationWindow

            frmCHAMOSISTEMA.Show()
            ' The login window closes only after StationWindow is shown.
            Me.Close()

        End If

    End Sub

#End Region

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs) Handles btnOK.Click

        Dim conUsuarios As New Usuarios(_sessao)
        Dim DadosConsultados As New Usuarios.stuUSUARIOS

        'Verifica se está selecionado uma Estação
        If Me.cboESTACAO.SelectedIndex < 0 Then

            MsgBox("Selecione uma estação corretamente", MsgBoxStyle.Exclamation)
            Exit Sub
        End If
        '-------------------------------------------------------------------------------------------------------
        Me.btnOK.IsEnabled = False
        Mouse.OverrideCursor = Cursors.Wait

        'Tenta executar o Login de Usuário
        Dim Resultado As Usuarios.ResultadoLoginUsuario

        Resultado = conUsuarios.TentaLogin(txtUsuario.Text, txtSenha.Password, DadosConsultados)

        Select Case Resultado
            Case Usuarios.ResultadoLoginUsuario.ACESSO_OK

                'Abre a tela Principal
                Try
                    ' In WPF, setting DialogResult throws when the window was not opened with
                    ' ShowDialog; the empty Catch lets the same code work in both cases.
                    Me.DialogResult = True

                Catch ex As Exception

                End Try
                ' The window is hidden first so the splash can appear while the session, settings
                ' and station data are prepared.
                Me.EsconderTela()
                'Joga todos os dados do usuario consultado no DataSet com os dados do usuário
                _sessao.DadosUsuario = DadosConsultados

                'Grava o Login efetuado
                conUsuarios.RegistraLogin(DadosConsultados.ID)

                'grava o último usuario e a última estação em configurações
                My.Settings.UltimoUsuario = Me.txtUsuario.Text
                ' These values are read back by frmLOGIN_Activated on the next start.
                My.Settings.UltimaEstacao = CInt(Me.cboESTACAO.SelectedValue)
                My.Settings.Save()

                'Verifica qual será a estação de trabalho
                Dim Estacao = New Estacoes(_sessao)
                ' The station data is filled before ChamarSistema, so it is already set when
                ' StationWindow is created.
                Estacao.LocalizarEstacao(CInt(Me.cboESTACAO.SelectedValue), _dadosEstacao)

                Me.ChamarSistema()

            ' Each failure keeps the window open and moves focus to the field to correct; only a
            ' wrong password sends focus to the password box.
            Case Usuarios.ResultadoLoginUsuario.USUARIO_NAO_ENCONTRADO
                MsgBox(_sessao.TraduzPalavra("Usuário não encontrado"), MsgBoxStyle.Exclamation)
                txtUsuario.Focus()

            Case Usuarios.ResultadoLoginUsuario.SENHA_INVALIDA
                MsgBox(_sessao.TraduzPalavra("Senha inválida"), MsgBoxStyle.Exclamation)
                txtSenha.Focus()

            Case Usuarios.ResultadoLoginUsuario.BLOQUEADO
                MsgBox(_sessao.TraduzPalavra("Usuário bloqueado"), MsgBoxStyle.Exclamation)
                txtUsuario.Focus()

            Case Usuarios.ResultadoLoginUsuario.DESATIVADO
                MsgBox(_sessao.TraduzPalavra("Usuário desativado"), MsgBoxStyle.Exclamation)
                txtUsuario.Focus()
            Case Usuarios.ResultadoLoginUsuario.SENHA_EXPIRADA
                MsgBox(_sessao.TraduzPalavra("Senha expirada"), MsgBoxStyle.Exclamation)
                txtUsuario.Focus()
        End Select

        ' The button and cursor are restored for every result, including a successful login after
        ' the window has closed.
        Me.btnOK.IsEnabled = True
        Mouse.OverrideCursor = Nothing
    End Sub

End Class
