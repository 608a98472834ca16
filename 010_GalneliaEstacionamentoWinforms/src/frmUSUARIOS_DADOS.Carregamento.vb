' Fills the user-editing form with one user's data. On Load, Ajusta_Tela translates and arranges
' the screen, enables admin-only controls and binds the current-account combo; PreencheListas then
' binds the company, classification and equipment check lists. Carrega_dados must run after Load,
' because it selects the account combo by value and ticks list items by matching their id column
' against the user's stored restrictions. It also reflows the password panel when an administrator
' edits another user, blocks changes to your own status flags, and disables saving when the
' registration restriction check returns True.
Imports Galnelia.Comum
Imports System.Text
Imports Galnelia.Comum.Consultas

Partial Public Class frmUSUARIOS_DADOS
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Loads user xID into the controls. Nothing is filled when LocalizarUsuario returns False, and
    ''' xID_USUARIO then keeps its previous value.
    ''' </summary>
    Public Sub Carrega_dados(ByVal xID As Integer)

        Cursor.Current = Cursors.WaitCursor
        Dim dllUSUARIO As New Usuarios(DLLSessao)

        If dllUSUARIO.LocalizarUsuario(xID, xDADOS) Then

            ' Stored only after a successful lookup, so the restriction queries below use the user
            ' that was actually found.
            xID_USUARIO = xID

            txtNOME.Text = xDADOS.Nome
            chkADMIN.Checked = xDADOS.Administrador
            chkBLOQUEADO.Checked = xDADOS.Bloqueado
            chkDESATIVADO.Checked = xDADOS.Desativado

            txtDICA.Text = xDADOS.DicaSenhaEntrada

            chkINCLUIR_CONTA.Checked = xDADOS.PermiteIncluirContas
            chkALTERAR_CONTA.Checked = xDADOS.PermiteAlterarContas
            chkEXCLUIR_CONTA.Checked = xDADOS.PermiteExcluirContas
            chkINCLUIR_PAGTOS.Checked = xDADOS.PermiteIncluirPagtos
            chkALTERAR_PAGTOS.Checked = xDADOS.PermiteAlterarPagtos
            chkEXCLUIR_PAGTOS.Checked = xDADOS.PermiteExcluirPagtos

            chkBloquearEstado.Checked = xDADOS.BloquearEstadoPessoas
            chkBLOQUEAR_PRINCIPAL.Checked = xDADOS.BloquearPrincipal
            rdbPdvPerm.Checked = xDADOS.PermissaoPdv
            rdbPdvComandaSim.Checked = xDADOS.PermissaoPdvPedido
            ' A ContaCorrente of 0 means no account is linked, so the checkbox and combo keep
            ' their defaults. Selecting by value needs the DataSource bound in Ajusta_Tela.
            If xDADOS.ContaCorrente <> 0 Then
                chkCONTA_CORRENTE.Checked = True
                cboCONTA_CORRENTE.SelectedValue = xDADOS.ContaCorrente
            End If

            ' For a Date, Nothing is the type's default value, so an unset expiry date leaves the
            ' mask empty instead of showing 01/01/0001.
            If xDADOS.ValidadeSenhaEntrada <> Nothing Then
                mskVALIDADE.Text = xDADOS.ValidadeSenhaEntrada.ToString("dd/MM/yyyy")
            End If

            txtINCLUIDO.Text = dllUSUARIO.RetornaNome(xDADOS.ControleReg.CriacaoIDUsuario) & " - " & xDADOS.ControleReg.CriacaoData.ToString("dd/MM/yyyy HH:mm:ss")

            ' The alteration line is shown only when the alteration user ID is not its type's
            ' default, meaning the record has been changed at least once.
            If xDADOS.ControleReg.AlteracaoIDUsuario <> Nothing Then
                txtALTERADO.Text = dllUSUARIO.RetornaNome(xDADOS.ControleReg.AlteracaoIDUsuario) & " - " & xDADOS.ControleReg.AlteracaoData.ToString("dd/MM/yyyy HH:mm:ss")
            End If

            ' Substring removes the first and last characters, and the rest is split on commas.
            ' For example, a text whose inner part is "3, 7" gives "3" and " 7"; Trim makes the
            ' second "7". Each value is compared with the id column of each list row as text. Exit
            ' For stops at the first match. Empty text leaves the group checkbox untouched.
            Dim xTexto As String = dllUSUARIO.RetornaRestricoesEmpresas(xID_USUARIO)
            If xTexto <> "" Then
                Dim xLista() As String = xTexto.Substring(1, xTexto.Length - 2).Split(",")
                chkEMPRESA.Checked = True
                For Each xItem As String In xLista
                    For xCont As Integer = 0 To lstEMPRESAS.Items.Count - 1
                        If DirectCast(lstEMPRESAS.Items(xCont), DataRowView)("id").ToString = xItem.Trim Then
                            lstEMPRESAS.SetItemChecked(xCont, True)
                            Exit For
                        End If
                    Next
                Next
            End If

            ' Parsed and matched the same way as the company restrictions.
            xTexto = dllUSUARIO.RetornaRestricoesClassif(xID_USUARIO)
            If xTexto <> "" Then
                Dim xLista() As String = xTexto.Substring(1, xTexto.Length - 2).Split(",")
                chkCLASSIFICACOES.Checked = True
                For Each xItem As String In xLista
                    For xCont As Integer = 0 To lstCLASSIFICACOES.Items.Count - 1
                        If DirectCast(lstCLASSIFICACOES.Items(xCont), DataRowView)("id").ToString = xItem.Trim Then
                            lstCLASSIFICACOES.SetItemChecked(xCont, True)
                            Exit For
                        End If
                    Next
                Next
            End If

            ' Parsed and matched the same way as the company restrictions.
            xTexto = dllUSUARIO.RetornaRestricoesEquipamentos(xID_USUARIO)
            If xTexto <> "" Then
                Dim xLista() As String = xTexto.Substring(1, xTexto.Length - 2).Split(",")
                chkEQUIPAMENTOS.Checked = True
                For Each xItem As String In xLista
                    For xCont As Integer = 0 To lstEQUIPAMENTOS.Items.Count - 1
                        If DirectCast(lstEQUIPAMENTOS.Items(xCont), DataRowView)("id").ToString = xItem.Trim Then
                            lstEQUIPAMENTOS.SetItemChecked(xCont, True)
                            Exit For
                        End If
                    Next
                Next
            End If

            pnlUSUARIOS.Visible = True

            ' When users edit their own record, the status and admin flags are locked so they
            ' cannot block, deactivate or demote themselves.
            If DLLSessao.DadosUsuario.ID = xID Then
                chkBLOQUEADO.Enabled = False
                chkDESATIVADO.Enabled = False
                chkBLOQUEAR_PRINCIPAL.Enabled = False
                chkBloquearEstado.Enabled = False
                chkADMIN.Enabled = False
            Else
                If DLLSessao.DadosUsuario.Administrador Then
                    'Não pode alterar a senhas de outros usuarios aqui,
                    'So pode via cadastra->Alteracao senhas de acesso
                    txtSENHA_ATUAL.Visible = False
                    ' Each control moves up to the Top of the one above it. The order matters:
                    ' every Top is read before that control is moved. The hidden current-password
                    ' row frees exactly one field height, which is then taken off the save button
                    ' position and the panel height.
                    lblSENHA_ATUAL.Visible = False
                    lblVALIDADE_SENHA.Top = lblDICA_SENHA.Top
                    mskVALIDADE.Top = txtDICA.Top
                    btnDATA.Top = txtDICA.Top
                    lblDICA_SENHA.Top = lblCONFIRMAR_SENHA.Top
                    txtDICA.Top = txtR_SENHA.Top
                    lblCONFIRMAR_SENHA.Top = lblN_SENHA.Top
                    txtR_SENHA.Top = txtNOVA_SENHA.Top
                    lblN_SENHA.Top = lblSENHA_ATUAL.Top
                    txtNOVA_SENHA.Top = txtSENHA_ATUAL.Top
                    btnSalvar.Top = btnSalvar.Top - txtSENHA_ATUAL.Height
                    pnlSENHAS.Height = pnlSENHAS.Height - txtSENHA_ATUAL.Height
                End If
            End If

            lblSTATUS.Text = DLLSessao.TraduzPalavra("Editar")

            txtNOME.Focus()

            'Válida as permissões para Btn Concluir (Ou OK, SALVAR)
            Dim xRestricoes As New RestricoesCadastros(DLLSessao)
            ' A True result means the logged-in user may not alter user records, so both save
            ' buttons are disabled.
            If xRestricoes.VerificaRestricaoCadastro(DLLSessao.DadosUsuario.ID, RestricoesCadastros.TiposTelasCadastro.Usuarios, RestricoesCadastros.TiposAcao.Alterar) Then
                btnCONCLUIR.Enabled = False
                btnSalvar.Enabled = False
            End If

        End If

        ' Runs whether or not the lookup succeeded, using whatever Administrador value xDADOS
        ' holds at that point.
        AjustaPanelContaCorrente(xDADOS.Administrador)

        Cursor.Current = Cursors.Default

    End Sub

    ''' <summary>
    ''' For administrator users, hides the per-operation account and payment permissions, their
    ''' password links and the current-account controls, then sets the panel height to 200. With
    ''' False it changes nothing, so controls hidden by an earlier call stay hidden.
    ''' </summary>
    Public Sub AjustaPanelContaCorrente(Administrador As Boolean)
        If Administrador Then
            chkINCLUIR_CONTA.Visible = False
            chkALTERAR_CONTA.Visible = False
            chkEXCLUIR_CONTA.Visible = False
            chkINCLUIR_PAGTOS.Visible = False
            chkALTERAR_PAGTOS.Visible = False
            chkEXCLUIR_PAGTOS.Visible = False
            lnkSENHA_INCLUIR_CONTA.Visible = False
            lnkSENHA_INCLUIR_PAGTO.Visible = False
            lnkSENHA_ALTERAR_CONTA.Visible = False
            lnkSENHA_ALTERAR_PAGTO.Visible = False
            lnkSENHA_EXCLUIR_CONTA.Visible = False
            lnkSENHA_EXCLUIR_PAGTO.Visible = False
            lblCONTA_CORRENTE.Visible = False
            chkCONTA_CORRENTE.Visible = False
            cboCONTA_CORRENTE.Visible = False
            pnlRESTRI_CONTAS.Height = 200
        End If
    End Sub

    ''' <summary>
    ''' Runs on Load before PreencheListas and before any Carrega_dados call.
    ''' </summary>
    Private Sub Ajusta_Tela()

        Me.Top = 110
        Me.Left = 110

        DLLSessao.TraduzTela(Me, ToolTipUsuarios_Dados)

        Me.Text &= " " & DLLSessao.TraduzPalavra("Usuários")

        ' The status label is placed just right of the title, 6 pixels after its right edge.
        lblSTATUS.Left = lblTITULO.Right + 6

        chkADMIN.Enabled = DLLSessao.DadosUsuario.Administrador

        CentralizaObjeto(pnlEMPRESAS, Me)
        CentralizaObjeto(pnlCLASSIFICACOES, Me)
        CentralizaObjeto(pnlEQUIPAMENTOS, Me)
        CentralizaObjeto(pnlRESTRI_CONTAS, Me)
        CentralizaObjeto(pnlSENHAS, Me)
        ' This panel is centred inside pnlRESTRI_CONTAS, not inside the form.
        CentralizaObjeto(pnlALTERAR_SENHA, pnlRESTRI_CONTAS)

        ' The item order sets the index of each password type: Entrada Sistema is 0 and Exclusão
        ' is 4.
        With cboTIPO_SENHA
            .Items.Add(DLLSessao.TraduzPalavra("Entrada Sistema"))
            .Items.Add(DLLSessao.TraduzPalavra("Alteração de acesso"))
            .Items.Add(DLLSessao.TraduzPalavra("Comunicação"))
            .Items.Add(DLLSessao.TraduzPalavra("Cadastramento"))
            .Items.Add(DLLSessao.TraduzPalavra("Exclusão"))
        End With

        ' Non-administrators can view but not change status flags, restriction links, account
        ' permissions or the linked account.
        If Not DLLSessao.DadosUsuario.Administrador Then
            chkADMIN.Enabled = False
            chkDESATIVADO.Enabled = False
            chkBLOQUEADO.Enabled = False
            chkBloquearEstado.Enabled = False
            chkBLOQUEAR_PRINCIPAL.Enabled = False
            lnkRESTRI_CLASSIFICACOES.Enabled = False
            lnkRESTRI_EMPRESAS.Enabled = False
            lnkRESTRI_EQUIPAMENTOS.Enabled = False
            chkINCLUIR_CONTA.Enabled = False
            chkALTERAR_CONTA.Enabled = False
            chkEXCLUIR_CONTA.Enabled = False
            chkINCLUIR_PAGTOS.Enabled = False
            chkALTERAR_PAGTOS.Enabled = False
            chkEXCLUIR_PAGTOS.Enabled = False
            chkCONTA_CORRENTE.Enabled = False
            cboCONTA_CORRENTE.Enabled = False
        End If

        With cboCONTA_CORRENTE
            Dim xSQL As New StringBuilder
            Dim xConsultas As New Consultas(DLLSessao)
            xSQL.Append("SELECT ID, DESCRICAO FROM contas_correntes")
            xSQL.Append(" ORDER BY DESCRICAO")
            ' Binds ID as the value, which Carrega_dados uses to select the user's account. The
            ' first account is preselected only when the table has rows.
            .DataSource = xConsultas.RetornaTabela(xSQL.ToString, 0)
            .DisplayMember = "DESCRICAO"
            .ValueMember = "ID"
            If .Items.Count > 0 Then .SelectedIndex = 0
        End With

    End Sub

    ''' <summary>
    ''' Each list is bound to a table with an id column. Carrega_dados reads that column through
    ''' DataRowView to tick restrictions, so the alias must stay "id".
    ''' </summary>
    Private Sub PreencheListas()
        Dim xConsultas As New Consultas(DLLSessao)

        lstEMPRESAS.DataSource = xConsultas.RetornaTabela("select id, nome from empresas order by nome", 0)
        lstEMPRESAS.DisplayMember = "nome"
        lstEMPRESAS.ValueMember = "id"

        lstCLASSIFICACOES.DataSource = xConsultas.RetornaTabela("select id, descricao from classificacoes order by descricao", 0)
        lstCLASSIFICACOES.DisplayMember = "descricao"
        lstCLASSIFICACOES.ValueMember = "id"

        ' The equipment text joins the code and description under the alias descricao, and rows
        ' are sorted by code.
        lstEQUIPAMENTOS.DataSource = xConsultas.RetornaTabela("select id, codigo + ' - ' + descricao as descricao from equipamentos order by codigo", 0)
        lstEQUIPAMENTOS.DisplayMember = "descricao"
        lstEQUIPAMENTOS.ValueMember = "id"

    End Sub

    ''' <summary>
    ''' The screen setup runs first, then the lists are filled. Both must finish before
    ''' Carrega_dados can match restrictions.
    ''' </summary>
    Private Sub frmUSUARIOS_DADOS_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Ajusta_Tela()
        PreencheListas()
    End Sub

    Private Sub btnCANCELAR_Click(sender As Object, e As EventArgs) Handles btnCANCELAR.Click
        Me.Close()
    End Sub

End Class
