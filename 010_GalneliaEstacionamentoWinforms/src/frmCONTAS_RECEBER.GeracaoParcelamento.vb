' Supports the receivables screen with slip generation for the selected grid rows, an installment
' panel, a per-person refresh and a grid report. It also sets which edit fields are open by user
' permission and tracks edits with change flags. Generation stops at the first row that fails a
' check, then compares the count made with the count selected. Two panel tags carry mode between
' handlers: pnlCONTA.Tag is 0 for a new bill, and a non-Nothing pnlPARCELAMENTO.Tag means an
' existing grid row is being split. lnkPARCELAR_CONTA must set that tag before calling
' AbreParcelamento, because AbreParcelamento reads it.
Imports Galnelia.Comum
Imports Galnelia.ControlsNet
Imports Galnelia.Estacionamento

Partial Public Class frmCONTAS_RECEBER
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Walks the grid rows and creates one slip per selected row. The first failed check ends the
    ''' loop, so rows before it keep their new slips and rows after it are not tried. The result is
    ''' judged only by comparing nGerados with the number of selected rows.
    ''' </summary>
    Private Sub btnOK_GERACAO_Click(sender As Object, e As EventArgs) Handles btnOK_GERACAO.Click
        Dim nGerados As Integer
        Dim cMotivoErro, cLancamento As String
        Dim drGeracao As DataGridViewRow
        ' With no bank account chosen, only a warning is shown and nothing is read or written.
        If cboCONTA_GERACAO.SelectedIndex = -1 Then
            MsgBox(DLLSessao.TraduzPalavra("Selecione corretamente") & " " & DLLSessao.TraduzPalavra("uma") & " " & DLLSessao.TraduzPalavra("Conta Corrente"), MsgBoxStyle.Exclamation)
        Else
            Dim cReceber As New ContasReceber(DLLSessao)
            Dim stuCR As New ContasReceber.stuCONTA_RECEBER
            Dim cBoleto As New Boletos(DLLSessao)
            Dim dados As New Boletos.DadosBoleto
            Dim contacorrente As Integer = CInt(cboCONTA_GERACAO.SelectedValue)
            Dim cContaCorrente As New ContasCorrentes(DLLSessao)
            Dim stuContaCorrente As New ContasCorrentes.stuCONTA_CORRENTE
            Dim res As Boletos.ResultadoGravacaoBoleto

            nGerados = 0
            cLancamento = ""
            cMotivoErro = ""

            ' The account's GeraBoletos flag gates the whole run, and the method returns before
            ' any row is touched.
            cContaCorrente.LocalizarContaCorrente(contacorrente, stuContaCorrente)
            If Not stuContaCorrente.GeraBoletos Then
                MsgBox(DLLSessao.TraduzPalavra("A opção") & " '" & DLLSessao.TraduzPalavra("Gerar Boletos") & "' " + DLLSessao.TraduzPalavra("está desmarcada para esta conta corrente"), MsgBoxStyle.Exclamation)
                Return
            End If

            ' Rows are scanned in grid order and each is tested for Selected, so the failure
            ' message refers to the first failing row in display order.
            For Each drGeracao In dgvGRADE.Rows
                If drGeracao.Selected Then
                    ' The row's service name is stored before its checks, so the final message can
                    ' name the row that stopped the loop.
                    cLancamento = drGeracao.Cells("servico").Value.ToString
                    If CBool(drGeracao.Cells("quitado").Value) Then
                        cMotivoErro = DLLSessao.TraduzPalavra("valor da conta já está quitado")
                        Exit For
                    End If
                    ' Any non-empty text in the paid cell counts as a payment and blocks the row.
                    If Not String.IsNullOrEmpty(drGeracao.Cells("valor_pago").Value.ToString) Then
                        cMotivoErro = DLLSessao.TraduzPalavra("existem valores pagos para esta conta")
                        Exit For
                    End If

                    ' Amount and slip id come from the stored record found by the row's id, not
                    ' from the grid cells.
                    cReceber.LocalizarContaReceber(CInt(drGeracao.Cells("id").Value), stuCR)
                    If stuCR.Valor <= 0 Then
                        cMotivoErro = DLLSessao.TraduzPalavra("valor negativo ou igual a zero")
                        Exit For
                    End If

                    ' A positive BoletoID means a slip is already linked, which prevents a second
                    ' slip for the same bill.
                    If stuCR.BoletoID > 0 Then
                        cMotivoErro = DLLSessao.TraduzPalavra("boleto já foi gerado para esta conta")
                        Exit For
                    End If

                    ' The same DadosBoleto instance is reused for every row, and these four fields
                    ' are overwritten on each pass.
                    dados.Data = stuCR.Vencimento
                    dados.Status = Boletos.TipoStatus.APagar
                    dados.Valor = stuCR.Valor
                    dados.ContaCorrenteId = contacorrente

                    ' On Sucesso, the id of the last inserted slip is written back to the bill so
                    ' the BoletoID check blocks a later duplicate. Any result not listed leaves
                    ' nGerados unchanged without setting a reason.
                    res = cBoleto.IncluirBoleto(dados, True)
                    Select Case res
                        Case Boletos.ResultadoGravacaoBoleto.RegistroInexistente
                            cMotivoErro = DLLSessao.TraduzPalavra("registro não encontrado")
                        Case Boletos.ResultadoGravacaoBoleto.Sucesso
                            stuCR.BoletoID = cBoleto.RetornaUltimoId
                            cReceber.AlterarContaReceber(stuCR.ID, stuCR)
                            nGerados += 1
                    End Select
                End If
            Next
            ' For example, with 3 rows selected and the second already paid, the first gets a
            ' slip, the loop stops, and the message reads 1 of 3. The panel stays open so the user
            ' can retry. It closes only when every selected row succeeded.
            If nGerados <> dgvGRADE.SelectedRows.Count Then
                MessageBox.Show(String.Concat(New String() {DLLSessao.TraduzPalavra("Não foi possível gerar o boleto para a conta"), " '", cLancamento, "'" & vbCrLf, DLLSessao.TraduzPalavra("Motivo"), ": ", cMotivoErro, vbCrLf,
                   DLLSessao.TraduzPalavra("Foram gerados"), " ", nGerados.ToString, " ", DLLSessao.TraduzPalavra("de"), " ", dgvGRADE.SelectedRows.Count.ToString, " ", DLLSessao.TraduzPalavra("registros selecionados")}), DLLSessao.TituloAplicacao, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Else
                MsgBox(DLLSessao.TraduzPalavra("Boletos gerados com êxito"), MsgBoxStyle.Information)
                pnlCONTA_GERACAO.Visible = False
            End If
            ' The grid reloads in both outcomes so the new slip links show.
            btnATUALIZAR_Click(Nothing, Nothing)
        End If
    End Sub

    Private Sub btnCANCELAR_GERACAO_Click(sender As Object, e As EventArgs) Handles btnCANCELAR_GERACAO.Click
        pnlCONTA_GERACAO.Visible = False
    End Sub

    ''' <summary>
    ''' Selects the person in cboNOME and adds a row with the id and name to dtPESSOAS if the id is
    ''' missing, then searches again. It sets the date range and reloads the grid.
    ''' </summary>
    Public Sub InformaPessoa(ByVal PessoaID As Integer, Optional ByVal data As Date = Nothing)
        'Informa pessoa
        Procura_Item_Combo(cboNOME, PessoaID.ToString)
        If cboNOME.SelectedIndex = -1 Then
            Dim cPessoas As New Pessoas(DLLSessao)
            ' The combo is enabled here so the added person can be shown as selected.
            cboNOME.Enabled = True
            dtPESSOAS.Rows.Add(PessoaID, cPessoas.RetornaNome(PessoaID))
            Procura_Item_Combo(cboNOME, PessoaID.ToString)
        End If

        'Informa mês
        If data = Nothing Then
            Dim dataAtual = Now.Date
            Dim dataInicial = dataAtual.AddMonths(-12)
            mskDATA_INI.Text = "01/" & dataInicial.ToString("MM/yyyy")
            ' DaysInMonth gives the last day number, zero-padded, so a 30-day month ends on
            ' 30/MM/yyyy.
            mskDATA_FIM.Text = DateTime.DaysInMonth(Now.Year, Now.Month).ToString("00") & Now.ToString("/MM/yyyy")
        Else
            ' A given date produces a single-day range.
            mskDATA_INI.Text = data.ToString("dd/MM/yyyy")
            mskDATA_FIM.Text = data.ToString("dd/MM/yyyy")
        End If

        btnATUALIZAR_Click(Nothing, Nothing)
    End Sub

    ''' <summary>
    ''' The button is disabled and the wait cursor is forced to paint with DoEvents before the
    ''' report loads, which blocks a second click during the build.
    ''' </summary>
    Private Sub btnIMPRIMIR_RELATORIO_Click(sender As Object, e As EventArgs) Handles btnIMPRIMIR_RELATORIO.Click
        btnIMPRIMIR_RELATORIO.Enabled = False

        Cursor.Current = Cursors.WaitCursor
        Application.DoEvents()

        Using rel As New Stimulsoft.Report.StiReport
            rel.Load(My.Resources.rel_contas_receber_tela)
            ' The report uses the grid's current DataSource, so it prints exactly the rows that
            ' are loaded, with any filtering already applied.
            rel.RegData("datatable", dgvGRADE.DataSource)

            rel.Dictionary.Variables("SubTitulo").Value = subtitulo
            rel.Dictionary.Variables("palavraSim").Value = DLLSessao.TraduzPalavra("Sim")
            rel.Dictionary.Variables("palavraNao").Value = DLLSessao.TraduzPalavra("Não")

            ' Synchronize runs after the variables are set so the dictionary matches the
            ' registered data.
            rel.Dictionary.Synchronize()

            ' The last argument is true when the system is not registered.
            ConfiguraRelatorio(rel, logo, DLLSessao.CaminhoApp, NomePrograma, Not DLLSessao.EhSistemaRegistrado)
            TraduzRelatorio(rel, DLLSessao)
            MsgTestaSistemaRegistrado()
            Cursor.Current = Cursors.Default
            ' The Using block disposes the report after Show returns, and the button is re-enabled
            ' after that.
            rel.Show(True)
        End Using

        btnIMPRIMIR_RELATORIO.Enabled = True
    End Sub

    Private Sub cboTIPO_IMPRESSAO_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboTIPO_IMPRESSAO.SelectedIndexChanged
        ' Index 0 uses the receipt-jump counter. Other indexes use the half-sheet option and
        ' enable cboVIAS, which this handler never disables again.
        If cboTIPO_IMPRESSAO.SelectedIndex = 0 Then
            nudSALTORECIBO.Enabled = True
            chkIMPRIMIR_MEIAFOLHA.Visible = False
            nudSALTORECIBO.Visible = True
        Else
            cboVIAS.Enabled = True
            nudSALTORECIBO.Enabled = False
            chkIMPRIMIR_MEIAFOLHA.Visible = True
            nudSALTORECIBO.Visible = False
        End If
    End Sub

    Private Sub cboSERVICO_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboSERVICO.SelectedIndexChanged
        ' The flag is set before the value is filled, and the product fields are cleared because a
        ' service bill has no quantity or unit price.
        alterou_conta = True

        txtPRODUTO_VALOR_UNITARIO.Text = ""
        txtPRODUTO_QUANTIDADE.Text = ""

        If cboSERVICO.SelectedIndex <> -1 Then
            ' Only a new bill (tag 0) takes its amount from the service's catalog value. An
            ' existing bill keeps its stored amount.
            If CInt(pnlCONTA.Tag) = 0 Then txtVALOR.Text = AcertaSeparador(CType(cboSERVICO.SelectedItem, DataRowView).Item("valor"))
        End If
    End Sub

    Private Sub mskDATA_TextChanged(sender As Object, e As EventArgs) Handles mskDATA.TextChanged
        alterou_conta = True
    End Sub

    Private Sub txtVALOR_TextChanged(sender As Object, e As EventArgs) Handles txtVALOR.TextChanged
        alterou_conta = True
    End Sub

    Private Sub txtOBS_TextChanged(sender As Object, e As EventArgs) Handles txtOBS.TextChanged
        alterou_conta = True
    End Sub

    ''' <summary>
    ''' After the payment is removed, the status text depends on the due date. A bill due today
    ''' counts as not yet due, and only earlier dates show as late.
    ''' </summary>
    Private Sub lnkDESQUITAR_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles lnkDESQUITAR.LinkClicked
        If MsgBox(DLLSessao.TraduzPalavra("Tem certeza que deseja remover a quitação da conta selecionada?"), MsgBoxStyle.Question Or MsgBoxStyle.YesNo) = vbYes Then
            Dim cReceber As New ContasReceber(DLLSessao)
            cReceber.DesquitarConta(CInt(pnlCONTA.Tag))

            If CDate(mskDATA.Text) >= Now.Date Then
                txtQUITADO.Text = DLLSessao.TraduzPalavra("A Vencer")
            Else
                txtQUITADO.Text = DLLSessao.TraduzPalavra("Em Atraso")
            End If

            HabilitaCampos(True)
            CarregaDados(True)
            lnkDESQUITAR.Visible = False

            ' Fine and interest are recomputed on m_dadosConta after CarregaDados, because the
            ' bill is open again.
            cReceber.CalcularMultaJuros(m_dadosConta)
            txtMULTA_JUROS.Text = AcertaSeparador(m_dadosConta.MultaJuros)
        End If
    End Sub

    ''' <summary>
    ''' Sets field editability from Habilitar, except for a non-admin editing an existing bill (tag
    ''' not 0). Without PermiteAlterarContas those fields are locked whatever Habilitar says.
    ''' Without PermiteAlterarPagtos the payment button stays disabled.
    ''' </summary>
    Private Sub HabilitaCampos(Habilitar As Boolean)
        Dim bEditarPagamento As Boolean = False
        Dim bEditarContas As Boolean = False
        ' The notes field is reset to editable on every call and is locked again only on the
        ' restricted path.
        txtOBS.ReadOnly = False

        If Not DLLSessao.DadosUsuario.Administrador And CInt(pnlCONTA.Tag) <> 0 Then
            If Not DLLSessao.DadosUsuario.PermiteAlterarContas Then
                cboSERVICO.Enabled = False
                mskDATA.ReadOnly = True
                btnDATA.Enabled = False
                txtVALOR.ReadOnly = True
                cboPRODUTO.Enabled = False
                txtOBS.ReadOnly = True
                txtPRODUTO_VALOR_UNITARIO.ReadOnly = True
                txtPRODUTO_QUANTIDADE.ReadOnly = True

                ' Despite its name, a true bEditarContas means the bill fields are locked, so the
                ' Habilitar block below is skipped for them.
                bEditarContas = True
            End If
            If Not DLLSessao.DadosUsuario.PermiteAlterarPagtos Then bEditarPagamento = True
        End If
        If Not bEditarContas Then
            cboSERVICO.Enabled = Habilitar
            cboPRODUTO.Enabled = Habilitar
            mskDATA.ReadOnly = Not Habilitar
            btnDATA.Enabled = Habilitar
            txtVALOR.ReadOnly = Not Habilitar
        End If
        If bEditarPagamento Then
            btnPAGAMENTO_OK.Enabled = False
        Else
            btnPAGAMENTO_OK.Enabled = Habilitar
        End If
        ' The add and remove payment flags follow Habilitar even for restricted users.
        incluir_pagto_enabled = Habilitar
        excluir_pagto_enabled = Habilitar
        ' Each back color mirrors the final ReadOnly state, so a locked field looks disabled.
        If mskDATA.ReadOnly Then
            mskDATA.BackColor = Color.FromName("Control")
        Else
            mskDATA.BackColor = Color.FromName("Window")
        End If
        If txtVALOR.ReadOnly Then
            txtVALOR.BackColor = Color.FromName("Control")
        Else
            txtVALOR.BackColor = Color.FromName("Window")
        End If
        If txtOBS.ReadOnly Then
            txtOBS.BackColor = Color.FromName("Control")
        Else
            txtOBS.BackColor = Color.FromName("Window")
        End If
        cboTIPO_CONTA.Enabled = Habilitar
        ' Index 0 is the service type, which has no quantity or unit price, so those fields stay
        ' disabled.
        If cboTIPO_CONTA.SelectedIndex <> 0 Then
            txtPRODUTO_QUANTIDADE.Enabled = Habilitar
            txtPRODUTO_VALOR_UNITARIO.Enabled = Habilitar
        Else
            txtPRODUTO_QUANTIDADE.Enabled = False
            txtPRODUTO_VALOR_UNITARIO.Enabled = False
        End If
    End Sub

    Private Sub chkCALC_JUROS_CheckedChanged(sender As Object, e As EventArgs) Handles chkCALC_JUROS.CheckedChanged
        If chkCALC_JUROS.Checked = True Then
            txtJUROS_TAXA.Enabled = True
            cboJUROS_TIPO.Enabled = True
        Else
            txtJUROS_TAXA.Enabled = False
            ' The rate is cleared when interest is turned off, so an old rate does not remain once
            ' the box is checked again.
            txtJUROS_TAXA.Clear()
            cboJUROS_TIPO.Enabled = False
        End If
    End Sub

    Private Sub txtJUROS_TAXA_LostFocus(sender As Object, e As EventArgs) Handles txtJUROS_TAXA.LostFocus
        Dim txt As secTEXT
        txt = txtJUROS_TAXA
        txt.Text = AcertaSeparador(txt.Text)
        ' Only the leftmost MaxLength characters are kept. With MaxLength 5, "123,45" becomes
        ' "123,4".
        If txt.Text.Length > txt.MaxLength Then
            txt.Text = txt.Text.Substring(0, txt.MaxLength)
        End If
    End Sub

    ''' <summary>
    ''' When an existing bill is being split, the value shown is the selected grid row's amount.
    ''' Otherwise it is the chosen catalog item's value.
    ''' </summary>
    Private Sub cboPARCELA_SERVICO_PRODUTO_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboPARCELA_SERVICO_PRODUTO.SelectedIndexChanged
        If cboPARCELA_SERVICO_PRODUTO.SelectedIndex <> -1 Then
            If pnlPARCELAMENTO.Tag IsNot Nothing Then
                lblVALOR_SERVICO.Text = AcertaSeparador(dgvGRADE.SelectedRows(0).Cells("valor").Value)
            Else
                lblVALOR_SERVICO.Text = AcertaSeparador(CType(cboPARCELA_SERVICO_PRODUTO.SelectedItem, DataRowView).Item("valor"))
            End If
        End If
    End Sub

    Private Sub lnkPARCELAR_CONTA_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles lnkPARCELAR_CONTA.LinkClicked
        If dgvGRADE.SelectedRows.Count = 0 Then
            MsgBox(DLLSessao.TraduzPalavra("Selecione uma conta corretamente"), MsgBoxStyle.Exclamation)
            Return
        End If

        ' Only the first selected row is checked. A paid bill cannot be split.
        If CBool(dgvGRADE.SelectedRows(0).Cells("quitado").Value) Then
            MsgBox(DLLSessao.TraduzPalavra("Não é possível parcelar uma conta já quitada"), MsgBoxStyle.Exclamation)
            Return
        End If

        ' The tag marks existing-bill mode, and it must be set before AbreParcelamento runs
        ' because that method branches on it.
        pnlPARCELAMENTO.Tag = 1
        AbreParcelamento()

    End Sub

    ''' <summary>
    ''' Requires the installment password. It then resets every installment input and opens the
    ''' panel in one of two modes, based on pnlPARCELAMENTO.Tag.
    ''' </summary>
    Private Sub AbreParcelamento()
        If Not Testa_Senha(Usuarios.TipoSenha.ParcelasPagamento) Then Return
        dtPARCELAS.Rows.Clear()
        ' Setting index 0 raises the value handler, which also reads the tag to choose where the
        ' value comes from.
        If cboPARCELA_SERVICO_PRODUTO.Items.Count > 0 Then cboPARCELA_SERVICO_PRODUTO.SelectedIndex = 0
        cboJUROS_TIPO.SelectedIndex = 0

        txtPARCELA_NUMERO.Text = ""
        txtPARCELA_DIA_VENCTO.Text = ""
        chkCALC_JUROS.Checked = False
        chkPARCELAS_ARREDONDAR.Checked = False
        pnlPARCELAMENTO.BringToFront()
        pnlPARCELAMENTO.Visible = True
        ' The grid is disabled while the panel is open so the selected row used here cannot
        ' change.
        dgvGRADE.Enabled = False
        lblPARCELA_TOTAL.Text = "0,00"
        cboTIPO_PARCELAMENTO.SelectedIndex = 0
        txtVALOR_PRIMEIRA_PARCELA.Text = ""
        chkVALOR_ESPECIAL_PRIMEIRA_PARCELA.Checked = False
        chkLANCAR_JA_QUITADAS.Checked = False
        chkIMPRIMIR_DADOS_DO_PARCELAMENTO.Checked = False

        If pnlPARCELAMENTO.Tag IsNot Nothing Then
            Dim stuCR As New ContasReceber.stuCONTA_RECEBER
            Dim cReceber As New ContasReceber(DLLSessao)
            cReceber.LocalizarContaReceber(CInt(dgvGRADE.SelectedRows(0).Cells("id").Value), stuCR)

            pnlCOMBO.Visible = False
            pnlTEXT.Visible = True

            pnlTEXT.Location = pnlCOMBO.Location

            ' A stored product id above 0 selects the product type (index 1). The type combo is
            ' then locked so it matches the bill.
            cboTIPO_PARCELAMENTO.SelectedIndex = If(stuCR.ProdutoID > 0, 1, 0)
            cboTIPO_PARCELAMENTO.Enabled = False

            txtSERVICO_DATA_VALOR.Text = dgvGRADE.SelectedRows(0).Cells("servico").Value.ToString + " - " + CDate(dgvGRADE.SelectedRows(0).Cells("vencimento").Value).ToString("dd/MM/yyyy") & " - R$ " & AcertaSeparador(dgvGRADE.SelectedRows(0).Cells("valor").Value)
            ' FindString matches by prefix, so the first item whose text starts with the row's
            ' service name is selected.
            cboPARCELA_SERVICO_PRODUTO.SelectedIndex = cboPARCELA_SERVICO_PRODUTO.FindString(dgvGRADE.SelectedRows(0).Cells("servico").Value.ToString)
            txtPARCELA_NUMERO.Focus()
        Else
            cboPARCELA_SERVICO_PRODUTO.Enabled = True

            pnlCOMBO.Visible = True
            pnlTEXT.Visible = False

            ' The handler is called directly because setting SelectedIndex to the same value does
            ' not raise the event, and the value label must still be filled.
            cboPARCELA_SERVICO_PRODUTO_SelectedIndexChanged(Nothing, Nothing)
            cboPARCELA_SERVICO_PRODUTO.Focus()

        End If

        cboPARCELA_SERVICO_PRODUTO.Focus()
    End Sub

    Private Sub TesteUsuarioDataPagto()
        ' Only administrators may change the payment date.
        mskDATA_PAGO.Enabled = DLLSessao.DadosUsuario.Administrador
        btnDATA_PAGO.Visible = DLLSessao.DadosUsuario.Administrador
    End Sub

    Public Sub ArrumaPropagandaContasReceber()
        Dim nPos As Integer
        Dim rProp As DataRow
        ' Looks up the ad row for this screen. The label's Tag holds the text "id;link", which the
        ' click handler passes on.
        nPos = Procura_Item_Datatable(DLLSessao.dtPropagandas, "tela", TelaPropaganda.ContasReceber)
        If nPos <> -1 Then
            rProp = DLLSessao.dtPropagandas.Rows(nPos)
            lblLINK_PROPAGANDA.Tag = CStr(rProp("id")) + ";" + rProp("link").ToString
            lblLINK_PROPAGANDA.Text = rProp("texto").ToString
            lblLINK_PROPAGANDA.ForeColor = ServicosOnline.RetornaCorPropaganda(CInt(rProp("cor_rgb")))
            rProp = Nothing

            ' The grid is made 13 pixels shorter to make room for the visible link label.
            dgvGRADE.Height = dgvGRADE.Height - 13
            lblLINK_PROPAGANDA.Visible = True
        Else
            lblLINK_PROPAGANDA.Visible = False
            lblLINK_PROPAGANDA.Tag = Nothing
        End If
    End Sub

    Private Sub lblLINK_PROPAGANDA_Click(sender As Object, e As EventArgs) Handles lblLINK_PROPAGANDA.Click
        ProcessaClickPropaganda(lblLINK_PROPAGANDA.Tag.ToString)
    End Sub

    Private Sub cboTIPO_CONTA_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboTIPO_CONTA.SelectedIndexChanged
        alterou_produto = True
        txtPRODUTO_VALOR_UNITARIO.Text = ""
        ' Index 1 is product and index 0 is service. Each control's visibility and enabled state
        ' follow that choice.
        txtPRODUTO_VALOR_UNITARIO.Enabled = cboTIPO_CONTA.SelectedIndex = 1
        lblPRODUTO_VALOR_UNITARIO.Enabled = cboTIPO_CONTA.SelectedIndex = 1
        txtPRODUTO_QUANTIDADE.Text = ""
        txtPRODUTO_QUANTIDADE.Enabled = cboTIPO_CONTA.SelectedIndex = 1
        lblPRODUTO_QUANTIDADE.Enabled = cboTIPO_CONTA.SelectedIndex = 1

        cboPRODUTO.Visible = cboTIPO_CONTA.SelectedIndex = 1
        cboPRODUTO.Enabled = cboTIPO_CONTA.SelectedIndex = 1

        cboSERVICO.Visible = cboTIPO_CONTA.SelectedIndex = 0
        cboSERVICO.Enabled = cboTIPO_CONTA.SelectedIndex = 0

        ' The first item is selected and its handler called directly, because the event does not
        ' fire if the index was already 0.
        If cboSERVICO.Items.Count > 0 And cboTIPO_CONTA.SelectedIndex = 0 Then
            cboSERVICO.SelectedIndex = 0
            cboSERVICO_SelectedIndexChanged(sender, e)
        End If

        If cboPRODUTO.Items.Count > 0 And cboTIPO_CONTA.SelectedIndex = 1 Then
            cboPRODUTO.SelectedIndex = 0
            cboPRODUTO_SelectedIndexChanged(sender, e)
        End If
    End Sub

    ''' <summary>
    ''' For a new bill, picking a product fills its sale price, a quantity of 1, and a total equal
    ''' to that price. For an existing bill, the fields are filled only when both are empty, using a
    ''' quantity of 1 and the current total as the unit price.
    ''' </summary>
    Private Sub cboPRODUTO_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboPRODUTO.SelectedIndexChanged
        alterou_conta = True

        If cboPRODUTO.SelectedIndex <> -1 Then
            ' On an existing bill this lets btnREG_OK return a replaced product to stock, as
            ' a change of the account type does.
            alterou_produto = True
            If CInt(pnlCONTA.Tag) = 0 Then
                txtPRODUTO_VALOR_UNITARIO.Text = AcertaSeparador(CType(cboPRODUTO.SelectedItem, DataRowView).Item("valor_venda"))
                txtPRODUTO_QUANTIDADE.Text = AcertaSeparador("1")
                txtVALOR.Text = txtPRODUTO_VALOR_UNITARIO.Text()
            Else
                If txtPRODUTO_QUANTIDADE.Text = String.Empty And txtPRODUTO_VALOR_UNITARIO.Text = String.Empty Then
                    txtPRODUTO_QUANTIDADE.Text = AcertaSeparador("1")
                    txtPRODUTO_VALOR_UNITARIO.Text = txtVALOR.Text
                End If
            End If
        End If
    End Sub
End Class
