' Prints a parking payment receipt on a thermal printer. The receipt data is rendered line by line
' through the ticket layout configured for payment at a station, joined into one text, and sent to
' the printer in a single write.
Imports Galnelia.Comum

Public Class Recibos
    Private _sessao As Sessao

    Public Class DadosRecibos
        Public DadosTickets As Tickets.stuTICKET
        Public DadosTarifas As TabelaPrecos.stuCALCULO_TARIFA
        Public DadosEmpresas As Empresas.stuEMPRESA
        Public TotalPago As String
        Public Imposto As String
        Public EstacaoNome As String
        Public PagamentoNaEntrada As Boolean
        Public ConvenioNome As String
        Public ConvenioValor As String
    End Class

    Public Sub New(sessao As Sessao)
        _sessao = sessao
    End Sub

    Public Sub ImprimirReciboEstacionamento(dadosRecibo As DadosRecibos)
        Dim textoRecibo = MontarTextoLayoutTicket(dadosRecibo)

        Dim impressora = ImpressoraTermica.CriarObjetoImpressao(_sessao)

        impressora.AbrirComunicacao()
        ' The Finally block closes the communication opened above even when starting, writing or
        ' finishing the print throws.
        Try
            impressora.IniciarImpressao()

            impressora.Escrever(textoRecibo)

            impressora.FinalizarImpressao()
        Finally
            impressora.FecharComunicacao()
        End Try
    End Sub

    ''' <summary>
    ''' The text is built before the printer is opened, and AppendLine ends every line, including
    ''' the last, with Environment.NewLine.
    ''' </summary>
    Private Function MontarTextoLayoutTicket(dadosRecibo As DadosRecibos) As String
        Dim objTicketsLayouts As New TicketsLayouts(_sessao)
        Dim layout = objTicketsLayouts.BuscarLayoutTicket(TicketsLayouts.TipoTicket.PagamentoViaEstacao)
        Dim listaTexto = objTicketsLayouts.MontarTextoItens(dadosRecibo, layout.Itens, layout.Tipo)

        Dim sb = New Text.StringBuilder()
        For Each linha In listaTexto
            sb.AppendLine(linha)
        Next
        Return sb.ToString
    End Function

End Class
