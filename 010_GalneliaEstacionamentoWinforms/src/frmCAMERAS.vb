' Lists the camera records in a grid and lets the user search them, open one for editing, add a
' new one, or delete the selected ones. On load the screen is translated, the add and delete
' buttons are enabled according to the user's registration restrictions, and the grid is filled.
' Every grid refill ends by reapplying the quick-search filter, so the visible rows always follow
' the current search text. Adding and editing both open frmCAMERAS_DADOS, and editing also loads
' the ID of the current row into it.
Imports Galnelia.ControlsNet
Imports Galnelia.Comum.modPUBLICO

Public Class frmCAMERAS

    Private Sub frmCAMERAS_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        GC.Collect()
    End Sub

    Private Sub frmCAMERAS_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Cursor.Current = Cursors.WaitCursor

        DLLSessao.TraduzTela(Me, ToolTip1, False, False)
        txtPESQUISA_RAPIDA.TextoPadrao = DLLSessao.TraduzPalavra("Pesquisa Rápida", False, False)

        Ajusta_Tela()
        Atualiza_Grade()

        Cursor.Current = Cursors.Default

    End Sub

    ''' <summary>
    ''' Each button is enabled only when VerificaRestricaoCadastro reports no restriction for this
    ''' user, camera screen and action; the edit button is not checked here.
    ''' </summary>
    Sub Ajusta_Tela()

        Me.Top = 10
        Me.Left = 10

        Me.Text = Me.Text + " " + DLLSessao.TraduzPalavra("Câmeras", False, False)

        Dim RC As New Comum.RestricoesCadastros(DLLSessao)
        btnINCLUIR.Enabled = Not RC.VerificaRestricaoCadastro(DLLSessao.DadosUsuario.ID, Comum.RestricoesCadastros.TiposTelasCadastro.Cameras, Comum.RestricoesCadastros.TiposAcao.Incluir)
        btnEXCLUIR.Enabled = Not RC.VerificaRestricaoCadastro(DLLSessao.DadosUsuario.ID, Comum.RestricoesCadastros.TiposTelasCadastro.Cameras, Comum.RestricoesCadastros.TiposAcao.Excluir)

    End Sub

    ''' <summary>
    ''' Grid columns come from the SELECT in order: column 0 is the ID, hidden but read by edit and
    ''' delete; column 1 is the description; column 2 is the number.
    ''' </summary>
    Sub Atualiza_Grade()

        Dim Cons As New Comum.Consultas(DLLSessao)
        Dim SQL As New Text.StringBuilder

        SQL.Append($"SELECT ID, descricao, numero ")
        SQL.Append($"FROM cameras ")
        SQL.Append($"ORDER BY descricao")

        dgvGRADE.DataSource = Cons.RetornaTabela(SQL.ToString, 0, False)

        dgvGRADE.Columns(0).Visible = False

        dgvGRADE.Columns(1).HeaderText = DLLSessao.TraduzPalavra("Descrição", False, False)
        dgvGRADE.Columns(1).Width = 350

        dgvGRADE.Columns(2).HeaderText = $"Nº {DLLSessao.TraduzPalavra("da", False, False)} {DLLSessao.TraduzPalavra("Câmera", False, False)}"
        dgvGRADE.Columns(2).Width = 140

        ' Reapplying the filter after each reload keeps the quick-search text in effect, for
        ' example after a deletion refreshes the grid.
        AplicaFiltro()

    End Sub

    ''' <summary>
    ''' The edit button also calls this with Nothing for both arguments, so it reads only the grid's
    ''' current row and never sender or e.
    ''' </summary>
    Private Sub dgvGRADE_CellDoubleClick(ByVal sender As Object, ByVal e As DataGridViewCellEventArgs) Handles dgvGRADE.CellDoubleClick

        Dim IDREG As Integer

        If dgvGRADE.CurrentRow Is Nothing Then

            Beep()
            Exit Sub

        End If

        ' The data form is opened first and then filled with the record, so Carrega_dados works on
        ' the form that Abre_Form has just shown.
        Abre_Form(frmCAMERAS_DADOS)

        ' The ID comes from hidden column 0, so the record is found by key and not by its
        ' description.
        IDREG = dgvGRADE.CurrentRow.Cells(0).Value

        frmCAMERAS_DADOS.Carrega_dados(IDREG)


    End Sub

    Private Sub btnEXCLUIR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEXCLUIR.Click

        Dim textoMsg As String = ""

        If dgvGRADE.SelectedRows.Count = 0 Then

            Beep()
            Exit Sub

        End If

        If dgvGRADE.SelectedRows.Count = 1 Then
            ' With one row selected, the prompt names its description from column 1; with several
            ' rows, a generic prompt is used.
            textoMsg = $"{DLLSessao.TraduzPalavra("Deseja excluir o", False, False)} '{dgvGRADE.SelectedRows(0).Cells(1).Value.ToString}' ? "
        Else
            textoMsg = $"{DLLSessao.TraduzPalavra("Deseja excluir todos os registros selecionados", False, False)}?"
        End If

        ' The password check runs before the confirmation prompt; if either one fails, nothing is
        ' deleted and the grid is not reloaded.
        If Not Testa_Senha(Comum.Usuarios.TipoSenha.Ajustes) Then Exit Sub

        If MessageBox.Show(textoMsg, DLLSessao.TituloAplicacao, MessageBoxButtons.YesNo, MessageBoxIcon.Question) <> System.Windows.Forms.DialogResult.Yes Then
            Exit Sub
        End If

        Cursor.Current = Cursors.WaitCursor

        btnEXCLUIR.Enabled = False

        Dim DLLCamera As New Comum.Cameras(DLLSessao)
        Dim result As Comum.Cameras.ResultadoExclusaoCamera = Nothing

        ' Rows are deleted one at a time. The first refusal shows its message and stops the loop,
        ' so rows deleted before it stay deleted and later rows are not tried. A result not
        ' checked below lets the loop go on.
        For Each Linha As DataGridViewRow In dgvGRADE.SelectedRows
            result = DLLCamera.ExcluirCamera(Linha.Cells(0).Value)

            If result = Comum.Cameras.ResultadoExclusaoCamera.CameraNaoEncontrada Then
                MessageBox.Show(DLLSessao.TraduzPalavra("Registro não encontrado", False, False), DLLSessao.TituloAplicacao, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit For
            ElseIf result = Comum.Cameras.ResultadoExclusaoCamera.ExistemImagensGravadas Then
                MessageBox.Show(DLLSessao.TraduzPalavra("A câmera não pode ser excluída pois existem imagens gravadas com ela", False, False), DLLSessao.TituloAplicacao, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit For
            ElseIf result = Comum.Cameras.ResultadoExclusaoCamera.ExistemEquipamentosConfigurados Then
                MessageBox.Show(DLLSessao.TraduzPalavra("A câmera não pode ser excluída pois existem equipamentos configurados com ela", False, False), DLLSessao.TituloAplicacao, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit For
            ElseIf result = Comum.Cameras.ResultadoExclusaoCamera.ExistemTiposDeFotoConfigurados Then
                MessageBox.Show(DLLSessao.TraduzPalavra("A câmera não pode ser excluída pois existem tipos de fotos configurados com ela", False, False), DLLSessao.TituloAplicacao, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit For
            ElseIf result = Comum.Cameras.ResultadoExclusaoCamera.UsuarioNaoEncontrado Then
                MessageBox.Show(DLLSessao.TraduzPalavra("Usuário não encontrado", False, False), DLLSessao.TituloAplicacao, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit For
            End If
        Next

        ' The grid is reloaded whether every row was deleted or the loop stopped early.
        Atualiza_Grade()

        btnEXCLUIR.Enabled = True
        Cursor.Current = Cursors.Default

    End Sub

    Private Sub btnINCLUIR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnINCLUIR.Click

        Abre_Form(frmCAMERAS_DADOS)

    End Sub

    Private Sub btnALTERAR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnALTERAR.Click

        dgvGRADE_CellDoubleClick(Nothing, Nothing)

    End Sub

    Private Sub btnFECHAR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFECHAR.Click

        Me.Close()

    End Sub

    Private Sub dgvGRADE_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles dgvGRADE.KeyDown

        ' btnEXCLUIR.Enabled carries the delete restriction set in Ajusta_Tela, so the Delete key
        ' obeys the same rule as the button.
        If Not btnEXCLUIR.Enabled Then
            Exit Sub
        End If

        If e.KeyCode = Keys.Delete Then
            btnEXCLUIR_Click(Nothing, Nothing)
        End If

    End Sub

    Private Sub txtPESQUISA_RAPIDA_Pesquisa(sender As Object, e As EventArgs) Handles txtPESQUISA_RAPIDA.Pesquisa
        AplicaFiltro()
    End Sub

    Private Sub AplicaFiltro()
        AplicarFiltrosPesquisaRapida(dgvGRADE, txtPESQUISA_RAPIDA.Text)
    End Sub

End Class
