Imports Galnelia.Comum

Public Class frmMENSAGENS_USUARIOS_DETALHES

    Private xID_MENSAGEM As Integer

    ''' <summary>
    ''' Shows one message; only its recipient is offered a reply. A message not found leaves the
    ''' fields empty and no reply.
    ''' </summary>
    Public Sub InformaID(ByVal ID As Integer)
        Dim dados As New UsuariosMensagens.stUsuarioMensagem

        btnRESPONDER.Visible = False
        If Not New UsuariosMensagens(DLLSessao).LocalizarMensagem(ID, dados) Then Exit Sub

        Dim usuarios As New Usuarios(DLLSessao)
        xID_MENSAGEM = ID
        txtREMETENTE.Text = usuarios.RetornaNome(dados.RemetenteID)
        txtDESTINATARIO.Text = usuarios.RetornaNome(dados.DestinoID)
        txtDATA.Text = dados.Data.ToString("dd/MM/yyyy HH:mm")
        txtASSUNTO.Text = dados.Assunto
        txtTEXTO.Text = dados.Texto
        btnRESPONDER.Visible = dados.DestinoID = DLLSessao.DadosUsuario.ID
    End Sub

    Private Sub frmMENSAGENS_USUARIOS_DETALHES_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        DLLSessao.TraduzTela(Me, ToolTipMensagens_Detalhes)
        Label2.Left = Label1.Left + Label1.Width + 8
    End Sub

    Private Sub btnRESPONDER_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRESPONDER.Click
        ' The details close first, so only the reply stays on screen.
        Me.Close()

        Dim frm As New frmMENSAGENS_USUARIOS_DADOS
        frm.InformaID(xID_MENSAGEM)
        Abre_Form(frm)
    End Sub

    Private Sub btnFECHAR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFECHAR.Click
        Me.Close()
    End Sub

    Private Sub btnHELP_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnHELP.Click
        DLLSessao.AbrirAjudaEspecifica("mensagens.html")
    End Sub

End Class
