''' <summary>
''' A Panel subclass that adds no members or behaviour of its own.
''' </summary>
Public Class secPANEL
    Inherits Panel

End Class
