' Saves or deletes a person's fingerprint records from the form's capture and removal panels. The
' OK handler turns the captured template into a record. It may loop back to capture a second
' finger, builds a template code for each biometry type, merges the first and second captures,
' collects images, then inserts or updates the record and reports the result. The delete handlers
' can clear the devices first, then remove the last row or every row, sending web-biometry rows
' through a background service call while the UI keeps pumping messages. State shared across calls
' lives in form fields such as tmp_antes, imagens_antes, lstTEMPLATES and the panel Tag.
Imports Galnelia.Comum
Imports System.Threading

Partial Public Class frmPESSOA_DIGITAIS
    Inherits System.Windows.Forms.Form

    Private Sub btnDIG_OK_Click(sender As Object, e As EventArgs) Handles btnDIG_OK.Click

        ' When editing an existing record (panel Tag above 0) with this biometry type, the stored
        ' template is read back and added to the captured templates before validation runs.
        If Me.tipo_biometria_selecionada = Comum.ScannersDigitais.TiposBiometrias.Topdata7x AndAlso CInt(pnlDIGITAL.Tag) > 0 Then
            Dim defaultTemplate As New Comum.ScannersDigitais.TemplateScanner
            Dim cns = New Comum.Consultas(DLLSessao)

            Using dr = cns.RetornaTabela("select template from pessoas_digitais where id = " & CInt(pnlDIGITAL.Tag).ToString, 0, False)
                If dr.Rows.Count > 0 Then
                    defaultTemplate.Template = DirectCast(dr.Rows(0).Item(0), Byte())
                    AdicionaDigital(defaultTemplate)
                End If
            End Using

        End If

        ' Validation comes after the stored template has been added, and a failed check returns
        ' before the button, cursor or record change.
        If Not ConsisteDados() Then Exit Sub

        ' This is called before the branches below read the LC flag.
        VerificarTopdataBiometriaLC()

        If (Me.tipo_biometria_selecionada = Comum.ScannersDigitais.TiposBiometrias.Nitgen OrElse Me.m_ehTopdataBiometriaLC) AndAlso _
        Me.tmp_antes Is Nothing Then

            ' An already long template is not combined with a second capture: more than 404 bytes
            ' without the LC flag, or exactly 1072 with it. In that case the panel is hidden and
            ' the method returns without saving.
            If (Not Me.m_ehTopdataBiometriaLC AndAlso Me.melhor_template.Template.Length > 404) OrElse _
            (Me.m_ehTopdataBiometriaLC AndAlso Me.melhor_template.Template.Length = 1072) Then

                Me.pnlDIGITAL.Visible = False
                Exit Sub

            ElseIf MsgBox(DLLSessao.TraduzPalavra("Deseja cadastrar segundo dedo?"), vbYesNo + vbQuestion) = vbYes Then
                ' Choosing Yes keeps the first template in tmp_antes and restarts capture. The
                ' next OK click finds tmp_antes set, skips this prompt and saves both. Choosing No
                ' falls through and saves a single template.
                Me.tmp_antes = melhor_template.Template
                lnkCAPTURAR_LinkClicked(sender, Nothing)
                Exit Sub
            End If
        End If

        If Me.tipo_biometria_selecionada = Comum.ScannersDigitais.TiposBiometrias.CrossMatch Then
            ' For this type a second finger is required with no prompt. The first capture's images
            ' are kept in imagens_antes so that the images of both captures end up in the saved
            ' record.
            If Me.tmp_antes Is Nothing Then
                MsgBox(DLLSessao.TraduzPalavra("Cadastre o segundo dedo"), vbInformation)

                For i As Integer = 0 To Me.lstTEMPLATES.Count - 1
                    Me.imagens_antes.Add(Me.lstTEMPLATES.Item(i).Imagem)
                Next

                Me.tmp_antes = Me.melhor_template.Template
                lnkCAPTURAR_LinkClicked(sender, Nothing)
                Exit Sub
            End If
        End If

        ' The button stays disabled while saving, and every later exit path re-enables it,
        ' including the device-code error.
        Me.btnDIG_OK.Enabled = False
        Cursor.Current = Cursors.WaitCursor

        Dim oDIG As New PessoasDigitais(DLLSessao)
        Dim stuDIG As PessoasDigitais.stuDIGITAL
        Dim oHENRY7X As New Henry7x(DLLSessao)
        Dim iDEDO As Byte
        Dim strCODIGO As String
        Dim lstIMAGENS As New List(Of Image)

        strCODIGO = ""
        ' Finger letter to index: Asc of the first character minus 65, so "A" gives 0 and "C"
        ' gives 2.
        iDEDO = Asc(Me.txtDEDO.Text) - 65

        stuDIG = New PessoasDigitais.stuDIGITAL

        'Enviando a digital para o banco de dados.
        stuDIG.Master = Me.chkMASTER.Checked
        stuDIG.Panico = Me.chkPANICO.Checked
        stuDIG.Dedo = CType(iDEDO, Galnelia.Comum.TiposDeDedos)
        stuDIG.MatriculaDigital = Me.PessoaNIdentificador
        stuDIG.PessoaID = Me.PessoaID
        stuDIG.Template = Me.melhor_template.Template
        stuDIG.TemplateQualidade = Me.melhor_template.Qualidade
        stuDIG.TipoBiometria = Me.tipo_biometria_selecionada

        ' A non-zero Length converts to True, so a typed code always takes precedence over the
        ' generated ones below.
        If Me.txtCODIGO.Text.Length Then
            Dim usarBioit As Boolean
            ' TryParse leaves usarBioit False when the setting is missing or not a boolean, which
            ' keeps the code exactly as typed.
            Boolean.TryParse(DLLSessao.LerConfig("USAR_BIOIT"), usarBioit)
            If usarBioit Then
                'substituindo anviz por bioit
                strCODIGO = Me.txtCODIGO.Text.Replace("BioIT", "Anviz")
            Else
                strCODIGO = Me.txtCODIGO.Text
            End If

        Else
            'coloca um valor padrão para a propriedade
            'com o código do template para assim passar pela consistência

            If Me.tipo_biometria_selecionada = Comum.ScannersDigitais.TiposBiometrias.Henry7x Then
                'pegar o código do template direto do equipamento
                strCODIGO = oHENRY7X.RetornaTemplateCodigo7x(stuDIG.MatriculaDigital, iDEDO, stuDIG.Master)

                ' An empty code from the device aborts the save and restores the cursor and button
                ' so the user can retry.
                If String.IsNullOrEmpty(strCODIGO) Then
                    MsgBox(DLLSessao.TraduzPalavra("Houve um erro ao processar a digital no Henry7x"), MsgBoxStyle.Exclamation)
                    Cursor.Current = Cursors.Default
                    Me.btnDIG_OK.Enabled = True
                    Exit Sub
                End If

            ElseIf Me.tipo_biometria_selecionada = Comum.ScannersDigitais.TiposBiometrias.Nitgen Or _
                Me.tipo_biometria_selecionada = Comum.ScannersDigitais.TiposBiometrias.SagemSTVista Or _
                Me.tipo_biometria_selecionada = Comum.ScannersDigitais.TiposBiometrias.ZKTeco Or _
                  Me.tipo_biometria_selecionada = Comum.ScannersDigitais.TiposBiometrias.CrossMatch10Fingers Or _
                 Me.tipo_biometria_selecionada = Comum.ScannersDigitais.TiposBiometrias.DescartesCelular2 Then

                ' These types use the bare matrícula as the code, e.g. "1234".
                strCODIGO = stuDIG.MatriculaDigital
            ElseIf Me.tipo_biometria_selecionada = Comum.ScannersDigitais.TiposBiometrias.Anviz Then
                strCODIGO = "Anviz-" & stuDIG.MatriculaDigital & "-" & CInt(stuDIG.Dedo).ToString
            ElseIf Me.tipo_biometria_selecionada = Comum.ScannersDigitais.TiposBiometrias.Virdi Then
                strCODIGO = "Virdi-" & stuDIG.MatriculaDigital & "-" & CInt(stuDIG.Dedo).ToString
            ElseIf Me.tipo_biometria_selecionada = Comum.ScannersDigitais.TiposBiometrias.CrossMatch Then
                strCODIGO = New Comum.Vetronic(DLLSessao).MontarTemplateCodigo(stuDIG.MatriculaDigital, stuDIG.Dedo)
            ElseIf Me.tipo_biometria_selecionada = Comum.ScannersDigitais.TiposBiometrias.TrixZK Then
                Dim idEquipamento = CInt(cmbCAP_EQUIP.SelectedValue)
                strCODIGO = New Comum.TrixZK(DLLSessao).MontarTemplateCodigo(idEquipamento, stuDIG.MatriculaDigital, stuDIG.Dedo)
            ElseIf Me.tipo_biometria_selecionada = Comum.ScannersDigitais.TiposBiometrias.Suprema Then
                strCODIGO = "Suprema-" & stuDIG.MatriculaDigital & "-" & CInt(stuDIG.Dedo).ToString
            ElseIf Me.tipo_biometria_selecionada = Comum.ScannersDigitais.TiposBiometrias.Virdi2 Then
                strCODIGO = "Virdi-" & stuDIG.MatriculaDigital & "-" & CInt(stuDIG.Dedo).ToString
            ElseIf Me.tipo_biometria_selecionada = Comum.ScannersDigitais.TiposBiometrias.ZigLock Then
                strCODIGO = "ZigLock-" & stuDIG.MatriculaDigital & "-" & CInt(stuDIG.Dedo).ToString
            ElseIf Me.tipo_biometria_selecionada = Comum.ScannersDigitais.TiposBiometrias.Hexagon Then
                ' This format puts spaces around the dash, unlike the fallback below.
                strCODIGO = $"{stuDIG.MatriculaDigital} - {CInt(stuDIG.Dedo).ToString}"
            Else
                ' Fallback format is matrícula-finger, e.g. matrícula 1234 with finger 2 gives
                ' "1234-2".
                strCODIGO = stuDIG.MatriculaDigital & "-" & CInt(stuDIG.Dedo).ToString
            End If
        End If

        'Atribuindo o codigo antes para não perder o valor se algum erro acontecer
        stuDIG.TemplateCodigo = strCODIGO

        ' These types store two captures in one record, so images from the first capture go into
        ' the list ahead of the current ones.
        If Me.tipo_biometria_selecionada = Comum.ScannersDigitais.TiposBiometrias.Nitgen Or Me.tipo_biometria_selecionada = Comum.ScannersDigitais.TiposBiometrias.CrossMatch OrElse Me.m_ehTopdataBiometriaLC Then
            For Each img In Me.imagens_antes
                lstIMAGENS.Add(img)
            Next

            ' 1=nitgen, 22=nitgenlc
            If Me.tipo_biometria_selecionada = Comum.ScannersDigitais.TiposBiometrias.Nitgen OrElse Me.m_ehTopdataBiometriaLC Then

                ' When no first template was kept, If(tmp_antes, Template) supplies the current
                ' template for both slots, so the packed record always carries two templates.
                Dim tmp As New Galnelia.Comum.InnerNativo.IncluirUsuarioBiometricoVariavel With {
                    .Matricula = stuDIG.MatriculaDigital,
                    .Template1 = If(Me.tmp_antes, stuDIG.Template),
                    .Template2 = stuDIG.Template
                }

                ' The LC flag also changes the stored biometry type, so the record is saved under
                ' the LC type rather than the selected one.
                If Me.m_ehTopdataBiometriaLC Then
                    stuDIG.TipoBiometria = Comum.ScannersDigitais.TiposBiometrias.NitgenLC
                    stuDIG.Template = tmp.RetornarBytesLC
                Else
                    stuDIG.TipoBiometria = Comum.ScannersDigitais.TiposBiometrias.Nitgen
                    stuDIG.Template = tmp.RetornarBytesNitgen
                End If

            Else
                ' For the remaining type, reaching this point means the forced second capture
                ' already set tmp_antes. The kept template and the current one are merged by
                ' UnirTemplates.
                stuDIG.Template = New Comum.Vetronic(DLLSessao).UnirTemplates(Me.tmp_antes, stuDIG.Template)
            End If

        End If

        For i As Integer = 0 To Me.lstTEMPLATES.Count - 1
            lstIMAGENS.Add(Me.lstTEMPLATES.Item(i).Imagem)
        Next

        ' ImagensDigitais holds every capture image of this save, with first-capture images ahead
        ' of current ones.
        stuDIG.ImagensDigitais = lstIMAGENS.ToArray

        Dim res As PessoasDigitais.ResultadoGravacaoDigital = Nothing

        ' Tag 0 means a new record. Any other value is the id of the record being edited and is
        ' passed to AlterarDigital.
        If CInt(Me.pnlDIGITAL.Tag) = 0 Then
            res = oDIG.IncluirDigital(stuDIG)
        Else
            res = oDIG.AlterarDigital(pnlDIGITAL.Tag, stuDIG)
        End If

        ' Only these outcomes show a message and any other result passes silently. The grid is
        ' refreshed and the panel closed whatever the outcome.
        If res = PessoasDigitais.ResultadoGravacaoDigital.DigitalJaExiste Then
            MsgBox(DLLSessao.TraduzPalavra("Digital já existe"), MsgBoxStyle.Exclamation)
        ElseIf res = PessoasDigitais.ResultadoGravacaoDigital.MatriculaComCaracaterInvalido Then
            MsgBox(DLLSessao.TraduzPalavra("Matrícula") & " " & DLLSessao.TraduzPalavra("contém caracteres inválidos"), MsgBoxStyle.Exclamation)
        ElseIf res = PessoasDigitais.ResultadoGravacaoDigital.MatriculaNaoPreenchida Then
            MsgBox(DLLSessao.TraduzPalavra("Preencha o") & " " & DLLSessao.RetornaNomeCampo("CONFIG_Nome_Pessoas_NIdentificador", "Nº Provisório") & " " & DLLSessao.TraduzPalavra("antes de cadastrar digitais"), MsgBoxStyle.Exclamation)
        ElseIf res = PessoasDigitais.ResultadoGravacaoDigital.RegistroNaoEncontrado Then
            MsgBox(DLLSessao.TraduzPalavra("Registro não encontrado"), MsgBoxStyle.Exclamation)
        ElseIf res = PessoasDigitais.ResultadoGravacaoDigital.TemplateCodigoComCaracterInvalido Then
            MsgBox(DLLSessao.TraduzPalavra("Código do Template") & " " & DLLSessao.TraduzPalavra("contém caracteres inválidos"), MsgBoxStyle.Exclamation)
        ElseIf res = PessoasDigitais.ResultadoGravacaoDigital.UsuarioNaoEncontrado Then
            MsgBox(DLLSessao.TraduzPalavra("Usuário não encontrado"), MsgBoxStyle.Exclamation)
        End If

        Call Atualiza_Grade()

        pnlDIGITAL.Visible = False
        oHENRY7X = Nothing

        Cursor.Current = Cursors.Default
        Me.btnDIG_OK.Enabled = True

    End Sub

    Private Sub btnEXCLUIR_Click(sender As Object, e As EventArgs) Handles btnEXCLUIR.Click

        ' The deletion password is checked before anything else, and an empty grid only beeps.
        If Not Testa_Senha(Comum.Usuarios.TipoSenha.ExcluirPessoasDigitais) Then Exit Sub

        If dgvGRADE.Rows.Count = 0 Then
            Beep()
            Exit Sub
        End If

        Dim resp As String
        resp = dgvGRADE.Rows(dgvGRADE.Rows.Count - 1).Cells("dedo_nome").Value.ToString

        ' The panel opens with the last-record option preselected, and the confirm handler reads
        ' this choice.
        Me.optEXC_ULTIMO.Checked = True
        Me.pnlEXCLUIR.Visible = True

    End Sub

    Private Sub btnEXC_OK_Click(sender As Object, e As EventArgs) Handles btnEXC_OK.Click

        Cursor.Current = Cursors.WaitCursor

        Dim lCONT As Integer
        Dim oDIG As New PessoasDigitais(DLLSessao)
        Dim id As Integer
        Dim template_codigo As String
        Dim listaExcluirBioWeb As New List(Of Comum.BiometriaWeb.BiometriasBioWeb)

        'Se o valor marcado for apagar em outros equipamentos.
        If Not Me.optEXC_ULTIMO.Checked And Me.btnCOM_ABRIR.Enabled Then

            ' Device cleanup is offered only for the all-rows option and only while btnCOM_ABRIR
            ' is enabled. It runs before any database row is removed.
            If MsgBox(DLLSessao.TraduzPalavra("Deseja que o sistema exclua automaticamente as digitais nos equipamentos?"), vbYesNo + vbQuestion) = vbYes Then
                'Excluindo do equipamento.
                'Define que será excluição do equipamento.
                Call PreparaComboEquipamentos()
                Me.optCOM_EXCLUIR.Checked = True

                ' The communication routine runs in delete mode against the first equipment in the
                ' combo.
                Me.cmbEQUIPAMENTO.SelectedIndex = 0
                btnCOM_OK_Click(Nothing, Nothing)
                Threading.Thread.Sleep(1000)

                ' The handler can return before communication ends. Waiting on the comunicando
                ' flag with DoEvents keeps the UI responsive until the flag clears, with
                ' one-second pauses before and after.
                Do While Me.comunicando
                    Application.DoEvents()
                Loop

                Thread.Sleep(1000)
            End If

        End If

        If Me.optEXC_ULTIMO.Checked Then

            ' In last-record mode only the final grid row is deleted.
            id = Me.dgvGRADE.Rows(Me.dgvGRADE.Rows.Count - 1).Cells("id").Value

            ' A row with an empty tipo_biometria cell keeps the previously held type. The loop below
            ' treats such a row as not informed instead.
            If Not String.IsNullOrEmpty(Me.dgvGRADE.Rows(Me.dgvGRADE.Rows.Count - 1).Cells("tipo_biometria").Value.ToString) Then
                Me.tipo_biometria_selecionada = CShort(Me.dgvGRADE.Rows(Me.dgvGRADE.Rows.Count - 1).Cells("tipo_biometria").Value.ToString)
            End If

            ' Web-biometry rows are removed through the external service, using their template
            ' code as the external id. All other rows go straight to ExcluirDigital.
            If Me.tipo_biometria_selecionada = Comum.ScannersDigitais.TiposBiometrias.BioWeb Then
                template_codigo = Me.dgvGRADE.Rows(Me.dgvGRADE.Rows.Count - 1).Cells("template_codigo").Value.ToString()

                listaExcluirBioWeb.Add(New Comum.BiometriaWeb.BiometriasBioWeb() With {
                                       .BiometriaID = id,
                                       .IdExterno = template_codigo
                                       })

                ProcessarExclusaoBioWeb(listaExcluirBioWeb)
            Else
                'Tem que retornar false para não da erro de concorrência.
                oDIG.ExcluirDigital(id)
            End If

        Else

            For lCONT = 0 To Me.dgvGRADE.Rows.Count - 1

                id = Me.dgvGRADE.Rows(lCONT).Cells("id").Value

                ' Resetting first means a blank cell yields NaoInformado, which routes the row to
                ' ExcluirDigital.
                Me.tipo_biometria_selecionada = Comum.ScannersDigitais.TiposBiometrias.NaoInformado
                If Not String.IsNullOrEmpty(Me.dgvGRADE.Rows(lCONT).Cells("tipo_biometria").Value.ToString) Then
                    Me.tipo_biometria_selecionada = CShort(Me.dgvGRADE.Rows(lCONT).Cells("tipo_biometria").Value.ToString)
                End If

                If Me.tipo_biometria_selecionada = Comum.ScannersDigitais.TiposBiometrias.BioWeb Then
                    template_codigo = Me.dgvGRADE.Rows(lCONT).Cells("template_codigo").Value.ToString()

                    listaExcluirBioWeb.Add(New Comum.BiometriaWeb.BiometriasBioWeb() With {
                                           .BiometriaID = id,
                                           .IdExterno = template_codigo
                                           })

                    ProcessarExclusaoBioWeb(listaExcluirBioWeb)
                Else
                    'Tem que retornar false para não da erro de concorrência.
                    oDIG.ExcluirDigital(id)
                End If
            Next

        End If

        ' The panel closes and the grid reloads after all deletions, whichever branch ran.
        Me.pnlEXCLUIR.Visible = False

        Cursor.Current = Cursors.Default
        Call Atualiza_Grade()

    End Sub

    ''' <summary>
    ''' Deletes the given web-biometry records through the service on a worker thread. Meanwhile the
    ''' UI thread loops on DoEvents with 50 ms sleeps, and the processing panel stays shown until
    ''' the thread ends.
    ''' </summary>
    Private Sub ProcessarExclusaoBioWeb(ByVal listaExcluirBioWeb As List(Of Comum.BiometriaWeb.BiometriasBioWeb))

        Dim servicoBioWeb = New Comum.BiometriaWeb(DLLSessao)
        Dim respostaOffline As New Comum.stuRESPOSTA_OFFLINE
        pnlPROCESSANDO.Visible = True
        pnlPROCESSANDO.BringToFront()
        lblPROC_AVISO.Text = DLLSessao.TraduzPalavra("Apagando Biometrias")

        ' The lambda writes respostaOffline, and the UI thread reads it only after IsAlive turns
        ' False.
        threadProcessamento = New Threading.Thread(Sub()
                                     respostaOffline = servicoBioWeb.ExcluirBiometrias(listaExcluirBioWeb)
                                 End Sub)
        threadProcessamento.Start()

        Do While threadProcessamento.IsAlive
            Application.DoEvents()
            Threading.Thread.Sleep(50)
        Loop
        ' Communication errors show the service's message, translated. Other outcomes are silent.
        If respostaOffline.ErroComunicacao Then
            MsgBox(DLLSessao.TraduzPalavra(respostaOffline.MensagemErro), MsgBoxStyle.Critical)
        End If

        pnlPROCESSANDO.Visible = False
    End Sub

    Private Sub btnEXC_FECHAR_Click(sender As Object, e As EventArgs) Handles btnEXC_FECHAR.Click
        Me.pnlEXCLUIR.Visible = False
    End Sub

    ''' <summary>
    ''' Fills the image combo with one translated entry per captured template, numbered from 1:
    ''' three templates give "Biometria 1" to "Biometria 3".
    ''' </summary>
    Private Sub EncheCombos()

        ' BeginUpdate and EndUpdate batch the refill into a single repaint.
        Me.cmbIMAGENS.BeginUpdate()

        With Me.cmbIMAGENS.Items
            .Clear()

            For i As Integer = 0 To lstTEMPLATES.Count - 1
                .Add(String.Format(DLLSessao.TraduzPalavra("Biometria") & " {0}", i + 1))
            Next
        End With

        Me.cmbIMAGENS.EndUpdate()

        ' Count converts to True when non-zero. With no captures the combo and the open-image
        ' button keep their current enabled state.
        If Me.cmbIMAGENS.Items.Count Then
            Me.cmbIMAGENS.SelectedIndex = 0
            Me.cmbIMAGENS.Enabled = True
            Me.cmdABRIR_IMAGEM.Enabled = True
        End If

    End Sub

End Class
