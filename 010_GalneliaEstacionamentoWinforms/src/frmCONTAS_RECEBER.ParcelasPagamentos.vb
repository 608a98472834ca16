' Splits a receivable into instalments and records payments against it, both through panels shown
' over the receivables grid. The preview link fills dtPARCELAS (id, data, valor) from the count,
' due day, interest and first-instalment fields. Manual add, edit and delete then adjust those
' rows, and every change calls CalculaTotaisParcelamentos to refresh lblPARCELA_TOTAL. The OK
' button compares that total with the base value the preview saved in lnkPREVER_PARCELAS.Tag, then
' inserts one receivable per row; when pnlPARCELAMENTO.Tag is set, it first deletes the grid's
' selected receivable. The payment buttons prefill pnlPAGAMENTO, remove and renumber dtPAGAMENTOS
' rows, and pass a validated entry to EfetuarPagamento.
Imports Galnelia.Comum
Imports Galnelia.ControlsNet


Partial Public Class frmCONTAS_RECEBER
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Turns the previewed rows into receivables, so the preview link should have run first: it
    ''' stores the base value in lnkPREVER_PARCELAS.Tag for the total check below.
    ''' </summary>
    Private Sub btnPARCELA_OK_Click(sender As System.Object, e As System.EventArgs) Handles btnPARCELA_OK.Click

        ' Used only to word the messages, for example "selecione um serviço corretamente".
        Dim tipoParcela As String = cboTIPO_PARCELAMENTO.SelectedItem.ToString.ToLower

        If cboPARCELA_SERVICO_PRODUTO.SelectedIndex = -1 Then
            MsgBox(DLLSessao.TraduzPalavra("Selecione") & " " & DLLSessao.TraduzPalavra("um").ToLower & " " & tipoParcela & " " & DLLSessao.TraduzPalavra("corretamente").ToLower, MsgBoxStyle.Exclamation)
            cboPARCELA_SERVICO_PRODUTO.Focus()
            Exit Sub
        End If


        If Me.dtPARCELAS.Rows.Count = 0 Then
            MsgBox(DLLSessao.TraduzPalavra("Insira alguma parcela na lista"), MsgBoxStyle.Exclamation)
            Exit Sub
        End If

        ' Tag holds the base value before interest, so with interest on the totals differ. For
        ' example, 100 at 2% compound over 3 instalments gives 106.12 against 100, and the user
        ' must confirm.
        If CDbl(Me.lblPARCELA_TOTAL.Text) <> CDbl(Me.lnkPREVER_PARCELAS.Tag) Then
            If MsgBox(DLLSessao.TraduzPalavra("O valor total das parcelas é diferente do valor do") & " " & tipoParcela & " " & DLLSessao.TraduzPalavra("selecionado. Deseja incluí-las mesmo assim?"), MsgBoxStyle.Question + MsgBoxStyle.YesNo) <> MsgBoxResult.Yes Then
                Exit Sub
            End If
        End If

        Dim contasReceberDLL As New ContasReceber(DLLSessao)

        ' One structure is reused for every row. PessoaID and ServicoID or ProdutoID are set once,
        ' and only Valor, Vencimento, Observacao and Quitado change per iteration.
        Dim Conta As New ContasReceber.stuCONTA_RECEBER

        Conta.PessoaID = cboNOME.SelectedValue

        ' Index 0 of the type combo means a service; any other index means a product.
        If cboTIPO_PARCELAMENTO.SelectedIndex = 0 Then
            Conta.ServicoID = cboPARCELA_SERVICO_PRODUTO.SelectedValue
        Else
            Conta.ProdutoID = cboPARCELA_SERVICO_PRODUTO.SelectedValue
        End If

        ' When the panel was opened for an existing receivable, that receivable is deleted before
        ' its value is written back as instalments. The grid must still have a selected row here.
        If Me.pnlPARCELAMENTO.Tag IsNot Nothing Then
            contasReceberDLL.ExcluirContaReceber(CInt(Me.dgvGRADE.SelectedRows(0).Cells("id").Value), True)
        End If

        For i = 0 To Me.dtPARCELAS.Rows.Count - 1

            Conta.Valor = Me.dtPARCELAS.Rows(i)("valor")
            Conta.Vencimento = Me.dtPARCELAS.Rows(i)("data")
            ' Builds a note such as "Parcela 2 de 3" from the 1-based position and the row count.
            Conta.Observacao = DLLSessao.TraduzPalavra("Parcela") & " " & (i + 1).ToString & " " & DLLSessao.TraduzPalavra("de").ToLower & " " & Me.dtPARCELAS.Rows.Count.ToString


            ' The checkbox cannot change during the loop, so all instalments are either paid at
            ' once or all left open.
            If chkLANCAR_JA_QUITADAS.Checked Then
                Conta.Quitado = True

                contasReceberDLL.IncluirContaReceber(Conta, False)


                ' The cash payment is attached to this user's contas_receber row with the highest
                ' id, the instalment inserted just above. The due date is used as the payment date.
                Dim consultaConta As New Consultas(DLLSessao)
                consultaConta.PreparaSelectComando("select id from contas_receber where alteracao_usu_id = @usuario order by id desc", 1)
                consultaConta.Insere_Parametro("@usuario", DLLSessao.DadosUsuario.ID, DBA.TiposCampos.Inteiro)
                Using TabelaContaReceber = consultaConta.RetornaSelectComando()
                    Dim res = Me.EfetuarPagamentoEmDinheiro(CInt(TabelaContaReceber.Rows(0)("id")), Conta.Vencimento, Conta.Valor)

                    If res <> ContasReceberPagamento.ResultadoGravacaoContaReceberPagamento.Sucesso Then
                        MsgBox(DLLSessao.TraduzPalavra("Houve um erro ao gerar o pagamento para esta conta"), MsgBoxStyle.OkOnly)
                        ' A failed payment does not stop the loop. The remaining instalments are
                        ' still created, so the re-split value is not lost.
                        Continue For
                    End If


                End Using

            Else
                contasReceberDLL.IncluirContaReceber(Conta, False)
            End If

        Next

        ' Hides the panel and reloads the grid so the new receivables appear, then re-enables the
        ' grid for selection.
        Me.pnlPARCELAMENTO.Visible = False
        Me.CarregaDados(False)
        Me.dgvGRADE.Enabled = True

        If chkIMPRIMIR_DADOS_DO_PARCELAMENTO.Checked Then
            Me.pnlIMPRIMIR_PARCELAMENTO.Visible = True

            ' Restores the last print type and number of copies from the saved configuration. An
            ' empty print type falls back to the first entry.
            Dim lastTipoImp As String = DLLSessao.LerConfig("ULT_TIPO_IMPRESSAO_PARCELAMENTO")
            Dim lastNumeroVias As String = DLLSessao.LerConfig("ULT_NUMERO_VIAS_PARCELAMENTO")

            Me.cboTIPO_IMPRESSAO_PARCELAMENTO.SelectedIndex = If(String.IsNullOrEmpty(lastTipoImp), 0, CInt(lastTipoImp))
            Me.cboVIAS_PARCELAMENTO.SelectedItem = lastNumeroVias

        End If

    End Sub

    ''' <summary>
    ''' Validates the inputs, clears dtPARCELAS and rebuilds the schedule, starting from the first
    ''' due date on or after today.
    ''' </summary>
    Private Sub lnkPREVER_PARCELAS_LinkClicked(sender As System.Object, e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkPREVER_PARCELAS.LinkClicked
        Dim Numero_Parcelas As Integer = 0
        Dim Dia_Vencimento As Integer = 0

        If cboPARCELA_SERVICO_PRODUTO.SelectedIndex = -1 Then
            MsgBox(DLLSessao.TraduzPalavra("Selecione") & " " & DLLSessao.TraduzPalavra("um").ToLower & " " & cboTIPO_PARCELAMENTO.SelectedItem.ToString.ToLower & " " & DLLSessao.TraduzPalavra("corretamente").ToLower, MsgBoxStyle.Exclamation)
            cboPARCELA_SERVICO_PRODUTO.Focus()
            Exit Sub
        End If

        ' TryParse leaves 0 when the text is not a number, so blank or invalid text fails the <= 0
        ' check.
        Integer.TryParse(Me.txtPARCELA_NUMERO.Text, Numero_Parcelas)
        If Numero_Parcelas <= 0 Then
            MsgBox(DLLSessao.TraduzPalavra("Preencha") & " " & DLLSessao.TraduzPalavra("o").ToLower & " " & DLLSessao.TraduzPalavra("Número de Parcelas") & " " & DLLSessao.TraduzPalavra("corretamente").ToLower, MsgBoxStyle.Exclamation)
            txtPARCELA_NUMERO.Focus()
            Exit Sub
        End If

        Integer.TryParse(Me.txtPARCELA_DIA_VENCTO.Text, Dia_Vencimento)
        ' Days 1 to 31 pass here. Months without that day are clamped when each date is built.
        If Dia_Vencimento < 1 Or Dia_Vencimento > 31 Then
            MsgBox(DLLSessao.TraduzPalavra("Preencha") & " " & DLLSessao.TraduzPalavra("o").ToLower & " " & DLLSessao.TraduzPalavra("Dia do Vencimento") & " " & DLLSessao.TraduzPalavra("corretamente").ToLower, MsgBoxStyle.Exclamation)
            txtPARCELA_DIA_VENCTO.Focus()
            Exit Sub
        End If

        Dim Jur_Taxa As Double

        ' The rate is typed as a percentage, so "2" becomes 0.02. It is validated only when
        ' interest is turned on.
        Double.TryParse(Me.txtJUROS_TAXA.Text, Jur_Taxa)
        Jur_Taxa = Jur_Taxa / 100

        If Me.chkCALC_JUROS.Checked Then

            If Jur_Taxa <= 0 Then
                MsgBox(DLLSessao.TraduzPalavra("Preencha") & " " & DLLSessao.TraduzPalavra("a").ToLower & " " & DLLSessao.TraduzPalavra("Taxa dos Juros") & " " & DLLSessao.TraduzPalavra("corretamente").ToLower, MsgBoxStyle.Exclamation)
                txtJUROS_TAXA.Focus()
                Exit Sub
            End If

        End If

        Dim Valor_Primeira As Double
        Double.TryParse(Me.txtVALOR_PRIMEIRA_PARCELA.Text, Valor_Primeira)


        If Valor_Primeira < 0 Then
            MsgBox(DLLSessao.TraduzPalavra("Valor da primeira parcela deve ser maior ou igual a zero"), MsgBoxStyle.Exclamation)
            txtVALOR_PRIMEIRA_PARCELA.Focus()
            Exit Sub
        End If


        ' The label text is converted to Double for the comparison. This checks against the
        ' service value even when an existing receivable is being re-split.
        If Valor_Primeira > Me.lblVALOR_SERVICO.Text Then
            MsgBox(String.Format(DLLSessao.TraduzPalavra("Valor da primeira parcela deve ser menor ou igual ao valor do {0} selecionado"), Me.cboTIPO_PARCELAMENTO.SelectedItem.ToString.ToLower), MsgBoxStyle.Exclamation)
            txtVALOR_PRIMEIRA_PARCELA.Focus()
            Exit Sub
        End If

        ' Disabled while the rows are rebuilt, then enabled again at the end.
        Me.lnkPREVER_PARCELAS.Enabled = False

        Me.dtPARCELAS.Rows.Clear()

        Dim Valor_Parcelado As Double

        ' When editing, the value to split is the selected grid receivable's value. Otherwise it
        ' is the selected service or product's value.
        If Me.pnlPARCELAMENTO.Tag IsNot Nothing Then
            Valor_Parcelado = CDbl(Me.dgvGRADE.SelectedRows(0).Cells("valor").Value.ToString)
        Else
            Valor_Parcelado = CType(Me.lblVALOR_SERVICO.Text, Double)
        End If

        ' Saved before interest is added, so btnPARCELA_OK compares the instalment total with the
        ' original amount.
        Me.lnkPREVER_PARCELAS.Tag = CDbl(AcertaSeparador(Valor_Parcelado))

        If Me.chkCALC_JUROS.Checked Then

            ' Index 1 is simple interest, V·(1+r·n); any other index is compound, V·(1+r)^n. For
            ' 1000 at 2% over 3 instalments, simple gives 1060 and compound gives 1061.208.
            If Me.cboJUROS_TIPO.SelectedIndex = 1 Then
                Valor_Parcelado = Valor_Parcelado + (Valor_Parcelado * Jur_Taxa * Numero_Parcelas)
            Else
                Valor_Parcelado = Valor_Parcelado * (1.0 + Jur_Taxa) ^ Numero_Parcelas
            End If

        End If

        Dim Mes_Proximo As Integer
        Dim Ano As Integer
        Dim Dia As Integer

        Mes_Proximo = Now.Month
        Ano = Now.Year

        ' If today's day is past the due day, the first instalment falls next month. For example,
        ' on day 20 with due day 10, the first due date is day 10 of the following month.
        If Now.Day > Dia_Vencimento Then
            AdicionaUmMes(Mes_Proximo, Ano)
        End If


        Dim Valor_Primeira_Parc As Double = 0

        ' A non-empty first-instalment field creates a row with exactly that value in the first
        ' month. It is taken off the amount to split, and one instalment fewer is left for the
        ' loop.
        If String.IsNullOrEmpty(Me.txtVALOR_PRIMEIRA_PARCELA.Text) = False Then


            Valor_Primeira_Parc = CDbl(AcertaSeparador(Me.txtVALOR_PRIMEIRA_PARCELA.Text))

            Valor_Parcelado = Valor_Parcelado - Valor_Primeira_Parc

            Dia = Dia_Vencimento

            ' Clamps the due day to the month's length, so day 31 becomes 30 in a 30-day month and
            ' 28 or 29 in February.
            If Dia > DateTime.DaysInMonth(Ano, Mes_Proximo) Then
                Dia = DateTime.DaysInMonth(Ano, Mes_Proximo)
            End If

            Me.dtPARCELAS.Rows.Add(Me.dtPARCELAS.Rows.Count + 1, New Date(Ano, Mes_Proximo, Dia), Valor_Primeira_Parc)
            Me.AdicionaUmMes(Mes_Proximo, Ano)

            Numero_Parcelas = Numero_Parcelas - 1

        End If


        ' Splits the remainder evenly. With rounding on, Math.Floor drops the cents from every
        ' instalment but the last.
        Dim Valor_Uma_Parcela As Double = AcertaSeparador(Valor_Parcelado / Numero_Parcelas)

        If Me.chkPARCELAS_ARREDONDAR.Checked Then Valor_Uma_Parcela = Math.Floor(Valor_Uma_Parcela)

        For i = 1 To Numero_Parcelas

            Dia = Dia_Vencimento

            If Dia > DateTime.DaysInMonth(Ano, Mes_Proximo) Then
                Dia = DateTime.DaysInMonth(Ano, Mes_Proximo)
            End If

            ' The last instalment absorbs the rounding remainder. For 100 over 3, the first two
            ' are 33.33 and the last is 100 - 66.66 = 33.34. With rounding on, they are 33, 33 and
            ' 34.
            If i = Numero_Parcelas Then Valor_Uma_Parcela = AcertaSeparador(Valor_Parcelado - (Valor_Uma_Parcela * (Numero_Parcelas - 1)))

            Me.dtPARCELAS.Rows.Add(Me.dtPARCELAS.Rows.Count + 1, New Date(Ano, Mes_Proximo, Dia), Valor_Uma_Parcela)
            Me.AdicionaUmMes(Mes_Proximo, Ano)

        Next

        Me.lnkPREVER_PARCELAS.Enabled = True

        Me.CalculaTotaisParcelamentos()

    End Sub

    ''' <summary>
    ''' Advances the month in place through ByRef, rolling month 12 over to month 1 of the next
    ''' year.
    ''' </summary>
    Private Sub AdicionaUmMes(ByRef mes As Integer, ByRef ano As Integer)

        mes = mes + 1
        If mes >= 13 Then
            mes = 1
            ano = ano + 1
        End If

    End Sub

    ''' <summary>
    ''' Sums the valor column of dtPARCELAS into lblPARCELA_TOTAL. With no rows, the total is 0.
    ''' </summary>
    Private Sub CalculaTotaisParcelamentos()

        Dim Total_Parcelamentos As Double = 0

        For Each Linha As DataRow In Me.dtPARCELAS.Rows
            Total_Parcelamentos = Total_Parcelamentos + CDbl(Linha("valor"))
        Next


        Me.lblPARCELA_TOTAL.Text = AcertaSeparador(Total_Parcelamentos)

    End Sub

    ''' <summary>
    ''' Finds the current grid row by id, removes it and renumbers the rest 1..n. New rows take
    ''' Count+1 as their id and edits match by id, so the ids must stay contiguous.
    ''' </summary>
    Private Sub btnPARCELA_EXCLUIR_Click(sender As System.Object, e As System.EventArgs) Handles btnPARCELA_EXCLUIR.Click

        If Me.dgvPARCELAS.CurrentRow Is Nothing Then Exit Sub

        Me.btnPARCELA_EXCLUIR.Enabled = False

        Dim Ind As Integer = -1

        For i = 0 To Me.dtPARCELAS.Rows.Count - 1
            If CInt(Me.dtPARCELAS.Rows(i)("id")) = CInt(Me.dgvPARCELAS.CurrentRow.Cells("id").Value) Then
                Ind = i
                Exit For
            End If
        Next

        If Ind <> -1 Then

            Me.dtPARCELAS.Rows.RemoveAt(Ind)

            For i = 0 To Me.dtPARCELAS.Rows.Count - 1
                Me.dtPARCELAS.Rows(i)("id") = i + 1
            Next

        End If

        Me.btnPARCELA_EXCLUIR.Enabled = True

        Me.CalculaTotaisParcelamentos()

    End Sub

    ''' <summary>
    ''' A Nothing Tag marks the panel as adding a new instalment instead of editing one.
    ''' </summary>
    Private Sub btnPARCELA_INCLUIR_Click(sender As System.Object, e As System.EventArgs) Handles btnPARCELA_INCLUIR.Click
        Me.pnlPARCELAMENTO_INCLUIR.Tag = Nothing
        Me.mskDATA_PARCELA.Clear()
        Me.txtVALOR_PARCELA.Clear()

        Me.pnlPARCELAMENTO_INCLUIR.BringToFront()
        Me.pnlPARCELAMENTO_INCLUIR.Visible = True
        Me.mskDATA_PARCELA.Focus()
    End Sub

    Private Sub btnINCLUIR_PARCELA_CANCELAR_Click(sender As System.Object, e As System.EventArgs) Handles btnINCLUIR_PARCELA_CANCELAR.Click
        Me.pnlPARCELAMENTO_INCLUIR.Visible = False
    End Sub

    Private Sub btnDATA_PARCELA_Click(sender As System.Object, e As System.EventArgs) Handles btnDATA_PARCELA.Click
        ' The button is nested in pnlPARCELAMENTO_INCLUIR inside pnlPARCELAMENTO, so the calendar
        ' position adds all three offsets.
        Me.mc.Left = Me.pnlPARCELAMENTO.Left + Me.pnlPARCELAMENTO_INCLUIR.Left + btnDATA_PARCELA.Left
        Me.mc.Top = Me.pnlPARCELAMENTO.Top + Me.pnlPARCELAMENTO_INCLUIR.Top + btnDATA_PARCELA.Top
        ' "par" tells this caller apart from the payment date button, which sets "pag".
        Me.mc.Tag = "par"
        Me.mc.BringToFront()
        Me.mc.Visible = True

    End Sub

    Private Sub btnINCLUIR_PARCELA_OK_Click(sender As System.Object, e As System.EventArgs) Handles btnINCLUIR_PARCELA_OK.Click
        If Not IsDate(Me.mskDATA_PARCELA.Text) Then

            MsgBox(DLLSessao.TraduzPalavra("Preencha a data corretamente"), MsgBoxStyle.Exclamation)
            Me.mskDATA_PARCELA.Focus()
            Exit Sub

        End If


        ' Negative values are rejected. Zero is accepted for an instalment, unlike a payment,
        ' which must be above zero.
        If CDbl(AcertaSeparador(Me.txtVALOR_PARCELA.Text)) < 0 Then

            MsgBox(DLLSessao.TraduzPalavra("O campo") & " " & DLLSessao.TraduzPalavra("Valor") & " " & DLLSessao.TraduzPalavra("deve ser positivo"), MsgBoxStyle.Exclamation)
            Me.txtVALOR_PARCELA.Focus()
            Exit Sub

        End If

        ' Without a Tag, the row is appended with id Count+1. With a Tag, the row whose id matches
        ' it gets the new date and value.
        If Me.pnlPARCELAMENTO_INCLUIR.Tag Is Nothing Then

            Me.dtPARCELAS.Rows.Add(Me.dtPARCELAS.Rows.Count + 1, CDate(Me.mskDATA_PARCELA.Text), CDbl(AcertaSeparador(Me.txtVALOR_PARCELA.Text)))

        Else

            For Each Linha As DataRow In Me.dtPARCELAS.Rows

                If CInt(Linha("id")) = CInt(Me.pnlPARCELAMENTO_INCLUIR.Tag) Then

                    Linha("data") = CDate(Me.mskDATA_PARCELA.Text)
                    Linha("valor") = CDbl(AcertaSeparador(Me.txtVALOR_PARCELA.Text))
                    Exit For

                End If

            Next

        End If


        Me.CalculaTotaisParcelamentos()

        Me.pnlPARCELAMENTO_INCLUIR.Visible = False

    End Sub

    ''' <summary>
    ''' Loads the clicked instalment into the add/edit panel. Its id goes into the panel Tag, so the
    ''' OK button updates that row instead of appending.
    ''' </summary>
    Private Sub dgvPARCELAS_CellDoubleClick(sender As Object, e As System.Windows.Forms.DataGridViewCellEventArgs)

        If Me.dgvPARCELAS.CurrentRow Is Nothing Then Exit Sub

        Me.pnlPARCELAMENTO_INCLUIR.Tag = CInt(Me.dgvPARCELAS.CurrentRow.Cells("id").Value)
        Me.mskDATA_PARCELA.Text = CDate(Me.dgvPARCELAS.CurrentRow.Cells("data").Value).ToString("dd/MM/yyyy")
        Me.txtVALOR_PARCELA.Text = AcertaSeparador(Me.dgvPARCELAS.CurrentRow.Cells("valor").Value)

        Me.pnlPARCELAMENTO_INCLUIR.BringToFront()
        Me.pnlPARCELAMENTO_INCLUIR.Visible = True
        Me.mskDATA_PARCELA.Focus()

    End Sub

    Private Sub btnDATA_PAGO_Click(sender As System.Object, e As System.EventArgs) Handles btnDATA_PAGO.Click
        ' The date button sits directly on pnlPAGAMENTO, so only that panel's offset is added.
        Me.mc.Left = Me.pnlPAGAMENTO.Left + btnDATA_PAGO.Left
        Me.mc.Top = Me.pnlPAGAMENTO.Top + btnDATA_PAGO.Top
        Me.mc.Tag = "pag"
        Me.mc.BringToFront()
        Me.mc.Visible = True
    End Sub

    ''' <summary>
    ''' Checks the paid-off flag and the password first. It then prefills a new payment with what is
    ''' still owed: the value plus fine and interest, minus payments already made. For example, 100
    ''' + 5 - 40 = 65. If nothing is owed, the value field is left blank.
    ''' </summary>
    Private Sub btnINCLUIR_Click(sender As System.Object, e As System.EventArgs) Handles btnINCLUIR.Click

        If Me.incluir_pagto_enabled = False Then
            MsgBox(DLLSessao.TraduzPalavra("Não é possível incluir pagamentos para contas já quitadas"), MsgBoxStyle.Exclamation)
            Exit Sub
        End If

        Dim Valor_Restante As Double = 0
        Dim Valor_Pago As Double = 0
        Dim Multa_Juros As Double = 0

        If Not Testa_Senha(Usuarios.TipoSenha.Incluir_pagto_contas) Then Exit Sub

        Double.TryParse(Me.txtVALOR.Text, Valor_Restante)
        Double.TryParse(Me.lblPAGAMENTOS_TOTAL.Text, Valor_Pago)
        Double.TryParse(Me.txtMULTA_JUROS.Text, Multa_Juros)

        Valor_Restante += Multa_Juros
        Valor_Restante -= Valor_Pago

        Me.pnlPAGAMENTO.Tag = Nothing
        Me.mskDATA_PAGO.Text = Now.Date.ToString("dd/MM/yyyy")

        If Valor_Restante > 0 Then
            Me.txtVALOR_PAGO.Text = AcertaSeparador(Valor_Restante)
        Else
            Me.txtVALOR_PAGO.Clear()
        End If

        Me.cboTIPO_PAGTO.SelectedIndex = 0

        ' Defaults to the first current account. If the user has an assigned account, it overrides
        ' this default further down.
        If Me.cboCONTA_CORRENTE.Items.Count > 0 Then Me.cboCONTA_CORRENTE.SelectedIndex = 0

        Me.txtALTERADO.Clear()

        TesteUsuarioDataPagto()

        Me.pnlPAGAMENTO.BringToFront()
        Me.pnlPAGAMENTO.Visible = True

        ' The date field may be disabled for this user, so focus falls back to the value field.
        If Me.mskDATA_PAGO.Enabled Then
            Me.mskDATA_PAGO.Focus()
        Else
            Me.txtVALOR_PAGO.Focus()
        End If

        If DLLSessao.DadosUsuario.ContaCorrente <> 0 Then
            Me.cboCONTA_CORRENTE.SelectedValue = DLLSessao.DadosUsuario.ContaCorrente
        End If

        ' A cheque id of -1 means no cheque is attached to the payment being entered yet.
        Me.stuChequePnlPagamento = New Comum.Cheques.stuCHEQUE With {.id = -1}
        Me.txtCHEQUE.Text = String.Empty
        Me.ToolTip.SetToolTip(Me.btnINCLUI_ALTERA_CHEQUE, DLLSessao.TraduzPalavra("Incluir cheque"))

    End Sub

    ''' <summary>
    ''' An assigned account of 0 means the user may use any account. Otherwise only the assigned
    ''' account passes, and a mismatch shows a message and returns False.
    ''' </summary>
    Public Function VerificaPermissaoUsuarioContaCorrente(ByVal idContaCorrente As Integer) As Boolean
        If DLLSessao.DadosUsuario.ContaCorrente = 0 Then Return True

        If DLLSessao.DadosUsuario.ContaCorrente <> idContaCorrente Then
            MsgBox(DLLSessao.TraduzPalavra("Não é possivel alterar este pagamento, pois o usuário não tem permissão para essa conta corrente"), MsgBoxStyle.Exclamation)
            Return False
        Else
            Return True
        End If
    End Function

    ''' <summary>
    ''' Runs its checks in order: the paid-off flag, a selected row, permission for that row's
    ''' account, then the password. Only then does it remove the row, renumber ids 1..n and mark the
    ''' payments as changed.
    ''' </summary>
    Private Sub btnREMOVER_Click(sender As System.Object, e As System.EventArgs) Handles btnREMOVER.Click
        If Me.excluir_pagto_enabled = False Then
            MsgBox(DLLSessao.TraduzPalavra("Não é possível excluir pagamentos para contas já quitadas"), MsgBoxStyle.Exclamation)
            Exit Sub
        End If

        If Me.dgvPAGAMENTOS.CurrentRow Is Nothing Then Exit Sub

        If Not VerificaPermissaoUsuarioContaCorrente(CInt(Me.dgvPAGAMENTOS.CurrentRow.Cells("conta_corrente_id").Value)) Then Exit Sub
        If Not Testa_Senha(Usuarios.TipoSenha.Excluir_pagto_contas) Then Exit Sub

        Me.btnREMOVER.Enabled = False

        Dim Ind As Integer = -1

        For i = 0 To Me.dtPAGAMENTOS.Rows.Count - 1
            If CInt(Me.dtPAGAMENTOS.Rows(i)("id")) = CInt(Me.dgvPAGAMENTOS.CurrentRow.Cells("id").Value) Then
                Ind = i
                Exit For
            End If
        Next

        If Ind <> -1 Then

            Me.dtPAGAMENTOS.Rows.RemoveAt(Ind)

            For i = 0 To Me.dtPAGAMENTOS.Rows.Count - 1
                Me.dtPAGAMENTOS.Rows(i)("id") = i + 1
            Next

            Me.alterou_pagtos = True

        End If

        Me.btnREMOVER.Enabled = True
        CalculaTotaisPagamentos()

    End Sub

    ''' <summary>
    ''' Sums the valor column of dtPAGAMENTOS into lblPAGAMENTOS_TOTAL, which btnINCLUIR uses to
    ''' work out the amount still owed.
    ''' </summary>
    Private Sub CalculaTotaisPagamentos()
        Dim Total_Pagamentos As Double = 0

        For Each Linha As DataRow In Me.dtPAGAMENTOS.Rows
            Total_Pagamentos = Total_Pagamentos + CDbl(Linha("valor"))
        Next

        Me.lblPAGAMENTOS_TOTAL.Text = AcertaSeparador(Total_Pagamentos)
    End Sub

    Private Sub btnPAGAMENTO_CANCELAR_Click(sender As System.Object, e As System.EventArgs) Handles btnPAGAMENTO_CANCELAR.Click
        Me.pnlPAGAMENTO.Visible = False
    End Sub

    ''' <summary>
    ''' The account permission is checked before any field is validated. EfetuarPagamento runs only
    ''' after the date, a positive value, a type and an account are all present.
    ''' </summary>
    Private Sub btnPAGAMENTO_OK_Click(sender As System.Object, e As System.EventArgs) Handles btnPAGAMENTO_OK.Click
        If Not Me.VerificaPermissaoUsuarioContaCorrente(Me.cboCONTA_CORRENTE.SelectedValue) Then Exit Sub

        If Not IsDate(Me.mskDATA_PAGO.Text) Then
            MsgBox(DLLSessao.TraduzPalavra("Preencha a data corretamente"), MsgBoxStyle.Exclamation)
            Me.mskDATA_PAGO.Focus()
            Exit Sub
        End If


        If CDbl(AcertaSeparador(Me.txtVALOR_PAGO.Text)) <= 0 Then
            MsgBox(DLLSessao.TraduzPalavra("O campo") & " " & DLLSessao.TraduzPalavra("Valor") & " " & DLLSessao.TraduzPalavra("deve ser maior do que zero").ToLower, MsgBoxStyle.Exclamation)
            Me.txtVALOR_PAGO.Focus()
            Exit Sub
        End If

        If Me.cboTIPO_PAGTO.SelectedIndex = -1 Then

            MsgBox(DLLSessao.TraduzPalavra("Preencha o campo") & " " & DLLSessao.TraduzPalavra("Tipo") & " " & DLLSessao.TraduzPalavra("corretamente").ToLower, MsgBoxStyle.Exclamation)
            Me.cboTIPO_PAGTO.Focus()
            Exit Sub
        End If

        If Me.cboCONTA_CORRENTE.SelectedIndex = -1 Then

            MsgBox(DLLSessao.TraduzPalavra("Preencha o campo") & " " & DLLSessao.TraduzPalavra("Conta Corrente") & " " & DLLSessao.TraduzPalavra("corretamente").ToLower, MsgBoxStyle.Exclamation)
            Me.cboCONTA_CORRENTE.Focus()
            Exit Sub

        Else

            EfetuarPagamento("")
        End If

    End Sub
End Class
