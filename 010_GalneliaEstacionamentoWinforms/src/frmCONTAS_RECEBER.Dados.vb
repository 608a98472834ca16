' Drives the data side of a receivables form: it rebuilds the person list from the filter combos,
' then checks the period and loads the chosen person's receivable entries into the grid. Totals,
' overdue sums and access status are then derived from those loaded rows. The company,
' classification and five filter combos feed both the person query and the report call, so a
' filter change needs ListaPessoas before CarregaDados. One calendar control, mc, serves every
' date box, and its Tag records which box gets the picked date. The add link resets the account
' panel and its change flags before showing it.
Imports Galnelia.Comum
Imports System.Text

Partial Public Class frmCONTAS_RECEBER
    Inherits System.Windows.Forms.Form

#Region "Escopo - Pessoas"
    ''' <summary>
    ''' Rebuilds dtPESSOAS only when some filter combo is past its first entry or at most 600
    ''' non-inactive people exist; otherwise the list and combo stay as they were, so 601 people
    ''' with no filter chosen means no reload.
    ''' </summary>
    Private Sub ListaPessoas()
        Dim verificaFiltro As Boolean

        Dim cunsultasComum As New Comum.Consultas(DLLSessao)

        ' Index 0 in each combo stands for "no filter", so only a later entry counts as an active
        ' filter here.
        If cboEMPRESA.SelectedIndex > 0 _
        Or cboCLASSIF.SelectedIndex > 0 _
        Or cboFILTRO1.SelectedIndex > 0 _
        Or cboFILTRO2.SelectedIndex > 0 _
        Or cboFILTRO3.SelectedIndex > 0 _
        Or cboFILTRO4.SelectedIndex > 0 _
        Or cboFILTRO5.SelectedIndex > 0 Then
            verificaFiltro = True
        End If

        ' A count of 600 or fewer lets the list load even when no filter is chosen, since the
        ' whole list is then small.
        Dim dt As DataTable = cunsultasComum.RetornaTabela("select count(id) c from pessoas where estado <> " & EstadoPessoa.Inativo.ToString, 0, False)
        ' The row count converts implicitly to Boolean, so a nonzero count is True and an empty
        ' result leaves the choice to the filter check.
        If dt.Rows.Count Then
            If Not CInt(dt.Rows(0).Item(0)) > 600 Then
                verificaFiltro = True
            End If
        End If
        dt.Dispose()

        If verificaFiltro = True Then
            Dim sql As New System.Text.StringBuilder
            Dim usuarioCom As New Comum.Usuarios(DLLSessao)
            Dim selectedId As Integer
            Dim restricao As String = ""

            ' The current selection's id is kept so it can be reselected after the list is
            ' rebuilt.
            selectedId = CInt(cboNOME.SelectedValue)

            sql.Append("select id, nome from pessoas where estado <> ")
            sql.Append(EstadoPessoa.Inativo.ToString)

            ' An explicit classification narrows the query to one id; otherwise the user's
            ' classification restrictions apply, appended as a ready IN list, and an empty
            ' restriction adds no clause.
            If cboCLASSIF.SelectedIndex <> 0 Then
                sql.Append(" and classificacao_id = ")
                sql.Append(cboCLASSIF.SelectedValue)
            Else
                'restricao para classificações
                restricao = usuarioCom.RetornaRestricoesClassif(DLLSessao.DadosUsuario.ID)
                If restricao <> "" Then
                    sql.Append(" and classificacao_id in ")
                    sql.Append(restricao)
                End If
            End If

            ' Companies follow the same rule as classifications: an explicit choice wins,
            ' otherwise the user's company restrictions are used when they are not empty.
            If cboEMPRESA.SelectedIndex <> 0 Then
                sql.Append(" and empresa_id = ")
                sql.Append(cboEMPRESA.SelectedValue)
            Else
                'restricao para empresas
                restricao = usuarioCom.RetornaRestricoesEmpresas(DLLSessao.DadosUsuario.ID)
                If restricao <> "" Then
                    sql.Append(" and empresa_id in ")
                    sql.Append(restricao)
                End If
            End If

            ' The five free filters only add an equality clause when chosen and have no per-user
            ' restriction fallback.
            If cboFILTRO1.SelectedIndex > 0 Then
                sql.Append(" and filtro1_id = ")
                sql.Append(cboFILTRO1.SelectedValue)
            End If

            If cboFILTRO2.SelectedIndex > 0 Then
                sql.Append(" and filtro2_id = ")
                sql.Append(cboFILTRO2.SelectedValue)
            End If
            If cboFILTRO3.SelectedIndex > 0 Then
                sql.Append(" and filtro3_id = ")
                sql.Append(cboFILTRO3.SelectedValue)
            End If
            If cboFILTRO4.SelectedIndex > 0 Then
                sql.Append(" and filtro4_id = ")
                sql.Append(cboFILTRO4.SelectedValue)
            End If
            If cboFILTRO5.SelectedIndex > 0 Then
                sql.Append(" and filtro5_id = ")
                sql.Append(cboFILTRO5.SelectedValue)
            End If

            sql.Append(" order by nome")

            dtPESSOAS = cunsultasComum.RetornaTabela(sql.ToString(), 0, False)

            ' Tag holds 0 only while PreparaComboPessoas rebinds the combo and goes back to
            ' Nothing right after, marking the rebind period.
            cboNOME.Tag = 0
            PreparaComboPessoas()
            cboNOME.Tag = Nothing

            ' If the previously selected person is no longer in the filtered list, the selection
            ' is cleared instead of jumping to another person.
            If Not Procura_Item_Combo(cboNOME, selectedId.ToString) Then
                cboNOME.SelectedIndex = -1
            End If

            cboNOME.Enabled = True
        End If
    End Sub
#End Region


#Region "Escopo - Dados"
    ''' <summary>
    ''' Resets the grid, photo and totals, and shows access as blocked, leaving the form in its
    ''' no-person state.
    ''' </summary>
    Private Sub LimpaCampos()
        dgvGRADE.DataSource = Nothing
        imgFOTO.Image = Nothing
        lblTOTAL_NUM.Text = "0"
        lblTOTAL_VALOR.Text = "0,00"
        lblATRASO_NUM.Text = "0"
        lblATRASO_VALOR.Text = "0,00"
        lblSTATUS_ACESSO.Text = DLLSessao.TraduzPalavra("Bloqueado", False, False)
        lblSTATUS_ACESSO.ForeColor = Color.Red
    End Sub

    Private Sub Carrega_foto()
        ' The photo is fetched with the selected id and a fixed argument of 1, and the identifier
        ' is read by a separate query on the same id.
        Dim pessoasEstacionamento As New Estacionamento.Pessoas(DLLSessao)
        Dim cunsultasComum As New Comum.Consultas(DLLSessao)
        Dim pessoaId As Integer
        pessoaId = CInt(cboNOME.SelectedValue)
        ' Any error loading the photo or identifier is swallowed, and the refresh below still
        ' runs. Both are cleared first, so a null n_identificador or an error leaves them empty.
        imgFOTO.Image = Nothing
        txtN_IDENTIFICADOR.Text = ""
        Try
            imgFOTO.Image = pessoasEstacionamento.AbreFoto(cboNOME.SelectedValue, 1)
            'Carrega o N Identificador da pessoa
            Using dtIdentificador As DataTable = cunsultasComum.RetornaTabela("select n_identificador from pessoas where id = " & pessoaId.ToString, 0, False)
                If dtIdentificador.Rows.Count > 0 AndAlso Not dtIdentificador.Rows(0).Item("n_identificador") Is DBNull.Value Then txtN_IDENTIFICADOR.Text = dtIdentificador.Rows(0).Item("n_identificador").ToString
            End Using
        Catch ex As Exception
        End Try
        imgFOTO.Refresh()
    End Sub

    ''' <summary>
    ''' Enables or disables the six account action links together; True enables them.
    ''' </summary>
    Private Sub BloqueiaLinks(ByVal acao As Boolean)
        lnkINCLUIR.Enabled = acao
        lnkALTERAR.Enabled = acao
        lnkEXCLUIR.Enabled = acao
        lnkINC_PARCELA.Enabled = acao
        lnkGERAR_BOLETOS.Enabled = acao
        lnkPARCELAR_CONTA.Enabled = acao
    End Sub

    ''' <summary>
    ''' Checks run in a fixed order (person, start date, end date, then start not after end), and
    ''' the first failure stops the load. Silencioso suppresses messages and focus changes. Only a
    ''' missing person clears the fields; a date error leaves the previous grid in place.
    ''' </summary>
    Private Sub CarregaDados(Optional ByVal Silencioso As Boolean = False)
        If cboNOME.SelectedIndex = -1 Then
            If Not Silencioso Then MsgBox("Selecione uma pessoa corretamente", MsgBoxStyle.Critical)
            LimpaCampos()
            Exit Sub
        End If
        If Not IsDate(mskDATA_INI.Text) Then
            If Not Silencioso Then
                MsgBox("Você deve informar a data de início corretamente", MsgBoxStyle.Exclamation)
                mskDATA_INI.Focus()
            End If
            Exit Sub
        ElseIf Not IsDate(mskDATA_FIM.Text) Then
            If Not Silencioso Then
                MsgBox("Você deve informar a data final corretamente", MsgBoxStyle.Exclamation)
                mskDATA_FIM.Focus()
            End If
            Exit Sub
        ElseIf CDate(mskDATA_INI.Text) > CDate(mskDATA_FIM.Text) Then
            If Not Silencioso Then
                MsgBox("A data inicial deve ser menor que a data final", MsgBoxStyle.Exclamation)
                mskDATA_INI.Focus()
            End If
            Exit Sub
        End If

        Dim relatorios As New Estacionamento.Relatorios(DLLSessao)
        Dim contasReceber As New Comum.ContasReceber(DLLSessao)
        Dim consultas As New Comum.Consultas(DLLSessao)
        Dim servicosText As New StringBuilder
        Dim produtosText As New StringBuilder
        Dim x As Integer

        ' Print panels from an earlier load are hidden so they never refer to stale data.
        pnlIMPRIMIR_PARCELAMENTO.Visible = False
        pnlIMPRIMIR.Visible = False
        dgvGRADE.Enabled = True

        ' ------------------------------------------------------------------------------------------------
        'Coloca os serviços em um stringbuilder para utilizar no SELECT IN (...)
        ' ------------------------------------------------------------------------------------------------
        For x = 0 To lstSERVICOS.Items.Count - 1
            If lstSERVICOS.GetItemChecked(x) Then
                If servicosText.Length > 0 Then servicosText.Append(", ")
                servicosText.Append(CType(lstSERVICOS.Items(x), DataRowView)("id").ToString)
            End If
        Next
        If servicosText.Length > 0 Then
            servicosText.Insert(0, "(")
            servicosText.Append(")")
        End If

        ' ------------------------------------------------------------------------------------------------
        'Coloca os produtos em um stringbuilder para utilizar no SELECT IN (...)
        ' ------------------------------------------------------------------------------------------------
        For x = 0 To lstPRODUTOS.Items.Count - 1
            If lstPRODUTOS.GetItemChecked(x) Then
                If produtosText.Length > 0 Then produtosText.Append(", ")
                produtosText.Append(CType(lstPRODUTOS.Items(x), DataRowView)("id").ToString)
            End If
        Next
        If produtosText.Length > 0 Then
            produtosText.Insert(0, "(")
            produtosText.Append(")")
        End If

        ' The status combo is passed by its index, while the other combos pass their SelectedValue
        ' as it stands.
        Dim retorno = relatorios.DtContasReceber(CDate(mskDATA_INI.Text),
                                                 CDate(mskDATA_FIM.Text),
                                                 cboNOME.SelectedValue,
                                                 cboEMPRESA.SelectedValue,
                                                 cboCLASSIF.SelectedValue,
                                                 servicosText.ToString(),
                                                 produtosText.ToString(),
                                                 cboSTATUS_CONTA.SelectedIndex,
                                                 cboFILTRO1.SelectedValue,
                                                 cboFILTRO2.SelectedValue,
                                                 cboFILTRO3.SelectedValue,
                                                 cboFILTRO4.SelectedValue,
                                                 cboFILTRO5.SelectedValue)

        ' Logo and subtitle from the report result are kept in form fields for use outside this
        ' method.
        logo = retorno.Logo
        subtitulo = retorno.Subtitulo

        With dgvGRADE
            ' Columns are cleared before rebinding so the quitado checkbox column added by
            ' AddColunaCheckBox is not duplicated on each load.
            .Columns.Clear()
            .DataSource = retorno.DataTable

            If .Rows.Count = 0 Then
                pnlVAZIO.Visible = True
            Else
                pnlVAZIO.Visible = False
            End If

            ' Each column name used below must exist in the returned table; a missing name throws
            ' when its column is looked up.
            .Columns("id").HeaderText = "Número"
            .Columns("id").Width = 70

            .Columns("servico").HeaderText = DLLSessao.TraduzPalavra("Serviço", False, False) & " / " & DLLSessao.TraduzPalavra("Produto", False, False)
            .Columns("servico").Width = 150

            .Columns("vencimento").HeaderText = DLLSessao.TraduzPalavra("Vencimento", False, False)
            .Columns("vencimento").Width = 90

            .Columns("valor").HeaderText = DLLSessao.TraduzPalavra("Valor", False, False)
            .Columns("valor").Width = 80
            .Columns("valor").DefaultCellStyle.Format = "0.00"

            .Columns("observacao").HeaderText = DLLSessao.TraduzPalavra("Observação", False, False)
            .Columns("observacao").Width = 180

            .Columns("quitado").HeaderText = DLLSessao.TraduzPalavra("Quitado", False, False)
            .Columns("quitado").Width = 60
            AddColunaCheckBox(dgvGRADE, "quitado")

            .Columns("data_pago").HeaderText = DLLSessao.TraduzPalavra("Data Pago", False, False)
            .Columns("data_pago").Width = 100

            .Columns("valor_pago").HeaderText = DLLSessao.TraduzPalavra("Valor Pago", False, False)
            .Columns("valor_pago").Width = 100
            .Columns("valor_pago").DefaultCellStyle.Format = "0.00"

            ' With the config value "1" the receipt column is shown as the last column and
            ' identificacaoPorNumeroSequencial is set; any other value hides the column.
            If DLLSessao.LerConfig("CampoIdentificadorRecibo") = "1" Then
                .Columns("numero_recibo").HeaderText = DLLSessao.TraduzPalavra("Recibo", False, False)
                .Columns("numero_recibo").Width = 90
                .Columns("numero_recibo").DisplayIndex = .Columns.Count - 1
                identificacaoPorNumeroSequencial = True
            Else
                .Columns("numero_recibo").Visible = False
            End If

            .Columns("status_boleto").HeaderText = DLLSessao.TraduzPalavra("Boleto", False, False)
            .Columns("status_boleto").Width = 150

            ' The boleto column is shown only if at least one row has a non-empty status, and the
            ' raw status column is always hidden.
            .Columns("status_boleto").Visible = retorno.DataTable.Rows.Cast(Of DataRow)().Any(Function(linha) Not String.IsNullOrEmpty(linha("status").ToString))
            .Columns("status").Visible = False

        End With

        ' Actions are enabled only after a successful load; the access label reflects
        ' ConsultarAcesso for the selected person.
        AtivarDados(True)
        If contasReceber.ConsultarAcesso(cboNOME.SelectedValue) Then
            lblSTATUS_ACESSO.Text = DLLSessao.TraduzPalavra("Liberado", False, False)
            lblSTATUS_ACESSO.ForeColor = Color.Green
        Else
            lblSTATUS_ACESSO.Text = DLLSessao.TraduzPalavra("Bloqueado", False, False)
            lblSTATUS_ACESSO.ForeColor = Color.Red
        End If

        ' Totals must follow the binding above because CalculaTotais reads the grid's DataSource.
        CalculaTotais()
        FormataColunasGrade()
        MsgTestaSistemaRegistrado()

        ' ------------------------------------------------------------------------------------------------
        'Salva o período no arquivo de configurações
        ' ------------------------------------------------------------------------------------------------
        Try
            ' The period is stored as "start;end" using the boxes' text; a failure to save is
            ' ignored.
            My.Settings.UltimoPeriodoContasReceber = mskDATA_INI.Text & ";" & mskDATA_FIM.Text
            My.Settings.Save()
        Catch ex As Exception
        End Try
    End Sub

    Private Sub AtivarDados(ByVal acao As Boolean)
        btnIMPRIMIR_RELATORIO.Enabled = acao
        btnIMPRIMIR.Enabled = acao
        lnkCONSULTA_CADASTRO.Enabled = acao
        BloqueiaLinks(acao)
    End Sub

    ''' <summary>
    ''' Counts and sums every row, then counts as overdue each unpaid row whose due date is before
    ''' today. The amount owed per overdue row is valor minus valor_pago, with null taken as 0 and
    ''' the result floored at 0: valor 100 with 30 paid adds 70, and with 120 paid adds 0.
    ''' </summary>
    Private Sub CalculaTotais()
        Dim qtdTotal As Integer = 0
        Dim valorTotal As Double = 0
        Dim qtdAtraso As Integer = 0
        Dim valorAtraso As Double = 0
        Dim valor As Double
        Dim dt As DataTable

        If dgvGRADE.DataSource IsNot Nothing Then
            ' The DataSource is read as a DataTable, matching what CarregaDados binds.
            dt = dgvGRADE.DataSource
            For Each dr As DataRow In dt.Rows
                qtdTotal += 1
                valorTotal += CDbl(dr("valor"))
                'Se não estiver quitado e a data para pagamento já venceu, efetua os cálculos
                If Not CBool(dr("quitado")) AndAlso CDate(dr("vencimento")) < Now.Date Then
                    qtdAtraso += 1
                    'Calcula o valor total das contas que ainda não foram pagas, descontando os valores pagos parciais
                    'que já foram quitados pelo usuário (Afim de verificar a quantia real a ser paga)
                    valor = CDbl(dr("valor")) - CDbl(IIf(dr("valor_pago") Is DBNull.Value, 0, dr("valor_pago")))
                    If valor < 0 Then valor = 0
                    valorAtraso += valor
                End If
            Next
        End If

        'Carrega os totais
        lblTOTAL_NUM.Text = qtdTotal.ToString
        lblTOTAL_VALOR.Text = AcertaSeparador(valorTotal)
        lblATRASO_NUM.Text = qtdAtraso.ToString
        lblATRASO_VALOR.Text = AcertaSeparador(valorAtraso)
    End Sub

    Private Sub btnDATA_INI_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnDATA_INI.Click
        ' Places the shared calendar at fixed coordinates near the start date box; the Tag "ini"
        ' sends the chosen date to mskDATA_INI.
        mc.Top = 76
        mc.Left = 108
        mc.Tag = "ini"
        mc.BringToFront()
        mc.Visible = True
    End Sub

    Private Sub btnDATA_FIM_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnDATA_FIM.Click
        ' Same as the start button, but the calendar is shifted right and the Tag "fim" sends the
        ' date to mskDATA_FIM.
        mc.Top = 76
        mc.Left = 255
        mc.Tag = "fim"
        mc.BringToFront()
        mc.Visible = True
    End Sub

    Private Sub mc_DateSelected(ByVal sender As Object, ByVal e As System.Windows.Forms.DateRangeEventArgs) Handles mc.DateSelected
        ' The Tag chooses the target box and the date is written as dd/MM/yyyy; an unknown Tag
        ' updates nothing, but the calendar is still hidden.
        Select Case mc.Tag.ToString
            Case "ini"
                mskDATA_INI.Text = mc.SelectionStart.ToString("dd/MM/yyyy")
            Case "fim"
                mskDATA_FIM.Text = mc.SelectionStart.ToString("dd/MM/yyyy")
            Case "inc"
                mskDATA.Text = mc.SelectionStart.ToString("dd/MM/yyyy")
            Case "par"
                mskDATA_PARCELA.Text = mc.SelectionStart.ToString("dd/MM/yyyy")
            Case "pag"
                mskDATA_PAGO.Text = mc.SelectionStart.ToString("dd/MM/yyyy")
        End Select

        mc.Visible = False
    End Sub

    Private Sub btnPROCURAR_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnPROCURAR.Click
        Dim pessoaId As Integer
        Dim pessoasEstacionamento As New Estacionamento.Pessoas(DLLSessao)

        ' A returned id of 0 means no person was chosen, so nothing changes.
        pessoaId = AbrePessoasProcura(0, True)

        If pessoaId <> 0 Then
            Procura_Item_Combo(cboNOME, pessoaId.ToString)
            ' A person found by the search but left out by the current filters is added to
            ' dtPESSOAS as (id, name), matching the query's column order, and then selected.
            If cboNOME.SelectedIndex = -1 Then
                cboNOME.Enabled = True
                dtPESSOAS.Rows.Add(New Object() {pessoaId, pessoasEstacionamento.RetornaNome(pessoaId)})
                Procura_Item_Combo(cboNOME, pessoaId.ToString)
            End If
        End If
    End Sub

    Private Sub btnATUALIZAR_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnATUALIZAR.Click
        ' The button stays disabled while the photo and then the data load, blocking repeated
        ' clicks during the load.
        btnATUALIZAR.Enabled = False
        Carrega_foto()
        CarregaDados()
        btnATUALIZAR.Enabled = True
    End Sub

    Private Sub lnkCONSULTA_CADASTRO_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkCONSULTA_CADASTRO.LinkClicked
        ' The person's record opens only when a person is selected.
        If cboNOME.SelectedIndex <> -1 Then
            Abre_Form(frmPESSOA_DADOS)
            frmPESSOA_DADOS.Carrega_dados(cboNOME.SelectedValue)
        End If
    End Sub

#End Region

#Region "Escopo - Inclusões"
    Private Sub lnkINCLUIR_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkINCLUIR.LinkClicked
        ' Adding an account requires the account-change password check; a failed check leaves the
        ' panel hidden.
        If Not Testa_Senha(Usuarios.TipoSenha.Estacionamento_alt_conta) Then Exit Sub

        ' Tag is cleared and every field emptied so the panel starts blank rather than holding the
        ' last account shown.
        pnlCONTA.Tag = Nothing
        cboTIPO_CONTA.SelectedIndex = 0 'Tipo conta a pagar/receber
        If cboSERVICO.Items.Count > 0 Then cboSERVICO.SelectedIndex = 0
        mskDATA.Clear()
        txtVALOR.Clear()
        txtOBS.Clear()
        txtQUITADO.Clear()
        txtALTERACAO.Clear()
        txtBOLETO.Clear()
        txtMULTA_JUROS.Clear()
        lnkDESQUITAR.Visible = False
        HabilitaCampos(True)

        'Indica que nada foi alterado neste ponto
        alterou_conta = False
        alterou_pagtos = False
        alterou_produto = False

        ' Payments are cleared and their totals recalculated so the panel shows zero payments.
        dtPAGAMENTOS.Rows.Clear()
        Me.CalculaTotaisPagamentos()

        pnlCONTA.BringToFront()
        pnlCONTA.Visible = True
        ' The service change handler is called directly so the fields that depend on the first
        ' service are set up as if the user had picked it.
        cboSERVICO_SelectedIndexChanged(sender, Nothing)
        cboSERVICO.Focus()
    End Sub
#End Region

    Private Sub btnDATA_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnDATA.Click
        ' The button's coordinates are relative to pnlCONTA, so the panel's offset is added to
        ' place the calendar over the form.
        mc.Top = btnDATA.Top + pnlCONTA.Top
        mc.Left = btnDATA.Left + pnlCONTA.Left
        mc.Tag = "inc"
        mc.BringToFront()
        mc.Visible = True
    End Sub

    Private Sub txtVALOR_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtVALOR.LostFocus
        ' The separator is normalized before the length limit and the numeric conversion below.
        txtVALOR.Text = AcertaSeparador(txtVALOR.Text)

        ' Only the first 10 characters are kept. For example, "123456789,00" becomes
        ' "123456789,".
        If txtVALOR.Text.Length > 10 Then txtVALOR.Text = txtVALOR.Text.Substring(0, 10)

        ' The typed value goes into m_dadosConta, then fines and interest are recalculated from it
        ' and shown in txtMULTA_JUROS.
        m_dadosConta.Valor = CDbl(txtVALOR.Text)
        Dim contasReceberComum As New Comum.ContasReceber(DLLSessao)
        contasReceberComum.CalcularMultaJuros(m_dadosConta)
        txtMULTA_JUROS.Text = AcertaSeparador(m_dadosConta.MultaJuros)
    End Sub
End Class
