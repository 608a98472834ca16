' Lists the time-schedule records from the horarios table in a grid and lets the user search,
' open, add and delete them. On load the screen is translated and the add and delete buttons are
' enabled from the user's restrictions. The grid is then filled by a SQL query, and the
' quick-search text is applied as a DataView row filter. The edit button, a double-click and the
' Delete key all go through the same handlers. Deletion needs a password and a confirmation, works
' row by row, and reloads the grid afterwards.
Imports System.Text
Imports Galnelia.Comum
Imports Galnelia.Estacionamento
Imports Galnelia.ControlsNet

Public Class frmHORARIO

    Private Sub frmHORARIO_FormClosed(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed
        GC.Collect()
    End Sub

    Private Sub frmHORARIO_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Windows.Forms.Cursor.Current = Cursors.WaitCursor

        Ajusta_Tela()
        Atualiza_Grade()

        Windows.Forms.Cursor.Current = Cursors.Default

    End Sub

    Public Sub Ajusta_Tela()

        Me.Top = 10 : Me.Left = 10

        DLLSessao.TraduzTela(Me, ToolTipHorario)
        Me.Text &= " " & DLLSessao.TraduzPalavra("Horários")

        ' This runs after translation, so Label2 is placed from Label1's width as it stands then,
        ' with an 8-pixel gap.
        Label2.Left = Label1.Left + Label1.Width + 8

        txtPESQUISA_RAPIDA.TextoPadrao = DLLSessao.TraduzPalavra("Pesquisa Rápida")

        Dim RestricoesCadastros As New RestricoesCadastros(DLLSessao)
        ' VerificaRestricaoCadastro is negated because a True result here leaves the button
        ' disabled.
        btnINCLUIR.Enabled = Not RestricoesCadastros.VerificaRestricaoCadastro(DLLSessao.DadosUsuario.ID, RestricoesCadastros.TiposTelasCadastro.Horario, RestricoesCadastros.TiposAcao.Incluir)
        btnEXCLUIR.Enabled = Not RestricoesCadastros.VerificaRestricaoCadastro(DLLSessao.DadosUsuario.ID, RestricoesCadastros.TiposTelasCadastro.Horario, RestricoesCadastros.TiposAcao.Excluir)

    End Sub

    Public Sub Atualiza_Grade()

        Dim Consultas As New Consultas(DLLSessao)
        Dim Sql As New StringBuilder

        ' The grid is unbound first so that it rebuilds its columns from the freshly queried
        ' table.
        dgvGRADE.DataSource = Nothing

        Sql.Append("SELECT id, nome ")
        Sql.Append("FROM horarios ")
        ' Only rows whose id is above 1 are listed, so the record with id 1 never appears in this
        ' grid.
        Sql.Append("where id > 1 ")
        Sql.Append("ORDER BY nome")

        dgvGRADE.DataSource = Consultas.RetornaTabela(Sql.ToString)

        ' Column 0 holds the id; it stays hidden but is still read by the double-click and delete
        ' handlers.
        dgvGRADE.Columns(0).Visible = False
        dgvGRADE.Columns(1).HeaderText = "Nome"
        dgvGRADE.Columns(1).Width = 400

        ' The filter is reapplied so that a reload keeps whatever quick-search text is already
        ' typed.
        AplicaFiltro()

        DLLSessao.TraduzGrid(dgvGRADE)

    End Sub


    Private Sub dgvGRADE_CellDoubleClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgvGRADE.CellDoubleClick

        If dgvGRADE.CurrentRow Is Nothing Then Beep() : Exit Sub
        If dgvGRADE.Rows.Count = 0 Then Beep() : Exit Sub

        ' The data form is opened first and then loaded with the record whose id comes from hidden
        ' column 0.
        Abre_Form(frmHORARIO_DADOS)
        frmHORARIO_DADOS.Carrega_dados(dgvGRADE.CurrentRow.Cells(0).Value)

    End Sub

    Private Sub btnEXCLUIR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEXCLUIR.Click

        Dim Msg As String = ""

        If dgvGRADE.SelectedRows.Count = 0 Then
            Beep() : Exit Sub
        ElseIf dgvGRADE.SelectedRows.Count = 1 Then
            ' For a single selection the prompt names the record by its nome value in column 1.
            Msg = DLLSessao.TraduzPalavra("Deseja excluir o") & " '" & dgvGRADE.SelectedRows(0).Cells(1).Value.ToString & "' ? "
        Else
            Msg = DLLSessao.TraduzPalavra("Deseja excluir todos os registros selecionados?")
        End If

        ' The password is checked before the confirmation dialog; a failed check ends the handler
        ' with no message.
        If Not Testa_Senha(Usuarios.TipoSenha.Cadastro_de_Horarios) Then Exit Sub

        If MessageBox.Show(Msg, DLLSessao.TituloAplicacao, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then

            Windows.Forms.Cursor.Current = Cursors.WaitCursor
            btnEXCLUIR.Enabled = False

            Dim Horarios As New Horarios(DLLSessao)

            ' Rows are deleted one at a time. Any result other than the two linked-record cases
            ' lets the loop continue. Exit For skips the remaining rows, but rows deleted earlier
            ' in the loop stay deleted.
            For Each Row As DataGridViewRow In dgvGRADE.SelectedRows

                Select Case Horarios.ExcluirHorario(Row.Cells(0).Value)
                    Case Horarios.ResultadoExclusaoHorario.NIVEIS_LIGADOS
                        MsgBox(DLLSessao.TraduzPalavra("Não é possível excluir este") & " " & DLLSessao.TraduzPalavra("Horário") & ", " &
                               DLLSessao.TraduzPalavra("pois há registros em") & " " & DLLSessao.TraduzPalavra("Níveis de Acesso") & " " &
                               DLLSessao.TraduzPalavra("ligados à ele"), MsgBoxStyle.Exclamation)
                        Exit For

                    Case Horarios.ResultadoExclusaoHorario.PESSOAS_LIGADAS
                        MsgBox(DLLSessao.TraduzPalavra("Não é possível excluir este") & " " & DLLSessao.TraduzPalavra("Horário") & ", " &
                               DLLSessao.TraduzPalavra("pois há registros em") & " " & DLLSessao.TraduzPalavra("Pessoas") & " " &
                               DLLSessao.TraduzPalavra("ligados à ele"), MsgBoxStyle.Exclamation)
                        Exit For

                End Select

            Next

            ' The grid is reloaded whatever the outcome, so it shows exactly which rows were
            ' removed.
            Atualiza_Grade()

            btnEXCLUIR.Enabled = True
            Windows.Forms.Cursor.Current = Cursors.Default

        End If

    End Sub

    Private Sub btnINCLUIR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnINCLUIR.Click
        Abre_Form(frmHORARIO_DADOS)
    End Sub

    Private Sub btnALTERAR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnALTERAR.Click
        ' The double-click handler never reads its arguments, so passing Nothing is enough to
        ' reuse it for editing.
        dgvGRADE_CellDoubleClick(Nothing, Nothing)
    End Sub

    Private Sub btnFECHAR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFECHAR.Click
        Me.Close()
    End Sub

    Private Sub dgvGRADE_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles dgvGRADE.KeyDown
        If Not btnEXCLUIR.Enabled Then Exit Sub
        ' The Delete key follows the button's enabled state, so a restricted user cannot delete
        ' with the keyboard.
        If e.KeyCode = Keys.Delete Then btnEXCLUIR_Click(Nothing, Nothing)
    End Sub

#Region "Rotinas para a pesquisa rápida"

    Private Sub txtPESQUISA_RAPIDA_Pesquisa(sender As Object, e As EventArgs) Handles txtPESQUISA_RAPIDA.Pesquisa
        AplicaFiltro()
    End Sub

    Private Sub AplicaFiltro()
        Dim dtGrid As DataTable
        Dim SqlCampos As StringBuilder

        ' The grid is bound to the DataTable returned by RetornaTabela, and its DefaultView does
        ' the filtering.
        dtGrid = dgvGRADE.DataSource

        ' The corrected text is kept apart from the box and embedded in the filter
        ' expression.
        Dim TextoFiltro As String = modPUBLICO.CorrigeCharsRowFilter(txtPESQUISA_RAPIDA.Text)

        If Not String.IsNullOrEmpty(TextoFiltro) Then

            SqlCampos = New StringBuilder

            ' Only string columns join the OR list. For example, if nome is the only string
            ' column, typing ab gives nome like '%ab%'.
            For Each dColumn As DataColumn In dtGrid.Columns
                If dColumn.DataType Is GetType(String) Then
                    If SqlCampos.Length > 0 Then SqlCampos.Append(" or ")
                    SqlCampos.Append(dColumn.ColumnName & " like '%" & TextoFiltro & "%'")
                End If
            Next

            dtGrid.DefaultView.RowFilter = SqlCampos.ToString

        Else
            ' Empty search text clears the filter, so every loaded row is shown again.
            dtGrid.DefaultView.RowFilter = ""
        End If

        dgvGRADE.DataSource = dtGrid
    End Sub

#End Region

    Private Sub btnHELP_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnHELP.Click
        ' Opens the help page for this screen.
        DLLSessao.AbrirAjudaEspecifica("horrios.html")
    End Sub

End Class
