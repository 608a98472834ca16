Public Class secBOTAO
    Inherits Button

End Class
