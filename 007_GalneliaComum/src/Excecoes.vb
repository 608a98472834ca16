''' <summary>
''' Falha informada pelo leitor biométrico Digicon DG710 (a mensagem é mostrada ao usuário).
''' </summary>
Public Class DG710Exception
    Inherits Exception

    Public Sub New(ByVal mensagem As String)
        MyBase.New(mensagem)
    End Sub
End Class

Partial Public Class ImpressoraTermica

    ''' <summary>
    ''' Falha de impressão na impressora térmica (o pagamento por cartão é cancelado quando o
    ''' comprovante não sai).
    ''' </summary>
    Public Class ImpressaoException
        Inherits Exception

        Public Sub New(ByVal mensagem As String)
            MyBase.New(mensagem)
        End Sub
    End Class

End Class
