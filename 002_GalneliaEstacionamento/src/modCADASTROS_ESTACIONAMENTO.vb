Imports Galnelia.DBA

''' <summary>
''' Selects com parâmetros usados pelos cadastros de empresas, horários e níveis: os valores vão como @p0, @p1... na ordem
''' em que são passados.
''' </summary>
Friend Module modCADASTROS_ESTACIONAMENTO

    Friend Function SelecionaComParametros(ByVal db As IDBConnection, ByVal sql As String, ByVal ParamArray valores() As Object) As DataTable
        db.PreparaSelectComando(sql)
        For i As Integer = 0 To valores.Length - 1
            db.Insere_Parametro("@p" & i.ToString, valores(i))
        Next
        Return db.RetornaSelectComando()
    End Function

    Friend Function ExisteComParametros(ByVal db As IDBConnection, ByVal sql As String, ByVal ParamArray valores() As Object) As Boolean
        Using dt As DataTable = SelecionaComParametros(db, sql, valores)
            Return dt.Rows.Count > 0
        End Using
    End Function

    ''' <summary>Primeira coluna da primeira linha como inteiro; 0 sem linhas ou com NULL.</summary>
    Friend Function RetornaInteiroComParametros(ByVal db As IDBConnection, ByVal sql As String, ByVal ParamArray valores() As Object) As Integer
        Using dt As DataTable = SelecionaComParametros(db, sql, valores)
            If dt.Rows.Count = 0 OrElse IsDBNull(dt.Rows(0)(0)) Then Return 0
            Return CInt(dt.Rows(0)(0))
        End Using
    End Function

    ''' <summary>Ids da coluna 0 como lista SQL "(1, 2, 3)"; texto vazio quando não há linhas.</summary>
    Friend Function RetornaListaIdsComParametros(ByVal db As IDBConnection, ByVal sql As String, ByVal ParamArray valores() As Object) As String
        Using dt As DataTable = SelecionaComParametros(db, sql, valores)
            If dt.Rows.Count = 0 Then Return ""
            Return "(" & String.Join(", ", dt.Rows.Cast(Of DataRow).Select(Function(r) CInt(r(0)).ToString)) & ")"
        End Using
    End Function

    Friend Function TextoOuNulo(ByVal valor As String) As Object
        If String.IsNullOrEmpty(valor) Then Return DBNull.Value
        Return valor
    End Function

    Friend Function TextoDe(ByVal valor As Object) As String
        If valor Is Nothing OrElse IsDBNull(valor) Then Return ""
        Return valor.ToString
    End Function

End Module
