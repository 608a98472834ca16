Imports Galnelia.DBA

''' <summary>
''' Layout do arquivo de exportação de pessoas (tabela exportacao_pessoas_layout, uma linha por
''' campo, em ordem). Cada produto herda e diz que campos tem (CarregarListaCampos) e o nome de
''' cada um (RetornarDescricaoCampo). A tabela não tem id: o Id de um item é a sua ordem + 1.
''' </summary>
Public MustInherit Class LayoutExportacaoPessoas

    ''' <summary>
    ''' One log code for inclusion, alteration and deletion of items.
    ''' </summary>
    Private Const LOG_ALTERACAO As Integer = 441

#Region "Campos"
    ' Códigos gravados em exportacao_pessoas_layout.campo, na ordem das telas de exportação.
    Public Const campoEspaco As Integer = 0
    ''' <summary>
    ''' These numbers are what the campo column stores, so changing one would change the meaning of
    ''' saved rows.
    ''' </summary>
    Public Const campoCodigoEmpresa As Integer = 1
    Public Const campoNIdentificador As Integer = 2
    Public Const campoNome As Integer = 3
    Public Const campoClassificacao As Integer = 4
    Public Const campoEmpresa As Integer = 5
    Public Const campoEstado As Integer = 6
    Public Const campoHorario As Integer = 7
    Public Const campoNivel As Integer = 8
    Public Const campoValidadeInicio As Integer = 9
    Public Const campoDataInicio As Integer = 10
    Public Const campoValidadeFim As Integer = 11
    Public Const campoDataFim As Integer = 12
    Public Const campoObs As Integer = 13
    Public Const campoEndereco As Integer = 14
    Public Const campoBairro As Integer = 15
    Public Const campoCidade As Integer = 16
    Public Const campoEstadoEndereco As Integer = 17
    Public Const campoCEP As Integer = 18
    Public Const campoTelefone As Integer = 19
    Public Const campoCelular As Integer = 20
    Public Const campoEmail As Integer = 21
    Public Const campoRG As Integer = 22
    Public Const campoRGExpedicao As Integer = 23
    Public Const campoRGSSP As Integer = 24
    Public Const campoCPF As Integer = 25
    Public Const campoNomePai As Integer = 26
    Public Const campoNomeMae As Integer = 27
    Public Const campoProfissaoEmpresa As Integer = 28
    Public Const campoProfissaoCargo As Integer = 29
    Public Const campoProfissaoFone As Integer = 30
    Public Const campoProfissaoRamal As Integer = 31
    Public Const campoNascimento As Integer = 32
    Public Const campoSexoMasculino As Integer = 33
    Public Const campoEstadoCivil As Integer = 34
    Public Const campoNacionalidade As Integer = 35
    Public Const campoNaturalidade As Integer = 36
    Public Const campoFiltro1 As Integer = 37
    Public Const campoFiltro2 As Integer = 38
    Public Const campoFiltro3 As Integer = 39
    Public Const campoFiltro4 As Integer = 40
    Public Const campoFiltro5 As Integer = 41
    Public Const campoFoto As Integer = 42
    Public Const campoNumeroProvisorio As Integer = 43
    Public Const campoProvisorioInicio As Integer = 44
    Public Const campoProvisorioFim As Integer = 45
    Public Const campoNumeroFolha As Integer = 46
#End Region

    ''' <summary>
    ''' Results of inclusion and alteration. ErroDeGravacao means Atualiza wrote no row.
    ''' </summary>
    Public Enum ResultadoGravacaoItemLayout
        Sucesso = 0
        ValorCaracteresInvalidos = 1
        ErroDeGravacao = 2
    End Enum

    ''' <summary>
    ''' ErrodeExclusao means no row had the ordem derived from the Id.
    ''' </summary>
    Public Enum ResultadoExclusaoItemLayout
        Sucesso = 0
        ErrodeExclusao = 1
    End Enum

    ''' <summary>Uma linha do layout: o campo, o valor (tamanho ou texto fixo) e a ordem.</summary>
    Public Class LayoutItem
        ''' <summary>
        ''' Not stored: it is always set to Ordem + 1 when the list is read.
        ''' </summary>
        Public Property Id As Integer
        Public Property Campo As Integer
        ''' <summary>
        ''' Starts as "" so a new item never carries a null Valor.
        ''' </summary>
        Public Property Valor As String = ""
        Public Property Ordem As Integer
        ''' <summary>
        ''' Filled only when the list is read, from CamposExportacao; it is never written to the
        ''' table.
        ''' </summary>
        Public Property NomeCampo As String = ""
    End Class

    ''' <summary>
    ''' Protected, so inheriting classes reach the same session.
    ''' </summary>
    Protected _sessao As Sessao
    ''' <summary>
    ''' Cache of CarregarListaCampos; Nothing until CamposExportacao is first read.
    ''' </summary>
    Private _campos As Dictionary(Of Integer, String)

    Public Sub New(ByVal sessao As Sessao)
        _sessao = sessao
    End Sub

    ''' <summary>Código e nome de cada campo que o produto exporta.</summary>
    Protected MustOverride Function CarregarListaCampos() As Dictionary(Of Integer, String)

    ''' <summary>Nome do campo na tela; texto vazio tira o campo da lista.</summary>
    Protected MustOverride Function RetornarDescricaoCampo(ByVal campo As System.Enum) As String

    Public ReadOnly Property CamposExportacao As Dictionary(Of Integer, String)
        Get
            ' The override is called once per instance. Later reads return the same dictionary.
            If _campos Is Nothing Then _campos = CarregarListaCampos()
            Return _campos
        End Get
    End Property

    Public Function RetornarListaLayoutExportacao() As List(Of LayoutItem)
        Dim lista As New List(Of LayoutItem)
        Using dt As DataTable = Cria_Database(_sessao).RetornaTabela("select campo, valor, ordem from exportacao_pessoas_layout order by ordem")
            For Each linha As DataRow In dt.Rows
                Dim item As New LayoutItem With {.Campo = PesInteiroDe(linha("campo")),
                                                 .Valor = PesTexto(linha("valor")),
                                                 .Ordem = PesInteiroDe(linha("ordem"))}
                ' The Id is derived from the ordem, e.g. ordem 0 gives Id 1; AlterarLayoutItem and
                ' ExcluirLayoutItem subtract 1 to get back to the ordem.
                item.Id = item.Ordem + 1
                ' A campo code the product does not list keeps NomeCampo as "".
                If CamposExportacao.ContainsKey(item.Campo) Then item.NomeCampo = CamposExportacao(item.Campo)
                lista.Add(item)
            Next
        End Using
        Return lista
    End Function

    ''' <summary>Inclui o item na ordem dada, empurrando para baixo os que estavam nela e depois.</summary>
    Public Function IncluirLayoutItem(ByVal Item As LayoutItem) As ResultadoGravacaoItemLayout
        Dim DB As IDBConnection = Cria_Database(_sessao)
        ' Checked before any row is moved, so a rejected Valor changes nothing.
        If DB.AntiSQLIn(Item.Valor) Then Return ResultadoGravacaoItemLayout.ValorCaracteresInvalidos

        ' Clamps the position to 0 through the row count, e.g. with 3 rows, 7 becomes 3 (appended)
        ' and -2 becomes 0. This relies on ordens running 0 to count-1 without gaps, which
        ' ExcluirLayoutItem keeps.
        Dim ordem As Integer = Math.Max(0, Math.Min(Item.Ordem, PesInteiro(DB, "select count(*) from exportacao_pessoas_layout")))
        ' Rows are moved from the highest ordem down, so each one goes into a free slot. Going
        ' upward, 1→2 would leave two rows at 2, and the next update would move both.
        Using dt As DataTable = PesSeleciona(DB, "select ordem from exportacao_pessoas_layout where ordem >= @p0 order by ordem desc", ordem)
            For Each linha As DataRow In dt.Rows
                DB.Inicia_Update("exportacao_pessoas_layout")
                DB.Insere_Campo("ordem", CInt(linha("ordem")) + 1, TiposCampos.Inteiro)
                DB.Insere_Where("ordem", CInt(linha("ordem")), TiposCampos.Inteiro)
                DB.Atualiza()
            Next
        End Using

        ' The slot at ordem is free by now, since every row at or after it has moved up one.
        DB.Inicia_Insert("exportacao_pessoas_layout")
        DB.Insere_Campo("campo", Item.Campo, TiposCampos.Inteiro)
        ' A null Valor is written as "".
        DB.Insere_Campo("valor", If(Item.Valor, ""), TiposCampos.Texto)
        DB.Insere_Campo("ordem", ordem, TiposCampos.Inteiro)
        If DB.Atualiza() = 0 Then Return ResultadoGravacaoItemLayout.ErroDeGravacao
        GeraLog(_sessao, LOG_ALTERACAO)
        Return ResultadoGravacaoItemLayout.Sucesso
    End Function

    Public Function AlterarLayoutItem(ByVal Id As Integer, ByVal Item As LayoutItem) As ResultadoGravacaoItemLayout
        Dim DB As IDBConnection = Cria_Database(_sessao)
        If DB.AntiSQLIn(Item.Valor) Then Return ResultadoGravacaoItemLayout.ValorCaracteresInvalidos

        DB.Inicia_Update("exportacao_pessoas_layout")
        DB.Insere_Campo("campo", Item.Campo, TiposCampos.Inteiro)
        DB.Insere_Campo("valor", If(Item.Valor, ""), TiposCampos.Texto)
        ' The Id is turned back into the ordem. Item.Ordem is not used, so the item keeps its
        ' place.
        DB.Insere_Where("ordem", Id - 1, TiposCampos.Inteiro)
        If DB.Atualiza() = 0 Then Return ResultadoGravacaoItemLayout.ErroDeGravacao
        GeraLog(_sessao, LOG_ALTERACAO)
        Return ResultadoGravacaoItemLayout.Sucesso
    End Function

    ''' <summary>Exclui o item e fecha o buraco na ordem dos seguintes.</summary>
    Public Function ExcluirLayoutItem(ByVal Id As Integer) As ResultadoExclusaoItemLayout
        Dim DB As IDBConnection = Cria_Database(_sessao)
        ' Id is ordem + 1, as set in RetornarListaLayoutExportacao.
        Dim ordem As Integer = Id - 1
        DB.Inicia_Delete("exportacao_pessoas_layout")
        DB.Insere_Where("ordem", ordem, TiposCampos.Inteiro)
        ' Nothing deleted returns before any renumbering.
        If DB.Atualiza() = 0 Then Return ResultadoExclusaoItemLayout.ErrodeExclusao

        ' Rows after the gap move down one in ascending order, so each target slot is already
        ' empty, e.g. deleting ordem 1 of 0..3 moves 2→1, then 3→2.
        Using dt As DataTable = PesSeleciona(DB, "select ordem from exportacao_pessoas_layout where ordem > @p0 order by ordem", ordem)
            For Each linha As DataRow In dt.Rows
                DB.Inicia_Update("exportacao_pessoas_layout")
                DB.Insere_Campo("ordem", CInt(linha("ordem")) - 1, TiposCampos.Inteiro)
                DB.Insere_Where("ordem", CInt(linha("ordem")), TiposCampos.Inteiro)
                DB.Atualiza()
            Next
        End Using
        ' A single log entry covers the delete and the renumbering.
        GeraLog(_sessao, LOG_ALTERACAO)
        Return ResultadoExclusaoItemLayout.Sucesso
    End Function

    ''' <summary>Apaga o layout inteiro.</summary>
    Public Sub ExcluirLayout()
        Dim DB As IDBConnection = Cria_Database(_sessao)
        DB.Inicia_Delete("exportacao_pessoas_layout")
        ' Removes every row without a log entry. The next inclusion clamps its position to 0,
        ' since the count is then 0.
        DB.Atualiza()
    End Sub

End Class
