Public Class secCOMBOBOX
    Inherits ComboBox

End Class
