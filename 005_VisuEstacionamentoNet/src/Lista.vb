''' <summary>
''' Holds an integer ID, a description and a selected flag as plain read/write properties with no
''' validation, so any value, including Nothing for the description, is stored and returned
''' unchanged.
''' </summary>
Class Lista
    Private xID As Integer
    Private xDESCRICAO As String
    Private xSELECIONADO As Boolean

    Public Property ID As Integer
        Get
            Return xID
        End Get
        Set(ByVal value As Integer)
            xID = value
        End Set
    End Property
    Public Property Descricao As String
        Get
            Return xDESCRICAO
        End Get
        Set(ByVal value As String)
            xDESCRICAO = value
        End Set
    End Property
    Public Property Selecionado As Boolean
        Get
            Return xSELECIONADO
        End Get
        Set(ByVal value As Boolean)
            xSELECIONADO = value
        End Set
    End Property
End Class
