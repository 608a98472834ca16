' Stands in for the Digicon DG710 enrolment reader. No reader is attached here: every operation
' with it fails (False), as with a reader that does not answer.

Public Class DigiconDG710

    Public Sub New(ByVal sessao As Sessao)
    End Sub

    Public Function GravarBiometria(ByVal nIdentificador As String) As Boolean
        Return False
    End Function

    Public Function ReceberBiometria(ByVal nIdentificador As String) As Boolean
        Return False
    End Function

    Public Function ExcluirBiometria() As Boolean
        Return False
    End Function

End Class
