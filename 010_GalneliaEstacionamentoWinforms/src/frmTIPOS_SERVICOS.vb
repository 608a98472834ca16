' A Windows Forms list screen for service types. On load it positions and translates itself, then
' disables the include and delete buttons when the user's registration restrictions forbid those
' actions. It fills a grid from the tipos_servicos table sorted by description, and every reload
' reapplies the quick-search filter to the new rows. Editing goes through frmTIPOS_SERVICOS_DADOS,
' loaded with the current row's id. Deletion, by button or the Delete key, asks for a password and
' a confirmation, deletes each selected row and reloads the grid.
Imports Galnelia.Comum

Public Class frmTIPOS_SERVICOS

    Private Sub frmTIPOS_SERVICOS_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed

        GC.Collect()

    End Sub

    Private Sub frmTIPOS_SERVICOS_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

        Cursor.Current = Cursors.WaitCursor

        AjustaTela()
        AtualizaGrade()

        Cursor.Current = Cursors.Default

    End Sub

    Private Sub AjustaTela()

        Me.Top = 10
        Me.Left = 10
        DLLSessao.TraduzTela(Me, ToolTip1, False, False)
        Me.Text &= " " & DLLSessao.TraduzPalavra("Tipos de Serviços", False, False)
        ' Runs after TraduzTela, so Label2 sits 8 pixels past Label1's right edge using Label1's
        ' width at this point.
        Label2.Left = Label1.Left + Label1.Width + 8

        txtPESQUISA_RAPIDA.TextoPadrao = DLLSessao.TraduzPalavra("Pesquisa Rápida", False, False)

        Dim vVerificaRestricao As New RestricoesCadastros(DLLSessao)
        ' VerificaRestricaoCadastro returns True when the action is restricted, so its result is
        ' negated; the change button is not checked here.
        btnINCLUIR.Enabled = Not vVerificaRestricao.VerificaRestricaoCadastro(DLLSessao.DadosUsuario.ID, RestricoesCadastros.TiposTelasCadastro.eTiposServicos, RestricoesCadastros.TiposAcao.Incluir)
        btnEXCLUIR.Enabled = Not vVerificaRestricao.VerificaRestricaoCadastro(DLLSessao.DadosUsuario.ID, RestricoesCadastros.TiposTelasCadastro.eTiposServicos, RestricoesCadastros.TiposAcao.Excluir)

    End Sub

    Sub AtualizaGrade()

        Dim consultas As New Consultas(DLLSessao)
        Dim sql As New Text.StringBuilder()

        sql.Append("select id, descricao ")
        sql.Append("from tipos_servicos ")
        sql.Append("order by descricao")

        dgvGRADE.DataSource = consultas.RetornaTabela(sql.ToString, 0, False)
        ' These lookups depend on the column names id and descricao in the query above; renaming
        ' either in the SQL breaks them.
        dgvGRADE.Columns.Item("id").Visible = False
        dgvGRADE.Columns.Item("descricao").HeaderText = "Descrição"
        dgvGRADE.Columns.Item("descricao").Width = 500

        DLLSessao.TraduzGrid(dgvGRADE, False)
        ' Keeps whatever is typed in the quick-search box applied after a reload, such as the one
        ' following a deletion.
        AplicaFiltro()

    End Sub

    Private Sub dgvGRADE_CellDoubleClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgvGRADE.CellDoubleClick

        ' Also reached from btnALTERAR with Nothing for sender and e, which this handler never
        ' reads.
        If dgvGRADE.CurrentRow Is Nothing Then
            Beep()
        Else
            Abre_Form(frmTIPOS_SERVICOS_DADOS)
            ' The id column is hidden but its cell value is still readable here.
            frmTIPOS_SERVICOS_DADOS.CarregaDados(CInt(dgvGRADE.CurrentRow.Cells("id").Value))
        End If

    End Sub

    Private Sub btnEXCLUIR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEXCLUIR.Click

        Dim str As String = ""

        ' Deletion works on SelectedRows, not on CurrentRow as editing does.
        If dgvGRADE.SelectedRows.Count = 0 Then
            Beep()
        Else

            ' With one row selected the prompt names its description; with several it uses a
            ' generic question.
            If dgvGRADE.SelectedRows.Count = 1 Then
                str = DLLSessao.TraduzPalavra("Deseja excluir", False, False) & " '" & dgvGRADE.SelectedRows.Item(0).Cells("descricao").Value.ToString & "' ?"
            Else
                str = DLLSessao.TraduzPalavra("Deseja excluir todos os registros selecionados?", False, False)
            End If

            ' The password is checked before the confirmation; failing it returns with nothing
            ' deleted.
            If Not Testa_Senha(Galnelia.Comum.Usuarios.TipoSenha.Excluir) Then Exit Sub

            If MessageBox.Show(str, DLLSessao.TituloAplicacao, System.Windows.Forms.MessageBoxButtons.YesNo, System.Windows.Forms.MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then

                Cursor.Current = Cursors.WaitCursor

                ' Re-enabled after the reload. It can only be clicked, or reached by the Delete
                ' key, when already enabled.
                btnEXCLUIR.Enabled = False

                Dim tiposServicos As New TiposServicos(DLLSessao)

                For Each row As DataGridViewRow In dgvGRADE.SelectedRows

                    ' Results other than these three let the loop continue. Each listed result
                    ' shows a message and stops the loop, so with three rows selected and the
                    ' second refused, the third is never attempted.
                    Select Case tiposServicos.ExcluirTipoServico(CInt(row.Cells("id").Value))
                        Case TiposServicos.ResultadoExclusaoTipoServico.TemServicoAssociado
                            MsgBox(DLLSessao.TraduzPalavra("Não é possível excluir este", False, False) & " '" & DLLSessao.TraduzPalavra("Tipo de Serviço", False, False) & "' " & DLLSessao.TraduzPalavra("pois existem", False, False) & " '" & DLLSessao.TraduzPalavra("Serviços", False, False) & "' " & DLLSessao.TraduzPalavra("associados a ele", False, False), MsgBoxStyle.Exclamation)
                            Exit For
                        Case TiposServicos.ResultadoExclusaoTipoServico.RegistroNaoEncontrado
                            MsgBox(DLLSessao.TraduzPalavra("Registro não encontrado", False, False), MsgBoxStyle.Exclamation)
                            Exit For
                        Case TiposServicos.ResultadoExclusaoTipoServico.UsuarioNaoEncontrado
                            MsgBox(DLLSessao.TraduzPalavra("Usuário não encontrado", False, False), MsgBoxStyle.Exclamation)
                            Exit For
                    End Select

                Next

                ' Reloads whether all, some or none of the selected rows were deleted.
                AtualizaGrade()

                btnEXCLUIR.Enabled = True

                Cursor.Current = Cursors.Default

            End If

        End If

    End Sub

    Private Sub btnINCLUIR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnINCLUIR.Click

        Abre_Form(frmTIPOS_SERVICOS_DADOS)

    End Sub

    Private Sub btnALTERAR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnALTERAR.Click

        dgvGRADE_CellDoubleClick(Nothing, Nothing)

    End Sub

    Private Sub btnFECHAR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFECHAR.Click

        Me.Close()

    End Sub

    Private Sub dgvGRADE_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles dgvGRADE.KeyDown

        ' Ignoring the key while the button is disabled keeps the delete restriction from being
        ' bypassed by keyboard.
        If Not btnEXCLUIR.Enabled Then
            Return
        End If

        If e.KeyCode = Keys.Delete Then
            btnEXCLUIR_Click(Nothing, Nothing)
        End If

    End Sub

    Private Sub txtPESQUISA_RAPIDA_Pesquisa(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtPESQUISA_RAPIDA.Pesquisa

        AplicaFiltro()

    End Sub

    Private Sub AplicaFiltro()

        ' Takes the grid and the current search text.
        modPUBLICO.AplicarFiltrosPesquisaRapida(dgvGRADE, txtPESQUISA_RAPIDA.Text)

    End Sub

    Private Sub btnHELP_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnHELP.Click

        DLLSessao.AbrirAjudaEspecifica("tiposdeservios.html")

    End Sub

End Class
