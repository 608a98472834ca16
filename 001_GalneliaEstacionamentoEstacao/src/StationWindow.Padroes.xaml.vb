' Drives the station window's standard flow for finding and pricing a ticket, and the
' recent-activity lists for entries, payments, exits and the cash register. ReceberDadosTicket
' clears the screen, finds the ticket by code or number and fills its entry, state and
' exit-deadline fields. For an open ticket it hands off to CalcularValorTicket, which prices the
' stay, adds tax, fills a payment control and stores the receipt data in _dadosRecibos. The
' methods share _sessao, _ticket, _dadosEstacao and _valoresCamposPagamento, which is rebuilt on
' each lookup and each pricing. AjustarPanels hides every panel, shows the one for the pressed
' button and refreshes its grid from queries limited to the current user, this station and the
' last 24 hours.
Imports System.Data.Common
Imports Galnelia.Comum
Imports System.ServiceModel
Imports System.Text
Imports Galnelia.Estacionamento.Dispositivos
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Threading
Imports Galnelia.Comum.Enumeradores
Imports System.Data.SqlClient
Imports Stimulsoft.Report
Imports Stimulsoft.Report.Export

Partial Public Class StationWindow
    Inherits Window

#Region "Padrões"

    ''' <summary>
    ''' Translates the whole window through the session first, then overwrites the title, labels and
    ''' tooltips that need composed text; the shortcut key in each tooltip is appended untranslated.
    ''' When ESPECIAL_MODO_BILHETERIA is on, the texts speak of ingressos instead of tickets.
    ''' </summary>
    Private Sub TraduzirTela()
        _sessao.TraduzTela(Me)

        Me.Title = _sessao.TraduzPalavra("Estação") & " - Galnelia " & _sessao.TraduzPalavra("Estacionamento.Net")
        lblTITULO.Text = _sessao.TraduzPalavra("Estacionamento.Net") & " - " & _sessao.TraduzPalavra("Estação")
        lblBARRA_SEPARADORA.Content = "|"
        tbkENTRADAS.Text = _sessao.TraduzPalavra("Entradas")

        If Galnelia.Comum.modPUBLICO.ESPECIAL_MODO_BILHETERIA Then
            btnENTRADAS.ToolTip = _sessao.TraduzPalavra("Emitir novos ingressos") & " - F2"
        Else
            btnENTRADAS.ToolTip = _sessao.TraduzPalavra("Emitir novos tickets de entrada") & " - F2"
        End If
        tbkPAGAMENTOS.Text = _sessao.TraduzPalavra("Pagamentos")

        If Galnelia.Comum.modPUBLICO.ESPECIAL_MODO_BILHETERIA Then
            btnPAGAMENTOS.ToolTip = _sessao.TraduzPalavra("Realizar pagamentos de ingressos") & " - F3"
        Else
            btnPAGAMENTOS.ToolTip = _sessao.TraduzPalavra("Realizar pagamentos de tickets") & " - F3"
        End If
        tbkSAIDAS.Text = _sessao.TraduzPalavra("Saídas")

        If Galnelia.Comum.modPUBLICO.ESPECIAL_MODO_BILHETERIA Then
            btnSAIDAS.ToolTip = _sessao.TraduzPalavra("Realizar saídas de ingresssos") & " - F4"
        Else
            btnSAIDAS.ToolTip = _sessao.TraduzPalavra("Realizar saídas de tickets") & " - F4"
        End If
        tbkCAIXA.Text = _sessao.TraduzPalavra("Caixa")
        btnCAIXA.ToolTip = _sessao.TraduzPalavra("Controle do Caixa") & " - F5"
        tbkOUTRAS_OPCOES.Text = _sessao.TraduzPalavra("Outras Opções")
        btnOUTRAS_OPCOES.ToolTip = _sessao.TraduzPalavra("Outras Opções") & " - F6"
        tbkSAIR.Text = _sessao.TraduzPalavra("Sair")
        btnSAIR.ToolTip = _sessao.TraduzPalavra("Sair do programa Estação") & " - Alt + F4"
        btnNOVA_ENTRADA.ToolTip = _sessao.TraduzPalavra("Registrar nova entrada") & " - Shift + F2"
        btnNOVO_PAGAMENTO.ToolTip = _sessao.TraduzPalavra("Realizar novo pagamento") & " - Shift + F3"
        btnREGISTRAR_SAIDA.ToolTip = _sessao.TraduzPalavra("Registrar uma saída") & " - Shift + F4"
        btnCAIXA_REGISTRAR.ToolTip = _sessao.TraduzPalavra("Registrar um lançamento de caixa") & " - Shift + F5"
        txtENT_Numero.Text = "(" & _sessao.TraduzPalavra("Gerado automaticamente") & ")"
        txtENT_Estado.Text = _sessao.TraduzPalavra("Aberto")
        txblLIBERACAO_MANUAL.Text = _sessao.TraduzPalavra("Liberar Catracas") & "/" & _sessao.TraduzPalavra("Cancelas")
        _sessao.TraduzGrid(dtgENTRADAS)
        _sessao.TraduzGrid(dtgPAGAMENTOS)
        _sessao.TraduzGrid(dtgSAIDAS)
        _sessao.TraduzGrid(dtgCAIXA)
    End Sub

    ''' <summary>
    ''' Fills cboTIPO_ORIGEM with cash-register origin types, each shown by its translated enum
    ''' description and bound by value through SelectedValuePath "Valor". MANUAL is offered only
    ''' when incluirAbertura is True; ENTRADA, PAGAMENTO and SAIDA are always listed, in that order.
    ''' </summary>
    Private Sub EncherComboTipoOrigem(incluirAbertura As Boolean)
        Dim lista As New List(Of DadosComboBox)

        With lista
            If incluirAbertura Then
                .Add(New DadosComboBox With {.Descricao = _sessao.TraduzPalavra(modPUBLICO.RetornaDescricaoValorEnum(Caixas.TiposDeOrigemCaixas.MANUAL)), .Valor = Caixas.TiposDeOrigemCaixas.MANUAL})
            End If
            .Add(New DadosComboBox With {.Descricao = _sessao.TraduzPalavra(modPUBLICO.RetornaDescricaoValorEnum(Caixas.TiposDeOrigemCaixas.ENTRADA)), .Valor = Caixas.TiposDeOrigemCaixas.ENTRADA})
            .Add(New DadosComboBox With {.Descricao = _sessao.TraduzPalavra(modPUBLICO.RetornaDescricaoValorEnum(Caixas.TiposDeOrigemCaixas.PAGAMENTO)), .Valor = Caixas.TiposDeOrigemCaixas.PAGAMENTO})
            .Add(New DadosComboBox With {.Descricao = _sessao.TraduzPalavra(modPUBLICO.RetornaDescricaoValorEnum(Caixas.TiposDeOrigemCaixas.SAIDA)), .Valor = Caixas.TiposDeOrigemCaixas.SAIDA})
        End With

        cboTIPO_ORIGEM.SelectedValuePath = "Valor"
        cboTIPO_ORIGEM.ItemsSource = lista

        ' Index 0 picks MANUAL when it was included and ENTRADA otherwise.
        cboTIPO_ORIGEM.SelectedIndex = 0
    End Sub

    ''' <summary>
    ''' Resets the payment and exit panels and the cash fields so nothing from a previous ticket
    ''' remains. With LimparNumero False the typed ticket numbers are kept, which ReceberDadosTicket
    ''' relies on when it clears the screen before searching.
    ''' </summary>
    Private Sub LimparTela(LimparNumero As Boolean)
        txtEntrada.Clear()
        txtEstadia.Clear()
        txtEstado.Clear()
        txtPagamento.Clear()
        txtToleranciaSair.Clear()

        ' An empty ValoresPagamento blanks every payment field, and the agreement combo and
        ' payment fields are re-enabled for the next ticket.
        camposPagamento.InformarValores(New PaymentFieldsControl.ValoresPagamento)
        camposPagamento.cboConvenio.IsEnabled = True
        camposPagamento.HabilitarDesabilitarCampos(True)
        ' The Tag of the number boxes holds the ID of the loaded ticket; Nothing marks that no
        ' ticket is loaded.
        txtNumero.Tag = Nothing

        If LimparNumero Then
            txtNumero.Clear()
        End If

        ' The pay and save-exit buttons stay disabled until a ticket is loaded and priced again.
        btnEFETUAR_PAGAMENTO.IsEnabled = False

        txtSAIDA_Entrada.Clear()
        txtSAIDA_Estado.Clear()
        txtSAIDA_Pagamento.Clear()
        txtSAIDA_Numero.Tag = Nothing

        If LimparNumero Then
            txtSAIDA_Numero.Clear()
        End If

        btnGRAVAR_SAIDA.IsEnabled = False
        txtCAIXA_DATA.Clear()
        txtCAIXA_Usuario.Clear()
        txtCAIXA_VALOR.Clear()
    End Sub

    ''' <summary>
    ''' Looks up the ticket typed in txtNumero, shows its data and decides by state what comes next.
    ''' Only an open ticket is priced, a paid ticket may be revalidated, and every other outcome
    ''' shows a message and returns focus to the number box.
    ''' </summary>
    Private Sub ReceberDadosTicket()
        Dim dadosTicket As New Tickets.stuTICKET
        Dim focarCampoNumero As Boolean = True
        Dim encontrouTicket As Boolean

        ' False keeps txtNumero's text, which is the search key used right below.
        LimparTela(False)

        Try
            ' Index 0 searches by the typed text as is; any other index searches by integer
            ' number, and text that does not parse leaves n at 0, which is then searched.
            If cboTIPO.SelectedIndex = 0 Then
                encontrouTicket = _ticket.LocalizarTicket(txtNumero.Text, dadosTicket)
            Else
                Dim n As Integer
                Integer.TryParse(txtNumero.Text, n)

                encontrouTicket = _ticket.LocalizarTicket(n, dadosTicket)
            End If

            ' Started empty so the stored table and total set below replace anything left from the
            ' previous ticket.
            _valoresCamposPagamento = New PaymentFieldsControl.ValoresPagamento

            If encontrouTicket Then
                ' Keeps the ticket ID in the Tag for the later steps of this window.
                txtNumero.Tag = dadosTicket.ID
                txtEntrada.Text = dadosTicket.EntradaDataHora.ToString("dd/MM/yyyy HH:mm:ss")
                txtEstado.Text = dadosTicket.Estado.ToString
                ' And is evaluated before Or, so the current time is shown when revalidation is
                ' configured as "True" and the ticket is paid, and also whenever PagtoDataHora is
                ' Nothing whatever the setting; otherwise the stored payment time is shown.
                If _sessao.LerConfig(modPUBLICO.CONFIG_Revalidar_Ticket_Vencido).Equals("True") And
                   (dadosTicket.Estado = Tickets.TipoEstadoTicket.Pago) Or (dadosTicket.PagtoDataHora = Nothing) Then
                    txtPagamento.Text = DateTime.Now.ToString("dd/MM/yyyy HH:mm:ss")
                Else
                    txtPagamento.Text = dadosTicket.PagtoDataHora.ToString("dd/MM/yyyy HH:mm:ss")
                End If

                ' The deadline is derived from the displayed text, so it matches the time the
                ' operator sees: a payment at 14:30 with a 15-minute tolerance gives "Deve sair
                ' até às 14:45".
                Dim dataPagamento As Date = CDate(txtPagamento.Text)
                Dim horarioMaximoSaida As Date = dataPagamento.AddMinutes(_tempoMaximoSaidaTicketsAposPagamento)
                Dim strHorarioMaximoSaida As String = horarioMaximoSaida.ToString("HH:mm")

                txtToleranciaSair.Text = _sessao.TraduzPalavra("Deve sair até às") & " " & strHorarioMaximoSaida

                ' These stored payment values are what a ticket that is not priced again keeps;
                ' for an open ticket CalcularValorTicket replaces _valoresCamposPagamento
                ' entirely.
                _valoresCamposPagamento.TabelaUtilizada = dadosTicket.PagtoTarifaUsada
                _valoresCamposPagamento.Total = modPUBLICO.AcertaSeparador(dadosTicket.PagtoValor)

                ' A cancelled ticket (its Cancelado flag) is selected as -1, whatever its state.
                Select Case If(dadosTicket.Cancelado, -1, dadosTicket.Estado)
                    Case Tickets.TipoEstadoTicket.Aberto
                        ' The agreement currently chosen in the payment control is applied before
                        ' pricing, so changing the combo and searching again reprices with the new
                        ' agreement.
                        dadosTicket.ConvenioID = CInt(camposPagamento.cboConvenio.SelectedValue)
                        CalcularValorTicket(dadosTicket, False)

                        ' CalcularValorTicket sets focus itself, to the pay button on success or
                        ' the number box on failure, so this method must not move it again.
                        focarCampoNumero = False

                    Case -1
                        If Galnelia.Comum.modPUBLICO.ESPECIAL_MODO_BILHETERIA Then
                            MsgBox(_sessao.TraduzPalavra("Ingresso cancelado"), MsgBoxStyle.Exclamation)
                        Else
                            MsgBox(_sessao.TraduzPalavra("Ticket cancelado"), MsgBoxStyle.Exclamation)
                        End If


                    Case Tickets.TipoEstadoTicket.Concluido
                        If Galnelia.Comum.modPUBLICO.ESPECIAL_MODO_BILHETERIA Then
                            MsgBox(_sessao.TraduzPalavra("Ingresso concluído"), MsgBoxStyle.Exclamation)
                        Else
                            MsgBox(_sessao.TraduzPalavra("Ticket concluído"), MsgBoxStyle.Exclamation)
                        End If


                    ' In event mode a paid ticket only gets a message. In ticket mode nothing is
                    ' shown unless revalidation is configured and the exit tolerance after payment
                    ' has run out; then the operator is warned of the fine and RevalidarTicket
                    ' takes over.
                    Case Tickets.TipoEstadoTicket.Pago
                        If Galnelia.Comum.modPUBLICO.ESPECIAL_MODO_BILHETERIA Then
                            MsgBox(_sessao.TraduzPalavra("Ingresso já pago"), MsgBoxStyle.Exclamation)
                        Else
                            'TICKET JÁ PAGO, VERIFICAMOS SE PODE OU NÃO SER REVALIDADO
                            Dim vencido As Boolean = _ticket.ExpirouToleranciaParaSaidaAposPagamento(dadosTicket, _tempoMaximoSaidaTicketsAposPagamento)

                            ' The config text must equal "True" exactly; any other value skips
                            ' revalidation even for an expired ticket.
                            If _sessao.LerConfig(modPUBLICO.CONFIG_Revalidar_Ticket_Vencido).Equals("True") And vencido Then
                                MsgBox(_sessao.TraduzPalavra("Ticket já pago") & vbCrLf & vbCrLf &
                                        _sessao.TraduzPalavra("Para revalidar este ticket será aplicada multa conforme configuração do sistema"), MsgBoxStyle.Exclamation)
                                RevalidarTicket(dadosTicket)
                                focarCampoNumero = False
                            End If
                        End If
                End Select
            Else
                If Galnelia.Comum.modPUBLICO.ESPECIAL_MODO_BILHETERIA Then
                    MsgBox(_sessao.TraduzPalavra("Ingresso não encontrado"), MsgBoxStyle.Exclamation)
                Else
                    MsgBox(_sessao.TraduzPalavra("Ticket não encontrado"), MsgBoxStyle.Exclamation)
                End If
            End If

        Catch ex As Exception
            ' Any exception during lookup or pricing is shown with its message and recorded
            ' through GravaErro, leaving whatever fields were filled before the failure.
            If Galnelia.Comum.modPUBLICO.ESPECIAL_MODO_BILHETERIA Then
                MsgBox(_sessao.TraduzPalavra("Houve um erro ao localizar o ingresso") & vbCrLf & vbCrLf & ex.Message, MsgBoxStyle.Critical)
            Else
                MsgBox(_sessao.TraduzPalavra("Houve um erro ao localizar o ticket") & vbCrLf & vbCrLf & ex.Message, MsgBoxStyle.Critical)
            End If
            GravaErro(ex)
        End Try

        ' Focus returns to the number box for every outcome except an open or revalidated ticket,
        ' so the operator can type the next number.
        If focarCampoNumero Then
            txtNumero.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Prices the stay from entry time up to now and fills the entry-payment control when
    ''' pagouNaEntrada is True, the regular payment control otherwise. On success it enables and
    ''' focuses the pay button and fills _dadosRecibos; when no price table exists or the
    ''' calculation fails, only a message is shown.
    ''' </summary>
    Private Sub CalcularValorTicket(dadosTicket As Tickets.stuTICKET, pagouNaEntrada As Boolean)
        Dim objTabela As New TabelaPrecos(_sessao)
        Dim objCampoFoco As Control = Me.txtNumero
        ' The operator's justification is saved because _valoresCamposPagamento is recreated below
        ' and would otherwise lose it.
        Dim ObsJustificativaAnterior As String = _valoresCamposPagamento.Justificativa
        ' Exit and charge times are both the current moment, so the price covers the stay up to
        ' this call.
        Dim dadosTarifas As New TabelaPrecos.stuDadosCalculoTarifa With {.TipoVeiculoId = dadosTicket.TipoVeiculoID,
                                                                         .EntradaDataHora = dadosTicket.EntradaDataHora,
                                                                         .SaidaDataHora = DateTime.Now,
                                                                         .CobrancaDataHora = DateTime.Now,
                                                                         .PagouEntrada = pagouNaEntrada,
                                                                         .ConvenioId = dadosTicket.ConvenioID
                                                                        }
        Dim tarifaCalculada = objTabela.CalcularTarifaTicket(dadosTarifas)

        _valoresCamposPagamento = New PaymentFieldsControl.ValoresPagamento
        ' The entry-payment control is cleared on every call, including when the regular payment
        ' control is the one being filled.
        camposPagamentoNaEntrada.InformarValores(_valoresCamposPagamento)

        ' NaoTemTabelaTarifa is checked before HouveErro, so a missing price table gets its own
        ' warning even if the error flag is also set.
        If tarifaCalculada.NaoTemTabelaTarifa Then
            MsgBox(_sessao.TraduzPalavra("Não foi possível calcular a tarifa para este tipo de veículo"), MsgBoxStyle.Exclamation)
        ElseIf tarifaCalculada.HouveErro Then
            MsgBox(_sessao.TraduzPalavra("Houve um erro ao calcular a tarifa para esta situação"), MsgBoxStyle.Critical)
        Else
            txtEstadia.Text = tarifaCalculada.TempoEstadiaExtenso

            _valoresCamposPagamento.TabelaUtilizada = tarifaCalculada.TabelaPrecoDescricao & " - " & tarifaCalculada.FaixaPrecoNome
            _valoresCamposPagamento.Tarifa = AcertaSeparador(tarifaCalculada.ValorPagar)

            Dim objImpostos As New Impostos(_sessao)
            ' Tax is computed on the discounted value and the total is that value plus tax: 10.00
            ' with 0.50 tax gives 10.50. The tax text from AcertaSeparador is read back with CDbl,
            ' so it must parse in the current culture.
            _valoresCamposPagamento.Imposto = AcertaSeparador(objImpostos.CalcularImpostos(tarifaCalculada.ValorPagarComDesconto))
            _valoresCamposPagamento.Total = AcertaSeparador(tarifaCalculada.ValorPagarComDesconto + CDbl(_valoresCamposPagamento.Imposto))

            ' A discount whose text contains the translated word for minutes is a time discount
            ' and is kept as text; otherwise it is a money amount formatted through
            ' AcertaSeparador.
            If tarifaCalculada.DescontoValor.Contains(_sessao.TraduzPalavra("minutos")) Then
                _valoresCamposPagamento.Desconto = tarifaCalculada.DescontoValor
            Else
                _valoresCamposPagamento.Desconto = AcertaSeparador(tarifaCalculada.DescontoValor)
            End If

            _valoresCamposPagamento.Justificativa = ObsJustificativaAnterior

            If pagouNaEntrada Then
                ' In event mode the entry total is per unit and is multiplied by the quantity
                ' typed on the entry panel: 10.50 for 3 gives 31.50. A quantity that is not an
                ' integer makes CInt throw.
                If modPUBLICO.ESPECIAL_MODO_BILHETERIA Then
                    _valoresCamposPagamento.Total = AcertaSeparador(CDbl(_valoresCamposPagamento.Total) * CInt(txtENT_Quantidade.Text))
                End If

                camposPagamentoNaEntrada.InformarValores(_valoresCamposPagamento)
            Else
                camposPagamento.InformarValores(_valoresCamposPagamento)
            End If

            ' Focus moves to the pay button only on success; on failure the initial txtNumero
            ' target is kept.
            objCampoFoco = btnEFETUAR_PAGAMENTO
            btnEFETUAR_PAGAMENTO.IsEnabled = True

            Dim dadosEmpresa As New Empresas.stuEMPRESA
            Dim objEmpresa As New Empresas(_sessao)

            ' The company with ID 1 is the one loaded for the receipt.
            objEmpresa.LocalizarEmpresa(1, dadosEmpresa)
            ' The receipt data takes the company, tariff, ticket, tax, total, station name and
            ' agreement name and value exactly as priced here, so it matches what is on screen.
            _dadosRecibos.DadosEmpresas = dadosEmpresa
            _dadosRecibos.DadosTarifas = tarifaCalculada
            _dadosRecibos.DadosTickets = dadosTicket
            _dadosRecibos.Imposto = _valoresCamposPagamento.Imposto
            _dadosRecibos.TotalPago = _valoresCamposPagamento.Total
            _dadosRecibos.EstacaoNome = _dadosEstacao.Nome
            _dadosRecibos.ConvenioNome = New Convenios(_sessao).RetornarDescricao(dadosTarifas.ConvenioId)
            _dadosRecibos.ConvenioValor = tarifaCalculada.DescontoValor
        End If

        objCampoFoco.Focus()
    End Sub

#End Region

#Region "Ultimos"

    ''' <summary>
    ''' Shows the panel for the pressed button after hiding all panels, including the detail, cash
    ''' entry, maximum-occupancy and other-options panels. Only the four list button names are
    ''' matched; any other name leaves every panel hidden.
    ''' </summary>
    Private Sub AjustarPanels(nome_botao As String)
        pnlPAGAMENTOS_LISTA.Visibility = Visibility.Hidden
        pnlPAGAMENTO.Visibility = Visibility.Hidden

        pnlENTRADAS_LISTA.Visibility = Visibility.Hidden
        pnlENTRADA.Visibility = Visibility.Hidden


        pnlSAIDA_LISTA.Visibility = Visibility.Hidden
        pnlSAIDA.Visibility = Visibility.Hidden

        pnlCAIXA.Visibility = Visibility.Hidden
        pnlCAIXA_LANCAMENTO.Visibility = Visibility.Hidden

        pnlLOTACAO_MAXIMA.Visibility = Visibility.Hidden
        pnlOUTRAS_OPCOES.Visibility = Visibility.Hidden

        ' Each case reloads its grid from the database before showing the list, so every press
        ' reflects current data.
        Select Case nome_botao
            Case "btnENTRADAS"
                ListarUltimasEntradas()
                pnlENTRADAS_LISTA.Visibility = Visibility.Visible

                ' The entry-payment control appears only when the station demands payment at
                ' entry; the buttons row is 160 high when the agreement combo is hidden, 250 when
                ' shown, and shrinks to 10 without payment at entry.
                If _dadosEstacao.ExigirPagamentoEntrada Then
                    camposPagamentoNaEntrada.Visibility = Visibility.Visible

                    If camposPagamentoNaEntrada.cboConvenio.Visibility = Visibility.Hidden Then
                        PosicaoBotoesHeight.Height = New GridLength(160)
                    Else
                        PosicaoBotoesHeight.Height = New GridLength(250)
                    End If
                Else
                    camposPagamentoNaEntrada.Visibility = Visibility.Hidden
                    PosicaoBotoesHeight.Height = New GridLength(10)
                End If

            Case "btnPAGAMENTOS"
                ListarUltimosPagamentos()
                pnlPAGAMENTOS_LISTA.Visibility = Visibility.Visible

                ' The payments buttons row is set to 270 only when the agreement combo is hidden;
                ' otherwise its current height is kept.
                If camposPagamento.cboConvenio.Visibility = Visibility.Hidden Then
                    PosicaoBotoes.Height = New GridLength(270)
                End If

            Case "btnSAIDAS"
                ListarUltimasSaidas()
                pnlSAIDA_LISTA.Visibility = Visibility.Visible

            Case "btnCAIXA"
                ListarUltimosLancamentosCaixa()
                pnlCAIXA.Visibility = Visibility.Visible
        End Select
    End Sub

    ''' <summary>
    ''' Lists tickets entered by the logged user at this station in the last 24 hours, newest first,
    ''' into the entries grid.
    ''' </summary>
    Private Sub ListarUltimasEntradas()
        Dim objConsultasGrid As New Galnelia.Comum.Consultas(_sessao)
        Dim sql As New StringBuilder
        Dim dt As DataTable

        ' Left joins keep tickets without a vehicle type or vehicle, with those columns empty.
        sql.Append("select t.id, t.n_identificador, t.estado, t.entrada_data_hora, tv.descricao tipo_veiculo, v.placa ")
        sql.Append(" from tickets t ")
        sql.Append(" left join tipos_veiculos tv on t.tipo_veiculo_id = tv.id ")
        sql.Append(" left join veiculos v on t.veiculo_id = v.id ")
        sql.Append(" where t.entrada_usuario_id =  @usuario ")
        sql.Append(" and t.entrada_estacao_id = @estacao_id ")
        sql.Append(" and t.entrada_data_hora >= @data ")
        sql.Append(" order by t.entrada_data_hora desc")

        objConsultasGrid.PreparaSelectComando(sql.ToString, 0)
        objConsultasGrid.Insere_Parametro("@usuario", _sessao.DadosUsuario.ID, Galnelia.DBA.TiposCampos.Numero)
        objConsultasGrid.Insere_Parametro("@estacao_id", _dadosEstacao.ID, Galnelia.DBA.TiposCampos.Numero)
        ' The cutoff is now minus one day: a call at 09:00 shows entries from 09:00 of the
        ' previous day onward.
        objConsultasGrid.Insere_Parametro("@data", Date.Now.Subtract(New TimeSpan(1, 0, 0, 0)), Galnelia.DBA.TiposCampos.Data)

        dt = objConsultasGrid.RetornaSelectComando
        ' Adds the readable state column the grid shows beside the numeric state.
        IncluirColunaEstado(dt)

        dtgENTRADAS.DataContext = dt
    End Sub

    ''' <summary>
    ''' Lists tickets paid by the logged user at this station in the last 24 hours, newest first,
    ''' with the agreement name, then enables the new-payment button by the state of the station's
    ''' cash register.
    ''' </summary>
    Private Sub ListarUltimosPagamentos()
        Dim objConsultasGrid As New Galnelia.Comum.Consultas(_sessao)
        Dim sql As New StringBuilder
        Dim dt As DataTable
        Dim dadosCaixa As New Caixas(_sessao)

        ' The agreement comes from a left join, so tickets paid without an agreement still appear
        ' with that column empty.
        sql.Append("select t.id, t.n_identificador, t.estado, t.entrada_data_hora, t.pagto_data_hora, t.pagto_valor, t.pagto_tarifa_usada, c.descricao as convenio ")
        sql.Append(" from tickets t ")
        sql.Append(" left join convenios c on c.id = t.convenio_id ")
        sql.Append(" where t.pagto_usuario_id = @usuario ")
        sql.Append(" and t.pagto_estacao_id = @estacao_id ")
        sql.Append(" and t.pagto_data_hora >= @data ")
        sql.Append(" order by t.pagto_data_hora desc")

        objConsultasGrid.PreparaSelectComando(sql.ToString, 0)
        objConsultasGrid.Insere_Parametro("@usuario", _sessao.DadosUsuario.ID, Galnelia.DBA.TiposCampos.Numero)
        objConsultasGrid.Insere_Parametro("@estacao_id", _dadosEstacao.ID, Galnelia.DBA.TiposCampos.Numero)
        objConsultasGrid.Insere_Parametro("@data", Date.Now.Subtract(New TimeSpan(1, 0, 0, 0)), Galnelia.DBA.TiposCampos.Data)

        dt = objConsultasGrid.RetornaSelectComando
        IncluirColunaEstado(dt)

        dtgPAGAMENTOS.DataContext = dt

        ' A new payment is allowed only while this station's cash register is open.
        If dadosCaixa.CaixaEstaFechado(_dadosEstacao.ID) Then
            btnNOVO_PAGAMENTO.IsEnabled = False
        Else
            btnNOVO_PAGAMENTO.IsEnabled = True
        End If
    End Sub

    ''' <summary>
    ''' Lists tickets given an exit by the logged user at this station in the last 24 hours, newest
    ''' first; only ticket columns are shown, so no joins are needed.
    ''' </summary>
    Private Sub ListarUltimasSaidas()
        Dim objConsultasGrid As New Galnelia.Comum.Consultas(_sessao)
        Dim sql As New StringBuilder
        Dim dt As DataTable

        sql.Append("select id, n_identificador, estado, entrada_data_hora, pagto_data_hora, saida_data_hora")
        sql.Append(" from tickets ")
        sql.Append(" where saida_usuario_id =  @usuario ")
        sql.Append(" and saida_estacao_id = @estacao_id ")
        sql.Append(" and saida_data_hora >= @data ")
        sql.Append(" order by saida_data_hora desc")

        objConsultasGrid.PreparaSelectComando(sql.ToString, 0)
        objConsultasGrid.Insere_Parametro("@usuario", _sessao.DadosUsuario.ID, Galnelia.DBA.TiposCampos.Numero)
        objConsultasGrid.Insere_Parametro("@estacao_id", _dadosEstacao.ID, Galnelia.DBA.TiposCampos.Numero)
        objConsultasGrid.Insere_Parametro("@data", Date.Now.Subtract(New TimeSpan(1, 0, 0, 0)), Galnelia.DBA.TiposCampos.Data)

        dt = objConsultasGrid.RetornaSelectComando
        IncluirColunaEstado(dt)

        dtgSAIDAS.DataContext = dt
    End Sub

    ''' <summary>
    ''' Adds estado_nome to a freshly loaded table and fills it with the name of each row's
    ''' TipoEstadoTicket value.
    ''' </summary>
    Private Sub IncluirColunaEstado(ByRef dt As DataTable)
        Dim Row As DataRow

        ' The column is added without checking first, so the table must not already have
        ' estado_nome; each listing passes a new table.
        dt.Columns.Add("estado_nome", GetType(String))

        For Each Row In dt.Rows
            ' The state goes through CByte before the enum conversion, so every row needs a
            ' non-null estado from 0 to 255; a value with no enum member yields its digits as
            ' text.
            Row.Item("estado_nome") = CType(CByte(Row.Item("estado")), Tickets.TipoEstadoTicket).ToString
        Next
    End Sub


#End Region

End Class
