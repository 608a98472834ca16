Imports System.IO
Imports System.Net
Imports Galnelia.Comum

''' <summary>
''' Shows a camera of the camera registry (an image read over HTTP from its address and port) and,
''' when CapturarFoto is set, puts the shown image into ControleFoto; also shows a person's photo
''' enlarged (AbreFotoPessoa).
''' </summary>
Public Class frmDVR_CAPTURAR

    Private WithEvents tmrATUALIZA As New Timer With {.Interval = 1000}
    Private m_endereco As String = ""

    ''' <summary>True: the Capturar button puts the image into ControleFoto and answers OK.</summary>
    Public Property CapturarFoto As Boolean
    Public Property ControleFoto As PictureBox

    ''' <summary>
    ''' Opens the camera: TelaCheia maximizes the window, AoVivo refreshes the image every second,
    ''' SemBordas shows the image without the window frame.
    ''' </summary>
    Public Sub AbrirCamera(ByVal CameraID As Integer, Optional ByVal TelaCheia As Boolean = False, Optional ByVal AoVivo As Boolean = False, Optional ByVal SemBordas As Boolean = False)

        Dim dados As New Cameras.stuCAMERA
        If Not New Cameras(DLLSessao).LocalizarCamera(CameraID, dados) Then
            lblMENSAGEM.Text = DLLSessao.TraduzPalavra("Registro não encontrado")
            Exit Sub
        End If

        Me.Text = DLLSessao.TraduzPalavra("Câmera") & " - " & dados.Descricao
        m_endereco = "http://" & dados.IP.Trim & If(dados.Porta > 0, ":" & dados.Porta.ToString, "") & "/"
        If TelaCheia Then Me.WindowState = FormWindowState.Maximized
        If SemBordas Then Me.FormBorderStyle = FormBorderStyle.None

        btnCAPTURAR.Visible = CapturarFoto
        AtualizaImagem()
        tmrATUALIZA.Enabled = AoVivo

    End Sub

    Private Sub AtualizaImagem()
        Try
            Using cliente As New WebClient, dados As New MemoryStream(cliente.DownloadData(m_endereco))
                Dim anterior As Image = picIMAGEM.Image
                picIMAGEM.Image = New Bitmap(Image.FromStream(dados))
                If anterior IsNot Nothing Then anterior.Dispose()
            End Using
            lblMENSAGEM.Text = ""
        Catch ex As Exception When TypeOf ex Is WebException OrElse TypeOf ex Is ArgumentException OrElse TypeOf ex Is UriFormatException
            lblMENSAGEM.Text = DLLSessao.TraduzPalavra("Não foi possível obter a imagem da câmera")
        End Try
    End Sub

    Private Sub tmrATUALIZA_Tick(sender As Object, e As EventArgs) Handles tmrATUALIZA.Tick
        tmrATUALIZA.Enabled = False
        AtualizaImagem()
        tmrATUALIZA.Enabled = Not IsDisposed
    End Sub

    ''' <summary>Shows the person's photo enlarged.</summary>
    Public Sub AbreFotoPessoa(ByVal Foto As Image)
        Me.Text = DLLSessao.TraduzPalavra("Foto")
        picIMAGEM.Image = Foto
        btnCAPTURAR.Visible = False
        Me.Show()
    End Sub

    Private Sub frmDVR_CAPTURAR_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim titulo As String = Me.Text
        Dim mensagem As String = lblMENSAGEM.Text
        DLLSessao.TraduzTela(Me)
        Me.Text = titulo
        lblMENSAGEM.Text = mensagem
    End Sub

    Private Sub btnCAPTURAR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCAPTURAR.Click
        If picIMAGEM.Image Is Nothing OrElse ControleFoto Is Nothing Then
            Beep()
            Exit Sub
        End If
        ControleFoto.Image = New Bitmap(picIMAGEM.Image)
        Me.DialogResult = DialogResult.OK
    End Sub

    Private Sub btnFECHAR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFECHAR.Click
        Me.Close()
    End Sub

    Private Sub frmDVR_CAPTURAR_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        tmrATUALIZA.Enabled = False
        tmrATUALIZA.Dispose()
    End Sub

End Class
