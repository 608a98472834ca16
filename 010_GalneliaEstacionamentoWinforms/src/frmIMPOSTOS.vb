' Lists tax records (id, name, base, rate) from the database in a grid, filters them by a
' quick-search text, deletes selected rows and opens a detail form to add or edit. On Load,
' AjustarTela positions and translates the screen and enables the include and delete buttons from
' the user's restrictions. On Shown, AtualizarGrade queries and binds the data, formats the
' columns, reapplies the filter and translates the grid. AplicarFiltro works on the DataTable
' bound to the grid, so it needs AtualizarGrade to have bound it first.
Imports Galnelia.Estacionamento
Imports Galnelia.Comum
Imports Galnelia

Public Class frmIMPOSTOS

    Public Sub AtualizarGrade()

        ' Unbinding first makes the grid rebuild its columns from the new table, and the column
        ' names used below must match the SELECT in CarregarGrade.
        dgvGRADE.DataSource = Nothing
        With dgvGRADE
            .DataSource = CarregarGrade()
            .Columns("id").Visible = False
            .Columns("nome").HeaderText = "Nome"
            .Columns("base").HeaderText = "Base"
            .Columns("aliquota").HeaderText = "Alíquota"
            .Columns("base").DefaultCellStyle.Format = "0.00"
            .Columns("aliquota").DefaultCellStyle.Format = "0.00"
            .Columns("nome").Width = 380
            .Columns("base").Width = 100
            .Columns("aliquota").Width = 100
        End With

        ' Reapplying the current search text means a reload, such as the one after a deletion,
        ' keeps the user's filter.
        AplicarFiltro()

        ' Translation runs after the HeaderText values are set, so it works on the Portuguese
        ' captions.
        modPRINCIPAL.DLLSessao.TraduzGrid(dgvGRADE, False)
    End Sub

    Private Sub AjustarTela()
        Dim restricoes As RestricoesCadastros

        Me.Top = 10
        Me.Left = 10

        modPRINCIPAL.DLLSessao.TraduzTela(Me, ToolTipImpostos, False, False)

        Me.Text &= " " & modPRINCIPAL.DLLSessao.TraduzPalavra("Impostos", False, False)

        ' Label2 is placed 8 pixels to the right of Label1 after translation, which may have
        ' changed Label1's width.
        Label2.Left = Label1.Left + Label1.Width + 8

        txtPESQUISA_RAPIDA.TextoPadrao = modPRINCIPAL.DLLSessao.TraduzPalavra("Pesquisa Rápida", False, False)

        restricoes = New RestricoesCadastros(modPRINCIPAL.DLLSessao)
        ' Each button is enabled only when no restriction exists for this user, screen and action.
        ' The Delete key in dgvGRADE_KeyDown checks btnEXCLUIR.Enabled, so it follows the same
        ' rule.
        btnINCLUIR.Enabled = Not restricoes.VerificaRestricaoCadastro(modPRINCIPAL.DLLSessao.DadosUsuario.ID, RestricoesCadastros.TiposTelasCadastro.Impostos, RestricoesCadastros.TiposAcao.Incluir)
        btnEXCLUIR.Enabled = Not restricoes.VerificaRestricaoCadastro(modPRINCIPAL.DLLSessao.DadosUsuario.ID, RestricoesCadastros.TiposTelasCadastro.Impostos, RestricoesCadastros.TiposAcao.Excluir)
    End Sub

    Private Function CarregarGrade() As DataTable
        Dim tab As DataTable = New DataTable
        Dim fun As Consultas
        Dim sql As Text.StringBuilder

        fun = New Consultas(modPRINCIPAL.DLLSessao)

        sql = New Text.StringBuilder

        sql.Append("SELECT id, nome, base, aliquota ")
        sql.Append("FROM Impostos ")
        sql.Append("ORDER BY nome ")

        ' The query returns every row ordered by name, and searching is done on the client in
        ' AplicarFiltro, not in SQL.
        tab = fun.RetornaTabela(sql.ToString, 0, False)

        Return tab
    End Function

    Private Sub AplicarFiltro()

        Dim coll As System.Collections.IEnumerator
        Dim colun As DataColumn
        Dim StrFiltro As Text.StringBuilder
        Dim dtbFiltro As DataTable

        ' The grid's DataSource must already hold the DataTable bound by AtualizarGrade.
        dtbFiltro = dgvGRADE.DataSource

        'Tratamento de pesquisas com os caracteres [] () * - que causam erros no RowFilter
        Dim textoFiltro As String = CorrigeCharsRowFilter(txtPESQUISA_RAPIDA.Text)

        ' The raw text decides whether to filter, while the escaped text goes into the expression.
        ' Empty text clears the filter and shows all rows.
        If Not String.IsNullOrEmpty(txtPESQUISA_RAPIDA.Text) Then

            StrFiltro = New Text.StringBuilder

            coll = dtbFiltro.Columns.GetEnumerator
            Do While coll.MoveNext
                colun = coll.Current
                ' Only String columns are searched, joined with "or". If nome is the only text
                ' column, typing ISS gives "nome like '%ISS%'".
                If colun.DataType Is GetType(String) Then
                    If StrFiltro.Length > 0 Then
                        StrFiltro.Append(" or ")
                    End If
                    StrFiltro.Append(colun.ColumnName & " like '%" & textoFiltro & "%'")
                End If
            Loop
            ' RowFilter only hides rows in the view; the table keeps every row and its id.
            dtbFiltro.DefaultView.RowFilter = StrFiltro.ToString

        Else
            dtbFiltro.DefaultView.RowFilter = ""
        End If

        dgvGRADE.DataSource = dtbFiltro

    End Sub

    Private Sub ProcessarExclusao()
        Dim mensagem As String = String.Empty
        Dim opc As DialogResult
        Dim imposto As Impostos
        Dim resultado As Impostos.ResultadoExclusaoImposto

        If dgvGRADE.SelectedRows.Count = 0 Then
            Beep()
            Exit Sub
        End If

        If dgvGRADE.SelectedRows.Count = 1 Then
            ' Cells(1) is nome because the columns follow the SELECT order, so the record's name
            ' appears in the question.
            mensagem = modPRINCIPAL.DLLSessao.TraduzPalavra("Deseja excluir o", False, False) & " '" & dgvGRADE.SelectedRows(0).Cells(1).Value.ToString & "' ? "
        Else
            mensagem = modPRINCIPAL.DLLSessao.TraduzPalavra("Deseja excluir todos os registros selecionados?", False, False)
        End If

        ' The password is checked before the confirmation, and a failed check cancels with no
        ' message.
        If Not modPRINCIPAL.Testa_Senha(Usuarios.TipoSenha.Exclusao) Then
            Exit Sub
        End If

        opc = MessageBox.Show(mensagem, modPRINCIPAL.DLLSessao.TituloAplicacao, MessageBoxButtons.YesNo, MessageBoxIcon.Question)

        If opc = DialogResult.Yes Then

            Windows.Forms.Cursor.Current = Cursors.WaitCursor
            ' The button stays disabled during the loop, which also blocks the Delete key, because
            ' KeyDown checks Enabled.
            btnEXCLUIR.Enabled = False
            imposto = New Impostos(modPRINCIPAL.DLLSessao)
            ' Each selected row is deleted by its hidden id in Cells(0). The first not-found
            ' result shows a message and stops the loop: earlier deletions stay, later rows are
            ' left alone.
            For Each row As DataGridViewRow In dgvGRADE.SelectedRows
                resultado = imposto.ExcluirImposto(CInt(row.Cells(0).Value))
                Select Case resultado
                    Case Impostos.ResultadoExclusaoImposto.RegistroNaoEncontrado
                        modPRINCIPAL.MsgBox(modPRINCIPAL.DLLSessao.TraduzPalavra("Registro não encontrado", False, False), vbExclamation)
                        Exit For
                    Case Impostos.ResultadoExclusaoImposto.UsuarioNaoEncontrado
                        modPRINCIPAL.MsgBox(modPRINCIPAL.DLLSessao.TraduzPalavra("Usuário não encontrado", False, False), vbExclamation)
                        Exit For
                End Select
            Next
            ' The grid reloads even when the loop stopped early, so it shows what was really
            ' deleted.
            AtualizarGrade()
            btnEXCLUIR.Enabled = True

            Windows.Forms.Cursor.Current = Cursors.Default

        End If
    End Sub

    Private Sub frmIMPOSTOS_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        AtualizarGrade()
    End Sub

    Private Sub frmIMPOSTOS_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        GC.Collect()
    End Sub

    Private Sub frmIMPOSTOS_Load(sender As Object, e As EventArgs) Handles Me.Load
        Windows.Forms.Cursor.Current = Cursors.WaitCursor
        AjustarTela()
        Windows.Forms.Cursor.Current = Cursors.Default
    End Sub

    Private Sub dgvGRADE_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgvGRADE.CellDoubleClick
        ' CurrentRow is Nothing when the grid is empty or fully filtered out.
        If dgvGRADE.CurrentRow Is Nothing Then
            Beep()
            Exit Sub
        End If
        ' The detail form is opened first and then loaded with the row's id. btnINCLUIR opens the
        ' same form without loading, for a new record.
        modPRINCIPAL.Abre_Form(My.Forms.frmIMPOSTOS_DADOS)
        My.Forms.frmIMPOSTOS_DADOS.CarregarDados(CInt(dgvGRADE.CurrentRow.Cells(0).Value))
    End Sub

    Private Sub btnEXCLUIR_Click(sender As Object, e As EventArgs) Handles btnEXCLUIR.Click
        ProcessarExclusao()
    End Sub

    Private Sub btnINCLUIR_Click(sender As Object, e As EventArgs) Handles btnINCLUIR.Click
        modPRINCIPAL.Abre_Form(My.Forms.frmIMPOSTOS_DADOS)
    End Sub

    Private Sub btnALTERAR_Click(sender As Object, e As EventArgs) Handles btnALTERAR.Click
        ' Nothing is passed as sender and e because the handler never reads them.
        dgvGRADE_CellDoubleClick(Nothing, Nothing)
    End Sub

    Private Sub btnFECHAR_Click(sender As Object, e As EventArgs) Handles btnFECHAR.Click
        Me.Close()
    End Sub

    Private Sub dgvGRADE_KeyDown(sender As Object, e As KeyEventArgs) Handles dgvGRADE.KeyDown
        If Not btnEXCLUIR.Enabled Then Exit Sub

        If e.KeyCode = Keys.Delete Then
            btnEXCLUIR_Click(Nothing, Nothing)
        End If
    End Sub

    Private Sub btnHELP_Click(sender As Object, e As EventArgs) Handles btnHELP.Click
        modPRINCIPAL.DLLSessao.AbrirAjudaEspecifica("impostos.html")
    End Sub

    ''' <summary>
    ''' The custom textbox raises Pesquisa to run the filter.
    ''' </summary>
    Private Sub txtPESQUISA_RAPIDA_Pesquisa(sender As Object, e As EventArgs) Handles txtPESQUISA_RAPIDA.Pesquisa
        AplicarFiltro()
    End Sub

End Class
