Imports System.ServiceProcess
Imports Galnelia.Comum

''' <summary>
''' Serviço gerenciador de tarefas: cria a sessão com o conexao_db.ini da pasta do programa e, a
''' cada minuto, executa as tarefas agendadas que estão na hora (GerenciadorTarefas). Instalado no
''' Windows pelo ProjectInstaller; aqui roda com o mono-service.
''' </summary>
Public Class EstacionamentoNetGerTarefas
    Inherits ServiceBase

    Private Const INTERVALO_MS As Integer = 60000

    Private WithEvents m_timer As New Timers.Timer(INTERVALO_MS) With {.AutoReset = False}
    Private m_gerenciador As GerenciadorTarefas

    Public Shared Sub Main()
        ServiceBase.Run(New EstacionamentoNetGerTarefas)
    End Sub

    Public Sub New()
        ServiceName = "EstacionamentoNetGerTarefas"
    End Sub

    ''' <summary>
    ''' Sessão do serviço como o programa principal a monta: conexao_db.ini da pasta, usuário 1
    ''' ("system") para os logs. Nothing quando o arquivo não existe.
    ''' </summary>
    Public Shared Function IniciaSessao(ByVal CaminhoApp As String) As Sessao
        If Not IO.File.Exists((CaminhoApp & "conexao_db.ini").Replace("\", IO.Path.DirectorySeparatorChar)) Then Return Nothing
        Dim sessao As New Sessao With {.TipoSistema = TiposSistema.Estacionamento, .CaminhoApp = CaminhoApp, .NomeSistema = "Gerenciador de Tarefas"}
        sessao.LerArquivoIdioma()
        Dim dadosBanco As New ConexaoBancoDeDados(sessao)
        Dim dados As ConexaoBancoDeDados.stuCONFIG_BANCO = dadosBanco.CarregaArquivo(CaminhoApp & "conexao_db.ini")
        sessao.TipoBancoDeDados = dados.TipoBancoDados
        sessao.ConexaoBancoDeDados = dadosBanco.RetornaStringConexao(dados, False)
        ' O registro é verificado como no programa principal; com a data do relógio voltada (RFT)
        ' o gerenciador não executa tarefas.
        sessao.TestaRegistroSistema()
        Dim usuario As New Usuarios.stuUSUARIOS
        If New Usuarios(sessao).LocalizarUsuario(1, usuario) Then sessao.DadosUsuario = usuario
        Return sessao
    End Function

    Protected Overrides Sub OnStart(ByVal args() As String)
        Dim sessao As Sessao = IniciaSessao(AppDomain.CurrentDomain.BaseDirectory.TrimEnd("\"c, "/"c) & "\")
        If sessao Is Nothing Then
            Throw New InvalidOperationException("conexao_db.ini não encontrado")
        End If
        m_gerenciador = New GerenciadorTarefas(sessao)
        m_timer.Interval = 1
        m_timer.Start()
    End Sub

    Protected Overrides Sub OnStop()
        m_timer.Stop()
    End Sub

    Private Sub m_timer_Elapsed(sender As Object, e As Timers.ElapsedEventArgs) Handles m_timer.Elapsed
        Try
            m_gerenciador.ExecutarTarefasPendentes()
        Catch ex As Exception
            GravaErro(m_gerenciador.Sessao, ex)
        End Try
        m_timer.Interval = INTERVALO_MS
        m_timer.Start()
    End Sub

End Class
