' Lists the occurrence types in a grid and opens the detail form to add or edit one, deletes the
' selected ones, and narrows the grid with a quick search. Load first translates the screen and
' applies the user's restrictions in AjustaTela, then fills the grid in AtualizaGrade. The grid's
' hidden id column links the list to the detail form and to the deletion calls. Each reload
' reapplies the quick-search filter, so the search text survives deletions and refreshes.
Imports Galnelia.Comum.Consultas
Imports System.Text
Imports Galnelia.Comum.Usuarios

Public Class frmTIPOS_OCORRENCIAS

    Private Sub frmTIPOS_OCORRENCIAS_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed

        GC.Collect()
    End Sub

    Private Sub frmTIPOS_OCORRENCIAS_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        Cursor.Current = Cursors.WaitCursor

        AjustaTela()
        AtualizaGrade()

        Cursor.Current = Cursors.Default
    End Sub

    Private Sub AjustaTela()

        Me.Top = 10
        Me.Left = 10

        DLLSessao.TraduzTela(Me, toolTipTiposOcorrencias)
        Me.Text &= " " & DLLSessao.TraduzPalavra("Tipos de Ocorrências")
        ' This runs after translation, so Label2 sits 8 pixels past Label1's right edge at
        ' Label1's current width.
        Label2.Left = Label1.Left + Label1.Width + 8

        txtPESQUISA_RAPIDA.TextoPadrao = DLLSessao.TraduzPalavra("Pesquisa Rápida")

        Dim restricoes As New Galnelia.Comum.RestricoesCadastros(DLLSessao)

        ' Restrictions only enable or disable buttons. Because the Delete-key handler checks
        ' btnEXCLUIR.Enabled, the delete restriction also applies to the keyboard.
        btnINCLUIR.Enabled = Not restricoes.VerificaRestricaoCadastro(DLLSessao.DadosUsuario.ID, Galnelia.Comum.RestricoesCadastros.TiposTelasCadastro.TiposOcorrencias, Galnelia.Comum.RestricoesCadastros.TiposAcao.Gravar)
        btnEXCLUIR.Enabled = Not restricoes.VerificaRestricaoCadastro(DLLSessao.DadosUsuario.ID, Galnelia.Comum.RestricoesCadastros.TiposTelasCadastro.TiposOcorrencias, Galnelia.Comum.RestricoesCadastros.TiposAcao.Excluir)
    End Sub

    '/// <summary>
    '/// Atualiza o DataGridView
    '/// </summary>
    Public Sub AtualizaGrade()

        ' The whole table is queried again on each call, sorted by description, and replaces the
        ' grid's data source.
        Dim consultas As New Galnelia.Comum.Consultas(DLLSessao)

        Dim selectSQL As New StringBuilder()
        selectSQL.Append("select id, descricao ")
        selectSQL.Append("from tipos_ocorrencias ")
        selectSQL.Append("order by descricao")

        dgvGRADE.DataSource = consultas.RetornaTabela(selectSQL.ToString, 0)

        ' The id stays in the data but is hidden. The double-click and delete handlers read it
        ' from the row cells.
        dgvGRADE.Columns("id").Visible = False

        dgvGRADE.Columns("descricao").HeaderText = DLLSessao.TraduzPalavra("Descrição")
        dgvGRADE.Columns("descricao").Width = 500

        AplicaFiltro()

    End Sub

    Private Sub dgvGRADE_CellDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgvGRADE.CellDoubleClick

        ' btnALTERAR calls this with Nothing arguments, so only the current row is used and the
        ' event arguments never are.
        If dgvGRADE.CurrentRow Is Nothing Then
            Beep()
            Exit Sub
        End If

        Dim frm As New frmTIPOS_OCORRENCIAS_DADOS
        Abre_Form(frm)
        ' The detail form is opened first and then given the id of the current row to load.
        frm.CarregaDados(dgvGRADE.CurrentRow.Cells("id").Value)
    End Sub

    Private Sub btnEXCLUIR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEXCLUIR.Click

        Dim msg As String = ""

        '//
        '// Testa se foi selecionado algum registro
        '//
        If dgvGRADE.SelectedRows.Count = 0 Then
            Beep()
            Exit Sub
        ElseIf dgvGRADE.SelectedRows.Count = 1 Then
            ' A single selected row is named by its description in the prompt. Several rows get a
            ' general prompt.
            msg = DLLSessao.TraduzPalavra("Deseja excluir") & " '" & dgvGRADE.SelectedRows(0).Cells("descricao").Value.ToString & "' ?"
        Else
            msg = DLLSessao.TraduzPalavra("Deseja excluir todos os registros selecionados") & "?"
        End If

        '//
        '// Verifica se o usuário tem permissão para esta rotina
        '//
        If Testa_Senha(TipoSenha.Senha4) = False Then Exit Sub

        If MessageBox.Show(msg, DLLSessao.TituloAplicacao, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then

            Cursor.Current = Cursors.WaitCursor

            ' The button stays disabled while rows are deleted and is enabled again after the grid
            ' reloads.
            btnEXCLUIR.Enabled = False

            Dim tiposOcorrencia As New Galnelia.Estacionamento.TiposOcorrencias(DLLSessao)
            For Each row As DataGridViewRow In dgvGRADE.SelectedRows
                ' Each selected row is deleted in turn. Any result not listed below moves on to
                ' the next row.
                Select Case tiposOcorrencia.ExcluirTipoOcorrencia(row.Cells("id").Value)
                    Case Galnelia.Estacionamento.TiposOcorrencias.ResultadoExclusaoTipoOcorrencia.RegistrosEmOcorrencias
                        MsgBox(DLLSessao.TraduzPalavra("Não é possível excluir este") & " '" & DLLSessao.TraduzPalavra("Tipo de Ocorrência") &
                               "' " & DLLSessao.TraduzPalavra("pois existem") & " '" & DLLSessao.TraduzPalavra("Ocorrências") & "' " & DLLSessao.TraduzPalavra("cadastradas com ele"), MsgBoxStyle.Exclamation)

                    Case Galnelia.Estacionamento.TiposOcorrencias.ResultadoExclusaoTipoOcorrencia.RegistroNaoEncontrado
                        MsgBox(DLLSessao.TraduzPalavra("Registro não encontrado"), MsgBoxStyle.Exclamation)

                    Case Galnelia.Estacionamento.TiposOcorrencias.ResultadoExclusaoTipoOcorrencia.UsuarioNaoEncontrado
                        MsgBox(DLLSessao.TraduzPalavra("Usuário não encontrado"), MsgBoxStyle.Exclamation)

                    Case Else
                        Continue For

                End Select

                ' Only a rejected deletion reaches here. It shows its message and ends the loop,
                ' so later rows are not tried, while rows already deleted stay deleted.
                Exit For
            Next

            ' The grid is reloaded whether every row was deleted or the loop stopped early.
            AtualizaGrade()

            btnEXCLUIR.Enabled = True

            Cursor.Current = Cursors.Default
        End If
    End Sub

    Private Sub btnINCLUIR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnINCLUIR.Click
        Dim frm As New frmTIPOS_OCORRENCIAS_DADOS
        Abre_Form(frm)
    End Sub

    Private Sub btnALTERAR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnALTERAR.Click
        dgvGRADE_CellDoubleClick(Nothing, Nothing)
    End Sub

    Private Sub btnFECHAR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFECHAR.Click
        Me.Close()
    End Sub

    Private Sub dgvGRADE_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles dgvGRADE.KeyDown

        If btnEXCLUIR.Enabled = False Then Exit Sub

        If e.KeyCode = Keys.Delete Then
            ' Delete does the same as the delete button, including the password check and the
            ' confirmation.
            btnEXCLUIR_Click(Nothing, Nothing)
        End If
    End Sub

    ''' <summary>
    ''' Reapplies the quick-search filter using the text currently in the search box.
    ''' </summary>
    Private Sub txtPESQUISA_RAPIDA_Pesquisa(ByVal sender As Object, ByVal e As System.EventArgs)
        AplicaFiltro()
    End Sub

    '/// <summary>
    '/// Aplica o filtro à lista de tipos de ocorrências
    '/// </summary>
    Private Sub AplicaFiltro()
        '//
        '// Pesquisa rápida
        '//
        Comum.modPUBLICO.AplicarFiltrosPesquisaRapida(dgvGRADE, txtPESQUISA_RAPIDA.Text)
    End Sub

    Private Sub btnHELP_Click(sender As Object, e As EventArgs) Handles btnHELP.Click
        ' Opens the help page for this screen.
        DLLSessao.AbrirAjudaEspecifica("tiposdeocorrncias.html")
    End Sub
End Class
