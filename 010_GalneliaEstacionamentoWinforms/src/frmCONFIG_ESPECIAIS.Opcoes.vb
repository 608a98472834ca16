' Part of a settings form that shows one options panel at a time, picked from a list, and loads
' and saves message text through DLLSessao's config calls. Picking a list entry hides every panel,
' then reveals the one matching the entry's numeric value. Opening the online-message panel also
' reloads the text for the current message type. Saving writes that text back under the same key
' the load reads, namely the message-type combo's selected value. The remaining handlers keep
' numeric fields and the DVR photo option in consistent states.
Partial Public Class frmCONFIG_ESPECIAIS
    Inherits System.Windows.Forms.Form

    Private Sub lstOPCOES_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstOPCOES.SelectedIndexChanged
        ' While lstOPCOES.Tag holds any object, selection changes are ignored, so the list can be
        ' filled or changed without swapping panels.
        If Not lstOPCOES.Tag Is Nothing Then Exit Sub

        ' Every panel is hidden first so at most one is visible afterwards; a value with no
        ' matching Case, such as 10, leaves all panels hidden.
        pnlPASTAS_SISTEMA.Visible = False
        pnlGERAIS.Visible = False
        pnlCOM_ONLINE.Visible = False
        pnlHENRY7X.Visible = False
        pnlFILTROS_PESSOAS.Visible = False
        pnlDVR.Visible = False
        pnlEMAIL.Visible = False
        pnlPADROES_CADASTROS.Visible = False
        pnlGER_TAREFAS.Visible = False
        pnlHUMAM_SMS.Visible = False
        pnlRENOMEAR_CAMPOS.Visible = False
        pnlLIBERACOES_CATRACAS.Visible = False
        pnlTECNIBRA.Visible = False
        pnlTRIX.Visible = False
        pnlTRIX_ZK.Visible = False
        pnlVIRDI.Visible = False
        pnlVETRONIC.Visible = False
        pnlVISUALIZADOR_ACESSOS.Visible = False
        pnlBIOMETRIA_GALNELIA.Visible = False
        pnlANVIZ.Visible = False
        pnlRECIBOS.Visible = False
        pnlTICKETS.Visible = False
        pnlNUMEROS.Visible = False
        pnlINNOVATRICS.Visible = False
        pnlTOPDATA.Visible = False
        pnlDIGICON.Visible = False


        ' SelectedValue must be text Integer.Parse accepts, or this throws; for example "3" shows
        ' pnlHENRY7X.
        Select Case Integer.Parse(Me.lstOPCOES.SelectedValue.ToString)
            Case 0
                pnlGERAIS.Visible = True
            Case 1
                pnlPASTAS_SISTEMA.Visible = True
            Case 2
                pnlCOM_ONLINE.Visible = True
                ' Called directly with Nothing arguments so the message box matches the current
                ' type as soon as the panel appears.
                cboTIPO_MSG_SelectedIndexChanged(Nothing, Nothing)
            Case 3
                pnlHENRY7X.Visible = True
            Case 4
                pnlFILTROS_PESSOAS.Visible = True
            Case 5
                pnlDVR.Visible = True
            Case 6
                pnlEMAIL.Visible = True
            Case 7
                pnlPADROES_CADASTROS.Visible = True
            Case 8
                pnlGER_TAREFAS.Visible = True
            Case 9
                pnlHUMAM_SMS.Visible = True
            Case 11
                pnlRENOMEAR_CAMPOS.Visible = True
            Case 12
                pnlTECNIBRA.Visible = True
            Case 13
                pnlTRIX.Visible = True
            Case 14
                pnlTRIX_ZK.Visible = True
            Case 15
                pnlVIRDI.Visible = True
            Case 16
                pnlVETRONIC.Visible = True
            Case 17
                pnlVISUALIZADOR_ACESSOS.Visible = True
            Case 18
                pnlBIOMETRIA_GALNELIA.Visible = True
            Case 19
                pnlANVIZ.Visible = True
            Case 20
                pnlRECIBOS.Visible = True
            Case 21
                pnlTICKETS.Visible = True
            Case 22
                pnlLIBERACOES_CATRACAS.Visible = True
            Case 23
                pnlNUMEROS.Visible = True
            Case 24
                pnlINNOVATRICS.Visible = True
            Case 25
                pnlTOPDATA.Visible = True
            Case 26
                pnlDIGICON.Visible = True
        End Select

    End Sub

    Private Sub cboTIPO_MSG_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboTIPO_MSG.SelectedIndexChanged
        ' With an empty combo there is no key to read, so the text box is left as is.
        If cboTIPO_MSG.Items.Count > 0 Then
            Dim Teste As String = DLLSessao.LerConfig(cboTIPO_MSG.SelectedValue.ToString)
            ' The text box is replaced by the stored value for the selected type key.
            txtMENSAGEM.Text = DLLSessao.LerConfig(cboTIPO_MSG.SelectedValue.ToString)
        End If
    End Sub

    Private Sub btnSALVAR_MSG_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSALVAR_MSG.Click
        Cursor.Current = Cursors.WaitCursor

        ' Stores under the same key cboTIPO_MSG_SelectedIndexChanged reads, so reselecting the
        ' type shows the saved text.
        DLLSessao.SalvarConfig(cboTIPO_MSG.SelectedValue.ToString, txtMENSAGEM.Text)

        Cursor.Current = Cursors.Default
    End Sub

    Private Sub lnkH7X_REGISTRAR_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkH7X_REGISTRAR.LinkClicked
        ' Does nothing when objH7X has not been created; a False registration result shows a
        ' translated error.
        If objH7X Is Nothing = False Then
            If objH7X.RegistrarBiometriaOnline = False Then
                MsgBox(DLLSessao.TraduzPalavra("Arquivo de registro não encontrado", False, False), MsgBoxStyle.Critical)
            End If
        End If
    End Sub

    Private Sub txtNIVEL_SEGURANCA_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtNIVEL_SEGURANCA.LostFocus
        ' On leaving the field, text IsNumeric rejects, such as "12abc", becomes "0"; the next
        ' three handlers apply the same rule to their fields.
        If IsNumeric(txtNIVEL_SEGURANCA.Text) = False Then
            txtNIVEL_SEGURANCA.Text = "0"
        End If
    End Sub

    Private Sub txtTEMPO_PESQUISA_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtTEMPO_PESQUISA.LostFocus
        If IsNumeric(txtTEMPO_PESQUISA.Text) = False Then
            txtTEMPO_PESQUISA.Text = "0"
        End If
    End Sub

    Private Sub txtQUALIDADE_MIN_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtQUALIDADE_MIN.LostFocus
        If IsNumeric(txtQUALIDADE_MIN.Text) = False Then
            txtQUALIDADE_MIN.Text = "0"
        End If
    End Sub

    Private Sub txtMINIMO_CAPTURA_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtMINIMO_CAPTURA.LostFocus
        If IsNumeric(txtMINIMO_CAPTURA.Text) = False Then
            txtMINIMO_CAPTURA.Text = "0"
        End If
    End Sub

    Private Sub chkUSAR_DVR_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkUSAR_DVR.CheckedChanged
        If chkUSAR_DVR.Checked Then
            chkDVR_CAPTURA_FOTOS.Enabled = True
        Else
            ' Clearing before disabling means photo capture cannot remain checked while DVR use is
            ' off.
            chkDVR_CAPTURA_FOTOS.Checked = False
            chkDVR_CAPTURA_FOTOS.Enabled = False
        End If
    End Sub

End Class
