Imports System.IO
Imports System.Text
Imports Galnelia.Comum

''' <summary>
''' Cria o banco galnelia_cadastros_gerais_test pelo caminho do configurador (conexao_db.ini,
''' Consultas.ExecutaScripts com o script de criação e o de atualização) e entra como admin, como
''' o programa faz antes de abrir os cadastros.
''' </summary>
Public Class BancoCadastrosGeraisFixture
    Implements IDisposable

    Public Const NomeBanco As String = "galnelia_cadastros_gerais_test"

    Public ReadOnly CaminhoApp As String
    ''' <summary>
    ''' Filled by the Mensagem handler while the scripts run. Each test class asserts it is empty in
    ''' its constructor, so a broken database fails every test early.
    ''' </summary>
    Public ReadOnly ErrosScripts As New List(Of String)
    Public ReadOnly Sessao As Sessao

    ''' <summary>Pasta do repositório: a primeira acima dos testes que tem o configurador.</summary>
    Private Shared ReadOnly Property Raiz As String
        Get
            ' Walks up from the output folder until it finds a folder containing the configurator
            ' project. If no ancestor has it, a fixed path is returned.
            Dim pasta As New DirectoryInfo(AppDomain.CurrentDomain.BaseDirectory)
            Do While pasta IsNot Nothing AndAlso Not Directory.Exists(Path.Combine(pasta.FullName, "013_ConfiguradorBancoDeDados"))
                pasta = pasta.Parent
            Loop
            Return If(pasta Is Nothing, "/work/main", pasta.FullName)
        End Get
    End Property

    Private Shared Function DadosConexao() As ConexaoBancoDeDados.stuCONFIG_BANCO
        ' Each call returns a new value, so ApagaBanco can change NomeBanco on its copy without
        ' touching the others.
        Return New ConexaoBancoDeDados.stuCONFIG_BANCO With {
            .TipoBancoDados = TiposBancoDeDados.PostgreSQL,
            .NomeServidor = If(Environment.GetEnvironmentVariable("PGHOST"), "127.0.0.1"),
            .NomeBanco = NomeBanco,
            .Usuario = If(Environment.GetEnvironmentVariable("PGUSER"), "galnelia"),
            .Senha = If(Environment.GetEnvironmentVariable("PGPASSWORD"), "galnelia"),
            .VersaoDataAccess = "", .CaminhoNBackup = ""}
    End Function

    Public Sub New()
        Dim pasta As String = Path.Combine(Path.GetTempPath(), "cadastros_gerais_" & Guid.NewGuid.ToString("N"))
        Directory.CreateDirectory(pasta)
        ' CaminhoApp ends in a backslash because file names are concatenated straight onto it.
        ' Dispose trims that backslash before deleting the folder.
        CaminhoApp = pasta & "\"
        ' Dropped first in case an earlier run ended without Dispose.
        ApagaBanco()

        Dim criacao As New Sessao With {.CaminhoApp = CaminhoApp}
        Dim conexao As New ConexaoBancoDeDados(criacao)
        ' The ini is written before the scripts run. Later the program session is rebuilt by
        ' reading this same file back.
        conexao.SalvaArquivo(DadosConexao(), CaminhoApp & "conexao_db.ini")
        criacao.TipoBancoDeDados = TiposBancoDeDados.PostgreSQL
        criacao.ConexaoBancoDeDados = conexao.RetornaStringConexao(DadosConexao(), True)

        Dim pastaScripts = Path.Combine(Raiz, "013_ConfiguradorBancoDeDados", "src", "scripts", "Oracle")
        ' The creation script runs first, then the update script; the update assumes the created
        ' schema.
        For Each script In {Path.Combine(pastaScripts, "1 - criacao ORACLE.sql"), Path.Combine(pastaScripts, "2 - atualiza ORACLE.sql")}
            ' A new Consultas is made per script, each with its own handler, and any error from
            ' either script lands in ErrosScripts.
            Dim consultas As New Consultas(criacao, False) With {.TimeOutResposta = 300}
            AddHandler consultas.Mensagem, Sub(comando, descricao, erro)
                                               ' Only failing commands are kept, cut to their first
                                               ' 120 characters by Left, after the description.
                                               If erro Then ErrosScripts.Add(descricao & " <- " & Left(comando, 120))
                                           End Sub
            Using leitor As New StreamReader(script, Encoding.Default)
                consultas.ExecutaScripts(leitor.ReadToEnd, NomeBanco)
            End Using
        Next

        ' Como modPRINCIPAL.Inicia_APP e frmLOGIN.
        Sessao = New Sessao With {.TipoSistema = TiposSistema.Estacionamento, .CaminhoApp = CaminhoApp}
        ' Same order as program start-up: language file, connection from the ini, registration
        ' test, initial values, then login.
        Sessao.LerArquivoIdioma()
        Dim dadosBanco = conexao.CarregaArquivo(CaminhoApp & "conexao_db.ini")
        Sessao.TipoBancoDeDados = dadosBanco.TipoBancoDados
        Sessao.ConexaoBancoDeDados = conexao.RetornaStringConexao(dadosBanco, False)
        Sessao.TestaRegistroSistema()
        Sessao.InserirValoresIniciais()
        Dim usuario As New Usuarios.stuUSUARIOS
        ' DadosUsuario is set only on ACESSO_OK. Otherwise it keeps its default, and the test
        ' classes' ID check fails.
        If New Usuarios(Sessao).TentaLogin("admin", "admin", usuario) = Usuarios.ResultadoLoginUsuario.ACESSO_OK Then Sessao.DadosUsuario = usuario
    End Sub

    Public Function Consulta(ByVal sql As String) As DataTable
        ' Raw SQL on the logged-in session. Tests use it to read rows, or to insert or delete the
        ' rows that block exclusions.
        Return New Consultas(Sessao).RetornaTabela(sql)
    End Function

    ''' <summary>Sessão sem usuário, como antes do login.</summary>
    Public Function SessaoSemUsuario() As Sessao
        ' Copies the connection but not DadosUsuario. This is what lets tests reach the "user not
        ' found" refusals.
        Return New Sessao With {.TipoBancoDeDados = Sessao.TipoBancoDeDados, .ConexaoBancoDeDados = Sessao.ConexaoBancoDeDados, .CaminhoApp = CaminhoApp}
    End Function

    Private Sub ApagaBanco()
        Dim admin As New Sessao With {.TipoBancoDeDados = TiposBancoDeDados.PostgreSQL}
        Dim dados = DadosConexao()
        ' The drop runs from the postgres database, since the target database cannot be dropped by
        ' a session connected to it.
        dados.NomeBanco = "postgres"
        admin.ConexaoBancoDeDados = New ConexaoBancoDeDados(admin).RetornaStringConexao(dados, False)
        Dim db = modPUBLICO.Cria_Database(admin)
        ' Pooled connections from this process are cleared first, so none is left open on the
        ' database being dropped.
        db.LimparPoolDeConexoes()
        db.RetornaTabela("drop database if exists " & NomeBanco & " with (force)")
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ApagaBanco()
        Directory.Delete(CaminhoApp.TrimEnd("\"c), True)
    End Sub
End Class

''' <summary>
''' Both test classes name this collection, so they share one fixture instance, created once and
''' disposed after both. xUnit also does not run them in parallel with each other.
''' </summary>
<CollectionDefinition("banco cadastros gerais")>
Public Class ColecaoBancoCadastrosGerais
    Implements ICollectionFixture(Of BancoCadastrosGeraisFixture)
End Class
