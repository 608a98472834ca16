' Drives the station window's parking workflows: looking up tickets at exit, creating entry
' tickets with optional payment at entry, printing receipts, charging a fine to revalidate an
' expired ticket, listing recent cash entries, and the window-level keyboard, timer and lifecycle
' events. An entry goes through GerarTicket. It fills the ticket record, checks the justification,
' may pre-register the vehicle, inserts the ticket, assigns its identifier, prints it and records
' any entry payment. The fields _ticket, _sessao, _dadosEstacao, _valoresCamposPagamento and
' _dadosRecibos are shared across methods. Payment values and receipt data are filled in several
' places before a receipt is printed. Every user message is translated and uses the "Ingresso"
' wording when ESPECIAL_MODO_BILHETERIA is set, and the "Ticket" wording otherwise.
Imports Galnelia.Comum
Imports Galnelia.Estacionamento
Imports System.Windows
Imports System.Windows.Controls

Partial Public Class StationWindow
    Inherits System.Windows.Window

#Region "Métodos Específicos"

    'Verifica se o ticket possui pagamento suficiente para a saída do pátio.
    Private Sub ReceberDadosTicketSaida()

        ' Focus defaults to the number box so the operator can type another ticket. Only the two
        ' accepting paths below move it to the save button. The final Focus call runs for every
        ' outcome, including a caught exception.
        Dim controleComFoco As Control = txtSAIDA_Numero
        Dim numeroTicket As Integer
        Dim blnEncontrado As Boolean
        Dim dadosTicket As New Tickets.stuTICKET

        LimparTela(False)

        Try

            ' Exit type index 0 passes the typed text as a string code. Any other index parses it
            ' as a number first. TryParse leaves 0 on text such as "12A", and 0 is then the value
            ' searched.
            If cboTIPO_SAIDA.SelectedIndex = 0 Then
                blnEncontrado = _ticket.LocalizarTicket(txtSAIDA_Numero.Text, dadosTicket)

            Else
                Integer.TryParse(txtSAIDA_Numero.Text, numeroTicket)
                blnEncontrado = _ticket.LocalizarTicket(numeroTicket, dadosTicket)

            End If

            If blnEncontrado Then

                ' The record ID goes into the number box Tag, apart from the typed text, which may
                ' be either a code or a number.
                txtSAIDA_Numero.Tag = dadosTicket.ID
                txtSAIDA_Entrada.Text = dadosTicket.EntradaDataHora.ToString("dd/MM/yyyy HH:mm:ss")
                txtSAIDA_Estado.Text = dadosTicket.Estado.ToString
                ' Date.MinValue marks a ticket with no payment date, so the field is left empty
                ' rather than showing 01/01/0001.
                If dadosTicket.PagtoDataHora = Date.MinValue Then
                    txtSAIDA_Pagamento.Text = ""
                Else
                    txtSAIDA_Pagamento.Text = dadosTicket.PagtoDataHora.ToString("dd/MM/yyyy HH:mm:ss")
                End If
                txtSAIDA_Data.Text = Now.ToString("dd/MM/yyyy HH:mm:ss")

                'Verificar se o ticket já foi pago 
                If Not dadosTicket.Cancelado AndAlso dadosTicket.Estado = Tickets.TipoEstadoTicket.Pago Then

                    'Verifica se o ticket possui tolerância de permanência no pátio.
                    If _ticket.ExpirouToleranciaParaSaidaAposPagamento(dadosTicket, _tempoMaximoSaidaTicketsAposPagamento) = True Then

                        ' A paid ticket past its exit tolerance only gets a message. The save
                        ' button is not enabled here and focus stays on the number box.
                        If ESPECIAL_MODO_BILHETERIA = True Then
                            txtSAIDA_Estado.Text = _sessao.TraduzPalavra("Ingresso Vencido", False, False)
                            MsgBox(_sessao.TraduzPalavra("Ingresso Vencido", False, False), MsgBoxStyle.Exclamation)
                        Else
                            txtSAIDA_Estado.Text = _sessao.TraduzPalavra("Ticket Vencido", False, False)
                            MsgBox(_sessao.TraduzPalavra("Ticket Vencido", False, False), MsgBoxStyle.Exclamation)
                        End If

                    Else
                        ' A paid ticket still within its exit tolerance after payment is one of
                        ' the two cases that allow the exit.
                        controleComFoco = btnGRAVAR_SAIDA
                        btnGRAVAR_SAIDA.IsEnabled = True

                    End If

                ElseIf dadosTicket.Cancelado Then
                    ' A cancelled ticket that is also Pago falls through to this branch, because
                    ' the paid branch requires it not to be cancelled. The cancellation message
                    ' therefore wins over any state.
                    If ESPECIAL_MODO_BILHETERIA = True Then
                        MsgBox(_sessao.TraduzPalavra("Ingresso cancelado", False, False), MsgBoxStyle.Exclamation)
                    Else
                        MsgBox(_sessao.TraduzPalavra("Ticket cancelado", False, False), MsgBoxStyle.Exclamation)
                    End If

                ElseIf dadosTicket.Estado = Tickets.TipoEstadoTicket.CONCLUIDO Then
                    ' A concluded ticket is refused with a message and the save button stays
                    ' untouched.
                    If ESPECIAL_MODO_BILHETERIA = True Then
                        MsgBox(_sessao.TraduzPalavra("Ingresso concluído", False, False), MsgBoxStyle.Exclamation)
                    Else
                        MsgBox(_sessao.TraduzPalavra("Ticket concluído", False, False), MsgBoxStyle.Exclamation)
                    End If

                ElseIf dadosTicket.Estado = Tickets.TipoEstadoTicket.Aberto Then

                    'Verifica já passou o tempo para gerar multa entrada (tolerância).
                    If _sessao.LerConfig("PermitirSaidaTicketTolerancia").Equals("True") Then
                        ' An open, unpaid ticket may leave only when the
                        ' PermitirSaidaTicketTolerancia setting reads exactly "True". The
                        ' comparison is case-sensitive, so "true" refuses. A state matching none
                        ' of these branches gets no message at all.
                        controleComFoco = btnGRAVAR_SAIDA
                        btnGRAVAR_SAIDA.IsEnabled = True

                    Else
                        If ESPECIAL_MODO_BILHETERIA = True Then
                            MsgBox(_sessao.TraduzPalavra("Ingresso ainda não foi pago", False, False), MsgBoxStyle.Exclamation)
                        Else
                            MsgBox(_sessao.TraduzPalavra("Ticket ainda não foi pago", False, False), MsgBoxStyle.Exclamation)
                        End If

                    End If

                End If

            Else
                If ESPECIAL_MODO_BILHETERIA = True Then
                    MsgBox(_sessao.TraduzPalavra("Ingresso não encontrado", False, False), MsgBoxStyle.Exclamation)
                Else
                    MsgBox(_sessao.TraduzPalavra("Ticket não encontrado", False, False), MsgBoxStyle.Exclamation)
                End If

            End If

        Catch ex As Exception
            ' Lookup errors are shown with the exception text and logged. Execution then continues
            ' to the focus call below.
            If ESPECIAL_MODO_BILHETERIA = True Then
                MsgBox(_sessao.TraduzPalavra("Houve um erro ao localizar o ingresso", False, False) & vbCrLf & vbCrLf & ex.Message, MsgBoxStyle.Critical)
            Else
                MsgBox(_sessao.TraduzPalavra("Houve um erro ao localizar o ticket", False, False) & vbCrLf & vbCrLf & ex.Message, MsgBoxStyle.Critical)
            End If
            GravaErro(ex)
        End Try

        controleComFoco.Focus()

    End Sub
    ''' <summary>
    ''' Lists this station's cash entries since its most recent station-origin entry, then shows the
    ''' current balance. A first query finds the newest ESTACAO-origin entry ID ordered by
    ''' data_hora. That ID becomes a lower bound on lc.id in the main query. For example, if that
    ''' entry has ID 57, only rows with id 57 or more are listed. If the station has no such entry,
    ''' the bound is skipped and every entry of the station is listed.
    ''' </summary>
    Private Sub ListarUltimosLancamentosCaixa()

        Dim comando As New Consultas(_sessao)
        Dim sql As New System.Text.StringBuilder
        Dim cx As New Caixas(_sessao)

        sql.Append("select lc.id, lc.data_hora, lc.valor, lc.obs, lc.tipo_origem, lc.ticket_id, u.nome as usuario ")
        sql.Append(" from lancamentos_caixas lc ")
        sql.Append(" inner join usuarios u on u.id = lc.usuario_id ")
        sql.Append(" where lc.estacao_id = @estacao_id ")

        Dim sqlid As New System.Text.StringBuilder
        sqlid.Append("select id ")
        sqlid.Append("from lancamentos_caixas ")
        sqlid.Append("where estacao_id = " & _dadosEstacao.ID)
        sqlid.Append(" and tipo_origem = " & Caixas.TiposDeOrigemCaixas.ESTACAO)
        sqlid.Append(" order by data_hora desc")

        'Traz o ultimo Caixa de estação.
        Using dtCaixa As DataTable = comando.RetornaTabela(sqlid.ToString, 1, False)
            ' Only the first row is read, which is the newest by data_hora given the descending
            ' order.
            If dtCaixa.Rows.Count <> 0 Then
                sql.Append(" AND lc.id >= " & dtCaixa.Rows(0)("id").ToString)
            End If
        End Using

        sql.Append(" order by lc.data_hora desc")

        ' In the main query the station ID is bound through the @estacao_id parameter. The lower
        ' bound is appended as text before this call.
        comando.PreparaSelectComando(sql.ToString, 0)
        comando.Insere_Parametro("@estacao_id", _dadosEstacao.ID, Galnelia.DBA.TiposCampos.Inteiro)

        Dim dt As DataTable
        dt = comando.RetornaSelectComando

        'Inserir a coluna.
        dt.Columns.Add("tipo_origem_nome", GetType(String))

        ' Each row's numeric tipo_origem is cast to the TiposDeOrigemCaixas enum, and its
        ' description is translated into the added tipo_origem_nome column for the grid.
        For Each dr As DataRow In dt.Rows
            dr("tipo_origem_nome") = _sessao.TraduzPalavra(RetornaDescricaoValorEnum(CType(dr("tipo_origem"), Caixas.TiposDeOrigemCaixas)), False, False)
        Next

        dtgCAIXA.DataContext = dt

        ' The balance comes from Caixas for the whole station. It is not summed from the rows
        ' listed above.
        lblSALDO_ATUAL.Text = AcertaSeparador(cx.CalcularSaldoAtual(_dadosEstacao.ID))

    End Sub
    'Gera um relatório para impressão com as movimentações da estação.
    Private Sub GerarRelatorio()

        Dim dadosrel As Relatorios.stuRELATORIO
        Dim rel As New Relatorios(_sessao)

        Using stiRel As New Stimulsoft.Report.StiReport

            ' The filter asks for movements since the last opening of this station's cash
            ' register.
            dadosrel = rel.DtRelMovimentacaoDeCaixas(New Relatorios.FiltrosRelMovimentacoesCaixas With {.EstacaoId = _dadosEstacao.ID, .DesdeUltimaAberturaCaixa = True}, 0)

            ' The report template comes from the application resources. The data is registered
            ' under the name "datatable", which the template refers to.
            stiRel.Load(My.Resources.rel_movimentacoes_caixas_estacao)
            stiRel.RegData("datatable", dadosrel.DataTable)
            ' Synchronize runs before the Saldo variable is set, so the dictionary reflects the
            ' registered data and the variable lookup.
            stiRel.Dictionary.Synchronize()
            stiRel.Dictionary.Variables("Saldo").Value = AcertaSeparador(New Caixas(_sessao).CalcularSaldoAtual(_dadosEstacao.ID))

            ConfiguraRelatorio(stiRel, dadosrel.Logo, _sessao.CaminhoApp, _nomePrograma, False)
            TraduzRelatorio(stiRel, _sessao)

            ' The viewer opens from inside the Using block, and the report is disposed when the
            ' block ends.
            stiRel.Show(True)

        End Using

    End Sub
    ''' <summary>
    ''' Fills VeiculoID on the caller's ticket through ByRef by looking up the trimmed plate. A
    ''' result of 0 means the plate is unknown. In that case the vehicle is pre-registered with that
    ''' plate and the ticket's vehicle type, and its ID is read back by plate.
    ''' </summary>
    Private Sub CarregarVeiculoId(ByRef dadosTicket As Tickets.stuTICKET)

        Dim cadastroVeiculos As New Veiculos(_sessao)

        dadosTicket.VeiculoID = cadastroVeiculos.RetornaID(txtENT_Placa.Text.Trim)

        If dadosTicket.VeiculoID = 0 Then

            'Está configurado para verificar a placa do veículo, mas a placa do veículo não está cadastrada no estacionamento. Iremos pré-cadastrá-lo!
            Dim dadosVeiculo As New Veiculos.stuVEICULO
            dadosVeiculo.Placa = txtENT_Placa.Text.Trim
            ' TipoVeiculoID must already be set on the ticket. GerarTicket fills it from the combo
            ' before calling this method.
            dadosVeiculo.TipoVeiculoID = dadosTicket.TipoVeiculoID
            cadastroVeiculos.IncluirVeiculo(dadosVeiculo)

            ' The result of IncluirVeiculo is not used. The new ID is obtained by searching the
            ' plate again.
            dadosTicket.VeiculoID = cadastroVeiculos.RetornaID(dadosVeiculo.Placa)

        End If

    End Sub
    'Gera o ticket de entrada.
    Private Sub ImprimirTicket(ByVal dadosTicket As Tickets.stuTICKET)

        ' ImprimirTicket returns an error message, and null or empty means success. A failure is
        ' only shown, so GerarTicket still goes on to process the payment.
        Dim impressao As New ImpressaoTicket(_sessao)
        Dim msgErro As String

        msgErro = impressao.ImprimirTicket(dadosTicket)
        If Not String.IsNullOrEmpty(msgErro) Then MsgBox(msgErro, MsgBoxStyle.Critical)

    End Sub
    'Realiza o pagamento do ticket na entrada.
    Private Sub ProcessarPagamentoNaEntrada(ByVal dadosTicket As Tickets.stuTICKET)

        ' Runs only when the station requires payment at entry. The total is split evenly over the
        ' typed quantity. For example, a Total of 30 with quantity 3 records 10, passed both as
        ' the value and as the amount paid in cash at the current time. CInt on the quantity text
        ' throws on non-numeric input.
        Dim intQuantidade As Integer
        Dim resultado As Tickets.ResultadoGravacaoTicket

        'Verifica se a estação exige o pagamento na entrada do veículo.
        If _dadosEstacao.ExigirPagamentoEntrada = True Then

            intQuantidade = CInt(txtENT_Quantidade.Text)
            resultado = _ticket.SalvarPagamentoTicket(dadosTicket.ID, dadosTicket.EntradaEquipamentoID, _dadosEstacao.ID, (CDbl(_valoresCamposPagamento.Total) / intQuantidade), _valoresCamposPagamento.TabelaUtilizada, CInt(camposPagamentoNaEntrada.cboConvenio.SelectedValue), _valoresCamposPagamento.Justificativa, (CDbl(_valoresCamposPagamento.Total) / intQuantidade), Tickets.TipoPagamento.Dinheiro, "", Now, "")

            ' Only a successful save marks the receipt as paid at entry. Any other result leaves
            ' the flag unchanged and shows nothing.
            If resultado = Tickets.ResultadoGravacaoTicket.OK Then

                'Preenche o campo do pagamento na entrada p/ ser impresso no recibo.
                _dadosRecibos.PagamentoNaEntrada = True

            End If

        End If

        'Ao termina de salvar o ticket, Limpar a combo de convenio.
        Me.camposPagamentoNaEntrada.cboConvenio.SelectedIndex = 0

    End Sub
    'Verifica quais as regras que o ticket deve seguir para ser criado.
    Private Function GerarTicket() As Boolean

        ' Returns True only when the ticket is inserted successfully, after printing and payment
        ' processing. Every refusal or failure returns False after showing a message or the
        ' capacity panel.
        Dim dadosTicket As New Tickets.stuTICKET

        dadosTicket.EntradaDataHora = Now
        dadosTicket.EntradaUsuarioID = _sessao.DadosUsuario.ID
        dadosTicket.EntradaEstacaoID = _dadosEstacao.ID
        dadosTicket.EntradaConfirmado = True

        'Inicializar o Ticket como EM ABERTO.
        'Caso esteja configurado para gerar o pagamento na entrada, iremos atualizar o estado para PAGO.
        dadosTicket.Estado = Tickets.TipoEstadoTicket.Aberto

        ' Both combos must hold a value convertible to Integer, or CInt throws.
        dadosTicket.TipoVeiculoID = CInt(cboENT_TIPO_VEICULO.SelectedValue)
        dadosTicket.ConvenioID = CInt(camposPagamentoNaEntrada.cboConvenio.SelectedValue)

        If _dadosEstacao.ExigirPagamentoEntrada Then

            Dim convenios As New Convenios(_sessao)
            Dim msg1 As New Text.StringBuilder
            Dim c As Consultas

            ' The justification is checked only for stations requiring payment at entry. An empty
            ' justification is refused when the chosen convênio demands one. In all other cases
            ' the justification text goes through the anti-SQL-injection check instead.
            If convenios.DeveExigirJustificativa(dadosTicket.ConvenioID) AndAlso String.IsNullOrEmpty(_valoresCamposPagamento.Justificativa) Then
                msg1.Append(_sessao.TraduzPalavra("Preencha o campo", False, False))
                msg1.Append(" ")
                msg1.Append(_sessao.TraduzPalavra("Justificativa", True, False))
                msg1.Append(" ")
                msg1.Append(_sessao.TraduzPalavra("corretamente", False, False))
                MsgBox(msg1.ToString, MsgBoxStyle.Exclamation)
                Me.camposPagamentoNaEntrada.txtJustificativa.Focus()
                Return False
            Else
                c = New Consultas(_sessao)
                ' A True result from TestaAntiSQLInjection rejects the text and returns focus to
                ' the justification box.
                If c.TestaAntiSQLInjection(_valoresCamposPagamento.Justificativa) Then
                    msg1.Append(_sessao.TraduzPalavra("O campo", False, False))
                    msg1.Append(" ")
                    msg1.Append(_sessao.TraduzPalavra("Justificativa", True, False))
                    msg1.Append(" ")
                    msg1.Append(_sessao.TraduzPalavra("contém caracteres inválidos", False, False))
                    MsgBox(msg1.ToString, MsgBoxStyle.Exclamation)
                    Me.camposPagamentoNaEntrada.txtJustificativa.Focus()
                    Return False
                End If
            End If
        End If

        'Verifica se existe um ID do veículo para ser preenchido no Ticket.
        'Visto que ainda há a possibilidade da inclusão do veículo ser permitida.
        If Not String.IsNullOrEmpty(txtENT_Placa.Text) Then CarregarVeiculoId(dadosTicket)

        ' The vehicle lookup above must run first so that VeiculoID is part of the inserted
        ' record.
        Dim resultado As Tickets.ResultadoGravacaoTicket = _ticket.IncluirTicket(dadosTicket)

        ' When capacity is reached, the capacity panel replaces the entry list. The back button's
        ' Tag holds pnlENTRADA, the panel to return to.
        If resultado = Tickets.ResultadoGravacaoTicket.AmbienteAtingiuLotacaoMaxima Then

            'Ao entrar um ticket recarregar sempre as informações do ambiente.
            'Esta rotina não deve sobrecarregar o sistema, visto que os dados são carregados via cache
            'já acessados anteriormente ao validar a lotação do amibente.
            CarregarDadosTelaAmbienteLotacaoMaxima()

            btnLOTACAO_MAXIMA_VOLTAR.Tag = pnlENTRADA
            pnlENTRADAS_LISTA.Visibility = Windows.Visibility.Hidden
            pnlLOTACAO_MAXIMA.Visibility = Windows.Visibility.Visible
            Return False

        ElseIf resultado = Tickets.ResultadoGravacaoTicket.OK Then

            ' IncluirTicket does not return the new ID, so it is read as the latest ticket ID of
            ' this station right after the insert.
            dadosTicket.ID = _ticket.RetornarUltimoId(_dadosEstacao.ID)

            ' The identifier is derived from the ID, so it can only be built and saved once the ID
            ' is known.
            dadosTicket.NIdentificador = _ticket.CriaNIdentificador(dadosTicket.ID)
            _ticket.AtualizaNIdentificador(dadosTicket.ID, dadosTicket.NIdentificador)

            'Usado nos recibos.
            _dadosRecibos.DadosTickets.NIdentificador = dadosTicket.NIdentificador

            ' Printing comes before payment. The entry payment is saved against the ID that was
            ' just read.
            Me.ImprimirTicket(dadosTicket)

            Me.ProcessarPagamentoNaEntrada(dadosTicket)

            Return True

        Else

            ' Any result other than OK or full capacity ends with the not-found message.
            If ESPECIAL_MODO_BILHETERIA = True Then
                MsgBox(_sessao.TraduzPalavra("Ingresso não encontrado", False, False), MsgBoxStyle.Exclamation)
            Else
                MsgBox(_sessao.TraduzPalavra("Ticket não encontrado", False, False), MsgBoxStyle.Exclamation)
            End If
            Return False

        End If

    End Function

    ''' <summary>
    ''' Fills the receipt's ticket data and prints it. With payment at entry, the station's latest
    ''' ticket is reloaded. Otherwise the ID comes from the Tag of txtNumero. If that Tag is
    ''' Nothing, ToString throws, and the Catch shows and logs the error.
    ''' </summary>
    Private Sub ImprimirReciboPagamento()

        Try

            Dim recibo As New Recibos(_sessao)

            If _dadosEstacao.ExigirPagamentoEntrada = True Then
                'Atualizar os dados do ticket que estão sendo pago, para que sejam refletidos no recibo, assim como foram gravados no banco.
                AtualizarDadosUltimoTicket()
            Else
                Dim ticketId As Integer
                Integer.TryParse(txtNumero.Tag.ToString, ticketId)
                ' The ticket is loaded straight into _dadosRecibos.DadosTickets, and the
                ' found/not-found result is ignored.
                _ticket.LocalizarTicket(ticketId, _dadosRecibos.DadosTickets)
            End If

            recibo.ImprimirReciboEstacionamento(_dadosRecibos)
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical)
            GravaErro(ex)
        End Try

    End Sub

    ''' <summary>
    ''' Reloads the station's latest ticket into the receipt data, so the receipt shows what was
    ''' saved in the database.
    ''' </summary>
    Private Sub AtualizarDadosUltimoTicket()
        Dim ticketId As Integer
        ticketId = _ticket.RetornarUltimoId(_dadosEstacao.ID)
        _ticket.LocalizarTicket(ticketId, _dadosRecibos.DadosTickets)
    End Sub

    'Expirou o tempo permitido de verificação e saída após o pagamento.
    Private Sub RevalidarTicket(ByVal dadosTicket As Tickets.stuTICKET)

        'Calcula o valor da multa.
        Dim tabelaPreco As New TabelaPrecos(_sessao)
        Dim dadosTarifa As TabelaPrecos.stuCALCULO_TARIFA
        Dim dados As New TabelaPrecos.stuDadosCalculoTarifa
        Dim tipoMulta As String
        ' Focus falls back to the number box when revalidation is switched off.
        Dim controleComFoco As Control = txtNumero
        Dim dadosEmpresa As New Empresas.stuEMPRESA

        ' The stay field is cleared on every call, even with the setting off.
        txtEstadia.Text = String.Empty

        'Esta funcionalidade somente será executada se a configuração estiver ativa.
        If _sessao.LerConfig(CONFIG_Revalidar_Ticket_Vencido).Equals("True") Then

            ' The convênio is reset and locked, so no agreement applies to the fine.
            Me.camposPagamento.cboConvenio.SelectedIndex = 0
            Me.camposPagamento.cboConvenio.IsEnabled = False

            'Validar se a configuração do valor da multa está definida.
            tipoMulta = Me.camposPagamento.txtTarifa.Text.Trim()
            ' A tariff already typed in the payment fields takes precedence. The configured fine
            ' is used only when that box is blank.
            If String.IsNullOrEmpty(tipoMulta) Then
                tipoMulta = _sessao.LerConfig(CONFIG_Multa_Ticket_Vencido)
            End If

            ' The argument is True exactly when CONFIG_Permitir_Alterar_Valor_Multa reads "False".
            Me.camposPagamento.HabilitarDesabilitarCampos(_sessao.LerConfig(CONFIG_Permitir_Alterar_Valor_Multa).Equals("False"))

            dados.TipoVeiculoId = dadosTicket.TipoVeiculoID
            dados.EntradaDataHora = dadosTicket.EntradaDataHora
            dados.SaidaDataHora = Now
            dados.CobrancaDataHora = Now
            'Não tem campos para multa na entrada.
            dados.PagouEntrada = False
            dados.ConvenioId = 0

            ' The calculated tariff is kept for the receipt, but its name, description and amount
            ' are overwritten below with the fine's values.
            dadosTarifa = tabelaPreco.CalcularTarifaTicket(dados)

            _valoresCamposPagamento = New PaymentFieldsControl.ValoresPagamento
            _valoresCamposPagamento.TabelaUtilizada = _sessao.TraduzPalavra("Multa Revalidação de Ticket", False, False)

            _valoresCamposPagamento.Tarifa = AcertaSeparador(tipoMulta)

            Dim imp As New Impostos(_sessao)

            ' The total is the fine plus its tax. For example, a fine of 10 with CalcularImpostos
            ' returning 0,50 gives a Total of 10,50. CDbl throws if the fine text is not numeric.
            _valoresCamposPagamento.Imposto = AcertaSeparador(imp.CalcularImpostos(CDbl(tipoMulta)))
            _valoresCamposPagamento.Total = AcertaSeparador(CDbl(tipoMulta) + CDbl(_valoresCamposPagamento.Imposto))

            Me.camposPagamento.InformarValores(_valoresCamposPagamento)

            'Habilitar o campo que está sendo focado.
            If _sessao.LerConfig(CONFIG_Permitir_Alterar_Valor_Multa).Equals("True") Then
                ' When the fine may be edited, focus goes to the tariff box. Otherwise it goes
                ' straight to the pay button.
                controleComFoco = Me.camposPagamento.txtTarifa
            Else
                controleComFoco = btnEFETUAR_PAGAMENTO
            End If

            btnEFETUAR_PAGAMENTO.IsEnabled = True

            'Informar os dados do Ticket/Tabela que foram utilizados na validação.
            'Será utilizado no Recibo.

            dadosEmpresa = New Empresas.stuEMPRESA
            Dim empresa As New Empresas(_sessao, False, False)
            empresa.LocalizarEmpresa(1, dadosEmpresa) 'Utiliza se as informações da empresa com ID = 1.

            dadosTarifa.FaixaPrecoNome = String.Empty
            dadosTarifa.TabelaPrecoDescricao = _sessao.TraduzPalavra("Multa Revalidação de Ticket", False, False)
            ' ValorPagar holds the fine without tax, taken from the adjusted Tarifa text.
            dadosTarifa.ValorPagar = CDbl(_valoresCamposPagamento.Tarifa)

            ' Every receipt field is set here so that a later print reflects the fine and not the
            ' ticket's original charge.
            _dadosRecibos.DadosEmpresas = dadosEmpresa
            _dadosRecibos.DadosTarifas = dadosTarifa
            _dadosRecibos.DadosTickets = dadosTicket
            _dadosRecibos.Imposto = _valoresCamposPagamento.Imposto
            _dadosRecibos.TotalPago = _valoresCamposPagamento.Total
            _dadosRecibos.EstacaoNome = _dadosEstacao.Nome

        End If

        ' The expired flag is set even when revalidation is disabled.
        _ticketVencido = True

        controleComFoco.Focus()

    End Sub

#Region "Verificar se o Ambiente(Tipo de Ticket) está com lotação máxima"
    ''' <summary>
    ''' An AmbienteID of zero or less means the station has no environment, so False is returned
    ''' without any capacity query.
    ''' </summary>
    Private Function AmbienteAtingiuLotacaomaxima() As Boolean

        If _dadosEstacao.AmbienteID <= 0 Then Return False 'Não há ambiente para esta estação.

        Return _ambientes.AtingiuLotacaoMaxima(_dadosEstacao.AmbienteID)

    End Function

    Private Sub CarregarDadosTelaAmbienteLotacaoMaxima()

        Dim dadosAmbiente As New Ambientes.stuAMBIENTE

        ' The fields are filled only when the environment is found. Otherwise they keep their
        ' previous text.
        If _ambientes.LocalizarAmbiente(_dadosEstacao.AmbienteID, dadosAmbiente) Then
            Me.txtAMBIENTE.Text = dadosAmbiente.Descricao
            Me.txtLOTACAO_MAXIMA.Text = CStr(dadosAmbiente.LotacaoMaxima)
        End If

    End Sub

#End Region

#End Region

#Region "Eventos do Formulário"

    ''' <summary>
    ''' F2 to F6 open the entry, payment, exit, cash and other-options sections, each only when its
    ''' button is enabled. With Shift held, F2 to F5 also start the section's new action after
    ''' opening it. For example, Shift+F3 opens payments and then starts a new payment. Modifiers
    ''' must equal Shift exactly, so Ctrl+Shift does not trigger the new action.
    ''' </summary>
    Private Sub frmPRINCIPAL_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Input.KeyEventArgs) Handles Me.KeyDown

        If e.Key = Input.Key.F2 AndAlso btnENTRADAS.IsEnabled Then
            btnENTRADAS_Click(Nothing, Nothing)

            If Input.Keyboard.Modifiers = Input.ModifierKeys.Shift AndAlso btnNOVA_ENTRADA.IsEnabled Then
                btnNOVA_ENTRADA_Click(Nothing, Nothing)
            End If

        ElseIf e.Key = Input.Key.F3 AndAlso btnPAGAMENTOS.IsEnabled Then
            btnPAGAMENTOS_Click(Nothing, Nothing)

            If Input.Keyboard.Modifiers = Input.ModifierKeys.Shift AndAlso btnNOVO_PAGAMENTO.IsEnabled Then
                btnNOVO_PAGAMENTO_Click(Nothing, Nothing)
            End If

        ElseIf e.Key = Input.Key.F4 AndAlso btnSAIDAS.IsEnabled Then
            btnSAIDAS_Click(Nothing, Nothing)

            If Input.Keyboard.Modifiers = Input.ModifierKeys.Shift AndAlso btnREGISTRAR_SAIDA.IsEnabled Then
                btnREGISTRAR_SAIDA_Click(Nothing, Nothing)
            End If

        ElseIf e.Key = Input.Key.F5 AndAlso btnCAIXA.IsEnabled Then
            btnCAIXA_Click(Nothing, Nothing)

            If Input.Keyboard.Modifiers = Input.ModifierKeys.Shift AndAlso btnCAIXA_REGISTRAR.IsEnabled Then
                btnCAIXA_REGISTRAR_Click(Nothing, Nothing)
            End If

        ElseIf e.Key = Input.Key.F6 AndAlso btnOUTRAS_OPCOES.IsEnabled Then

            btnOUTRAS_OPCOES_Click(Nothing, Nothing)

        End If

    End Sub

    ''' <summary>
    ''' _abrindoTela stays True from here until the first ContentRendered. The message tick is
    ''' called directly so the counter is filled without waiting for the timer.
    ''' </summary>
    Private Sub frmPRINCIPAL_Loaded(ByVal sender As Object, ByVal e As System.Windows.RoutedEventArgs) Handles Me.Loaded

        frmSPLASH.FechaSplashWindow()

        _abrindoTela = True
        AjustarTela()
        _timerMensagensUsuarios_Tick(Nothing, Nothing)

    End Sub

    ''' <summary>
    ''' The timer is stopped while the pending count is queried, so ticks cannot overlap. It
    ''' restarts after the Try block, even when an error was logged.
    ''' </summary>
    Private Sub _timerMensagensUsuarios_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles _timerMensagensUsuarios.Tick

        _timerMensagensUsuarios.Stop()

        Try
            ' The label content is expected to be a TextBlock on entry. The translated caption is
            ' briefly put into Content as a string so it can be read into the TextBlock text, and
            ' then the TextBlock is put back. For example, 3 pending messages show "Mensagens
            ' Recebidas (3)" in bold.
            Dim tb As TextBlock = CType(lblMENSAGENS.Content, TextBlock)

            Dim qtdMensagensPendentes As Integer = _usuariosMensagens.QuantidadeMensagensPendentes(_sessao.DadosUsuario.ID)
            If qtdMensagensPendentes > 0 Then
                If qtdMensagensPendentes = 1 Then
                    lblMENSAGENS.Content = _sessao.TraduzPalavra("Mensagem Recebida", False, False)
                Else
                    lblMENSAGENS.Content = _sessao.TraduzPalavra("Mensagens Recebidas", False, False)
                End If
                imgMENSAGEM_AVISO.Visibility = Windows.Visibility.Visible
                tb.Text = lblMENSAGENS.Content.ToString & " (" & qtdMensagensPendentes & ")"
                tb.FontWeight = FontWeights.Bold
            Else
                imgMENSAGEM_AVISO.Visibility = Windows.Visibility.Collapsed
                tb.Text = _sessao.TraduzPalavra("Mensagens", False, False)
                tb.FontWeight = FontWeights.Normal
            End If
            lblMENSAGENS.Content = tb

        Catch ex As Exception
            GravaErro(ex)
        End Try

        _timerMensagensUsuarios.Start()

    End Sub

    ''' <summary>
    ''' The cash-opening check runs here, and _abrindoTela is cleared right after, so the opening
    ''' phase ends after the first render.
    ''' </summary>
    Private Sub frmPRINCIPAL_ContentRendered(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.ContentRendered

        '#TKT 11440
        'Foi realizada essa alteração pois em determinadas situações ao fechar o programa com uma tela aberta
        'sobre a principal ou mesmo tirando o foco da aplicação, a tela de abertura de caixa era exibida novamente
        'pois ao abrir uma tela, o evento ContentRendered é acionado.
        Me.VerificarSeDeveAbrirCaixa()

        _abrindoTela = False

    End Sub

    ''' <summary>
    ''' Setting e.Cancel keeps the window open whenever the check returns True.
    ''' </summary>
    Private Sub frmPRINCIPAL_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        'Se estiver fechando com o caixa aberto, mas esta estação não deve exibir a tela de abertura de caixa então não está fechando o sistema ainda.
        If VerificarSeEstaFechandoComCaixaAberto() Then e.Cancel = True
    End Sub


#End Region

#Region "Botões"

    ''' <summary>
    ''' The locate button uses ReceberDadosTicket, the payment lookup, not the exit lookup defined
    ''' above.
    ''' </summary>
    Private Sub btnLOCALIZAR_Click(ByVal sender As Object, ByVal e As System.Windows.RoutedEventArgs) Handles btnLOCALIZAR.Click
        ReceberDadosTicket()
    End Sub
 
#End Region

#Region "Pagamentos"

    ''' <summary>
    ''' Enter in the number box runs the same lookup as the locate button.
    ''' </summary>
    Private Sub txtNumero_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Input.KeyEventArgs) Handles txtNumero.KeyDown
        If e.Key = Windows.Input.Key.Enter Then ReceberDadosTicket()
    End Sub

#End Region

End Class
