Imports Galnelia.Comum
Imports Galnelia.DBA

''' <summary>
''' The xUnit collection hands every test the same BancoComumFixture and runs them one after
''' another, so the tests share a database and each must create names and rows it can find again.
''' </summary>
<Collection("BancoComum")>
Public Class UsuariosTests

    Private ReadOnly _banco As BancoComumFixture

    Public Sub New(ByVal banco As BancoComumFixture)
        _banco = banco
    End Sub

    ''' <summary>
    ''' Each test gets its own session from IniciaApp, logged in as admin/admin; DadosUsuario must
    ''' be filled, because IncluirUsuario answers UsuarioNaoEncontrado when it is empty (see
    ''' GravacaoRecusada).
    ''' </summary>
    Private Function SessaoLogada() As Sessao
        Dim sessao = _banco.IniciaApp()
        Dim admin As New Usuarios.stuUSUARIOS
        Assert.Equal(Usuarios.ResultadoLoginUsuario.ACESSO_OK, New Usuarios(sessao).TentaLogin("admin", "admin", admin))
        sessao.DadosUsuario = admin
        Return sessao
    End Function

    ''' <summary>
    ''' Como frmUSUARIOS_DADOS.btnCONCLUIR_Click: inclui, lê o id pelo nome, troca as restrições e
    ''' depois altera; o novo usuário entra com a senha gravada.
    ''' </summary>
    <Fact>
    Public Sub IncluiAlteraERestringeUsuario()
        Dim sessao = SessaoLogada()
        Dim usuarios As New Usuarios(sessao)
        ' The name carries spaces on both sides on purpose: the read-back at the end expects
        ' "Operador1", so saving trims it.
        Dim dados As New Usuarios.stuUSUARIOS With {.Nome = "  Operador1 ", .SenhaEntrada = "op", .DicaSenhaEntrada = "dica", .PermiteIncluirPagtos = True}

        Assert.Equal(Usuarios.ResultadoGravacaoUsuario.OK, usuarios.IncluirUsuario(dados))
        ' The lookup uses lower case, so finding the id shows RetornaID ignores case.
        Dim id As Integer = usuarios.RetornaID("operador1")
        Assert.NotEqual(0, id)

        usuarios.ApagaUsuariosEmpresas(id)
        usuarios.IncluiUsuariosEmpresas(id, 3)
        usuarios.IncluiUsuariosEmpresas(id, 1)
        usuarios.ApagaUsuariosEquipamentos(id)
        ' Companies were added as 3 then 1 but come back ascending, in parentheses and
        ' comma-separated; with no rows the result is an empty string, as the equipment check
        ' shows.
        Assert.Equal("(1,3)", usuarios.RetornaRestricoesEmpresas(id))
        Assert.Equal("", usuarios.RetornaRestricoesEquipamentos(id))
        usuarios.ApagaRestricaoMenuTodos(id)
        usuarios.IncluiRestricaoMenu(id, "mnu1RELATORIO")
        Assert.True(usuarios.VerificaMenuRestrito(id, "mnu1RELATORIO"))

        Dim lido As New Usuarios.stuUSUARIOS
        Assert.True(usuarios.LocalizarUsuario(id, lido))
        Assert.Equal("Operador1", lido.Nome)
        Assert.True(lido.PermiteIncluirPagtos)
        ' Only Bloqueado changes before AlterarUsuario, so the refused login below comes from the
        ' block alone and not from the password.
        lido.Bloqueado = True
        Assert.Equal(Usuarios.ResultadoGravacaoUsuario.OK, usuarios.AlterarUsuario(id, lido))

        Dim login As New Usuarios.stuUSUARIOS
        ' The right password still gives BLOQUEADO, so the block is checked even when the
        ' credentials match.
        Assert.Equal(Usuarios.ResultadoLoginUsuario.BLOQUEADO, usuarios.TentaLogin("Operador1", "op", login))
    End Sub

    <Fact>
    Public Sub GravacaoRecusada()
        Dim sessao = SessaoLogada()
        Dim usuarios As New Usuarios(sessao)
        ' A name of only spaces counts as empty, since the trim comes before the check.
        Assert.Equal(Usuarios.ResultadoGravacaoUsuario.NomeVazio, usuarios.IncluirUsuario(New Usuarios.stuUSUARIOS With {.Nome = "  ", .SenhaEntrada = "1"}))
        ' "ADMIN" clashes with the existing "admin", so the repeat check ignores case.
        Assert.Equal(Usuarios.ResultadoGravacaoUsuario.NomeRepetido, usuarios.IncluirUsuario(New Usuarios.stuUSUARIOS With {.Nome = "ADMIN", .SenhaEntrada = "1"}))
        Assert.Equal(Usuarios.ResultadoGravacaoUsuario.SenhaEntradaVazia, usuarios.IncluirUsuario(New Usuarios.stuUSUARIOS With {.Nome = "semsenha"}))
        ' A semicolon in the delete password makes it invalid even though the name and entry
        ' password are fine.
        Assert.Equal(Usuarios.ResultadoGravacaoUsuario.SenhaExclusaoInvalida, usuarios.IncluirUsuario(New Usuarios.stuUSUARIOS With {.Nome = "x", .SenhaEntrada = "1", .SenhaExclusao = "a;drop"}))

        ' O "system" (id 1) não é alterado nem excluído.
        Dim system As New Usuarios.stuUSUARIOS
        Assert.True(usuarios.LocalizarUsuario(Usuarios.ID_USUARIO_SYSTEM, system))
        system.SenhaEntrada = "nova"
        ' The "system" user is found by LocalizarUsuario, yet changing or deleting it answers
        ' RegistroNaoEncontrado, as if the row were missing.
        Assert.Equal(Usuarios.ResultadoGravacaoUsuario.RegistroNaoEncontrado, usuarios.AlterarUsuario(Usuarios.ID_USUARIO_SYSTEM, system))
        Assert.Equal(Usuarios.ResultadoExclusaoUsuario.RegistroNaoEncontrado, usuarios.ExcluirUsuario(Usuarios.ID_USUARIO_SYSTEM))

        ' Sem usuário logado não grava.
        sessao.DadosUsuario = New Usuarios.stuUSUARIOS
        Assert.Equal(Usuarios.ResultadoGravacaoUsuario.UsuarioNaoEncontrado, usuarios.IncluirUsuario(New Usuarios.stuUSUARIOS With {.Nome = "y", .SenhaEntrada = "1"}))
        ' An id of 0 means no row, which proves the refused insert wrote nothing.
        Assert.Equal(0, usuarios.RetornaID("y"))
    End Sub

    ''' <summary>Como frmUSUARIOS.btnEXCLUIR_Click: quem lançou tickets fica; os outros saem com as restrições.</summary>
    <Fact>
    Public Sub ExclusaoComESemOperacoes()
        Dim sessao = SessaoLogada()
        Dim usuarios As New Usuarios(sessao)
        Assert.Equal(Usuarios.ResultadoGravacaoUsuario.OK, usuarios.IncluirUsuario(New Usuarios.stuUSUARIOS With {.Nome = "caixa1", .SenhaEntrada = "1"}))
        Assert.Equal(Usuarios.ResultadoGravacaoUsuario.OK, usuarios.IncluirUsuario(New Usuarios.stuUSUARIOS With {.Nome = "temp1", .SenhaEntrada = "1"}))
        Dim caixa As Integer = usuarios.RetornaID("caixa1")
        Dim temp As Integer = usuarios.RetornaID("temp1")

        ' A ticket whose pagto_usuario_id is the cashier's id gives that user an operation, and
        ' that is what blocks deleting it.
        Dim db = modPUBLICO.Cria_Database(sessao)
        db.Inicia_Insert("tickets")
        db.Insere_Campo("entrada_data_hora", Now, TiposCampos.DataHora)
        db.Insere_Campo("pagto_usuario_id", caixa, TiposCampos.Inteiro)
        db.Atualiza()
        ' The restriction given to temp1 lets the test check that deleting the user also removes
        ' its restrictions.
        usuarios.IncluiUsuariosClassificacoes(temp, 2)

        Assert.Equal(Usuarios.ResultadoExclusaoUsuario.UsuarioPossuiOperacoesNoSistema, usuarios.ExcluirUsuario(caixa))
        Assert.Equal(Usuarios.ResultadoExclusaoUsuario.OK, usuarios.ExcluirUsuario(temp))
        Assert.Equal(0, usuarios.RetornaID("temp1"))
        Assert.Equal("", usuarios.RetornaRestricoesClassif(temp))
        ' A second delete of the same id answers RegistroNaoEncontrado.
        Assert.Equal(Usuarios.ResultadoExclusaoUsuario.RegistroNaoEncontrado, usuarios.ExcluirUsuario(temp))
    End Sub

    ''' <summary>
    ''' Limite de equipamentos do registro (Estacoes.Checa_Dados): sem configuração é 0; o número
    ''' configurado vale e as estações já cadastradas contam.
    ''' </summary>
    <Fact>
    Public Sub LimiteDeEquipamentosDoRegistro()
        Dim sessao = SessaoLogada()
        Dim registro As New RegistroSistema(sessao)
        Dim db = modPUBLICO.Cria_Database(sessao)
        ' The database is shared, so the stations and equipment that already exist are counted
        ' first; the expected SistemaNEquips is that count plus the one station added below.
        Dim existentes As Integer = CInt(db.RetornaTabela("select (select count(*) from estacoes) + (select count(*) from equipamentos)").Rows(0)(0))

        ' After the registry is cleared, the equipment limit reads 0.
        registro.LimparRegistro()
        Assert.Equal(0, registro.RetornaConfigsDLL(True).NEquipamentos)

        ' Saving 2 as the limit sets NEquipamentos, but the last assertion shows the system still
        ' does not count as registered.
        Assert.True(registro.SalvarConfigRegistro(RegistroSistema.TiposQuantidadesPessoas.LimiteEmpresas, 2, 0, False, Nothing, False, RegistroSistema.ModalidadeRegistro.Normal, ""))
        db.Inicia_Insert("estacoes")
        db.Insere_Campo("nome", "Estação limite", TiposCampos.Texto)
        db.Atualiza()
        Dim configs As Galnelia.vhc.stuCONFIGS_REGISTRO = registro.RetornaConfigsDLL(True)
        Assert.Equal(2, configs.NEquipamentos)
        Assert.Equal(existentes + 1, configs.SistemaNEquips)
        ' With False, RetornaConfigsDLL leaves SistemaNEquips at 0, so only True counts the
        ' registered stations and equipment.
        Assert.Equal(0, registro.RetornaConfigsDLL(False).SistemaNEquips)
        Assert.False(sessao.EhSistemaRegistrado())
    End Sub

End Class
