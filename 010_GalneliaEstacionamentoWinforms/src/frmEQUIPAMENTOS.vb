Imports Galnelia.Comum

Public Class frmEQUIPAMENTOS

    Private Sub frmEQUIPAMENTOS_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        ' Runs a full, blocking garbage collection each time this list window closes.
        GC.Collect()
    End Sub

    Private Sub frmEQUIPAMENTOS_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

        Cursor.Current = Cursors.WaitCursor

        Me.Top = 10
        Me.Left = 10

        DLLSessao.TraduzTela(Me, Me.toolTipEquipamentos)
        Me.Text = Me.Text & " " & DLLSessao.TraduzPalavra("Equipamentos")
        ' Label2 is placed 8 pixels past Label1's right edge after translation, so a translated
        ' Label1 never overlaps it: Left 10 and Width 60 put Label2 at 78.
        Me.Label2.Left = Me.Label1.Left + Me.Label1.Width + 8
        Me.txtPESQUISA_RAPIDA.TextoPadrao = DLLSessao.TraduzPalavra("Pesquisa Rápida")

        Dim RESTRICOES As New RestricoesCadastros(DLLSessao)
        ' VerificaRestricaoCadastro is negated, so each button is enabled only when the user has
        ' no restriction for that action. dgvGRADE_KeyDown reads btnEXCLUIR.Enabled, so the Delete
        ' key obeys the same rule.
        Me.btnINCLUIR.Enabled = Not RESTRICOES.VerificaRestricaoCadastro(DLLSessao.DadosUsuario.ID, RestricoesCadastros.TiposTelasCadastro.Equipamentos_Cadastro, RestricoesCadastros.TiposAcao.Inserir)
        Me.btnEXCLUIR.Enabled = Not RESTRICOES.VerificaRestricaoCadastro(DLLSessao.DadosUsuario.ID, RestricoesCadastros.TiposTelasCadastro.Equipamentos_Cadastro, RestricoesCadastros.TiposAcao.Excluir)

        Atualiza_Grade()

        Cursor.Current = Cursors.Default

    End Sub

    ''' <summary>Called by frmEQUIPAMENTOS_DADOS after a save.</summary>
    Public Sub Atualiza_Grade()

        Dim CONSULTAS As New Consultas(DLLSessao)

        ' The column names used below must match the names this query returns. Rebinding replaces
        ' the grid's rows, so headers, widths and the quick filter are set again on every call.
        Me.dgvGRADE.DataSource = CONSULTAS.RetornaTabela("select id, codigo, descricao, desativado from equipamentos order by descricao")

        ' The id column stays in the grid, only hidden, because editing and deleting read the
        ' record id from it.
        Me.dgvGRADE.Columns.Item("id").Visible = False
        Me.dgvGRADE.Columns.Item("codigo").HeaderText = DLLSessao.TraduzPalavra("Código")
        Me.dgvGRADE.Columns.Item("descricao").HeaderText = DLLSessao.TraduzPalavra("Descrição")
        Me.dgvGRADE.Columns.Item("descricao").Width = 300
        Me.dgvGRADE.Columns.Item("desativado").HeaderText = DLLSessao.TraduzPalavra("Desativado")

        ' Applying the filter again keeps the typed quick search in effect after a reload that
        ' follows a save or a delete.
        modPUBLICO.AplicarFiltrosPesquisaRapida(dgvGRADE, txtPESQUISA_RAPIDA.Text)

    End Sub

    Private Sub dgvGRADE_CellDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgvGRADE.CellDoubleClick

        ' CurrentRow is Nothing when the grid has no rows.
        If Me.dgvGRADE.CurrentRow Is Nothing Then
            Beep()
        Else
            Dim FRM As New frmEQUIPAMENTOS_DADOS
            Abre_Form(FRM)
            ' The data form is opened first and then loads the record whose id is in the hidden
            ' column.
            FRM.CarregarDados(CInt(Me.dgvGRADE.CurrentRow.Cells.Item("id").Value))
        End If

    End Sub

    Private Sub btnINCLUIR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnINCLUIR.Click
        Abre_Form(New frmEQUIPAMENTOS_DADOS)
    End Sub

    Private Sub btnALTERAR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnALTERAR.Click
        ' The double-click handler never reads its sender or e, so passing Nothing is enough.
        dgvGRADE_CellDoubleClick(Nothing, Nothing)
    End Sub

    Private Sub btnEXCLUIR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEXCLUIR.Click

        Dim msg As String

        If Me.dgvGRADE.SelectedRows.Count = 0 Then
            Beep()
            Exit Sub
        ElseIf Me.dgvGRADE.SelectedRows.Count = 1 Then
            ' With one row selected, the question quotes its description, as in "Deseja excluir
            ' 'Portão 1' ?". With several rows, one generic question is asked instead.
            msg = DLLSessao.TraduzPalavra("Deseja excluir", False, False) & " '" & Me.dgvGRADE.SelectedRows(0).Cells.Item("descricao").Value.ToString & "' ?"
        Else
            msg = DLLSessao.TraduzPalavra("Deseja excluir todos os registros selecionados", False, False) & "?"
        End If

        ' The password is checked before the confirmation, so a refused password deletes nothing.
        If Not Testa_Senha(Usuarios.TipoSenha.ExcluirRegistro) Then Exit Sub

        If MessageBox.Show(msg, DLLSessao.TituloAplicacao, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then

            Cursor.Current = Cursors.WaitCursor

            Dim EQUIPAMENTOS As New Equipamentos(DLLSessao)

            ' Deletion stops at the first id that fails. Rows deleted before it stay deleted, and
            ' the reload below shows what remains.
            For Each row As DataGridViewRow In Me.dgvGRADE.SelectedRows
                If Not EQUIPAMENTOS.ExcluirEquipamento(CInt(row.Cells("id").Value)) Then
                    MsgBox(DLLSessao.TraduzPalavra("Registro não encontrado", False, False), MsgBoxStyle.Exclamation)
                    Exit For
                End If
            Next

            Atualiza_Grade()

            Cursor.Current = Cursors.Default

        End If

    End Sub

    Private Sub btnFECHAR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFECHAR.Click
        Me.Close()
    End Sub

    Private Sub dgvGRADE_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles dgvGRADE.KeyDown
        If Me.btnEXCLUIR.Enabled AndAlso e.KeyCode = Keys.Delete Then btnEXCLUIR_Click(Nothing, Nothing)
    End Sub

    Private Sub txtPESQUISA_RAPIDA_Pesquisa(sender As Object, e As EventArgs) Handles txtPESQUISA_RAPIDA.Pesquisa
        ' Filters the rows already in the grid without running the query again.
        modPUBLICO.AplicarFiltrosPesquisaRapida(dgvGRADE, txtPESQUISA_RAPIDA.Text)
    End Sub

    Private Sub btnHELP_Click(sender As Object, e As EventArgs) Handles btnHELP.Click
        DLLSessao.AbrirAjudaEspecifica("equipamentos.html")
    End Sub

End Class
