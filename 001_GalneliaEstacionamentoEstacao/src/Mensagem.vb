''' <summary>
''' Plain data holder for a message's sender, recipient, date, subject and text, with no behavior of
''' its own.
''' </summary>
Public Class Mensagem

    Public Property RemetenteId As Integer
    Public Property RemetenteNome As String

    Public Property DestinatarioId As Integer
    Public Property DestinatarioNome As String

    Public Property Data As Date

    Public Property Assunto As String
    Public Property Texto As String

End Class
