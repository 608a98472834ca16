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

    ''' <summary>
    ''' "Trocar usuário" on the main window to a user barred from the filters menu keeps that menu
    ''' hidden though a filter has a name; switching back to admin shows it.
    ''' </summary>
    <Fact>
    Public Sub TrocarUsuario_MenuDeFiltrosRestritoFicaEscondido()
        Assert.True(_banco.CriouBanco)
        EntraComoAdmin()
        Dim usuarios As New Galnelia.Comum.Usuarios(modPRINCIPAL.DLLSessao)
        usuarios.IncluirUsuario(New Galnelia.Comum.Usuarios.stuUSUARIOS With {.Nome = "Rita Filtros", .SenhaEntrada = "rf1"})
        usuarios.IncluiRestricaoMenu(usuarios.RetornaID("Rita Filtros"), "mnu2FILTROS")
        modPRINCIPAL.DLLSessao.SalvarConfig("Nome_Filtro1_Plural", "Blocos")
        Try
            Using principal As New frmPRINCIPAL
                For Each usuario In {({"Rita Filtros", "rf1"}), ({"admin", "admin"})}
                    Using relogio As New Timer With {.Interval = 50}
                        AddHandler relogio.Tick, Sub()
                                                     For Each login In Application.OpenForms.OfType(Of frmLOGIN).Where(Function(f) f.Visible AndAlso f.btnOK.Enabled).ToList
                                                         login.txtUSUARIO.Text = usuario(0)
                                                         login.txtSENHA.Text = usuario(1)
                                                         login.btnOK.PerformClick()
                                                     Next
                                                 End Sub
                        relogio.Start()
                        GetType(frmPRINCIPAL).GetMethod("cmdTROCA_Click", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(principal, {principal.cmdTROCA, EventArgs.Empty})
                    End Using
                    Assert.Equal(usuario(0), modPRINCIPAL.DLLSessao.DadosUsuario.Nome)
                    Assert.Equal(usuario(0) = "admin", principal.mnu2FILTROS.Available)
                Next
            End Using
        Finally
            modPRINCIPAL.DLLSessao.SalvarConfig("Nome_Filtro1_Plural", "")
        End Try
    End Sub

End Class
