Imports System.Data.Common
Imports System.Data.SqlClient
Imports System.Globalization

''' <summary>SQL Server pelo System.Data.SqlClient do framework.</summary>
Public Class clsSQLSERVER
    Inherits clsBANCO

    Public Sub New(ByVal stringConexao As String)
        MyBase.New(stringConexao)
    End Sub

    Protected Overrides Function Fabrica() As DbProviderFactory
        Return SqlClientFactory.Instance
    End Function

    ''' <summary>
    ''' SQL Server reads the unseparated yyyyMMdd form the same way under any DATEFORMAT or language
    ''' setting; the invariant culture keeps ':' as the time separator.
    ''' </summary>
    Public Overrides Function DataSQL(ByVal data As Date) As String
        Return "'" & data.ToString("yyyyMMdd HH:mm:ss", CultureInfo.InvariantCulture) & "'"
    End Function

    ''' <summary>
    ''' Empties every SqlClient connection pool in the process, so connections opened afterwards are
    ''' new rather than reused.
    ''' </summary>
    Public Overrides Sub LimparPoolDeConexoes()
        SqlConnection.ClearAllPools()
    End Sub

End Class
