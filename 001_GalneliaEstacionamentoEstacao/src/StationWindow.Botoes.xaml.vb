Imports Galnelia.Comum
Imports Galnelia.Estacionamento

' The buttons of the station (and their function keys, through frmPRINCIPAL_KeyDown): each one
' opens its panel or runs its job through the methods of the other StationWindow files.
Partial Public Class StationWindow

#Region "Entradas"

    ''' <summary>
    ''' This also handles the entry panel's Voltar button, so going back reloads the entry list
    ''' rather than only hiding the form.
    ''' </summary>
    Private Sub btnENTRADAS_Click(ByVal sender As Object, ByVal e As RoutedEventArgs) Handles btnENTRADAS.Click, btnENTRADA_VOLTAR.Click
        AjustarPanels("btnENTRADAS")
    End Sub

    ''' <summary>A full environment shows its panel instead of the new entry.</summary>
    Private Sub btnNOVA_ENTRADA_Click(ByVal sender As Object, ByVal e As RoutedEventArgs) Handles btnNOVA_ENTRADA.Click
        ' The list is hidden before the capacity check. On a full environment, only the capacity
        ' panel is visible.
        pnlENTRADAS_LISTA.Visibility = Visibility.Hidden
        If AmbienteAtingiuLotacaomaxima() Then
            CarregarDadosTelaAmbienteLotacaoMaxima()
            ' The Tag records which panel the capacity panel's Voltar button must show again.
            btnLOTACAO_MAXIMA_VOLTAR.Tag = pnlENTRADAS_LISTA
            pnlLOTACAO_MAXIMA.Visibility = Visibility.Visible
            Return
        End If

        txtENT_Entrada.Text = Now.ToString("dd/MM/yyyy HH:mm:ss")
        txtENT_Estacao.Text = _dadosEstacao.Nome
        txtENT_Usuario.Text = _sessao.DadosUsuario.Nome
        txtENT_Placa.Clear()
        pnlENTRADA.Visibility = Visibility.Visible
        ' This is called by hand because the panel only became visible just above. The handler
        ' returns early while the panel is hidden.
        CalcularValorEntrada(Nothing, Nothing)
        cboENT_TIPO_VEICULO.Focus()
    End Sub

    ''' <summary>With payment at entry, the fee of the chosen vehicle type and agreement is shown.</summary>
    Private Sub CalcularValorEntrada(ByVal sender As Object, ByVal e As EventArgs) Handles cboENT_TIPO_VEICULO.SelectionChanged, camposPagamentoNaEntrada.CboConvenioSelectionChanged
        ' This runs on vehicle-type and agreement changes. It does nothing while the entry panel
        ' is hidden or the station does not charge at entry, so combo changes during setup price
        ' nothing.
        If pnlENTRADA.Visibility <> Visibility.Visible OrElse Not _dadosEstacao.ExigirPagamentoEntrada Then Return
        ' Now is used as the entry time, so the fee is that of a ticket entering at this moment.
        ' An empty agreement selection becomes 0 through CInt.
        CalcularValorTicket(New Tickets.stuTICKET With {.EntradaDataHora = Now, .TipoVeiculoID = CInt(cboENT_TIPO_VEICULO.SelectedValue),
                                                        .ConvenioID = CInt(camposPagamentoNaEntrada.cboConvenio.SelectedValue)}, True)
    End Sub

    ''' <summary>
    ''' One ticket per unit of the quantity (ticket-office mode); the entry payment receipt is
    ''' printed after them.
    ''' </summary>
    Private Sub btnNOVO_REGISTRO_Click(ByVal sender As Object, ByVal e As RoutedEventArgs) Handles btnNOVO_REGISTRO.Click
        ' The justification is stored once before the loop, so every generated ticket reads the
        ' same text.
        _valoresCamposPagamento.Justificativa = camposPagamentoNaEntrada.txtJustificativa.Text
        ' CInt throws on an empty or non-numeric quantity. With 3, three tickets are generated.
        ' The first failure stops the loop and skips the receipt and the return to the list.
        For i As Integer = 1 To CInt(txtENT_Quantidade.Text)
            If Not GerarTicket() Then Return
        Next
        If _dadosRecibos.PagamentoNaEntrada Then ImprimirReciboPagamento()
        ' The flag is cleared after printing, so a later entry without payment prints no receipt.
        _dadosRecibos.PagamentoNaEntrada = False
        btnENTRADAS_Click(Nothing, Nothing)
    End Sub

    Private Sub btnLOTACAO_MAXIMA_VOLTAR_Click(ByVal sender As Object, ByVal e As RoutedEventArgs) Handles btnLOTACAO_MAXIMA_VOLTAR.Click
        pnlLOTACAO_MAXIMA.Visibility = Visibility.Hidden
        ' The Tag must hold a UIElement. It is set when the capacity panel opens, before this
        ' button can be pressed.
        CType(btnLOTACAO_MAXIMA_VOLTAR.Tag, UIElement).Visibility = Visibility.Visible
    End Sub

#End Region

#Region "Pagamentos"

    Private Sub btnPAGAMENTOS_Click(ByVal sender As Object, ByVal e As RoutedEventArgs) Handles btnPAGAMENTOS.Click, btnPAGAMENTO_VOLTAR.Click
        ' AjustarPanels reloads the list and enables the new-payment button only while this
        ' station's register is open.
        AjustarPanels("btnPAGAMENTOS")
    End Sub

    Private Sub btnNOVO_PAGAMENTO_Click(ByVal sender As Object, ByVal e As RoutedEventArgs) Handles btnNOVO_PAGAMENTO.Click
        pnlPAGAMENTOS_LISTA.Visibility = Visibility.Hidden
        pnlPAGAMENTO.Visibility = Visibility.Visible
        ' A full clear drops the previous ticket ID and disables the pay button. The revalidation
        ' flag is reset so agreement changes can reprice again.
        LimparTela(True)
        _ticketVencido = False
        txtNumero.Focus()
    End Sub

    ''' <summary>A new agreement reprices the open ticket on screen.</summary>
    Private Sub camposPagamento_CboConvenioSelectionChanged(ByVal sender As Object, ByVal e As SelectionChangedEventArgs) Handles camposPagamento.CboConvenioSelectionChanged
        ' The Tag is set only after a successful lookup, so nothing is repriced before a ticket is
        ' found. While _ticketVencido is set, an agreement change does not reprice.
        If txtNumero.Tag IsNot Nothing AndAlso Not _ticketVencido Then ReceberDadosTicket()
    End Sub

    ''' <summary>
    ''' Saves the payment (or the fine of a revalidated ticket) with the values on screen, which
    ''' the fee field may have replaced, then prints the receipt.
    ''' </summary>
    Private Sub btnEFETUAR_PAGAMENTO_Click(ByVal sender As Object, ByVal e As RoutedEventArgs) Handles btnEFETUAR_PAGAMENTO.Click
        ' The values are read back from the control's DataContext, so edits in the payment fields
        ' replace the values computed by CalcularValorTicket.
        _valoresCamposPagamento = CType(camposPagamento.DataContext, PaymentFieldsControl.ValoresPagamento)
        ' CDbl uses the running culture, and Total was formatted by AcertaSeparador, so the two
        ' must agree.
        Dim total As Double = CDbl(_valoresCamposPagamento.Total)
        ' The total is passed both as the amount due and as the amount received, always as cash.
        Dim resultado As Tickets.ResultadoGravacaoTicket = _ticket.SalvarPagamentoTicket(CInt(txtNumero.Tag), 0, _dadosEstacao.ID, total, _valoresCamposPagamento.TabelaUtilizada,
                                                                                         CInt(camposPagamento.cboConvenio.SelectedValue), camposPagamento.txtJustificativa.Text,
                                                                                         total, Tickets.TipoPagamento.Dinheiro, "", Now, "")
        If resultado <> Tickets.ResultadoGravacaoTicket.OK Then
            ' The failure reason is the enum value's description, translated.
            MsgBox(_sessao.TraduzPalavra("Não foi possível gravar o pagamento", False, False) & ": " & _sessao.TraduzPalavra(RetornaDescricaoValorEnum(resultado), False, False), MsgBoxStyle.Exclamation)
            Return
        End If
        ' The receipt is printed only after a successful save, and then the panel returns to the
        ' payment list.
        ImprimirReciboPagamento()
        _ticketVencido = False
        btnPAGAMENTOS_Click(Nothing, Nothing)
    End Sub

#End Region

#Region "Saídas"

    Private Sub btnSAIDAS_Click(ByVal sender As Object, ByVal e As RoutedEventArgs) Handles btnSAIDAS.Click, btnSAIDA_VOLTAR.Click
        AjustarPanels("btnSAIDAS")
    End Sub

    Private Sub btnREGISTRAR_SAIDA_Click(ByVal sender As Object, ByVal e As RoutedEventArgs) Handles btnREGISTRAR_SAIDA.Click
        pnlSAIDA_LISTA.Visibility = Visibility.Hidden
        pnlSAIDA.Visibility = Visibility.Visible
        ' Clearing with True drops the previous exit ticket's ID and disables the save button
        ' until a new lookup.
        LimparTela(True)
        txtSAIDA_Numero.Focus()
    End Sub

    Private Sub btnSAIDA_LOCALIZAR_Click(ByVal sender As Object, ByVal e As RoutedEventArgs) Handles btnSAIDA_LOCALIZAR.Click
        ReceberDadosTicketSaida()
    End Sub

    Private Sub txtSAIDA_Numero_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles txtSAIDA_Numero.KeyDown
        ' Pressing Enter in the number box does the same as the Localizar button.
        If e.Key = Key.Enter Then ReceberDadosTicketSaida()
    End Sub

    ''' <summary>Enabled by ReceberDadosTicketSaida only for a ticket allowed to leave.</summary>
    Private Sub btnGRAVAR_SAIDA_Click(ByVal sender As Object, ByVal e As RoutedEventArgs) Handles btnGRAVAR_SAIDA.Click
        ' The Tag holds the ticket ID stored by the lookup.
        Dim resultado As Tickets.ResultadoGravacaoTicket = _ticket.SalvarSaidaTicket(CInt(txtSAIDA_Numero.Tag), 0, _dadosEstacao.ID)
        If resultado <> Tickets.ResultadoGravacaoTicket.OK Then
            MsgBox(_sessao.TraduzPalavra("Não foi possível gravar a saída", False, False) & ": " & _sessao.TraduzPalavra(RetornaDescricaoValorEnum(resultado), False, False), MsgBoxStyle.Exclamation)
            Return
        End If
        ' On success the exit list is shown again and reloaded.
        btnSAIDAS_Click(Nothing, Nothing)
    End Sub

#End Region

#Region "Caixa"

    Private Sub btnCAIXA_Click(ByVal sender As Object, ByVal e As RoutedEventArgs) Handles btnCAIXA.Click, btnCAIXA_VOLTAR.Click
        AjustarPanels("btnCAIXA")
    End Sub

    ''' <summary>The opening of the register is offered only while it is closed.</summary>
    Private Sub btnCAIXA_REGISTRAR_Click(ByVal sender As Object, ByVal e As RoutedEventArgs) Handles btnCAIXA_REGISTRAR.Click
        pnlCAIXA.Visibility = Visibility.Hidden
        pnlCAIXA_LANCAMENTO.Visibility = Visibility.Visible
        ' Passing False empties the cash fields but keeps any typed ticket numbers.
        LimparTela(False)
        ' The register state is read fresh. With it closed, the combo starts at MANUAL; with it
        ' open, it starts at ENTRADA.
        EncherComboTipoOrigem(New Caixas(_sessao).CaixaEstaFechado(_dadosEstacao.ID))
        ' This date is for display only. The saved record takes Now again at save time.
        txtCAIXA_DATA.Text = Now.ToString("dd/MM/yyyy HH:mm:ss")
        txtCAIXA_Usuario.Text = _sessao.DadosUsuario.Nome
        txtCAIXA_VALOR.Focus()
    End Sub

    Private Sub btnCAIXA_NOVO_REGISTRO_Click(ByVal sender As Object, ByVal e As RoutedEventArgs) Handles btnCAIXA_NOVO_REGISTRO.Click
        Dim valor As Double
        ' TryParse uses the current culture. Zero, negative or unreadable values such as "0" or
        ' "abc" are refused.
        If Not Double.TryParse(txtCAIXA_VALOR.Text, valor) OrElse valor <= 0 Then
            MsgBox(_sessao.TraduzPalavra("Preencha o campo", False, False) & " " & _sessao.TraduzPalavra("Valor", True, False) & " " & _sessao.TraduzPalavra("corretamente", False, False), MsgBoxStyle.Exclamation)
            txtCAIXA_VALOR.Focus()
            Return
        End If

        ' The origin comes from the selected item's Valor, and the record's time is the click
        ' time, not the one shown.
        Dim dados As New Caixas.stuCAIXA With {.DataHora = Now, .Valor = valor, .TipoOrigem = CType(cboTIPO_ORIGEM.SelectedValue, Caixas.TiposDeOrigemCaixas),
                                               .EstacaoID = _dadosEstacao.ID, .UsuarioID = _sessao.DadosUsuario.ID}
        Dim resultado As Caixas.ResultadoGravacaoCaixas = New Caixas(_sessao).IncluirCaixa(dados)
        If resultado <> Caixas.ResultadoGravacaoCaixas.Sucesso Then
            ' The message is the result's enum member name, translated.
            MsgBox(_sessao.TraduzPalavra(resultado.ToString, False, False), MsgBoxStyle.Exclamation)
            Return
        End If
        ' On success the cash list is shown again and reloaded.
        btnCAIXA_Click(Nothing, Nothing)
    End Sub

    Private Sub btnCAIXA_IMPRIMIR_Click(ByVal sender As Object, ByVal e As RoutedEventArgs) Handles btnCAIXA_IMPRIMIR.Click
        GerarRelatorio()
    End Sub

#End Region

#Region "Outras opções"

    Private Sub btnOUTRAS_OPCOES_Click(ByVal sender As Object, ByVal e As RoutedEventArgs) Handles btnOUTRAS_OPCOES.Click
        ' Only this panel is shown, and the others keep their state. AjustarPanels hides it again.
        pnlOUTRAS_OPCOES.Visibility = Visibility.Visible
    End Sub

    Private Sub btnFECHAR_OUTRAS_OPCOES_Click(ByVal sender As Object, ByVal e As RoutedEventArgs) Handles btnFECHAR_OUTRAS_OPCOES.Click
        pnlOUTRAS_OPCOES.Visibility = Visibility.Hidden
    End Sub

    Private Sub btnLIBERACAO_MANUAL_Click(ByVal sender As Object, ByVal e As RoutedEventArgs) Handles btnLIBERACAO_MANUAL.Click
        ' The dialog is modal and owned by this window, so the station waits until it closes.
        Dim frm As New LiberacoesManuaisWindow With {.Owner = Me}
        frm.ShowDialog()
    End Sub

    ''' <summary>Opens the oldest unread message for this user and marks it read.</summary>
    Private Sub lblMENSAGENS_MouseLeftButtonUp(ByVal sender As Object, ByVal e As MouseButtonEventArgs) Handles lblMENSAGENS.MouseLeftButtonUp
        Dim c As New Consultas(_sessao)
        c.PreparaSelectComando("select id from usuarios_mensagens where destino_id = @usuario and lido = @lido order by data", 1)
        c.Insere_Parametro("@usuario", _sessao.DadosUsuario.ID, Galnelia.DBA.TiposCampos.Inteiro)
        c.Insere_Parametro("@lido", False, Galnelia.DBA.TiposCampos.Logico)
        Using dt As DataTable = c.RetornaSelectComando
            ' With no unread messages nothing opens.
            If dt.Rows.Count = 0 Then Return
            ' The message is marked read before it is shown, so it counts as read even if the
            ' dialog is closed at once.
            _usuariosMensagens.MarcarLido(CInt(dt.Rows(0)("id")))
            Dim frm As New MessageDetailsWindow With {.Owner = Me}
            frm.CarregarDados(CInt(dt.Rows(0)("id")))
            frm.ShowDialog()
        End Using
    End Sub

    ''' <summary>Another user or station: the login as a dialog (TelaJaAberta), then this window shows them.</summary>
    Private Sub lblTROCAR_MouseLeftButtonUp(ByVal sender As Object, ByVal e As MouseButtonEventArgs) Handles lblTROCAR.MouseLeftButtonUp
        ' Only a True dialog result refreshes the labels. Cancelling keeps the current user and
        ' station.
        Dim frm As New frmLOGIN With {.TelaJaAberta = True, .Owner = Me}
        ' InformarEstacaoUsuario also reapplies the station's button permissions, opens a starting
        ' panel and rereads the exit tolerance.
        If frm.ShowDialog() = True Then InformarEstacaoUsuario()
    End Sub

    Private Sub btnSAIR_Click(ByVal sender As Object, ByVal e As RoutedEventArgs) Handles btnSAIR.Click
        ' This closes the window the same way as its frame's close button.
        Me.Close()
    End Sub

#End Region

End Class
