Imports System.IO

''' <summary>
''' Controle do serviço EstacionamentoNetGerTarefas. No Mono/Linux o ServiceController não
''' funciona: o serviço roda com o mono-service, que grava o pid no arquivo de trava
''' (ARQUIVO_TRAVA, o mesmo -l: usado ao iniciá-lo); o serviço está rodando quando esse pid
''' existe. Iniciar chama o mono-service; Parar manda SIGTERM ao pid (o mono-service chama
''' OnStop e apaga a trava).
''' </summary>
Public Module ServicoGerTarefas

    Public Const NOME_SERVICO As String = "EstacionamentoNetGerTarefas"

    Public ReadOnly ARQUIVO_TRAVA As String = Path.Combine(Path.GetTempPath(), NOME_SERVICO & ".lock")

    ''' <summary>Pid do serviço em execução, ou 0.</summary>
    Public Function RetornarPid() As Integer
        Dim pid As Integer
        If Not File.Exists(ARQUIVO_TRAVA) OrElse Not Integer.TryParse(File.ReadAllText(ARQUIVO_TRAVA).Trim, pid) Then Return 0
        Try
            If Process.GetProcessById(pid).HasExited Then Return 0
        Catch ex As ArgumentException
            Return 0
        End Try
        Return pid
    End Function

    Public Function EstaRodando() As Boolean
        Return RetornarPid() <> 0
    End Function

    ''' <summary>Inicia o serviço da pasta do programa e espera até 10 s que rode.</summary>
    Public Function Iniciar() As Boolean
        If EstaRodando() Then Return True
        Dim pasta As String = My.Application.Info.DirectoryPath
        Dim inicio As New ProcessStartInfo("mono-service", String.Format("-l:""{0}"" -d:""{1}"" ""{2}""", ARQUIVO_TRAVA, pasta, Path.Combine(pasta, NOME_SERVICO & ".exe"))) With {.UseShellExecute = False}
        inicio.EnvironmentVariables("MONO_IOMAP") = "all"
        Process.Start(inicio).WaitForExit()
        Return Esperar(True)
    End Function

    ''' <summary>Para o serviço (SIGTERM) e espera até 10 s que termine.</summary>
    Public Function Parar() As Boolean
        Dim pid As Integer = RetornarPid()
        If pid = 0 Then Return True
        Process.Start(New ProcessStartInfo("kill", "-TERM " & pid.ToString) With {.UseShellExecute = False}).WaitForExit()
        Return Esperar(False)
    End Function

    ''' <summary>
    ''' O serviço roda e já passou de OnStart: o mono-service grava o pid antes de chamar OnStart (que
    ''' ainda pode falhar, sem conexao_db.ini, e encerrar o processo) e só trata o SIGTERM (bit 15 de
    ''' SigCgt) depois que OnStart retorna.
    ''' </summary>
    Private Function Iniciado() As Boolean
        Dim pid As Integer = RetornarPid()
        Try
            Return pid <> 0 AndAlso File.ReadAllLines("/proc/" & pid & "/status").Any(Function(l) l.StartsWith("SigCgt:") AndAlso (Convert.ToUInt64(l.Substring(7).Trim, 16) And &H4000UL) <> 0)
        Catch ex As IOException
            Return False ' o processo acabou de terminar
        End Try
    End Function

    Private Function Esperar(ByVal Rodando As Boolean) As Boolean
        For i As Integer = 1 To 100
            If If(Rodando, Iniciado(), Not EstaRodando()) Then Return True
            Threading.Thread.Sleep(100)
        Next
        Return False
    End Function

End Module
