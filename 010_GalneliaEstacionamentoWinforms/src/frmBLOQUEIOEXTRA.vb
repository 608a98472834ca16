''' <summary>
''' Shows the extra-block groups from BLOQUEIOS_EXTRAS_GRUPO in a grid, filters them by quick
''' search, opens a detail form to add or edit one, and deletes the selected groups. Load first sets
''' up the screen (translation, position, which buttons the user may use) and then fills the grid.
''' Atualiza_Grade rebinds the table and then calls AplicaFiltro, so every refresh keeps the current
''' search text. The edit button and the Delete key reuse the double-click and delete handlers with
''' Nothing arguments, which those handlers never read. Edit and delete both take the record ID from
''' the hidden column 0.
''' </summary>
Public Class frmBLOQUEIOEXTRA

#Region "Eventos Form"
    Private Sub frmBLOQUEIOEXTRA_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        'Liberando a memória utilizada no Form atual
        GC.Collect()
    End Sub

    Private Sub frmBLOQUEIOEXTRA_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load

        Cursor.Current = Cursors.WaitCursor

        'Chama função para Ajuste inicial da Tela
        Ajusta_Tela()

        Atualiza_Grade()

        Cursor.Current = Cursors.Default

    End Sub


#End Region

#Region "Funções/Sub Rotinas"
    Public Sub Ajusta_Tela()

        Dim Restricao As Comum.RestricoesCadastros

        Me.Top = 10
        Me.Left = 10

        DLLSessao.TraduzTela(Me, ToolTipBloqueioExtra)
        Me.Text = Me.Text & " " & DLLSessao.TraduzPalavra("Bloqueios Extras")

        ' Puts Label2 8 pixels right of Label1's right edge; for example, Label1 at Left 10 with
        ' Width 50 puts Label2 at 68.
        Label2.Left = (Label1.Left + Label1.Width) + 8

        txtPESQUISA_RAPIDA.TextoPadrao = DLLSessao.TraduzPalavra("Pesquisa Rápida")

        'Aplica restrição de cadastro nos botões de inclusão e exclusão.
        Restricao = New Comum.RestricoesCadastros(DLLSessao)

        ' A True from VerificaRestricaoCadastro means the action is restricted, so the button is
        ' disabled. A disabled delete button also blocks the Delete key, because dgvGRADE_KeyDown
        ' checks it.
        btnINCLUIR.Enabled = Not Restricao.VerificaRestricaoCadastro(DLLSessao.DadosUsuario.ID, Comum.RestricoesCadastros.TiposTelasCadastro.Bloqueio_Extra, Comum.RestricoesCadastros.TiposAcao.Incluir)
        btnEXCLUIR.Enabled = Not Restricao.VerificaRestricaoCadastro(DLLSessao.DadosUsuario.ID, Comum.RestricoesCadastros.TiposTelasCadastro.Bloqueio_Extra, Comum.RestricoesCadastros.TiposAcao.Excluir)

    End Sub

    Public Sub Atualiza_Grade()
        Dim SQL As Text.StringBuilder
        Dim cs As Comum.Consultas

        cs = New Comum.Consultas(DLLSessao)
        SQL = New Text.StringBuilder

        Me.dgvGRADE.DataSource = Nothing

        SQL.Append("SELECT ID, descricao ")
        SQL.Append("FROM BLOQUEIOS_EXTRAS_GRUPO ")
        SQL.Append("ORDER BY descricao")

        dgvGRADE.DataSource = cs.RetornaTabela(SQL.ToString)

        ' Column indexes follow the SELECT order: 0 is ID, hidden but read by edit and delete, and
        ' 1 is descricao.
        dgvGRADE.Columns(0).Visible = False
        dgvGRADE.Columns(1).HeaderText = "Descrição"
        dgvGRADE.Columns(1).Width = 580

        ' Reapplying the filter keeps the search the user typed in place after a refresh, such as
        ' the one after a deletion.
        AplicaFiltro()

        DLLSessao.TraduzGrid(dgvGRADE)
    End Sub

    Private Sub dgvGRADE_CellDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgvGRADE.CellDoubleClick
        ' With no rows, or no current row, there is nothing to edit, so the handler beeps and
        ' stops.
        If dgvGRADE.Rows.Count = 0 Or dgvGRADE.CurrentRow Is Nothing Then
            Beep() : Exit Sub
        End If

        ' The form is opened first and then loaded with the ID held in the current row's hidden
        ' column 0.
        Abre_Form(frmBLOQUEIOEXTRA_DADOS)
        frmBLOQUEIOEXTRA_DADOS.Carrega_dados(CInt(dgvGRADE.CurrentRow.Cells(0).Value))
    End Sub

    Private Sub btnEXCLUIR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEXCLUIR.Click
        Dim mensagemExclusao As String = ""

        If dgvGRADE.SelectedRows.Count = 0 Then
            Beep() : Exit Sub
        End If

        ' One selected row is named by its description in the question; several rows get a general
        ' question instead.
        If dgvGRADE.SelectedRows.Count = 1 Then
            mensagemExclusao = DLLSessao.TraduzPalavra("Deseja excluir o") + " " + "'" + dgvGRADE.SelectedRows(0).Cells(1).Value.ToString() + "' ? "
        Else
            mensagemExclusao = DLLSessao.TraduzPalavra("Deseja excluir todos os registros selecionados?")
        End If

        ' The password is checked before the confirmation; if it fails, nothing is deleted.
        If Not Testa_Senha(Comum.Usuarios.TipoSenha.Exclusao) Then Exit Sub

        If (MessageBox.Show(mensagemExclusao, DLLSessao.TituloAplicacao, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes) Then

            Cursor.Current = Cursors.WaitCursor

            ' The button stays disabled while the loop runs and is enabled again only after the
            ' grid is refreshed.
            btnEXCLUIR.Enabled = False

            Dim grupos As New Comum.BloqueiosExtrasGrupo(DLLSessao)

            ' Each selected row is deleted by its ID. A not-found record or user shows an error
            ' and ends the loop, so the rows after it stay. Other results go on silently, and the
            ' grid is refreshed in every case.
            For Each linha As DataGridViewRow In dgvGRADE.SelectedRows
                Select Case grupos.ExcluirGrupoBloqueioExtra(CInt(linha.Cells(0).Value))
                    Case Comum.BloqueiosExtrasGrupo.ResultadoGravacaoGrupoBloqueioExtra.RegistroNaoEncontrado
                        MessageBox.Show(DLLSessao.TraduzPalavra("Registro não encontrado"), DLLSessao.TituloAplicacao, MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Exit For
                    Case Comum.BloqueiosExtrasGrupo.ResultadoGravacaoGrupoBloqueioExtra.UsuarioNaoEncontrado
                        MessageBox.Show(DLLSessao.TraduzPalavra("Usuário não encontrado"), DLLSessao.TituloAplicacao, MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Exit For
                End Select
            Next linha

            Atualiza_Grade()

            btnEXCLUIR.Enabled = True
            Cursor.Current = Cursors.Default
        End If
    End Sub

    Private Sub btnINCLUIR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnINCLUIR.Click
        Abre_Form(frmBLOQUEIOEXTRA_DADOS)
    End Sub

    Private Sub btnALTERAR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnALTERAR.Click
        dgvGRADE_CellDoubleClick(Nothing, Nothing)
    End Sub

    Private Sub btnFECHAR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFECHAR.Click
        Me.Close()
    End Sub

    Private Sub dgvGRADE_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles dgvGRADE.KeyDown
        If Not btnEXCLUIR.Enabled Then Exit Sub

        If e.KeyCode = Keys.Delete Then btnEXCLUIR_Click(Nothing, Nothing)
    End Sub

    Private Sub txtPESQUISA_RAPIDA_Pesquisa(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtPESQUISA_RAPIDA.Pesquisa
        AplicaFiltro()
    End Sub

    Private Sub AplicaFiltro()
        Dim TabelaInterna As DataTable
        Dim AreaDoFiltro As Text.StringBuilder

        ' Expects the grid to be bound to the DataTable that Atualiza_Grade set.
        TabelaInterna = dgvGRADE.DataSource
        ' The adjusted text is kept apart from the box, so the box still shows what the user
        ' typed.
        Dim TextoFiltro As String = Comum.modPUBLICO.CorrigeCharsRowFilter(txtPESQUISA_RAPIDA.Text)

        ' An empty search box clears the filter. The test reads the raw text, while the filter
        ' uses the adjusted text.
        If Not String.IsNullOrEmpty(txtPESQUISA_RAPIDA.Text) Then
            AreaDoFiltro = New Text.StringBuilder

            ' Builds an OR of LIKE tests over every string column. For example, typing abc with
            ' descricao as the only string column gives "descricao like '%abc%'".
            For Each Coluna As DataColumn In TabelaInterna.Columns
                If Coluna.DataType Is GetType(String) Then
                    If AreaDoFiltro.Length > 0 Then AreaDoFiltro.Append(" or ")

                    AreaDoFiltro.Append(Coluna.ColumnName & " like '%" & TextoFiltro & "%'")
                End If
            Next

            TabelaInterna.DefaultView.RowFilter = AreaDoFiltro.ToString
        Else
            'Removendo filtro nos dados
            TabelaInterna.DefaultView.RowFilter = ""
        End If

        ' The same table is bound again, now with its default view filtered.
        dgvGRADE.DataSource = TabelaInterna
    End Sub

    Private Sub btnHELP_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnHELP.Click
        ' Opens the help page for this screen.
        DLLSessao.AbrirAjudaEspecifica("bloqueioextras.html")
    End Sub

#End Region

End Class
