' Event handlers and helpers for the person-registration form: date pickers, side panels, photo
' capture, Mifare card reading and writing, cascading status combos, the extra access-level list,
' and face enrollment with the web biometrics service. Most links that open a child form first
' call EnviaDados and continue only when it returns True, then pass xID_PESSOA to that form.
' Several handlers share form state. The single calendar mc is moved and tagged by each date
' button. arrFOTOS and mudouFoto are indexed by cboFOTOS.SelectedIndex. xClassifID is set by
' AtivarFiltroClassif and read by btnCONCLUIR_Click. Face enrollment runs the service call on a
' worker thread while the UI thread keeps pumping messages.
Imports System.IO

Partial Public Class frmPESSOA_DADOS
    Inherits Form

#Region "Cadastrar Faces Biometria Web"

    ''' <summary>
    ''' Shows a translated warning through Mens_erro with adicionais False, so the additional-data
    ''' panel is left as it is.
    ''' </summary>
    Private Sub InformarErroImagemParaBioWeb()

        Mens_erro(DLLSessao.TraduzPalavra("Imagem pequena ou de baixa qualidade. Verifique as configurações da imagem, posicione corretamente o rosto no centro e tente novamente"), False)
    End Sub

    ''' <summary>
    ''' Turns the photo into Base64, sends it to CadastrarFacial on a worker thread, then records it
    ''' locally through PessoasDigitais. Returns False only when the response reports
    ''' ErroComunicacao, and then nothing is written locally. Otherwise it returns True after the
    ''' local record is added.
    ''' </summary>
    Private Function SalvarBioWeb(fotoPessoa As Bitmap) As Boolean
        Cursor.Current = Cursors.WaitCursor

        Dim oPessoasDigitais As New Comum.PessoasDigitais(DLLSessao)
        Dim bioWeb As New Comum.BiometriaWeb(DLLSessao)
        Dim resultado As Comum.stuRESPOSTA_OFFLINE

        ' The same Base64 string is sent to the service and is decoded back into bytes for the
        ' local Template field, so both copies hold the same image data.
        Dim _biometria As String = Comum.modPUBLICO.ImagemParaBase64String(fotoPessoa)

        ' A blank id means no face was enrolled for this person yet, so a new 32-character hex id
        ' is created (GUID format "N", no hyphens). Otherwise the same id is reused and its
        ' earlier faces are removed once the service call communicates.
        Dim removerAnteriores As Boolean = False
        If String.IsNullOrEmpty(m_idExternoBioWeb) Then
            m_idExternoBioWeb = Guid.NewGuid.ToString("N")
        Else
            ' remover possíveis faces gravadas antes, para não duplicar
            removerAnteriores = True
        End If

        ' The lambda writes the captured local resultado from the worker thread. It is read only
        ' after the loop below has seen the thread end, so the write is complete by then.
        Dim threadFacial As New Threading.Thread(Sub() resultado = bioWeb.CadastrarFacial(DLLSessao.LerConfig("CodigoClienteBioWeb"), _biometria, m_idExternoBioWeb, xID_PESSOA, False))
        threadFacial.Start()

        ' Polls every 50 ms and calls DoEvents so the form keeps repainting during the service
        ' call. DoEvents also lets other UI events run while this method is still waiting.
        While threadFacial.IsAlive
            Threading.Thread.Sleep(50)
            Application.DoEvents()
        End While

        ' Only the communication flag is checked here; no other field of the response is inspected
        ' before the local record is written.
        If resultado.ErroComunicacao Then
            Return False
        End If

        ' Earlier local records under this id are deleted only after the service call
        ' communicated, so a failed call leaves them in place.
        If removerAnteriores Then oPessoasDigitais.ExcluirDigital(m_idExternoBioWeb)

        ' Links the person, the decoded image bytes, the external id and the current matrícula
        ' text. TipoBiometria marks the record as web biometrics.
        Dim digital As New Comum.PessoasDigitais.stuDIGITAL() With {.PessoaID = xID_PESSOA,
                                                                    .Template = Convert.FromBase64String(_biometria),
                                                                    .TemplateCodigo = m_idExternoBioWeb,
                                                                    .MatriculaDigital = txtMATRICULA.Text,
                                                                    .TipoBiometria = Comum.ScannersDigitais.TiposBiometrias.BiometriaWeb}

        oPessoasDigitais.IncluirDigital(digital)

        Cursor.Current = Cursors.Default

        Return True
    End Function

    ''' <summary>
    ''' True only when the config value is "TRUE" in any letter case and the form is including a new
    ''' person. With any other value, editing an existing person never enrolls automatically.
    ''' </summary>
    Private Function VerificarOpcaoSalvarFaceBioWeb() As Boolean
        Dim opcao As String = DLLSessao.LerConfig("CadastrarFacesAutomaticamenteBioWeb")
        Return opcao.ToUpper.Equals("TRUE") AndAlso Me.m_ehInclusaoPessoa
    End Function

#End Region

    ''' <summary>
    ''' Shows the message with the application title. adicionais True also reveals pnlADICIONAIS so
    ''' a field inside it can be seen, and the optional control then gets the focus.
    ''' </summary>
    Private Sub Mens_erro(ByVal mensagem As String, ByVal adicionais As Boolean, Optional componente As Control = Nothing)
        MessageBox.Show(mensagem, DLLSessao.TituloAplicacao, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        If adicionais Then pnlADICIONAIS.Visible = True
        If Not IsNothing(componente) Then componente.Focus()
    End Sub


    Private Sub lnkADICIONAIS_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkADICIONAIS.LinkClicked
        pnlADICIONAIS.Visible = True
        txtENDERECO.Focus()
    End Sub
    Private Sub btnFECHAR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFECHAR.Click
        pnlADICIONAIS.Visible = False
        btnCONCLUIR.Focus()
    End Sub
    Private Sub lnkPROVISORIO_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkPROVISORIO.LinkClicked
        CentralizaObjeto(pnlPROVISORIO, Me)
        pnlPROVISORIO.Visible = True
        txtPROVISORIO.Focus()
    End Sub
    Private Sub mc_VisibleChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles mc.VisibleChanged
        mc.BringToFront()
    End Sub
    Private Sub btnPROV_FECHAR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPROV_FECHAR.Click
        pnlPROVISORIO.Visible = False
    End Sub
    ''' <summary>
    ''' Index 0 is the active state. Active re-enables the schedule and re-runs the schedule handler
    ''' to decide the level controls. Any other index clears and disables both schedule and level.
    ''' </summary>
    Private Sub cboESTADO_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboESTADO.SelectedIndexChanged
        If cboESTADO.SelectedIndex = 0 Then 'Ativo
            cboHORARIO.Enabled = True
            btnM_HORA.Enabled = True
            ' Called directly with Nothing arguments; the handler reads only the combos, not
            ' sender or e.
            cboHORARIO_SelectedIndexChanged(Nothing, Nothing)
        Else 'Inativos
            ' Setting SelectedIndex to -1 can itself raise cboHORARIO_SelectedIndexChanged, which
            ' also clears the level. The explicit lines below give the same result either way.
            cboHORARIO.SelectedIndex = -1
            cboHORARIO.Enabled = False
            btnM_HORA.Enabled = False
            cboNIVEL.SelectedIndex = -1
            cboNIVEL.Enabled = False
            btnM_NIVEL.Enabled = False
        End If
    End Sub
    Private Sub cboHORARIO_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboHORARIO.SelectedIndexChanged
        ' The level is allowed only when the schedule index is 0 and the state is active; any
        ' other pair clears and disables it.
        If cboHORARIO.SelectedIndex = 0 And cboESTADO.SelectedIndex = 0 Then
            cboNIVEL.Enabled = True
            btnM_NIVEL.Enabled = True
        Else 'Inativos
            cboNIVEL.SelectedIndex = -1
            cboNIVEL.Enabled = False
            btnM_NIVEL.Enabled = False
        End If
    End Sub
    Private Sub lnkLIB_EXTRAS_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkLIB_EXTRAS.LinkClicked
        If EnviaDados() = True Then
            Abre_Form(frmLIBERACAOEXTRA_ESPECIFICA)
            frmLIBERACAOEXTRA_ESPECIFICA.InformaPessoa(xID_PESSOA)
        End If
    End Sub
    Private Sub btnPERGUNTAS_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPERGUNTAS.Click
        ' An id of 0 means the person has not been saved yet, so the additional questions cannot
        ' be linked to it.
        If xID_PESSOA = 0 Then
            MessageBox.Show(DLLSessao.TraduzPalavra("Você deve salvar este cadastro antes de prosseguir"), DLLSessao.TituloAplicacao, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Else
            Abre_Form(frmRESPOSTASADICIONAIS)
            frmRESPOSTASADICIONAIS.Carrega_dados(xID_PESSOA, False)
        End If
    End Sub
    Private Sub cboFOTOS_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboFOTOS.SelectedIndexChanged
        ' The guards stop an empty combo, an unloaded photo array or a cleared selection from
        ' indexing arrFOTOS. The array must stay aligned with the combo's item order.
        If cboFOTOS.Items.Count = 0 Then Exit Sub
        If arrFOTOS Is Nothing Then Exit Sub
        If cboFOTOS.SelectedValue Is Nothing Then Exit Sub
        imgFOTO.Image = arrFOTOS(cboFOTOS.SelectedIndex)
    End Sub
    Private Sub btnM_HORA_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnM_HORA.Click
        ' Index 0 does not open the schedule detail, unlike the level button, which accepts any
        ' selected index.
        If cboHORARIO.SelectedIndex > 0 Then
            Dim mini_hor As New frmMINI_HOR

            mini_hor.Carrega_horario(CType(cboHORARIO.SelectedValue, Integer))
            mini_hor.ShowDialog()
        End If
    End Sub
    Private Sub btnM_NIVEL_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnM_NIVEL.Click
        If cboNIVEL.SelectedIndex <> -1 Then
            Dim mini_nivel As New frmMINI_NIVEL

            mini_nivel.Carrega_nivel(CType(cboNIVEL.SelectedValue, Integer))
            mini_nivel.ShowDialog()
        End If
    End Sub
    ''' <summary>
    ''' One MonthCalendar mc serves every date field. Each button moves it to fixed coordinates,
    ''' preselects the field's date only when the text parses, and sets Tag ("ini", "fim", "exp",
    ''' "nasc", "prov_ini", "prov_fim") to mark which field the picked date belongs to.
    ''' </summary>
    Private Sub btnVALIDADE_INICIO_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnVALIDADE_INICIO.Click
        Dim dt As DateTime

        mc.Left = 193
        mc.Top = 302
        If IsDate(mskDATA_INI.Text) Then
            dt = CType(mskDATA_INI.Text, DateTime)
            mc.SetDate(dt)
        End If
        mc.Visible = True
        mc.Tag = "ini"
    End Sub
    Private Sub btnVALIDADE_FIM_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnVALIDADE_FIM.Click
        Dim dt As DateTime

        mc.Left = 193
        mc.Top = 302
        If IsDate(mskDATA_FIM.Text) Then
            dt = CType(mskDATA_FIM.Text, DateTime)
            mc.SetDate(dt)
        End If
        mc.Visible = True
        mc.Tag = "fim"
    End Sub
    Private Sub btnEXPEDICAO_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEXPEDICAO.Click
        Dim dt As DateTime

        mc.Left = 193
        mc.Top = 202
        If IsDate(mskEXPEDICAO.Text) Then
            dt = CType(mskEXPEDICAO.Text, DateTime)
            mc.SetDate(dt)
        End If
        mc.Visible = True
        mc.Tag = "exp"
    End Sub
    Private Sub btnNASCIMENTO_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNASCIMENTO.Click
        Dim dt As DateTime

        mc.Left = 453
        mc.Top = 52
        If IsDate(mskNASCIMENTO.Text) Then
            dt = CType(mskNASCIMENTO.Text, DateTime)
            mc.SetDate(dt)
        End If
        mc.Visible = True
        mc.Tag = "nasc"
    End Sub
    Private Sub btnPROVISORIO_INICIO_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPROVISORIO_INICIO.Click
        Dim dt As DateTime

        mc.Left = 393
        mc.Top = 142
        If IsDate(mskPROVISORIO_INICIO.Text) Then
            dt = CType(mskPROVISORIO_INICIO.Text, DateTime)
            mc.SetDate(dt)
        End If
        mc.Visible = True
        mc.Tag = "prov_ini"
    End Sub
    Private Sub btnPROVISORIO_FIM_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPROVISORIO_FIM.Click
        Dim dt As DateTime

        mc.Left = 393
        mc.Top = 142
        If IsDate(mskPROVISORIO_FIM.Text) Then
            dt = CType(mskPROVISORIO_FIM.Text, DateTime)
            mc.SetDate(dt)
        End If
        mc.Visible = True
        mc.Tag = "prov_fim"
    End Sub
    Private Sub frmPESSOA_DADOS_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Shown
        txtMATRICULA.Focus()
    End Sub
    Private Sub lnkDIGITAIS_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkDIGITAIS.LinkClicked
        If EnviaDados() Then
            Dim digitais As New frmPESSOA_DIGITAIS

            digitais.InformaPessoa(xID_PESSOA, txtNOME.Text, txtMATRICULA.Text)
            Abre_Form(digitais)
        End If
    End Sub
    ''' <summary>
    ''' Checks the change password first. The button is disabled and clicou_concluir is set while
    ''' EnviaDados runs, so a second click cannot start another save. Both are restored afterwards
    ''' whether or not the save succeeded.
    ''' </summary>
    Private Sub btnCONCLUIR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCONCLUIR.Click
        Dim inclusao As Boolean = xID_PESSOA = 0 'Inclusao de uma nova Pessoa

        If Testa_Senha(Comum.Usuarios.TipoSenha.Alteracao) = False Then Exit Sub

        btnCONCLUIR.Enabled = False
        clicou_concluir = True
        If EnviaDados() Then
            ' With a classification filter active, the list to refresh is the open form whose Name
            ' is "frmPES_CLAS" plus the id. If it is not open, the lookup gives Nothing and no
            ' refresh happens. Without a filter, the default frmPESSOA instance is refreshed.
            If xClassifID <> 0 Then
                Dim fechado As frmPESSOA
                fechado = CType(System.Windows.Forms.Application.OpenForms("frmPES_CLAS" & xClassifID.ToString), frmPESSOA)
                If fechado IsNot Nothing Then
                    fechado.Atualiza_Grade()
                End If
            Else
                frmPESSOA.Atualiza_Grade()
            End If
            Me.Close()
        End If
        clicou_concluir = False
        btnCONCLUIR.Enabled = True
    End Sub
    ''' <summary>
    ''' acessarCamera is True when a BioWeb client code is configured, and it is passed on to both
    ''' camera paths. Every successful capture or file choice writes the image into arrFOTOS at the
    ''' selected slot and sets mudouFoto for that slot.
    ''' </summary>
    Private Sub cmdFOTO_OK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdFOTO_OK.Click
        Dim acessarCamera As Boolean = Not String.IsNullOrEmpty(DLLSessao.LerConfig("CodigoClienteBioWeb"))

        pnlOPT_FOTO.Visible = False
        If optFOTO_WEBCAM.Checked Then
            Dim dr As DataRowView = CType(cboFOTOS.SelectedItem, DataRowView)
            ' The DBNull check comes first so the Byte conversion is never tried on a null column.
            ' tipo_captura 1 selects the DVR camera given by camera_id.
            If dr("tipo_captura") IsNot DBNull.Value AndAlso CType(dr("tipo_captura"), Byte) = 1 Then
                Dim dvrCamera As New frmDVR_CAPTURAR
                dvrCamera.CapturarFoto = True
                ' The DVR form draws into imgFOTO through ControleFoto, so after OK the slot is
                ' filled from imgFOTO.Image instead of a return value.
                dvrCamera.ControleFoto = imgFOTO
                dvrCamera.AbrirCamera(CInt(dr("camera_id")))
                If dvrCamera.ShowDialog = Windows.Forms.DialogResult.OK Then
                    'Atualiza os dados
                    arrFOTOS(cboFOTOS.SelectedIndex) = imgFOTO.Image
                    mudouFoto(cboFOTOS.SelectedIndex) = True
                End If
            Else
                ' When CapturaFoto.exe exists in the application folder, it is used instead of the
                ' built-in capture form. A Nothing result means no photo, and the slot is left
                ' unchanged.
                If File.Exists(DLLSessao.CaminhoApp & "CapturaFoto.exe") Then
                    Dim capturada As Drawing.Image = Nothing
                    capturada = CapturaFotoExterno(acessarCamera)
                    If Not capturada Is Nothing Then
                        imgFOTO.Image = capturada
                        'Atualiza os dados
                        arrFOTOS(cboFOTOS.SelectedIndex) = imgFOTO.Image
                        mudouFoto(cboFOTOS.SelectedIndex) = True
                    End If
                Else
                    Dim frmFOTO_F As New frmFOTO(acessarCamera)
                    If frmFOTO_F.ShowDialog = Windows.Forms.DialogResult.OK Then
                        imgFOTO.Image = frmFOTO_F.picFOTO.Image
                        'Atualiza os dados
                        arrFOTOS(cboFOTOS.SelectedIndex) = imgFOTO.Image
                        mudouFoto(cboFOTOS.SelectedIndex) = True
                    End If
                    ' Forms shown with ShowDialog are not disposed on close, so the built-in
                    ' capture form is disposed explicitly after its picture is read.
                    frmFOTO_F.Dispose()
                End If
            End If
        Else
            Dim odFOTO As New System.Windows.Forms.OpenFileDialog

            With odFOTO
                .Multiselect = False
                ' Only the description is translated; the extension pattern after the bar stays
                ' fixed.
                .Filter = DLLSessao.TraduzPalavra("Arquivos de imagem") + " (*.gif; *.jpg; *.jpeg; *.bmp; *.wmf; *.png)|*.gif; *.jpg; *.jpeg; *.bmp; *.wmf; *.png"
                .Title = DLLSessao.TraduzPalavra("Selecione um arquivo") + "..."
            End With
            If odFOTO.ShowDialog = Windows.Forms.DialogResult.OK Then
                imgFOTO.Image = comum.modPUBLICO.AbrirImagem(odFOTO.FileName)
                'Atualiza os dados
                arrFOTOS(cboFOTOS.SelectedIndex) = imgFOTO.Image
                mudouFoto(cboFOTOS.SelectedIndex) = True
            End If
        End If
    End Sub
    Private Sub cmdFOTO_CANCELAR_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdFOTO_CANCELAR.Click
        pnlOPT_FOTO.Visible = False
    End Sub
    ''' <summary>
    ''' Locks the form to one classification. It stores xClassifID, applies that classification's
    ''' screen settings (background color and per-filter locks), renames the form, updates its
    ''' captions, and fixes cboCLASSIF to the classification's description.
    ''' </summary>
    Public Sub AtivarFiltroClassif(ByVal ClassificacaoID As Integer)
        Dim oClassificacoes As New Comum.Classificacoes(DLLSessao)
        Dim Classificacao As String
        Dim configtelas As New Comum.ConfigTelasPessoas(DLLSessao)
        Dim confTela As Comum.ConfigTelasPessoas.stuConfigTela

        xClassifID = ClassificacaoID

        Classificacao = oClassificacoes.RetornaDescricao(ClassificacaoID)
        confTela = configtelas.RetornaConfigTela(ClassificacaoID)

        ' A color that is empty or has ARGB 0 is treated as not configured, and the form keeps its
        ' designer background.
        If Not confTela.CorFundoTela.IsEmpty And confTela.CorFundoTela.ToArgb <> 0 Then Me.BackColor = confTela.CorFundoTela

        'Configurando habilitação dos filtros
        Me.cboFILTRO1.Enabled = Not confTela.BloqueiaFiltro1
        Me.cboFILTRO2.Enabled = Not confTela.BloqueiaFiltro2
        Me.cboFILTRO3.Enabled = Not confTela.BloqueiaFiltro3
        Me.cboFILTRO4.Enabled = Not confTela.BloqueiaFiltro4
        Me.cboFILTRO5.Enabled = Not confTela.BloqueiaFiltro5

        ' The form's Name is made unique per classification, so it can be told apart in
        ' Application.OpenForms.
        Me.Name = "frmPES_CLAS_DADOS" & ClassificacaoID.ToString
        Me.Text = DLLSessao.TraduzPalavra("Cadastro de") & " " & Classificacao
        Me.Label1.Text = Classificacao & " |"
        ' lblSTATUS is placed 5 pixels after Label1, using Label1's width after its new text has
        ' been set.
        lblSTATUS.Left = Label1.Left + Label1.Width + 5

        Label13.Enabled = False
        cboCLASSIF.Enabled = False
        cboCLASSIF.Text = Classificacao
    End Sub
    Private Sub lnkUSAR_SUGESTAO_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkUSAR_SUGESTAO.LinkClicked
        Dim oPessoas As New Galnelia.Estacionamento.Pessoas(DLLSessao)
        Dim naosequencial As Galnelia.Estacionamento.Pessoas.stuSUGESTAO_N_IDENTIFICADOR

        ' On error, the message is shown and both fields keep their values. Otherwise the
        ' suggested number fills the matrícula, and also the folha field when CopiarNFolha is set.
        naosequencial = oPessoas.SugestaoNovoNIdentificador()
        If naosequencial.Erro Then
            MsgBox(naosequencial.MsgErro, MsgBoxStyle.Exclamation)
            Exit Sub
        End If

        txtMATRICULA.Text = naosequencial.Numero
        If naosequencial.CopiarNFolha Then
            txtFOLHA.Text = naosequencial.Numero
        End If

    End Sub
    Private Sub lnkPROCESSOS_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkPROCESSOS.LinkClicked
        pnlPROCESSO.Visible = True
    End Sub
    Private Sub cmdPROC_FECHAR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPROC_FECHAR.Click
        pnlPROCESSO.Visible = False
    End Sub
    Private Sub lnkLER_MIFARE_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkLER_MIFARE.LinkClicked
        Dim mf As Comum.CartoesMifare
        Dim SaidaCartao As Comum.CartoesMifare.stuRETORNO
        Dim idCartao As String = ""

        ' The link is disabled during the reader call so it cannot be clicked again. Erro 0 counts
        ' as success, and the matrícula is then taken from idCartao.
        lnkLER_MIFARE.Enabled = False

        mf = New Comum.CartoesMifare(DLLSessao)
        SaidaCartao = mf.HMifareLerGravar(Galnelia.Comum.CartoesMifare.TipoAcaoHMifare.Ler, idCartao)
        If SaidaCartao.Erro = 0 Then
            txtMATRICULA.Text = idCartao
        Else
            MsgBox(SaidaCartao.Mensagem, MsgBoxStyle.Exclamation)
        End If

        mf = Nothing
        lnkLER_MIFARE.Enabled = True

    End Sub
    Private Sub lnkGRAVAR_MIFARE_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkGRAVAR_MIFARE.LinkClicked
        Dim mf As Comum.CartoesMifare
        Dim SaidaCartao As Comum.CartoesMifare.stuRETORNO

        ' Writes the current matrícula text to the card. The link stays disabled until the reader
        ' call returns.
        lnkGRAVAR_MIFARE.Enabled = False

        mf = New Comum.CartoesMifare(DLLSessao)

        SaidaCartao = mf.HMifareLerGravar(Galnelia.Comum.CartoesMifare.TipoAcaoHMifare.Gravar, txtMATRICULA.Text)
        If SaidaCartao.Erro = 0 Then
            MsgBox(DLLSessao.TraduzPalavra("Os dados foram gravados com sucesso"), MsgBoxStyle.Information)
        Else
            MsgBox(SaidaCartao.Mensagem, MsgBoxStyle.Exclamation)
        End If

        mf = Nothing
        lnkGRAVAR_MIFARE.Enabled = True
    End Sub
    Private Sub txtPROVISORIO_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtPROVISORIO.KeyPress
        ' Keys are filtered only when letters are not allowed. Digits and CharsPermitidos always
        ' pass. When the comma option is on, one comma is accepted: with "12,5" already typed, a
        ' second "," is rejected.
        If Not PermiteLetrasNIdentificador Then
            If PermiteNumeroProvisorioComVirgula Then
                If e.KeyChar = "," Then
                    If txtPROVISORIO.Text.Contains(",") Then
                        e.Handled = True
                    Else
                        e.Handled = False
                    End If
                ElseIf Not Char.IsDigit(e.KeyChar) And Not CharsPermitidos(e.KeyChar) Then
                    e.Handled = True
                End If
            ElseIf Not Char.IsDigit(e.KeyChar) And Not CharsPermitidos(e.KeyChar) Then
                e.Handled = True
            End If
        End If
    End Sub
    Private Sub lnkVEICULOS_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkVEICULOS.LinkClicked
        If EnviaDados() Then
            Dim frmVEICULOS_F As New frmPESSOA_VEICULOS

            frmVEICULOS_F.InformarPessoa(xID_PESSOA)
            ' The vehicle list is replaced only when the dialog closes with OK; cancelling keeps
            ' the previous veiculos.
            If frmVEICULOS_F.ShowDialog = Windows.Forms.DialogResult.OK Then
                veiculos = frmVEICULOS_F.RetornaVeiculos
            End If
            frmVEICULOS_F.Dispose()
        End If
    End Sub
    Private Sub imgFOTO_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles imgFOTO.DoubleClick
        ' A double-click on an empty picture does nothing. Otherwise the image is handed to the
        ' DVR form's photo viewer.
        If imgFOTO.Image Is Nothing Then Exit Sub

        Dim frmDvr As New frmDVR_CAPTURAR
        frmDvr.AbreFotoPessoa(imgFOTO.Image)
    End Sub
    Private Sub chkGERAR_AUTO_COBRANCA_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkGERAR_AUTO_COBRANCA.CheckedChanged
        ' The selected account is cleared on every toggle, so turning automatic billing back on
        ' requires picking an account again.
        cboCONTA_BOLETO.Enabled = chkGERAR_AUTO_COBRANCA.Checked
        cboCONTA_BOLETO.SelectedIndex = -1
    End Sub
    Private Sub chkUSAR_ENDERECO_COBRANCA_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkUSAR_ENDERECO_COBRANCA.CheckedChanged
        txtCOBRANCA_BAIRRO.Enabled = chkUSAR_ENDERECO_COBRANCA.Checked
        txtCOBRANCA_CEP.Enabled = chkUSAR_ENDERECO_COBRANCA.Checked
        txtCOBRANCA_CIDADE.Enabled = chkUSAR_ENDERECO_COBRANCA.Checked
        txtCOBRANCA_ENDERECO.Enabled = chkUSAR_ENDERECO_COBRANCA.Checked
        txtCOBRANCA_ESTADO.Enabled = chkUSAR_ENDERECO_COBRANCA.Checked
        ' Unchecking clears the billing address. The CEP is reset to the mask placeholder instead
        ' of an empty string.
        If Not chkUSAR_ENDERECO_COBRANCA.Checked Then
            txtCOBRANCA_BAIRRO.Text = ""
            txtCOBRANCA_CEP.Text = "_____-___"
            txtCOBRANCA_CIDADE.Text = ""
            txtCOBRANCA_ENDERECO.Text = ""
            txtCOBRANCA_ESTADO.Text = ""
        End If
    End Sub
    Private Sub lnkCOBRANCA_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkCOBRANCA.LinkClicked
        pnlCOBRANCA.Visible = True
        pnlCOBRANCA.BringToFront()
    End Sub
    Private Sub btnFECHAR_COBRANCA_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFECHAR_COBRANCA.Click
        pnlCOBRANCA.Visible = False
    End Sub
    ''' <summary>
    ''' Scans dtOUTROS_NIVEIS for a row with the same id. On a duplicate it warns and returns False
    ''' without adding; otherwise it appends one row with the description and id and returns True.
    ''' </summary>
    Private Function AdicionarOutroNivel(Descricao As String, ID As Integer) As Boolean
        Dim dr As DataRow
        For Each dr In dtOUTROS_NIVEIS.Rows
            If CInt(dr("id")) = ID Then
                MsgBox(DLLSessao.TraduzPalavra("O Nível de Acesso selecionado já está na lista"), MsgBoxStyle.Exclamation)
                Return False
            End If
        Next

        dr = dtOUTROS_NIVEIS.NewRow
        dr("descricao") = Descricao
        dr("id") = ID
        dtOUTROS_NIVEIS.Rows.Add(dr)

        Return True
    End Function
    ''' <summary>
    ''' Removes only the first row with the id and returns at once, so the enumeration never
    ''' continues over the changed collection. Returns False when no row matches.
    ''' </summary>
    Private Function RemoverOutroNivel(ID As Integer) As Boolean
        For Each dr As DataRow In dtOUTROS_NIVEIS.Rows
            If CInt(dr("id")) = ID Then
                dtOUTROS_NIVEIS.Rows.Remove(dr)
                Return True
            End If
        Next
        Return False
    End Function
    Private Sub LinkLabel1_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles lnkBLOQUEIOS_EXTRAS.LinkClicked
        If EnviaDados() = True Then
            Abre_Form(frmBLOQUEIOEXTRA_ESPECIFICA)
            frmBLOQUEIOEXTRA_ESPECIFICA.InformaPessoa(xID_PESSOA)
        End If
    End Sub
    Private Sub lnkExtras_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles lnkExtras.LinkClicked
        CentralizaObjeto(pnlEXTRAS, Me)
        pnlEXTRAS.Visible = True
        pnlEXTRAS.BringToFront()
    End Sub

    Private Sub btnFECHAREXTRAS_Click(sender As Object, e As EventArgs) Handles btnFECHAREXTRAS.Click
        pnlEXTRAS.Visible = False
    End Sub

    ''' <summary>
    ''' Same action as the extra-release link: it saves first, then opens the release form for this
    ''' person.
    ''' </summary>
    Private Sub PictureBox2_Click(sender As Object, e As EventArgs) Handles PictureBox2.Click
        If EnviaDados() = True Then
            Abre_Form(frmLIBERACAOEXTRA_ESPECIFICA)
            frmLIBERACAOEXTRA_ESPECIFICA.InformaPessoa(xID_PESSOA)
        End If
    End Sub

    ''' <summary>
    ''' Same action as the extra-block link: it saves first, then opens the block form for this
    ''' person.
    ''' </summary>
    Private Sub PictureBox3_Click(sender As Object, e As EventArgs) Handles PictureBox3.Click
        If EnviaDados() = True Then
            Abre_Form(frmBLOQUEIOEXTRA_ESPECIFICA)
            frmBLOQUEIOEXTRA_ESPECIFICA.InformaPessoa(xID_PESSOA)
        End If
    End Sub

    Private Sub mskNASCIMENTO_TextChanged(sender As Object, e As EventArgs) Handles mskNASCIMENTO.TextChanged
        CalculaIdade()
    End Sub

    ''' <summary>
    ''' intIdade stays 0 when the text is not a date. An age of 0 also clears the label, so someone
    ''' under one year shows no age.
    ''' </summary>
    Private Sub CalculaIdade()
        Dim intIdade As Integer
        If IsDate(mskNASCIMENTO.Text) Then
            intIdade = modPUBLICO.RetornaIdade(mskNASCIMENTO.Text)
        End If
        If intIdade > 0 Then
            lblIDADE.Text = CStr(intIdade) & " " & DLLSessao.TraduzPalavra("anos")
        Else
            lblIDADE.Text = ""
        End If
    End Sub


    Private Sub txtFOLHA_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtFOLHA.LostFocus
        ' The folha text is rewritten through TiraZerosEsquerda each time focus leaves the field.
        txtFOLHA.Text = modPUBLICO.TiraZerosEsquerda(txtFOLHA.Text)
    End Sub

    Private Sub lnkSERVICOS_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles lnkSERVICOS.LinkClicked
        Dim form As Form

        ' A new services form is created on each click and receives the person before it is
        ' opened.
        If EnviaDados() = True Then
            form = New frmPESSOA_SERVICOS
            CType(form, frmPESSOA_SERVICOS).InformaPessoa(xID_PESSOA)
            Abre_Form(form)
        End If
    End Sub
    Private Sub lnkVER_CONTAS_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles lnkVER_CONTAS.LinkClicked
        ' Accounts receivable are opened only for a person that EnviaDados accepted, so xID_PESSOA
        ' is set when passed on.
        If EnviaDados() = False Then Exit Sub
        Abre_Form(frmCONTAS_RECEBER)
        frmCONTAS_RECEBER.InformaPessoa(xID_PESSOA)
    End Sub


End Class
