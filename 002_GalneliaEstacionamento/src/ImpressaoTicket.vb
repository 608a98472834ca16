Imports Galnelia.Comum

Public Class ImpressaoTicket

    Private m_sessao As Sessao

    Public Sub New(DLLSessao As Sessao)
        m_sessao = DLLSessao
    End Sub

    ''' <summary>
    ''' Prints the entry ticket of the station (EntradaViaEstacao layout) on the thermal printer,
    ''' in the same order as the payment receipt. Returns "" when printed, else the message to show.
    ''' </summary>
    Public Function ImprimirTicket(dadosTicket As Tickets.stuTICKET) As String
        Try
            Dim objTicketsLayouts As New TicketsLayouts(m_sessao)
            Dim layout = objTicketsLayouts.BuscarLayoutTicket(TicketsLayouts.TipoTicket.EntradaViaEstacao)
            Dim texto = String.Join(vbCrLf, objTicketsLayouts.MontarTextoItens(dadosTicket, layout.Itens, layout.Tipo)) & vbCrLf

            Dim impressora = ImpressoraTermica.CriarObjetoImpressao(m_sessao)
            impressora.AbrirComunicacao()
            Try
                impressora.IniciarImpressao()
                impressora.Escrever(texto)
                impressora.FinalizarImpressao()
            Finally
                impressora.FecharComunicacao()
            End Try
            Return ""
        Catch ex As Exception
            Galnelia.Comum.modPUBLICO.GravaErro(m_sessao, ex)
            Return m_sessao.TraduzPalavra("Houve um erro ao imprimir o ticket") & vbCrLf & vbCrLf & ex.Message
        End Try
    End Function

End Class
