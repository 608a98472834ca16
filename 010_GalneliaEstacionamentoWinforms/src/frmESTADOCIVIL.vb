''' <summary>
''' Lists marital statuses from the estado_civil table in a grid and lets the user search, open, add
''' or delete them. Loading the form adjusts its layout, labels and button permissions, then fills
''' the grid. Atualiza_Grade reloads the table and then calls AplicaFiltro, which filters the rows
''' through the DataTable's DefaultView. Double-click, the change button and the add button all open
''' frmESTADOCIVIL_DADOS. The Delete key calls the same delete handler as the delete button.
''' </summary>
Public Class frmESTADOCIVIL

    Private Sub frmESTADOCIVIL_FormClosed(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        ' Força coletor de lixo a rodar
        GC.Collect()
    End Sub

    Private Sub frmESTADOCIVIL_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The wait cursor covers both translating the screen and the first database query.
        Cursor.Current = Cursors.WaitCursor
        Ajusta_Tela()
        Atualiza_Grade()
        Cursor.Current = Cursors.Default
    End Sub

    Public Sub Ajusta_Tela()
        Me.Top = 10
        Me.Left = 10

        DLLSessao.TraduzTela(Me, ToolTipEstadoCivil)
        ' The translated title is appended to the caption the form already has, so the designer's
        ' text is kept.
        Me.Text &= " " & DLLSessao.TraduzPalavra("Estados Civis")

        'positions labels
        Label2.Left = Label1.Left + Label1.Width + 8

        'Pesquisa Rápida
        txtPESQUISA_RAPIDA.TextoPadrao = DLLSessao.TraduzPalavra("Pesquisa Rápida")

        ' The add and delete buttons are disabled when the user has a restriction for that action
        ' on this screen. dgvGRADE_KeyDown also checks btnEXCLUIR.Enabled, so the same rule covers
        ' the Delete key.
        Dim restricoes As Comum.RestricoesCadastros = New Comum.RestricoesCadastros(DLLSessao)
        Me.btnINCLUIR.Enabled = Not restricoes.VerificaRestricaoCadastro(DLLSessao.DadosUsuario.ID, Comum.RestricoesCadastros.TiposTelasCadastro.EstadosCivis, Comum.RestricoesCadastros.TiposAcao.Incluir)
        Me.btnEXCLUIR.Enabled = Not restricoes.VerificaRestricaoCadastro(DLLSessao.DadosUsuario.ID, Comum.RestricoesCadastros.TiposTelasCadastro.EstadosCivis, Comum.RestricoesCadastros.TiposAcao.Excluir)
    End Sub

    Public Sub Atualiza_Grade()
        Dim consultas As New Comum.Consultas(DLLSessao)
        Dim Sql As New Text.StringBuilder

        Sql.Append("SELECT ID, descricao ")
        Sql.Append("FROM estado_civil ")
        Sql.Append("ORDER BY descricao")

        dgvGRADE.DataSource = consultas.RetornaTabela(Sql.ToString, 0)

        ' Column 0 holds the ID that the open and delete code read from Cells(0). It is hidden, so
        ' Cells(1) is the visible description.
        dgvGRADE.Columns(0).Visible = False
        dgvGRADE.Columns(1).HeaderText = DLLSessao.TraduzPalavra("Descrição")
        dgvGRADE.Columns(1).Width = 380

        ' Applying the filter again after a reload keeps the current quick-search text in effect,
        ' for example after a delete.
        AplicaFiltro()

        DLLSessao.TraduzGrid(dgvGRADE)

    End Sub

    Private Sub dgvGRADE_CellDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgvGRADE.CellDoubleClick
        ' btnALTERAR also calls this handler with Nothing arguments. That works because only
        ' CurrentRow is read.
        If dgvGRADE.CurrentRow Is Nothing Then
            Beep()
        Else
            ' The form is opened before Carrega_dados, so the record's data is loaded into the
            ' open instance.
            Abre_Form(frmESTADOCIVIL_DADOS)
            frmESTADOCIVIL_DADOS.Carrega_dados(CInt(dgvGRADE.CurrentRow.Cells(0).Value))
        End If
    End Sub

    Private Sub btnEXCLUIR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEXCLUIR.Click
        Dim SMsg As String = ""
        Dim Resposta As DialogResult

        If dgvGRADE.SelectedRows.Count = 0 Then
            Beep()
        Else

            If dgvGRADE.SelectedRows.Count = 1 Then
                SMsg = DLLSessao.TraduzPalavra("Deseja excluir o") & " '" & dgvGRADE.SelectedRows(0).Cells(1).Value.ToString() & "' ? "
            Else
                SMsg = DLLSessao.TraduzPalavra("Deseja excluir todos os registros selecionados?")
            End If

            ' The deletion password is checked before the confirmation dialog. If it fails,
            ' nothing else happens.
            If Not Testa_Senha(Comum.Usuarios.TipoSenha.Exclusao) Then
                Exit Sub
            End If

            Resposta = MessageBox.Show(SMsg, DLLSessao.TituloAplicacao, MessageBoxButtons.YesNo, MessageBoxIcon.Question)

            If Resposta = DialogResult.Yes Then

                Cursor.Current = Cursors.WaitCursor
                btnEXCLUIR.Enabled = False

                Dim estadosCivis As New Comum.EstadosCivis(DLLSessao)

                Dim resultado As Galnelia.Comum.EstadosCivis.ResultadoExclusaoEstCivil
                ' Each selected row is deleted by its hidden ID. Any result other than Excluido
                ' shows the linked-records message and stops the loop. Rows deleted before that
                ' point stay deleted.
                For Each row As DataGridViewRow In dgvGRADE.SelectedRows
                    resultado = estadosCivis.ExcluirEstadoCivil(CInt(row.Cells(0).Value))

                    If resultado <> Galnelia.Comum.EstadosCivis.ResultadoExclusaoEstCivil.Excluido Then
                        MsgBox(DLLSessao.TraduzPalavra("Não é possível excluir este") & " " & DLLSessao.TraduzPalavra("estado civil") & ", " & DLLSessao.TraduzPalavra("pois há registros em") & " " & DLLSessao.TraduzPalavra("pessoas") & " " & DLLSessao.TraduzPalavra("ligados à ele"), MsgBoxStyle.Exclamation)
                        Exit For
                    End If
                Next

                ' The grid is reloaded either way, so it shows exactly which rows were removed.
                Atualiza_Grade()
                btnEXCLUIR.Enabled = True
                Cursor.Current = Cursors.Default

            End If
        End If
    End Sub

    Private Sub btnINCLUIR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnINCLUIR.Click
        Abre_Form(frmESTADOCIVIL_DADOS)
    End Sub

    Private Sub btnALTERAR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnALTERAR.Click
        dgvGRADE_CellDoubleClick(Nothing, Nothing)
    End Sub

    Private Sub btnFECHAR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFECHAR.Click
        Me.Close()
    End Sub

    Private Sub dgvGRADE_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles dgvGRADE.KeyDown
        If Not btnEXCLUIR.Enabled Then
            Return
        End If

        If (e.KeyCode = Keys.Delete) Then
            btnEXCLUIR_Click(Nothing, Nothing)
        End If
    End Sub

    Private Sub txtPESQUISA_RAPIDA_Pesquisa(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtPESQUISA_RAPIDA.Pesquisa
        AplicaFiltro()
    End Sub

    Private Sub AplicaFiltro()
        Dim dt As DataTable = CType(dgvGRADE.DataSource, DataTable)

        ' Se há dados para a pesquisa rápida executa
        Dim textoFiltro As String = Comum.modPUBLICO.CorrigeCharsRowFilter(txtPESQUISA_RAPIDA.Text)

        If Not String.IsNullOrEmpty(txtPESQUISA_RAPIDA.Text) Then
            Dim Filter As Text.StringBuilder = New Text.StringBuilder()

            ' The filter joins a LIKE test with "or" for each String column. Here that covers
            ' descricao, so typing "sol" matches any description that contains "sol".
            For Each col As DataColumn In dt.Columns
                If col.DataType Is GetType(String) Then
                    If Filter.Length > 0 Then Filter.Append(" or ")

                    Filter.Append(col.ColumnName & " like '%" & textoFiltro & "%'")
                End If
            Next

            dt.DefaultView.RowFilter = Filter.ToString
        Else
            ' An empty search box clears the filter, so every loaded row is shown again.
            dt.DefaultView.RowFilter = ""
        End If

        dgvGRADE.DataSource = dt
    End Sub

    Private Sub btnHELP_Click(sender As Object, e As EventArgs) Handles btnHELP.Click
        DLLSessao.AbrirAjudaEspecifica("estadoscivis.html")
    End Sub
End Class
