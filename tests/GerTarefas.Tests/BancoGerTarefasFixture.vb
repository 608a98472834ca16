Imports System.IO
Imports System.Text
Imports Galnelia.Comum
Imports Galnelia.EstacionamentoNetGerTarefas

''' <summary>
''' Banco galnelia_gertarefas_test criado pelo caminho do configurador (conexao_db.ini e
''' Consultas.ExecutaScripts com os scripts de criação e atualização), numa pasta de programa
''' própria; o gerenciador de tarefas é montado como o serviço o monta ao iniciar.
''' </summary>
Public Class BancoGerTarefasFixture
    Implements IDisposable

    ''' <summary>
    ''' The same name is dropped at start and at the end, so each run starts on a new database.
    ''' </summary>
    Public Const NomeBanco As String = "galnelia_gertarefas_test"

    Public ReadOnly CaminhoApp As String
    ''' <summary>
    ''' Built only after both scripts have run, so the task manager starts against the complete
    ''' schema. Tests reach the database through its Sessao.
    ''' </summary>
    Public ReadOnly Gerenciador As GerenciadorTarefas

    ''' <summary>
    ''' Takes the database name so ApagaBanco can reach "postgres" with the same server and
    ''' credentials.
    ''' </summary>
    Private Shared Function DadosConexao(ByVal Banco As String) As ConexaoBancoDeDados.stuCONFIG_BANCO
        Return New ConexaoBancoDeDados.stuCONFIG_BANCO With {
            .TipoBancoDados = TiposBancoDeDados.PostgreSQL,
            .NomeServidor = If(Environment.GetEnvironmentVariable("PGHOST"), "127.0.0.1"),
            .NomeBanco = Banco,
            .Usuario = If(Environment.GetEnvironmentVariable("PGUSER"), "galnelia"),
            .Senha = If(Environment.GetEnvironmentVariable("PGPASSWORD"), "galnelia"),
            .VersaoDataAccess = "", .CaminhoNBackup = ""}
    End Function

    ''' <summary>
    ''' The folder is created, the old database dropped, the ini written, the scripts run, and only
    ''' then the manager is built; each step needs the one before it.
    ''' </summary>
    Public Sub New()
        Dim pasta As String = Path.Combine(Path.GetTempPath(), "gertarefas_tests_" & Guid.NewGuid.ToString("N"))
        Directory.CreateDirectory(pasta)
        CaminhoApp = pasta & "\"
        ApagaBanco()

        Dim sessao As New Sessao With {.CaminhoApp = CaminhoApp, .TipoBancoDeDados = TiposBancoDeDados.PostgreSQL}
        Dim conexao As New ConexaoBancoDeDados(sessao)
        conexao.SalvaArquivo(DadosConexao(NomeBanco), CaminhoApp & "conexao_db.ini")
        ' The scripts run on the string built with True; the manager's session is built separately
        ' by IniciaSessao.
        sessao.ConexaoBancoDeDados = conexao.RetornaStringConexao(DadosConexao(NomeBanco), True)
        ' The script folder is always five folders above the test binaries, with no environment
        ' override.
        Dim scripts As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "..", "..", "..", "..", "..", "013_ConfiguradorBancoDeDados", "src", "scripts", "Oracle")
        ' The creation script runs first, then the update. No Mensagem handler is attached here,
        ' so script errors are not collected.
        For Each script In {"1 - criacao ORACLE.sql", "2 - atualiza ORACLE.sql"}
            Using leitor As New StreamReader(Path.Combine(scripts, script), Encoding.Default)
                Call New Consultas(sessao, False) With {.TimeOutResposta = 300}.ExecutaScripts(leitor.ReadToEnd, NomeBanco)
            End Using
        Next

        ' IniciaSessao receives only the program folder, which holds the conexao_db.ini written
        ' above.
        Gerenciador = New GerenciadorTarefas(EstacionamentoNetGerTarefas.IniciaSessao(CaminhoApp))
        ' Registrar o sistema > Configurar: o registro admite cinquenta equipamentos e estações.
        Call New RegistroSistema(Gerenciador.Sessao).SalvarConfigRegistro(RegistroSistema.TiposQuantidadesPessoas.LimiteEmpresas, 50, 0, False, Nothing, False, RegistroSistema.ModalidadeRegistro.Normal, "")
    End Sub

    ''' <summary>Agenda uma tarefa diária que ficou na hora um minuto atrás.</summary>
    Public Function AgendaNaHora(ByVal Tipo As AgendaTarefas.TipoTarefa) As Integer
        ' Starts yesterday, with the hour one minute ago, so the daily schedule is already due: at
        ' 10:30 Hora is "10:29". At 00:00 the hour wraps to "23:59", which is later than now.
        Dim agenda As New AgendaTarefas.stuAGENDA With {.TipoTarefa = Tipo, .TipoMomento = AgendaTarefas.TipoMomento.Diariamente,
                                                         .Data = Now.Date.AddDays(-1), .Hora = Now.AddMinutes(-1).ToString("HH:mm")}
        ' The test fails here unless the schedule is recorded as Gravado.
        Assert.Equal(AgendaTarefas.ResultadoGravacaoAgenda.Gravado, New AgendaTarefas(Gerenciador.Sessao).IncluirAgenda(agenda))
        ' The id is the last one in agenda_tarefas; this holds because tests in the collection
        ' don't run in parallel.
        Return modPUBLICO.Cria_Database(Gerenciador.Sessao).RetornaUltimoID("agenda_tarefas")
    End Function

    ''' <summary>ultima_execucao, resultado_execucao e lido de uma linha da agenda.</summary>
    Public Function Execucao(ByVal Tabela As String, ByVal ID As Integer) As DataRow
        ' Tabela is joined into the SQL while the id goes in as a parameter; Rows(0) throws when
        ' no row has that id.
        Dim db = modPUBLICO.Cria_Database(Gerenciador.Sessao)
        db.PreparaSelectComando("select ultima_execucao, resultado_execucao, lido from " & Tabela & " where id = @id")
        db.Insere_Parametro("@id", ID, Galnelia.DBA.TiposCampos.Inteiro)
        Return db.RetornaSelectComando().Rows(0)
    End Function

    ''' <summary>
    ''' Same drop as at start: connect to postgres, clear the pool, force the drop.
    ''' </summary>
    Private Sub ApagaBanco()
        Dim admin As New Sessao With {.TipoBancoDeDados = TiposBancoDeDados.PostgreSQL}
        admin.ConexaoBancoDeDados = New ConexaoBancoDeDados(admin).RetornaStringConexao(DadosConexao("postgres"), False)
        Dim db = modPUBLICO.Cria_Database(admin)
        db.LimparPoolDeConexoes()
        db.RetornaTabela("drop database if exists " & NomeBanco & " with (force)")
    End Sub

    ''' <summary>
    ''' Drops the database, then deletes the program folder recursively.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        ApagaBanco()
        Directory.Delete(CaminhoApp.TrimEnd("\"c), True)
    End Sub
End Class

''' <summary>
''' Classes marked with the "BancoGerTarefas" collection share one BancoGerTarefasFixture, so
''' schedules and configs written by one test stay in the database for the others.
''' </summary>
<CollectionDefinition("BancoGerTarefas")>
Public Class BancoGerTarefasColecao
    Implements ICollectionFixture(Of BancoGerTarefasFixture)
End Class
