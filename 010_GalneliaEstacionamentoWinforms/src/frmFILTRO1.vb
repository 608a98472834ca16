' Lists the description of every filtro1 record in a grid, and lets the user search, open, add or
' delete records. On load the form is placed, translated and titled from configuration. The add
' and delete buttons follow the user's registration restrictions, and then the grid is filled by a
' query ordered by description. Quick search narrows the already loaded table through its
' DefaultView row filter without querying again, and every reload applies the filter again. Adding
' and editing both open frmFILTRO1_DADOS, while deleting removes the selected records and then
' reloads the grid.
Imports Galnelia.Comum
Public Class frmFILTRO1

    Private Sub frmFILTRO1_FormClosed(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed

        'limpa coletor de lixo
        GC.Collect()

    End Sub

    Private Sub frmFILTRO1_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

        Cursor.Current = Cursors.WaitCursor

        Ajusta_Tela()

        Atualiza_Grade()

        Cursor.Current = Cursors.Default

    End Sub

    Private Sub Ajusta_Tela()

        Me.Location = New Point(10, 10)

        'traduz form
        modPRINCIPAL.DLLSessao.TraduzTela(Me, ToolTipFiltro1)

        lblTITULO.Text = modPRINCIPAL.DLLSessao.LerConfig("Nome_Filtro1_Plural")

        ' Puts the configured plural name after the window caption, before the " |" separator is
        ' added to the label.
        Me.Text &= " " & lblTITULO.Text

        lblTITULO.Text &= " |"

        ' Uses the title's current width, so it must come after the text changes above; the
        ' subtitle sits 8 pixels past the title.
        lblSUBTITULO.Left = lblTITULO.Left + lblTITULO.Width + 8

        txtPESQUISA_RAPIDA.TextoPadrao = modPRINCIPAL.DLLSessao.TraduzPalavra("Pesquisa Rápida")

        Dim restricaoCadastros As New RestricoesCadastros(modPRINCIPAL.DLLSessao)

        ' A button is disabled when VerificaRestricaoCadastro reports a restriction for this user,
        ' screen and action. The disabled delete button also blocks the Delete key in
        ' dgvGRADE_KeyDown.
        btnINCLUIR.Enabled = Not restricaoCadastros.VerificaRestricaoCadastro(modPRINCIPAL.DLLSessao.DadosUsuario.ID, RestricoesCadastros.TiposTelasCadastro.Filtro1, RestricoesCadastros.TiposAcao.Incluir)
        btnEXCLUIR.Enabled = Not restricaoCadastros.VerificaRestricaoCadastro(modPRINCIPAL.DLLSessao.DadosUsuario.ID, RestricoesCadastros.TiposTelasCadastro.Filtro1, RestricoesCadastros.TiposAcao.Excluir)

    End Sub

#Region "INICIALIZACAO DA GRADE"

    ''' <summary>
    ''' Column positions follow the SELECT order: index 0 is ID, which the double-click and delete
    ''' handlers read, and index 1 is descricao, which the delete confirmation quotes.
    ''' </summary>
    Public Sub Atualiza_Grade()

        Dim consultas As New Comum.Consultas(modPRINCIPAL.DLLSessao)

        Dim cmdtext As New Text.StringBuilder

        dgvGRADE.DataSource = Nothing

        cmdtext.Append("SELECT ID, descricao ")
        cmdtext.Append("FROM filtro1 ")
        cmdtext.Append("ORDER BY descricao")

        dgvGRADE.DataSource = consultas.RetornaTabela(cmdtext.ToString)
        dgvGRADE.Columns(0).Visible = False
        dgvGRADE.Columns(1).HeaderText = "Descrição"
        dgvGRADE.Columns(1).Width = 500

        ' Applies the search text again so it still holds after a reload, for example after a
        ' deletion.
        AplicaFiltro()

        '******************************************************************************************************************************************
        'persona os layouts do grid
        modPRINCIPAL.DLLSessao.TraduzGrid(dgvGRADE)
        '******************************************************************************************************************************************

    End Sub

#End Region

    ''' <summary>
    ''' btnALTERAR also calls this handler with Nothing arguments, so it must not read sender or e.
    ''' </summary>
    Private Sub dgvGRADE_CellDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgvGRADE.CellDoubleClick

        If dgvGRADE.CurrentRow Is Nothing Then
            Beep()
            Exit Sub
        End If

        ' The data form is opened first and then given the ID from hidden column 0 to load.
        modPRINCIPAL.Abre_Form(frmFILTRO1_DADOS)
        frmFILTRO1_DADOS.Carrega_dados(CInt(dgvGRADE.CurrentRow.Cells(0).Value))

    End Sub

    Private Sub btnEXCLUIR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEXCLUIR.Click

        Dim msg As String = ""

        ' With one selected row the question quotes its description; with several, a general
        ' question is asked.
        If dgvGRADE.SelectedRows.Count = 0 Then
            Beep()
            Exit Sub
        ElseIf dgvGRADE.SelectedRows.Count = 1 Then
            msg = modPRINCIPAL.DLLSessao.TraduzPalavra("Deseja excluir o") & " '" & dgvGRADE.SelectedRows(0).Cells(1).Value.ToString & "' ? "
        Else
            msg = modPRINCIPAL.DLLSessao.TraduzPalavra("Deseja excluir todos os registros selecionados?")
        End If

        ' The password check comes after the message is built but before confirmation; if it
        ' fails, nothing is deleted.
        If Not modPRINCIPAL.Testa_Senha(Comum.Usuarios.TipoSenha.ExcluirRegistro) Then Exit Sub

        If MessageBox.Show(msg, modPRINCIPAL.DLLSessao.TituloAplicacao, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then

            Cursor.Current = Cursors.WaitCursor

            btnEXCLUIR.Enabled = False

            Dim filtro1 As New Comum.Filtro1(modPRINCIPAL.DLLSessao)

            ' Rows are deleted one at a time. The first NaoEncontrado, Associado or
            ' UsuarioNaoEncontrado result shows a warning and stops the loop, so earlier deletions
            ' stay and later rows are left. Any other result moves on to the next row.
            For Each linha As DataGridViewRow In dgvGRADE.SelectedRows

                Dim resultado As Comum.Filtro1.ResultadoExclusaoFiltro1 = filtro1.ExcluirFiltro1(CInt(linha.Cells(0).Value))

                Select Case resultado

                    Case Comum.Filtro1.ResultadoExclusaoFiltro1.NaoEncontrado
                        MessageBox.Show(modPRINCIPAL.DLLSessao.TraduzPalavra("Registro não encontrado"), modPRINCIPAL.DLLSessao.TituloAplicacao, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        Exit For

                    Case Comum.Filtro1.ResultadoExclusaoFiltro1.Associado
                        MessageBox.Show(modPRINCIPAL.DLLSessao.TraduzPalavra("O registro não pode ser excluído pois existem pessoas cadastradas nele"), modPRINCIPAL.DLLSessao.TituloAplicacao, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        Exit For

                    Case Comum.Filtro1.ResultadoExclusaoFiltro1.UsuarioNaoEncontrado
                        MessageBox.Show(modPRINCIPAL.DLLSessao.TraduzPalavra("Usuário não encontrado"), modPRINCIPAL.DLLSessao.TituloAplicacao, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        Exit For

                End Select

            Next

            ' Reloads whether or not the loop stopped early.
            Atualiza_Grade()

            btnEXCLUIR.Enabled = True

            Cursor.Current = Cursors.Default

        End If

    End Sub

    Private Sub btnINCLUIR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnINCLUIR.Click

        modPRINCIPAL.Abre_Form(frmFILTRO1_DADOS)

    End Sub

    Private Sub btnALTERAR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnALTERAR.Click

        ' Reuses the double-click path, so editing and opening by double-click behave the same.
        dgvGRADE_CellDoubleClick(Nothing, Nothing)

    End Sub

    Private Sub btnFECHAR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFECHAR.Click

        Me.Close()

    End Sub

    Private Sub dgvGRADE_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles dgvGRADE.KeyDown

        ' Keeps the Delete key under the same restriction as the button.
        If Not btnEXCLUIR.Enabled Then Exit Sub

        If e.KeyCode = Keys.Delete Then
            btnEXCLUIR_Click(Nothing, Nothing)
        End If

    End Sub

    Private Sub txtPESQUISA_RAPIDA_Pesquisa(ByVal sender As Object, ByVal e As EventArgs) Handles txtPESQUISA_RAPIDA.Pesquisa

        AplicaFiltro()

    End Sub

    Private Sub AplicaFiltro()

        ' Expects the DataTable bound by Atualiza_Grade.
        Dim grade As DataTable = CType(dgvGRADE.DataSource, DataTable)

        ' The corrected text is kept apart from what the user typed and goes into RowFilter.
        Dim textoFiltro As String = modPUBLICO.CorrigeCharsRowFilter(txtPESQUISA_RAPIDA.Text)

        ' Builds one condition per string column, joined with " or ". If descricao is the only
        ' string column, typing ab gives: descricao like '%ab%'.
        If Not String.IsNullOrEmpty(txtPESQUISA_RAPIDA.Text) Then

            Dim filtro As New Text.StringBuilder

            For Each coluna As DataColumn In grade.Columns
                If coluna.DataType Is GetType(String) Then
                    If filtro.Length > 0 Then
                        filtro.Append(" or ")
                    End If
                    filtro.Append(coluna.ColumnName & " like '%" & textoFiltro & "%'")
                End If
            Next

            grade.DefaultView.RowFilter = filtro.ToString

        Else
            ' Empty search text clears the filter, so every loaded row shows.
            grade.DefaultView.RowFilter = ""
        End If

        dgvGRADE.DataSource = grade

    End Sub

    Private Sub btnHELP_Click(sender As Object, e As EventArgs) Handles btnHELP.Click
        modPRINCIPAL.DLLSessao.AbrirAjudaEspecifica("funes.html")
    End Sub
End Class
