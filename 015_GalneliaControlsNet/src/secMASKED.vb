Public Class secMASKED
    Inherits MaskedTextBox

    ' Mono's MaskedTextBox throws on a Nothing text; the .NET Framework one clears the box.
    Public Overrides Property Text As String
        Get
            Return MyBase.Text
        End Get
        Set(value As String)
            MyBase.Text = If(value, "")
        End Set
    End Property

End Class
