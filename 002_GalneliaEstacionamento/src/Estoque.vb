Imports Galnelia.Comum
Imports Galnelia.DBA

''' <summary>
''' Movimentos de estoque dos produtos (tabela produtos_estoque). A quantidade é somada ao
''' estoque do produto (negativa retira) e o estoque nunca fica negativo.
''' </summary>
Public Class Estoque

    ''' <summary>
    ''' Session held for the object's lifetime. Each call builds its database connection from it,
    ''' takes the user ID that is written as the creator (0 means no user), and uses it for the log
    ''' entry.
    ''' </summary>
    Private minhaSESSAO As Sessao

    Public Sub New(ByVal DLLSessao As Sessao)
        minhaSESSAO = DLLSessao
    End Sub

    ''' <summary>De onde veio o movimento (não é gravado: o fluxo de estoque mostra data, hora, observação e quantidade).</summary>
    Public Enum TiposDeOrigemEstoque
        CONTAS_RECEBER = 0
        AJUSTE_ESCRITORIO = 1
        PorEntradaTraloucaProdutoDentroEstacionamento = 2
    End Enum

    ''' <summary>CampoHoraQuantidadeInvalida: a quantidade deixaria o estoque negativo.</summary>
    Public Enum ResultadoGravacaoEstoque
        SemErro = 0
        CampoHoraQuantidadeInvalida
        CampoHoraInvalido
        CampoHoraVazio
        CampoOBSInvalido
        RegistroNaoEncontrado
        UsuarioNaoEncontrado
        ProdutoNaoEncontrado
    End Enum

    Public Structure stuESTOQUE
        Public ProdutoID As Integer
        Public Data As Date
        ''' <summary>"HH:mm:ss".</summary>
        Public Hora As String
        Public Quantidade As Double
        Public ValorUnitario As Double
        ''' <summary>0: movimento sem pessoa.</summary>
        Public PessoaID As Integer
        Public TipoOrigem As TiposDeOrigemEstoque
        Public OBS As String
    End Structure

    ''' <summary>
    ''' Checks run in a fixed order: user, empty time, time format, then observation text. The
    ''' product stock is changed through Produtos before the movement row is inserted. Only the two
    ''' mapped results stop the save; any other result from AlteraQuantidadeNoEstoque goes on to the
    ''' insert. Example: Quantidade -8 on a product that AlteraQuantidadeNoEstoque reports as going
    ''' below zero returns CampoHoraQuantidadeInvalida, and no row is written to produtos_estoque.
    ''' </summary>
    Public Function IncluirEstoque(ByVal Dados As stuESTOQUE) As ResultadoGravacaoEstoque
        Dim db As IDBConnection = Galnelia.Comum.modPUBLICO.Cria_Database(minhaSESSAO)
        If minhaSESSAO.DadosUsuario.ID = 0 Then Return ResultadoGravacaoEstoque.UsuarioNaoEncontrado
        If String.IsNullOrWhiteSpace(Dados.Hora) Then Return ResultadoGravacaoEstoque.CampoHoraVazio
        ' Accepts "08:30" or "08:30:15" under the invariant culture. "HH" needs two digits, so
        ' "8:30" is refused as CampoHoraInvalido. The text is only checked here, and it is stored
        ' below exactly as given after trimming.
        If Not Date.TryParseExact(Dados.Hora.Trim, {"HH:mm:ss", "HH:mm"}, Globalization.CultureInfo.InvariantCulture, Globalization.DateTimeStyles.None, Nothing) Then Return ResultadoGravacaoEstoque.CampoHoraInvalido
        ' An observation flagged by AntiSQLIn is refused before any stock is touched.
        If db.AntiSQLIn(Dados.OBS) Then Return ResultadoGravacaoEstoque.CampoOBSInvalido

        ' Quantidade is passed with its sign, so a negative value removes stock.
        Select Case New Produtos(minhaSESSAO).AlteraQuantidadeNoEstoque(Dados.ProdutoID, Dados.Quantidade)
            Case Produtos.ResultadoAlteracaoQtdEstoque.EstoqueMenorQueZero
                Return ResultadoGravacaoEstoque.CampoHoraQuantidadeInvalida
            Case Produtos.ResultadoAlteracaoQtdEstoque.RegistroNaoEncontrado
                Return ResultadoGravacaoEstoque.ProdutoNaoEncontrado
        End Select

        db.Inicia_Insert("produtos_estoque")
        db.Insere_Campo("produto_id", Dados.ProdutoID, TiposCampos.Inteiro)
        db.Insere_Campo("data", Dados.Data, TiposCampos.Data)
        ' The time is stored in the format the caller used. "08:30" and "08:30:00" are kept as
        ' different texts, which matters for LocalizarMovimentacao.
        db.Insere_Campo("hora", Dados.Hora.Trim, TiposCampos.Texto)
        db.Insere_Campo("quantidade", Dados.Quantidade, TiposCampos.Decimal)
        db.Insere_Campo("valor_unitario", Dados.ValorUnitario, TiposCampos.Monetario)
        ' A PessoaID of 0 or less is written as NULL instead of a number.
        db.Insere_Campo("pessoa_id", If(Dados.PessoaID > 0, CObj(Dados.PessoaID), DBNull.Value), TiposCampos.Inteiro)
        db.Insere_Campo("obs", Dados.OBS, TiposCampos.Texto)
        db.Insere_Campo("criacao_usu_id", minhaSESSAO.DadosUsuario.ID, TiposCampos.Inteiro)
        db.Atualiza()
        ' The log text joins product and quantity, e.g. "Produto 12: -3".
        Galnelia.Comum.modPUBLICO.GeraLog(minhaSESSAO, 343, "Produto " & Dados.ProdutoID.ToString & ": " & Dados.Quantidade.ToString)
        Return ResultadoGravacaoEstoque.SemErro
    End Function

    ''' <summary>True quando já há um movimento do produto na mesma data e hora com a mesma quantidade.</summary>
    Public Function LocalizarMovimentacao(ByVal Dados As stuESTOQUE) As Boolean
        Dim db As IDBConnection = Galnelia.Comum.modPUBLICO.Cria_Database(minhaSESSAO)
        ' The match is exact on all four columns, including the time text. A movement saved as
        ' "08:30" is not found when searching with "08:30:00".
        db.PreparaSelectComando("select id from produtos_estoque where produto_id = @produto and data = @data and hora = @hora and quantidade = @quantidade", 1)
        db.Insere_Parametro("@produto", Dados.ProdutoID, TiposCampos.Inteiro)
        db.Insere_Parametro("@data", Dados.Data, TiposCampos.Data)
        ' A null Hora becomes an empty string here instead of raising.
        db.Insere_Parametro("@hora", If(Dados.Hora, "").Trim, TiposCampos.Texto)
        db.Insere_Parametro("@quantidade", Dados.Quantidade, TiposCampos.Decimal)
        Using dt As DataTable = db.RetornaSelectComando()
            ' Any matching row counts, so two identical movements still give True.
            Return dt.Rows.Count > 0
        End Using
    End Function

End Class
