' Lists the stored biometric records of one person in dgvGRADE and starts the flow for adding a
' new one, sending the user to the photo, equipment selection or capture panel by biometric type
' and setup. Atualiza_Grade fills the grid, and RetornaNomeDedo and VerificarLimiteMaximoCadastro
' then count its rows, so the grid must be loaded before an inclusion starts. btnINCLUIR_Click
' resets the capture panel, sets its Tag to 0 and calls lnkCAPTURAR_LinkClicked with Nothing
' arguments. That handler treats a Nothing event argument as a call from code and a real one as a
' user click. Shared state includes tipo_biometria_selecionada, tipos_scanner and
' m_ehTopdataBiometriaLC, which VerificarTopdataBiometriaLC sets from the selected type.
Imports Galnelia.Comum
Imports Galnelia.Estacionamento
Imports System.Text

Partial Public Class frmPESSOA_DIGITAIS
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Loads the person's records ordered by type and finger and adds four display columns computed
    ''' per row. The grid is then configured by column position, so the SELECT column order and the
    ''' order of the Columns.Add calls below fix every index used further down.
    ''' </summary>
    Private Sub Atualiza_Grade()
        Dim retorno As DataTable
        Dim i As Integer
        Dim nomeBiometria As String
        Dim fabricante_biometria As ScannersDigitais.TiposBiometrias
        Dim utilizar As Boolean
        Dim usarLeitorDigitalBioIT As Boolean

        Dim Consultas As New Consultas(DLLSessao)

        Dim SQL As New System.Text.StringBuilder
        SQL.Append("SELECT ID, template_codigo, dedo, master, panico, criacao_usu_id, criacao_data, ")
        SQL.Append("alteracao_usu_id, alteracao_data, template_qualidade, tipo_biometria ")
        SQL.Append("FROM pessoas_digitais ")
        SQL.Append("WHERE pessoa_id = ")
        SQL.Append(Me.PessoaID)
        SQL.Append(" ORDER BY tipo_biometria, dedo")

        ' Retorna os dados dos usuários para o Grid
        retorno = Consultas.RetornaTabela(SQL.ToString)

        With retorno
            ' These go after the eleven selected columns, so dedo_nome, data, biometria_nome and
            ' texto_qualidade become grid columns 11 to 14.
            .Columns.Add("dedo_nome", GetType(String))
            .Columns.Add("data", GetType(Date))
            .Columns.Add("biometria_nome", GetType(String))
            .Columns.Add("texto_qualidade", GetType(String))

            For i = 0 To .Rows.Count - 1
                'Verifica se ja houve alteracao no cadastro
                If IsDBNull(.Rows(i)("alteracao_data")) Then
                    ' The shown date is the last change when there is one, otherwise the creation
                    ' date.
                    .Rows(i)("data") = .Rows(i)("criacao_data")
                Else
                    .Rows(i)("data") = .Rows(i)("alteracao_data")
                End If

                'Converte numero do dedo para letra
                If CInt(.Rows(i)("dedo").ToString) = 10 Then
                    .Rows(i)("dedo_nome") = "FACE"
                Else
                    ' Finger numbers map to letters by adding the code of "A": 0 gives "A", 3
                    ' gives "D"; only 10 is shown as FACE.
                    .Rows(i)("dedo_nome") = Chr(CInt(.Rows(i)("dedo")) + 65)
                End If

                If IsDBNull(.Rows(i)("tipo_biometria")) Then
                    ' A null type becomes -1 so the Select Case below can label it "Não
                    ' informado". A type with no matching case leaves biometria_nome null.
                    fabricante_biometria = -1
                Else
                    fabricante_biometria = CShort(.Rows(i)("tipo_biometria").ToString)
                End If

                Select Case fabricante_biometria
                    Case -1
                        .Rows(i)("biometria_nome") = "Não informado"
                    Case ScannersDigitais.TiposBiometrias.HenryVS7x
                        .Rows(i)("biometria_nome") = "Henry 7x"
                    Case ScannersDigitais.TiposBiometrias.TopDataNitgem
                        .Rows(i)("biometria_nome") = "Topdata Nitgen"
                    Case ScannersDigitais.TiposBiometrias.TOPDATA_LC
                        .Rows(i)("biometria_nome") = "Topdata LC"
                    Case ScannersDigitais.TiposBiometrias.Handkey
                        .Rows(i)("biometria_nome") = "Handkey"
                    Case ScannersDigitais.TiposBiometrias.Sagem
                        .Rows(i)("biometria_nome") = "Digicon - Sagem"
                    Case ScannersDigitais.TiposBiometrias.Tecnibra
                        ' EQUIP_INOVACESSO must parse as True; an empty, False or non-boolean value
                        ' gives "Tecnibra".
                        Dim EquipInova As Boolean
                        Boolean.TryParse(DLLSessao.LerConfig("EQUIP_INOVACESSO"), EquipInova)
                        If EquipInova Then
                            .Rows(i)("biometria_nome") = "Inovacesso"
                        Else
                            .Rows(i)("biometria_nome") = "Tecnibra"
                        End If
                    Case ScannersDigitais.TiposBiometrias.TrixXTM
                        .Rows(i)("biometria_nome") = "Trix XTM"
                    Case ScannersDigitais.TiposBiometrias.PRIMME
                        .Rows(i)("biometria_nome") = "Primme / Argos"
                    Case ScannersDigitais.TiposBiometrias.Galnelia
                        .Rows(i)("biometria_nome") = "Galnelia"
                    Case ScannersDigitais.TiposBiometrias.BioIT
                        nomeBiometria = "Anviz"
                        ' TryParse sets the flag to False when the setting does not parse, so a
                        ' value left over from an earlier row does not carry into this one.
                        Boolean.TryParse(DLLSessao.LerConfig("USAR_BIOIT"), usarLeitorDigitalBioIT)
                        If usarLeitorDigitalBioIT Then
                            nomeBiometria = "BioIT"
                        End If
                        .Rows(i)("biometria_nome") = nomeBiometria
                    Case ScannersDigitais.TiposBiometrias.Biometrix
                        nomeBiometria = "Biometrix"
                        ' ZK is checked before Control ID, so the label is "ZK" when both settings
                        ' are True. It stays "Biometrix" when neither parses as True.
                        Boolean.TryParse(DLLSessao.LerConfig("EQUIP_ZK"), utilizar)
                        If utilizar Then
                            nomeBiometria = "ZK"
                        Else
                            Boolean.TryParse(DLLSessao.LerConfig("EQUIP_CONTROL_ID"),
                                             utilizar)
                            If utilizar Then
                                nomeBiometria = "Control ID"
                            End If
                        End If
                        .Rows(i)("biometria_nome") = nomeBiometria
                    Case ScannersDigitais.TiposBiometrias.Proveu
                        .Rows(i)("biometria_nome") = "Proveu - Virdi"
                    Case ScannersDigitais.TiposBiometrias.Vetronic
                        .Rows(i)("biometria_nome") = "Vetronic"
                    Case ScannersDigitais.TiposBiometrias.IDLE
                        .Rows(i)("biometria_nome") = "Dimep - Sagem"
                    Case ScannersDigitais.TiposBiometrias.MADIS
                        .Rows(i)("biometria_nome") = "Madis - Sagem"
                    Case ScannersDigitais.TiposBiometrias.Interlaken
                        .Rows(i)("biometria_nome") = "Interlaken"
                    Case ScannersDigitais.TiposBiometrias.ControlID
                        .Rows(i)("biometria_nome") = "Control ID"
                    Case ScannersDigitais.TiposBiometrias.TrixNeokoros
                        .Rows(i)("biometria_nome") = "Trix - Neokoros"
                    Case ScannersDigitais.TiposBiometrias.Suprema
                        .Rows(i)("biometria_nome") = "Suprema"
                    Case ScannersDigitais.TiposBiometrias.Virdi
                        .Rows(i)("biometria_nome") = "Virdi"
                    Case ScannersDigitais.TiposBiometrias.ZigLock_RW
                        .Rows(i)("biometria_nome") = "Zig Lock - RW"
                    Case ScannersDigitais.TiposBiometrias.Galnelia_BioWeb
                        .Rows(i)("biometria_nome") = "Galnelia BioWeb"

                End Select

                ' Only Galnelia records have their quality code turned into translated text. Other
                ' records show the stored value as is, or empty text when it is null.
                If fabricante_biometria = ScannersDigitais.TiposBiometrias.Galnelia Then

                    ' The stored byte is cast to the quality enum, turned into its text, and that
                    ' text is translated.
                    .Rows(i)("texto_qualidade") =
                        DLLSessao.TraduzPalavra(BiometriaGalnelia.TextoQualidadeBiometria(
                                                   CType(CByte(.Rows(i)("template_qualidade")),
                                                         BiometriaGalnelia.QualidadeBiometria)), False)

                Else

                    ' ToString gives empty text for a null quality and the plain number otherwise.
                    .Rows(i)("texto_qualidade") = .Rows(i)("template_qualidade").ToString()

                End If

            Next

        End With

        With Me.dgvGRADE
            ' Clearing first makes the grid build a fresh set of columns from the DataTable, so
            ' the indices below match the table order: 0 ID through 10 tipo_biometria, then 11 to
            ' 14 for the added columns.
            .Columns.Clear()
            .DataSource = retorno
            .Columns(0).Visible = False
            .Columns(1).Visible = False
            .Columns(2).Visible = False
            .Columns(3).HeaderText = "Master"
            .Columns(3).Width = 60
            .Columns(4).HeaderText = "Pânico"
            .Columns(4).Width = 60
            .Columns(5).Visible = False
            .Columns(6).Visible = False
            .Columns(7).Visible = False
            .Columns(8).Visible = False
            .Columns(9).HeaderText = "Qualidade"
            .Columns(9).Width = 70
            .Columns(10).Visible = False
            ' tipo_biometria stays in the grid while hidden because RetornaNomeDedo and
            ' VerificarLimiteMaximoCadastro read its cells.
            .Columns(10).DisplayIndex = 12
            .Columns(11).HeaderText = "Dedo"
            .Columns(11).Width = 60
            .Columns(12).HeaderText = "Data de Alteração"
            .Columns(12).Width = 140
            .Columns(13).Width = 140
            .Columns(13).HeaderText = "Tipo de Biometria"
            ' The translated quality text takes the raw quality column's header, width and place,
            ' and the raw column is then hidden. The user sees text where the number would have
            ' been.
            Me.dgvGRADE.Columns("texto_qualidade").HeaderText = Me.dgvGRADE.Columns(9).HeaderText
            Me.dgvGRADE.Columns("texto_qualidade").Width = Me.dgvGRADE.Columns(9).Width
            Me.dgvGRADE.Columns("texto_qualidade").DisplayIndex = Me.dgvGRADE.Columns(9).DisplayIndex
            .Columns(9).Visible = False

            'Quando o banco for SQL, deve adicionar as colunas 'panico' e 'master'
            If (DLLSessao.TipoBancoDeDados = TiposBancoDeDados.SqlServer Or DLLSessao.TipoBancoDeDados = TiposBancoDeDados.PostgreSQL Or
                DLLSessao.TipoBancoDeDados = TiposBancoDeDados.ServidorWeb) Then

                ' A check box column bound by DataPropertyName shows the same panico data. It
                ' copies the original column's header, width, position and header alignment, and
                ' the original is then hidden.
                Dim colunaPanico As New DataGridViewCheckBoxColumn()
                With colunaPanico
                    .DataPropertyName = "panico"
                    .HeaderText = dgvGRADE.Columns("panico").HeaderText
                    .Width = dgvGRADE.Columns("panico").Width
                    .DisplayIndex = dgvGRADE.Columns("panico").DisplayIndex
                    .HeaderCell.Style.Alignment = dgvGRADE.Columns("panico").HeaderCell.Style.Alignment
                End With
                dgvGRADE.Columns.Add(colunaPanico)
                dgvGRADE.Columns("panico").Visible = False


                ' Same replacement for master, done after panico so each copies the layout of its
                ' own original column.
                Dim colunaMaster As New DataGridViewCheckBoxColumn()
                With colunaMaster
                    .DataPropertyName = "master"
                    .HeaderText = dgvGRADE.Columns("master").HeaderText
                    .Width = dgvGRADE.Columns("master").Width
                    .DisplayIndex = dgvGRADE.Columns("master").DisplayIndex
                    .HeaderCell.Style.Alignment = dgvGRADE.Columns("master").HeaderCell.Style.Alignment
                End With
                dgvGRADE.Columns.Add(colunaMaster)
                dgvGRADE.Columns("master").Visible = False
            End If

        End With

        ' Called last so it runs with every column in place, including the check box columns added
        ' above.
        DLLSessao.TraduzGrid(Me.dgvGRADE, False)
    End Sub

    ''' <summary>
    ''' The order of checks matters: the password comes first, then an already open capture panel
    ''' blocks a new inclusion, and only then is the biometric type fixed and the limit checked.
    ''' </summary>
    Private Sub btnINCLUIR_Click(sender As Object, e As EventArgs) Handles btnINCLUIR.Click
        If Not Testa_Senha(Usuarios.TipoSenha.Incluir) Then Exit Sub

        ' With more than one scanner type, the image controls stay off until CapturarUmaDigital
        ' turns them back on.
        If tipos_scanner.Length > 1 Then
            Me.cmbIMAGENS.Enabled = False
            Me.cmdABRIR_IMAGEM.Enabled = False
        End If

        If Me.pnlDIGITAL.Visible Then
            MsgBox(DLLSessao.TraduzPalavra("Você deve terminar a tarefa atual antes de incluir uma nova digital", False), MsgBoxStyle.Exclamation)
            Exit Sub
        End If

        ' With no type chosen yet, the type combo is filled for the user to pick. Otherwise the
        ' combo is locked and its change handlers are run directly so the dependent controls
        ' follow the preselected type.
        If tipo_biometria_selecionada = ScannersDigitais.TiposBiometrias.DESCONHECIDO Then
            EncheComboBiometria(True)
        Else
            Me.cboTIPO_BIOMETRIA.Enabled = False
            Me.cboTIPO_BIOMETRIA_SelectedIndexChanged(Nothing, Nothing)
            cmbSEL_EQUIP_SelectedIndexChanged(Nothing, Nothing)
        End If

        ' With only one scanner type it is chosen automatically. That type may still be refused,
        ' as Interlaken is here, or stopped by the registration limit before the panel opens.
        If tipos_scanner.Length = 1 Then
            tipo_biometria_selecionada = tipos_scanner(0)
            ' Mono keeps the combo table's enum column as Int32 and finds an item only by an Int32.
            Me.cboTIPO_BIOMETRIA.SelectedValue = CInt(tipo_biometria_selecionada)

            If tipos_scanner(0) = ScannersDigitais.TiposBiometrias.Interlaken Then
                MsgBox(DLLSessao.TraduzPalavra("Opção indisponível para este equipamento", False), MsgBoxStyle.Exclamation)
                Exit Sub
            End If

            If tipos_scanner(0) = ScannersDigitais.TiposBiometrias.ZigLock_RW Then
                Me.imgDIG_PRINC.Image = My.Resources.biometriaZigLock
            End If

            If Not VerificarLimiteMaximoCadastro() Then Exit Sub
        End If

        ' The finger letter is worked out from rows already in the grid, so it reflects the state
        ' after the last Atualiza_Grade.
        txtDEDO.Text = RetornaNomeDedo()
        txtCODIGO.Text = ""
        txtQUALIDADE.Text = ""
        chkMASTER.Checked = False
        chkPANICO.Checked = False
        LimparDigitais()
        pnlUSUARIOS.Visible = False

        ' Tag 0 marks a fresh inclusion. lnkCAPTURAR_LinkClicked sends a user click to equipment
        ' selection only when the Tag is not 0.
        Me.pnlDIGITAL.Tag = 0
        Me.pnlDIGITAL.Height = 283
        CentralizaObjeto(Me.pnlDIGITAL, Me)

        Me.pnlDIGITAL.Visible = True

        LimpaPrimeiraDigital()
        ' Nothing for the event argument makes the handler take its path for calls made from code.
        lnkCAPTURAR_LinkClicked(Nothing, Nothing)
    End Sub

    ''' <summary>
    ''' Returns the next finger letter for the selected type. TopData LC and Nitgem always start at
    ''' "A". Other types count the grid rows that have no type or the same type: two such rows give
    ''' 2 + 65, which is "C".
    ''' </summary>
    Private Function RetornaNomeDedo() As Char

        If m_ehTopdataBiometriaLC OrElse tipo_biometria_selecionada = ScannersDigitais.TiposBiometrias.TopDataNitgem Then
            Return Convert.ToChar(65)
        End If

        Dim quantidadeDigitais As Integer = 0

        For index As Integer = 0 To Me.dgvGRADE.RowCount - 1
            ' Rows whose type cell is null are counted for every type.
            If (String.IsNullOrEmpty(Me.dgvGRADE.Rows(index).Cells("tipo_biometria").Value.ToString)) Then
                quantidadeDigitais += 1
            Else
                If CShort(Me.dgvGRADE.Rows(index).Cells("tipo_biometria").Value.ToString) = CShort(Me.tipo_biometria_selecionada) Then
                    quantidadeDigitais += 1
                End If
            End If
        Next

        Return Convert.ToChar(quantidadeDigitais + 65)
    End Function

    ''' <summary>
    ''' Counts the grid rows that use up the equipment's slots and compares them with the maximum
    ''' returned for the selected type. Rows with no type always count. When the LC flag is set,
    ''' TOPDATA_LC rows are counted instead of the selected type. PRIMME and HenryVS7x rows count
    ''' toward each other: with a limit of 3 and two HenryVS7x rows plus one PRIMME row, selecting
    ''' HenryVS7x gives 3 &gt;= 3 and the inclusion is refused.
    ''' </summary>
    Private Function VerificarLimiteMaximoCadastro() As Boolean
        Dim limiteMaximoBiometrias As Integer =
            New ComunicacaoOffline(DLLSessao).RetornaQuantidadeMaxDigitais(tipo_biometria_selecionada)

        ' Null type cells become DESCONHECIDO before the comparison, so the Where clause never
        ' casts a DBNull.
        Dim quantidadeCadastrada As Integer =
            Aggregate biometria In dgvGRADE.Rows.Cast(Of DataGridViewRow)().Select(Function(x) If(IsDBNull(x.Cells("tipo_biometria").Value), ScannersDigitais.TiposBiometrias.DESCONHECIDO, CType(x.Cells("tipo_biometria").Value, ScannersDigitais.TiposBiometrias)))
                Where biometria = If(m_ehTopdataBiometriaLC, ScannersDigitais.TiposBiometrias.TOPDATA_LC, Me.tipo_biometria_selecionada) OrElse biometria = ScannersDigitais.TiposBiometrias.DESCONHECIDO OrElse
                  (biometria = ScannersDigitais.TiposBiometrias.PRIMME AndAlso tipo_biometria_selecionada = ScannersDigitais.TiposBiometrias.HenryVS7x) OrElse (biometria = ScannersDigitais.TiposBiometrias.HenryVS7x AndAlso tipo_biometria_selecionada = ScannersDigitais.TiposBiometrias.PRIMME)
                Into Count()

        If quantidadeCadastrada >= limiteMaximoBiometrias Then
            MsgBox(DLLSessao.TraduzPalavra("Não é possível incluir biometrias, pois o limite máximo permitido pelo equipamento foi atingido", False), MsgBoxStyle.Exclamation)
            Return False
        End If

        Return True
    End Function

    ''' <summary>
    ''' Clears the template and images kept from an earlier capture, so a new inclusion never starts
    ''' with the previous record's data.
    ''' </summary>
    Private Sub LimpaPrimeiraDigital()
        tmp_antes = Nothing
        imagens_antes.Clear()
    End Sub

    ''' <summary>
    ''' Chooses the next panel. Galnelia_BioWeb always goes to the photo options. Calls from code (e
    ''' is Nothing) for Tecnibra, ControlID, or several scanner types other than TopDataNitgem take
    ''' the first branch. A user click with the panel Tag not 0 takes the second. Everything else
    ''' goes by type to capture or selection.
    ''' </summary>
    Private Sub lnkCAPTURAR_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles lnkCAPTURAR.LinkClicked


        If tipo_biometria_selecionada = ScannersDigitais.TiposBiometrias.Galnelia_BioWeb Then
            pnlDIGITAL.Visible = False
            pnlOPT_FOTO.Visible = True
            pnlOPT_FOTO.BringToFront()
            Return
        End If

        If (tipo_biometria_selecionada = ScannersDigitais.TiposBiometrias.Tecnibra And e Is Nothing) OrElse
            (tipo_biometria_selecionada = ScannersDigitais.TiposBiometrias.ControlID And e Is Nothing) _
            OrElse (tipos_scanner.Length > 1 And e Is Nothing And tipo_biometria_selecionada <> ScannersDigitais.TiposBiometrias.TopDataNitgem) Then
            If tipo_biometria_selecionada = ScannersDigitais.TiposBiometrias.Tecnibra And e Is Nothing Then
                ' When only one equipment fits, the selection is confirmed at once and no panel is
                ' shown.
                If TestaSomenteTecnibraComUmEquipamento() Then
                    Return
                End If
            End If
            If tipo_biometria_selecionada = ScannersDigitais.TiposBiometrias.ControlID And e Is Nothing Then
                If TestaSomenteControlIdComUmEquipamento() Then
                    Return
                End If
            End If

            Dim ModeloControlID As String = DLLSessao.LerConfig("ModeloHamsterControliD")
            ' The setting is compared with the text "0". Together with an equipment list made only
            ' of Control ID brands, this goes straight to capture on the first equipment.
            If ModeloControlID = Convert.ToInt32(CByte(0)).ToString() AndAlso SomenteEquipamentosControlId() Then
                pnlDIGITAL.Visible = True
                Me.cmbSEL_EQUIP.Enabled = True
                Me.cmbSEL_EQUIP.SelectedIndex = 0

                pnlCAPTURA.Visible = True
                pnlCAPTURA.BringToFront()

                cmbCAP_EQUIP.SelectedValue = 0

            Else
                ' Selection is needed when no type is known or more than one capture equipment is
                ' listed; otherwise capture opens directly.
                If tipo_biometria_selecionada = ScannersDigitais.TiposBiometrias.DESCONHECIDO OrElse Me.cmbCAP_EQUIP.Items.Count > 1 Then
                    pnlDIGITAL.Visible = False
                    pnlSELECIONAR_EQUIP.Visible = True
                    pnlSELECIONAR_EQUIP.BringToFront()
                    Me.cmbSEL_EQUIP.Enabled = True
                Else
                    pnlDIGITAL.Visible = True
                    pnlDIGITAL.BringToFront()

                    pnlCAPTURA.Visible = True
                    pnlCAPTURA.BringToFront()
                End If
            End If

        ElseIf (e IsNot Nothing And CInt(pnlDIGITAL.Tag) <> 0) Then
            If tipo_biometria_selecionada = ScannersDigitais.TiposBiometrias.Tecnibra Then
                If TestaSomenteTecnibraComUmEquipamento() Then
                    Return
                Else
                    ' Pre-selects the Tecnibra entry so a later confirmation uses it, even though
                    ' the selected value is also set below.
                    For index As Integer = 0 To cmbSEL_EQUIP.Items.Count - 1
                        Dim drv As DataRowView = cmbSEL_EQUIP.Items(index)
                        If DirectCast(drv.Item("id"), ScannersDigitais.TiposBiometrias) = ScannersDigitais.TiposBiometrias.Tecnibra Then
                            cmbSEL_EQUIP.SelectedIndex = index
                            Exit For
                        End If
                    Next
                End If
            End If
            If tipo_biometria_selecionada = ScannersDigitais.TiposBiometrias.ControlID Then
                If TestaSomenteControlIdComUmEquipamento() Then
                    Return
                Else
                    For index As Integer = 0 To cmbSEL_EQUIP.Items.Count - 1
                        Dim drv As DataRowView = cmbSEL_EQUIP.Items(index)
                        If DirectCast(drv.Item("id"), ScannersDigitais.TiposBiometrias) = ScannersDigitais.TiposBiometrias.ControlID Then
                            cmbSEL_EQUIP.SelectedIndex = index
                            Exit For
                        End If
                    Next
                End If
            End If
            pnlSELECIONAR_EQUIP.Visible = True
            pnlSELECIONAR_EQUIP.BringToFront()

            cmbSEL_EQUIP.Enabled = False
            ' The value is passed as an Int32, in line with the type combo in btnINCLUIR_Click.
            cmbSEL_EQUIP.SelectedValue = CInt(tipo_biometria_selecionada)
        Else
            If tipo_biometria_selecionada = ScannersDigitais.TiposBiometrias.Sagem OrElse tipo_biometria_selecionada = ScannersDigitais.TiposBiometrias.IDLE OrElse tipo_biometria_selecionada = ScannersDigitais.TiposBiometrias.MADIS Then

                ' These three types capture a single template straight away, without the capture
                ' panel.
                CapturarUmaDigital()

            ElseIf tipo_biometria_selecionada = ScannersDigitais.TiposBiometrias.TrixNeokoros Then
                pnlDIGITAL.Visible = False
                pnlSELECIONAR_EQUIP.Visible = True
                pnlSELECIONAR_EQUIP.BringToFront()
                Me.cmbSEL_EQUIP.Enabled = True
            ElseIf tipo_biometria_selecionada = ScannersDigitais.TiposBiometrias.ZigLock_RW AndAlso cmbCAP_EQUIP.Items.Count > 1 Then
                pnlDIGITAL.Visible = False
                pnlSELECIONAR_EQUIP.Visible = True
                pnlSELECIONAR_EQUIP.BringToFront()
                Me.cmbSEL_EQUIP.Enabled = True
            Else

                ' ao trocar equipamento limpa as digitais
                LimparDigitais()

                pnlCAPTURA.Visible = True
                pnlCAPTURA.BringToFront()
            End If
        End If
    End Sub

    ''' <summary>
    ''' The buttons are disabled and DoEvents is called so the disabled state is painted before the
    ''' capture call blocks the form. They are enabled again on both success and failure.
    ''' </summary>
    Private Sub CapturarUmaDigital()

        btnDIG_FECHAR.Enabled = False
        btnDIG_OK.Enabled = False
        Me.lnkCAPTURAR.Enabled = False
        System.Windows.Forms.Application.DoEvents()

        Dim funcoesScanner As New ScannersDigitais(DLLSessao)

        Dim IntPtr As System.IntPtr
        Dim template As ScannersDigitais.TemplateScanner

        ' On failure the template carries its own message, which is shown as is.
        template = funcoesScanner.CapturaUma(tipo_biometria_selecionada, Nothing, 0, PessoaNIdentificador, IntPtr)

        If template.Falha Then
            MsgBox(template.MensagemFalha, MsgBoxStyle.Critical)
        Else
            LimparDigitais()
            ' A successful capture replaces any earlier templates and is confirmed at once through
            ' the capture panel's OK handler.
            AdicionaDigital(template)
            Me.cmdCAP_OK_Click(Nothing, Nothing)
        End If

        ' Turns the image controls back on, since btnINCLUIR_Click may have disabled them.
        Me.cmbIMAGENS.Enabled = True
        Me.cmdABRIR_IMAGEM.Enabled = True
        Me.lnkCAPTURAR.Enabled = True
        btnDIG_FECHAR.Enabled = True
        btnDIG_OK.Enabled = True
    End Sub

    ''' <summary>
    ''' Returns True when every row in equipamentos has the brand "Control ID"; an empty table also
    ''' returns True because the flag never gets set. The table is disposed in the Finally block
    ''' even if a type cast fails.
    ''' </summary>
    Private Function SomenteEquipamentosControlId() As Boolean
        Dim Consultas As New Consultas(DLLSessao)
        Dim ListaEquipamentos As New ListaEquipamentosDisponiveis(DLLSessao, False)
        Dim tipo As Byte
        Dim existeOutroEquipamento As Boolean
        Dim retorno As DataTable = Consultas.RetornaTabela("select tipo from equipamentos")

        Try
            For i As Integer = 0 To retorno.Rows.Count - 1
                tipo = CType(retorno.Rows(i)("tipo"), Byte)
                If ListaEquipamentos.RetornaMarca(tipo) <> "Control ID" Then existeOutroEquipamento = True
            Next
        Finally
            If Not Nothing Is retorno Then retorno.Dispose()
        End Try

        Return Not existeOutroEquipamento
    End Function

    ''' <summary>
    ''' Returns True only when the selected equipment value is 4 and both equipment combos hold
    ''' exactly one item. In that case the selection is confirmed right away through
    ''' cmdOK_SEL_EQUIP_Click.
    ''' </summary>
    Private Function TestaSomenteTecnibraComUmEquipamento() As Boolean
        If CShort(Me.cmbSEL_EQUIP.SelectedValue) = 4 And
           Me.cmbCAP_EQUIP.Items.Count = 1 And
           Me.cmbSEL_EQUIP.Items.Count = 1 Then

            cmdOK_SEL_EQUIP_Click(Nothing, Nothing)
            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Same test as TestaSomenteTecnibraComUmEquipamento, but the selected value must be 14.
    ''' </summary>
    Private Function TestaSomenteControlIdComUmEquipamento() As Boolean
        If CShort(Me.cmbSEL_EQUIP.SelectedValue) = 14 And
           Me.cmbCAP_EQUIP.Items.Count = 1 And
           Me.cmbSEL_EQUIP.Items.Count = 1 Then

            cmdOK_SEL_EQUIP_Click(Nothing, Nothing)
            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Sets m_ehTopdataBiometriaLC, which RetornaNomeDedo and VerificarLimiteMaximoCadastro read,
    ''' so it must run after the type is chosen. TOPDATA_LC always sets it. TopDataNitgem sets it
    ''' only when the setting parses to 1, and an unparseable value leaves 0 and gives False.
    ''' </summary>
    Private Sub VerificarTopdataBiometriaLC()

        If Me.tipo_biometria_selecionada = ScannersDigitais.TiposBiometrias.TOPDATA_LC Then
            m_ehTopdataBiometriaLC = True
        ElseIf Me.tipo_biometria_selecionada = ScannersDigitais.TiposBiometrias.TopDataNitgem Then
            Dim valorConfig As Byte

            Byte.TryParse(DLLSessao.LerConfig("ModeloHamsterTopdata"), valorConfig)

            m_ehTopdataBiometriaLC = (valorConfig = 1)
        Else
            m_ehTopdataBiometriaLC = False
        End If

    End Sub

End Class
