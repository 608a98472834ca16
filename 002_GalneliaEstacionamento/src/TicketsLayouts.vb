' Manages configurable printed-ticket layouts: each ticket type owns items stored in
' tickets_layouts_itens, grouped by line number and ordered inside each line, and this class
' reads, validates, saves and renders them as fixed-width text. Construction opens the database
' through the session and seeds a header row plus items, taken from stored items or a built-in
' default, for every available ticket type that has no header yet. Rendering takes two steps: a
' CarregarDadosMontagemTicket overload fills the m_dados* fields and m_tamanhoLinha from a ticket
' or receipt, then MontarTextoLinha turns each line's items into a string of exactly
' m_tamanhoLinha characters. Both default-layout building and rendering set m_tamanhoLinha for
' their ticket type before reading it.
Imports Galnelia.Comum
Imports Galnelia.DBA
Imports System.ComponentModel
Imports Galnelia.Comum.modPUBLICO
Imports Galnelia.Comum.Veiculos
Imports System.Text

Public Class TicketsLayouts
    Private m_sessao As Galnelia.Comum.Sessao
    Private m_bancoDados As IDBConnection
    ''' <summary>
    ''' Line width in characters for the ticket type being built or rendered. MontarLayoutPadrao and
    ''' both CarregarDadosMontagemTicket overloads set it, and the CriarItemTicket overloads,
    ''' MontarTextoLinha and InserirTextoNaLinha all read it, so it must be set for the right type
    ''' before any of those run.
    ''' </summary>
    Private m_tamanhoLinha As Int16
    ''' <summary>
    ''' Data cached by CarregarDadosMontagemTicket and read by CarregarTextoItem; it stays valid
    ''' only until the next load for another ticket or receipt.
    ''' </summary>
    Private m_dadosTicket As Tickets.stuTICKET
    Private m_dadosEmpresa As Empresas.stuEMPRESA
    Private m_dadosEstacao As Estacoes.stuESTACAO
    Private m_dadosConvenio As Convenios.DadosConvenio
    Private m_dadosCalculoTarifa As TabelaPrecos.stuCALCULO_TARIFA
    Private m_dadosVeiculo As Galnelia.Comum.Veiculos.stuVEICULO
    Private m_dadosTipoVeiculo As TiposVeiculos.stuTIPO_VEICULO
    Private m_dadosUsuario As Galnelia.Comum.Usuarios.stuUSUARIOS
    ''' <summary>
    ''' Default line width of 40 characters, used for every ticket type without a specific width
    ''' below.
    ''' </summary>
    Private Const TAMANHO_PADRAO_LINHA As Int16 = 40
    Private Const TAMANHO_PADRAO_LINHA_HENRY_8X As Int16 = 38
    Private Const TAMANHO_PADRAO_LINHA_TECNIBRA_IHM As Int16 = 37
    Private Const TAMANHO_PADRAO_LINHA_TOPDATA As Int16 = 48
    ''' <summary>
    ''' The default line limit is the largest Int16, so only TipoTicket 3 gets a real cap, from the
    ''' constant below.
    ''' </summary>
    Private Const QUANTIDADE_MAXIMA_PADRAO_LINHAS As Int16 = Int16.MaxValue
    Private Const QUANTIDADE_MAXIMA_LINHAS_TECNIBRA_IHM As Int16 = 8
    ''' <summary>
    ''' Character code that stands in for spaces inside item text while a line is assembled.
    ''' MontarTextoLinha turns it back into spaces at the end.
    ''' </summary>
    Private Const CARACTERE_ESPACO_EM_BRANCO As Int32 = 255
    ''' <summary>
    ''' Log code passed to GeraLog each time IncluirItens saves a layout.
    ''' </summary>
    Private Const LOG_EDITA_LAYOUT_TICKET As Integer = 215
    ''' <summary>
    ''' Barcode widths that ConsistirItemTicket accepts as the tamanho of a TicketBarras item; any
    ''' other value is rejected as TamanhoInvalido.
    ''' </summary>
    Private m_larguraCodigoBarrasPrintIdEpson As Int32() = {2, 3, 4, 5, 6}

    ''' <summary>
    ''' Besides storing the session and opening its database connection, the constructor writes rows
    ''' for any missing layout, so creating an instance can insert data.
    ''' </summary>
    Public Sub New(ByVal sessao As Sessao)
        Me.m_sessao = sessao
        Me.m_bancoDados = Galnelia.Comum.modPUBLICO.Cria_Database(Me.m_sessao)
        VerificarRegistrosNoBancoDeDados()
    End Sub

    ''' <summary>
    ''' Returns every TipoTicket value with its translated label, except the two device-entry types
    ''' (3 and 4) when no equipment of the matching kind is registered. Gerencia has no exclusion,
    ''' so it is always included.
    ''' </summary>
    Public Function BuscarTiposTicket() As Dictionary(Of TipoTicket, String)
        Dim tipos As New Dictionary(Of TipoTicket, String)
        ' Both registry checks run once, before the loop, rather than once per enum value.
        Dim temTecnibraIhm As Boolean = TemEquipamentoTecnibraIhmCadastrado()
        Dim temHenry As Boolean = TemEquipamentoHenryCadastrado()

        For Each tipo As TipoTicket In [Enum].GetValues(GetType(TipoTicket))
            If ((tipo = TipoTicket.EntradaViaTecnibraIhm AndAlso Not temTecnibraIhm) Or
                    (tipo = TipoTicket.EntradaViaHenryLinha8x AndAlso Not temHenry)) Then

                Continue For
            End If
            tipos.Add(tipo, TraduzirEnum(tipo))
        Next

        Return tipos
    End Function

    Public Function BuscarTamanhoLinha(tipoTicket As TipoTicket) As Short
        Select Case tipoTicket
            Case TipoTicket.EntradaViaTecnibraIhm
                Return TAMANHO_PADRAO_LINHA_TECNIBRA_IHM
            Case TipoTicket.EntradaViaHenryLinha8x
                Return TAMANHO_PADRAO_LINHA_HENRY_8X
            Case TipoTicket.EntradaViaTopdataInner
                Return TAMANHO_PADRAO_LINHA_TOPDATA
            Case Else
                Return TAMANHO_PADRAO_LINHA
        End Select
    End Function

    ''' <summary>
    ''' Builds one TicketLayout per available ticket type. A type whose stored item list is empty
    ''' gets the built-in default layout in memory only; nothing is written here.
    ''' </summary>
    Public Function BuscarLayoutsTickets() As List(Of TicketLayout)
        Dim layouts As New List(Of TicketLayout)
        Dim tiposTickets As Dictionary(Of TipoTicket, String) = BuscarTiposTicket()

        For Each tipoItem As KeyValuePair(Of TipoTicket, String) In tiposTickets
            Dim layout As New TicketLayout()
            layout.Tipo = tipoItem.Key
            layout.Descricao = tipoItem.Value
            layout.Itens = BuscarItens(tipoItem.Key)
            If layout.Itens.Count = 0 Then
                layout.Itens = MontarLayoutPadrao(tipoItem.Key)
            End If
            layouts.Add(layout)
        Next

        Return layouts
    End Function

    ''' <summary>
    ''' Unlike BuscarLayoutsTickets, the description here is the raw Description attribute, without
    ''' TraduzirEnum. This is the text IncluirLayout stores when the constructor seeds a missing
    ''' layout.
    ''' </summary>
    Public Function BuscarLayoutTicket(tipoTicket As TipoTicket) As TicketLayout
        Dim layout As New TicketLayout()
        layout.Tipo = tipoTicket
        layout.Descricao = RetornaDescricaoValorEnum(tipoTicket)
        layout.Itens = BuscarItens(tipoTicket)
        If layout.Itens.Count = 0 Then
            layout.Itens = MontarLayoutPadrao(tipoTicket)
        End If
        Return layout
    End Function

    ''' <summary>
    ''' Lists the field types a user may place on the given ticket type, in the fixed order from
    ''' ListaCamposOrdem, with translated labels.
    ''' </summary>
    Public Function BuscarCamposTicket(tipoTicket As TipoTicket) As Dictionary(Of TipoCampo, String)
        Dim campos As New Dictionary(Of TipoCampo, String)

        For Each campo As TipoCampo In ListaCamposOrdem(tipoTicket)
            ' The barcode and image fields are left out for TipoTicket 3 and for payment tickets;
            ' every other type keeps them.
            If campo = TipoCampo.TicketBarras OrElse campo = TipoCampo.GeralImagem Then
                If tipoTicket = TipoTicket.EntradaViaTecnibraIhm OrElse tipoTicket = TipoTicket.PagamentoViaEstacao Then
                    Continue For
                End If
            End If

            campos.Add(campo, TraduzirEnum(campo))
        Next

        Return campos
    End Function

    Public Function BuscarTiposAlinhamento() As Dictionary(Of TipoAlinhamento, String)
        Dim tiposAlinhamento As New Dictionary(Of TipoAlinhamento, String)

        For Each alinhamento As TipoAlinhamento In [Enum].GetValues(GetType(TipoAlinhamento))
            tiposAlinhamento.Add(alinhamento, TraduzirEnum(alinhamento))
        Next

        Return tiposAlinhamento
    End Function

    ''' <summary>
    ''' Only TipoTicket 3 has a line cap (8). Every other type gets Int16.MaxValue, meaning no
    ''' practical limit.
    ''' </summary>
    Public Function BuscarQuantidadeMaximaLinhas(tipoTicket As TipoTicket) As Short
        Select Case tipoTicket
            Case TipoTicket.EntradaViaTecnibraIhm
                Return QUANTIDADE_MAXIMA_LINHAS_TECNIBRA_IHM
            Case Else
                Return QUANTIDADE_MAXIMA_PADRAO_LINHAS
        End Select
    End Function

    ''' <summary>
    ''' Replaces the whole stored layout of a type. All existing rows for the type are deleted
    ''' first, then every item of every line is inserted with its own Ordem and Linha, so callers
    ''' must send the complete layout, not just changed items.
    ''' </summary>
    Public Sub IncluirItens(ticketTipo As TipoTicket, itens As Dictionary(Of Short, List(Of TicketLayoutItem)))
        RemoverItens(ticketTipo)
        Try
            For Each listaItem In itens.Values
                For Each item In listaItem
                    m_bancoDados.Inicia_Insert("tickets_layouts_itens")
                    m_bancoDados.Insere_Campo("ordem", Convert.ToInt32(item.Ordem), TiposCampos.Inteiro)
                    m_bancoDados.Insere_Campo("ticket_tipo", Convert.ToInt16(ticketTipo), TiposCampos.Inteiro)
                    m_bancoDados.Insere_Campo("linha", item.Linha, TiposCampos.Inteiro)
                    m_bancoDados.Insere_Campo("tipo_campo", Convert.ToInt16(item.TipoCampo), TiposCampos.Inteiro)
                    ' Tamanho, Alinhamento and a blank Formato are written only when set, so they
                    ' stay NULL in the row. BuscarItens then leaves such properties at their
                    ' defaults when it reads the row back.
                    If item.Tamanho > 0 Then
                        m_bancoDados.Insere_Campo("tamanho", item.Tamanho, TiposCampos.Inteiro)
                    End If
                    If item.Alinhamento > 0 Then
                        m_bancoDados.Insere_Campo("alinhamento", Convert.ToByte(item.Alinhamento), TiposCampos.Inteiro)
                    End If
                    If Not String.IsNullOrWhiteSpace(item.Formato) Then
                        m_bancoDados.Insere_Campo("formato", item.Formato, TiposCampos.Alfanumerico)
                    End If
                    ' Dados is written for every item, whether or not it holds any bytes.
                    m_bancoDados.Insere_Campo("dados", item.Dados, TiposCampos.Bytes)
                    m_bancoDados.Atualiza()
                Next
            Next

            ' The log entry is written once per save, after all inserts, with the translated name
            ' of the ticket type.
            GeraLog(m_sessao, LOG_EDITA_LAYOUT_TICKET, TraduzirEnum(CType(Convert.ToInt16(ticketTipo), TipoTicket)))
        Catch ex As Exception
            ' Errors are recorded in the session's error log and then rethrown unchanged to the
            ' caller.
            GravaErro(m_sessao, ex)
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Renders real text for a ticket. Empty fields are skipped, so their space on the line stays
    ''' blank.
    ''' </summary>
    Public Function MontarTextoItens(dadosTicket As Tickets.stuTICKET, itens As Dictionary(Of Short, List(Of TicketLayoutItem)), tipoTicket As TipoTicket) As List(Of String)
        CarregarDadosMontagemTicket(tipoTicket, dadosTicket)
        Return MontarTextoItensTicket(itens, False)
    End Function

    ''' <summary>
    ''' Same as the ticket overload, but the company and tariff data come straight from the receipt
    ''' instead of being looked up or recalculated.
    ''' </summary>
    Public Function MontarTextoItens(dadosRecibo As Recibos.DadosRecibos, itens As Dictionary(Of Short, List(Of TicketLayoutItem)), tipoTicket As TipoTicket) As List(Of String)
        CarregarDadosMontagemTicket(tipoTicket, dadosRecibo)
        Return MontarTextoItensTicket(itens, False)
    End Function

    ''' <summary>
    ''' Preview rendering: any field with no data is shown as its translated field label, so the
    ''' user can see where each item sits.
    ''' </summary>
    Public Function MontarTextoExemploItens(dadosTicket As Tickets.stuTICKET, itens As Dictionary(Of Short, List(Of TicketLayoutItem)), tipoTicket As TipoTicket) As List(Of String)
        CarregarDadosMontagemTicket(tipoTicket, dadosTicket)
        Return MontarTextoItensTicket(itens, True)
    End Function

    ''' <summary>
    ''' Builds the built-in layout of a type as a line-number-keyed dictionary. m_tamanhoLinha is
    ''' set first because the builders use it as the item width and the CriarItemTicket overloads
    ''' use it to cut and pad text. Gerencia has no builder, so it yields an empty dictionary.
    ''' </summary>
    Public Function MontarLayoutPadrao(tipoTicket As TipoTicket) As Dictionary(Of Short, List(Of TicketLayoutItem))
        Dim linhasLayout As New Dictionary(Of Short, List(Of TicketLayoutItem))
        Dim itensLayout As New List(Of TicketLayoutItem)
        m_tamanhoLinha = BuscarTamanhoLinha(tipoTicket)

        Select Case tipoTicket
            Case TipoTicket.EntradaViaEstacao
                itensLayout = MontarLayoutPadraoTicketEntradaViaEstacao()
            Case TipoTicket.PagamentoViaEstacao
                itensLayout = MontarLayoutPadraoTicketPagamentoViaEstacao()
            Case TipoTicket.EntradaViaTecnibraIhm
                itensLayout = MontarLayoutPadraoTicketEntradaViaTecnibraIhm()
            Case TipoTicket.EntradaViaHenryLinha8x
                itensLayout = MontarLayoutPadraoTicketEntradaViaHenryLinha8x()
            Case TipoTicket.EntradaViaTopdataInner
                itensLayout = MontarLayoutPadraoTicketEntradaViaTopdataInner()
        End Select

        ' Ordem is assigned before the items are grouped. Each item's position within its line
        ' becomes its print order, and the ticket type is stamped on every item.
        CorrigirOrdemItensLayout(tipoTicket, itensLayout)

        ' Lines are added to the dictionary in the order their first item appears in the builder's
        ' list.
        For Each itemTicket In itensLayout
            If Not linhasLayout.ContainsKey(itemTicket.Linha) Then
                linhasLayout.Add(itemTicket.Linha, New List(Of TicketLayoutItem))
            End If
            linhasLayout(itemTicket.Linha).Add(itemTicket)
        Next

        Return linhasLayout
    End Function

    ''' <summary>
    ''' Turns an enum value into display text. The Description attribute is split on hyphens, each
    ''' part is trimmed and translated on its own, and the parts are joined again with " - ". For
    ''' example, "Ticket - Tipo Veículo" becomes "Ingresso - Tipo Ingresso" in box-office mode
    ''' before translation.
    ''' </summary>
    Public Function TraduzirEnum(tipoCampo As [Enum]) As String
        Dim traducao As New StringBuilder()
        Dim palavras As String() = RetornaDescricaoValorEnum(tipoCampo).Split("-"c)
        For Each palavra As String In palavras
            palavra = palavra.Trim()
            If traducao.Length > 0 Then
                traducao.Append(" - ")
            End If
            ' In ESPECIAL_MODO_BILHETERIA only whole parts equal to "Ticket" or "Tipo Veículo" are
            ' replaced; longer parts that merely contain those words stay as they are.
            If ESPECIAL_MODO_BILHETERIA Then
                If palavra = "Ticket" Then
                    palavra = "Ingresso"
                ElseIf palavra = "Tipo Veículo" Then
                    palavra = "Tipo Ingresso"
                End If
            End If
            traducao.Append(m_sessao.TraduzPalavra(palavra, False, False))
        Next
        Return traducao.ToString()
    End Function

    ''' <summary>
    ''' Validates an item being edited and returns the first failing rule, checked in this order:
    ''' size, size limit for the type, required format, format characters. For example, TicketBarras
    ''' with "4" passes the barcode list and the 40 limit, then only AntiSQLIn remains. A text field
    ''' with "0" returns TamanhoInvalido, and "45" on a 40-column type returns
    ''' TamanhoMaiorQuePermitido.
    ''' </summary>
    Public Function ConsistirItemTicket(tipoTicket As TipoTicket, tipoCampo As TipoCampo, tamanho As String, formato As String) As ResultadoConsistenciaItemTicket
        ' For every field except the barcode and the image, tamanho must be a positive number. The
        ' barcode gets its own check below, and the image is exempt from all size rules.
        If (tipoCampo <> TipoCampo.TicketBarras AndAlso (Not IsNumeric(tamanho) OrElse Convert.ToInt32(tamanho) <= 0)) And tipoCampo <> TipoCampo.GeralImagem Then
            Return ResultadoConsistenciaItemTicket.TamanhoInvalido
        End If
        If tipoCampo <> TipoCampo.GeralImagem Then
            ' Barcode size is a width value, so it must be one of the entries in
            ' m_larguraCodigoBarrasPrintIdEpson.
            If tipoCampo = TipoCampo.TicketBarras AndAlso (Not IsNumeric(tamanho) OrElse Not m_larguraCodigoBarrasPrintIdEpson.Contains(Convert.ToInt32(tamanho))) Then
                Return ResultadoConsistenciaItemTicket.TamanhoInvalido
            End If
            ' Limits on tamanho: 37 for Tecnibra IHM, 38 for Henry Linha 8x, 48 for Topdata
            ' Inner, 40 for every other type.
            Select Case tipoTicket
                Case TipoTicket.EntradaViaTecnibraIhm
                    If Convert.ToInt32(tamanho) > TAMANHO_PADRAO_LINHA_TECNIBRA_IHM Then
                        Return ResultadoConsistenciaItemTicket.TamanhoMaiorQuePermitido
                    End If
                Case TipoTicket.EntradaViaHenryLinha8x
                    If Convert.ToInt32(tamanho) > TAMANHO_PADRAO_LINHA_HENRY_8X Then
                        Return ResultadoConsistenciaItemTicket.TamanhoMaiorQuePermitido
                    End If
                Case TipoTicket.EntradaViaTopdataInner
                    If Convert.ToInt32(tamanho) > TAMANHO_PADRAO_LINHA_TOPDATA Then
                        Return ResultadoConsistenciaItemTicket.TamanhoMaiorQuePermitido
                    End If
                Case Else
                    If Convert.ToInt32(tamanho) > TAMANHO_PADRAO_LINHA Then
                        Return ResultadoConsistenciaItemTicket.TamanhoMaiorQuePermitido
                    End If
            End Select
        End If
        ' Date/time and fixed-text fields need a non-blank formato. formato must not be Nothing
        ' here, because Trim is called on it directly.
        If DevePreencherFormatoItem(tipoCampo) AndAlso formato.Trim() = String.Empty Then
            Return ResultadoConsistenciaItemTicket.FormatoInvalido
        End If
        ' The format text is also screened by the database layer's AntiSQLIn check. When that
        ' check reports a match, the result is FormatoCaracteresInvalidos.
        If m_bancoDados.AntiSQLIn(formato) Then
            Return ResultadoConsistenciaItemTicket.FormatoCaracteresInvalidos
        End If
        Return ResultadoConsistenciaItemTicket.Ok
    End Function

    ''' <summary>
    ''' Checks an image's width only: any width above 542 is LarguraInvalida, a width of 0 is read
    ''' as ArquivoInvalido, and anything else, including negative values, returns Ok.
    ''' </summary>
    Public Function ConsistirDadosItemImagem(tipoTicket As TipoTicket, tipoCampo As TipoCampo, largura As Integer) As ResultadoConsistirDadosItemImagem
        If Not IsNumeric(largura) OrElse Convert.ToInt32(largura) > 542 Then
            Return ResultadoConsistirDadosItemImagem.LarguraInvalida
        ElseIf Not IsNumeric(largura) OrElse Convert.ToInt32(largura) = 0 Then
            Return ResultadoConsistirDadosItemImagem.ArquivoInvalido
        Else
            Return ResultadoConsistirDadosItemImagem.Ok
        End If
    End Function

    ''' <summary>
    ''' Lists the field types whose Formato must be filled: the date/time fields, whose Formato is
    ''' the .NET date format string, and fixed text, whose Formato is the text itself.
    ''' </summary>
    Public Function DevePreencherFormatoItem(tipoCampo As TipoCampo) As Boolean
        Select Case tipoCampo
            Case TipoCampo.TicketDataHoraEntrada, TipoCampo.TicketDataHoraPagamento, TipoCampo.TicketHoraMaximaSaida, TipoCampo.GeralDataHora, TipoCampo.GeralTextoFixo
                Return True
            Case Else
                Return False
        End Select
    End Function

    Public Sub CorrigirLinhasLayout(ByRef itensLayout As Dictionary(Of Short, List(Of TicketLayoutItem)))
        Dim tmpLayout As New Dictionary(Of Short, List(Of TicketLayoutItem))
        Dim novaLinha As Integer
        For Each itemLayout As KeyValuePair(Of Short, List(Of TicketLayoutItem)) In itensLayout
            novaLinha += 1
            For Each item In itemLayout.Value
                item.Linha = Convert.ToInt16(novaLinha)
            Next
            tmpLayout.Add(Convert.ToInt16(novaLinha), itemLayout.Value)
        Next
        itensLayout = tmpLayout
    End Sub

    ''' <summary>
    ''' Fixed order of the selectable fields. The payment-only fields (payment method, cash, change,
    ''' notes, customer CPF/CNPJ) are added only for payment tickets, and QuantidadeTicket is never
    ''' listed.
    ''' </summary>
    Private Shared Function ListaCamposOrdem(tipoTicket As TipoTicket) As List(Of TipoCampo)
        Dim ordem As New List(Of TipoCampo)()
        ordem.Add(TipoCampo.EmpresaNome)
        ordem.Add(TipoCampo.EmpresaCNPJ)
        ordem.Add(TipoCampo.EmpresaEndereço)
        ordem.Add(TipoCampo.EmpresaBairro)
        ordem.Add(TipoCampo.EmpresaCidade)
        ordem.Add(TipoCampo.EmpresaEstado)
        ordem.Add(TipoCampo.EmpresaTelefone)
        ordem.Add(TipoCampo.EmpresaFax)
        ordem.Add(TipoCampo.EstacaoNome)
        ordem.Add(TipoCampo.TicketNoIdentificador)
        ordem.Add(TipoCampo.TicketID)
        ordem.Add(TipoCampo.TicketTipoVeiculo)
        ordem.Add(TipoCampo.TicketPlacaVeiculo)
        ordem.Add(TipoCampo.TicketBarras)
        ordem.Add(TipoCampo.TicketDataHoraEntrada)
        ordem.Add(TipoCampo.TicketDataHoraPagamento)
        ordem.Add(TipoCampo.TicketTempoEstadia)
        ordem.Add(TipoCampo.TicketTabelaPagamento)
        ordem.Add(TipoCampo.TicketHoraMaximaSaida)
        ordem.Add(TipoCampo.TicketValorTarifa)
        ordem.Add(TipoCampo.TicketValorImposto)
        ordem.Add(TipoCampo.TicketValorTotal)
        ordem.Add(TipoCampo.TicketConvenioNome)
        ordem.Add(TipoCampo.TicketConvenioValorDesconto)
        ordem.Add(TipoCampo.TicketValorMulta)
        If tipoTicket = TipoTicket.PagamentoViaEstacao Then
            ordem.Add(TipoCampo.TicketTipoPagamento)
            ordem.Add(TipoCampo.TicketDinheiro)
            ordem.Add(TipoCampo.TicketTroco)
            ordem.Add(TipoCampo.TicketObservacao)
            ordem.Add(TipoCampo.TicketCpfCnpjCliente)
        End If
        ordem.Add(TipoCampo.UsuarioNome)
        ordem.Add(TipoCampo.GeralDataHora)
        ordem.Add(TipoCampo.GeralEspacos)
        ordem.Add(TipoCampo.GeralTextoFixo)
        ordem.Add(TipoCampo.GeralImagem)
        Return ordem
    End Function

    ''' <summary>
    ''' Seeds missing layouts. For each available type without a tickets_layouts header row, it
    ''' builds the layout (stored items, or the default when there are none) and writes both the
    ''' header and the items.
    ''' </summary>
    Private Sub VerificarRegistrosNoBancoDeDados()
        Dim tipos As Dictionary(Of TipoTicket, String) = BuscarTiposTicket()
        For Each tipoItem As KeyValuePair(Of TipoTicket, String) In tipos
            ' The type value is concatenated into the SQL as an Int16, so only a number reaches
            ' the query text.
            If Not m_bancoDados.TemRegistros("SELECT tipo FROM tickets_layouts WHERE tipo = " & Convert.ToInt16(tipoItem.Key), 0) Then
                Dim layout As TicketLayout = BuscarLayoutTicket(tipoItem.Key)
                IncluirLayout(layout)
            End If
        Next
    End Sub

    ''' <summary>
    ''' Inserts the header row first, then the items. IncluirItens deletes any existing items for
    ''' the type before inserting the new ones.
    ''' </summary>
    Private Sub IncluirLayout(ticketLayout As TicketLayout)
        Try
            m_bancoDados.Inicia_Insert("tickets_layouts")
            m_bancoDados.Insere_Campo("tipo", Convert.ToInt16(ticketLayout.Tipo), TiposCampos.Inteiro)
            m_bancoDados.Insere_Campo("descricao", ticketLayout.Descricao, TiposCampos.Alfanumerico)
            m_bancoDados.Atualiza()

            IncluirItens(ticketLayout.Tipo, ticketLayout.Itens)
        Catch ex As Exception
            GravaErro(m_sessao, ex)
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Loads stored items for a type, grouped by line. ORDER BY linha, ordem means line keys are
    ''' added in ascending order and each line's list comes out already in print order. Returns an
    ''' empty dictionary when nothing is stored, and callers treat that as a signal to use the
    ''' default layout.
    ''' </summary>
    Private Function BuscarItens(ticketTipo As TipoTicket) As Dictionary(Of Short, List(Of TicketLayoutItem))
        Try
            Dim sql As New StringBuilder()
            sql.Append("SELECT * FROM tickets_layouts_itens ")
            sql.Append("WHERE ticket_tipo = ")
            sql.Append(Convert.ToInt16(ticketTipo))
            sql.Append(" ORDER BY linha, ordem")

            Dim itens As New Dictionary(Of Short, List(Of TicketLayoutItem))
            Using tabela As DataTable = m_bancoDados.RetornaTabela(sql.ToString(), 0)
                For Each registro As DataRow In tabela.Rows
                    Dim item As New TicketLayoutItem()
                    item.Ordem = Convert.ToInt32(registro.Item("ordem"))
                    item.TipoTicket = CType(Convert.ToInt16(registro.Item("ticket_tipo")), TipoTicket)
                    item.Linha = Convert.ToInt16(registro.Item("linha"))
                    item.TipoCampo = CType(Convert.ToInt16(registro.Item("tipo_campo")), TipoCampo)
                    ' Every optional column is checked for DBNull, so NULL columns leave the
                    ' matching property at its default: Nothing for Dados and Formato, 0 for
                    ' Tamanho and Alinhamento.
                    If registro.Item("dados") IsNot DBNull.Value Then
                        item.Dados = DirectCast(registro.Item("dados"), Byte())
                    End If
                    If registro.Item("tamanho") IsNot DBNull.Value Then
                        item.Tamanho = Convert.ToInt16(registro.Item("tamanho"))
                    End If
                    If registro.Item("alinhamento") IsNot DBNull.Value Then
                        item.Alinhamento = CType(Convert.ToByte(registro.Item("alinhamento")), TipoAlinhamento)
                    End If
                    If registro.Item("formato") IsNot DBNull.Value Then
                        item.Formato = Convert.ToString(registro.Item("formato"))
                    End If
                    If Not itens.ContainsKey(item.Linha) Then
                        itens.Add(item.Linha, New List(Of TicketLayoutItem))
                    End If
                    itens(item.Linha).Add(item)
                Next
            End Using
            Return itens
        Catch ex As Exception
            GravaErro(m_sessao, ex)
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Deletes every stored item of the type. The header row in tickets_layouts is left in place.
    ''' </summary>
    Private Sub RemoverItens(ticketTipo As TipoTicket)
        Try
            m_bancoDados.Inicia_Delete("tickets_layouts_itens")
            m_bancoDados.Insere_Where("ticket_tipo", Convert.ToInt16(ticketTipo), TiposCampos.Inteiro, "=")
            m_bancoDados.Atualiza()
        Catch ex As Exception
            GravaErro(m_sessao, ex)
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Default entry ticket: company header, station name, barcode, then label/value pairs with the
    ''' label on the left and the value on the right. Items that share a line number print together,
    ''' and centered items on the same line are joined, as in "city - state".
    ''' </summary>
    Private Function MontarLayoutPadraoTicketEntradaViaEstacao() As List(Of TicketLayoutItem)
        Dim itensLayout As New List(Of TicketLayoutItem)()
        Dim linhasAdicionadas As Short = 0
        itensLayout.Add(CriarItemTicket(1, TipoCampo.EmpresaNome, m_tamanhoLinha, TipoAlinhamento.Centralizado))
        itensLayout.Add(CriarItemTicket(2, TipoCampo.EmpresaEndereço, m_tamanhoLinha, TipoAlinhamento.Centralizado))
        itensLayout.Add(CriarItemTicket(3, TipoCampo.EmpresaCidade, m_tamanhoLinha, TipoAlinhamento.Centralizado))
        itensLayout.Add(CriarItemTicket(3, TipoCampo.GeralTextoFixo, TipoAlinhamento.Centralizado, " - "))
        itensLayout.Add(CriarItemTicket(3, TipoCampo.EmpresaEstado, m_tamanhoLinha, TipoAlinhamento.Centralizado))
        If Not ESPECIAL_MODO_BILHETERIA Then
            itensLayout.Add(CriarItemTicket(4, TipoCampo.GeralTextoFixo, TipoAlinhamento.Centralizado, m_sessao.TraduzPalavra("Valide seu ticket", False, False).ToUpper()))
            linhasAdicionadas = 1
        End If
        itensLayout.Add(CriarItemTicket(4 + linhasAdicionadas, TipoCampo.EstacaoNome, m_tamanhoLinha, TipoAlinhamento.Centralizado))
        ' Barcode item with width 4, one of the accepted barcode widths.
        itensLayout.Add(CriarItemTicket(5 + linhasAdicionadas, TipoCampo.TicketBarras, 4S, TipoAlinhamento.Centralizado))
        itensLayout.Add(CriarItemTicket(6 + linhasAdicionadas, TipoCampo.GeralEspacos, 1S, TipoAlinhamento.Esquerda))
        itensLayout.Add(CriarItemTicket(7 + linhasAdicionadas, TipoCampo.GeralTextoFixo, TipoAlinhamento.Esquerda, m_sessao.TraduzPalavra("Nº Identificador", False, False)))
        itensLayout.Add(CriarItemTicket(7 + linhasAdicionadas, TipoCampo.TicketNoIdentificador, m_tamanhoLinha, TipoAlinhamento.Direita))
        If ESPECIAL_MODO_BILHETERIA Then
            itensLayout.Add(CriarItemTicket(8 + linhasAdicionadas, TipoCampo.GeralTextoFixo, TipoAlinhamento.Esquerda, m_sessao.TraduzPalavra("Ingresso Id", False, False)))
        Else
            itensLayout.Add(CriarItemTicket(8 + linhasAdicionadas, TipoCampo.GeralTextoFixo, TipoAlinhamento.Esquerda, m_sessao.TraduzPalavra("Ticket Id", False, False)))
        End If
        itensLayout.Add(CriarItemTicket(8 + linhasAdicionadas, TipoCampo.TicketID, m_tamanhoLinha, TipoAlinhamento.Direita))
        itensLayout.Add(CriarItemTicket(9 + linhasAdicionadas, TipoCampo.GeralTextoFixo, TipoAlinhamento.Esquerda, m_sessao.TraduzPalavra("Data Entrada", False, False)))
        itensLayout.Add(CriarItemTicket(9 + linhasAdicionadas, TipoCampo.TicketDataHoraEntrada, m_tamanhoLinha, TipoAlinhamento.Direita, "dd/MM/yyyy"))
        itensLayout.Add(CriarItemTicket(10 + linhasAdicionadas, TipoCampo.GeralTextoFixo, TipoAlinhamento.Esquerda, m_sessao.TraduzPalavra("Hora Entrada", False, False)))
        itensLayout.Add(CriarItemTicket(10 + linhasAdicionadas, TipoCampo.TicketDataHoraEntrada, m_tamanhoLinha, TipoAlinhamento.Direita, "HH:mm"))
        itensLayout.Add(CriarItemTicket(11 + linhasAdicionadas, TipoCampo.GeralTextoFixo, TipoAlinhamento.Esquerda, m_sessao.TraduzPalavra("Placa do Veículo", False, False)))
        itensLayout.Add(CriarItemTicket(11 + linhasAdicionadas, TipoCampo.TicketPlacaVeiculo, m_tamanhoLinha, TipoAlinhamento.Direita, "HH:mm"))
        Return itensLayout
    End Function

    ''' <summary>
    ''' Default payment receipt. Dashed rules as wide as the line separate the blocks, each data row
    ''' pairs a left-aligned label with a right-aligned value, and the closing line shows the
    ''' operator name and the print date/time.
    ''' </summary>
    Private Function MontarLayoutPadraoTicketPagamentoViaEstacao() As List(Of TicketLayoutItem)
        Dim itensLayout As List(Of TicketLayoutItem) = New List(Of TicketLayoutItem)()
        Dim linhasAdicionadas As Short = 0
        ' The dash rule is exactly m_tamanhoLinha characters long, so it fills the whole line.
        itensLayout.Add(CriarItemTicket(1, TipoCampo.GeralTextoFixo, TipoAlinhamento.Centralizado, New String("-"c, m_tamanhoLinha)))
        itensLayout.Add(CriarItemTicket(2, TipoCampo.EmpresaNome, m_tamanhoLinha, TipoAlinhamento.Centralizado))
        itensLayout.Add(CriarItemTicket(3, TipoCampo.EmpresaCNPJ, m_tamanhoLinha, TipoAlinhamento.Centralizado))
        itensLayout.Add(CriarItemTicket(4, TipoCampo.EmpresaEndereço, m_tamanhoLinha, TipoAlinhamento.Centralizado))
        itensLayout.Add(CriarItemTicket(5, TipoCampo.EmpresaCidade, m_tamanhoLinha, TipoAlinhamento.Centralizado))
        itensLayout.Add(CriarItemTicket(5, TipoCampo.GeralTextoFixo, TipoAlinhamento.Centralizado, " - "))
        itensLayout.Add(CriarItemTicket(5, TipoCampo.EmpresaEstado, m_tamanhoLinha, TipoAlinhamento.Centralizado))
        itensLayout.Add(CriarItemTicket(6, TipoCampo.EmpresaTelefone, m_tamanhoLinha, TipoAlinhamento.Centralizado))
        itensLayout.Add(CriarItemTicket(7, TipoCampo.GeralTextoFixo, TipoAlinhamento.Centralizado, New String("-"c, m_tamanhoLinha)))
        itensLayout.Add(CriarItemTicket(8, TipoCampo.GeralTextoFixo, TipoAlinhamento.Esquerda, m_sessao.TraduzPalavra("Estação", False, False) & ": "))
        itensLayout.Add(CriarItemTicket(8, TipoCampo.EstacaoNome, m_tamanhoLinha, TipoAlinhamento.Direita))
        ' The ticket-number row appears only outside box-office mode; when it is present, every
        ' later line shifts down by one.
        If Not ESPECIAL_MODO_BILHETERIA Then
            itensLayout.Add(CriarItemTicket(9, TipoCampo.GeralTextoFixo, TipoAlinhamento.Esquerda, m_sessao.TraduzPalavra("Nro Ticket", False, False) & ": "))
            itensLayout.Add(CriarItemTicket(9, TipoCampo.TicketNoIdentificador, m_tamanhoLinha, TipoAlinhamento.Direita))
            linhasAdicionadas = 1
        End If
        itensLayout.Add(CriarItemTicket(9 + linhasAdicionadas, TipoCampo.GeralTextoFixo, TipoAlinhamento.Esquerda, m_sessao.TraduzPalavra("Entrada", False, False) & ": "))
        itensLayout.Add(CriarItemTicket(9 + linhasAdicionadas, TipoCampo.TicketDataHoraEntrada, m_tamanhoLinha, TipoAlinhamento.Direita, "dd/MM/yyyy HH:mm:ss"))
        itensLayout.Add(CriarItemTicket(10 + linhasAdicionadas, TipoCampo.GeralTextoFixo, TipoAlinhamento.Esquerda, m_sessao.TraduzPalavra("Pagamento", False, False) & ": "))
        itensLayout.Add(CriarItemTicket(10 + linhasAdicionadas, TipoCampo.TicketDataHoraPagamento, m_tamanhoLinha, TipoAlinhamento.Direita, "dd/MM/yyyy HH:mm:ss"))
        itensLayout.Add(CriarItemTicket(11 + linhasAdicionadas, TipoCampo.GeralTextoFixo, TipoAlinhamento.Esquerda, m_sessao.TraduzPalavra("Estadia", False, False) & ": "))
        itensLayout.Add(CriarItemTicket(11 + linhasAdicionadas, TipoCampo.TicketTempoEstadia, m_tamanhoLinha, TipoAlinhamento.Direita))
        itensLayout.Add(CriarItemTicket(12 + linhasAdicionadas, TipoCampo.GeralTextoFixo, TipoAlinhamento.Esquerda, m_sessao.TraduzPalavra("Deve sair até às", False, False) & ": "))
        itensLayout.Add(CriarItemTicket(12 + linhasAdicionadas, TipoCampo.TicketHoraMaximaSaida, m_tamanhoLinha, TipoAlinhamento.Direita, "HH:mm:ss"))
        itensLayout.Add(CriarItemTicket(13 + linhasAdicionadas, TipoCampo.GeralTextoFixo, TipoAlinhamento.Centralizado, New String("-"c, m_tamanhoLinha)))
        itensLayout.Add(CriarItemTicket(14 + linhasAdicionadas, TipoCampo.GeralTextoFixo, TipoAlinhamento.Esquerda, m_sessao.TraduzPalavra("Tabela", False, False) & ": "))
        itensLayout.Add(CriarItemTicket(14 + linhasAdicionadas, TipoCampo.TicketTabelaPagamento, m_tamanhoLinha, TipoAlinhamento.Direita))
        itensLayout.Add(CriarItemTicket(15 + linhasAdicionadas, TipoCampo.GeralTextoFixo, TipoAlinhamento.Esquerda, m_sessao.TraduzPalavra("Tarifa", False, False) & ": "))
        itensLayout.Add(CriarItemTicket(15 + linhasAdicionadas, TipoCampo.TicketValorTarifa, m_tamanhoLinha, TipoAlinhamento.Direita))
        ' This overload pads the "Multa: " label with spaces to the full line width. When
        ' rendered, the label fills the line and the right-aligned value then overwrites its end.
        itensLayout.Add(CriarItemTicket(16 + linhasAdicionadas, TipoCampo.GeralTextoFixo, m_tamanhoLinha, TipoAlinhamento.Esquerda, m_sessao.TraduzPalavra("Multa", False, False) & ": "))
        itensLayout.Add(CriarItemTicket(16 + linhasAdicionadas, TipoCampo.TicketValorMulta, m_tamanhoLinha, TipoAlinhamento.Direita))
        itensLayout.Add(CriarItemTicket(17 + linhasAdicionadas, TipoCampo.GeralTextoFixo, TipoAlinhamento.Esquerda, m_sessao.TraduzPalavra("Imposto", False, False) & ": "))
        itensLayout.Add(CriarItemTicket(17 + linhasAdicionadas, TipoCampo.TicketValorImposto, m_tamanhoLinha, TipoAlinhamento.Direita))
        itensLayout.Add(CriarItemTicket(18 + linhasAdicionadas, TipoCampo.GeralTextoFixo, TipoAlinhamento.Esquerda, m_sessao.TraduzPalavra("Convênio", False, False) & ": "))
        itensLayout.Add(CriarItemTicket(18 + linhasAdicionadas, TipoCampo.TicketConvenioNome, m_tamanhoLinha, TipoAlinhamento.Direita))
        itensLayout.Add(CriarItemTicket(19 + linhasAdicionadas, TipoCampo.GeralTextoFixo, TipoAlinhamento.Esquerda, m_sessao.TraduzPalavra("Desconto", False, False) & ": "))
        itensLayout.Add(CriarItemTicket(19 + linhasAdicionadas, TipoCampo.TicketConvenioValorDesconto, m_tamanhoLinha, TipoAlinhamento.Direita))
        itensLayout.Add(CriarItemTicket(20 + linhasAdicionadas, TipoCampo.GeralTextoFixo, TipoAlinhamento.Esquerda, m_sessao.TraduzPalavra("CPF/CNPJ Cliente", False, False) & ": "))
        itensLayout.Add(CriarItemTicket(20 + linhasAdicionadas, TipoCampo.TicketCpfCnpjCliente, m_tamanhoLinha, TipoAlinhamento.Direita))
        itensLayout.Add(CriarItemTicket(21 + linhasAdicionadas, TipoCampo.GeralTextoFixo, TipoAlinhamento.Centralizado, New String("-"c, m_tamanhoLinha)))
        itensLayout.Add(CriarItemTicket(22 + linhasAdicionadas, TipoCampo.GeralEspacos, 1S, TipoAlinhamento.Esquerda))
        itensLayout.Add(CriarItemTicket(23 + linhasAdicionadas, TipoCampo.GeralTextoFixo, m_tamanhoLinha, TipoAlinhamento.Esquerda, m_sessao.TraduzPalavra("Valor Total Pago", False, False) & ": "))
        itensLayout.Add(CriarItemTicket(23 + linhasAdicionadas, TipoCampo.TicketValorTotal, m_tamanhoLinha, TipoAlinhamento.Direita))
        itensLayout.Add(CriarItemTicket(24 + linhasAdicionadas, TipoCampo.GeralEspacos, 1S, TipoAlinhamento.Esquerda))
        itensLayout.Add(CriarItemTicket(25 + linhasAdicionadas, TipoCampo.GeralTextoFixo, TipoAlinhamento.Centralizado, New String("-"c, m_tamanhoLinha)))
        itensLayout.Add(CriarItemTicket(26 + linhasAdicionadas, TipoCampo.UsuarioNome, m_tamanhoLinha, TipoAlinhamento.Esquerda))
        itensLayout.Add(CriarItemTicket(26 + linhasAdicionadas, TipoCampo.GeralTextoFixo, TipoAlinhamento.Esquerda, " - "))
        itensLayout.Add(CriarItemTicket(26 + linhasAdicionadas, TipoCampo.GeralDataHora, m_tamanhoLinha, TipoAlinhamento.Esquerda, "dd/MM/yyyy HH:mm:ss"))
        Return itensLayout
    End Function

    ''' <summary>
    ''' Default layout for TipoTicket 3 uses five lines, within that type's eight-line cap.
    ''' </summary>
    Private Function MontarLayoutPadraoTicketEntradaViaTecnibraIhm() As List(Of TicketLayoutItem)
        Dim itensLayout As New List(Of TicketLayoutItem)()
        itensLayout.Add(CriarItemTicket(1, TipoCampo.GeralTextoFixo, TipoAlinhamento.Centralizado, m_sessao.TraduzPalavra("Ticket de Entrada do Estacionamento", False, False)))
        itensLayout.Add(CriarItemTicket(2, TipoCampo.GeralEspacos, 1S, TipoAlinhamento.Esquerda))
        itensLayout.Add(CriarItemTicket(3, TipoCampo.GeralTextoFixo, TipoAlinhamento.Centralizado, "ID: "))
        ' Width 33 plus the 4-character "ID: " label adds up to the 37-column width of this type.
        ' Both items are centered, so they are joined and centered as one string.
        itensLayout.Add(CriarItemTicket(3, TipoCampo.TicketID, 33S, TipoAlinhamento.Centralizado))
        itensLayout.Add(CriarItemTicket(4, TipoCampo.GeralEspacos, 1S, TipoAlinhamento.Esquerda))
        itensLayout.Add(CriarItemTicket(5, TipoCampo.GeralTextoFixo, TipoAlinhamento.Centralizado, m_sessao.TraduzPalavra("Valide seu ticket antes de sair", False, False)))
        Return itensLayout
    End Function

    Private Function MontarLayoutPadraoTicketEntradaViaHenryLinha8x() As List(Of TicketLayoutItem)
        Dim itensLayout As New List(Of TicketLayoutItem)()
        itensLayout.Add(CriarItemTicket(1, TipoCampo.EmpresaNome, m_tamanhoLinha, TipoAlinhamento.Centralizado))
        itensLayout.Add(CriarItemTicket(2, TipoCampo.EmpresaEndereço, m_tamanhoLinha, TipoAlinhamento.Centralizado))
        itensLayout.Add(CriarItemTicket(3, TipoCampo.EmpresaCidade, m_tamanhoLinha, TipoAlinhamento.Centralizado))
        itensLayout.Add(CriarItemTicket(3, TipoCampo.GeralTextoFixo, TipoAlinhamento.Centralizado, " - "))
        itensLayout.Add(CriarItemTicket(3, TipoCampo.EmpresaEstado, m_tamanhoLinha, TipoAlinhamento.Centralizado))
        itensLayout.Add(CriarItemTicket(4, TipoCampo.EmpresaTelefone, m_tamanhoLinha, TipoAlinhamento.Centralizado))
        itensLayout.Add(CriarItemTicket(5, TipoCampo.GeralEspacos, 1S, TipoAlinhamento.Esquerda))
        itensLayout.Add(CriarItemTicket(6, TipoCampo.GeralTextoFixo, m_tamanhoLinha, TipoAlinhamento.Esquerda, m_sessao.TraduzPalavra("N° Identificador", False, False)))
        itensLayout.Add(CriarItemTicket(6, TipoCampo.TicketNoIdentificador, m_tamanhoLinha, TipoAlinhamento.Direita))
        itensLayout.Add(CriarItemTicket(7, TipoCampo.GeralTextoFixo, m_tamanhoLinha, TipoAlinhamento.Esquerda, m_sessao.TraduzPalavra("Ticket id", False, False)))
        itensLayout.Add(CriarItemTicket(7, TipoCampo.TicketID, m_tamanhoLinha, TipoAlinhamento.Direita))
        itensLayout.Add(CriarItemTicket(8, TipoCampo.GeralTextoFixo, m_tamanhoLinha, TipoAlinhamento.Esquerda, m_sessao.TraduzPalavra("Entrada", False, False)))
        ' The "entry" row prints GeralDataHora, which is the time of printing, not a stored entry
        ' time.
        itensLayout.Add(CriarItemTicket(8, TipoCampo.GeralDataHora, m_tamanhoLinha, TipoAlinhamento.Direita, "dd/MM/yyyy HH:mm:ss"))
        itensLayout.Add(CriarItemTicket(9, TipoCampo.GeralEspacos, 1S, TipoAlinhamento.Esquerda))
        ' This overload sets no Tamanho, so the barcode is stored without a width; IncluirItens
        ' writes only sizes above zero.
        itensLayout.Add(CriarItemTicket(10, TipoCampo.TicketBarras, TipoAlinhamento.Centralizado))
        itensLayout.Add(CriarItemTicket(11, TipoCampo.GeralEspacos, 1S, TipoAlinhamento.Esquerda))
        itensLayout.Add(CriarItemTicket(12, TipoCampo.GeralTextoFixo, TipoAlinhamento.Centralizado, m_sessao.TraduzPalavra("VALIDE SEU TICKET ANTES DE SAIR", False, False)))
        Return itensLayout
    End Function

    ''' <summary>
    ''' Reuses the TipoTicket 4 builder. Because MontarLayoutPadrao has already set m_tamanhoLinha
    ''' to 48, the widths and padding follow the wider line.
    ''' </summary>
    Private Function MontarLayoutPadraoTicketEntradaViaTopdataInner() As List(Of TicketLayoutItem)
        Return MontarLayoutPadraoTicketEntradaViaHenryLinha8x()
    End Function

    ''' <summary>
    ''' Creates a data field item with an explicit width and no Formato.
    ''' </summary>
    Private Function CriarItemTicket(linha As Integer, tipoCampo As TipoCampo, tamanho As Short, alinhamento As TipoAlinhamento) As TicketLayoutItem
        Return New TicketLayoutItem() With {.Linha = Convert.ToInt16(linha), .TipoCampo = tipoCampo, .Tamanho = tamanho, .Alinhamento = alinhamento}
    End Function

    ''' <summary>
    ''' Creates an item with neither width nor Formato, leaving Tamanho at 0.
    ''' </summary>
    Private Function CriarItemTicket(linha As Integer, tipoCampo As TipoCampo, alinhamento As TipoAlinhamento) As TicketLayoutItem
        Return New TicketLayoutItem() With {.Linha = Convert.ToInt16(linha), .TipoCampo = tipoCampo, .Alinhamento = alinhamento}
    End Function

    ''' <summary>
    ''' Creates an item with both a width and a Formato. The Formato is cut to the line width and
    ''' then passed through AjustarTamanhoTextoItem with the line width, so fixed text is padded
    ''' with spaces to exactly m_tamanhoLinha characters, while other field types are only cut.
    ''' </summary>
    Private Function CriarItemTicket(linha As Integer, tipoCampo As TipoCampo, tamanho As Short, alinhamento As TipoAlinhamento, formato As String) As TicketLayoutItem
        If formato.Length > m_tamanhoLinha Then
            formato = formato.Substring(0, m_tamanhoLinha)
        End If
        formato = AjustarTamanhoTextoItem(tipoCampo, formato, m_tamanhoLinha)
        Return New TicketLayoutItem() With {.Linha = Convert.ToInt16(linha), .TipoCampo = tipoCampo, .Tamanho = tamanho, .Alinhamento = alinhamento, .Formato = formato}
    End Function

    ''' <summary>
    ''' Creates a fixed-text item whose Tamanho equals the length of its (possibly cut) text, so it
    ''' takes up exactly as many columns as it has characters.
    ''' </summary>
    Private Function CriarItemTicket(linha As Integer, tipoCampo As TipoCampo, alinhamento As TipoAlinhamento, formato As String) As TicketLayoutItem
        If formato.Length > m_tamanhoLinha Then
            formato = formato.Substring(0, m_tamanhoLinha)
        End If
        Return New TicketLayoutItem() With {.Linha = Convert.ToInt16(linha), .TipoCampo = tipoCampo, .Tamanho = Convert.ToInt16(formato.Length), .Alinhamento = alinhamento, .Formato = formato}
    End Function

    ''' <summary>
    ''' Loads everything CarregarTextoItem needs for a ticket. The company is always record 1. The
    ''' station comes from the entry or payment station ID, depending on the type. The tariff is
    ''' recalculated only when the ticket has a payment time. This must run before MontarTextoLinha
    ''' for that ticket.
    ''' </summary>
    Public Sub CarregarDadosMontagemTicket(ByVal tipoTicket As TipoTicket, ByVal dadosTicket As Tickets.stuTICKET)
        m_tamanhoLinha = BuscarTamanhoLinha(tipoTicket)
        m_dadosTicket = dadosTicket
        m_dadosEmpresa = BuscarDadosEmpresaTicket()
        ' Only entry and payment tickets look up a station. For the other types the station stays
        ' a new, empty stuESTACAO.
        m_dadosEstacao = BuscarDadosEstacaoTicket(tipoTicket, dadosTicket)
        m_dadosConvenio = BuscarDadosConvenioTicket(dadosTicket.ConvenioID)
        m_dadosCalculoTarifa = BuscarDadosCalculoTarifa(dadosTicket)
        m_dadosVeiculo = BuscarDadosVeiculoTicket(dadosTicket.VeiculoID)
        m_dadosTipoVeiculo = BuscarDadosTipoVeiculoTicket(dadosTicket.TipoVeiculoID)
        m_dadosUsuario = BuscarDadosUsuarioTicket(tipoTicket, dadosTicket)
    End Sub

    ''' <summary>
    ''' Receipt version: company and tariff data are taken directly from the receipt, and the
    ''' station is looked up by name instead of by ID.
    ''' </summary>
    Private Sub CarregarDadosMontagemTicket(ByVal tipoTicket As TipoTicket, ByVal dadosRecibo As Recibos.DadosRecibos)
        m_tamanhoLinha = BuscarTamanhoLinha(tipoTicket)
        m_dadosTicket = dadosRecibo.DadosTickets
        m_dadosEmpresa = dadosRecibo.DadosEmpresas
        m_dadosEstacao = BuscarDadosEstacaoTicket(dadosRecibo.EstacaoNome)
        m_dadosConvenio = BuscarDadosConvenioTicket(dadosRecibo.DadosTickets.ConvenioID)
        m_dadosCalculoTarifa = dadosRecibo.DadosTarifas
        m_dadosVeiculo = BuscarDadosVeiculoTicket(dadosRecibo.DadosTickets.VeiculoID)
        m_dadosTipoVeiculo = BuscarDadosTipoVeiculoTicket(dadosRecibo.DadosTickets.TipoVeiculoID)
        m_dadosUsuario = BuscarDadosUsuarioTicket(tipoTicket, dadosRecibo.DadosTickets)
    End Sub

    ''' <summary>
    ''' Returns one rendered string per line, in the order the dictionary enumerates its lines.
    ''' </summary>
    Private Function MontarTextoItensTicket(itens As Dictionary(Of Short, List(Of TicketLayoutItem)), ehExemplo As Boolean) As List(Of String)
        Dim textoLinhas As New List(Of String)
        For Each linhaAtual As KeyValuePair(Of Short, List(Of TicketLayoutItem)) In itens
            Dim textoLinha As String = MontarTextoLinha(linhaAtual, ehExemplo)
            textoLinhas.Add(textoLinha)
        Next
        Return textoLinhas
    End Function

    ''' <summary>
    ''' Builds one line by starting from m_tamanhoLinha spaces and placing each item in turn at its
    ''' alignment position. An item placed later overwrites any overlapping characters from earlier
    ''' items. Depends on an earlier CarregarDadosMontagemTicket call for both the data and the
    ''' width.
    ''' </summary>
    Public Function MontarTextoLinha(linha As KeyValuePair(Of Short, List(Of TicketLayoutItem)), ehExemplo As Boolean) As String
        Dim textoLinha As String = New String(" "c, m_tamanhoLinha)
        For Each itemTicket As TicketLayoutItem In linha.Value
            Dim textoItem As String = CarregarTextoItem(itemTicket)
            ' Blank values also include GeralEspacos items, which yield only spaces. Outside
            ' preview mode they are skipped, so the line simply stays blank. In preview mode they
            ' show their label cut to their Tamanho, for example one character for a width-1
            ' spacer.
            If String.IsNullOrWhiteSpace(textoItem) Then
                If Not ehExemplo Then
                    Continue For
                Else
                    textoItem = TraduzirEnum(itemTicket.TipoCampo)
                End If
            End If
            ' The barcode and image placeholders keep their full text, because those items'
            ' Tamanho holds a width or nothing at all, not a character count.
            If itemTicket.TipoCampo <> TipoCampo.TicketBarras AndAlso itemTicket.TipoCampo <> TipoCampo.GeralImagem Then
                textoItem = AjustarTamanhoTextoItem(itemTicket.TipoCampo, textoItem, itemTicket.Tamanho)
            End If
            textoLinha = InserirTextoNaLinha(itemTicket, textoItem, textoLinha, DeveConcatenarItem(linha, itemTicket))
        Next

        ' Puts back the spaces that InserirTextoNaLinha swapped for the placeholder character. An
        ' all-blank line holds no placeholders, so it is returned as it is.
        If Not String.IsNullOrWhiteSpace(textoLinha) Then
            textoLinha = textoLinha.Replace(Chr(CARACTERE_ESPACO_EM_BRANCO), " "c)
        End If

        Return textoLinha
    End Function

    ''' <summary>
    ''' Maps each field type to its text from the cached m_dados* fields. Unset dates
    ''' (DateTime.MinValue), a ticket ID of 0, and invalid date formats all give an empty string
    ''' instead of an error. Field types with no case here, such as QuantidadeTicket, also give an
    ''' empty string.
    ''' </summary>
    Private Function CarregarTextoItem(itemTicket As TicketLayoutItem) As String
        Dim retorno As String = String.Empty
        Select Case itemTicket.TipoCampo
            Case TipoCampo.EmpresaBairro
                retorno = m_dadosEmpresa.Bairro
            Case TipoCampo.EmpresaCidade
                retorno = m_dadosEmpresa.Cidade
            Case TipoCampo.EmpresaCNPJ
                retorno = m_dadosEmpresa.CNPJ
            Case TipoCampo.EmpresaEndereço
                retorno = m_dadosEmpresa.Endereco
            Case TipoCampo.EmpresaEstado
                retorno = m_dadosEmpresa.UF
            Case TipoCampo.EmpresaFax
                retorno = m_dadosEmpresa.Fax
            Case TipoCampo.EmpresaNome
                retorno = m_dadosEmpresa.Nome
            Case TipoCampo.EmpresaTelefone
                retorno = m_dadosEmpresa.Telefone
            Case TipoCampo.EstacaoNome
                retorno = m_dadosEstacao.Nome
            Case TipoCampo.GeralDataHora
                Try
                    ' A Formato that .NET rejects as a date format raises FormatException, which
                    ' is caught, so the item is left empty.
                    retorno = DateTime.Now.ToString(itemTicket.Formato)
                Catch ex As FormatException

                End Try
            Case TipoCampo.GeralEspacos
                retorno = New String(" "c, itemTicket.Tamanho)
            Case TipoCampo.GeralTextoFixo
                ' In VB a Formato of Nothing compares equal to String.Empty, so fixed text with no
                ' Formato becomes Tamanho spaces.
                If itemTicket.Formato = String.Empty Then
                    retorno = New String(" "c, itemTicket.Tamanho)
                Else
                    retorno = itemTicket.Formato
                End If
            ' The barcode and image are not drawn as text; the line shows a bracketed placeholder
            ' label, with accents removed for the barcode.
            Case TipoCampo.TicketBarras
                retorno = "(" & Tira_Acentos(m_sessao.TraduzPalavra("Código de Barras", False, False)) & ")"
            Case TipoCampo.GeralImagem
                retorno = "(" & m_sessao.TraduzPalavra("Imagem", False, False) & ")"
            Case TipoCampo.TicketConvenioNome
                retorno = m_dadosConvenio.Descricao
            Case TipoCampo.TicketConvenioValorDesconto
                retorno = m_dadosCalculoTarifa.DescontoValor
            Case TipoCampo.TicketDataHoraEntrada
                If m_dadosTicket.EntradaDataHora <> DateTime.MinValue Then
                    Try
                        retorno = m_dadosTicket.EntradaDataHora.ToString(itemTicket.Formato)
                    Catch ex As FormatException

                    End Try
                End If
            Case TipoCampo.TicketDataHoraPagamento
                If m_dadosTicket.PagtoDataHora <> DateTime.MinValue Then
                    Try
                        retorno = m_dadosTicket.PagtoDataHora.ToString(itemTicket.Formato)
                    Catch ex As FormatException

                    End Try
                End If
            Case TipoCampo.TicketHoraMaximaSaida
                If m_dadosTicket.PagtoDataHora <> DateTime.MinValue Then
                    ' The latest exit time is calculated only for paid tickets, from the payment
                    ' time through a new Tickets instance.
                    retorno = New Tickets(m_sessao, False).CalcularHoraMaximaSaidaTicket(m_dadosTicket.PagtoDataHora)
                End If
            Case TipoCampo.TicketID
                If m_dadosTicket.ID > 0 Then
                    retorno = m_dadosTicket.ID.ToString()
                End If
            Case TipoCampo.TicketNoIdentificador
                retorno = m_dadosTicket.NIdentificador
            Case TipoCampo.TicketPlacaVeiculo
                retorno = m_dadosVeiculo.Placa
            Case TipoCampo.TicketTabelaPagamento
                If m_dadosCalculoTarifa.FaixaPrecoNome <> String.Empty Then
                    retorno = m_dadosCalculoTarifa.TabelaPrecoDescricao & " - " & m_dadosCalculoTarifa.FaixaPrecoNome
                Else
                    retorno = m_dadosCalculoTarifa.TabelaPrecoDescricao
                End If
            Case TipoCampo.TicketTempoEstadia
                retorno = m_dadosCalculoTarifa.TempoEstadiaExtensoAbreviado
            Case TipoCampo.TicketTipoVeiculo
                retorno = m_dadosTipoVeiculo.Descricao
            Case TipoCampo.TicketValorImposto
                retorno = AcertarSeparador(New Impostos(m_sessao).CalcularImpostos(m_dadosCalculoTarifa.ValorPagarComDesconto))
            Case TipoCampo.TicketValorTarifa
                retorno = AcertarSeparador(m_dadosCalculoTarifa.ValorPagar)
            Case TipoCampo.TicketValorTotal
                Dim valorImpostos As String = AcertarSeparador(New Impostos(m_sessao).CalcularImpostos(m_dadosCalculoTarifa.ValorPagarComDesconto))
                ' The fine is the station's reprint value when the ticket is marked lost, and zero
                ' otherwise. The total adds the discounted fare, the tax on it, and this fine,
                ' each passed through AcertarSeparador and converted back with CDbl before adding.
                Dim valorMulta As String = IIf(m_dadosTicket.TicketPerdido, AcertarSeparador(CDbl(m_dadosEstacao.ValorReimpressao)), AcertarSeparador(0D)).ToString()
                retorno = AcertarSeparador(m_dadosCalculoTarifa.ValorPagarComDesconto + CDbl(valorImpostos) + CDbl(valorMulta))
            Case TipoCampo.TicketValorMulta
                retorno = IIf(m_dadosTicket.TicketPerdido, AcertarSeparador(CDbl(m_dadosEstacao.ValorReimpressao)), AcertarSeparador(0D)).ToString()
            Case TipoCampo.UsuarioNome
                retorno = m_dadosUsuario.Nome
            Case TipoCampo.TicketDinheiro
                retorno = AcertarSeparador(m_dadosTicket.Dinheiro)
            Case TipoCampo.TicketObservacao
                retorno = m_dadosTicket.Observacoes
            Case TipoCampo.TicketTipoPagamento
                retorno = m_sessao.TraduzPalavra(RetornaDescricaoValorEnum(m_dadosTicket.TipoPagamento), False, False)
            Case TipoCampo.TicketTroco
                ' Change is calculated only when TipoPagamento is 0; any other payment method
                ' shows zero. For example, cash 20, discounted fare 12.5 and tax 0.5 give 20 - 13
                ' = 7.
                If m_dadosTicket.TipoPagamento <> 0 Then
                    retorno = AcertarSeparador(0D)
                Else
                    Dim valorImpostos As Double = New Impostos(m_sessao).CalcularImpostos(m_dadosCalculoTarifa.ValorPagarComDesconto)
                    Dim valorPago As Double = m_dadosCalculoTarifa.ValorPagarComDesconto + valorImpostos
                    retorno = AcertarSeparador(m_dadosTicket.Dinheiro - valorPago)
                End If
            Case TipoCampo.TicketCpfCnpjCliente
                retorno = m_dadosTicket.PagtoCpfCnpjCliente
        End Select
        ' Any Nothing coming from the cached data becomes an empty string, so callers can treat a
        ' missing value and an empty value the same way.
        If retorno Is Nothing Then retorno = String.Empty
        Return retorno
    End Function

    ''' <summary>
    ''' Cuts any text longer than tamanhoItem down to tamanhoItem. Only fixed text is right-padded
    ''' with spaces up to tamanhoItem; data fields keep their natural shorter length, so alignment
    ''' is computed from their real width. Empty text is returned unchanged.
    ''' </summary>
    Private Function AjustarTamanhoTextoItem(tipoCampo As TipoCampo, textoItem As String, tamanhoItem As Short) As String
        If textoItem = String.Empty Then Return textoItem
        If textoItem.Length > tamanhoItem Then
            textoItem = textoItem.Substring(0, tamanhoItem)
        ElseIf tipoCampo = TipoCampo.GeralTextoFixo Then
            If textoItem.Length < tamanhoItem Then
                textoItem &= New String(" "c, tamanhoItem - textoItem.Length)
            End If
        End If
        Return textoItem
    End Function

    ''' <summary>
    ''' True when the line holds more than one item with this item's alignment, counting the item
    ''' itself. In that case InserirTextoNaLinha joins them instead of placing each one on its own.
    ''' </summary>
    Private Function DeveConcatenarItem(itemDicionario As KeyValuePair(Of Short, List(Of TicketLayoutItem)), item As TicketLayoutItem) As Boolean
        Dim itensLinha As List(Of TicketLayoutItem) = itemDicionario.Value.FindAll(Function(x) x.Alinhamento = item.Alinhamento)
        Return itensLinha.Count > 1
    End Function

    ''' <summary>
    ''' Places one item on the line. Accents are removed, spaces become the placeholder character,
    ''' and the text is cut to the line width. Then the start column is computed: centered uses half
    ''' the spare width, right uses all of it, left uses zero. The rest of the line is copied from
    ''' the previous text.
    ''' </summary>
    Private Function InserirTextoNaLinha(item As TicketLayoutItem, textoItem As String, textoLinha As String, concatenarItem As Boolean) As String
        textoItem = Tira_Acentos(textoItem)
        ' Spaces inside the item are swapped for the placeholder so the Trim in the join step
        ' below removes only blank padding, not spaces that belong to the item.
        textoItem = textoItem.Replace(" "c, Chr(CARACTERE_ESPACO_EM_BRANCO))
        ' Joining: everything already on the line is trimmed and placed in front of this item, and
        ' the line is reset to blanks. For example, centered city, " - " and state on one line
        ' build up as "City", then "City - ", then "City - UF", with the result re-centered at
        ' each step.
        If concatenarItem Then
            textoItem = textoLinha.Trim() & textoItem
            textoLinha = New String(" "c, m_tamanhoLinha)
        End If
        ' Cutting to the line width keeps the Substring calls below in range for every alignment.
        If textoItem.Length > m_tamanhoLinha Then
            textoItem = textoItem.Substring(0, m_tamanhoLinha)
        End If
        Dim posicao As Integer
        Select Case item.Alinhamento
            Case TipoAlinhamento.Centralizado
                ' Convert.ToInt32 rounds halves to even. On a 40-column line, an 11-character item
                ' gives 20 - 5.5 = 14.5, which rounds to column 14; a 10-character item starts at
                ' column 15.
                posicao = Convert.ToInt32((m_tamanhoLinha / 2) - (textoItem.Length / 2))
            Case TipoAlinhamento.Direita
                posicao = Convert.ToInt32(m_tamanhoLinha - textoItem.Length)
            Case TipoAlinhamento.Esquerda
                posicao = 0
        End Select
        Dim linha As New StringBuilder()
        linha.Append(textoLinha.Substring(0, posicao))
        linha.Append(textoItem)
        ' After the prefix and the item, linha.Length is the column where the item ends. The
        ' remaining characters of the old line fill up to exactly m_tamanhoLinha, so every
        ' returned line has that length.
        linha.Append(textoLinha.Substring(linha.Length, m_tamanhoLinha - linha.Length))
        Return linha.ToString()
    End Function

    ''' <summary>
    ''' Always loads company record 1 for every ticket.
    ''' </summary>
    Private Function BuscarDadosEmpresaTicket() As Empresas.stuEMPRESA
        Dim empresaNegocio As Empresas = New Empresas(m_sessao, False, False)
        Dim dadosEmpresa As New Empresas.stuEMPRESA()
        empresaNegocio.LocalizarEmpresa(1, dadosEmpresa)
        Return dadosEmpresa
    End Function

    Private Function BuscarDadosEstacaoTicket(tipoTicket As TipoTicket, dadosTicket As Tickets.stuTICKET) As Estacoes.stuESTACAO
        Dim estacaoNegocios As New Estacoes(m_sessao)
        Dim dadosEstacao As New Estacoes.stuESTACAO()
        Select Case tipoTicket
            Case TipoTicket.EntradaViaEstacao
                estacaoNegocios.LocalizarEstacao(dadosTicket.EntradaEstacaoID, dadosEstacao)
            Case TipoTicket.PagamentoViaEstacao
                estacaoNegocios.LocalizarEstacao(dadosTicket.PagtoEstacaoID, dadosEstacao)
        End Select
        Return dadosEstacao
    End Function

    Private Function BuscarDadosEstacaoTicket(nomeEstacao As String) As Estacoes.stuESTACAO
        Dim estacaoNegocios As Estacoes = New Estacoes(m_sessao)
        Dim dadosEstacao As New Estacoes.stuESTACAO()
        estacaoNegocios.LocalizarEstacao(nomeEstacao, dadosEstacao)
        Return dadosEstacao
    End Function

    ''' <summary>
    ''' A non-positive agreement ID skips the lookup and returns an empty DadosConvenio, so the
    ''' agreement name renders blank.
    ''' </summary>
    Private Function BuscarDadosConvenioTicket(convenioId As Integer) As Convenios.DadosConvenio
        If convenioId <= 0 Then
            Return New Convenios.DadosConvenio()
        End If
        Dim convenioNegocio As Convenios = New Convenios(m_sessao)
        Dim convenio As New Convenios.DadosConvenio()
        convenioNegocio.LocalizarConvenio(convenioId, convenio)
        Return convenio
    End Function

    ''' <summary>
    ''' Looks up an agreement by name. A null or empty name returns an empty DadosConvenio without
    ''' querying.
    ''' </summary>
    Private Function BuscarDadosConvenioTicket(nomeConvenio As String) As Convenios.DadosConvenio
        If String.IsNullOrEmpty(nomeConvenio) Then
            Return New Convenios.DadosConvenio()
        End If
        Dim convenioNegocio As Convenios = New Convenios(m_sessao)
        Dim convenio As New Convenios.DadosConvenio()
        convenioNegocio.LocalizarConvenio(nomeConvenio, convenio)
        Return convenio
    End Function

    ''' <summary>
    ''' Recalculates the tariff only for paid tickets, with both exit and charge time set to the
    ''' payment time and the entry marked as paid. An unpaid ticket returns Nothing.
    ''' </summary>
    Private Function BuscarDadosCalculoTarifa(dadosTicket As Tickets.stuTICKET) As TabelaPrecos.stuCALCULO_TARIFA
        If dadosTicket.PagtoDataHora = DateTime.MinValue Then
            Return Nothing
        End If
        Dim dadosTarifa As New TabelaPrecos.stuDadosCalculoTarifa()
        dadosTarifa.TipoVeiculoId = dadosTicket.TipoVeiculoID
        dadosTarifa.EntradaDataHora = dadosTicket.EntradaDataHora
        dadosTarifa.SaidaDataHora = dadosTicket.PagtoDataHora
        dadosTarifa.CobrancaDataHora = dadosTicket.PagtoDataHora
        dadosTarifa.PagouEntrada = True
        dadosTarifa.ConvenioId = dadosTicket.ConvenioID
        Return New TabelaPrecos(m_sessao).CalcularTarifaTicket(dadosTarifa)
    End Function

    ''' <summary>
    ''' A non-positive vehicle ID skips the lookup and returns Nothing.
    ''' </summary>
    Private Function BuscarDadosVeiculoTicket(veiculoId As Integer) As stuVEICULO
        If veiculoId <= 0 Then
            Return Nothing
        End If
        Dim veiculoNegocios As Galnelia.Comum.Veiculos = New Galnelia.Comum.Veiculos(m_sessao)
        Dim dadosVeiculo As New stuVEICULO()
        veiculoNegocios.LocalizarVeiculo(veiculoId, dadosVeiculo)
        Return dadosVeiculo
    End Function

    ''' <summary>
    ''' A non-positive vehicle type ID skips the lookup and returns Nothing.
    ''' </summary>
    Private Function BuscarDadosTipoVeiculoTicket(tipoVeiculoId As Integer) As TiposVeiculos.stuTIPO_VEICULO
        If tipoVeiculoId <= 0 Then
            Return Nothing
        End If
        Dim tipoVeiculoNegocio As New TiposVeiculos(m_sessao)
        Dim dadosTipoVeiculo As New TiposVeiculos.stuTIPO_VEICULO()
        tipoVeiculoNegocio.LocalizarTipoVeiculo(tipoVeiculoId, dadosTipoVeiculo)
        Return dadosTipoVeiculo
    End Function

    ''' <summary>
    ''' Payment tickets show the user who took the payment; every other type shows the user who
    ''' registered the entry.
    ''' </summary>
    Private Function BuscarDadosUsuarioTicket(tipoTicket As TipoTicket, dadosTicket As Tickets.stuTICKET) As Galnelia.Comum.Usuarios.stuUSUARIOS
        Dim usuarioNegocio As Galnelia.Comum.Usuarios = New Galnelia.Comum.Usuarios(m_sessao)
        Dim dadosUsuario As New Galnelia.Comum.Usuarios.stuUSUARIOS()
        Select Case tipoTicket
            Case TipoTicket.PagamentoViaEstacao
                usuarioNegocio.LocalizarUsuario(dadosTicket.PagtoUsuarioID, dadosUsuario)
            Case Else
                usuarioNegocio.LocalizarUsuario(dadosTicket.EntradaUsuarioID, dadosUsuario)
        End Select
        Return dadosUsuario
    End Function

    ''' <summary>
    ''' Numbers items within each line as 1, 2, 3 and so on, restarting at 1 whenever Linha differs
    ''' from the previous item's. This assumes items of the same line are next to each other in the
    ''' list; a line that reappears later starts its numbering again. ultimaLinha starts at 0, so
    ''' the first item always starts a new count.
    ''' </summary>
    Private Sub CorrigirOrdemItensLayout(tipoTicket As TipoTicket, itensLayout As List(Of TicketLayoutItem))
        Dim ultimaLinha As Short
        Dim ordem As Integer
        For Each itemLayout In itensLayout
            If ultimaLinha <> itemLayout.Linha Then
                ultimaLinha = itemLayout.Linha
                ordem = 0
            End If
            ordem += 1
            itemLayout.Ordem = ordem
            itemLayout.TipoTicket = tipoTicket
        Next
    End Sub

    ''' <summary>
    ''' Reports whether any equipment of this kind is registered; BuscarTiposTicket uses the answer
    ''' to offer or hide TipoTicket 3.
    ''' </summary>
    Private Function TemEquipamentoTecnibraIhmCadastrado() As Boolean
        Dim negocios As New Galnelia.Comum.Equipamentos(m_sessao)
        Return negocios.TemTipoCadastrado(TipoEquipamento.Tecnibra)
    End Function

    ''' <summary>
    ''' Reports whether any equipment of the TipoEquipamento.Primme kind is registered;
    ''' BuscarTiposTicket uses the answer to offer or hide TipoTicket 4.
    ''' </summary>
    Private Function TemEquipamentoHenryCadastrado() As Boolean
        Dim negocios As New Galnelia.Comum.Equipamentos(m_sessao)
        Return negocios.TemTipoCadastrado(TipoEquipamento.Primme)
    End Function

    ''' <summary>
    ''' The numeric values are stored in tickets_layouts.tipo and tickets_layouts_itens.ticket_tipo,
    ''' so changing a value would orphan existing rows. The Description texts are what TraduzirEnum
    ''' splits and translates.
    ''' </summary>
    Public Enum TipoTicket As Short
        <Description("Entrada via Estação")> EntradaViaEstacao = 1
        <Description("Pagamento via Estação")> PagamentoViaEstacao = 2
        <Description("Entrada via Tecnibra IHM")> EntradaViaTecnibraIhm = 3
        <Description("Entrada via Henry Linha 8x")> EntradaViaHenryLinha8x = 4
        <Description("Entrada via Topdata Inner")> EntradaViaTopdataInner = 5
        <Description("Gerência")> Gerencia = 6
    End Enum

    ''' <summary>
    ''' The values are stored in tipo_campo, so they must stay stable. Each Description uses the
    ''' "Group - Name" form that TraduzirEnum splits on the hyphen.
    ''' </summary>
    Public Enum TipoCampo As Short
        <Description("Empresa - Nome")> EmpresaNome = 1
        <Description("Empresa - CNPJ")> EmpresaCNPJ = 2
        <Description("Empresa - Endereço")> EmpresaEndereço = 3
        <Description("Empresa - Bairro")> EmpresaBairro = 4
        <Description("Empresa - Cidade")> EmpresaCidade = 5
        <Description("Empresa - Estado")> EmpresaEstado = 6
        <Description("Empresa - Telefone")> EmpresaTelefone = 7
        <Description("Empresa - Fax")> EmpresaFax = 8
        <Description("Estação - Nome")> EstacaoNome = 9
        <Description("Ticket - No Identificador")> TicketNoIdentificador = 10
        <Description("Ticket - ID")> TicketID = 11
        <Description("Ticket - Tipo Veículo")> TicketTipoVeiculo = 12
        <Description("Ticket - Placa Veículo")> TicketPlacaVeiculo = 13
        <Description("Ticket - Barras")> TicketBarras = 14
        <Description("Ticket - Data e Hora Entrada")> TicketDataHoraEntrada = 15
        <Description("Ticket - Data e Hora Pagamento")> TicketDataHoraPagamento = 16
        <Description("Ticket - Tempo Estadia")> TicketTempoEstadia = 17
        <Description("Ticket - Tabela Pagamento")> TicketTabelaPagamento = 18
        <Description("Ticket - Hora Máxima Saída")> TicketHoraMaximaSaida = 19
        <Description("Ticket - Valor Tarifa")> TicketValorTarifa = 20
        <Description("Ticket - Valor Imposto")> TicketValorImposto = 21
        <Description("Ticket - Valor Total")> TicketValorTotal = 22
        <Description("Ticket - Convênio")> TicketConvenioNome = 23
        <Description("Ticket - Convênio Desconto")> TicketConvenioValorDesconto = 24
        <Description("Usuário - Nome")> UsuarioNome = 25
        <Description("Geral - Data e Hora")> GeralDataHora = 26
        <Description("Geral - Espaços")> GeralEspacos = 27
        <Description("Geral - Texto Fixo")> GeralTextoFixo = 28
        <Description("Ticket - Tipo de Pagamento")> TicketTipoPagamento = 29
        <Description("Ticket - Dinheiro")> TicketDinheiro = 30
        <Description("Ticket - Troco")> TicketTroco = 31
        <Description("Ticket - Observação")> TicketObservacao = 32
        <Description("Ticket - CPF/CNPJ Cliente")> TicketCpfCnpjCliente = 33
        <Description("Geral - Imagem")> GeralImagem = 34
        <Description("Ticket - Valor Multa")> TicketValorMulta = 35
        <Description("Ticket - Quantidade")> QuantidadeTicket = 36
    End Enum

    ''' <summary>
    ''' Results of ConsistirItemTicket, one for each validation rule, with Ok (0) meaning the item
    ''' passed every check.
    ''' </summary>
    Public Enum ResultadoConsistenciaItemTicket As Byte
        Ok
        TamanhoInvalido
        TamanhoMaiorQuePermitido
        FormatoInvalido
        FormatoCaracteresInvalidos
    End Enum

    ''' <summary>
    ''' Results of ConsistirDadosItemImagem for an image item's width check.
    ''' </summary>
    Public Enum ResultadoConsistirDadosItemImagem As Byte
        Ok
        LarguraInvalida
        AlturaInvalida
        ArquivoInvalido
    End Enum

    ''' <summary>
    ''' Values start at 1, so 0 means no alignment. IncluirItens writes the column only for values
    ''' above 0, and InserirTextoNaLinha leaves an item with alignment 0 at column 0.
    ''' </summary>
    Public Enum TipoAlinhamento As Byte
        <Description("Esquerda")> Esquerda = 1
        <Description("Centralizado")> Centralizado = 2
        <Description("Direita")> Direita = 3
    End Enum

    ''' <summary>
    ''' One ticket type's layout: its type, its display name, and its items keyed by line number.
    ''' </summary>
    Public Class TicketLayout
        Public Property Tipo As TipoTicket

        Public Property Descricao As String

        ''' <summary>
        ''' Items grouped by line number; each list is in print order for its line.
        ''' </summary>
        Public Property Itens As Dictionary(Of Short, List(Of TicketLayoutItem))
    End Class

    ''' <summary>
    ''' One field placed on a ticket line and saved as a row in tickets_layouts_itens. Linha groups
    ''' items, and Ordem orders them within a line.
    ''' </summary>
    Public Class TicketLayoutItem
        Public Property Ordem As Integer
        Public Property TipoTicket As TipoTicket
        Public Property Linha As Short
        Public Property TipoCampo As TipoCampo
        ''' <summary>
        ''' Character width for text fields, barcode width for TicketBarras, and 0 when unset.
        ''' </summary>
        Public Property Tamanho As Short
        Public Property Alinhamento As TipoAlinhamento
        ''' <summary>
        ''' Date format string for date/time fields, the literal text for fixed-text items, and
        ''' Nothing otherwise.
        ''' </summary>
        Public Property Formato As String
        ''' <summary>
        ''' Raw bytes saved in the dados column and loaded back unchanged.
        ''' </summary>
        Public Property Dados As Byte()
    End Class
End Class
