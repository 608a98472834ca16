Imports System.Data.Common
Imports Npgsql

''' <summary>
''' PostgreSQL pelo Npgsql. Procedimentos são chamados com CALL e argumentos nomeados:
''' Inicia_StoredProcedure("spo_x") + Insere_Parametro("@Vid", ...) executa
''' CALL spo_x(vid => @Vid, ...), portanto o procedimento declara os parâmetros com esses nomes
''' (sem o @; sem aspas, o PostgreSQL os passa a minúsculas).
''' </summary>
Public Class clsPOSTGRESQL
    Inherits clsBANCO

    Public Sub New(ByVal stringConexao As String)
        MyBase.New(stringConexao)
    End Sub

    Protected Overrides Function Fabrica() As DbProviderFactory
        Return NpgsqlFactory.Instance
    End Function

    Protected Overrides Sub PreparaProcedimento(ByVal cmd As DbCommand, ByVal nome As String, ByVal nomesParametros As List(Of String))
        Dim argumentos = nomesParametros.Select(Function(n) n & " => " & MarcadorParametro(n))
        cmd.CommandType = CommandType.Text
        cmd.CommandText = "CALL " & nome & "(" & String.Join(", ", argumentos) & ")"
    End Sub

    ''' <summary>Texto vai sem tipo (unknown): o PostgreSQL o lê no tipo da coluna com que é comparado ou gravado.</summary>
    Protected Overrides Sub ParametroTexto(ByVal par As DbParameter)
        CType(par, NpgsqlParameter).NpgsqlDbType = NpgsqlTypes.NpgsqlDbType.Unknown
    End Sub

    ''' <summary>timestamp sem fuso (DbType.DateTime seria timestamptz no Npgsql 6).</summary>
    Protected Overrides Function TipoDataHora() As DbType
        Return DbType.DateTime2
    End Function

    Public Overrides Function BooleanSQL(ByVal valor As Boolean) As String
        Return If(valor, "true", "false")
    End Function

    Public Overrides Sub LimparPoolDeConexoes()
        NpgsqlConnection.ClearAllPools()
    End Sub

End Class
