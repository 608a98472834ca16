' An About window that sets itself up at load. Ajusta_Tela calls the session's screen translation,
' formats the version label and fills the support contact labels through RecebeDados. If a
' "jcm.sob" file sits in the application folder, that image becomes the whole background: every
' default label and the logo are hidden and the form is shrunk. A "jcm.lgt" file, if present,
' replaces the logo image. The link labels hand their text to the shell.
Imports System.IO
Public Class frmSOBRE

    '-----------------------------------------------------------------------------------
    Private Sub frmSOBRE_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Ajusta_Tela must run first, so lblVERSAO already holds the formatted version when it is
        ' appended to the title below.
        Call Ajusta_Tela()

        Dim CaminhoSOBnaAplicacao As String = DLLSessao.CaminhoApp + "jcm.sob"
        If File.Exists(CaminhoSOBnaAplicacao) Then
            ' The form shows an in-memory copy, so the image file is released right after loading.
            Using imagemArquivo As System.Drawing.Image = System.Drawing.Image.FromFile(CaminhoSOBnaAplicacao)
                Me.BackgroundImage = New System.Drawing.Bitmap(imagemArquivo)
            End Using

            ' The custom background image carries the content, so the default labels and the logo
            ' are hidden rather than drawn over it.
            lblSEU_CANAL.Visible = False
            lblSUPORTE_NOME.Visible = False
            lblSUPORTE_EMAIL.Visible = False
            lblSUPORTE_ENDERECO.Visible = False
            lblSUPORTE_ENDERECO2.Visible = False
            lblSUPORTE_TELEFONE.Visible = False
            lblDESENVOLVIDO_POR.Visible = False
            lblGALNELIA.Visible = False
            lblLINK_SITE.Visible = False
            Label7.Visible = False
            Label57.Visible = False
            imgLOGO.Visible = False
            lblVERSAO.Visible = False
            Me.ApplicationTitle.Visible = False

            ' lblVERSAO is hidden but its text is still read here, e.g. the title becomes "Sobre
            ' Versão: 3.4.120".
            Me.Text = Me.Text + " " + lblVERSAO.Text

            Me.Size = New System.Drawing.Size(530, 275)
        End If

        Dim CaminhoLGTNaAplicacao As String = DLLSessao.CaminhoApp + "jcm.lgt"
        If File.Exists(CaminhoLGTNaAplicacao) Then
            imgLOGO.Image = System.Drawing.Image.FromFile(CaminhoLGTNaAplicacao)
        ElseIf DLLSessao.Idioma <> 0 Then
            imgLOGO.Image = Galnelia.Comum.modPUBLICO.BuscarCuboSistemaTraduzido(DLLSessao)
        End If
    End Sub

    '-----------------------------------------------------------------------------------
    Private Sub Ajusta_Tela()
        'Traduz a tela
        DLLSessao.TraduzTela(Me)

        If Galnelia.Comum.modPUBLICO.ESPECIAL_MODO_BILHETERIA Then
            Me.ApplicationTitle.Text = DLLSessao.TraduzPalavra("Controle de Bilheteria")
            Me.Label57.Visible = False
        End If

        ' Drops the first character of the designer text. An empty text would throw here, so both
        ' labels need at least one character.
        lblGALNELIA.Text = lblGALNELIA.Text.Substring(1)
        lblLINK_SITE.Text = lblLINK_SITE.Text.Substring(1)

        With My.Application.Info.Version
            lblVERSAO.Text = String.Format(DLLSessao.TraduzPalavra("Versão") + ": {0}.{1}.{2}", .Major, .Minor, .Build)
        End With

        RecebeDados()
    End Sub

    Private Sub RecebeDados()
        Dim servicosOnline As New Galnelia.Comum.ServicosOnline(DLLSessao)
        Dim SuporteNome, SuporteEMail, SuporteEndereco, SuporteEndereco2, SuporteTelefone As String

        ' These defaults mean the labels end up empty when the lookup below is skipped.
        SuporteNome = ""
        SuporteEMail = ""
        SuporteEndereco = ""
        SuporteEndereco2 = ""
        SuporteTelefone = ""

        Dim empresa As Galnelia.Estacionamento.Empresas = New Galnelia.Estacionamento.Empresas(DLLSessao, False, False)
        Dim Dados As Galnelia.Estacionamento.Empresas.stuEMPRESA = New Galnelia.Estacionamento.Empresas.stuEMPRESA
        ' Company 1 is looked up. Support data is requested only when it is found and has a
        ' non-empty CNPJ.
        If empresa.LocalizarEmpresa(1, Dados) Then
            If Not String.IsNullOrEmpty(Dados.CNPJ) Then
                servicosOnline.RetornaDadosSuporteTecnicoRevenda(Dados.CNPJ, SuporteNome, SuporteEMail,
                                                                     SuporteEndereco, SuporteEndereco2, SuporteTelefone)
            End If
        End If

        lblSUPORTE_NOME.Text = SuporteNome
        lblSUPORTE_EMAIL.Text = SuporteEMail
        lblSUPORTE_ENDERECO.Text = SuporteEndereco
        lblSUPORTE_ENDERECO2.Text = SuporteEndereco2
        lblSUPORTE_TELEFONE.Text = SuporteTelefone
    End Sub


    '-----------------------------------------------------------------------------------
    Private Sub lblLINK_SITE_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lblLINK_SITE.LinkClicked
        ' The label text is passed to the shell, which opens it with the associated handler.
        System.Diagnostics.Process.Start(lblLINK_SITE.Text)
    End Sub

    '-----------------------------------------------------------------------------------
    Private Sub lblSUPORTE_EMAIL_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles lblSUPORTE_EMAIL.LinkClicked
        ' Text containing "@" is treated as an address and opened as a mailto link. Anything else
        ' goes to the shell as it stands.
        If lblSUPORTE_EMAIL.Text.Contains("@") Then
            System.Diagnostics.Process.Start("mailto:" + lblSUPORTE_EMAIL.Text)
        Else
            System.Diagnostics.Process.Start(lblSUPORTE_EMAIL.Text)
        End If
    End Sub
End Class
