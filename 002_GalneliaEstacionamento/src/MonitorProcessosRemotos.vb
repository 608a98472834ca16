Imports System.ServiceModel
Imports System.Threading
Imports Galnelia.Comum

''' <summary>
''' Mantém uma tela (acompanhamento de acessos, visualizador de acessos) registrada no servidor
''' online para receber os pop-ups dos processos (ações AVISO_REGISTROS e RelogioVirtual). Sem
''' servidor, tenta de novo a cada 10 segundos até PararMonitoramento.
''' </summary>
Public Class MonitorProcessosRemotos

    Private Const INTERVALO_RECONEXAO_MS As Integer = 10000

    Private minhaSESSAO As Sessao
    Private m_thread As Thread
    Private WithEvents m_cliente As ComunicacaoOffline
    Private m_canal As IWCFServicoOnline

    Public Event MensagemPopup(ByVal mensagem As String)

    ''' <summary>True faz a monitoração terminar na próxima volta.</summary>
    Public Property PararMonitoramentoProcesso As Boolean

    Public Sub New(ByVal DLLSessao As Sessao)
        minhaSESSAO = DLLSessao
    End Sub

    ''' <summary>Começa a monitoração numa thread à parte (uma só por instância).</summary>
    Public Sub IniciarMonitoramentoProcessos(ByVal TipoAcao As Processos.TiposAcoes)
        PararMonitoramentoProcesso = False
        If m_thread IsNot Nothing AndAlso m_thread.IsAlive Then Exit Sub

        m_thread = New Thread(AddressOf Monitorar) With {.IsBackground = True, .Name = "MonitorProcessos" & TipoAcao.ToString}
        m_thread.Start()
    End Sub

    Public Sub PararMonitoramento()
        PararMonitoramentoProcesso = True
        Desconectar()
    End Sub

    Private Sub Monitorar()
        While Not PararMonitoramentoProcesso
            If Not Conectado() Then
                Try
                    Desconectar()
                    m_cliente = New ComunicacaoOffline(minhaSESSAO)
                    m_canal = m_cliente.AbrirCanalComunicacaoOnline()
                    m_canal.AdicionarClienteContexto()
                Catch ex As Exception
                    ' Servidor online fora do ar: tenta de novo na próxima volta.
                    Desconectar()
                End Try
            End If

            For espera As Integer = 0 To INTERVALO_RECONEXAO_MS Step 250
                If PararMonitoramentoProcesso Then Exit For
                Thread.Sleep(250)
            Next
        End While
        Desconectar()
    End Sub

    Private Function Conectado() As Boolean
        Dim canal = TryCast(m_canal, ICommunicationObject)
        Return canal IsNot Nothing AndAlso canal.State = CommunicationState.Opened
    End Function

    Private Sub Desconectar()
        If m_cliente IsNot Nothing Then
            Try
                m_cliente.FecharCanalComunicacaoOnline()
            Catch ex As Exception
            End Try
        End If
        m_canal = Nothing
        m_cliente = Nothing
    End Sub

    Private Sub m_cliente_ProcessoMensagemPopup(ByVal mensagem As String) Handles m_cliente.ProcessoMensagemPopup
        RaiseEvent MensagemPopup(mensagem)
    End Sub

End Class
