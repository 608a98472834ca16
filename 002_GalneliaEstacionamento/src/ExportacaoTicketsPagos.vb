' Exports paid tickets from a date window to a text file whose layout comes from
' ExportacaoTicketsPagosLayout. GerarTicket queries the matching tickets, loads company record 1,
' loads the layout items, builds the text and writes it using the encoding in
' ENCODING_WINDOWS_1252. Cancelar may be called while a run is in progress. It sets a flag that is
' checked between steps and on each query row, and it forwards the cancel to the layout object in
' use. The outcome of a run is reported as a ResultadoGeracaoTicket value instead of an exception.
Imports System.IO
Imports System.Text
Imports Galnelia.Comum
Imports Galnelia.DBA

Public Class ExportacaoTicketsPagos

    Private m_sessao As Sessao

    Private m_bancoDados As IDBConnection

    Private m_exportacaoLayout As ExportacaoTicketsPagosLayout

    ''' <summary>
    ''' Set by Cancelar and reset at the start of each GerarTicket run.
    ''' </summary>
    Private m_cancelar As Boolean

    Public Enum ResultadoGeracaoTicket As Byte
        Ok = 0
        ProcessoCancelado = 1
        FalhaAoMontarLayout = 2
        FalhaAoEscreverEmArquivo = 3
    End Enum


    Public Class FiltroExportacaoTicketsPagos
        Public Property DataHoraInicial As DateTime
        Public Property DataHoraFinal As DateTime
        Public Property TipoVeiculoId As Integer
        Public Property EstacaoId As Integer
    End Class

    Public Class DadosTicket
        Public Property Valor As Double
        Public Property DataHora As DateTime
        Public Property TicketID As Integer
    End Class


    Public Sub New(ByVal sessao As Sessao)
        m_sessao = sessao
        m_exportacaoLayout = New ExportacaoTicketsPagosLayout(m_sessao)
        m_bancoDados = Cria_Database(m_sessao)
    End Sub

    ''' <summary>
    ''' Ok is returned only after the file has been written. A cancel detected at any checkpoint
    ''' returns before the StreamWriter opens, so no file is created or overwritten.
    ''' </summary>
    Public Function GerarTicket(ByVal filtros As FiltroExportacaoTicketsPagos, ByVal caminho As String) As ResultadoGeracaoTicket

        m_cancelar = False

        Try

            Dim exportacaoTicket As New ExportacaoTicketsPagosLayout(m_sessao)
            ' Each run gets a new layout object, and storing it here lets Cancelar reach the
            ' instance doing the work.
            m_exportacaoLayout = exportacaoTicket

            Dim lista As IEnumerable(Of DadosTicket) = BuscarDadosTickets(filtros)

            Dim empresa As Empresas.stuEMPRESA = BuscarDadosEmpresa()

            If m_cancelar Then
                Return ResultadoGeracaoTicket.ProcessoCancelado
            End If

            exportacaoTicket.CarregarItensLayout()

            If m_cancelar Then
                Return ResultadoGeracaoTicket.ProcessoCancelado
            End If

            Dim textoTicket As String = exportacaoTicket.MontarTextoItensLayout(filtros, lista, empresa)

            If m_cancelar Then
                Return ResultadoGeracaoTicket.ProcessoCancelado
            End If

            Using sw As New StreamWriter(caminho, False, ENCODING_WINDOWS_1252)
                sw.Write(textoTicket)
            End Using

            Return ResultadoGeracaoTicket.Ok

        Catch ex As Exception When TypeOf ex Is ObjectDisposedException OrElse TypeOf ex Is NotSupportedException OrElse TypeOf ex Is IOException
            GravaErro(m_sessao, ex)
            Return ResultadoGeracaoTicket.FalhaAoEscreverEmArquivo

        Catch ex As Exception
            GravaErro(m_sessao, ex)
            Return ResultadoGeracaoTicket.FalhaAoMontarLayout

        End Try


    End Function

    Public Sub Cancelar()
        m_cancelar = True
        m_exportacaoLayout.Cancelar()
    End Sub

    Private Function BuscarDadosTickets(ByVal filtros As FiltroExportacaoTicketsPagos) As IEnumerable(Of DadosTicket)
        Dim lista As New List(Of DadosTicket)

        Dim selectTickets As String = MontarSelectDadosTickets(filtros)

        For Each row As DataRow In m_bancoDados.RetornaTabela(selectTickets, 0).Rows

            ' Breaking out here returns a partial list. GerarTicket then sees the flag and returns
            ' ProcessoCancelado, so the partial data is never exported.
            If m_cancelar Then
                Exit For
            End If

            Dim item As New DadosTicket() With {
                .DataHora = Convert.ToDateTime(row("pagto_data_hora")),
                .Valor = Convert.ToDouble(row("pagto_valor")),
                .TicketID = Convert.ToInt32(row("id"))
            }

            lista.Add(item)
        Next

        Return lista
    End Function

    Private Function BuscarDadosEmpresa() As Empresas.stuEMPRESA
        Dim empresas As New Empresas(m_sessao, False, False)
        Dim empresa As New Empresas.stuEMPRESA()

        ' The company is always looked up by code 1, whatever the filters are.
        empresas.LocalizarEmpresa(1, empresa)

        Return empresa
    End Function

    Private Function MontarSelectDadosTickets(ByVal filtros As FiltroExportacaoTicketsPagos) As String
        Dim sb As New StringBuilder()

        sb.Append("SELECT ")
        sb.Append("   t.pagto_data_hora, t.pagto_valor, t.id ")
        sb.Append("FROM ")
        sb.Append("   tickets t ")
        sb.Append("WHERE ")
        ' Only tickets that are not cancelled, have a positive payment and were paid at an
        ' equipment or a station are selected.
        sb.Append("   cancelado = ")
        sb.Append(m_bancoDados.BooleanSQL(False))
        sb.Append("   AND pagto_valor > 0 ")
        sb.Append("   AND (pagto_equip_id IS NOT NULL ")
        sb.Append("   OR pagto_estacao_id IS NOT NULL ")
        sb.Append("   ) ")
        ' BETWEEN includes both the start and the end timestamps.
        sb.Append("   AND pagto_data_hora BETWEEN ")
        sb.Append(m_bancoDados.DataSQL(filtros.DataHoraInicial))
        sb.Append("   AND ")
        sb.Append(m_bancoDados.DataSQL(filtros.DataHoraFinal))

        ' A value of zero or less means no filter. For example, TipoVeiculoId = 3 appends "AND
        ' t.tipo_veiculo_id = 3".
        If filtros.TipoVeiculoId > 0 Then
            sb.Append("   AND t.tipo_veiculo_id = ")
            sb.Append(filtros.TipoVeiculoId)
        End If

        If filtros.EstacaoId > 0 Then
            sb.Append("   AND t.pagto_estacao_id = ")
            sb.Append(filtros.EstacaoId)
        End If

        ' Sorting by payment time keeps the exported lines in chronological order.
        sb.Append(" ORDER BY ")
        sb.Append("   pagto_data_hora")

        Return sb.ToString()

    End Function

End Class
