' Manages rows of the produtos table: it validates, inserts, updates, deletes and reads products
' and adjusts their available stock. Each public method gets an IDBConnection from Cria_Database
' using the session passed to the constructor. That session also supplies the acting user ID for
' the restriction check, the audit columns and the GeraLog entries. Insert and update both call
' ChecaDados, which trims and validates the structure, and then run their own duplicate checks
' before building the statement. Outcomes come back as enum codes, and qt_disponivel is written
' only at insert and by AlteraQuantidadeNoEstoque.
Imports Galnelia
Imports Galnelia.Comum
Imports Galnelia.DBA

Public Class Produtos

    ''' <summary>
    ''' Session given at construction; every method reads the user ID from it and passes it to
    ''' Cria_Database, RestricoesCadastros and GeraLog.
    ''' </summary>
    Private minhaSESSAO As Sessao

    Public Enum ResultadoAlteracaoQtdEstoque
        Ok
        EstoqueMenorQueZero
        RegistroNaoEncontrado
    End Enum

    Public Enum ResultadoExclusaoProduto
        OK = 0
        RegistroNaoEncontrado = 1
        UsuarioNaoEncontrado = 2
        RegistrosEmConsumoEstoque = 3
    End Enum

    ''' <summary>
    ''' Codes returned by IncluirProduto and AlterarProduto; ChecaDados returns the first failing
    ''' one in its own check order, not in numeric order.
    ''' </summary>
    Public Enum ResultadoGravacaoProduto
        OK = 0
        CodigoCaracteresInvalidos = 1
        CodigoJaExiste = 2
        CodigoVazio = 3
        DescricaoCaracteresInvalidos = 4
        DescricaoJaExiste = 5
        DescricaoVazia = 6
        ValorMenorZero = 7
        EstoqueMinimoMenorZero = 8
        TipoProdutoNaoExiste = 9
        RegistroNaoEncontrado = 10
        UsuarioNaoEncontrado = 11
    End Enum

    Public Structure stuPRODUTO
        Dim ID As Integer
        Dim Codigo As String
        Dim Descricao As String
        Dim TipoProdutoID As Integer
        Dim Valor As Double
        Dim EstoqueAtual As Double
        Dim EstoqueMinimo As Double
        Dim ControleReg As ControleDeRegistro
        Dim BloquearAcesso As Boolean
        ''' <summary>
        ''' Read back as 0 when the column is NULL (see LoadData).
        ''' </summary>
        Dim BloquearTolerancia As Byte
    End Structure


    Public Sub New(DLLSessao As Sessao)
        minhaSESSAO = DLLSessao
    End Sub

    Public Function IncluirProduto(Dados As stuPRODUTO) As ResultadoGravacaoProduto
        Dim Resultado As ResultadoGravacaoProduto
        Dim xCod As Integer

        ' A True result from the restriction check ends the call here with OK, and nothing is
        ' written or logged.
        If (New RestricoesCadastros(minhaSESSAO).VerificaRestricaoCadastro(minhaSESSAO.DadosUsuario.ID, RestricoesCadastros.TiposTelasCadastro.Produtos, RestricoesCadastros.TiposAcao.Incluir)) Then
            Return ResultadoGravacaoProduto.OK
        End If

        Dim db As IDBConnection = Cria_Database(minhaSESSAO)

        ' Dados is a by-value copy, so the trimming done by ChecaDados affects only this copy,
        ' which the queries and insert below then use.
        Resultado = ChecaDados(Dados, db)
        If Resultado <> ResultadoGravacaoProduto.OK Then
            Return Resultado
        End If

        '-------------------------------------------
        'Testes específicos para o INCLUIR
        If db.TemRegistros("select id from produtos where codigo = '" & Dados.Codigo & "'", 0) Then
            Resultado = ResultadoGravacaoProduto.CodigoJaExiste
        ElseIf db.TemRegistros("select id from produtos where descricao = '" & Dados.Descricao & "'", 0) Then
            Resultado = ResultadoGravacaoProduto.DescricaoJaExiste
        End If

        If Resultado <> ResultadoGravacaoProduto.OK Then
            Return Resultado
        End If
        '-------------------------------------------

        db.Inicia_Insert("produtos")
        db.Insere_Campo("codigo", Dados.Codigo, TiposCampos.Text)
        db.Insere_Campo("descricao", Dados.Descricao, TiposCampos.Text)
        db.Insere_Campo("tipo_produto_id", Dados.TipoProdutoID, TiposCampos.Int)
        db.Insere_Campo("valor_venda", Dados.Valor, TiposCampos.Curr)
        ' Only the insert sets the starting stock; later changes go through
        ' AlteraQuantidadeNoEstoque.
        db.Insere_Campo("qt_disponivel", AcertaSeparador(Dados.EstoqueAtual), TiposCampos.Curr)
        db.Insere_Campo("qt_minimo", Dados.EstoqueMinimo, TiposCampos.Curr)
        db.Insere_Campo("bloquear_acesso", Dados.BloquearAcesso, TiposCampos.Bool)
        db.Insere_Campo("bloquear_tolerancia", Dados.BloquearTolerancia, TiposCampos.Int)
        db.Insere_Campo("criacao_usu_id", minhaSESSAO.DadosUsuario.ID, TiposCampos.Int)
        db.Insere_Campo("criacao_data", Now, TiposCampos.DataHora)

        If db.Atualiza() <= 0 Then
            Return ResultadoGravacaoProduto.RegistroNaoEncontrado
        End If

        ' The new ID is found by looking up the trimmed code just inserted; the code is unique
        ' because of the check above.
        xCod = RetornaID(Dados.Codigo)
        GeraLog(minhaSESSAO, 135, "ID " & xCod.ToString)

        Return ResultadoGravacaoProduto.OK
    End Function

    Public Function AlterarProduto(xID As Integer, Dados As stuPRODUTO) As ResultadoGravacaoProduto
        Dim Resultado As ResultadoGravacaoProduto

        If (New RestricoesCadastros(minhaSESSAO).VerificaRestricaoCadastro(minhaSESSAO.DadosUsuario.ID, RestricoesCadastros.TiposTelasCadastro.Produtos, RestricoesCadastros.TiposAcao.Alterar)) Then
            Return ResultadoGravacaoProduto.OK
        End If

        Dim db As IDBConnection = Cria_Database(minhaSESSAO)

        Resultado = ChecaDados(Dados, db)
        If Resultado <> ResultadoGravacaoProduto.OK Then
            Return Resultado
        End If

        '-------------------------------------------
        'Testes específicos para o ALTERAR
        If db.TemRegistros("select id from produtos where codigo = '" & Dados.Codigo & "' and id <> " & xID.ToString, 0) Then
            Resultado = ResultadoGravacaoProduto.CodigoJaExiste
        ElseIf db.TemRegistros("select id from produtos where descricao = '" & Dados.Descricao & "' and id <> " & xID.ToString, 0) Then
            Resultado = ResultadoGravacaoProduto.DescricaoJaExiste
        End If

        If Resultado <> ResultadoGravacaoProduto.OK Then
            Return Resultado
        End If
        '-------------------------------------------

        db.Inicia_Update("produtos")
        db.Insere_Campo("codigo", Dados.Codigo, TiposCampos.Text)
        db.Insere_Campo("descricao", Dados.Descricao, TiposCampos.Text)
        db.Insere_Campo("tipo_produto_id", Dados.TipoProdutoID, TiposCampos.Int)
        db.Insere_Campo("valor_venda", Dados.Valor, TiposCampos.Curr)
        db.Insere_Campo("qt_minimo", Dados.EstoqueMinimo, TiposCampos.Curr)
        db.Insere_Campo("bloquear_acesso", Dados.BloquearAcesso, TiposCampos.Bool)
        db.Insere_Campo("bloquear_tolerancia", Dados.BloquearTolerancia, TiposCampos.Int)
        db.Insere_Campo("alteracao_usu_id", minhaSESSAO.DadosUsuario.ID, TiposCampos.Int)
        db.Insere_Campo("alteracao_data", Now, TiposCampos.DataHora)
        db.Insere_Where("id", xID, TiposCampos.Int, "=")

        ' Zero affected rows means no product has ID xID.
        If db.Atualiza() <= 0 Then
            Return ResultadoGravacaoProduto.RegistroNaoEncontrado
        End If

        GeraLog(minhaSESSAO, 136, "ID " & xID.ToString)

        Return ResultadoGravacaoProduto.OK
    End Function

    Public Function ExcluirProduto(xID As Integer) As ResultadoExclusaoProduto

        If (New RestricoesCadastros(minhaSESSAO).VerificaRestricaoCadastro(minhaSESSAO.DadosUsuario.ID, RestricoesCadastros.TiposTelasCadastro.Produtos, RestricoesCadastros.TiposAcao.Excluir)) Then
            Return ResultadoExclusaoProduto.OK
        End If

        Dim db As IDBConnection = Cria_Database(minhaSESSAO)

        ' The user check comes before the stock check, so an unknown user gets
        ' UsuarioNaoEncontrado even when the product has stock records.
        If minhaSESSAO.DadosUsuario.ID = 0 Then Return ResultadoExclusaoProduto.UsuarioNaoEncontrado
        ' Any produtos_estoque row that references the product blocks the delete.
        If db.TemRegistros("select id from produtos_estoque where produto_id = " & xID.ToString, 0) Then Return ResultadoExclusaoProduto.RegistrosEmConsumoEstoque

        db.Inicia_Delete("produtos")
        db.Insere_Where("id", xID, TiposCampos.Int, "=")
        If db.Atualiza() <= 0 Then
            Return ResultadoExclusaoProduto.RegistroNaoEncontrado
        End If

        GeraLog(minhaSESSAO, 137, "ID " & xID.ToString)

        Return ResultadoExclusaoProduto.OK
    End Function

    ''' <summary>
    ''' Fills Dados from the first matching row. When nothing is found, Dados is left as the caller
    ''' passed it and False is returned.
    ''' </summary>
    Public Function LocalizarProduto(xID As Integer, ByRef Dados As stuPRODUTO) As Boolean
        Using dt As DataTable = Cria_Database(minhaSESSAO).RetornaTabela("select * from produtos where id = " & xID.ToString, 0)
            If dt.Rows.Count = 0 Then
                Return False
            End If
            LoadData(dt.Rows(0), Dados)

            Return True
        End Using
    End Function

    ''' <summary>
    ''' Returns 0 both when the code fails AntiSQLIn and when no product has that code, so callers
    ''' cannot tell these cases apart.
    ''' </summary>
    Public Function RetornaID(Codigo As String) As Integer
        Dim db As IDBConnection

        db = Cria_Database(minhaSESSAO)

        If db.AntiSQLIn(Codigo) Then
            Return 0
        End If

        Using dt As DataTable = db.RetornaTabela("select id from produtos where codigo = '" & Codigo & "'", 0)
            If dt.Rows.Count() > 0 Then
                Return CInt(dt.Rows(0)("id"))
            End If

            Return 0
        End Using
    End Function

    Public Function RetornarIdPelaDescricao(descricao As String) As Integer
        ' Single quotes are doubled before the text goes into the literal, so "Bala d'agua" is
        ' sent as 'Bala d''agua'. Returns 0 when no row matches.
        Using tabela As DataTable = Cria_Database(minhaSESSAO).RetornaTabela("SELECT id FROM produtos WHERE descricao = '" & Replace(descricao, "'", "''") & "'", 0)
            If tabela.Rows.Count > 0 Then
                Return CInt(tabela.Rows(0)("id"))
            Else
                Return 0
            End If
        End Using
    End Function

    ''' <summary>
    ''' Quantidade is a change, not a new total. With stock 10, -3 writes 7, while -12 gives -2 and
    ''' returns EstoqueMenorQueZero without writing.
    ''' </summary>
    Public Function AlteraQuantidadeNoEstoque(ProdutoID As Integer, Quantidade As Double) As ResultadoAlteracaoQtdEstoque
        Dim xProduto As New stuPRODUTO

        If LocalizarProduto(ProdutoID, xProduto) Then
            Quantidade = xProduto.EstoqueAtual + Quantidade
            If Quantidade < 0 Then
                Return ResultadoAlteracaoQtdEstoque.EstoqueMenorQueZero
            End If

            With Cria_Database(minhaSESSAO)
                .Inicia_Update("produtos")
                .Insere_Campo("qt_disponivel", AcertaSeparador(Quantidade), TiposCampos.Curr)
                .Insere_Where("id", ProdutoID, TiposCampos.Int, "=")
                .Atualiza()
            End With

            Return ResultadoAlteracaoQtdEstoque.Ok
        Else
            Return ResultadoAlteracaoQtdEstoque.RegistroNaoEncontrado
        End If
    End Function

    ''' <summary>
    ''' Copies one produtos row into Data. Only bloquear_tolerancia and the four audit columns are
    ''' checked for DBNull before conversion.
    ''' </summary>
    Private Sub LoadData(dr As DataRow, ByRef Data As stuPRODUTO)
        Data.ID = CInt(dr("id"))
        Data.Codigo = dr("codigo").ToString()
        Data.Descricao = dr("descricao").ToString()
        Data.Valor = CDbl(dr("valor_venda"))
        Data.EstoqueAtual = CDbl(AcertaSeparador(dr("qt_disponivel")))
        Data.EstoqueMinimo = CDbl(dr("qt_minimo"))
        Data.TipoProdutoID = CInt(dr("tipo_produto_id"))
        Data.BloquearAcesso = CBool(dr("bloquear_acesso"))

        If (dr("bloquear_tolerancia") IsNot DBNull.Value) Then
            Data.BloquearTolerancia = CByte(dr("bloquear_tolerancia"))
        Else
            Data.BloquearTolerancia = 0
        End If

        ' When an audit column is NULL, the matching ControleReg field keeps whatever value Data
        ' already held.
        If (dr("criacao_usu_id") IsNot DBNull.Value) Then Data.ControleReg.CriacaoIDUsuario = CInt(dr("criacao_usu_id"))
        If (dr("criacao_data") IsNot DBNull.Value) Then Data.ControleReg.CriacaoData = CDate(dr("criacao_data"))
        If (dr("alteracao_usu_id") IsNot DBNull.Value) Then Data.ControleReg.AlteracaoIDUsuario = CInt(dr("alteracao_usu_id"))
        If (dr("alteracao_data") IsNot DBNull.Value) Then Data.ControleReg.AlteracaoData = CDate(dr("alteracao_data"))
    End Sub

    ''' <summary>
    ''' Dados is ByRef so the trimmed code and description reach the caller. Checks run in order and
    ''' the first failure wins. For example, a code of "   " trims to empty and returns CodigoVazio
    ''' before the description is looked at.
    ''' </summary>
    Private Function ChecaDados(ByRef Dados As stuPRODUTO, xDB As IDBConnection) As ResultadoGravacaoProduto
        ' The null/empty test comes before Trim so that a Nothing string is not trimmed.
        If Not String.IsNullOrEmpty(Dados.Codigo) Then Dados.Codigo = Dados.Codigo.Trim()
        If Not String.IsNullOrEmpty(Dados.Descricao) Then Dados.Descricao = Dados.Descricao.Trim()

        If String.IsNullOrEmpty(Dados.Codigo) Then
            Return ResultadoGravacaoProduto.CodigoVazio
        ElseIf xDB.AntiSQLIn(Dados.Codigo) Then
            Return ResultadoGravacaoProduto.CodigoCaracteresInvalidos
        ElseIf String.IsNullOrEmpty(Dados.Descricao) Then
            Return ResultadoGravacaoProduto.DescricaoVazia
        ElseIf xDB.AntiSQLIn(Dados.Descricao) Then
            Return ResultadoGravacaoProduto.DescricaoCaracteresInvalidos
        ElseIf Dados.TipoProdutoID <= 0 Then
            Return ResultadoGravacaoProduto.TipoProdutoNaoExiste
        ElseIf Dados.Valor < 0 Then
            Return ResultadoGravacaoProduto.ValorMenorZero
        ElseIf Dados.EstoqueMinimo < 0 Then
            Return ResultadoGravacaoProduto.EstoqueMinimoMenorZero
        ElseIf (minhaSESSAO.DadosUsuario.ID = 0) Then
            Return ResultadoGravacaoProduto.UsuarioNaoEncontrado
        End If

        Return ResultadoGravacaoProduto.OK
    End Function

End Class
