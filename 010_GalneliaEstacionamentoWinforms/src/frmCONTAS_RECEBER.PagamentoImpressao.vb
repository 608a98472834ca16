' Records and edits payments of accounts receivable on a form panel, and prints payment receipts
' for the paid accounts selected in the grid. Double-clicking a payment loads it into pnlPAGAMENTO
' and stores its id in the panel's Tag. EfetuarPagamento then writes the panel back to the
' in-memory dtPAGAMENTOS table: it adds a row when Tag is Nothing and updates the matching row
' otherwise. For printing, btnIMPRIMIR_Click fills lstCONTAS and restores saved settings.
' btnOK_IMPRIMIR_Click then builds a Relatorios.stuRECIBO, prints it on a thermal printer or as a
' Stimulsoft report, saves the settings and refreshes the grid.
Imports Galnelia.Comum
Imports Galnelia.Comum.Cheques
Imports Galnelia.Estacionamento
Imports Stimulsoft.Report

Partial Public Class frmCONTAS_RECEBER
    Inherits System.Windows.Forms.Form

#Region "Atributos"

#End Region

#Region "Private"

    ''' <summary>
    ''' Builds a cash payment with ChequeID 0 and the account from cboCONTA_CORRENTE, then hands it
    ''' to IncluirContaReceberPagamento and returns that call's result unchanged.
    ''' </summary>
    Private Function EfetuarPagamentoEmDinheiro(contaId As Integer, data As Date, valor As Double) As ContasReceberPagamento.ResultadoGravacaoContaReceberPagamento
        Dim contasRecebPagto = New ContasReceberPagamento(DLLSessao)
        Dim recebPagto = New ContasReceberPagamento.stuCONTA_RECEBER_PAGAMENTO()
        recebPagto.PagtoData = data
        recebPagto.PagtoValor = valor
        recebPagto.PagtoTipo = ContasReceberPagamento.TipoPagto.DINHEIRO
        recebPagto.ContaReceberID = contaId
        recebPagto.ContaCorrenteID = cboCONTA_CORRENTE.SelectedValue
        recebPagto.ChequeID = 0
        Return contasRecebPagto.IncluirContaReceberPagamento(recebPagto)
    End Function

    ''' <summary>
    ''' Changes only the in-memory dtPAGAMENTOS table and the totals; nothing is written to the
    ''' database here. The cheque kept with the row is the panel's cheque only when the type combo
    ''' is at index 1 and that cheque's id is not -1; otherwise an empty stuCHEQUE is stored.
    ''' </summary>
    Private Sub EfetuarPagamento(faturaId As String)
        'Salva o pagamento
        Dim cheque As Cheques.stuCHEQUE = If(cboTIPO_PAGTO.SelectedIndex <> 1 OrElse stuChequePnlPagamento.id = -1,
            New Cheques.stuCHEQUE(), stuChequePnlPagamento)
        ' A Nothing Tag means a new payment, whose id is the row count plus one (3 existing rows
        ' give id 4); the two DBNull columns start empty.
        If (pnlPAGAMENTO.Tag Is Nothing) Then
            dtPAGAMENTOS.Rows.Add(dtPAGAMENTOS.Rows.Count + 1, CDate(mskDATA_PAGO.Text), CDbl(AcertaSeparador(txtVALOR_PAGO.Text)), _
                                  CByte(cboTIPO_PAGTO.SelectedValue), CInt(cboCONTA_CORRENTE.SelectedValue), DBNull.Value, DBNull.Value, cheque)
        Else
            ' Tag holds the id that dgvPAGAMENTOS_CellDoubleClick loaded, so only the row with
            ' that id receives the panel's values.
            For Each row As DataRow In dtPAGAMENTOS.Rows
                If (CInt(row.Item("id")) = CInt(pnlPAGAMENTO.Tag)) Then
                    row.Item("data") = CDate(mskDATA_PAGO.Text)
                    row.Item("valor") = CDbl(AcertaSeparador(txtVALOR_PAGO.Text))
                    row.Item("tipo") = CByte(cboTIPO_PAGTO.SelectedValue)
                    row.Item("conta_corrente_id") = CInt(cboCONTA_CORRENTE.SelectedValue)
                    row.Item("cheque") = cheque
                End If
            Next
        End If

        ' Totals are recomputed after every add or update so they match the table.
        CalculaTotaisPagamentos()

        ' The flag records that the payment table now differs from what was loaded.
        alterou_pagtos = True
        pnlPAGAMENTO.Visible = False

    End Sub

    ''' <summary>
    ''' Editing a paid invoice first requires the EDITAR_FATURAS_PAGAS password. Setting
    ''' pnlPAGAMENTO.Tag to the row's id makes the next EfetuarPagamento update that row instead of
    ''' adding a new one.
    ''' </summary>
    Private Sub dgvPAGAMENTOS_CellDoubleClick( _
    ByVal sender As Object, _
    ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) _
    Handles dgvPAGAMENTOS.CellDoubleClick

        If dgvPAGAMENTOS.CurrentRow Is Nothing Then Exit Sub
        If Not Testa_Senha(Usuarios.TipoSenha.EDITAR_FATURAS_PAGAS) Then Exit Sub
        'Carrega dados
        pnlPAGAMENTO.Tag = CInt(dgvPAGAMENTOS.CurrentRow.Cells("id").Value)
        ' The date is written as dd/MM/yyyy because EfetuarPagamento reads it back with CDate from
        ' the masked box.
        mskDATA_PAGO.Text = CDate(dgvPAGAMENTOS.CurrentRow.Cells("data").Value).ToString("dd/MM/yyyy")
        txtVALOR_PAGO.Text = AcertaSeparador(dgvPAGAMENTOS.CurrentRow.Cells("valor").Value)

        Procura_Item_Combo(cboTIPO_PAGTO, dgvPAGAMENTOS.CurrentRow.Cells("tipo").Value.ToString())
        Procura_Item_Combo(cboCONTA_CORRENTE, dgvPAGAMENTOS.CurrentRow.Cells("conta_corrente_id").Value.ToString())

        ' The cheque shown in the panel comes from the row's cheque column, and EfetuarPagamento
        ' later writes it back.
        stuChequePnlPagamento = dgvPAGAMENTOS.CurrentRow.Cells("cheque").Value

        ' A cheque label is shown only for type index 1 with a non-empty cheque number. Otherwise
        ' id is set to -1, the marker EfetuarPagamento reads as "no cheque", and the button
        ' tooltip changes from edit to include.
        If (cboTIPO_PAGTO.SelectedIndex = 1 AndAlso stuChequePnlPagamento.n_cheque <> String.Empty) Then
            Dim cheques As New Cheques(DLLSessao)
            txtCHEQUE.Text = cheques.RetornaLabel(stuChequePnlPagamento)
            ToolTip.SetToolTip(btnINCLUI_ALTERA_CHEQUE, DLLSessao.TraduzPalavra("Editar cheque"))
        Else
            stuChequePnlPagamento.id = -1
            txtCHEQUE.Text = String.Empty
            ToolTip.SetToolTip(btnINCLUI_ALTERA_CHEQUE, DLLSessao.TraduzPalavra("Incluir cheque"))
        End If

        ' The last-change line is filled only when the row has a user id; the date comes from
        ' alteracao_data in the same row.
        If dgvPAGAMENTOS.CurrentRow.Cells("alteracao_usu_id").Value IsNot DBNull.Value Then
            Dim usuarios = New Usuarios(DLLSessao)
            txtALTERADO.Text = usuarios.RetornaNome(CInt(dgvPAGAMENTOS.CurrentRow.Cells("alteracao_usu_id").Value)) & " - " & CDate(dgvPAGAMENTOS.CurrentRow.Cells("alteracao_data").Value).ToString("dd/MM/yyyy HH:mm:ss")
        End If

        TesteUsuarioDataPagto()

        ' Layout depends on cboTIPO_PAGTO.SelectedIndex, so it must run after the combo has been
        ' set from the row.
        AjustarPainelPagamento()

        pnlPAGAMENTO.BringToFront()
        pnlPAGAMENTO.Visible = True
        ' Focus falls back to the value field when the date field is disabled.
        If mskDATA_PAGO.Enabled Then
            mskDATA_PAGO.Focus()
        Else
            txtVALOR_PAGO.Focus()
        End If
    End Sub
    ''' <summary>
    ''' Type index 1 is laid out as the cheque case. The cheque row is shown and the controls below
    ''' it move down 26 pixels (account label 126 to 152, buttons 185 to 211, panel height 215 to
    ''' 241). Any other index hides the cheque row and uses the shorter layout.
    ''' </summary>
    Private Sub AjustarPainelPagamento()
        If cboTIPO_PAGTO.SelectedIndex <> 1 Then
            lblCHEQUE.Visible = False
            pnlCHEQUE.Visible = False
            lblCONTA_CORRENTE.Top = 126
            cboCONTA_CORRENTE.Top = 118
            lblULTIMA_ALTERACAO.Top = 153
            txtALTERADO.Top = 145
            btnPAGAMENTO_OK.Top = 185
            btnPAGAMENTO_CANCELAR.Top = 185
            pnlPAGAMENTO.Height = 215
        Else
            pnlPAGAMENTO.Height = 241
            lblCONTA_CORRENTE.Top = 152
            cboCONTA_CORRENTE.Top = 144
            lblULTIMA_ALTERACAO.Top = 179
            txtALTERADO.Top = 171
            btnPAGAMENTO_OK.Top = 211
            btnPAGAMENTO_CANCELAR.Top = 211
            lblCHEQUE.Visible = True
            pnlCHEQUE.Visible = True
        End If
    End Sub

    Private Sub txtVALOR_PAGO_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtVALOR_PAGO.LostFocus
        ' The separator is normalized first, so the length limit below counts the normalized text.
        txtVALOR_PAGO.Text = AcertaSeparador(txtVALOR_PAGO.Text)
        ' Only the leftmost 10 characters are kept: a 12-character value loses its last 2
        ' characters.
        If txtVALOR_PAGO.Text.Length > 10 Then txtVALOR_PAGO.Text = txtVALOR_PAGO.Text.Substring(0, 10)
    End Sub

    ''' <summary>
    ''' Lists only grid rows that are selected and have a non-empty valor_pago, as "id - servico";
    ''' btnOK_IMPRIMIR_Click later parses the id back out of that text. The grid stays disabled
    ''' while the panel is open, and the cancel buttons enable it again.
    ''' </summary>
    Private Sub btnIMPRIMIR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnIMPRIMIR.Click
        Dim tipoImpressao, txt As String
        Dim x, y As Integer
        'apagando todos os itens da lista
        lstCONTAS.Items.Clear()
        'desabilitando os itens do grid
        dgvGRADE.Enabled = False
        y = dgvGRADE.RowCount - 1
        For x = 0 To y
            If dgvGRADE.Rows(x).Selected And Not String.IsNullOrEmpty(dgvGRADE.Rows(x).Cells("valor_pago").Value.ToString()) Then
                lstCONTAS.Items.Add(dgvGRADE.Rows(x).Cells("id").Value.ToString() + " - " + dgvGRADE.Rows(x).Cells("servico").Value.ToString())
            End If
        Next

        ' The saved print type is applied only if it is numeric; otherwise the combo keeps its
        ' current choice.
        tipoImpressao = DLLSessao.LerConfig(ULTIMO_TIPO_IMPRESSAO)
        If (IsNumeric(tipoImpressao)) Then
            cboTIPO_IMPRESSAO.SelectedIndex = CInt(tipoImpressao)
        End If

        txt = DLLSessao.LerConfig(ULTIMA_IMPRESSAO_VIAS)
        ' A property passed ByRef is copied back after the call. When parsing fails, TryParse
        ' yields 0, so a missing setting selects index 0 (one copy); likewise Boolean.TryParse
        ' below unchecks the half-sheet box.
        Integer.TryParse(txt, cboVIAS.SelectedIndex)

        txt = DLLSessao.LerConfig("ImprimirViasEmMeiaFolha")
        Boolean.TryParse(txt, chkIMPRIMIR_MEIAFOLHA.Checked)

        'mostrando o panel
        pnlIMPRIMIR.Visible = True
    End Sub

    ''' <summary>
    ''' Both radio buttons share this handler; the account list is usable only when a single account
    ''' is to be chosen.
    ''' </summary>
    Private Sub rdbESCOLHER_CONTA_CheckedChanged( _
    ByVal sender As Object, _
    ByVal e As System.EventArgs) _
    Handles rdbESCOLHER_CONTA.CheckedChanged, rdbTODAS_CONTAS.CheckedChanged

        lstCONTAS.Enabled = rdbESCOLHER_CONTA.Checked
    End Sub

    ''' <summary>
    ''' Re-enables the grid that btnIMPRIMIR_Click disabled.
    ''' </summary>
    Private Sub btnCANCELAR_IMPRIMIR_Click( _
    ByVal sender As Object, _
    ByVal e As System.EventArgs) _
    Handles btnCANCELAR_IMPRIMIR.Click

        pnlIMPRIMIR.Visible = False
        dgvGRADE.Enabled = True
    End Sub

    ''' <summary>
    ''' Hides the installment print panel and re-enables the grid.
    ''' </summary>
    Private Sub btnCANCELAR_IMPRIMIR_PARCELAMENTO_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCANCELAR_IMPRIMIR_PARCELAMENTO.Click
        pnlIMPRIMIR_PARCELAMENTO.Visible = False
        dgvGRADE.Enabled = True
    End Sub

    ''' <summary>
    ''' Builds one receipt covering the paid, selected accounts, or only the account chosen in
    ''' lstCONTAS. Slot 0 of the service array holds the translated column headings, and each
    ''' included account adds one line. The grand total drives the sentence with the amount in
    ''' words.
    ''' </summary>
    Private Sub btnOK_IMPRIMIR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK_IMPRIMIR.Click
        Dim valor As Double = 0

        Dim TotReg As Integer = 1
        Dim x As Integer
        Dim cont As Integer = 1

        Dim Algum As Boolean = False
        Dim NumeroID As String = ""

        Dim pessoas As New Pessoas(DLLSessao)
        Dim pessoa As New Pessoas.stuPESSOA()
        Dim empresas As New Empresas(DLLSessao)
        Dim empresa As New Empresas.stuEMPRESA()
        Dim recibo As New Relatorios.stuRECIBO

        'verificando se algo foi selecionado
        If rdbESCOLHER_CONTA.Checked Then
            ' With the single-account option, some item in lstCONTAS must be selected.
            If lstCONTAS.SelectedIndex = -1 Or lstCONTAS.Items.Count = 0 Then
                MsgBox(DLLSessao.TraduzPalavra("Selecione algo para imprimir"), 48)
                Exit Sub
            End If
        End If

        'Verificando se o número de vias pode ser colocado na folha A4
        If chkIMPRIMIR_MEIAFOLHA.Checked AndAlso cboVIAS.SelectedIndex > 1 Then
            ' The number of copies is SelectedIndex + 1, so an index above 1 means three or more
            ' copies, which a half sheet does not allow.
            MsgBox(DLLSessao.TraduzPalavra("Para imprimir em meia folha, deve-se selecionar no máximo 2 vias"), 48)
            Exit Sub
        End If

        ' The customer comes from cboNOME, and the company from that customer's EmpresaID; both
        ' fill the receipt header.
        pessoas.LocalizarPessoa(cboNOME.SelectedValue, pessoa)
        empresas.LocalizarEmpresa(pessoa.EmpresaID, empresa)

        ' TotReg sizes the service array and is forced to 1 when a single account is chosen.
        TotReg = dgvGRADE.SelectedRows.Count()
        If rdbESCOLHER_CONTA.Checked = True Then
            TotReg = 1
        End If

        ' Index 2 means three copies; with more than three accounts the user must confirm that
        ' receipts may overlap.
        If TotReg > 3 And cboVIAS.SelectedIndex = 2 Then
            If MsgBox(DLLSessao.TraduzPalavra("A quantidade de contas selecionadas pode sobrepor os recibos. Deseja continuar?"), MsgBoxStyle.Information + MsgBoxStyle.YesNo) = MsgBoxResult.No Then
                Exit Sub
            End If
        End If

        ' A VB array bound gives TotReg + 1 slots: slot 0 for headings and 1..TotReg for accounts
        ' (2 selected rows give 3 slots).
        Dim Servico(TotReg) As Relatorios.stuLISTA_SERVICO

        'Cabeçalho
        With dgvGRADE
            Servico(0) = New Relatorios.stuLISTA_SERVICO
            Servico(0).Descricao = DLLSessao.TraduzPalavra("Referente")
            Servico(0).ValorPago = DLLSessao.TraduzPalavra("Valor Pago")
            Servico(0).Vencimento = DLLSessao.TraduzPalavra("Vencimento")
            Servico(0).Especie = DLLSessao.TraduzPalavra("Tipo Pagamento")
            Servico(0).DataPagamento = DLLSessao.TraduzPalavra("Data de Pagamento")

            ' x runs from 1 and rows are read at x - 1. Only selected rows whose data_pago is a
            ' date are considered.
            For x = 1 To .Rows.Count
                If IsDate(.Rows(x - 1).Cells("data_pago").Value.ToString) And .Rows(x - 1).Selected Then

                    If rdbESCOLHER_CONTA.Checked Then
                        Dim encontrou As Boolean = False
                        Dim aux As String = ""

                        aux = lstCONTAS.SelectedItem.ToString()
                        ' "15 - Mensalidade" has its dash at index 3, so Substring(0, 2) gives
                        ' "15" without the space before the dash.
                        aux = aux.Substring(0, aux.IndexOf("-") - 1)

                        If .Rows(x - 1).Cells("id").Value.ToString = aux Then
                            encontrou = True
                            NumeroID = .Rows(x - 1).Cells("id").Value.ToString
                        End If

                        'se não encontrou, passa para o próximo item da tabela
                        If encontrou = False Then
                            ' Rows other than the chosen account are skipped, so only that
                            ' account's line and value are included.
                            Continue For
                        End If
                    End If

                    Algum = True

                    ' The cell text is converted to Double implicitly and added to the grand
                    ' total.
                    valor += .Rows(x - 1).Cells("valor_pago").Value.ToString
                    'Inserindo cabeçalho referente a cada conta
                    Dim consultas As Consultas = New Consultas(DLLSessao)
                    ' Uses pagto_tipo from the first payment row the query returns for this
                    ' account.
                    Dim tipo_pagto = CType(consultas.RetornaTabela("select pagto_tipo from contas_receber_pagtos where conta_receber_id = " & CInt(.Rows(x - 1).Cells("id").Value), 1).Rows(0).Item(0), Galnelia.Comum.ContasReceberPagamento.TipoPagto)

                    Servico(cont) = New Relatorios.stuLISTA_SERVICO
                    Servico(cont).Descricao = .Rows(x - 1).Cells("servico").Value.ToString
                    Servico(cont).ValorPago = AcertarSeparador(.Rows(x - 1).Cells("valor_pago").Value)
                    Servico(cont).Vencimento = CDate(.Rows(x - 1).Cells("vencimento").Value).ToString("dd/MM/yyyy")
                    Servico(cont).DataPagamento = CDate(.Rows(x - 1).Cells("data_pago").Value).ToString("dd/MM/yyyy")
                    ' Observations from all included accounts are joined with ", " into one
                    ' receipt field.
                    If Not String.IsNullOrEmpty(dgvGRADE.Rows(x - 1).Cells("observacao").Value.ToString()) Then
                        If Not String.IsNullOrEmpty(recibo.Observacoes) Then
                            recibo.Observacoes += ", "
                        End If
                        recibo.Observacoes += dgvGRADE.Rows(x - 1).Cells("observacao").Value.ToString()
                    End If
                    ' Maps the payment type to a translated label; transfers get a shorter label
                    ' when thermal printing (index 0) is selected.
                    Select Case tipo_pagto
                        Case ContasReceberPagamento.TipoPagto.CREDITO
                            Servico(cont).Especie = DLLSessao.TraduzPalavra("Cartão Crédito")
                        Case ContasReceberPagamento.TipoPagto.DEBITO
                            Servico(cont).Especie = DLLSessao.TraduzPalavra("Cartão Débito")
                        Case ContasReceberPagamento.TipoPagto.CHEQUE
                            Servico(cont).Especie = DLLSessao.TraduzPalavra("Cheque")
                        Case ContasReceberPagamento.TipoPagto.DINHEIRO
                            Servico(cont).Especie = DLLSessao.TraduzPalavra("Dinheiro")
                        Case ContasReceberPagamento.TipoPagto.TRANSFERENCIA_BANCARIA
                            If cboTIPO_IMPRESSAO.SelectedIndex = 0 Then 'Impressão térmica
                                Servico(cont).Especie = DLLSessao.TraduzPalavra("Transferência")
                            Else 'Impressão Convencional
                                Servico(cont).Especie = DLLSessao.TraduzPalavra("Transferência Bancária")
                            End If
                        Case ContasReceberPagamento.TipoPagto.OUTRO
                            Servico(cont).Especie = DLLSessao.TraduzPalavra("Outro")
                    End Select

                    ' cont advances only for included rows, so Servico is filled with no gaps from
                    ' slot 1.
                    cont += 1
                End If
            Next
        End With

        If Not Algum Then
            MsgBox(DLLSessao.TraduzPalavra("Não há valores pagos para imprimir"), 48)
            Exit Sub
        End If

        ' Trims the array to the slots actually filled: headings plus two accounts leave cont at 3
        ' and the upper bound at 2.
        ReDim Preserve Servico(cont - 1)

        recibo.Cidade = empresa.Cidade
        recibo.CidadeCredor = recibo.Cidade
        Dim classificacoes As New Classificacoes(DLLSessao)
        recibo.Classificacao = classificacoes.RetornaDescricao(pessoa.ClassificacaoID)
        recibo.CnpjCPF = empresa.CNPJ
        ' Length 2 means exactly one account line, so its payment date is used; otherwise today's
        ' date is used.
        If Servico.Length = 2 Then recibo.DataPagto = CDate(Servico(1).DataPagamento) Else recibo.DataPagto = Now.Date
        recibo.Endereco = empresa.Endereco
        recibo.Estado = empresa.UF
        recibo.Fone = empresa.Telefone
        recibo.MatriculaAluno = pessoa.NFolha
        recibo.NomeAluno = pessoa.Nome
        recibo.NomeEmpresa = empresa.Nome
        recibo.NroVias = cboVIAS.SelectedIndex + 1
        recibo.Salto = Convert.ToInt32(nudSALTORECIBO.Value)
        recibo.CPF = pessoa.CPF
        recibo.RG = pessoa.RG

        ' The receipt number is the chosen account's id, or else the id of the first entry in
        ' SelectedRows with a non-empty valor_pago.
        If rdbESCOLHER_CONTA.Checked Then
            recibo.NroRecibo = CInt(NumeroID)
        Else
            For cont = 0 To dgvGRADE.SelectedRows.Count - 1
                If Not String.IsNullOrEmpty(dgvGRADE.SelectedRows(cont).Cells("valor_pago").Value.ToString()) Then
                    recibo.NroRecibo = CInt(dgvGRADE.SelectedRows(cont).Cells("id").Value.ToString())
                    Exit For
                End If
            Next
        End If
        ' When sequential identification is on, that id is replaced by the sequential receipt
        ' number returned for it.
        If (identificacaoPorNumeroSequencial) Then
            Dim contasReceber = New ContasReceber(DLLSessao)
            recibo.NroRecibo = contasReceber.RetornarNumeroSequencialRecibo(recibo.NroRecibo)
        End If
        recibo.RG = pessoa.RG
        recibo.ServicoVectoValor = Servico

        Dim nroEx As New NumeroExtenso(DLLSessao)
        Dim cfg_moeda() As String = RetornarMoedaConfigurada(DLLSessao)

        ' Sentence built from the customer name, the currency symbol at cfg_moeda(2), the total,
        ' and the total in words rounded to 2 decimals.
        recibo.Frase = DLLSessao.TraduzPalavra("Recebemos de") + " " + recibo.NomeAluno + " " + DLLSessao.TraduzPalavra("a quantia de") + " "
        recibo.Frase += cfg_moeda(2) + " " + AcertarSeparador(valor) + " (" + nroEx.NumeroParaExtenso(Math.Round(valor, 2)) + "), "
        recibo.Frase += DLLSessao.TraduzPalavra("referente ao pagamento dos serviços / produtos abaixo citados.")

        ' The print type is saved before printing, in both branches.
        DLLSessao.SalvarConfig(ULTIMO_TIPO_IMPRESSAO, cboTIPO_IMPRESSAO.SelectedIndex.ToString)
        Dim i As Integer
        ' The thermal receipt text is built once. Each copy then opens, prints and closes the
        ' connection, and Finally closes it even when printing fails. An ImpressaoException is
        ' logged and ends the remaining copies, because the Catch is outside the loop.
        If cboTIPO_IMPRESSAO.SelectedIndex = 0 Then  'Impressão térmica
            Try
                Dim relatorios As New Relatorios(DLLSessao)
                Dim relRecibo As String
                relRecibo = relatorios.PagamentoReciboMatricial(recibo)

                Dim caixa As ImpressoraTermica = ImpressoraTermica.CriarObjetoImpressaoRaw(DLLSessao)

                'imprimindo tantas vias quanto forem necessárias
                For i = 1 To recibo.NroVias
                    caixa.AbrirComunicacao()
                    Try
                        caixa.IniciarImpressao()
                        caixa.Escrever(relRecibo)
                        caixa.FinalizarImpressao()
                    Finally
                        caixa.FecharComunicacao()
                    End Try
                Next
            Catch ex As ImpressoraTermica.ImpressaoException
                GravaErro(ex)
            End Try
        Else 'Impressão Convencional
            ' The receipt data is turned into a DataTable for the Stimulsoft template; the
            ' half-sheet option chooses which template resource is loaded.
            Dim relatorios As New Relatorios(DLLSessao)
            Dim dt As DataTable
            dt = relatorios.PagamentoReciboConvencional(recibo)

            Dim rel As New StiReport

            If chkIMPRIMIR_MEIAFOLHA.Checked Then
                rel.Load(My.Resources.rel_recibo_pagamento_meiafolha)
            Else
                rel.Load(My.Resources.rel_recibo_pagamento)
            End If


            ' The table is registered as "Datatable1", and the dictionary is synchronized before
            ' the nvias variable is set, so the template receives both the data and the copy
            ' count.
            rel.RegData("Datatable1", dt)

            rel.Dictionary.Synchronize()

            rel.Dictionary.Variables("nvias").Value = recibo.NroVias.ToString()

            ConfiguraRelatorio(rel, empresa.Logo, DLLSessao.CaminhoApp, NomePrograma, Not DLLSessao.EhSistemaRegistrado)

            TraduzRelatorio(rel, DLLSessao)

            ' The copy count is saved only in this branch; the thermal branch does not save it.
            DLLSessao.SalvarConfig(ULTIMA_IMPRESSAO_VIAS, cboVIAS.SelectedIndex.ToString())
            MsgTestaSistemaRegistrado()
            rel.Show()

        End If

        ' Jump and half-sheet settings are saved after either branch, and btnIMPRIMIR_Click reads
        ' the half-sheet setting back next time. The grid is then refreshed.
        DLLSessao.SalvarConfig("SALTORECIBO", nudSALTORECIBO.Value.ToString)
        DLLSessao.SalvarConfig("ImprimirViasEmMeiaFolha", chkIMPRIMIR_MEIAFOLHA.Checked.ToString())
        'consultando as linhas atualizadas
        btnATUALIZAR_Click(Nothing, Nothing)
    End Sub

    ''' <summary>
    ''' Opens the bill generation panel only when at least one grid row is selected.
    ''' </summary>
    Private Sub lnkGERAR_BOLETOS_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkGERAR_BOLETOS.LinkClicked
        If dgvGRADE.SelectedRows.Count = 0 Then
            MsgBox(DLLSessao.TraduzPalavra("Selecione uma conta a receber corretamente"), MsgBoxStyle.Exclamation)
            Exit Sub
        End If
        pnlCONTA_GERACAO.Visible = True
        pnlCONTA_GERACAO.BringToFront()
    End Sub

#End Region

End Class
