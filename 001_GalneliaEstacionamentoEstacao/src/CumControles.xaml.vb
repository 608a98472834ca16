' Implements a numeric up-down input: a text box whose text is kept as an integer string within
' MinValue and MaxValue, plus up and down buttons that step the value by one. Typed text goes
' through NUDTextBox_TextChanged, which copies it into TextValue, normalizes and clamps it, and
' writes any correction back to the box. The Up and Down arrow keys and the mouse wheel all lead
' into the two click handlers, which read and write TextValue. The key-down and key-up handlers
' work as a pair: one forces a button's pressed look on and the other clears it.
Imports System.ComponentModel
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Controls.Primitives
Imports System.Windows.Input

Partial Public Class NumericUpDownControl
    Implements INotifyPropertyChanged

#Region "DependencyProperty"
    ''' <summary>
    ''' No default is given in the metadata, so TextValue starts as Nothing and the integer
    ''' properties start at 0; while MinValue and MaxValue are both 0, every entry clamps to "0".
    ''' </summary>
    Public Shared ReadOnly TextValueProperty As DependencyProperty =
     DependencyProperty.Register("TextValue",
                                 GetType(String),
                                 GetType(NumericUpDownControl),
                                 New UIPropertyMetadata())



    Public Shared ReadOnly MinValueProperty As DependencyProperty =
       DependencyProperty.Register("MinValue",
                                   GetType(Int32),
                                   GetType(NumericUpDownControl),
                                   New UIPropertyMetadata())

    Public Shared ReadOnly MaxValueProperty As DependencyProperty =
       DependencyProperty.Register("MaxValue",
                                   GetType(Int32),
                                   GetType(NumericUpDownControl),
                                   New UIPropertyMetadata())


    Public Shared ReadOnly MaxLengthProperty As DependencyProperty =
       DependencyProperty.Register("MaxLength",
                                   GetType(Int32),
                                   GetType(NumericUpDownControl),
                                   New UIPropertyMetadata())


    Public Event PropertyChanged As PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged

    ''' <summary>
    ''' PropertyChanged is raised only when this wrapper is used; direct SetValue calls, as bindings
    ''' make, change the value without raising it.
    ''' </summary>
    Public Property TextValue As String
        Get
            Return CStr(GetValue(TextValueProperty))
        End Get
        Set(value As String)
            SetValue(TextValueProperty, value)
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs("TextValue"))
        End Set
    End Property

    Public Property MinValue() As Int32
        Get
            Return CInt(GetValue(MinValueProperty))
        End Get
        Set(value As Int32)
            SetValue(MinValueProperty, value)
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs("MinValue"))
        End Set
    End Property

    Public Property MaxValue() As Int32
        Get
            Return CInt(GetValue(MaxValueProperty))
        End Get
        Set(value As Int32)
            SetValue(MaxValueProperty, value)
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs("MaxValue"))
        End Set
    End Property

    Public Property MaxLength() As Int32
        Get
            Return CInt(GetValue(MaxLengthProperty))
        End Get
        Set(value As Int32)
            SetValue(MaxLengthProperty, value)
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs("MaxLength"))
        End Set
    End Property

#End Region

    Public Sub New()
        InitializeComponent()
    End Sub
    Private Sub NUDButtonUP_Click(sender As Object, e As RoutedEventArgs)
        'UP
        Dim vlr As Integer
        ' VB compares a Nothing TextValue as equal to "", and a failed TryParse leaves vlr at 0,
        ' so empty or non-numeric text steps from 0. Example: "5" with MaxValue 10 becomes "6"; at
        ' "10" nothing changes.
        If TextValue <> "" Then Integer.TryParse(TextValue, vlr) Else vlr = 0
        If vlr < MaxValue Then
            TextValue = Convert.ToString(vlr + 1)
        End If

    End Sub
    Private Sub NUDButtonDown_Click(sender As Object, e As RoutedEventArgs)
        'Down
        Dim vlr As Integer
        If TextValue <> "" Then Integer.TryParse(TextValue, vlr) Else vlr = 0
        ' Stops at MinValue, so a value already at or below the minimum is left as it is.
        If vlr > MinValue Then
            TextValue = Convert.ToString(vlr - 1)
        End If
    End Sub

    Private Sub NUDTextBox_PreviewKeyDown(sender As Object, e As KeyEventArgs)
        If e.Key = Key.Up Then
            ' Raising the Click routed event follows the same path as a mouse click; the
            ' non-public IsPressed setter is then invoked by reflection so the button looks
            ' pressed while the key is held.
            NUDButtonUP.RaiseEvent(New RoutedEventArgs(ButtonBase.ClickEvent))
            GetType(Button).GetMethod("set_IsPressed",
                                     System.Reflection.BindingFlags.Instance Or System.Reflection.BindingFlags.NonPublic).Invoke(NUDButtonUP, New Object() {True})
        End If
        If e.Key = Key.Down Then
            NUDButtonDown.RaiseEvent(New RoutedEventArgs(ButtonBase.ClickEvent))
            GetType(Button).GetMethod("set_IsPressed",
                                     System.Reflection.BindingFlags.Instance Or System.Reflection.BindingFlags.NonPublic).Invoke(NUDButtonDown, New Object() {True})
        End If
    End Sub

    Private Sub NUDTextBox_PreviewKeyUp(sender As Object, e As KeyEventArgs)
        If e.Key = Key.Up Then
            ' Clears the pressed look set on key down; without it the button would stay drawn as
            ' pressed after the key is released.
            GetType(Button).GetMethod("set_IsPressed",
                                     System.Reflection.BindingFlags.Instance Or System.Reflection.BindingFlags.NonPublic).Invoke(NUDButtonUP, New Object() {False})
        End If
        If e.Key = Key.Down Then
            GetType(Button).GetMethod("set_IsPressed",
                                     System.Reflection.BindingFlags.Instance Or System.Reflection.BindingFlags.NonPublic).Invoke(NUDButtonDown, New Object() {False})
        End If
    End Sub


    Private Sub NUDTextBox_TextChanged(sender As Object, e As TextChangedEventArgs)
        Dim vlr As Int32 = 0

        TextValue = NUDTextBox.Text
        Dim digitado As String = TextValue

        ' Empty text and a lone "-" are let through so a number can still be typed; anything else
        ' that fails to parse becomes "0", the value TryParse leaves in vlr. Example: "12a"
        ' becomes "0".
        If Not Integer.TryParse(TextValue, vlr) AndAlso TextValue <> "" AndAlso TextValue <> "-" Then
            TextValue = vlr.ToString
        End If

        ' Clamping also sees vlr 0 for empty or "-" text, so when 0 is outside the range those are
        ' replaced too: with MinValue 1, clearing the box yields "1". Example: "150" with MaxValue
        ' 99 becomes "99".
        If vlr > MaxValue Then
            TextValue = MaxValue.ToString
        End If
        If vlr < MinValue Then
            TextValue = MinValue.ToString
        End If

        ' Writing back raises TextChanged again, but the corrected text then passes unchanged, so
        ' the cycle ends after one round; the caret is placed after the last character so typing
        ' continues at the end.
        If TextValue <> digitado Then
            NUDTextBox.Text = TextValue
            NUDTextBox.SelectionStart = TextValue.Length
        End If
    End Sub

    Private Sub NUDTextBox_PreviewMouseWheel(sender As Object, e As MouseWheelEventArgs) Handles NUDTextBox.PreviewMouseWheel
        ' A positive delta steps up and a negative one steps down; a zero delta does nothing.
        ' Marking the event handled keeps the wheel from also scrolling an enclosing container.
        If e.Delta > 0 Then
            NUDButtonUP_Click(Nothing, Nothing)
        End If
        If e.Delta < 0 Then
            NUDButtonDown_Click(Nothing, Nothing)
        End If
        e.Handled = True
    End Sub
End Class
