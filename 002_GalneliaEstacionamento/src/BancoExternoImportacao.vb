''' <summary>
''' Holds the external source database's user, password, database name, server, database type and
''' photo folder used by an import.
''' </summary>
Public Class BancoExternoImportacao

    Public Property Usuario As String

    Public Property Senha As String

    Public Property NomeBanco As String

    Public Property Servidor As String

    Public Property Tipo As Comum.TiposBancoDeDados

    Public Property CaminhoFotos As String

End Class
