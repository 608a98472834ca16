Imports System.Globalization
Imports System.IO
Imports Galnelia.DBA

''' <summary>
''' Leitura do arquivo de retorno do banco pelo layout (BoletosRetornosLayouts) e baixa das
''' contas a receber: cada linha de detalhe dá a conta, a data e o valor pagos e o código de
''' ocorrência, que pela tabela de ocorrências do layout diz a nova situação do boleto.
''' </summary>
Public Class BoletosRetornos

    ''' <summary>
    ''' Reads a bank return file, line by line, using a layout looked up by name, then settles the
    ''' matching receivable accounts. ProcessarArquivo must run first. It fills m_itens with one
    ''' ItemRetorno per detail record and resolves each record's situation and descriptions.
    ''' RetornarListaBoletos turns those items into a table for display. ImportarRetornos applies
    ''' them to boletos, payments and account settlement, then records a history row. Both long
    ''' methods reset m_cancelar at their start, so Cancelar only stops a run that is already under
    ''' way.
    ''' </summary>
    Private minhaSESSAO As Sessao
    ''' <summary>
    ''' Checked once per loop pass in ProcessarArquivo and ImportarRetornos. Setting it before
    ''' either method starts has no effect, because each of them clears it first.
    ''' </summary>
    Private m_cancelar As Boolean
    ''' <summary>
    ''' Path of the last file that passed both the file check and the layout check. ImportarRetornos
    ''' writes it to the history row and the log.
    ''' </summary>
    Private m_arquivo As String = ""
    ''' <summary>
    ''' Filled by ProcessarArquivo, and read by QuantidadeBoletos, RetornarListaBoletos and
    ''' ImportarRetornos. It is cleared only at the start of ProcessarArquivo.
    ''' </summary>
    Private ReadOnly m_itens As New List(Of ItemRetorno)

    Public Sub New(ByVal DLLSessao As Sessao)
        minhaSESSAO = DLLSessao
    End Sub

    Public Enum ResultadoProcessamentoArquivo
        Sucesso = 0
        ArquivoNaoEncontrado
        LayoutNaoEncontrado
        ProcessoCancelado
    End Enum

    Public Enum ResultadoImportacaoRetornos
        Sucesso = 0
        ComRegistrosQuitados
        ProcessoCancelado
    End Enum

    Public Class DadosHistorico
        Public Property UsuarioId As Integer
        Public Property DataHora As Date
        Public Property LocalArquivo As String
        Public Property QuantidadeBoletos As Integer
        Public Property QuantidadeQuitacoes As Integer
    End Class

    ''' <summary>Uma linha de detalhe lida do arquivo.</summary>
    Private Class ItemRetorno
        Public NumeroConta As Integer
        Public PessoaId As Integer
        Public NomePessoa As String = ""
        Public DataVencimento As Object = DBNull.Value
        Public DataPagamento As Object = DBNull.Value
        Public ValorPagamento As Double
        Public Situacao As Boletos.TipoStatus
        Public DescricaoOcorrencia As String = ""
        Public DescricaoDetalhamento As String = ""
    End Class

    ''' <summary>Linhas de detalhe lidas pelo último ProcessarArquivo.</summary>
    Public ReadOnly Property QuantidadeBoletos As Integer
        Get
            Return m_itens.Count
        End Get
    End Property

    Public Sub Cancelar()
        m_cancelar = True
    End Sub

    ''' <summary>
    ''' Lê as linhas de detalhe do arquivo. Sem tabela de ocorrências no layout, linha com valor
    ''' pago dá o boleto como quitado.
    ''' </summary>
    Public Function ProcessarArquivo(ByVal NomeLayout As String, ByVal Arquivo As String) As ResultadoProcessamentoArquivo
        ' The item list is cleared before the file and layout checks. A missing file or layout
        ' therefore leaves QuantidadeBoletos at 0.
        m_cancelar = False
        m_itens.Clear()
        ' Backslashes become the platform separator, so Windows-style paths also resolve on other
        ' systems. Nothing becomes an empty path, which then fails File.Exists.
        Arquivo = If(Arquivo, "").Replace("\", Path.DirectorySeparatorChar)
        If Not File.Exists(Arquivo) Then Return ResultadoProcessamentoArquivo.ArquivoNaoEncontrado
        Dim layout As New BoletosRetornosLayouts.DadosBoletoRetornoLayout
        If Not New BoletosRetornosLayouts(minhaSESSAO).Localizar(NomeLayout, layout) Then Return ResultadoProcessamentoArquivo.LayoutNaoEncontrado
        m_arquivo = Arquivo

        Dim linhas() As String = File.ReadAllLines(Arquivo, ENCODING_WINDOWS_1252)
        Dim i As Integer = 0
        While i < linhas.Length
            ' On cancel, the items already added stay in m_itens, so a later import works on that
            ' partial list.
            If m_cancelar Then Return ResultadoProcessamentoArquivo.ProcessoCancelado
            ' The identifier is always read from the first line of the candidate record. Only a
            ' match makes the line the start of a detail record.
            If Trecho(linhas, i, 1, layout.IdentificacaoDetalheInicio, layout.IdentificacaoDetalheTamanho) = layout.IdentificacaoDetalhe Then
                m_itens.Add(LeItem(linhas, i, layout))
                ' The scan jumps past the whole record so its continuation lines are not tested as
                ' new records. Max keeps the step at least 1 when LinhaDetalhe is 0, which avoids
                ' an endless loop. With LinhaDetalhe = 3 and a match at index 10, scanning resumes
                ' at 13.
                i += Math.Max(1, layout.LinhaDetalhe)
            Else
                i += 1
            End If
        End While
        Return ResultadoProcessamentoArquivo.Sucesso
    End Function

    ''' <summary>Texto da linha do registro (1 = a primeira) na posição dada; "" fora da linha.</summary>
    Private Shared Function Trecho(ByVal Linhas() As String, ByVal Inicio As Integer, ByVal Linha As Integer, ByVal Posicao As Integer, ByVal Tamanho As Integer) As String
        ' Linha counts from the record start, and values below 1 act as 1. With Inicio = 10 and
        ' Linha = 2 the text comes from array index 11.
        Dim indice As Integer = Inicio + Math.Max(Linha, 1) - 1
        ' A position or size below 1 marks an unused field. A record line past the end of the file
        ' also yields "" instead of an exception.
        If Posicao < 1 OrElse Tamanho < 1 OrElse indice >= Linhas.Length Then Return ""
        Dim texto As String = Linhas(indice)
        If Posicao - 1 >= texto.Length Then Return ""
        ' The substring is clipped to the line's end. With Posicao = 5 and Tamanho = 3 on a line
        ' of 6 characters, it returns 2 characters starting at index 4.
        Return texto.Substring(Posicao - 1, Math.Min(Tamanho, texto.Length - Posicao + 1))
    End Function

    Private Function LeItem(ByVal Linhas() As String, ByVal i As Integer, ByVal L As BoletosRetornosLayouts.DadosBoletoRetornoLayout) As ItemRetorno
        Dim item As New ItemRetorno
        ' Val reads leading digits and stops at the first other character, so "00123 " gives 123
        ' and an empty field gives 0, which matches no account.
        item.NumeroConta = CInt(Val(Trecho(Linhas, i, L.ContaReceberNumeroLinha, L.ContaReceberNumeroInicio, L.ContaReceberNumeroTamanho)))
        Dim data As Date
        ' An unparsable or empty date leaves DataPagamento as DBNull. ImportarRetornos then uses
        ' today's date for the payment.
        If Date.TryParseExact(Trecho(Linhas, i, L.ContaReceberDataLinha, L.ContaReceberDataInicio, L.ContaReceberDataTamanho),
                              BoletosRetornosLayouts.FormatoData(L.ContaReceberDataFormato), CultureInfo.InvariantCulture, DateTimeStyles.None, data) Then item.DataPagamento = data
        ' The two parts are joined with a period, which Val always reads as the decimal point. For
        ' example, "0000150" and "75" give 150.75. A decimal field "5" gives .5, so the layout's
        ' decimal size must cover every digit.
        item.ValorPagamento = Val(Trecho(Linhas, i, L.ContaReceberValorInteiroLinha, L.ContaReceberValorInteiroInicio, L.ContaReceberValorInteiroTamanho) & "." &
                                  Trecho(Linhas, i, L.ContaReceberValorDecimalLinha, L.ContaReceberValorDecimalInicio, L.ContaReceberValorDecimalTamanho))
        ' This is the default when the layout has no occurrence table, when the code is blank, or
        ' when the code is not in the table. Any paid amount means Lancado, and otherwise
        ' Confirmado.
        item.Situacao = If(item.ValorPagamento > 0, Boletos.TipoStatus.Lancado, Boletos.TipoStatus.Confirmado)

        Dim codigo As String = Trecho(Linhas, i, L.CodigoOcorrenciaRetornoLinha, L.CodigoOcorrenciaRetornoInicio, L.CodigoOcorrenciaRetornoTamanho).Trim
        ' A found occurrence row replaces the value-based situation with its tipo_situacao.
        If L.OcorrenciaRetornoId > 0 AndAlso codigo.Length > 0 Then
            Using dt As DataTable = FinConsulta(minhaSESSAO, "select descricao, tipo_situacao, detalhamento_id from ocorrencias_retorno_itens where retorno_id = @retorno and codigo = @codigo",
                                                "@retorno", L.OcorrenciaRetornoId, "@codigo", codigo)
                If dt.Rows.Count > 0 Then
                    item.Situacao = CType(FinInteiro(dt.Rows(0)("tipo_situacao")), Boletos.TipoStatus)
                    item.DescricaoOcorrencia = FinTexto(dt.Rows(0)("descricao"))
                    Dim detalhe As String = Trecho(Linhas, i, L.OcorrenciaDetalhamentoLinha, L.OcorrenciaDetalhamentoInicio, L.OcorrenciaDetalhamentoTamanho).Trim
                    ' The detail description needs both a non-blank detail code in the file and a
                    ' detalhamento_id on the occurrence row. A missing detail row leaves the
                    ' description empty.
                    If detalhe.Length > 0 AndAlso FinInteiro(dt.Rows(0)("detalhamento_id")) > 0 Then
                        Using dtDet As DataTable = FinConsulta(minhaSESSAO, "select descricao from ocorrencias_detal_itens where detalhamento_id = @id and codigo = @codigo",
                                                               "@id", FinInteiro(dt.Rows(0)("detalhamento_id")), "@codigo", detalhe)
                            If dtDet.Rows.Count > 0 Then item.DescricaoDetalhamento = FinTexto(dtDet.Rows(0)("descricao"))
                        End Using
                    End If
                End If
            End Using
        End If

        ' The account is looked up with its person. An unknown number leaves PessoaId 0, an empty
        ' name and a DBNull due date, but the item is still listed.
        Using dt As DataTable = FinConsulta(minhaSESSAO, "select cr.vencimento, p.id, p.nome from contas_receber cr inner join pessoas p on p.id = cr.pessoa_id where cr.id = @id", "@id", item.NumeroConta)
            If dt.Rows.Count > 0 Then
                item.DataVencimento = dt.Rows(0)("vencimento")
                item.PessoaId = CInt(dt.Rows(0)("id"))
                item.NomePessoa = FinTexto(dt.Rows(0)("nome"))
            End If
        End Using
        Return item
    End Function

    ''' <summary>
    ''' Linhas lidas: PessoaId, NumeroConta, NomePessoa, DataVencimento, DataPagamento,
    ''' ValorPagamento, TipoSituacao (Byte: 3 rejeitado, 4 quitado), DescricaoSituacao,
    ''' DescricaoOcorrencia, DescricaoDetalhamento.
    ''' </summary>
    Public Function RetornarListaBoletos() As DataTable
        ' A new table is built on each call from the current m_itens, so changes to it do not
        ' affect the items.
        Dim dt As New DataTable("retornos")
        dt.Columns.Add("PessoaId", GetType(Integer))
        dt.Columns.Add("NumeroConta", GetType(Integer))
        dt.Columns.Add("NomePessoa", GetType(String))
        dt.Columns.Add("DataVencimento", GetType(Date))
        dt.Columns.Add("DataPagamento", GetType(Date))
        dt.Columns.Add("ValorPagamento", GetType(Double))
        dt.Columns.Add("TipoSituacao", GetType(Byte))
        dt.Columns.Add("DescricaoSituacao", GetType(String))
        dt.Columns.Add("DescricaoOcorrencia", GetType(String))
        dt.Columns.Add("DescricaoDetalhamento", GetType(String))
        For Each item As ItemRetorno In m_itens
            ' DBNull dates are accepted by the Date columns. The situation goes in twice: once as
            ' its numeric value, and once as the session's translation of the enum description.
            dt.Rows.Add(item.PessoaId, item.NumeroConta, item.NomePessoa, item.DataVencimento, item.DataPagamento, item.ValorPagamento,
                        CByte(item.Situacao), minhaSESSAO.TraduzPalavra(RetornaDescricaoValorEnum(item.Situacao)), item.DescricaoOcorrencia, item.DescricaoDetalhamento)
        Next
        Return dt
    End Function

    ''' <summary>
    ''' Dá baixa nas linhas lidas: o boleto da conta fica com a situação da linha e, quitada, a
    ''' conta ganha o pagamento na conta corrente e fica quitada quando paga por inteiro. Contas
    ''' já quitadas não mudam (ComRegistrosQuitados). Grava o histórico.
    ''' </summary>
    Public Function ImportarRetornos(ByVal ContaCorrenteID As Integer) As ResultadoImportacaoRetornos
        ' Depends on the items from the last ProcessarArquivo. With no items, only the history row
        ' and the log are written.
        m_cancelar = False
        Dim resultado As ResultadoImportacaoRetornos = ResultadoImportacaoRetornos.Sucesso
        Dim contas As New ContasReceber(minhaSESSAO)
        Dim pagamentos As New ContasReceberPagamento(minhaSESSAO)
        Dim quitacoes As Integer = 0

        For Each item As ItemRetorno In m_itens
            ' A cancel stops the loop but not the history and log writes below. Those still run
            ' with the full item count and the settlements made so far.
            If m_cancelar Then
                resultado = ResultadoImportacaoRetornos.ProcessoCancelado
                Exit For
            End If
            Dim conta As New ContasReceber.stuCONTA_RECEBER
            ' Items whose account cannot be found are skipped and do not change the result.
            If Not contas.LocalizarContaReceber(item.NumeroConta, conta) Then Continue For
            If conta.Quitado Then
                ' This result stays even if later items succeed. A cancel afterwards replaces it
                ' with ProcessoCancelado.
                resultado = ResultadoImportacaoRetornos.ComRegistrosQuitados
                Continue For
            End If
            ' The boleto takes the item's situation whatever that situation is. A payment is added
            ' only in the Lancado case below.
            If conta.BoletoID > 0 Then
                Dim db As IDBConnection = Cria_Database(minhaSESSAO)
                db.Inicia_Update("boletos")
                db.Insere_Campo("status", CInt(item.Situacao), TiposCampos.Inteiro)
                db.Insere_Where("id", conta.BoletoID, TiposCampos.Inteiro)
                db.Atualiza()
            End If
            ' Both conditions are needed. An occurrence can map a zero-value line to Lancado, and
            ' a positive value under another situation adds no payment.
            If item.Situacao = Boletos.TipoStatus.Lancado AndAlso item.ValorPagamento > 0 Then
                pagamentos.IncluirContaReceberPagamento(New ContasReceberPagamento.stuCONTA_RECEBER_PAGAMENTO With {
                    .ContaReceberID = conta.ID, .PagtoData = If(IsDBNull(item.DataPagamento), Now.Date, CDate(item.DataPagamento)),
                    .PagtoValor = item.ValorPagamento, .PagtoTipo = ContasReceberPagamento.TipoPagto.Outro, .ContaCorrenteID = ContaCorrenteID})
                ' The account is settled and counted only when VerificaEstadoConta returns True
                ' after this payment is added.
                If contas.VerificaEstadoConta(conta.ID) Then
                    contas.QuitarConta(conta.ID)
                    quitacoes += 1
                End If
            End If
        Next

        ' QuantidadeBoletos counts every item read, not only the ones applied. QuantidadeQuitacoes
        ' counts only the QuitarConta calls.
        SalvarHistorico(New DadosHistorico With {.UsuarioId = minhaSESSAO.DadosUsuario.ID, .DataHora = Now, .LocalArquivo = m_arquivo,
                                                 .QuantidadeBoletos = m_itens.Count, .QuantidadeQuitacoes = quitacoes})
        GeraLog(minhaSESSAO, 332, m_arquivo)
        Return resultado
    End Function

    ''' <summary>
    ''' Public so that a history row can also be written outside ImportarRetornos. UsuarioId goes
    ''' through FinIdOuNulo before insertion.
    ''' </summary>
    Public Sub SalvarHistorico(ByVal Dados As DadosHistorico)
        Dim db As IDBConnection = Cria_Database(minhaSESSAO)
        db.Inicia_Insert("boletos_retornos_historico")
        db.Insere_Campo("usuario_id", FinIdOuNulo(Dados.UsuarioId), TiposCampos.Inteiro)
        db.Insere_Campo("data_hora", Dados.DataHora, TiposCampos.DataHora)
        db.Insere_Campo("local_arquivo", Dados.LocalArquivo, TiposCampos.Texto)
        db.Insere_Campo("quantidade_boletos", Dados.QuantidadeBoletos, TiposCampos.Inteiro)
        db.Insere_Campo("quantidade_quitacoes", Dados.QuantidadeQuitacoes, TiposCampos.Inteiro)
        db.Atualiza()
    End Sub

End Class
