Imports System.Data.Common

''' <summary>Oracle pelo provedor da Microsoft (System.Data.OracleClient), quando instalado.</summary>
Public Class clsMS_ORACLE
    Inherits clsORACLE

    Public Sub New(ByVal stringConexao As String)
        MyBase.New(stringConexao)
    End Sub

    Protected Overrides Function Fabrica() As DbProviderFactory
        Return DbProviderFactories.GetFactory("System.Data.OracleClient")
    End Function

End Class
