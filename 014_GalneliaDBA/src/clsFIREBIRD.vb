Imports System.Data.Common

''' <summary>Firebird pelo FirebirdSql.Data.FirebirdClient, quando instalado.</summary>
Public Class clsFIREBIRD
    Inherits clsBANCO

    Public Sub New(ByVal stringConexao As String)
        MyBase.New(stringConexao)
    End Sub

    ''' <summary>
    ''' Resolves the provider by its registered invariant name; DbProviderFactories.GetFactory
    ''' throws ArgumentException when that provider is not registered on the machine.
    ''' </summary>
    Protected Overrides Function Fabrica() As DbProviderFactory
        Return DbProviderFactories.GetFactory("FirebirdSql.Data.FirebirdClient")
    End Function

End Class
