Imports System.IO
Imports System.Text
Imports Galnelia.Comum

''' <summary>
''' Banco galnelia_equipamentos_test criado pelo caminho do configurador (conexao_db.ini,
''' Consultas.ExecutaScripts com o script de criação e o de atualização) e a sessão como o
''' programa a monta; apaga o banco no fim.
''' </summary>
Public Class BancoEquipamentosFixture
    Implements IDisposable

    Public Const NomeBanco As String = "galnelia_equipamentos_test"
    Public ReadOnly CaminhoApp As String
    Public ReadOnly Sessao As Sessao

    ''' <summary>
    ''' Walks five levels up from the test output folder to the configurator's Oracle script folder,
    ''' so it depends on the build output layout.
    ''' </summary>
    Private Shared ReadOnly PastaScripts As String = IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "..", "..", "..", "..", "..", "013_ConfiguradorBancoDeDados", "src", "scripts", "Oracle")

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
        ' A GUID in the folder name gives each fixture its own folder and its own conexao_db.ini.
        Dim pasta As String = Path.Combine(Path.GetTempPath(), "equipamentos_tests_" & Guid.NewGuid.ToString("N"))
        Directory.CreateDirectory(pasta)
        ' The trailing backslash is kept because file names are concatenated straight onto
        ' CaminhoApp.
        CaminhoApp = pasta & "\"
        ' Drops a database left by an earlier run before creating it again.
        ApagaBanco()

        Dim criacao As New Sessao With {.CaminhoApp = CaminhoApp}
        Dim conexao As New ConexaoBancoDeDados(criacao)
        ' The settings are written to conexao_db.ini first and read back below, so the final
        ' session is built from the file the way the program builds it.
        conexao.SalvaArquivo(DadosConexao(), CaminhoApp & "conexao_db.ini")
        criacao.TipoBancoDeDados = TiposBancoDeDados.PostgreSQL
        criacao.ConexaoBancoDeDados = conexao.RetornaStringConexao(DadosConexao(), True)
        ' The create script must run before the update script, which works over the tables the
        ' create script makes.
        For Each script In {"1 - criacao ORACLE.sql", "2 - atualiza ORACLE.sql"}
            Using leitor As New StreamReader(Path.Combine(PastaScripts, script), Encoding.Default)
                Dim consultas As New Consultas(criacao, False) With {.TimeOutResposta = 300}
                consultas.ExecutaScripts(leitor.ReadToEnd, NomeBanco)
            End Using
        Next

        ' The session the tests use is built apart from the creation session, which serves only to
        ' run the scripts.
        Sessao = New Sessao With {.TipoSistema = TiposSistema.Estacionamento, .CaminhoApp = CaminhoApp}
        Sessao.LerArquivoIdioma()
        Dim dados = conexao.CarregaArquivo(CaminhoApp & "conexao_db.ini")
        Sessao.TipoBancoDeDados = dados.TipoBancoDados
        Sessao.ConexaoBancoDeDados = conexao.RetornaStringConexao(dados, False)
        ' IniciaEspeciais and InserirValoresIniciais are called only after the connection string
        ' is set, since they work on the new database.
        Sessao.IniciaEspeciais()
        Sessao.InserirValoresIniciais()
        ' Registrar o sistema > Configurar: o registro admite cinquenta equipamentos e estações.
        Call New RegistroSistema(Sessao).SalvarConfigRegistro(RegistroSistema.TiposQuantidadesPessoas.LimiteEmpresas, 50, 0, False, Nothing, False, RegistroSistema.ModalidadeRegistro.Normal, "")
    End Sub

    ''' <summary>
    ''' Connects to the postgres database, as the test database cannot be dropped from a connection
    ''' to itself.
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
        ' TrimEnd removes the backslash added in the constructor before the folder and its
        ' contents are deleted.
        Directory.Delete(CaminhoApp.TrimEnd("\"c), True)
    End Sub
End Class
