' Runs the biometrics screen of a person's record: it lists the scanner types that are set up,
' loads one stored fingerprint into an edit panel with its images, and sends fingerprint work to
' one or more devices. EncheComboBiometria fills the two scanner-type combos from tipos_scanner
' and a few config flags that change the labels. CarregaDados reads the first selected dgvGRADE
' row, fetches the stored record through PessoasDigitais, rebuilds lstTEMPLATES for the image
' viewer and sets melhor_template, then calls EncheCombos before matching the row's type to a
' combo item. ProcessaComunicacao takes an array of device IDs, chooses one action from whichever
' optCOM_ button is checked, and runs it on each device. It changes controls through Me.Invoke and
' clears comunicando when it ends.
Imports System.Net.Mail
Imports Galnelia.EstacionamentoWinforms.clsDLLComunicador
Imports System.Drawing.Printing
Imports System.Runtime.Serialization.Formatters.Binary
Imports System.Media
Imports System.Security.Cryptography.X509Certificates
Imports System.Net.Security
Imports Galnelia.Comum

Partial Public Class frmPESSOA_DIGITAIS
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Builds two DataTables with the same id/texto layout, one for cboTIPO_BIOMETRIA and one for
    ''' cmbSEL_EQUIP. Rows follow the fixed order of the checks below, not the order of
    ''' tipos_scanner. For example, tipos_scanner = {Sagem, Henry7x} with EsconderNaoInformado False
    ''' gives the first combo "Não Informado, Henry 7x, Digicon/Sagem" and the second combo "Henry
    ''' 7x, Digicon/Sagem".
    ''' </summary>
    Private Sub EncheComboBiometria(Optional ByVal EsconderNaoInformado As Boolean = False)

        Dim tabela_tipos_biometria As New DataTable
        Dim tabela_tipos_scanners As New DataTable

        ' The id column uses the enum type, so the bound value is a TiposBiometrias; CarregaDados
        ' reads it back through DataRowView("id") and compares it as a Short.
        tabela_tipos_biometria.Columns.Add("id", GetType(ScannersDigitais.TiposBiometrias))
        tabela_tipos_biometria.Columns.Add("texto", GetType(String))

        tabela_tipos_scanners.Columns.Add("id", GetType(ScannersDigitais.TiposBiometrias))
        tabela_tipos_scanners.Columns.Add("texto", GetType(String))

        ' "Não Informado" only goes into the biometry table. Hiding it also locks the combo, so
        ' the user cannot choose a type.
        If Not EsconderNaoInformado Then
            tabela_tipos_biometria.Rows.Add(ScannersDigitais.TiposBiometrias.NaoInformado, "Não Informado")
            cboTIPO_BIOMETRIA.Enabled = True
        Else
            cboTIPO_BIOMETRIA.Enabled = False
        End If

        ' Array.IndexOf returns -1 when the type is absent. Each block below uses the same test,
        ' so a type appears once at most, whatever duplicates tipos_scanner holds.
        If Array.IndexOf(Me.tipos_scanner, ScannersDigitais.TiposBiometrias.Henry7x) > -1 Then
            tabela_tipos_biometria.Rows.Add(ScannersDigitais.TiposBiometrias.Henry7x, "Henry 7x")
            tabela_tipos_scanners.Rows.Add(ScannersDigitais.TiposBiometrias.Henry7x, "Henry 7x")
        End If

        If Array.IndexOf(Me.tipos_scanner, ScannersDigitais.TiposBiometrias.TopData) > -1 Then
            tabela_tipos_biometria.Rows.Add(ScannersDigitais.TiposBiometrias.TopData, "Topdata")
            tabela_tipos_scanners.Rows.Add(ScannersDigitais.TiposBiometrias.TopData, "Topdata")
        End If

        If Array.IndexOf(Me.tipos_scanner, ScannersDigitais.TiposBiometrias.Handkey) > -1 Then
            tabela_tipos_biometria.Rows.Add(ScannersDigitais.TiposBiometrias.Handkey, "Handkey")
            tabela_tipos_scanners.Rows.Add(ScannersDigitais.TiposBiometrias.Handkey, "Handkey")
        End If

        If Array.IndexOf(Me.tipos_scanner, ScannersDigitais.TiposBiometrias.Sagem) > -1 Then
            tabela_tipos_biometria.Rows.Add(ScannersDigitais.TiposBiometrias.Sagem, "Digicon/Sagem")
            tabela_tipos_scanners.Rows.Add(ScannersDigitais.TiposBiometrias.Sagem, "Digicon/Sagem")
        End If

        If Array.IndexOf(Me.tipos_scanner, ScannersDigitais.TiposBiometrias.Inova) > -1 Then
            ' EQUIP_INOVACESSO must parse as True to select the "Inova" label; an empty, False or
            ' non-boolean value gives "Tecnibra".
            Dim EquipInova As Boolean
            Boolean.TryParse(DLLSessao.LerConfig("EQUIP_INOVACESSO"), EquipInova)
            Dim nome_tiposcanner As String = If(EquipInova, "Inova", "Tecnibra")

            tabela_tipos_biometria.Rows.Add(ScannersDigitais.TiposBiometrias.Inova, nome_tiposcanner)
            tabela_tipos_scanners.Rows.Add(ScannersDigitais.TiposBiometrias.Inova, nome_tiposcanner)
        End If

        If Array.IndexOf(Me.tipos_scanner, ScannersDigitais.TiposBiometrias.Trix) > -1 Then
            tabela_tipos_biometria.Rows.Add(ScannersDigitais.TiposBiometrias.Trix, "Trix XTM")
            tabela_tipos_scanners.Rows.Add(ScannersDigitais.TiposBiometrias.Trix, "Trix XTM")
        End If

        If Array.IndexOf(Me.tipos_scanner, ScannersDigitais.TiposBiometrias.Primme) > -1 Then
            tabela_tipos_biometria.Rows.Add(ScannersDigitais.TiposBiometrias.Primme, "Primme / Argos")
            tabela_tipos_scanners.Rows.Add(ScannersDigitais.TiposBiometrias.Primme, "Primme / Argos")
        End If

        If Array.IndexOf(Me.tipos_scanner, ScannersDigitais.TiposBiometrias.Galnelia) > -1 Then
            tabela_tipos_biometria.Rows.Add(ScannersDigitais.TiposBiometrias.Galnelia, "Galnelia")
            tabela_tipos_scanners.Rows.Add(ScannersDigitais.TiposBiometrias.Galnelia, "Galnelia")
        End If

        If Array.IndexOf(Me.tipos_scanner, ScannersDigitais.TiposBiometrias.Anviz) > -1 Then
            Dim nome_biometria As String = "Anviz"
            Dim Usa_BioIT As Boolean
            ' Only a value that Boolean.TryParse reads as True renames Anviz to BioIT; an empty or
            ' malformed setting keeps "Anviz". CarregaDados and ProcessaComunicacao read the same
            ' flag to swap the label in their texts.
            Boolean.TryParse(DLLSessao.LerConfig("USAR_BIOIT"), Usa_BioIT)
            If Usa_BioIT Then
                nome_biometria = "BioIT"
            End If

            tabela_tipos_biometria.Rows.Add(ScannersDigitais.TiposBiometrias.Anviz, nome_biometria)
            tabela_tipos_scanners.Rows.Add(ScannersDigitais.TiposBiometrias.Anviz, nome_biometria)
        End If

        If Array.IndexOf(Me.tipos_scanner, ScannersDigitais.TiposBiometrias.Coisa) > -1 Then
            tabela_tipos_biometria.Rows.Add(ScannersDigitais.TiposBiometrias.Coisa, "Proveu/Virdi")
            tabela_tipos_scanners.Rows.Add(ScannersDigitais.TiposBiometrias.Coisa, "Proveu/Virdi")
        End If

        If Array.IndexOf(Me.tipos_scanner, ScannersDigitais.TiposBiometrias.Cama2000) > -1 Then
            tabela_tipos_biometria.Rows.Add(ScannersDigitais.TiposBiometrias.Cama2000, "Cama-2000")
            tabela_tipos_scanners.Rows.Add(ScannersDigitais.TiposBiometrias.Cama2000, "Cama-2000")
        End If

        If Array.IndexOf(Me.tipos_scanner, ScannersDigitais.TiposBiometrias.Vetronic) > -1 Then
            tabela_tipos_biometria.Rows.Add(ScannersDigitais.TiposBiometrias.Vetronic, "Vetronic")
            tabela_tipos_scanners.Rows.Add(ScannersDigitais.TiposBiometrias.Vetronic, "Vetronic")
        End If

        If Array.IndexOf(Me.tipos_scanner, ScannersDigitais.TiposBiometrias.DimepSagem) > -1 Then
            tabela_tipos_biometria.Rows.Add(ScannersDigitais.TiposBiometrias.DimepSagem, "Dimep/Sagem")
            tabela_tipos_scanners.Rows.Add(ScannersDigitais.TiposBiometrias.DimepSagem, "Dimep/Sagem")
        End If

        If Array.IndexOf(Me.tipos_scanner, ScannersDigitais.TiposBiometrias.MadisSagem) > -1 Then
            tabela_tipos_biometria.Rows.Add(ScannersDigitais.TiposBiometrias.MadisSagem, "Madis/Sagem")
            tabela_tipos_scanners.Rows.Add(ScannersDigitais.TiposBiometrias.MadisSagem, "Madis/Sagem")
        End If

        If Array.IndexOf(Me.tipos_scanner, ScannersDigitais.TiposBiometrias.DigitalPersona) > -1 Then
            Dim nome_biometria As String = "Biometrix"
            Dim Equip_ZK As Boolean
            ' EQUIP_ZK is checked first, and EQUIP_CONTROL_ID is read only when it is not True.
            ' Both True gives "ZK"; neither gives "Biometrix". With the Control ID flag set, this
            ' label matches the ControlID entry, but the two rows keep different ids.
            Boolean.TryParse(DLLSessao.LerConfig("EQUIP_ZK"), Equip_ZK)
            If Equip_ZK Then
                nome_biometria = "ZK"
            Else
                Dim Equip_ControlID As Boolean
                Boolean.TryParse(DLLSessao.LerConfig("EQUIP_CONTROL_ID"), Equip_ControlID)
                If Equip_ControlID Then
                    nome_biometria = "Control ID"
                End If
            End If

            tabela_tipos_biometria.Rows.Add(ScannersDigitais.TiposBiometrias.DigitalPersona, nome_biometria)
            tabela_tipos_scanners.Rows.Add(ScannersDigitais.TiposBiometrias.DigitalPersona, nome_biometria)
        End If

        If Array.IndexOf(Me.tipos_scanner, ScannersDigitais.TiposBiometrias.TrixNeokoros) > -1 Then
            tabela_tipos_biometria.Rows.Add(ScannersDigitais.TiposBiometrias.TrixNeokoros, "Trix - Neokoros")
            tabela_tipos_scanners.Rows.Add(ScannersDigitais.TiposBiometrias.TrixNeokoros, "Trix - Neokoros")
        End If

        If Array.IndexOf(Me.tipos_scanner, ScannersDigitais.TiposBiometrias.RwZigLock) > -1 Then
            tabela_tipos_biometria.Rows.Add(ScannersDigitais.TiposBiometrias.RwZigLock, "RW - ZigLock")
            tabela_tipos_scanners.Rows.Add(ScannersDigitais.TiposBiometrias.RwZigLock, "RW - ZigLock")
        End If

        If Array.IndexOf(Me.tipos_scanner, ScannersDigitais.TiposBiometrias.Virdi) > -1 Then
            tabela_tipos_biometria.Rows.Add(ScannersDigitais.TiposBiometrias.Virdi, "Virdi")
            tabela_tipos_scanners.Rows.Add(ScannersDigitais.TiposBiometrias.Virdi, "Virdi")
        End If

        If Array.IndexOf(Me.tipos_scanner, ScannersDigitais.TiposBiometrias.ControlID) > -1 Then
            tabela_tipos_biometria.Rows.Add(ScannersDigitais.TiposBiometrias.ControlID, "Control ID")
            tabela_tipos_scanners.Rows.Add(ScannersDigitais.TiposBiometrias.ControlID, "Control ID")
        End If

        If Array.IndexOf(Me.tipos_scanner, ScannersDigitais.TiposBiometrias.GalneliaBioWeb) > -1 Then
            tabela_tipos_biometria.Rows.Add(ScannersDigitais.TiposBiometrias.GalneliaBioWeb, "Galnelia BioWeb")
            tabela_tipos_scanners.Rows.Add(ScannersDigitais.TiposBiometrias.GalneliaBioWeb, "Galnelia BioWeb")
        End If

        ' DataSource is set after DisplayMember and ValueMember, so the combo binds once with the
        ' right columns.
        cboTIPO_BIOMETRIA.DisplayMember = "texto"
        cboTIPO_BIOMETRIA.ValueMember = "id"
        cboTIPO_BIOMETRIA.DataSource = tabela_tipos_biometria

        ' This list never has the "Não Informado" row, so every entry is a real scanner type.
        cmbSEL_EQUIP.DisplayMember = "texto"
        cmbSEL_EQUIP.ValueMember = "id"
        cmbSEL_EQUIP.DataSource = tabela_tipos_scanners

    End Sub

    Private Sub cmdPIC_FECHAR_Click(sender As System.Object, e As System.EventArgs) Handles cmdPIC_FECHAR.Click
        pnlVER_DIGITAL.Visible = False
    End Sub

    Private Sub cmdABRIR_IMAGEM_Click(sender As System.Object, e As System.EventArgs) Handles cmdABRIR_IMAGEM.Click
        ' SelectedIndex is -1 when no image is chosen, and indexing lstTEMPLATES with it would
        ' fail.
        If cmbIMAGENS.SelectedIndex < 0 Then
            Beep()
            Exit Sub
        End If
        ' Uses the combo position as the list index, so cmbIMAGENS entries must match lstTEMPLATES
        ' position by position.
        Me.picVER_DIGITAL.Image = Me.lstTEMPLATES(cmbIMAGENS.SelectedIndex).Imagem
        pnlVER_DIGITAL.Visible = True
        pnlVER_DIGITAL.BringToFront()
    End Sub

    ''' <summary>
    ''' Fills the edit panel from the first selected grid row and the stored record. It leaves early
    ''' when nothing is selected, when an edit is already open, or when the device type cannot be
    ''' used here.
    ''' </summary>
    Private Sub CarregaDados()

        Dim stuINFO As New Galnelia.Comum.PessoasDigitais.stuDIGITAL
        Dim busca_digital As New Galnelia.Comum.PessoasDigitais(DLLSessao)

        Dim cont As Integer
        Dim templateLocal As ScannersDigitais.TemplateScanner = Nothing
        Dim usuario_comum As New Galnelia.Comum.Usuarios(DLLSessao)

        If Me.dgvGRADE.SelectedRows.Count = 0 Then
            Exit Sub
        End If
        ' A visible pnlDIGITAL means another edit is in progress; reloading now would overwrite
        ' its fields.
        If pnlDIGITAL.Visible = True Then
            MsgBox(DLLSessao.TraduzPalavra("Você deve terminar a tarefa atual antes de alterar uma biometria"), MsgBoxStyle.Exclamation)
            Exit Sub
        End If

        LimpaPrimeiraDigital()

        Dim linhasgrade = dgvGRADE.SelectedRows

        cmbIMAGENS.Enabled = True
        cmdABRIR_IMAGEM.Enabled = True

        txtDEDO.Text = linhasgrade(0).Cells("dedo_nome").Value.ToString()

        Dim Usa_BioIT As Boolean
        Boolean.TryParse(DLLSessao.LerConfig("USAR_BIOIT"), Usa_BioIT)
        If Usa_BioIT Then
            ' Each "Anviz" in the template code is shown as "BioIT" on screen only; the grid value
            ' is left as it is.
            txtCODIGO.Text = linhasgrade(0).Cells("template_codigo").Value.ToString().Replace("Anviz", "BioIT")
        Else
            txtCODIGO.Text = linhasgrade(0).Cells("template_codigo").Value.ToString()
        End If

        Me.chkMASTER.Checked = CBool(linhasgrade(0).Cells("master").Value)
        Me.chkPANICO.Checked = CBool(linhasgrade(0).Cells("panico").Value)

        ' The quality text may be DBNull in the grid; it is shown as an empty box.
        If IsDBNull(linhasgrade(0).Cells("texto_qualidade").Value) Then
            txtQUALIDADE.Text = ""
        Else
            txtQUALIDADE.Text = linhasgrade(0).Cells("texto_qualidade").Value.ToString()
        End If

        busca_digital.LocalizarDigital(CInt(linhasgrade(0).Cells("ID").Value), stuINFO)

        ' The list is cleared first so images from the record shown before do not remain.
        Me.lstTEMPLATES.Clear()

        ' For GalneliaBioWeb the template bytes are the image itself, turned into one Image by
        ' ImageConverter. Other types give one list entry per image in ImagensDigitais, and none
        ' when that array is Nothing.
        If stuINFO.TipoBiometria = ScannersDigitais.TiposBiometrias.GalneliaBioWeb Then
            Dim conversorDeImagem As New System.Drawing.ImageConverter

            templateLocal.Imagem = CType(conversorDeImagem.ConvertFrom(stuINFO.Template), System.Drawing.Image)
            Me.lstTEMPLATES.Add(templateLocal)
        Else
            If Not IsNothing(stuINFO.ImagensDigitais) Then
                For cont = 0 To stuINFO.ImagensDigitais.Length - 1
                    templateLocal.Imagem = stuINFO.ImagensDigitais(cont)
                    Me.lstTEMPLATES.Add(templateLocal)
                Next
            End If
        End If

        ' Combos are filled before the type lookup below, because the loop scans cboTIPO_BIOMETRIA
        ' items.
        EncheCombos()

        tipo_biometria_selecionada = ScannersDigitais.TiposBiometrias.NaoInformado
        'Verifica se a biometria foi criada por algum scanner em específico
        If Not String.IsNullOrEmpty(linhasgrade(0).Cells("tipo_biometria").Value.ToString()) Then
            cboTIPO_BIOMETRIA.Enabled = False
            ' The column holds the type's number as text, so it is converted to Short and then to
            ' the enum.
            tipo_biometria_selecionada = CType(CShort(linhasgrade(0).Cells("tipo_biometria").Value.ToString()), ScannersDigitais.TiposBiometrias)

            ' Leaves before the panel is shown, so this device type cannot be edited here.
            If tipo_biometria_selecionada = ScannersDigitais.TiposBiometrias.ValidatorAlfanet466 Then
                MsgBox(DLLSessao.TraduzPalavra("Opção indisponível para este equipamento"), MsgBoxStyle.Exclamation)
                Exit Sub
            End If

            'Caso o scanner não esteja disponível, o processo de gestão deve avisar o usuário que o template não é compatível
            Dim exibimsg As Boolean = False

            ' The combos have no entry for the two-finger TopData variant, so it is matched to the
            ' TopData entry.
            If tipo_biometria_selecionada = ScannersDigitais.TiposBiometrias.TopDataDoisDedos Then
                tipo_biometria_selecionada = ScannersDigitais.TiposBiometrias.TopData
            End If

            ' Finds the combo row whose id equals the type; exibimsg records whether one was
            ' found. For example, with the Sagem type and items Não Informado, Henry 7x,
            ' Digicon/Sagem, the index is 2. A type missing from tipos_scanner leaves no
            ' selection.
            Dim ultimoIndice = Me.cboTIPO_BIOMETRIA.Items.Count - 1

            For cont = 0 To ultimoIndice
                If CShort(DirectCast(cboTIPO_BIOMETRIA.Items(cont), DataRowView)("id")) = CShort(tipo_biometria_selecionada) Then
                    Me.cboTIPO_BIOMETRIA.SelectedIndex = cont
                    exibimsg = True
                    Exit For
                End If
            Next
            If exibimsg = False Then
                Me.cboTIPO_BIOMETRIA.SelectedIndex = -1
            End If
        Else
            ' A record with no type keeps the combo enabled so the user can pick one.
            cboTIPO_BIOMETRIA.Enabled = True
        End If

        ' Imagem is cleared because templateLocal still holds the last image from the loop above.
        ' melhor_template keeps only the stored template bytes and quality.
        templateLocal.Imagem = Nothing
        templateLocal.Template = stuINFO.Template
        templateLocal.Qualidade = stuINFO.TemplateQualidade
        Me.melhor_template = templateLocal

        ' Gives text like "name - dd/MM/yyyy HH:mm:ss" for the creation record.
        Me.txtINCLUIDO.Text = usuario_comum.RetornaNome(stuINFO.ControleReg.CriacaoIDUsuario) & " - " & stuINFO.ControleReg.CriacaoData.ToString("dd/MM/yyyy HH:mm:ss")

        ' An AlteracaoIDUsuario of 0 means the record was never changed, so txtALTERADO is not
        ' written.
        If stuINFO.ControleReg.AlteracaoIDUsuario <> 0 Then
            Me.txtALTERADO.Text = usuario_comum.RetornaNome(stuINFO.ControleReg.AlteracaoIDUsuario) & " - " & stuINFO.ControleReg.AlteracaoData.ToString("dd/MM/yyyy HH:mm:ss")
        End If

        pnlUSUARIOS.Visible = True

        ' The record ID goes in the panel's Tag so later steps on this panel know which
        ' fingerprint they edit.
        Me.pnlDIGITAL.Tag = linhasgrade(0).Cells("ID").Value
        ' The height is set before CentralizaObjeto so the centering uses the panel's final size.
        Me.pnlDIGITAL.Height = 345

        CentralizaObjeto(Me.pnlDIGITAL, Me)

        Me.pnlDIGITAL.Visible = True
        Me.pnlDIGITAL.BringToFront()

        ' Handkey and RwZigLock records show a fixed picture and turn off the image viewer. Inova
        ' does this only when cmbCAP_EQUIP's value is 0, and it replaces the picture only when
        ' EQUIP_INOVACESSO is empty.
        If tipo_biometria_selecionada = ScannersDigitais.TiposBiometrias.Handkey Then
            Me.imgDIG_PRINC.Image = My.Resources.mao
            Me.cmbIMAGENS.Enabled = False
            Me.cmdABRIR_IMAGEM.Enabled = False
        ElseIf tipo_biometria_selecionada = ScannersDigitais.TiposBiometrias.RwZigLock Then
            Me.imgDIG_PRINC.Image = My.Resources.biometriaZigLock
            Me.cmbIMAGENS.Enabled = False
            Me.cmdABRIR_IMAGEM.Enabled = False
        ElseIf tipo_biometria_selecionada = ScannersDigitais.TiposBiometrias.Inova And CInt(Me.cmbCAP_EQUIP.SelectedValue) = 0 Then
            If DLLSessao.LerConfig("EQUIP_INOVACESSO") = String.Empty Then
                Me.imgDIG_PRINC.Image = My.Resources.biometria
            End If
            Me.cmbIMAGENS.Enabled = False
            Me.cmdABRIR_IMAGEM.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Needs the operator password first. With no selected row, CarregaDados just returns without a
    ''' beep.
    ''' </summary>
    Private Sub dgvGRADE_CellDoubleClick(sender As Object, e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgvGRADE.CellDoubleClick
        If Testa_Senha(Usuarios.TipoSenha.Operador) = False Then Exit Sub
        CarregaDados()
    End Sub

    Private Sub btnALTERAR_Click(sender As System.Object, e As System.EventArgs) Handles btnALTERAR.Click

        If Testa_Senha(Usuarios.TipoSenha.Operador) = False Then Exit Sub

        ' Unlike the double-click path, the button beeps when no row is selected.
        If Me.dgvGRADE.SelectedRows.Count = 0 Then
            Beep()
        Else
            CarregaDados()
        End If

    End Sub

    Private Sub btnCOM_FECHAR_Click(sender As System.Object, e As System.EventArgs) Handles btnCOM_FECHAR.Click
        pnlCOMUNICAR.Visible = False
    End Sub

    ''' <summary>
    ''' Receives the device IDs as Object; DirectCast throws unless the argument really is an
    ''' Integer array. Only the first checked option among update, delete, receive and enroll is
    ''' used, in that order.
    ''' </summary>
    Private Sub ProcessaComunicacao(ByVal objARRAY As [Object])
        Dim idsEQUIPs As Integer() = DirectCast(objARRAY, Integer())
        Dim objDADOS As New Galnelia.Comum.DataTableListaDigitais With {.minhaSESSAO = DLLSessao}
        Dim tratApagar As New List(Of Tuple(Of String, ScannersDigitais.TiposBiometrias))
        Dim stuRESP As New stuRESPOSTA_OFFLINE
        Dim cont As Integer
        Dim minhaBiometria As ScannersDigitais.TiposBiometrias
        Dim nome_dedo As String

        Cursor.Current = Cursors.WaitCursor
        ' The panel is hidden through Invoke so the control changes on the thread that owns the
        ' form.
        Me.Invoke(New dlgCONTROLE_Visivel(AddressOf CONTROLE_Visivel), Me.pnlCOMUNICAR, False)

        If Me.optCOM_ATUALIZAR.Checked = True Then
            MensagemProcesso(True, DLLSessao.TraduzPalavra("Atualizando biometrias"))
        ElseIf Me.optCOM_EXCLUIR.Checked = True Then
            MensagemProcesso(True, DLLSessao.TraduzPalavra("Excluindo biometrias"))
        ElseIf Me.optCOM_RECEBER.Checked = True Then
            MensagemProcesso(True, DLLSessao.TraduzPalavra("Recebendo biometrias"))
        ElseIf Me.optCOM_CADASTRAR.Checked = True Then
            MensagemProcesso(True, DLLSessao.TraduzPalavra("Cadastrando biometria"))
        End If

        With Me.dgvGRADE
            minhaBiometria = ScannersDigitais.TiposBiometrias.NaoInformado

            ' Loops over every grid row, not only the selected ones.
            For cont = 0 To .Rows.Count - 1
                ' minhaBiometria is reset for each row and only changes when the row has a
                ' type. A row with an empty tipo_biometria is therefore treated as not informed.
                minhaBiometria = ScannersDigitais.TiposBiometrias.NaoInformado
                If Not String.IsNullOrEmpty(.Rows(cont).Cells("tipo_biometria").Value.ToString()) Then
                    minhaBiometria = CType(CShort(.Rows(cont).Cells("tipo_biometria").Value.ToString()), ScannersDigitais.TiposBiometrias)
                End If

                If Me.optCOM_ATUALIZAR.Checked = True Then
                    If Not String.IsNullOrEmpty(.Rows(cont).Cells("tipo_biometria").Value.ToString()) Then
                        minhaBiometria = CType(CShort(.Rows(cont).Cells("tipo_biometria").Value.ToString()), ScannersDigitais.TiposBiometrias)
                    End If

                    ' DigitalPersona rows send the "dedo" column instead of the finger's display
                    ' name.
                    nome_dedo = CStr(.Rows(cont).Cells("dedo_nome").Value)
                    If minhaBiometria = ScannersDigitais.TiposBiometrias.DigitalPersona Then
                        nome_dedo = CStr(.Rows(cont).Cells("dedo").Value)
                    End If

                    objDADOS.IncluirLinha(Me.PessoaNIdentificador, nome_dedo, CBool(.Rows(cont).Cells("master").Value), CBool(.Rows(cont).Cells("panico").Value), CStr(.Rows(cont).Cells("template_codigo").Value), minhaBiometria)
                ElseIf Me.optCOM_EXCLUIR.Checked = True Then
                    ' For delete, each row gives a (template code, type) pair; later, each device
                    ' gets only the pairs of its own type.
                    tratApagar.Add(New Tuple(Of String, ScannersDigitais.TiposBiometrias)(CStr(.Rows(cont).Cells("template_codigo").Value), minhaBiometria))
                End If
            Next
        End With

        ' Receive and enroll send one blank row for the person and ignore the grid.
        If Me.optCOM_RECEBER.Checked OrElse Me.optCOM_CADASTRAR.Checked Then
            objDADOS.IncluirLinha(Me.PessoaNIdentificador, "", False, False, "", ScannersDigitais.TiposBiometrias.NaoInformado)
        End If

        stuRESP.MensagemErro = ""

        Dim objEq As New Galnelia.Comum.Equipamentos(DLLSessao)
        Dim houveFalha As Boolean = False
        Dim msgFalha As String = ""

        For cont = 0 To idsEQUIPs.Length - 1
            ' Each device gets its own ComunicacaoOffline, which is disposed at the end of its
            ' pass through the loop.
            Using ObjComu As New Galnelia.Estacionamento.ComunicacaoOffline(DLLSessao)
                If Me.optCOM_ATUALIZAR.Checked = True Then
                    stuRESP = ObjComu.EnviaDigitais(idsEQUIPs(cont), objDADOS)
                ElseIf Me.optCOM_EXCLUIR.Checked = True Then
                    ' Anviz devices are skipped here with a warning; removal for them goes through
                    ' the biometrics maintenance screen.
                    If Tem_Anviz(idsEQUIPs(cont)) Then
                        Dim Usa_BioIT As Boolean
                        Boolean.TryParse(DLLSessao.LerConfig("USAR_BIOIT"), Usa_BioIT)
                        MsgBox(DLLSessao.TraduzPalavra("Para equipamentos " & If(Usa_BioIT, "BioIT", "Anviz") & ", utilize a tela de manutenção de biometrias para excluir a biometria"), MsgBoxStyle.Exclamation)
                    Else
                        Dim lstArray As New ListaEquipamentosDisponiveis(DLLSessao)
                        ' The single-slot array starts as Nothing; it stays empty unless the
                        ' device is Interlaken, NeokorosSdk or RwZigLock.
                        Dim codigosArray(0) As String

                        ' These three device kinds delete by person, by PessoaID or by identifier,
                        ' rather than by template code.
                        If lstArray.EhInterlaken(idsEQUIPs(cont)) Then
                            codigosArray(0) = Me.PessoaID.ToString()
                        ElseIf lstArray.EhNeokorosSdk(idsEQUIPs(cont)) Then
                            codigosArray(0) = Me.PessoaNIdentificador
                        ElseIf lstArray.EhRwZigLock(idsEQUIPs(cont)) Then
                            codigosArray(0) = Me.PessoaID.ToString()
                        End If

                        If Not String.IsNullOrEmpty(codigosArray(0)) Then
                            stuRESP = ObjComu.ApagarDigitais(idsEQUIPs(cont), codigosArray)
                        Else
                            Dim objEquipamento As New Galnelia.Comum.Equipamentos(DLLSessao)
                            ' Keeps only the template codes whose type equals the device's type.
                            ' For example, the pairs ("A", Sagem) and ("B", Henry7x) sent to a
                            ' Henry7x device give {"B"}. A device type with no matching rows gets
                            ' an empty array.
                            Dim tipoPermitido = objEquipamento.RetornaTipoBiometria(idsEQUIPs(cont))
                            Dim todosTemplates =
                                (From grp In tratApagar _
                                 Where grp.Item2 = tipoPermitido).Select(Function(x) x.Item1).ToArray()
                            stuRESP = ObjComu.ApagarDigitais(idsEQUIPs(cont), todosTemplates)
                        End If
                    End If
                ElseIf Me.optCOM_RECEBER.Checked = True Then
                    stuRESP = ObjComu.ReceberDigitaisPessoa(idsEQUIPs(cont), Me.PessoaNIdentificador, False)
                ElseIf Me.optCOM_CADASTRAR.Checked = True Then
                    stuRESP = ObjComu.CadastrarBiometria(idsEQUIPs(cont), Me.PessoaNIdentificador)
                End If
            End Using
            ' A failure does not stop the loop; the other devices are still processed.
            If stuRESP.ErroComunicacao = True Then
                houveFalha = True
                msgFalha = stuRESP.MensagemErro
            End If
        Next

        Cursor.Current = Cursors.Default

        ' A failure from any equipment in the loop is reported, with the message of the last
        ' one that failed. On the Anviz exclusion path stuRESP is not assigned, so it
        ' keeps the previous equipment's result.
        If houveFalha Then
            MsgBox(msgFalha, MsgBoxStyle.Critical)
        Else
            ' The grid is reloaded only when every device succeeded, through Invoke so it runs on
            ' the form's thread.
            Me.Invoke(
                Sub()
                    Atualiza_Grade()
                End Sub
            )
        End If

        ' The progress message and the comunicando flag are cleared whether or not a device
        ' failed.
        MensagemProcesso(False, "")
        Me.comunicando = False
    End Sub

    ''' <summary>
    ''' Looks up the device, maps its Tipo to a brand name, and compares it without regard to case.
    ''' For example, "Anviz" or "anviz" both return True.
    ''' </summary>
    Public Function Tem_Anviz(ByVal idEQUIP As Integer) As Boolean
        Dim objEQUIP As New Galnelia.Comum.Equipamentos(DLLSessao)
        Dim stuEQUIP As New Galnelia.Comum.Equipamentos.stuEQUIPAMENTO
        Dim listaEQUIPS As New Galnelia.Comum.ListaEquipamentosDisponiveis(DLLSessao)

        objEQUIP.LocalizarEquipamento(idEQUIP, stuEQUIP)
        If listaEQUIPS.RetornaMarca(stuEQUIP.Tipo).ToUpper() = "ANVIZ" Then
            Return True
        End If
        Return False
    End Function

End Class
