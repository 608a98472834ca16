Imports System.ComponentModel

' Text box of the forms. AutoTab moves the focus to the next control once the user has filled
' the box up to MaxLength, so fixed-length fields can be typed in one go.
Public Class secTEXT
    Inherits TextBox

    <DefaultValue(False)>
    Public Property AutoTab As Boolean

    Protected Overrides Sub OnTextChanged(e As EventArgs)
        MyBase.OnTextChanged(e)

        ' Only the user's typing moves on: text set by code while the box has no focus does not.
        If AutoTab AndAlso Focused AndAlso Not Multiline AndAlso TextLength >= MaxLength Then
            Parent?.SelectNextControl(Me, True, True, True, True)
        End If
    End Sub

End Class
