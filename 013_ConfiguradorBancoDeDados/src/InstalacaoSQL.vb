''' <summary>
''' SQL Server Express as the installer leaves it: the instance SQLEXPRESS on this computer, with
''' Windows authentication.
''' </summary>
Public Class InstalacaoSQL

    Public Const InstanciaPadrao As String = "SQLEXPRESS"

    ''' <summary>
    ''' True when the default instance answers.
    ''' </summary>
    Public Function TestarConexaoPadrao() As Boolean
        Try
            Using conexao As New SqlClient.SqlConnection("Data Source=.\" & InstanciaPadrao & ";Integrated Security=True;Connect Timeout=5")
                conexao.Open()
            End Using
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

End Class
