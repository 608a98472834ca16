' Copies configuration and history tables from an external database (`_conexaoExterna`) into the
' current base, one private routine per table, using the matching domain library to save each
' record. Every routine follows the same steps. It sets `_mensagemProgresso` and
' `_passoImportacao`, reads the whole source table, and walks it from
' `RetornarIndicePrimeiraLinhaImportacao()` to the end. For each row it raises `Progresso`, stops
' quietly when `_cancelar` is set, and maps foreign keys through the `Localizar...IdBancoBase`
' helpers before saving. A failed save or any other exception becomes an
' `ImportacaoBancoTabelaException` carrying the step, the row index and the source table name, so
' the caller can report where the import stopped. Several layout and message routines clear the
' existing data before inserting, so each run replaces those sets instead of merging them.
Imports Galnelia.DBA
Imports Galnelia.Comum

Partial Class ImportacaoBanco

#Region "ImportarPessoasPadroesCadastro"

    ''' <summary>
    ''' Imports default registration settings row by row; every id column is translated to the
    ''' base's own id before `SalvarPadroes` stores it.
    ''' </summary>
    Private Sub ImportarPessoasPadroesCadastro()
        Dim pessoasLib As New Pessoas(_sessao)
        Dim ind As Integer
        Dim itemLeitura As Pessoas.stuPESSOA_PADRAO

        ' The progress text is built once per routine and reused by every `Progresso` event raised
        ' below.
        _mensagemProgresso = _sessao.TraduzPalavra("Importando") & " " & _sessao.TraduzPalavra("Padrões de cadastro").ToLower
        _passoImportacao = PassosImportacao.Pessoas

        Try
            Using tabela As DataTable = _conexaoExterna.RetornaTabela("select * from pessoas_padroes", 0)
                ' The loop starts at the index supplied by
                ' `RetornarIndicePrimeiraLinhaImportacao`, not always at zero, so an import can
                ' begin part-way through the table.
                For ind = RetornarIndicePrimeiraLinhaImportacao() To tabela.Rows.Count - 1
                    Dim linha As DataRow = tabela.Rows(ind)

                    ' Progress here is one-based (`ind + 1`), so the last row reports `Rows.Count`
                    ' of `Rows.Count`.
                    RaiseEvent Progresso(_mensagemProgresso, ind + 1, tabela.Rows.Count)

                    ' Exiting inside the `Using` still disposes the table; rows already saved stay
                    ' saved.
                    If _cancelar Then Exit Sub

                    ' Clearing the variable each pass means a column skipped below as null keeps
                    ' its default instead of the previous row's value.
                    itemLeitura = Nothing
                    ' Nullable foreign keys are translated only when present; `CInt` requires the
                    ' stored value to be numeric.
                    If linha("classificacao_id") IsNot DBNull.Value Then itemLeitura.ClassificacaoID = LocalizarClassificacaoIdBancoBase(CInt(linha("classificacao_id")))
                    If linha("empresa_id") IsNot DBNull.Value Then itemLeitura.EmpresaID = LocalizarEmpresaIdBancoBase(CInt(linha("empresa_id")))
                    If linha("estado") IsNot DBNull.Value Then itemLeitura.Estado = CByte(linha("estado"))
                    If linha("horario_id") IsNot DBNull.Value Then itemLeitura.HorarioID = LocalizarHorarioIdBancoBase(CInt(linha("horario_id")))
                    If linha("nivel_id") IsNot DBNull.Value Then itemLeitura.NivelID = LocalizarNivelIdBancoBase(CInt(linha("nivel_id")))
                    If linha("validade_data_ini") IsNot DBNull.Value Then itemLeitura.ValidadeDataIni = CDate(linha("validade_data_ini"))
                    If linha("validade_hora_ini") IsNot DBNull.Value Then itemLeitura.ValidadeHoraIni = linha("validade_hora_ini").ToString
                    If linha("validade_data_fim") IsNot DBNull.Value Then itemLeitura.ValidadeDataFim = CDate(linha("validade_data_fim"))
                    If linha("validade_hora_fim") IsNot DBNull.Value Then itemLeitura.ValidadeHoraFim = linha("validade_hora_fim").ToString
                    If linha("obs") IsNot DBNull.Value Then itemLeitura.OBS = linha("obs").ToString
                    ' `sem_digital` and `master` are read without a null check, so a null in
                    ' either column raises an error and aborts this step.
                    itemLeitura.SemDigital = linha("sem_digital")
                    itemLeitura.Master = linha("master")

                    pessoasLib.SalvarPadroes(itemLeitura)
                Next
            End Using
        Catch ex As Exception
            ' Any failure is logged and wrapped with the row index; if it happens before the loop
            ' starts, `ind` is still 0.
            GravaErro(_sessao, ex)
            Throw New ImportacaoBancoTabelaException(_passoImportacao, ind, "pessoas_padroes")
        End Try
    End Sub

#End Region

#Region "ImportarConvenios"

    ''' <summary>
    ''' Imports agreements and keeps the source `id`, choosing insert or update depending on whether
    ''' that id already exists in the base.
    ''' </summary>
    Private Sub ImportarConvenios()
        Dim convenios As New Convenios(_sessao)
        Dim ind As Integer
        Dim itemLeitura As Convenios.DadosConvenio

        _mensagemProgresso = _sessao.TraduzPalavra("Importando") & " " & _sessao.TraduzPalavra("convênios").ToLower
        _passoImportacao = PassosImportacao.Convenios

        Try
            Using tabela As DataTable = _conexaoExterna.RetornaTabela("select * from convenios", 0)
                For ind = RetornarIndicePrimeiraLinhaImportacao() To tabela.Rows.Count - 1
                    Dim linha As DataRow = tabela.Rows(ind)
                    Dim result As Convenios.ResultadoGravacaoConvenio

                    RaiseEvent Progresso(_mensagemProgresso, ind + 1, tabela.Rows.Count)

                    If _cancelar Then Exit Sub

                    itemLeitura = New Convenios.DadosConvenio

                    ' `id`, `tipo` and `exigir_justificativa` are assigned without null checks; a
                    ' null in any of them ends up in the generic catch below.
                    itemLeitura.Id = linha("id")
                    itemLeitura.Descricao = linha("descricao").ToString
                    itemLeitura.Tipo = linha("tipo")
                    If linha("valor") IsNot DBNull.Value Then itemLeitura.Valor = linha("valor").ToString
                    itemLeitura.ExigirJustificativa = linha("exigir_justificativa")

                    ' A zero from `LocalizarConvenioIdBancoBase` means the id is not yet in the
                    ' base, so the row is inserted; any other value means it is updated in place.
                    If LocalizarConvenioIdBancoBase(itemLeitura.Id) = 0 Then
                        result = convenios.IncluirConvenio(itemLeitura)
                    Else
                        result = convenios.AlterarConvenio(itemLeitura)
                    End If

                    ' A nonzero result from the library is treated as a failed save for this row.
                    If result <> 0 Then
                        Throw New ImportacaoBancoTabelaException(_passoImportacao, ind, "convenios")
                    End If
                Next
            End Using
        Catch ex As ImportacaoBancoTabelaException
            ' Rethrowing the routine's own exception unchanged keeps it from being logged again
            ' and rewrapped by the generic handler below.
            Throw
        Catch ex As Exception
            GravaErro(_sessao, ex)
            Throw New ImportacaoBancoTabelaException(_passoImportacao, ind, "convenios")
        End Try
    End Sub

#End Region

#Region "ImportarLancamentosCaixas"

    ''' <summary>
    ''' Imports cash entries as new records only; there is no existence check, so running it twice
    ''' over the same rows inserts them twice.
    ''' </summary>
    Private Sub ImportarLancamentosCaixas()
        Dim caixasLib As New Caixas(_sessao)
        Dim ind As Integer
        Dim itemLeitura As Caixas.stuCAIXA
        Dim result As Caixas.ResultadoGravacaoCaixas

        _mensagemProgresso = _sessao.TraduzPalavra("Importando") & " " & _sessao.TraduzPalavra("lançamentos de caixas").ToLower
        _passoImportacao = PassosImportacao.LancamentosCaixas

        Try
            Using tabela As DataTable = _conexaoExterna.RetornaTabela("select * from lancamentos_caixas", 0)
                For ind = RetornarIndicePrimeiraLinhaImportacao() To tabela.Rows.Count - 1
                    Dim linha As DataRow = tabela.Rows(ind)

                    ' From here on, progress reports the zero-based `ind`, so the last row shows
                    ' `Rows.Count - 1`.
                    RaiseEvent Progresso(_mensagemProgresso, ind, tabela.Rows.Count)

                    If _cancelar Then Exit Sub

                    itemLeitura = Nothing
                    itemLeitura.DataHora = linha("data_hora")
                    itemLeitura.Valor = linha("valor")
                    itemLeitura.TipoOrigem = linha("tipo_origem")
                    If linha("obs") IsNot DBNull.Value Then itemLeitura.OBS = linha("obs")
                    ' Ticket and equipment references are optional and mapped only when present,
                    ' while user and station are always mapped and so must be filled in the
                    ' source.
                    If linha("ticket_id") IsNot DBNull.Value Then itemLeitura.TicketID = LocalizarTicketIdBancoBase(linha("ticket_id"))
                    If linha("equipamento_id") IsNot DBNull.Value Then itemLeitura.EquipamentoID = LocalizarEquipamentoIdBancoBase(linha("equipamento_id"))
                    itemLeitura.UsuarioID = LocalizarUsuarioIdBancoBase(linha("usuario_id"))
                    itemLeitura.EstacaoID = LocalizarEstacaoIdBancoBase(linha("estacao_id"))

                    ' A nonzero `ResultadoGravacaoCaixas` value is treated as failure and stops
                    ' the whole step at this row.
                    result = caixasLib.IncluirCaixa(itemLeitura)

                    If result <> 0 Then
                        Throw New ImportacaoBancoTabelaException(_passoImportacao, ind, "lancamentos_caixas")
                    End If
                Next
            End Using
        Catch ex As ImportacaoBancoTabelaException
            Throw
        Catch ex As Exception
            GravaErro(_sessao, ex)
            Throw New ImportacaoBancoTabelaException(_passoImportacao, ind, "lancamentos_caixas")
        End Try
    End Sub

#End Region

#Region "ImportarLiberacoesManuais"

    ''' <summary>
    ''' Imports manual turnstile releases; the library reports success as a Boolean rather than a
    ''' result code.
    ''' </summary>
    Private Sub ImportarLiberacoesManuais()
        Dim [lib] As New LiberacoesManuais(_sessao)
        Dim ind As Integer
        Dim itemLeitura As LiberacoesManuais.DadosLiberacoesManuais
        Dim result As Boolean

        _mensagemProgresso = _sessao.TraduzPalavra("Importando") & " " & _sessao.TraduzPalavra("liberações manuais de catracas").ToLower
        _passoImportacao = PassosImportacao.LiberacoesManuais

        Try
            Using tabela As DataTable = _conexaoExterna.RetornaTabela("select * from liberacoes_manuais", 0)
                For ind = RetornarIndicePrimeiraLinhaImportacao() To tabela.Rows.Count - 1
                    Dim linha As DataRow = tabela.Rows(ind)

                    RaiseEvent Progresso(_mensagemProgresso, ind, tabela.Rows.Count)

                    If _cancelar Then Exit Sub

                    itemLeitura = New LiberacoesManuais.DadosLiberacoesManuais

                    itemLeitura.Data = linha("data")
                    ' The source stores the time as an integer, which `HoraSegundos` converts into
                    ' the form held in `Hora`.
                    itemLeitura.Hora = HoraSegundos(CInt(linha("hora")))
                    itemLeitura.TipoLiberacao = CByte(linha("tipo_liberacao"))
                    itemLeitura.EquipamentoId = LocalizarEquipamentoIdBancoBase(CInt(linha("equipamento_id")))
                    itemLeitura.UsuarioId = LocalizarUsuarioIdBancoBase(CInt(linha("usuario_id")))
                    ' `pessoa_id` may be null, and only then is the person left unassigned.
                    If linha("pessoa_id") IsNot DBNull.Value Then itemLeitura.PessoaId = LocalizarPessoaIdBancoBase(CInt(linha("pessoa_id")))

                    result = [lib].IncluirLiberacaoManual(itemLeitura)

                    ' `False` from `IncluirLiberacaoManual` means the row was not saved.
                    If Not result Then
                        Throw New ImportacaoBancoTabelaException(_passoImportacao, ind, "liberacoes_manuais")
                    End If
                Next
            End Using
        Catch ex As ImportacaoBancoTabelaException
            Throw
        Catch ex As Exception
            GravaErro(_sessao, ex)
            Throw New ImportacaoBancoTabelaException(_passoImportacao, ind, "liberacoes_manuais")
        End Try
    End Sub

#End Region

#Region "ImportarLayoutsTickets"

    ''' <summary>
    ''' Rebuilds ticket layouts per ticket type: for each type known to the current base, it reads
    ''' that type's items from the source and hands them over grouped by print line.
    ''' </summary>
    Private Sub ImportarLayoutsTickets()
        Dim tipoTicket As KeyValuePair(Of TicketsLayouts.TipoTicket, String)
        Dim sql As Text.StringBuilder
        Dim index As Integer
        Dim itens As Dictionary(Of Short, List(Of TicketsLayouts.TicketLayoutItem))

        _mensagemProgresso = _sessao.TraduzPalavra("Importando") & " " & _sessao.TraduzPalavra("layout de tickets").ToLower
        _passoImportacao = PassosImportacao.LayoutsTickets

        Try
            Dim libTicketsLayout = New TicketsLayouts(_sessao)
            ' The loop is driven by the target's ticket types, so source items whose type is not
            ' in this dictionary are never read.
            Dim tiposTicket = libTicketsLayout.BuscarTiposTicket

            For Each tipoTicket In tiposTicket
                ' `index` counts ticket types starting at 1, not table rows, and is also the
                ' position reported if this step fails.
                index += 1
                RaiseEvent Progresso(_mensagemProgresso, index, tiposTicket.Keys.Count)

                sql = New Text.StringBuilder()
                sql.Append("SELECT * FROM tickets_layouts_itens ")
                sql.Append("WHERE ticket_tipo = ")
                ' The enum key is written as its numeric value, so the filter matches the numeric
                ' `ticket_tipo` column.
                sql.Append(Convert.ToInt16(tipoTicket.Key))
                ' Ordering by `ordem` makes each line's list below keep the source print order,
                ' because items are appended as they are read.
                sql.Append(" ORDER BY ordem")

                ' A fresh dictionary per type keeps items of one type out of the next type's
                ' layout.
                itens = New Dictionary(Of Short, List(Of TicketsLayouts.TicketLayoutItem))

                Using table = _conexaoExterna.RetornaTabela(sql.ToString, 0)
                    For Each row As DataRow In table.Rows
                        Dim item = New TicketsLayouts.TicketLayoutItem
                        item.Ordem = Convert.ToInt32(row("ordem"))
                        item.TipoTicket = CType(Convert.ToInt16(row("ticket_tipo")), TicketsLayouts.TipoTicket)
                        item.Linha = Convert.ToInt16(row("linha"))
                        item.TipoCampo = Convert.ToInt16(row("tipo_campo"))

                        If row("dados") IsNot DBNull.Value Then
                            ' The `dados` column is taken as raw bytes and is left unset when
                            ' null.
                            item.Dados = CType(row("dados"), Byte())
                        End If

                        If row("tamanho") IsNot DBNull.Value Then
                            item.Tamanho = Convert.ToInt16(row("tamanho"))
                        End If

                        If row("alinhamento") IsNot DBNull.Value Then
                            item.Alinhamento = CType(Convert.ToByte(row("alinhamento")), TicketsLayouts.TipoAlinhamento)
                        End If

                        If row("formato") IsNot DBNull.Value Then
                            item.Formato = Convert.ToString(row("formato"))
                        End If

                        ' Items are grouped by `Linha`. For example, rows with (linha, ordem) =
                        ' (1,1), (2,2), (1,3) give key 1 → [ordem 1, ordem 3] and key 2 → [ordem
                        ' 2].
                        If Not itens.ContainsKey(item.Linha) Then
                            itens.Add(item.Linha, New List(Of TicketsLayouts.TicketLayoutItem))
                        End If

                        itens.Item(item.Linha).Add(item)
                    Next
                End Using

                ' `IncluirItens` is called once per type, even when no source rows matched and the
                ' dictionary is empty.
                libTicketsLayout.IncluirItens(tipoTicket.Key, itens)
            Next
        Catch ex As ImportacaoBancoTabelaException
            Throw
        Catch ex As Exception
            GravaErro(_sessao, ex)
            Throw New ImportacaoBancoTabelaException(_passoImportacao, index, "tickets_layouts")
        End Try
    End Sub

#End Region

#Region "ImportarLayoutsImportacaoPessoas"

    ''' <summary>
    ''' Replaces the person-import field layout with the source's rows, taking field, position and
    ''' width as stored.
    ''' </summary>
    Private Sub ImportarLayoutsImportacaoPessoas()
        Dim [lib] As New ImportacaoPessoas(_sessao)
        Dim ind As Integer
        Dim itemLeitura As ImportacaoPessoas.DadosLayout
        Dim result As Byte

        _mensagemProgresso = _sessao.TraduzPalavra("Importando") & " " & _sessao.TraduzPalavra("Layout de Importação de Pessoas").ToLower
        _passoImportacao = PassosImportacao.LayoutsImportacaoPessoas

        Try
            Using tabela As DataTable = _conexaoExterna.RetornaTabela("select * from layout_importacao_pessoa", 0)

                ' Existing layouts are deleted after the source table has been read but before any
                ' insert. It runs even when the source is empty, which leaves the base with no
                ' layout.
                ApagarLayoutsImportacaoPessoas()

                For ind = RetornarIndicePrimeiraLinhaImportacao() To tabela.Rows.Count - 1
                    Dim linha As DataRow

                    RaiseEvent Progresso(_mensagemProgresso, ind, tabela.Rows.Count)

                    If _cancelar Then Exit Sub

                    ' The row is fetched only after the cancel check, so a cancelled pass touches
                    ' no data.
                    linha = tabela.Rows(ind)

                    itemLeitura = New ImportacaoPessoas.DadosLayout

                    itemLeitura.Campo = linha("campo")
                    itemLeitura.Posicao = linha("posicao")
                    itemLeitura.Tamanho = linha("tamanho")

                    result = [lib].IncluirCampo(itemLeitura)

                    ' A nonzero `IncluirCampo` result is treated as a failed insert.
                    If result <> 0 Then
                        Throw New ImportacaoBancoTabelaException(_passoImportacao, ind, "layout_importacao_pessoa")
                    End If
                Next
            End Using
        Catch ex As ImportacaoBancoTabelaException
            Throw
        Catch ex As Exception
            GravaErro(_sessao, ex)
            Throw New ImportacaoBancoTabelaException(_passoImportacao, ind, "layout_importacao_pessoa")
        End Try
    End Sub

#End Region

#Region "ImportarLayoutExportacaoPessoas"

    ''' <summary>
    ''' Replaces the person-export layout: it clears the current one first, then inserts the source
    ''' fields in their original order with positions renumbered.
    ''' </summary>
    Private Sub ImportarLayoutExportacaoPessoas()
        Dim [lib] As New LayoutExportacaoPessoasEstacionamento(_sessao)
        Dim ind As Integer
        ' One item instance is created here and refilled on each pass instead of being created per
        ' row.
        Dim itemLeitura As New LayoutExportacaoPessoas.LayoutItem
        Dim redefinirOrdem As Integer = 0

        _mensagemProgresso = _sessao.TraduzPalavra("Importando") & " " & _sessao.TraduzPalavra("Layout de Exportação de Pessoas").ToLower
        _passoImportacao = PassosImportacao.LayoutExportacaoPessoas

        Try
            ' The delete happens before the source is read, so a read failure leaves the export
            ' layout empty.
            [lib].ExcluirLayout()

            ' Only `campo` and `valor` are selected; the source `ordem` is used just for sorting.
            Using tabela As DataTable = _conexaoExterna.RetornaTabela("select campo, valor from exportacao_pessoas_layout order by ordem", 0)

                For ind = RetornarIndicePrimeiraLinhaImportacao() To tabela.Rows.Count - 1

                    RaiseEvent Progresso(_mensagemProgresso, ind, tabela.Rows.Count)

                    If _cancelar Then Exit Sub

                    Dim dRow As DataRow = tabela.Rows(ind)

                    itemLeitura.Campo = dRow("campo")
                    ' Positions are renumbered from zero in sort order, so source orders 5, 9, 12
                    ' become 0, 1, 2, closing any gaps or duplicates.
                    itemLeitura.Ordem = redefinirOrdem
                    ' `ToString` turns a null `valor` into an empty string instead of failing.
                    itemLeitura.Valor = dRow.Item("valor").ToString()

                    redefinirOrdem += 1

                    Dim resultGravacao = [lib].IncluirLayoutItem(itemLeitura)

                    If resultGravacao <> 0 Then
                        Throw New ImportacaoBancoTabelaException(_passoImportacao, ind, "exportacao_pessoas_layout")
                    End If
                Next

            End Using

        Catch ex As ImportacaoBancoTabelaException
            Throw
        Catch ex As Exception
            GravaErro(_sessao, ex)
            Throw New ImportacaoBancoTabelaException(_passoImportacao, ind, "exportacao_pessoas_layout")
        End Try

    End Sub

#End Region

#Region "ImportarLayoutAcessoPessoal"

    ''' <summary>
    ''' Replaces the personal-access layout with the source's rows, keeping the source `campo` and
    ''' `ordem` values.
    ''' </summary>
    Private Sub ImportarLayoutAcessoPessoal()
        Dim lay As New LayoutAcessoPessoal(_sessao)
        Dim ind As Integer
        Dim itemLeitura As LayoutAcessoPessoal.stuLAYOUT
        Dim result As LayoutAcessoPessoal.ResultadoGravacaoLayout

        itemLeitura = New LayoutAcessoPessoal.stuLAYOUT

        _mensagemProgresso = _sessao.TraduzPalavra("Importando") & " " & _sessao.TraduzPalavra("layout").ToLower & " " & _sessao.TraduzPalavra("acesso pessoal").ToLower
        _passoImportacao = PassosImportacao.LayoutAcessoPessoal

        Try
            Using tabela As DataTable = _conexaoExterna.RetornaTabela("select * from layout_acesso_pessoal", 0)
                ' With an empty source table the step ends before deleting, so the existing layout
                ' is kept as it is.
                If tabela.Rows.Count = 0 Then Exit Sub

                ' All current layouts are removed before any insert, so the result contains only
                ' the imported rows.
                lay.ExcluirTodosLayouts()

                For ind = RetornarIndicePrimeiraLinhaImportacao() To tabela.Rows.Count - 1
                    Dim linha As DataRow

                    RaiseEvent Progresso(_mensagemProgresso, ind, tabela.Rows.Count)

                    If _cancelar Then Exit Sub

                    linha = tabela.Rows(ind)

                    itemLeitura = New LayoutAcessoPessoal.stuLAYOUT

                    itemLeitura.Campo = CInt(linha("campo"))
                    itemLeitura.Ordem = CInt(linha("ordem"))
                    ' A null `valor` leaves the field at its default.
                    If linha("valor") IsNot DBNull.Value Then itemLeitura.Valor = linha("valor").ToString

                    result = lay.IncluirLayout(itemLeitura)

                    ' A nonzero `ResultadoGravacaoLayout` value is treated as failure.
                    If result <> 0 Then
                        Throw New ImportacaoBancoTabelaException(_passoImportacao, ind, "layout_acesso_pessoal")
                    End If
                Next
            End Using
        Catch ex As ImportacaoBancoTabelaException
            Throw
        Catch ex As Exception
            GravaErro(_sessao, ex)
            Throw New ImportacaoBancoTabelaException(_passoImportacao, ind, "layout_acesso_pessoal")
        End Try
    End Sub

#End Region

#Region "ImportarMensagensEspecificas"

    ''' <summary>
    ''' Replaces the person-specific messages: when the source has any rows, the `mensagens` table
    ''' in the base is emptied and refilled with person and equipment ids translated to the base's
    ''' values.
    ''' </summary>
    Private Sub ImportarMensagensEspecificas()
        Dim msg As New MensagensEspecificas(_sessao)
        Dim ind As Integer
        Dim itemLeitura As MensagensEspecificas.stuMensagemEspecifica
        Dim result As MensagensEspecificas.ResultadoGravacaoMensagem

        _mensagemProgresso = _sessao.TraduzPalavra("Importando") & " " & _sessao.TraduzPalavra("mensagens específicas").ToLower
        _passoImportacao = PassosImportacao.MensagensEspecificas

        Try
            Using tabela As DataTable = _conexaoExterna.RetornaTabela("select * from mensagens", 0)
                ' An empty source leaves the existing messages in place.
                If tabela.Rows.Count = 0 Then Exit Sub

                ' The delete is built with `Inicia_Delete` and only carried out by `Atualiza`, so
                ' both calls are needed, and it targets the local connection, not the external
                ' one.
                _conexao.Inicia_Delete("mensagens")
                _conexao.Atualiza()

                For ind = RetornarIndicePrimeiraLinhaImportacao() To tabela.Rows.Count - 1
                    Dim linha As DataRow

                    RaiseEvent Progresso(_mensagemProgresso, ind, tabela.Rows.Count)

                    If _cancelar Then Exit Sub

                    linha = tabela.Rows(ind)

                    itemLeitura = New MensagensEspecificas.stuMensagemEspecifica

                    ' A null date becomes `Nothing`, the type's default value, instead of raising
                    ' an error in `CDate`.
                    itemLeitura.Data = If(linha("data") IsNot DBNull.Value, CDate(linha("data")), Nothing)
                    ' `pessoa_id` is required; a null value fails in `CInt` and aborts the step
                    ' through the generic handler.
                    itemLeitura.PessoaID = LocalizarPessoaIdBancoBase(CInt(linha("pessoa_id")))
                    If linha("mensagem") IsNot DBNull.Value Then itemLeitura.Mensagem = linha("mensagem").ToString
                    If linha("mensagem_popup") IsNot DBNull.Value Then itemLeitura.MensagemPopup = linha("mensagem_popup").ToString
                    If linha("equipamentos") IsNot DBNull.Value Then
                        Dim listaEqp As New List(Of Integer)
                        ' `equipamentos` is a semicolon-separated list of source ids. For example,
                        ' "3;7;" splits into "3", "7" and "" — the empty piece is skipped, and 3
                        ' and 7 are mapped to their base ids.
                        For Each eqpId As String In linha("equipamentos").ToString.Split(";"c)
                            If Not String.IsNullOrEmpty(eqpId) Then
                                listaEqp.Add(LocalizarEquipamentoIdBancoBase(CInt(eqpId)))
                            End If
                        Next
                        ' The list is assigned only when the column is not null, so a null column
                        ' leaves `Equipamentos` unset rather than set to an empty list.
                        itemLeitura.Equipamentos = listaEqp
                    End If

                    result = msg.IncluirMensagem(itemLeitura)

                    ' A nonzero `ResultadoGravacaoMensagem` value is treated as failure for this
                    ' row.
                    If result <> 0 Then
                        Throw New ImportacaoBancoTabelaException(_passoImportacao, ind, "mensagens")
                    End If
                Next
            End Using
        Catch ex As ImportacaoBancoTabelaException
            Throw
        Catch ex As Exception
            GravaErro(_sessao, ex)
            Throw New ImportacaoBancoTabelaException(_passoImportacao, ind, "mensagens")
        End Try
    End Sub

#End Region
End Class
