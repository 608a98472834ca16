Imports Galnelia.DBA

''' <summary>
''' Tabelas de detalhamento das ocorrências de retorno de boletos (ocorrencias_detalhamento e os
''' itens código / descrição em ocorrencias_detal_itens).
''' </summary>
Public Class OcorrenciasDetalhamento

    ''' <summary>
    ''' Session given to the constructor; every method opens its connection through it with
    ''' Cria_Database and also passes it to FinConsulta, FinExiste and GeraLog.
    ''' </summary>
    Private minhaSESSAO As Sessao

    Public Sub New(ByVal DLLSessao As Sessao)
        minhaSESSAO = DLLSessao
    End Sub

    ''' <summary>
    ''' Produced by ChecaDados and returned as is by Incluir and Alterar; any value other than OK
    ''' means nothing was written.
    ''' </summary>
    Public Enum ResultadoGravacaoDetalhamento
        OK = 0
        NomeJaExiste = 1
        NomeComCaracteresInvalidos = 2
    End Enum

    ''' <summary>
    ''' Outcome of Excluir. RegistroEmUso means an ocorrencias_retorno_itens row still points at
    ''' this detail. NaoEncontrado means the delete of the header row affected no row.
    ''' </summary>
    Public Enum ResultadoExclusaoDetalhamento
        OK = 0
        NaoEncontrado = 1
        RegistroEmUso = 2
    End Enum

    Public Class DadosDetalhamento
        Public Property Id As Integer
        Public Property Nome As String
        Public Property ListaDetalhamentoItens As New List(Of DadosDetalhamentoItem)
    End Class

    Public Class DadosDetalhamentoItem
        ''' <summary>Id do detalhamento do item.</summary>
        Public Property Id As Integer
        Public Property Codigo As String
        Public Property Descricao As String
    End Class

    ''' <summary>
    ''' Validates, inserts the header row, then reads the new Id back by name. That lookup finds the
    ''' new row because ChecaDados has already refused a name stored in another row. The Id is
    ''' written into Dados before GravaItens so the item rows carry it.
    ''' </summary>
    Public Function Incluir(ByVal Dados As DadosDetalhamento) As ResultadoGravacaoDetalhamento
        Dim resultado As ResultadoGravacaoDetalhamento = ChecaDados(Dados)
        If resultado <> ResultadoGravacaoDetalhamento.OK Then Return resultado

        Dim db As IDBConnection = Cria_Database(minhaSESSAO)
        db.Inicia_Insert("ocorrencias_detalhamento")
        db.Insere_Campo("nome", FinLimpa(Dados.Nome), TiposCampos.Texto)
        db.Atualiza()
        Dados.Id = RetornarId(Dados.Nome)
        GravaItens(Dados)
        GeraLog(minhaSESSAO, 337, "ID " & Dados.Id.ToString)
        Return ResultadoGravacaoDetalhamento.OK
    End Function

    ''' <summary>
    ''' Dados.Id must hold the stored id. ChecaDados leaves that row out of the duplicate-name
    ''' check, the update targets it, and GravaItens deletes and reinserts the items under it.
    ''' </summary>
    Public Function Alterar(ByVal Dados As DadosDetalhamento) As ResultadoGravacaoDetalhamento
        Dim resultado As ResultadoGravacaoDetalhamento = ChecaDados(Dados)
        If resultado <> ResultadoGravacaoDetalhamento.OK Then Return resultado

        Dim db As IDBConnection = Cria_Database(minhaSESSAO)
        db.Inicia_Update("ocorrencias_detalhamento")
        db.Insere_Campo("nome", FinLimpa(Dados.Nome), TiposCampos.Texto)
        db.Insere_Where("id", Dados.Id, TiposCampos.Inteiro)
        db.Atualiza()
        GravaItens(Dados)
        GeraLog(minhaSESSAO, 338, "ID " & Dados.Id.ToString)
        Return ResultadoGravacaoDetalhamento.OK
    End Function

    ''' <summary>Recusa o detalhamento usado em itens de ocorrências de retorno.</summary>
    Public Function Excluir(ByVal Id As Integer) As ResultadoExclusaoDetalhamento
        ' The in-use check runs before any delete, so a detail that is still referenced keeps both
        ' its items and its header row.
        If FinExiste(minhaSESSAO, "select retorno_id from ocorrencias_retorno_itens where detalhamento_id = @id", "@id", Id) Then Return ResultadoExclusaoDetalhamento.RegistroEmUso
        Dim db As IDBConnection = Cria_Database(minhaSESSAO)
        ' Items are deleted first so no ocorrencias_detal_itens row is left pointing at a removed
        ' header.
        db.Inicia_Delete("ocorrencias_detal_itens")
        db.Insere_Where("detalhamento_id", Id, TiposCampos.Inteiro)
        db.Atualiza()
        db.Inicia_Delete("ocorrencias_detalhamento")
        db.Insere_Where("id", Id, TiposCampos.Inteiro)
        ' Only the header delete count decides NaoEncontrado. For an unknown Id, the item delete
        ' above simply removes nothing.
        If db.Atualiza() = 0 Then Return ResultadoExclusaoDetalhamento.NaoEncontrado
        GeraLog(minhaSESSAO, 339, "ID " & Id.ToString)
        Return ResultadoExclusaoDetalhamento.OK
    End Function

    ''' <summary>Colunas id e nome, por nome.</summary>
    Public Function ListarDetalhamentos() As DataTable
        Return Cria_Database(minhaSESSAO).RetornaTabela("select id, nome from ocorrencias_detalhamento order by nome")
    End Function

    ''' <summary>
    ''' Always returns an object. For an unknown Id, Nome stays Nothing and the item list comes back
    ''' empty.
    ''' </summary>
    Public Function RetornarDetalhamento(ByVal Id As Integer) As DadosDetalhamento
        Dim dados As New DadosDetalhamento With {.Id = Id}
        Using dt As DataTable = FinConsulta(minhaSESSAO, "select nome from ocorrencias_detalhamento where id = @id", "@id", Id)
            If dt.Rows.Count > 0 Then dados.Nome = FinTexto(dt.Rows(0)("nome"))
        End Using
        dados.ListaDetalhamentoItens = RetornarListaDetalhamentoItens(Id)
        Return dados
    End Function

    ''' <summary>
    ''' Each item's Id is the detail Id passed in, not a row id of its own, and items are sorted by
    ''' codigo. ToList runs inside the Using, so the rows are read before the table is disposed.
    ''' </summary>
    Public Function RetornarListaDetalhamentoItens(ByVal Id As Integer) As List(Of DadosDetalhamentoItem)
        Using dt As DataTable = FinConsulta(minhaSESSAO, "select codigo, descricao from ocorrencias_detal_itens where detalhamento_id = @id order by codigo", "@id", Id)
            Return dt.Rows.Cast(Of DataRow).Select(Function(linha) New DadosDetalhamentoItem With {
                .Id = Id, .Codigo = FinTexto(linha("codigo")), .Descricao = FinTexto(linha("descricao"))}).ToList
        End Using
    End Function

    ''' <summary>Id do detalhamento com o nome; 0 quando não existe.</summary>
    Public Function RetornarId(ByVal Nome As String) As Integer
        ' The name goes through FinLimpa, just as Incluir stores it, so both sides compare the
        ' same form. If several rows match, the first row's id is used.
        Using dt As DataTable = FinConsulta(minhaSESSAO, "select id from ocorrencias_detalhamento where nome = @nome", "@nome", FinLimpa(Nome))
            If dt.Rows.Count = 0 Then Return 0
            Return CInt(dt.Rows(0)("id"))
        End Using
    End Function

    ''' <summary>
    ''' Replaces the item set rather than merging it: every row of this detail is deleted, then one
    ''' row is inserted per list entry. An empty list leaves the detail with no items.
    ''' </summary>
    Private Sub GravaItens(ByVal Dados As DadosDetalhamento)
        Dim db As IDBConnection = Cria_Database(minhaSESSAO)
        db.Inicia_Delete("ocorrencias_detal_itens")
        db.Insere_Where("detalhamento_id", Dados.Id, TiposCampos.Inteiro)
        db.Atualiza()
        For Each item As DadosDetalhamentoItem In Dados.ListaDetalhamentoItens
            db.Inicia_Insert("ocorrencias_detal_itens")
            db.Insere_Campo("detalhamento_id", Dados.Id, TiposCampos.Inteiro)
            db.Insere_Campo("codigo", FinLimpa(item.Codigo), TiposCampos.Texto)
            db.Insere_Campo("descricao", FinLimpa(item.Descricao), TiposCampos.Texto)
            db.Atualiza()
        Next
    End Sub

    Private Function ChecaDados(ByVal Dados As DadosDetalhamento) As ResultadoGravacaoDetalhamento
        Dim db As IDBConnection = Cria_Database(minhaSESSAO)
        ' NomeComCaracteresInvalidos also covers item codes and descriptions. One flagged item
        ' rejects the whole save.
        If db.AntiSQLIn(Dados.Nome) OrElse Dados.ListaDetalhamentoItens.Any(Function(item) db.AntiSQLIn(item.Codigo) OrElse db.AntiSQLIn(item.Descricao)) Then Return ResultadoGravacaoDetalhamento.NomeComCaracteresInvalidos
        ' The id <> @id clause lets Alterar keep its own name. A new DadosDetalhamento has Id 0,
        ' so every stored row with that name counts as a duplicate.
        If FinExiste(minhaSESSAO, "select id from ocorrencias_detalhamento where nome = @nome and id <> @id", "@nome", FinLimpa(Dados.Nome), "@id", Dados.Id) Then Return ResultadoGravacaoDetalhamento.NomeJaExiste
        Return ResultadoGravacaoDetalhamento.OK
    End Function

End Class
