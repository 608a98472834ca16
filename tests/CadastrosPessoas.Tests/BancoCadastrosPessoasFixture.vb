Imports System.IO
Imports System.Text
Imports Galnelia.Comum

''' <summary>
''' Cria o banco galnelia_cadastros_pessoas_test pelo caminho do configurador (ConexaoBancoDeDados
''' grava o ini, Consultas.ExecutaScripts roda o script de criação e o de atualização) e o apaga
''' no fim. Sessao() entra como o admin, como o login do programa.
''' </summary>
Public Class BancoCadastrosPessoasFixture
    Implements IDisposable

    ''' <summary>
    ''' Builds a disposable PostgreSQL database for the person-registration tests. The constructor
    ''' first drops any copy left from an earlier run. It then writes conexao_db.ini into a new temp
    ''' folder and runs the creation script and then the update script over a connection that names
    ''' no database. Script failures are not thrown: the Mensagem handlers collect them in
    ''' ErrosScripts. Sessao() and IncluiPessoa work only after the constructor has finished.
    ''' Dispose drops the database again and deletes the temp folder.
    ''' </summary>
    Public Const NomeBanco As String = "galnelia_cadastros_pessoas_test"
    Public ReadOnly CaminhoApp As String
    ''' <summary>
    ''' Filled by the Mensagem handlers during construction; it stays empty when no statement of
    ''' either script raised the error flag.
    ''' </summary>
    Public ReadOnly ErrosScripts As New List(Of String)

    ''' <summary>
    ''' Walks up from the test binary's folder, one parent at a time, until one contains
    ''' 013_ConfiguradorBancoDeDados/src/scripts/Oracle; the loop ends when Parent returns Nothing
    ''' at the root.
    ''' </summary>
    Private Shared Function PastaScripts() As String
        Dim pasta As New DirectoryInfo(AppDomain.CurrentDomain.BaseDirectory)
        Do While pasta IsNot Nothing
            Dim scripts As String = Path.Combine(pasta.FullName, "013_ConfiguradorBancoDeDados", "src", "scripts", "Oracle")
            If Directory.Exists(scripts) Then Return scripts
            pasta = pasta.Parent
        Loop
        ' Reached only when no ancestor holds the scripts folder; the StreamReader in the
        ' constructor then needs this fixed path to exist.
        Return "/work/main/013_ConfiguradorBancoDeDados/src/scripts/Oracle"
    End Function

    ''' <summary>
    ''' Builds a new structure on each call. If() returns the environment variable when it is set,
    ''' so PGHOST, PGUSER and PGPASSWORD each override their local default on their own.
    ''' </summary>
    Private Shared Function DadosConexao(ByVal banco As String) As ConexaoBancoDeDados.stuCONFIG_BANCO
        Return New ConexaoBancoDeDados.stuCONFIG_BANCO With {
            .TipoBancoDados = TiposBancoDeDados.PostgreSQL,
            .NomeServidor = If(Environment.GetEnvironmentVariable("PGHOST"), "127.0.0.1"),
            .NomeBanco = banco,
            .Usuario = If(Environment.GetEnvironmentVariable("PGUSER"), "galnelia"),
            .Senha = If(Environment.GetEnvironmentVariable("PGPASSWORD"), "galnelia"),
            .VersaoDataAccess = "", .CaminhoNBackup = ""}
    End Function

    Public Sub New()
        ' A new GUID per fixture instance keeps each run's ini file and folder apart.
        Dim pasta As String = Path.Combine(Path.GetTempPath(), "cadpessoas_tests_" & Guid.NewGuid.ToString("N"))
        Directory.CreateDirectory(pasta)
        ' The trailing backslash lets file names such as conexao_db.ini be appended straight to
        ' CaminhoApp.
        CaminhoApp = pasta & "\"
        ' Dropping first clears a database left behind by an aborted run, so the creation script
        ' starts from nothing.
        ApagaBanco()

        Dim sessao As New Sessao With {.CaminhoApp = CaminhoApp}
        Dim conexao As New ConexaoBancoDeDados(sessao)
        conexao.SalvaArquivo(DadosConexao(NomeBanco), CaminhoApp & "conexao_db.ini")
        sessao.TipoBancoDeDados = TiposBancoDeDados.PostgreSQL
        ' True gives a connection string without the database name, because the database does not
        ' exist yet; ExecutaScripts receives NomeBanco separately.
        sessao.ConexaoBancoDeDados = conexao.RetornaStringConexao(DadosConexao(NomeBanco), True)

        ' Creation runs before update. Each script gets its own Consultas with TimeOutResposta
        ' 300, and the handler records only messages whose error flag is set.
        For Each script In {"1 - criacao ORACLE.sql", "2 - atualiza ORACLE.sql"}
            Dim consultas As New Consultas(sessao, False) With {.TimeOutResposta = 300}
            AddHandler consultas.Mensagem, Sub(comando, descricao, erro)
                                               If erro Then ErrosScripts.Add(descricao)
                                           End Sub
            Using leitor As New StreamReader(Path.Combine(PastaScripts(), script), Encoding.Default)
                consultas.ExecutaScripts(leitor.ReadToEnd, NomeBanco)
            End Using
        Next
    End Sub

    ''' <summary>Sessão do programa aberta no banco de teste, com o admin logado.</summary>
    Public Function Sessao() As Sessao
        ' Here False keeps the database name in the connection string, so queries run inside the
        ' test database rather than at server level.
        Dim s As New Sessao With {.CaminhoApp = CaminhoApp, .TipoBancoDeDados = TiposBancoDeDados.PostgreSQL}
        s.ConexaoBancoDeDados = New ConexaoBancoDeDados(s).RetornaStringConexao(DadosConexao(NomeBanco), False)
        Dim dados As New Usuarios.stuUSUARIOS
        ' The login result is not checked. Whatever TentaLogin fills into dados becomes the
        ' session user, whose ID later appears as CriacaoIDUsuario.
        Call New Usuarios(s).TentaLogin("admin", "admin", dados)
        s.DadosUsuario = dados
        Return s
    End Function

    ''' <summary>Inclui uma pessoa mínima e devolve o id.</summary>
    Public Function IncluiPessoa(ByVal sessao As Sessao, ByVal nome As String, Optional ByVal nIdentificador As String = Nothing,
                                 Optional ByVal classificacaoID As Integer = 0, Optional ByVal filtro1ID As Integer = 0,
                                 Optional ByVal estadoCivilID As Integer = 0) As Integer
        ' Only nome, estado and n_identificador are always written. Each id parameter is added
        ' only when it is greater than zero, so 0 leaves that column out of the insert.
        Dim db = modPUBLICO.Cria_Database(sessao)
        db.Inicia_Insert("pessoas")
        db.Insere_Campo("nome", nome, Galnelia.DBA.TiposCampos.Texto)
        db.Insere_Campo("estado", 0, Galnelia.DBA.TiposCampos.Inteiro)
        db.Insere_Campo("n_identificador", nIdentificador, Galnelia.DBA.TiposCampos.Texto)
        If classificacaoID > 0 Then db.Insere_Campo("classificacao_id", classificacaoID, Galnelia.DBA.TiposCampos.Inteiro)
        If filtro1ID > 0 Then db.Insere_Campo("filtro1_id", filtro1ID, Galnelia.DBA.TiposCampos.Inteiro)
        If estadoCivilID > 0 Then db.Insere_Campo("estado_civil_id", estadoCivilID, Galnelia.DBA.TiposCampos.Inteiro)
        db.Atualiza()
        ' The id of the row just inserted is read after Atualiza; tests pass it on as pessoa_id.
        Return db.RetornaUltimoID("pessoas")
    End Function

    Private Sub ApagaBanco()
        ' Connects to the postgres database, because PostgreSQL cannot drop a database from a
        ' connection to that same database.
        Dim admin As New Sessao With {.TipoBancoDeDados = TiposBancoDeDados.PostgreSQL}
        admin.ConexaoBancoDeDados = New ConexaoBancoDeDados(admin).RetornaStringConexao(DadosConexao("postgres"), False)
        Dim db = modPUBLICO.Cria_Database(admin)
        ' Clearing the pool releases idle connections this process still holds to the test
        ' database; with (force) ends any remaining ones.
        db.LimparPoolDeConexoes()
        db.RetornaTabela("drop database if exists " & NomeBanco & " with (force)")
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ApagaBanco()
        ' TrimEnd removes the backslash added in the constructor before the recursive delete.
        Directory.Delete(CaminhoApp.TrimEnd("\"c), True)
    End Sub
End Class
