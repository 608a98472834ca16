' Lists every service joined to its service type in a grid, and lets the user open one for
' editing, add a new one, or delete the selected rows. On load, the screen is translated and the
' add and delete buttons are enabled from the user's cadastro restrictions, then the grid is
' filled. Each grid refresh reapplies the quick-search text, so the filter survives reloads.
' Deletion runs a password check, then a confirmation, then deletes row by row and finally reloads
' the grid.
Imports System.Text

Public Class frmSERVICOS

    Private Sub frmSERVICOS_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        GC.Collect()
    End Sub

    Private Sub frmSERVICOS_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Cursor.Current = Cursors.WaitCursor
        AjustaTela()
        AtualizaGrade()
        Cursor.Current = Cursors.Default
    End Sub

    Private Sub AjustaTela()
        Me.Top = 10
        Me.Left = 10

        DLLSessao.TraduzTela(Me, ToolTip1, False, False)
        Me.Text = Me.Text & " " & DLLSessao.TraduzPalavra("Serviços", False, False)
        ' Label2 is placed after translation so it sits 8 pixels past Label1's final width.
        Label2.Left = Label1.Left + Label1.Width + 8

        txtPESQUISA_RAPIDA.TextoPadrao = DLLSessao.TraduzPalavra("Pesquisa Rápida", False, False)
        Dim _restricoesCadastros As New Comum.RestricoesCadastros(DLLSessao)
        ' The user ID, screen and action are checked separately for add and delete; the edit
        ' button is not restricted here.
        btnINCLUIR.Enabled = Not _
            _restricoesCadastros.VerificaRestricaoCadastro(DLLSessao.DadosUsuario.ID, Comum.RestricoesCadastros.TiposTelasCadastro.Servicos, Comum.RestricoesCadastros.TiposAcao.Incluir)
        btnEXCLUIR.Enabled = Not _
            _restricoesCadastros.VerificaRestricaoCadastro(DLLSessao.DadosUsuario.ID, Comum.RestricoesCadastros.TiposTelasCadastro.Servicos, Comum.RestricoesCadastros.TiposAcao.Excluir)
    End Sub

    Public Sub AtualizaGrade()
        Dim SQL As New StringBuilder
        Dim consulta As New Comum.Consultas(DLLSessao)

        ' The join is written in the where clause, so a service whose tipo_servico_id matches no
        ' type is left out of the grid. The aliases id, descricao and tipo are the column names
        ' used below and by the open and delete handlers.
        SQL.Append("select s.id, s.descricao, t.descricao as tipo ")
        SQL.Append("from servicos s, tipos_servicos t ")
        SQL.Append("where s.tipo_servico_id = t.id ")
        SQL.Append("order by s.descricao")
        dgvGRADE.DataSource = consulta.RetornaTabela(SQL.ToString, 0, False)

        dgvGRADE.Columns("id").Visible = False

        dgvGRADE.Columns("descricao").HeaderText = "Descrição"
        dgvGRADE.Columns("descricao").Width = 350

        dgvGRADE.Columns("tipo").HeaderText = "Tipo"
        dgvGRADE.Columns("tipo").Width = 150

        ' This runs after the Portuguese headers are set, so those headers are what gets
        ' translated.
        DLLSessao.TraduzGrid(dgvGRADE, False)

        ' Rebinding replaces all rows, so the current quick-search text must be applied again.
        AplicaFiltro()
    End Sub

    Private Sub dgvGRADE_CellDoubleClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgvGRADE.CellDoubleClick
        ' This is also reached from the edit button, where an empty grid gives a beep instead of
        ' opening the form.
        If dgvGRADE.CurrentRow Is Nothing = True Then
            Beep()
        Else
            ' The form is opened first so that CarregaDados fills the instance on screen with the
            ' row's id.
            Abre_Form(frmSERVICOS_DADOS)
            frmSERVICOS_DADOS.CarregaDados(CInt(dgvGRADE.CurrentRow.Cells("id").Value))
        End If
    End Sub

    Private Sub btnEXCLUIR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEXCLUIR.Click
        Dim msg As String = ""
        ' With one row, the prompt names its descricao; with two or more rows, a generic prompt is
        ' used.
        If dgvGRADE.SelectedRows.Count = 0 Then
            Beep()
            Exit Sub
        ElseIf dgvGRADE.SelectedRows.Count = 1 Then
            msg = DLLSessao.TraduzPalavra("Deseja excluir", False, False) & " '" & dgvGRADE.SelectedRows(0).Cells("descricao").Value.ToString & "' ?"
        Else
            msg = DLLSessao.TraduzPalavra("Deseja excluir todos os registros selecionados?", False, False)
        End If

        ' A failed password check exits before the confirmation, so nothing is deleted.
        If Testa_Senha(Comum.Usuarios.TipoSenha.Excluir) = False Then
            Exit Sub
        End If

        If MessageBox.Show(msg, DLLSessao.TituloAplicacao, MessageBoxButtons.YesNo, MessageBoxIcon.Question) <> Windows.Forms.DialogResult.Yes Then
            Exit Sub
        End If

        Cursor.Current = Cursors.WaitCursor
        ' While the button is disabled, dgvGRADE_KeyDown ignores the Delete key, so deletion
        ' cannot be re-entered.
        btnEXCLUIR.Enabled = False
        Dim servicos As New Comum.Servicos(DLLSessao)
        Dim res As Comum.Servicos.ResultadoExclusaoServico
        ' Rows are deleted one at a time. The first of the four listed refusals shows its message
        ' and stops the loop, so rows already deleted stay deleted and later rows are not tried.
        ' For example, with three rows where the second has receivables, the first is removed and
        ' the third is kept.
        For Each row As DataGridViewRow In dgvGRADE.SelectedRows
            res = servicos.ExcluirServico(CInt(row.Cells("id").Value))
            Select Case res
                Case Comum.Servicos.ResultadoExclusaoServico.PossuiLancamento
                    MsgBox(DLLSessao.TraduzPalavra("Não é possível excluir este", False, False) & " '" & DLLSessao.TraduzPalavra("Serviço", False, False) & "' " & DLLSessao.TraduzPalavra("pois existem", False, False) & " '" & DLLSessao.TraduzPalavra("Pessoas", False, False) & "' " & DLLSessao.TraduzPalavra("associadas a ele", False, False), MsgBoxStyle.Exclamation)
                    Exit For
                Case Comum.Servicos.ResultadoExclusaoServico.PossuiLancamentoReceber
                    MsgBox(DLLSessao.TraduzPalavra("Não é possível excluir este", False, False) & " '" & DLLSessao.TraduzPalavra("Serviço", False, False) & "' " & DLLSessao.TraduzPalavra("pois existem", False, False) & " '" & DLLSessao.TraduzPalavra("Contas a Receber", False, False) & "' " & DLLSessao.TraduzPalavra("associadas a ele", False, False), MsgBoxStyle.Exclamation)
                    Exit For
                Case Comum.Servicos.ResultadoExclusaoServico.RegistroNaoEncontrado
                    MsgBox(DLLSessao.TraduzPalavra("Registro não encontrado", False, False), MsgBoxStyle.Exclamation)
                    Exit For
                Case Comum.Servicos.ResultadoExclusaoServico.UsuarioNaoEncontrado
                    MsgBox(DLLSessao.TraduzPalavra("Usuário não encontrado", False, False), MsgBoxStyle.Exclamation)
                    Exit For
            End Select
        Next

        ' The grid is reloaded even after a refusal, so it shows exactly what was removed.
        AtualizaGrade()
        btnEXCLUIR.Enabled = True
        Cursor.Current = Cursors.Default
    End Sub

    Private Sub btnINCLUIR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnINCLUIR.Click
        Abre_Form(frmSERVICOS_DADOS)
    End Sub

    Private Sub btnALTERAR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnALTERAR.Click
        ' The double-click handler does not use its arguments, so passing Nothing is enough.
        dgvGRADE_CellDoubleClick(Nothing, Nothing)
    End Sub

    Private Sub btnFECHAR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFECHAR.Click
        Me.Close()
    End Sub

    Private Sub dgvGRADE_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles dgvGRADE.KeyDown
        If Not btnEXCLUIR.Enabled Then Exit Sub
        ' The Delete key goes through the same path as the button, including the password check
        ' and confirmation.
        If e.KeyCode = Keys.Delete Then btnEXCLUIR_Click(Nothing, Nothing)
    End Sub

    Private Sub txtPESQUISA_RAPIDA_Pesquisa(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtPESQUISA_RAPIDA.Pesquisa
        AplicaFiltro()
    End Sub

    Private Sub AplicaFiltro()
        Comum.modPUBLICO.AplicarFiltrosPesquisaRapida(dgvGRADE, txtPESQUISA_RAPIDA.Text)
    End Sub

    Private Sub btnHELP_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnHELP.Click
        DLLSessao.AbrirAjudaEspecifica("servios.html")
    End Sub
End Class
