Imports ConfiguradorBancoDeDados
Imports Galnelia.Comum

''' <summary>
''' Creates galnelia_cfg_test as the configurator does (frmEXEC_SCRIPT: the create script, then the
''' update script, silent) and drops it at the end.
''' </summary>
Public Class BancoConfiguradorFixture
    Implements IDisposable

    Public Const NomeBanco As String = "galnelia_cfg_test"

    ''' <summary>
    ''' Program folder of the tests (the scripts are copied here). Application.StartupPath is the
    ''' test host's folder, so the forms are pointed here after they set their own.
    ''' </summary>
    Public Shared ReadOnly PastaPrograma As String = AppDomain.CurrentDomain.BaseDirectory.TrimEnd("/"c, "\"c) & "\"

    Public ReadOnly CriouBanco As Boolean

    Public Shared Function DadosConexao(Optional ByVal banco As String = NomeBanco, Optional ByVal senha As String = Nothing) As ConexaoBancoDeDados.stuCONFIG_BANCO
        Return New ConexaoBancoDeDados.stuCONFIG_BANCO With {
            .TipoBancoDados = TiposBancoDeDados.PostgreSQL,
            .NomeServidor = If(Environment.GetEnvironmentVariable("PGHOST"), "127.0.0.1"),
            .NomeBanco = banco,
            .Usuario = If(Environment.GetEnvironmentVariable("PGUSER"), "galnelia"),
            .Senha = If(senha, If(Environment.GetEnvironmentVariable("PGPASSWORD"), "galnelia")),
            .VersaoDataAccess = "", .CaminhoNBackup = ""}
    End Function

    Public Shared Function Sessao(ByVal dados As ConexaoBancoDeDados.stuCONFIG_BANCO, ByVal semBancoDefinido As Boolean) As Sessao
        Dim s As New Sessao With {.TipoBancoDeDados = dados.TipoBancoDados}
        s.ConexaoBancoDeDados = New ConexaoBancoDeDados(s).RetornaStringConexao(dados, semBancoDefinido)
        Return s
    End Function

    Public Sub New()
        ApagaBanco()
        CriouBanco = ExecutaScripts(frmEXEC_SCRIPT.TAcao.CriarBanco)
    End Sub

    ''' <summary>
    ''' As frmCONFIG: creation connects without the database, the update with it.
    ''' </summary>
    Public Function ExecutaScripts(ByVal acao As frmEXEC_SCRIPT.TAcao) As Boolean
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
