Public Class secMASKED
    Inherits MaskedTextBox

End Class
