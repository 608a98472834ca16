' Collects the parameters for a cash flow report, checks them, fetches the data through Relatorios
' and shows it in a Stimulsoft report. The parameters are the date kind, the period, the bank
' account, the movement filter, the report style and several options. On load the screen is
' positioned and translated, the combos are filled with translated choices, and a fixed opening
' balance saved in user settings is restored. OK runs ConsisteDados, then uses the style index to
' pick one of three data methods and the matching template, passing the fixed balance or Nothing.
' After the report is shown, the balance choice is written back to settings. The change handlers
' for date kind and style keep the dependent checkboxes enabled or cleared to match.
Imports Galnelia.Estacionamento
Imports Galnelia.Comum

Public Class frmREL_FLUXO_CAIXA
#Region "FORM"
    ''' <summary>
    ''' Forces a garbage collection once the form has closed; nothing else is released here.
    ''' </summary>
    Private Sub frmREL_FLUXO_CAIXA_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        GC.Collect()
    End Sub

    Private Sub frmREL_FLUXO_CAIXA_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        AjustaTela()
        EncheCombos()
        CarregarDados()
    End Sub

    Private Sub AjustaTela()
        Me.Location = New System.Drawing.Point(10, 10)
        DLLSessao.TraduzTela(Me, ToolTip1, False, False)
        ' This runs after TraduzTela, so the 8-pixel offset is measured from Label1's width once
        ' its text has been translated.
        lblSTATUS.Left = Label1.Left + Label1.Width + 8
        modPRINCIPAL.CentralizaObjeto(pnlSALDO, Me)
    End Sub

    Private Sub EncheCombos()
        Dim LB As New Consultas(DLLSessao)

        ' Index 0 is forecast and index 1 is realised; the index is passed as-is to the report
        ' methods and tested in cboTIPO_DATA_SelectedIndexChanged and
        ' cboTIPO_REL_SelectedIndexChanged.
        cboTIPO_DATA.DataSource = New String() {DLLSessao.TraduzPalavra("Previsto", False, False), DLLSessao.TraduzPalavra("Realizado", False, False)}
        cboTIPO_DATA.SelectedIndex = 0

        ' The account id is the ValueMember that btnOK converts with CInt; an empty table leaves
        ' SelectedIndex at -1, which ConsisteDados rejects.
        Dim resDt As DataTable = LB.RetornaTabela("select id, descricao from contas_correntes order by descricao", 0, False)
        cboCONTA_CORRENTE.DataSource = resDt
        cboCONTA_CORRENTE.DisplayMember = "descricao"
        cboCONTA_CORRENTE.ValueMember = "id"
        If cboCONTA_CORRENTE.Items.Count > 0 Then
            cboCONTA_CORRENTE.SelectedIndex = 0
        End If

        ' The index (0 all, 1 receivable only, 2 payable only) goes straight to the report
        ' methods, so this order must not change.
        cboTIPO_MOVIMENTACOES.DataSource = New String() {DLLSessao.TraduzPalavra("Todas", False, False), DLLSessao.TraduzPalavra("Somente Contas a Receber", False, False), DLLSessao.TraduzPalavra("Somente Contas a Pagar", False, False)}
        cboTIPO_MOVIMENTACOES.SelectedIndex = 0

        ' btnOK and cboTIPO_REL_SelectedIndexChanged test these positions by number, with index 2
        ' meaning the chart.
        cboTIPO_REL.DataSource = New String() {DLLSessao.TraduzPalavra("Relatório Analítico", False, False),
                                               DLLSessao.TraduzPalavra("Relatório Simples", False, False),
                                               DLLSessao.TraduzPalavra("Gráfico de Evolução Diária", False, False)}
        cboTIPO_REL.SelectedIndex = 0
    End Sub

    Private Sub GravarDados()
        ' Saving an empty string makes CarregarDados see a non-numeric value on the next load and
        ' select automatic calculation.
        If optVALOR_FIXO_SALDO.Checked Then
            My.Settings.ValorFixoSaldoFluxoDeCaixa = txtSALDO_INICIAL.Text
        Else
            My.Settings.ValorFixoSaldoFluxoDeCaixa = String.Empty
        End If
    End Sub

    Private Sub CarregarDados()
        ' A stored numeric value such as "1500" checks the fixed-balance option and refills the
        ' box; anything else falls back to automatic calculation.
        If IsNumeric(My.Settings.ValorFixoSaldoFluxoDeCaixa) Then
            optVALOR_FIXO_SALDO.Checked = True
            txtSALDO_INICIAL.Text = My.Settings.ValorFixoSaldoFluxoDeCaixa
        Else
            optCALCULO_AUTOMATICO.Checked = True
        End If
    End Sub

    Private Sub btnDATA_INI_Click(sender As Object, e As System.EventArgs) Handles btnDATA_INI.Click
        ' One calendar serves both date fields; Tag records which box receives the pick, and the
        ' two buttons differ only in that tag and the left position.
        mc.Left = 230
        mc.Top = 105
        mc.Tag = "ini"
        ' The calendar starts on the box's current date only when that text parses; otherwise it
        ' keeps its last selection.
        If IsDate(mskDATA_INI.Text) Then
            mc.SetDate(CDate(mskDATA_INI.Text))
        End If
        mc.BringToFront()
        mc.Visible = True
    End Sub

    Private Sub btnDATA_FIM_Click(sender As Object, e As System.EventArgs) Handles btnDATA_FIM.Click
        mc.Left = 235
        mc.Top = 105
        mc.Tag = "fim"
        If IsDate(mskDATA_FIM.Text) Then
            mc.SetDate(CDate(mskDATA_FIM.Text))
        End If
        mc.BringToFront()
        mc.Visible = True
    End Sub

    Private Sub mc_DateSelected(sender As Object, e As System.Windows.Forms.DateRangeEventArgs) Handles mc.DateSelected
        ' The date is written as dd/MM/yyyy into the box named by the last button's tag, and the
        ' calendar is then hidden.
        Select Case mc.Tag.ToString
            Case "ini"
                mskDATA_INI.Text = mc.SelectionStart.ToString("dd/MM/yyyy")
            Case "fim"
                mskDATA_FIM.Text = mc.SelectionStart.ToString("dd/MM/yyyy")
        End Select
        mc.Visible = False
    End Sub

    Private Sub btnCANCELAR_Click(sender As System.Object, e As System.EventArgs) Handles btnCANCELAR.Click
        Me.Close()
    End Sub

    Private Function ConsisteDados() As Boolean
        ' Each check shows a translated message, focuses the offending control and stops at the
        ' first failure; a date such as 31/12/1969 fails the 1970 floor.
        If Not IsDate(mskDATA_INI.Text) OrElse CDate(mskDATA_INI.Text).Year < 1970 Then
            MsgBox(DLLSessao.TraduzPalavra("Preencha a data corretamente", False, False), MsgBoxStyle.Exclamation)
            mskDATA_INI.Focus()
            Return False
        End If

        If Not IsDate(mskDATA_FIM.Text) OrElse CDate(mskDATA_FIM.Text).Year < 1970 Then
            MsgBox(DLLSessao.TraduzPalavra("Preencha a data corretamente", False, False), MsgBoxStyle.Exclamation)
            mskDATA_FIM.Focus()
            Return False
        End If

        ' Equal start and end dates pass; only a start after the end is rejected.
        If CDate(mskDATA_INI.Text) > CDate(mskDATA_FIM.Text) Then
            MsgBox(DLLSessao.TraduzPalavra("A data inicial não pode ser maior do que a data final", False, False), MsgBoxStyle.Exclamation)
            mskDATA_INI.Focus()
            Return False
        End If

        ' This is checked even for forecast, where the combo is disabled but its value is still
        ' sent to the report.
        If cboCONTA_CORRENTE.SelectedIndex = -1 Then
            MsgBox(DLLSessao.TraduzPalavra("Preencha o campo", False, False) & " '" & DLLSessao.TraduzPalavra("Conta Corrente", False, False) & "' " & DLLSessao.TraduzPalavra("corretamente", False, False).ToLower, MsgBoxStyle.Exclamation)
            cboCONTA_CORRENTE.Focus()
            Return False
        End If

        ' The balance is only checked under the fixed option, and the panel is reopened so the
        ' focused box is visible.
        If optVALOR_FIXO_SALDO.Checked AndAlso Not IsNumeric(txtSALDO_INICIAL.Text) Then
            MsgBox(DLLSessao.TraduzPalavra("Preencha o campo", False, False) & " '" & DLLSessao.TraduzPalavra("Saldo Inicial", False, False) & "' " & DLLSessao.TraduzPalavra("corretamente", False, False).ToLower, MsgBoxStyle.Exclamation)
            pnlSALDO.Visible = True
            txtSALDO_INICIAL.Focus()
            Return False
        End If

        Return True
    End Function

#End Region

    Private Sub btnOK_Click(sender As Object, e As System.EventArgs) Handles btnOK.Click
        If Not ConsisteDados() Then Return

        Dim lb As New Relatorios(DLLSessao)
        Dim retorno As New Relatorios.stuRELATORIO
        ' Nothing means automatic calculation; this value goes both to the data method and to the
        ' UltimoSaldo report variable.
        Dim ultimoSaldo As Double? = Nothing

        ' ConsisteDados has already confirmed that the text is numeric under this option.
        If optVALOR_FIXO_SALDO.Checked Then ultimoSaldo = CDbl(txtSALDO_INICIAL.Text)

        ' The report style index picks both the data method and the template loaded below. Both lists
        ' must follow the order given in EncheCombos: 0 detailed, 1 simple, 2 chart.
        If cboTIPO_REL.SelectedIndex = 0 Then
            ' Only the detailed method also receives the grouping flag.
            retorno =
            lb.DtRelFluxoCaixaAnalitico(cboTIPO_DATA.SelectedIndex,
                                        CDate(mskDATA_INI.Text),
                                        CDate(mskDATA_FIM.Text),
                                        CInt(cboCONTA_CORRENTE.SelectedValue),
                                        cboTIPO_MOVIMENTACOES.SelectedIndex,
                                        ultimoSaldo,
                                        chkBOM_PARA.Checked,
                                        chkAGRUPAR_TIPO_PAGAMENTO.Checked
                                        )
        ElseIf cboTIPO_REL.SelectedIndex = 1 Then
            retorno =
            lb.DtRelFluxoCaixaSimples(cboTIPO_DATA.SelectedIndex,
                                      CDate(mskDATA_INI.Text),
                                      CDate(mskDATA_FIM.Text),
                                      CInt(cboCONTA_CORRENTE.SelectedValue),
                                      cboTIPO_MOVIMENTACOES.SelectedIndex,
                                      ultimoSaldo,
                                      chkBOM_PARA.Checked
                                      )
        ElseIf cboTIPO_REL.SelectedIndex = 2 Then
            ' The chart method takes chkBOM_PARA before the balance, unlike the other two calls.
            retorno =
            lb.DtRelFluxoCaixaGrafico(cboTIPO_DATA.SelectedIndex,
                                      CDate(mskDATA_INI.Text),
                                      CDate(mskDATA_FIM.Text),
                                      CInt(cboCONTA_CORRENTE.SelectedValue),
                                      cboTIPO_MOVIMENTACOES.SelectedIndex,
                                      chkBOM_PARA.Checked,
                                      ultimoSaldo
                                      )
        End If

        ' The report object is disposed when Show returns and the Using block ends.
        Using Report As New Stimulsoft.Report.StiReport()
            If cboTIPO_REL.SelectedIndex = 0 Then
                ' The grouped template can only apply to detailed reports on realised dates,
                ' because the style handler clears the box for every other combination.
                If chkAGRUPAR_TIPO_PAGAMENTO.Checked Then
                    Report.Load(My.Resources.rel_fluxo_caixa_analitico_agrupado)
                Else
                    Report.Load(My.Resources.rel_fluxo_caixa_analitico)
                End If
            ElseIf cboTIPO_REL.SelectedIndex = 1 Then
                Report.Load(My.Resources.rel_fluxo_caixa_simples)
            ElseIf cboTIPO_REL.SelectedIndex = 2 Then
                Report.Load(My.Resources.rel_fluxo_caixa_grafico)
            End If

            ' Each template is bound to the data under the name "datatable", and all three
            ' branches register it under that name.
            Report.RegData("datatable", retorno.DataTable)
            Report.Dictionary.Variables("SubTitulo").Value = retorno.Subtitulo

            ' The chart template is given neither UltimoSaldo nor UsarCores.
            If cboTIPO_REL.SelectedIndex <> 2 Then ' não estamos no gráfico
                Report.Dictionary.Variables("UltimoSaldo").ValueObject = ultimoSaldo
                Report.Dictionary.Variables("UsarCores").ValueObject = chkUSAR_CORES.Checked
            End If

            ' The dictionary is synchronised after data and variables are set, before the report
            ' is configured and translated.
            Report.Dictionary.Synchronize()
            ' The last argument is True when the system is not registered.
            modPUBLICO.ConfiguraRelatorio(Report, retorno.Logo, DLLSessao.CaminhoApp, modPRINCIPAL.NomePrograma, Not DLLSessao.EhSistemaRegistrado)
            modPUBLICO.TraduzRelatorio(Report, DLLSessao)
            modPRINCIPAL.MsgTestaSistemaRegistrado()
            Report.Show(True)
        End Using

        ' Settings are only saved after validation passes and the report has been built and shown;
        ' cancelling or failing validation leaves the stored balance unchanged.
        GravarDados()
    End Sub

    Private Sub cboTIPO_REL_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles cboTIPO_REL.SelectedIndexChanged
        ' Grouping is allowed only for the detailed style (0) with realised dates (1); otherwise
        ' the box is also unchecked, so btnOK never loads the grouped template.
        If cboTIPO_REL.SelectedIndex = 0 And cboTIPO_DATA.SelectedIndex = 1 Then
            chkAGRUPAR_TIPO_PAGAMENTO.Enabled = True
        Else
            chkAGRUPAR_TIPO_PAGAMENTO.Enabled = False
            chkAGRUPAR_TIPO_PAGAMENTO.Checked = False
        End If

        If cboTIPO_REL.SelectedIndex = 2 Then ' gráfico
            ' The colours box is disabled for the chart because that template never receives
            ' UsarCores; its checked state is left as it was.
            chkUSAR_CORES.Enabled = False
        Else
            chkUSAR_CORES.Enabled = True
        End If
    End Sub

    Private Sub chkBOM_PARA_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles chkBOM_PARA.CheckedChanged
        ' This is also called directly by cboTIPO_DATA_SelectedIndexChanged, because disabling the
        ' box does not raise CheckedChanged by itself.
        If chkBOM_PARA.Enabled = False Then chkBOM_PARA.Checked = False
    End Sub

    Private Sub cboTIPO_DATA_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles cboTIPO_DATA.SelectedIndexChanged
        ' Forecast disables both the "bom para" option and the account choice; realised enables
        ' them again.
        If cboTIPO_DATA.SelectedIndex = 0 Then ' Previsto
            chkBOM_PARA.Enabled = False
            cboCONTA_CORRENTE.Enabled = False
        Else
            chkBOM_PARA.Enabled = True
            cboCONTA_CORRENTE.Enabled = True
        End If

        ' The other handlers ignore their arguments, so they are re-run with Nothing to bring
        ' grouping, colours and "bom para" into line with the new date kind.
        cboTIPO_REL_SelectedIndexChanged(Nothing, Nothing)
        chkBOM_PARA_CheckedChanged(Nothing, Nothing)
    End Sub

    Private Sub btnHELP_Click(sender As System.Object, e As System.EventArgs) Handles btnHELP.Click
        DLLSessao.AbrirAjudaEspecifica("fluxodecaixa.html")
    End Sub

    Private Sub btnSALDO_FECHAR_Click(sender As System.Object, e As System.EventArgs) Handles btnSALDO_FECHAR.Click
        pnlSALDO.Visible = False
    End Sub

    Private Sub lnkOPCOES_SALDO_INICIAL_LinkClicked(sender As System.Object, e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkOPCOES_SALDO_INICIAL.LinkClicked
        pnlSALDO.Visible = True
    End Sub

    Private Sub txtSALDO_INICIAL_LostFocus(sender As System.Object, e As System.EventArgs) Handles txtSALDO_INICIAL.LostFocus
        ' The text goes through AcertaSeparador on leaving the box, before ConsisteDados and btnOK
        ' apply IsNumeric and CDbl to it.
        txtSALDO_INICIAL.Text = AcertaSeparador(txtSALDO_INICIAL.Text)
    End Sub

    Private Sub optVALOR_FIXO_SALDO_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles optVALOR_FIXO_SALDO.CheckedChanged
        txtSALDO_INICIAL.Enabled = optVALOR_FIXO_SALDO.Checked
    End Sub

    Private Sub optCALCULO_AUTOMATICO_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles optCALCULO_AUTOMATICO.CheckedChanged
        ' Choosing automatic calculation empties the box; switching back to the fixed option moves
        ' focus into the box.
        txtSALDO_INICIAL.Enabled = optVALOR_FIXO_SALDO.Checked
        If optCALCULO_AUTOMATICO.Checked Then
            txtSALDO_INICIAL.Text = String.Empty
        Else
            txtSALDO_INICIAL.Focus()
        End If
    End Sub

End Class
