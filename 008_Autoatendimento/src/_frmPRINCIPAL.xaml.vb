Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Input
Imports Galnelia.Estacionamento
Imports Galnelia.Comum
Imports Galnelia.Estacionamento.Empresas
Imports System.Threading
Imports System.Windows.Media.Animation

Partial Public Class frmPRINCIPAL

    Private _ticket As Tickets
    Private _dadosTicket As Tickets.stuTICKET
    Private _tempoMaximoSaidaTicketsAposPagamento As Integer
    ''' <summary>
    ''' Receipt data that CalcularValorTicket or RevalidarTicket fills and ImprimirReciboPagamento
    ''' prints; it is one instance reused for every ticket, so each fill overwrites only the members
    ''' it sets.
    ''' </summary>
    Private _dadosRecibos As New Recibos.DadosRecibos
    ''' <summary>
    ''' Values shown in the payment fields, replaced by a new instance on each lookup, calculation
    ''' or revalidation; Total is comma-formatted text such as "12,50", which the Pay button turns
    ''' into the amount sent to the card terminal.
    ''' </summary>
    Private _valoresCamposPagamento As PaymentFieldsView.ValoresPagamento
    ''' <summary>
    ''' Set to True only by RevalidarTicket; PagamentoCompleto reads it to decide whether an expired
    ''' ticket must be revalidated again before the payment is saved.
    ''' </summary>
    Private _ticketVencido As Boolean = False
    ''' <summary>
    ''' Chosen by the Debit or Credit button; PagamentoCompleto maps it to the ticket's payment type
    ''' when saving.
    ''' </summary>
    Private _tipoPagamento As PagamentoCartao.TipoPagamento
    Private _pagamento As New PagamentoCartao(_sessao)
    Private _dadosPagamento As PagamentoCartao.DadosPagamento
    ''' <summary>
    ''' Worker thread that runs EfetuarPagamento; while it is alive, Enter in the number box is
    ''' ignored so a new lookup cannot replace the ticket data mid-payment.
    ''' </summary>
    Private _executarPagamento As Thread
    ''' <summary>
    ''' Green marks the selected payment method and grey the other one, and liberarBotoes resets
    ''' both to grey.
    ''' </summary>
    Private ReadOnly _secBotaoVerde As Style = Application.Current.Resources("SecBotaoVerde")
    Private ReadOnly _secBotaoCinza As Style = Application.Current.Resources("SecBotaoCinza")
    ''' <summary>
    ''' Counts clicks on the icon while maximized; the fifth click leaves kiosk mode.
    ''' </summary>
    Private _quantidadeCliques As Integer
    ''' <summary>
    ''' Auto-clear timer that resets the screen when the customer walks away: 5 seconds by default,
    ''' 10 seconds while an open ticket awaits payment, stopped during card payment.
    ''' </summary>
    Private WithEvents tmrLIMPAR As New System.Windows.Threading.DispatcherTimer With {.Interval = TimeSpan.FromSeconds(5)}
    Public Sub New()
        InitializeComponent()
        _ticket = New Tickets(_sessao)

    End Sub


    '----------------------- CARREGAR A JANELA -----------------------------

    Private Sub txtNumero_KeyDown(sender As Object, e As KeyEventArgs) Handles txtNumero.KeyDown
        ' The interval is reset to 5 seconds before the lookup because Receber_dadosTicket raises
        ' it to 10 for open tickets; the timer then starts so any result is cleared after that
        ' delay.
        If e.Key = Key.Enter AndAlso (_executarPagamento Is Nothing OrElse Not _executarPagamento.IsAlive) Then
            Me.tmrLIMPAR.Interval = TimeSpan.FromSeconds(5)
            Receber_dadosTicket()
            Me.tmrLIMPAR.Start()
        End If
    End Sub

    Private Sub frmPRINCIPAL_Loaded(sender As Object, e As RoutedEventArgs) Handles Me.Loaded
        frmSPLASH.FechaSplashWindow()

        ' An empty setting means 15 minutes; otherwise the text is converted implicitly to
        ' Integer, so "20" gives a 20-minute exit tolerance.
        Dim tempo = _sessao.LerConfig("TempoMaximoSaidaTicket")

        If tempo = "" Then
            Me._tempoMaximoSaidaTicketsAposPagamento = 15
        Else
            Me._tempoMaximoSaidaTicketsAposPagamento = tempo
        End If

        txtNumero.Focus()
        ' Kiosk mode: borderless and maximized, with the top-right panel hidden until the icon is
        ' clicked five times.
        Me.WindowStyle = WindowStyle.None
        Me.WindowState = WindowState.Maximized
        pnlTOPO_DIREITO.Visibility = Windows.Visibility.Hidden

    End Sub
    '----------------------- ESPECIALIZAÇÃO DA JANELA -----------------------------
    Private Sub btnEFETUAR_PAGAMENTO_Click(sender As Object, e As RoutedEventArgs) Handles btnEFETUAR_PAGAMENTO.Click
        ' Removing the comma turns the formatted total into a string with no separator, e.g.
        ' "12,50" becomes "1250" and "0,00" becomes "000"; the identification is the typed ticket
        ' number parsed as Int64.
        _dadosPagamento = New PagamentoCartao.DadosPagamento With {
            .Valor = _valoresCamposPagamento.Total.Replace(",", ""),
            .Identificacao = Convert.ToInt64(txtNumero.Text),
            .Pagamento = _tipoPagamento
        }

        ' Disabling the buttons first keeps a second payment from starting while this one runs.
        liberarBotoes(False)

        Me.tmrLIMPAR.Stop()
        ' A paid ticket with a zero total (the revalidation case where Receber_dadosTicket enables
        ' only the Pay button) is saved and its receipt printed right away on the UI thread, with
        ' no card terminal; both sides of And are always evaluated.
        If _dadosTicket.Estado = Tickets.TipoEstadoTicket.Pago And _dadosPagamento.Valor.Equals("000") Then
            PagamentoCompleto()
            ImprimirReciboPagamento()
            Me.tmrLIMPAR.Stop()
            Me.tmrLIMPAR.Interval = TimeSpan.FromSeconds(5)
            Me.tmrLIMPAR.Start()
        Else
            Me.tmrLIMPAR.Stop()
            ' Any other case talks to the card terminal on a worker thread so the window stays
            ' responsive; the timer stays stopped until EfetuarPagamento's Finally restarts it.
            _executarPagamento = New Thread(AddressOf EfetuarPagamento)
            _executarPagamento.Start()
        End If

    End Sub

    Private Sub btnDebito_Click(sender As Object, e As RoutedEventArgs) Handles btnDebito.Click
        ' Choosing a method is what enables Pay, because liberarBotoes(True) leaves the Pay button
        ' as it was.
        _tipoPagamento = PagamentoCartao.TipoPagamento.Debito
        btnDebito.Style = _secBotaoVerde
        btnCredito.Style = _secBotaoCinza

        btnEFETUAR_PAGAMENTO.IsEnabled = True
    End Sub

    ''' <summary>
    ''' The timer is one-shot: it stops itself before clearing, and each new lookup or payment
    ''' outcome starts it again.
    ''' </summary>
    Private Sub tmrLIMPAR_Tick(sender As Object, e As EventArgs) Handles tmrLIMPAR.Tick
        Me.tmrLIMPAR.Stop()
        LimparCampos()

    End Sub

    Private Sub btnCredito_Click(sender As Object, e As RoutedEventArgs) Handles btnCredito.Click
        _tipoPagamento = PagamentoCartao.TipoPagamento.Credito
        btnDebito.Style = _secBotaoCinza
        btnCredito.Style = _secBotaoVerde

        btnEFETUAR_PAGAMENTO.IsEnabled = True
    End Sub

    Private Sub btnPAGAMENTO_CANCELAR_Click(sender As Object, e As RoutedEventArgs) Handles btnPAGAMENTO_CANCELAR.Click
        tmrLIMPAR.Stop()
        LimparCampos()

    End Sub

    ''' <summary>
    ''' Marshals to the UI thread with Dispatcher.Invoke, for use from the payment worker thread;
    ''' UI-thread code calls AtualizarMensagem directly.
    ''' </summary>
    Private Sub MensagemStatus(text As String)
        Dispatcher.Invoke(Sub() AtualizarMensagem(text))
    End Sub

    Private Sub AtualizarMensagem(text As String)
        pnlMensagens.Visibility = Windows.Visibility.Visible
        lblMensagens.Content = text
    End Sub

    ''' <summary>
    ''' Resets the screen for the next customer and returns focus to the number box; txtNumero.Tag
    ''' is left as it is.
    ''' </summary>
    Public Sub LimparCampos()
        camposPagamento.txtMulta.Text = ""
        camposPagamento.txtTabela.Text = ""
        camposPagamento.txtTarifa.Text = ""
        camposPagamento.txtMulta.Text = ""
        camposPagamento.txtImposto.Text = ""
        camposPagamento.txtTotal.Text = ""
        txtEstadia.Text = ""
        txtPagamento.Text = ""
        txtNumero.Text = ""
        txtEntrada.Text = ""
        txtToleranciaSair.Text = ""
        liberarBotoes(False)
        pnlMensagens.Visibility = Windows.Visibility.Hidden
        txtNumero.Focus()
    End Sub

    ''' <summary>
    ''' Runs on the worker thread, so every screen update goes through MensagemStatus or
    ''' FinalizarPagamento; the Finally restarts the clear timer whatever the outcome, so the result
    ''' message is later cleared.
    ''' </summary>
    Private Sub EfetuarPagamento()
        Try
            MensagemStatus(_sessao.TraduzPalavra("Aguardando finalização do Pagamento"))
            Dim retorno = _pagamento.EfetuarComunicacao(_dadosPagamento)

            ' Only OK saves the payment; the other listed results only show a message, and any
            ' other value leaves the waiting message on screen until the timer clears it.
            Select Case retorno
                Case PagamentoCartao.ResultadoDoPagamento.OK
                    FinalizarPagamento()
                Case PagamentoCartao.ResultadoDoPagamento.PagamentoCancelado
                    MensagemStatus(_sessao.TraduzPalavra("Pagamento cancelado.") & vbCrLf & _sessao.TraduzPalavra("Tente novamente ou procure outro terminal."))
                Case PagamentoCartao.ResultadoDoPagamento.TempoExcedido
                    MensagemStatus(_sessao.TraduzPalavra("Tempo excedido. Pagamento cancelado."))
                Case PagamentoCartao.ResultadoDoPagamento.Erro
                    MensagemStatus(_sessao.TraduzPalavra("Erro ao Finalizar o pagamento.") & vbCrLf & _sessao.TraduzPalavra("Tente novamente ou procure outro terminal."))
            End Select
        Catch ex As Exception
            MensagemStatus(_sessao.TraduzPalavra("Erro ao Finalizar o pagamento.") & vbCrLf & _sessao.TraduzPalavra("Tente novamente ou procure outro terminal."))
        Finally
            Me.tmrLIMPAR.Start()
        End Try
    End Sub

    ''' <summary>
    ''' Saving and printing read and write controls, so both run on the UI thread, in this order, so
    ''' the receipt reflects the saved payment.
    ''' </summary>
    Private Sub FinalizarPagamento()
        Dispatcher.Invoke(Sub()
                              PagamentoCompleto()
                              ImprimirReciboPagamento()
                          End Sub)
    End Sub

    ''' <summary>
    ''' Both method buttons go back to grey on every call, clearing any selection; Pay is changed
    ''' only when the credit button ends up disabled, that is when liberar is False, so enabling
    ''' never turns Pay on by itself.
    ''' </summary>
    Private Sub liberarBotoes(liberar As Boolean)
        btnCredito.Style = _secBotaoCinza
        btnCredito.IsEnabled = liberar
        btnDebito.Style = _secBotaoCinza
        btnDebito.IsEnabled = liberar
        If btnCredito.IsEnabled = False Then
            btnEFETUAR_PAGAMENTO.IsEnabled = liberar
        End If

        btnPAGAMENTO_CANCELAR.IsEnabled = liberar

    End Sub

    ''' <summary>
    ''' The Tag holds the ticket ID set by a successful lookup; with no Tag nothing is saved.
    ''' </summary>
    Private Sub PagamentoCompleto()
        If txtNumero.Tag Is Nothing Then
            Exit Sub
        End If

        ' For a ticket already flagged expired whose tariff field differs from the configured
        ' fine, the ticket is reloaded and, if it has a paying user ID other than 0, revalidated
        ' again from the current tariff text.
        Dim multa = _sessao.LerConfig(CONFIG_Multa_Ticket_Vencido)

        Dim idTicket As Integer
        ' A Tag that fails to parse leaves idTicket at 0.
        Integer.TryParse(txtNumero.Tag.ToString(), idTicket)
        If (Not camposPagamento.txtTarifa.Text = multa) AndAlso _ticketVencido.Equals(True) Then

            Dim uDadosTicket As New Tickets.stuTICKET
            Call _ticket.LocalizarTicket(idTicket, uDadosTicket)
            If uDadosTicket.PagtoUsuarioID <> 0 Then
                Call RevalidarTicket(uDadosTicket)
            End If

        End If
        Try
            Dim tipo As Tickets.TipoPagamento
            ' Any method other than credit is recorded as debit.
            If _tipoPagamento = PagamentoCartao.TipoPagamento.Credito Then
                tipo = Tickets.TipoPagamento.CartaoCredito
            Else
                tipo = Tickets.TipoPagamento.CartaoDebito
            End If

            'Responsável por realizar todo o fluxo de pagamento
            Dim totalPago#, _dinheiro#

            ' A value that fails to parse leaves the amount at 0.
            Double.TryParse(_valoresCamposPagamento.Total, totalPago)
            Double.TryParse(_valoresCamposPagamento.ValorDinheiro, _dinheiro)

            ' The payment time saved is the text in txtPagamento, so that box must hold a date
            ' such as the one Receber_dadosTicket writes, or CDate throws and the catch below
            ' reports an error.
            Dim resultado = Me._ticket.SalvarPagamentoTicket(idTicket, 0, _dadosEstacao.ID, totalPago, _valoresCamposPagamento.TabelaUtilizada, 0, _valoresCamposPagamento.Justificativa,
                                                            _dinheiro, tipo, _valoresCamposPagamento.Observacoes, CDate(txtPagamento.Text), "")


            ' Only OK counts as success; every other save result shows the same error as an
            ' exception.
            Select Case resultado
                Case Tickets.ResultadoGravacaoTicket.OK
                    AtualizarMensagem(_sessao.TraduzPalavra("Pagamento realizado com sucesso."))

                Case Else

                    AtualizarMensagem(_sessao.TraduzPalavra("Ocorreu um erro ao validar seu ticket. Procure um terminal de atendimento."))
            End Select

        Catch ex As Exception
            AtualizarMensagem(_sessao.TraduzPalavra("Ocorreu um erro ao validar seu ticket. Procure um terminal de atendimento."))
            GravaErro(ex)
        End Try

    End Sub

    ''' <summary>
    ''' Loads the typed ticket, fills the entry, payment and exit-deadline fields, and decides by
    ''' state whether the customer may pay; focus stays on the number box unless a payment is being
    ''' prepared.
    ''' </summary>
    Private Sub Receber_dadosTicket()
        Dim sucesso As Boolean
        _dadosTicket = New Tickets.stuTICKET
        Dim focarNumero As Boolean = True

        Try

            ' LocalizarTicket fills _dadosTicket and returns whether the ticket exists.
            sucesso = _ticket.LocalizarTicket(txtNumero.Text, _dadosTicket)
            _valoresCamposPagamento = New PaymentFieldsView.ValoresPagamento

            If sucesso Then
                txtNumero.Tag = _dadosTicket.ID
                txtEntrada.Text = _dadosTicket.EntradaDataHora.ToString("dd/MM/yyyy HH:mm:ss")
                ' The current time is shown when revalidation is enabled and the ticket is paid,
                ' or when there is no payment time yet (Nothing is the default date); otherwise
                ' the stored payment time is shown.
                If (_sessao.LerConfig(CONFIG_Revalidar_Ticket_Vencido).Equals("True") And _dadosTicket.Estado = Tickets.TipoEstadoTicket.Pago) Or _dadosTicket.PagtoDataHora = Nothing Then
                    txtPagamento.Text = Now.ToString("dd/MM/yyyy HH:mm:ss")
                Else
                    txtPagamento.Text = _dadosTicket.PagtoDataHora.ToString("dd/MM/yyyy HH:mm:ss")
                End If

                ' Deadline is payment time plus tolerance, e.g. a payment at 14:50 with 15 minutes
                ' gives "15:05".
                Dim tempoMaximoSaidaDataHora = CType(txtPagamento.Text, DateTime).AddMinutes(_tempoMaximoSaidaTicketsAposPagamento)
                Dim tempoMaximoSaidaTicketsAposPagamentoHora = tempoMaximoSaidaDataHora.ToString("HH:mm")

                txtToleranciaSair.Text = _sessao.TraduzPalavra("Deve sair até às") & " " & tempoMaximoSaidaTicketsAposPagamentoHora

                ' Pre-fills from the stored payment; for open tickets CalcularValorTicket replaces
                ' these values, and revalidation replaces them too.
                _valoresCamposPagamento.TabelaUtilizada = _dadosTicket.PagtoTarifaUsada
                _valoresCamposPagamento.Total = modPUBLICO.AcertaSeparador(_dadosTicket.PagtoValor)
                _valoresCamposPagamento.ValorMulta = _dadosEstacao.ValorReimpressao.ToString

                ' Cancellation wins over any state; Exit Try skips the state handling but focus
                ' still returns to the number box.
                If _dadosTicket.Cancelado Then
                    AtualizarMensagem(_sessao.TraduzPalavra("Ticket cancelado"))
                    Exit Try
                End If

                Select Case _dadosTicket.Estado

                    ' An open ticket gets its charge computed, the method buttons enabled and a
                    ' longer 10-second clear interval so the customer has time to choose.
                    Case Tickets.TipoEstadoTicket.Aberto
                        CalcularValorTicket(_dadosTicket, False)
                        focarNumero = False
                        Me.liberarBotoes(True)
                        Me.tmrLIMPAR.Interval = TimeSpan.FromSeconds(10)

                    Case Tickets.TipoEstadoTicket.Concluido
                        AtualizarMensagem(_sessao.TraduzPalavra("Ticket concluído"))

                    Case Tickets.TipoEstadoTicket.Pago
                        ' Whether the paid ticket has overrun its exit tolerance decides if it may
                        ' be revalidated.
                        Dim tempoExcedido As Boolean = _ticket.ExpirouToleranciaParaSaidaAposPagamento(Me._dadosTicket, Me._tempoMaximoSaidaTicketsAposPagamento)

                        AtualizarMensagem(_sessao.TraduzPalavra("Este Ticket já está pago.") & _
                                          vbCrLf & vbCrLf & _sessao.TraduzPalavra("Limite para sair:") & " " & tempoMaximoSaidaTicketsAposPagamentoHora)

                        ' Revalidation happens only with the setting "True" and the tolerance
                        ' exceeded; a zero total enables Pay alone, which
                        ' btnEFETUAR_PAGAMENTO_Click handles without the card terminal, otherwise
                        ' the method buttons are enabled.
                        If _sessao.LerConfig(CONFIG_Revalidar_Ticket_Vencido).Equals("True") And tempoExcedido Then
                            RevalidarTicket(_dadosTicket)
                            If _valoresCamposPagamento.Total.Equals("0,00") Then
                                btnEFETUAR_PAGAMENTO.IsEnabled = True
                            Else
                                Me.liberarBotoes(True)
                            End If
                            focarNumero = False
                        End If
                End Select
            Else
                AtualizarMensagem(_sessao.TraduzPalavra("Ticket não encontrado"))
            End If
        Catch ex As Exception
            AtualizarMensagem(_sessao.TraduzPalavra("Houve um erro ao localizar o ticket"))
            GravaErro(ex)
        End Try
        ' Focus returns to the number box except when a payment was prepared, where the called
        ' method already set focus.
        If focarNumero Then txtNumero.Focus()

    End Sub

    ''' <summary>
    ''' Builds a fine charge for an expired paid ticket: the tariff is the tariff field text, or the
    ''' configured fine when that is empty; tax is computed on it and Total is tariff plus tax
    ''' formatted by AcertaSeparador. The parameter hides the field of the same name.
    ''' </summary>
    Private Sub RevalidarTicket(_dadosTicket As Tickets.stuTICKET)
        Dim TabelaPreco As New TabelaPrecos(_sessao)
        Dim dadosTarifa As TabelaPrecos.stuCALCULO_TARIFA

        Dim controleFoco As Control = txtNumero
        txtEstadia.Text = String.Empty

        If _sessao.LerConfig(CONFIG_Revalidar_Ticket_Vencido).Equals("True") Then
            Dim tarifa = camposPagamento.txtTarifa.Text.Trim()

            If String.IsNullOrEmpty(tarifa) Then
                tarifa = _sessao.LerConfig(CONFIG_Multa_Ticket_Vencido)
            End If

            camposPagamento.HabilitarDesabilitarCampos(_sessao.LerConfig(CONFIG_Permitir_Alterar_Valor_Multa).Equals("False"))

            Dim tarifarInicial As New TabelaPrecos.stuDadosCalculoTarifa
            tarifarInicial.TipoVeiculoId = _dadosTicket.TipoVeiculoID
            tarifarInicial.EntradaDataHora = _dadosTicket.EntradaDataHora
            tarifarInicial.SaidaDataHora = Now
            tarifarInicial.CobrancaDataHora = Now
            tarifarInicial.PagouEntrada = False
            tarifarInicial.ConvenioId = 0

            ' The tariff is calculated for the stay with no agreement and no entry payment, but
            ' its table name and value are overwritten below with the fine so the receipt shows
            ' the fine.
            dadosTarifa = TabelaPreco.CalcularTarifaTicket(tarifarInicial)
            _valoresCamposPagamento = New PaymentFieldsView.ValoresPagamento

            _valoresCamposPagamento.TabelaUtilizada = _sessao.TraduzPalavra("Multa Revalidação de Ticket")

            _valoresCamposPagamento.Tarifa = modPUBLICO.AcertaSeparador(tarifa)
            Dim imposto As New Impostos(_sessao)

            _valoresCamposPagamento.Imposto = modPUBLICO.AcertaSeparador(imposto.CalcularImpostos(CType(tarifa, Double)))
            _valoresCamposPagamento.Total = modPUBLICO.AcertaSeparador(CType(tarifa, Double) + CType(_valoresCamposPagamento.Imposto, Double))

            camposPagamento.InformarValores(_valoresCamposPagamento)

            ' When the fine may be edited, focus goes to the tariff field; otherwise straight to
            ' Pay.
            If _sessao.LerConfig(CONFIG_Permitir_Alterar_Valor_Multa).Equals("True") Then
                controleFoco = camposPagamento.txtTarifa
            Else
                controleFoco = btnEFETUAR_PAGAMENTO
            End If

            Dim dadosEmpresa As Empresas.stuEMPRESA
            dadosEmpresa = New Empresas.stuEMPRESA
            'Populando os dados do Recibo
            Dim Empresas As New Empresas(_sessao)
            ' The receipt header always uses the company record with ID 1.
            Empresas.LocalizarEmpresa(1, dadosEmpresa)

            dadosTarifa.FaixaPrecoNome = String.Empty
            dadosTarifa.TabelaPrecoDescricao = _sessao.TraduzPalavra("Multa Revalidação de Ticket")
            dadosTarifa.ValorPagar = CType(_valoresCamposPagamento.Tarifa, Double)

            _dadosRecibos.DadosEmpresas = dadosEmpresa
            _dadosRecibos.DadosTarifas = dadosTarifa
            _dadosRecibos.DadosTickets = _dadosTicket
            _dadosRecibos.Imposto = _valoresCamposPagamento.Imposto
            _dadosRecibos.TotalPago = _valoresCamposPagamento.Total
            _dadosRecibos.EstacaoNome = _dadosEstacao.Nome

        End If
        ' Set even when revalidation is disabled, so PagamentoCompleto treats this ticket as
        ' expired.
        _ticketVencido = True

        controleFoco.Focus()

    End Sub

    ''' <summary>
    ''' Computes the normal charge; with pagouNaEntrada True the exit time equals the entry time,
    ''' while the only call shown passes False and so charges up to now.
    ''' </summary>
    Private Sub CalcularValorTicket(_dadosTicket As Tickets.stuTICKET, pagouNaEntrada As Boolean)
        Dim TabelaPreco As New TabelaPrecos(_sessao)
        Dim dadosTarifa As TabelaPrecos.stuCALCULO_TARIFA

        Dim controleFoco As Control = txtNumero
        'calcula o valor a pagar do ticket

        Dim tarifarInicial As New TabelaPrecos.stuDadosCalculoTarifa
        tarifarInicial.TipoVeiculoId = _dadosTicket.TipoVeiculoID
        tarifarInicial.EntradaDataHora = _dadosTicket.EntradaDataHora
        tarifarInicial.SaidaDataHora = If(pagouNaEntrada, _dadosTicket.EntradaDataHora, Now)
        tarifarInicial.CobrancaDataHora = Now
        tarifarInicial.PagouEntrada = pagouNaEntrada
        tarifarInicial.ConvenioId = _dadosTicket.ConvenioID

        dadosTarifa = TabelaPreco.CalcularTarifaTicket(tarifarInicial)

        ' The justification is carried over into the new instance, which otherwise starts empty.
        Dim justificativa = _valoresCamposPagamento.Justificativa
        _valoresCamposPagamento = New PaymentFieldsView.ValoresPagamento


        ' With no price table or a calculation error only a message is shown; the fields stay
        ' empty and focus stays on the number box.
        If dadosTarifa.NaoTemTabelaTarifa Then
            AtualizarMensagem(_sessao.TraduzPalavra("Não foi possível calcular a tarifa para este tipo de veículo"))
        ElseIf dadosTarifa.HouveErro Then
            AtualizarMensagem(_sessao.TraduzPalavra("Houve um erro ao calcular a tarifa para esta situação"))
        Else
            txtEstadia.Text = dadosTarifa.TempoEstadiaExtenso
            _valoresCamposPagamento.TabelaUtilizada = dadosTarifa.TabelaPrecoDescricao & " - " & dadosTarifa.FaixaPrecoNome
            ' A price band ID of 0 marks the stay as within the tolerance period.
            If dadosTarifa.FaixaPrecoID = 0 Then
                _valoresCamposPagamento.EhTolerancia = True
            End If
            _valoresCamposPagamento.Tarifa = modPUBLICO.AcertaSeparador(dadosTarifa.ValorPagar)
            Dim imposto As New Impostos(_sessao)

            ' Tax is computed on the discounted value, while Tarifa shows the undiscounted value.
            _valoresCamposPagamento.Imposto = modPUBLICO.AcertaSeparador(imposto.CalcularImpostos(dadosTarifa.ValorPagarComDesconto))

            If _dadosTicket.TicketPerdido Then
                _valoresCamposPagamento.ValorMulta = modPUBLICO.AcertaSeparador(_dadosEstacao.ValorReimpressao)
                camposPagamento.txtMulta.Text = modPUBLICO.AcertaSeparador(_dadosEstacao.ValorReimpressao)
            Else
                _valoresCamposPagamento.ValorMulta = modPUBLICO.AcertaSeparador(0)
                camposPagamento.txtMulta.Text = modPUBLICO.AcertaSeparador(0)
            End If

            If _dadosTicket.TicketPerdido Then
                ' A lost ticket adds the replacement fee: e.g. discounted 20, fee 5 and tax 1.25
                ' give a total of 26.25, before formatting.
                _valoresCamposPagamento.Total = modPUBLICO.AcertaSeparador(dadosTarifa.ValorPagarComDesconto + _dadosEstacao.ValorReimpressao + CType(_valoresCamposPagamento.Imposto, Double))
            Else
                _valoresCamposPagamento.Total = modPUBLICO.AcertaSeparador(dadosTarifa.ValorPagarComDesconto + CType(_valoresCamposPagamento.Imposto, Double))
            End If

            ' An empty discount shows as zero, a discount in minutes (matched by the translated
            ' word) goes through AcertaSeparador, and any other text is shown as it is.
            If String.IsNullOrEmpty(dadosTarifa.DescontoValor) Then
                _valoresCamposPagamento.Desconto = modPUBLICO.AcertaSeparador(0)
            ElseIf dadosTarifa.DescontoValor.Contains(_sessao.TraduzPalavra("minutos")) Then
                _valoresCamposPagamento.Desconto = modPUBLICO.AcertaSeparador(dadosTarifa.DescontoValor)
            Else
                _valoresCamposPagamento.Desconto = dadosTarifa.DescontoValor
            End If

            _valoresCamposPagamento.Justificativa = justificativa
            camposPagamento.InformarValores(_valoresCamposPagamento)

            controleFoco = btnEFETUAR_PAGAMENTO

            Dim uDadosEmpresa As New stuEMPRESA
            'Populando os dados do Recibo
            Dim Empr As New Empresas(_sessao)
            Empr.LocalizarEmpresa(1, uDadosEmpresa)
            _dadosRecibos.DadosEmpresas = uDadosEmpresa
            _dadosRecibos.DadosTarifas = dadosTarifa
            _dadosRecibos.DadosTickets = _dadosTicket
            _dadosRecibos.Imposto = _valoresCamposPagamento.Imposto
            _dadosRecibos.TotalPago = _valoresCamposPagamento.Total
            _dadosRecibos.EstacaoNome = _dadosEstacao.Nome

            ' The agreement name is looked up by the ticket's agreement ID, and the discount text
            ' is stored as its value on the receipt.
            _dadosRecibos.ConvenioNome = New Convenios(_sessao).RetornarDescricao(tarifarInicial.ConvenioId)
            _dadosRecibos.ConvenioValor = dadosTarifa.DescontoValor
        End If

        controleFoco.Focus()

    End Sub
    ''' <summary>
    ''' Returns an empty string on success or a translated error message; both callers here discard
    ''' it. The ticket is reloaded into the receipt data first so the printed receipt reflects the
    ''' saved payment.
    ''' </summary>
    Private Function ImprimirReciboPagamento() As String
        Try
            Dim objRECIBO As New Recibos(_sessao)
            Dim idTicket As Integer
            Integer.TryParse(txtNumero.Tag.ToString(), idTicket)

            Call _ticket.LocalizarTicket(idTicket, _dadosRecibos.DadosTickets)

            objRECIBO.ImprimirReciboEstacionamento(_dadosRecibos)
            Return String.Empty

        Catch ex As Exception
            GravaErro(ex)
            Return _sessao.TraduzPalavra("Houve o seguinte erro ao tentar imprimir o ticket") & ":" & vbCrLf & vbCrLf & ex.Message

        End Try
    End Function

    ''' <summary>
    ''' Hidden way out of kiosk mode: clicks are ignored while the window is normal, and the fifth
    ''' click restores a bordered window, shows the top-right panel and resets the count.
    ''' </summary>
    Private Sub imgICONE_MouseDown(sender As Object, e As MouseButtonEventArgs) Handles imgICONE.MouseDown
        If Me.WindowState = WindowState.Normal Then
            Exit Sub
        End If

        _quantidadeCliques += 1
        If _quantidadeCliques <= 4 Then
            Exit Sub
        Else
            Me.WindowState = WindowState.Normal
            Me.WindowStyle = WindowStyle.SingleBorderWindow
            Me.pnlTOPO_DIREITO.Visibility = Windows.Visibility.Visible
            _quantidadeCliques = 0
        End If

    End Sub

    ''' <summary>Another user, as the station's Trocar: the login as a dialog (TelaJaAberta).</summary>
    Private Sub lblTROCAR_MouseLeftButtonUp(sender As Object, e As MouseButtonEventArgs) Handles lblTROCAR.MouseLeftButtonUp
        ' ShowDialog blocks until the login window closes, and Owner keeps it above this
        ' full-screen window.
        Dim frm As New frmLOGIN With {.TelaJaAberta = True, .Owner = Me}
        frm.ShowDialog()
    End Sub

    Private Sub lblSair_MouseLeftButtonUp(sender As Object, e As MouseButtonEventArgs) Handles lblSair.MouseLeftButtonUp
        ' Closing this window is the only exit offered, through the panel shown after leaving
        ' kiosk mode.
        Me.Close()
    End Sub

End Class
