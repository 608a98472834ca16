' Shows a notice window in one of two modes: free popup text, or a specific message looked up by
' id together with the related person's name. Either Exibir method should be called once after
' construction, since each one appends a translated suffix to the window title.
Imports Galnelia.Comum
Imports Galnelia.Estacionamento

Public Class winAVISO_ACESSO

    ''' <summary>
    ''' Translates the window's captions once the designer has built the controls, so the
    ''' translation has to run after InitializeComponent.
    ''' </summary>
    Sub New()

        ' This call is required by the designer.
        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.

        SessaoSistema.TraduzTela(Me)
    End Sub

    Public Sub ExibirMensagemPopup(ByVal mensagem As String)
        Dim Titulo As String = SessaoSistema.TraduzPalavra("Aviso", False, False)
        ' Appending means a second call on the same window gives a title ending in " - Aviso -
        ' Aviso".
        Me.Title &= " - " & Titulo
        lblTitulo.Content = Titulo
        ' A plain popup has no associated person, so the label is blanked.
        lblPessoa.Content = String.Empty

        txtAviso.Text = mensagem
    End Sub

    Public Sub ExibirMensagemEspecifica(ByVal mensagemId As Integer)
        Dim MsgEspecificas As New MensagensEspecificas(SessaoSistema)
        Dim Msg As New MensagensEspecificas.stuMensagemEspecifica
        Dim Titulo As String = SessaoSistema.TraduzPalavra("Mensagem Específica", False, False)
        Me.Title &= " - " & Titulo
        lblTitulo.Content = Titulo & " | "

        ' When the lookup fails, the person label and the text box keep their previous content,
        ' and the title label still ends with " | ".
        If (MsgEspecificas.LocalizarMensagem(mensagemId, Msg)) Then
            Dim Pessoas As New Pessoas(SessaoSistema)
            lblPessoa.Content = Pessoas.RetornaNome(Msg.PessoaID)

            txtAviso.Text = Msg.MensagemPopup
        End If
    End Sub

    Private Sub lnkFechar_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Input.MouseButtonEventArgs) Handles lnkFechar.MouseDown
        Me.Close()
    End Sub
End Class
