' Lists users in a grid and launches their add, edit and delete actions. On load the screen is
' translated, the add and delete buttons are enabled from the admin flag and registration
' restrictions, and Atualiza_Grade queries the users table into the grid. Double-click or Alter
' opens the detail form for the current row. Delete checks a password and asks for confirmation,
' deletes the selected rows one at a time, stops at the first failure, then reloads the grid.
' Quick search filters the loaded DataTable's default view in memory without querying again.
Imports Galnelia.Comum
Imports System.Windows.Forms
Imports Galnelia.ControlsNet
Imports System.Text


Public Class frmUSUARIOS

    Private Sub frmUSUARIOS_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed

        GC.Collect()

    End Sub

    Private Sub frmUSUARIOS_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Cursor.Current = Cursors.WaitCursor
        Ajusta_Tela()
        Atualiza_Grade()
        Cursor.Current = Cursors.Default

    End Sub

    Sub Ajusta_Tela()

        Me.Top = 10
        Me.Left = 10

        DLLSessao.TraduzTela(Me, Me.ToolTipUsuarios)

        Me.Text = Me.Text + " " + DLLSessao.TraduzPalavra("Usuários")
        Me.txtPESQUISA_RAPIDA.TextoPadrao = DLLSessao.TraduzPalavra("Pesquisa Rápida")

        ' Keeps a 6-pixel gap after the title label, so a title ending at x=120 puts the status
        ' label at x=126.
        lblSTATUS.Left = lblTITULO.Right + 6

        ' Non-admins always get both buttons disabled; for admins the restriction checks below
        ' overwrite these values, so a restriction can still disable a button for an
        ' administrator.
        btnEXCLUIR.Enabled = DLLSessao.DadosUsuario.Administrador
        btnINCLUIR.Enabled = DLLSessao.DadosUsuario.Administrador
        If (DLLSessao.DadosUsuario.Administrador) Then
            With New RestricoesCadastros(DLLSessao)
                Me.btnINCLUIR.Enabled = Not .VerificaRestricaoCadastro(DLLSessao.DadosUsuario.ID, RestricoesCadastros.TiposTelasCadastro.Usuario_Estacionamento, RestricoesCadastros.TiposAcao.Incluir)
                Me.btnEXCLUIR.Enabled = Not .VerificaRestricaoCadastro(DLLSessao.DadosUsuario.ID, RestricoesCadastros.TiposTelasCadastro.Usuario_Estacionamento, RestricoesCadastros.TiposAcao.Exluir)
            End With
        End If


    End Sub

    Public Sub Atualiza_Grade()

        With New Comum.Consultas(DLLSessao)

            Dim SQL As New StringBuilder

            SQL.Append("SELECT id, nome, administrador, ultimo_login FROM usuarios ")
            ' The user with id 1 is never listed.
            SQL.Append(" where id <> 1 ")
            ' Non-admins see only their own row; the numeric ID is concatenated directly into the
            ' SQL.
            If Not DLLSessao.DadosUsuario.Administrador Then
                SQL.Append("and ID = " & DLLSessao.DadosUsuario.ID)
            End If
            SQL.Append(" ORDER BY nome")

            ' Clearing first drops the checkbox column added on the previous refresh, so rebinding
            ' regenerates exactly the four query columns and indices 0 to 3 follow the SELECT
            ' order.
            dgvGRADE.Columns.Clear()
            dgvGRADE.DataSource = .RetornaTabela(SQL.ToString)

            dgvGRADE.Columns(0).Visible = False

            dgvGRADE.Columns(1).HeaderText = "Nome"
            dgvGRADE.Columns(2).HeaderText = "Admin"
            dgvGRADE.Columns(2).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter

            dgvGRADE.Columns(3).HeaderText = "Último Login"

            dgvGRADE.Columns(1).Width = 250
            dgvGRADE.Columns(2).Width = 80
            dgvGRADE.Columns(3).Width = 150

            ' For these three databases the administrador column is hidden and replaced by a
            ' checkbox column bound to the same field, copying its header, width, display position
            ' and alignment.
            If DLLSessao.TipoBancoDeDados = TiposBancoDeDados.Firebird Or DLLSessao.TipoBancoDeDados = TiposBancoDeDados.Interbase Or DLLSessao.TipoBancoDeDados = TiposBancoDeDados.SqlServer Then
                Dim colCheck As New DataGridViewCheckBoxColumn()
                colCheck.DataPropertyName = "administrador"
                colCheck.HeaderText = dgvGRADE.Columns("administrador").HeaderText
                colCheck.Width = dgvGRADE.Columns("administrador").Width
                colCheck.DisplayIndex = dgvGRADE.Columns("administrador").DisplayIndex
                colCheck.HeaderCell.Style.Alignment = dgvGRADE.Columns("administrador").HeaderCell.Style.Alignment
                dgvGRADE.Columns.Add(colCheck)
                dgvGRADE.Columns("administrador").Visible = False
            End If

            DLLSessao.TraduzGrid(dgvGRADE)
            ' Reapplying the filter keeps the current quick-search text in effect after every
            ' reload.
            AplicaFiltro()
        End With

    End Sub

    Private Sub dgvGRADE_CellDoubleClick(ByVal sender As Object, ByVal e As DataGridViewCellEventArgs) Handles dgvGRADE.CellDoubleClick

        ' The handler never reads sender or e, which lets Alter call it with Nothing arguments.
        If dgvGRADE.CurrentRow Is Nothing Then Beep() : Exit Sub
        ' Any user whose name contains SYSTEM, in any letter case, cannot be edited.
        If dgvGRADE.CurrentRow.Cells(1).Value.ToString.IndexOf("SYSTEM", StringComparison.CurrentCultureIgnoreCase) <> -1 Then
            MessageBox.Show(DLLSessao.TraduzPalavra("Não é possível alterar dados deste usuário"), DLLSessao.TituloAplicacao, MessageBoxButtons.OK, MessageBoxIcon.Hand)
            Exit Sub
        End If

        Abre_Form(frmUSUARIOS_DADOS)
        ' The id comes from the hidden column 0; Incluir opens the same form without calling
        ' Carrega_dados.
        frmUSUARIOS_DADOS.Carrega_dados(dgvGRADE.CurrentRow.Cells(0).Value)

    End Sub

    Private Sub btnINCLUIR_Click(ByVal sender As System.Object, ByVal e As EventArgs) Handles btnINCLUIR.Click

        Abre_Form(frmUSUARIOS_DADOS)

    End Sub

    Private Sub btnEXCLUIR_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnEXCLUIR.Click

        Dim Msg As String = ""

        If dgvGRADE.SelectedRows.Count = 0 Then Beep() : Exit Sub
        ' One selected row names the user in the question; several rows get a generic question.
        If dgvGRADE.SelectedRows.Count = 1 Then
            Msg = DLLSessao.TraduzPalavra("Deseja excluir o") & " '" & _
                      dgvGRADE.SelectedRows(0).Cells(1).Value.ToString & "' ? "
        Else
            Msg = DLLSessao.TraduzPalavra("Deseja excluir todos os registros selecionados?")
        End If

        ' The password check runs before the confirmation, and failing either one returns before
        ' anything is deleted.
        If Testa_Senha(Usuarios.TipoSenha.Exclusao) = False Then Exit Sub
        If MessageBox.Show(Msg, DLLSessao.TituloAplicacao, MessageBoxButtons.YesNo, MessageBoxIcon.Question) <> DialogResult.Yes Then Exit Sub

        Cursor.Current = Cursors.WaitCursor
        ' Disabling the button also blocks the Delete key, because the KeyDown handler checks
        ' Enabled.
        btnEXCLUIR.Enabled = False

        With New Usuarios(DLLSessao)

            Dim result As Usuarios.ResultadoExclusaoUsuario = Nothing

            ' A SYSTEM row stops the loop. Rows deleted before that row stay deleted.
            For Each linha As DataGridViewRow In dgvGRADE.SelectedRows

                If linha.Cells(1).Value.ToString.IndexOf("SYSTEM", StringComparison.CurrentCultureIgnoreCase) <> -1 Then
                    MessageBox.Show(DLLSessao.TraduzPalavra("Não é possível excluir este usuário"), DLLSessao.TituloAplicacao, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    Exit For
                End If
                result = .ExcluirUsuario(linha.Cells(0).Value)

                ' Each listed failure shows a message and stops the loop, while any other result
                ' moves on to the next row. Example: with A, B and C selected and B having
                ' operations, A is deleted, the message for B appears, and C is never attempted.
                Select Case result
                    Case Usuarios.ResultadoExclusaoUsuario.RegistroNaoEncontrado
                        MessageBox.Show(DLLSessao.TraduzPalavra("Registro não encontrado"), DLLSessao.TituloAplicacao, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                        Exit For
                    Case Usuarios.ResultadoExclusaoUsuario.UsuarioPossuiOperacoesNoSistema
                        MessageBox.Show(DLLSessao.TraduzPalavra("Não foi possível excluir este usuário pois ele executou operações no sistema"), DLLSessao.TituloAplicacao, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                        Exit For
                    Case Usuarios.ResultadoExclusaoUsuario.UsuarioNaoEncontrado
                        MessageBox.Show(DLLSessao.TraduzPalavra("Usuário não encontrado"), DLLSessao.TituloAplicacao, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                        Exit For
                    Case Usuarios.ResultadoExclusaoUsuario.UsuarioPossuiConfiguracoesAutoAtendimento
                        MessageBox.Show(DLLSessao.TraduzPalavra("Não foi possível excluir este usuário, pois existem registros dele nas configurações de auto atendimento"), DLLSessao.TituloAplicacao, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                        Exit For
                End Select
            Next
        End With

        ' The grid is reloaded even after a partial deletion, so it shows what actually remains.
        Atualiza_Grade()
        btnEXCLUIR.Enabled = True
        Cursor.Current = Cursors.Default

    End Sub

    Private Sub btnALTERAR_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnALTERAR.Click

        dgvGRADE_CellDoubleClick(Nothing, Nothing)

    End Sub

    Private Sub btnFECHAR_Click(ByVal sender As System.Object, ByVal e As EventArgs) Handles btnFECHAR.Click

        Me.Close()

    End Sub

    Private Sub dgvGRADE_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles dgvGRADE.KeyDown
        ' The Delete key follows the button state, so it cannot get around the restrictions set in
        ' Ajusta_Tela.
        If Not btnEXCLUIR.Enabled Then Exit Sub
        If e.KeyCode = Keys.Delete Then btnEXCLUIR_Click(Nothing, Nothing)
    End Sub

    Private Sub txtPESQUISA_RAPIDA_Pesquisa(ByVal sender As Object, ByVal e As EventArgs) Handles txtPESQUISA_RAPIDA.Pesquisa
        AplicaFiltro()
    End Sub

    Private Sub AplicaFiltro()
        ' This assumes Atualiza_Grade has already bound a DataTable; filtering works on its
        ' DefaultView, so it never runs a query.
        Dim Dt As DataTable = CType(dgvGRADE.DataSource, DataTable)

        Dim textoFiltro As String = CorrigeCharsRowFilter(txtPESQUISA_RAPIDA.Text)

        ' Empty search text clears the filter and shows every loaded row again.
        If Not String.IsNullOrEmpty(txtPESQUISA_RAPIDA.Text) Then
            Dim RowFilter As New System.Text.StringBuilder
            ' Only string columns join the OR filter. If nome is the only string column, typing
            ' ana produces nome like '%ana%'.
            For Each coluna As DataColumn In Dt.Columns
                If coluna.DataType Is GetType(System.String) Then
                    If RowFilter.Length > 0 Then
                        RowFilter.Append(" or ")
                    End If
                    RowFilter.Append(coluna.ColumnName & " like '%" & textoFiltro & "%'")
                End If
            Next
            Dt.DefaultView.RowFilter = RowFilter.ToString
        Else
            Dt.DefaultView.RowFilter = ""
        End If

        dgvGRADE.DataSource = Dt
    End Sub
    Private Sub btnHELP_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnHELP.Click
        ' Opens the cadastro.html help page.
        DLLSessao.AbrirAjudaEspecifica("cadastro.html")
    End Sub
End Class
