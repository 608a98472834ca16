Imports Galnelia.Comum
Imports Galnelia.DBA

''' <summary>
''' Tests the common session layer against the shared BancoComum database: script creation, login
''' outcomes, configs, logging, the connection ini, system registration and the script runner. Every
''' test except ScriptsCriamOBancoSemErros and ConexaoIniIdaEVolta starts from _banco.IniciaApp(),
''' getting a session built as at program start. The collection shares one database that is not
''' reset between tests. Counts such as the single LOG_LOGIN row or the single code 222 row
''' therefore hold only while no other test writes those codes.
''' </summary>
<Collection("BancoComum")>
Public Class SessaoTests

    Private ReadOnly _banco As BancoComumFixture

    Public Sub New(ByVal banco As BancoComumFixture)
        _banco = banco
    End Sub

    <Fact>
    Public Sub ScriptsCriamOBancoSemErros()
        ' Any statement flagged as an error while the fixture ran the scripts would show up here
        ' with its command.
        Assert.Empty(_banco.ErrosScripts)
    End Sub

    <Fact>
    Public Sub IniciaAppELogin()
        Dim sessao = _banco.IniciaApp()
        Dim usuarios As New Usuarios(sessao)
        Dim dados As New Usuarios.stuUSUARIOS

        Assert.Equal(Usuarios.ResultadoLoginUsuario.SENHA_INVALIDA, usuarios.TentaLogin("admin", "errada", dados))
        Assert.Equal(Usuarios.ResultadoLoginUsuario.USUARIO_NAO_ENCONTRADO, usuarios.TentaLogin("", "admin", dados))
        Assert.Equal(Usuarios.ResultadoLoginUsuario.USUARIO_NAO_ENCONTRADO, usuarios.TentaLogin("system", "", dados))
        ' Failed attempts leave dados.ID at 0. Both an empty user name and "system" with an empty
        ' password count as not found.
        Assert.Equal(0, dados.ID)

        ' Como frmLOGIN: nome sem diferença de maiúsculas, dados na sessão e login registrado.
        Assert.Equal(Usuarios.ResultadoLoginUsuario.ACESSO_OK, usuarios.TentaLogin("ADMIN", "admin", dados))
        sessao.DadosUsuario = dados
        ' RegistraLogin writes the LOG_LOGIN row checked below, which must carry this user's id.
        usuarios.RegistraLogin(dados.ID)
        Assert.True(dados.Administrador)

        ' frmPRINCIPAL_Load: o usuário 1 é o "system".
        Dim system As New Usuarios.stuUSUARIOS
        ' The user with id 1 exists even though logging in as "system" with an empty password was
        ' refused above.
        Assert.True(usuarios.LocalizarUsuario(1, system))
        Assert.Equal("SYSTEM", system.Nome.ToUpper)

        Dim log = New Consultas(sessao).RetornaTabela("select usuario_id, codigo, complemento from log where codigo = " & modPUBLICO.LOG_LOGIN)
        Assert.Equal(1, log.Rows.Count)
        Assert.Equal(dados.ID, CInt(log.Rows(0)("usuario_id")))
    End Sub

    <Fact>
    Public Sub UsuarioBloqueadoOuComSenhaVencidaNaoEntra()
        Dim sessao = _banco.IniciaApp()
        Dim db = modPUBLICO.Cria_Database(sessao)
        db.Inicia_Insert("usuarios")
        db.Insere_Campo("nome", "bloq", TiposCampos.Texto)
        db.Insere_Campo("senha_entrada", "1", TiposCampos.Texto)
        db.Insere_Campo("bloqueado", True, TiposCampos.Logico)
        db.Atualiza()
        db.Inicia_Insert("usuarios")
        db.Insere_Campo("nome", "vencido", TiposCampos.Texto)
        db.Insere_Campo("senha_entrada", "1", TiposCampos.Texto)
        ' Yesterday's date makes the password already expired at today's login.
        db.Insere_Campo("validade_senha_entrada", Today.AddDays(-1), TiposCampos.DataHora)
        db.Atualiza()

        Dim dados As New Usuarios.stuUSUARIOS
        Dim usuarios As New Usuarios(sessao)
        ' The password "1" is correct for both users, yet blocked and expired each get their own
        ' result instead of SENHA_EXPIRADA or ACESSO_OK.
        Assert.Equal(Usuarios.ResultadoLoginUsuario.BLOQUEADO, usuarios.TentaLogin("bloq", "1", dados))
        Assert.Equal(Usuarios.ResultadoLoginUsuario.SENHA_EXPIRADA, usuarios.TentaLogin("vencido", "1", dados))
    End Sub

    <Fact>
    Public Sub ConfigsIdaEVolta()
        Dim sessao = _banco.IniciaApp()
        ' A missing config reads as an empty string rather than failing.
        Assert.Equal("", sessao.LerConfig("ConfigQueNaoExiste"))
        sessao.SalvarConfig("DEPS", "01/02/2026")
        sessao.SalvarConfig("DEPS", "08/02/2026")
        ' Saving the same key twice leaves LerConfig returning the later value.
        Assert.Equal("08/02/2026", sessao.LerConfig("DEPS"))
        ' InserirValoresIniciais gravou o nome padrão do campo, lido por RetornaNomeCampo.
        Assert.Equal("Nº Identificador", sessao.RetornaNomeCampo("CONFIG_Nome_Pessoas_NIdentificador", "Nº Provisório"))
    End Sub

    <Fact>
    Public Sub GeraLogGravaALinha()
        Dim sessao = _banco.IniciaApp()
        modPUBLICO.GeraLog(sessao, 222, "ID: 7")
        Dim log = New Consultas(sessao).RetornaTabela("select usuario_id, complemento, data_hora from log where codigo = 222")
        Assert.Equal(1, log.Rows.Count)
        Assert.Equal("ID: 7", log.Rows(0)("complemento").ToString)
        ' The IniciaApp session has no DadosUsuario, so GeraLog stores usuario_id as NULL.
        Assert.True(IsDBNull(log.Rows(0)("usuario_id")))
    End Sub

    <Fact>
    Public Sub ConexaoIniIdaEVolta()
        Dim sessao As New Sessao With {.CaminhoApp = _banco.CaminhoApp}
        Dim conexao As New ConexaoBancoDeDados(sessao)
        Dim lido = conexao.CarregaArquivo(_banco.CaminhoApp & "conexao_db.ini")
        ' Structure equality confirms that every field survives the write by SalvaArquivo and the
        ' read by CarregaArquivo.
        Assert.Equal(BancoComumFixture.DadosConexao(), lido)

        Dim semBanco = conexao.RetornaStringConexao(lido, True)
        Assert.DoesNotContain("Database", semBanco)
        Assert.Contains("Database=" & BancoComumFixture.NomeBanco, conexao.RetornaStringConexao(lido, False))
    End Sub

    <Fact>
    Public Sub SistemaSegueNaoRegistrado()
        Dim sessao = _banco.IniciaApp()
        ' Reads acessos from the first row of REGISTRO_SISTEMA_config fresh on each call.
        Dim acessos = Function() CInt(New Consultas(sessao).RetornaTabela("select acessos from REGISTRO_SISTEMA_config").Rows(0)(0))
        Dim antes = acessos()
        sessao.TestaRegistroSistema()
        Assert.Equal(antes + 1, acessos())
        Assert.False(sessao.EhSistemaRegistrado())
        Assert.False(sessao.RFT)

        Dim registro As New RegistroSistema(sessao)
        ' With made-up data, a missing .cse file and an empty online request, all three
        ' registration paths fail and the system stays unregistered.
        Assert.False(registro.RegistraSistema(1, "ABCD-1234-EFGH-5678"))
        Assert.False(registro.ImportarArquivoCSE(_banco.CaminhoApp & "chaves.cse"))
        Assert.Equal(RegistroSistema.ResultadoRegistroOnline.ErroInesperado, registro.RegistroOnline("a@b.com", "x", "", "", False, ""))
        Assert.False(sessao.EhSistemaRegistrado())

        ' Liberação única de mais 40 acessos: o limite (Asc de xPERMITIDO, padrão 40) vai a 80.
        Assert.True(modPUBLICO.MostrarLink40Acessos(sessao))
        registro.LiberarMais40Acessos()
        Assert.Equal(80, Asc(sessao.LerConfig("xPERMITIDO")))
        registro.LiberarMais40Acessos()
        ' The second call leaves the limit at 80, so the extra 40 accesses are granted only once,
        ' and after that the link is hidden.
        Assert.Equal(80, Asc(sessao.LerConfig("xPERMITIDO")))
        Assert.False(modPUBLICO.MostrarLink40Acessos(sessao))
    End Sub

    <Fact>
    Public Sub ExecutaScriptsLotesResultadosErrosECancelamento()
        Dim sessao = _banco.IniciaApp()
        Dim consultas As New Consultas(sessao, False)
        Dim tabelas As New List(Of DataTable)
        Dim erros As New List(Of String)
        AddHandler consultas.RecebeTabela, Sub(dt) tabelas.Add(dt)
        AddHandler consultas.Mensagem, Sub(c, d, e)
                                           If e Then erros.Add(d)
                                       End Sub

        ' Batches split on lines holding only go, in either case and with surrounding spaces. The
        ' middle batch fails with one error and the third still runs, so two tables arrive and the
        ' second has b = 2.
        consultas.ExecutaScripts("select 1 as a" & vbCrLf & " go " & vbCrLf & "select x from nao_existe" & vbCrLf & "GO" & vbCrLf & "select 2 as b, 3 as c", BancoComumFixture.NomeBanco)
        Assert.Equal(2, tabelas.Count)
        Assert.Equal(2, CInt(tabelas(1).Rows(0)("b")))
        Assert.Single(erros)

        ' Nome de banco que não é identificador simples é recusado antes de qualquer comando.
        erros.Clear()
        tabelas.Clear()
        ' The database name is checked first, so no batch runs and the only event is the error.
        consultas.ExecutaScripts("select 1", "x; drop database postgres")
        Assert.Empty(tabelas)
        Assert.Single(erros)
    End Sub

End Class
