' Builds and prints a payment receipt for the account selected in the grid. btnIMPRIMIR_Click
' restores the last print type and copy count from saved settings and shows the receipt panel.
' btnGERAR_RECIBO_Click then fills a stuRECIBO from the account, the issuing company (id 1), and
' either the linked person or the creditor company. It sends the receipt either as raw text to a
' dot-matrix printer or as a Stimulsoft report. The print type combo controls the copy combo:
' dot-matrix mode locks it to its first entry.
Imports Galnelia.Comum
Imports Galnelia.ControlsNet

Partial Public Class frmCONTAS_PAGAR
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Stops with a message when no row or name is selected, or when the row has no total.
    ''' Otherwise each print path gets the same stuRECIBO, and the chosen print type and copy count
    ''' are saved only after a print was attempted.
    ''' </summary>
    Private Sub btnGERAR_RECIBO_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnGERAR_RECIBO.Click
        Dim Pessoa As New Galnelia.Estacionamento.Pessoas(DLLSessao)
        Dim stuP As New Galnelia.Estacionamento.Pessoas.stuPESSOA
        Dim Empresa As New Galnelia.Estacionamento.Empresas(DLLSessao, False, False)
        Dim stuE As New Galnelia.Estacionamento.Empresas.stuEMPRESA
        Dim Consulta As New Galnelia.Comum.Consultas(DLLSessao)
        Dim strTipoPagto As String = ""
        Dim ServVectoValor(1) As Galnelia.Estacionamento.Relatorios.stuLISTA_SERVICO
        Dim dValorConta As Double = 0.0

        If dgvGRADE.SelectedRows.Count = 0 Or cboNOME.SelectedIndex = -1 Then
            MsgBox(DLLSessao.TraduzPalavra("Selecione algo para imprimir", False, False), MsgBoxStyle.Exclamation)
        Else
            If String.IsNullOrEmpty(dgvGRADE.SelectedRows(0).Cells("valor_total").Value.ToString) Then
                MsgBox(DLLSessao.TraduzPalavra("Não há valores pagos para imprimir", False, False), MsgBoxStyle.Exclamation)
            Else
                Dim CP As New Galnelia.Comum.ContasPagar(DLLSessao)
                Dim stuCP As New Galnelia.Comum.ContasPagar.stuCONTA_PAGAR
                CP.LocalizarContaPagar(dgvGRADE.SelectedRows(0).Cells(0).Value, stuCP)
                Dim stuRecibo As New Galnelia.Estacionamento.Relatorios.stuRECIBO

                stuRecibo.Classificacao = DLLSessao.TraduzPalavra("Credor", False, False)
                ' Company id 1 supplies the issuer's address, CNPJ and phone in both branches.
                Empresa.LocalizarEmpresa(1, stuE)

                'Se tiver ID de pessoa informada carrega os dados de pessoa
                If stuCP.PessoaID > 0 Then
                    Pessoa.LocalizarPessoa(stuCP.PessoaID, stuP)

                    stuRecibo.Cidade = stuE.Cidade
                    stuRecibo.CnpjCPF = stuE.CNPJ
                    stuRecibo.DataPagto = Now().Date
                    stuRecibo.Endereco = stuE.Endereco
                    stuRecibo.Estado = stuE.UF
                    stuRecibo.Fone = stuE.Telefone
                    stuRecibo.MatriculaAluno = stuP.NFolha
                    stuRecibo.NomeAluno = stuP.Nome
                    stuRecibo.NomeEmpresa = stuE.Nome
                    stuRecibo.CPF = stuP.CPF
                    stuRecibo.RG = stuP.RG

                Else
                    stuRecibo.Cidade = stuE.Cidade
                    stuRecibo.CnpjCPF = stuE.CNPJ
                    stuRecibo.DataPagto = Now().Date
                    stuRecibo.Endereco = stuE.Endereco
                    stuRecibo.Estado = stuE.UF
                    stuRecibo.Fone = stuE.Telefone
                    stuRecibo.MatriculaAluno = stuP.NFolha
                    stuRecibo.NomeEmpresa = stuE.Nome
                    ' The struct is reset before the creditor lookup. Any field the lookup leaves
                    ' unset is then a default rather than the issuer's value. From here on, stuE
                    ' holds the creditor, not the issuer.
                    stuE = New Galnelia.Estacionamento.Empresas.stuEMPRESA
                    Empresa.LocalizarEmpresa(dgvGRADE.SelectedRows(0).Cells("credor").Value.ToString, stuE)
                    stuRecibo.NomeAluno = stuE.Nome
                    stuRecibo.CnpjCredor = stuE.CNPJ
                    stuRecibo.CidadeCredor = stuE.Cidade
                    stuRecibo.EstadoCredor = stuE.UF
                    stuRecibo.EnderecoCredor = stuE.Endereco
                    stuRecibo.FoneCredor = stuE.Telefone
                End If

                ' The combo index is zero-based, so index 0 gives 1 copy. Dot-matrix mode always
                ' forces index 0.
                stuRecibo.NroVias = cboVIAS.SelectedIndex + 1
                stuRecibo.NroRecibo = dgvGRADE.SelectedRows(0).Cells("id").Value.ToString
                stuRecibo.RG = stuP.RG

                ' The grid id is parsed to Integer before being joined into the SQL, so only
                ' digits reach the query text.
                Dim tab As DataTable = Consulta.RetornaTabela("select pagto_tipo from contas_pagar where id = " & CInt(dgvGRADE.SelectedRows(0).Cells("id").Value.ToString).ToString, 0, False)
                ' The stored pagto_tipo text is converted through its numeric value to TipoPagto.
                ' A value matching no case leaves strTipoPagto empty.
                Select Case CType(tab.Rows(0).Item(0).ToString(), ContasReceberPagamento.TipoPagto)
                    Case ContasReceberPagamento.TipoPagto.Credito
                        strTipoPagto = DLLSessao.TraduzPalavra("Cartão Crédito", False, False)
                    Case ContasReceberPagamento.TipoPagto.Debito
                        strTipoPagto = DLLSessao.TraduzPalavra("Cartão Débito", False, False)
                    Case ContasReceberPagamento.TipoPagto.Cheque
                        strTipoPagto = DLLSessao.TraduzPalavra("Cheque", False, False)
                    Case ContasReceberPagamento.TipoPagto.Dinheiro
                        strTipoPagto = DLLSessao.TraduzPalavra("Dinheiro", False, False)
                    Case ContasReceberPagamento.TipoPagto.Transferencia
                        ' Only the transfer label depends on print type: the shorter text goes to
                        ' the dot-matrix layout.
                        If cboTIPO_IMPRESSAO_RECIBO.SelectedIndex = 0 Then
                            strTipoPagto = DLLSessao.TraduzPalavra("Transferência", False, False)
                        Else
                            strTipoPagto = DLLSessao.TraduzPalavra("Transferência Bancária", False, False)
                        End If
                    Case ContasReceberPagamento.TipoPagto.Outro
                        strTipoPagto = DLLSessao.TraduzPalavra("Outro", False, False)
                End Select

                ' The grid text is converted with the current culture, so the decimal separator
                ' must match it.
                dValorConta = dgvGRADE.SelectedRows(0).Cells("valor_total").Value.ToString

                ' The receipt takes a two-row service list. The first row stays blank and the
                ' second carries the payment type and the value with two decimals: 150 becomes
                ' "150.00", using the culture's separator.
                ServVectoValor(0).Descricao = ""
                ServVectoValor(0).Especie = ""
                ServVectoValor(0).Vencimento = ""
                ServVectoValor(0).ValorPago = ""
                ServVectoValor(1).Descricao = ""
                ServVectoValor(1).Especie = strTipoPagto
                ServVectoValor(1).Vencimento = ""
                ServVectoValor(1).ValorPago = dValorConta.ToString("0.00")
                stuRecibo.ServicoVectoValor = ServVectoValor

                ' Index 0 means dot-matrix raw printing. Any other index uses the graphical
                ' Stimulsoft report.
                If cboTIPO_IMPRESSAO_RECIBO.SelectedIndex = 0 Then
                    'IMPRESSÃO MATRICIAL

                    Try
                        Dim objRelatorio As Galnelia.Estacionamento.Relatorios = New Galnelia.Estacionamento.Relatorios(DLLSessao)
                        ' The steps run in order. Only ImpressaoException is caught. Once the port
                        ' is open, FecharComunicacao always runs, and any other exception escapes
                        ' the handler.
                        Dim BtMatricial As String = objRelatorio.PagamentoReciboMatricial(stuRecibo, True)
                        ' The raw printer object comes from the session settings, not from a
                        ' Windows printer dialog.
                        Dim objImpTermica As Galnelia.Comum.ImpressoraTermica
                        objImpTermica = ImpressoraTermica.CriarObjetoImpressaoRaw(DLLSessao)
                        objImpTermica.AbrirComunicacao()
                        Try
                            objImpTermica.IniciarImpressao()
                            objImpTermica.Escrever(BtMatricial)
                            objImpTermica.FinalizarImpressao()
                        Finally
                            objImpTermica.FecharComunicacao()
                        End Try
                    Catch xe As Galnelia.Comum.ImpressoraTermica.ImpressaoException
                        ' Printer errors are logged rather than shown, and the settings below are
                        ' still saved.
                        GravaErro(xe)
                    End Try
                Else
                    'IMPRESSÃO GRÁFICA (STIMULSOFT)

                    Dim extenso As New Comum.NumeroExtenso(DLLSessao)
                    Dim strFRASE As String = ""

                    ' Reloaded because stuE may now hold the creditor. The sentence must name the
                    ' issuing company.
                    Empresa.LocalizarEmpresa(1, stuE)

                    strFRASE = DLLSessao.TraduzPalavra("inscrita sob cnpj", False, False) & " " & stuE.CNPJ & " "
                    ' Example result: "Recebemos de X, inscrita sob cnpj N a quantia de R$ 150.00
                    ' (amount in words), pago à Y em Dinheiro." Each fixed phrase except "em"
                    ' passes through TraduzPalavra.
                    stuRecibo.Frase = DLLSessao.TraduzPalavra("Recebemos de", False, False) & " " & stuE.Nome & ", " & strFRASE & DLLSessao.TraduzPalavra("a quantia de", False, False) & " "
                    stuRecibo.Frase += DLLSessao.TraduzPalavra("R$", False, False) & " " & dValorConta.ToString("0.00") & " (" & extenso.NumeroParaExtenso(CDec(dValorConta)) & "), "
                    stuRecibo.Frase += DLLSessao.TraduzPalavra("pago à", False, False) & " " & dgvGRADE.SelectedRows(0).Cells("credor").Value.ToString() & " em " & strTipoPagto & "."

                    ' When the row has an observation, it is appended after one blank line.
                    If Not String.IsNullOrEmpty(dgvGRADE.SelectedRows(0).Cells("observacao").Value.ToString()) Then
                        stuRecibo.Frase += ControlChars.NewLine
                        stuRecibo.Frase += ControlChars.NewLine
                        stuRecibo.Frase += dgvGRADE.SelectedRows(0).Cells("observacao").Value.ToString()
                    End If

                    Dim Dataset = New Galnelia.Estacionamento.Relatorios(DLLSessao).PagamentoReciboConvencional(stuRecibo, True)

                    Dim sr As New Stimulsoft.Report.StiReport
                    sr.Load(My.Resources.rel_recibo_pagamento)

                    Dim stiText As Stimulsoft.Report.Components.StiText
                    ' Setting Width to 0 collapses each named text component so it takes no space
                    ' on the printed receipt.
                    stiText = CType(sr.GetComponents()("lblMATRICULA"), Stimulsoft.Report.Components.StiText)
                    stiText.Width = 0
                    stiText = CType(sr.GetComponents()("txtMATRICULA"), Stimulsoft.Report.Components.StiText)
                    stiText.Width = 0
                    stiText = CType(sr.GetComponents()("Text4"), Stimulsoft.Report.Components.StiText)
                    stiText.Width = 0
                    stiText = CType(sr.GetComponents()("lblRG"), Stimulsoft.Report.Components.StiText)
                    stiText.Width = 0
                    stiText = CType(sr.GetComponents()("txtRG"), Stimulsoft.Report.Components.StiText)
                    stiText.Width = 0
                    stiText = CType(sr.GetComponents()("Text6"), Stimulsoft.Report.Components.StiText)
                    stiText.Width = 0
                    ' For a person payee, Text9 is also collapsed and Text33 is rebound to the
                    ' Nome column of the registered data.
                    If stuCP.PessoaID > 0 Then
                        stiText = CType(sr.GetComponents()("Text9"), Stimulsoft.Report.Components.StiText)
                        stiText.Width = 0
                        stiText = CType(sr.GetComponents()("Text33"), Stimulsoft.Report.Components.StiText)

                        stiText.Text = "{Datatable1.Nome}"
                    End If

                    ' The data must be registered before Synchronize, so the dictionary picks up
                    ' Datatable1's columns. The nvias variable is set afterwards, once the
                    ' dictionary exists.
                    sr.RegData("Datatable1", Dataset)
                    sr.Dictionary.Synchronize()
                    sr.Dictionary.Variables("nvias").Value = stuRecibo.NroVias.ToString()

                    ' An unregistered installation is flagged to the report setup together with
                    ' the issuer's logo.
                    modPUBLICO.ConfiguraRelatorio(sr, stuE.Logo, DLLSessao.CaminhoApp, NomePrograma, Not DLLSessao.EhSistemaRegistrado())
                    MsgTestaSistemaRegistrado()
                    ' The preview opens as a modal dialog, so the settings below are saved after
                    ' it closes.
                    sr.Show(True)

                End If

                ' These keys are read back by btnIMPRIMIR_Click the next time the panel opens.
                DLLSessao.SalvarConfig(ULTIMO_TIPO_IMPRESSAO, cboTIPO_IMPRESSAO_RECIBO.SelectedIndex.ToString())
                DLLSessao.SalvarConfig(ULTIMA_IMPRESSAO_VIAS, cboVIAS.SelectedIndex.ToString())
            End If
        End If

    End Sub

    Private Sub btnCANCELAR_RECIBO_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCANCELAR_RECIBO.Click
        ' Hides the panel without clearing its selections, which persist to the next opening.
        pnlRECIBO.Visible = False
    End Sub

    Private Sub btnIMPRIMIR_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnIMPRIMIR.Click

        ' Zero selected rows passes here and is caught when the receipt is generated.
        If dgvGRADE.SelectedRows.Count > 1 Then
            MsgBox(DLLSessao.TraduzPalavra("Você deve selecionar somente uma conta para imprimir recibos", False, False), MsgBoxStyle.Exclamation)
        Else

            ' The print type is restored first. Changing it fires the handler below, which adjusts
            ' the copy combo.
            Dim UltimoTipoImpressao = DLLSessao.LerConfig(ULTIMO_TIPO_IMPRESSAO)
            If IsNumeric(UltimoTipoImpressao) Then
                ' A non-numeric or missing setting leaves the current selection unchanged.
                cboTIPO_IMPRESSAO_RECIBO.SelectedIndex = CInt(UltimoTipoImpressao)
            End If
            Dim VIAS = DLLSessao.LerConfig(ULTIMA_IMPRESSAO_VIAS)
            ' The property is passed ByRef, so its value is written back after the call. A failed
            ' parse yields 0, selecting the first entry.
            Int32.TryParse(VIAS, cboVIAS.SelectedIndex)
            ' The panel is brought to the front before it is shown, so it appears above the grid.
            pnlRECIBO.BringToFront()
            pnlRECIBO.Visible = True
        End If
    End Sub

    Private Sub cboTIPO_IMPRESSAO_RECIBO_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboTIPO_IMPRESSAO_RECIBO.SelectedIndexChanged

        ' Dot-matrix receipts are printed once, so the copy count is fixed at index 0 and
        ' disabled. Graphical mode re-enables it without changing the selection.
        If cboTIPO_IMPRESSAO_RECIBO.SelectedIndex = 0 Then
            'IMPRESSÃO MATRICIAL
            cboVIAS.Enabled = False
            cboVIAS.SelectedIndex = 0

        Else
            'IMPRESSÃO GRÁFICA (STIMULSOFT)
            cboVIAS.Enabled = True

        End If

    End Sub

    Private Sub btnAJUDA_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnAJUDA.Click
        ' Opens the help page for this accounts-payable screen through the session.
        DLLSessao.AbrirAjudaEspecifica("contasapagar.html")
    End Sub

End Class
