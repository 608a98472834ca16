' Provides a search text box with a placeholder prompt and a Pesquisou event. The italic font
' style marks the placeholder: the constructor and LostFocus put it in when the box is empty, and
' GotFocus removes it only while the style is not Normal, so text the user typed is not cleared on
' focus. Clicking the magnifier button or pressing Enter raises Pesquisou, which carries no
' arguments.
Imports System.ComponentModel
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Controls.Primitives
Imports System.Windows.Input

Partial Public Class SearchBox
    Implements INotifyPropertyChanged

    Public Event PropertyChanged As PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged

    Public Event Pesquisou()

#Region "DependencyProperty"
    Public Shared ReadOnly TextValueProperty As DependencyProperty =
        DependencyProperty.Register("TextValue",
                                    GetType(String),
                                    GetType(SearchBox),
                                    New UIPropertyMetadata())

    ''' <summary>
    ''' PropertyChanged is raised only through this wrapper; direct SetValue calls, such as those
    ''' made by bindings, change the value silently.
    ''' </summary>
    Public Property TextValue() As String
        Get
            Return CStr(GetValue(TextValueProperty))
        End Get
        Set(value As String)
            SetValue(TextValueProperty, value)
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs("TextValue"))
        End Set
    End Property
#End Region

    Public Sub New()
        InitializeComponent()

        InserirTextoPadrao()
    End Sub

    Private Sub txtPesquisa_LostFocus(sender As Object, e As RoutedEventArgs)
        If txtPesquisa.Text.Length = 0 Then
            ' Puts back the placeholder returned by _sessao.TraduzPalavra when focus leaves an
            ' empty box.
            txtPesquisa.Text = _sessao.TraduzPalavra("Pesquisa rápida", False, False)
            txtPesquisa.FontStyle = FontStyles.Italic
        End If
    End Sub

    Private Sub txtPesquisa_GotFocus(sender As Object, e As RoutedEventArgs)
        If txtPesquisa.Text.Length > 0 And txtPesquisa.FontStyle <> FontStyles.Normal Then
            txtPesquisa.Text = String.Empty
            txtPesquisa.FontStyle = FontStyles.Normal
        End If
    End Sub


    Private Sub InserirTextoPadrao()
        If _sessao IsNot Nothing Then
            ' When _sessao is Nothing, the literal prompt is used instead of the TraduzPalavra
            ' result.
            txtPesquisa.Text = _sessao.TraduzPalavra("Pesquisa rápida", False, False)
        Else
            txtPesquisa.Text = "Pesquisa rápida"
        End If

        txtPesquisa.FontStyle = FontStyles.Italic
    End Sub


    Private Sub btnLUPA_Click(sender As Object, e As RoutedEventArgs)
        RaiseEvent Pesquisou()
    End Sub

    Private Sub txtPesquisa_PreviewKeyDown(sender As Object, e As KeyEventArgs) Handles txtPesquisa.PreviewKeyDown
        If e.Key = Key.Enter Then
            ' Marking Enter handled stops the text box from processing the key any further before
            ' the search event is raised.
            e.Handled = True
            RaiseEvent Pesquisou()
        End If
    End Sub

End Class
