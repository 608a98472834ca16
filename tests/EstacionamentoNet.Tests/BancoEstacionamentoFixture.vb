Imports ConfiguradorBancoDeDados
Imports Galnelia.Comum

''' <summary>
''' Creates galnelia_estac_test as the configurator does (frmEXEC_SCRIPT: the create script, then
''' the update script) and drops it at the end. Host, user and password from PGHOST / PGUSER /
''' PGPASSWORD, else 127.0.0.1 / galnelia / galnelia.
''' </summary>
Public Class BancoEstacionamentoFixture
    Implements IDisposable

    Public Const NomeBanco As String = "galnelia_estac_test"

    ''' <summary>Program folder of the tests (the scripts are copied here).</summary>
    Public Shared ReadOnly PastaPrograma As String = AppDomain.CurrentDomain.BaseDirectory.TrimEnd("/"c, "\"c) & "\"

    Public ReadOnly CriouBanco As Boolean

    Public Shared Function DadosConexao(Optional ByVal banco As String = NomeBanco) As ConexaoBancoDeDados.stuCONFIG_BANCO
        Return New ConexaoBancoDeDados.stuCONFIG_BANCO With {
            .TipoBancoDados = TiposBancoDeDados.PostgreSQL,
            .NomeServidor = If(Environment.GetEnvironmentVariable("PGHOST"), "127.0.0.1"),
            .NomeBanco = banco,
            .Usuario = If(Environment.GetEnvironmentVariable("PGUSER"), "galnelia"),
            .Senha = If(Environment.GetEnvironmentVariable("PGPASSWORD"), "galnelia"),
            .VersaoDataAccess = "", .CaminhoNBackup = ""}
    End Function

    Public Shared Function Sessao(ByVal dados As ConexaoBancoDeDados.stuCONFIG_BANCO, ByVal semBancoDefinido As Boolean) As Sessao
        Dim s As New Sessao With {.TipoBancoDeDados = dados.TipoBancoDados, .CaminhoApp = PastaPrograma}
        s.ConexaoBancoDeDados = New ConexaoBancoDeDados(s).RetornaStringConexao(dados, semBancoDefinido)
        Return s
    End Function

    Public Sub New()
        ' The program reads and writes dates as dd/MM/yyyy (Brazilian Portuguese).
        Globalization.CultureInfo.DefaultThreadCurrentCulture = New Globalization.CultureInfo("pt-BR")
        Threading.Thread.CurrentThread.CurrentCulture = Globalization.CultureInfo.DefaultThreadCurrentCulture
        ApagaBanco()
        CriouBanco = ExecutaScripts(frmEXEC_SCRIPT.TAcao.CriarBanco)
        ' Registrar o sistema > Configurar: o registro admite cinquenta equipamentos e estações.
        If CriouBanco Then Call New RegistroSistema(Sessao(DadosConexao(), False)).SalvarConfigRegistro(RegistroSistema.TiposQuantidadesPessoas.LimiteEmpresas, 50, 0, False, Nothing, False, RegistroSistema.ModalidadeRegistro.Normal, "")
    End Sub

    Private Function ExecutaScripts(ByVal acao As frmEXEC_SCRIPT.TAcao) As Boolean
        Dim dados = DadosConexao()
        Using frm As New frmEXEC_SCRIPT
            frm.InformaAcao(Sessao(dados, acao = frmEXEC_SCRIPT.TAcao.CriarBanco), acao, dados)
            GetType(frmEXEC_SCRIPT).GetField("CaminhoAPP", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).SetValue(frm, PastaPrograma)
            frm.cmdEXECUTA(Nothing, Nothing, True)
            Return frm.CriouBancoComSucesso
        End Using
    End Function

    Private Sub ApagaBanco()
        Dim admin = Cria_Database(Sessao(DadosConexao("postgres"), False))
        admin.LimparPoolDeConexoes()
        admin.RetornaTabela("DROP DATABASE IF EXISTS " & NomeBanco & " WITH (FORCE)")
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ApagaBanco()
    End Sub

End Class

''' <summary>
''' Every test class of this project: they share the one database and the program's single
''' session (modPRINCIPAL.DLLSessao), so they run one after the other.
''' </summary>
<CollectionDefinition("BancoEstacionamento")>
Public Class ColecaoBancoEstacionamento
    Implements ICollectionFixture(Of BancoEstacionamentoFixture)
End Class
