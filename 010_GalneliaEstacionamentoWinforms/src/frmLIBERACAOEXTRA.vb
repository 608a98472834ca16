' Lists the groups of extra releases in a grid, with quick-search filtering, adding, editing and
' deleting. On load, Ajusta_Tela positions and translates the screen and enables the add and
' delete buttons according to the user's restrictions. Atualiza_Grade then queries the groups,
' binds them to the grid and reapplies the filter. Adding and editing open
' frmLIBERACAOEXTRA_DADOS, and editing passes the hidden ID from column 0. Deleting needs the
' cadastro password and a confirmation, removes each selected row by ID, and reloads the grid.
Imports Galnelia.Comum.Usuarios
Imports Galnelia.Comum.modPUBLICO
Imports Galnelia.Comum
Public Class frmLIBERACAOEXTRA

    Private Sub frmLIBERACAOEXTRA_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        'limpa a memória
        GC.Collect()

    End Sub

    Private Sub frmLIBERACAOEXTRA_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The wait cursor covers both the layout work and the database load, and is put back
        ' afterwards.
        Cursor.Current = Cursors.WaitCursor
        Ajusta_Tela()
        Atualiza_Grade()
        Cursor.Current = Cursors.Default
    End Sub

    Public Sub Ajusta_Tela()
        Me.Top = 10
        Me.Left = 10

        DLLSessao.TraduzTela(Me, Me.ToolTipLiberacaoExtra)
        Me.Text = Me.Text & " " & DLLSessao.TraduzPalavra("Liberações Extras")

        ' Puts Label2 8 pixels past Label1's right edge at its current width; for example, Left 10
        ' and Width 50 give 68.
        Label2.Left = Label1.Left + Label1.Width + 8

        Me.txtPESQUISA_RAPIDA.TextoPadrao = DLLSessao.TraduzPalavra("Pesquisa Rápida")

        '************ restricoes ****************************************************
        Dim _Restricoes = New Comum.RestricoesCadastros(DLLSessao)
        ' A button stays enabled only when no restriction is recorded for this user, screen and
        ' action; the Delete key handler also checks btnEXCLUIR.Enabled.
        btnINCLUIR.Enabled = Not _Restricoes.VerificaRestricaoCadastro(DLLSessao.DadosUsuario.ID, RestricoesCadastros.TiposTelasCadastro.GrupoLiberacaoExtra, RestricoesCadastros.TiposAcao.Incluir)
        btnEXCLUIR.Enabled = Not _Restricoes.VerificaRestricaoCadastro(DLLSessao.DadosUsuario.ID, RestricoesCadastros.TiposTelasCadastro.GrupoLiberacaoExtra, RestricoesCadastros.TiposAcao.Excluir)
        '*****************************************************************************
    End Sub

    Public Sub Atualiza_Grade()
        Dim _Consultas As New Comum.Consultas(DLLSessao)
        Dim _SQLSTRING As New System.Text.StringBuilder

        dgvGRADE.DataSource = Nothing

        _SQLSTRING.Append("SELECT ID, descricao " & vbCrLf)
        _SQLSTRING.Append("FROM LIBERACOES_EXTRAS_GRUPO" & vbCrLf)
        _SQLSTRING.Append("ORDER BY descricao")

        dgvGRADE.DataSource = _Consultas.RetornaTabela(_SQLSTRING.ToString())

        ' Column order follows the SELECT: column 0 is the ID, hidden but read through Cells(0) by
        ' edit and delete, and column 1 is descricao.
        Me.dgvGRADE.Columns(0).Visible = False

        Me.dgvGRADE.Columns(1).HeaderText = "Descrição"
        Me.dgvGRADE.Columns(1).Width = 580

        ' Reapplying the filter after a reload, such as after a delete, keeps the quick search
        ' text in effect.
        AplicaFiltro()
        DLLSessao.TraduzGrid(Me.dgvGRADE)
    End Sub

    Private Sub dgvGRADE_CellDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgvGRADE.CellDoubleClick
        ' btnALTERAR calls this with Nothing arguments, which are not used, so editing always
        ' works on the current row.
        If dgvGRADE.Rows.Count = 0 Or dgvGRADE.CurrentRow Is Nothing Then
            Beep()
        Else
            ' The form is opened first and then loaded with the row's ID; adding opens the same
            ' form without calling Carrega_dados.
            Abre_Form(My.Forms.frmLIBERACAOEXTRA_DADOS)
            My.Forms.frmLIBERACAOEXTRA_DADOS.Carrega_dados(CInt(dgvGRADE.CurrentRow.Cells(0).Value))
        End If
    End Sub

    Private Sub btnEXCLUIR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEXCLUIR.Click
        Dim strTextoExcluir As String = ""

        ' With one row selected, the message names its description; with several, it asks about
        ' all of them.
        If dgvGRADE.SelectedRows.Count = 0 Then
            Beep()
            Exit Sub
        ElseIf dgvGRADE.SelectedRows.Count = 1 Then
            strTextoExcluir = DLLSessao.TraduzPalavra("Deseja excluir o") & " '" & dgvGRADE.SelectedRows(0).Cells(1).Value.ToString & "' ? "
        Else
            strTextoExcluir = DLLSessao.TraduzPalavra("Deseja excluir todos os registros selecionados?")
        End If

        ' The password is checked before the confirmation, and a failed check ends the method
        ' without deleting anything.
        If Testa_Senha(TipoSenha.Cadastro) = False Then Exit Sub

        If MessageBox.Show(strTextoExcluir, DLLSessao.TituloAplicacao, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = System.Windows.Forms.DialogResult.Yes Then

            Cursor.Current = Cursors.WaitCursor
            btnEXCLUIR.Enabled = False

            Dim _LiberacoesExtrasGrupo = New Comum.LiberacoesExtrasGrupo(DLLSessao)

            ' Rows are deleted one at a time. The loop stops at the first NaoEncontrado or
            ' UsuarioNaoEncontrado result, so rows already deleted stay deleted and later rows are
            ' not tried.
            For Each LinhaSelecionada As DataGridViewRow In dgvGRADE.SelectedRows

                Dim _Resultado = _LiberacoesExtrasGrupo.ExcluirGrupoLibExtra(CType(LinhaSelecionada.Cells(0).Value, Integer))
                If _Resultado = LiberacoesExtrasGrupo.ResultadoExclusaoGrupoLibExtra.NaoEncontrado Then
                    MessageBox.Show(DLLSessao.TraduzPalavra("Registro não encontrado"), DLLSessao.TituloAplicacao, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Exit For
                ElseIf _Resultado = LiberacoesExtrasGrupo.ResultadoExclusaoGrupoLibExtra.UsuarioNaoEncontrado Then
                    MessageBox.Show(DLLSessao.TraduzPalavra("Usuário não encontrado"), DLLSessao.TituloAplicacao, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Exit For
                End If
            Next

            ' The grid reloads whether or not the loop stopped early.
            Atualiza_Grade()
            btnEXCLUIR.Enabled = True
            Cursor.Current = Cursors.Default
        End If

    End Sub

    Private Sub btnINCLUIR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnINCLUIR.Click
        Abre_Form(My.Forms.frmLIBERACAOEXTRA_DADOS)
    End Sub

    Private Sub btnALTERAR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnALTERAR.Click
        dgvGRADE_CellDoubleClick(Nothing, Nothing)
    End Sub

    Private Sub btnFECHAR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFECHAR.Click
        Me.Close()
    End Sub

    Private Sub dgvGRADE_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles dgvGRADE.KeyDown
        ' The Delete key reuses the button handler only while the button is enabled, so
        ' restrictions and the password check still apply.
        If btnEXCLUIR.Enabled = False Then Exit Sub
        If e.KeyCode = Keys.Delete Then btnEXCLUIR_Click(Nothing, Nothing)
    End Sub

    Private Sub txtPESQUISA_RAPIDA_Pesquisa(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtPESQUISA_RAPIDA.Pesquisa
        AplicaFiltro()
    End Sub

    Private Sub AplicaFiltro()
        ' Relies on DataSource holding the DataTable that Atualiza_Grade bound.
        Dim _DATATABLE As DataTable = CType(dgvGRADE.DataSource, DataTable)
        Dim _CAMPOS As DataColumn

        ' The escaped text is kept apart from the search box, and it is what
        ' goes into the LIKE expression below.
        Dim _TEXTO As String = CorrigeCharsRowFilter(txtPESQUISA_RAPIDA.Text)

        ' An empty search box clears the filter and shows every row.
        If String.IsNullOrEmpty(txtPESQUISA_RAPIDA.Text) = False Then
            Dim _FILTRO As New System.Text.StringBuilder
            For Each _CAMPOS In _DATATABLE.Columns
                ' Only string columns are searched, and they are joined with or; with descricao
                ' alone and the text "ab", the filter is "descricao like '%ab%'".
                If _CAMPOS.DataType Is GetType(String) Then
                    If _FILTRO.Length > 0 Then
                        _FILTRO.Append(" or ")
                    End If

                    _FILTRO.Append(_CAMPOS.ColumnName & " like '%" & _TEXTO & "%'")
                End If
            Next

            _DATATABLE.DefaultView.RowFilter = _FILTRO.ToString
        Else
            _DATATABLE.DefaultView.RowFilter = ""
        End If

        ' Binding the same table again makes the grid show its filtered DefaultView.
        dgvGRADE.DataSource = _DATATABLE
    End Sub

    Private Sub btnHELP_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnHELP.Click
        DLLSessao.AbrirAjudaEspecifica("liberaesextras.html")
    End Sub

End Class
