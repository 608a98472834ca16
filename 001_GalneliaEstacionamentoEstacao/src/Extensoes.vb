Imports System.Runtime.CompilerServices

''' <summary>Callback with no arguments, for Dispatcher.Invoke (LiberacoesManuaisWindow).</summary>
Public Delegate Sub VoidCallback()

''' <summary>
''' Helpers of the station windows: marking the items of a selectable list and centring a panel
''' over its window.
''' </summary>
Public Module Extensoes

    <Extension()>
    Public Function Marcados(Of T)(ByVal lista As List(Of ItemSelecionavel(Of T))) As List(Of ItemSelecionavel(Of T))
        Return lista.Where(Function(i) i.Selecionado).ToList
    End Function

    <Extension()>
    Public Sub SelecionarTodos(Of T)(ByVal lista As List(Of ItemSelecionavel(Of T)))
        lista.ForEach(Sub(i) i.Selecionado = True)
    End Sub

    <Extension()>
    Public Sub DesselecionarTodos(Of T)(ByVal lista As List(Of ItemSelecionavel(Of T)))
        lista.ForEach(Sub(i) i.Selecionado = False)
    End Sub

    ''' <summary>Centres an element aligned to the top left of the window by its margin.</summary>
    <Extension()>
    Public Sub Centraliza(ByVal elemento As FrameworkElement, ByVal janela As Window)
        elemento.Margin = New Thickness(Math.Max(0, (janela.Width - elemento.Width) / 2), Math.Max(0, (janela.Height - elemento.Height) / 2), 0, 0)
    End Sub

End Module
