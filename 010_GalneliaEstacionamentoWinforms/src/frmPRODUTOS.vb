' Lists every product (id, code, description) in a grid and lets the user filter it, open a detail
' form to add or edit, and delete selected rows. On load the screen is positioned and translated,
' the Incluir and Excluir buttons are enabled according to the user's restrictions, and the grid
' is filled. AtualizaGrade reruns the query, formats and translates the columns, and then
' reapplies the quick-search filter. Deletion checks a password, asks for confirmation, deletes
' row by row and reloads the grid.
Imports Galnelia.Comum
Imports Galnelia.Estacionamento.Produtos
Imports Galnelia.EstacionamentoWinforms.modPRINCIPAL

Public Class frmPRODUTOS

    Private Sub frmPRODUTOS_FormClosed(sender As Object, e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        GC.Collect()
    End Sub

    Private Sub frmPRODUTOS_Load(sender As System.Object, e As System.EventArgs) Handles Me.Load
        ' The wait cursor covers both screen setup and the first database load.
        Cursor.Current = Cursors.WaitCursor

        AjustaTela()
        AtualizaGrade()

        Cursor.Current = Cursors.Default
    End Sub

    '----------------------------------------------------
    ' ROTINAS USADAS NESTE COMPONENTE  STARTED...
    '----------------------------------------------------
    Private Sub AjustaTela()
        'Posiciona o Form
        Me.Top = 10
        Me.Left = 10
        Dim restricoes As RestricoesCadastros
        DLLSessao.TraduzTela(Me, ToolTipProdutos)
        Me.Text &= " " & DLLSessao.TraduzPalavra("Produtos")

        ' This runs after TraduzTela, so Label2 sits 8 pixels past Label1's right edge whatever
        ' width Label1 has after translation.
        Label2.Left = Label1.Left + Label1.Width + 8
        txtPESQUISA_RAPIDA.TextoPadrao = DLLSessao.TraduzPalavra("Pesquisa Rápida")

        ' Controla o acesso por restrição de usuário
        restricoes = New RestricoesCadastros(DLLSessao)
        ' Each button is enabled only when VerificaRestricaoCadastro returns False for this user,
        ' the Produtos screen and the action. Alterar is not restricted here.
        btnINCLUIR.Enabled = Not restricoes.VerificaRestricaoCadastro(DLLSessao.DadosUsuario.ID,
                                                             RestricoesCadastros.TiposTelasCadastro.Produtos,
                                                             RestricoesCadastros.TiposAcao.Incluir)
        btnEXCLUIR.Enabled = Not restricoes.VerificaRestricaoCadastro(DLLSessao.DadosUsuario.ID,
                                                             RestricoesCadastros.TiposTelasCadastro.Produtos,
                                                             RestricoesCadastros.TiposAcao.Excluir)
    End Sub
    '----------------------------------------------------
    ' ROTINAS USADAS NESTE COMPONENTE  FINALIZED...
    '----------------------------------------------------


    Public Sub AtualizaGrade()
        Dim Consultas As New Consultas(DLLSessao)
        Dim TabelaSql As New System.Text.StringBuilder

        TabelaSql.Append("select id, codigo, descricao ")
        TabelaSql.Append("from produtos ")
        TabelaSql.Append("order by codigo")

        ' The query's column names id, codigo and descricao are what the column lookups below, the
        ' double-click and the delete code rely on.
        dgvGRADE.DataSource = Consultas.RetornaTabela(TabelaSql.ToString)

        dgvGRADE.Columns("id").Visible = False
        dgvGRADE.Columns("codigo").HeaderText = "Código"
        dgvGRADE.Columns("codigo").Width = 150
        dgvGRADE.Columns("descricao").HeaderText = "Descrição"
        dgvGRADE.Columns("descricao").Width = 350

        ' Translation runs after the Portuguese headers are set, so it works on those texts.
        DLLSessao.TraduzGrid(dgvGRADE)

        ' Reapplying the filter after every reload keeps the quick-search text in effect, for
        ' example after a deletion.
        AplicaFiltro()
    End Sub

    Private Sub dgvGRADE_CellDoubleClick(ByVal sender As Object,
                                         ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgvGRADE.CellDoubleClick
        ' CurrentRow is Nothing when the grid is empty. This handler is also called from
        ' btnALTERAR with Nothing arguments, which is fine because only CurrentRow is read.
        If dgvGRADE.CurrentRow Is Nothing Then
            Beep()
            Exit Sub
        End If

        Dim FPRODUTOS_DADOS = New frmPRODUTOS_DADOS()
        Abre_Form(FPRODUTOS_DADOS)
        ' The record is loaded after Abre_Form, using the id from the hidden column.
        FPRODUTOS_DADOS.CarregaDados(CInt(dgvGRADE.CurrentRow.Cells("id").Value))
    End Sub

    Private Sub btnEXCLUIR_Click(ByVal sender As System.Object,
                                 ByVal e As System.EventArgs) Handles btnEXCLUIR.Click
        Dim Msg As String = ""

        If dgvGRADE.SelectedRows.Count = 0 Then
            Beep()
            Exit Sub
        End If

        ' With one selected row the question names its description. With two or more it uses a
        ' generic question.
        If dgvGRADE.SelectedRows.Count = 1 Then
            Msg = DLLSessao.TraduzPalavra("Deseja excluir") & " '" & dgvGRADE.SelectedRows(0).Cells("descricao").Value.ToString & "' ?"
        Else
            Msg = DLLSessao.TraduzPalavra("Deseja excluir todos os registros selecionados?")
        End If

        ' Testa a permissão do usuário
        If Testa_Senha(Usuarios.TipoSenha.ExclusaoPDV) = False Then
            Exit Sub
        End If

        If MessageBox.Show(Msg, DLLSessao.TituloAplicacao, MessageBoxButtons.YesNo, MessageBoxIcon.Question) <> DialogResult.Yes Then
            Exit Sub
        End If

        Cursor.Current = Cursors.WaitCursor
        btnEXCLUIR.Enabled = False

        Dim oProduto As Galnelia.Estacionamento.Produtos
        oProduto = New Galnelia.Estacionamento.Produtos(DLLSessao)

        ' Rows are deleted in selection order. Any of the three results below shows a message and
        ' stops the loop, so earlier rows stay deleted and later ones are not tried. Other results
        ' continue silently.
        For Each row As DataGridViewRow In dgvGRADE.SelectedRows
            Select Case oProduto.ExcluirProduto(CInt(row.Cells("id").Value))
                Case ResultadoExclusaoProduto.RegistrosEmConsumoEstoque
                    MsgBox(DLLSessao.TraduzPalavra("Não é possível excluir este") & " '" & DLLSessao.TraduzPalavra("Produto") & "' " & DLLSessao.TraduzPalavra("pois existem") & " " & DLLSessao.TraduzPalavra("lançamentos no estoque") & " " & DLLSessao.TraduzPalavra("cadastrados nele"), MsgBoxStyle.Exclamation)
                    Exit For
                Case ResultadoExclusaoProduto.RegistroNaoEncontrado
                    MsgBox(DLLSessao.TraduzPalavra("Registro não encontrado"), MsgBoxStyle.Exclamation)
                    Exit For
                Case ResultadoExclusaoProduto.UsuarioNaoEncontrado
                    MsgBox(DLLSessao.TraduzPalavra("Usuário não encontrado"), MsgBoxStyle.Exclamation)
                    Exit For
            End Select
        Next

        ' The grid is reloaded whether or not every row was deleted.
        AtualizaGrade()

        btnEXCLUIR.Enabled = True
        Cursor.Current = Cursors.Default
    End Sub

    Private Sub btnINCLUIR_Click(ByVal sender As System.Object,
                                 ByVal e As System.EventArgs) Handles btnINCLUIR.Click
        Dim FPRODUTOS_DADOS = New frmPRODUTOS_DADOS()
        Abre_Form(FPRODUTOS_DADOS)
    End Sub

    Private Sub btnALTERAR_Click(ByVal sender As System.Object,
                                 ByVal e As System.EventArgs) Handles btnALTERAR.Click
        ' Alterar opens the same detail form as a double-click on the current row.
        dgvGRADE_CellDoubleClick(Nothing, Nothing)
    End Sub

    Private Sub btnFECHAR_Click(ByVal sender As System.Object,
                                ByVal e As System.EventArgs) Handles btnFECHAR.Click
        Me.Close()
    End Sub

    Private Sub dgvGRADE_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles dgvGRADE.KeyDown
        ' Checking Enabled makes the Delete key obey the same user restriction as the Excluir
        ' button.
        If e.KeyCode = Keys.Delete AndAlso btnEXCLUIR.Enabled Then
            btnEXCLUIR_Click(Nothing, Nothing)
        End If
    End Sub

    Private Sub txtPESQUISA_RAPIDA_Pesquisa(sender As System.Object, e As System.EventArgs) Handles txtPESQUISA_RAPIDA.Pesquisa
        AplicaFiltro()
    End Sub

    Private Sub AplicaFiltro()
        ' This is called both when the search box raises Pesquisa and after every grid reload.
        modPUBLICO.AplicarFiltrosPesquisaRapida(dgvGRADE, txtPESQUISA_RAPIDA.Text)
    End Sub

End Class
