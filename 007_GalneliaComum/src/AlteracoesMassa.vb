Imports Galnelia.DBA
Imports System.Globalization

''' <summary>
''' Alterações em massa: reajusta de uma vez o valor dos serviços das pessoas
''' (pessoas_servicos.valor) escolhidas pelos filtros — pessoa, classificações, serviços e tipo
''' de serviço; filtro vazio = todos. Modo Percentual soma Valor% ao valor atual; modo Valor
''' põe Valor no lugar.
''' </summary>
Public Class AlteracoesMassa

    ''' <summary>
    ''' Event code that GeraLog receives once at the end of every ReajustarValoresServicos call.
    ''' </summary>
    Private Const LOG_REAJUSTE As Integer = 439

    ''' <summary>
    ''' Session passed in by the caller. Every call uses it both to open the database and to write
    ''' the log.
    ''' </summary>
    Private minhaSESSAO As Sessao

    Public Sub New(ByVal DLLSessao As Sessao)
        minhaSESSAO = DLLSessao
    End Sub

    Public Enum TAcoes
        ReajusteValoresServicos = 0
    End Enum

    ''' <summary>
    ''' Percentual computes new = current × (1 + Valor/100), rounded to 2 places. Valor writes Valor
    ''' itself as the new amount.
    ''' </summary>
    Public Enum TModos
        Percentual = 0
        Valor = 1
    End Enum

    ''' <summary>
    ''' A PessoaId or TipoServicoId of 0 or less adds no restriction, and neither does a Nothing or
    ''' empty list. The filters that are set are combined with AND.
    ''' </summary>
    Public Class Filtros
        Public Property PessoaId As Integer
        Public Property ListaClassificacaoId As New List(Of Integer)
        Public Property ListaServicoId As New List(Of Integer)
        Public Property TipoServicoId As Integer
        Public Property Modo As TModos
        ''' <summary>Número com vírgula ou ponto decimal (ex.: "10,5").</summary>
        Public Property Valor As String
    End Class

    ''' <summary>Reajusta e devolve quantos serviços de pessoas mudaram.</summary>
    Public Function ReajustarValoresServicos(ByVal Filtro As Filtros) As Integer
        ' A Nothing Valor counts as 0. The comma becomes a point and the text is parsed
        ' invariantly, so "10,5" gives 10.5. A leading "-" lowers the values. Text that doesn't
        ' parse throws before the database is touched.
        Dim valor As Decimal = Decimal.Parse(If(Filtro.Valor, "0").Trim.Replace(",", "."), NumberStyles.Number, CultureInfo.InvariantCulture)
        Dim DB As IDBConnection = Cria_Database(minhaSESSAO)

        Dim sql As New Text.StringBuilder
        sql.Append("select ps.pessoa_id, ps.servico_id, ps.valor from pessoas_servicos ps ")
        sql.Append("inner join pessoas p on p.id = ps.pessoa_id ")
        ' "where 1 = 1" lets every optional filter below begin with " and".
        sql.Append("inner join servicos s on s.id = ps.servico_id where 1 = 1")
        Dim parametros As New List(Of Object)
        If Filtro.PessoaId > 0 Then
            ' Each placeholder is numbered by the parameter count at that moment, so the Append
            ' and Add order must stay paired. With only TipoServicoId set, it becomes @p0.
            sql.Append(" and ps.pessoa_id = @p" & parametros.Count.ToString)
            parametros.Add(Filtro.PessoaId)
        End If
        If Filtro.TipoServicoId > 0 Then
            sql.Append(" and s.tipo_servico_id = @p" & parametros.Count.ToString)
            parametros.Add(Filtro.TipoServicoId)
        End If
        If Filtro.ListaClassificacaoId IsNot Nothing AndAlso Filtro.ListaClassificacaoId.Count > 0 Then
            ' The id lists go into the SQL text through ListaSQL, not into the parameter list.
            sql.Append(" and p.classificacao_id in " & ListaSQL(Filtro.ListaClassificacaoId))
        End If
        If Filtro.ListaServicoId IsNot Nothing AndAlso Filtro.ListaServicoId.Count > 0 Then
            sql.Append(" and ps.servico_id in " & ListaSQL(Filtro.ListaServicoId))
        End If

        Dim alterados As Integer = 0
        ' All matching rows are read first and then updated one by one. The count returned is the
        ' sum of what each Atualiza gives back.
        Using dt As DataTable = PesSeleciona(DB, sql.ToString, parametros.ToArray)
            For Each linha As DataRow In dt.Rows
                Dim atual As Decimal = If(IsDBNull(linha("valor")), 0D, CDec(linha("valor")))
                ' With current 150 and "10,5": 150 × 1.105 = 165.75. Math.Round defaults to
                ' rounding halves to even, so 12.625 becomes 12.62. A DBNull value counts as 0, so
                ' Percentual leaves it at 0.
                Dim novo As Decimal = If(Filtro.Modo = TModos.Percentual, Math.Round(atual * (1D + valor / 100D), 2), valor)

                DB.Inicia_Update("pessoas_servicos")
                DB.Insere_Campo("valor", novo, TiposCampos.Monetario)
                ' Each update targets the pessoa_id/servico_id pair read from the row.
                DB.Insere_Where("pessoa_id", CInt(linha("pessoa_id")), TiposCampos.Inteiro)
                DB.Insere_Where("servico_id", CInt(linha("servico_id")), TiposCampos.Inteiro)
                alterados += DB.Atualiza()
            Next
        End Using

        ' A log is written even when nothing changed. Example text: "3 - Percentual 10.5".
        GeraLog(minhaSESSAO, LOG_REAJUSTE, alterados.ToString & " - " & Filtro.Modo.ToString & " " & valor.ToString(CultureInfo.InvariantCulture))
        Return alterados
    End Function

End Class
