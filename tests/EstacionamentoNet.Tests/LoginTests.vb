Imports System.Reflection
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
        Assert.Contains("Senha inválida", RespondeMensagem(Sub() frm.btnOK.PerformClick()))
        Assert.Equal(0, modPRINCIPAL.DLLSessao.DadosUsuario.ID)
        Assert.False(frm.IsDisposed)

        frm.txtSENHA.Text = "admin"
        frm.btnOK.PerformClick()
        Assert.Equal(2, modPRINCIPAL.DLLSessao.DadosUsuario.ID)
        Assert.True(modPRINCIPAL.DLLSessao.DadosUsuario.Administrador)
        Assert.True(frm.IsDisposed)
        Assert.True(Galnelia.Comum.Cria_Database(modPRINCIPAL.DLLSessao).TemRegistros("select id from usuarios where id = 2 and ultimo_login is not null"))
    End Sub

    ''' <summary>
    ''' Runs the action, closes the first message box it opens and returns that box's text.
    ''' </summary>
    Private Shared Function RespondeMensagem(ByVal acao As Action) As String
        Dim texto As String = ""
        Using relogio As New Timer With {.Interval = 100}
            AddHandler relogio.Tick,
                Sub()
                    For Each janela In Application.OpenForms.Cast(Of Form).Where(Function(f) f.GetType.Name.Contains("MessageBox")).ToList
                        texto = String.Join(" ", janela.GetType.GetFields(BindingFlags.Instance Or BindingFlags.NonPublic).
                                                Where(Function(c) c.FieldType Is GetType(String)).Select(Function(c) CStr(c.GetValue(janela))))
                        relogio.Stop()
                        janela.Close()
                    Next
                End Sub
            relogio.Start()
            acao()
        End Using
        Return texto
    End Function

End Class
