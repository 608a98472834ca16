' Maintains a person's list of extra identifier numbers in a grid bound to a DataTable, through an
' entry panel shown over the list panel. The list panel's Tag carries the mode: Nothing means a
' new number, otherwise it holds the number being edited. The add button clears Tag and a grid
' double-click sets it; the OK button validates, then edits or appends the DataRow before clearing
' and hiding the entry panel. The same partial class also holds the help button, panel hiding, the
' billing-responsible combo and password key filtering.
Imports Galnelia.Comum
Imports Galnelia.Comum.BO.Biometria
Imports Galnelia.Comum.BO.ConsultasRemota
Imports Galnelia.Comum.DAO.BIO
Imports Galnelia.Comum.Operator
Imports Galnelia.ControlsNet

Partial Public Class frmPESSOA_DADOS
    Inherits System.Windows.Forms.Form


    Private Sub btnHELP_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnHELP.Click
        DLLSessao.AbrirAjudaEspecifica("pessoas.html")
    End Sub

    ''' <summary>
    ''' Hides a fixed set of panels; the numbers list and entry panels are not among them, so they
    ''' keep their visibility.
    ''' </summary>
    Private Sub FecharTodosPainels()
        pnlADICIONAIS.Visible = False

        pnlCOBRANCA.Visible = False

        pnlHENRY7X.Visible = False

        pnlMIFARE.Visible = False

        pnlOPT_FOTO.Visible = False

        pnlPROCESSO.Visible = False

        pnlPROVISORIO.Visible = False

        pnlUSUARIOS.Visible = False
    End Sub

    ''' <summary>
    ''' Both fields are re-enabled first so that leaving choice 0 restores them; index 0 clears and
    ''' locks name and CPF, while 1 or 2 clears and locks only the name and leaves CPF editable.
    ''' </summary>
    Private Sub cboRESPONSAVEL_COBRANCA_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboRESPONSAVEL_COBRANCA.SelectedIndexChanged
        txtRESPONSAVEL_NOME.Enabled = True
        txtRESPONSAVEL_CPF.Enabled = True
        If cboRESPONSAVEL_COBRANCA.SelectedIndex = 0 Then
            txtRESPONSAVEL_NOME.Enabled = False
            txtRESPONSAVEL_CPF.Enabled = False
            txtRESPONSAVEL_NOME.Text = ""
            txtRESPONSAVEL_CPF.Text = ""

        ElseIf cboRESPONSAVEL_COBRANCA.SelectedIndex = 1 OrElse cboRESPONSAVEL_COBRANCA.SelectedIndex = 2 Then
            txtRESPONSAVEL_NOME.Text = ""
            txtRESPONSAVEL_NOME.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Discards any keystroke that CharsPermitidos rejects.
    ''' </summary>
    Private Sub txtSENHA_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtSENHA.KeyPress
        If Not CharsPermitidos(e.KeyChar) Then
            e.Handled = True
        End If
    End Sub

    Private Sub lnkVARIOS_NUMEROS_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles lnkVARIOS_NUMEROS.LinkClicked
        pnlVARIOS_NUMEROS.Visible = True
        btnADICIONAR_NUMERO.Focus()
    End Sub

    Private Sub btnFECHAR_NUMEROS_Click(sender As Object, e As EventArgs) Handles btnFECHAR_NUMEROS.Click
        pnlVARIOS_NUMEROS.Visible = False
    End Sub

    ''' <summary>
    ''' With no current row nothing happens; no confirmation is asked.
    ''' </summary>
    Private Sub btnREMOVER_NUMERO_Click(sender As Object, e As EventArgs) Handles btnREMOVER_NUMERO.Click
        If dgvVARIOS_NUMEROS.CurrentRow IsNot Nothing Then
            dgvVARIOS_NUMEROS.Rows.Remove(dgvVARIOS_NUMEROS.CurrentRow)
        End If
    End Sub

    Private Sub btnCANCELAR_NUMERO_Click(sender As Object, e As EventArgs) Handles btnCANCELAR_NUMERO.Click
        LimparCamposVariosNumeros()
        pnlADD_NUMERO.Visible = False
    End Sub

    ''' <summary>
    ''' Clearing Tag is what makes OK append a new row; a Tag left over from an earlier edit would
    ''' make OK overwrite that row instead.
    ''' </summary>
    Private Sub btnADICIONAR_NUMERO_Click(sender As Object, e As EventArgs) Handles btnADICIONAR_NUMERO.Click
        pnlVARIOS_NUMEROS.Tag = Nothing
        CentralizaObjeto(pnlADD_NUMERO, pnlVARIOS_NUMEROS)
        pnlADD_NUMERO.BringToFront()
        pnlADD_NUMERO.Visible = True
        txtNUMERO.Focus()
    End Sub

    ''' <summary>
    ''' For an edit, the row is found by its old number in Tag, so renaming "123" to "456" updates
    ''' the row that held "123" in place and adds nothing.
    ''' </summary>
    Private Sub btnOK_NUMERO_Click(sender As Object, e As EventArgs) Handles btnOK_NUMERO.Click
        If Not ConsisteCampoNumero() Then Exit Sub
        Dim dt As DataTable = dgvVARIOS_NUMEROS.DataSource
        Dim row As DataRow = Nothing
        If pnlVARIOS_NUMEROS.Tag Is Nothing Then
            row = dt.NewRow()
        Else
            For Each dr As DataRow In dt.Rows
                If dr("numero").ToString = pnlVARIOS_NUMEROS.Tag.ToString Then
                    row = dr
                    Exit For
                End If
            Next
        End If
        row("numero") = txtNUMERO.Text
        row("pessoa_id") = xID_PESSOA

        ' An unselected combo stores 0 as its id, and its text column then holds the combo's
        ' current text.
        If cboNIVEL_NUMERO.SelectedIndex = -1 Then
            row("nivel_id") = 0
        Else
            row("nivel_id") = cboNIVEL_NUMERO.SelectedValue
        End If
        row("nivel_texto") = cboNIVEL_NUMERO.Text

        If cboPROC_LIBERADO_NUM.SelectedIndex = -1 Then
            row("processo_id_liberado") = 0
        Else
            row("processo_id_liberado") = cboPROC_LIBERADO_NUM.SelectedValue
        End If
        row("processo_liberado_texto") = cboPROC_LIBERADO_NUM.Text

        If cboPROC_NEGADO_NUM.SelectedIndex = -1 Then
            row("processo_id_negado") = 0
        Else
            row("processo_id_negado") = cboPROC_NEGADO_NUM.SelectedValue
        End If
        row("processo_negado_texto") = cboPROC_NEGADO_NUM.Text

        ' Only new rows are added to the table; an edited row already belongs to it.
        If pnlVARIOS_NUMEROS.Tag Is Nothing Then
            dt.Rows.Add(row)
        End If
        LimparCamposVariosNumeros()
        pnlADD_NUMERO.Visible = False
    End Sub

    ''' <summary>
    ''' Checks run in order and stop at the first failure, which shows a translated message and
    ''' focuses the faulty control: empty number, text rejected by the injection test, duplicate
    ''' number, then any combo whose typed text matches no list item.
    ''' </summary>
    Private Function ConsisteCampoNumero() As Boolean

        If String.IsNullOrWhiteSpace(txtNUMERO.Text) Then
            MsgBox($"{DLLSessao.TraduzPalavra("Preencha o campo")} '{DLLSessao.TraduzPalavra("Número")}' {DLLSessao.TraduzPalavra("corretamente")}", MsgBoxStyle.Exclamation)
            txtNUMERO.Focus()
            Return False
        End If

        Dim objConsultas As New Consultas(DLLSessao)
        If objConsultas.TestaAntiSQLInjection(txtNUMERO.Text.Trim) Then
            MsgBox($"{DLLSessao.TraduzPalavra("O campo")} '{DLLSessao.TraduzPalavra("Número")}' {DLLSessao.TraduzPalavra("contém caracteres inválidos")}", MsgBoxStyle.Exclamation)
            txtNUMERO.Focus()
            Return False
        End If

        For Each dr As DataGridViewRow In dgvVARIOS_NUMEROS.Rows
            ' The duplicate check skips only the row being edited, whose number matches Tag. It compares the
            ' trimmed text with the values already stored in the grid.
            If dr.Cells("numero").Value.ToString = txtNUMERO.Text.Trim AndAlso (pnlVARIOS_NUMEROS.Tag Is Nothing OrElse dr.Cells("numero").Value.ToString <> pnlVARIOS_NUMEROS.Tag.ToString) Then
                MsgBox($"{DLLSessao.TraduzPalavra("Já existe uma pessoa cadastrada com este")} {DLLSessao.TraduzPalavra("número")} {DLLSessao.TraduzPalavra("em")} {DLLSessao.TraduzPalavra("Vários Números Identificadores")}", MsgBoxStyle.Exclamation)
                txtNUMERO.Focus()
                Return False
            End If
        Next

        ' Empty combo text is allowed and later stored as id 0; only text that selects no item
        ' fails.
        If cboNIVEL_NUMERO.Text <> String.Empty And cboNIVEL_NUMERO.SelectedIndex = -1 Then
            MsgBox($"{DLLSessao.TraduzPalavra("Preencha o campo")} '{DLLSessao.TraduzPalavra("Nível de Acesso")}' {DLLSessao.TraduzPalavra("corretamente")}", MsgBoxStyle.Exclamation)
            cboNIVEL_NUMERO.Focus()
            Return False
        End If

        If cboPROC_LIBERADO_NUM.Text <> String.Empty And cboPROC_LIBERADO_NUM.SelectedIndex = -1 Then
            MsgBox($"{DLLSessao.TraduzPalavra("Preencha o campo")} '{DLLSessao.TraduzPalavra("Processo Liberado")}' {DLLSessao.TraduzPalavra("corretamente")}", MsgBoxStyle.Exclamation)
            cboPROC_LIBERADO_NUM.Focus()
            Return False
        End If

        If cboPROC_NEGADO_NUM.Text <> String.Empty And cboPROC_NEGADO_NUM.SelectedIndex = -1 Then
            MsgBox($"{DLLSessao.TraduzPalavra("Preencha o campo")} '{DLLSessao.TraduzPalavra("Processo Negado")}' {DLLSessao.TraduzPalavra("corretamente")}", MsgBoxStyle.Exclamation)
            cboPROC_NEGADO_NUM.Focus()
            Return False
        End If

        Return True
    End Function

    ''' <summary>
    ''' Loads the selected row, not necessarily the clicked cell's row, and sets Tag to its number
    ''' so OK edits that row. Each stored id is passed to Procura_Item_Combo for its combo. The
    ''' panel is not re-centred here, unlike when adding.
    ''' </summary>
    Private Sub dgvVARIOS_NUMEROS_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgvVARIOS_NUMEROS.CellDoubleClick
        If dgvVARIOS_NUMEROS.SelectedRows.Count = 0 Then Return
        Dim dr As DataGridViewRow = dgvVARIOS_NUMEROS.SelectedRows.Item(0)
        pnlVARIOS_NUMEROS.Tag = dr.Cells("numero").Value.ToString
        Procura_Item_Combo(cboNIVEL_NUMERO, dr.Cells("nivel_id").Value.ToString)
        Procura_Item_Combo(cboPROC_LIBERADO_NUM, dr.Cells("processo_id_liberado").Value.ToString)
        Procura_Item_Combo(cboPROC_NEGADO_NUM, dr.Cells("processo_id_negado").Value.ToString)
        txtNUMERO.Text = dr.Cells("numero").Value.ToString
        dr = Nothing

        pnlADD_NUMERO.Visible = True
        pnlADD_NUMERO.BringToFront()
        txtNUMERO.Focus()

    End Sub

    ''' <summary>
    ''' Filtering applies only when PermiteLetrasNIdentificador is False; then a key passes if it is
    ''' a digit or CharsPermitidos accepts it, and otherwise any key is accepted.
    ''' </summary>
    Private Sub txtNUMERO_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtNUMERO.KeyPress
        If PermiteLetrasNIdentificador = False Then
            If Not Char.IsDigit(e.KeyChar) AndAlso Not CharsPermitidos(e.KeyChar) Then
                e.Handled = True
            End If
        End If
    End Sub

    ''' <summary>
    ''' The text is replaced by TiraZerosEsquerda's result on every focus loss, including when focus
    ''' moves to the OK button, so the value checked and stored is the transformed one.
    ''' </summary>
    Private Sub txtNUMERO_LostFocus(sender As Object, e As EventArgs) Handles txtNUMERO.LostFocus
        txtNUMERO.Text = TiraZerosEsquerda(txtNUMERO.Text)
    End Sub

    ''' <summary>
    ''' Tag is not reset here; the add button does that before the next new entry.
    ''' </summary>
    Private Sub LimparCamposVariosNumeros()
        txtNUMERO.Text = String.Empty
        cboNIVEL_NUMERO.SelectedIndex = -1
        cboPROC_LIBERADO_NUM.SelectedIndex = -1
        cboPROC_NEGADO_NUM.SelectedIndex = -1
    End Sub

End Class
