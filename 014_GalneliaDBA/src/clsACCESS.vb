Imports System.Data.Common
Imports System.Globalization

''' <summary>Access (arquivo .mdb) pelo System.Data.OleDb, onde houver o provedor OLE DB.</summary>
Public Class clsACCESS
    Inherits clsBANCO

    Public Sub New(ByVal stringConexao As String)
        MyBase.New(stringConexao)
    End Sub

    ''' <summary>
    ''' GetFactory throws when the OleDb provider is not registered, so the error appears at the
    ''' first connection.
    ''' </summary>
    Protected Overrides Function Fabrica() As DbProviderFactory
        Return DbProviderFactories.GetFactory("System.Data.OleDb")
    End Function

    ''' <summary>
    ''' Access takes # as the date delimiter instead of quotes. The invariant culture keeps the
    ''' format the same on any machine locale.
    ''' </summary>
    Public Overrides Function DataSQL(ByVal data As Date) As String
        Return "#" & data.ToString("yyyy-MM-dd HH:mm:ss", CultureInfo.InvariantCulture) & "#"
    End Function

    ''' <summary>
    ''' Access takes the True/False keywords where the base class writes 1/0.
    ''' </summary>
    Public Overrides Function BooleanSQL(ByVal valor As Boolean) As String
        Return If(valor, "True", "False")
    End Function

End Class
