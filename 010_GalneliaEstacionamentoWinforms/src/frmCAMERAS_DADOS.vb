' Edits one camera record. Carrega_dados fills the fields from a stored camera, and EnviaDados
' builds a stuCAMERA from them and either inserts it (when xID_CAMERA is 0) or updates it, showing
' a message for each failing result. Concluir, the connection test and the brand settings link all
' call EnviaDados first, so the forms they open get the ID of a stored camera. The brand combo
' holds TipoFabricante values as bytes: the first brand uses the inline IP/port panel, and every
' other brand opens its own settings form. restri_alt makes EnviaDados skip saving and report
' success.
Imports Galnelia.Comum.Cameras
Imports Galnelia.Comum
Imports Galnelia.Comum.RestricoesCadastros

Public Class frmCAMERAS_DADOS

    ''' <summary>
    ''' Set by Carrega_dados when the user has a change restriction on camera records. EnviaDados
    ''' then returns True without saving, so the test and settings links still open their forms
    ''' while Concluir is disabled.
    ''' </summary>
    Dim restri_alt As Boolean

    ''' <summary>
    ''' ID of the camera being edited. 0 means a new camera, so EnviaDados inserts instead of
    ''' updating. After a successful save it holds the stored record's ID, so a second save from the
    ''' same form updates that record instead of inserting again.
    ''' </summary>
    Public xID_CAMERA As Integer

    ''' <summary>
    ''' Meant for an existing camera ID. If LocalizarCamera finds nothing, the fields stay as they
    ''' are and xID_CAMERA keeps its old value, so a later save still inserts when that value was 0.
    ''' </summary>
    Public Sub Carrega_dados(ByVal xID As Integer)

        Dim xCameras As Cameras
        Dim xCameradados As stuCAMERA


        Cursor.Current = Cursors.WaitCursor

        xCameras = New Cameras(DLLSessao)

        xCameradados = New stuCAMERA
        If Not xCameras.LocalizarCamera(xID, xCameradados) Then
            Cursor.Current = Cursors.Default
            Return
        End If

        xID_CAMERA = xID

        txtDESCRICAO.Text = xCameradados.Descricao
        txtNUMERO.Text = xCameradados.Numero.ToString

        ' The combo's ValueMember is the byte id column, so the brand is looked up by its byte
        ' value written as text.
        Procura_Item_Combo(cboFABRICANTE, CType(xCameradados.Fabricante, Byte).ToString)
        ' IP and port are filled only for the brand whose connection is edited on the inline
        ' panel, which is the same case in which EnviaDados reads them back.
        If xCameradados.Fabricante = TipoFabricante.Galnelia Then
            txtIP.Text = xCameradados.IP
            txtPORTA.Text = xCameradados.Porta.ToString
        End If

        lblSTATUS.Text = DLLSessao.TraduzPalavra("Editar")
        txtDESCRICAO.Focus()

        Dim xRestricao As New RestricoesCadastros(DLLSessao)
        With xRestricao
            ' The check runs after the fields are filled, so a restricted user still sees the data
            ' but cannot press Concluir.
            If .VerificaRestricaoCadastro(DLLSessao.DadosUsuario.ID, TiposTelasCadastro.CadastroCameras,
                                          TiposAcao.Alterar) Then


                btnCONCLUIR.Enabled = False
                restri_alt = True
            End If
        End With

        Cursor.Current = Cursors.Default
    End Sub
    Private Sub frmCAMERAS_DADOS_FormClosed(sender As System.Object, e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        System.GC.Collect()
    End Sub
    Private Sub frmCAMERAS_DADOS_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        ' Translation runs first, then layout, then the brand list, so the translated title is
        ' what Ajusta_Tela appends to.
        DLLSessao.TraduzTela(Me, ToolTip1)

        Ajusta_Tela()
        EncheCombos()

    End Sub
    ''' <summary>
    ''' Builds an in-memory table with one row per brand: a byte id and a display text.
    ''' SelectedValue returns the id column, which EnviaDados and the settings link cast back to
    ''' TipoFabricante. The order in which rows are added sets the order of the combo.
    ''' </summary>
    Private Sub EncheCombos()

        Dim lista As New DataTable
        Dim RecSis As RegistroSistema

        RecSis = New RegistroSistema(DLLSessao)

        lista.Columns.Add("id", GetType(Byte))
        lista.Columns.Add("descricao", GetType(String))

        lista.Rows.Add(CByte(Cameras.TipoFabricante.Galnelia), "Galnelia - Galnelia DVR")
        lista.Rows.Add(CByte(Cameras.TipoFabricante.Seventh), "Seventh - D Guard Center")
        lista.Rows.Add(CByte(Cameras.TipoFabricante.Digifort), "Digifort - Digifort Enterprise")
        lista.Rows.Add(CByte(Cameras.TipoFabricante.Alphadigi), "Alphadigi - DVR Standalone / " + DLLSessao.TraduzPalavra("Câmera IP"))
        lista.Rows.Add(CByte(Cameras.TipoFabricante.Axis), "Axis - " + DLLSessao.TraduzPalavra("Câmera IP"))
        lista.Rows.Add(CByte(Cameras.TipoFabricante.DKSeg), "DK Seg - DVR Standalone")
        lista.Rows.Add(CByte(Cameras.TipoFabricante.Dahua), "Dahua - " + DLLSessao.TraduzPalavra("Câmera IP"))
        lista.Rows.Add(CByte(Cameras.TipoFabricante.Intelbras_VIP_S3020), "Intelbras VIP S3020 - " + DLLSessao.TraduzPalavra("Câmera IP"))
        lista.Rows.Add(CByte(Cameras.TipoFabricante.Intelbras_VIP_S3020_G2), "Intelbras VIP S3020-G2 - " + DLLSessao.TraduzPalavra("Câmera IP"))

        ' The RTSP entry is added only when TestarControleRecursos returns True for this key.
        If RecSis.TestarControleRecursos("2018/04") Then
            lista.Rows.Add(CByte(Cameras.TipoFabricante.Protocolo_RTSP), DLLSessao.TraduzPalavra("Protocolo RTSP"))
        End If

        cboFABRICANTE.DataSource = lista
        cboFABRICANTE.DisplayMember = "descricao"
        cboFABRICANTE.ValueMember = "id"
        ' Galnelia is the preselected entry, so new cameras default to it.
        cboFABRICANTE.SelectedIndex = 0

    End Sub
    Public Sub Ajusta_Tela()

        Me.Top = 30
        Me.Left = 110

        ' Appends the translated word to the existing title, so each call adds it again. Load
        ' calls it once.
        Me.Text = Me.Text &
                  " " + DLLSessao.TraduzPalavra("Câmeras")

        ' Without DVR integration the brand controls are hidden, but EnviaDados still reads the
        ' combo. A camera saved this way gets the first entry, Galnelia.
        If String.IsNullOrEmpty(DLLSessao.LerConfig("IntegracaoDRV_Sistema")) Then
            lblFABRICANTE.Visible = False
            cboFABRICANTE.Visible = False
            lnkSERVIDOR_DVR.Visible = False
        End If

        ' Centers the inline IP/port panel on the form, so it sits in the middle whenever it is
        ' made visible.
        CentralizaObjeto(pnlSERVIDOR_DVR, Me)

    End Sub

#Region "Botao Concluir"

    Private Sub btnCANCELAR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCANCELAR.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' The camera list is refreshed and the form closed only on a successful save. On failure,
    ''' EnviaDados has already shown its message and the form stays open for correction.
    ''' </summary>
    Private Sub btnCONCLUIR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCONCLUIR.Click

        Dim ok As Boolean

        ok = EnviaDados()

        If ok Then
            ' Refreshes the grid through the default instance of frmCAMERAS.
            frmCAMERAS.Atualiza_Grade()

            Me.Close()
        End If

    End Sub

#End Region

#Region "Funcoes"

    Private Sub lnkTESTAR_CONN_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles lnkTESTAR_CONN.LinkClicked

        Dim ok As Boolean

        ' Saves first because the capture form opens the camera by xID_CAMERA, and a new camera
        ' only gets an ID from the save.
        ok = EnviaDados()

        If ok Then
            Using form As New frmDVR_CAPTURAR()
                form.AbrirCamera(xID_CAMERA, False, False, False)
                form.ShowDialog()
            End Using
        End If

    End Sub

    ''' <summary>
    ''' Returns True only when the record was saved or restri_alt is set. Each handled failure shows
    ''' a message and returns False, moving focus to the field at fault where there is one. Any
    ''' result not listed in the Select Case ends in False with no message.
    ''' </summary>
    Private Function EnviaDados() As Boolean

        Dim xCameras As Cameras
        Dim xCameradados As stuCAMERA
        Dim resultado As ResultadoGravacaoCamera

        If restri_alt = True Then Return True

        ' The update password is checked before any data is built. If it fails, this method
        ' returns False without showing a message of its own.
        If Not Testa_Senha(Usuarios.TipoSenha.Atualizacao) Then Return False

        xCameras = New Cameras(DLLSessao)
        xCameradados = New stuCAMERA

        xCameradados.Descricao = txtDESCRICAO.Text
        ' Text that does not parse leaves Numero at 0, because TryParse writes 0 on failure. For
        ' example, "12a" is saved as 0.
        Integer.TryParse(txtNUMERO.Text, xCameradados.Numero)
        xCameradados.Fabricante = CType(CByte(cboFABRICANTE.SelectedValue), TipoFabricante)
        ' IP and port are only read for Galnelia. Other brands keep them as New stuCAMERA leaves
        ' them, and their connection data is edited in their own settings forms.
        If xCameradados.Fabricante = TipoFabricante.Galnelia Then
            xCameradados.IP = txtIP.Text
            Integer.TryParse(txtPORTA.Text, xCameradados.Porta)
        End If
        ' A zero ID means the form was not loaded from a stored camera, or the earlier load found
        ' nothing.
        If xID_CAMERA = 0 Then
            resultado = xCameras.IncluirCamera(xCameradados)
        Else
            resultado = xCameras.AlterarCamera(xID_CAMERA, xCameradados)
        End If

        Select Case resultado
            Case ResultadoGravacaoCamera.DescricaoDuplicada
                MessageBox.Show(DLLSessao.TraduzPalavra("Já existe uma câmera cadastrada com esta descrição"), DLLSessao.TituloAplicacao, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                txtDESCRICAO.Focus()

                Return False

            Case ResultadoGravacaoCamera.DescricaoInvalida
                MessageBox.Show(DLLSessao.TraduzPalavra("Preencha o campo descrição"), DLLSessao.TituloAplicacao, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                txtDESCRICAO.Focus()

                Return False

            Case ResultadoGravacaoCamera.DescricaoComCaracteresInvalidos
                MessageBox.Show(DLLSessao.TraduzPalavra("O campo") + " '" +
                                DLLSessao.TraduzPalavra("Descrição") +
                                "' " +
                                DLLSessao.TraduzPalavra("contém caracteres inválidos") + vbCr +
                                MsgCaracteresInvalidos(),
                                DLLSessao.TituloAplicacao, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                txtDESCRICAO.Focus()

                Return False

            Case ResultadoGravacaoCamera.RegistroNaoEncontrado
                MessageBox.Show(DLLSessao.TraduzPalavra("Registro não Encontrado"), DLLSessao.TituloAplicacao, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Return False

            Case ResultadoGravacaoCamera.UsuarioLogadoInvalido
                MessageBox.Show(DLLSessao.TraduzPalavra("Usuário não Encontrado"), DLLSessao.TituloAplicacao, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Return False
            Case ResultadoGravacaoCamera.IpComCaracteresInvalidos
                MessageBox.Show(DLLSessao.TraduzPalavra("O campo") + " '" +
                                DLLSessao.TraduzPalavra("IP") + " / " +
                                DLLSessao.TraduzPalavra("Nome") + " " + DLLSessao.TraduzPalavra("na rede") +
                                "' " +
                                DLLSessao.TraduzPalavra("contém caracteres inválidos"),
                                DLLSessao.TituloAplicacao, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                ' IP errors make the inline panel visible so that the IP field can take focus.
                pnlSERVIDOR_DVR.Visible = True
                txtIP.Focus()
                Return False

            Case ResultadoGravacaoCamera.GravadoComSucesso
                ' The ID is looked up again by description, which the save keeps unique because
                ' duplicates come back as DescricaoDuplicada. After an insert, later actions on
                ' this form therefore use the new ID.
                xID_CAMERA = xCameras.RetornaID(xCameradados.Descricao)

                Return True
        End Select

        Return False

    End Function

#End Region

#Region "Configuracao DVR"

    Private Sub btnDVR_FECHAR_Click(sender As System.Object, e As System.EventArgs) Handles btnDVR_FECHAR.Click
        ' Only hides the panel. The IP and port already typed stay in their fields until the next
        ' save.
        pnlSERVIDOR_DVR.Visible = False
    End Sub

    Private Sub lnkSERVIDOR_DVR_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles lnkSERVIDOR_DVR.LinkClicked

        Dim ok As Boolean

        ' Saves before opening any settings form, because each form receives xID_CAMERA and a new
        ' camera has no ID until it is saved.
        ok = EnviaDados()
        If ok Then
            ' Branches on the combo's current value, the same value EnviaDados has just stored.
            ' Each brand's form is disposed when its dialog closes.
            Select Case CType(CByte(cboFABRICANTE.SelectedValue), TipoFabricante)
                Case TipoFabricante.Galnelia
                    ' BringToFront keeps the panel above the controls it overlaps.
                    pnlSERVIDOR_DVR.BringToFront()
                    pnlSERVIDOR_DVR.Visible = True
                Case TipoFabricante.Seventh
                    Using form As New frmCONFIG_SEVENTH
                        form.InformaCamera(xID_CAMERA)
                        form.ShowDialog()
                    End Using

                Case TipoFabricante.Digifort
                    Using form As New frmCONFIG_DIGIFORT
                        form.InformaCamera(xID_CAMERA)
                        form.ShowDialog()
                    End Using

                Case TipoFabricante.Alphadigi
                    Using form As New frmCONFIG_ALPHADIGI
                        form.InformaCamera(xID_CAMERA)
                        form.ShowDialog()
                    End Using

                Case TipoFabricante.Axis
                    Using form As New frmCONFIG_AXIS
                        form.InformarCamera(xID_CAMERA)
                        form.ShowDialog()
                    End Using

                Case TipoFabricante.DKSeg
                    Using form As New frmCONFIG_DKSEG
                        form.InformarCamera(xID_CAMERA)
                        form.ShowDialog()
                    End Using
                Case TipoFabricante.Dahua
                    Using form As New frmCONFIG_DAHUA
                        form.InformarCamera(xID_CAMERA)
                        form.ShowDialog()
                    End Using
                Case TipoFabricante.Intelbras_VIP_S3020
                    Using form As New frmCONFIG_INTELBRAS
                        ' Both entries for this brand share one settings form, and the second
                        ' argument tells it which camera type to handle.
                        form.InformarCamera(xID_CAMERA, Intelbras.TipoCamera.Middleware)
                        form.ShowDialog()
                    End Using
                Case TipoFabricante.Intelbras_VIP_S3020_G2
                    Using form As New frmCONFIG_INTELBRAS
                        form.InformarCamera(xID_CAMERA, Intelbras.TipoCamera.Firmware)
                        form.ShowDialog()
                    End Using
                Case TipoFabricante.Protocolo_RTSP
                    Using form As New frmCONFIG_RTSP
                        form.InformarCamera(xID_CAMERA)
                        form.ShowDialog()
                    End Using
            End Select
        End If
    End Sub

#End Region

#Region "Trocar DVR"

    Private Sub cboFABRICANTE_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles cboFABRICANTE.SelectedIndexChanged
        ' The IP/port panel applies only to Galnelia, so changing the brand hides it.
        pnlSERVIDOR_DVR.Visible = False
    End Sub

#End Region

End Class
