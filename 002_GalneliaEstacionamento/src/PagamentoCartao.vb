' Runs a card payment by exchanging text files with an external card client in a shared folder.
' Each request is written to a temporary file, renamed into the request folder, and then the code
' waits for a status file that acknowledges it. EfetuarComunicacao drives the flow: EnviarMesagem
' sends the sale, FinalizarOperacao parses the response file into DadosPagamento, and
' ImprimirComprovante prints the receipt and sends a confirmation. One DadosPagamento object
' carries the identification, card network, transaction number and receipt between these steps.
' Files left from an earlier run are deleted when an instance is built, before any exchange.
Imports System.Text
Imports Galnelia.Comum.ImpressoraTermica
Imports Galnelia.Comum

Public Class PagamentoCartao
    Private m_sessao As Comum.Sessao

    ''' <summary>
    ''' Clearing the request, response and status files first stops a stale response or
    ''' acknowledgement from being read as this transaction's answer. It also frees the IntPos.001
    ''' name that the rename in EnviarMesagem needs.
    ''' </summary>
    Sub New(ByVal sessao As Sessao)
        'limpa possíveis arquivos temporários que tenham sobrado de transações anteriores
        LimparArquivos()
        m_sessao = sessao
    End Sub

    ''' <summary>
    ''' Returns TempoExcedido when no response arrives and PagamentoCancelado when the operator
    ''' cancels or an ImpressaoException occurs. Any other exception, including a missing
    ''' acknowledgement or a response that fails the checks, gives Erro; otherwise the result is OK.
    ''' </summary>
    Public Function EfetuarComunicacao(ByVal dadosPagamento As DadosPagamento) As ResultadoDoPagamento

        Try
            EnviarMesagem(dadosPagamento)

            'pega resposta caso tenha sido efetuada a primeira etapa com sucesso
            Dim contador As Integer = 0

            ' Polls once a second. With the limit 37, contador must reach 38 before the loop gives
            ' up, so the wait is about 38 seconds. Timing out here sends no cancel request.
            While Not IO.File.Exists(Constantes.ARQUIVO_RESPOSTA_MAQUINA) AndAlso contador <= Constantes.TEMPO_MAXIMO_RESPOSTA_MAQUINA
                contador += 1
                Threading.Thread.Sleep(Constantes.TEMPO_UM_SEGUNDO)
            End While

            If contador > Constantes.TEMPO_MAXIMO_RESPOSTA_MAQUINA Then
                Return ResultadoDoPagamento.TempoExcedido
            End If

            'retorna resultado caso tenha sido efetuada a segunda etapa com sucesso
            Return FinalizarOperacao(dadosPagamento)

        Catch ex As ImpressaoException
            ' The cancel request is sent with resposta True, so it carries the network,
            ' transaction number and finalization code that FinalizarOperacao copied from the
            ' response. If this send throws, the exception leaves the method, because the
            ' following Catch does not cover code inside this one.
            Comum.modPUBLICO.Gravalog(ex.Message.ToString)
            dadosPagamento.TipoEnvio = TipoEnvio.Cancelar
            EnviarMesagem(dadosPagamento, True)
            Return ResultadoDoPagamento.PagamentoCancelado
        Catch ex As Exception
            Comum.modPUBLICO.Gravalog(ex.Message.ToString)
            Return ResultadoDoPagamento.Erro
        End Try

    End Function

    ''' <summary>
    ''' Waits for the acknowledgement file and deletes it, so the next send waits for a fresh one.
    ''' With limit 7 it sleeps up to 8 times (about 8 seconds). On timeout it removes the unanswered
    ''' request file and throws, which EfetuarComunicacao reports as Erro.
    ''' </summary>
    Private Sub LerArquivoSts()
        Dim contador As Integer = 0

        While Not IO.File.Exists(Constantes.ARQUIVO_CONFIRMACAO_RECEBIMENTO) AndAlso contador <= Constantes.TEMPO_MAXIMO_CONFIRMACAO_RECEBIMENTO
            contador += 1
            Threading.Thread.Sleep(Constantes.TEMPO_UM_SEGUNDO)
        End While

        If contador > Constantes.TEMPO_MAXIMO_CONFIRMACAO_RECEBIMENTO Then
            If IO.File.Exists(Constantes.ARQUIVO_REQUISICOES_MAQUINA) Then IO.File.Delete(Constantes.ARQUIVO_REQUISICOES_MAQUINA)
            Throw New Exception("Não foi possivel lócalizar o arquivo de confirmação da maquina")
        Else
            IO.File.Delete(Constantes.ARQUIVO_CONFIRMACAO_RECEBIMENTO)
        End If

    End Sub

    ''' <summary>
    ''' The operator-cancel text is checked before the identification and approval test, so a
    ''' cancelled answer never throws here. The response file is deleted before any of these checks.
    ''' </summary>
    Private Function FinalizarOperacao(ByVal dadosPagamento As DadosPagamento) As ResultadoDoPagamento

        Dim comprovante = New StringBuilder
        Dim identificacao As Long
        Dim aprovou As Integer
        Dim textoEspecialOperador As String = String.Empty

        ' Response lines have the form "NNN-NNN = value". Substring(9) cuts right after the "=",
        ' so those values keep one leading space; the 010, 012 and 027 values use Substring(10)
        ' so they are echoed exactly as received.
        Using leitorSts As New IO.StreamReader(Constantes.ARQUIVO_RESPOSTA_MAQUINA)
            Dim line = leitorSts.ReadLine()

            While line IsNot Nothing
                If line.StartsWith("010-000 = ") Then
                    dadosPagamento.RedeCartao = line.Substring(10)

                ElseIf line.StartsWith("012-000 = ") Then
                    dadosPagamento.NumeroTransacao = line.Substring(10)

                ElseIf line.StartsWith("027-000 = ") Then
                    dadosPagamento.CodigoFinalizacao = line.Substring(10)

                ElseIf line.StartsWith("029-") Then
                    comprovante.AppendLine(line.Substring(9).Replace("""", ""))

                ElseIf line.StartsWith("001-000 = ") Then
                    ' Convert.ToInt64 accepts the leading space but throws on non-numeric text,
                    ' which ends as Erro.
                    identificacao = Convert.ToInt64(line.Substring(9))

                ElseIf line.StartsWith("009-000 =") Then
                    aprovou = Int(line.Substring(9))
                ElseIf line.StartsWith("030-000") Then
                    ' Offset 10 also skips the space after "=", because this text is compared
                    ' verbatim below.
                    textoEspecialOperador = line.Substring(10)
                End If
                line = leitorSts.ReadLine()
            End While

            dadosPagamento.Comprovante = comprovante
        End Using

        IO.File.Delete(Constantes.ARQUIVO_RESPOSTA_MAQUINA)

        If textoEspecialOperador.Equals("Cancelado pelo operador.") Then
            Return ResultadoDoPagamento.PagamentoCancelado
        End If

        ' The response must echo the request's identification and carry 009-000 = 0. An absent 001
        ' or 009 line leaves its variable at 0, so a response without a 009 line passes the
        ' approval part of this test.
        If dadosPagamento.Identificacao <> identificacao Or aprovou <> 0 Then Throw New Exception("Não foi possivel finalizar a operação de pagamento")

        ImprimirComprovante(dadosPagamento)

        Return ResultadoDoPagamento.OK

    End Function

    ''' <summary>
    ''' FecharComunicacao runs even if printing throws. The ConfirmacaoDeImpresao request is sent
    ''' only after printing completes without an exception.
    ''' </summary>
    Private Sub ImprimirComprovante(ByVal dadosPagamento As DadosPagamento)
        Dim impressora = New ImpressoraBematech(m_sessao)
        impressora.AbrirComunicacao()
        Try
            impressora.IniciarImpressao()
            impressora.Escrever(dadosPagamento.Comprovante.ToString())
            impressora.FinalizarImpressao()
        Finally
            impressora.FecharComunicacao()
        End Try
        dadosPagamento.TipoEnvio = TipoEnvio.ConfirmacaoDeImpresao
        EnviarMesagem(dadosPagamento, True)
    End Sub

    ''' <summary>
    ''' Every request has the type, identification and amount lines. With resposta True it adds the
    ''' network, transaction number and finalization code from the response; otherwise it adds the
    ''' payment type and the fixed 800-002 to 800-004 lines. The final 999-999 line gets its line
    ''' break from WriteLine.
    ''' </summary>
    Private Sub EnviarMesagem(ByVal dadosPagamento As DadosPagamento, Optional ByVal resposta As Boolean = False)
        Dim conteudoDoArquivo = New StringBuilder()

        conteudoDoArquivo.AppendLine(Constantes.INICIO_TIPO_OPERACAO & Comum.modPUBLICO.RetornaDescricaoValorEnum(dadosPagamento.TipoEnvio))
        conteudoDoArquivo.AppendLine(Constantes.IDENTIFICACAO_OPERACAO & dadosPagamento.Identificacao.ToString())
        conteudoDoArquivo.AppendLine(Constantes.VALOR_PAGAMENTO & dadosPagamento.Valor)

        If resposta Then
            conteudoDoArquivo.AppendLine(Constantes.REDE_CARTAO & dadosPagamento.RedeCartao)
            conteudoDoArquivo.AppendLine(Constantes.NUMERO_SEQUENCIAL_UNICO & dadosPagamento.NumeroTransacao)
            conteudoDoArquivo.AppendLine(Constantes.NUMERO_FINALIZACAO_VENDA & dadosPagamento.CodigoFinalizacao)
        Else
            ' The 800-001 value is the numeric TipoPagamento, so renumbering that enum changes this
            ' line.
            conteudoDoArquivo.AppendLine(Constantes.TIPO_PAGAMENTO & String.Format("{0}", CInt(dadosPagamento.Pagamento)))
            conteudoDoArquivo.AppendLine(Constantes.AVISTA)
            conteudoDoArquivo.AppendLine(Constantes.COBRANCA_JUROS_LOJA)
            conteudoDoArquivo.AppendLine(Constantes.QUANTIDADE_PARCELAS)
        End If

        conteudoDoArquivo.Append(Constantes.FINAL_ARQUIVO)

        Using writer As New IO.StreamWriter(Constantes.AQUIVO_TEMPORARIO_REQUISICOES, False)
            writer.WriteLine(conteudoDoArquivo)
        End Using

        ' Writing IntPos.tmp and then renaming it in the same Req folder means IntPos.001 appears
        ' only once it is complete. RenameFile throws if IntPos.001 already exists there. Every
        ' send, including cancel and confirmation, then blocks on the acknowledgement.
        My.Computer.FileSystem.RenameFile(Constantes.AQUIVO_TEMPORARIO_REQUISICOES, Constantes.NOME_ARQUIVO_REQUISICOES_MAQUINA)

        LerArquivoSts()
    End Sub

    Private Sub LimparArquivos()
        If IO.File.Exists(Constantes.ARQUIVO_REQUISICOES_MAQUINA) Then IO.File.Delete(Constantes.ARQUIVO_REQUISICOES_MAQUINA)
        If IO.File.Exists(Constantes.ARQUIVO_RESPOSTA_MAQUINA) Then IO.File.Delete(Constantes.ARQUIVO_RESPOSTA_MAQUINA)
        If IO.File.Exists(Constantes.ARQUIVO_CONFIRMACAO_RECEBIMENTO) Then IO.File.Delete(Constantes.ARQUIVO_CONFIRMACAO_RECEBIMENTO)
    End Sub

    Public Enum ResultadoDoPagamento As Byte
        OK = 0
        TempoExcedido = 1
        Erro = 2
        PagamentoCancelado = 3
    End Enum

    Public Class Constantes

        Public Const IDENTIFICACAO_OPERACAO As String = "001-000 = "
        Public Const INICIO_TIPO_OPERACAO As String = "000-000 = "
        Public Const REDE_CARTAO As String = "010-000 = "
        Public Const NUMERO_SEQUENCIAL_UNICO As String = "012-000 = "
        Public Const NUMERO_FINALIZACAO_VENDA As String = "027-000 = "
        Public Const VALOR_PAGAMENTO As String = "003-000 = "
        Public Const TIPO_PAGAMENTO As String = "800-001 = "
        Public Const AVISTA As String = "800-002 = 0"
        Public Const COBRANCA_JUROS_LOJA As String = "800-003 = 1"
        Public Const QUANTIDADE_PARCELAS As String = "800-004 = 1"
        Public Const FINAL_ARQUIVO As String = "999-999 = 0"
        Public Const COMPROVANTE_PAGAMENTO As String = "029-"
        Public Const APROVACAO_PAGAMENTO As String = "009-000 ="
        Public Const TEXTO_ESPECIAL_OPERADOR As String = "030-000"

        Public Const NOME_ARQUIVO_REQUISICOES_MAQUINA As String = "IntPos.001"

        ''' <summary>
        ''' The TEF client's folder: C:\Tef_dial on Windows; where there are no drive letters, Tef_dial in
        ''' the program folder.
        ''' </summary>
        Public Shared ReadOnly PASTA_TEF As String = If(IO.Path.DirectorySeparatorChar = "\"c, "C:\Tef_dial", IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Tef_dial"))

        Public Shared ReadOnly ARQUIVO_REQUISICOES_MAQUINA As String = IO.Path.Combine(PASTA_TEF, "Req", "IntPos.001")
        Public Shared ReadOnly AQUIVO_TEMPORARIO_REQUISICOES As String = IO.Path.Combine(PASTA_TEF, "Req", "IntPos.tmp")

        Public Shared ReadOnly ARQUIVO_RESPOSTA_MAQUINA As String = IO.Path.Combine(PASTA_TEF, "Resp", "IntPos.001")
        Public Shared ReadOnly ARQUIVO_CONFIRMACAO_RECEBIMENTO As String = IO.Path.Combine(PASTA_TEF, "Resp", "IntPos.sts")


        ''' <summary>
        ''' These are counts of one-second polls; each loop allows one more sleep than the value.
        ''' </summary>
        Public Const TEMPO_MAXIMO_CONFIRMACAO_RECEBIMENTO As Integer = 7
        Public Const TEMPO_MAXIMO_RESPOSTA_MAQUINA As Integer = 37
        Public Const TEMPO_UM_SEGUNDO As Integer = 1000
    End Class

    Public Enum TipoEnvio As Byte
        <System.ComponentModel.Description("CRT")>
        Cartao = 0
        <System.ComponentModel.Description("CNC")>
        Cancelar = 1
        <System.ComponentModel.Description("CNF")>
        ConfirmacaoDeImpresao = 2
    End Enum

    Public Enum TipoPagamento As Integer
        Credito
        Debito
    End Enum

    Public Class DadosPagamento
        ''' <summary>
        ''' Must match the 001-000 value in the response, or FinalizarOperacao throws.
        ''' </summary>
        Public Identificacao As Long
        Public Pagamento As TipoPagamento

        Public TipoEnvio As TipoEnvio

        ''' <summary>
        ''' These three are filled from the response and sent back in the cancel and confirmation
        ''' requests.
        ''' </summary>
        Public RedeCartao As String
        Public NumeroTransacao As String
        Public CodigoFinalizacao As String
        Public Comprovante As StringBuilder
        Public Valor As String
    End Class
End Class
