' Keeps the special-settings form consistent by enabling, disabling, clearing or showing dependent
' controls whenever the choice they depend on changes. Numeric spin boxes that lose focus holding
' non-numeric text are refilled from the saved configuration read through DLLSessao, or from a
' built-in default when nothing is saved. Link labels either start an external license tool with
' elevation or hand a port typed on the form to AdicionarExcecaoPortaFirewall. The handlers share
' no state except the form's controls and the session object.
Imports Galnelia.Comum

Partial Public Class frmCONFIG_ESPECIAIS
    Inherits System.Windows.Forms.Form

    Private Sub cboMODELOIMPRESSORA_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboMODELOIMPRESSORA.SelectedIndexChanged
        Dim marcaModelo As ImpressoraTermica.MarcaModeloImpressora = DirectCast(cboMODELOIMPRESSORA.SelectedValue, ImpressoraTermica.MarcaModeloImpressora)
        ' A brand value of Integer.MaxValue is the only case that lets the user type the cut
        ' command; any other printer model clears the field and locks it, so no earlier command
        ' stays behind.
        If marcaModelo.Marca = Integer.MaxValue Then
            txtCOMANDOCORTE.Enabled = True
        Else
            txtCOMANDOCORTE.Text = String.Empty
            txtCOMANDOCORTE.Enabled = False
        End If
    End Sub

    Private Sub nudVIRDI_MINIMO_CAPTURA_LostFocus(sender As Object, e As System.EventArgs) Handles nudVIRDI_MINIMO_CAPTURA.LostFocus
        ' Runs only when the typed text is not numeric; valid input is left alone. It falls back
        ' to the saved value, or to 2 when the setting is empty, and sets both Text and Value so
        ' the shown text and the numeric value agree.
        If Not IsNumeric(nudVIRDI_MINIMO_CAPTURA.Text) Then
            Dim virdiMinimoCaptura As String = DLLSessao.LerConfig("Virdi_Minimo_Captura")
            virdiMinimoCaptura = If(virdiMinimoCaptura.Equals(""), "2", virdiMinimoCaptura)
            nudVIRDI_MINIMO_CAPTURA.Text = virdiMinimoCaptura
            nudVIRDI_MINIMO_CAPTURA.Value = CInt(virdiMinimoCaptura)
        End If
    End Sub

    Private Sub nudVIRDI_NIVEL_SEGURANCA_CADASTRO_LostFocus(sender As Object, e As System.EventArgs) Handles nudVIRDI_NIVEL_SEGURANCA_CADASTRO.LostFocus
        ' Same recovery as the capture minimum, with 5 as the default when no security level is
        ' saved.
        If Not IsNumeric(nudVIRDI_NIVEL_SEGURANCA_CADASTRO.Text) Then
            Dim virdiNivel As String = DLLSessao.LerConfig("Virdi_Nivel_Seguranca")
            virdiNivel = If(virdiNivel.Equals(""), "5", virdiNivel)
            nudVIRDI_NIVEL_SEGURANCA_CADASTRO.Text = virdiNivel
            nudVIRDI_NIVEL_SEGURANCA_CADASTRO.Value = CInt(virdiNivel)
        End If
    End Sub

    Private Sub chkREVALIDAR_TICKET_VENCIDO_CheckedChanged(sender As Object, e As EventArgs) Handles chkREVALIDAR_TICKET_VENCIDO.CheckedChanged
        ' Fine entry and the option to change it depend on revalidating expired tickets;
        ' unchecking also clears both, so no fine is left for a disabled rule.
        txtMULTA.Enabled = chkREVALIDAR_TICKET_VENCIDO.Checked
        chkALTERAR_VALOR_MULTA.Enabled = chkREVALIDAR_TICKET_VENCIDO.Checked
        If Not chkREVALIDAR_TICKET_VENCIDO.Checked Then
            chkALTERAR_VALOR_MULTA.Checked = False
            txtMULTA.Clear()
        Else
            ' Rechecking normalizes the separator of whatever fine text remains, as the focus-loss
            ' handler does.
            txtMULTA.Text = modPUBLICO.AcertaSeparador(txtMULTA.Text)
        End If
    End Sub

    Private Sub txtMulta_LostFocus(sender As Object, e As EventArgs) Handles txtMULTA.LostFocus
        With txtMULTA
            ' Reformats the separator on every focus loss, whether or not the text changed.
            .Text = modPUBLICO.AcertaSeparador(.Text)
        End With
    End Sub

    Private Sub nudVETRONIC_QUALIDADE_MINIMA_LostFocus(sender As Object, e As System.EventArgs) Handles nudVETRONIC_QUALIDADE_MINIMA.LostFocus
        If Not IsNumeric(nudVETRONIC_QUALIDADE_MINIMA.Text) Then
            Dim vetronicMinimo As String = DLLSessao.LerConfig("Vetronic_Qualidade_Minima")
            ' Unlike the other spin boxes, the default comes from a new instance's
            ' QualidadeMinimaPadraoCaptura instead of a literal.
            If String.IsNullOrEmpty(vetronicMinimo) Then vetronicMinimo = New Vetronic(DLLSessao).QualidadeMinimaPadraoCaptura
            nudVETRONIC_QUALIDADE_MINIMA.Text = vetronicMinimo
            nudVETRONIC_QUALIDADE_MINIMA.Value = CInt(vetronicMinimo)
        End If
    End Sub

    Private Sub chkIGNORAR_REGISTROS_ACESSOS_DUPLICADOS_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles chkIGNORAR_REGISTROS_ACESSOS_DUPLICADOS.CheckedChanged
        If chkIGNORAR_REGISTROS_ACESSOS_DUPLICADOS.Checked Then
            mskTOLERANCIA.Enabled = True
            ' Focus moves to the tolerance box so it can be typed at once; unchecking empties it.
            mskTOLERANCIA.Focus()
        Else
            mskTOLERANCIA.Enabled = False
            mskTOLERANCIA.Text = String.Empty
        End If
    End Sub

    Private Sub cboMIFARE_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboMIFARE.SelectedIndexChanged
        ' Only the item at index 2 enables the password field; any other choice clears and
        ' disables it.
        If cboMIFARE.SelectedIndex = 2 Then
            txtSENHA_MIFARE.Enabled = True
        Else
            txtSENHA_MIFARE.Text = String.Empty
            txtSENHA_MIFARE.Enabled = False
        End If
    End Sub

    Private Sub cboVELOCIDADE_CONTROLID_SelectedValueChanged(sender As Object, e As EventArgs) Handles cboVELOCIDADE_CONTROLID.SelectedValueChanged
        Dim eMaisPrecisa As Boolean
        ' During data binding SelectedValue can still be the bound DataRowView instead of the
        ' value member, so the handler waits for a real value.
        If cboVELOCIDADE_CONTROLID.SelectedValue.GetType() = GetType(DataRowView) Then Exit Sub
        ' Value 2 shows the speed/precision slider and its labels; any other value hides them and
        ' resets the slider to 1.
        eMaisPrecisa = (CInt(cboVELOCIDADE_CONTROLID.SelectedValue.ToString()) = 2)

        If Not eMaisPrecisa Then
            trkBIO_VELOCIDADE_CONTROLID.Value = 1
        End If
        trkBIO_VELOCIDADE_CONTROLID.Visible = eMaisPrecisa
        lblVELOCIDADE.Visible = eMaisPrecisa
        lblPRECISAO.Visible = eMaisPrecisa
    End Sub

    Private Sub lnkLICENCA_INNOVATRICS_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles lnkLICENCA_INNOVATRICS.LinkClicked
        Dim IniciarArquivo As New ProcessStartInfo
        Try
            Dim caminhoArquivo As String = DLLSessao.CaminhoApp & "InnovatricsLicenseManager.exe"
            If Not IO.File.Exists(caminhoArquivo) Then
                MsgBox(DLLSessao.TraduzPalavra("Arquivo", False, False) & " InnovatricsLicenseManager.exe " & DLLSessao.TraduzPalavra("não encontrado", False, False), MsgBoxStyle.Exclamation)
                Exit Sub
            End If

            IniciarArquivo.FileName = caminhoArquivo

            ' Windows major version 6 and later support the runas verb, which asks for elevation
            ' before the tool starts.
            If Environment.OSVersion.Version.Major >= 6 Then
                IniciarArquivo.Verb = "runas"
            End If

            ' Any failure to start, including a declined elevation prompt, ends in the empty Catch
            ' with no message.
            Process.Start(IniciarArquivo)
        Catch ex As Exception

        End Try
    End Sub

    Private Sub lnkEXCECAOFIREWALL_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles lnkEXCECAOFIREWALL.LinkClicked
        ' The four firewall links differ only in which port box they pass, as typed, to the shared
        ' helper.
        AdicionarExcecaoPortaFirewall(txtPORTA_SERVIDOR_CONTROL_ID.Text)
    End Sub

    Private Sub lnkEXCECAOFIREWALL_TOPDATA_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles lnkEXCECAOFIREWALL_TOPDATA.LinkClicked
        AdicionarExcecaoPortaFirewall(txtPORTA_SERVIDOR_TOPDATA.Text)
    End Sub

    Private Sub lnkADICIONAR_EXCECAO_FIREWALL_DIGICON_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles lnkADICIONAR_EXCECAO_FIREWALL_DIGICON.LinkClicked
        AdicionarExcecaoPortaFirewall(txtPORTA_SERVIDOR_DIGICON.Text)
    End Sub

    Private Sub lnkPORTA_SERVIDOR_ZKPUSH_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles lnkPORTA_SERVIDOR_ZKPUSH.LinkClicked
        AdicionarExcecaoPortaFirewall(txtPORTA_SERVIDOR_ZKPUSH.Text)
    End Sub
End Class
