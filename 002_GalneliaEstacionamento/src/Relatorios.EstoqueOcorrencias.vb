' Builds the data for stock, stock-flow, person-state-history and occurrence reports. Each method
' works the same way. It assembles SQL text in a StringBuilder from the filter arguments,
' appending an " and"/" AND" condition for every active filter. Where a subtitle is produced, it
' also appends a matching translated "label: value. " fragment. It then runs the query through
' Consultas.RetornaTabela and post-processes the resulting DataTable. Every method except
' DtOcorrencias packages the table, subtitle and a company logo into a stuRELATORIO, and all of
' them rely on minhaSESSAO for translations, the current user's ID and constructing the helper
' objects.
Imports System.ServiceModel
Imports System.Text
Imports System.Drawing

Imports Galnelia.Comum
Imports Galnelia.Comum.Constantes
Imports Galnelia.DBA

Partial Public Class Relatorios

#Region "Relatórios"

    ''' <summary>
    ''' Lists products with their type, minimum and available quantity. Each active filter adds one
    ''' AND condition to the base join, and the subtitle shows the active filters in order. It is
    ''' empty when no filter is set.
    ''' </summary>
    Public Function DtRelConsumoEstoque(Filtros As stuFILTROS_CONSUMO) As stuRELATORIO

        Dim retorno As New stuRELATORIO

        Dim ConsultaSIC As New Galnelia.Comum.Consultas(minhaSESSAO)
        Dim Strsql As New StringBuilder
        Dim tbTable As DataTable

        Dim Eobjempresa As Empresas = New Empresas(minhaSESSAO, False, False)
        Dim ImageLogo As Image
        Dim sbSubTitulo As New StringBuilder

        ' The products and types are joined through the WHERE clause, so every later condition
        ' starts with " and" and must be appended after this base text.
        Strsql.Append("select p.codigo, p.descricao, t.descricao as tipo, p.qt_minimo, p.qt_disponivel ")
        Strsql.Append("from produtos p, produtos_tipos t ")
        Strsql.Append("where p.tipo_produto_id = t.id")

        ' Double.MinValue means "no stock filter". For example, Estoque = 5 with MenorIgual
        ' appends " and p.qt_disponivel <= " followed by ValorSQL("5"), and the subtitle gets the
        ' translated "Estoque menor ou igual à" plus the value and ". ".
        If Filtros.Estoque > Double.MinValue Then

            Strsql.Append(" and p.qt_disponivel")
            sbSubTitulo.Append(minhaSESSAO.TraduzPalavra("Estoque", False, False))

            ' The operator goes between the column name appended above and the value appended
            ' after the Select, so these three appends must keep this order.
            Select Case Filtros.EstoqueOperador
                Case ConsumoTipoOperador.Igual
                    Strsql.Append(" = ")
                    sbSubTitulo.Append(" ")
                    sbSubTitulo.Append(minhaSESSAO.TraduzPalavra("igual à", False, False).ToLower)
                    sbSubTitulo.Append(" ")
                Case ConsumoTipoOperador.MenorIgual
                    Strsql.Append(" <= ")
                    sbSubTitulo.Append(" ")
                    sbSubTitulo.Append(minhaSESSAO.TraduzPalavra("menor ou igual à", False, False).ToLower)
                    sbSubTitulo.Append(" ")
                Case ConsumoTipoOperador.MaiorIgual
                    Strsql.Append(" >= ")
                    sbSubTitulo.Append(" ")
                    sbSubTitulo.Append(minhaSESSAO.TraduzPalavra("maior ou igual à", False, False).ToLower)
                    sbSubTitulo.Append(" ")
            End Select

            ' The value is formatted twice with different helpers: ValorSQL of the Double's string
            ' form for the query, and AcertaSeparador of the Double for the visible subtitle.
            Strsql.Append(ConsultaSIC.ValorSQL(Filtros.Estoque.ToString))
            sbSubTitulo.Append(AcertaSeparador(Filtros.Estoque))
            sbSubTitulo.Append(". ")

        End If

        ' Works the same way as the stock filter, but on p.valor_venda. That column is only
        ' filtered and is not among the selected columns.
        If Filtros.Preco > Double.MinValue Then

            Strsql.Append(" and p.valor_venda")
            sbSubTitulo.Append(minhaSESSAO.TraduzPalavra("Preço", False, False))

            Select Case Filtros.PrecoOperador
                Case ConsumoTipoOperador.Igual
                    Strsql.Append(" = ")
                    sbSubTitulo.Append(" ")
                    sbSubTitulo.Append(minhaSESSAO.TraduzPalavra("igual à", False, False).ToLower)
                    sbSubTitulo.Append(" ")
                Case ConsumoTipoOperador.MenorIgual
                    Strsql.Append(" <= ")
                    sbSubTitulo.Append(" ")
                    sbSubTitulo.Append(minhaSESSAO.TraduzPalavra("menor ou igual à", False, False).ToLower)
                    sbSubTitulo.Append(" ")
                Case ConsumoTipoOperador.MaiorIgual
                    Strsql.Append(" >= ")
                    sbSubTitulo.Append(" ")
                    sbSubTitulo.Append(minhaSESSAO.TraduzPalavra("maior ou igual à", False, False).ToLower)
                    sbSubTitulo.Append(" ")
            End Select

            Strsql.Append(ConsultaSIC.ValorSQL(Filtros.Preco.ToString))
            sbSubTitulo.Append(AcertaSeparador(Filtros.Preco))
            sbSubTitulo.Append(". ")

        End If

        ' Any ID of 0 or less leaves this filter off. The subtitle shows the caller-supplied
        ' ProdutoNome, not a name read from the database.
        If Filtros.ProdutoID > 0 Then

            Strsql.Append(" and p.id = ")
            Strsql.Append(Filtros.ProdutoID.ToString)

            sbSubTitulo.Append(minhaSESSAO.TraduzPalavra("Produto", True, False))
            sbSubTitulo.Append(":")
            sbSubTitulo.Append(Filtros.ProdutoNome)
            sbSubTitulo.Append(". ")

        End If

        If Filtros.TipoProdutoID > 0 Then

            Strsql.Append(" and t.id = ")
            Strsql.Append(Filtros.TipoProdutoID.ToString)

            sbSubTitulo.Append(minhaSESSAO.TraduzPalavra("Tipo de Produto", True, False))
            sbSubTitulo.Append(":")
            sbSubTitulo.Append(Filtros.TipoProdutoNome)
            sbSubTitulo.Append(". ")

        End If

        ' Uses a strict comparison, so a product whose available quantity equals its minimum is
        ' excluded. With qt_minimo 10, a product with 9 appears and one with 10 does not.
        If Filtros.SomenteProdutosParaReposicao Then

            Strsql.Append(" and p.qt_disponivel < p.qt_minimo")

            sbSubTitulo.Append(minhaSESSAO.TraduzPalavra("Somente produtos para reposição", False, False))
            sbSubTitulo.Append(". ")

        End If

        ' For any other Ordenacao value no ORDER BY is appended, and the row order is left to the
        ' database.
        Select Case Filtros.Ordenacao

            Case ConsumoTipoOrdem.Codigo
                Strsql.Append(" order by p.codigo")
            Case ConsumoTipoOrdem.Descricao
                Strsql.Append(" order by p.descricao")

        End Select

        tbTable = ConsultaSIC.RetornaTabela(Strsql.ToString(), 0, False)
        ' The logo is always taken for company 1, whatever the filters select.
        ImageLogo = Eobjempresa.RetornaLogo(1)

        retorno.DataTable = tbTable
        retorno.Subtitulo = sbSubTitulo.ToString
        retorno.Logo = ImageLogo

        Return retorno

    End Function

    ''' <summary>
    ''' Lists the stock movements of each product within a date range. Before each product's first
    ''' movement it inserts an "Estoque Inicial" row holding the sum of that product's movements
    ''' dated before the range start. Products with no movement in the range do not appear at all,
    ''' because the movements table is part of the join.
    ''' </summary>
    Public Function DtRelConsumoFluxoEstoque(Filtros As stuFILTROS_CONSUMO) As stuRELATORIO

        Dim retorno As New stuRELATORIO

        Dim ConsultaSIC As New Galnelia.Comum.Consultas(minhaSESSAO)
        Dim Strsql As New StringBuilder
        Dim tbTable As DataTable
        Dim Eobjempresa As Empresas = New Empresas(minhaSESSAO, False, False)
        Dim sbSubTitulo As New StringBuilder
        Dim ImageLogo As Image

        Dim ProdutoIdAnterior As Integer = 0
        Dim Quant As Double
        Dim addList As New List(Of Object())
        Dim addRow1 As DataRow

        Strsql.Append("select p.id, p.codigo, p.descricao, t.descricao as tipo, p.qt_minimo, p.qt_disponivel, ")
        Strsql.Append("c.data, c.hora, c.obs, c.quantidade ")
        Strsql.Append("from produtos p, produtos_tipos t, produtos_estoque c ")
        Strsql.Append("where p.tipo_produto_id = t.id and c.produto_id = p.id")

        ' Both date limits are inclusive on c.data.
        Strsql.Append(" and c.data >= ")
        Strsql.Append(ConsultaSIC.DataSQL(Filtros.FluxoEstoqueDataIni))

        Strsql.Append(" and c.data <= ")
        Strsql.Append(ConsultaSIC.DataSQL(Filtros.FluxoEstoqueDataFim))


        sbSubTitulo.Append(minhaSESSAO.TraduzPalavra("De", False, False))
        sbSubTitulo.Append(" ")
        sbSubTitulo.Append(Filtros.FluxoEstoqueDataIni.ToString("dd/MM/yyyy"))
        sbSubTitulo.Append(" ")
        sbSubTitulo.Append(minhaSESSAO.TraduzPalavra("até", False, False).ToLower)
        sbSubTitulo.Append(" ")
        sbSubTitulo.Append(Filtros.FluxoEstoqueDataFim.ToString("dd/MM/yyyy"))
        sbSubTitulo.Append(". ")

        ' Restricts the movements to those created by the given user, and names that user in the
        ' subtitle.
        If Filtros.FluxoEstoqueUsuarioCriacaoID > 0 Then

            Strsql.Append(" and c.criacao_usu_id = ")
            Strsql.Append(Filtros.FluxoEstoqueUsuarioCriacaoID.ToString)

            sbSubTitulo.Append(minhaSESSAO.TraduzPalavra("Usuário", False, False) & ": ")
            sbSubTitulo.Append(Filtros.FluxoEstoqueUsuarioCriacaoNome)
            sbSubTitulo.Append(". ")

        End If

        If Filtros.Estoque > Double.MinValue Then

            Strsql.Append(" and p.qt_disponivel")
            sbSubTitulo.Append(minhaSESSAO.TraduzPalavra("Estoque", False, False))

            Select Case Filtros.EstoqueOperador
                Case ConsumoTipoOperador.Igual
                    Strsql.Append(" = ")
                    sbSubTitulo.Append(" ")
                    sbSubTitulo.Append(minhaSESSAO.TraduzPalavra("igual à", False, False).ToLower)
                    sbSubTitulo.Append(" ")
                Case ConsumoTipoOperador.MenorIgual
                    Strsql.Append(" <= ")
                    sbSubTitulo.Append(" ")
                    sbSubTitulo.Append(minhaSESSAO.TraduzPalavra("menor ou igual à", False, False).ToLower)
                    sbSubTitulo.Append(" ")
                Case ConsumoTipoOperador.MaiorIgual
                    Strsql.Append(" >= ")
                    sbSubTitulo.Append(" ")
                    sbSubTitulo.Append(minhaSESSAO.TraduzPalavra("maior ou igual à", False, False).ToLower)
                    sbSubTitulo.Append(" ")
            End Select

            Strsql.Append(ConsultaSIC.ValorSQL(Filtros.Estoque.ToString))
            sbSubTitulo.Append(AcertaSeparador(Filtros.Estoque))
            sbSubTitulo.Append(". ")

        End If

        If Filtros.Preco > Double.MinValue Then

            Strsql.Append(" and p.valor_venda")
            sbSubTitulo.Append(minhaSESSAO.TraduzPalavra("Preço", False, False))

            Select Case Filtros.PrecoOperador
                Case ConsumoTipoOperador.Igual
                    Strsql.Append(" = ")
                    sbSubTitulo.Append(" ")
                    sbSubTitulo.Append(minhaSESSAO.TraduzPalavra("igual à", False, False).ToLower)
                    sbSubTitulo.Append(" ")
                Case ConsumoTipoOperador.MenorIgual
                    Strsql.Append(" <= ")
                    sbSubTitulo.Append(" ")
                    sbSubTitulo.Append(minhaSESSAO.TraduzPalavra("menor ou igual à", False, False).ToLower)
                    sbSubTitulo.Append(" ")
                Case ConsumoTipoOperador.MaiorIgual
                    Strsql.Append(" >= ")
                    sbSubTitulo.Append(" ")
                    sbSubTitulo.Append(minhaSESSAO.TraduzPalavra("maior ou igual à", False, False).ToLower)
                    sbSubTitulo.Append(" ")
            End Select

            Strsql.Append(ConsultaSIC.ValorSQL(Filtros.Preco.ToString))
            sbSubTitulo.Append(AcertaSeparador(Filtros.Preco))
            sbSubTitulo.Append(". ")

        End If

        If Filtros.ProdutoID > 0 Then

            Strsql.Append(" and p.id = ")
            Strsql.Append(Filtros.ProdutoID.ToString)

            sbSubTitulo.Append(minhaSESSAO.TraduzPalavra("Produto", True, False))
            sbSubTitulo.Append(":")
            sbSubTitulo.Append(Filtros.ProdutoNome)
            sbSubTitulo.Append(". ")

        End If

        If Filtros.TipoProdutoID > 0 Then

            Strsql.Append(" and t.id = ")
            Strsql.Append(Filtros.TipoProdutoID.ToString)

            sbSubTitulo.Append(minhaSESSAO.TraduzPalavra("Tipo de Produto", True, False))
            sbSubTitulo.Append(":")
            sbSubTitulo.Append(Filtros.TipoProdutoNome)
            sbSubTitulo.Append(". ")

        End If

        If Filtros.SomenteProdutosParaReposicao Then

            Strsql.Append(" and p.qt_disponivel < p.qt_minimo")

            sbSubTitulo.Append(minhaSESSAO.TraduzPalavra("Somente produtos para reposição", False, False))
            sbSubTitulo.Append(". ")


        End If

        Select Case Filtros.Ordenacao

            Case ConsumoTipoOrdem.Codigo
                Strsql.Append(" order by p.codigo")
            Case ConsumoTipoOrdem.Descricao
                Strsql.Append(" order by p.descricao")

        End Select

        ' Appended after the Select so each product's movements come out in date and time order.
        ' The grouping loop below detects a new product only when the id differs from the previous
        ' row, so it relies on ordering by product first.
        Strsql.Append(", c.data, c.hora")

        tbTable = ConsultaSIC.RetornaTabela(Strsql.ToString(), 0, False)

        ' The opening-stock rows get DBNull in data and hora, so both columns must accept nulls
        ' before those rows are inserted.
        tbTable.Columns("data").AllowDBNull = True
        tbTable.Columns("hora").AllowDBNull = True

        ' ProdutoIdAnterior starts at 0, so the first row starts a new product unless its id is 0.
        For i As Integer = 0 To tbTable.Rows.Count - 1

            If CInt(tbTable.Rows(i).Item("id")) <> ProdutoIdAnterior Then

                ProdutoIdAnterior = tbTable.Rows(i).Item("id")

                ' Clears and reuses the main query's builder; the main query has already run, so
                ' its text is no longer needed.
                Strsql.Length = 0
                ' With no earlier movements SUM returns NULL, which is turned into 0 below. For
                ' example, earlier quantities of 10 and 4 give an opening value of 14.
                Strsql.Append("select sum(quantidade) as estoque_inicial from produtos_estoque where produto_id = ")
                Strsql.Append(ProdutoIdAnterior.ToString)
                Strsql.Append(" and data < ")
                Strsql.Append(ConsultaSIC.DataSQL(Filtros.FluxoEstoqueDataIni))

                Using tbRes = ConsultaSIC.RetornaTabela(Strsql.ToString, 0, False)

                    If tbRes.Rows(0).Item("estoque_inicial") Is DBNull.Value Then
                        Quant = 0
                    Else
                        Quant = tbRes.Rows(0).Item("estoque_inicial")
                    End If

                    ' The new row copies the product columns of the product's first movement row.
                    ' Date and time are then blanked, obs gets the translated label and quantidade
                    ' gets the computed sum. The row stays detached until the insertion loop
                    ' below.
                    addRow1 = tbTable.NewRow
                    addRow1.ItemArray = tbTable.Rows(i).ItemArray
                    addRow1.Item("data") = DBNull.Value
                    addRow1.Item("hora") = DBNull.Value
                    addRow1.Item("obs") = minhaSESSAO.TraduzPalavra("Estoque Inicial", False, False)
                    addRow1.Item("quantidade") = Quant

                    ' Stores the row together with the index of the product's first movement.
                    ' Inserting now would shift the indexes the loop is still walking.
                    addList.Add({addRow1, i})

                End Using

            End If

        Next

        ' Inserting from the last recorded index back to the first keeps the earlier indexes
        ' valid. With recorded indexes 0 and 3, inserting at 3 and then at 0 puts each opening row
        ' before its product's original first movement. Going forward instead would move the
        ' second product's first row to position 4 before its insertion.
        For i As Integer = addList.Count - 1 To 0 Step -1
            tbTable.Rows.InsertAt(addList(i)(0), addList(i)(1))
        Next

        ImageLogo = Eobjempresa.RetornaLogo(1)

        retorno.DataTable = tbTable
        retorno.Subtitulo = sbSubTitulo.ToString
        retorno.Logo = ImageLogo

        Return retorno

    End Function

    ''' <summary>
    ''' Lists state changes of people in a date period. A tipoData of 0 filters on the start date,
    ''' and any other value filters on the end date. A pessoaID of Nothing means all people, limited
    ''' by the user's company restrictions, and an estado without a value means all states.
    ''' </summary>
    Public Function RelatorioHistoricoEstado(tipoData As Byte, dataIni As Date, dataFim As Date, pessoaID As Object, pessoaNome As String, estado As Integer?) As stuRELATORIO

        Dim sbSubTitulo As New System.Text.StringBuilder
        Dim sbComando As New System.Text.StringBuilder

        Dim consulta As New Galnelia.Comum.Consultas(minhaSESSAO)

        Dim tabela As DataTable

        Dim userRestricao As New Galnelia.Comum.Usuarios(minhaSESSAO)
        Dim restricao As String

        Dim empresa As New Empresas(minhaSESSAO, False, False)
        Dim empresasID As Integer
        Dim imagem As Image = Nothing

        Dim campo As String

        If tipoData = 0 Then
            campo = "h.data_inicio"
        Else
            campo = "h.data_fim"
        End If

        'Monta a sql de consulta
        sbComando.Append("SELECT p.nome, p.empresa_id, ")
        sbComando.Append("h.estado, h.data_inicio, h.hora_inicio, h.data_fim, h.hora_fim ")
        sbComando.Append("FROM estado_historico h ")
        sbComando.Append("INNER JOIN pessoas p ON p.id = h.pessoa_id ")

        ' Both limits are inclusive. When filtering on h.data_fim, rows whose end date is NULL
        ' fail both comparisons in SQL and are left out.
        sbComando.Append("WHERE ")
        sbComando.Append(campo)
        sbComando.Append(" >= ")
        sbComando.Append(consulta.DataSQL(dataIni))

        sbComando.Append(" AND ")
        sbComando.Append(campo)
        sbComando.Append(" <= ")
        sbComando.Append(consulta.DataSQL(dataFim))

        'Monta o SubTítulo com as informações do filtro
        sbSubTitulo.Append(minhaSESSAO.TraduzPalavra("Período", False, False))
        sbSubTitulo.Append(": ")

        sbSubTitulo.Append(minhaSESSAO.TraduzPalavra("De", False, False))
        sbSubTitulo.Append(" ")
        sbSubTitulo.Append(dataIni.ToString("dd/MM/yyyy"))

        sbSubTitulo.Append(" ")
        sbSubTitulo.Append(minhaSESSAO.TraduzPalavra("até", False, False))
        sbSubTitulo.Append(" ")
        sbSubTitulo.Append(dataFim.ToString("dd/MM/yyyy"))

        sbSubTitulo.Append(". ")

        'Verifica se a pessoa foi selecionada
        If pessoaID IsNot Nothing Then

            sbComando.Append(" AND h.pessoa_id = ")
            ' pessoaID arrives as Object and is converted to a 64-bit integer, so only numeric IDs
            ' become part of the SQL text.
            sbComando.Append(Convert.ToInt64(pessoaID).ToString)

            sbSubTitulo.Append(minhaSESSAO.TraduzPalavra("Pessoa", False, False))
            sbSubTitulo.Append(": ")
            sbSubTitulo.Append(pessoaNome)

            sbSubTitulo.Append(". ")

        Else 'Se não foi selecionada uma pessoa, aplica a restrição de empresas do usuário

            ' The user's company restriction applies only when no person is chosen; a selected
            ' person's history is shown without it. The returned text is placed directly after
            ' "in", so it must already be a valid SQL list.
            restricao = userRestricao.RetornaRestricoesEmpresas(minhaSESSAO.DadosUsuario.ID)

            If Not String.IsNullOrEmpty(restricao) Then

                sbComando.Append(" AND p.empresa_id in ")
                sbComando.Append(restricao)

            End If

        End If

        'Verifica se o estado foi selecionado
        If estado.HasValue Then

            sbComando.Append(" AND h.estado = ")
            sbComando.Append(estado)

            sbSubTitulo.Append(minhaSESSAO.TraduzPalavra("Estado", False, False))
            sbSubTitulo.Append(": ")

            ' A value matching none of the four states adds nothing after "Estado: " except the
            ' closing ". ".
            Select Case estado

                Case TipoEstadoPessoa.Ativo
                    sbSubTitulo.Append(minhaSESSAO.TraduzPalavra("Ativo", False, False))
                Case TipoEstadoPessoa.Bloqueado
                    sbSubTitulo.Append(minhaSESSAO.TraduzPalavra("Bloqueado", False, False))
                Case TipoEstadoPessoa.Desligado
                    sbSubTitulo.Append(minhaSESSAO.TraduzPalavra("Desligado", False, False))
                Case TipoEstadoPessoa.Livre
                    sbSubTitulo.Append(minhaSESSAO.TraduzPalavra("Livre", False, False))

            End Select

            sbSubTitulo.Append(". ")

        End If

        'Monta ordem da consulta
        sbComando.Append(" ORDER BY p.nome, h.data_inicio, h.hora_inicio, h.id")


        'Obtém dados da consulta
        tabela = consulta.RetornaTabela(sbComando.ToString, 0, False)

        ' Adds a text column for the translated state name. Rows whose estado is NULL or outside
        ' the four known values keep it empty.
        tabela.Columns.Add("descricaoEstado")

        For Each linha As DataRow In tabela.Rows

            If IsDBNull(linha.Item("estado")) = False Then

                Select Case CByte(linha.Item("estado"))

                    Case TipoEstadoPessoa.Ativo
                        linha.Item("descricaoEstado") = minhaSESSAO.TraduzPalavra("Ativo", False, False)

                    Case TipoEstadoPessoa.Bloqueado
                        linha.Item("descricaoEstado") = minhaSESSAO.TraduzPalavra("Bloqueado", False, False)

                    Case TipoEstadoPessoa.Desligado
                        linha.Item("descricaoEstado") = minhaSESSAO.TraduzPalavra("Desligado", False, False)

                    Case TipoEstadoPessoa.Livre
                        linha.Item("descricaoEstado") = minhaSESSAO.TraduzPalavra("Livre", False, False)

                End Select

            End If

        Next


        'Obtém ID da empresa do relatório
        If tabela.Rows.Count > 0 Then
            ' The logo's company comes from the first row, which under the name ordering is the
            ' alphabetically first person's company. An empty result falls back to company 1.
            empresasID = tabela.Rows(0).Item("empresa_id")
        Else
            empresasID = 1
        End If

        'Obtém logo para relatório
        imagem = empresa.RetornaLogo(empresasID)

        Return New stuRELATORIO With {.DataTable = tabela,
                                      .Subtitulo = sbSubTitulo.ToString,
                                      .Logo = imagem}

    End Function

    ''' <summary>
    ''' Returns the occurrences as a plain DataTable without subtitle or logo. Occurrences whose
    ''' vigilante is in the Desligado state are excluded. Each ID filter applies only when greater
    ''' than 0. Company and classification filters fall back to the current user's restrictions when
    ''' their ID is 0 or less.
    ''' </summary>
    Public Function DtOcorrencias(DataIni As Date, DataFim As Date, HoraInicio As String, HoraFim As String, VigilanteId As Integer, LocalID As Integer, EmpresaId As Integer, TipoOcorrenciaId As Integer, PessoaID As Integer, ClassificacaoID As Integer) As DataTable

        Dim Strsql As New StringBuilder
        Dim objcon As New Galnelia.Comum.Consultas(minhaSESSAO)
        Dim objUsuarios As New Galnelia.Comum.Usuarios(minhaSESSAO)

        Strsql.Append("select o.id, o.data, o.hora, o.descricao as descricao, p.nome as vigilante , l.descricao as local_descricao, ")
        Strsql.Append("o.tipo_ocorrencia_id, toc.descricao as tipo_ocorrencia_descricao, o.local_complemento ")

        Strsql.Append("from ocorrencias o ")
        Strsql.Append("INNER JOIN tipos_ocorrencias toc on toc.id = o.tipo_ocorrencia_id ")
        Strsql.Append("INNER JOIN pessoas p on p.id = o.vigilante_id ")
        Strsql.Append("INNER JOIN locais l on l.id = o.local_id ")

        ' The link table is joined only when filtering by person, because the condition appended
        ' later on op.pessoa_id needs this alias; the two must stay enabled by the same test.
        If PessoaID > 0 Then Strsql.Append("INNER JOIN ocorrencias_pessoas op on op.ocorrencias_id = o.id ")

        Strsql.Append("where p.estado <> ")
        Strsql.Append(TipoEstadoPessoa.Desligado)

        If IsDate(DataIni) And IsDate(DataFim) Then

            Strsql.Append(" and o.data >= ")
            Strsql.Append(objcon.DataSQL(DataIni))

            Strsql.Append(" and o.data <= ")
            Strsql.Append(objcon.DataSQL(DataFim))
        End If

        ' The time filter applies only when both strings are recognised as times. Each time is
        ' converted with Segundos before being compared with o.hora.
        If IsDate(HoraInicio) And IsDate(HoraFim) Then

            Strsql.Append(" and o.hora >= ")
            Strsql.Append(Segundos(HoraInicio))

            Strsql.Append(" and o.hora <= ")
            Strsql.Append(Segundos(HoraFim))

        End If

        If VigilanteId > 0 Then
            Strsql.Append(" and o.vigilante_id = ")
            Strsql.Append(VigilanteId.ToString)
        End If

        If PessoaID > 0 Then
            Strsql.Append(" and op.pessoa_id = ")
            Strsql.Append(PessoaID.ToString)
        End If

        If LocalID > 0 Then
            Strsql.Append(" and o.local_id = ")
            Strsql.Append(LocalID.ToString)
        End If

        If TipoOcorrenciaId > 0 Then
            Strsql.Append(" and o.tipo_ocorrencia_id = ")
            Strsql.Append(TipoOcorrenciaId.ToString)
        End If

        Dim restricao As String

        ' An explicit company overrides the user's restriction list. When none is given, the
        ' restriction string, if not empty, is used as an IN list.
        If EmpresaId > 0 Then
            Strsql.Append(" and p.empresa_id = ")
            Strsql.Append(EmpresaId.ToString)
        Else

            restricao = objUsuarios.RetornaRestricoesEmpresas(minhaSESSAO.DadosUsuario.ID)
            If restricao <> "" Then
                Strsql.Append(" and p.empresa_id in ")
                Strsql.Append(restricao)
            End If

        End If

        ' Works the same way as the company filter, but on the vigilante's classification, using
        ' the user's classification restrictions as the fallback.
        If ClassificacaoID > 0 Then
            Strsql.Append(" and p.classificacao_id = ")
            Strsql.Append(ClassificacaoID)
        Else

            restricao = objUsuarios.RetornaRestricoesClassif(minhaSESSAO.DadosUsuario.ID)
            If restricao <> "" Then
                Strsql.Append(" and p.classificacao_id in ")
                Strsql.Append(restricao)
            End If

        End If

        Strsql.Append(" order by data, hora")

        Dim tbOcorrencia As DataTable = objcon.RetornaTabela(Strsql.ToString, 0, False)

        'Coloca como caráter o horário 
        tbOcorrencia.Columns.Add("hora_c", GetType(String))

        For i As Integer = 0 To tbOcorrencia.Rows.Count - 1
            With tbOcorrencia.Rows(i)
                .Item("hora_c") = HoraSegundos(.Item("hora"))
            End With
        Next

        Return tbOcorrencia

    End Function

    ''' <summary>
    ''' Builds the occurrence report for a date range with optional vigilante, place and type
    ''' filters. Unlike DtOcorrencias, it applies neither the Desligado exclusion nor the user's
    ''' company or classification restrictions. It also appends the names of the people linked to
    ''' each occurrence to its description.
    ''' </summary>
    Public Function DtRelOcorrencias(DataIni As Date, DataFim As Date, VigilanteId As Integer, VigilanteNome As String, LocalID As Integer, LocalNome As String, TipoOcorrenciaID As Integer, TipoOcorrenciaNome As String, TipoRelatorio As Integer) As stuRELATORIO

        Dim Strsql As New StringBuilder
        Dim sbSubTitulo As New StringBuilder
        Dim objcon As New Galnelia.Comum.Consultas(minhaSESSAO)
        Dim usuarios As New Galnelia.Comum.Usuarios(minhaSESSAO)
        Dim objEmpresa As New Empresas(minhaSESSAO, False, False)

        Strsql.Append("select o.id, o.data, o.hora, o.descricao as descricao, p.nome as vigilante, l.descricao as local_descricao, ")
        Strsql.Append("o.tipo_ocorrencia_id, toc.descricao as tipo_ocorrencia_descricao, o.local_complemento ")
        Strsql.Append("from ocorrencias o ")
        Strsql.Append("INNER JOIN tipos_ocorrencias toc on toc.id = o.tipo_ocorrencia_id ")
        Strsql.Append("INNER JOIN pessoas p on p.id = o.vigilante_id ")
        Strsql.Append("INNER JOIN locais l on l.id = o.local_id ")

        Strsql.Append("where o.data >= ")
        Strsql.Append(objcon.DataSQL(DataIni))

        Strsql.Append(" and o.data <= ")
        Strsql.Append(objcon.DataSQL(DataFim))

        sbSubTitulo.Append(minhaSESSAO.TraduzPalavra("De", False, False))
        sbSubTitulo.Append(" ")
        sbSubTitulo.Append(DataIni.ToString("dd/MM/yyyy"))
        sbSubTitulo.Append(" ")
        sbSubTitulo.Append(minhaSESSAO.TraduzPalavra("até", False, False).ToLower)
        sbSubTitulo.Append(" ")
        sbSubTitulo.Append(DataFim.ToString("dd/MM/yyyy"))
        sbSubTitulo.Append(". ")

        If VigilanteId > 0 Then
            Strsql.Append(" and o.vigilante_id = ")
            Strsql.Append(VigilanteId.ToString)

            sbSubTitulo.Append(minhaSESSAO.TraduzPalavra("Vigilante", False, False) & ": ")
            sbSubTitulo.Append(VigilanteNome.ToString)
            sbSubTitulo.Append(".")
        End If

        If LocalID > 0 Then
            Strsql.Append(" and o.local_id = ")
            Strsql.Append(LocalID.ToString)

            sbSubTitulo.Append(minhaSESSAO.TraduzPalavra("Local", False, False) & ": ")
            sbSubTitulo.Append(LocalNome.ToString)
            sbSubTitulo.Append(".")
        End If

        If TipoOcorrenciaID > 0 Then
            Strsql.Append(" and o.tipo_ocorrencia_id = ")
            Strsql.Append(TipoOcorrenciaID.ToString)

            sbSubTitulo.Append(minhaSESSAO.TraduzPalavra("Tipo de ocorrência", False, False) & ": ")
            sbSubTitulo.Append(TipoOcorrenciaNome.ToString)
            sbSubTitulo.Append(".")
        End If

        Strsql.Append(" order by ")

        ' A TipoRelatorio of 1 orders by occurrence type first, so occurrences of the same type
        ' are adjacent. Any other value orders by date and time only.
        If TipoRelatorio = 1 Then
            Strsql.Append("tipo_ocorrencia_descricao, ")
        End If

        Strsql.Append("data, hora")

        Dim tbOcorrencia As DataTable = objcon.RetornaTabela(Strsql.ToString, 0, False)

        'Coloca como caráter o horário 
        tbOcorrencia.Columns.Add("hora_c", GetType(String))

        For i As Integer = 0 To tbOcorrencia.Rows.Count - 1
            With tbOcorrencia.Rows(i)
                .Item("hora_c") = HoraSegundos(.Item("hora"))
            End With
        Next

        Dim pessoas As List(Of String) = New List(Of String)
        Dim pessoasEnvolvidas As String = minhaSESSAO.TraduzPalavra("Pessoas envolvidas", False, False) & ": "
        Dim tbPessoasEnvolvidas As DataTable

        ' The description column is made writable and widened to 5000 characters so that the
        ' rewrite below is accepted, whatever limits the column came with from the query.
        tbOcorrencia.Columns("descricao").ReadOnly = False
        tbOcorrencia.Columns("descricao").MaxLength = 5000

        For Each linha As DataRow In tbOcorrencia.Rows

            ' Runs one extra query per occurrence to fetch the names of the people linked to it.
            tbPessoasEnvolvidas = objcon.RetornaTabela("SELECT p.nome FROM pessoas p INNER JOIN ocorrencias_pessoas op ON op.pessoa_id = p.id WHERE op.ocorrencias_id = " & linha("id").ToString, 0, False)

            If tbPessoasEnvolvidas.Rows.Count <> 0 Then

                ' The list is reused across occurrences, so it is cleared before collecting each
                ' occurrence's names.
                pessoas.Clear()

                For Each linhaP As DataRow In tbPessoasEnvolvidas.Rows
                    pessoas.Add(linhaP("nome").ToString)
                Next

                ' For two linked people named A and B, the description becomes its original text,
                ' two line breaks, then the translated "Pessoas envolvidas: " followed by "A, B".
                ' Occurrences without linked people keep their text unchanged.
                linha("descricao") = linha("descricao").ToString & vbNewLine & vbNewLine & pessoasEnvolvidas & String.Join(", ", pessoas.ToArray)

            End If

        Next

        Dim imageLogo As Image

        ' As in the stock reports, the logo is always taken for company 1.
        imageLogo = objEmpresa.RetornaLogo(1)

        Return New stuRELATORIO With {.DataTable = tbOcorrencia,
                                      .Subtitulo = sbSubTitulo.ToString,
                                      .Logo = imageLogo}

    End Function

#End Region

End Class
