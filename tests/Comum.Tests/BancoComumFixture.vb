Imports System.IO
Imports System.Text
Imports Galnelia.Comum

''' <summary>
''' Cria o banco galnelia_comum_test pelo caminho do configurador: conexao_db.ini gravado por
''' ConexaoBancoDeDados.SalvaArquivo, conexão sem banco e Consultas.ExecutaScripts com o script de
''' criação e depois o de atualização (lidos como frmEXEC_SCRIPT os lê). Apaga o banco no fim.
''' </summary>
Public Class BancoComumFixture
    Implements IDisposable

    ''' <summary>
    ''' Creates the galnelia_comum_test database once for every class in the BancoComum collection
    ''' and drops it after them. The constructor removes any leftover copy and writes conexao_db.ini
    ''' into a new temp folder. It then runs the creation and update scripts over a connection
    ''' without a database, recording each failed statement with the start of its command in
    ''' ErrosScripts. IniciaApp rebuilds a session from that ini in start-up order, so tests see the
    ''' rows start-up inserts. Dispose drops the database and removes the folder.
    ''' </summary>
    Public Const NomeBanco As String = "galnelia_comum_test"

    ''' <summary>Pasta do "programa", terminada em "\" como o programa monta CaminhoApp.</summary>
    Public ReadOnly CaminhoApp As String
    Public ReadOnly ErrosScripts As New List(Of String)

    Public Shared ReadOnly Property PastaScripts As String
        Get
            ' Climbs exactly five folders up from the test output folder, so it only works while
            ' the build output stays at that depth below the folder holding
            ' 013_ConfiguradorBancoDeDados.
            Return Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "..", "..", "..", "..", "..", "013_ConfiguradorBancoDeDados", "src", "scripts", "Oracle")
        End Get
    End Property

    ''' <summary>
    ''' Public and rebuilt on each call, so ConexaoIniIdaEVolta can compare it field by field with
    ''' what CarregaArquivo reads back.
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
        Dim pasta As String = Path.Combine(Path.GetTempPath(), "comum_tests_" & Guid.NewGuid.ToString("N"))
        Directory.CreateDirectory(pasta)
        CaminhoApp = pasta & "\"

        ApagaBanco()

        ' Como frmCONFIG.lnkCRIAR_BANCO_DE_DADOS: o ini, a conexão sem banco e frmEXEC_SCRIPT.
        Dim sessao As New Sessao With {.CaminhoApp = CaminhoApp}
        Dim conexao As New ConexaoBancoDeDados(sessao)
        conexao.SalvaArquivo(DadosConexao(), CaminhoApp & "conexao_db.ini")
        sessao.TipoBancoDeDados = TiposBancoDeDados.PostgreSQL
        sessao.ConexaoBancoDeDados = conexao.RetornaStringConexao(DadosConexao(), True)

        For Each script In {"1 - criacao ORACLE.sql", "2 - atualiza ORACLE.sql"}
            Dim consultas As New Consultas(sessao, False) With {.TimeOutResposta = 300}
            AddHandler consultas.Mensagem, Sub(comando, descricao, erro)
                                               ' Left keeps at most 120 characters of the failing
                                               ' command next to its description, enough to find it
                                               ' in the script.
                                               If erro Then ErrosScripts.Add(descricao & " <- " & Left(comando, 120))
                                           End Sub
            Using leitor As New StreamReader(Path.Combine(PastaScripts, script), Encoding.Default)
                consultas.ExecutaScripts(leitor.ReadToEnd, NomeBanco)
            End Using
        Next
    End Sub

    ''' <summary>
    ''' Sessão como modPRINCIPAL.Inicia_APP a monta (010), até antes do login.
    ''' </summary>
    Public Function IniciaApp() As Sessao
        ' Follows start-up order: the language file is read first, and the connection comes from
        ' the ini before any LerConfig or database write.
        Dim sessao As New Sessao
        sessao.TipoSistema = TiposSistema.Estacionamento
        sessao.CaminhoApp = CaminhoApp
        sessao.LerArquivoIdioma()
        sessao.NomeSistema = "Sistema Principal"

        Dim dadosBanco As New ConexaoBancoDeDados(sessao)
        Dim dadosBancoStruct As ConexaoBancoDeDados.stuCONFIG_BANCO = dadosBanco.CarregaArquivo(sessao.CaminhoApp & "conexao_db.ini")
        sessao.TipoBancoDeDados = dadosBancoStruct.TipoBancoDados
        ' False includes the database name, unlike the constructor's script connection.
        sessao.ConexaoBancoDeDados = dadosBanco.RetornaStringConexao(dadosBancoStruct, False)

        sessao.TituloAplicacao = sessao.LerConfig("tipo")
        ' Every call to TestaRegistroSistema counts one access, which SistemaSegueNaoRegistrado
        ' checks by reading acessos before and after.
        sessao.TestaRegistroSistema()
        sessao.IniciaEspeciais()
        ' The title falls back to the translated default only when the tipo config is empty.
        If String.IsNullOrEmpty(sessao.TituloAplicacao) Then sessao.TituloAplicacao = sessao.TraduzPalavra("Estacionamento.Net", False, False)
        ' Writes the start-up defaults, such as the default field names that RetornaNomeCampo
        ' reads later.
        sessao.InserirValoresIniciais()
        sessao.TraduzDadosPadroesBD()
        Return sessao
    End Function

    Private Sub ApagaBanco()
        Dim admin As New Sessao With {.TipoBancoDeDados = TiposBancoDeDados.PostgreSQL}
        Dim dados = DadosConexao()
        ' The structure is a fresh copy, so pointing it at postgres leaves NomeBanco untouched for
        ' other callers.
        dados.NomeBanco = "postgres"
        admin.ConexaoBancoDeDados = New ConexaoBancoDeDados(admin).RetornaStringConexao(dados, False)
        Dim db = modPUBLICO.Cria_Database(admin)
        ' Clearing the pool and using with (force) let the drop go through while earlier sessions
        ' still hold connections.
        db.LimparPoolDeConexoes()
        db.RetornaTabela("drop database if exists " & NomeBanco & " with (force)")
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ApagaBanco()
        Directory.Delete(CaminhoApp.TrimEnd("\"c), True)
    End Sub
End Class

''' <summary>Um só banco para todas as classes de teste (rodam uma de cada vez).</summary>
<CollectionDefinition("BancoComum")>
Public Class BancoComumColecao
    Implements ICollectionFixture(Of BancoComumFixture)
End Class
