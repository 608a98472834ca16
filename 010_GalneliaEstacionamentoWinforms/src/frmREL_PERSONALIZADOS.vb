' Lists the saved custom reports by name in a grid and lets the user add, edit or delete them,
' with a quick-search filter on the grid. Loading runs AjustarTela before AtualizarGrade, so the
' Incluir and Excluir buttons are enabled from the user's registration restrictions before any
' rows appear. Editing opens the data form and hands it the selected id, while deletion reloads
' the grid and then has the main form adjust its custom-report menus.
Imports Galnelia.Comum

Public Class frmREL_PERSONALIZADOS

    Public Sub AtualizarGrade()
        Dim RelPers As Comum.Consultas = New Comum.Consultas(DLLSessao)
        dgvGRADE.DataSource = RelPers.RetornaTabela("SELECT id, nome FROM rel_personalizados ORDER BY nome")

        ' Column settings follow the binding because the grid's columns come from the returned
        ' table, so every refresh must reapply them.
        dgvGRADE.Columns("id").Visible = False
        dgvGRADE.Columns("nome").HeaderText = DLLSessao.TraduzPalavra("Nome")
        dgvGRADE.Columns("nome").Width = 500

        ' Reapplying the current search text keeps the filter in place after a reload, such as the
        ' one that follows a deletion.
        modPUBLICO.AplicarFiltrosPesquisaRapida(dgvGRADE, txtPESQUISA_RAPIDA.Text)
    End Sub

    Private Sub frmREL_PERSONALIZADOS_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        AjustarTela()
        AtualizarGrade()
    End Sub

    Private Sub btnINCLUIR_Click(sender As Object, e As EventArgs) Handles btnINCLUIR.Click
        Abre_Form(Galnelia.EstacionamentoWinforms.frmREL_PERSONALIZADOS_DADOS)
    End Sub

    Private Sub btnALTERAR_Click(sender As Object, e As EventArgs) Handles btnALTERAR.Click
        ProcessarAlterarRelatorio()
    End Sub

    Private Sub btnEXCLUIR_Click(sender As Object, e As EventArgs) Handles btnEXCLUIR.Click
        ProcessarExclusaoRelatorio()
    End Sub

    Private Sub btnFECHAR_Click(sender As Object, e As EventArgs) Handles btnFECHAR.Click
        Me.Close()
    End Sub

    Private Sub dgvGRADE_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgvGRADE.CellDoubleClick
        ProcessarAlterarRelatorio()
    End Sub

    Private Sub dgvGRADE_KeyDown(sender As Object, e As KeyEventArgs) Handles dgvGRADE.KeyDown
        ' The Delete key goes through the same routine as the button, which checks
        ' btnEXCLUIR.Enabled, so the delete restriction also covers the keyboard.
        If e.KeyCode = Keys.Delete Then ProcessarExclusaoRelatorio()
    End Sub

    Private Sub txtPESQUISA_RAPIDA_Pesquisa(sender As Object, e As EventArgs) Handles txtPESQUISA_RAPIDA.Pesquisa
        modPUBLICO.AplicarFiltrosPesquisaRapida(dgvGRADE, txtPESQUISA_RAPIDA.Text)
    End Sub

    Private Sub btnHELP_Click(sender As Object, e As EventArgs) Handles btnHELP.Click
        DLLSessao.AbrirAjudaEspecifica("relatriospersonalizados.html")
    End Sub

    Private Sub ProcessarAlterarRelatorio()
        If dgvGRADE.CurrentRow Is Nothing Then Exit Sub

        ' The form is opened first and then given the id of the current row, whereas Incluir opens
        ' it without calling InformarDados.
        Abre_Form(Galnelia.EstacionamentoWinforms.frmREL_PERSONALIZADOS_DADOS)
        Galnelia.EstacionamentoWinforms.frmREL_PERSONALIZADOS_DADOS.InformarDados(CInt(dgvGRADE.CurrentRow.Cells("id").Value))
    End Sub

    Private Sub ProcessarExclusaoRelatorio()
        ' Nothing happens when no row is selected or when the user's restriction disabled the
        ' delete button.
        If dgvGRADE.SelectedRows.Count = 0 OrElse Not btnEXCLUIR.Enabled Then Exit Sub

        Dim Pergunta As String
        ' A single selection names the report in the question, while several selected rows get a
        ' generic question.
        If dgvGRADE.SelectedRows.Count = 1 Then
            Pergunta = DLLSessao.TraduzPalavra("Deseja excluir o") & " '" & dgvGRADE.SelectedRows.Item(0).Cells("nome").Value.ToString & "' ?"
        Else
            Pergunta = DLLSessao.TraduzPalavra("Deseja excluir todos os registros selecionados?")
        End If

        If MsgBox(Pergunta, vbYesNo + vbQuestion) = vbYes Then
            Dim RelPers As Comum.RelatoriosPersonalizados = New Comum.RelatoriosPersonalizados(DLLSessao)

            ' Each selected id is deleted one at a time, and the grid is reloaded only once the
            ' loop has finished.
            For Each Row As DataGridViewRow In dgvGRADE.SelectedRows
                RelPers.Excluir(CInt(Row.Cells("id").Value))
            Next

            AtualizarGrade()

            frmPRINCIPAL.AjustarMenusRelatoriosPersonalizados()
        End If
    End Sub

    Private Sub AjustarTela()
        Me.Location = New Point(10, 10)

        DLLSessao.TraduzTela(Me, ToolTip1)
        lblSUBTITULO.Left = lblTITULO.Right + 6

        txtPESQUISA_RAPIDA.TextoPadrao = DLLSessao.TraduzPalavra("Pesquisa Rápida")

        Dim RestCad As Comum.RestricoesCadastros = New Comum.RestricoesCadastros(DLLSessao)

        ' VerificaRestricaoCadastro returns True when the action is restricted for this user and
        ' screen, so Not turns that result into the button's enabled state.
        btnINCLUIR.Enabled = Not RestCad.VerificaRestricaoCadastro(DLLSessao.DadosUsuario.ID, Comum.RestricoesCadastros.TiposTelasCadastro.REL_PERSONALIZADO, Comum.RestricoesCadastros.TiposAcao.INCLUIR)
        btnEXCLUIR.Enabled = Not RestCad.VerificaRestricaoCadastro(DLLSessao.DadosUsuario.ID, Comum.RestricoesCadastros.TiposTelasCadastro.REL_PERSONALIZADO, Comum.RestricoesCadastros.TiposAcao.EXCLUIR)
    End Sub
End Class
