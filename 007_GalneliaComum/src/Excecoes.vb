''' <summary>
''' Falha informada pelo leitor biométrico Digicon DG710 (a mensagem é mostrada ao usuário).
''' </summary>
Public Class DG710Exception
    Inherits Exception

    Public Sub New(ByVal mensagem As String)
        MyBase.New(mensagem)
    End Sub
End Class
