' Shows a set of payment fields whose bound values come from a nested ValoresPagamento object
' placed in the view's DataContext. Each setter in ValoresPagamento raises PropertyChanged, so
' changing a value after InformarValores refreshes what is shown. HabilitarDesabilitarCampos
' controls whether the tariff box can be edited. Two input handlers reject typed or pasted text
' that is not made only of numeric characters. NaoEhDinheiroConverter turns a TipoPagamento into a
' Boolean that is False for Dinheiro and True otherwise.
Imports System.ComponentModel
Imports System.Globalization
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Input
Imports Galnelia.Estacionamento.Tickets

Public Class PaymentFieldsView
    Implements INotifyPropertyChanged

    Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

    ''' <summary>
    ''' Defaults to 27, and the setter raises PropertyChanged so any binding to this spacing picks
    ''' up the new value.
    ''' </summary>
    Private m_espacamentoEntreLinhas As Integer = 27
    Public Property EspacamentoEntreLinhas As Integer
        Get
            Return m_espacamentoEntreLinhas
        End Get
        Set(ByVal value As Integer)
            m_espacamentoEntreLinhas = value
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs("EspacamentoEntreLinhas"))
        End Set
    End Property

    Public Event CboConvenioSelectionChanged As SelectionChangedEventHandler

    ''' <summary>
    ''' Replacing DataContext rebinds every bound field to the new object at once, and passing
    ''' Nothing leaves the fields with no source.
    ''' </summary>
    Public Sub InformarValores(valores As ValoresPagamento)
        DataContext = valores
    End Sub
    ''' <summary>
    ''' Only the tariff box is affected: True makes it read-only and False makes it editable again.
    ''' </summary>
    Public Sub HabilitarDesabilitarCampos(somenteLeitura As Boolean)
        txtTarifa.IsReadOnly = somenteLeitura
    End Sub

    ''' <summary>
    ''' Setting Handled to True discards the input, so "7" gets through while "7a" is blocked. Empty
    ''' text passes, because All is True for an empty sequence.
    ''' </summary>
    Private Sub ValidacaoSomenteNumeros(ByVal sender As Object, ByVal e As TextCompositionEventArgs)
        e.Handled = Not (e.Text.All(Function(a) IsNumeric(a)))
    End Sub
    Private Sub ValidacaoCtrlCSomenteNumeros(ByVal sender As Object, ByVal e As DataObjectPastingEventArgs)
        ' With no string data on the clipboard the text falls back to String.Empty. That passes
        ' the check below, so the paste is not cancelled.
        Dim clipboard = If(e.DataObject.GetData(GetType(String)), String.Empty).ToString()

        If (Not clipboard.All(Function(a) IsNumeric(a))) Then
            e.CancelCommand()
        End If
    End Sub

    ''' <summary>
    ''' Holds the shown amounts as strings, so any formatting or parsing of numbers is done by
    ''' whoever sets them.
    ''' </summary>
    Public Class ValoresPagamento
        Implements INotifyPropertyChanged

        Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

        Private _tabelaUtilizada As String
        Private _tarifa As String
        Private _imposto As String
        Private _total As String
        Private _convenio As String
        Private _desconto As String
        ''' <summary>
        ''' These three start as String.Empty rather than Nothing, so a binding reads an empty
        ''' string before anything is assigned.
        ''' </summary>
        Private _justificativa As String = String.Empty
        Private _valorDinheiro As String = String.Empty
        Private _Observacoes As String = String.Empty
        Private _tipoPagamento As TipoPagamento
        Private _ehTolerancia As Boolean
        Private _multa As String
        Private _cpfCnpjCliente As String

        Public Property TabelaUtilizada As String
            Get
                Return _tabelaUtilizada
            End Get
            Set(ByVal value As String)
                _tabelaUtilizada = value
                RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs("TabelaUtilizada"))
            End Set
        End Property

        Public Property Tarifa As String
            Get
                Return _tarifa
            End Get
            Set(ByVal value As String)
                _tarifa = value
                RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs("Tarifa"))
            End Set
        End Property

        Public Property Imposto As String
            Get
                Return _imposto
            End Get
            Set(ByVal value As String)
                _imposto = value
                RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs("Imposto"))
            End Set
        End Property

        Public Property Total As String
            Get
                Return _total
            End Get
            Set(ByVal value As String)
                _total = value
                RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs("Total"))
            End Set
        End Property

        Public Property Convenio As String
            Get
                Return _convenio
            End Get
            Set(ByVal value As String)
                _convenio = value
                RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs("Convenio"))
            End Set
        End Property

        Public Property Justificativa As String
            Get
                Return _justificativa
            End Get
            Set(ByVal value As String)
                _justificativa = value
                RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs("Justificativa"))
            End Set
        End Property

        Public Property Desconto As String
            Get
                Return _desconto
            End Get
            Set(ByVal value As String)
                _desconto = value
                RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs("Desconto"))
            End Set
        End Property
        Public Property Observacoes As String
            Get
                Return _Observacoes
            End Get
            Set(value As String)
                _Observacoes = value
                RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs("Observacoes"))
            End Set
        End Property
        Public Property ValorDinheiro As String
            Get
                Return _valorDinheiro
            End Get
            Set(ByVal value As String)
                _valorDinheiro = value
                RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs("ValorDinheiro"))
            End Set
        End Property

        Public Property ValorMulta As String
            Get
                Return _multa
            End Get
            Set(ByVal value As String)
                _multa = value
                RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs("ValorMulta"))
            End Set
        End Property

        Public Property TipoPagamento As TipoPagamento
            Get
                Return _tipoPagamento
            End Get
            Set(ByVal value As TipoPagamento)
                _tipoPagamento = value
                RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs("TipoPagamento"))
            End Set
        End Property
        ''' <summary>
        ''' Has no backing field and is computed from the current payment type on every read.
        ''' </summary>
        Public ReadOnly Property EhDinheiro As Boolean
            Get
                Return _tipoPagamento = TipoPagamento.Dinheiro
            End Get
        End Property

        ''' <summary>
        ''' Unlike the other setters, this one raises no PropertyChanged.
        ''' </summary>
        Public Property EhTolerancia As Boolean
            Get
                Return _ehTolerancia
            End Get
            Set(ByVal value As Boolean)
                _ehTolerancia = value
            End Set
        End Property
        Public Property CpfCnpjCliente As String
            Get
                Return _cpfCnpjCliente
            End Get
            Set(value As String)
                _cpfCnpjCliente = value
                RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs("CpfCnpjCliente"))
            End Set
        End Property

    End Class
End Class

''' <summary>
''' Maps a payment type to "not cash": Dinheiro gives False, any other type gives True, and Nothing
''' also gives True.
''' </summary>
Public Class NaoEhDinheiroConverter
    Implements System.Windows.Data.IValueConverter

    Public Function Convert(ByVal value As Object, ByVal targetType As Type, ByVal parameter As Object, ByVal culture As CultureInfo) As Object Implements System.Windows.Data.IValueConverter.Convert
        If value IsNot Nothing Then
            ' Unboxes the bound value, so a value that is not a TipoPagamento throws here instead
            ' of falling through to True.
            Dim tipo = CType(value, TipoPagamento)
            If tipo = TipoPagamento.Dinheiro Then Return False
        End If

        Return True
    End Function

    ''' <summary>
    ''' Always throws, so the converter can only serve bindings that never write back to their
    ''' source.
    ''' </summary>
    Public Function ConvertBack(ByVal value As Object, ByVal targetType As System.Type, ByVal parameter As Object, ByVal culture As System.Globalization.CultureInfo) As Object Implements System.Windows.Data.IValueConverter.ConvertBack
        Throw New Exception("The method or operation is not implemented.")
    End Function

End Class
