Imports Galnelia.Comum

Public Class frmLOGIN

    ''' <summary>
    ''' True when the main window is already open (Trocar usuário): a login then only switches the
    ''' user of the session; at start it opens the main window.
    ''' </summary>
    Public TelaJaAberta As Boolean

    ''' <summary>
    ''' At start, leaving the login without a successful one ends the program.
    ''' </summary>
    Private LoginEfetuado As Boolean

    Private Sub frmLOGIN_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        DLLSessao.TraduzTela(Me)

        lblTITULO.Text = DLLSessao.TituloAplicacao

        ' At start the splash gives way to the login; it comes back while the main window loads.
        If Not TelaJaAberta Then frmSPLASH.Hide()

        txtUSUARIO.Text = My.Settings.UltimoUsuario
        If txtUSUARIO.Text.Length = 0 Then
            Me.ActiveControl = txtUSUARIO
        Else
            Me.ActiveControl = txtSENHA
        End If
    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click

        Dim conUsuarios As New Usuarios(DLLSessao)
        Dim DadosConsultados As New Usuarios.stuUSUARIOS

        ' Disabling OK stops Enter from starting a second login while this one runs.
        btnOK.Enabled = False
        Me.Cursor = Cursors.WaitCursor

        Select Case conUsuarios.TentaLogin(txtUSUARIO.Text, txtSENHA.Text, DadosConsultados)

            Case Usuarios.ResultadoLoginUsuario.ACESSO_OK

                LoginEfetuado = True
                Me.Hide()
                If Not TelaJaAberta Then frmSPLASH.Show()

                'Joga todos os dados do usuario consultado na sessão
                DLLSessao.DadosUsuario = DadosConsultados

                'Grava o Login efetuado
                conUsuarios.RegistraLogin(DadosConsultados.ID)

                My.Settings.UltimoUsuario = txtUSUARIO.Text
                My.Settings.Save()

                ' At start the main window is shown first, so a window stays open when this one
                ' closes.
                If Not TelaJaAberta Then frmPRINCIPAL.Show()
                Me.Close()
                Return

            ' Name-related failures return focus to the user box; only an invalid password goes to
            ' the password box.
            Case Usuarios.ResultadoLoginUsuario.USUARIO_NAO_ENCONTRADO
                MsgBox(DLLSessao.TraduzPalavra("Usuário não encontrado"), MsgBoxStyle.Exclamation)
                txtUSUARIO.Focus()

            Case Usuarios.ResultadoLoginUsuario.SENHA_INVALIDA
                MsgBox(DLLSessao.TraduzPalavra("Senha inválida"), MsgBoxStyle.Exclamation)
                txtSENHA.Focus()

            Case Usuarios.ResultadoLoginUsuario.BLOQUEADO
                MsgBox(DLLSessao.TraduzPalavra("Usuário bloqueado"), MsgBoxStyle.Exclamation)
                txtUSUARIO.Focus()

            Case Usuarios.ResultadoLoginUsuario.DESATIVADO
                MsgBox(DLLSessao.TraduzPalavra("Usuário desativado"), MsgBoxStyle.Exclamation)
                txtUSUARIO.Focus()

            Case Usuarios.ResultadoLoginUsuario.SENHA_EXPIRADA
                MsgBox(DLLSessao.TraduzPalavra("Senha expirada"), MsgBoxStyle.Exclamation)
                txtUSUARIO.Focus()

        End Select

        btnOK.Enabled = True
        Me.Cursor = Cursors.Default
    End Sub

    Private Sub lnkDICA_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkDICA.LinkClicked
        Dim conUsuarios As New Usuarios(DLLSessao)
        Dim dica As String = ""

        ' A blank hint counts as no hint.
        If conUsuarios.RetornaDicaSenha(txtUSUARIO.Text, dica) AndAlso dica.Trim.Length > 0 Then
            MsgBox(DLLSessao.TraduzPalavra("Dica") & ": " & dica, MsgBoxStyle.Information)
        Else
            MsgBox(DLLSessao.TraduzPalavra("Não há dica cadastrada para este usuário"), MsgBoxStyle.Exclamation)
        End If
    End Sub

    Private Sub btnCANCELAR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCANCELAR.Click
        Me.Close()
    End Sub

    Private Sub frmLOGIN_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        If Not TelaJaAberta AndAlso Not LoginEfetuado Then Application.Exit()
    End Sub

End Class
