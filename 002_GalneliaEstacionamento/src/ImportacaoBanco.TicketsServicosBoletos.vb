' Copies event records, tickets, service types, services, person-service links, bank slips, slip
' layouts and slip history from the external connection into the target database. Each table gets
' its own routine, and each routine follows the same shape: set the progress message and step,
' read the whole source table, then walk its rows, raising Progresso and checking _cancelar before
' each row. Foreign keys read from the source are passed through the Localizar...IdBancoBase
' helpers before being stored. A failed write or any unexpected error is turned into an
' ImportacaoBancoTabelaException carrying the step, the row index and the table name.
Imports Galnelia.Comum
Imports Galnelia.DBA

Partial Public Class ImportacaoBanco

#Region "Métodos Auxiliares"

#Region "Importação de Tabelas"

#Region "EventosRegistros"

    ''' <summary>
    ''' Rows whose lookup returns an ID of 0 are inserted, and any other result updates the matched
    ''' record, so running the import twice updates records instead of duplicating them.
    ''' </summary>
    Private Sub ImportarEventosRegistros()

        Dim eventosRegistros As New EventosRegistrosEstacionamento(_sessao, False)

        ' _mensagemProgresso and _passoImportacao are shared fields, so they must be set before
        ' the loop: the Progresso event and any exception raised later read the values set here.
        _mensagemProgresso = _sessao.TraduzPalavra("Importando", False, False) & " " & _sessao.TraduzPalavra("eventos de registros", False, False).ToLower()
        _passoImportacao = PassosImportacao.EventosRegistros

        ' i is declared outside the Try so the Catch blocks can report the row that failed; if the
        ' failure happens before the loop starts, it reports 0.
        Dim registro As EventosRegistrosEstacionamento.stuREGISTRO, i As Integer

        Try

            ' The Using block disposes the source table on every exit path, including the early
            ' Exit Sub on cancellation.
            Using tabelaImportacao As DataTable = _conexaoExterna.RetornaTabela("select * from eventos_registros", 0)

                ' The loop starts at the index given by RetornarIndicePrimeiraLinhaImportacao;
                ' with an empty table and a start of 0, the range 0 To -1 runs no iterations.
                For i = RetornarIndicePrimeiraLinhaImportacao() To (tabelaImportacao.Rows.Count - 1)

                    Dim linha As DataRow = tabelaImportacao.Rows(i)

                    ' The count is 1-based for display: the row at index 0 of a 250-row table is
                    ' reported as 1 of 250.
                    RaiseEvent Progresso(_mensagemProgresso, i + 1, tabelaImportacao.Rows.Count)

                    ' Cancellation is only checked between rows, so rows already written stay in
                    ' the target database.
                    If _cancelar Then
                        Exit Sub
                    End If

                    registro = New EventosRegistrosEstacionamento.stuREGISTRO()

                    ' Data and Hora are converted with no null check, so a null in either column
                    ' throws and is reported as a failure on this row.
                    registro.Data = CDate(linha("data"))
                    registro.Hora = CInt(linha("hora"))

                    ' Optional references left null in the source keep the default value of the
                    ' new structure.
                    If linha("processo_id") IsNot DBNull.Value Then
                        registro.ProcessoID = LocalizarProcessoIdBancoBase(CInt(linha("processo_id")))
                    End If

                    If linha("descricao") IsNot DBNull.Value Then
                        registro.Descricao = linha("descricao").ToString()
                    Else
                        registro.Descricao = String.Empty
                    End If

                    If linha("tipo") IsNot DBNull.Value Then
                        registro.Tipo = CType(CByte(linha("tipo")), EventosRegistrosEstacionamento.TipoRegistro)
                    End If

                    ' The lookup runs after Data, Hora, ProcessoID, Descricao and Tipo are filled
                    ' but before PessoaID and the later fields, so it can only match on those
                    ' first fields; moving this line changes what it receives.
                    registro.ID = LocalizarEventoRegistroIdBancoBase(registro)

                    If linha("pessoa_id") IsNot DBNull.Value Then
                        registro.PessoaID = LocalizarPessoaIdBancoBase(CInt(linha("pessoa_id")))
                    End If

                    If linha("n_identificador") IsNot DBNull.Value Then
                        registro.NIdentificador = linha("n_identificador").ToString()
                    Else
                        registro.NIdentificador = String.Empty
                    End If

                    If linha("equipamento_id") IsNot DBNull.Value Then
                        registro.EquipamentoID = LocalizarEquipamentoIdBancoBase(CInt(linha("equipamento_id")))
                    End If

                    If linha("estacao_id") IsNot DBNull.Value Then
                        registro.EstacaoID = LocalizarEstacaoIdBancoBase(CInt(linha("estacao_id")))
                    End If

                    If linha("ticket_id") IsNot DBNull.Value Then
                        registro.TicketID = LocalizarTicketIdBancoBase(CInt(linha("ticket_id")))
                    End If

                    Dim resultado As EventosRegistrosEstacionamento.ResultadoGravacaoRegistro = Nothing

                    ' An ID of 0 from the lookup means no matching record, so the row is inserted;
                    ' otherwise the found record is overwritten.
                    If registro.ID = 0 Then
                        resultado = eventosRegistros.IncluirRegistro(registro)
                    Else
                        resultado = eventosRegistros.AlterarRegistro(registro.ID, registro)
                    End If

                    ' Any result other than 0 is treated as a failed write and aborts the whole
                    ' table at this row.
                    If resultado <> 0 Then
                        Throw New ImportacaoBancoTabelaException(_passoImportacao, i, "eventos_registros")
                    End If

                Next

            End Using

        Catch ex As ImportacaoBancoTabelaException

            ' An exception already carrying step and row is rethrown unchanged, so it is not
            ' logged or wrapped a second time by the generic handler below.
            Throw

        Catch ex As Exception

            ' Unexpected errors are logged with GravaErro first, then replaced by the import
            ' exception, which keeps the table name and row index i.
            GravaErro(_sessao, ex)

            Throw New ImportacaoBancoTabelaException(_passoImportacao, i, "eventos_registros")

        End Try

    End Sub

#End Region

#Region "Tickets"

    ''' <summary>
    ''' Follows the same row loop as the event import, but the field mapping is delegated to
    ''' CarregarDadosTicket.
    ''' </summary>
    Private Sub ImportarTickets()
        Dim ticketsDal As New Tickets(_sessao, False)
        _mensagemProgresso = _sessao.TraduzPalavra("Importando", False, False) & " " & _sessao.TraduzPalavra("tickets", False, False).ToLower()
        _passoImportacao = PassosImportacao.Tickets
        Dim ticket As Tickets.stuTICKET, i As Integer

        Try

            Using tabelaTickets As DataTable = _conexaoExterna.RetornaTabela("select * from tickets", 0)

                For i = RetornarIndicePrimeiraLinhaImportacao() To (tabelaTickets.Rows.Count - 1)

                    Dim linha As DataRow = tabelaTickets.Rows(i)

                    RaiseEvent Progresso(_mensagemProgresso, i + 1, tabelaTickets.Rows.Count)

                    If _cancelar Then
                        Exit Sub
                    End If

                    ticket = New Tickets.stuTICKET()
                    CarregarDadosTicket(ticket, linha)
                    ' ID is assigned after CarregarDadosTicket, so any ID the loader set is
                    ' replaced by the result of the lookup on the source id column.
                    ticket.ID = LocalizarTicketIdBancoBase(CInt(linha("id")))
                    Dim resultado As Tickets.ResultadoGravacaoTicket = Nothing

                    ' A found ticket is updated under its existing ID instead of being inserted
                    ' again.
                    If ticket.ID = 0 Then
                        resultado = ticketsDal.IncluirTicket(ticket, True)
                    Else
                        resultado = ticketsDal.AlterarTicket(ticket.ID, ticket, True)
                    End If

                    If resultado <> 0 Then
                        Throw New ImportacaoBancoTabelaException(_passoImportacao, i, "tickets")
                    End If

                Next

            End Using

        Catch ex As ImportacaoBancoTabelaException

            Throw

        Catch ex As Exception

            GravaErro(_sessao, ex)
            Throw New ImportacaoBancoTabelaException(_passoImportacao, i, "tickets")

        End Try

    End Sub

#End Region

#Region "TiposServicos"

    ''' <summary>
    ''' Service types are matched only by description text, not by source id.
    ''' </summary>
    Private Sub ImportarTiposServicos()

        Dim tiposServicosDal As New TiposServicos(_sessao)

        _mensagemProgresso = _sessao.TraduzPalavra("Importando", False, False) & " " & _sessao.TraduzPalavra("tipos de serviços", False, False).ToLower()
        _passoImportacao = PassosImportacao.TiposServicos

        Dim tipoServico As TiposServicos.stuTIPO_SERVICO, i As Integer

        Try

            Using tabelaImportacao As DataTable = _conexaoExterna.RetornaTabela("select * from tipos_servicos", 0)

                For i = RetornarIndicePrimeiraLinhaImportacao() To (tabelaImportacao.Rows.Count - 1)

                    Dim linha As DataRow = tabelaImportacao.Rows(i)

                    RaiseEvent Progresso(_mensagemProgresso, i + 1, tabelaImportacao.Rows.Count)

                    If _cancelar Then
                        Exit Sub
                    End If

                    tipoServico = New TiposServicos.stuTIPO_SERVICO()
                    ' A null description becomes an empty string through ToString on DBNull, so it
                    ' is looked up and saved as an empty description.
                    tipoServico.Descricao = linha("descricao").ToString()

                    ' Matching on description means two source rows with the same text resolve to
                    ' one record: the first inserts it and the second updates it.
                    tipoServico.ID = tiposServicosDal.RetornaID(tipoServico.Descricao)

                    Dim resultado As TiposServicos.ResultadoGravacaoTipoServico = Nothing

                    If tipoServico.ID = 0 Then
                        resultado = tiposServicosDal.IncluirTipoServico(tipoServico)
                    Else
                        resultado = tiposServicosDal.AlterarTipoServico(tipoServico.ID, tipoServico)
                    End If

                    If resultado <> 0 Then
                        Throw New ImportacaoBancoTabelaException(_passoImportacao, i, "tipos_servicos")
                    End If

                Next

            End Using

        Catch ex As ImportacaoBancoTabelaException

            Throw

        Catch ex As Exception

            GravaErro(_sessao, ex)

            Throw New ImportacaoBancoTabelaException(_passoImportacao, i, "tipos_servicos")

        End Try

    End Sub

#End Region

#Region "Servicos"

    ''' <summary>
    ''' Services are matched by description, and the row values are then applied over whatever the
    ''' lookup returned.
    ''' </summary>
    Private Sub ImportarServicos()

        Dim servicosDal As New Servicos(_sessao)

        _mensagemProgresso = _sessao.TraduzPalavra("Importando", False, False) & " " & _sessao.TraduzPalavra("serviços", False, False).ToLower()
        _passoImportacao = PassosImportacao.Servicos

        Dim servico As Servicos.stuSERVICO, i As Integer

        Try

            Using tabelaImportacao As DataTable = _conexaoExterna.RetornaTabela("select * from servicos", 0)

                For i = RetornarIndicePrimeiraLinhaImportacao() To (tabelaImportacao.Rows.Count - 1)

                    Dim linha As DataRow = tabelaImportacao.Rows(i)

                    RaiseEvent Progresso(_mensagemProgresso, i + 1, tabelaImportacao.Rows.Count)

                    If _cancelar Then
                        Exit Sub
                    End If

                    servico = New Servicos.stuSERVICO()

                    ' The lookup result decides between update and insert; servico is passed in so
                    ' the lookup can fill it, including the ID used in the update below.
                    Dim existe As Boolean = servicosDal.LocalizarServico(linha("descricao").ToString(), servico)

                    ' Loading runs after the lookup so the source row's values take precedence
                    ' over those placed in servico by LocalizarServico.
                    CarregarDadosServicos(servico, linha)

                    Dim resultado As Servicos.ResultadoGravacaoServico = Nothing

                    If existe Then
                        resultado = servicosDal.AlterarServico(servico.ID, servico)
                    Else
                        resultado = servicosDal.IncluirServico(servico)
                    End If

                    If resultado <> 0 Then
                        Throw New ImportacaoBancoTabelaException(_passoImportacao, i, "servicos")
                    End If

                Next

            End Using

        Catch ex As ImportacaoBancoTabelaException

            Throw

        Catch ex As Exception

            GravaErro(_sessao, ex)

            Throw New ImportacaoBancoTabelaException(_passoImportacao, i, "servicos")

        End Try

    End Sub

#End Region

#Region "PessoasServicos"

    ''' <summary>
    ''' Each person-service link takes either its own values or the defaults of its service,
    ''' depending on usa_valores_especiais.
    ''' </summary>
    Private Sub ImportarPessoasServicos()

        Dim pessoasServicosDal As New PessoasServicos(_sessao)

        _mensagemProgresso = _sessao.TraduzPalavra("Importando", False, False) & " " & _sessao.TraduzPalavra("pessoas serviços", False, False).ToLower()
        _passoImportacao = PassosImportacao.PessoasServicos

        Dim pessoaServico As PessoasServicos.stuPESSOAS_SERVICOS, i As Integer

        ' The query joins servicos and exposes the service defaults under the aliases
        ' sdia_vencimento, svalor, sbloquear_acesso and sbloquear_tolerancia, so they don't clash
        ' with the same column names from pessoas_servicos.
        Dim sSql As New Text.StringBuilder

        sSql.Append("select ")
        sSql.Append("   ps.pessoa_id, s.dia_vencimento as sdia_vencimento, ")
        sSql.Append("   s.valor as svalor, s.bloquear_acesso as sbloquear_acesso, s.bloquear_tolerancia as sbloquear_tolerancia, ")
        sSql.Append("   ps.data_inicio, ps.usa_valores_especiais, ps.valor, ps.desconto, ps.bloquear_acesso, ps.bloquear_tolerancia, ")
        sSql.Append("   ps.dia_vencimento, ps.servico_id ")
        sSql.Append("from ")
        sSql.Append("   pessoas_servicos ps ")
        sSql.Append("inner join")
        sSql.Append("   servicos s on s.id = ps.servico_id ")

        Try

            ' Because of the inner join, links whose servico_id has no matching service are not
            ' returned and are not imported.
            Using tabelaImportacao As DataTable = _conexaoExterna.RetornaTabela(sSql.ToString(), 0)

                For i = RetornarIndicePrimeiraLinhaImportacao() To (tabelaImportacao.Rows.Count - 1)

                    Dim linha As DataRow = tabelaImportacao.Rows(i)

                    RaiseEvent Progresso(_mensagemProgresso, i + 1, tabelaImportacao.Rows.Count)

                    If _cancelar Then
                        Exit Sub
                    End If

                    pessoaServico = New PessoasServicos.stuPESSOAS_SERVICOS()
                    ' Both keys are translated before the lookup, which matches an existing link
                    ' by the translated service and person IDs.
                    pessoaServico.PessoaID = LocalizarPessoaIdBancoBase(CInt(linha("pessoa_id")))
                    pessoaServico.ServicoID = LocalizarServicoIdBancoBase(CInt(linha("servico_id")))

                    Dim existe As Boolean = pessoasServicosDal.LocalizaPessoasServico(pessoaServico.ServicoID, pessoaServico.PessoaID, pessoaServico)

                    pessoaServico.DataInicio = CDate(linha("data_inicio"))

                    pessoaServico.UsaValoresEspeciais = CBool(linha("usa_valores_especiais"))

                    ' Example: with usa_valores_especiais false, ps.valor 50 and s.valor 80, Valor
                    ' becomes 80; with it true, Valor becomes 50.
                    If pessoaServico.UsaValoresEspeciais Then

                        ' Null numeric columns are skipped, so the field keeps whatever the lookup
                        ' or the new structure left in it.
                        If linha("valor") IsNot DBNull.Value Then
                            pessoaServico.Valor = CDbl(linha("valor"))
                        End If

                        If linha("bloquear_tolerancia") IsNot DBNull.Value Then
                            pessoaServico.BloquearTolerancia = CByte(linha("bloquear_tolerancia"))
                        End If

                        If linha("dia_vencimento") IsNot DBNull.Value Then
                            pessoaServico.DiaVencimento = CByte(linha("dia_vencimento"))
                        End If

                        ' bloquear_acesso has no null check, so a null here throws and fails this
                        ' row.
                        pessoaServico.BloquearAcesso = CBool(linha("bloquear_acesso"))

                    Else

                        If linha("svalor") IsNot DBNull.Value Then
                            pessoaServico.Valor = CDbl(linha("svalor"))
                        End If

                        If linha("sbloquear_tolerancia") IsNot DBNull.Value Then
                            pessoaServico.BloquearTolerancia = CByte(linha("sbloquear_tolerancia"))
                        End If

                        If linha("sdia_vencimento") IsNot DBNull.Value Then
                            pessoaServico.DiaVencimento = CByte(linha("sdia_vencimento"))
                        End If

                        pessoaServico.BloquearAcesso = CBool(linha("sbloquear_acesso"))

                    End If

                    ' Desconto always comes from the link itself, whichever branch supplied the
                    ' other values.
                    If linha("desconto") IsNot DBNull.Value Then
                        pessoaServico.Desconto = CDbl(linha("desconto"))
                    End If

                    Dim resultado As PessoasServicos.ResultadoGravacaoPessoasServicos = Nothing

                    ' An existing link is updated by the pair of person ID and service ID rather
                    ' than by a single ID.
                    If existe Then
                        resultado = pessoasServicosDal.AlteraPessoaServico(pessoaServico.PessoaID, pessoaServico.ServicoID, pessoaServico)
                    Else
                        resultado = pessoasServicosDal.IncluirPessoaServico(pessoaServico)
                    End If

                    If resultado <> 0 Then
                        Throw New ImportacaoBancoTabelaException(_passoImportacao, i, "pessoas_servicos")
                    End If

                Next

            End Using

        Catch ex As ImportacaoBancoTabelaException

            Throw

        Catch ex As Exception

            GravaErro(_sessao, ex)

            Throw New ImportacaoBancoTabelaException(_passoImportacao, i, "pessoas_servicos")

        End Try

    End Sub

#End Region

#Region "Boletos"

    ''' <summary>
    ''' Slips are only ever inserted: a slip that the lookup finds already present is skipped and
    ''' never updated.
    ''' </summary>
    Private Sub ImportarBoletos()

        Dim boletosDal As New Boletos(_sessao)

        _mensagemProgresso = _sessao.TraduzPalavra("Importando", False, False) & " " & _sessao.TraduzPalavra("boletos", False, False).ToLower()
        _passoImportacao = PassosImportacao.Boletos

        Dim dadosBoleto As Boletos.DadosBoleto, i As Integer

        Try

            Using tabelaImportacao As DataTable = _conexaoExterna.RetornaTabela("select * from boletos", 0)

                For i = RetornarIndicePrimeiraLinhaImportacao() To (tabelaImportacao.Rows.Count - 1)

                    Dim linha As DataRow = tabelaImportacao.Rows(i)

                    RaiseEvent Progresso(_mensagemProgresso, i + 1, tabelaImportacao.Rows.Count)

                    If _cancelar Then
                        Exit Sub
                    End If

                    dadosBoleto = New Boletos.DadosBoleto()

                    ' The lookup receives the source id together with date, account and amount, so
                    ' it can match on those values as well as the id.
                    Dim boletoId As Integer = LocalizarBoletoIdBancoBase(CInt(linha("id")),
                                                                         CDate(linha("data")), CInt(linha("conta_corrente_id")), CDbl(linha("valor")))

                    ' A nonzero ID means the slip already exists, so the row is skipped without
                    ' error.
                    If boletoId = 0 Then

                        dadosBoleto.Data = CDate(linha("data"))
                        ' The status byte is widened to Integer before being cast to the
                        ' TipoStatus enum.
                        dadosBoleto.Status = CType(CInt(CByte(linha("status"))), Boletos.TipoStatus)
                        dadosBoleto.Valor = CDbl(linha("valor"))

                        '#3280 Data: 08/06/2017 Solução: Incluir o ID da conta corrente de destino
                        dadosBoleto.ContaCorrenteId = LocalizarContaCorrenteIdBancoBase(CInt(linha("conta_corrente_id")))

                        ' A nonzero return from IncluirBoleto is treated as a failure and aborts
                        ' the table at this row.
                        If boletosDal.IncluirBoleto(dadosBoleto, False) <> 0 Then
                            Throw New ImportacaoBancoTabelaException(_passoImportacao, i, "boletos")
                        End If

                    End If

                Next

            End Using

        Catch ex As ImportacaoBancoTabelaException

            Throw

        Catch ex As Exception

            GravaErro(_sessao, ex)

            Throw New ImportacaoBancoTabelaException(_passoImportacao, i, "boletos")

        End Try

    End Sub

#End Region

#Region "LayoutsBoletos"

    ''' <summary>
    ''' Layouts are replaced rather than merged: existing ones are removed first, then every source
    ''' row is inserted.
    ''' </summary>
    Private Sub ImportarLayoutsBoletos()

        Dim layoutsBoletosDal As New BoletosLayouts(_sessao)

        _mensagemProgresso = _sessao.TraduzPalavra("Importando", False, False) & " " & _sessao.TraduzPalavra("layouts de boletos", False, False).ToLower()
        _passoImportacao = PassosImportacao.LayoutsBoletos

        Dim layout As BoletosLayouts.stuLAYOUT, i As Integer

        Try

            ' The deletion runs inside the Try, so a failure here is logged and reported as this
            ' step with row index 0.
            ApagarBoletosLayoutBancos(layoutsBoletosDal)

            ' Ordering by nome and then ordem decides which row claims an ordem value first when
            ' the loop below resolves clashes.
            Using tabelaImportacao As DataTable = _conexaoExterna.RetornaTabela("select * from boletos_layouts order by nome, ordem ", 0)

                For i = RetornarIndicePrimeiraLinhaImportacao() To (tabelaImportacao.Rows.Count - 1)

                    Dim linha As DataRow = tabelaImportacao.Rows(i)

                    RaiseEvent Progresso(_mensagemProgresso, i + 1, tabelaImportacao.Rows.Count)

                    If _cancelar Then
                        Exit Sub
                    End If

                    layout = New BoletosLayouts.stuLAYOUT()
                    ' The source column comando supplies the Campo value.
                    layout.Campo = CType(CInt(linha("comando")), BoletosLayouts.TCampoLayout)
                    layout.Nome = linha("nome").ToString()
                    layout.Ordem = CInt(linha("ordem"))
                    layout.Secao = CType(CByte(linha("secao")), BoletosLayouts.TSecaoLayout)
                    layout.TextosEmMaiusculo = CBool(linha("textos_maiusculo"))

                    ' The check queries the target connection, not the source, and bumps Ordem
                    ' until it is unused in the whole table, regardless of nome; for example, if 3
                    ' and 4 are taken, a row with ordem 3 is saved as 5.
                    While _conexao.TemRegistros("select id from boletos_layouts where ordem = " & layout.Ordem.ToString(), 0)
                        layout.Ordem += 1
                    End While

                    If linha("valor") IsNot DBNull.Value Then
                        layout.Valor = linha("valor").ToString()
                    End If

                    ' Every row is inserted; since each insert takes its Ordem, later rows with
                    ' clashing values are pushed further along.
                    Dim resultado As BoletosLayouts.ResultadoGravacaoLayout = layoutsBoletosDal.IncluirLayout(layout)

                    If resultado <> 0 Then
                        Throw New ImportacaoBancoTabelaException(_passoImportacao, i, "boletos_layouts")
                    End If

                Next

            End Using

        Catch ex As ImportacaoBancoTabelaException

            Throw

        Catch ex As Exception

            GravaErro(_sessao, ex)

            Throw New ImportacaoBancoTabelaException(_passoImportacao, i, "boletos_layouts")

        End Try

    End Sub

#End Region

#Region "HistoricoBoletos"

    ''' <summary>
    ''' History entries are added only when they are not already present and have a file name;
    ''' nothing is updated.
    ''' </summary>
    Private Sub ImportarHistoricoBoletos()

        ' Despite its name, layoutsBoletosDal is a Boletos instance, and it is used here to save
        ' history records.
        Dim layoutsBoletosDal As New Boletos(_sessao)

        _mensagemProgresso = _sessao.TraduzPalavra("Importando", False, False) & " " & _sessao.TraduzPalavra("histórico de boletos", False, False).ToLower()
        _passoImportacao = PassosImportacao.HistoricoBoletos

        Dim dadosHistorico As Boletos.DadosHistorico, i As Integer

        Try

            Using tabelaImportacao As DataTable = _conexaoExterna.RetornaTabela("select * From boletos_historico", 0)

                For i = RetornarIndicePrimeiraLinhaImportacao() To (tabelaImportacao.Rows.Count - 1)

                    Dim linha As DataRow = tabelaImportacao.Rows(i)

                    RaiseEvent Progresso(_mensagemProgresso, i + 1, tabelaImportacao.Rows.Count)

                    If _cancelar Then
                        Exit Sub
                    End If

                    ' Rows found by ExisteHistoricoBoletoBancoBase, and rows with a null arquivo,
                    ' are skipped without any error.
                    If ExisteHistoricoBoletoBancoBase(linha) OrElse linha("arquivo") Is DBNull.Value Then

                        Continue For

                    End If

                    dadosHistorico = New Boletos.DadosHistorico()

                    dadosHistorico.Arquivo = linha("arquivo").ToString()
                    dadosHistorico.DataHora = CDate(linha("data_hora"))

                    ' usuario_id, valor_total and quantidade are converted with no null check, so
                    ' a null in any of them fails the row.
                    dadosHistorico.UsuarioId = LocalizarUsuarioIdBancoBase(CInt(linha("usuario_id")))

                    dadosHistorico.ValorTotal = CDbl(linha("valor_total"))
                    dadosHistorico.Quantidade = CInt(linha("quantidade"))
                    ' A null local_arquivo becomes an empty string through ToString on DBNull.
                    dadosHistorico.LocalArquivo = linha("local_arquivo").ToString()

                    ' The return value of SalvarHistorico is not checked, so a rejected save does
                    ' not stop the import.
                    layoutsBoletosDal.SalvarHistorico(dadosHistorico)

                Next

            End Using

        Catch ex As Exception

            ' This routine has a single handler, so every error, whatever its type, is logged and
            ' wrapped with the step and the row index i.
            GravaErro(_sessao, ex)

            Throw New ImportacaoBancoTabelaException(_passoImportacao, i, "boletos_historico")

        End Try

    End Sub

#End Region

#End Region

#End Region

End Class
