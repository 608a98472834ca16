Imports System.Threading

''' <summary>
''' Resultado da captura assíncrona de uma digital pelo serviço online (BeginCapturarUmaDigital /
''' EndCapturarUmaDigital do IWCFServicoOnline): leva o template capturado até o End.
''' </summary>
Public Class ResultadoCapturarDigitalAsync
    Implements IAsyncResult

    Private ReadOnly m_estado As Object
    Private ReadOnly m_concluido As New ManualResetEvent(True)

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

    ''' <summary>O objeto é criado já com a captura feita, pouco antes de ir ao callback.</summary>
    Public ReadOnly Property IsCompleted As Boolean Implements IAsyncResult.IsCompleted
        Get
            Return True
        End Get
    End Property

End Class
