' Copies the fields edited on this form into the shared xDADOS object, saves them through the
' Usuarios library, and then rewrites the user's company, classification and equipment links from
' the three checked lists. The other handlers run the overlay panels. The main password panel
' edits five passwords, chosen by the index of cboTIPO_SENHA. pnlALTERAR_SENHA edits six account
' and payment passwords, chosen by its Tag value 0 to 5. Both panels change xDADOS only in memory,
' so their edits reach storage only when btnCONCLUIR_Click runs, and xID_USUARIO decides there
' between insert (0) and update.
Imports Galnelia.Comum
Partial Public Class frmUSUARIOS_DADOS
    Inherits System.Windows.Forms.Form

    ' --------------------------------------------------------------------------------
    Private Sub btnCONCLUIR_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnCONCLUIR.Click

        ' A new Usuarios instance is built on the session object for each click; the same session
        ' object supplies TraduzPalavra and TituloAplicacao for every message below.
        Dim dllUSUARIO As New Usuarios(DLLSessao)

        ' Every screen field is copied into xDADOS before the save, so passwords set earlier
        ' through the panels, which live in the same object, are sent together with these values.
        xDADOS.Nome = txtNOME.Text

        xDADOS.Administrador = chkADMIN.Checked
        xDADOS.Bloqueado = chkBLOQUEADO.Checked
        xDADOS.Desativado = chkDESATIVADO.Checked
        xDADOS.PermiteIncluirContas = chkINCLUIR_CONTA.Checked
        xDADOS.PermiteAlterarContas = chkALTERAR_CONTA.Checked
        xDADOS.PermiteExcluirContas = chkEXCLUIR_CONTA.Checked
        xDADOS.PermiteIncluirPagtos = chkINCLUIR_PAGTOS.Checked
        xDADOS.PermiteAlterarPagtos = chkALTERAR_PAGTOS.Checked
        xDADOS.PermiteExcluirPagtos = chkEXCLUIR_PAGTOS.Checked

        ' Quando o usuario for administrador, ativo todas as opções de tela para ter controle interno de tela, mas deixo marcado para a flag sistema não deixar.
        If xDADOS.Administrador Then
            ' These assignments come after the checkbox reads above, so for an administrator they
            ' override whatever the six permission boxes show; moving the block earlier would let
            ' the checkbox values win.
            xDADOS.PermiteIncluirContas = False
            xDADOS.PermiteAlterarContas = False
            xDADOS.PermiteExcluirContas = False
            xDADOS.PermiteIncluirPagtos = False
            xDADOS.PermiteAlterarPagtos = False
            xDADOS.PermiteExcluirPagtos = False
            'Ao colocar a flag como true, apago as senhas, pois fica automático sua libraçãio 
            xDADOS.SenhaIncluirContas = String.Empty
            xDADOS.SenhaAlterarContas = String.Empty
            xDADOS.SenhaExcluirContas = String.Empty
            xDADOS.SenhaIncluirPagtos = String.Empty
            xDADOS.SenhaAlterarPagtos = String.Empty
            xDADOS.SenhaExcluirPagtos = String.Empty
        End If
        ' These fields are read after the administrator block, so it does not affect them.
        xDADOS.BloquearEstadoPessoas = chkBloquearEstado.Checked
        xDADOS.BloquearPrincipal = chkBLOQUEAR_PRINCIPAL.Checked
        xDADOS.PermissaoPdv = rdbPdvPerm.Checked
        xDADOS.PermissaoPdvPedido = rdbPdvComandaSim.Checked

        ' With the box unchecked, the account is stored as 0 whatever cboCONTA_CORRENTE shows.
        If (chkCONTA_CORRENTE.Checked) Then
            xDADOS.ContaCorrente = cboCONTA_CORRENTE.SelectedValue
        Else
            xDADOS.ContaCorrente = 0
        End If

        Dim rgu As Usuarios.ResultadoGravacaoUsuario

        ' An ID of 0 means the form was opened for a new user; any other value identifies the user
        ' being edited and is passed to AlterarUsuario along with the data.
        If xID_USUARIO = 0 Then ' inclusão
            rgu = dllUSUARIO.IncluirUsuario(xDADOS)
        Else ' alteração
            rgu = dllUSUARIO.AlterarUsuario(xID_USUARIO, xDADOS)
        End If

        ' Each listed result shows a warning and leaves with Exit Sub, which keeps the form open
        ' so the user can correct the field. Results not listed fall through to the link rewrite
        ' and the close below. xDADOS keeps the values copied above, and the next click copies
        ' them again.
        Select Case rgu

            ' Password-panel failures open pnlSENHAS on the matching cboTIPO_SENHA entry, in the
            ' same index order btnSalvar_Click uses: 0 entry, 1 change, 2 communication, 3
            ' registration, 4 deletion. Changing the index also runs
            ' cboTIPO_SENHA_SelectedIndexChanged, which clears the three password boxes.
            Case Usuarios.ResultadoGravacaoUsuario.DicaInvalida
                MessageBox.Show(DLLSessao.TraduzPalavra("O campo", False, False) & " '" & DLLSessao.TraduzPalavra("Dica de senha", False, False) & "' " & DLLSessao.TraduzPalavra("contém caracteres inválidos", False, False) & ". " & MsgCaracteresInvalidos(), DLLSessao.TituloAplicacao, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                pnlSENHAS.Visible = True
                ' Index 0 is used for the hint because txtDICA is enabled only for the entry
                ' password.
                cboTIPO_SENHA.SelectedIndex = 0
                txtDICA.Focus()
                Exit Sub

            Case Usuarios.ResultadoGravacaoUsuario.NomeInvalido
                MessageBox.Show(DLLSessao.TraduzPalavra("O campo", False, False) & " '" & DLLSessao.TraduzPalavra("nome", False, False) & "' " & DLLSessao.TraduzPalavra("contém caracteres inválidos", False, False) & ". " & MsgCaracteresInvalidos(), DLLSessao.TituloAplicacao, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                txtNOME.Focus()
                Exit Sub

            Case Usuarios.ResultadoGravacaoUsuario.NomeRepetido
                MessageBox.Show(DLLSessao.TraduzPalavra("Já existe um usuário cadastrado com este nome", False, False), DLLSessao.TituloAplicacao, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                txtNOME.Focus()
                Exit Sub

            Case Usuarios.ResultadoGravacaoUsuario.NomeVazio
                MessageBox.Show(DLLSessao.TraduzPalavra("Preencha o campo nome", False, False), DLLSessao.TituloAplicacao, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                txtNOME.Focus()
                Exit Sub

            ' Not-found results only warn and open no panel, since there is no field for the user
            ' to correct.
            Case Usuarios.ResultadoGravacaoUsuario.RegistroNaoEncontrado
                MessageBox.Show(DLLSessao.TraduzPalavra("Registro não encontrado", False, False), DLLSessao.TituloAplicacao, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Exit Sub

            Case Usuarios.ResultadoGravacaoUsuario.SenhaAlteracaoInvalida
                MessageBox.Show(DLLSessao.TraduzPalavra("O campo", False, False) & " '" & DLLSessao.TraduzPalavra("Senha de Alteração de acesso", False, False) & "' " & _
                                DLLSessao.TraduzPalavra("contém caracteres inválidos", False, False) & ". " & MsgCaracteresInvalidos(), DLLSessao.TituloAplicacao, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                pnlSENHAS.Visible = True
                cboTIPO_SENHA.SelectedIndex = 1
                txtNOVA_SENHA.Focus()
                Exit Sub

            Case Usuarios.ResultadoGravacaoUsuario.SenhaCadastroInvalida
                MessageBox.Show(DLLSessao.TraduzPalavra("O campo", False, False) & " '" & DLLSessao.TraduzPalavra("Senha de Cadastramento", False, False) & "' " & _
                                DLLSessao.TraduzPalavra("contém caracteres inválidos", False, False) & ". " & MsgCaracteresInvalidos(), DLLSessao.TituloAplicacao, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                pnlSENHAS.Visible = True
                cboTIPO_SENHA.SelectedIndex = 3
                txtNOVA_SENHA.Focus()
                Exit Sub

            Case Usuarios.ResultadoGravacaoUsuario.SenhaComunicacaoInvalida
                MessageBox.Show(DLLSessao.TraduzPalavra("O campo", False, False) & " '" & DLLSessao.TraduzPalavra("Senha de comunicação", False, False) & "' " & _
                                DLLSessao.TraduzPalavra("contém caracteres inválidos", False, False) & ". " & MsgCaracteresInvalidos(), DLLSessao.TituloAplicacao, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                pnlSENHAS.Visible = True
                cboTIPO_SENHA.SelectedIndex = 2
                txtNOVA_SENHA.Focus()
                Exit Sub

            Case Usuarios.ResultadoGravacaoUsuario.SenhaEntradaInvalida
                MessageBox.Show(DLLSessao.TraduzPalavra("O campo", False, False) & " '" & DLLSessao.TraduzPalavra("Senha de entrada", False, False) & "' " & _
                                DLLSessao.TraduzPalavra("contém caracteres inválidos", False, False) & vbCr & MsgCaracteresInvalidos(), DLLSessao.TituloAplicacao, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                pnlSENHAS.Visible = True
                cboTIPO_SENHA.SelectedIndex = 0
                txtNOVA_SENHA.Focus()
                Exit Sub

            Case Usuarios.ResultadoGravacaoUsuario.SenhaExclusaoInvalida
                MessageBox.Show(DLLSessao.TraduzPalavra("O campo", False, False) & " '" & DLLSessao.TraduzPalavra("Senha de exclusão", False, False) & "' " & _
                                DLLSessao.TraduzPalavra("contém caracteres inválidos", False, False) & vbCr & MsgCaracteresInvalidos(), DLLSessao.TituloAplicacao, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                pnlSENHAS.Visible = True
                cboTIPO_SENHA.SelectedIndex = 4
                txtNOVA_SENHA.Focus()
                Exit Sub

            Case Usuarios.ResultadoGravacaoUsuario.SenhaEntradaVazia
                MessageBox.Show(DLLSessao.TraduzPalavra("Preencha o campo", False, False) & " '" & DLLSessao.TraduzPalavra("Senha de entrada", False, False) & "'", DLLSessao.TituloAplicacao, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                pnlSENHAS.Visible = True
                cboTIPO_SENHA.SelectedIndex = 0
                txtNOVA_SENHA.Focus()
                Exit Sub

            Case Usuarios.ResultadoGravacaoUsuario.SenhaIncluirContasInvalida
                MsgBox(DLLSessao.TraduzPalavra("O campo", False, False) & " '" & DLLSessao.TraduzPalavra("Senha de Inclusão de Contas a Receber", False, False) & "' " & _
                       DLLSessao.TraduzPalavra("possui caracteres inválidos", False, False) & vbCr & MsgCaracteresInvalidos(), MsgBoxStyle.Exclamation)

                ' The six account and payment password failures open the restriction panel through
                ' this link handler and then call AlterarSenhaContas with 0 to 5. That is the same
                ' order btnALT_SENHA_OK_Click reads from pnlALTERAR_SENHA.Tag: include, change and
                ' delete accounts, then include, change and delete payments.
                lnkRESTRI_CONTA_RECEBER_LinkClicked(sender, Nothing)
                AlterarSenhaContas(0)
                Exit Sub

            Case Usuarios.ResultadoGravacaoUsuario.SenhaAlterarContasInvalida
                MsgBox(DLLSessao.TraduzPalavra("O campo", False, False) & " '" & DLLSessao.TraduzPalavra("Senha de Alteração de Contas a Receber", False, False) & "' " & _
                       DLLSessao.TraduzPalavra("possui caracteres inválidos", False, False) & vbCr & MsgCaracteresInvalidos(), MsgBoxStyle.Exclamation)

                lnkRESTRI_CONTA_RECEBER_LinkClicked(sender, Nothing)
                AlterarSenhaContas(1)
                Exit Sub

            Case Usuarios.ResultadoGravacaoUsuario.SenhaExcluirContasInvalida
                MsgBox(DLLSessao.TraduzPalavra("O campo", False, False) & " '" & DLLSessao.TraduzPalavra("Senha de Exclusão de Contas a Receber", False, False) & "' " & _
                       DLLSessao.TraduzPalavra("possui caracteres inválidos", False, False) & vbCr & MsgCaracteresInvalidos(), MsgBoxStyle.Exclamation)

                lnkRESTRI_CONTA_RECEBER_LinkClicked(sender, Nothing)
                AlterarSenhaContas(2)
                Exit Sub

            Case Usuarios.ResultadoGravacaoUsuario.SenhaIncluirPagtosInvalida
                MsgBox(DLLSessao.TraduzPalavra("O campo", False, False) & " '" & DLLSessao.TraduzPalavra("Senha de Inclusão de Pagamentos", False, False) & "' " & _
                       DLLSessao.TraduzPalavra("possui caracteres inválidos", False, False) & vbCr & MsgCaracteresInvalidos(), MsgBoxStyle.Exclamation)

                ' The payment cases call the same link handler as the account cases and differ
                ' only in the index passed, 3 to 5.
                lnkRESTRI_CONTA_RECEBER_LinkClicked(sender, Nothing)
                AlterarSenhaContas(3)
                Exit Sub

            Case Usuarios.ResultadoGravacaoUsuario.SenhaAlterarPagtosInvalida
                MsgBox(DLLSessao.TraduzPalavra("O campo", False, False) & " '" & DLLSessao.TraduzPalavra("Senha de Alteração de Pagamentos", False, False) & "' " & _
                       DLLSessao.TraduzPalavra("possui caracteres inválidos", False, False) & vbCr & MsgCaracteresInvalidos(), MsgBoxStyle.Exclamation)

                lnkRESTRI_CONTA_RECEBER_LinkClicked(sender, Nothing)
                AlterarSenhaContas(4)
                Exit Sub

            Case Usuarios.ResultadoGravacaoUsuario.SenhaExcluirPagtosInvalida
                MsgBox(DLLSessao.TraduzPalavra("O campo", False, False) & " '" & DLLSessao.TraduzPalavra("Senha de Exclusão de Pagamentos", False, False) & "' " & _
                       DLLSessao.TraduzPalavra("possui caracteres inválidos", False, False) & vbCr & MsgCaracteresInvalidos(), MsgBoxStyle.Exclamation)

                lnkRESTRI_CONTA_RECEBER_LinkClicked(sender, Nothing)
                AlterarSenhaContas(5)
                Exit Sub

            Case Usuarios.ResultadoGravacaoUsuario.UsuarioNaoEncontrado
                MessageBox.Show(DLLSessao.TraduzPalavra("Usuário não encontrado", False, False), DLLSessao.TituloAplicacao, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Exit Sub

        End Select

        ' IncluirUsuario returns only a result code, so the new user's ID is looked up by the name
        ' just saved, the same name the NomeRepetido result guards. Without this ID the link rows
        ' below would be written under 0.
        If xID_USUARIO = 0 Then xID_USUARIO = dllUSUARIO.RetornaID(xDADOS.Nome)

        ' apago tudo das TB_USUARIOS_EMPRESAS
        dllUSUARIO.ApagaUsuariosEmpresas(xID_USUARIO)

        ' inclusão das empresas
        Dim dv As DataRowView
        ' Each link table is rewritten by deleting all of the user's rows and inserting one row
        ' per checked item. An empty checked list, which the CheckedChanged handlers leave when a
        ' restriction box is unchecked, therefore leaves the user with no rows in that table. Each
        ' item is a DataRowView whose "id" column is parsed to Integer.
        For Each dv In lstEMPRESAS.CheckedItems
            dllUSUARIO.IncluiUsuariosEmpresas(xID_USUARIO, Integer.Parse(dv.Item("id").ToString()))
        Next

        ' apago tudo das TB_USUARIOS_CLASSIFICACOES
        dllUSUARIO.ApagaUsuariosClassificacoes(xID_USUARIO)

        ' inclusão das classificações
        For Each dv In lstCLASSIFICACOES.CheckedItems
            dllUSUARIO.IncluiUsuariosClassificacoes(xID_USUARIO, Integer.Parse(dv.Item("id").ToString()))
        Next

        ' apago tudo das TB_USUARIOS_MaquinasCartao
        dllUSUARIO.ApagaUsuariosEquipamentos(xID_USUARIO)

        ' inclusão das maquinas cartao
        For Each dv In lstEQUIPAMENTOS.CheckedItems
            ' Equipment links follow the same delete-then-insert rule, using lstEQUIPAMENTOS.
            dllUSUARIO.IncluiUsuariosEquipamentos(xID_USUARIO, Integer.Parse(dv.Item("id").ToString()))
        Next

        ' informo ao form anterior para atualizar a grade
        frmUSUARIOS.Atualiza_Grade()

        ' The form closes only after every save and link write has run; an exception in any step
        ' above leaves it open.
        Me.Close()

    End Sub

    ' --------------------------------------------------------------------------------
    Private Sub btnFECHAR_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnFECHAR.Click
        ' Hiding the panel undoes nothing, and values already accepted by btnSalvar_Click stay in
        ' xDADOS.
        pnlSENHAS.Visible = False
    End Sub

    ' --------------------------------------------------------------------------------
    Private Sub lnkSENHAS_LinkClicked(ByVal sender As Object, ByVal e As LinkLabelLinkClickedEventArgs) Handles lnkSENHAS.LinkClicked

        ' The panel always opens on the entry password, the only type whose hint and validity
        ' fields are enabled.
        cboTIPO_SENHA.SelectedIndex = 0
        pnlSENHAS.Visible = True

    End Sub

    ' --------------------------------------------------------------------------------
    Private Sub btnSalvar_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnSalvar.Click

        ' senha receives the stored value of the chosen password so it can be compared with
        ' txtSENHA_ATUAL; an index outside 0–4 leaves it empty.
        Dim senha As String = ""

        Select Case cboTIPO_SENHA.SelectedIndex

            Case 0
                senha = xDADOS.SenhaEntrada
                ' Only the entry password must be non-empty; the other four accept an empty new
                ' value.
                If txtNOVA_SENHA.Text = "" Then
                    MessageBox.Show(DLLSessao.TraduzPalavra("A senha de entrada deve ser preenchida", False, False), DLLSessao.TituloAplicacao, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    txtNOVA_SENHA.Focus()
                    Exit Sub
                End If
            Case 1
                senha = xDADOS.SenhaAlteracao
            Case 2
                senha = xDADOS.SenhaComunicacao
            Case 3
                senha = xDADOS.SenhaCadastro
            Case 4
                senha = xDADOS.SenhaExclusao

        End Select

        ' The current password is checked only while txtSENHA_ATUAL is visible; when it is hidden,
        ' any new password is accepted. For example, a stored "abc" against a typed "abd" stops
        ' here.
        If txtSENHA_ATUAL.Visible And senha <> txtSENHA_ATUAL.Text Then
            MessageBox.Show(DLLSessao.TraduzPalavra("A senha atual não confere", False, False), DLLSessao.TituloAplicacao, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            txtSENHA_ATUAL.Focus()
            Exit Sub
        End If

        ' The new value must also match its confirmation exactly, including letter case.
        If txtNOVA_SENHA.Text <> txtR_SENHA.Text Then
            MessageBox.Show(DLLSessao.TraduzPalavra("As senhas digitadas não são iguais", False, False), DLLSessao.TituloAplicacao, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            txtNOVA_SENHA.Focus()
            Exit Sub
        End If

        Select Case cboTIPO_SENHA.SelectedIndex

            Case 0 ' senha de entrada

                xDADOS.SenhaEntrada = txtNOVA_SENHA.Text

                ' Text that is not a valid date, such as an incompletely filled mask, clears the
                ' validity instead of raising an error.
                If IsDate(mskVALIDADE.Text) Then
                    xDADOS.ValidadeSenhaEntrada = CDate(mskVALIDADE.Text)
                Else
                    xDADOS.ValidadeSenhaEntrada = Nothing
                End If

                ' The hint is saved only with the entry password, which is also the only type for
                ' which txtDICA is enabled.
                xDADOS.DicaSenhaEntrada = txtDICA.Text

            Case 1 ' senha de alteração
                xDADOS.SenhaAlteracao = txtNOVA_SENHA.Text

            Case 2 ' senha de comunicação
                xDADOS.SenhaComunicacao = txtNOVA_SENHA.Text

            Case 3 ' senha de cadastro
                xDADOS.SenhaCadastro = txtNOVA_SENHA.Text

            Case 4 ' senha de exclusão
                xDADOS.SenhaExclusao = txtNOVA_SENHA.Text

        End Select

        ' The message refers to xDADOS only; storage is written when btnCONCLUIR_Click runs, and
        ' the panel stays open.
        MsgBox(DLLSessao.TraduzPalavra("Dados alterados com êxito", False, False), MsgBoxStyle.Information)

    End Sub

    ' --------------------------------------------------------------------------------
    Private Sub cboTIPO_SENHA_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles cboTIPO_SENHA.SelectedIndexChanged

        ' Index -1 means the selection was cleared, so there is nothing to set up.
        If cboTIPO_SENHA.SelectedIndex = -1 Then Exit Sub

        ' Switching type clears the three boxes, so text typed for one password is never applied
        ' to another.
        txtSENHA_ATUAL.Text = ""
        txtR_SENHA.Text = ""
        txtNOVA_SENHA.Text = ""

        ' Hint, validity and the calendar button apply only to the entry password (index 0).
        If cboTIPO_SENHA.SelectedIndex = 0 Then
            txtDICA.Enabled = True
            mskVALIDADE.Enabled = True
            btnDATA.Enabled = True
        Else
            txtDICA.Enabled = False
            mskVALIDADE.Enabled = False
            btnDATA.Enabled = False
        End If

    End Sub

    ' --------------------------------------------------------------------------------
    Private Sub mc_DateSelected(ByVal sender As Object, ByVal e As DateRangeEventArgs) Handles mc.DateSelected
        ' The date is written as day/month/year; btnDATA_Click and btnSalvar_Click read it back
        ' with IsDate and CDate, which follow the current culture.
        mskVALIDADE.Text = mc.SelectionStart.ToString("dd/MM/yyyy")
        mc.Visible = False
    End Sub

    ' --------------------------------------------------------------------------------
    Private Sub btnDATA_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnDATA.Click

        ' The calendar is placed at fixed coordinates on the form. It starts on the current
        ' validity when that text is a valid date.
        mc.Left = 500
        mc.Top = 102

        If IsDate(mskVALIDADE.Text) Then mc.SetDate(CDate(mskVALIDADE.Text))
        mc.Visible = True

    End Sub

    ' --------------------------------------------------------------------------------
    Private Sub frmUSUARIOS_DADOS_Shown(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Shown
        ' Focus is set on Shown because a control can take focus only once the form is visible.
        txtNOME.Focus()
    End Sub

    ' --------------------------------------------------------------------------------
    Private Sub lnkRESTRI_EMPRESAS_LinkClicked(ByVal sender As Object, ByVal e As LinkLabelLinkClickedEventArgs) Handles lnkRESTRI_EMPRESAS.LinkClicked
        ' This only shows the panel; the checked companies are read when the user is saved.
        pnlEMPRESAS.Visible = True
    End Sub

    ' --------------------------------------------------------------------------------
    Private Sub btnEMPRESAS_FECHAR_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnEMPRESAS_FECHAR.Click
        pnlEMPRESAS.Visible = False
    End Sub

    ' --------------------------------------------------------------------------------
    Private Sub chkEMPRESA_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles chkEMPRESA.CheckedChanged

        ' Unchecking disables the list and clears every check, so the save writes no company rows
        ' for this user. Checking the box again enables the list but does not restore the previous
        ' checks.
        If chkEMPRESA.Checked Then
            Me.lstEMPRESAS.Enabled = True
        Else
            Me.lstEMPRESAS.Enabled = False
            For i As Integer = 0 To lstEMPRESAS.Items.Count - 1
                lstEMPRESAS.SetItemChecked(i, False)
            Next
        End If
    End Sub

    ' --------------------------------------------------------------------------------
    Private Sub lnkRESTRI_CLASSIFICACOES_LinkClicked(ByVal sender As Object, ByVal e As LinkLabelLinkClickedEventArgs) Handles lnkRESTRI_CLASSIFICACOES.LinkClicked
        pnlCLASSIFICACOES.Visible = True
    End Sub

    ' --------------------------------------------------------------------------------
    Private Sub btnCLASSIFICACOES_FECHAR_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnCLASSIFICACOES_FECHAR.Click
        pnlCLASSIFICACOES.Visible = False
    End Sub

    ' --------------------------------------------------------------------------------
    Private Sub chkCLASSIFICACOES_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles chkCLASSIFICACOES.CheckedChanged

        ' As with companies, unchecking empties the checked classifications, so none are saved.
        If chkCLASSIFICACOES.Checked Then
            Me.lstCLASSIFICACOES.Enabled = True
        Else
            Me.lstCLASSIFICACOES.Enabled = False
            For i As Integer = 0 To lstCLASSIFICACOES.Items.Count - 1
                lstCLASSIFICACOES.SetItemChecked(i, False)
            Next
        End If
    End Sub

    ' --------------------------------------------------------------------------------
    Private Sub lnkRESTRI_EQUIPAMENTOS_LinkClicked(ByVal sender As Object, ByVal e As LinkLabelLinkClickedEventArgs) Handles lnkRESTRI_EQUIPAMENTOS.LinkClicked
        pnlEQUIPAMENTOS.Visible = True
    End Sub

    ' --------------------------------------------------------------------------------
    Private Sub btnEQUIPAMENTO_FECHAR_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnEQUIPAMENTO_FECHAR.Click
        pnlEQUIPAMENTOS.Visible = False
    End Sub

    ' --------------------------------------------------------------------------------
    Private Sub chkEQUIPAMENTOS_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles chkEQUIPAMENTOS.CheckedChanged

        ' Equipment follows the same rule: unchecking clears every check, so no equipment rows are
        ' saved.
        If chkEQUIPAMENTOS.Checked Then
            Me.lstEQUIPAMENTOS.Enabled = True
        Else
            Me.lstEQUIPAMENTOS.Enabled = False
            For i As Integer = 0 To lstEQUIPAMENTOS.Items.Count - 1
                lstEQUIPAMENTOS.SetItemChecked(i, False)
            Next
        End If
    End Sub

    ' --------------------------------------------------------------------------------
    Private Sub btnALT_SENHA_FECHAR_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnALT_SENHA_FECHAR.Click
        ' Closing discards the typed values; xDADOS changes only when OK passes its checks.
        pnlALTERAR_SENHA.Visible = False
    End Sub

    ' --------------------------------------------------------------------------------
    Private Sub btnALT_SENHA_OK_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnALT_SENHA_OK.Click

        ' With chkSOLICITAR_SENHA unchecked, the three checks are skipped and the new text is
        ' stored as typed, even when empty.
        If chkSOLICITAR_SENHA.Checked Then

            Dim senhaAtual As String = ""

            ' The Tag selects one of the six passwords: 0–2 are include, change and delete
            ' accounts, and 3–5 are include, change and delete payments. CInt needs the Tag to
            ' hold a value convertible to Integer.
            Select Case CInt(pnlALTERAR_SENHA.Tag)
                Case 0
                    senhaAtual = xDADOS.SenhaIncluirContas
                Case 1
                    senhaAtual = xDADOS.SenhaAlterarContas
                Case 2
                    senhaAtual = xDADOS.SenhaExcluirContas
                Case 3
                    senhaAtual = xDADOS.SenhaIncluirPagtos
                Case 4
                    senhaAtual = xDADOS.SenhaAlterarPagtos
                Case 5
                    senhaAtual = xDADOS.SenhaExcluirPagtos
            End Select

            ' senha atual
            If txtALT_SENHA_ATUAL.Text <> senhaAtual Then
                MsgBox(DLLSessao.TraduzPalavra("A senha atual não confere", False, False), MsgBoxStyle.Exclamation)
                txtALT_SENHA_ATUAL.Focus()
                Exit Sub
            End If

            ' nova senha
            If txtALT_SENHA_NOVA.Text <> txtALT_SENHA_CONFIRMAR.Text Then
                MsgBox(DLLSessao.TraduzPalavra("As senhas digitadas não são iguais", False, False), MsgBoxStyle.Exclamation)
                txtALT_SENHA_NOVA.Focus()
                Exit Sub
            End If

            ' Emptiness is checked after the match, so two empty boxes pass the match check and
            ' are stopped here.
            If txtALT_SENHA_NOVA.Text = String.Empty Then
                MsgBox(DLLSessao.TraduzPalavra("Preencha o campo", False, False) & " '" & DLLSessao.TraduzPalavra("Nova Senha", False, False) & "'", MsgBoxStyle.Exclamation)
                txtALT_SENHA_NOVA.Focus()
                Exit Sub
            End If

        End If

        ' A Tag outside 0–5 stores nothing, yet the panel still closes.
        Select Case CInt(pnlALTERAR_SENHA.Tag)
            Case 0
                xDADOS.SenhaIncluirContas = txtALT_SENHA_NOVA.Text
            Case 1
                xDADOS.SenhaAlterarContas = txtALT_SENHA_NOVA.Text
            Case 2
                xDADOS.SenhaExcluirContas = txtALT_SENHA_NOVA.Text
            Case 3
                xDADOS.SenhaIncluirPagtos = txtALT_SENHA_NOVA.Text
            Case 4
                xDADOS.SenhaAlterarPagtos = txtALT_SENHA_NOVA.Text
            Case 5
                xDADOS.SenhaExcluirPagtos = txtALT_SENHA_NOVA.Text
        End Select

        ' The panel closes only after the value is stored; any failed check above exits with the
        ' panel still open.
        pnlALTERAR_SENHA.Visible = False

    End Sub

End Class
