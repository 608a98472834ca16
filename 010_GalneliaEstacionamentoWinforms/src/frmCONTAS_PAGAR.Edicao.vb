' Handles editing of accounts payable on this form. A grid row is loaded into the record panel
' pnlCONTA, checked and saved through ContasPagar. Selected rows can be deleted or copied into
' dated instalments, and the report form can be opened with the current filters. pnlCONTA.Tag
' links loading and saving: it holds the id of the record being edited, and Nothing means a new
' record. Money fields pass through modPUBLICO.AcertaSeparador when they lose focus and again
' before CDbl on save.
Imports Galnelia.Comum

Partial Public Class frmCONTAS_PAGAR
    Inherits System.Windows.Forms.Form


    '********************************************************************
    '* CAIXA DE TEXTO
    '********************************************************************
    Private Sub txtVALOR_LostFocus(sender As Object, e As System.EventArgs) Handles txtVALOR.LostFocus
        ' Runs when the user leaves the box, not on each keystroke. Setting .Text raises
        ' txtVALOR_TextChanged, so with auto-settle on, the normalised text is what gets copied
        ' into the paid value.
        With txtVALOR
            .Text = modPUBLICO.AcertaSeparador(.Text)
            ' Only the first MaxLength characters are kept. For example, with MaxLength 6,
            ' "1234,00" becomes "1234,0".
            If .Text.Length > .MaxLength Then .Text = .Text.Substring(0, .MaxLength)
        End With
    End Sub

    ''' <summary>
    ''' While auto-settle is ticked, the paid value mirrors the forecast value; unticked, the two
    ''' fields are independent.
    ''' </summary>
    Private Sub txtVALOR_TextChanged(sender As Object, e As System.EventArgs) Handles txtVALOR.TextChanged
        If chkAUTO_QUITAR.Checked = True Then
            txtVALOR_PAGO.Text = txtVALOR.Text
        End If
    End Sub

    Private Sub chkAUTO_QUITAR_CheckedChanged(sender As Object, e As System.EventArgs) Handles chkAUTO_QUITAR.CheckedChanged

        ' Ticking auto-settle locks the paid date, the paid value and the date button, since they
        ' then follow the forecast fields. Unticking restores the editable Window colour.
        If chkAUTO_QUITAR.Checked Then
            mskDATA_PAGO.Enabled = False
            mskDATA_PAGO.BackColor = Color.FromName("Control")

            txtVALOR_PAGO.Enabled = False
            txtVALOR_PAGO.BackColor = Color.FromName("Control")

            btnDATA_PAGO.Enabled = False

            ' Calling the change handlers directly applies the current forecast values as soon as
            ' the box is ticked. txtVALOR_TextChanged, for instance, copies txtVALOR into
            ' txtVALOR_PAGO.
            mskDATA_TextChanged(sender, e)
            txtVALOR_TextChanged(sender, e)

        Else
            mskDATA_PAGO.Enabled = True
            mskDATA_PAGO.BackColor = Color.FromName("Window")

            txtVALOR_PAGO.Enabled = True
            txtVALOR_PAGO.BackColor = Color.FromName("Window")

            btnDATA_PAGO.Enabled = True
        End If

    End Sub

    ''' <summary>
    ''' Same normalise-then-truncate step as txtVALOR, applied to the paid value; the fine, interest
    ''' and discount boxes below repeat it.
    ''' </summary>
    Private Sub txtVALOR_PAGO_LostFocus(sender As Object, e As System.EventArgs) Handles txtVALOR_PAGO.LostFocus
        With txtVALOR_PAGO
            .Text = modPUBLICO.AcertaSeparador(.Text)
            If .Text.Length > .MaxLength Then .Text = .Text.Substring(0, .MaxLength)
        End With
    End Sub

    Private Sub txtMULTA_LostFocus(sender As Object, e As EventArgs) Handles txtMULTA.LostFocus
        With txtMULTA
            .Text = modPUBLICO.AcertaSeparador(.Text)
            If .Text.Length > .MaxLength Then .Text = .Text.Substring(0, .MaxLength)
        End With
    End Sub

    Private Sub txtJUROS_LostFocus(sender As Object, e As EventArgs) Handles txtJUROS.LostFocus
        With txtJUROS
            .Text = modPUBLICO.AcertaSeparador(.Text)
            If .Text.Length > .MaxLength Then .Text = .Text.Substring(0, .MaxLength)
        End With
    End Sub

    Private Sub txtDESCONTO_LostFocus(sender As Object, e As EventArgs) Handles txtDESCONTO.LostFocus
        With txtDESCONTO
            .Text = modPUBLICO.AcertaSeparador(.Text)
            If .Text.Length > .MaxLength Then .Text = .Text.Substring(0, .MaxLength)
        End With
    End Sub

    '********************************************************************
    '* BOTOES
    '********************************************************************
    Private Sub btnREG_CANCELAR_Click(sender As Object, e As EventArgs) Handles btnREG_CANCELAR.Click
        ' Only hides the panel; nothing is written.
        pnlCONTA.Visible = False
    End Sub

    Private Sub btnREG_OK_Click(sender As Object, e As EventArgs) Handles btnREG_OK.Click
        ' The change password must pass before anything is read or written.
        If Not Testa_Senha(Galnelia.Comum.Usuarios.TipoSenha.Alteracao) Then
            Exit Sub
        End If

        Dim CP As New Galnelia.Comum.ContasPagar(DLLSessao)
        Dim STU_C As New Galnelia.Comum.ContasPagar.stuCONTA_PAGAR
        Dim RET As Galnelia.Comum.ContasPagar.ResultadoGravacaoContaPagar

        ' When editing, the stored record is loaded first, so STU_C starts from stored values
        ' instead of defaults for fields the form does not set.
        If pnlCONTA.Tag IsNot Nothing Then
            CP.LocalizarContaPagar(pnlCONTA.Tag, STU_C)
        End If

        ' Both credor ids are cleared so only one kind is sent. Index 0 of cboTIPO_CREDOR means a
        ' company from cboEMPRESA; any other index means a person whose id is kept in txtNOME.Tag.
        STU_C.PessoaID = 0
        STU_C.EmpresaID = 0
        If cboTIPO_CREDOR.SelectedIndex = 0 Then
            If cboEMPRESA.SelectedIndex > -1 Then
                STU_C.EmpresaID = cboEMPRESA.SelectedValue
            End If
        Else
            STU_C.PessoaID = txtNOME.Tag
        End If
        ' An unparsable date is sent as Date.MinValue. The load path shows a Vencimento of
        ' Date.MinValue as blank, so an empty paid date round-trips as empty.
        If IsDate(mskDATA.Text) Then
            STU_C.PrevisaoData = CDate(mskDATA.Text)
        Else
            STU_C.PrevisaoData = Date.MinValue
        End If
        STU_C.PrevisaoValor = CDbl(modPUBLICO.AcertaSeparador(txtVALOR.Text))
        If IsDate(mskDATA_PAGO.Text) Then
            STU_C.Vencimento = CDate(mskDATA_PAGO.Text)
        Else
            STU_C.Vencimento = Date.MinValue
        End If
        STU_C.ValorTotal = CDbl(modPUBLICO.AcertaSeparador(txtVALOR_PAGO.Text))
        STU_C.Multa = CDbl(modPUBLICO.AcertaSeparador(txtMULTA.Text))
        STU_C.Juros = CDbl(modPUBLICO.AcertaSeparador(txtJUROS.Text))
        STU_C.Desconto = CDbl(modPUBLICO.AcertaSeparador(txtDESCONTO.Text))
        STU_C.PagamentoTipo = CByte(cboTIPO_PAGTO.SelectedValue)
        STU_C.ContaCorrenteID = CInt(cboCONTA_CORRENTE.SelectedValue)
        STU_C.Observacao = txtOBS.Text

        ' The Tag alone decides between insert and update.
        If pnlCONTA.Tag Is Nothing Then
            RET = CP.IncluirContaPagar(STU_C)
        Else
            RET = CP.AlterarContaPagar(CInt(pnlCONTA.Tag), STU_C)
        End If

        ' Each failure code shows a translated message, and most move focus to the matching field.
        ' Only Ok refreshes the credor list and the grid and closes the panel, so on error the
        ' panel stays open with the user's input.
        Select Case RET
            Case Galnelia.Comum.ContasPagar.ResultadoGravacaoContaPagar.ContaCorrenteInvalida
                MsgBox(DLLSessao.TraduzPalavra("Preencha o campo") & " '" & DLLSessao.TraduzPalavra("Conta Corrente") & "' " & DLLSessao.TraduzPalavra("corretamente").ToLower, MsgBoxStyle.Exclamation)
                cboCONTA_CORRENTE.Focus()
            Case Galnelia.Comum.ContasPagar.ResultadoGravacaoContaPagar.CredorInvalido
                MsgBox(DLLSessao.TraduzPalavra("Preencha o campo") & " '" & DLLSessao.TraduzPalavra("Credor") & "' " & DLLSessao.TraduzPalavra("corretamente").ToLower, MsgBoxStyle.Exclamation)
            Case Galnelia.Comum.ContasPagar.ResultadoGravacaoContaPagar.DataInvalida
                MsgBox(DLLSessao.TraduzPalavra("Preencha o campo") & " '" & DLLSessao.TraduzPalavra("Vencimento") & "' " & DLLSessao.TraduzPalavra("corretamente").ToLower, MsgBoxStyle.Exclamation)
                mskDATA.Focus()
            Case Galnelia.Comum.ContasPagar.ResultadoGravacaoContaPagar.PrevisaoInvalida
                MsgBox(DLLSessao.TraduzPalavra("Preencha o campo") & " '" & DLLSessao.TraduzPalavra("Previsão Valor") & "' " & DLLSessao.TraduzPalavra("corretamente").ToLower, MsgBoxStyle.Exclamation)
                txtVALOR.Focus()
            Case Galnelia.Comum.ContasPagar.ResultadoGravacaoContaPagar.DescontoInvalido
                MsgBox(DLLSessao.TraduzPalavra("O campo") & " '" & DLLSessao.TraduzPalavra("Desconto") & "' " & DLLSessao.TraduzPalavra("não pode ser menor do que zero").ToLower, MsgBoxStyle.Exclamation)
                txtDESCONTO.Focus()
            Case Galnelia.Comum.ContasPagar.ResultadoGravacaoContaPagar.JurosInvalido
                MsgBox(DLLSessao.TraduzPalavra("O campo") & " '" & DLLSessao.TraduzPalavra("Juros") & "' " & DLLSessao.TraduzPalavra("não pode ser menor do que zero").ToLower, MsgBoxStyle.Exclamation)
                txtJUROS.Focus()
            Case Galnelia.Comum.ContasPagar.ResultadoGravacaoContaPagar.MultaInvalido
                MsgBox(DLLSessao.TraduzPalavra("O campo") & " '" & DLLSessao.TraduzPalavra("Multa") & "' " & DLLSessao.TraduzPalavra("não pode ser menor do que zero").ToLower, MsgBoxStyle.Exclamation)
                txtMULTA.Focus()
            Case Galnelia.Comum.ContasPagar.ResultadoGravacaoContaPagar.ValorTotalInvalido
                MsgBox(DLLSessao.TraduzPalavra("O campo") & " '" & DLLSessao.TraduzPalavra("Valor Total") & "' " & DLLSessao.TraduzPalavra("não pode ser menor do que zero").ToLower, MsgBoxStyle.Exclamation)
                txtVALOR_PAGO.Focus()
            Case Galnelia.Comum.ContasPagar.ResultadoGravacaoContaPagar.ObservacaoInvalida
                MsgBox(DLLSessao.TraduzPalavra("O campo") & " '" & DLLSessao.TraduzPalavra("Observações") & "' " & DLLSessao.TraduzPalavra("possui caracteres inválidos") & vbCrLf & MsgCaracteresInvalidos.ToLower, MsgBoxStyle.Exclamation)
                txtOBS.Focus()
            Case Galnelia.Comum.ContasPagar.ResultadoGravacaoContaPagar.NaoEncontrado
                MsgBox(DLLSessao.TraduzPalavra("Registro não encontrado"), MsgBoxStyle.Exclamation)
            Case Galnelia.Comum.ContasPagar.ResultadoGravacaoContaPagar.UsuarioInvalido
                MsgBox(DLLSessao.TraduzPalavra("Usuário não encontrado"), MsgBoxStyle.Exclamation)
            Case Galnelia.Comum.ContasPagar.ResultadoGravacaoContaPagar.Ok

                EncheComboCredor()
                CarregaDados(False)
                pnlCONTA.Visible = False
        End Select
    End Sub

    Private Sub dgvGRADE_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgvGRADE.CellDoubleClick
        ' Uses CurrentRow, not the event's row index, so it also works when lnkALTERAR calls it
        ' with a Nothing event argument.
        If dgvGRADE.CurrentRow Is Nothing Then
            Exit Sub
        End If

        Dim CP As New Galnelia.Comum.ContasPagar(DLLSessao)
        Dim STU_C As New Galnelia.Comum.ContasPagar.stuCONTA_PAGAR
        Dim US As New Galnelia.Comum.Usuarios(DLLSessao)

        ' Storing the id in pnlCONTA.Tag marks the panel as editing, so btnREG_OK updates this
        ' record instead of inserting.
        pnlCONTA.Tag = CInt(dgvGRADE.CurrentRow.Cells.Item("id").Value)
        CP.LocalizarContaPagar(pnlCONTA.Tag, STU_C)

        ' A positive EmpresaID means a company credor. Otherwise the person name is looked up from
        ' PessoaID, and the company combo is only reset to its first item.
        If STU_C.EmpresaID > 0 Then
            cboTIPO_CREDOR.SelectedIndex = 0
            Procura_Item_Combo(cboEMPRESA, STU_C.EmpresaID.ToString)

            txtNOME.Text = ""
            txtNOME.Tag = Nothing
        Else
            cboTIPO_CREDOR.SelectedIndex = 1
            If cboEMPRESA.Items.Count > 0 Then
                cboEMPRESA.SelectedIndex = 0
            End If

            Dim PES As New Galnelia.Estacionamento.Pessoas(DLLSessao)

            txtNOME.Text = PES.RetornaNome(STU_C.PessoaID)
            txtNOME.Tag = STU_C.PessoaID
        End If

        mskDATA.Text = STU_C.PrevisaoData.ToString("dd/MM/yyyy")
        ' The forecast value is set before the paid value. If auto-settle is still ticked from a
        ' previously opened record, this assignment copies into txtVALOR_PAGO through
        ' txtVALOR_TextChanged, and the lines below then overwrite it with the stored value.
        txtVALOR.Text = modPUBLICO.AcertaSeparador(STU_C.PrevisaoValor)
        ' Date.MinValue and zero are the stored markers for not paid, shown as empty fields.
        If STU_C.Vencimento > Date.MinValue Then
            mskDATA_PAGO.Text = STU_C.Vencimento.ToString("dd/MM/yyyy")
        Else
            mskDATA_PAGO.Text = ""
        End If
        If STU_C.ValorTotal > 0 Then
            txtVALOR_PAGO.Text = modPUBLICO.AcertaSeparador(STU_C.ValorTotal)
        Else
            txtVALOR_PAGO.Text = ""
        End If
        ' Auto-settle is inferred from the data: it is ticked only when paid date and paid value
        ' both equal the forecast ones, such as a forecast of 150 paid as 150 on the same date. An
        ' unpaid record has blank paid fields and comes out unticked. This must run after all four
        ' fields are filled.
        If mskDATA.Text = mskDATA_PAGO.Text And txtVALOR.Text = txtVALOR_PAGO.Text Then
            chkAUTO_QUITAR.Checked = True
        Else
            chkAUTO_QUITAR.Checked = False
        End If
        If STU_C.Multa > 0 Then
            txtMULTA.Text = modPUBLICO.AcertaSeparador(STU_C.Multa)
        Else
            txtMULTA.Text = ""
        End If
        If STU_C.Juros > 0 Then
            txtJUROS.Text = modPUBLICO.AcertaSeparador(STU_C.Juros)
        Else
            txtJUROS.Text = ""
        End If
        If STU_C.Desconto > 0 Then
            txtDESCONTO.Text = modPUBLICO.AcertaSeparador(STU_C.Desconto)
        Else
            txtDESCONTO.Text = ""
        End If
        Procura_Item_Combo(cboTIPO_PAGTO, CByte(STU_C.PagamentoTipo).ToString)
        Procura_Item_Combo(cboCONTA_CORRENTE, STU_C.ContaCorrenteID.ToString)
        txtOBS.Text = STU_C.Observacao

        ' Shows who last changed the record and when, taken from the record's control data.
        txtALTERACAO.Text = US.RetornaNome(STU_C.ControleReg.AlteracaoIDUsuario) & " - " & STU_C.ControleReg.AlteracaoData.ToString("dd/MM/yyyy HH:mm:ss")

        MostraPanelConta()
    End Sub

    Private Sub lnkALTERAR_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles lnkALTERAR.LinkClicked
        dgvGRADE_CellDoubleClick(sender, Nothing)
    End Sub

    Private Sub lnkEXCLUIR_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles lnkEXCLUIR.LinkClicked
        ' Deletes every selected row after the delete password and a confirmation. The loop stops
        ' at the first NaoEncontrado or UsuarioInvalido result. Rows deleted before that stay
        ' deleted, and the lists are refreshed either way.
        If dgvGRADE.SelectedRows.Count = 0 Then
            Exit Sub
        End If

        If Not Testa_Senha(Galnelia.Comum.Usuarios.TipoSenha.Exclusao) Then
            Exit Sub
        End If

        If MsgBox(DLLSessao.TraduzPalavra("Tem certeza que deseja excluir os registros selecionados?"), MsgBoxStyle.Question Or MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
            Cursor.Current = Cursors.WaitCursor

            Dim CP As New Galnelia.Comum.ContasPagar(DLLSessao)
            Dim RET As Galnelia.Comum.ContasPagar.ResultadoExclusaoContaPagar

            For Each LIN As DataGridViewRow In dgvGRADE.SelectedRows
                RET = CP.ExcluirContaPagar(CInt(LIN.Cells.Item("id").Value))

                Select Case RET
                    Case Galnelia.Comum.ContasPagar.ResultadoExclusaoContaPagar.NaoEncontrado
                        MsgBox(DLLSessao.TraduzPalavra("Registro não encontrado"), MsgBoxStyle.Exclamation)
                        Exit For
                    Case Galnelia.Comum.ContasPagar.ResultadoExclusaoContaPagar.UsuarioInvalido
                        MsgBox(DLLSessao.TraduzPalavra("Usuário não encontrado"), MsgBoxStyle.Exclamation)
                        Exit For
                End Select
            Next

            EncheComboCredor()
            CarregaDados(False)
            Cursor.Current = Cursors.Default
        End If
    End Sub

    Private Sub lnkCOPIAR_CONTAS_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles lnkCOPIAR_CONTAS.LinkClicked
        ' Brings the copy panel in front of the others; the copy itself runs in
        ' btnCOPIAR_CONTA_OK_Click.
        pnlCOPIAR_CONTAS.BringToFront()
        pnlCOPIAR_CONTAS.Visible = True
        txtCOPIAR_CONTA_VEZES.Focus()
    End Sub

    Private Sub btnCOPIAR_CONTA_CANCELAR_Click(sender As Object, e As EventArgs) Handles btnCOPIAR_CONTA_CANCELAR.Click
        pnlCOPIAR_CONTAS.Visible = False
    End Sub

    Private Sub btnCOPIAR_CONTA_OK_Click(sender As Object, e As EventArgs) Handles btnCOPIAR_CONTA_OK.Click
        ' Creates QTD instalment copies of each selected row, INT days apart, and numbers the
        ' observations as parts of QTD+1.
        Dim QTD As Integer = 0
        Dim INT As Integer = 0

        ' Both count and interval must parse as positive integers; zero, negative or non-numeric
        ' input stops here.
        If Not Integer.TryParse(txtCOPIAR_CONTA_VEZES.Text, QTD) OrElse QTD <= 0 Then
            MsgBox(DLLSessao.TraduzPalavra("Preencha a quantidade de vezes que a conta será copiada corretamente"), MsgBoxStyle.Exclamation)
            txtCOPIAR_CONTA_VEZES.Focus()
            Exit Sub
        End If
        If Not Integer.TryParse(txtCOPIAR_CONTA_INTERVALO.Text, INT) OrElse INT <= 0 Then
            MsgBox(DLLSessao.TraduzPalavra("Preencha o campo") & " '" & DLLSessao.TraduzPalavra("Intervalo") & "' " & DLLSessao.TraduzPalavra("corretamente").ToLower, MsgBoxStyle.Exclamation)
            txtCOPIAR_CONTA_INTERVALO.Focus()
            Exit Sub
        End If

        Dim CP As New Galnelia.Comum.ContasPagar(DLLSessao)

        Dim STU_C As New Galnelia.Comum.ContasPagar.stuCONTA_PAGAR
        Dim OBS As String, OBS2 As String
        Dim DAT As Date

        For Each LIN As DataGridViewRow In dgvGRADE.SelectedRows
            If CP.LocalizarContaPagar(CInt(LIN.Cells.Item("id").Value), STU_C) Then
                OBS = STU_C.Observacao
                ' The original becomes part 1. With QTD 2 and observation "Rent", the original is
                ' updated to "Rent 1/3" and the copies get "Rent 2/3" and "Rent 3/3". If the
                ' observation already ends with "1/3", the original is not updated and that suffix
                ' is cut from OBS instead, so copying the same record again does not stack
                ' suffixes on it.
                OBS2 = "1/" & (QTD + 1).ToString
                If Not STU_C.Observacao.EndsWith(OBS2) Then
                    If Not String.IsNullOrEmpty(STU_C.Observacao) Then
                        STU_C.Observacao &= " "
                    End If
                    STU_C.Observacao &= OBS2
                    CP.AlterarContaPagar(CInt(LIN.Cells.Item("id").Value), STU_C)
                Else
                    OBS = OBS.Substring(0, OBS.Length - OBS2.Length)
                End If


                ' DAT keeps the original forecast date because PrevisaoData is rewritten on each
                ' pass. Copies are created unpaid, with no paid date or total.
                DAT = STU_C.PrevisaoData
                STU_C.Vencimento = Date.MinValue
                STU_C.ValorTotal = 0

                For i As Integer = 1 To QTD
                    STU_C.Observacao = OBS & " " & (i + 1).ToString & "/" & (QTD + 1).ToString

                    ' Copy i falls INT*i days after the original; INT 30 gives offsets of 30, 60
                    ' and 90 days.
                    STU_C.PrevisaoData = DAT.AddDays(INT * i)

                    ' With chkFORCAR_DATA ticked, each copy is moved back to the original's day of
                    ' the month. DIFF is the day-of-month gap; a gap beyond 15 means the shift
                    ' crossed into a neighbouring month, so the month is corrected first. For
                    ' example, an original on day 28 and a shifted date on day 2 give DIFF -26:
                    ' the date moves back one month and then 26 days forward, to day 28 of the
                    ' previous month.
                    If chkFORCAR_DATA.Checked Then
                        Dim DIFF = STU_C.PrevisaoData.Day - DAT.Day
                        If DIFF > 15 Then
                            STU_C.PrevisaoData = STU_C.PrevisaoData.AddMonths(1)
                        ElseIf DIFF < -15 Then
                            STU_C.PrevisaoData = STU_C.PrevisaoData.AddMonths(-1)
                        End If
                        STU_C.PrevisaoData = STU_C.PrevisaoData.AddDays(DIFF * -1)
                    End If

                    CP.IncluirContaPagar(STU_C)
                Next

            End If
        Next

        ' Only the grid is reloaded here; the credor combo is not refilled.
        CarregaDados(False)
        pnlCOPIAR_CONTAS.Visible = False
    End Sub

    '********************************************************************
    '* OUTROS
    '********************************************************************
    Private Sub btnIMPRIMIR_RELATORIO_Click(sender As Object, e As EventArgs) Handles btnIMPRIMIR_RELATORIO.Click
        Dim ID As Integer = cboNOME.SelectedValue

        ' The report form is opened first, then given the period type, the date range, the credor
        ' kind from the selected item's "tipo" column, and its id.
        Abre_Form(frmREL_CONTAS_PAGAR)
        frmREL_CONTAS_PAGAR.InformaFiltros(cboTIPO_PERIODO.SelectedIndex, _
                                           mskDATA_INI.Text, _
                                           mskDATA_FIM.Text, _
                                           CInt(DirectCast(cboNOME.SelectedItem, DataRowView).Item("tipo")), _
                                           CInt(cboNOME.SelectedValue))
    End Sub

    Private Sub cboTIPO_PERIODO_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboTIPO_PERIODO.SelectedIndexChanged
        ' Reloads only when both combos have a selection.
        If cboTIPO_PERIODO.SelectedIndex > -1 AndAlso cboNOME.SelectedIndex > -1 Then
            CarregaDados(True)
        End If
    End Sub

    Private Sub btnREMOVER_PESSOA_Click(sender As Object, e As EventArgs) Handles btnREMOVER_PESSOA.Click
        ' Clears the chosen person. The Tag becomes 0 rather than Nothing, and btnREG_OK sends
        ' this Tag as PessoaID.
        txtNOME.Text = ""
        txtNOME.Tag = 0
    End Sub

    Private Sub btnPROCURAR_Click(sender As Object, e As EventArgs) Handles btnPROCURAR.Click
        ' AbrePessoasProcura returns the chosen id. Only a positive id replaces the current
        ' person; any other result leaves it as it is.
        Dim ID = AbrePessoasProcura(0, False)
        If ID > 0 Then
            Dim PES As New Galnelia.Estacionamento.Pessoas(DLLSessao)
            txtNOME.Text = PES.RetornaNome(ID)
            txtNOME.Tag = ID
        End If
    End Sub

    Private Sub cboTIPO_CREDOR_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboTIPO_CREDOR.SelectedIndexChanged
        ' Index 1 shows the person picker and index 0 the company combo, the same mapping
        ' btnREG_OK uses to decide which id to save.
        pnlPESSOA.Visible = cboTIPO_CREDOR.SelectedIndex = 1
        cboEMPRESA.Visible = cboTIPO_CREDOR.SelectedIndex = 0
    End Sub

End Class
