Public Class secBOTAO
    Inherits Button

    ''' <summary>
    ''' The forms' buttons are 20 pixels high. Mono keeps a margin inside the button's border that
    ''' leaves less than one line of the 8.25 pt font there, and then draws no caption at all; two
    ''' pixels less margin above and below let it show. On Windows the caption stays centred.
    ''' </summary>
    Public Sub New()
        Padding = New Padding(0, -2, 0, -2)
    End Sub

End Class
