' Drives the fingerprint and face capture panel of the person form. It takes one sample per click
' from the selected scanner type, keeps every sample in lstTEMPLATES and tracks the
' highest-quality one in melhor_template. It rebuilds the thumbnail column after each change. The
' OK step confirms the scan: it checks a per-type minimum number of samples, merges the samples
' where the device needs it, rejects a print already stored and then closes the panel.
' cmdCAPTURAR_Click wraps ProcessaCaptura, and both Mega8x capture and Mega8x confirmation can
' start another capture through it, so the capture button's Tag and Enabled state are shared by
' these paths.
Imports Galnelia.Comum.ScannersDigitais
Imports Galnelia.Comum.BiometriaGalnelia
Imports Galnelia.Comum

Partial Public Class frmPESSOA_DIGITAIS
    Inherits System.Windows.Forms.Form

    Private Sub ProcessaCaptura()

        ' These checks run before any scanner is opened. An empty scanner list stops everything,
        ' HenryZIG_7xx accepts a single sample, and Topdata LC accepts at most three. Example: an
        ' LC session that already holds 3 templates only gets the limit message.
        If tipos_scanner.Length = 0 Then

            MsgBox(DLLSessao.TraduzPalavra("Nenhum dos equipamentos cadastrados suporta cadastro via hamster", False), MsgBoxStyle.Exclamation)

        ElseIf tipo_biometria_selecionada = TiposBiometrias.HenryZIG_7xx And lstTEMPLATES.Count >= 1 Then

            MsgBox(DLLSessao.TraduzPalavra("É possível capturar somente uma digital por vez. Conclua e inicie uma nova captura utilizando outra digital.", False), MsgBoxStyle.Exclamation)

        ElseIf Me.m_ehTopdataBiometriaLC AndAlso lstTEMPLATES.Count >= 3 Then

            MsgBox(DLLSessao.TraduzPalavra("O limite máximo de capturas foi atingido. Clique em OK para concluir o cadastro.", False), MsgBoxStyle.Exclamation)

        Else

            Dim template() As Byte = Nothing
            Dim ScannerDigitais As New ScannersDigitais(DLLSessao)

            ' Face capture (FacialThinkAtivo) stops as soon as a best template with bytes exists,
            ' so a second face cannot be added.
            If tipo_biometria_selecionada = TiposBiometrias.FacialThinkAtivo And Not IsNothing(melhor_template.Template) Then

                MsgBox(DLLSessao.TraduzPalavra("É possível capturar somente uma biometria", False), MsgBoxStyle.Exclamation)
                Exit Sub

            End If

            modPRINCIPAL.CentralizaObjeto(pnlAVISO, pnlCAPTURA)
            ' The waiting notice is centred over the capture panel but stays hidden for Topdata
            ' LC.
            pnlAVISO.Visible = Not Me.m_ehTopdataBiometriaLC
            pnlAVISO.BringToFront()
            pnlAVISO.Refresh()
            pnlDIG_CAPS.Refresh()
            ' A non-empty Tag means a caller has already set a custom prompt, as the Mega8x repeat
            ' loop below does, so the default prompt must not overwrite it.
            If lblAVISO.Tag Is Nothing Then lblAVISO.Text = MSG_Insira_Biometria()

            ' Handles pending window messages so the notice and panels are painted before the
            ' capture call, which holds the UI thread until it returns.
            Application.DoEvents()

            If Not IsNothing(melhor_template) Then template = melhor_template.Template

            ' Passes the current best template, or Nothing when there is none yet, together with
            ' the selected equipment and the main picture box's window handle.
            Dim TemplateCapturado As TemplateScanner = ScannerDigitais.CapturaUma(tipo_biometria_selecionada, template, cmbCAP_EQUIP.SelectedValue, "", imgDIG_PRINC.Handle)

            Application.DoEvents()

            If tipo_biometria_selecionada = TiposBiometrias.Mega8x Then

                If Not TemplateCapturado.Falha Then

                    imgDIG_PRINC.Image = TemplateCapturado.Imagem
                    lblQUALIDADE.Text = DLLSessao.TraduzPalavra(BiometriaGalnelia.TextoQualidadeBiometria(TemplateCapturado.Qualidade))

                    AdicionaDigital(TemplateCapturado)

                    Dim objBiometria As New Galnelia.Comum.BiometriaGalnelia(DLLSessao)
                    Dim configGeral As BiometriaGalnelia.ConfiguracaoGeral = objBiometria.RetornaConfiguracaoGeral()

                    ' Ten samples is the Mega8x ceiling. Setting Tag to "des" keeps cmdCAPTURAR
                    ' disabled after cmdCAPTURAR_Click returns, until LimparDigitais clears the
                    ' Tag.
                    If (lstTEMPLATES.Count >= 10) Then

                        MsgBox(DLLSessao.TraduzPalavra("O limite máximo de capturas foi atingido. Clique em OK para concluir o cadastro.", False), MsgBoxStyle.Exclamation)
                        cmdCAPTURAR.Enabled = False
                        cmdCAPTURAR.Tag = "des"

                    ElseIf melhor_template.Qualidade < CInt(configGeral.QualidadeMinima) Then

                        ' While the best quality is below the configured minimum, capture starts
                        ' again by re-entering cmdCAPTURAR_Click, so the loop only ends when the
                        ' minimum is reached, the 10-sample limit is hit or a capture fails. The
                        ' "n" Tag keeps the "same finger again" prompt in place during the nested
                        ' call.
                        lblAVISO.Tag = "n"
                        lblAVISO.Text = DLLSessao.TraduzPalavra("Continue informando a mesma digital várias vezes para completar o cadastro", False)
                        cmdCAPTURAR_Click(Nothing, Nothing)
                        lblAVISO.Tag = Nothing

                    End If

                Else

                    ' A capture that the user cancelled is not reported as an error.
                    If Not cancelouCaptura Then

                        imgDIG_PRINC.Image = TemplateCapturado.Imagem
                        lblQUALIDADE.Text = "0"
                        MsgBox(TemplateCapturado.MensagemFalha, MsgBoxStyle.Critical)

                    End If

                End If

            Else

                ' The live image is skipped for face capture, for Innovate7x or HenryZIG_7xx on a
                ' non-zero equipment selection, and for Topdata LC. Those cases get fixed pictures
                ' or none in ListaDigitais.
                If tipo_biometria_selecionada <> TiposBiometrias.FacialThinkAtivo AndAlso Not (tipo_biometria_selecionada = TiposBiometrias.Innovate7x AndAlso cmbCAP_EQUIP.SelectedValue <> 0) AndAlso Not (tipo_biometria_selecionada = TiposBiometrias.HenryZIG_7xx AndAlso cmbCAP_EQUIP.SelectedValue <> 0) AndAlso Not Me.m_ehTopdataBiometriaLC Then
                    imgDIG_PRINC.Image = TemplateCapturado.Imagem
                End If

                lblQUALIDADE.Text = TemplateCapturado.Qualidade.ToString

                If Not TemplateCapturado.Falha Then

                    AdicionaDigital(TemplateCapturado)

                Else

                    MsgBox(DLLSessao.TraduzPalavra("Erro") & " '" & TemplateCapturado.MensagemFalha & "'. " & DLLSessao.TraduzPalavra("É necessário um hamster conectado e funcionando corretamente", False), MsgBoxStyle.Critical)

                End If

            End If

            ' Relies on ListaDigitais having named the first thumbnail "PictureBoxDig0". A
            ' successful face capture replaces that thumbnail with a stock picture.
            If TemplateCapturado.Qualidade > 0 AndAlso tipo_biometria_selecionada = TiposBiometrias.FacialThinkAtivo Then

                Dim PictureBoxDigital As PictureBox = CType(Me.Controls.Find("PictureBoxDig0", True)(0), PictureBox)
                PictureBoxDigital.Image = My.Resources.mao_pqn

            End If

            pnlAVISO.Visible = False

        End If

    End Sub

    ''' <summary>
    ''' Appends the sample and promotes it to best when it is at least as good as the current best.
    ''' The comparison uses &lt;=, so ties go to the newest sample. Example: qualities 60 then 60
    ''' leave the second sample as best. When the best has no template bytes yet, the new sample
    ''' always becomes best.
    ''' </summary>
    Private Sub AdicionaDigital(ByVal tmp As TemplateScanner)

        lstTEMPLATES.Add(tmp)

        If Not IsNothing(melhor_template.Template) Then

            If melhor_template.Qualidade <= tmp.Qualidade Then

                melhor_template = tmp

            End If

        Else

            melhor_template = tmp

        End If

        ListaDigitais()

    End Sub

    ''' <summary>
    ''' Rebuilds the thumbnail column from lstTEMPLATES, so every add or remove must call it. Each
    ''' sample takes a 151-pixel row. Example: index 2 puts its caption at y=308, its picture at
    ''' y=324 and its quality line at y=427.
    ''' </summary>
    Private Sub ListaDigitais()

        Dim count As Integer
        Dim tmp As Label
        Dim pct As PictureBox

        ' Removing a control from a panel does not dispose it, so each control and its own bold
        ' font are freed here before the column is rebuilt.
        Do While pnlDIG_CAPS.Controls.Count > 0

            Dim ctl As Control = pnlDIG_CAPS.Controls(0)
            ' Only a font set on the control itself belongs to it; an inherited one is the panel's.
            Dim fnt As Font = If(ctl.Font IsNot pnlDIG_CAPS.Font AndAlso ctl.Font.Bold, ctl.Font, Nothing)

            pnlDIG_CAPS.Controls.RemoveAt(0)
            ctl.Dispose()
            If fnt IsNot Nothing Then fnt.Dispose()

        Loop

        For count = 0 To lstTEMPLATES.Count - 1

            tmp = New Label

            With tmp

                .AutoSize = True
                .Location = New Point(8, 6 + (151 * count))
                .Text = "Biometria " & (count + 1).ToString

            End With

            pnlDIG_CAPS.Controls.Add(tmp)

            pct = New PictureBox

            With pct

                .BorderStyle = BorderStyle.FixedSingle
                .Size = New Size(87, 100)

                .SizeMode = If(Me.m_ehTopdataBiometriaLC, PictureBoxSizeMode.StretchImage, PictureBoxSizeMode.Zoom)

                .Location = New Point(11, 22 + (151 * count))

                ' Innovate7x on a non-zero equipment selection shows a fixed picture only when
                ' EQUIP_INOVACESSO is unset and otherwise shows no image. HenryZIG_7xx on
                ' equipment always shows its fixed picture.
                If (tipo_biometria_selecionada = TiposBiometrias.Innovate7x) AndAlso cmbCAP_EQUIP.SelectedValue <> 0 Then

                    If DLLSessao.LerConfig("EQUIP_INOVACESSO") = String.Empty Then
                        .Image = My.Resources.biometria
                    End If

                ElseIf (tipo_biometria_selecionada = TiposBiometrias.HenryZIG_7xx) AndAlso cmbCAP_EQUIP.SelectedValue <> 0 Then

                    .Image = My.Resources.biometriaZigLock

                Else

                    .Image = lstTEMPLATES(count).Imagem

                End If

                ' This name is what ProcessaCaptura looks up for the face case.
                .Name = "PictureBoxDig" & count

            End With

            pnlDIG_CAPS.Controls.Add(pct)

            ' Mega8x always gets a quality row, showing text even for a zero score. Other types
            ' get the row only when the score is non-zero.
            If lstTEMPLATES(count).Qualidade <> 0 Or tipo_biometria_selecionada = TiposBiometrias.Mega8x Then

                tmp = New Label

                With tmp

                    .AutoSize = True
                    .Location = New Point(8, 125 + (151 * count))
                    .Text = "Qualidade"

                End With

                pnlDIG_CAPS.Controls.Add(tmp)

                Dim tmp2 As Label = New Label

                With tmp2

                    .AutoSize = False
                    .Location = New Point(67, 125 + (151 * count))
                    .Size = New Size(31, 23)
                    .TextAlign = ContentAlignment.TopRight
                    ' This bold font belongs to the label and is the one the cleanup loop
                    ' disposes.
                    .Font = New Font(.Font, FontStyle.Bold)

                    If tipo_biometria_selecionada = TiposBiometrias.Mega8x Then

                        .Text = DLLSessao.TraduzPalavra(BiometriaGalnelia.TextoQualidadeBiometria(lstTEMPLATES(count).Qualidade))

                    Else

                        .Text = lstTEMPLATES(count).Qualidade.ToString

                    End If

                End With

                pnlDIG_CAPS.Controls.Add(tmp2)

            End If

        Next

    End Sub

    Private Sub btnAPAGAR_TODAS_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAPAGAR_TODAS.Click

        LimparDigitais()

    End Sub

    Private Sub btnAPAGAR_ULTIMA_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAPAGAR_ULTIMA.Click

        ' Count is used as a Boolean here, so any non-zero count removes the last sample. An empty
        ' list is left alone.
        If lstTEMPLATES.Count Then lstTEMPLATES.RemoveAt(lstTEMPLATES.Count - 1)

        ' Removing the last sample goes through LimparDigitais, so the best template, the main
        ' image and the capture button are reset as well.
        If lstTEMPLATES.Count = 0 Then

            LimparDigitais()

        Else

            ListaDigitais()

        End If

    End Sub

    Private Sub pnlDIG_CAPS_Scroll(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ScrollEventArgs) Handles pnlDIG_CAPS.Scroll

        pnlDIG_CAPS.Refresh()

    End Sub

    Private Sub cmdCAP_FECHAR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCAP_FECHAR.Click

        ' The Topdata LC scanner link is closed before the samples are discarded.
        If Me.m_ehTopdataBiometriaLC Then

            Dim LC As New LC(DLLSessao)
            LC.FinalizarComunicacaoScanner()

        End If

        LimparDigitais()

        pnlCAPTURA.Visible = False

    End Sub

    Private Sub cmdCAPTURAR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCAPTURAR.Click

        ' The cancel button is enabled only while ProcessaCaptura runs, and cancelouCaptura is
        ' reset for each attempt. The capture button is re-enabled afterwards only when no limit
        ' has set its Tag.
        cmdCAPTURAR.Enabled = False
        btnCAP_CANCELAR.Enabled = True

        Me.cancelouCaptura = False

        ProcessaCaptura()

        btnCAP_CANCELAR.Enabled = False

        If cmdCAPTURAR.Tag Is Nothing Then
            cmdCAPTURAR.Enabled = True
        End If

    End Sub

    ''' <summary>
    ''' Resets the session to empty: samples, best template, quality text and image list. It also
    ''' clears the "des" Tag so capturing is possible again. The main image is kept for the same
    ''' device cases that never draw into it.
    ''' </summary>
    Private Sub LimparDigitais()

        lstTEMPLATES.Clear()
        melhor_template = Nothing

        If tipo_biometria_selecionada <> TiposBiometrias.FacialThinkAtivo AndAlso Not (tipo_biometria_selecionada = TiposBiometrias.Innovate7x AndAlso cmbCAP_EQUIP.SelectedValue <> 0) AndAlso Not (tipo_biometria_selecionada = TiposBiometrias.HenryZIG_7xx AndAlso cmbCAP_EQUIP.SelectedValue <> 0) Then
            imgDIG_PRINC.Image = Nothing
        End If

        lblQUALIDADE.Text = "0"

        cmbIMAGENS.Items.Clear()

        cmdCAPTURAR.Enabled = True
        cmdCAPTURAR.Tag = Nothing

        ListaDigitais()

    End Sub

    Private Sub cmdCAP_OK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCAP_OK.Click

        Dim objScanners As New ScannersDigitais(DLLSessao)
        Dim txt_minimo As String = String.Empty

        ' Chooses the minimum sample count per scanner type. Some types use fixed values and
        ' others read it from configuration or from the device class.
        Select Case tipo_biometria_selecionada

            Case TiposBiometrias.Innovate7x

                txt_minimo = DLLSessao.LerConfig("IHM_Minimo_Cadastro")

            Case TiposBiometrias.FacialThinkAtivo, TiposBiometrias.Henry7x_2, TiposBiometrias.Henry72_8x, TiposBiometrias.Zkteco, TiposBiometrias.FacialThink6x

                txt_minimo = "1"

            Case TiposBiometrias.Trix_7x

                txt_minimo = DLLSessao.LerConfig("TRIX_Minimo_Captura")

            Case TiposBiometrias.Anviz_640

                txt_minimo = DLLSessao.LerConfig("Anviz_Minimo_Captura")

            Case TiposBiometrias.Mega8x

                Dim objBiometria As New Galnelia.Comum.BiometriaGalnelia(DLLSessao)
                Dim configGeral As BiometriaGalnelia.ConfiguracaoGeral = objBiometria.RetornaConfiguracaoGeral()

                ' When the Mega8x best sample is below the configured minimum quality,
                ' confirmation is refused. Answering Yes clears everything and starts a fresh
                ' capture round.
                If (Not melhor_template.Template Is Nothing AndAlso (melhor_template.Qualidade < CInt(configGeral.QualidadeMinima))) Then

                    Dim mensagemDeConfirmacao As String = DLLSessao.TraduzPalavra("A biometria informada não é de boa qualidade. Deseja reiniciar o processo de captura?", False)

                    If (MsgBox(mensagemDeConfirmacao, MsgBoxStyle.Question Or MsgBoxStyle.YesNo) = MsgBoxResult.Yes) Then

                        LimparDigitais()
                        cmdCAPTURAR_Click(Nothing, Nothing)

                    End If

                    Exit Sub

                End If

                txt_minimo = configGeral.MinimoCapturaDigitais.ToString

            Case TiposBiometrias.Virdi

                txt_minimo = (New Galnelia.Comum.VirdiFOH02(DLLSessao)).RetornarConfiguracoes().QuantidadeCapturasNecessarias

            Case TiposBiometrias.Vetronic

                txt_minimo = (New Galnelia.Comum.Vetronic(DLLSessao)).QuantidadeCapturasNecessarias

            Case TiposBiometrias.Trix_Zk

                txt_minimo = DLLSessao.LerConfig("TRIX_ZK_Minimo_Captura")

            Case TiposBiometrias.HenryZIG_7xx

                txt_minimo = "0"

            Case TiposBiometrias.GalneliaWeb

                txt_minimo = (New Galnelia.Comum.VirdiFOH02(DLLSessao)).RetornarConfiguracoes().QuantidadeCapturasNecessarias

            Case TiposBiometrias.IDBio_API

                txt_minimo = "3"

            Case TiposBiometrias.Idbio

                txt_minimo = "2"

            Case Else

                txt_minimo = DLLSessao.LerConfig("Henry7x_Minimo_Captura")

        End Select

        ' Topdata LC always needs 3 samples. Otherwise an empty value falls back to 2.
        If (m_ehTopdataBiometriaLC = True) Then

            txt_minimo = "3"

        ElseIf txt_minimo.Length = 0 Then

            txt_minimo = "2"

        End If

        ' Blocks when the count is below the minimum. Example: a minimum of "3" with 2 samples
        ' gives 2 <= 2, so the message shows. HenryZIG_7xx uses "0", which gives -1, so this check
        ' never blocks it.
        If lstTEMPLATES.Count <= CInt(txt_minimo) - 1 Then

            MsgBox(DLLSessao.TraduzPalavra("É necessário no mínimo", False) & " " & txt_minimo & " " & DLLSessao.TraduzPalavra("imagens para o cadastro", False), MsgBoxStyle.Exclamation)
            Exit Sub

        End If

        If tipo_biometria_selecionada = TiposBiometrias.IDBio_API Then

            ' With equipment 0, the samples are merged by the Idbio class and the merged bytes
            ' replace the best template. A failed merge aborts the confirmation. With other
            ' equipment, only the error flag of the merge result is checked here.
            If cmbCAP_EQUIP.SelectedValue = 0 Then

                'Caso o equipamento seja o Web Api, é necessário que o método de montar o template
                'esteja na própria dll de comunicação web Api
                Dim templateArray As Byte() = Nothing
                Dim objIdbio As New Idbio(DLLSessao)
                Dim sucessoMontagemTemplate As Boolean = objIdbio.MergeTemplates(lstTEMPLATES, templateArray)

                If sucessoMontagemTemplate Then

                    melhor_template.Template = templateArray

                Else

                    MsgBox(DLLSessao.TraduzPalavra("As digitais não conferem ou a qualidade está muita baixa. Tente novamente", False), MsgBoxStyle.Exclamation)
                    Exit Sub

                End If

            Else

                Dim dadosDeMontagemTemplate As stuRESPOSTA_OFFLINE = objScanners.MergeTemplate(tipo_biometria_selecionada, cmbCAP_EQUIP.SelectedValue, lstTEMPLATES)

                If dadosDeMontagemTemplate.ErroComunicacao Then

                    MsgBox(dadosDeMontagemTemplate.MensagemErro, MsgBoxStyle.Exclamation)
                    Exit Sub

                End If

            End If

        End If

        ' For Topdata LC, the template to store is built from all samples by the LC class, and its
        ' bytes become the best template's data.
        If (m_ehTopdataBiometriaLC = True) Then

            Dim LC As New LC(DLLSessao)
            Dim template As TemplateScanner = LC.ObterTemplateParaSalvar(lstTEMPLATES)

            If template.Falha Then

                MsgBox($"{template.MensagemFalha}. {DLLSessao.TraduzPalavra("As digitais não conferem ou a qualidade está muita baixa. Tente novamente", False)}", MsgBoxStyle.Exclamation)
                Exit Sub

            Else

                melhor_template.Template = template.BytesImagem

            End If

        End If

        ' Looks for this template among stored prints, passing the value held in pnlDIGITAL.Tag. A
        ' match stops the confirmation before the combos are filled or the panel is closed.
        If objScanners.ConferirDigital(tipo_biometria_selecionada, melhor_template.Template, Me.pnlDIGITAL.Tag) = True Then

            MsgBox(DLLSessao.TraduzPalavra("Esta digital já está cadastrada no banco de dados", False), MsgBoxStyle.Exclamation)
            Exit Sub

        End If

        EncheCombos()

        ' Mega8x shows quality as translated text, while other types show the raw number.
        If tipo_biometria_selecionada = TiposBiometrias.Mega8x Then

            txtQUALIDADE.Text = DLLSessao.TraduzPalavra(BiometriaGalnelia.TextoQualidadeBiometria(melhor_template.Qualidade))

        Else

            txtQUALIDADE.Text = melhor_template.Qualidade.ToString

        End If

        pnlCAPTURA.Visible = False

    End Sub

    Private Sub btnDIG_FECHAR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDIG_FECHAR.Click

        pnlDIGITAL.Visible = False

    End Sub

    ''' <summary>
    ''' Returns True only when every check passes. Otherwise it shows the message for the first
    ''' failing check and returns False. Face capture may have an empty sample list but still needs
    ''' best-template bytes. For Mega8x, a zero best quality fails.
    ''' </summary>
    Private Function ConsisteDados() As Boolean

        If lstTEMPLATES.Count = 0 AndAlso tipo_biometria_selecionada <> TiposBiometrias.FacialThinkAtivo Then

            MsgBox(DLLSessao.TraduzPalavra("É necessário capturar biometrias para completar o cadastro", False), MsgBoxStyle.Exclamation)

        ElseIf melhor_template.Template Is Nothing Then

            MsgBox(DLLSessao.TraduzPalavra("Não foi possível escolher uma biometria para o cadastro", False), MsgBoxStyle.Exclamation)

        ElseIf tipo_biometria_selecionada = TiposBiometrias.Mega8x AndAlso melhor_template.Qualidade = 0 Then

            MsgBox(DLLSessao.TraduzPalavra("As biometrias capturadas nao tem qualidade suficiente para o cadastro", False), MsgBoxStyle.Exclamation)

        Else

            Return True

        End If

        Return False

    End Function

End Class
