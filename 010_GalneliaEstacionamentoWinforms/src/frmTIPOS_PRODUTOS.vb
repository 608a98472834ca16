' Lists product types in a grid and manages them. On load the form positions itself, translates
' its text, and enables insert and delete according to the user's registration restrictions. It
' then fills the grid from produtos_tipos sorted by description. Insert and edit open
' frmTIPOS_PRODUTOS_DADOS. Delete asks for the deletion password and a confirmation, deletes the
' selected rows one by one and then reloads the grid. The quick-search box filters the grid, and
' AtualizaGrade reapplies that filter after every reload, so the typed search text keeps working
' after inserts, edits or deletions.
Imports Galnelia.Comum
Imports Galnelia.ControlsNet

Public Class frmTIPOS_PRODUTOS

#Region "Variaveis"

#End Region

#Region "Form"

    Private Sub frmTIPOS_PRODUTOS_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        GC.Collect()
    End Sub

    Private Sub frmTIPOS_PRODUTOS_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        ' The wait cursor covers both layout and the database query, and is reset only after the
        ' grid is filled.
        Cursor.Current = Cursors.WaitCursor

        AjustaTela()

        AtualizaGrade()

        Cursor.Current = Cursors.Default
    End Sub

    Private Sub AjustaTela()
        Me.Top = 10
        Me.Left = 10

        DLLSessao.TraduzTela(Me, ToolTipTiposProdutos, False, False)
        Me.Text = Me.Text & " " & DLLSessao.TraduzPalavra("Tipos de Produtos", False, False)

        ' Label2 is placed 8 pixels past Label1's right edge, so with Label1 at Left 12 and Width
        ' 80 it lands at 100, even after translation changes Label1's width.
        Label2.Left = Label1.Left + Label1.Width + 8

        txtPESQUISA_RAPIDA.TextoPadrao = DLLSessao.TraduzPalavra("Pesquisa Rápida", False, False)

        Dim restricoes As New RestricoesCadastros(DLLSessao)
        ' A button is disabled when the user has a restriction for this screen and that action.
        ' Only insert and delete are checked here; the edit button is left as designed.
        btnINCLUIR.Enabled = Not restricoes.VerificaRestricaoCadastro(DLLSessao.DadosUsuario.ID, RestricoesCadastros.TiposTelasCadastro.TIPOS_PRODUTOS, RestricoesCadastros.TiposAcao.INCLUIR)
        btnEXCLUIR.Enabled = Not restricoes.VerificaRestricaoCadastro(DLLSessao.DadosUsuario.ID, RestricoesCadastros.TiposTelasCadastro.TIPOS_PRODUTOS, RestricoesCadastros.TiposAcao.EXCLUIR)
    End Sub

    Sub AtualizaGrade()
        Dim consultas As New Consultas(DLLSessao)
        Dim strSQL As New System.Text.StringBuilder

        strSQL.Append("select id, descricao ")
        strSQL.Append("from produtos_tipos ")
        strSQL.Append("order by descricao")

        ' The id column stays in the data source although hidden, because editing and deleting
        ' read the key from Cells("id").
        dgvGRADE.DataSource = consultas.RetornaTabela(strSQL.ToString, 0, False)
        dgvGRADE.Columns("id").Visible = False
        dgvGRADE.Columns("descricao").HeaderText = "Descrição"
        dgvGRADE.Columns("descricao").Width = 500
        DLLSessao.TraduzGrid(dgvGRADE, False)

        ' Reloading replaces the data source, so the current quick-search text must be applied
        ' again.
        AplicaFiltro()
    End Sub

    Private Sub dgvGRADE_CellDoubleClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgvGRADE.CellDoubleClick
        ' CurrentRow is Nothing when the grid is empty, so the user only hears a beep.
        If dgvGRADE.CurrentRow Is Nothing Then
            Beep()
        Else
            Dim frm As New frmTIPOS_PRODUTOS_DADOS
            ' The detail form is opened first and only then loaded with the selected row's id.
            Abre_Form(frm)
            frm.CarregaDados(CInt(dgvGRADE.CurrentRow.Cells("id").Value))
        End If
    End Sub

    Private Sub btnEXCLUIR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEXCLUIR.Click
        Dim msg As String = ""
        ' Delete works on SelectedRows, not CurrentRow, so several rows can be removed in one
        ' action.
        If dgvGRADE.SelectedRows.Count = 0 Then
            Beep()
        Else
            If dgvGRADE.SelectedRows.Count = 1 Then
                msg = DLLSessao.TraduzPalavra("Deseja excluir", False, False) & " '" & dgvGRADE.SelectedRows(0).Cells("descricao").Value.ToString & "' ?"
            Else
                msg = DLLSessao.TraduzPalavra("Deseja excluir todos os registros selecionados?", False, False)
            End If

            ' The password is checked before the confirmation. A wrong password leaves the method
            ' with nothing changed.
            If Not Testa_Senha(Usuarios.TipoSenha.SENHA_EXCLUSAO) Then Exit Sub
            If MessageBox.Show(msg, (DLLSessao.TituloAplicacao), MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
                Cursor.Current = Cursors.WaitCursor

                ' The button stays disabled while the rows are processed and is re-enabled after
                ' the reload.
                btnEXCLUIR.Enabled = False

                Dim tiposProdutos As New Galnelia.Estacionamento.TiposProdutos(DLLSessao)
                ' Rows deleted before a refusal stay deleted. Each of the three listed results
                ' shows a message and stops the loop. Any other result moves on to the next row
                ' silently.
                For Each r As DataGridViewRow In dgvGRADE.SelectedRows
                    Select Case tiposProdutos.ExcluirTipoProduto(CInt(r.Cells("id").Value))
                        Case Estacionamento.TiposProdutos.ResultadoExclusaoTipoProduto.RegistrosEmProdutos
                            MsgBox(DLLSessao.TraduzPalavra("Não é possível excluir este", False, False) & " '" & DLLSessao.TraduzPalavra("Tipo de Produto", False, False) & "' " & DLLSessao.TraduzPalavra("pois existem", False, False) & " '" & DLLSessao.TraduzPalavra("Produtos", False, False) & "' " & DLLSessao.TraduzPalavra("cadastrados nele", False, False), MsgBoxStyle.Exclamation)
                            Exit For
                        Case Estacionamento.TiposProdutos.ResultadoExclusaoTipoProduto.RegistroNaoEncontrado
                            MsgBox(DLLSessao.TraduzPalavra("Registro não encontrado", False, False), MsgBoxStyle.Exclamation)
                            Exit For
                        Case Estacionamento.TiposProdutos.ResultadoExclusaoTipoProduto.UsuarioNaoEncontrado
                            MsgBox(DLLSessao.TraduzPalavra("Usuário não encontrado", False, False), MsgBoxStyle.Exclamation)
                            Exit For

                    End Select
                Next

                ' Reloading shows which rows were actually removed, including the partial result
                ' after an early stop.
                AtualizaGrade()

                btnEXCLUIR.Enabled = True

                Cursor.Current = Cursors.Default
            End If
        End If
    End Sub

    Private Sub btnINCLUIR_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnINCLUIR.Click
        Dim frm As New frmTIPOS_PRODUTOS_DADOS
        Abre_Form(frm)
    End Sub

    Private Sub btnALTERAR_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnALTERAR.Click
        ' The double-click handler never reads its arguments, so passing Nothing is harmless.
        dgvGRADE_CellDoubleClick(Nothing, Nothing)
    End Sub

    Private Sub btnFECHAR_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnFECHAR.Click
        Me.Close()
    End Sub

    Private Sub dgvGRADE_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles dgvGRADE.KeyDown
        ' The Delete key goes through the same rights, password and confirmation as the button.
        If e.KeyCode = Keys.Delete AndAlso btnEXCLUIR.Enabled Then btnEXCLUIR_Click(Nothing, Nothing)
    End Sub

#End Region

#Region "Pesquisa Rapida"

    Private Sub txtPESQUISA_RAPIDA_Pesquisa(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtPESQUISA_RAPIDA.Pesquisa
        AplicaFiltro()
    End Sub

    Private Sub AplicaFiltro()
        ' The shared routine filters dgvGRADE by the text typed in the search box.
        AplicarFiltrosPesquisaRapida(dgvGRADE, txtPESQUISA_RAPIDA.Text)
    End Sub

#End Region

End Class
