Imports Galnelia.Comum

Public Class frmSENHA_USUARIO

    ''' <summary>
    ''' True once the password typed matched; False when the dialog was left without it.
    ''' </summary>
    Public LoginSucceeded As Boolean

    Private SenhaEsperada As String = ""

    ''' <summary>
    ''' Takes the logged user's password for the kind of operation (the passwords of the user
    ''' record: cadastro, alteração, exclusão, comunicação). False when that password is blank or
    ''' the kind has none: Testa_Senha then lets the operation go on without asking.
    ''' </summary>
    Public Function InformarTipoSenha(ByVal Tipo As Usuarios.TipoSenha) As Boolean
        Dim usuario As Usuarios.stuUSUARIOS = DLLSessao.DadosUsuario

        Select Case Tipo
            Case Usuarios.TipoSenha.Cadastro, Usuarios.TipoSenha.Inclusao, Usuarios.TipoSenha.Gravacao
                SenhaEsperada = usuario.SenhaCadastro
            Case Usuarios.TipoSenha.Alteracao
                SenhaEsperada = usuario.SenhaAlteracao
            Case Usuarios.TipoSenha.Exclusao
                SenhaEsperada = usuario.SenhaExclusao
            Case Usuarios.TipoSenha.SO_ATWEB
                SenhaEsperada = usuario.SenhaComunicacao
            Case Else
                SenhaEsperada = ""
        End Select

        Return Not String.IsNullOrEmpty(SenhaEsperada)
    End Function

    ''' <summary>
    ''' The password to confirm is given by the caller (the one stored for an action).
    ''' </summary>
    Public Sub InformaSenhaAntiga(ByVal Senha As String)
        SenhaEsperada = Senha
    End Sub

    Private Sub frmSENHA_USUARIO_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        DLLSessao.TraduzTela(Me)
        Me.ActiveControl = txtSENHA
    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        If txtSENHA.Text = SenhaEsperada Then
            LoginSucceeded = True
            Me.Close()
        Else
            MsgBox(DLLSessao.TraduzPalavra("Senha inválida"), MsgBoxStyle.Exclamation)
            txtSENHA.SelectAll()
            txtSENHA.Focus()
        End If
    End Sub

    Private Sub btnCANCELAR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCANCELAR.Click
        Me.Close()
    End Sub

End Class
