' Lists the special numbers stored in the numeros_especiais table in a grid and lets the user
' filter them, open one in frmNUMEROSESPECIAIS_DADOS, add new ones or delete the selected ones. On
' load, Ajusta_Tela translates the screen and enables the buttons according to the user's
' restrictions, then Atualiza_Grade fills the grid. Every reload ends with AplicaFiltro, so the
' quick-search text keeps filtering the grid after a refresh.
Imports Galnelia.Comum

Public Class frmNUMEROSESPECIAIS

    Private Sub frmNUMEROSESPECIAIS_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        GC.Collect()
    End Sub

    Private Sub frmNUMEROSESPECIAIS_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        ' The wait cursor stays on while the form is translated and the table is queried.
        Windows.Forms.Cursor.Current = Cursors.WaitCursor
        Ajusta_Tela()
        Atualiza_Grade()
        Windows.Forms.Cursor.Current = Cursors.Default
    End Sub

    Sub Ajusta_Tela()
        Me.Top = 10
        Me.Left = 10

        DLLSessao.TraduzTela(Me, Me.ToolTipNumerosEspeciais)
        Me.Text = Me.Text + " " + DLLSessao.TraduzPalavra("Números Especiais")
        Me.txtPESQUISA_RAPIDA.TextoPadrao = DLLSessao.TraduzPalavra("Pesquisa Rápida")

        ' Each button is disabled when VerificaRestricaoCadastro returns True for this user, this
        ' screen and that action. A disabled Excluir also blocks the Delete key, because
        ' dgvGRADE_KeyDown checks btnEXCLUIR.Enabled.
        Dim restricoes = New RestricoesCadastros(DLLSessao)
        Me.btnINCLUIR.Enabled = Not restricoes.VerificaRestricaoCadastro(DLLSessao.DadosUsuario.ID, RestricoesCadastros.TiposTelasCadastro.NumerosEspeciais, RestricoesCadastros.TiposAcao.Incluir)
        Me.btnEXCLUIR.Enabled = Not restricoes.VerificaRestricaoCadastro(DLLSessao.DadosUsuario.ID, RestricoesCadastros.TiposTelasCadastro.NumerosEspeciais, RestricoesCadastros.TiposAcao.Excluir)
    End Sub

    Sub Atualiza_Grade()
        Dim consultas As New Consultas(DLLSessao)
        Dim selectSql As New System.Text.StringBuilder
        selectSql.Append("SELECT numero ")
        selectSql.Append("FROM numeros_especiais ")
        selectSql.Append("ORDER BY numero")

        With Me.dgvGRADE
            ' The query returns a single column, so column 0 is numero, both here and in the
            ' handlers that read Cells(0).
            .DataSource = consultas.RetornaTabela(selectSql.ToString(), 0)
            .Columns(0).HeaderText = DLLSessao.TraduzPalavra("Número")
            .Columns(0).Width = 420
        End With

        ' The current search text is applied again to the new table, so reloading after a deletion
        ' keeps the user's filter.
        AplicaFiltro()
    End Sub

    ''' <summary>
    ''' Only CurrentRow is read, never e, so btnALTERAR can call this handler with Nothing
    ''' arguments. The number in column 0 is the key passed to Carrega_dados.
    ''' </summary>
    Private Sub dgvGRADE_CellDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgvGRADE.CellDoubleClick
        If Me.dgvGRADE.CurrentRow Is Nothing Then
            Beep()
            Exit Sub
        End If

        Abre_Form(frmNUMEROSESPECIAIS_DADOS)
        frmNUMEROSESPECIAIS_DADOS.Carrega_dados(CType(Me.dgvGRADE.CurrentRow.Cells(0).Value, String))
    End Sub

    Private Sub btnEXCLUIR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEXCLUIR.Click
        Dim Ask As String = ""

        ' With one selected row, the prompt quotes its number. With several rows, a generic
        ' question is asked.
        If Me.dgvGRADE.SelectedRows.Count = 0 Then
            Beep()
            Exit Sub
        End If

        If Me.dgvGRADE.SelectedRows.Count = 1 Then
            Ask = DLLSessao.TraduzPalavra("Deseja excluir o") + " '" + Me.dgvGRADE.SelectedRows(0).Cells(0).Value.ToString + "' ? "
        Else
            Ask = DLLSessao.TraduzPalavra("Deseja excluir todos os registros selecionados?")
        End If

        ' The master-password check comes before the Yes/No prompt, so a failed check ends the
        ' handler without asking anything.
        If Not Testa_Senha(Usuarios.TipoSenha.SenhaMaster) Then Exit Sub

        If MessageBox.Show(Ask, DLLSessao.TituloAplicacao, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = System.Windows.Forms.DialogResult.Yes Then
            Windows.Forms.Cursor.Current = Cursors.WaitCursor
            ' Disabling the button also makes dgvGRADE_KeyDown ignore the Delete key while the
            ' loop runs.
            Me.btnEXCLUIR.Enabled = False

            Dim num As New NumerosEspeciais(DLLSessao)

            For Each row As DataGridViewRow In Me.dgvGRADE.SelectedRows
                Dim erro = num.ExcluirNumEspecial(row.Cells(0).Value.ToString)
                ' A nonzero return stops the loop at that row. Rows deleted before it stay
                ' deleted, and the grid is reloaded either way.
                If erro <> 0 Then
                    MsgBox(DLLSessao.TraduzPalavra("Não é possível excluir este") + " " + DLLSessao.TraduzPalavra("número") + ", " + DLLSessao.TraduzPalavra("pois há registros em") + " " + DLLSessao.TraduzPalavra("pessoas") + " " + DLLSessao.TraduzPalavra("ligados à ele"), MsgBoxStyle.Critical)
                    Exit For
                End If
            Next

            Atualiza_Grade()
            Me.btnEXCLUIR.Enabled = True
            Windows.Forms.Cursor.Current = Cursors.Default
        End If
    End Sub

    Private Sub btnINCLUIR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnINCLUIR.Click
        Abre_Form(frmNUMEROSESPECIAIS_DADOS)
    End Sub

    Private Sub btnALTERAR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnALTERAR.Click
        dgvGRADE_CellDoubleClick(Nothing, Nothing)
    End Sub

    Private Sub btnFECHAR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFECHAR.Click
        Me.Close()
    End Sub

    Private Sub dgvGRADE_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles dgvGRADE.KeyDown
        If Not Me.btnEXCLUIR.Enabled Then Exit Sub

        If e.KeyCode = Keys.Delete Then btnEXCLUIR_Click(Nothing, Nothing)
    End Sub

    Private Sub txtPESQUISA_RAPIDA_Pesquisa(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtPESQUISA_RAPIDA.Pesquisa
        AplicaFiltro()
    End Sub

    ''' <summary>
    ''' Builds a RowFilter that ORs a LIKE test over every String column. For example, the text 12
    ''' with a String numero column gives "numero like '%12%'". If the table has no String columns,
    ''' the filter is empty and all rows show.
    ''' </summary>
    Private Sub AplicaFiltro()
        Dim dt As DataTable = Me.dgvGRADE.DataSource
        Dim textoFiltro As String = CorrigeCharsRowFilter(Me.txtPESQUISA_RAPIDA.Text)

        ' The test uses the raw text box value. The filter itself uses the text returned by
        ' CorrigeCharsRowFilter.
        If Not String.IsNullOrEmpty(Me.txtPESQUISA_RAPIDA.Text) Then
            Dim sql As New System.Text.StringBuilder
            For Each dc As DataColumn In dt.Columns
                If dc.DataType Is GetType(String) Then
                    If sql.Length > 0 Then sql.Append(" or ")
                    sql.Append(dc.ColumnName + " like '%" + textoFiltro + "%'")
                End If
            Next
            dt.DefaultView.RowFilter = sql.ToString
        Else
            dt.DefaultView.RowFilter = ""
        End If

        Me.dgvGRADE.DataSource = dt
    End Sub

    Private Sub btnHELP_Click(sender As Object, e As EventArgs) Handles btnHELP.Click
        DLLSessao.AbrirAjudaEspecifica("nmerosespeciais.html")
    End Sub

End Class
