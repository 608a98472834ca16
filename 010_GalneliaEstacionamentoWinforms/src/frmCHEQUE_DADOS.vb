' Collects or edits the data of one cheque in a dialog and hands the result back through its
' public fields. The caller sets dadosCheque and listaTemporaria before showing the form. After
' the form closes, the caller reads dadosCheque, listaTemporaria and retornoOK. Load fills the
' bank combo and, for an existing cheque, copies its fields into the controls and drops its row
' from listaTemporaria. btnCONCLUIR_Click writes the controls back into dadosCheque, validates
' them with Checa_Dados against listaTemporaria, checks the "bom para" date and, on success, sets
' retornoOK and closes.
Imports Galnelia.Comum
Imports Galnelia.Comum.Cheques

Public Class frmCHEQUE_DADOS
    ''' <summary>
    ''' Serves as both input and output; an id of -1 means a new cheque, and any other id puts the
    ''' form in edit mode.
    ''' </summary>
    Public dadosCheque As stuCHEQUE = Nothing
    ''' <summary>
    ''' Rows carry a stuCHEQUE in the "cheque" column; the list is passed to Checa_Dados when the
    ''' data is validated.
    ''' </summary>
    Public listaTemporaria As DataTable
    ''' <summary>
    ''' Set to True only on the success path of btnCONCLUIR_Click; cancelling leaves it at the value
    ''' the caller gave it.
    ''' </summary>
    Public retornoOK As Boolean

    Private Sub frmCHEQUE_DADOS_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        DLLSessao.TraduzTela(Me, ToolTip1)

        EncheCombos()
        ' EncheCombos runs first because CarregaDados sets cboBANCO.SelectedValue, which needs the
        ' combo's DataSource in place.
        If dadosCheque.id <> -1 Then
            CarregaDados()

            'ao editar novamente primeiro para não ficarem duplicados
            For Each row As DataRow In listaTemporaria.Rows
                ' Rows whose "cheque" cell is Nothing are skipped.
                If Not row("cheque") Is Nothing Then
                    Dim oCheque As stuCHEQUE = CType(row("cheque"), stuCHEQUE)

                    ' A row matches on number, bank, branch and account only; titular, valor and
                    ' date are not compared.
                    If dadosCheque.n_cheque = oCheque.n_cheque AndAlso
                        dadosCheque.banco_id = oCheque.banco_id AndAlso
                        dadosCheque.agencia = oCheque.agencia AndAlso
                        dadosCheque.n_conta_corrente = oCheque.n_conta_corrente Then
                        ' Exit For is needed because removing a row changes the Rows collection
                        ' being enumerated, so only the first match is removed.
                        listaTemporaria.Rows.Remove(row)
                        Exit For
                    End If
                End If
            Next

            lblSTATUS.Text = DLLSessao.TraduzPalavra("Editar")
        Else
            ' A new cheque can arrive with a preset valor, which is the only field prefilled in
            ' this branch.
            txtVALOR.Text = AcertaSeparador(dadosCheque.valor)
            lblSTATUS.Text = DLLSessao.TraduzPalavra("Incluir")
        End If
    End Sub

    Private Sub EncheCombos()
        Dim oConsulta As New Consultas(DLLSessao)

        ' ValueMember "id" makes SelectedValue return the bank id, which is read when saving and
        ' written when loading.
        cboBANCO.DataSource = oConsulta.RetornaTabela("SELECT id, descricao FROM bancos ORDER BY descricao")
        cboBANCO.DisplayMember = "descricao"
        cboBANCO.ValueMember = "id"
    End Sub

    Private Sub CarregaDados()
        Cursor.Current = Cursors.WaitCursor

        With dadosCheque
            txtNUMERO.Text = .n_cheque
            txtTITULAR.Text = .titular
            cboBANCO.SelectedValue = .banco_id
            txtAGENCIA.Text = .agencia
            txtCONTA_CORRENTE.Text = .n_conta_corrente
            txtVALOR.Text = AcertaSeparador(.valor)

            ' Praça and the date are optional; a bom_para equal to the default date leaves the
            ' mask empty.
            If Not .praca Is Nothing Then txtPRACA.Text = .praca
            If .bom_para <> Nothing Then mskDATA.Text = .bom_para.ToShortDateString
        End With

        txtNUMERO.Focus()

        Cursor.Current = Cursors.Default
    End Sub

    Private Sub btnCONCLUIR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCONCLUIR.Click
        ' The hierarchy password check must pass before any control value is written into
        ' dadosCheque.
        If Not Testa_Senha(Usuarios.TipoSenha.PorHierarquia) Then Exit Sub

        Dim oCheque As New Cheques(DLLSessao)
        Dim Retorno As ResultadoGravacaoCheque

        ' The fields are copied into dadosCheque before validation, so a rejected attempt still
        ' leaves the typed values in it.
        With dadosCheque
            .n_cheque = txtNUMERO.Text.Trim
            .titular = txtTITULAR.Text.Trim
            .banco_id = cboBANCO.SelectedValue
            .agencia = txtAGENCIA.Text.Trim
            .n_conta_corrente = txtCONTA_CORRENTE.Text.Trim
            ' An empty valor becomes 0, which Checa_Dados can report as ValorDeveSerMaiorQueZero.
            .valor = If(txtVALOR.Text.Trim = String.Empty, 0, CDbl(txtVALOR.Text))
            .praca = If(txtPRACA.Text.Trim = String.Empty, Nothing, txtPRACA.Text.Trim)

            Retorno = oCheque.Checa_Dados(dadosCheque, listaTemporaria)
        End With

        ' Each failure shows a translated warning and, in most cases, focuses the offending field;
        ' the form stays open so the user can correct it.
        Select Case Retorno
            Case ResultadoGravacaoCheque.NumeroVazio
                MessageBox.Show(DLLSessao.TraduzPalavra("Preencha o campo") + " '" + DLLSessao.TraduzPalavra("Número") + "'", DLLSessao.TituloAplicacao, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                txtNUMERO.Focus()

            Case ResultadoGravacaoCheque.CaracterInvalidoNumero
                MessageBox.Show(DLLSessao.TraduzPalavra("O campo") + " '" + DLLSessao.TraduzPalavra("Número") + "' " + DLLSessao.TraduzPalavra("contém caracteres inválidos") + vbCr + MsgCaracteresInvalidos(), DLLSessao.TituloAplicacao, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                txtNUMERO.Focus()

            Case ResultadoGravacaoCheque.TitularVazio
                MessageBox.Show(DLLSessao.TraduzPalavra("Preencha o campo") + " '" + DLLSessao.TraduzPalavra("Titular") + "'", DLLSessao.TituloAplicacao, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                txtTITULAR.Focus()

            Case ResultadoGravacaoCheque.CaracterInvalidoTitular
                MessageBox.Show(DLLSessao.TraduzPalavra("O campo") + " '" + DLLSessao.TraduzPalavra("Titular") + "' " + DLLSessao.TraduzPalavra("contém caracteres inválidos") + vbCr + MsgCaracteresInvalidos(), DLLSessao.TituloAplicacao, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                txtTITULAR.Focus()

            Case ResultadoGravacaoCheque.BancoInvalido
                MessageBox.Show(DLLSessao.TraduzPalavra("Selecione corretamente um banco"), DLLSessao.TituloAplicacao, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                cboBANCO.Focus()

            Case ResultadoGravacaoCheque.AgenciaVazio
                MessageBox.Show(DLLSessao.TraduzPalavra("Preencha o campo") + " '" + DLLSessao.TraduzPalavra("Agência") + "'", DLLSessao.TituloAplicacao, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                txtAGENCIA.Focus()

            Case ResultadoGravacaoCheque.CaracterInvalidoAgencia
                MessageBox.Show(DLLSessao.TraduzPalavra("O campo") + " '" + DLLSessao.TraduzPalavra("Agência") + "' " + DLLSessao.TraduzPalavra("contém caracteres inválidos") + vbCr + MsgCaracteresInvalidos(), DLLSessao.TituloAplicacao, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                txtAGENCIA.Focus()

            Case ResultadoGravacaoCheque.Conta_CorrenteVazio
                MessageBox.Show(DLLSessao.TraduzPalavra("Preencha o campo") + " '" + DLLSessao.TraduzPalavra("Conta Corrente") + "'", DLLSessao.TituloAplicacao, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                txtCONTA_CORRENTE.Focus()

            Case ResultadoGravacaoCheque.CaracterInvalidoConta_Corrente
                MessageBox.Show(DLLSessao.TraduzPalavra("O campo") + " '" + DLLSessao.TraduzPalavra("Conta Corrente") + "' " + DLLSessao.TraduzPalavra("contém caracteres inválidos") + vbCr + MsgCaracteresInvalidos(), DLLSessao.TituloAplicacao, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                txtCONTA_CORRENTE.Focus()

            Case ResultadoGravacaoCheque.ValorDeveSerMaiorQueZero
                MessageBox.Show(DLLSessao.TraduzPalavra("O campo") + " '" + DLLSessao.TraduzPalavra("Valor") + "' " + DLLSessao.TraduzPalavra("deve ser maior do que zero"), DLLSessao.TituloAplicacao, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                txtVALOR.Focus()

            Case ResultadoGravacaoCheque.Praca_InvalidoCaracter
                MessageBox.Show(DLLSessao.TraduzPalavra("O campo") + " '" + DLLSessao.TraduzPalavra("Praça") + "' " + DLLSessao.TraduzPalavra("contém caracteres inválidos") + vbCr + MsgCaracteresInvalidos(), DLLSessao.TituloAplicacao, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                txtPRACA.Focus()

            Case ResultadoGravacaoCheque.JaExiste
                MessageBox.Show(DLLSessao.TraduzPalavra("Já existe um cheque cadastrado com estes dados"), DLLSessao.TituloAplicacao, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                txtNUMERO.Focus()

            Case ResultadoGravacaoCheque.NaoEncontrado
                MessageBox.Show(DLLSessao.TraduzPalavra("Registro não encontrado"), DLLSessao.TituloAplicacao, MessageBoxButtons.OK, MessageBoxIcon.Warning)

            Case ResultadoGravacaoCheque.UsuarioNaoEncontrado
                MessageBox.Show(DLLSessao.TraduzPalavra("Usuário não encontrado"), DLLSessao.TituloAplicacao, MessageBoxButtons.OK, MessageBoxIcon.Warning)

            ' Any other result counts as success. The date is checked only here, so date errors
            ' appear after all other fields pass.
            Case Else
                ' "__/__/____" is the empty mask, which clears bom_para.
                If mskDATA.Text <> "__/__/____" Then
                    ' The accepted range runs from 1 January 1900 to 6 June 2079. Both literals
                    ' read the same whether parsed day-first or month-first, so the bounds do not
                    ' depend on culture.
                    If Not IsDate(mskDATA.Text) OrElse CDate(mskDATA.Text) < CDate("01/01/1900") OrElse CDate(mskDATA.Text) > CDate("06/06/2079") Then
                        MessageBox.Show(DLLSessao.TraduzPalavra("Preencha a data corretamente"), DLLSessao.TituloAplicacao, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                        mskDATA.Focus()
                        Exit Sub
                    Else
                        dadosCheque.bom_para = CDate(mskDATA.Text)
                    End If
                Else
                    dadosCheque.bom_para = Nothing
                End If

                ' Changing -1 to 0 means that if the form is reopened with this cheque, Load takes
                ' the edit path and removes its row from listaTemporaria first.
                If dadosCheque.id = -1 Then dadosCheque.id = 0

                retornoOK = True
                Me.Close()
        End Select
    End Sub

    Private Sub txtVALOR_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtVALOR.LostFocus
        ' AcertaSeparador normalizes the decimal separator before the length limit is applied.
        txtVALOR.Text = AcertaSeparador(txtVALOR.Text)

        ' Keeps the leftmost 10 characters to respect MaxLength 10. "12345678901" becomes
        ' "1234567890".
        If txtVALOR.Text.Length > 10 Then
            txtVALOR.Text = txtVALOR.Text.Substring(0, 10)
        End If
    End Sub

    Private Sub btnDATA_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDATA.Click
        ' Places the calendar 80 pixels above the button and aligns it to the button's left edge.
        mc.Top = btnDATA.Top - 80
        mc.Left = btnDATA.Left

        ' Preselects the typed date only when it parses, so an empty or partial mask opens the
        ' calendar on its current date.
        If IsDate(mskDATA.Text) Then mc.SetDate(mskDATA.Text)
        mc.BringToFront()
        mc.Visible = True
    End Sub

    Private Sub mc_DateSelected(ByVal sender As Object, ByVal e As System.Windows.Forms.DateRangeEventArgs) Handles mc.DateSelected
        ' The dd/MM/yyyy format matches the layout of the date mask.
        mskDATA.Text = mc.SelectionStart.ToString("dd/MM/yyyy")
        mc.Visible = False
    End Sub

    Private Sub btnCANCELAR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCANCELAR.Click
        ' Closes without setting retornoOK, so the caller sees the value it set before showing the
        ' form.
        Me.Close()
    End Sub

    Private Sub btnHELP_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnHELP.Click
        ' Opens a specific help page rather than a page chosen per form.
        DLLSessao.AbrirAjudaEspecifica("contasareceber.html")
    End Sub
End Class
