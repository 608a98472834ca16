Imports System.Data.Common

''' <summary>SQL Server Compact (arquivo .sdf) pelo System.Data.SqlServerCe, quando instalado.</summary>
Public Class clsSQLCE
    Inherits clsBANCO

    Public Sub New(ByVal stringConexao As String)
        MyBase.New(stringConexao)
    End Sub

    ''' <summary>somenteLeitura abre o arquivo só para leitura (banco externo da importação).</summary>
    Public Sub New(ByVal somenteLeitura As Boolean, ByVal stringConexao As String)
        MyBase.New(If(somenteLeitura, stringConexao.TrimEnd(";"c) & ";Mode=Read Only", stringConexao))
    End Sub

    Protected Overrides Function Fabrica() As DbProviderFactory
        Return DbProviderFactories.GetFactory("System.Data.SqlServerCe.4.0")
    End Function

End Class
