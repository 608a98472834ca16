''' <summary>
''' Shows one person's extra releases in a grid and lets the user add, edit or delete them.
''' InformaPessoa stores the person id and fills the grid through AtualizaGrade, so it must be
''' called for the grid to have rows. Add and edit open the detail form with that same id, and edit
''' also passes the hidden record id from column 0. The Alterar button and the Delete key reuse the
''' double-click and delete handlers by passing Nothing.
''' </summary>
Public Class frmLIBERACAOEXTRA_ESPECIFICA

    ''' <summary>
    ''' Filters the grid query and is handed to the detail form; it stays 0 until InformaPessoa sets
    ''' it.
    ''' </summary>
    Public pessoa_id As Integer

    Public Sub InformaPessoa(ByVal id As Integer)
        pessoa_id = id
        ' The Load handler runs no query, so this call is what first fills the grid.
        AtualizaGrade()
    End Sub

    Private Sub frmLIBERACAOEXTRA_ESPECIFICA_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Ajusta_tela()

    End Sub

    Private Sub frmLIBERACAOEXTRA_ESPECIFICA_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        GC.Collect()
    End Sub

    Private Sub btnFECHAR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFECHAR.Click
        Me.Close()
    End Sub

    Private Sub Ajusta_tela()

        DLLSessao.TraduzTela(Me, ToolTipLiberacaoExtra_Especifica)

        Me.Text = Me.Text & " " & DLLSessao.TraduzPalavra("Liberações Extras")

        ' This runs after translation, so Label2 follows Label1's current width: Label1 at Left 10
        ' and Width 120 puts Label2 at 138.
        Label2.Left = Label1.Left + Label1.Width + 8

        Dim restricoes As New Comum.RestricoesCadastros(DLLSessao)
        ' A button is enabled only when VerificaRestricaoCadastro returns False for the current
        ' user and action.
        btnINCLUIR.Enabled = Not restricoes.VerificaRestricaoCadastro(DLLSessao.DadosUsuario.ID, Comum.RestricoesCadastros.TiposTelasCadastro.LiberacoesExtras, Comum.RestricoesCadastros.TiposAcao.Incluir)
        btnEXCLUIR.Enabled = Not restricoes.VerificaRestricaoCadastro(DLLSessao.DadosUsuario.ID, Comum.RestricoesCadastros.TiposTelasCadastro.LiberacoesExtras, Comum.RestricoesCadastros.TiposAcao.Excluir)

    End Sub

    Private Sub AtualizaGrade()

        Dim consultas As New Comum.Consultas(DLLSessao)
        Dim SQL As New Text.StringBuilder

        SQL.Append("select id, data_inicio, data_fim, hora_inicio, hora_fim, obs, grupo_extra_id ")
        SQL.Append("from liberacoes_extras ")
        SQL.Append("where pessoa_id = " & pessoa_id.ToString() & " ")
        ' Newest releases come first, ordered by start date and then start hour.
        SQL.Append("order by data_inicio DESC, hora_inicio DESC")

        With dgvGRADE
            .DataSource = consultas.RetornaTabela(SQL.ToString, 0, False)
            ' Column indexes follow the select order, so id (0), obs (5) and grupo_extra_id (6)
            ' are hidden but still readable from the cells.
            .Columns(0).Visible = False
            .Columns(1).HeaderText = "Data Inicial"
            .Columns(1).Width = 100
            .Columns(2).HeaderText = "Data Final"
            .Columns(2).Width = 100
            .Columns(3).HeaderText = "Hora Inicial"
            .Columns(3).Width = 100
            .Columns(4).HeaderText = "Hora Final"
            .Columns(4).Width = 100
            .Columns(5).Visible = False
            .Columns(6).Visible = False

            Dim l As Integer, Cont As Integer

            For l = 0 To .Rows.Count - 1
                ' Rows with a grupo_extra_id are painted light yellow across every column, which
                ' sets grouped releases apart from individual ones.
                If IsDBNull(.Rows(l).Cells("grupo_extra_id").Value) = False Then
                    For Cont = 0 To .Columns.Count - 1
                        .Rows(l).Cells(Cont).Style.BackColor = Color.LightYellow
                    Next
                End If
            Next
        End With

        DLLSessao.TraduzGrid(dgvGRADE)

    End Sub

    Private Sub btnINCLUIR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnINCLUIR.Click

        ' New records use the form's default instance and skip CarregaDados.
        frmLIBERACAOEXTRA_ESPECIFICA_DADOS.InformaPessoa(pessoa_id)
        Abre_Form(frmLIBERACAOEXTRA_ESPECIFICA_DADOS)

    End Sub

    Private Sub dgvGRADE_CellDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgvGRADE.CellDoubleClick

        ' Sender and e are never read, so btnALTERAR can call this handler with Nothing.
        If dgvGRADE.Rows.Count = 0 Or dgvGRADE.CurrentRow Is Nothing Then

            Beep()

        Else

            Dim frmEspecifica As New frmLIBERACAOEXTRA_ESPECIFICA_DADOS

            frmEspecifica.InformaPessoa(pessoa_id)
            Abre_Form(frmEspecifica)
            ' The record is loaded after the form opens, using the hidden id in column 0.
            frmEspecifica.CarregaDados(Convert.ToInt32(dgvGRADE.CurrentRow.Cells(0).Value))

        End If

    End Sub

    Private Sub btnALTERAR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnALTERAR.Click
        dgvGRADE_CellDoubleClick(Nothing, Nothing)
    End Sub

    Private Sub btnEXCLUIR_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnEXCLUIR.Click

        Dim Msg As String = ""

        If dgvGRADE.SelectedRows.Count = 0 Then

            Beep()

        Else

            ' With one row selected the message asks about a single release, otherwise about all
            ' the selected rows.
            If dgvGRADE.SelectedRows.Count = 1 Then
                Msg = DLLSessao.TraduzPalavra("Tem certeza que deseja excluir a liberação extra?")
            Else
                Msg = DLLSessao.TraduzPalavra("Deseja excluir todos os registros selecionados?")
            End If

            ' The password check runs before the confirmation; if it fails, nothing is deleted.
            If Testa_Senha(Comum.Usuarios.TipoSenha.Exclusao) = False Then Exit Sub

            If MessageBox.Show(Msg, DLLSessao.TituloAplicacao, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then

                Cursor.Current = Cursors.WaitCursor
                btnEXCLUIR.Enabled = False

                Dim liberacoes As New Comum.LiberacoesExtras(DLLSessao)

                For Each linha As DataGridViewRow In dgvGRADE.SelectedRows
                    ' A True result shows the error and skips the remaining rows, while rows
                    ' already deleted stay deleted; the grid reloads either way.
                    If liberacoes.ExcluirLiberacaoExtra(CInt(linha.Cells(0).Value)) Then
                        MessageBox.Show(DLLSessao.TraduzPalavra("Impossível excluir este registro"), DLLSessao.TituloAplicacao, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        Exit For
                    End If
                Next

                AtualizaGrade()
                btnEXCLUIR.Enabled = True
                Cursor.Current = Cursors.Default

            End If

        End If

    End Sub

    Private Sub dgvGRADE_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles dgvGRADE.KeyDown

        ' The Delete key follows the same permission as the delete button.
        If btnEXCLUIR.Enabled = False Then Exit Sub

        If e.KeyCode = Keys.Delete Then
            btnEXCLUIR_Click(Nothing, Nothing)
        End If

    End Sub

    Private Sub btnHELP_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnHELP.Click
        DLLSessao.AbrirAjudaEspecifica("pessoas.html")
    End Sub

End Class
