''' <summary>
''' Lists companies in a grid and lets the user search, open, add and delete them, and open the
''' registration dialog. On load the screen is translated, and buttons are hidden or disabled
''' according to the session user's administrator flag and registration restrictions. The grid
''' itself is filled only when the form is shown. Atualiza_Grade queries the companies table,
''' limited to the IDs the user may see, then calls AplicaFiltro. AplicaFiltro reapplies the
''' quick-search text as a row filter and calls PintaGrade to highlight the company with ID 1. A
''' deletion reloads the grid, so each refresh passes through this same query, filter and paint
''' chain.
''' </summary>
Public Class frmEMPRESA

#Region "Eventos do Form"
    Private Sub frmEMPRESA_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        GC.Collect()
    End Sub

    Private Sub frmEMPRESA_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Cursor.Current = Cursors.WaitCursor
        Ajusta_Tela()
        Cursor.Current = Cursors.Default
    End Sub

    Public Sub Ajusta_Tela()
        Top = 10
        Left = 10

        ' Only administrators keep the registration button; for everyone else it stays hidden for
        ' the life of the form.
        If Not DLLSessao.DadosUsuario.Administrador Then
            Me.btnREGISTRO.Visible = False
        End If

        DLLSessao.TraduzTela(Me, ToolTipEmpresa, False, False)
        Text = Text & " " & DLLSessao.TraduzPalavra("Empresa", False, False)


        ' Places Label2 directly after Label1 with an 8-pixel gap, so it follows Label1's width
        ' after translation.
        Label2.Left = Label1.Left + Label1.Width + 8

        txtPESQUISA_RAPIDA.TextoPadrao = DLLSessao.TraduzPalavra("Pesquisa Rápida", False, False)

        Dim restricoesCadastros As New Comum.RestricoesCadastros(DLLSessao)

        ' Include and delete are each checked separately against the user's restrictions for the
        ' company screen. A restricted action disables its button, which also blocks the Delete
        ' key in dgvGRADE_KeyDown.
        btnINCLUIR.Enabled = Not restricoesCadastros.VerificaRestricaoCadastro(DLLSessao.DadosUsuario.ID, Comum.RestricoesCadastros.TiposTelasCadastro.Empresa, Comum.RestricoesCadastros.TiposAcao.Incluir)
        btnEXCLUIR.Enabled = Not restricoesCadastros.VerificaRestricaoCadastro(DLLSessao.DadosUsuario.ID, Comum.RestricoesCadastros.TiposTelasCadastro.Empresa, Comum.RestricoesCadastros.TiposAcao.Excluir)
    End Sub

    Public Sub Atualiza_Grade()
        Dim clsBD As New Comum.Consultas(DLLSessao)
        Dim sSQL As New Text.StringBuilder()

        dgvGRADE.DataSource = Nothing
        sSQL.Append("SELECT ID, nome, cnpj, inscricao ")
        sSQL.Append("FROM empresas ")

        Dim clsSenha As New Comum.Usuarios(DLLSessao)
        ' An empty result means the user has no company restriction and sees every row. Otherwise
        ' the text is appended as is after "WHERE id IN", so it must already be a parenthesised ID
        ' list such as "(1,3)".
        Dim restricoes As String = clsSenha.RetornaRestricoesEmpresas(DLLSessao.DadosUsuario.ID)
        If restricoes <> "" Then
            sSQL.Append(" WHERE id IN ")
            sSQL.Append(restricoes)
            sSQL.Append(" ")
        End If

        sSQL.Append("ORDER BY nome ")

        With dgvGRADE
            ' The column indexes below depend on the SELECT order: 0 is ID, 1 nome, 2 cnpj and 3
            ' inscricao. Index 0 also feeds the edit and delete handlers.
            .DataSource = clsBD.RetornaTabela(sSQL.ToString, 0, False)

            .Columns(0).Visible = False
            .Columns(1).HeaderText = "Nome"
            .Columns(2).HeaderText = "CNPJ/CPF"
            .Columns(3).HeaderText = "Inscrição"

            .Columns(1).Width = 340
            .Columns(2).Width = 130
            .Columns(3).Width = 100
        End With

        ' Reapplies the current quick-search text to the freshly loaded table, so a reload keeps
        ' the user's filter and its highlight.
        AplicaFiltro()

        DLLSessao.TraduzGrid(Me.dgvGRADE, False)
    End Sub

    Private Sub PintaGrade()

        Dim Contador_Linhas As Integer
        Dim Contador_Colunas As Integer

        With dgvGRADE
            For Contador_Linhas = 0 To (.Rows.Count - 1)
                ' Paints the whole row of the first visible company whose ID is 1 and stops there.
                ' If the filter hides that company, nothing is painted.
                If CType(.Rows(Contador_Linhas).Cells("ID").Value, Integer) = 1 Then
                    For Contador_Colunas = 0 To (.Columns.Count - 1)
                        .Rows(Contador_Linhas).Cells(Contador_Colunas).Style.BackColor = Color.LightYellow
                    Next
                    Exit For
                End If
            Next
        End With
    End Sub
#End Region

#Region "Botões"

    Private Sub dgvGRADE_CellDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgvGRADE.CellDoubleClick

        ' Also reached from btnALTERAR with Nothing arguments, so it relies only on the grid's
        ' current row and never on sender or e.
        If dgvGRADE.CurrentRow Is Nothing Then
            Beep()
            Exit Sub
        End If

        Abre_Form(My.Forms.frmEMPRESA_DADOS)
        ' Loads the opened data form with the hidden ID from column 0 of the current row.
        My.Forms.frmEMPRESA_DADOS.Carrega_dados(CInt(dgvGRADE.CurrentRow.Cells(0).Value))

    End Sub

    Private Sub btnEXCLUIR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEXCLUIR.Click
        Dim mensagem As String = "        "
        If dgvGRADE.SelectedRows.Count = 0 Then
            Beep()
            Exit Sub
        ElseIf dgvGRADE.SelectedRows.Count = 1 Then
            mensagem = DLLSessao.TraduzPalavra("Deseja excluir o", False, False) & " '" & dgvGRADE.SelectedRows(0).Cells(1).Value.ToString & "' ? "
        Else
            mensagem = DLLSessao.TraduzPalavra("Deseja excluir todos os registros selecionados?", False, False)
        End If

        ' The password check runs before the confirmation, so cancelling it skips the question
        ' entirely.
        If Not Testa_Senha(Comum.Usuarios.TipoSenha.Empresa) Then Exit Sub

        If MessageBox.Show(mensagem, DLLSessao.TituloAplicacao, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
            Cursor.Current = Cursors.WaitCursor

            btnEXCLUIR.Enabled = False

            Dim Empresa As New Estacionamento.Empresas(DLLSessao, False, False)

            ' Rows are deleted one by one. The first failure shows its reason and stops the loop,
            ' but companies deleted before it stay deleted.
            For Each Linha As DataGridViewRow In dgvGRADE.SelectedRows
                Select Case Empresa.ExcluirEmpresa(CInt(Linha.Cells(0).Value))
                    Case Estacionamento.Empresas.ResultadoExclusaoEmpresa.PessoasLigadas
                        MsgBox(DLLSessao.TraduzPalavra("Não é possível excluir esta empresa pois existem pessoas ligadas a ela", False, False), MsgBoxStyle.Exclamation)
                        Exit For
                    Case Estacionamento.Empresas.ResultadoExclusaoEmpresa.RegistroNaoEncontrado
                        MsgBox(DLLSessao.TraduzPalavra("Registro não encontrado", False, False), MsgBoxStyle.Exclamation)
                        Exit For
                    Case Estacionamento.Empresas.ResultadoExclusaoEmpresa.UsuarioNaoEncontrado
                        MsgBox(DLLSessao.TraduzPalavra("Usuário não encontrado", False, False), MsgBoxStyle.Exclamation)
                        Exit For
                    Case Estacionamento.Empresas.ResultadoExclusaoEmpresa.ImpossivelExcluirEmpresaPrincipal
                        MsgBox(DLLSessao.TraduzPalavra("Não é possível excluir a empresa principal pois ela é utilizada para o registro do sistema", False, False), MsgBoxStyle.Exclamation)
                        Exit For
                    Case Estacionamento.Empresas.ResultadoExclusaoEmpresa.ContasLigadas
                        MsgBox(DLLSessao.TraduzPalavra("Não é possível excluir esta empresa pois existem contas a pagar ligadas a ela", False, False), MsgBoxStyle.Exclamation)
                        Exit For
                End Select
            Next

            ' The grid is reloaded whether or not every deletion succeeded, so it reflects what
            ' the database now holds.
            Atualiza_Grade()

            btnEXCLUIR.Enabled = True

            Cursor.Current = Cursors.Default
        End If
    End Sub

    Private Sub btnINCLUIR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnINCLUIR.Click
        Abre_Form(My.Forms.frmEMPRESA_DADOS)
    End Sub

    Private Sub btnALTERAR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnALTERAR.Click
        dgvGRADE_CellDoubleClick(Nothing, Nothing)
    End Sub
#End Region

    ''' <summary>
    ''' Filling the grid here rather than in Load lets the form appear first while the query runs.
    ''' </summary>
    Private Sub frmEMPRESA_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        Atualiza_Grade()
    End Sub

    Private Sub btnREGISTRO_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnREGISTRO.Click
        Using frm As New frmREGISTRO
            frm.ShowDialog()
        End Using
    End Sub

    Private Sub btnFECHAR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFECHAR.Click
        Me.Close()
    End Sub

    Private Sub dgvGRADE_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles dgvGRADE.KeyDown
        ' A disabled delete button also disables the Delete key, so the same restriction covers
        ' the keyboard.
        If Not btnEXCLUIR.Enabled Then Exit Sub

        If e.KeyCode = Keys.Delete Then
            btnEXCLUIR_Click(Nothing, Nothing)
        End If
    End Sub

    Private Sub txtPESQUISA_RAPIDA_Pesquisa(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtPESQUISA_RAPIDA.Pesquisa
        AplicaFiltro()
    End Sub

    Private Sub AplicaFiltro()
        Dim tabela As DataTable = DirectCast(dgvGRADE.DataSource, DataTable)
        ' The corrected text is kept apart from the box and used inside the LIKE patterns.
        Dim textoFiltro As String = Comum.modPUBLICO.CorrigeCharsRowFilter(txtPESQUISA_RAPIDA.Text)

        ' Builds an OR of LIKE clauses over every string column. For example, if nome and cnpj are
        ' string columns, typing "ab" gives "nome like '%ab%' or cnpj like '%ab%'". An empty box
        ' clears the filter.
        If Not String.IsNullOrEmpty(txtPESQUISA_RAPIDA.Text) Then
            Dim query As New Text.StringBuilder()

            For Each coluna As DataColumn In tabela.Columns
                If coluna.DataType Is GetType(System.String) Then
                    If query.Length > 0 Then
                        query.Append(" or ")
                    End If
                    query.Append(coluna.ColumnName + " like '%" + textoFiltro + "%'")
                End If
            Next

            tabela.DefaultView.RowFilter = query.ToString()
        Else
            tabela.DefaultView.RowFilter = ""
        End If

        ' Reassigns the filtered table and then repaints, so the ID 1 highlight is redone after
        ' each search.
        dgvGRADE.DataSource = tabela
        PintaGrade()
    End Sub

    Private Sub btnHELP_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnHELP.Click
        DLLSessao.AbrirAjudaEspecifica("empresa.html")
    End Sub
End Class
