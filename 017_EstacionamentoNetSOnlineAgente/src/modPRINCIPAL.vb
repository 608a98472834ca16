Imports System.IO
Imports System.Threading
Imports Galnelia.Comum
Imports Galnelia.Estacionamento

''' <summary>
''' Serviço online (010 "Ligar on-line" o inicia com o argumento "1"): monta a sessão pelo
''' conexao_db.ini da pasta do programa, liga a ComunicacaoOnline (Iniciar) e a mantém até ser
''' parado; então Finalizar. Enquanto roda, o arquivo de trava da pasta do programa guarda o seu pid.
''' "-parar" (013 PararServicos: "-parar -silenciar") pede a parada ao que está rodando e espera que
''' termine; "-silenciar" não mostra mensagens; "1" mostra a janela do serviço.
''' </summary>
Public Module modPRINCIPAL

    Public Const NOME_PROGRAMA As String = "EstacionamentoNet_SOnline_Agente"
    Private Const PEDIDO_PARADA As String = "parar"

    Public Traducao As New Galnelia.Traducao.Traducao()

    Public somente_parar As Boolean
    Public silenciar As Boolean
    Public exibir_janela As Boolean

    Public Sub Main()
        Dim caminhoApp As String = My.Application.Info.DirectoryPath & "\"
        Traducao.LerArquivoIdioma()

        For Each arg As String In My.Application.CommandLineArgs
            If arg.ToLower.StartsWith("-parar") Then somente_parar = True
            If arg.ToLower.StartsWith("-silenciar") Then silenciar = True
            If arg = "1" Then exibir_janela = True
        Next

        If somente_parar Then
            If Not Parar(caminhoApp) Then Mensagem("Não foi possível parar o serviço online")
            Exit Sub
        End If

        Executar(caminhoApp)
    End Sub

    Private Sub Mensagem(ByVal Texto As String)
        If Not silenciar Then MsgBox(Traducao.TraduzPalavra(Texto), MsgBoxStyle.Exclamation)
    End Sub

    ''' <summary>Sessão como a do programa principal, com o usuário 1 (sistema); Nothing sem conexao_db.ini.</summary>
    Public Function IniciaSessao(ByVal CaminhoApp As String) As Sessao
        If Not File.Exists(Caminho(CaminhoApp & "conexao_db.ini")) Then Return Nothing
        Dim sessao As New Sessao With {.TipoSistema = TiposSistema.Estacionamento, .CaminhoApp = CaminhoApp, .NomeSistema = "Serviço Online"}
        sessao.LerArquivoIdioma()
        Dim dadosBanco As New ConexaoBancoDeDados(sessao)
        Dim dados As ConexaoBancoDeDados.stuCONFIG_BANCO = dadosBanco.CarregaArquivo(CaminhoApp & "conexao_db.ini")
        sessao.TipoBancoDeDados = dados.TipoBancoDados
        sessao.ConexaoBancoDeDados = dadosBanco.RetornaStringConexao(dados, False)
        sessao.TestaRegistroSistema()
        sessao.IniciaEspeciais()
        Dim usuario As New Usuarios.stuUSUARIOS
        If New Usuarios(sessao).LocalizarUsuario(1, usuario) Then sessao.DadosUsuario = usuario
        Return sessao
    End Function

    ''' <summary>
    ''' Liga o serviço online e o mantém até ser parado (Parar, ou a janela fechada); False quando
    ''' já estava rodando ou não pôde iniciar.
    ''' </summary>
    Public Function Executar(ByVal CaminhoApp As String) As Boolean
        Dim trava As String = ArquivoTrava(CaminhoApp)
        If PidRodando(trava) <> 0 Then
            Mensagem("O serviço online já está em execução")
            Return False
        End If

        Dim sessao As Sessao = IniciaSessao(CaminhoApp)
        If sessao Is Nothing Then
            Mensagem("A conexão com o banco de dados ainda não foi configurada")
            Return False
        End If

        ' Relógio voltado para trás (RFT): como no Gerenciador de Tarefas, o serviço não inicia.
        If sessao.RFT Then Mensagem(sessao.RM) : Return False
        File.WriteAllText(trava, Process.GetCurrentProcess.Id.ToString)
        Dim servico As New ComunicacaoOnline(sessao)
        AddHandler servico.GerouException, Sub(ex) GravaErro(sessao, ex)
        Try
            If Not servico.Iniciar() Then
                Mensagem("Não foi possível iniciar o serviço online")
                Return False
            End If

            If exibir_janela Then
                Application.Run(New frmPRINCIPAL(sessao, trava))
            Else
                While EstaRodando(trava)
                    Thread.Sleep(500)
                End While
            End If
            Return True
        Finally
            servico.Finalizar()
            File.Delete(trava)
        End Try
    End Function

    ''' <summary>Pede a parada ao serviço em execução e espera até 60 s que termine.</summary>
    Public Function Parar(ByVal CaminhoApp As String) As Boolean
        Dim trava As String = ArquivoTrava(CaminhoApp)
        If PidRodando(trava) = 0 Then
            File.Delete(trava)
            Return True
        End If

        File.WriteAllText(trava, PEDIDO_PARADA)
        For i As Integer = 1 To 600
            If Not File.Exists(trava) Then Return True
            Thread.Sleep(100)
        Next
        Return False
    End Function

    ''' <summary>True enquanto a trava guarda o pid deste processo (nenhuma parada pedida).</summary>
    Public Function EstaRodando(ByVal Trava As String) As Boolean
        Try
            Return File.ReadAllText(Trava).Trim = Process.GetCurrentProcess.Id.ToString
        Catch ex As FileNotFoundException
            Return False
        Catch ex As IOException
            Return True
        End Try
    End Function

    ''' <summary>Pid do serviço em execução, ou 0.</summary>
    Private Function PidRodando(ByVal Trava As String) As Integer
        Dim pid As Integer
        If Not File.Exists(Trava) OrElse Not Integer.TryParse(File.ReadAllText(Trava).Trim, pid) Then Return 0
        Try
            If Process.GetProcessById(pid).HasExited Then Return 0
        Catch ex As ArgumentException
            Return 0
        End Try
        Return pid
    End Function

    Private Function ArquivoTrava(ByVal CaminhoApp As String) As String
        Return Caminho(CaminhoApp & NOME_PROGRAMA & ".lock")
    End Function

    Private Function Caminho(ByVal Arquivo As String) As String
        Return Arquivo.Replace("\"c, Path.DirectorySeparatorChar)
    End Function

End Module
