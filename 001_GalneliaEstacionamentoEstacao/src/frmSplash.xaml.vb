' Opens and closes a splash window through the shared _splash instance, which AbreSplashWindow
' sets and FechaSplashWindow closes. On load, a splash file in the application folder becomes the
' background and hides both labels. Otherwise, non-Portuguese sessions get a language-specific
' embedded image and a translated module name.
Imports System.Windows.Media.Imaging
Imports System.Windows.Media
Imports Galnelia.Comum

Partial Public Class frmSPLASH

  Public Shared Sub AbreSplashWindow()
    _splash = New frmSPLASH()
    _splash.Show()

    'isto possibilita a atualização dos controles
    For i As Integer = 1 To 3
      ' Three pumps with 333 ms pauses hold the caller for about one second so the window can
      ' render.
      DoEvents()
      System.Threading.Thread.Sleep(333)
    Next
  End Sub


  Public Shared Sub FechaSplashWindow()
    If _splash IsNot Nothing Then _splash.Close()
  End Sub

  Private Sub frmSPLASH_Loaded(sender As Object, e As Windows.RoutedEventArgs) Handles Me.Loaded
    If System.IO.File.Exists(_sessao.CaminhoApp + "valdavio.spl") Then
      Dim _bitmap = New BitmapImage(New Uri(_sessao.CaminhoApp + "valdavio.spl"))
      grdSPLASH.Background = New ImageBrush(_bitmap)
      lblCOPYRIGHT.Visibility = Windows.Visibility.Hidden
      lblNOME.Visibility = Windows.Visibility.Hidden
    Else
      If _sessao.Idioma <> Idiomas.PORTUGUES Then

        Dim _bitmap = New BitmapImage()

        _bitmap.BeginInit()
        ' OnLoad reads the whole image at EndInit, so no file or stream stays open afterwards.
        _bitmap.CacheOption = BitmapCacheOption.OnLoad

        Select Case _sessao.Idioma
          Case Idiomas.INGLES
            _bitmap.UriSource = New Uri("pack://application:,,,/Estacao;component/Imagens/imgSPLASH_EN.jpg", UriKind.Absolute)
          Case Idiomas.ESPANHOL
            _bitmap.UriSource = New Uri("pack://application:,,,/Estacao;component/Imagens/imgSPLASH_SP.jpg", UriKind.Absolute)
        End Select

        lblNOME.Content = _sessao.TraduzPalavra("Módulo Estação", False, False)

        grdSPLASH.Background = New ImageBrush(_bitmap)

        _bitmap.EndInit()

      End If
    End If


  End Sub

End Class
