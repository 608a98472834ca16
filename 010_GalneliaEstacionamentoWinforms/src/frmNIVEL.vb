' Lists access levels in a grid and lets the user search, open, add and delete them. On load, the
' screen is translated and the add and delete buttons are enabled from the current user's
' registration restrictions, then the grid is filled. Each reload re-applies the quick-search
' filter, so the typed text still applies after a refresh. Opening a row and deleting rows both
' identify the record by the hidden ID in column 0. After deletions, the grid is reloaded.
Imports System.Text

Public Class frmNIVEL

    Private Sub frmNIVEL_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        GC.Collect()
    End Sub

    Private Sub frmNIVEL_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Cursor.Current = Cursors.WaitCursor
        Ajusta_Tela()
        Atualiza_Grade()
        Cursor.Current = Cursors.Default
    End Sub

    Sub Ajusta_Tela()
        Me.Top = 10
        Me.Left = 10
        ' The add and delete buttons are each enabled only when the current user's ID has no
        ' restriction for that action on the levels screen.
        DLLSessao.TraduzTela(Me, ToolTipNivel, False, False)
        Me.Text &= " " & DLLSessao.TraduzPalavra("Níveis de Acesso", False, False)
        Label2.Left = Label1.Left + Label1.Width + 8
        txtPESQUISA_RAPIDA.TextoPadrao = DLLSessao.TraduzPalavra("Pesquisa Rápida", False, False)
        Dim Verifica = New Comum.RestricoesCadastros(DLLSessao)
        btnINCLUIR.Enabled = Not Verifica.VerificaRestricaoCadastro(DLLSessao.DadosUsuario.ID, Comum.RestricoesCadastros.TiposTelasCadastro.Niveis, Comum.RestricoesCadastros.TiposAcao.Inclusao)
        btnEXCLUIR.Enabled = Not Verifica.VerificaRestricaoCadastro(DLLSessao.DadosUsuario.ID, Comum.RestricoesCadastros.TiposTelasCadastro.Niveis, Comum.RestricoesCadastros.TiposAcao.Exclusao)
    End Sub

    ''' <summary>
    ''' Clears the source before querying, then binds the new table. The level with ID 1 is left out
    ''' of the list, so it can never be opened or deleted from here.
    ''' </summary>
    Sub Atualiza_Grade()
        Dim CON As Comum.Consultas = New Comum.Consultas(DLLSessao)
        Dim SQL As New StringBuilder
        dgvGRADE.DataSource = Nothing
        SQL.Append("SELECT ID, descricao ")
        SQL.Append("FROM niveis ")
        SQL.Append("WHERE ID <> 1 ")
        SQL.Append("ORDER BY descricao")
        dgvGRADE.DataSource = CON.RetornaTabela(SQL.ToString(), 0, False)
        ' Column 0 holds the ID, which opening and deleting read. It is hidden rather than removed
        ' so those reads keep working.
        dgvGRADE.Columns(0).Visible = False
        dgvGRADE.Columns(1).HeaderText = "Descrição"
        dgvGRADE.Columns(1).Width = 420
        ' Must run after the table is bound, because AplicaFiltro casts the grid's source to a
        ' DataTable.
        AplicaFiltro()
        DLLSessao.TraduzGrid(dgvGRADE, False)
    End Sub

    ''' <summary>
    ''' Also called by the change button with Nothing arguments. That works because neither argument
    ''' is read here.
    ''' </summary>
    Private Sub dgvGRADE_CellDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgvGRADE.CellDoubleClick
        If dgvGRADE.CurrentRow Is Nothing Then
            Beep()
            Exit Sub
        End If
        Abre_Form(frmNIVEL_DADOS)
        frmNIVEL_DADOS.Carrega_dados(dgvGRADE.CurrentRow.Cells(0).Value)
    End Sub

    ''' <summary>
    ''' Needs at least one selected row, then the deletion password, then a Yes answer, in that
    ''' order.
    ''' </summary>
    Private Sub btnEXCLUIR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEXCLUIR.Click
        Dim MSG As String = ""

        If dgvGRADE.SelectedRows.Count = 0 Then
            Beep()
        Else
            If dgvGRADE.SelectedRows.Count = 1 Then
                MSG = DLLSessao.TraduzPalavra("Deseja excluir o", False, False) & " '" & dgvGRADE.SelectedRows(0).Cells(1).Value.ToString() & "' ? "
            Else
                MSG = DLLSessao.TraduzPalavra("Deseja excluir todos os registros selecionados?", False, False)
            End If

            If Not Testa_Senha(Comum.Usuarios.TipoSenha.Exclusao) Then
                Exit Sub
            End If

            If MessageBox.Show(MSG, DLLSessao.TituloAplicacao, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = System.Windows.Forms.DialogResult.Yes Then
                Cursor.Current = Cursors.WaitCursor
                btnEXCLUIR.Enabled = False
                Dim niveis = New Estacionamento.Niveis(DLLSessao)
                ' Rows are deleted one at a time. At the first level that is in use or shared, a
                ' message is shown and the loop stops. Rows deleted before that stay deleted, and
                ' rows after it are not tried. Any other result moves on silently.
                For Each Row As DataGridViewRow In dgvGRADE.SelectedRows
                    Select Case niveis.ExcluirNivelDeAcesso(Row.Cells(0).Value)
                        Case Estacionamento.Niveis.ResultadoExclusaoNivelDeAcesso.RegistroEmUso
                            MsgBox(DLLSessao.TraduzPalavra("Não é possível excluir este", False, False) & " " & DLLSessao.TraduzPalavra("nível de acesso", False, False) & ", " & DLLSessao.TraduzPalavra("pois há registros em", False, False) & " " & DLLSessao.TraduzPalavra("pessoas", False, False) & " " & DLLSessao.TraduzPalavra("ligados à ele", False, False), MsgBoxStyle.Critical)
                            Exit For
                        Case Estacionamento.Niveis.ResultadoExclusaoNivelDeAcesso.CadastroCompartilhado
                            MsgBox(DLLSessao.TraduzPalavra("Não é possível excluir este", False, False) & " " & DLLSessao.TraduzPalavra("nível de acesso", False, False) & ", " & DLLSessao.TraduzPalavra("pois há registros em", False, False) & " " & DLLSessao.TraduzPalavra("vários números identificadores", False, False).ToLower(), MsgBoxStyle.Critical)
                            Exit For
                    End Select
                Next
                ' Reloads so that deleted rows disappear and the filter is applied again.
                Atualiza_Grade()
                btnEXCLUIR.Enabled = True
                Cursor.Current = Cursors.Default
            End If
        End If
    End Sub

    Private Sub btnINCLUIR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnINCLUIR.Click
        Abre_Form(frmNIVEL_DADOS)
    End Sub

    Private Sub btnALTERAR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnALTERAR.Click
        dgvGRADE_CellDoubleClick(Nothing, Nothing)
    End Sub

    Private Sub btnFECHAR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFECHAR.Click
        Close()
    End Sub

    Private Sub dgvGRADE_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles dgvGRADE.KeyDown
        ' The Delete key obeys the same restriction as the button.
        If Not btnEXCLUIR.Enabled Then Exit Sub
        If (e.KeyCode = Keys.Delete) Then
            btnEXCLUIR_Click(Nothing, Nothing)
        End If
    End Sub

    Private Sub txtPESQUISA_RAPIDA_Pesquisa(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtPESQUISA_RAPIDA.Pesquisa
        AplicaFiltro()
    End Sub

    ''' <summary>
    ''' Builds an OR of LIKE tests over every string column of the bound table. For example, typing
    ''' abc when descricao is the only string column gives the filter "descricao like '%abc%'". An
    ''' empty box clears the filter and shows every row.
    ''' </summary>
    Private Sub AplicaFiltro()
        Dim DTS As DataTable = DirectCast(dgvGRADE.DataSource, DataTable)

        ' The escaped text is kept apart from the box, so the box keeps what the user typed.
        Dim textoFiltro As String = Comum.CorrigeCharsRowFilter(txtPESQUISA_RAPIDA.Text)

        If Not String.IsNullOrEmpty(txtPESQUISA_RAPIDA.Text) Then
            Dim filtroSql = New StringBuilder

            For Each coluna As DataColumn In DTS.Columns
                If coluna.DataType Is GetType(System.String) Then
                    If filtroSql.Length > 0 Then filtroSql.Append(" or ")
                    filtroSql.Append(coluna.ColumnName + " like '%" + textoFiltro + "%'")
                End If
            Next

            DTS.DefaultView.RowFilter = filtroSql.ToString()
        Else
            DTS.DefaultView.RowFilter = ""
        End If

        ' The same table is assigned back to the grid after its view filter has been set.
        dgvGRADE.DataSource = DTS
    End Sub

    Private Sub btnHELP_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnHELP.Click
        DLLSessao.AbrirAjudaEspecifica("nveis.html")
    End Sub
End Class
