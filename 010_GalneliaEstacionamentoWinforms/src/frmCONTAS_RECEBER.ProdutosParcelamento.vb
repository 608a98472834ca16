' Handles the product, payment and installment panels of the accounts-receivable form. Leaving the
' unit-price or quantity box recomputes txtVALOR, and any edit to those boxes sets the shared
' alterou_conta flag. The payment panel keeps the attached cheque in stuChequePnlPagamento, where
' an id of -1 means no cheque. The installment panel loads services or products into a combo and
' prints the installments from dgvPARCELAS, whose DataSource must be a DataTable with "data" and
' "valor" columns. Printing either sends a fixed-width text receipt to a raw printer or fills a
' DataTable for a Stimulsoft report.
Imports System.Text
Imports Galnelia.Comum
Imports Galnelia.Comum.Cheques
Imports Galnelia.Estacionamento

Partial Public Class frmCONTAS_RECEBER
    Inherits System.Windows.Forms.Form

#Region "Produtos"

    ''' <summary>
    ''' Cleans the unit price, caps it, and refreshes the line total.
    ''' txtPRODUTO_QUANTIDADE_LostFocus runs the same steps, so the total is current whichever box
    ''' the user leaves last.
    ''' </summary>
    Private Sub txtPRODUTO_VALOR_UNITARIO_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtPRODUTO_VALOR_UNITARIO.LostFocus
        txtPRODUTO_VALOR_UNITARIO.Text = AcertaSeparador(txtPRODUTO_VALOR_UNITARIO.Text)

        ' Keeps only the leftmost 10 characters. Longer input loses its last decimals.
        If (txtPRODUTO_VALOR_UNITARIO.Text.Length > 10) Then txtPRODUTO_VALOR_UNITARIO.Text = txtPRODUTO_VALOR_UNITARIO.Text.Substring(0, 10)
        ' The multiplication relies on implicit String-to-Double conversion, so it only runs
        ' when both boxes hold numeric text.
        If IsNumeric(txtPRODUTO_VALOR_UNITARIO.Text) AndAlso IsNumeric(txtPRODUTO_QUANTIDADE.Text) Then txtVALOR.Text = AcertaSeparador(txtPRODUTO_VALOR_UNITARIO.Text * txtPRODUTO_QUANTIDADE.Text)
    End Sub

    Private Sub txtPRODUTO_VALOR_UNITARIO_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtPRODUTO_VALOR_UNITARIO.TextChanged
        ' Any change marks the account as edited, including the LostFocus rewrites when they
        ' actually alter the text.
        alterou_conta = True
    End Sub

    ''' <summary>
    ''' Mirrors the unit-price handler so that leaving the quantity box also recomputes txtVALOR.
    ''' </summary>
    Private Sub txtPRODUTO_QUANTIDADE_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtPRODUTO_QUANTIDADE.LostFocus
        txtPRODUTO_QUANTIDADE.Text = AcertaSeparador(txtPRODUTO_QUANTIDADE.Text)

        ' Uses the same leftmost-10-character cap as the unit price, so a long quantity loses its
        ' trailing digits.
        If (txtPRODUTO_QUANTIDADE.Text.Length > 10) Then txtPRODUTO_QUANTIDADE.Text = txtPRODUTO_QUANTIDADE.Text.Substring(0, 10)
        ' Skipped when either box is blank or not numeric, leaving the previous total in txtVALOR.
        If IsNumeric(txtPRODUTO_VALOR_UNITARIO.Text) AndAlso IsNumeric(txtPRODUTO_QUANTIDADE.Text) Then txtVALOR.Text = AcertaSeparador(txtPRODUTO_VALOR_UNITARIO.Text * txtPRODUTO_QUANTIDADE.Text)
    End Sub

    Private Sub txtPRODUTO_QUANTIDADE_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtPRODUTO_QUANTIDADE.TextChanged
        alterou_conta = True
    End Sub

    Private Sub btnMARCAR_PRODUTO_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnMARCAR_PRODUTO.Click
        ' Checks every item in turn. With an empty list the loop body never runs.
        For Counter As Integer = 0 To lstPRODUTOS.Items.Count - 1
            lstPRODUTOS.SetItemChecked(Counter, True)
        Next
    End Sub

    Private Sub btnDESMARCAR_PRODUTOS_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnDESMARCAR_PRODUTOS.Click
        ' Clears the checks with the same loop as the select-all button.
        For Counter As Integer = 0 To lstPRODUTOS.Items.Count - 1
            lstPRODUTOS.SetItemChecked(Counter, False)
        Next
    End Sub

#End Region

#Region "Modo Pagamento"

    ''' <summary>
    ''' Restores the receipt skip from the SALTORECIBO setting when the box holds non-numeric text.
    ''' An empty setting becomes "0". CInt throws on any other non-numeric setting, and Value throws
    ''' if the number falls outside the control's range.
    ''' </summary>
    Private Sub nudSALTORECIBO_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles nudSALTORECIBO.LostFocus
        If (Not IsNumeric(nudSALTORECIBO.Text)) Then
            Dim valorConfig As String
            valorConfig = DLLSessao.LerConfig("SALTORECIBO")
            valorConfig = If(valorConfig = "", "0", valorConfig)
            nudSALTORECIBO.Text = valorConfig
            nudSALTORECIBO.Value = CInt(valorConfig)
        End If
    End Sub

    Private Sub cboTIPO_PAGTO_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboTIPO_PAGTO.SelectedIndexChanged
        ' The panel layout for each payment type is handled entirely by AjustarPainelPagamento.
        AjustarPainelPagamento()
    End Sub

    Private Sub btnINCLUI_ALTERA_CHEQUE_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnINCLUI_ALTERA_CHEQUE.Click
        ' Opens the cheque dialog. Its confirm button is enabled only when the payment OK button
        ' is. The dialog gets a copy of dtPAGAMENTOS, so changes made there do not reach the
        ' form's table.
        Dim frm As New frmCHEQUE_DADOS
        frm.btnCONCLUIR.Enabled = btnPAGAMENTO_OK.Enabled
        frm.listaTemporaria = dtPAGAMENTOS.Copy()

        ' An id other than -1 means a cheque is already attached, so the dialog opens on it for
        ' editing. Otherwise the new cheque's value is prefilled from the amount paid, or 0 when
        ' that box is empty.
        If (stuChequePnlPagamento.id <> -1) Then
            frm.dadosCheque = stuChequePnlPagamento
        Else
            If (txtVALOR_PAGO.Text <> String.Empty) Then
                frm.dadosCheque.valor = txtVALOR_PAGO.Text
            Else
                frm.dadosCheque.valor = 0
            End If
        End If

        frm.StartPosition = FormStartPosition.CenterScreen
        frm.ShowDialog()

        ' A cancelled dialog leaves the previous cheque and label untouched. On confirm, the
        ' cheque is stored, its label is shown, and the button's tooltip switches to "Editar
        ' cheque".
        If (frm.retornoOK = True) Then
            Dim cheque As New Cheques(DLLSessao)

            stuChequePnlPagamento = frm.dadosCheque
            txtCHEQUE.Text = cheque.RetornaLabel(stuChequePnlPagamento)

            ToolTip.SetToolTip(btnINCLUI_ALTERA_CHEQUE, DLLSessao.TraduzPalavra("Editar cheque"))

        End If
    End Sub

    Private Sub btnLIMPA_CHEQUE_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnLIMPA_CHEQUE.Click
        ' Does nothing when no cheque is attached.
        If (stuChequePnlPagamento.id <> -1) Then
            ' The cheque is a structure, so Nothing zeroes every field, which sets id to 0. The
            ' next line restores the -1 marker so the form does not treat the cleared cheque as
            ' still attached.
            stuChequePnlPagamento = Nothing
            stuChequePnlPagamento.id = -1
            txtCHEQUE.Text = String.Empty

            ToolTip.SetToolTip(btnINCLUI_ALTERA_CHEQUE, DLLSessao.TraduzPalavra("Incluir cheque"))
        End If
    End Sub

    Private Sub btnAJUDA_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnAJUDA.Click
        DLLSessao.AbrirAjudaEspecifica("contasareceber.html")
    End Sub
#End Region

#Region "Folha de Ponto"

    ''' <summary>
    ''' The label reads "Valor do" followed by the chosen type in lower case. Index 0 loads
    ''' services. Any other index loads products, with valor_venda aliased to valor so both queries
    ''' return the same id, descricao and valor columns.
    ''' </summary>
    Private Sub cboTIPO_PARCELAMENTO_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboTIPO_PARCELAMENTO.SelectedIndexChanged
        lblSERVICO_PRODUTO.Text = DLLSessao.TraduzPalavra("Valor do") + " " + cboTIPO_PARCELAMENTO.SelectedItem.ToString().ToLower()

        Dim sql As String = String.Empty
        If (cboTIPO_PARCELAMENTO.SelectedIndex = 0) Then
            sql = "select id, descricao, valor from servicos order by descricao"
        Else
            sql = "select id, descricao, valor_venda as valor from produtos order by descricao"
        End If

        Dim dt As DataTable = New Consultas(DLLSessao).RetornaTabela(sql, False)

        ' The combo shows descricao and returns id as its SelectedValue.
        cboPARCELA_SERVICO_PRODUTO.DataSource = dt
        cboPARCELA_SERVICO_PRODUTO.DisplayMember = "descricao"
        cboPARCELA_SERVICO_PRODUTO.ValueMember = "id"
    End Sub

    Private Sub chkVALOR_ESPECIAL_PRIMEIRA_PARCELA_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkVALOR_ESPECIAL_PRIMEIRA_PARCELA.CheckedChanged
        ' Unchecking disables the box and clears it, so a stale special first-installment value
        ' cannot linger.
        If chkVALOR_ESPECIAL_PRIMEIRA_PARCELA.Checked = True Then
            txtVALOR_PRIMEIRA_PARCELA.Enabled = True
        Else
            txtVALOR_PRIMEIRA_PARCELA.Enabled = False
            txtVALOR_PRIMEIRA_PARCELA.Clear()
        End If
    End Sub

    Private Sub txtVALOR_PRIMEIRA_PARCELA_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtVALOR_PRIMEIRA_PARCELA.LostFocus
        ' Normalises the text like the product fields, but takes its cap from the box's own
        ' MaxLength rather than a fixed 10.
        With txtVALOR_PRIMEIRA_PARCELA
            .Text = AcertaSeparador(.Text)

            If (.Text.Length > .MaxLength) Then
                ' Like the product fields, keeps the leftmost MaxLength characters.
                .Text = .Text.Substring(0, .MaxLength)
            End If
        End With
    End Sub

    ''' <summary>
    ''' Looks up the person chosen in cboNOME, then prints according to
    ''' cboTIPO_IMPRESSAO_PARCELAMENTO. Index 0 builds a text receipt for the raw printer; any other
    ''' index shows a Stimulsoft report. Both branches then save the chosen print type and copy
    ''' count as the next defaults and hide the print panel.
    ''' </summary>
    Private Sub btnOK_IMPRIMIR_PARCELAMENTO_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK_IMPRIMIR_PARCELAMENTO.Click
        Dim Pessoa As Pessoas = New Pessoas(DLLSessao)
        Dim dadosPessoa As Pessoas.stuPESSOA = Nothing
        Pessoa.LocalizarPessoa(cboNOME.SelectedValue, dadosPessoa)

        Dim totalValorParcelas As Double = 0
        For i As Integer = 0 To dgvPARCELAS.Rows.Count - 1
            totalValorParcelas += dgvPARCELAS.Rows(i).Cells.Item("valor").Value.ToString()
        Next

        If cboTIPO_IMPRESSAO_PARCELAMENTO.SelectedIndex = 0 Then
            Dim impressao As String = PagamentoParcelamentoMatricial(dadosPessoa)

            Dim ImpRaw As Galnelia.Comum.ImpressoraTermica = Galnelia.Comum.ImpressoraTermica.CriarObjetoImpressaoRaw(DLLSessao)

            ' Opens and closes the printer connection once per copy. The Finally block closes it
            ' even when a write fails. Because the Catch sits outside the loop, an
            ' ImpressaoException is logged through GravaErro and the remaining copies are skipped.
            Try
                ' Relies on implicit conversion of the selected item to Integer. A value below 1
                ' prints nothing.
                Dim numeroVias As Integer = cboVIAS_PARCELAMENTO.SelectedItem
                For via As Integer = 1 To numeroVias Step 1
                    ImpRaw.AbrirComunicacao()
                    Try
                        ImpRaw.IniciarImpressao()
                        ImpRaw.Escrever(impressao)

                        ImpRaw.FinalizarImpressao()
                    Finally
                        ImpRaw.FecharComunicacao()
                    End Try
                Next
            Catch ex As Comum.ImpressoraTermica.ImpressaoException
                GravaErro(ex)
            End Try
        Else
            ' The report has one row per installment for each copy. The logo comes from the
            ' person's own company.
            Dim dtRelatorio As DataTable = PagamentoParcelamentoConvencional(dadosPessoa)

            Dim stiRel As New Stimulsoft.Report.StiReport
            stiRel.Load(My.Resources.rel_parcelamento_pagamento)

            stiRel.RegData("datatable", dtRelatorio)
            stiRel.Dictionary.Synchronize()

            Dim empresa As Galnelia.Estacionamento.Empresas = New Estacionamento.Empresas(DLLSessao)
            Galnelia.Comum.modPUBLICO.ConfiguraRelatorio(stiRel, empresa.RetornaLogo(dadosPessoa.EmpresaID), DLLSessao.CaminhoApp, NomePrograma,
                                                         Not DLLSessao.EhSistemaRegistrado())
            Galnelia.Comum.modPUBLICO.TraduzRelatorio(stiRel, DLLSessao)

            MsgTestaSistemaRegistrado()
            stiRel.Show()
        End If

        DLLSessao.SalvarConfig("ULT_TIPO_IMPRESSAO_PARCELAMENTO", cboTIPO_IMPRESSAO_PARCELAMENTO.SelectedIndex.ToString())
        DLLSessao.SalvarConfig("ULT_NUMERO_VIAS_PARCELAMENTO", cboVIAS_PARCELAMENTO.SelectedItem.ToString())

        pnlIMPRIMIR_PARCELAMENTO.Visible = False
    End Sub

    ''' <summary>
    ''' Returns the trimmed text padded or cut to exactly Tamanho characters, then passes it through
    ''' Tira_Acentos. For example, "ABC" at width 5 becomes "ABC" followed by two spaces.
    ''' </summary>
    Private Function FormataTexto(Texto As String, Tamanho As Integer, Optional Centralizar As Boolean = False) As String
        Texto = Texto.Trim()

        ' Centring example with "ABC" and Tamanho 10: the start is Floor(10/2) - Floor(3/2) = 4.
        ' Inserting into 10 spaces gives 13 characters, which are cut back to 4 spaces, ABC and 3
        ' spaces.
        If Centralizar Then
            Dim texto_centralizado As String = ""

            Dim ponto_central As Integer = Math.Floor(Tamanho / 2)
            ponto_central = ponto_central - Math.Floor(Texto.Length / 2)

            ' Text at least as wide as the field would give a zero or negative start, which Insert
            ' rejects, so it is cut to the width and placed at column 0.
            If Texto.Trim.Length >= Tamanho Then
                Texto = Texto.Substring(0, Tamanho)
                ponto_central = 0
            End If

            texto_centralizado = StrDup(Tamanho, " ")
            texto_centralizado = texto_centralizado.Insert(ponto_central, Texto)
            texto_centralizado = texto_centralizado.Substring(0, Tamanho)
            Texto = texto_centralizado
        Else
            Texto += StrDup(Tamanho, " ")
            Texto = Texto.Substring(0, Tamanho)
        End If

        Return Tira_Acentos(Texto)
    End Function

    ''' <summary>
    ''' Builds the report rows. Each row repeats the person and installment header fields next to
    ''' one installment's date and value. Only the last row carries the installment total.
    ''' </summary>
    Private Function PagamentoParcelamentoConvencional(ByVal dadosPessoa As Pessoas.stuPESSOA) As DataTable
        Dim Table As DataTable = New DataTable()

        Table.Columns.Add("pessoaNFolha", GetType(String))
        Table.Columns.Add("pessoaNome", GetType(String))
        Table.Columns.Add("pessoaRG", GetType(String))
        Table.Columns.Add("produtoServicoDescricao", GetType(String))
        Table.Columns.Add("numeroParcelas", GetType(String))
        Table.Columns.Add("juros", GetType(String))
        Table.Columns.Add("valorTotal", GetType(String))
        Table.Columns.Add("diaVencimento", GetType(String))

        Table.Columns.Add("data", GetType(String))
        Table.Columns.Add("valor", GetType(String))

        Table.Columns.Add("totalValorParcelas", GetType(String))
        Table.Columns.Add("numeroVia", GetType(String))

        ' DirectCast requires the grid's DataSource to be a DataTable.
        Dim dtParcelas As DataTable = DirectCast(dgvPARCELAS.DataSource, DataTable)

        Dim totalValorParcelas As Double = 0
        For Each Parcela As DataRow In dtParcelas.Rows
            ' Adds each value's text form, relying on implicit String-to-Double conversion.
            totalValorParcelas += Parcela("valor").ToString()

            Dim novaLinha As DataRow = Table.NewRow()

            novaLinha("pessoaNFolha") = dadosPessoa.NFolha
            novaLinha("pessoaNome") = dadosPessoa.Nome
            novaLinha("pessoaRG") = dadosPessoa.RG
            novaLinha("produtoServicoDescricao") = CType(cboPARCELA_SERVICO_PRODUTO.SelectedItem, DataRowView)("descricao")
            novaLinha("numeroParcelas") = dtParcelas.Rows.Count

            ' A blank or whitespace-only rate prints the translated "(Sem Juros)". Otherwise it
            ' prints the interest type, the rate and the text of lblTEXTO_JUROS.
            novaLinha("juros") = If(String.IsNullOrWhiteSpace(txtJUROS_TAXA.Text), "(" + DLLSessao.TraduzPalavra("Sem Juros") + ")",
                                  cboJUROS_TIPO.SelectedItem.ToString + " - " + txtJUROS_TAXA.Text + " " + lblTEXTO_JUROS.Text)

            novaLinha("valorTotal") = lblVALOR_SERVICO.Text
            novaLinha("diaVencimento") = txtPARCELA_DIA_VENCTO.Text
            novaLinha("numeroVia") = 1

            novaLinha("data") = CType(Parcela("data"), DateTime).ToString("dd/MM/yyyy")
            novaLinha("valor") = AcertarSeparador(Parcela("valor"))

            Table.Rows.Add(novaLinha)
        Next

        ' Assumes at least one installment. With none, the index is -1 and this line throws.
        Table.Rows(Table.Rows.Count - 1)("totalValorParcelas") = AcertarSeparador(totalValorParcelas)


        'Logica para imprimir as X vias do relatorio
        Dim numeroVias As Integer = cboVIAS_PARCELAMENTO.SelectedItem
        ' For extra copies, Table's rows are re-imported once per copy with numeroVia set. The
        ' copy taken before the loop keeps the first block at copy 1. With 3 installments and 2
        ' copies, the result has 6 rows: 1,1,1,2,2,2. Each block ends with the row holding the
        ' total.
        If numeroVias > 1 Then
            Dim novoDataTable As DataTable = Table.Copy()

            For via As Integer = 2 To numeroVias Step 1
                For Each linha As DataRow In Table.Rows
                    linha("numeroVia") = via
                    novoDataTable.ImportRow(linha)
                Next
            Next

            Return novoDataTable
        End If

        Return Table
    End Function

    ''' <summary>
    ''' Builds the 40-column raw-printer receipt. It contains a centred company header, the
    ''' installment summary, the person's data, one date and value line per installment, the total
    ''' and count, and the current user with a timestamp.
    ''' </summary>
    Private Function PagamentoParcelamentoMatricial(ByVal dadosPessoa As Pessoas.stuPESSOA) As String
        Dim impressao As New StringBuilder

        Dim tamanhoLinha As Int32 = 40

        impressao.AppendLine(StrDup(tamanhoLinha, "-"))

        'Empresa-------------------------------------------------------------------------
        Dim stuEmpresa As Empresas.stuEMPRESA = New Empresas.stuEMPRESA()
        Dim empresa As Empresas = New Empresas(DLLSessao)
        ' The header always uses company 1, not the person's company.
        empresa.LocalizarEmpresa(1, stuEmpresa)

        impressao.AppendLine(FormataTexto(stuEmpresa.Nome.ToUpper(), tamanhoLinha, True))

        ' Optional company lines are printed only when they hold non-blank text.
        If stuEmpresa.CNPJ.Trim.Length > 0 Then
            impressao.AppendLine(FormataTexto(stuEmpresa.CNPJ, tamanhoLinha, True))
        End If

        If Not String.IsNullOrEmpty(stuEmpresa.Endereco) AndAlso stuEmpresa.Endereco.Trim().Length > 0 Then
            impressao.AppendLine(FormataTexto(stuEmpresa.Endereco, tamanhoLinha, True))
        End If

        If Not String.IsNullOrEmpty(stuEmpresa.Cidade) AndAlso stuEmpresa.Cidade.Trim().Length > 0 Then
            impressao.AppendLine(FormataTexto(stuEmpresa.Cidade + " - " + stuEmpresa.UF, tamanhoLinha, True))
        End If

        If Not String.IsNullOrEmpty(stuEmpresa.Telefone) AndAlso stuEmpresa.Telefone.Trim().Length > 0 Then
            impressao.AppendLine(FormataTexto(DLLSessao.TraduzPalavra("Fone") + " : " + stuEmpresa.Telefone, tamanhoLinha, True))
        End If

        impressao.AppendLine(StrDup(tamanhoLinha, "-"))

        Dim dtParcelas As DataTable = DirectCast(dgvPARCELAS.DataSource, DataTable)

        impressao.AppendLine(FormataTexto(DLLSessao.TraduzPalavra("Parcelamento").ToUpper(), tamanhoLinha, True))

        Dim texto As String = DLLSessao.TraduzPalavra("Produto/Servico") + ":"
        ' Right-aligns the description. It pads 40 spaces on the left and keeps the last (40 minus
        ' label length) characters, so the text ends at column 40. Descriptions that are too long
        ' lose their leftmost characters.
        Dim linha As String = StrDup(40, " ") + CType(cboPARCELA_SERVICO_PRODUTO.SelectedItem, DataRowView)("descricao").ToString()
        texto += linha.Substring(linha.Length - (tamanhoLinha - texto.Length))

        impressao.AppendLine(FormataTexto(texto, tamanhoLinha))

        'Valor----------------------------------------------------------------------------------------
        texto = DLLSessao.TraduzPalavra("Valor") + ":"
        ' Same right-alignment as the description. With a 6-character "Valor:" label, the last 34
        ' characters are kept, so a value of "150,00" follows 28 spaces.
        linha = StrDup(40, " ") + lblVALOR_SERVICO.Text()
        linha = linha.Substring(linha.Length - (tamanhoLinha - texto.Length))

        impressao.AppendLine(FormataTexto(texto + linha, tamanhoLinha))

        'Num parcelas----------------------------------------------------------------------------------------
        texto = DLLSessao.TraduzPalavra("No de Parcelas") + ":"
        linha = StrDup(40, " ") & dtParcelas.Rows.Count
        linha = linha.Substring(linha.Length - (tamanhoLinha - texto.Length))

        impressao.AppendLine(FormataTexto(texto + linha, tamanhoLinha))

        'Dia de Vencto----------------------------------------------------------------------------------------
        texto = DLLSessao.TraduzPalavra("Vencimento") + ":"
        linha = StrDup(40, " ") + txtPARCELA_DIA_VENCTO.Text()
        linha = linha.Substring(linha.Length - (tamanhoLinha - texto.Length))

        impressao.AppendLine(FormataTexto(texto + linha, tamanhoLinha))

        'Juros--------------------------------------------------------------------------------------------
        texto = DLLSessao.TraduzPalavra("Juros") + ":"
        ' Uses the same interest text as the report, except that this test uses IsNullOrEmpty, so
        ' a whitespace-only rate prints as a rate.
        linha = StrDup(40, " ") + If(String.IsNullOrEmpty(txtJUROS_TAXA.Text), "(" + DLLSessao.TraduzPalavra("Sem Juros") + ")",
                                  cboJUROS_TIPO.SelectedItem.ToString + " - " + txtJUROS_TAXA.Text + " " + lblTEXTO_JUROS.Text)
        linha = linha.Substring(linha.Length - (tamanhoLinha - texto.Length))

        impressao.AppendLine(FormataTexto(texto + linha, tamanhoLinha))

        impressao.AppendLine(StrDup(tamanhoLinha, "-"))

        'Nome_Pessoas_NFolha----------------------------------------------------------------------------------------
        texto = FormataTexto(DLLSessao.RetornaNomeCampo("CONFIG_Nome_Pessoas_NFolha", "Nº Provisório"), 15) + ": "
        linha = StrDup(tamanhoLinha, " ") + dadosPessoa.NFolha
        linha = linha.Substring(linha.Length - (23))

        impressao.AppendLine(FormataTexto(texto + linha, tamanhoLinha))

        ' NOME DA PESSOA ------------------------------------------------------------------------------------------
        impressao.AppendLine(FormataTexto(dadosPessoa.Nome, tamanhoLinha))

        'Classificação----------------------------------------------------------------------------------------
        texto = FormataTexto(DLLSessao.TraduzPalavra("Classificação"), 15) + ": "
        ' Uses the same 17 + 23 layout as the number line, with the classification description
        ' looked up from the person's ClassificacaoID.
        linha = StrDup(tamanhoLinha, " ") + New Classificacoes(DLLSessao).RetornaDescricao(dadosPessoa.ClassificacaoID)
        linha = linha.Substring(linha.Length - (23))

        impressao.AppendLine(FormataTexto(texto + linha, tamanhoLinha))

        impressao.AppendLine(StrDup(tamanhoLinha, "-"))

        'DataValor----------------------------------------------------------------------------------------
        texto = FormataTexto(DLLSessao.TraduzPalavra("Data"), 20) + FormataTexto(DLLSessao.TraduzPalavra("Valor"), 17)
        impressao.AppendLine(FormataTexto(texto, tamanhoLinha))

        'Data e Valor Parcelas----------------------------------------------------------------------------------------
        Dim totalValorParcelas As Double = 0
        For Each Parcela As DataRow In dtParcelas.Rows
            totalValorParcelas += Parcela("valor").ToString()

            ' A 10-character date plus 10 spaces puts each value at column 21, under the "Valor"
            ' heading.
            texto = CType(Parcela("data"), DateTime).ToString("dd/MM/yyyy") + StrDup(10, " ")
            texto += AcertarSeparador(Parcela("valor"))

            impressao.AppendLine(FormataTexto(texto, tamanhoLinha))
        Next

        impressao.AppendLine(StrDup(tamanhoLinha, "-"))

        impressao.AppendLine(" ")

        'Total----------------------------------------------------------------------------------------
        texto = FormataTexto(DLLSessao.TraduzPalavra("Total") + ":", 10)
        texto += FormataTexto(dtParcelas.Rows.Count & "x", 10)
        texto += AcertarSeparador(totalValorParcelas)

        impressao.AppendLine(FormataTexto(texto, tamanhoLinha))

        impressao.AppendLine(" ")

        impressao.AppendLine(StrDup(tamanhoLinha, "-"))


        ' Ends the receipt with the session user's name and the current date and time.
        texto = DLLSessao.DadosUsuario.Nome + " " + Now.ToString("dd/MM/yyyy HH:mm:ss")
        impressao.AppendLine(FormataTexto(texto, tamanhoLinha))

        Return impressao.ToString()
    End Function

#End Region

End Class
