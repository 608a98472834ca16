' WPF login window that checks the typed user name and password through Comum.Usuarios and, on
' success, stores the user data in the shared _sessao, saves the user name and opens the main
' window. On load it closes the splash, translates the screen and swaps in images from files in
' the application folder or language-specific resources. TelaJaAberta decides what follows a
' successful login: when False the splash reappears and frmPRINCIPAL is created, and when True the
' window is only hidden, with DialogResult set.
Imports System.Windows.Media.Imaging
Imports Galnelia

Public Class frmLOGIN

    ''' <summary>
    ''' When True, a successful login neither reopens the splash nor creates frmPRINCIPAL.
    ''' </summary>
    Public TelaJaAberta As Boolean
    ''' <summary>
    ''' Runs on Initialized despite its name, filling in the user name saved after the last
    ''' successful login.
    ''' </summary>
    Private Sub frmLOGIN_Activated(sender As Object, e As EventArgs) Handles Me.Initialized
        Me.txtUsuario.Text = My.Settings.UltimoUsuario
    End Sub

    Private Sub frmLOGIN_Loaded(sender As Object, e As Windows.RoutedEventArgs) Handles Me.Loaded

        frmSPLASH.FechaSplashWindow()

        _sessao.TraduzTela(Me)

        ' Optional files in the application folder replace the default images. jcm.icn and jcm.lgt
        ' also blank the subtitle text.
        If System.IO.File.Exists(_sessao.CaminhoApp & "jcm.lgn") Then
            Dim localBitmap As New BitmapImage(New Uri(_sessao.CaminhoApp & "jcm.lgn"))

            imgLOGIN.Source = localBitmap

        End If

        If System.IO.File.Exists(_sessao.CaminhoApp & "jcm.icn") Then

            Dim localBitmap As New BitmapImage(New Uri(_sessao.CaminhoApp & "jcm.icn"))

            Me.Icon = localBitmap
            lblSUBTITULO.Content = ""

        End If

        If System.IO.File.Exists(_sessao.CaminhoApp & "jcm.lgt") Then

            Dim localBitmap As New BitmapImage(New Uri(_sessao.CaminhoApp & "jcm.lgt"))

            imgICONE.Source = localBitmap

            lblSUBTITULO.Content = ""
        Else
            ' Without jcm.lgt, a non-default language loads an embedded, translated icon. The
            ' default language keeps the image defined in XAML.
            If _sessao.Idioma <> Comum.Idiomas.Padrao Then
                Dim localBitmap As New BitmapImage()
                localBitmap.BeginInit()
                localBitmap.CacheOption = BitmapCacheOption.OnLoad
                Select Case _sessao.Idioma
                    Case Comum.Idiomas.Espanhol
                        localBitmap.UriSource = New Uri("pack://application:,,,/Imagens/imgICONE_ES.png", UriKind.Absolute)
                    Case Comum.Idiomas.Ingles
                        localBitmap.UriSource = New Uri("pack://application:,,,/Imagens/imgICONE_EN.png", UriKind.Absolute)
                End Select

                imgICONE.Source = localBitmap
                localBitmap.EndInit()
            End If

        End If

        lblTITULO.Text = _sessao.TituloAplicacao

        ' The subtitle stays visible only while the title equals the translated default product
        ' name.
        If Not lblTITULO.Text.ToString = _sessao.TraduzPalavra("Estacionamento.Net") Then
            lblSUBTITULO.Visibility = Windows.Visibility.Hidden
        End If

    End Sub

    Private Sub btnCANCELAR_Click(sender As Object, e As Windows.RoutedEventArgs) Handles btnCANCELAR.Click
        Me.Close()
    End Sub

    Private Sub btnDICA_Click(sender As Object, e As Windows.RoutedEventArgs) Handles btnDICA.Click

        Dim Usuario As New Comum.Usuarios(_sessao)
        Dim Dica As String = ""

        ' The hint is shown only when the lookup succeeds and the hint holds non-blank text. Every
        ' other case gives the same no-hint message.
        If Usuario.RetornaDicaSenha(txtUsuario.Text, Dica) And Dica.Trim.Length > 0 Then
            MsgBox(_sessao.TraduzPalavra("Dica") & " : " & Dica, MsgBoxStyle.Information)
        Else
            MsgBox(_sessao.TraduzPalavra("Não há dica cadastrada para este usuário"), MsgBoxStyle.Exclamation)
        End If
    End Sub

    Private Sub EsconderTela()
        Me.Hide()

        If Not TelaJaAberta Then

            frmSPLASH.AbreSplashWindow()

        End If

    End Sub

    Private Sub ChamarSistema()

        If Not TelaJaAberta Then

            Dim objFRMPrincipal As New frmPRINCIPAL

            objFRMPrincipal.Show()

            Me.Close()

        End If

    End Sub

    Private Sub btnOK_Click(sender As Object, e As Windows.RoutedEventArgs) Handles btnOK.Click

        Dim objUsuario As New Comum.Usuarios(_sessao)
        Dim dadosUSUARIO As New Comum.Usuarios.stuUSUARIOS

        ' The button is disabled and a wait cursor set while TentaLogin runs. Both are restored
        ' after the Select for every outcome, including success.
        btnOK.IsEnabled = False

        System.Windows.Input.Mouse.OverrideCursor = Windows.Input.Cursors.Wait

        Select Case objUsuario.TentaLogin(txtUsuario.Text, txtSenha.Password, dadosUSUARIO)

            Case Comum.Usuarios.ResultadoLoginUsuario.Autenticado

                ' Assigning DialogResult throws unless the window was opened with ShowDialog. The
                ' exception is swallowed so the same code works modally and non-modally.
                Try
                    Me.DialogResult = True
                Catch ex As Exception

                End Try

                EsconderTela()

                ' The user ID from TentaLogin is recorded before the name is saved to settings and
                ' the main window opens.
                _sessao.DadosUsuario = dadosUSUARIO
                objUsuario.RegistraLogin(dadosUSUARIO.ID)

                My.Settings.UltimoUsuario = txtUsuario.Text
                My.Settings.Save()

                ChamarSistema()

            Case Comum.Usuarios.ResultadoLoginUsuario.UsuarioInvalido

                MsgBox(_sessao.TraduzPalavra("Usuário não encontrado"), MsgBoxStyle.Exclamation)
                txtUsuario.Focus()

            Case Comum.Usuarios.ResultadoLoginUsuario.SenhaExpirada

                MsgBox(_sessao.TraduzPalavra("Senha expirada"), MsgBoxStyle.Exclamation)
                txtUsuario.Focus()

            ' Only a wrong password moves focus to the password box. Every other failure returns
            ' focus to the user name.
            Case Comum.Usuarios.ResultadoLoginUsuario.SenhaInvalida
                MsgBox(_sessao.TraduzPalavra("Senha inválida"), MsgBoxStyle.Exclamation)

                txtSenha.Focus()

            Case Comum.Usuarios.ResultadoLoginUsuario.Bloqueado

                MsgBox(_sessao.TraduzPalavra("Usuário bloqueado"), MsgBoxStyle.Exclamation)
                txtUsuario.Focus()

            Case Comum.Usuarios.ResultadoLoginUsuario.Desativado

                MsgBox(_sessao.TraduzPalavra("Usuário desativado"), MsgBoxStyle.Exclamation)
                txtUsuario.Focus()

        End Select

        btnOK.IsEnabled = True

        System.Windows.Input.Mouse.OverrideCursor = Nothing

    End Sub

End Class
