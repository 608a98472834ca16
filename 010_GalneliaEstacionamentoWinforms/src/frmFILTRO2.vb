' Shows the filtro2 records (ID and descricao) in a grid where the user can quick-search, open a
' record in frmFILTRO2_DADOS to edit or add one, and delete the selected rows. On load,
' Ajusta_Tela sets up titles and permissions, and then Atualiza_Grade fills the grid.
' Atualiza_Grade reloads from the database and reapplies the quick-search filter. It runs again
' after deletions and is public, so it can be called from outside the form. AplicaFiltro works on
' whatever DataTable is bound to the grid, so it depends on Atualiza_Grade having bound one.
Imports System.Text
Imports System.Windows.Forms
Imports Galnelia.Comum

Public Class frmFILTRO2

    Private Sub frmFILTRO2_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        GC.Collect()
    End Sub

    Private Sub frmFILTRO2_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

        Ajusta_Tela()
        Atualiza_Grade()

        Cursor.Current = System.Windows.Forms.Cursors.Default
    End Sub

    Private Sub Ajusta_Tela()
        Me.Location = New Point(10, 10)

        DLLSessao.TraduzTela(Me, ToolTipFiltro2)

        lblTITULO.Text = DLLSessao.LerConfig("Nome_Filtro2_Plural")
        Me.Text &= " " & lblTITULO.Text
        lblTITULO.Text &= " |"
        ' This runs after the " |" suffix is added, so the subtitle starts 8 pixels past the title
        ' label's current right edge. For example, a title at Left 12 with Width 150 puts the
        ' subtitle at 170.
        lblSUBTITULO.Left = lblTITULO.Left + lblTITULO.Width + 8

        txtPESQUISA_RAPIDA.TextoPadrao = DLLSessao.TraduzPalavra("Pesquisa Rápida")

        Dim restricoes As RestricoesCadastros = New Comum.RestricoesCadastros(DLLSessao)
        ' Each button is enabled unless the check reports a restriction for the current user on
        ' the Departamentos screen. Alterar is not gated here.
        btnINCLUIR.Enabled = Not restricoes.VerificaRestricaoCadastro(DLLSessao.DadosUsuario.ID, RestricoesCadastros.TiposTelasCadastro.Departamentos, RestricoesCadastros.TiposAcao.Incluir)
        btnEXCLUIR.Enabled = Not restricoes.VerificaRestricaoCadastro(DLLSessao.DadosUsuario.ID, RestricoesCadastros.TiposTelasCadastro.Departamentos, RestricoesCadastros.TiposAcao.Excluir)
    End Sub

    Public Sub Atualiza_Grade()
        Dim Comando As StringBuilder

        Dim consultas As Comum.Consultas = New Comum.Consultas(DLLSessao)
        Comando = New StringBuilder()

        ' The old binding is dropped before the new table is assigned.
        dgvGRADE.DataSource = Nothing

        Comando.Append("SELECT ID, descricao ")
        Comando.Append("FROM filtro2 ")
        Comando.Append("ORDER BY descricao")

        dgvGRADE.DataSource = consultas.RetornaTabela(Comando.ToString(), 0)

        ' Column 0 holds the ID. It is hidden but is read by the double-click and delete handlers,
        ' while column 1 shows descricao.
        dgvGRADE.Columns.Item(0).Visible = False
        dgvGRADE.Columns.Item(1).HeaderText = "Descrição"
        dgvGRADE.Columns.Item(1).Width = 500

        ' Reapplying the filter keeps any quick-search text in effect after a reload.
        AplicaFiltro()

        DLLSessao.TraduzGrid(dgvGRADE)
    End Sub

    Private Sub dgvGRADE_CellDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgvGRADE.CellDoubleClick
        ' CurrentRow is checked because btnALTERAR_Click calls this handler with Nothing
        ' arguments, and the grid may have no current row.
        If dgvGRADE.CurrentRow Is Nothing Then
            Beep()
        Else
            ' The data form is opened first and then loaded with the ID from the hidden column 0.
            Abre_Form(frmFILTRO2_DADOS)
            frmFILTRO2_DADOS.Carrega_dados(dgvGRADE.CurrentRow.Cells(0).Value)
        End If
    End Sub

    Private Sub btnEXCLUIR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEXCLUIR.Click
        Dim obj As Filtro2
        Dim Resultado As Integer
        Dim row As DataGridViewRow
        Dim msg As String = ""

        ' With one selected row, the question names its description from column 1. With several
        ' rows, a generic question is used.
        If dgvGRADE.SelectedRows.Count = 0 Then
            Beep()
            Exit Sub
        ElseIf dgvGRADE.SelectedRows.Count = 1 Then
            msg = DLLSessao.TraduzPalavra("Deseja excluir o") & " '" & dgvGRADE.SelectedRows(0).Cells(1).Value.ToString & "' ? "
        Else
            msg = DLLSessao.TraduzPalavra("Deseja excluir todos os registros selecionados?")
        End If

        ' The password check comes before the confirmation box, and a failed check leaves without
        ' deleting anything.
        If Testa_Senha(Usuarios.TipoSenha.Nivel4) = False Then Exit Sub

        If MessageBox.Show(msg, DLLSessao.TituloAplicacao, System.Windows.Forms.MessageBoxButtons.YesNo, System.Windows.Forms.MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
            Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

            ' The button stays disabled during deletion, which also blocks the Delete key path in
            ' dgvGRADE_KeyDown.
            btnEXCLUIR.Enabled = False

            obj = New Filtro2(DLLSessao)

            ' Rows are deleted one at a time. The first of the three results shown stops the loop,
            ' rows already deleted stay deleted, and the grid is reloaded either way.
            For Each row In dgvGRADE.SelectedRows
                Resultado = obj.ExcluirFiltro2(row.Cells(0).Value)

                If Resultado = Filtro2.ResultadoExclusaoFiltro2.NaoEncontrado Then
                    MessageBox.Show(DLLSessao.TraduzPalavra("Registro não encontrado"), DLLSessao.TituloAplicacao, System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Exclamation)
                    Exit For
                ElseIf Resultado = Filtro2.ResultadoExclusaoFiltro2.PessoasNoFiltro2 Then
                    MessageBox.Show(DLLSessao.TraduzPalavra("O registro não pode ser excluído pois existem pessoas cadastradas nele"), DLLSessao.TituloAplicacao, System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Exclamation)
                    Exit For
                ElseIf Resultado = Filtro2.ResultadoExclusaoFiltro2.UsuarioNaoEncontrado Then
                    MessageBox.Show(DLLSessao.TraduzPalavra("Usuário não encontrado"), DLLSessao.TituloAplicacao, System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Exclamation)
                    Exit For
                End If
            Next

            Atualiza_Grade()

            btnEXCLUIR.Enabled = True

            Cursor.Current = System.Windows.Forms.Cursors.Default
        End If
    End Sub

    Private Sub btnINCLUIR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnINCLUIR.Click
        Abre_Form(frmFILTRO2_DADOS)
    End Sub

    Private Sub btnALTERAR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnALTERAR.Click
        dgvGRADE_CellDoubleClick(Nothing, Nothing)
    End Sub

    Private Sub btnFECHAR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFECHAR.Click
        Me.Close()
    End Sub

    Private Sub dgvGRADE_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles dgvGRADE.KeyDown
        ' The Delete key follows the same permission as the button by checking its Enabled state.
        If btnEXCLUIR.Enabled = False Then Exit Sub

        If e.KeyCode = Keys.Delete Then
            btnEXCLUIR_Click(Nothing, Nothing)
        End If
    End Sub

    Private Sub txtPESQUISA_RAPIDA_Pesquisa(sender As Object, e As EventArgs) Handles txtPESQUISA_RAPIDA.Pesquisa
        AplicaFiltro()
    End Sub

    Private Sub AplicaFiltro()
        Dim fonteDados As DataTable = CType(dgvGRADE.DataSource, DataTable)
        ' The cleaned text is kept apart from the box and goes into the RowFilter.
        Dim textoFiltro As String = modPUBLICO.CorrigeCharsRowFilter(txtPESQUISA_RAPIDA.Text)

        ' Empty text clears the RowFilter. Otherwise every String column is joined with "or" as a
        ' LIKE test, and non-string columns are skipped. For example, "ad" with descricao as the
        ' only string column gives "descricao like '%ad%'".
        If Not String.IsNullOrEmpty(txtPESQUISA_RAPIDA.Text) Then
            Dim filtro As New StringBuilder()

            For Each coluna As DataColumn In fonteDados.Columns
                If coluna.DataType Is GetType(String) Then
                    If filtro.Length > 0 Then filtro.Append(" or ")

                    filtro.Append(coluna.ColumnName & " like '%" & textoFiltro & "%'")
                End If
            Next

            fonteDados.DefaultView.RowFilter = filtro.ToString()
        Else
            fonteDados.DefaultView.RowFilter = ""
        End If

        ' The same table is bound again, so the grid shows its filtered DefaultView.
        dgvGRADE.DataSource = fonteDados
    End Sub

    Private Sub btnHELP_Click(sender As Object, e As EventArgs) Handles btnHELP.Click
        ' Opens the help page for departments.
        DLLSessao.AbrirAjudaEspecifica("departamentos.html")
    End Sub
End Class
