Imports Galnelia.Comum
Imports Galnelia.Estacionamento

''' <summary>
''' As tarefas que usam as classes do Galnelia.Estacionamento: importações de arquivo (com o
''' arquivo e as opções gravados pelas telas frmIMPORTAR_PESSOAS e frmRECEBER_ARQUIVO) e a
''' comunicação agendada com os equipamentos.
''' </summary>
Partial Public Class GerenciadorTarefas

    ''' <summary>
    ''' Runs the people import on the file path saved in the ImpPesArquivo setting. Each result code
    ''' becomes a translated message, which GravarExecucao stores as resultado_execucao. Only the OK
    ''' case appends the rejected-record count.
    ''' </summary>
    Private Function ExecutarImportacaoPessoas() As String
        Dim resposta As ImportacaoPessoas.ResultadoImportacao = New ImportacaoPessoas(Sessao).ImportarArquivo(Sessao.LerConfig("ImpPesArquivo"))
        Select Case resposta.Resultado
            Case ImportacaoPessoas.TipoRespostaImportacao.OK
                Return Sessao.TraduzPalavra("Arquivo importado com êxito") & "." & TextoRejeitados(resposta.Rejeitados)
            Case ImportacaoPessoas.TipoRespostaImportacao.ArquivoNaoEncontrado
                Return Sessao.TraduzPalavra("Arquivo de importação não encontrado") & "."
            Case ImportacaoPessoas.TipoRespostaImportacao.ErroAoAbrirArquivo
                Return Sessao.TraduzPalavra("Erro ao abrir arquivo de importação. Verifique se o usuário tem permissão de leitura ou se o arquivo está sendo usado por outro usuário.")
            Case Else
                Return Sessao.TraduzPalavra("Houve um erro inesperado durante a importação de dados")
        End Select
    End Function

    Private Function ExecutarImportacaoEventos() As String
        ' The rename flag is True only when the ImpRegRenomear setting is exactly "True". The
        ' comparison is case-sensitive, so "true", an empty string or any other value passes
        ' False.
        Dim resposta As ArquivoImportacao.stuRESPOSTA_IMPORTACAO = New ArquivoImportacao(Sessao).ImportarArquivo(Sessao.LerConfig("ImpRegArquivo"), Sessao.LerConfig("ImpRegRenomear") = "True")
        Select Case resposta.Resposta
            Case ArquivoImportacao.TipoResposta.Pronto
                Return Sessao.TraduzPalavra("Arquivo importado com êxito") & "." & TextoRejeitados(resposta.Rejeitados)
            Case ArquivoImportacao.TipoResposta.ArquivoInexistente
                Return Sessao.TraduzPalavra("Arquivo de importação não encontrado") & "."
            Case ArquivoImportacao.TipoResposta.ErroAoAbrirArquivo
                Return Sessao.TraduzPalavra("Erro ao abrir arquivo de importação") & "."
            Case ArquivoImportacao.TipoResposta.ErroLayoutInvalido
                Return Sessao.TraduzPalavra("O layout para importação do arquivo não foi configurado corretamente") & "."
            Case ArquivoImportacao.TipoResposta.EquipamentosNaoCadastrados
                Return Sessao.TraduzPalavra("O cadastro de equipamentos está vazio") & "."
            Case Else
                Return Sessao.TraduzPalavra("Houve um erro inesperado durante a importação de dados")
        End Select
    End Function

    ''' <summary>
    ''' Builds the suffix that follows a success message, starting with a space. Nothing or an empty
    ''' table gives "". With 3 rejected rows the full result reads "Arquivo importado com êxito.
    ''' Registros rejeitados: 3", with the words translated.
    ''' </summary>
    Private Function TextoRejeitados(ByVal Rejeitados As DataTable) As String
        If Rejeitados Is Nothing OrElse Rejeitados.Rows.Count = 0 Then Return ""
        Return " " & Sessao.TraduzPalavra("Registros rejeitados") & ": " & Rejeitados.Rows.Count.ToString
    End Function

    ''' <summary>
    ''' Um agendamento de comunicação, como frmENVIAR_RECEBER faz para cada equipamento escolhido:
    ''' data e hora, pessoas e coleta de registros, conforme as colunas do agendamento, para os
    ''' equipamentos de agenda_comunicacao_equips. O resultado lista os erros de cada equipamento.
    ''' </summary>
    Private Function ExecutarAgendaComunicacao(ByVal Agenda As DataRow) As String
        ' Collects one entry per failure, in the form "Equipamento 7: message. ". If it is still
        ' empty at the end, the whole agenda counts as successful.
        Dim erros As New Text.StringBuilder
        Dim minhaDB = Cria_Database(Sessao)
        ' Only the equipment linked to this agenda through agenda_comunicacao_equips is contacted.
        ' An agenda with no linked equipment runs no iterations and returns "Comunicação
        ' concluída".
        minhaDB.PreparaSelectComando("select equipamento_id from agenda_comunicacao_equips where agenda_id = @agenda")
        minhaDB.Insere_Parametro("@agenda", CInt(Agenda("id")), Galnelia.DBA.TiposCampos.Inteiro)
        Using equipamentos As DataTable = minhaDB.RetornaSelectComando()
            For Each linha As DataRow In equipamentos.Rows
                Dim equip As Integer = CInt(linha("equipamento_id"))
                Try
                    ' A new ComunicacaoOffline is created for each equipment and disposed at the
                    ' end of its iteration, even when a call throws.
                    Using comunicacao As New ComunicacaoOffline(Sessao)
                        Dim respostas As New List(Of stuRESPOSTA_OFFLINE)
                        ' The steps run in a fixed order: date/time, then people, then records.
                        ' Each runs only when its agenda column is checked (see Marcado).
                        ' Responses are gathered first and filtered for ErroComunicacao
                        ' afterwards.
                        If Marcado(Agenda, "enviar_data") Then respostas.Add(comunicacao.EnviarDataHora(equip, False, True))
                        If Marcado(Agenda, "enviar_pessoas") Then respostas.Add(comunicacao.EnviarPessoas(equip, False, False, False, False, True))
                        If Marcado(Agenda, "receber_registros") Then respostas.Add(comunicacao.RecebeRegistros(equip, Nothing, False, True))
                        For Each resposta In respostas.Where(Function(r) r.ErroComunicacao)
                            erros.Append(Sessao.TraduzPalavra("Equipamento")).Append(" ").Append(equip).Append(": ").Append(resposta.MensagemErro).Append(". ")
                        Next
                    End Using
                Catch ex As Exception
                    ' The exception is logged and recorded in the same format as a communication
                    ' error. The loop then moves on, so one failing equipment does not stop the
                    ' others.
                    GravaErro(Sessao, ex)
                    erros.Append(Sessao.TraduzPalavra("Equipamento")).Append(" ").Append(equip).Append(": ").Append(ex.Message).Append(". ")
                End Try
            Next
        End Using
        If erros.Length = 0 Then Return Sessao.TraduzPalavra("Comunicação concluída")
        ' Trim drops the trailing space left by the last ". " separator.
        Return Sessao.TraduzPalavra("Houve um erro na comunicação") & ": " & erros.ToString.Trim
    End Function

    Private Shared Function Marcado(ByVal Agenda As DataRow, ByVal Coluna As String) As Boolean
        ' A DBNull column counts as unchecked; any other value goes through CBool.
        Return Not IsDBNull(Agenda(Coluna)) AndAlso CBool(Agenda(Coluna))
    End Function

End Class
