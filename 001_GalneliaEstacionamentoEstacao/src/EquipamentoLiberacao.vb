''' <summary>
''' Plain data holder describing a release device by description, id and type.
''' </summary>
Public Class EquipamentoLiberacao
    Public Property Descricao As String
    Public Property Id As Integer
    Public Property Tipo As Integer
End Class
