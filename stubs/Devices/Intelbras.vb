' Stands in for the Intelbras camera driver: only the camera kinds that its settings screen
' offers (the camera is configured through the middleware or straight on its firmware).

Public Class Intelbras

    Public Enum TipoCamera As Integer
        Middleware = 0
        Firmware = 1
    End Enum

End Class
