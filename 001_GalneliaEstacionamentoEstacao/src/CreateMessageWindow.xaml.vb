Imports Galnelia.Comum

''' <summary>
''' Reply to a user message (MessageDetailsWindow.btnRESPONDER): it goes to the original sender,
''' with the subject prefixed by "RE: ", and is stored through UsuariosMensagens.
''' </summary>
Public Class CreateMessageWindow

    ''' <summary>
    ''' The recipient ID is set only by PrepararRespostaMensagem. If that is never called, it stays
    ''' 0 and the message is saved with destination 0.
    ''' </summary>
    Private _destinoId As Integer

    ''' <summary>
    ''' Must be called before the window is used. The sender's name is shown in the destination
    ''' field, while the ID is kept apart in _destinoId.
    ''' </summary>
    Public Sub PrepararRespostaMensagem(ByVal mensagem As Mensagem)
        _destinoId = mensagem.RemetenteId
        txtDESTINO.Text = mensagem.RemetenteNome
        ' Replying to a reply adds another prefix, so "RE: Horário" becomes "RE: RE: Horário".
        txtASSUNTO.Text = "RE: " & mensagem.Assunto
        txtTEXTO.Focus()
    End Sub

    Private Sub frmMENSAGENS_USUARIOS_DADOS_Loaded(ByVal sender As Object, ByVal e As RoutedEventArgs) Handles Me.Loaded
        _sessao.TraduzTela(Me)
    End Sub

    Private Sub btnCONCLUIR_Click(ByVal sender As Object, ByVal e As RoutedEventArgs) Handles btnCONCLUIR.Click
        ' The sender is the logged-in user, and the date is taken at click time, not when the
        ' window opened.
        Dim dado As New UsuariosMensagens.stUsuarioMensagem With {.RemetenteID = _sessao.DadosUsuario.ID, .DestinoID = _destinoId,
                                                                  .Data = Now, .Assunto = txtASSUNTO.Text, .Texto = txtTEXTO.Text}

        ' Validation happens in IncluirMensagem, and only a successful save closes the window. Any
        ' result other than success or the two subject errors is reported as a problem with the
        ' text.
        Select Case New UsuariosMensagens(_sessao).IncluirMensagem(dado)
            Case UsuariosMensagens.ResultadoGravacaoMensagem.GravadoComSucesso
                Me.Close()
            Case UsuariosMensagens.ResultadoGravacaoMensagem.AssuntoNaoInformado, UsuariosMensagens.ResultadoGravacaoMensagem.AssuntoComCaracteresInvalidos
                MsgBox(_sessao.TraduzPalavra("Preencha o campo", False, False) & " " & _sessao.TraduzPalavra("assunto", False, False) & " " & _sessao.TraduzPalavra("corretamente", False, False), MsgBoxStyle.Exclamation)
                txtASSUNTO.Focus()
            Case Else
                MsgBox(_sessao.TraduzPalavra("Preencha o campo", False, False) & " " & _sessao.TraduzPalavra("texto", False, False) & " " & _sessao.TraduzPalavra("corretamente", False, False), MsgBoxStyle.Exclamation)
                txtTEXTO.Focus()
        End Select
    End Sub

    Private Sub btnFECHAR_Click(ByVal sender As Object, ByVal e As RoutedEventArgs) Handles btnFECHAR.Click
        Me.Close()
    End Sub

End Class
