Imports System.Threading

''' <summary>
''' Resultado da captura assíncrona de uma digital pelo serviço online (BeginCapturarUmaDigital /
''' EndCapturarUmaDigital do IWCFServicoOnline): leva o template capturado até o End.
''' </summary>
Public Class ResultadoCapturarDigitalAsync
    Implements IAsyncResult

    Private ReadOnly m_estado As Object
    Private ReadOnly m_concluido As New ManualResetEvent(False)

    Public Property ResultadoCaptura As ScannersDigitais.TemplateScanner

    Public Sub New(ByVal estado As Object)
        m_estado = estado
    End Sub

    Public ReadOnly Property AsyncState As Object Implements IAsyncResult.AsyncState
        Get
            Return m_estado
        End Get
    End Property

    Public ReadOnly Property AsyncWaitHandle As WaitHandle Implements IAsyncResult.AsyncWaitHandle
        Get
            Return m_concluido
        End Get
    End Property

    Public ReadOnly Property CompletedSynchronously As Boolean Implements IAsyncResult.CompletedSynchronously
        Get
            Return False
        End Get
    End Property

    ''' <summary>A thread de captura conclui o objeto pouco antes de ir ao callback.</summary>
    Public ReadOnly Property IsCompleted As Boolean Implements IAsyncResult.IsCompleted
        Get
            Return m_concluido.WaitOne(0)
        End Get
    End Property

    Public Sub Concluir()
        m_concluido.Set()
    End Sub

End Class
