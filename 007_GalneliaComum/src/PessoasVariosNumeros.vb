Imports Galnelia.DBA

''' <summary>
''' Números adicionais de uma pessoa (tabela pessoas_varios_numeros): outros cartões que valem
''' como o n° identificador, cada um com nível e processos próprios. A tela de pessoas checa a
''' grade inteira (Checa_Dados), apaga os números da pessoa e inclui de novo os da grade.
''' </summary>
Public Class PessoasVariosNumeros

    Private minhaSESSAO As Sessao

    Public Sub New(ByVal DLLSessao As Sessao)
        minhaSESSAO = DLLSessao
    End Sub

    Public Enum ResultadoGravacaoNumero
        OK = 0
        NumeroInvalido = 1
        NumeroIdentificadorJaCadastrado = 2
        NumeroProvisorioJaCadastrado = 3
        NumeroAdicionalJaCadastrado = 4
        NumeroNecessidadeNaoEncontrada = 5
    End Enum

    ''' <summary>Resultado de Checa_Dados; as listas de números recusados terminam em ",".</summary>
    Public Class ResultadoChecaNumeros
        Public Resultado As ResultadoGravacaoNumero = ResultadoGravacaoNumero.OK
        Public NumeroIdentificadorRecusados As String = ""
        Public NumeroProvisorioRecusados As String = ""
        Public NumeroAdicionalRecusados As String = ""
    End Class

    Public Structure stuNUMEROS
        Public PessoaID As Integer
        Public Numero As String
        Public NivelID As Integer
        Public ProcessoLiberado As Integer
        Public ProcessoNegado As Integer
    End Structure

    ''' <summary>
    ''' Checa as linhas da grade (colunas pessoa_id e numero): número vazio, número que não é
    ''' inteiro, e números já usados por outra pessoa como n° identificador, n° provisório ou
    ''' número adicional. O primeiro problema na ordem acima é o resultado.
    ''' </summary>
    Public Function Checa_Dados(ByVal Numeros As DataTable) As ResultadoChecaNumeros
        Dim retorno As New ResultadoChecaNumeros
        If Numeros Is Nothing Then Return retorno
        Dim DB As IDBConnection = Cria_Database(minhaSESSAO)

        For Each linha As DataRow In Numeros.Rows
            If linha.RowState = DataRowState.Deleted Then Continue For
            Dim numero As String = PesTexto(linha("numero")).Trim
            Dim valor As Integer
            If numero.Length = 0 Then
                retorno.Resultado = ResultadoGravacaoNumero.NumeroNecessidadeNaoEncontrada
                Return retorno
            End If
            If Not Integer.TryParse(numero, valor) OrElse valor < 0 Then
                retorno.Resultado = ResultadoGravacaoNumero.NumeroInvalido
                Return retorno
            End If

            Dim pessoaID As Integer = 0
            If Numeros.Columns.Contains("pessoa_id") Then pessoaID = PesInteiroDe(linha("pessoa_id"))
            Dim texto As String = valor.ToString

            If PesExiste(DB, "select id from pessoas where n_identificador = @p0 and id <> @p1", texto, pessoaID) Then retorno.NumeroIdentificadorRecusados &= texto & ","
            If PesExiste(DB, "select id from pessoas where n_provisorio = @p0 and id <> @p1", texto, pessoaID) Then retorno.NumeroProvisorioRecusados &= texto & ","
            If PesExiste(DB, "select id from pessoas_varios_numeros where numero = @p0 and pessoa_id <> @p1", texto, pessoaID) Then retorno.NumeroAdicionalRecusados &= texto & ","
        Next

        If retorno.NumeroIdentificadorRecusados.Length > 0 Then
            retorno.Resultado = ResultadoGravacaoNumero.NumeroIdentificadorJaCadastrado
        ElseIf retorno.NumeroProvisorioRecusados.Length > 0 Then
            retorno.Resultado = ResultadoGravacaoNumero.NumeroProvisorioJaCadastrado
        ElseIf retorno.NumeroAdicionalRecusados.Length > 0 Then
            retorno.Resultado = ResultadoGravacaoNumero.NumeroAdicionalJaCadastrado
        End If
        Return retorno
    End Function

    Public Function IncluirNumero(ByVal Dados As stuNUMEROS) As ResultadoGravacaoNumero
        Dim valor As Integer
        If Not Integer.TryParse(If(Dados.Numero, "").Trim, valor) OrElse valor < 0 Then Return ResultadoGravacaoNumero.NumeroInvalido

        Dim DB As IDBConnection = Cria_Database(minhaSESSAO)
        DB.Inicia_Insert("pessoas_varios_numeros")
        DB.Insere_Campo("pessoa_id", Dados.PessoaID, TiposCampos.Inteiro)
        DB.Insere_Campo("numero", valor.ToString, TiposCampos.Texto)
        DB.Insere_Campo("nivel_id", If(Dados.NivelID > 0, CObj(Dados.NivelID), DBNull.Value), TiposCampos.Inteiro)
        DB.Insere_Campo("processo_id_liberado", If(Dados.ProcessoLiberado > 0, CObj(Dados.ProcessoLiberado), DBNull.Value), TiposCampos.Inteiro)
        DB.Insere_Campo("processo_id_negado", If(Dados.ProcessoNegado > 0, CObj(Dados.ProcessoNegado), DBNull.Value), TiposCampos.Inteiro)
        DB.Atualiza()
        Return ResultadoGravacaoNumero.OK
    End Function

    Public Sub ExcluirNumeroPessoa(ByVal PessoaID As Integer)
        Dim DB As IDBConnection = Cria_Database(minhaSESSAO)
        DB.Inicia_Delete("pessoas_varios_numeros")
        DB.Insere_Where("pessoa_id", PessoaID, TiposCampos.Inteiro)
        DB.Atualiza()
    End Sub

End Class
