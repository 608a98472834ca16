Imports Galnelia.Comum

''' <summary>
''' Asked before the SQL window of frmCONFIG opens: the login of an administrator of the system,
''' checked in the database of conexao_db.ini as the programs of the suite log in
''' (Usuarios.TentaLogin). No other password is accepted.
''' </summary>
Public Class frmSENHA_TECNICA
    Inherits Form

    ''' <summary>
    ''' The caller reads this after the dialog closes. It stays False on Cancel or when the window
    ''' is closed, and each failed attempt sets it to False again.
    ''' </summary>
    Public Property LoginSucceeded As Boolean

    Private ReadOnly txtUSUARIO As New TextBox With {.Location = New Point(90, 12), .Width = 180}
    Private ReadOnly txtSENHA As New TextBox With {.Location = New Point(90, 40), .Width = 180, .UseSystemPasswordChar = True}
    Private WithEvents btnOK As New Button With {.Text = "OK", .Location = New Point(114, 72)}
    Private ReadOnly btnCANCELAR As New Button With {.Text = "Cancelar", .Location = New Point(195, 72), .DialogResult = DialogResult.Cancel}

    Public Sub New()
        Controls.AddRange(New Control() {New Label With {.Text = "Usuário", .Location = New Point(12, 15), .AutoSize = True}, txtUSUARIO,
                                         New Label With {.Text = "Senha", .Location = New Point(12, 43), .AutoSize = True}, txtSENHA,
                                         btnOK, btnCANCELAR})
        AcceptButton = btnOK
        CancelButton = btnCANCELAR
        Text = "Senha técnica"
        ClientSize = New Size(284, 106)
        FormBorderStyle = FormBorderStyle.FixedDialog
        StartPosition = FormStartPosition.CenterParent
    End Sub

    Private Sub btnOK_Click(sender As Object, e As EventArgs) Handles btnOK.Click

        Dim sessao As New Sessao With {.CaminhoApp = CaminhoApp}
        Dim dadosUsuario As New Usuarios.stuUSUARIOS

        Try
            Dim conexao As New ConexaoBancoDeDados(sessao)
            Dim dados As ConexaoBancoDeDados.stuCONFIG_BANCO = conexao.CarregaArquivo(CaminhoApp & "conexao_db.ini")
            ' Usuarios needs the database type and the connection string in the session before it
            ' can query. Both are read again from conexao_db.ini on every click.
            sessao.TipoBancoDeDados = dados.TipoBancoDados
            sessao.ConexaoBancoDeDados = conexao.RetornaStringConexao(dados, False)

            ' Both conditions are required, so a correct login by a user who is not an
            ' administrator still fails.
            LoginSucceeded = New Usuarios(sessao).TentaLogin(txtUSUARIO.Text, txtSENHA.Text, dadosUsuario) = Usuarios.ResultadoLoginUsuario.ACESSO_OK _
                AndAlso dadosUsuario.Administrador
        Catch ex As Exception
            ' Any failure, such as a missing file or an unreachable database, is logged and
            ' counted as a refused login. The user sees the same message as for a wrong password.
            GravaErro(sessao, ex)
            LoginSucceeded = False
        End Try

        If LoginSucceeded Then
            ' Only a success closes the window. On failure it stays open with focus on the
            ' password for another try.
            Close()
        Else
            MsgBox("Usuário ou senha inválidos", MsgBoxStyle.Exclamation)
            txtSENHA.Focus()
        End If

    End Sub

End Class
