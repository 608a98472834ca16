Imports Galnelia.Comum

''' <summary>
''' Maintains the filtro4 table. The grid lists each id and descricao sorted by description,
''' pnlDADOS edits a single description, and xID_FILTRO decides whether Concluir inserts or alters.
''' Other handlers call Atualiza_Grade, Carrega_dados and btnCANCELAR_Click directly to bring the
''' grid, panel and buttons up to date.
''' </summary>
Public Class frmFILTRO4

    ''' <summary>
    ''' Id of the record in the editing panel; 0 while a new one is typed, so Concluir inserts.
    ''' </summary>
    Private xID_FILTRO As Integer

    Private Sub frmFILTRO4_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        GC.Collect()
    End Sub

    Private Sub frmFILTRO4_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Cursor.Current = Cursors.WaitCursor
        ' Ajusta_Tela comes first so translation and the permission-dependent buttons are settled
        ' before the grid loads. The wait cursor covers both calls.
        Ajusta_Tela()
        Atualiza_Grade()
        Cursor.Current = Cursors.Default
    End Sub

    Private Sub Ajusta_Tela()
        Me.Location = New Point(10, 10)

        DLLSessao.TraduzTela(Me, ToolTipFiltro4)

        ' The installation names this filter (config Nome_Filtro4_Plural), as frmFILTRO1 does.
        Label1.Text = DLLSessao.LerConfig("Nome_Filtro4_Plural")
        ' If the configured plural name is N, the window title gains " N" and Label1 reads "N |".
        Me.Text &= " " & Label1.Text
        Label1.Text &= " |"
        ' Places Label2 8 pixels beyond Label1's right edge. For example, Left 10 plus Width 120
        ' gives 138.
        Label2.Left = Label1.Left + Label1.Width + 8
        txtPESQUISA_RAPIDA.TextoPadrao = DLLSessao.TraduzPalavra("Pesquisa Rápida")

        Dim restricoes As New RestricoesCadastros(DLLSessao)
        ' The Not is needed because VerificaRestricaoCadastro returns True for a restricted
        ' action. Alterar is tested in Carrega_dados instead, since btnALTERAR is never disabled
        ' here.
        btnINCLUIR.Enabled = Not restricoes.VerificaRestricaoCadastro(DLLSessao.DadosUsuario.ID, RestricoesCadastros.TiposTelasCadastro.Filtro4, RestricoesCadastros.TiposAcao.Incluir)
        btnEXCLUIR.Enabled = Not restricoes.VerificaRestricaoCadastro(DLLSessao.DadosUsuario.ID, RestricoesCadastros.TiposTelasCadastro.Filtro4, RestricoesCadastros.TiposAcao.Excluir)
    End Sub

    Public Sub Atualiza_Grade()
        Dim consultas As New Consultas(DLLSessao)

        ' Each call rebinds a fresh table. Keep the id column, hidden, because Carrega_dados and
        ' the delete loop read Cells("id").
        dgvGRADE.DataSource = consultas.RetornaTabela("select id, descricao from filtro4 order by descricao")
        dgvGRADE.Columns("id").Visible = False
        dgvGRADE.Columns("descricao").HeaderText = "Descrição"
        dgvGRADE.Columns("descricao").Width = 500

        ' Comes after the Portuguese header is assigned, so the header is translated as well.
        DLLSessao.TraduzGrid(dgvGRADE)
        ' Reapplying the quick-search text keeps the user's filter after each reload triggered by
        ' insert, alter or delete.
        modPUBLICO.AplicarFiltrosPesquisaRapida(dgvGRADE, txtPESQUISA_RAPIDA.Text)
    End Sub

    ''' <summary>Loads one record into the editing panel.</summary>
    Public Sub Carrega_dados(ByVal xID As Integer)
        Dim dados As New Filtro4.stuFILTRO4

        ' When the id is not found, xID_FILTRO and the panel keep their previous state.
        If Not New Filtro4(DLLSessao).LocalizarFiltro4(xID, dados) Then Exit Sub

        xID_FILTRO = xID
        txtDESCRICAO.Text = dados.Descricao
        lblSTATUS.Text = DLLSessao.TraduzPalavra("Editar")
        pnlDADOS.Enabled = True
        ' A user restricted from Alterar sees the record but cannot save changes.
        btnCONCLUIR.Enabled = Not New RestricoesCadastros(DLLSessao).VerificaRestricaoCadastro(DLLSessao.DadosUsuario.ID, RestricoesCadastros.TiposTelasCadastro.Filtro4, RestricoesCadastros.TiposAcao.Alterar)
        txtDESCRICAO.Focus()
    End Sub

    Private Sub btnINCLUIR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnINCLUIR.Click
        ' Zero routes Concluir to the insert. Concluir needs no restriction check here because
        ' btnINCLUIR is only enabled when Incluir is allowed.
        xID_FILTRO = 0
        txtDESCRICAO.Text = ""
        lblSTATUS.Text = DLLSessao.TraduzPalavra("Incluir")
        pnlDADOS.Enabled = True
        btnCONCLUIR.Enabled = True
        txtDESCRICAO.Focus()
    End Sub

    Private Sub dgvGRADE_CellDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgvGRADE.CellDoubleClick
        ' CurrentRow is Nothing when there is no current row, for example when the grid is empty.
        If dgvGRADE.CurrentRow Is Nothing Then
            Beep()
        Else
            Carrega_dados(CInt(dgvGRADE.CurrentRow.Cells("id").Value))
        End If
    End Sub

    Private Sub btnALTERAR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnALTERAR.Click
        ' Delegates to the double-click handler. The Nothing arguments do no harm because that
        ' handler uses neither parameter.
        dgvGRADE_CellDoubleClick(Nothing, Nothing)
    End Sub

    Private Sub btnCANCELAR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCANCELAR.Click
        ' Also runs after a successful save. lblSTATUS is left with its last text.
        xID_FILTRO = 0
        txtDESCRICAO.Text = ""
        pnlDADOS.Enabled = False
    End Sub

    Private Sub btnCONCLUIR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCONCLUIR.Click
        ' When this returns False, nothing is saved.
        If Not Testa_Senha(Usuarios.TipoSenha.Cadastro) Then Exit Sub

        Dim filtro As New Filtro4(DLLSessao)
        ' Only the description is passed. Filtro4 decides emptiness, duplicates and invalid
        ' characters and reports them as the result.
        Dim dados As New Filtro4.stuFILTRO4 With {.Descricao = txtDESCRICAO.Text}
        Dim resultado As Filtro4.ResultadoGravacaoFiltro4

        If xID_FILTRO = 0 Then
            resultado = filtro.IncluirFiltro4(dados)
        Else
            resultado = filtro.AlterarFiltro4(xID_FILTRO, dados)
        End If

        ' On validation failures the panel keeps the typed text and focus returns to txtDESCRICAO.
        ' The not-found results only show a warning and leave the panel open.
        Select Case resultado
            Case Filtro4.ResultadoGravacaoFiltro4.DescricaoVazia
                MsgBox(DLLSessao.TraduzPalavra("Preencha o campo") & " " & DLLSessao.TraduzPalavra("Descrição"), MsgBoxStyle.Exclamation)
                txtDESCRICAO.Focus()
            Case Filtro4.ResultadoGravacaoFiltro4.DescricaoJaExiste
                MsgBox(DLLSessao.TraduzPalavra("Já existe um registro cadastrado com esta descrição"), MsgBoxStyle.Exclamation)
                txtDESCRICAO.Focus()
            Case Filtro4.ResultadoGravacaoFiltro4.DescricaoCaracteresInvalidos
                MsgBox(DLLSessao.TraduzPalavra("O campo") & " '" & DLLSessao.TraduzPalavra("Descrição") & "' " & DLLSessao.TraduzPalavra("contém caracteres inválidos") & Chr(13) & MsgCaracteresInvalidos(), MsgBoxStyle.Exclamation)
                txtDESCRICAO.Focus()
            Case Filtro4.ResultadoGravacaoFiltro4.RegistroNaoEncontrado
                MsgBox(DLLSessao.TraduzPalavra("Registro não encontrado"), MsgBoxStyle.Exclamation)
            Case Filtro4.ResultadoGravacaoFiltro4.UsuarioNaoEncontrado
                MsgBox(DLLSessao.TraduzPalavra("Usuário não encontrado"), MsgBoxStyle.Exclamation)
            ' All remaining result values close the panel and reload the grid.
            Case Else
                btnCANCELAR_Click(Nothing, Nothing)
                Atualiza_Grade()
        End Select
    End Sub

    Private Sub btnEXCLUIR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEXCLUIR.Click
        Dim msg As String

        ' No selection beeps. A single row is named in the question, while several rows get a
        ' question about all of them.
        If dgvGRADE.SelectedRows.Count = 0 Then
            Beep()
            Exit Sub
        ElseIf dgvGRADE.SelectedRows.Count = 1 Then
            msg = DLLSessao.TraduzPalavra("Deseja excluir o") & " '" & dgvGRADE.SelectedRows(0).Cells("descricao").Value.ToString & "' ? "
        Else
            msg = DLLSessao.TraduzPalavra("Deseja excluir todos os registros selecionados?")
        End If

        ' The password is asked after the message is prepared and before the confirmation.
        If Not Testa_Senha(Usuarios.TipoSenha.ExcluirRegistro) Then Exit Sub

        ' Anything other than Yes leaves every row in place.
        If MessageBox.Show(msg, DLLSessao.TituloAplicacao, MessageBoxButtons.YesNo, MessageBoxIcon.Question) <> Windows.Forms.DialogResult.Yes Then Exit Sub

        Cursor.Current = Cursors.WaitCursor
        ' While disabled, the Delete key is blocked too, because dgvGRADE_KeyDown checks
        ' btnEXCLUIR.Enabled.
        btnEXCLUIR.Enabled = False

        Dim filtro As New Filtro4(DLLSessao)

        ' Stops at the first refusal; rows deleted before it stay deleted.
        For Each linha As DataGridViewRow In dgvGRADE.SelectedRows
            ' Any result not handled below moves on to the next selected row.
            Select Case filtro.ExcluirFiltro4(CInt(linha.Cells("id").Value))
                Case Filtro4.ResultadoExclusaoFiltro4.Associado
                    MsgBox(DLLSessao.TraduzPalavra("O registro não pode ser excluído pois existem pessoas cadastradas nele"), MsgBoxStyle.Exclamation)
                    Exit For
                Case Filtro4.ResultadoExclusaoFiltro4.NaoEncontrado
                    MsgBox(DLLSessao.TraduzPalavra("Registro não encontrado"), MsgBoxStyle.Exclamation)
                    Exit For
                Case Filtro4.ResultadoExclusaoFiltro4.UsuarioNaoEncontrado
                    MsgBox(DLLSessao.TraduzPalavra("Usuário não encontrado"), MsgBoxStyle.Exclamation)
                    Exit For
            End Select
        Next

        ' Reloads even after a refusal, so rows deleted before it disappear from the grid.
        Atualiza_Grade()
        btnEXCLUIR.Enabled = True
        Cursor.Current = Cursors.Default
    End Sub

    Private Sub btnFECHAR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFECHAR.Click
        Me.Close()
    End Sub

    Private Sub dgvGRADE_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles dgvGRADE.KeyDown
        ' The Delete key respects the Excluir restriction by requiring btnEXCLUIR to be enabled.
        If btnEXCLUIR.Enabled AndAlso e.KeyCode = Keys.Delete Then btnEXCLUIR_Click(Nothing, Nothing)
    End Sub

    Private Sub txtPESQUISA_RAPIDA_Pesquisa(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtPESQUISA_RAPIDA.Pesquisa
        modPUBLICO.AplicarFiltrosPesquisaRapida(dgvGRADE, txtPESQUISA_RAPIDA.Text)
    End Sub

    Private Sub btnHELP_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnHELP.Click
        DLLSessao.AbrirAjudaEspecifica("funes.html")
    End Sub

End Class
