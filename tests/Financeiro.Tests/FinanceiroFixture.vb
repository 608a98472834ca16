Imports System.IO
Imports System.Text
Imports Galnelia.Comum

''' <summary>
''' Cria o banco galnelia_financeiro_test pelo caminho do configurador (conexao_db.ini de
''' ConexaoBancoDeDados e Consultas.ExecutaScripts com o script de criação e o de atualização),
''' abre a sessão como o programa e entra como admin. Apaga o banco no fim.
''' </summary>
Public Class FinanceiroFixture
    Implements IDisposable

    ''' <summary>
    ''' Fixed database name, used both as the connection target and in the drop statement, so each
    ''' run first removes whatever an earlier run left under the same name.
    ''' </summary>
    Public Const NomeBanco As String = "galnelia_financeiro_test"
    Public ReadOnly CaminhoApp As String
    ''' <summary>
    ''' Filled only while the constructor runs the scripts: script errors are collected here instead
    ''' of stopping the constructor, so tests can check that the list is empty.
    ''' </summary>
    Public ReadOnly ErrosScripts As New List(Of String)
    Public ReadOnly Sessao As Sessao

    ''' <summary>
    ''' Repository root: GALNELIA_RAIZ when set, otherwise five folders above the test binaries'
    ''' directory; the configurator's script folder is found under it.
    ''' </summary>
    Private Shared ReadOnly Raiz As String = If(Environment.GetEnvironmentVariable("GALNELIA_RAIZ"), IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "..", "..", "..", "..", ".."))

    ''' <summary>
    ''' Each call builds a fresh structure from PGHOST, PGUSER and PGPASSWORD, with fixed fallbacks,
    ''' so ApagaBanco can change NomeBanco on its own copy without affecting the constructor's.
    ''' </summary>
    Public Shared Function DadosConexao() As ConexaoBancoDeDados.stuCONFIG_BANCO
        Return New ConexaoBancoDeDados.stuCONFIG_BANCO With {
            .TipoBancoDados = TiposBancoDeDados.PostgreSQL,
            .NomeServidor = If(Environment.GetEnvironmentVariable("PGHOST"), "127.0.0.1"),
            .NomeBanco = NomeBanco,
            .Usuario = If(Environment.GetEnvironmentVariable("PGUSER"), "galnelia"),
            .Senha = If(Environment.GetEnvironmentVariable("PGPASSWORD"), "galnelia"),
            .VersaoDataAccess = "", .CaminhoNBackup = ""}
    End Function

    ''' <summary>
    ''' Order matters: the folder must exist before conexao_db.ini is written into it, and the old
    ''' database is dropped before the creation script runs against an empty server.
    ''' </summary>
    Public Sub New()
        Dim pasta As String = Path.Combine(Path.GetTempPath(), "financeiro_tests_" & Guid.NewGuid.ToString("N"))
        Directory.CreateDirectory(pasta)
        ' The trailing "\" lets paths be built by plain concatenation, as in CaminhoApp &
        ' "conexao_db.ini"; Dispose trims it before deleting the folder.
        CaminhoApp = pasta & "\"
        ApagaBanco()

        Dim criacao As New Sessao With {.CaminhoApp = CaminhoApp}
        Dim conexao As New ConexaoBancoDeDados(criacao)
        conexao.SalvaArquivo(DadosConexao(), CaminhoApp & "conexao_db.ini")
        criacao.TipoBancoDeDados = TiposBancoDeDados.PostgreSQL
        ' The scripts run on a connection string built with True, while the test session below
        ' uses False, read back from the file.
        criacao.ConexaoBancoDeDados = conexao.RetornaStringConexao(DadosConexao(), True)
        Dim scripts As String = Path.Combine(Raiz, "013_ConfiguradorBancoDeDados", "src", "scripts", "Oracle")
        ' The creation script runs before the update script, which expects the created schema.
        For Each script In {Path.Combine(scripts, "1 - criacao ORACLE.sql"), Path.Combine(scripts, "2 - atualiza ORACLE.sql")}
            ' Each script gets its own Consultas, with a 300 response timeout and its own handler.
            Dim consultas As New Consultas(criacao, False) With {.TimeOutResposta = 300}
            AddHandler consultas.Mensagem, Sub(comando, descricao, erro)
                                               ' Only messages flagged as errors are kept, as the
                                               ' description, then " <- ", then at most the first
                                               ' 120 characters of the failing command.
                                               If erro Then ErrosScripts.Add(descricao & " <- " & Left(comando, 120))
                                           End Sub
            Using leitor As New StreamReader(script, Encoding.Default)
                consultas.ExecutaScripts(leitor.ReadToEnd, NomeBanco)
            End Using
        Next

        Sessao = New Sessao With {.CaminhoApp = CaminhoApp, .TipoBancoDeDados = TiposBancoDeDados.PostgreSQL}
        ' The connection is read back from the ini file just written, the way the program builds
        ' it at start-up.
        Sessao.ConexaoBancoDeDados = conexao.RetornaStringConexao(conexao.CarregaArquivo(CaminhoApp & "conexao_db.ini"), False)
        Dim dados As New Usuarios.stuUSUARIOS
        ' The result of TentaLogin is not checked, so DadosUsuario receives whatever TentaLogin
        ' left in dados.
        Call New Usuarios(Sessao).TentaLogin("admin", "admin", dados)
        Sessao.DadosUsuario = dados
    End Sub

    ''' <summary>Uma pessoa (o cadastro de pessoas é do 002), devolve o id.</summary>
    Public Function NovaPessoa(ByVal Nome As String) As Integer
        ' n_identificador is "77" plus the name's length: "Ana" gives "773", so names of equal
        ' length get the same identifier.
        Dim db = modPUBLICO.Cria_Database(Sessao)
        db.Inicia_Insert("pessoas")
        db.Insere_Campo("nome", Nome, Galnelia.DBA.TiposCampos.Texto)
        db.Insere_Campo("n_identificador", "77" & Nome.Length.ToString, Galnelia.DBA.TiposCampos.Texto)
        db.Atualiza()
        Return db.RetornaUltimoID("pessoas")
    End Function

    ''' <summary>
    ''' Returns the first column of the first row, or Nothing when the query returns no rows.
    ''' </summary>
    Public Function Valor(ByVal Sql As String) As Object
        Using dt = modPUBLICO.Cria_Database(Sessao).RetornaTabela(Sql)
            Return If(dt.Rows.Count = 0, Nothing, dt.Rows(0)(0))
        End Using
    End Function

    ''' <summary>
    ''' Connects to the postgres database, because a database cannot be dropped from a connection to
    ''' itself. It clears the pool so pooled connections don't keep the test database open, and
    ''' "with (force)" ends any other sessions. "if exists" makes the first run harmless.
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

    ''' <summary>
    ''' The database is dropped before the temporary program folder is deleted recursively.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        ApagaBanco()
        Directory.Delete(CaminhoApp.TrimEnd("\"c), True)
    End Sub
End Class

''' <summary>
''' Every test class in the "BancoFinanceiro" collection shares one FinanceiroFixture, created once
''' and disposed after the last of them. xUnit does not run classes of one collection in parallel.
''' </summary>
<CollectionDefinition("BancoFinanceiro")>
Public Class BancoFinanceiroColecao
    Implements ICollectionFixture(Of FinanceiroFixture)
End Class
