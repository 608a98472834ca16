' Lists the locations stored in the locais table and is the entry point for adding, editing and
' deleting them. On load, the form is translated and positioned, and insert and delete are enabled
' from the user's restrictions for record code 51. The grid is then filled by AtualizaGrade, which
' also reapplies the quick search text. Double-click and Alterar open frmLOCAIS_DADOS for the
' current row's id, while Incluir opens it empty. Deletion walks the selected rows, stops at the
' first refused row and then reloads the grid.
Imports Galnelia.ControlsNet
Imports Galnelia.Comum
Imports System.Text
Imports Galnelia.Estacionamento

Public Class frmLOCAIS

    Private Sub frmLOCAIS_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        GC.Collect()
    End Sub

    Private Sub frmLOCAIS_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

        Cursor.Current = Cursors.WaitCursor

        AjustaTela()
        AtualizaGrade()

        Cursor.Current = Cursors.Default

    End Sub

    Private Sub AjustaTela()

        Me.Top = 10
        Me.Left = 10

        DLLSessao.TraduzTela(Me, Me.toolTipLocais)

        Me.Text = Me.Text & " " & DLLSessao.TraduzPalavra("Locais")

        ' Label1's width can change once the screen is translated, so Label2 is placed afterwards,
        ' 8 pixels past Label1's right edge.
        Me.Label2.Left = Me.Label1.Left + Me.Label1.Width + 8

        Me.txtPESQUISA_RAPIDA.TextoPadrao = DLLSessao.TraduzPalavra("Pesquisa Rápida")

        Dim RESTRICOES As New RestricoesCadastros(DLLSessao)

        ' The restriction check returns True when the action is blocked, so the result is negated
        ' to give the Enabled value.
        Me.btnINCLUIR.Enabled = Not RESTRICOES.VerificaRestricaoCadastro(DLLSessao.DadosUsuario.ID, 51, RestricoesCadastros.TiposAcao.Inserir)
        Me.btnEXCLUIR.Enabled = Not RESTRICOES.VerificaRestricaoCadastro(DLLSessao.DadosUsuario.ID, 51, RestricoesCadastros.TiposAcao.Excluir)

    End Sub

    Public Sub AtualizaGrade()

        Dim COMANDO As StringBuilder

        Dim CONSULTAS As New Consultas(DLLSessao)

        COMANDO = New StringBuilder

        COMANDO.Append("select id, descricao ")
        COMANDO.Append("from locais ")
        COMANDO.Append("order by descricao")

        Me.dgvGRADE.DataSource = CONSULTAS.RetornaTabela(COMANDO.ToString)

        ' The id column stays in the data source even when hidden, because the edit and delete
        ' handlers read each row's id from it.
        Me.dgvGRADE.Columns.Item("id").Visible = False

        Me.dgvGRADE.Columns.Item("descricao").HeaderText = DLLSessao.TraduzPalavra("Descrição")
        Me.dgvGRADE.Columns.Item("descricao").Width = 500

        ' The filter is reapplied after each reload, so a refresh after a delete keeps the user's
        ' current search text.
        AplicaFiltro()

    End Sub

    Private Sub dgvGRADE_CellDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgvGRADE.CellDoubleClick

        ' With no current row, for example an empty or fully filtered grid, the user only hears a
        ' beep.
        If Me.dgvGRADE.CurrentRow Is Nothing Then

            Beep()

        Else

            Dim FRM As New frmLOCAIS_DADOS
            Abre_Form(FRM)

            FRM.CarregaDados(CInt(Me.dgvGRADE.CurrentRow.Cells.Item("id").Value))

        End If

    End Sub

    Private Sub btnEXCLUIR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEXCLUIR.Click

        Dim msg As String = ""

        If Me.dgvGRADE.SelectedRows.Count = 0 Then
            Beep()
            Exit Sub
        ElseIf Me.dgvGRADE.SelectedRows.Count = 1 Then
            ' With one row selected, its description is quoted in the prompt; with several rows, a
            ' generic prompt is used instead.
            msg = DLLSessao.TraduzPalavra("Deseja excluir", False, False) & " '" & Me.dgvGRADE.SelectedRows(0).Cells.Item("descricao").Value.ToString & "' ?"
        Else
            msg = DLLSessao.TraduzPalavra("Deseja excluir todos os registros selecionados", False, False) & "?"
        End If

        ' The password check runs before the confirmation box, and a failed check cancels
        ' silently.
        If Not Testa_Senha(4) Then
            Exit Sub
        End If

        If System.Windows.Forms.MessageBox.Show(msg, DLLSessao.TituloAplicacao, System.Windows.Forms.MessageBoxButtons.YesNo, System.Windows.Forms.MessageBoxIcon.Question) = System.Windows.Forms.DialogResult.Yes Then

            Cursor.Current = Cursors.WaitCursor
            ' Disabling the button also blocks the Delete key shortcut while the loop runs,
            ' because the KeyDown handler returns early when the button is disabled.
            Me.btnEXCLUIR.Enabled = False

            Dim LOCAIS As New Locais(DLLSessao)

            For Each row As DataGridViewRow In Me.dgvGRADE.SelectedRows

                ' Any other result means the row was deleted and the loop moves on to the next
                ' one.
                Select Case LOCAIS.ExcluirLocal(CInt(row.Cells("id").Value))
                    Case Locais.ResultadoExclusaoLocal.RegistrosEmOcorrencias
                        MsgBox(DLLSessao.TraduzPalavra("Não é possível excluir este", False, False) & " '" & DLLSessao.TraduzPalavra("Local", False, False) & "' " & DLLSessao.TraduzPalavra("pois existem", False, False) & " '" & DLLSessao.TraduzPalavra("Ocorrências", False, False) & "' " & DLLSessao.TraduzPalavra("cadastradas com ele", False, False), MsgBoxStyle.Exclamation)
                        ' Exit For leaves the remaining selected rows untouched, but rows deleted
                        ' before this one stay deleted.
                        Exit For
                    Case Locais.ResultadoExclusaoLocal.RegistroNaoEncontrado
                        MsgBox(DLLSessao.TraduzPalavra("Registro não encontrado", False, False), MsgBoxStyle.Exclamation)
                        Exit For
                    Case Locais.ResultadoExclusaoLocal.UsuarioNaoEncontrado
                        MsgBox(DLLSessao.TraduzPalavra("Usuário não encontrado", False, False), MsgBoxStyle.Exclamation)
                        Exit For
                End Select
            Next

            ' The grid is reloaded whether the loop finished or stopped early, so it shows exactly
            ' what remains in the table.
            AtualizaGrade()
            Me.btnEXCLUIR.Enabled = True

            Cursor.Current = Cursors.Default

        End If

    End Sub

    Private Sub btnINCLUIR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnINCLUIR.Click

        Dim FRM As New frmLOCAIS_DADOS
        Abre_Form(FRM)

    End Sub

    Private Sub btnALTERAR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnALTERAR.Click

        ' Passing Nothing is harmless because the double-click handler reads only the grid's
        ' CurrentRow and never its arguments.
        dgvGRADE_CellDoubleClick(Nothing, Nothing)

    End Sub

    Private Sub btnFECHAR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFECHAR.Click

        Me.Close()

    End Sub

    Private Sub dgvGRADE_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles dgvGRADE.KeyDown

        ' Checking the button's state makes the Delete key obey the same restriction as the
        ' Excluir button.
        If Not Me.btnEXCLUIR.Enabled Then Exit Sub

        If e.KeyCode = Keys.Delete Then
            btnEXCLUIR_Click(Nothing, Nothing)
        End If

    End Sub

    Private Sub txtPESQUISA_RAPIDA_Pesquisa(sender As Object, e As EventArgs)

        AplicaFiltro()

    End Sub

    Private Sub AplicaFiltro()

        ' The grid and the search text are handed to a shared routine in modPUBLICO, which does
        ' the filtering.
        modPUBLICO.AplicarFiltrosPesquisaRapida(dgvGRADE, txtPESQUISA_RAPIDA.Text)

    End Sub

    Private Sub btnHELP_Click(sender As Object, e As EventArgs) Handles btnHELP.Click

        DLLSessao.AbrirAjudaEspecifica("locais.html")

    End Sub

End Class
