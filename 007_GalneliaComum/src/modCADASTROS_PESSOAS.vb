Imports Galnelia.DBA

''' <summary>
''' Consultas com parâmetros e a validação comum aos cadastros de pessoas feitos só de uma
''' descrição (classificações, filtros, estados civis, tipos de fotos...). Os valores vão como
''' @p0, @p1... na ordem em que são passados.
''' </summary>
Friend Module modCADASTROS_PESSOAS

    ''' <summary>Resultado de ChecaDescricao, nos números que as telas de cadastro testam.</summary>
    Friend Enum ResultadoDescricao
        OK = 0
        DescricaoVazia = 1
        DescricaoJaExiste = 2
        CaracteresInvalidos = 3
        RegistroNaoEncontrado = 4
        UsuarioNaoEncontrado = 5
    End Enum

    Friend Function PesSeleciona(ByVal db As IDBConnection, ByVal sql As String, ByVal ParamArray valores() As Object) As DataTable
        db.PreparaSelectComando(sql)
        For i As Integer = 0 To valores.Length - 1
            db.Insere_Parametro("@p" & i.ToString, valores(i))
        Next
        Return db.RetornaSelectComando()
    End Function

    Friend Function PesExiste(ByVal db As IDBConnection, ByVal sql As String, ByVal ParamArray valores() As Object) As Boolean
        Using dt As DataTable = PesSeleciona(db, sql, valores)
            Return dt.Rows.Count > 0
        End Using
    End Function

    ''' <summary>Primeira coluna da primeira linha como inteiro; 0 sem linhas ou com NULL.</summary>
    Friend Function PesInteiro(ByVal db As IDBConnection, ByVal sql As String, ByVal ParamArray valores() As Object) As Integer
        Using dt As DataTable = PesSeleciona(db, sql, valores)
            If dt.Rows.Count = 0 OrElse IsDBNull(dt.Rows(0)(0)) Then Return 0
            Return CInt(dt.Rows(0)(0))
        End Using
    End Function

    Friend Function PesTexto(ByVal valor As Object) As String
        If valor Is Nothing OrElse IsDBNull(valor) Then Return ""
        Return valor.ToString
    End Function

    Friend Function PesInteiroDe(ByVal valor As Object) As Integer
        If valor Is Nothing OrElse IsDBNull(valor) Then Return 0
        Return CInt(valor)
    End Function

    ''' <summary>Id do registro com a descrição dada; 0 quando não há.</summary>
    Friend Function RetornaIDPorDescricao(ByVal sessao As Sessao, ByVal tabela As String, ByVal descricao As String) As Integer
        Return PesInteiro(Cria_Database(sessao), "select id from " & tabela & " where descricao = @p0 order by id", If(descricao, ""))
    End Function

    ''' <summary>Descrição do registro; texto vazio quando não há.</summary>
    Friend Function RetornaDescricaoPorID(ByVal sessao As Sessao, ByVal tabela As String, ByVal id As Integer) As String
        Using dt As DataTable = PesSeleciona(Cria_Database(sessao), "select descricao from " & tabela & " where id = @p0", id)
            If dt.Rows.Count = 0 Then Return ""
            Return PesTexto(dt.Rows(0)("descricao"))
        End Using
    End Function

    ''' <summary>
    ''' Descrição aparada e limitada a 50 caracteres; recusa vazia, com caracteres que quebram SQL,
    ''' repetida em outro registro da tabela (id diferente de idAtual) ou sem usuário na sessão.
    ''' </summary>
    Friend Function ChecaDescricao(ByVal sessao As Sessao, ByVal db As IDBConnection, ByRef descricao As String, ByVal tabela As String, ByVal idAtual As Integer) As ResultadoDescricao
        descricao = If(descricao, "").Trim
        If descricao.Length = 0 Then Return ResultadoDescricao.DescricaoVazia
        If db.AntiSQLIn(descricao) Then Return ResultadoDescricao.CaracteresInvalidos
        If sessao.DadosUsuario.ID = 0 Then Return ResultadoDescricao.UsuarioNaoEncontrado
        If descricao.Length > 50 Then descricao = descricao.Substring(0, 50)
        If PesExiste(db, "select id from " & tabela & " where descricao = @p0 and id <> @p1", descricao, idAtual) Then Return ResultadoDescricao.DescricaoJaExiste
        Return ResultadoDescricao.OK
    End Function

    ''' <summary>Ids de uma lista de inteiros como lista SQL "(1, 2, 3)".</summary>
    Friend Function ListaSQL(ByVal ids As IEnumerable(Of Integer)) As String
        Return "(" & String.Join(", ", ids.Select(Function(i) i.ToString)) & ")"
    End Function

End Module
