' Keeps the layout of the paid-ticket export file as ordered field items in three sections
' (header, detail and footer) and turns it into the export text. Items are loaded from the
' exp_tickets_pagos_layout table into three in-memory lists. Each add, change or removal validates
' the item, renumbers its section and rewrites the whole table from those lists.
' MontarTextoItensLayout walks the header items, then the detail items once per ticket, then the
' footer items, and CriarLinhaTexto formats each field by its type while a running line number and
' ticket number are carried along. Other members feed an editor with grid tables, hints, colored
' previews and translated lists of sections and field types.
Imports Galnelia.Comum.modPUBLICO

Public Class ExportacaoTicketsPagosLayout
   Private m_sessao As Comum.Sessao
   Private m_bancoDados As DBA.IDBConnection
   ''' <summary>
   ''' One list per Secao, all created in the constructor. Because every key exists from the start,
   ''' the rest of the class can index by section without checking for it first.
   ''' </summary>
   Private m_itensLayout As Dictionary(Of ExportacaoTicketsPagosLayout.Secao, List(Of ExportacaoTicketsPagosLayout.TicketPagoLayoutItem))
   ''' <summary>
   ''' Read between fields while MontarTextoItensLayout builds text. Cancelar sets it, and the build
   ''' then returns an empty string.
   ''' </summary>
   Private m_cancelar As Boolean
   ''' <summary>
   ''' Set when CarregarItensLayout fails. SalvarItensLayout then does nothing, so the stored table
   ''' is not replaced by the lists, which were left incomplete when loading failed.
   ''' </summary>
   Private m_falhaCarregamento As Boolean

   Public Sub New(ByVal sessao As Comum.Sessao)
      m_sessao = sessao
      m_bancoDados = Comum.modPUBLICO.Cria_Database(m_sessao)

      ' All three sections are added up front. CarregarItensLayout, MontarTextoItensLayout and
      ' BuscarTotalLinhas look up m_itensLayout(section) directly, so a missing key would throw
      ' there.
      m_itensLayout = New Dictionary(Of Secao, List(Of TicketPagoLayoutItem))
      m_itensLayout.Add(Secao.Cabecalho, New List(Of TicketPagoLayoutItem))
      m_itensLayout.Add(Secao.Detalhe, New List(Of TicketPagoLayoutItem))
      m_itensLayout.Add(Secao.Rodape, New List(Of TicketPagoLayoutItem))
   End Sub

   ''' <summary>
   ''' Fills the section lists from the table. The query sorts by secao and ordem, so each list's
   ''' positions match its stored order. Rows are appended to the lists the constructor created,
   ''' which are not cleared here.
   ''' </summary>
   Public Sub CarregarItensLayout()
      Dim sql As String = MontarSelectLayoutExportacaoTicketsPagos()

      Try
         Using dt As DataTable = m_bancoDados.RetornaTabela(sql, 0)
            For Each dr As DataRow In dt.Rows
               Dim item As New TicketPagoLayoutItem()
               ' Secao is stored as a byte and TipoCampo as Int16, matching the underlying types
               ' of the enums and the conversions in SalvarItensLayout.
               item.Secao = CType(Convert.ToByte(dr("secao")), Secao)
               item.Ordem = Convert.ToInt32(dr("ordem"))
               item.TipoCampo = CType(Convert.ToInt16(dr("tipo_campo")), TipoCampo)
               item.Configuracao = Convert.ToString(dr("configuracao"))

               m_itensLayout(item.Secao).Add(item)
            Next
         End Using
      Catch ex As Exception
         ' Any failure, including an unconvertible column, marks the load as failed. Items read
         ' before the failure stay in the lists.
         m_falhaCarregamento = True
         GravaErro(m_sessao, ex)
      End Try
   End Sub

   ''' <summary>
   ''' Validates the item, then replaces the item with the same Ordem in its section or appends it.
   ''' The section is then renumbered and the whole layout saved. For example, with orders 1, 2, 3,
   ''' an item with Ordem 2 replaces the second entry, while one with Ordem 7 is appended and
   ''' renumbered to 4.
   ''' </summary>
   Public Function AdicionarAlterarItem(ByVal item As TicketPagoLayoutItem) As ResultadoAdicaoAlteracaoItem
      Dim resultadoConsistir As ResultadoAdicaoAlteracaoItem = ConsistirItem(item)
      ' Invalid items change nothing in memory or in the table.
      If resultadoConsistir <> ResultadoAdicaoAlteracaoItem.Ok Then
         Return resultadoConsistir
      End If

      Dim indice As Integer = m_itensLayout(item.Secao).FindIndex(Function(ByVal x As TicketPagoLayoutItem) x.Ordem = item.Ordem)
      If indice <> -1 Then
         m_itensLayout(item.Secao)(indice) = item
      Else
         m_itensLayout(item.Secao).Add(item)
      End If

      ' Renumbering sets Ordem by list position. It also changes the Ordem of the passed item,
      ' because the list holds that same object.
      ReorganizarOrdem(item.Secao)
      SalvarItensLayout()
      Return ResultadoAdicaoAlteracaoItem.Ok
   End Function

   ''' <summary>
   ''' Removes the item with the given order and closes the gap. Orders 1, 2, 3 become 1, 2 after
   ''' removing 2. When no item matches, nothing is renumbered or saved.
   ''' </summary>
   Public Sub RemoverItem(ByVal tipoSecao As Secao, ByVal ordem As Integer)
      Dim indice As Integer = m_itensLayout(tipoSecao).FindIndex(Function(ByVal x As TicketPagoLayoutItem) x.Ordem = ordem)
      If indice <> -1 Then
         m_itensLayout(tipoSecao).RemoveAt(indice)

         ReorganizarOrdem(tipoSecao)
         SalvarItensLayout()
      End If
   End Sub

   ''' <summary>
   ''' Builds the export text section by section. contadorLinhas is the current line number,
   ''' starting at 1. It grows by the count of each line-break item and by one for each
   ''' section-ending CrLf. contadorDetalhe is the 1-based ticket number: it is 0 during the header
   ''' and equals the ticket count in the footer.
   ''' </summary>
   Public Function MontarTextoItensLayout(ByVal filtros As ExportacaoTicketsPagos.FiltroExportacaoTicketsPagos, ByVal dadosTickets As IEnumerable(Of ExportacaoTicketsPagos.DadosTicket), ByVal dadosEmpresa As Empresas.stuEMPRESA) As String
      ' A Cancelar call made before the build is cleared here, so only a call made during the
      ' build stops it.
      m_cancelar = False

      Dim linhas As New Text.StringBuilder()
      Dim contadorLinhas As Integer = 1
      Dim contadorDetalhe As Integer = 0

      For Each item As TicketPagoLayoutItem In m_itensLayout.Item(Secao.Cabecalho).OrderBy(Function(x) x.Ordem)
         If m_cancelar Then Return String.Empty

         linhas.Append(CriarLinhaTexto(item, filtros, dadosTickets, dadosEmpresa, contadorLinhas, contadorDetalhe))
         If item.TipoCampo = TipoCampo.GeralQuebraLinha Then
            contadorLinhas += Convert.ToInt32(item.Configuracao)
         End If
      Next

      ' The header is closed with a CrLf only when it has items. A layout without a header starts
      ' directly with the first ticket.
      If m_itensLayout.Item(Secao.Cabecalho).Count > 0 Then
         linhas.Append(vbCrLf)
         contadorLinhas += 1
      End If

      ' Detail items are repeated once per ticket, and each ticket's text ends with a CrLf even
      ' when the detail section has no items.
      For Each ticket As ExportacaoTicketsPagos.DadosTicket In dadosTickets
         contadorDetalhe += 1

         For Each item As TicketPagoLayoutItem In m_itensLayout.Item(Secao.Detalhe).OrderBy(Function(x) x.Ordem)
            If m_cancelar Then Return String.Empty

            linhas.Append(CriarLinhaTexto(item, filtros, dadosTickets, dadosEmpresa, contadorLinhas, contadorDetalhe))
            If item.TipoCampo = TipoCampo.GeralQuebraLinha Then
               contadorLinhas += Convert.ToInt32(item.Configuracao)
            End If
         Next

         contadorLinhas += 1
         linhas.Append(vbCrLf)
      Next

      ' The footer gets no trailing CrLf, so the text ends right after its last field.
      For Each item As TicketPagoLayoutItem In m_itensLayout.Item(Secao.Rodape).OrderBy(Function(x) x.Ordem)
         If m_cancelar Then Return String.Empty

         linhas.Append(CriarLinhaTexto(item, filtros, dadosTickets, dadosEmpresa, contadorLinhas, contadorDetalhe))
         If item.TipoCampo = TipoCampo.GeralQuebraLinha Then
            contadorLinhas += Convert.ToInt32(item.Configuracao)
         End If
      Next

      Return linhas.ToString()
   End Function

   ''' <summary>
   ''' Gives a grid table of one section's items in list order, with the translated field
   ''' description and the raw TipoCampo in campo_tipo.
   ''' </summary>
   Public Function MontarDataTableSecao(ByVal tipoSecao As Secao) As DataTable
      Dim dtSecao As New DataTable()
      dtSecao.Columns.Add("ordem", GetType(Integer))
      dtSecao.Columns.Add("campo_descricao", GetType(String))
      dtSecao.Columns.Add("campo_configuracao", GetType(String))
      dtSecao.Columns.Add("campo_tipo", GetType(Int16))

      If m_itensLayout.ContainsKey(tipoSecao) Then
         Dim dr As DataRow
         For Each item As TicketPagoLayoutItem In m_itensLayout(tipoSecao)
            dr = dtSecao.NewRow()
            dr.Item("ordem") = item.Ordem
            dr.Item("campo_descricao") = TraduzirEnum(item.TipoCampo)
            dr.Item("campo_configuracao") = item.Configuracao
            dr.Item("campo_tipo") = item.TipoCampo
            dtSecao.Rows.Add(dr)
         Next
      End If

      ' A placeholder row is always appended, even for an empty section. It has ordem 32767, a
      ' translated "add a new line" label, and DBNull in campo_tipo and campo_configuracao, which
      ' sets it apart from real item rows.
      Dim drUltimaLinha As DataRow
      drUltimaLinha = dtSecao.NewRow()
      drUltimaLinha.Item("ordem") = Int16.MaxValue
      drUltimaLinha.Item("campo_descricao") = "<" & m_sessao.TraduzPalavra("Adicionar uma nova linha") & ">"
      dtSecao.Rows.Add(drUltimaLinha)

      Return dtSecao
   End Function

   ''' <summary>
   ''' The table is cleared and refilled from the in-memory lists of all three sections on every
   ''' change, unless loading the layout failed. Failures are only logged.
   ''' </summary>
   Public Sub SalvarItensLayout()
      If m_falhaCarregamento Then Return

      Try
         ' The table is emptied first and then rewritten. Inserts follow the order of the
         ' dictionary's values, one row per item.
         m_bancoDados.Inicia_Delete("exp_tickets_pagos_layout")
         m_bancoDados.Atualiza()

         For Each itensSecao As List(Of TicketPagoLayoutItem) In m_itensLayout.Values
            For Each item As TicketPagoLayoutItem In itensSecao
               m_bancoDados.Inicia_Insert("exp_tickets_pagos_layout")
               m_bancoDados.Insere_Campo("secao", Convert.ToByte(item.Secao), DBA.TiposCampos.int1)
               ' Convert.ToInt16 throws OverflowException for an Ordem above 32767. The catch
               ' below then logs it after the delete has already run.
               m_bancoDados.Insere_Campo("ordem", Convert.ToInt16(item.Ordem), DBA.TiposCampos.int1)
               m_bancoDados.Insere_Campo("tipo_campo", Convert.ToInt16(item.TipoCampo), DBA.TiposCampos.int1)
               m_bancoDados.Insere_Campo("configuracao", item.Configuracao, DBA.TiposCampos.varchar)
               m_bancoDados.Atualiza()
            Next
         Next
      Catch ex As Exception
         GravaErro(m_sessao, ex)
      End Try
   End Sub

   ''' <summary>
   ''' Returns a translated hint for filling the configuration, chosen by the field's format. All
   ''' four formats have a case, so the empty string is reached only if FormatoCampo gains a member.
   ''' </summary>
   Public Function BuscarTextoDica(ByVal tipoCampo As TipoCampo) As String
      Dim formato As FormatoCampo = BuscarFormatoCampo(tipoCampo)

      Select Case formato
         Case Is = FormatoCampo.TextoFixo
            Return m_sessao.TraduzPalavra("Digite o texto que aparecerá fixo nas linhas do arquivo") & ". Ex.: " & m_sessao.TraduzPalavra("TEXTO FIXO").ToUpper() & "."
         Case Is = FormatoCampo.Numerico
            Return m_sessao.TraduzPalavra("Preencha a configuração com 0 (zeros a esquerda), E (alinhado a esquerda) ou D (alinhado a direita) para a quantidade de dígitos") & ". Ex.: 00000."
         Case Is = FormatoCampo.Data
            Return m_sessao.TraduzPalavra("Preencha o formato da data") & ". Ex.: dd/MM/yyyy HH:mm:ss"
         Case Is = FormatoCampo.Texto
            Return m_sessao.TraduzPalavra("Preencha a quantidade de caracteres para o campo") & ". Ex.: 50."
      End Select

      Return String.Empty
   End Function

   ''' <summary>
   ''' Builds a colored preview of one section, one fragment per item in list order. Date fields
   ''' show their format string itself. Other fields repeat a placeholder letter to the width from
   ''' BuscarTamanhoItemTextoExemplo. For example, TicketID with configuration "00000" shows
   ''' "iiiii", and EmpresaNome with "50" shows 50 letters "n". Every TipoCampo member has a case.
   ''' </summary>
   Public Function BuscarTextoExemplo(ByVal tipoSecao As Secao) As List(Of TextoExemplo)
      Dim linhas As New List(Of TextoExemplo)

      For Each item As TicketPagoLayoutItem In m_itensLayout.Item(tipoSecao)
         Dim linha As New TextoExemplo()
         Dim tamanhoItem As Integer = BuscarTamanhoItemTextoExemplo(item.Configuracao, item.TipoCampo)

         Select Case item.TipoCampo
            Case TipoCampo.GeralTextoFixo
               linha.Texto = item.Configuracao
               linha.Cor = Drawing.Color.Black
            Case TipoCampo.GeralDataInicioArquivo
               linha.Texto = item.Configuracao
               linha.Cor = Drawing.Color.Aqua
            Case TipoCampo.GeralDataFinalArquivo
               linha.Texto = item.Configuracao
               linha.Cor = Drawing.Color.YellowGreen
            Case TipoCampo.GeralDataHora
               linha.Texto = item.Configuracao
               linha.Cor = Drawing.Color.SeaGreen
            Case TipoCampo.GeralContador
               linha.Texto = StrDup(tamanhoItem, "c"c)
               linha.Cor = Drawing.Color.Blue
            Case TipoCampo.GeralContadorDetalhe
               linha.Texto = StrDup(tamanhoItem, "c"c)
               linha.Cor = Drawing.Color.Brown
            Case TipoCampo.GeralEspacos
               linha.Texto = StrDup(tamanhoItem, " "c)
               linha.Cor = Drawing.Color.Black
            Case TipoCampo.GeralQuebraLinha
               ' A line-break item previews as its configured number of CrLf pairs, so the preview
               ' breaks where the exported text does.
               linha.Texto = String.Concat(Enumerable.Repeat(vbCrLf, tamanhoItem))
               linha.Cor = Drawing.Color.Black
            Case TipoCampo.GeralTotalLinhas
               linha.Texto = StrDup(tamanhoItem, "t"c)
               linha.Cor = Drawing.Color.Brown
            Case TipoCampo.GeralSomaTicketsInteiro
               linha.Texto = StrDup(tamanhoItem, "s"c)
               linha.Cor = Drawing.Color.Fuchsia
            Case TipoCampo.GeralSomaTicketsDecimal
               linha.Texto = StrDup(tamanhoItem, "s"c)
               linha.Cor = Drawing.Color.Violet
            Case TipoCampo.EmpresaNome
               linha.Texto = StrDup(tamanhoItem, "n"c)
               linha.Cor = Drawing.Color.Goldenrod
            Case TipoCampo.EmpresaCnpj
               linha.Texto = StrDup(tamanhoItem, "c"c)
               linha.Cor = Drawing.Color.Gold
            Case TipoCampo.EmpresaEndereço
               linha.Texto = StrDup(tamanhoItem, "e"c)
               linha.Cor = Drawing.Color.Gray
            Case TipoCampo.EmpresaBairro
               linha.Texto = StrDup(tamanhoItem, "b"c)
               linha.Cor = Drawing.Color.Green
            Case TipoCampo.EmpresaCidade
               linha.Texto = StrDup(tamanhoItem, "c"c)
               linha.Cor = Drawing.Color.Indigo
            Case TipoCampo.EmpresaCep
               linha.Texto = StrDup(tamanhoItem, "c"c)
               linha.Cor = Drawing.Color.Lavender
            Case TipoCampo.TicketValorInteiro
               linha.Texto = StrDup(tamanhoItem, "v"c)
               linha.Cor = Drawing.Color.Magenta
            Case TipoCampo.TicketValorDecimal
               linha.Texto = StrDup(tamanhoItem, "v"c)
               linha.Cor = Drawing.Color.Orange
            Case TipoCampo.TicketDataHora
               linha.Texto = item.Configuracao
               linha.Cor = Drawing.Color.Red
            Case TipoCampo.TicketID
               linha.Texto = StrDup(tamanhoItem, "i"c)
               linha.Cor = Drawing.Color.Navy
            Case TipoCampo.EmpresaInscricao
               linha.Texto = StrDup(tamanhoItem, "i"c)
               linha.Cor = Drawing.Color.Olive
            Case TipoCampo.EmpresaTelefone
               linha.Texto = StrDup(tamanhoItem, "t"c)
               linha.Cor = Drawing.Color.PaleVioletRed
         End Select

         linhas.Add(linha)
      Next

      Return linhas
   End Function

   ''' <summary>
   ''' Maps each section, in enum order, to its translated Description text.
   ''' </summary>
   Public Function BuscarTiposSecao() As Dictionary(Of Secao, String)
      Dim dict As New Dictionary(Of Secao, String)()

      For Each tipoSecao As Secao In [Enum].GetValues(GetType(Secao))
         dict.Add(tipoSecao, m_sessao.TraduzPalavra(RetornaDescricaoValorEnum(tipoSecao)))
      Next

      Return dict
   End Function

   ''' <summary>
   ''' Lists every field type with its translated description, sorted alphabetically by that text.
   ''' The Dictionary is used only to pair values with labels before sorting.
   ''' </summary>
   Public Function BuscarTiposCampo() As IEnumerable(Of KeyValuePair(Of TipoCampo, String))
      Dim dict As New Dictionary(Of TipoCampo, String)

      For Each tipo As TipoCampo In [Enum].GetValues(GetType(TipoCampo))
         dict.Add(tipo, TraduzirEnum(tipo))
      Next

      Dim lista As List(Of KeyValuePair(Of TipoCampo, String)) = dict.ToList()
      Return lista.OrderBy(Function(x) x.Value).ToList()
   End Function

   Public Sub Cancelar()
      m_cancelar = True
   End Sub

   ''' <summary>
   ''' Validation rules by format. Texto needs a positive integer (for example, "50" passes; "0" and
   ''' "abc" fail). TextoFixo needs any non-empty text, spaces included. Numerico and Data need any
   ''' non-blank text. These rules are why later code can convert GeralEspacos and GeralQuebraLinha
   ''' configurations, which are Texto, straight to integers for items that passed here.
   ''' </summary>
   Private Function ConsistirItem(ByVal item As TicketPagoLayoutItem) As ResultadoAdicaoAlteracaoItem
      'Verfica se tipos com formato de texto o preenchimento da configuração com um número válido
      Dim formato As FormatoCampo = BuscarFormatoCampo(item.TipoCampo)
      If formato = FormatoCampo.Texto Then
         Dim valor As Integer
         If Not (Integer.TryParse(item.Configuracao, valor) AndAlso Convert.ToInt32(item.Configuracao) > 0) Then
            Return ResultadoAdicaoAlteracaoItem.ConfiguracaoInvalida
         End If
      End If

      'Verifica se a configuração está preenchida (o texto fixo aceita somente espaços)
      If formato = FormatoCampo.TextoFixo Then
         If String.IsNullOrEmpty(item.Configuracao) Then
            Return ResultadoAdicaoAlteracaoItem.ConfiguracaoInvalida
         End If
      Else
         If String.IsNullOrWhiteSpace(item.Configuracao) Then
            Return ResultadoAdicaoAlteracaoItem.ConfiguracaoInvalida
         End If
      End If

      Return ResultadoAdicaoAlteracaoItem.Ok
   End Function

   ''' <summary>
   ''' Width of a preview fragment. GeralEspacos and GeralQuebraLinha use their number directly.
   ''' Other types use the parsed number when it is non-zero, otherwise the configuration's length.
   ''' So "50" gives 50, while "00000" parses to 0 and falls back to 5.
   ''' </summary>
   Private Function BuscarTamanhoItemTextoExemplo(ByVal configuracao As String, ByVal tipo As ExportacaoTicketsPagosLayout.TipoCampo) As Integer
      If tipo = TipoCampo.GeralEspacos OrElse tipo = TipoCampo.GeralQuebraLinha Then
         Return Convert.ToInt32(configuracao)
      End If

      Dim tamanhoItem As Integer = 0
      Integer.TryParse(configuracao, tamanhoItem)
      If tamanhoItem = 0 Then
         tamanhoItem = configuracao.Length
      End If

      Return tamanhoItem
   End Function

   ''' <summary>
   ''' Maps each field type to the format that drives validation, hints and the formatting route.
   ''' Every type not listed falls to Texto: spaces, line breaks, and company name, address,
   ''' district, city, registration and phone.
   ''' </summary>
   Private Function BuscarFormatoCampo(ByVal tipo As TipoCampo) As FormatoCampo
      Select Case tipo
         Case Is = TipoCampo.GeralTextoFixo : Return FormatoCampo.TextoFixo
         Case Is = TipoCampo.GeralContador, TipoCampo.GeralContadorDetalhe, TipoCampo.GeralTotalLinhas, TipoCampo.GeralSomaTicketsInteiro, _
                   TipoCampo.GeralSomaTicketsDecimal, TipoCampo.EmpresaCnpj, TipoCampo.EmpresaCep, TipoCampo.TicketValorInteiro, _
                   TipoCampo.TicketValorDecimal, TipoCampo.TicketID
            Return FormatoCampo.Numerico
         Case Is = TipoCampo.GeralDataInicioArquivo, TipoCampo.GeralDataFinalArquivo, TipoCampo.GeralDataHora, TipoCampo.TicketDataHora
            Return FormatoCampo.Data
         Case Else : Return FormatoCampo.Texto
      End Select
   End Function

   ''' <summary>
   ''' Counts every configured line break in all sections, plus one line for each non-empty section.
   ''' The detail section counts its breaks and its line once per ticket. For example, a header
   ''' with one break, 3 tickets and a non-empty footer give 1 + 1 + 3 + 1 = 6.
   ''' </summary>
   Private Function BuscarTotalLinhas(ByVal dadosTickets As IEnumerable(Of ExportacaoTicketsPagos.DadosTicket)) As Integer
      Dim quantidadeLinhas As Integer = 0

      For Each tipoSecao As Secao In [Enum].GetValues(GetType(Secao))
         'Conta as quebras de linhas configuradas no layout
         For Each itemLayout As TicketPagoLayoutItem In m_itensLayout(tipoSecao)
            ' Only line-break items add lines here. Their configuration is read as an integer,
            ' just as CriarLinhaTexto does when writing them.
            If itemLayout.TipoCampo = TipoCampo.GeralQuebraLinha Then
               If tipoSecao = Secao.Detalhe Then
                  quantidadeLinhas += Convert.ToInt32(itemLayout.Configuracao) * dadosTickets.Count()
               Else
                  quantidadeLinhas += Convert.ToInt32(itemLayout.Configuracao)
               End If
            End If
         Next

         'Mais adiciona uma linha por seção do arquivo (mesmo que não tenha quebra de linha)
         If m_itensLayout(tipoSecao).Count > 0 Then
            If tipoSecao = Secao.Detalhe Then
               quantidadeLinhas += dadosTickets.Count()
            Else
               quantidadeLinhas += 1
            End If
         End If
      Next

      Return quantidadeLinhas
   End Function

   ''' <summary>
   ''' Sets Ordem to 1, 2, 3… by list position, ignoring the previous values. Replacements keep
   ''' their place, and appended items go last.
   ''' </summary>
   Private Sub ReorganizarOrdem(ByVal tipoSecao As Secao)
      Dim sequencial As Integer = 1
      For Each item As TicketPagoLayoutItem In m_itensLayout(tipoSecao)
         item.Ordem = sequencial
         sequencial += 1
      Next
   End Sub

   ''' <summary>
   ''' Sorting by secao and ordem lets CarregarItensLayout append rows in order without sorting the
   ''' lists.
   ''' </summary>
   Private Function MontarSelectLayoutExportacaoTicketsPagos() As String
      Dim sql As New Text.StringBuilder()
      sql.Append("SELECT ")
      sql.Append("   * ")
      sql.Append("FROM ")
      sql.Append("   exp_tickets_pagos_layout ")
      sql.Append("ORDER BY ")
      sql.Append("   secao, ordem")

      Return sql.ToString()
   End Function

   ''' <summary>
   ''' Formats one layout item. The ticket fields read the ticket at position contadorDetalhe - 1,
   ''' or the first ticket while contadorDetalhe is 0. In the header they therefore show the first
   ''' ticket, and in the footer the last. With no tickets at all, the ticket fields return an empty
   ''' string.
   ''' </summary>
   Private Function CriarLinhaTexto(ByVal item As TicketPagoLayoutItem, ByVal filtros As ExportacaoTicketsPagos.FiltroExportacaoTicketsPagos, ByVal dadosTickets As IEnumerable(Of ExportacaoTicketsPagos.DadosTicket), ByVal dadosEmpresa As Empresas.stuEMPRESA, ByVal contador As Integer, ByVal contadorDetalhe As Integer) As String
      Dim texto As String = String.Empty

      Dim indiceDadoTicket As Integer
      If dadosTickets.Count() > 0 Then
         If contadorDetalhe <= 0 Then
            indiceDadoTicket = 0
         Else
            indiceDadoTicket = contadorDetalhe - 1
         End If
      End If

      Select Case item.TipoCampo
         Case TipoCampo.GeralTextoFixo
            texto = item.Configuracao

         Case TipoCampo.GeralDataInicioArquivo
            texto = CriarLinhaCampoData(filtros.DataHoraInicial, item.Configuracao)

         Case TipoCampo.GeralDataFinalArquivo
            texto = CriarLinhaCampoData(filtros.DataHoraFinal, item.Configuracao)

         Case TipoCampo.GeralDataHora
            ' Uses the clock at the moment each item is written, so separate GeralDataHora items
            ' in one export can differ.
            texto = CriarLinhaCampoData(Now, item.Configuracao)

         Case TipoCampo.GeralContador
            texto = CriarLinhaCampoNumerico(Convert.ToString(contador), item)

         Case TipoCampo.GeralContadorDetalhe
            texto = CriarLinhaCampoNumerico(Convert.ToString(contadorDetalhe), item)

         Case TipoCampo.GeralEspacos
            texto = StrDup(Convert.ToInt32(item.Configuracao), " ")

         Case TipoCampo.GeralQuebraLinha
            ' A configuration of 0 or less runs no iterations and yields an empty string.
            For index As Integer = 0 To Convert.ToInt32(item.Configuracao) - 1
               texto &= vbCrLf
            Next

         Case TipoCampo.GeralTotalLinhas
            ' Recomputed for every occurrence from the layout and the ticket count, not from the
            ' text built so far.
            Dim totalLinhas As Integer = BuscarTotalLinhas(dadosTickets)
            texto = CriarLinhaCampoNumerico(Convert.ToString(totalLinhas), item)

         Case TipoCampo.GeralSomaTicketsInteiro, TipoCampo.GeralSomaTicketsDecimal
            ' Both sum types pass the same total. CriarLinhaCampoNumerico decides from the item's
            ' type whether to keep only the integer form.
            texto = CriarLinhaCampoNumerico(Convert.ToString(dadosTickets.Sum(Function(x) x.Valor)), item)

         Case TipoCampo.EmpresaNome
            texto = CriarLinhaCampoTexto(dadosEmpresa.Nome, item.Configuracao)

         Case TipoCampo.EmpresaCnpj
            texto = CriarLinhaCampoNumerico(dadosEmpresa.CNPJ, item)

         Case TipoCampo.EmpresaEndereço
            texto = CriarLinhaCampoTexto(dadosEmpresa.Endereco, item.Configuracao)

         Case TipoCampo.EmpresaBairro
            texto = CriarLinhaCampoTexto(dadosEmpresa.Bairro, item.Configuracao)

         Case TipoCampo.EmpresaCidade
            texto = CriarLinhaCampoTexto(dadosEmpresa.Cidade, item.Configuracao)

         Case TipoCampo.EmpresaCep
            texto = CriarLinhaCampoNumerico(dadosEmpresa.CEP, item)

         Case TipoCampo.TicketValorInteiro, TipoCampo.TicketValorDecimal
            If dadosTickets.Count() > 0 Then
               texto = CriarLinhaCampoNumerico(Convert.ToString(dadosTickets(indiceDadoTicket).Valor), item)
            End If

         Case TipoCampo.TicketDataHora
            If dadosTickets.Count() > 0 Then
               texto = CriarLinhaCampoData(dadosTickets(indiceDadoTicket).DataHora, item.Configuracao)
            End If

         Case TipoCampo.TicketID
            If dadosTickets.Count() > 0 Then
               texto = CriarLinhaCampoNumerico(dadosTickets(indiceDadoTicket).TicketID.ToString(), item)
            End If

         Case TipoCampo.EmpresaInscricao
            texto = CriarLinhaCampoTexto(dadosEmpresa.Inscricao, item.Configuracao)

         Case TipoCampo.EmpresaTelefone
            texto = CriarLinhaCampoTexto(dadosEmpresa.Telefone, item.Configuracao)
      End Select

      Return texto
   End Function

   ''' <summary>
   ''' An invalid custom date format produces an empty field instead of stopping the export.
   ''' </summary>
   Private Function CriarLinhaCampoData(ByVal data As Date, ByVal configuracao As String) As String
      Try
         Return data.ToString(configuracao)
      Catch ex As FormatException
         Return String.Empty
      End Try
   End Function

   ''' <summary>
   ''' The width is the trimmed length of the configuration, so "00000" gives 5. Money types are
   ''' converted by RetornaInteiroDecimal and zero-padded, then returned before the alignment and
   ''' truncation below, so longer values keep all their characters. Counters are normalised through
   ''' Int32. CNPJ and CEP pass through Somente_Numeros when the configuration starts with "0".
   ''' Other values are used as given.
   ''' </summary>
   Private Function CriarLinhaCampoNumerico(ByVal valor As String, ByVal item As TicketPagoLayoutItem) As String
      Dim linha As String = String.Empty

      Dim tamanho As Integer = item.Configuracao.Trim().Length

      If item.TipoCampo = TipoCampo.GeralSomaTicketsDecimal OrElse
         item.TipoCampo = TipoCampo.GeralSomaTicketsInteiro OrElse
         item.TipoCampo = TipoCampo.TicketValorInteiro OrElse
         item.TipoCampo = TipoCampo.TicketValorDecimal Then

         Dim somenteInteiro As Boolean = (item.TipoCampo = TipoCampo.GeralSomaTicketsInteiro OrElse
                                          item.TipoCampo = TipoCampo.TicketValorInteiro)

         linha = RetornaInteiroDecimal(Convert.ToDouble(valor), somenteInteiro).ToString()
         linha = linha.PadLeft(tamanho, "0"c)
         Return linha

      ElseIf item.TipoCampo = TipoCampo.GeralContador OrElse
         item.TipoCampo = TipoCampo.GeralContadorDetalhe OrElse
         item.TipoCampo = TipoCampo.GeralTotalLinhas Then

         ' Reformats the counter text as an integer. A value such as "007" becomes "7" before
         ' padding.
         linha = Convert.ToString(Convert.ToInt32(valor))

      Else
         If item.Configuracao.StartsWith("0") AndAlso
            (item.TipoCampo = TipoCampo.EmpresaCnpj OrElse
             item.TipoCampo = TipoCampo.EmpresaCep) Then
            linha = Somente_Numeros(valor)
         Else
            linha = valor
         End If
      End If

      ' A leading "D" (either case) pads with spaces on the left, a leading "E" pads with spaces
      ' on the right, and anything else pads with zeros on the left. Counter 7 with "000" gives
      ' "007", and with "D000" gives "   7".
      If item.Configuracao.ToLower().StartsWith("d") Then
         linha = linha.PadLeft(tamanho, " "c)
      ElseIf item.Configuracao.ToLower().StartsWith("e") Then
         linha = linha.PadRight(tamanho, " "c)
      Else
         linha = linha.PadLeft(tamanho, "0"c)
      End If

      ' Longer values keep their rightmost characters. For example, "12345" with width 3 becomes
      ' "345", whatever the alignment.
      If linha.Length > tamanho Then
         linha = linha.Substring(linha.Length - tamanho)
      End If

      Return linha
   End Function

   ''' <summary>
   ''' Fits text to the configured width. "ABC" with "5" gives "ABC  ", and "ABCDEFG" with "5" gives
   ''' "ABCDE". A configuration that is not a positive integer returns the text unchanged, and
   ''' Nothing becomes an empty string.
   ''' </summary>
   Private Function CriarLinhaCampoTexto(ByVal texto As String, ByVal configuracao As String) As String
      If texto Is Nothing Then
         texto = String.Empty
      End If

      Dim tamanho As Integer = 0
      Integer.TryParse(configuracao, tamanho)

      If tamanho > 0 Then
         texto = texto.PadRight(tamanho, " "c)
         If texto.Length > tamanho Then
            texto = texto.Substring(0, tamanho)
         End If
      End If

      Return texto
   End Function

   ''' <summary>
   ''' Splits the Description on "-" and translates each trimmed part separately. The parts are
   ''' rejoined with " - ". In ESPECIAL_MODO_BILHETERIA, "Ticket"/"Tickets" is replaced by
   ''' "Ingresso"/"Ingressos" before translation, so "Ticket - Ticket ID" becomes "Ingresso -
   ''' Ingresso ID". Only the first matching replacement is applied to each part.
   ''' </summary>
   Private Function TraduzirEnum(ByVal valorEnum As [Enum]) As String
      Dim sb As New Text.StringBuilder()
      Dim descricoes() As String = RetornaDescricaoValorEnum(valorEnum).Split(New Char() {"-"c})

      For Each item As String In descricoes
         item = item.Trim()

         If sb.Length > 0 Then
            sb.Append(" - ")
         End If

         If ESPECIAL_MODO_BILHETERIA Then
            If item.Contains("Tickets") Then
               item = item.Replace("Tickets", "Ingressos")
            ElseIf item.Contains("Ticket") Then
               item = item.Replace("Ticket", "Ingresso")
            End If
         End If

         sb.Append(m_sessao.TraduzPalavra(item))
      Next

      Return sb.ToString()
   End Function

   ''' <summary>
   ''' Groups field types for validation, hints and formatting. It is used only inside this class.
   ''' </summary>
   Private Enum FormatoCampo As Byte
      TextoFixo
      Texto
      Numerico
      Data
   End Enum

#Region "Enums públicos"
   Public Enum ResultadoAdicaoAlteracaoItem As Byte
      Ok
      ConfiguracaoInvalida
   End Enum

   ''' <summary>
   ''' The underlying values are stored as bytes in the secao column. The Description texts feed
   ''' BuscarTiposSecao.
   ''' </summary>
   Public Enum Secao As Byte
      <ComponentModel.Description("Cabeçalho")>
      Cabecalho
      <ComponentModel.Description("Detalhe")>
      Detalhe
      <ComponentModel.Description("Rodapé")>
      Rodape
   End Enum

   ''' <summary>
   ''' Members take implicit values 0, 1, 2… in declaration order, and those numbers are what the
   ''' tipo_campo column stores. Inserting or reordering members would change the meaning of saved
   ''' rows. The part before " - " in each Description is translated as its own word by
   ''' TraduzirEnum.
   ''' </summary>
   Public Enum TipoCampo As Int16
      <ComponentModel.Description("Geral - Texto Fixo")>
      GeralTextoFixo
      <ComponentModel.Description("Geral - Data Início do Arquivo")>
      GeralDataInicioArquivo
      <ComponentModel.Description("Geral - Data Final do Arquivo")>
      GeralDataFinalArquivo
      <ComponentModel.Description("Geral - Data e Hora")>
      GeralDataHora
      <ComponentModel.Description("Geral - Contador")>
      GeralContador
      <ComponentModel.Description("Geral - Contador Detalhe")>
      GeralContadorDetalhe
      <ComponentModel.Description("Geral - Espaços")>
      GeralEspacos
      <ComponentModel.Description("Geral - Quebra de Linha")>
      GeralQuebraLinha
      <ComponentModel.Description("Geral - Total de Linhas")>
      GeralTotalLinhas
      <ComponentModel.Description("Geral - Soma Tickets Inteiro")>
      GeralSomaTicketsInteiro
      <ComponentModel.Description("Geral - Soma Tickets Decimal")>
      GeralSomaTicketsDecimal
      <ComponentModel.Description("Empresa - Nome")>
      EmpresaNome
      <ComponentModel.Description("Empresa - CNPJ")>
      EmpresaCnpj
      <ComponentModel.Description("Empresa - Endereço")>
      EmpresaEndereço
      <ComponentModel.Description("Empresa - Bairro")>
      EmpresaBairro
      <ComponentModel.Description("Empresa - Cidade")>
      EmpresaCidade
      <ComponentModel.Description("Empresa - CEP")>
      EmpresaCep
      <ComponentModel.Description("Ticket - Valor Inteiro")>
      TicketValorInteiro
      <ComponentModel.Description("Ticket - Valor Decimal")>
      TicketValorDecimal
      <ComponentModel.Description("Ticket - Data e Hora")>
      TicketDataHora
      <ComponentModel.Description("Ticket - Ticket ID")>
      TicketID
      <ComponentModel.Description("Empresa - Inscrição")>
      EmpresaInscricao
      <ComponentModel.Description("Empresa - Telefone")>
      EmpresaTelefone
   End Enum
#End Region

#Region "Classes públicas"
   ''' <summary>
   ''' One field of the layout. Secao selects its list, and Ordem is its 1-based position after
   ''' ReorganizarOrdem. Configuracao holds the fixed text, width, alignment pattern or date format,
   ''' as required by the field's type.
   ''' </summary>
   Public Class TicketPagoLayoutItem
      Public Property Secao As Secao
      Public Property Ordem As Integer
      Public Property TipoCampo As TipoCampo
      Public Property Configuracao As String
   End Class

   ''' <summary>
   ''' One preview fragment and the color used to tell field types apart in BuscarTextoExemplo.
   ''' </summary>
   Public Class TextoExemplo
      Public Property Texto As String
      Public Property Cor As Drawing.Color
   End Class
#End Region
End Class
