''' <summary>
''' Wraps a value of any type with a selection flag for binding. Setting Selecionado always raises
''' PropertyChanged, even when the value is unchanged. Changing Item raises no notification.
''' </summary>
Public Class ItemSelecionavel(Of T)
    Implements ComponentModel.INotifyPropertyChanged

    Public Property Item As T

    Private _selecionado As Boolean
    Public Property Selecionado As Boolean
        Get
            Return _selecionado
        End Get
        Set(value As Boolean)
            _selecionado = value
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs("Selecionado"))
        End Set
    End Property

    Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
End Class
