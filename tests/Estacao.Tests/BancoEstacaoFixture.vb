Imports System.IO
Imports System.Text
Imports Galnelia.Comum
Imports Galnelia.Estacionamento

''' <summary>
''' Creates galnelia_estacao_test the way the configurator does (conexao_db.ini, then
''' Consultas.ExecutaScripts with the create and the update script), starts a session as the
''' station's Inicia_APP does, logs in user 1 and picks a station, as frmLOGIN does. Drops the
''' database at the end.
''' </summary>
Public Class BancoEstacaoFixture
    Implements IDisposable

    ''' <summary>
    ''' Database created and dropped by this fixture.
    ''' </summary>
    Public Const NomeBanco As String = "galnelia_estacao_test"

    Public ReadOnly CaminhoApp As String
    Public ReadOnly Sessao As Sessao
    ''' <summary>
    ''' Not ReadOnly; LocalizarEstacao fills it with the station inserted in the constructor.
    ''' </summary>
    Public DadosEstacao As Estacoes.stuESTACAO
    ''' <summary>
    ''' ID of the vehicle type the constructor registers.
    ''' </summary>
    Public ReadOnly TipoVeiculoID As Integer

    Private Shared Function DadosConexao() As ConexaoBancoDeDados.stuCONFIG_BANCO
        Return New ConexaoBancoDeDados.stuCONFIG_BANCO With {
            .TipoBancoDados = TiposBancoDeDados.PostgreSQL,
            .NomeServidor = If(Environment.GetEnvironmentVariable("PGHOST"), "127.0.0.1"),
            .NomeBanco = NomeBanco,
            .Usuario = If(Environment.GetEnvironmentVariable("PGUSER"), "galnelia"),
            .Senha = If(Environment.GetEnvironmentVariable("PGPASSWORD"), "galnelia"),
            .VersaoDataAccess = "", .CaminhoNBackup = ""}
    End Function

    Public Sub New()
        ' A GUID gives each fixture its own temporary folder, holding the conexao_db.ini the
        ' session reads.
        Dim pasta As String = Path.Combine(Path.GetTempPath(), "estacao_tests_" & Guid.NewGuid.ToString("N"))
        Directory.CreateDirectory(pasta)
        ' The trailing backslash is kept because file names are concatenated onto CaminhoApp.
        CaminhoApp = pasta & "\"
        ' Drops a database left by an earlier run.
        ApagaBanco()

        ' This session only runs the scripts, with a connection string built with True; the
        ' station session below uses False.
        Dim criacao As New Sessao With {.CaminhoApp = CaminhoApp, .TipoBancoDeDados = TiposBancoDeDados.PostgreSQL}
        Dim conexao As New ConexaoBancoDeDados(criacao)
        conexao.SalvaArquivo(DadosConexao(), CaminhoApp & "conexao_db.ini")
        criacao.ConexaoBancoDeDados = conexao.RetornaStringConexao(DadosConexao(), True)
        ' Five levels up from the test output folder to the configurator's Oracle scripts, so this
        ' depends on the build output layout.
        Dim pastaScripts As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "..", "..", "..", "..", "..", "013_ConfiguradorBancoDeDados", "src", "scripts", "Oracle")
        ' The create script runs first, then the update script over its tables.
        For Each script In {"1 - criacao ORACLE.sql", "2 - atualiza ORACLE.sql"}
            Using leitor As New StreamReader(Path.Combine(pastaScripts, script), Encoding.Default)
                Dim consultas As New Consultas(criacao, False) With {.TimeOutResposta = 300}
                consultas.ExecutaScripts(leitor.ReadToEnd, NomeBanco)
            End Using
        Next

        ' As the station's modPRINCIPAL.Inicia_APP.
        Sessao = New Sessao With {.TipoSistema = TiposSistema.Estacionamento, .CaminhoApp = CaminhoApp}
        ' The connection comes back from the ini file rather than from DadosConexao, as at program
        ' start.
        Dim dados = New ConexaoBancoDeDados(Sessao).CarregaArquivo(CaminhoApp & "conexao_db.ini")
        Sessao.TipoBancoDeDados = dados.TipoBancoDados
        Sessao.ConexaoBancoDeDados = New ConexaoBancoDeDados(Sessao).RetornaStringConexao(dados, False)
        ' These are called only after the connection string is set, since they work on the new
        ' database.
        Sessao.IniciaEspeciais()
        Sessao.InserirValoresIniciais()
        Sessao.DadosUsuario = New Usuarios.stuUSUARIOS With {.ID = 1, .Nome = "system"}

        ' A station of an installed base (the unregistered system may register none: Estacoes.Checa_Dados)
        ' and a vehicle type, as the main program registers it.
        Dim db = modPUBLICO.Cria_Database(Sessao)
        ' The station row goes straight into estacoes through Insere_Campo and Atualiza.
        db.Inicia_Insert("estacoes")
        db.Insere_Campo("nome", "Caixa 1", Galnelia.DBA.TiposCampos.Texto)
        ' Entry, exit and cash control are all switched on for the station.
        For Each opcao In {"permite_entrada", "permite_saida", "controla_caixa"}
            db.Insere_Campo(opcao, True, Galnelia.DBA.TiposCampos.Booleano)
        Next
        db.Atualiza()
        Dim estacoes As New Estacoes(Sessao)
        ' The station is found again by its name, so Caixa 1 must be unique in estacoes.
        estacoes.LocalizarEstacao(estacoes.RetornaID("Caixa 1"), DadosEstacao)
        Dim tipos As New TiposVeiculos(Sessao)
        tipos.IncluirTipoVeiculo(New TiposVeiculos.stuTIPO_VEICULO With {.Descricao = "Carro de teste", .Ordem = 99})
        ' The ID is read back by description, which must likewise be unique.
        TipoVeiculoID = tipos.RetornaID("Carro de teste")
    End Sub

    ''' <summary>
    ''' Connects to postgres, since a database cannot be dropped from a connection to itself.
    ''' </summary>
    Private Sub ApagaBanco()
        Dim admin As New Sessao With {.TipoBancoDeDados = TiposBancoDeDados.PostgreSQL}
        Dim dados = DadosConexao()
        dados.NomeBanco = "postgres"
        admin.ConexaoBancoDeDados = New ConexaoBancoDeDados(admin).RetornaStringConexao(dados, False)
        Dim db = modPUBLICO.Cria_Database(admin)
        db.LimparPoolDeConexoes()
        db.RetornaTabela("drop database if exists " & NomeBanco & " with (force)")
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ApagaBanco()
        ' TrimEnd removes the added backslash before the folder and its files are deleted.
        Directory.Delete(CaminhoApp.TrimEnd("\"c), True)
    End Sub
End Class

''' <summary>
''' Test classes marked with the BancoEstacao collection share one BancoEstacaoFixture, and xUnit
''' does not run them in parallel with each other.
''' </summary>
<CollectionDefinition("BancoEstacao")>
Public Class BancoEstacaoColecao
    Implements ICollectionFixture(Of BancoEstacaoFixture)
End Class
