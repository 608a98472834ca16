' Declares the data structures, enums and filter classes that the Relatorios partial class uses to
' describe report input, report output and validation results. It also holds TiposProdutos, which
' maintains the produtos_tipos table through the session it receives on construction. Each public
' method of TiposProdutos opens its own database object from that session. Insert and update first
' pass through ChecaDados and then a duplicate-description query. Delete first checks for products
' that still reference the type. A log entry is written through GeraLog only when the statement
' reports at least one affected row.
Imports System.ComponentModel
Imports System.Drawing
Imports Galnelia.Comum
Imports Galnelia.DBA

Partial Public Class Relatorios

    ''' <summary>
    ''' Every field is a String, so the due date, amount paid and payment date reach the receipt as
    ''' already formatted text. One entry describes one service line and is stored in
    ''' stuRECIBO.ServicoVectoValor.
    ''' </summary>
    Public Structure stuLISTA_SERVICO
        Public Descricao As String
        Public Vencimento As String
        Public ValorPago As String
        Public Especie As String
        Public DataPagamento As String
    End Structure

    ''' <summary>
    ''' Being a structure, an unset dataInicial or dataFinal holds Date.MinValue, and each unset id
    ''' or tempoPermanencia holds 0.
    ''' </summary>
    Public Structure stuPERMANENCIAS
        Public dataInicial As Date
        Public dataFinal As Date
        Public classificacaoId As Integer
        Public pessoaId As Integer
        Public empresaId As Integer
        Public tempoPermanencia As Integer
    End Structure

    Public Structure stuRECIBO
        Public NomeEmpresa As String
        Public CnpjCPF As String
        Public Endereco As String
        Public Cidade As String
        Public Estado As String
        Public Fone As String
        Public NroRecibo As Integer
        Public DataPagto As Date
        ''' <summary>
        ''' Array of service lines for the receipt; it stays Nothing until the caller allocates it.
        ''' </summary>
        Public ServicoVectoValor() As stuLISTA_SERVICO
        Public MatriculaAluno As String
        Public NomeAluno As String
        Public RG As String
        Public Classificacao As String
        Public NroVias As Integer
        Public Frase As String

        ' provavelmente sera da empresa
        Public CnpjCredor As String
        Public EnderecoCredor As String
        Public CidadeCredor As String
        Public EstadoCredor As String
        Public FoneCredor As String
        Public Salto As Integer
        Public Observacoes As String
        Public CPF As String
    End Structure

    ''' <summary>
    ''' Carries one report result: the data rows, a subtitle, an optional logo image and error text.
    ''' </summary>
    Public Structure stuRELATORIO
        Public DataTable As DataTable
        Public Subtitulo As String
        Public Logo As Image
        ''' <summary>Mensagem de erro do relatório (Nothing: sem erro).</summary>
        Public Erro As String
        ''' <summary>
        ''' AndAlso stops before reading Rows when DataTable is Nothing, so an unfilled structure
        ''' gives False instead of throwing. A table with zero rows also gives False.
        ''' </summary>
        Public ReadOnly Property TemDados As Boolean
            Get
                Return DataTable IsNot Nothing AndAlso DataTable.Rows.Count > 0
            End Get
        End Property
    End Structure

    ''' <summary>
    ''' Stored as a Byte, so DataInicial = 0, DataFinal = 1 and Vencimento = 2.
    ''' </summary>
    Enum TipoData As Byte
        'Para relatórios de Entrada Saída 
        DataInicial
        DataFinal
        'Para relatórios de Atraso
        Vencimento
    End Enum

    ''' <summary>
    ''' Explicit values 0, 1 and 2 keep each member's number fixed if the members are reordered.
    ''' </summary>
    Enum TiposSituacaoFinanceira
        Indiferente = 0
        SomenteLiberados = 1
        SomenteBloqueados = 2
    End Enum

    ''' <summary>
    ''' All three values are zero or negative. The Description attributes hold the display text for
    ''' each choice.
    ''' </summary>
    Enum TipoConvenio
        <Description("Indiferente")>
        Indiferente = 0
        <Description("Sem Convênio")>
        SemConvenio = -1
        <Description("Qualquer um")>
        QualquerUm = -2
    End Enum

    ''' <summary>
    ''' Byte-backed with implicit values 0, 1 and 2. Each member carries display text in a
    ''' Description attribute.
    ''' </summary>
    Public Enum TipoRelatorioMovimentacao As Byte
        <Description("Retrato")>
        Retrato
        <Description("Paisagem")>
        Paisagem
        <Description("Sintético")>
        Sintetico
    End Enum

    ''' <summary>
    ''' OK is 0, the default of an unset variable. The three date-range groups (validade,
    ''' aniversario, inclusao) each report an invalid start, an invalid end or a start after the
    ''' end. These match the string pairs in FiltrosRelatorioPessoas. The last four members name the
    ''' text filters whose content was rejected.
    ''' </summary>
    Enum ResultadoListagemPessoas
        OK
        ValidosInicioInvalido
        ValidosFimInvalido
        ValidosInicioMaiorFim
        AniversarioInicioInvalido
        AniversarioFimInvalido
        AniversarioInicioMaiorFim
        InclusaoInicioInvalido
        InclusaoFimInvalido
        InclusaoInicioMaiorFim
        NumeroIdentificadorSqlInjection
        NomeSqlInjection
        ObservacaoSqlInjection
        PlacaSqlInjection
    End Enum

    Private Enum TiposRelatoriosPessoas
        'ATENCAO: Alterar o enum TipoRelatorio pessoas para compilar corretamente
        ListagemSimples
        ListagemSimplesPaisagem 'relatorio A3. AGO-364
        FichaCadastralCompleta
        AgrupadoNiveisdeAcesso 'Relatório personalizado - pessoasporgrupo.rpt
        PessoasServicos
    End Enum

    Enum TipoVisualizacaoAcessos As Byte
        Todos = 0
        ComAcesso = 1
        SemAcesso = 2
    End Enum

    Enum ConsumoTipoOperador As Byte
        Igual = 0
        MenorIgual = 1
        MaiorIgual = 2
    End Enum

    Enum ConsumoTipoOrdem As Byte
        Codigo = 0
        Descricao = 1
    End Enum

    ''' <summary>
    ''' Each numeric filter (Estoque, Preco) sits beside its own ConsumoTipoOperador field. Each
    ''' named lookup is kept both as display text and as an integer id.
    ''' </summary>
    Public Structure stuFILTROS_CONSUMO
        Public Estoque As Double
        Public EstoqueOperador As ConsumoTipoOperador

        Public Preco As Double
        Public PrecoOperador As ConsumoTipoOperador

        Public ProdutoNome As String
        Public ProdutoID As Integer

        Public TipoProdutoNome As String
        Public TipoProdutoID As Integer

        Public SomenteProdutosParaReposicao As Boolean

        Public FluxoEstoqueDataIni As Date
        Public FluxoEstoqueDataFim As Date
        Public FluxoEstoqueUsuarioCriacaoNome As String
        Public FluxoEstoqueUsuarioCriacaoID As Integer

        Public Ordenacao As ConsumoTipoOrdem
    End Structure

    Enum TipoCalculoTempoAcumulado As Byte
        BatidasEmSequencia
        DeAcordoComSentido
    End Enum

    Enum ContasReceberAtrasoOrdem
        Nome
        Matricula
        ValorEmAtraso
    End Enum

    ''' <summary>
    ''' TipoOperador refers to TOperadorContasReceber, which is declared after this structure; VB
    ''' resolves the forward reference within the class.
    ''' </summary>
    Structure stuFILTRO_CONTA_RECEBER_ATRASO
        Public Pessoa As Integer
        Public Classificacao As Integer
        Public Servico As Integer
        Public Decrescente As Boolean
        Public Ordenar As Relatorios.ContasReceberAtrasoOrdem
        Public TipoServicoID As Integer
        Public ProdutoID As Integer
        Public TipoProdutoID As Integer
        Public DiasAtraso As Integer
        Public TipoOperador As Relatorios.TOperadorContasReceber
        Public PessoasDesligadas As Boolean
    End Structure

    Enum TOperadorContasReceber
        Maior
        Menor
        Igual
    End Enum

    ''' <summary>
    ''' Date bounds are kept as strings, so they still need the checks that ResultadoListagemPessoas
    ''' reports. The three List properties are Nothing until assigned.
    ''' </summary>
    Class FiltrosRelatorioPessoas

        Public Property NIdentificador As String
        Public Property Nome As String
        Public Property ListaEmpresasIds As List(Of Integer)
        Public Property ListaClassificacoesIds As List(Of Integer)
        Public Property Filtro1Id As Integer
        Public Property Filtro2Id As Integer
        Public Property Filtro3Id As Integer
        Public Property Filtro4Id As Integer
        Public Property Filtro5Id As Integer
        Public Property Situacao As Integer
        Public Property HorarioId As Integer
        Public Property ListaNiveisIds As List(Of Integer)
        Public Property ValidadeInicio As String
        Public Property ValidadeFim As String
        Public Property AniversarioInicio As String
        Public Property AniversarioFim As String
        Public Property InclusaoInicio As String
        Public Property InclusaoFim As String
        Public Property Observacao As String
        Public Property Placa As String
        Public Property Ordem As Byte

    End Class


    Enum TipoOrdenacaoContasReceber
        DataPrevisto
        DataRealizado
        Pessoa
        Matricula
        Servico
        NConta
        ValorPrevisto
        ValorRealizado
        Produto
    End Enum
    Class DadosRelatorioBoletos

        Public Property VencimentoInicio As Date
        Public Property VencimentoFim As Date
        Public Property PessoaId As Integer
        Public Property ContaCorrenteId As Integer
        Public Property SituacaoBoleto As Integer

    End Class

    Class DadosRelatorioContasExcluidas
        Public Property DataInicio As Date
        Public Property DataFim As Date
        Public Property UsuarioId As Integer
        Public Property PessoaId As Integer
        Public Property Tipo As ContasReceberExclusao.TipoDeData
    End Class

    Class DadosRelatorioVariosNumeros
        Public Property NumeroIdentificador As String
        Public Property Nome As String
        Public Property VariosNumeros As String
        Public Property ExibirPessoasSemVariosNumero As Boolean
    End Class

End Class

Public Class TiposProdutos

    Public Enum ResultadoExclusaoTipoProduto
        OK
        RegistrosEmProdutos
        RegistroNaoEncontrado
        UsuarioNaoEncontrado
    End Enum

    Public Enum ResultadoGravacaoTipoProduto
        OK
        DescricaoVazia
        DescricaoJaExiste
        DescricaoCaracteresInvalidos
        RegistroNaoEncontrado
        UsuarioNaoEncontrado
    End Enum

    ''' <summary>
    ''' Set once by the constructor and read by every method, both to open the database and to check
    ''' the logged-in user id.
    ''' </summary>
    Private minhaSESSAO As Galnelia.Comum.Sessao

    Public Sub New(ByVal DLLSessao As Galnelia.Comum.Sessao)
        minhaSESSAO = DLLSessao
    End Sub

    Public Structure stuTIPO_PRODUTO
        Public ID As Integer
        Public Descricao As String
    End Structure

#Region "Incluir"

    ''' <summary>
    ''' Returns ChecaDados' failure unchanged, or DescricaoJaExiste when another row already has the
    ''' normalized description. Otherwise it inserts the row. Dados is passed ByVal, so trimming and
    ''' truncation change only this local copy and never the caller's structure.
    ''' </summary>
    Public Function IncluirTipoProduto(ByVal Dados As stuTIPO_PRODUTO) As ResultadoGravacaoTipoProduto
        Dim xDB = Galnelia.Comum.modPUBLICO.Cria_Database(minhaSESSAO)
        Dim xResultado As ResultadoGravacaoTipoProduto = ChecaDados(Dados, xDB)

        If xResultado <> ResultadoGravacaoTipoProduto.OK Then Return xResultado

        ' The query embeds the trimmed value, cut to 50 characters. Two descriptions that differ
        ' only after the 50th character therefore count as duplicates.
        If xDB.TemRegistros($"select id from produtos_tipos where descricao = '{Dados.Descricao}'", 0) Then Return ResultadoGravacaoTipoProduto.DescricaoJaExiste

        xDB.Inicia_Insert("produtos_tipos")
        xDB.Insere_Campo("descricao", Dados.Descricao, TiposCampos.Texto)

        Dim xLinhasGravadas = xDB.Atualiza()

        If xLinhasGravadas > 0 Then
            ' The new id is not returned by Atualiza, so RetornaID runs a second query by
            ' description to put the id into the log text.
            Galnelia.Comum.modPUBLICO.GeraLog(minhaSESSAO, eTIPO_LOG.InclusaoTipoProduto, $"ID {RetornaID(Dados.Descricao).ToString()}")
            xResultado = ResultadoGravacaoTipoProduto.OK
        Else
            ' Zero inserted rows are reported with the same code used for a missing record.
            xResultado = ResultadoGravacaoTipoProduto.RegistroNaoEncontrado
        End If

        Return xResultado
    End Function

#End Region

#Region "Alterar"

    ''' <summary>
    ''' Works like IncluirTipoProduto, but targets the row whose id is xID.
    ''' </summary>
    Public Function AlterarTipoProduto(ByVal xID As Integer, Dados As stuTIPO_PRODUTO) As ResultadoGravacaoTipoProduto
        Dim xDB = Galnelia.Comum.modPUBLICO.Cria_Database(minhaSESSAO)
        Dim xResultado As ResultadoGravacaoTipoProduto = ChecaDados(Dados, xDB)

        If xResultado <> ResultadoGravacaoTipoProduto.OK Then Return xResultado

        ' Excluding the row's own id lets a record be saved again with its current description.
        ' For example, renaming id 7 to the text it already holds passes this check.
        If xDB.TemRegistros($"select id from produtos_tipos where descricao = '{Dados.Descricao}' and id <> {xID.ToString()}", 0) Then Return ResultadoGravacaoTipoProduto.DescricaoJaExiste

        xDB.Inicia_Update("produtos_tipos")
        xDB.Insere_Campo("descricao", Dados.Descricao, TiposCampos.Texto)
        xDB.Insere_Where("id", xID, TiposCampos.Inteiro, "=")

        Dim xLinhasGravadas = xDB.Atualiza()

        ' Zero rows means no row with xID existed, so the result is RegistroNaoEncontrado and no
        ' log is written.
        If xLinhasGravadas > 0 Then
            Galnelia.Comum.modPUBLICO.GeraLog(minhaSESSAO, eTIPO_LOG.AlteracaoTipoProduto, $"ID {xID.ToString()}")
            xResultado = ResultadoGravacaoTipoProduto.OK
        Else
            xResultado = ResultadoGravacaoTipoProduto.RegistroNaoEncontrado
        End If

        Return xResultado
    End Function

#End Region

#Region "Excluir"

    ''' <summary>
    ''' Checks run in order: logged-in user, then dependent products, then the delete.
    ''' </summary>
    Public Function ExcluirTipoProduto(ByVal xID As Integer) As ResultadoExclusaoTipoProduto
        Dim xDB = Galnelia.Comum.modPUBLICO.Cria_Database(minhaSESSAO)

        ' A user id of 0 is treated as no logged-in user, the same rule ChecaDados applies.
        If minhaSESSAO.DadosUsuario.ID = 0 Then Return ResultadoExclusaoTipoProduto.UsuarioNaoEncontrado
        ' Any product whose tipo_produto_id equals xID blocks the delete, so no product is left
        ' pointing at a removed type.
        If xDB.TemRegistros($"select id from produtos where tipo_produto_id = {xID.ToString()}", 0) Then Return ResultadoExclusaoTipoProduto.RegistrosEmProdutos

        xDB.Inicia_Delete("produtos_tipos")
        xDB.Insere_Where("id", xID, TiposCampos.Inteiro, "=")

        Dim xLinhasGravadas = xDB.Atualiza()

        If xLinhasGravadas > 0 Then
            Galnelia.Comum.modPUBLICO.GeraLog(minhaSESSAO, eTIPO_LOG.ExclusaoTipoProduto, $"ID {xID.ToString()}")

            Return ResultadoExclusaoTipoProduto.OK
        Else
            Return ResultadoExclusaoTipoProduto.RegistroNaoEncontrado
        End If
    End Function

#End Region

#Region "Localizar"

    ''' <summary>
    ''' Reads only the first row returned. When nothing matches it returns False and leaves Dados as
    ''' the caller passed it.
    ''' </summary>
    Public Function LocalizarTipoProduto(ByVal xID As Integer, ByRef Dados As stuTIPO_PRODUTO) As Boolean
        Using xDt = Galnelia.Comum.modPUBLICO.Cria_Database(minhaSESSAO).RetornaTabela($"select * from produtos_tipos where id = {xID.ToString()}", 0)
            If xDt.Rows.Count = 0 Then Return False
            LoadData(xDt.Rows(0), Dados)
            Return True
        End Using
    End Function

    ''' <summary>
    ''' Returns 0 both when AntiSQLIn rejects the text and when no row matches. Callers cannot tell
    ''' these two cases apart.
    ''' </summary>
    Public Function RetornaID(ByVal Descricao As String) As Integer
        Dim xDB = Galnelia.Comum.modPUBLICO.Cria_Database(minhaSESSAO)
        If xDB.AntiSQLIn(Descricao) Then Return 0

        Using xDt = xDB.RetornaTabela($"select id from produtos_tipos where descricao = '{Descricao}'", 0)
            If xDt.Rows.Count = 0 Then Return 0

            ' Only the first matching row is used; the duplicate checks on save keep descriptions
            ' distinct.
            Return CType(xDt.Rows(0)("id"), Integer)
        End Using
    End Function

#End Region

#Region "Auxiliares"

    ''' <summary>
    ''' Copies the id and descricao columns into the ByRef structure. The description goes through
    ''' ToString, so a database null becomes text rather than Nothing.
    ''' </summary>
    Private Sub LoadData(ByVal dr As DataRow, ByRef Data As stuTIPO_PRODUTO)
        Data.ID = CType(dr("id"), Integer)
        Data.Descricao = dr("descricao").ToString()
    End Sub

    ''' <summary>
    ''' Dados is ByRef so that the trimmed and truncated description flows back to the calling
    ''' method. Its later queries and insert therefore use the normalized text.
    ''' </summary>
    Private Function ChecaDados(ByRef Dados As stuTIPO_PRODUTO, ByVal xDB As Galnelia.DBA.IDBConnection) As ResultadoGravacaoTipoProduto
        ' Trimming happens before the empty check, so a description of only spaces becomes "" and
        ' returns DescricaoVazia.
        If Not String.IsNullOrEmpty(Dados.Descricao) Then Dados.Descricao = Dados.Descricao.Trim()

        If String.IsNullOrEmpty(Dados.Descricao) Then Return ResultadoGravacaoTipoProduto.DescricaoVazia
        ' Text rejected by AntiSQLIn never reaches the string-built queries in the calling method.
        If xDB.AntiSQLIn(Dados.Descricao) Then Return ResultadoGravacaoTipoProduto.DescricaoCaracteresInvalidos

        ' The user check comes after the text checks, so bad text is reported before a missing
        ' user.
        If minhaSESSAO.DadosUsuario.ID = 0 Then Return ResultadoGravacaoTipoProduto.UsuarioNaoEncontrado

        ' Longer text is cut, not rejected. For example, a 60-character description keeps its
        ' first 50 characters and still returns OK.
        If Dados.Descricao.Length > 50 Then Dados.Descricao = Dados.Descricao.Substring(0, 50)

        Return ResultadoGravacaoTipoProduto.OK
    End Function

#End Region

End Class
