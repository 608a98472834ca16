Public Class secCOMBOBOX
    Inherits ComboBox

    ' The .NET Framework finds the item in a bound DataTable by converting the value to the column's
    ' type (an enum or a Byte matches an Int32 column); Mono compares without converting, and keeps an
    ' enum column's values as the enum's underlying type, so the value is converted here first.
    Public Shadows Property SelectedValue As Object
        Get
            Return MyBase.SelectedValue
        End Get
        Set(value As Object)
            Dim tabela As DataTable = If(TryCast(DataSource, DataTable), TryCast(DataSource, DataView)?.Table)
            If value IsNot Nothing AndAlso tabela IsNot Nothing AndAlso tabela.Columns.Contains(ValueMember) Then
                Dim tipo As Type = tabela.Columns(ValueMember).DataType
                If tipo.IsEnum Then tipo = [Enum].GetUnderlyingType(tipo)
                Try
                    value = Convert.ChangeType(value, tipo)
                Catch ex As Exception When TypeOf ex Is InvalidCastException OrElse TypeOf ex Is FormatException OrElse TypeOf ex Is OverflowException OrElse TypeOf ex Is ArgumentException
                    ' A value of another kind is looked for as it is, and finds no item.
                End Try
            End If
            MyBase.SelectedValue = value
        End Set
    End Property

End Class
