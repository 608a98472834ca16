Imports System.IO
Imports System.Text
Imports Galnelia.Comum

''' <summary>
''' Cria o banco galnelia_ferramentas_test como o configurador (conexao_db.ini gravado por
''' ConexaoBancoDeDados, Consultas.ExecutaScripts com o script de criação e o de atualização) e
''' devolve sessões logadas como o admin. Apaga o banco no fim.
''' </summary>
Public Class BancoFerramentasFixture
    Implements IDisposable

    ''' <summary>
    ''' ApagaBanco drops the database by this name, both before creation and in Dispose.
    ''' </summary>
    Public Const NomeBanco As String = "galnelia_ferramentas_test"
    Public ReadOnly CaminhoApp As String

    ''' <summary>
    ''' Each field takes its value from the PGHOST, PGUSER and PGPASSWORD environment variables when
    ''' they are set, and falls back to the literal otherwise.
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

    Public Sub New()
        ' A new folder for each fixture instance keeps parallel or leftover runs from sharing a
        ' conexao_db.ini.
        Dim pasta As String = Path.Combine(Path.GetTempPath(), "ferramentas_tests_" & Guid.NewGuid.ToString("N"))
        Directory.CreateDirectory(pasta)
        ' The trailing backslash matters because file names are joined to CaminhoApp by plain
        ' concatenation.
        CaminhoApp = pasta & "\"
        ' Dropping first clears a database left behind by a run that never reached Dispose.
        ApagaBanco()

        Dim sessao As New Sessao With {.CaminhoApp = CaminhoApp}
        Dim conexao As New ConexaoBancoDeDados(sessao)
        ' Sessao() later reads back the ini written here, so every session it returns uses these
        ' connection settings.
        conexao.SalvaArquivo(DadosConexao(), CaminhoApp & "conexao_db.ini")
        sessao.TipoBancoDeDados = TiposBancoDeDados.PostgreSQL
        sessao.ConexaoBancoDeDados = conexao.RetornaStringConexao(DadosConexao(), True)
        ' bin/Debug/net48 de tests/<Area>.Tests até a raiz do repositório (ou a raiz em GALNELIA_RAIZ).
        Dim raiz As String = If(Environment.GetEnvironmentVariable("GALNELIA_RAIZ"), Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "..", "..", "..", "..", ".."))
        Dim scripts As String = Path.Combine(raiz, "013_ConfiguradorBancoDeDados", "src", "scripts", "Oracle")
        ' The creation script must run before the update script, which works on the tables it
        ' creates.
        For Each script In {"1 - criacao ORACLE.sql", "2 - atualiza ORACLE.sql"}
            Using leitor As New StreamReader(Path.Combine(scripts, script), Encoding.Default)
                ' The 300-second response timeout covers long script runs.
                Dim consultas As New Consultas(sessao, False) With {.TimeOutResposta = 300}
                consultas.ExecutaScripts(leitor.ReadToEnd, NomeBanco)
            End Using
        Next
    End Sub

    ''' <summary>Sessão como o programa a monta ao iniciar, com o admin logado.</summary>
    Public Function Sessao() As Sessao
        Dim s As New Sessao With {.CaminhoApp = CaminhoApp, .TipoSistema = TiposSistema.Estacionamento}
        Dim dadosBanco As New ConexaoBancoDeDados(s)
        Dim dados = dadosBanco.CarregaArquivo(CaminhoApp & "conexao_db.ini")
        s.TipoBancoDeDados = dados.TipoBancoDados
        s.ConexaoBancoDeDados = dadosBanco.RetornaStringConexao(dados, False)
        Dim usuario As New Usuarios.stuUSUARIOS
        ' The login result is not checked; only the usuario filled in by TentaLogin is kept.
        Call New Usuarios(s).TentaLogin("admin", "admin", usuario)
        s.DadosUsuario = usuario
        Return s
    End Function

    Private Sub ApagaBanco()
        Dim admin As New Sessao With {.TipoBancoDeDados = TiposBancoDeDados.PostgreSQL}
        Dim dados = DadosConexao()
        ' The connection goes to the postgres database because a database cannot be dropped over a
        ' connection to itself.
        dados.NomeBanco = "postgres"
        admin.ConexaoBancoDeDados = New ConexaoBancoDeDados(admin).RetornaStringConexao(dados, False)
        Dim db = modPUBLICO.Cria_Database(admin)
        ' The pool is cleared first, so idle pooled connections to the test database do not block
        ' the drop.
        db.LimparPoolDeConexoes()
        ' "if exists" makes the drop do nothing on a first run, and "with (force)" ends any
        ' connections still open.
        db.RetornaTabela("drop database if exists " & NomeBanco & " with (force)")
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ApagaBanco()
        ' TrimEnd removes the trailing backslash before the folder and all of its contents are
        ' deleted.
        Directory.Delete(CaminhoApp.TrimEnd("\"c), True)
    End Sub
End Class
