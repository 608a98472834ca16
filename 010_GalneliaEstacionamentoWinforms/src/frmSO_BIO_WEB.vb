Imports Galnelia.Comum

Public Class frmSO_BIO_WEB

    ''' <summary>
    ''' The BioWeb settings: the client code (CodigoClienteBioWeb, which turns the BioWeb face
    ''' capture on), automatic face enrolment of new people, and the face server's address and
    ''' credentials.
    ''' </summary>
    Private Sub frmSO_BIO_WEB_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Me.Location = New Point(10, 10)

        DLLSessao.TraduzTela(Me)
        lblSTATUS.Left = lblTITULO.Right + 6
        lblADMIN.Visible = Not DLLSessao.DadosUsuario.Administrador
        SecPANEL1.Enabled = DLLSessao.DadosUsuario.Administrador
        btnOK.Enabled = DLLSessao.DadosUsuario.Administrador

        txtCODIGO.Text = DLLSessao.LerConfig("CodigoClienteBioWeb")
        txtSERVIDOR.Text = DLLSessao.LerConfig("BioWebUrlServidor")
        txtUSUARIO.Text = DLLSessao.LerConfig("BioWebUsuario")
        txtSENHA.Text = DLLSessao.LerConfig("BioWebSenha")
        chkCADASTRAR_AUTO.Checked = DLLSessao.LerConfig("CadastrarFacesAutomaticamenteBioWeb").ToUpper = "TRUE"

    End Sub

    Private Sub btnOK_Click(sender As Object, e As EventArgs) Handles btnOK.Click

        Dim servidor As String = txtSERVIDOR.Text.Trim
        If txtCODIGO.Text.Trim <> "" AndAlso servidor = "" Then
            MsgBox(DLLSessao.TraduzPalavra("Preencha o campo") & " " & DLLSessao.TraduzPalavra("Endereço do servidor"), MsgBoxStyle.Exclamation)
            txtSERVIDOR.Focus()
            Exit Sub
        End If
        ' The face server's paths are appended to this address, so it ends with "/".
        If servidor <> "" AndAlso Not servidor.EndsWith("/") Then servidor &= "/"

        DLLSessao.SalvarConfig("CodigoClienteBioWeb", txtCODIGO.Text.Trim)
        DLLSessao.SalvarConfig("BioWebUrlServidor", servidor)
        DLLSessao.SalvarConfig("BioWebUsuario", txtUSUARIO.Text.Trim)
        DLLSessao.SalvarConfig("BioWebSenha", txtSENHA.Text)
        DLLSessao.SalvarConfig("CadastrarFacesAutomaticamenteBioWeb", chkCADASTRAR_AUTO.Checked.ToString())
        Close()

    End Sub

    Private Sub btnCANCELAR_Click(sender As Object, e As EventArgs) Handles btnCANCELAR.Click
        Close()
    End Sub

End Class
