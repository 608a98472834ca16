Imports System.IO
Imports Npgsql

''' <summary>
''' Backup automático local, feito ao fechar o sistema no máximo uma vez a cada 24 horas: uma cópia
''' do banco (pg_dump, no PostgreSQL) na pasta Backup do programa. O envio para a nuvem é do
''' serviço online do fabricante (ServicosOnline), não desta classe.
''' </summary>
Public Class BackupAutomatico

    Private Const CONFIG_ULTIMO_BACKUP As String = "UltimoBackupAutomatico"
    Private Const CONFIG_BACKUP_ERRO As String = "BackupErro"

    ''' <summary>Um backup em andamento neste processo; outro não começa enquanto isso.</summary>
    Private Shared s_emExecucao As Boolean

    Private minhaSESSAO As Sessao
    Private m_cancelado As Boolean
    Private m_caminhoBackup As String = ""

    Public Event Progresso(ByVal mensagem As String)

    Public Sub New(ByVal DLLSessao As Sessao)
        minhaSESSAO = DLLSessao
    End Sub

    Public Sub MensagemProgresso(ByVal mensagem As String)
        RaiseEvent Progresso(minhaSESSAO.TraduzPalavra(mensagem))
    End Sub

    Public Sub Cancelar(ByVal valor As Boolean)
        m_cancelado = valor
    End Sub

    Public Function Cancelado() As Boolean
        Return m_cancelado
    End Function

    ''' <summary>Arquivo gerado pelo último ExecutarBackupAutomatico ("" quando nenhum).</summary>
    Public Function RetornarCaminhoBackupLocal() As String
        Return m_caminhoBackup
    End Function

    ''' <summary>True quando um backup está em andamento ou o último foi há menos de 24 horas.</summary>
    Public Function VerificarBackupAutomaticoJaExecutado() As Boolean
        If s_emExecucao Then Return True
        Dim ultimo As Date
        If Not Date.TryParse(minhaSESSAO.LerConfig(CONFIG_ULTIMO_BACKUP), Globalization.CultureInfo.InvariantCulture, Globalization.DateTimeStyles.None, ultimo) Then Return False
        Return Now - ultimo < TimeSpan.FromHours(24)
    End Function

    ''' <summary>
    ''' Faz o backup. Devolve "" quando deu certo ou foi cancelado antes de começar; senão a
    ''' mensagem de erro (e a configuração BackupErro fica "True" para o aviso ao administrador).
    ''' </summary>
    Public Function ExecutarBackupAutomatico() As String
        If m_cancelado Then Return String.Empty
        s_emExecucao = True
        Try
            MensagemProgresso("Realizando backup")
            Dim pasta As String = Path.Combine(minhaSESSAO.CaminhoApp.Replace("\", Path.DirectorySeparatorChar), "Backup")
            Directory.CreateDirectory(pasta)

            Dim erro As String
            Select Case minhaSESSAO.TipoBancoDeDados
                Case TiposBancoDeDados.PostgreSQL
                    erro = BackupPostgreSQL(pasta)
                Case Else
                    erro = minhaSESSAO.TraduzPalavra("Backup automático não disponível para este banco de dados")
            End Select

            If erro <> "" Then
                MarcarErro()
                Return erro
            End If

            minhaSESSAO.SalvarConfig(CONFIG_ULTIMO_BACKUP, Now.ToString("yyyy-MM-dd HH:mm:ss", Globalization.CultureInfo.InvariantCulture))
            MensagemProgresso("Backup concluído")
            Return String.Empty
        Catch ex As Exception
            modPUBLICO.GravaErro(minhaSESSAO, ex)
            MarcarErro()
            Return minhaSESSAO.TraduzPalavra("Erro ao realizar o backup") & ": " & ex.Message
        Finally
            s_emExecucao = False
        End Try
    End Function

    ''' <summary>BackupErro "True": o aviso ao administrador no próximo início (sem banco, fica no log de erros).</summary>
    Private Sub MarcarErro()
        Try
            minhaSESSAO.SalvarConfig(CONFIG_BACKUP_ERRO, "True")
        Catch ex As Exception
            modPUBLICO.GravaErro(minhaSESSAO, ex)
        End Try
    End Sub

    Private Function BackupPostgreSQL(ByVal pasta As String) As String
        Dim conexao As New NpgsqlConnectionStringBuilder(minhaSESSAO.ConexaoBancoDeDados)
        Dim arquivo As String = Path.Combine(pasta, conexao.Database & "_" & Now.ToString("yyyyMMdd_HHmmss") & ".backup")

        Dim inicio As New ProcessStartInfo("pg_dump") With {
            .Arguments = String.Format("-Fc -h ""{0}"" -p {1} -U ""{2}"" -f ""{3}"" ""{4}""", conexao.Host, conexao.Port, conexao.Username, arquivo, conexao.Database),
            .UseShellExecute = False,
            .RedirectStandardError = True,
            .CreateNoWindow = True}
        inicio.EnvironmentVariables("PGPASSWORD") = conexao.Password

        Using processo As Process = Process.Start(inicio)
            Dim saidaErro As String = processo.StandardError.ReadToEnd()
            processo.WaitForExit()
            If processo.ExitCode <> 0 Then
                If File.Exists(arquivo) Then File.Delete(arquivo)
                Return minhaSESSAO.TraduzPalavra("Erro ao realizar o backup") & ": " & saidaErro.Trim
            End If
        End Using

        m_caminhoBackup = arquivo
        Return String.Empty
    End Function

End Class
