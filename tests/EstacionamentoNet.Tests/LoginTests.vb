Imports Galnelia.EstacionamentoWinforms

<Collection("BancoEstacionamento")>
Public Class LoginTests

    Private ReadOnly _banco As BancoEstacionamentoFixture

    Public Sub New(ByVal banco As BancoEstacionamentoFixture)
        _banco = banco
    End Sub

    ''' <summary>
    ''' "Trocar usuário": frmLOGIN refuses a wrong password with a message and keeps the session
    ''' as it was; the right one (admin/admin of the create script) becomes the session's user,
    ''' with the login recorded, and the window closes.
    ''' </summary>
    <Fact>
    Public Sub Login_RecusaSenhaErrada_AceitaACerta()
        Assert.True(_banco.CriouBanco)
        modPRINCIPAL.DLLSessao = BancoEstacionamentoFixture.Sessao(BancoEstacionamentoFixture.DadosConexao(), False)

        Dim frm As New frmLOGIN With {.TelaJaAberta = True}
        frm.Show()
        frm.txtUSUARIO.Text = "admin"
        frm.txtSENHA.Text = "errada"
        Assert.Contains("Senha inválida", Responde(Sub() frm.btnOK.PerformClick()).Mensagem)
        Assert.Equal(0, modPRINCIPAL.DLLSessao.DadosUsuario.ID)
        Assert.False(frm.IsDisposed)

        frm.txtSENHA.Text = "admin"
        frm.btnOK.PerformClick()
        Assert.Equal(2, modPRINCIPAL.DLLSessao.DadosUsuario.ID)
        Assert.True(modPRINCIPAL.DLLSessao.DadosUsuario.Administrador)
        Assert.True(frm.IsDisposed)
        Assert.True(Galnelia.Comum.Cria_Database(modPRINCIPAL.DLLSessao).TemRegistros("select id from usuarios where id = 2 and ultimo_login is not null"))
    End Sub

End Class
