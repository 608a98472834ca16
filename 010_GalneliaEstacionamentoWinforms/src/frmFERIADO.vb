''' <summary>
''' Shows the holidays stored in the feriados table in a grid, newest date first, and filters it as
''' the user types a quick search. Load translates the screen, applies the user's add and delete
''' restrictions, then fills the grid. Each change that touches the data ends by calling
''' Atualiza_Grade, which queries the table again and reapplies the current search text to the new
''' DataTable. Deleting rows and inserting the standard holidays both need a password check. Editing
''' and deleting reuse the double-click and delete-click handlers, including from the Alterar button
''' and the Delete key.
''' </summary>
Public Class frmFERIADO

    Private Sub frmFERIADO_FormClosed(sender As Object, e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        GC.Collect()
    End Sub

    Private Sub frmFERIADO_Load(sender As Object, e As System.EventArgs) Handles MyBase.Load
        ' The wait cursor stays on while the layout is adjusted and the first query runs.
        Cursor.Current = Cursors.WaitCursor
        Ajusta_Tela()
        Atualiza_Grade()
        Cursor.Current = Cursors.Default
    End Sub

    Sub Ajusta_Tela()

        Me.Top = 10
        Me.Left = 10

        DLLSessao.TraduzTela(Me, ToolTipFeriado)

        Me.Text &= Space(1) & DLLSessao.TraduzPalavra("Feriados")

        ' Runs after TraduzTela, so Label2 is placed 8 pixels past Label1's width as it stands
        ' after translation.
        Label2.Left = Label1.Left + Label1.Width + 8

        txtPESQUISA_RAPIDA.TextoPadrao = DLLSessao.TraduzPalavra("Pesquisa Rápida")

        Dim RestricoesCadastros As New Comum.RestricoesCadastros(DLLSessao)

        ' A True result means the action is restricted, so the user loses both ways of adding
        ' holidays: the detail form and the standard-holiday insert.
        If RestricoesCadastros.VerificaRestricaoCadastro(DLLSessao.DadosUsuario.ID, Comum.RestricoesCadastros.TiposTelasCadastro.Feriado, Comum.RestricoesCadastros.TiposAcao.Incluir) Then
            btnINCLUIR.Enabled = False
            btnPADROES.Enabled = False
        End If

        ' dgvGRADE_KeyDown checks this Enabled state, so the same restriction also blocks the
        ' Delete key.
        btnEXCLUIR.Enabled = Not RestricoesCadastros.VerificaRestricaoCadastro(DLLSessao.DadosUsuario.ID, Comum.RestricoesCadastros.TiposTelasCadastro.Feriado, Comum.RestricoesCadastros.TiposAcao.Excluir)

    End Sub

    Sub Atualiza_Grade()

        Dim dsrVerifica As New Comum.Consultas(DLLSessao)
        Dim strComando As New System.Text.StringBuilder


        dgvGRADE.DataSource = Nothing

        strComando.Append("SELECT ID, data, descricao ")
        strComando.Append("FROM feriados ")
        strComando.Append("ORDER BY data DESC")

        dgvGRADE.DataSource = dsrVerifica.RetornaTabela(strComando.ToString)

        ' Column indices follow the SELECT order: 0 is the ID, which is hidden but read as the key
        ' by editing and deletion, 1 is the date and 2 is the description.
        dgvGRADE.Columns(0).Visible = False

        dgvGRADE.Columns(1).HeaderText = "Data"
        dgvGRADE.Columns(2).HeaderText = "Descrição"
        dgvGRADE.Columns(1).Width = 120
        dgvGRADE.Columns(2).Width = 380

        ' The newly bound table has no RowFilter, so any text already in the search box must be
        ' applied again.
        AplicaFiltro()

        ' Called after the headers are set, so it receives the Portuguese header text assigned
        ' above.
        DLLSessao.TraduzGrid(dgvGRADE)

    End Sub

    Private Sub dgvGRADE_CellDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgvGRADE.CellDoubleClick
        ' CurrentRow is Nothing when the grid has no rows, for example when a search filters out
        ' every holiday.
        If dgvGRADE.CurrentRow Is Nothing Then
            Beep()
        Else
            Abre_Form(frmFERIADO_DADOS)
            ' The form is opened first, then loaded with the ID taken from the hidden column 0.
            frmFERIADO_DADOS.Carrega_dados(CInt(dgvGRADE.CurrentRow.Cells(0).Value))
        End If
    End Sub

    Private Sub btnEXCLUIR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEXCLUIR.Click

        Dim strDescricao As String = ""

        If dgvGRADE.SelectedRows.Count = 0 Then
            Beep()
            Exit Sub
        Else
            ' For a single row the prompt quotes its description from column 2; for several rows a
            ' generic question is used.
            If dgvGRADE.SelectedRows.Count = 1 Then
                strDescricao = DLLSessao.TraduzPalavra("Deseja excluir o") & " '" & _
                               dgvGRADE.SelectedRows(0).Cells(2).Value.ToString & _
                               "' ? "
            Else
                strDescricao = DLLSessao.TraduzPalavra("Deseja excluir todos os registros selecionados?")
            End If
        End If

        ' The password is requested before the confirmation box, so cancelling it exits without
        ' asking.
        If Testa_Senha(Comum.Usuarios.TipoSenha.Funcao) = False Then Exit Sub

        If MessageBox.Show(strDescricao, DLLSessao.TituloAplicacao, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then

            Cursor.Current = Cursors.WaitCursor
            btnEXCLUIR.Enabled = False

            Dim Feriados As New Comum.Feriados(DLLSessao)

            For Each linha As DataGridViewRow In dgvGRADE.SelectedRows
                ' A True return is handled as failure. The loop stops at the first such row, and
                ' any selected rows after it are not tried.
                If Feriados.ExcluirFeriado(CInt(linha.Cells(0).Value)) Then

                    MessageBox.Show(DLLSessao.TraduzPalavra("Impossível excluir este registro"), DLLSessao.TituloAplicacao, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

                    Exit For

                End If

            Next

            ' The grid is reloaded whether or not a deletion failed.
            Atualiza_Grade()
            btnEXCLUIR.Enabled = True
            Cursor.Current = Cursors.Default

        End If

    End Sub

    Private Sub btnINCLUIR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnINCLUIR.Click
        Abre_Form(frmFERIADO_DADOS)
    End Sub

    Private Sub btnALTERAR_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnALTERAR.Click
        ' Passing Nothing works because the double-click handler reads only dgvGRADE and ignores
        ' its arguments.
        dgvGRADE_CellDoubleClick(Nothing, Nothing)
    End Sub

    Private Sub btnPADROES_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPADROES.Click

        If Testa_Senha(Comum.Usuarios.TipoSenha.Grade) = False Then Exit Sub

        btnPADROES.Enabled = False

        Cursor.Current = Cursors.WaitCursor

        Dim Feriados As New Comum.Feriados(DLLSessao)

        If MsgBox(DLLSessao.TraduzPalavra("Deseja cadastrar automaticamente os feriados padrões?"), MsgBoxStyle.YesNo Or MsgBoxStyle.Question) = MsgBoxResult.Yes Then

            ' Passes the current calendar year, so the standard holidays are inserted for this
            ' year only.
            Feriados.IncluirFeriadosPadroes(Now.Year)

            Atualiza_Grade()

        End If

        Cursor.Current = Cursors.Default
        btnPADROES.Enabled = True

    End Sub

    Private Sub btnFECHAR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFECHAR.Click
        Me.Close()
    End Sub

    Private Sub dgvGRADE_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles dgvGRADE.KeyDown
        If btnEXCLUIR.Enabled = False Then Exit Sub
        If e.KeyCode = Keys.Delete Then
            btnEXCLUIR_Click(Nothing, Nothing)
        End If
    End Sub

    Private Sub txtPESQUISA_RAPIDA_Pesquisa(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtPESQUISA_RAPIDA.Pesquisa
        AplicaFiltro()
    End Sub

    Private Sub AplicaFiltro()

        ' Relies on Atualiza_Grade having bound a DataTable.
        Dim dtbFeriados As DataTable = CType(dgvGRADE.DataSource, DataTable)

        ' The box keeps the typed text; only the filter uses the corrected copy.
        Dim strPesquisa As String = Comum.modPUBLICO.CorrigeCharsRowFilter(txtPESQUISA_RAPIDA.Text)

        If Not String.IsNullOrEmpty(strPesquisa) Then
            Dim strFiltro As New System.Text.StringBuilder

            ' Builds an OR of LIKE tests over every string column. If descricao is the only string
            ' column, typing natal gives "descricao like '%natal%'".
            For Each col As DataColumn In dtbFeriados.Columns
                If col.DataType Is GetType(String) Then
                    If strFiltro.Length > 0 Then strFiltro.Append(" or ")
                    strFiltro.Append(col.ColumnName + " like '%" + strPesquisa + "%'")
                End If
            Next

            dtbFeriados.DefaultView.RowFilter = strFiltro.ToString
        Else
            ' An empty search clears the filter and shows all rows again.
            dtbFeriados.DefaultView.RowFilter = ""
        End If

        dgvGRADE.DataSource = dtbFeriados
    End Sub

    Private Sub btnHELP_Click(sender As System.Object, e As System.EventArgs) Handles btnHELP.Click
        ' Opens the help page for this screen.
        DLLSessao.AbrirAjudaEspecifica("feriados.html")
    End Sub

End Class
