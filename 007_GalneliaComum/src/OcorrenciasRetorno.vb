Imports Galnelia.DBA

''' <summary>
''' Tabelas de ocorrências do arquivo de retorno de boletos (ocorrencias_retorno e os itens em
''' ocorrencias_retorno_itens): cada código de ocorrência do banco diz a situação em que o
''' boleto fica (confirmado, rejeitado, quitado...) e pode apontar um detalhamento.
''' </summary>
Public Class OcorrenciasRetorno

    ''' <summary>
    ''' Session given to the constructor; every connection, query and log call in this class goes
    ''' through it.
    ''' </summary>
    Private minhaSESSAO As Sessao

    Public Sub New(ByVal DLLSessao As Sessao)
        minhaSESSAO = DLLSessao
    End Sub

    ''' <summary>
    ''' Set by ChecaDados. inValido means an empty name, or text flagged by AntiSQLIn in the name or
    ''' any item. ExisteNomeCadastrado means another row already holds the name.
    ''' </summary>
    Public Enum ResultadoGravacaoOcorrencia
        Sucesso = 0
        ExisteNomeCadastrado = 1
        inValido = 2
    End Enum

    ''' <summary>
    ''' Outcome of Excluir. RegistroEmUso is decided from boletos_retornos_layouts before anything
    ''' is deleted.
    ''' </summary>
    Public Enum ResultadoExclusaoOcorrencia
        OK = 0
        NaoEncontrado = 1
        RegistroEmUso = 2
    End Enum

    ''' <summary>
    ''' Header plus its items. Incluir writes the database id into Id after the insert.
    ''' </summary>
    Public Class DadosRetorno
        Public Property Id As Integer
        Public Property Nome As String
        Public Property ListaRetornoItens As New List(Of DadosRetornoItem)
    End Class

    Public Class DadosRetornoItem
        ''' <summary>Id da tabela de ocorrências do item.</summary>
        Public Property Id As Integer
        Public Property Codigo As String
        Public Property Descricao As String
        Public Property TipoSituacao As Boletos.TipoStatus
        Public Property DescricaoSituacao As String
        ''' <summary>0: sem detalhamento.</summary>
        Public Property DetalhamentoId As Integer
    End Class

    ''' <summary>
    ''' Validates, inserts the header, then finds its Id by name, which ChecaDados has kept unique.
    ''' The items are written with that Id before the log entry, so a failure while writing items
    ''' leaves no log of the inclusion.
    ''' </summary>
    Public Function Incluir(ByVal Dados As DadosRetorno) As ResultadoGravacaoOcorrencia
        Dim resultado As ResultadoGravacaoOcorrencia = ChecaDados(Dados)
        If resultado <> ResultadoGravacaoOcorrencia.Sucesso Then Return resultado

        Dim db As IDBConnection = Cria_Database(minhaSESSAO)
        db.Inicia_Insert("ocorrencias_retorno")
        db.Insere_Campo("nome", FinLimpa(Dados.Nome), TiposCampos.Texto)
        db.Atualiza()
        Dados.Id = RetornarId(Dados.Nome)
        GravaItens(Dados)
        GeraLog(minhaSESSAO, 334, "ID " & Dados.Id.ToString)
        Return ResultadoGravacaoOcorrencia.Sucesso
    End Function

    ''' <summary>
    ''' Dados.Id selects the row to update, is left out of the duplicate-name check, and owns the
    ''' items that GravaItens replaces.
    ''' </summary>
    Public Function Alterar(ByVal Dados As DadosRetorno) As ResultadoGravacaoOcorrencia
        Dim resultado As ResultadoGravacaoOcorrencia = ChecaDados(Dados)
        If resultado <> ResultadoGravacaoOcorrencia.Sucesso Then Return resultado

        Dim db As IDBConnection = Cria_Database(minhaSESSAO)
        db.Inicia_Update("ocorrencias_retorno")
        db.Insere_Campo("nome", FinLimpa(Dados.Nome), TiposCampos.Texto)
        db.Insere_Where("id", Dados.Id, TiposCampos.Inteiro)
        db.Atualiza()
        GravaItens(Dados)
        GeraLog(minhaSESSAO, 335, "ID " & Dados.Id.ToString)
        Return ResultadoGravacaoOcorrencia.Sucesso
    End Function

    ''' <summary>Recusa a tabela usada por layouts de retorno de boletos.</summary>
    Public Function Excluir(ByVal Id As Integer) As ResultadoExclusaoOcorrencia
        ' A table still named by a layout is refused before its items are touched.
        If FinExiste(minhaSESSAO, "select id from boletos_retornos_layouts where ocorrencias_retorno_id = @id", "@id", Id) Then Return ResultadoExclusaoOcorrencia.RegistroEmUso
        Dim db As IDBConnection = Cria_Database(minhaSESSAO)
        ' Items are removed before the header. For an unknown Id both deletes affect no row, and
        ' the second one yields NaoEncontrado.
        db.Inicia_Delete("ocorrencias_retorno_itens")
        db.Insere_Where("retorno_id", Id, TiposCampos.Inteiro)
        db.Atualiza()
        db.Inicia_Delete("ocorrencias_retorno")
        db.Insere_Where("id", Id, TiposCampos.Inteiro)
        If db.Atualiza() = 0 Then Return ResultadoExclusaoOcorrencia.NaoEncontrado
        GeraLog(minhaSESSAO, 336, "ID " & Id.ToString)
        Return ResultadoExclusaoOcorrencia.OK
    End Function

    ''' <summary>Colunas id e nome, por nome.</summary>
    Public Function ListarRetornos() As DataTable
        Return Cria_Database(minhaSESSAO).RetornaTabela("select id, nome from ocorrencias_retorno order by nome")
    End Function

    ''' <summary>
    ''' Always returns an object. A missing Id gives Nome = Nothing and an empty item list.
    ''' </summary>
    Public Function RetornarOcorrenciaRetorno(ByVal Id As Integer) As DadosRetorno
        Dim dados As New DadosRetorno With {.Id = Id}
        Using dt As DataTable = FinConsulta(minhaSESSAO, "select nome from ocorrencias_retorno where id = @id", "@id", Id)
            If dt.Rows.Count > 0 Then dados.Nome = FinTexto(dt.Rows(0)("nome"))
        End Using
        dados.ListaRetornoItens = RetornarListaOcorrenciasRetornoItens(Id)
        Return dados
    End Function

    Public Function RetornarListaOcorrenciasRetornoItens(ByVal Id As Integer) As List(Of DadosRetornoItem)
        ' Rows are ordered by codigo and turned into items by NovoItem. The list is built before
        ' the table is disposed.
        Using dt As DataTable = FinConsulta(minhaSESSAO, "select codigo, descricao, tipo_situacao, detalhamento_id from ocorrencias_retorno_itens where retorno_id = @id order by codigo", "@id", Id)
            Return dt.Rows.Cast(Of DataRow).Select(Function(linha) NovoItem(Id, linha)).ToList
        End Using
    End Function

    ''' <summary>
    ''' Id is the table id passed in, not a row id. CType to Boletos.TipoStatus does not check that
    ''' the stored number is a defined member. DescricaoSituacao is the enum description translated
    ''' by the session. DetalhamentoId is read with FinInteiro, while GravaItens writes it with
    ''' FinIdOuNulo, so those two must agree on how 0 is stored.
    ''' </summary>
    Private Function NovoItem(ByVal Id As Integer, ByVal Linha As DataRow) As DadosRetornoItem
        Dim situacao As Boletos.TipoStatus = CType(FinInteiro(Linha("tipo_situacao")), Boletos.TipoStatus)
        Return New DadosRetornoItem With {.Id = Id, .Codigo = FinTexto(Linha("codigo")), .Descricao = FinTexto(Linha("descricao")),
            .TipoSituacao = situacao, .DescricaoSituacao = minhaSESSAO.TraduzPalavra(RetornaDescricaoValorEnum(situacao)),
            .DetalhamentoId = FinInteiro(Linha("detalhamento_id"))}
    End Function

    ''' <summary>Situações que um código de retorno pode dar ao boleto: colunas id (Byte) e descricao.</summary>
    Public Function ListarTipoSituacao() As DataTable
        ' Built in memory rather than read from the database. It holds three rows, Confirmado,
        ' NaoLancado and Lancado, in that order. Because the id column is Byte, CByte needs each
        ' of these enum values to be between 0 and 255.
        Dim dt As New DataTable
        dt.Columns.Add("id", GetType(Byte))
        dt.Columns.Add("descricao", GetType(String))
        For Each situacao As Boletos.TipoStatus In {Boletos.TipoStatus.Confirmado, Boletos.TipoStatus.NaoLancado, Boletos.TipoStatus.Lancado}
            dt.Rows.Add(CByte(situacao), minhaSESSAO.TraduzPalavra(RetornaDescricaoValorEnum(situacao)))
        Next
        Return dt
    End Function

    ''' <summary>Id da tabela com o nome; 0 quando não existe.</summary>
    Public Function RetornarId(ByVal Nome As String) As Integer
        ' Compares the FinLimpa form of the name, the same form Incluir and Alterar store. If
        ' several rows match, the first id is used.
        Using dt As DataTable = FinConsulta(minhaSESSAO, "select id from ocorrencias_retorno where nome = @nome", "@nome", FinLimpa(Nome))
            If dt.Rows.Count = 0 Then Return 0
            Return CInt(dt.Rows(0)("id"))
        End Using
    End Function

    ''' <summary>
    ''' Deletes every item of Dados.Id and reinserts the list. An empty list leaves the table with
    ''' no items. tipo_situacao is stored as the enum's integer value.
    ''' </summary>
    Private Sub GravaItens(ByVal Dados As DadosRetorno)
        Dim db As IDBConnection = Cria_Database(minhaSESSAO)
        db.Inicia_Delete("ocorrencias_retorno_itens")
        db.Insere_Where("retorno_id", Dados.Id, TiposCampos.Inteiro)
        db.Atualiza()
        For Each item As DadosRetornoItem In Dados.ListaRetornoItens
            db.Inicia_Insert("ocorrencias_retorno_itens")
            db.Insere_Campo("retorno_id", Dados.Id, TiposCampos.Inteiro)
            db.Insere_Campo("codigo", FinLimpa(item.Codigo), TiposCampos.Texto)
            db.Insere_Campo("descricao", FinLimpa(item.Descricao), TiposCampos.Texto)
            db.Insere_Campo("tipo_situacao", CInt(item.TipoSituacao), TiposCampos.Inteiro)
            db.Insere_Campo("detalhamento_id", FinIdOuNulo(item.DetalhamentoId), TiposCampos.Inteiro)
            db.Atualiza()
        Next
    End Sub

    Private Function ChecaDados(ByVal Dados As DadosRetorno) As ResultadoGravacaoOcorrencia
        Dim db As IDBConnection = Cria_Database(minhaSESSAO)
        ' Unlike the detail check, a name that is empty after FinLimpa is refused here. A flagged
        ' item code or description also rejects the whole save.
        If FinLimpa(Dados.Nome).Length = 0 OrElse db.AntiSQLIn(Dados.Nome) OrElse
           Dados.ListaRetornoItens.Any(Function(item) db.AntiSQLIn(item.Codigo) OrElse db.AntiSQLIn(item.Descricao)) Then Return ResultadoGravacaoOcorrencia.inValido
        ' The id <> @id clause lets Alterar keep its own name. For a new DadosRetorno, Id is 0, so
        ' any stored row with the name counts.
        If FinExiste(minhaSESSAO, "select id from ocorrencias_retorno where nome = @nome and id <> @id", "@nome", FinLimpa(Dados.Nome), "@id", Dados.Id) Then Return ResultadoGravacaoOcorrencia.ExisteNomeCadastrado
        Return ResultadoGravacaoOcorrencia.Sucesso
    End Function

End Class
