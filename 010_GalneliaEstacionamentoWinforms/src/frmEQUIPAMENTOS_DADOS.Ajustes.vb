' Keeps the equipment-settings form's dependent controls consistent and checks the form before
' saving. Picking a model looks up that model's row in the available-equipment list, sets the
' fixed catraca and online flags, loads the Epron versions, and then rebuilds the communication
' types and speeds for that model and version. Rebuilding the communication list ends by
' re-running the communication handler, which enables the port, IP and online controls for the
' chosen type and clears any text box left disabled. The fields _opcaoCatracaFixa,
' _opcaoComunicacaoOnlineFixa, funciona_online and m_gravarSomenteAoGirarDesativado are written in
' AjustarModelo and read by the later handlers.
Imports Galnelia.Comum.modPUBLICO
Imports Galnelia.Comum.modEQUIPAMENTOS
Imports System.Windows.Forms
Imports Galnelia.Comum.ListaEquipamentosDisponiveis

Partial Public Class frmEQUIPAMENTOS_DADOS
    Inherits System.Windows.Forms.Form

#Region "Subs e Funcoes"

    ''' <summary>
    ''' Starts by disabling port, IP and speed and restoring their default captions, then re-enables
    ''' only what the given type uses. A type matching no case leaves all of them disabled and
    ''' cleared. Every call marks the data as changed, including the call made while a model is
    ''' being loaded.
    ''' </summary>
    Private Sub AjustarComunicacao(ByVal Tipo As String)

        txtIP.Enabled = False
        lblIP.Enabled = False
        lblIP.Text = DLLSessao.TraduzPalavra("Endereço Ip")
        lblPORTA.Text = DLLSessao.TraduzPalavra("Porta COM")

        lblPORTA.Enabled = False
        txtPORTA.Enabled = False

        cboVELOCIDADE.Enabled = False
        lblVELOCIDADE.Enabled = False

        alterou_dados = True

        ' Server communication is turned on up front for this model constant; the USB case below
        ' turns it back off and unchecks it.
        If CByte(cboMODELO.SelectedValue) = HENRY_PRIMME_PRIMMESF_ARGOS Then
            chkCOMUNICAR_SERVIDOR.Enabled = True

        End If

        Select Case Tipo

            Case "Serial"

                lblPORTA.Enabled = True
                txtPORTA.Enabled = True
                ' The speed combo is enabled only if AjustarTipoComunicacaoVelocidades bound at
                ' least one speed to it.
                If cboVELOCIDADE.Items.Count > 0 Then
                    cboVELOCIDADE.Enabled = True
                    lblVELOCIDADE.Enabled = True
                End If
                ' When the online option is fixed, chkONLINE keeps the checked, locked state set
                ' by AjustarModelo; otherwise it follows whether the model supports online.
                If _opcaoComunicacaoOnlineFixa Then
                    chkONLINE.Enabled = False
                Else
                    chkONLINE.Enabled = funciona_online
                End If

            Case "Paralela"
                lblPORTA.Text = DLLSessao.TraduzPalavra("Porta LPT")
                lblPORTA.Enabled = True
                txtPORTA.Enabled = True
                chkONLINE.Enabled = funciona_online


            Case "USB"

                ' USB forces online off unless it is fixed, in which case the checked, locked
                ' state from AjustarModelo stays.
                If Not _opcaoComunicacaoOnlineFixa Then
                    chkONLINE.Checked = False
                    chkONLINE.Enabled = False
                End If

                If CByte(cboMODELO.SelectedValue) = HENRY_PRIMME_PRIMMESF_ARGOS Then
                    chkCOMUNICAR_SERVIDOR.Checked = False
                    chkCOMUNICAR_SERVIDOR.Enabled = False
                Else
                    chkCOMUNICAR_SERVIDOR.Enabled = True
                End If

            ' Modem reuses the IP box for a phone number, relabelled "Telefone", and always turns
            ' online off.
            Case "Modem"

                chkONLINE.Checked = False
                chkONLINE.Enabled = False
                txtPORTA.Enabled = True
                lblPORTA.Enabled = True
                txtIP.Enabled = True
                lblIP.Text = DLLSessao.TraduzPalavra("Telefone")
                lblIP.Enabled = True

            Case "Tcp/Ip"

                If _opcaoComunicacaoOnlineFixa Then
                    chkONLINE.Enabled = False
                Else
                    chkONLINE.Enabled = funciona_online
                End If

                txtIP.Enabled = True
                lblIP.Enabled = True

            Case "GPRS"
                chkONLINE.Enabled = funciona_online

        End Select

        ' Clearing disabled boxes means switching, for example, from Tcp/Ip to Serial discards the
        ' typed address, so no stale value is kept for a type that does not use it.
        If txtPORTA.Enabled = False Then txtPORTA.Clear()
        If txtIP.Enabled = False Then txtIP.Clear()
    End Sub

    ''' <summary>
    ''' Asks the equipment list, through ByRef outputs, which interfaces and speeds the model and
    ''' version allow, then rebuilds both combos from that answer.
    ''' </summary>
    Private Sub AjustarTipoComunicacaoVelocidades(ByVal modelo As Byte, ByVal epron As String)
        Dim liberadoSerial, liberadoTcpIp, liberadoUsb, liberadoModem, liberadoLPT, liberadoGPRS As Boolean
        Dim velocidades As String = String.Empty
        Dim lista As New Galnelia.Comum.ListaEquipamentosDisponiveis(DLLSessao)

        lista.RetornaDadosPorVersaoEpron(
                                    modelo,
                                    epron,
                                    liberadoSerial,
                                    liberadoTcpIp,
                                    liberadoUsb,
                                    liberadoModem,
                                    liberadoLPT,
                                    liberadoGPRS,
                                    velocidades
                                )
        ' The current type is read before Items.Clear wipes it, with "Tcp/Ip" assumed when the
        ' combo is blank.
        Dim tipo As String = If(String.IsNullOrWhiteSpace(cboCOMUNICACAO.Text), "Tcp/Ip", cboCOMUNICACAO.Text)

        cboCOMUNICACAO.Items.Clear()
        If liberadoSerial Then cboCOMUNICACAO.Items.Add("Serial")
        If liberadoUsb Then cboCOMUNICACAO.Items.Add("USB")
        If liberadoModem Then cboCOMUNICACAO.Items.Add("Modem")
        If liberadoTcpIp Then cboCOMUNICACAO.Items.Add("Tcp/Ip")
        If liberadoLPT Then cboCOMUNICACAO.Items.Add("Paralela")
        ' GPRS is offered when the list allows it and the version is "7x", or whenever the version
        ' is exactly "7", whatever liberadoGPRS returned.
        If (liberadoGPRS AndAlso epron = "7x") OrElse epron = "7" Then cboCOMUNICACAO.Items.Add("GPRS")

        If cboCOMUNICACAO.Items.Count = 0 Then
            cboCOMUNICACAO.Enabled = False
            Label9.Enabled = False
        Else
            Label9.Enabled = True
            cboCOMUNICACAO.Enabled = True
            ' FindString matches by prefix; if the previous type is no longer offered it returns
            ' -1 and the selection is cleared, which ConsistirDados then rejects. Example: "USB"
            ' kept from an earlier model, on a model offering only Serial and Tcp/Ip, gives -1.
            cboCOMUNICACAO.SelectedIndex = cboCOMUNICACAO.FindString(tipo)
        End If

        ' Tag holds "at" only while the DataSource is swapped and is reset to Nothing right after.
        cboVELOCIDADE.Tag = "at"
        If velocidades.Length = 0 Then
            lblVELOCIDADE.Enabled = False
            cboVELOCIDADE.Enabled = False
            cboVELOCIDADE.DataSource = Nothing
        Else
            lblVELOCIDADE.Enabled = True
            cboVELOCIDADE.Enabled = True
            ' A speeds string such as "9600;19200" becomes two items.
            cboVELOCIDADE.DataSource = velocidades.Split(CChar(";"))
        End If
        cboVELOCIDADE.Tag = Nothing

        ' Re-applied here because the selection above happens before the speed list is rebound, so
        ' any earlier run saw the previous model's speeds.
        cboCOMUNICACAO_SelectedIndexChanged(Nothing, Nothing)

    End Sub

    ''' <summary>
    ''' Scans the full equipment list for the row whose first column equals id; if no row matches,
    ''' the form is left unchanged.
    ''' </summary>
    Private Sub AjustarModelo(ByVal id As Byte)
        Dim dr As DataRow
        Dim tabdad As New DataTable
        Dim listaEquipamentos = New Galnelia.Comum.ListaEquipamentosDisponiveis(DLLSessao)
        tabdad = listaEquipamentos.RetornaLista()

        For Each dr In tabdad.Rows
            If CInt(dr.Item(0)) = id Then
                ' Both flags are set on every model change. For 29, 34 and 40 only the online
                ' option is fixed.
                If id = 23 Then
                    _opcaoCatracaFixa = True
                    _opcaoComunicacaoOnlineFixa = True
                ElseIf {29, 34, 40}.Contains(id) Then
                    _opcaoCatracaFixa = False
                    _opcaoComunicacaoOnlineFixa = True
                Else
                    _opcaoCatracaFixa = False
                    _opcaoComunicacaoOnlineFixa = False
                End If
                ' VersoesEpron is a semicolon-separated list; when empty, the version combo is
                ' disabled and unbound.
                Dim EpronVersoes As String = dr.Item("VersoesEpron")

                cboVERSAO.Tag = "at"
                If EpronVersoes.Length = 0 Then
                    lblVERSAO.Enabled = False
                    cboVERSAO.Enabled = False
                    cboVERSAO.DataSource = Nothing
                Else
                    lblVERSAO.Enabled = True
                    cboVERSAO.Enabled = True
                    cboVERSAO.DataSource = EpronVersoes.Split(CChar(";"))
                End If
                cboVERSAO.Tag = Nothing

                ' Versions must be bound first so the version text passed here belongs to the new
                ' model.
                AjustarTipoComunicacaoVelocidades(id, cboVERSAO.Text)

                ' A model that is online-only (ONLINE true, OFFLINE false) gets online checked and
                ' locked; otherwise chkONLINE is enabled only if the model supports online, and
                ' unchecked when not.
                If CBool(dr.Item("ONLINE")) And Not CBool(dr.Item("OFFLINE")) Then
                    chkONLINE.Checked = True
                    chkONLINE.Enabled = False
                Else
                    chkONLINE.Enabled = CBool(dr.Item("ONLINE"))
                    If Not chkONLINE.Enabled Then chkONLINE.Checked = False
                End If
                ' Stored for AjustarComunicacao, which uses it to decide whether chkONLINE may be
                ' enabled for each type.
                funciona_online = CBool(dr.Item("ONLINE"))

                lnkCONFIG.Enabled = CBool(dr.Item("EnvConfig"))
                ' The configuration link needs both the EnvConfig column and an equipment that is
                ' not deactivated.
                lnkCONFIG.Enabled = CBool(dr.Item("EnvConfig")) And Not chkDESATIVADO.Checked

                If CBool(dr.Item("PossivelCatraca")) Then
                    chkCATRACA.Enabled = True
                Else
                    chkCATRACA.Enabled = False
                    chkCATRACA.Checked = False
                End If

                If CBool(dr.Item("UsaTempoOnline")) Then
                    txtTEMPO_MSG.Enabled = True
                Else
                    txtTEMPO_MSG.Enabled = False
                    txtTEMPO_MSG.Text = ""
                End If

                ' The fingerprints link requires the Digital column, a model other than 34, an
                ' active equipment and a model not handled by BioWeb.
                If CBool(dr.Item("Digital")) AndAlso id <> 34 And Not chkDESATIVADO.Checked AndAlso Not listaEquipamentos.EhEquipamentoUtilizaBioWeb(id) Then
                    lnkDIGITAIS.Enabled = True
                Else
                    lnkDIGITAIS.Enabled = False
                End If

                ' The fixed flags are applied after the column-based settings, so they override
                ' them.
                If _opcaoCatracaFixa Then
                    chkCATRACA.Checked = True
                    chkCATRACA.Enabled = False
                End If
                If _opcaoComunicacaoOnlineFixa Then
                    chkONLINE.Checked = True
                    chkONLINE.Enabled = False
                End If

                ' Model 6 cannot control parking tickets, so the option is unchecked and locked.
                If id = 6 Then
                    chkCONTROLARTICKETESTACIONAMENTO.Enabled = False
                    chkCONTROLARTICKETESTACIONAMENTO.Checked = False
                Else
                    chkCONTROLARTICKETESTACIONAMENTO.Enabled = True
                End If

                ' Models that report events online show chkREPORTAREVENTOSONLINE instead of
                ' chkONLINE; exactly one of the two is visible.
                If CBool(dr.Item("UsaReportarEventosOnline")) Then

                    chkREPORTAREVENTOSONLINE.Visible = True
                    chkONLINE.Visible = False
                Else
                    chkREPORTAREVENTOSONLINE.Visible = False
                    chkONLINE.Visible = True
                End If

                ' Set only when both columns are true, otherwise cleared. chkCATRACA_CheckedChanged
                ' reads this flag to keep chkGIRO disabled.
                If CBool(dr.Item("GravarSomenteAoGirarDesativado")) AndAlso CBool(dr.Item("PossivelCatraca")) Then
                    m_gravarSomenteAoGirarDesativado = CBool(dr.Item("GravarSomenteAoGirarDesativado"))
                    chkGIRO.Enabled = False
                Else
                    m_gravarSomenteAoGirarDesativado = False
                    ' With the flag cleared, the catraca handler is called directly to recompute
                    ' chkGIRO from the current catraca state; it also marks the data as changed.
                    chkCATRACA_CheckedChanged(Nothing, Nothing)
                End If

                ' Only the first row with a matching id is used.
                Exit For

            End If
        Next
    End Sub

    ''' <summary>
    ''' chkATIVAR gates the equipment list and its options; unchecking it also clears the
    ''' first-access and closing options so nothing stays set while hidden behind a disabled box.
    ''' </summary>
    Private Sub chkATIVAR_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkATIVAR.CheckedChanged
        lstEQUIPAMENTOS.Enabled = chkATIVAR.Checked
        btnMARCAR.Enabled = chkATIVAR.Checked
        btnDESMARCAR.Enabled = chkATIVAR.Checked
        chkEXIGIR_PRIMEIRO_ACESSO.Enabled = chkATIVAR.Checked
        chkUSAR_FECHAMENTO.Enabled = chkATIVAR.Checked

        If Not chkATIVAR.Checked Then
            chkEXIGIR_PRIMEIRO_ACESSO.Checked = False
            chkUSAR_FECHAMENTO.Checked = False
        End If

    End Sub

    Private Sub lnkOPCOES_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkOPCOES.LinkClicked
        pnlOPCOES.Visible = True
    End Sub

    Private Sub cboCOMUNICACAO_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboCOMUNICACAO.SelectedIndexChanged
        AjustarComunicacao(cboCOMUNICACAO.Text)
    End Sub

    Private Sub btnFECHAR_OP_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFECHAR_OP.Click
        pnlOPCOES.Visible = False
    End Sub

    Private Sub lnkCONSISTENCIA_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkCONSISTENCIA.LinkClicked
        ' BringToFront keeps the consistency panel above any controls it overlaps.
        pnlCONSISTENCIA.BringToFront()
        pnlCONSISTENCIA.Visible = True
    End Sub

    Private Sub btnFECHAR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFECHAR.Click
        pnlCONSISTENCIA.Visible = False
    End Sub

    Private Sub chkIGNORAR_REGS_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkIGNORAR_REGS.CheckedChanged
        Me.alterou_dados = True
        If chkIGNORAR_REGS.Checked Then
            cmbIGNORAR_REGS.Enabled = True
            ' Enabling selects the first option by default; disabling clears the selection with
            ' -1.
            cmbIGNORAR_REGS.SelectedIndex = 0
        Else
            cmbIGNORAR_REGS.Enabled = False
            cmbIGNORAR_REGS.SelectedIndex = -1
        End If
    End Sub

    ''' <summary>
    ''' chkGIRO is decided in precedence order: catraca state first, then ESPECIAL_TRESP can enable
    ''' it even without a catraca, and m_gravarSomenteAoGirarDesativado disables it over both.
    ''' Example: catraca off, ESPECIAL_TRESP on and the flag off leaves chkGIRO enabled but
    ''' unchecked.
    ''' </summary>
    Private Sub chkCATRACA_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkCATRACA.CheckedChanged
        If chkCATRACA.Checked Then
            chkGIRO.Enabled = True
        Else
            chkGIRO.Enabled = False
            chkGIRO.Checked = False
        End If

        If ESPECIAL_TRESP Then
            chkGIRO.Enabled = True
        End If

        If m_gravarSomenteAoGirarDesativado Then
            chkGIRO.Enabled = False
        End If


        Me.alterou_dados = True
    End Sub

    Private Sub chkONLINE_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkONLINE.CheckedChanged
        Me.alterou_dados = True
        ' The server option is re-enabled on every toggle, then locked and checked when online is
        ' on and DeveComunicarPeloServidor returns True for the model.
        chkCOMUNICAR_SERVIDOR.Enabled = True

        If chkONLINE.Checked Then
            chkLADO.Enabled = True
            txtTEMPO_MSG.Enabled = True
            lnkCONSISTENCIA.Enabled = True
            lnkPROCESSOS.Enabled = True

            Dim modelo As Integer = CType(cboMODELO.SelectedValue, Integer)

            If DeveComunicarPeloServidor(modelo) Then
                chkCOMUNICAR_SERVIDOR.Enabled = False
                chkCOMUNICAR_SERVIDOR.Checked = True

            End If
        Else
            ' Unchecking chkATIVAR raises its handler, which disables the equipment list and
            ' clears the first-access and closing options.
            chkATIVAR.Checked = False
            lnkPROCESSOS.Enabled = False
            lnkCONSISTENCIA.Enabled = False
            chkLADO.Enabled = False
            chkLADO.Checked = False
            chkSENHA.Checked = False
            txtTEMPO_MSG.Enabled = False
            txtTEMPO_MSG.Text = ""
        End If
    End Sub

#End Region

#Region "Consistencias"

    ''' <summary>
    ''' Checks run in a fixed order and stop at the first failure, focusing that control. Only
    ''' enabled combos are required to have a selection, so a disabled combo with nothing selected
    ''' passes.
    ''' </summary>
    Private Function ConsistirDados() As Boolean

        If cboMODELO.Enabled And cboMODELO.SelectedIndex = -1 Then
            MsgBox(DLLSessao.TraduzPalavra("Selecione corretamente um modelo"), MsgBoxStyle.Exclamation)
            cboMODELO.Focus()
            Return False

        ElseIf cboVERSAO.Enabled And cboVERSAO.SelectedIndex = -1 Then
            MsgBox(DLLSessao.TraduzPalavra("Selecione corretamente uma versão do equipamento"), MsgBoxStyle.Exclamation)
            cboVERSAO.Focus()
            Return False

        ElseIf cboCOMUNICACAO.Enabled And cboCOMUNICACAO.SelectedIndex = -1 Then
            MsgBox(DLLSessao.TraduzPalavra("Selecione corretamente um tipo de comunicação para o equipamento"), MsgBoxStyle.Exclamation)
            cboCOMUNICACAO.Focus()
            Return False

        ElseIf cboVELOCIDADE.Enabled And cboVELOCIDADE.SelectedIndex = -1 Then
            MsgBox(DLLSessao.TraduzPalavra("Selecione corretamente a velocidade de comunicação para o equipamento"), MsgBoxStyle.Exclamation)
            cboVELOCIDADE.Focus()
            Return False
        End If

        ' A blank ambiente selects the first entry; typed text must match an item exactly,
        ' ignoring case, or validation fails.
        If cboAMBIENTE.Text = "" Then
            cboAMBIENTE.SelectedIndex = 0
        Else
            cboAMBIENTE.SelectedIndex = cboAMBIENTE.FindStringExact(cboAMBIENTE.Text)
            If cboAMBIENTE.SelectedIndex = -1 Then
                MsgBox(DLLSessao.TraduzPalavra("Selecione corretamente um ambiente"), MsgBoxStyle.Exclamation)
                cboAMBIENTE.Focus()
                Return False
            End If
        End If
        ' The four process combos are checked only when the processes link is visible.
        If lnkPROCESSOS.Visible Then

            If Not ConsistirProcesso(cboPROC_LIBERADO) Then
                Return False
            End If
            If Not ConsistirProcesso(cboPROC_NEGADO) Then
                Return False
            End If
            If Not ConsistirProcesso(cboPROC_CONECTADO) Then
                Return False
            End If
            If Not ConsistirProcesso(cboPROC_DESCONECTADO) Then
                Return False
            End If
        End If

        ' pnlOPCOES is shown first so the combo receiving focus can be seen.
        If chkCONTROLARTICKETESTACIONAMENTO.Checked AndAlso cboTIPO_VEICULO.SelectedIndex = -1 Then
            MsgBox(DLLSessao.TraduzPalavra("Selecione corretamente um tipo de veículo"), MsgBoxStyle.Exclamation)
            pnlOPCOES.Visible = True
            cboTIPO_VEICULO.Focus()
            Return False
        End If

        If chkUSAR_FECHAMENTO.Checked Then
            ' Fails when the mask is still unfilled or the entered text is not a valid time.
            If mskFECHAMENTO.Text = "__:__:__" OrElse Not IsDate(mskFECHAMENTO.Text) Then
                MsgBox(DLLSessao.TraduzPalavra("Preencha a hora corretamente"), MsgBoxStyle.Exclamation)
                pnlCONSISTENCIA.Visible = True
                mskFECHAMENTO.Focus()
                Return False
            End If
        End If

        Return True

    End Function

    ''' <summary>
    ''' Empty text passes. Non-empty text must exactly match an item; otherwise the processes panel
    ''' is opened through its link handler and focus moves to the combo. Text.Length is used as a
    ''' Boolean, so any non-zero length counts as True.
    ''' </summary>
    Private Function ConsistirProcesso(ByRef controle As Galnelia.ControlsNet.secCOMBOBOX) As Boolean
        Dim ok As Boolean = True

        If controle.Text.Length Then
            Dim pos As Integer = controle.FindStringExact(controle.Text)
            If pos = -1 Then
                MsgBox(DLLSessao.TraduzPalavra("Preencha o processo corretamente"), MsgBoxStyle.Exclamation)
                lnkPROCESSOS_LinkClicked(Nothing, Nothing)
                controle.Focus()
                ok = False
            End If
        End If
        Return ok
    End Function

#End Region

End Class
