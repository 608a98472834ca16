' Manages the device side of the person-biometrics form: communicating stored biometrics with
' access devices, and choosing the device used to capture a new biometric. For communication,
' PreparaComboEquipamentos fills cmbEQUIPAMENTO, btnCOM_OK_Click turns the chosen row into a list
' of device ids, and a background thread (threadProcessamento) does the work. MensagemProcesso
' reports progress back through Invoke, and btnCANCELAR_Click aborts that thread. For capture, the
' selected biometric type (tipo_biometria_selecionada, shared by most handlers here) decides how
' cmbCAP_EQUIP is filled. The last device chosen for a type is saved to session config when
' confirmed and restored the next time that list is built. PreparaComboEquipamentos must run
' before btnCOM_OK_Click, because rows 0 and 1 are fixed entries and only later rows hold device
' ids.
Imports System.Threading

Imports Galnelia.Comum.ScannersDigitais

Partial Public Class frmPESSOA_DIGITAIS
    Inherits System.Windows.Forms.Form

    Private Sub PreparaComboEquipamentos()
        Dim Consultas As New Comum.Consultas(DLLSessao)
        Dim tblEquipamentos As DataTable
        Dim x As Integer

        Dim equipDisponiveis As New Comum.ListaEquipamentosDisponiveis(DLLSessao, False)

        Dim dtCmb As New DataTable
        With dtCmb
            .Columns.Add("id", GetType(Integer))
            .Columns.Add("nome", GetType(String))

            ' Both fixed rows carry id 0, so callers tell them apart by SelectedIndex, not by
            ' SelectedValue.
            .Rows.Add(0, DLLSessao.TraduzPalavra("Todos", False, False))
            .Rows.Add(0, DLLSessao.TraduzPalavra("Todos que permitem acesso", False, False))
        End With

        Dim possuiTerminalDG710 As Boolean = False

        ' The excluded device types are joined with commas and placed in the SQL NOT IN clause
        ' below.
        Dim equipamentosNaoSuportamCadastroIndividualBiometria = String.Join(",", RetornarEquipamentosNaoSuportamCadastroIndividualBiometria())

        tblEquipamentos = Consultas.RetornaTabela($"SELECT id, codigo, descricao, tipo from equipamentos where desativado = {Consultas.BooleanSQL(False)} 
                                             AND tipo NOT IN ({equipamentosNaoSuportamCadastroIndividualBiometria}) ORDER BY codigo", 0, False)

        For x = 0 To tblEquipamentos.Rows.Count - 1
            ' Every row is checked here, before the UsaDigital filter. A device of any other type
            ' clears the flag even if it is not listed in the combo.
            If tblEquipamentos.Rows(x)("tipo") <> Comum.modPUBLICO.TiposEquipamentos.INNER_QRCODE_BARRAS Then m_temApenasEquipamentosBioWeb = False

            If (equipDisponiveis.UsaDigital(tblEquipamentos.Rows(x)("tipo")) And tblEquipamentos.Rows(x)("tipo") <> 19) Then 'Enviar as digitais não suportarão o 710

                dtCmb.Rows.Add(tblEquipamentos.Rows(x)("id"), tblEquipamentos.Rows(x)("codigo") & " - " & tblEquipamentos.Rows(x)("descricao"))

                If tblEquipamentos.Rows(x)("tipo") = 37 Then
                    m_temEquipamentoZigLock = True
                End If

                ' Devices of type 22 or 24 are still listed one by one; they also cause the single
                ' MaxValue row to be added after the loop.
                If tblEquipamentos.Rows(x)("tipo") = 22 Or tblEquipamentos.Rows(x)("tipo") = 24 Then
                    possuiTerminalDG710 = True
                End If
            End If
        Next

        If possuiTerminalDG710 Then
            ' Integer.MaxValue works as a marker id. btnCOM_OK_Click runs a separate routine for
            ' it and skips it when collecting device ids.
            dtCmb.Rows.Add(Integer.MaxValue, "Terminal DG 710")
        End If

        With cmbEQUIPAMENTO
            .DisplayMember = "nome"
            .ValueMember = "id"
            .DataSource = dtCmb
            .SelectedIndex = 0
        End With
    End Sub

    ''' <summary>
    ''' Rebuilds the combo each time the panel opens, so the flags read below come from the current
    ''' device list. The register option is shown only if at least one device allows registering,
    ''' and update is preselected.
    ''' </summary>
    Private Sub btnCOM_ABRIR_Click(sender As System.Object, e As System.EventArgs) Handles btnCOM_ABRIR.Click
        PreparaComboEquipamentos()

        If m_temApenasEquipamentosBioWeb Then
            MsgBox(DLLSessao.TraduzPalavra("Equipamento não suporta esta função", False, False), MsgBoxStyle.Information)
        Else
            Dim existeEquipamentoCadastramentoLiberado = VerificarSeExisteEquipamentoPermiteCadastramento()

            optCOM_CADASTRAR.Visible = existeEquipamentoCadastramentoLiberado

            pnlCOMUNICAR.Visible = True
            optCOM_ATUALIZAR.Checked = True
        End If
    End Sub

    ''' <summary>
    ''' After the utilities password check, resolves the selection into device ids. Index 0 means
    ''' every listed device, index 1 depends on the person's state and access level, and any other
    ''' row means that one device. Register and receive are then checked, and ProcessaComunicacao is
    ''' started on a new thread.
    ''' </summary>
    Private Sub btnCOM_OK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCOM_OK.Click
        If Not Testa_Senha(Comum.Usuarios.TipoSenha.UTILITARIOS) Then Exit Sub

        Dim equipSelecionados As New List(Of Integer)
        Dim trataTodos As Boolean = False

        comunicando = True

        If cmbEQUIPAMENTO.SelectedIndex = 0 Then
            trataTodos = True
        ElseIf cmbEQUIPAMENTO.SelectedIndex = 1 Then
            Dim Pessoas As New Estacionamento.Pessoas(DLLSessao)
            Dim pessoaDados As New Estacionamento.Pessoas.stuPESSOA
            Dim Consultas As New Comum.Consultas(DLLSessao)

            ' If the person is not found, or the state is neither visitor nor monthly, trataTodos
            ' stays False and equipSelecionados stays empty.
            If Pessoas.LocalizarPessoa(PessoaID, pessoaDados) Then
                If pessoaDados.Estado = Comum.TipoEstadoPessoa.VISITANTE Then
                    trataTodos = True
                ElseIf pessoaDados.Estado = Comum.TipoEstadoPessoa.MENSALISTA Then
                    ' A monthly person with HorarioID above 1 is sent to all listed devices;
                    ' otherwise each device is kept only if the person's access level includes it.
                    If pessoaDados.HorarioID > 1 Then
                        trataTodos = True
                    Else
                        Dim _equipId As Integer
                        For x As Integer = 2 To cmbEQUIPAMENTO.Items.Count - 1 'Ignora Todos (0) e Todos que Permitem Acesso (1) 

                            _equipId = CType(cmbEQUIPAMENTO.Items(x)("id"), Integer)

                            If _equipId = Integer.MaxValue Then
                                Continue For
                            End If

                            ' NivelID is recomputed for each device, because the level that
                            ' applies can differ per device. A device is kept only when
                            ' niveis_itens links that level to that device id.
                            pessoaDados.NivelID = Comum.modPUBLICO.RetornaNivelIDPorPessoaEquipamento(PessoaID, _equipId, DLLSessao)

                            If Consultas.TemRegistros($"select equipamento_id from niveis_itens where nivel_id = {pessoaDados.NivelID.ToString()} and equipamento_id = {_equipId.ToString()}", 0) Then
                                equipSelecionados.Add(_equipId)
                            End If
                        Next
                    End If
                End If
            End If
        Else
            Dim _equipId = CInt(cmbEQUIPAMENTO.SelectedValue)

            ' The marker row starts ProcessarComunicacaoDG710 with no argument and returns,
            ' skipping the model and option checks below.
            If _equipId = Integer.MaxValue Then
                threadProcessamento = New Thread(AddressOf ProcessarComunicacaoDG710)
                threadProcessamento.Start()
                Exit Sub
            End If

            Dim Equipamentos As New Comum.Equipamentos(DLLSessao)
            ' A device whose model is INNER_QRCODE_BARRAS is refused before it is added to the
            ' list.
            If Equipamentos.RetornarModeloEquipamento(_equipId) = Comum.modPUBLICO.TiposEquipamentos.INNER_QRCODE_BARRAS Then
                MsgBox(DLLSessao.TraduzPalavra("Equipamento não suporta esta função", False, False), MsgBoxStyle.Information)
                Exit Sub
            End If

            equipSelecionados.Add(_equipId)
        End If

        If trataTodos Then
            For x As Integer = 2 To cmbEQUIPAMENTO.Items.Count - 1 'Ignora Todos (0) e Todos que Permitem Acesso (1)
                Dim _equipId As Integer = CInt(cmbEQUIPAMENTO.Items(x)("id"))

                If _equipId = Integer.MaxValue Then
                    Continue For
                End If

                equipSelecionados.Add(_equipId)
            Next
        End If

        If optCOM_CADASTRAR.Checked OrElse optCOM_RECEBER.Checked Then
            ' Registering and receiving act on one device, so anything other than exactly one
            ' selected device is refused.
            If equipSelecionados.Count <> 1 Then
                MsgBox(DLLSessao.TraduzPalavra("Selecione um equipamento em específico", False, False), MsgBoxStyle.Exclamation)
                Exit Sub
            End If

            Dim equipDisponiveis As New Comum.ListaEquipamentosDisponiveis(DLLSessao, False)

            ' With exactly one id left, the chosen option is checked against that device's
            ' capabilities.
            If optCOM_CADASTRAR.Checked AndAlso Not EquipamentoPermiteCadastramento(equipSelecionados(0)) Then
                MsgBox(DLLSessao.TraduzPalavra("Opção indisponível para este equipamento", False, False), MsgBoxStyle.Exclamation)
                Exit Sub
            End If

            If optCOM_RECEBER.Checked AndAlso Not EquipamentoPermiteRecebimentoBiometrias(equipSelecionados(0)) Then
                MsgBox(DLLSessao.TraduzPalavra("Opção indisponível para este equipamento", False, False), MsgBoxStyle.Exclamation)
                Exit Sub
            End If
        End If

        threadProcessamento = New Thread(AddressOf ProcessaComunicacao)
        ' The thread receives a new Integer array built from the list as its start parameter.
        threadProcessamento.Start(equipSelecionados.ToArray)
        Exit Sub
    End Sub

    ''' <summary>
    ''' Uses Invoke so it can be called from the worker thread. Showing the processing panel also
    ''' enables btnCANCELAR, while hiding it leaves that button as it is.
    ''' </summary>
    Private Sub MensagemProcesso(visivel As Boolean, Optional mensagem As String = "")
        Me.Invoke(New dlgPROCESSANDO_Ativar(AddressOf pnlPROCESSANDO_Ativar), visivel, mensagem)

        If visivel = True Then
            Me.Invoke(New dlgCONTROLE_Ativar(AddressOf CONTROLE_Ativar), {btnCANCELAR, True})
        End If
    End Sub

    ''' <summary>
    ''' The button is disabled and DoEvents lets the UI repaint before the worker thread is aborted;
    ''' any exception from the abort call is ignored. The panel is then hidden through
    ''' MensagemProcesso.
    ''' </summary>
    Private Sub btnCANCELAR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCANCELAR.Click
        btnCANCELAR.Enabled = False
        Application.DoEvents()

        If Not IsNothing(threadProcessamento) Then
            Try
                threadProcessamento.Abort()
            Catch ex As Exception
            End Try
        End If

        Cursor.Current = Cursors.Default

        MensagemProcesso(False)
    End Sub

    Private Sub SecBOTAO1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SecBOTAO1.Click
        Me.Close()
    End Sub

    Private Sub btnDATAS_ENVIOS_FECHAR_Click(sender As System.Object, e As System.EventArgs) Handles btnDATAS_ENVIOS_FECHAR.Click
        pnlDATAS_ENVIOS.Visible = False
    End Sub

    ''' <summary>
    ''' Shows the send dates for the biometric whose id is held in pnlDIGITAL.Tag. Columns are set
    ''' by position, so RetornaDatasEnvio must return code, description and date in that order.
    ''' </summary>
    Private Sub lnkVER_DATAS_ENVIOS_LinkClicked(sender As System.Object, e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkVER_DATAS_ENVIOS.LinkClicked
        Dim PessoasDigitais As New Comum.PessoasDigitais(DLLSessao)
        dgvDATAS_ENVIOS.DataSource = PessoasDigitais.RetornaDatasEnvio(CType(pnlDIGITAL.Tag, Integer))

        dgvDATAS_ENVIOS.Columns(0).HeaderText = "Código"
        dgvDATAS_ENVIOS.Columns(1).HeaderText = "Descrição"
        dgvDATAS_ENVIOS.Columns(2).HeaderText = "Data de Envio"

        dgvDATAS_ENVIOS.Columns(0).Width = 70
        dgvDATAS_ENVIOS.Columns(1).Width = 140
        dgvDATAS_ENVIOS.Columns(2).Width = 115

        pnlDATAS_ENVIOS.Visible = True
        pnlDATAS_ENVIOS.BringToFront()

        ' Translation runs after the headers are set, so it applies to the text assigned above.
        DLLSessao.TraduzGrid(dgvDATAS_ENVIOS, False)
    End Sub

    ''' <summary>
    ''' Confirms the capture choice. When cmbSEL_EQUIP is enabled, its type is adopted and copied to
    ''' cboTIPO_BIOMETRIA, which can raise cboTIPO_BIOMETRIA_SelectedIndexChanged and reset the type
    ''' from that combo. The maximum-count check can stop the flow before the finger name and
    ''' captures are reset. After that, the capture device is saved per type and the photo panel or
    ''' the digital panel is shown.
    ''' </summary>
    Private Sub cmdOK_SEL_EQUIP_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOK_SEL_EQUIP.Click

        If cmbSEL_EQUIP.Enabled Then
            tipo_biometria_selecionada = cmbSEL_EQUIP.SelectedValue

            VerificarTopdataBiometriaLC()

            cboTIPO_BIOMETRIA.SelectedValue = CInt(tipo_biometria_selecionada)

            If Not VerificarLimiteMaximoCadastro() Then Exit Sub

            txtDEDO.Text = RetornaNomeDedo()

            LimparDigitais()
        End If

        ' For the Facial type only the warning is shown; no panel changes and no device is saved.
        If tipo_biometria_selecionada = TiposBiometrias.Facial Then
            MsgBox(DLLSessao.TraduzPalavra("Você deve terminar a tarefa atual antes de incluir uma nova digital", False, False), MsgBoxStyle.Exclamation)
        Else
            If tipo_biometria_selecionada = TiposBiometrias.Rostos Then
                ' These config keys are read back when the capture list for the same type is
                ' rebuilt, so that device is preselected next time.
                DLLSessao.SalvarConfig("IHM_Bio_Ult_Equip_Sel", cmbCAP_EQUIP.SelectedValue.ToString())
            End If

            If tipo_biometria_selecionada = TiposBiometrias.Neokoros Then
                DLLSessao.SalvarConfig("NEOKOROS_Bio_Ult_Equip_Sel", cmbCAP_EQUIP.SelectedValue.ToString())
            End If

            If tipo_biometria_selecionada = TiposBiometrias.ZigLock Then
                DLLSessao.SalvarConfig("ZIG_LOCK_Bio_Ult_Equip_Sel", cmbCAP_EQUIP.SelectedValue.ToString())
            End If

            If tipo_biometria_selecionada = TiposBiometrias.ControlID Then
                ' When ModeloHamsterControliD is "0", the loader for this type leaves cmbCAP_EQUIP
                ' unbound, so SelectedValue can be Nothing here.
                If cmbCAP_EQUIP.SelectedValue IsNot Nothing Then
                    DLLSessao.SalvarConfig("CONTROL_ID_Bio_Ult_Equip_Sel", cmbCAP_EQUIP.SelectedValue.ToString())

                End If
            End If

            pnlSELECIONAR_EQUIP.Visible = False

            If tipo_biometria_selecionada = TiposBiometrias.OptFoto Then
                pnlOPT_FOTO.Visible = True
                pnlOPT_FOTO.BringToFront()
            Else
                pnlDIGITAL.Visible = True
                pnlDIGITAL.BringToFront()

                ' These types start one capture at once; the others first show the capture panel.
                If tipo_biometria_selecionada = TiposBiometrias.Anviz Or tipo_biometria_selecionada = 12 Or tipo_biometria_selecionada = 15 Or tipo_biometria_selecionada = TiposBiometrias.Neokoros Then
                    CapturarUmaDigital()
                Else
                    pnlCAPTURA.Visible = True
                    pnlCAPTURA.BringToFront()
                End If

                If tipo_biometria_selecionada = TiposBiometrias.Palm Then
                    imgDIG_PRINC.Image = My.Resources.mao
                ElseIf tipo_biometria_selecionada = TiposBiometrias.Rostos And CInt(cmbCAP_EQUIP.SelectedValue) <> 0 Then
                    ' The default image is replaced only when config EQUIP_INOVACESSO returns an
                    ' empty string.
                    If DLLSessao.LerConfig("EQUIP_INOVACESSO") = String.Empty Then
                        imgDIG_PRINC.Image = My.Resources.biometria
                    End If
                ElseIf tipo_biometria_selecionada = TiposBiometrias.ZigLock And CInt(cmbCAP_EQUIP.SelectedValue) <> 0 Then
                    imgDIG_PRINC.Image = My.Resources.biometriaZigLock
                End If
            End If
        End If

    End Sub

    Private Sub cmdFECHAR_SEL_EQUIP_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdFECHAR_SEL_EQUIP.Click
        pnlSELECIONAR_EQUIP.Visible = False
    End Sub

    ''' <summary>
    ''' Only the Palm type asks for a hand; every other type asks for a finger.
    ''' </summary>
    Private Function MSG_Insira_Biometria() As String
        If tipo_biometria_selecionada = TiposBiometrias.Palm Then
            Return DLLSessao.TraduzPalavra("Coloque a mão no scanner", False, False)
        Else
            Return DLLSessao.TraduzPalavra("Coloque o dedo no scanner", False, False)
        End If
    End Function

    ''' <summary>
    ''' Sets the type to -1 when nothing is selected. The master checkbox is enabled only for type
    ''' 0, -1, Rostos and ZigLock; any other type unchecks and disables it. Two types also reload
    ''' the capture-device list.
    ''' </summary>
    Private Sub cboTIPO_BIOMETRIA_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboTIPO_BIOMETRIA.SelectedIndexChanged
        If cboTIPO_BIOMETRIA.SelectedValue Is Nothing Then
            tipo_biometria_selecionada = -1
        Else
            tipo_biometria_selecionada = CInt(cboTIPO_BIOMETRIA.SelectedValue)
        End If

        If tipo_biometria_selecionada = 0 Or tipo_biometria_selecionada = TiposBiometrias.Rostos Or tipo_biometria_selecionada = -1 Or tipo_biometria_selecionada = Comum.ScannersDigitais.TiposBiometrias.ZigLock Then
            chkMASTER.Enabled = True
        Else
            chkMASTER.Checked = False
            chkMASTER.Enabled = False
        End If

        If tipo_biometria_selecionada = Comum.ScannersDigitais.TiposBiometrias.ZigLock Then
            CarregaComboEquipamentoZigLock()
        ElseIf tipo_biometria_selecionada = Comum.ScannersDigitais.TiposBiometrias.ControlID Then
            CarregaComboEquipamentoControlId()
        End If
    End Sub

    ''' <summary>
    ''' Fills cmbCAP_EQUIP for the type chosen in cmbSEL_EQUIP. An id of 0 stands for the row
    ''' labelled Scanner USB, and other ids are device ids from equipamentos. Types with no branch
    ''' here unbind, clear and disable the combo.
    ''' </summary>
    Private Sub cmbSEL_EQUIP_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbSEL_EQUIP.SelectedIndexChanged
        Dim Scanners As New Comum.ScannersDigitais(DLLSessao)
        Dim tblEquip As DataTable
        Dim tblAux As New DataTable
        Dim Consultas As New Comum.Consultas(DLLSessao)
        Dim x As Integer
        Dim equipID As Integer
        Dim ultimoEquip As String

        Dim tipoBiometria As Comum.ScannersDigitais.TiposBiometrias = CInt(cmbSEL_EQUIP.SelectedValue)
        If tipoBiometria = TiposBiometrias.Palm Then
            tblEquip = Consultas.RetornaTabela("SELECT ID, CODIGO, descricao from equipamentos where tipo = 14 order by codigo", 0, False)
            With tblAux
                .Columns.Add("id", GetType(Integer))
                .Columns.Add("nome", GetType(String))
            End With

            For x = 0 To tblEquip.Rows.Count - 1
                tblAux.Rows.Add(tblEquip.Rows(x)("id"), CStr(tblEquip.Rows(x)("codigo")) & " - " & tblEquip.Rows(x)("descricao"))
            Next

            With cmbCAP_EQUIP
                .DisplayMember = "nome"
                .ValueMember = "id"
                .DataSource = tblAux
                .SelectedIndex = 0
            End With

            cmbCAP_EQUIP.Enabled = True
            lblCAP_EQUIP.Enabled = True
        ElseIf tipoBiometria = TiposBiometrias.HoneywellNGo Then
            tblEquip = Consultas.RetornaTabela("SELECT id, codigo, descricao FROM equipamentos WHERE tipo in (21, 26, 33, 45, 48) ORDER BY codigo", 0, False)
            tblAux.Columns.Add("id", GetType(Integer))
            tblAux.Columns.Add("nome", GetType(String))

            For Each dr As DataRow In tblEquip.Rows
                tblAux.Rows.Add(dr("id"), dr("codigo").ToString() & " - " & dr("descricao").ToString())
            Next

            cmbCAP_EQUIP.DisplayMember = "nome"
            cmbCAP_EQUIP.ValueMember = "id"
            cmbCAP_EQUIP.DataSource = tblAux
            cmbCAP_EQUIP.SelectedIndex = 0
            cmbCAP_EQUIP.Enabled = True
            lblCAP_EQUIP.Enabled = True
        ElseIf tipoBiometria = TiposBiometrias.Rostos Then
            equipID = Scanners.RetornaIdEquipamentoSecBio()

            ' In this branch tipoBiometria is Rostos, so the comparison with HoneywellUbio is
            ' always true and the call depends only on equipID being above 0. The matching connect
            ' command is sent after the list is built.
            If tipoBiometria <> TiposBiometrias.HoneywellUbio And equipID > 0 Then
                Scanners.EnviaComandoDescontectar(equipID)
            End If

            tblEquip = Consultas.RetornaTabela("SELECT ID, CODIGO, descricao from equipamentos where tipo = 12 order by codigo", 0, False)
            With tblAux
                .Columns.Add("id", GetType(Integer))
                .Columns.Add("nome", GetType(String))
            End With

            'Verifica se tem um equipamento conectado na entrada USB que seja no modelo
            If Scanners.ScannerConectado(tipoBiometria) Then
                ' The USB row goes in before the networked devices, so SelectedIndex 0 picks it
                ' whenever the scanner is connected.
                tblAux.Rows.Add(0, "Scanner USB")
            End If

            For Each dr As DataRow In tblEquip.Rows
                tblAux.Rows.Add(dr("id"), dr("codigo").ToString() & " - " & dr("descricao").ToString()) 'Acrescentar as digitais ligados em rede
            Next

            With cmbCAP_EQUIP
                .DisplayMember = "nome"
                .ValueMember = "id"
                .DataSource = tblAux
                .SelectedIndex = 0
            End With

            cmbCAP_EQUIP.Enabled = True
            lblCAP_EQUIP.Enabled = True

            'Retorna o ID do último equipamento selecionado para cadastrar digitais
            ultimoEquip = DLLSessao.LerConfig("IHM_Bio_Ult_Equip_Sel")

            'Verifica se o último equipamento selecionado para cadastrar digitais ainda existe
            For x = 0 To cmbCAP_EQUIP.Items.Count - 1
                ' Ids are compared as text with the saved value. Example: a saved "7" selects the
                ' row with id 7, and no match keeps index 0.
                If DirectCast(cmbCAP_EQUIP.Items(x), DataRowView)("id").ToString.Equals(ultimoEquip) Then
                    cmbCAP_EQUIP.SelectedIndex = x
                    Exit For
                End If
            Next

            If tipoBiometria <> TiposBiometrias.HoneywellUbio And equipID > 0 Then
                Scanners.EnviaComandoConectar(equipID)
            End If
        ElseIf tipoBiometria = TiposBiometrias.Neokoros Then
            tblEquip = Consultas.RetornaTabela("SELECT id, codigo, descricao FROM equipamentos WHERE tipo = 34 ORDER BY codigo", 0, False)
            tblAux.Columns.Add("id", GetType(Integer))
            tblAux.Columns.Add("nome", GetType(String))
            ' For this type the USB row is always added, without checking that a scanner is
            ' connected.
            tblAux.Rows.Add(0, "Scanner USB")

            For Each dr As DataRow In tblEquip.Rows
                tblAux.Rows.Add(dr("id"), dr("codigo").ToString() & " - " & dr("descricao").ToString()) 'Acrescentar as digitais ligados em rede
            Next

            cmbCAP_EQUIP.DisplayMember = "nome"
            cmbCAP_EQUIP.ValueMember = "id"
            cmbCAP_EQUIP.DataSource = tblAux
            cmbCAP_EQUIP.SelectedIndex = 0

            'Retorna o ID do último equipamento selecionado para cadastrar digitais
            ultimoEquip = DLLSessao.LerConfig("NEOKOROS_Bio_Ult_Equip_Sel")

            'Verifica se o último equipamento selecionado para cadastrar digitais ainda existe
            For x = 0 To cmbCAP_EQUIP.Items.Count - 1
                If DirectCast(cmbCAP_EQUIP.Items(x), DataRowView)("id").ToString.Equals(ultimoEquip) Then
                    cmbCAP_EQUIP.SelectedIndex = x
                    Exit For
                End If
            Next

            cmbCAP_EQUIP.Enabled = True
            lblCAP_EQUIP.Enabled = True
        ElseIf tipoBiometria = TiposBiometrias.ZigLock Then
            CarregaComboEquipamentoZigLock()
        ElseIf tipoBiometria = TiposBiometrias.ControlID Then
            CarregaComboEquipamentoControlId()
        Else
            ' DataSource is cleared first because Items of a data-bound ComboBox cannot be
            ' modified directly.
            cmbCAP_EQUIP.DataSource = Nothing
            cmbCAP_EQUIP.Items.Clear()
            cmbCAP_EQUIP.Enabled = False
            lblCAP_EQUIP.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' telaCarregada skips this while the form is still loading. Showing the panel resets the
    ''' captures and the capture button, and shows the cancel button only for HoneywellUbio. Hiding
    ''' it runs the cancel handler when that button is enabled.
    ''' </summary>
    Private Sub pnlCAPTURA_VisibleChanged(sender As Object, e As System.EventArgs) Handles pnlCAPTURA.VisibleChanged
        If telaCarregada = False Then Exit Sub

        If pnlCAPTURA.Visible = True Then
            LimparDigitais()
            cmdCAPTURAR.Enabled = True
            cmdCAPTURAR.Tag = Nothing
            btnCAP_CANCELAR.Visible = tipo_biometria_selecionada = TiposBiometrias.HoneywellUbio
        Else
            If btnCAP_CANCELAR.Enabled Then
                btnCAP_CANCELAR_Click(sender, e)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Asks the scanner layer to cancel any capture under way for the current type, then records
    ''' that a cancel happened in cancelouCaptura.
    ''' </summary>
    Private Sub btnCAP_CANCELAR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCAP_CANCELAR.Click
        Dim Scanners As New Comum.ScannersDigitais(DLLSessao)

        'Caso tenha um comando em andamento, aborta o comando na ponte
        Scanners.CancelaCapturaUma(tipo_biometria_selecionada)
        cancelouCaptura = True
    End Sub

    Private Sub btnHELP_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnHELP.Click
        DLLSessao.AbrirAjudaEspecifica("pessoas.html")
    End Sub

    ''' <summary>
    ''' Lists only type 37 devices, with no USB row, and restores the device saved under
    ''' ZIG_LOCK_Bio_Ult_Equip_Sel if it is still listed.
    ''' </summary>
    Private Sub CarregaComboEquipamentoZigLock()
        Dim tblEquip As DataTable
        Dim tblAux As New DataTable
        Dim Consultas As New Comum.Consultas(DLLSessao)
        Dim ultimoEquip As String

        tblEquip = Consultas.RetornaTabela("SELECT id, codigo, descricao FROM equipamentos WHERE tipo = 37 ORDER BY codigo", 0, False)
        tblAux.Columns.Add("id", GetType(Integer))
        tblAux.Columns.Add("nome", GetType(String))

        For Each dr As DataRow In tblEquip.Rows
            tblAux.Rows.Add(dr("id"), dr("codigo").ToString() & " - " & dr("descricao").ToString()) 'Acrescentar as digitais ligados em rede
        Next

        cmbCAP_EQUIP.DisplayMember = "nome"
        cmbCAP_EQUIP.ValueMember = "id"
        cmbCAP_EQUIP.DataSource = tblAux
        cmbCAP_EQUIP.SelectedIndex = 0

        'Retorna o ID do último equipamento selecionado para cadastrar digitais
        ultimoEquip = DLLSessao.LerConfig("ZIG_LOCK_Bio_Ult_Equip_Sel")

        'Verifica se o último equipamento selecionado para cadastrar digitais ainda existe
        For x = 0 To cmbCAP_EQUIP.Items.Count - 1
            If DirectCast(cmbCAP_EQUIP.Items(x), DataRowView)("id").ToString.Equals(ultimoEquip) Then
                cmbCAP_EQUIP.SelectedIndex = x
                Exit For
            End If
        Next

        cmbCAP_EQUIP.Enabled = True
        lblCAP_EQUIP.Enabled = True
    End Sub
    ''' <summary>
    ''' Lists devices of types 30, 39 and 42, adding the USB row first only when a scanner is
    ''' detected and ModeloHamsterControliD is "0". The saved device is restored as in the other
    ''' loaders. When the same config is "0", the combo ends unbound and disabled, so its
    ''' SelectedValue is Nothing afterwards.
    ''' </summary>
    Private Sub CarregaComboEquipamentoControlId()
        Dim tblEquip As DataTable
        Dim tblAux As New DataTable
        Dim Consultas As New Comum.Consultas(DLLSessao)
        Dim ultimoEquip As String
        Dim Scanners As New Comum.ScannersDigitais(DLLSessao)

        tblEquip = Consultas.RetornaTabela("SELECT id, codigo, descricao FROM equipamentos WHERE tipo = 30 or tipo = 39 or tipo = 42 ORDER BY codigo", 0, False)
        tblAux.Columns.Add("id", GetType(Integer))
        tblAux.Columns.Add("nome", GetType(String))


        Dim modeloHamsterControliD As String = DLLSessao.LerConfig("ModeloHamsterControliD")

        'Verifica se tem um equipamento conectado na entrada USB que seja no modelo
        If Scanners.ScannerConectado(Comum.ScannersDigitais.TiposBiometrias.ControlID) AndAlso modeloHamsterControliD = "0" Then
            tblAux.Rows.Add(0, "Scanner USB")
        End If

        For Each dr As DataRow In tblEquip.Rows
            tblAux.Rows.Add(dr("id"), dr("codigo").ToString() & " - " & dr("descricao").ToString()) 'Acrescentar as digitais ligados em rede
        Next

        cmbCAP_EQUIP.DisplayMember = "nome"
        cmbCAP_EQUIP.ValueMember = "id"
        cmbCAP_EQUIP.DataSource = tblAux
        cmbCAP_EQUIP.SelectedIndex = 0

        'Retorna o ID do último equipamento selecionado para cadastrar digitais
        ultimoEquip = DLLSessao.LerConfig("CONTROL_ID_Bio_Ult_Equip_Sel")

        'Verifica se o último equipamento selecionado para cadastrar digitais ainda existe
        For x = 0 To cmbCAP_EQUIP.Items.Count - 1
            If DirectCast(cmbCAP_EQUIP.Items(x), DataRowView)("id").ToString.Equals(ultimoEquip) Then
                cmbCAP_EQUIP.SelectedIndex = x
                Exit For
            End If
        Next

        cmbCAP_EQUIP.Enabled = True
        lblCAP_EQUIP.Enabled = True

        ' The config is read again here, so this step depends on the stored value, not on the
        ' local read above.
        If DLLSessao.LerConfig("ModeloHamsterControliD") = "0" Then
            cmbCAP_EQUIP.DataSource = Nothing
            cmbCAP_EQUIP.Enabled = False
            lblCAP_EQUIP.Enabled = False
        End If
    End Sub

End Class
