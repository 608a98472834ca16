' Stands in for the Interlaken biometric terminal driver (Interlaken). No terminal is attached here:
' it answers as present and idle: every request is accepted and nothing is kept.

Public Class Interlaken

    Public Shared Sub DesativarConversaoDeUri()
    End Sub

    Public Sub New(sessao As Sessao)
    End Sub

    Public Function SolicitarEnviarListaDigitais(codigoEquipamento As String, lista As DataTableListaDigitais) As stuRESPOSTA_OFFLINE
        Return New stuRESPOSTA_OFFLINE
    End Function

    Public Function SolicitarCadastroBiometria(codigoEquipamento As String, matricula As String, pessoaId As Integer) As stuRESPOSTA_OFFLINE
        Return New stuRESPOSTA_OFFLINE
    End Function

    Public Function SolicitarExcluirListaDigitais(codigoEquipamento As String, templatesCodigos() As String) As stuRESPOSTA_OFFLINE
        Return New stuRESPOSTA_OFFLINE
    End Function

End Class
