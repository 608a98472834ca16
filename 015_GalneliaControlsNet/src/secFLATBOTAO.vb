''' <summary>
''' A Button subclass that adds no members or behaviour of its own.
''' </summary>
Public Class secFLATBOTAO
    Inherits Button

End Class
