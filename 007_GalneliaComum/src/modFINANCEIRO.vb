Imports Galnelia.DBA

''' <summary>
''' Apoio às classes do financeiro: selects com parâmetros e a leitura de colunas que podem vir
''' nulas.
''' </summary>
Friend Module modFINANCEIRO

    ''' <summary>
    ''' Select com parâmetros, dados aos pares nome / valor, ex.: FinConsulta(s, "... where id = @id", "@id", 5).
    ''' </summary>
    Friend Function FinConsulta(ByVal Sessao As Sessao, ByVal Sql As String, ByVal ParamArray Parametros() As Object) As DataTable
        Dim db As IDBConnection = Cria_Database(Sessao)
        db.PreparaSelectComando(Sql)
        For i As Integer = 0 To Parametros.Length - 2 Step 2
            db.Insere_Parametro(CStr(Parametros(i)), Parametros(i + 1))
        Next
        Return db.RetornaSelectComando()
    End Function

    Friend Function FinExiste(ByVal Sessao As Sessao, ByVal Sql As String, ByVal ParamArray Parametros() As Object) As Boolean
        Using dt As DataTable = FinConsulta(Sessao, Sql, Parametros)
            Return dt.Rows.Count > 0
        End Using
    End Function

    ''' <summary>Id do registro ligado; 0 grava NULL.</summary>
    Friend Function FinIdOuNulo(ByVal Id As Integer) As Object
        Return If(Id > 0, CObj(Id), DBNull.Value)
    End Function

    ''' <summary>Data; Nothing (01/01/0001) grava NULL.</summary>
    Friend Function FinDataOuNulo(ByVal Data As Date) As Object
        Return If(Data = Nothing, DBNull.Value, CObj(Data))
    End Function

    Friend Function FinInteiro(ByVal Valor As Object) As Integer
        Return If(Valor Is Nothing OrElse IsDBNull(Valor), 0, Convert.ToInt32(Valor))
    End Function

    Friend Function FinDouble(ByVal Valor As Object) As Double
        Return If(Valor Is Nothing OrElse IsDBNull(Valor), 0, Convert.ToDouble(Valor))
    End Function

    Friend Function FinTexto(ByVal Valor As Object) As String
        Return If(Valor Is Nothing OrElse IsDBNull(Valor), "", Valor.ToString)
    End Function

    Friend Function FinData(ByVal Valor As Object) As Date
        Return If(Valor Is Nothing OrElse IsDBNull(Valor), Nothing, Convert.ToDateTime(Valor))
    End Function

    Friend Function FinBooleano(ByVal Valor As Object) As Boolean
        Return Not (Valor Is Nothing OrElse IsDBNull(Valor)) AndAlso Convert.ToBoolean(Valor)
    End Function

    ''' <summary>Texto sem espaços nas pontas; Nothing vira "".</summary>
    Friend Function FinLimpa(ByVal Texto As String) As String
        Return If(Texto, "").Trim
    End Function

End Module
