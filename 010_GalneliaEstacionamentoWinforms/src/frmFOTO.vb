' Captures a still photo from a webcam into a picture box. A one-shot timer starts the live
' preview after the form opens. The action button's translated caption is the only record of
' whether the camera is live, and the other handlers read it too. The device number and resolution
' are read from a LocalMachine registry key into text boxes, which size the form and configure the
' webcam. An administrator-only panel checks, saves and reapplies them, and BioWeb mode requires
' at least 800x600.
Imports Microsoft.Win32
Imports Galnelia.Comum

Public Class frmFOTO
    Private webcam As clsWEBCAM = New clsWEBCAM()
    ''' <summary>
    ''' Enabled with a 10 ms interval, so the camera starts just after the form is shown; the Tick
    ''' handler disables it, so it fires once.
    ''' </summary>
    Private WithEvents tmrINICIA_CAMERA As New Timer With {.Enabled = True, .Interval = 10}
    Private m_ehBioWeb As Boolean

    Public Sub New(Optional ByVal ehBioWeb As Boolean = False)
        InitializeComponent()
        m_ehBioWeb = ehBioWeb

        ' These 800x600 defaults are set before Load, so registry values read in RecebeConfigs can
        ' still replace them.
        If m_ehBioWeb Then
            webcam.CameraLargura = 800
            webcam.CameraAltura = 600

            txtLARGURA.Text = "800"
            txtALTURA.Text = "600"
        End If
    End Sub

    Private Sub cmdACAO_Click(sender As System.Object, e As System.EventArgs) Handles cmdACAO.Click
        ' A "Filmar" caption means the camera is off, so it is started; otherwise the current
        ' frame is copied, the camera closed and the frame kept as the photo.
        If cmdACAO.Text = DLLSessao.TraduzPalavra("Filmar", False, False) Then
            IniciarWebCam()
            cmdACAO.Text = DLLSessao.TraduzPalavra("Pausar", False, False)
        Else
            Dim bmp As Bitmap = webcam.copyFrame()
            webcam.closeCam()
            picFOTO.Image = bmp
            cmdACAO.Text = DLLSessao.TraduzPalavra("Filmar", False, False)
        End If
    End Sub

    Private Sub frmFOTO_FormClosed(sender As Object, e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        ' The camera is closed only when the caption shows it is live.
        If cmdACAO.Text = DLLSessao.TraduzPalavra("Pausar", False, False) Then webcam.closeCam()
        webcam = Nothing
    End Sub

    Private Sub frmFOTO_Load(sender As Object, e As System.EventArgs) Handles MyBase.Load
        cmdCONFIGURAR.Visible = DLLSessao.DadosUsuario.Administrador
        RecebeConfigs()
        DLLSessao.TraduzTela(Me)
    End Sub

    Private Sub RecebeConfigs()
        Dim dispositivoId As String = ""
        Dim altura As String = ""
        Dim largura As String = ""
        Try
            ' A missing key or value makes GetValue return Nothing, so ToString throws. The empty
            ' Catch then leaves every text box unchanged, even values already read.
            Using r As RegistryKey = My.Computer.Registry.LocalMachine.OpenSubKey("SOFTWARE\GalneliaAcessoNet")
            dispositivoId = r.GetValue("WebCamDeviceID").ToString
            altura = r.GetValue("WebCamAltura").ToString
            largura = r.GetValue("WebCamLargura").ToString
            End Using
            If dispositivoId.Length <> 0 Then
                txtN_DISPOSITIVO.Text = dispositivoId
            End If
            If altura.Length <> 0 Then
                txtALTURA.Text = altura
            End If
            If largura.Length <> 0 Then
                txtLARGURA.Text = largura
            End If
        Catch ex As Exception

        End Try

        Try
            ' The form is the camera size plus 116 tall and 37 wide, e.g. 800x600 gives 837x716.
            ' Non-numeric text throws here and skips the remaining webcam settings.
            Me.Height = CInt(txtALTURA.Text) + 116
            Me.Width = CInt(txtLARGURA.Text) + 37
            Me.CenterToScreen()
            webcam.CameraAltura = CInt(txtALTURA.Text)
            webcam.CameraLargura = CInt(txtLARGURA.Text)
            webcam.CameraID = CShort(txtN_DISPOSITIVO.Text)
        Catch ex As Exception

        End Try

    End Sub

    Private Sub cmdCONCLUIR_Click(sender As System.Object, e As System.EventArgs) Handles cmdCONCLUIR.Click
        ' If live, the current frame is frozen first, so picFOTO holds a photo when the dialog
        ' returns OK.
        If cmdACAO.Text = DLLSessao.TraduzPalavra("Pausar", False, False) Then cmdACAO_Click(Nothing, Nothing)
        Me.DialogResult = DialogResult.OK
        Me.Close()
    End Sub

    Private Sub btnCONFIG_FECHAR_Click(sender As System.Object, e As System.EventArgs) Handles btnCONFIG_FECHAR.Click
        pnlCONFIG.Visible = False
    End Sub

    Private Sub cmdCONFIGURAR_Click(sender As System.Object, e As System.EventArgs) Handles cmdCONFIGURAR.Click
        CentralizaObjeto(pnlCONFIG, Me)
        pnlCONFIG.Visible = True
        txtN_DISPOSITIVO.Focus()
    End Sub

    Private Sub btnCONFIG_OK_Click(sender As System.Object, e As System.EventArgs) Handles btnCONFIG_OK.Click
        If Not IsNumeric(txtN_DISPOSITIVO.Text) Then
            MsgBox(DLLSessao.TraduzPalavra("Preencha corremente o Nº do Dispositivo", False, False), MsgBoxStyle.Exclamation)
            txtN_DISPOSITIVO.Focus()
            Exit Sub
        ElseIf Not IsNumeric(txtALTURA.Text) Then
            MsgBox(DLLSessao.TraduzPalavra("Preencha corremente a altura", False, False), MsgBoxStyle.Exclamation)
            txtALTURA.Focus()
            Exit Sub
        ElseIf Not IsNumeric(txtLARGURA.Text) Then
            MsgBox(DLLSessao.TraduzPalavra("Preencha corremente a largura", False, False), MsgBoxStyle.Exclamation)
            txtLARGURA.Focus()
            Exit Sub
        ElseIf m_ehBioWeb AndAlso (CInt(txtLARGURA.Text) < 800 OrElse CInt(txtALTURA.Text) < 600) Then
            MsgBox(DLLSessao.TraduzPalavra("Resolução mínima para inclusão no BioWeb é 800x600", False, False), MsgBoxStyle.Exclamation)
            txtLARGURA.Text = "800"
            txtALTURA.Text = "600"
            Exit Sub
        Else
            ' The running camera is closed and its object dropped before a new one is built with
            ' the new size.
            webcam.closeCam()
            Application.DoEvents()
            webcam = Nothing
            Application.DoEvents()
            GC.Collect()

            Try
                ' Creates the key under SOFTWARE if absent, then reopens it writable. On failure
                ' only a message is shown, and the camera still restarts with the typed values.
                Dim r As RegistryKey = Microsoft.Win32.Registry.LocalMachine.OpenSubKey("SOFTWARE", True)
                r.CreateSubKey("GalneliaAcessoNet")
                r.Close()
                r = Microsoft.Win32.Registry.LocalMachine.OpenSubKey("SOFTWARE\GalneliaAcessoNet", True)
                r.SetValue("WebCamDeviceID", txtN_DISPOSITIVO.Text)
                r.SetValue("WebCamAltura", txtALTURA.Text)
                r.SetValue("WebCamLargura", txtLARGURA.Text)
                r.Close()
            Catch ex As Exception
                MsgBox(DLLSessao.TraduzPalavra("Houve um erro ao gravar informações no Registro do Windows", False, False), MsgBoxStyle.Critical)
            End Try

            webcam = New clsWEBCAM() With {.CameraLargura = CInt(txtLARGURA.Text), .CameraAltura = CInt(txtALTURA.Text)}
            ' The new webcam gets CameraID only through this reload from the registry. The caption
            ' is set to "Pausar" first, so IniciarWebCam can reset it on failure.
            RecebeConfigs()
            cmdACAO.Text = DLLSessao.TraduzPalavra("Pausar", False, False)
            IniciarWebCam()
            pnlCONFIG.Visible = False
        End If
    End Sub

    Private Sub lnkCONFIG_LinkClicked(sender As System.Object, e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkCONFIG.LinkClicked
        webcam.AbrirConfiguracoes()
    End Sub

    Private Sub tmrINICIA_CAMERA_Tick(sender As Object, e As EventArgs) Handles tmrINICIA_CAMERA.Tick
        tmrINICIA_CAMERA.Enabled = False
        IniciarWebCam()
    End Sub

    Private Sub IniciarWebCam()
        ' The preview is drawn into picFOTO through its window handle.
        webcam.initCam(Me.picFOTO.Handle.ToInt32())

        ' Non-short-circuit And calls RedimencionarWebCam in every mode. Only in BioWeb mode does
        ' a failed resize close the camera and restore the "Filmar" caption.
        If Not webcam.RedimencionarWebCam() And m_ehBioWeb Then
            webcam.closeCam()
            MsgBox(DLLSessao.TraduzPalavra("Resolução para cadastro não suportada pelo dispositivo", False, False), MsgBoxStyle.Exclamation)
            cmdACAO.Text = DLLSessao.TraduzPalavra("Filmar", False, False)
            Exit Sub
        End If

    End Sub

End Class
