Imports System.Data.Common
Imports System.Globalization

''' <summary>Oracle pelo provedor da Oracle (Oracle.DataAccess.Client), quando instalado.</summary>
Public Class clsORACLE
    Inherits clsBANCO

    Public Sub New(ByVal stringConexao As String)
        MyBase.New(stringConexao)
    End Sub

    Protected Overrides Function Fabrica() As DbProviderFactory
        Return DbProviderFactories.GetFactory("Oracle.DataAccess.Client")
    End Function

    ''' <summary>
    ''' Oracle binds named parameters with a leading colon, so each placeholder takes that form:
    ''' nome "Vid" gives ":Vid".
    ''' </summary>
    Protected Overrides Function MarcadorParametro(ByVal nome As String) As String
        Return ":" & nome
    End Function

    ''' <summary>
    ''' HH writes 24-hour time to match the HH24 mask, and the invariant culture keeps the
    ''' separators fixed whatever culture the machine uses.
    ''' </summary>
    Public Overrides Function DataSQL(ByVal data As Date) As String
        Return "TO_DATE('" & data.ToString("yyyy-MM-dd HH:mm:ss", CultureInfo.InvariantCulture) & "', 'YYYY-MM-DD HH24:MI:SS')"
    End Function

End Class
