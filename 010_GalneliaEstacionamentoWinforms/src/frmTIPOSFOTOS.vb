Imports Galnelia.Comum

Public Class frmTIPOSFOTOS

    ''' <summary>
    ''' Id of the photo type in the editing panel; 0 while a new one is typed, so Concluir inserts.
    ''' </summary>
    Private xID_TIPO_FOTO As Integer

    Private Sub frmTIPOSFOTOS_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        GC.Collect()
    End Sub

    Private Sub frmTIPOSFOTOS_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' The wait cursor covers both the translation and the grid load, and is put back only
        ' after the grid is filled.
        Cursor.Current = Cursors.WaitCursor
        AjustaTela()
        AtualizaGrade()
        Cursor.Current = Cursors.Default
    End Sub

    Private Sub AjustaTela()
        Me.Top = 10
        Me.Left = 10

        DLLSessao.TraduzTela(Me, toolTipTiposFotos)
        Me.Text = Me.Text & " " & DLLSessao.TraduzPalavra("Tipos de Fotos")
        ' This runs after TraduzTela, so Label2 is placed 8 pixels to the right of Label1 using
        ' Label1's width once its text is translated.
        Label2.Left = Label1.Left + Label1.Width + 8
        txtPESQUISA_RAPIDA.TextoPadrao = DLLSessao.TraduzPalavra("Pesquisa Rápida")
    End Sub

    ''' <summary>
    ''' The grid is rebuilt from the query on every call, so it shows the saved data after each
    ''' insert, edit or delete. Both edit and delete read the row ID from the grid's hidden "id"
    ''' column.
    ''' </summary>
    Public Sub AtualizaGrade()
        Dim consultas As New Consultas(DLLSessao)

        ' The order is the photo's position on the people screen; the first one is the main photo.
        dgvGRADE.DataSource = consultas.RetornaTabela("select id, ordem, descricao from fotos_cadastro order by ordem")
        ' The id column is hidden but still present, because CellDoubleClick and btnEXCLUIR read
        ' Cells("id") to find the record.
        dgvGRADE.Columns("id").Visible = False
        dgvGRADE.Columns("ordem").HeaderText = "Ordem"
        dgvGRADE.Columns("ordem").Width = 60
        dgvGRADE.Columns("descricao").HeaderText = "Descrição"
        dgvGRADE.Columns("descricao").Width = 440

        DLLSessao.TraduzGrid(dgvGRADE)
        ' Setting a new DataSource shows every row again, so the current quick-search text is
        ' applied once more to keep the same filter.
        modPUBLICO.AplicarFiltrosPesquisaRapida(dgvGRADE, txtPESQUISA_RAPIDA.Text)
    End Sub

    ''' <summary>Loads one photo type into the editing panel.</summary>
    Public Sub CarregaDados(ByVal xID As Integer)
        Dim dados As New TiposFotos.stuFOTO

        ' If the record is not found, the method returns before changing any field, and the panel
        ' keeps its previous state.
        If Not New TiposFotos(DLLSessao).LocalizarTipoFoto(xID, dados) Then Exit Sub

        xID_TIPO_FOTO = xID
        txtDESCRICAO.Text = dados.Descricao
        ' The order is capped at the control's Maximum, because setting Value above it would
        ' throw.
        numORDEM.Value = Math.Min(dados.Ordem, numORDEM.Maximum)
        lblSTATUS.Text = DLLSessao.TraduzPalavra("Editar")
        pnlDADOS.Enabled = True
        txtDESCRICAO.Focus()
    End Sub

    Private Sub btnINCLUIR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnINCLUIR.Click
        ' An ID of 0 makes Concluir call IncluirTipoFoto instead of AlterarTipoFoto.
        xID_TIPO_FOTO = 0
        txtDESCRICAO.Text = ""
        numORDEM.Value = 0
        lblSTATUS.Text = DLLSessao.TraduzPalavra("Incluir")
        pnlDADOS.Enabled = True
        txtDESCRICAO.Focus()
    End Sub

    Private Sub dgvGRADE_CellDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgvGRADE.CellDoubleClick
        If dgvGRADE.CurrentRow Is Nothing Then
            Beep()
        Else
            ' The ID comes from the hidden id column of the current row, not from the cell that
            ' was clicked.
            CarregaDados(CInt(dgvGRADE.CurrentRow.Cells("id").Value))
        End If
    End Sub

    Private Sub btnALTERAR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnALTERAR.Click
        ' Alterar uses the double-click path with no event arguments, which works because that
        ' handler reads only dgvGRADE.CurrentRow.
        dgvGRADE_CellDoubleClick(Nothing, Nothing)
    End Sub

    Private Sub btnCANCELAR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCANCELAR.Click
        ' This resets the same state as Incluir but disables the panel, and Concluir also calls it
        ' after a successful save.
        xID_TIPO_FOTO = 0
        txtDESCRICAO.Text = ""
        numORDEM.Value = 0
        pnlDADOS.Enabled = False
    End Sub

    Private Sub btnCONCLUIR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCONCLUIR.Click
        If Not Testa_Senha(Usuarios.TipoSenha.Cadastro) Then Exit Sub

        ' Mono's NumericUpDown drops from Value the first keystroke after it writes the text it already shows ("0" on
        ' Incluir), so the order is taken from the text shown, within the field's limits.
        numORDEM.Value = Math.Min(numORDEM.Maximum, Math.Max(numORDEM.Minimum, CDec(Val(numORDEM.Text))))
        Dim tiposFotos As New TiposFotos(DLLSessao)
        ' Ordem is taken from the clamped Value. Val reads only the leading number, so the text
        ' "12a" gives 12 and empty text gives 0 before clamping.
        Dim dados As New TiposFotos.stuFOTO With {.Descricao = txtDESCRICAO.Text, .Ordem = CInt(numORDEM.Value)}
        Dim resultado As TiposFotos.ResultadoGravacaoTiposFotos

        If xID_TIPO_FOTO = 0 Then
            resultado = tiposFotos.IncluirTipoFoto(dados)
        Else
            resultado = tiposFotos.AlterarTipoFoto(xID_TIPO_FOTO, dados)
        End If

        ' On each named failure the panel stays open with its data and focus moves to the field at
        ' fault. Any other result counts as success.
        Select Case resultado
            Case TiposFotos.ResultadoGravacaoTiposFotos.DescricaoVazia
                MsgBox(DLLSessao.TraduzPalavra("Preencha o campo") & " " & DLLSessao.TraduzPalavra("Descrição"), MsgBoxStyle.Exclamation)
                txtDESCRICAO.Focus()
            Case TiposFotos.ResultadoGravacaoTiposFotos.DescricaoJaExiste
                MsgBox(DLLSessao.TraduzPalavra("Já existe um registro cadastrado com esta descrição"), MsgBoxStyle.Exclamation)
                txtDESCRICAO.Focus()
            Case TiposFotos.ResultadoGravacaoTiposFotos.OrdemJaExiste
                MsgBox(DLLSessao.TraduzPalavra("Já existe um tipo de foto com esta ordem"), MsgBoxStyle.Exclamation)
                numORDEM.Focus()
            Case TiposFotos.ResultadoGravacaoTiposFotos.DescricaoCaracteresInvalidos
                MsgBox(DLLSessao.TraduzPalavra("O campo") & " '" & DLLSessao.TraduzPalavra("Descrição") & "' " & DLLSessao.TraduzPalavra("contém caracteres inválidos") & Chr(13) & MsgCaracteresInvalidos(), MsgBoxStyle.Exclamation)
                txtDESCRICAO.Focus()
            Case TiposFotos.ResultadoGravacaoTiposFotos.RegistroNaoEncontrado
                MsgBox(DLLSessao.TraduzPalavra("Registro não encontrado"), MsgBoxStyle.Exclamation)
            Case TiposFotos.ResultadoGravacaoTiposFotos.UsuarioNaoEncontrado
                MsgBox(DLLSessao.TraduzPalavra("Usuário não encontrado"), MsgBoxStyle.Exclamation)
            Case Else
                ' After a successful save the panel is cleared and disabled first, then the grid
                ' is reloaded.
                btnCANCELAR_Click(Nothing, Nothing)
                AtualizaGrade()
        End Select
    End Sub

    Private Sub btnEXCLUIR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEXCLUIR.Click
        Dim msg As String

        ' The number of selected rows decides the prompt: none beeps, one names its description,
        ' and more asks about all of them.
        If dgvGRADE.SelectedRows.Count = 0 Then
            Beep()
            Exit Sub
        ElseIf dgvGRADE.SelectedRows.Count = 1 Then
            msg = DLLSessao.TraduzPalavra("Deseja excluir") & " '" & dgvGRADE.SelectedRows(0).Cells("descricao").Value.ToString & "' ?"
        Else
            msg = DLLSessao.TraduzPalavra("Deseja excluir todos os registros selecionados?")
        End If

        ' The password is checked only after a selection exists and before the confirmation is
        ' shown.
        If Not Testa_Senha(Usuarios.TipoSenha.Exclusao) Then Exit Sub

        If MessageBox.Show(msg, DLLSessao.TituloAplicacao, MessageBoxButtons.YesNo, MessageBoxIcon.Question) <> Windows.Forms.DialogResult.Yes Then Exit Sub

        Cursor.Current = Cursors.WaitCursor
        ' The button stays disabled during the loop, and because dgvGRADE_KeyDown checks Enabled,
        ' the Delete key cannot start another deletion meanwhile.
        btnEXCLUIR.Enabled = False

        Dim tiposFotos As New TiposFotos(DLLSessao)

        ' Rows are deleted one at a time. The first RegistroNaoEncontrado or UsuarioNaoEncontrado
        ' stops the loop, and rows deleted before it stay deleted.
        For Each linha As DataGridViewRow In dgvGRADE.SelectedRows
            Select Case tiposFotos.ExcluirTipoFoto(CInt(linha.Cells("id").Value))
                Case TiposFotos.ResultadoExclusaoTiposFotos.RegistroNaoEncontrado
                    MsgBox(DLLSessao.TraduzPalavra("Registro não encontrado"), MsgBoxStyle.Exclamation)
                    Exit For
                Case TiposFotos.ResultadoExclusaoTiposFotos.UsuarioNaoEncontrado
                    MsgBox(DLLSessao.TraduzPalavra("Usuário não encontrado"), MsgBoxStyle.Exclamation)
                    Exit For
            End Select
        Next

        ' The grid is reloaded even after the loop stops early, so it shows which rows are left.
        AtualizaGrade()
        btnEXCLUIR.Enabled = True
        Cursor.Current = Cursors.Default
    End Sub

    Private Sub btnFECHAR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFECHAR.Click
        Me.Close()
    End Sub

    Private Sub dgvGRADE_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles dgvGRADE.KeyDown
        ' The Delete key works only while the delete button is enabled, so it runs under the same
        ' password and confirmation steps.
        If btnEXCLUIR.Enabled AndAlso e.KeyCode = Keys.Delete Then btnEXCLUIR_Click(Nothing, Nothing)
    End Sub

    ''' <summary>
    ''' The quick-search control raises Pesquisa, and the grid is filtered again with the new text.
    ''' </summary>
    Private Sub txtPESQUISA_RAPIDA_Pesquisa(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtPESQUISA_RAPIDA.Pesquisa
        modPUBLICO.AplicarFiltrosPesquisaRapida(dgvGRADE, txtPESQUISA_RAPIDA.Text)
    End Sub

    Private Sub btnHELP_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnHELP.Click
        DLLSessao.AbrirAjudaEspecifica("tiposfotos.html")
    End Sub

End Class
