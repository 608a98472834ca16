' Lets the user-data form manage six optional passwords, indexes 0 to 5 covering include, alter
' and delete for accounts and then for payments. Each checkbox enables its matching link, and a
' link calls AlterarSenhaContas with its index. That method stores the index in
' pnlALTERAR_SENHA.Tag, ticks chkSOLICITAR_SENHA when that password is set, and shows the panel.
' Unticking chkSOLICITAR_SENHA reads the same Tag to find which password must be confirmed before
' the entry boxes are cleared and disabled. The remaining handlers toggle helper panels, the
' current-account combo and the help page.
Partial Public Class frmUSUARIOS_DADOS
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Each of these six handlers keeps a link usable only while its permission checkbox is ticked,
    ''' so a password can be edited only for a granted action.
    ''' </summary>
    Private Sub chkINCLUIR_CONTA_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles chkINCLUIR_CONTA.CheckedChanged
        lnkSENHA_INCLUIR_CONTA.enabled = chkINCLUIR_CONTA.Checked
    End Sub

    Private Sub chkALTERAR_CONTA_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles chkALTERAR_CONTA.CheckedChanged
        lnkSENHA_ALTERAR_CONTA.enabled = chkALTERAR_CONTA.Checked
    End Sub

    Private Sub chkEXCLUIR_CONTA_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles chkEXCLUIR_CONTA.CheckedChanged
        lnkSENHA_EXCLUIR_CONTA.enabled = chkEXCLUIR_CONTA.Checked
    End Sub

    Private Sub chkINCLUIR_PAGTOS_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles chkINCLUIR_PAGTOS.CheckedChanged
        lnkSENHA_INCLUIR_PAGTO.enabled = chkINCLUIR_PAGTOS.Checked
    End Sub

    Private Sub chkALTERAR_PAGTOS_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles chkALTERAR_PAGTOS.CheckedChanged
        lnkSENHA_ALTERAR_PAGTO.enabled = chkALTERAR_PAGTOS.Checked
    End Sub

    Private Sub chkEXCLUIR_PAGTOS_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles chkEXCLUIR_PAGTOS.CheckedChanged
        lnkSENHA_EXCLUIR_PAGTO.enabled = chkEXCLUIR_PAGTOS.Checked
    End Sub

    ''' <summary>
    ''' Resets the three entry boxes and prepares the panel for one password slot; an index outside
    ''' 0 to 5 matches no case, so SolicitarSenha stays False.
    ''' </summary>
    Private Sub AlterarSenhaContas(index As Integer)
        Dim SolicitarSenha As Boolean = False
        txtALT_SENHA_ATUAL.Clear()
        txtALT_SENHA_NOVA.Clear()
        txtALT_SENHA_CONFIRMAR.Clear()

        ' The Tag must be set before chkSOLICITAR_SENHA.Checked changes below, because unticking
        ' fires chkSOLICITAR_SENHA_CheckedChanged, which reads this Tag to pick the password to
        ' verify.
        Me.pnlALTERAR_SENHA.Tag = index
        Select Case index
            Case 0
                If xDADOS.SenhaIncluirContas <> String.Empty Then SolicitarSenha = True
            Case 1
                If xDADOS.SenhaAlterarContas <> String.Empty Then SolicitarSenha = True
            Case 2
                If xDADOS.SenhaExcluirContas <> String.Empty Then SolicitarSenha = True
            Case 3
                If xDADOS.SenhaIncluirPagtos <> String.Empty Then SolicitarSenha = True
            Case 4
                If xDADOS.SenhaAlterarPagtos <> String.Empty Then SolicitarSenha = True
            Case 5
                If xDADOS.SenhaExcluirPagtos <> String.Empty Then SolicitarSenha = True
        End Select

        ' Worked case: the box is still ticked from an earlier slot and slot 3 has no password, so
        ' it becomes False; the handler then finds an empty password for Tag 3, skips the prompt,
        ' and clears and disables the boxes.
        chkSOLICITAR_SENHA.Checked = SolicitarSenha
        pnlALTERAR_SENHA.Visible = True
        pnlALTERAR_SENHA.BringToFront()
        txtALT_SENHA_ATUAL.Focus()
    End Sub

    Private Sub lnkSENHA_INCLUIR_CONTA_LinkClicked(sender As System.Object, e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkSENHA_INCLUIR_CONTA.LinkClicked
        AlterarSenhaContas(0)
    End Sub

    Private Sub lnkSENHA_ALTERAR_CONTA_LinkClicked(sender As System.Object, e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkSENHA_ALTERAR_CONTA.LinkClicked
        AlterarSenhaContas(1)
    End Sub

    Private Sub lnkSENHA_EXCLUIR_CONTA_LinkClicked(sender As System.Object, e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkSENHA_EXCLUIR_CONTA.LinkClicked
        AlterarSenhaContas(2)
    End Sub

    Private Sub lnkSENHA_INCLUIR_PAGTO_LinkClicked(sender As System.Object, e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkSENHA_INCLUIR_PAGTO.LinkClicked
        AlterarSenhaContas(3)
    End Sub

    Private Sub lnkSENHA_ALTERAR_PAGTO_LinkClicked(sender As System.Object, e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkSENHA_ALTERAR_PAGTO.LinkClicked
        AlterarSenhaContas(4)
    End Sub

    Private Sub lnkSENHA_EXCLUIR_PAGTO_LinkClicked(sender As System.Object, e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkSENHA_EXCLUIR_PAGTO.LinkClicked
        AlterarSenhaContas(5)
    End Sub

    Private Sub lnkRESTRI_CONTA_RECEBER_LinkClicked(sender As System.Object, e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkRESTRI_CONTA_RECEBER.LinkClicked
        ' The restrictions panel is only shown here and hidden by btnRESTRI_CONTA_FECHAR; neither
        ' handler stores anything.
        pnlRESTRI_CONTAS.Visible = True
        pnlRESTRI_CONTAS.BringToFront()
    End Sub

    Private Sub btnRESTRI_CONTA_FECHAR_Click(sender As System.Object, e As System.EventArgs) Handles btnRESTRI_CONTA_FECHAR.Click
        pnlRESTRI_CONTAS.Visible = False
    End Sub

    ''' <summary>
    ''' When shown, pnlADMIN is moved to chkINCLUIR_CONTA's position so it sits at that checkbox's
    ''' spot; when hidden, its location is left as it is.
    ''' </summary>
    Private Sub MostraPanelAdminTudoPode(ByVal Mostrar As Boolean)
        If Mostrar Then
            Me.pnlADMIN.Location = chkINCLUIR_CONTA.Location
            pnlADMIN.Visible = True
        Else
            pnlADMIN.Visible = False
        End If
    End Sub

    Private Sub chkADMIN_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles chkADMIN.CheckedChanged
        MostraPanelAdminTudoPode(chkADMIN.Checked)
    End Sub

    ''' <summary>
    ''' Ticking only enables the entry boxes. Unticking is kept only after the stored password for
    ''' the slot in pnlALTERAR_SENHA.Tag is confirmed through frmSENHA_USUARIO, or at once when that
    ''' password is empty or Nothing.
    ''' </summary>
    Private Sub chkSOLICITAR_SENHA_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles chkSOLICITAR_SENHA.CheckedChanged
        If chkSOLICITAR_SENHA.Checked Then
            txtALT_SENHA_ATUAL.Enabled = True
            txtALT_SENHA_NOVA.Enabled = True
            txtALT_SENHA_CONFIRMAR.Enabled = True
        Else
            Dim senha As String = String.Empty
            Dim LoginOK As Boolean = False

            Select Case CInt(pnlALTERAR_SENHA.Tag)
                Case 0
                    senha = xDADOS.SenhaIncluirContas
                Case 1
                    senha = xDADOS.SenhaAlterarContas
                Case 2
                    senha = xDADOS.SenhaExcluirContas
                Case 3
                    senha = xDADOS.SenhaIncluirPagtos
                Case 4
                    senha = xDADOS.SenhaAlterarPagtos
                Case 5
                    senha = xDADOS.SenhaExcluirPagtos
            End Select

            If String.IsNullOrEmpty(senha) Then
                LoginOK = True
            Else
                Using frm_senha_usuario As New frmSENHA_USUARIO
                    frm_senha_usuario.InformaSenhaAntiga(senha)
                    frm_senha_usuario.ShowDialog()

                    If frm_senha_usuario.LoginSucceeded Then
                        LoginOK = True
                    End If
                End Using
            End If

            ' When LoginSucceeded is False the box is ticked again, which re-enters this handler
            ' through the Checked branch and re-enables the boxes without showing the dialog
            ' twice.
            If LoginOK = False Then
                chkSOLICITAR_SENHA.Checked = True
            Else
                txtALT_SENHA_ATUAL.Enabled = False
                txtALT_SENHA_ATUAL.Clear()
                txtALT_SENHA_NOVA.Enabled = False
                txtALT_SENHA_NOVA.Clear()
                txtALT_SENHA_CONFIRMAR.Enabled = False
                txtALT_SENHA_CONFIRMAR.Clear()
            End If
        End If
    End Sub

    Private Sub chkCONTA_CORRENTE_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles chkCONTA_CORRENTE.CheckedChanged
        ' Only administrators change the combo's enabled state here; for other users, ticking the
        ' box leaves cboCONTA_CORRENTE as it was.
        If DLLSessao.DadosUsuario.Administrador Then Me.cboCONTA_CORRENTE.Enabled = Me.chkCONTA_CORRENTE.Checked
    End Sub

    Private Sub lblCONTA_CORRENTE_Click(sender As System.Object, e As System.EventArgs) Handles lblCONTA_CORRENTE.Click
        ' The label toggles the checkbox like a click on it, but only while the checkbox is
        ' enabled, so a disabled box cannot be changed through its label.
        If chkCONTA_CORRENTE.Enabled Then
            chkCONTA_CORRENTE.Checked = Not chkCONTA_CORRENTE.Checked
        End If
    End Sub

    Private Sub btnHELP_Click(sender As System.Object, e As System.EventArgs) Handles btnHELP.Click
        DLLSessao.AbrirAjudaEspecifica("cadastro.html")
    End Sub
End Class
