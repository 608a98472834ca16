Imports Galnelia.Comum
Imports Galnelia.EstacionamentoWinforms

''' <summary>What the test classes of this project share.</summary>
Friend Module BancoTeste

    ''' <summary>The program's session on the test database, logged in as admin.</summary>
    Friend Sub EntraComoAdmin()
        modPRINCIPAL.DLLSessao = BancoEstacionamentoFixture.Sessao(BancoEstacionamentoFixture.DadosConexao(), False)
        Dim usuario As New Usuarios.stuUSUARIOS
        Call New Usuarios(modPRINCIPAL.DLLSessao).TentaLogin("admin", "admin", usuario)
        modPRINCIPAL.DLLSessao.DadosUsuario = usuario
    End Sub

    ''' <summary>The program's session on the test database, admin logged in through the login screen.</summary>
    Friend Sub EntraPeloLogin()
        modPRINCIPAL.DLLSessao = BancoEstacionamentoFixture.Sessao(BancoEstacionamentoFixture.DadosConexao(), False)
        Dim login As New frmLOGIN With {.TelaJaAberta = True}
        login.Show()
        login.txtUSUARIO.Text = "admin"
        login.txtSENHA.Text = "admin"
        login.btnOK.PerformClick()
    End Sub

    ''' <summary>First column of the query's first row, or Nothing.</summary>
    Friend Function Valor(ByVal sql As String) As Object
        Dim t = Cria_Database(modPRINCIPAL.DLLSessao).RetornaTabela(sql)
        Return If(t.Rows.Count = 0, Nothing, t.Rows(0)(0))
    End Function

End Module
