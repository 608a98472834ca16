' Lists the rows of tabela_precos in a grid, where the user can search them, show deactivated
' ones, open them for editing and delete them. On load, Ajusta_Tela sets the layout, translation
' and button permissions. Atualiza_Grade then queries the database, binds the result and runs
' AplicaFiltro and then PintaGrade. The quick search only reapplies an in-memory RowFilter, while
' OK on the filter panel queries the database again. Grid columns are read by position throughout,
' so they depend on the SELECT order id, descricao, desativado.
Imports System.Data
Imports System.Text
Imports Galnelia.Estacionamento.TabelaPrecos

Public Class frmTABELA_PRECOS

    Private Sub frmTABELA_PRECOS_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        GC.Collect()
    End Sub
    Private Sub frmTABELA_PRECOS_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Cursor.Current = Cursors.WaitCursor
        Ajusta_Tela()
        Atualiza_Grade()
        Cursor.Current = Cursors.Default
    End Sub
    Sub Ajusta_Tela()

        Me.Top = 10
        Me.Left = 10

        Me.pnlFILTROS.Location = New Point(12, 163)

        DLLSessao.TraduzTela(Me, ToolTipTabela_Precos, False, False)
        Me.Text += " " + DLLSessao.TraduzPalavra("Tarifas", False, False)

        Label2.Left = Label1.Left + Label1.Width + 8

        txtPESQUISA_RAPIDA.TextoPadrao = DLLSessao.TraduzPalavra("Pesquisa Rápida", False, False)

        Dim Restricoes As New Galnelia.Comum.RestricoesCadastros(DLLSessao)
        ' Incluir and Excluir are disabled when the current user has a restriction on this screen.
        ' The Delete key handler checks btnEXCLUIR.Enabled, so the Excluir restriction also
        ' applies to it.
        btnINCLUIR.Enabled = Not Restricoes.VerificaRestricaoCadastro(DLLSessao.DadosUsuario.ID, Comum.RestricoesCadastros.TiposTelasCadastro.frmPlanos_Preco, Comum.RestricoesCadastros.TiposAcao.Incluir)
        btnEXCLUIR.Enabled = Not Restricoes.VerificaRestricaoCadastro(DLLSessao.DadosUsuario.ID, Comum.RestricoesCadastros.TiposTelasCadastro.frmPlanos_Preco, Comum.RestricoesCadastros.TiposAcao.Excluir)

    End Sub
    Sub Atualiza_Grade()
        Dim bd As New Comum.Consultas(DLLSessao)
        Dim SQL As New StringBuilder

        ' The grid is detached from the previous table before the new query result is bound.
        dgvGRADE.DataSource = Nothing

        SQL.Append("SELECT id, descricao, desativado ")
        SQL.Append("FROM tabela_precos ")

        ' When the checkbox is off, only rows whose desativado equals the database's false literal
        ' are selected. The leading space in the ORDER BY text keeps it separate whether or not
        ' the WHERE clause was added.
        If Not chkEXIBIR_DESLIGADOS.Checked Then
            SQL.Append("WHERE desativado = ")
            SQL.Append(bd.BooleanSQL(False))
        End If

        SQL.Append(" ORDER BY descricao")

        dgvGRADE.DataSource = bd.RetornaTabela(SQL.ToString, 0, False)

        ' Column 0 holds id, the key used by editing and deleting. Column 2 holds desativado,
        ' which PintaGrade reads. Both stay hidden.
        dgvGRADE.Columns(0).Visible = False
        dgvGRADE.Columns(1).HeaderText = "Descrição"
        dgvGRADE.Columns(1).Width = 400
        dgvGRADE.Columns(2).Visible = False

        ' Any text still in the search box is applied to the freshly loaded table, so a refresh
        ' keeps the current search.
        AplicaFiltro()

        DLLSessao.TraduzGrid(dgvGRADE, False)

        PintaGrade()

    End Sub
    ''' <summary>
    ''' Rows are shaded only while deactivated rows are shown, because otherwise every listed row is
    ''' active. The value of cell 2 is converted implicitly to Boolean.
    ''' </summary>
    Private Sub PintaGrade()
        If chkEXIBIR_DESLIGADOS.Checked Then
            For Each Linha As DataGridViewRow In dgvGRADE.Rows
                If Linha.Cells(2).Value Then Linha.DefaultCellStyle.BackColor = Color.LightGray
            Next
        End If
    End Sub
    Private Sub dgvGRADE_CellDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgvGRADE.CellDoubleClick
        ' btnALTERAR calls this handler with Nothing arguments, so it relies only on CurrentRow
        ' and never on e.
        If dgvGRADE.CurrentRow Is Nothing Then
            Beep()
            Exit Sub
        End If

        If dgvGRADE.Rows.Count = 0 Then
            Beep()
            Exit Sub
        End If

        ' Opens the detail form first, then loads the record identified by the hidden id in column
        ' 0.
        Abre_Form(frmTABELA_PRECOS_DADOS)
        frmTABELA_PRECOS_DADOS.Carrega_dados(dgvGRADE.CurrentRow.Cells(0).Value)
    End Sub

    Private Sub btnEXCLUIR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEXCLUIR.Click
        Dim msg As String = ""
        If dgvGRADE.SelectedRows.Count = 0 Then
            Beep()
            Exit Sub
        ElseIf dgvGRADE.SelectedRows.Count = 1 Then
            msg = DLLSessao.TraduzPalavra("Deseja excluir o", False, False) + " '" + dgvGRADE.SelectedRows(0).Cells(1).Value.ToString + "' ? "
        Else
            msg = DLLSessao.TraduzPalavra("Deseja excluir todos os registros selecionados?", False, False)
        End If

        ' An administrator password check comes before the confirmation dialog, and failing either
        ' one leaves everything unchanged.
        If Not Testa_Senha(Comum.Usuarios.TipoSenha.Administrador) Then Exit Sub
        If MessageBox.Show(msg, DLLSessao.TituloAplicacao, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
            Cursor.Current = Cursors.WaitCursor

            btnEXCLUIR.Enabled = False

            Dim tp As New Galnelia.Estacionamento.TabelaPrecos(DLLSessao)
            Dim resultado As ResultadoExclusaoTabelaDePreco

            ' Selected rows are deleted one at a time. The first TarifaVinculada result shows a
            ' warning and stops the loop, but rows already deleted stay deleted and the grid is
            ' still refreshed. Other results are not reported.
            For Each LINHA As DataGridViewRow In dgvGRADE.SelectedRows

                resultado = tp.ExcluirTabelaDePreco(CInt(LINHA.Cells(0).Value))

                Select Case resultado
                    Case ResultadoExclusaoTabelaDePreco.TarifaVinculada
                        MessageBox.Show(DLLSessao.TraduzPalavra("Não é possivel excluir o registros pois ela já está sendo utilizado.", False, False), DLLSessao.TituloAplicacao, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                        Exit For
                End Select

            Next
            Atualiza_Grade()

            btnEXCLUIR.Enabled = True

            Cursor.Current = Cursors.Default
        End If
    End Sub

    Private Sub btnINCLUIR_Click(sender As System.Object, e As System.EventArgs) Handles btnINCLUIR.Click
        Abre_Form(frmTABELA_PRECOS_DADOS)
    End Sub

    Private Sub btnALTERAR_Click(sender As System.Object, e As System.EventArgs) Handles btnALTERAR.Click
        dgvGRADE_CellDoubleClick(Nothing, Nothing)
    End Sub

    Private Sub btnFECHAR_Click(sender As System.Object, e As System.EventArgs) Handles btnFECHAR.Click
        Me.Close()
    End Sub

    Private Sub dgvGRADE_KeyDown(sender As System.Object, e As System.Windows.Forms.KeyEventArgs) Handles dgvGRADE.KeyDown

        If Not btnEXCLUIR.Enabled Then Exit Sub
        ' The Delete key behaves like clicking Excluir, including the password check and the
        ' confirmation.
        If e.KeyCode = Keys.Delete Then btnEXCLUIR_Click(Nothing, Nothing)

    End Sub

    Private Sub txtPESQUISA_RAPIDA_Pesquisa(sender As Object, e As System.EventArgs) Handles txtPESQUISA_RAPIDA.Pesquisa
        AplicaFiltro()
        PintaGrade()
    End Sub
    Private Sub AplicaFiltro()

        ' Assumes DataSource is the DataTable bound by Atualiza_Grade.
        Dim DT As DataTable = DirectCast(dgvGRADE.DataSource, DataTable)

        ' The corrected text is kept apart from the box and used only in the filter.
        Dim textoFiltro As String = Comum.modPUBLICO.CorrigeCharsRowFilter(txtPESQUISA_RAPIDA.Text)
        ' Joins LIKE clauses with OR across every String column. For example, with the text VIP
        ' and descricao as the only String column, the filter becomes descricao like '%VIP%'. An
        ' empty box clears the filter and shows all loaded rows.
        If txtPESQUISA_RAPIDA.Text <> "" Then
            Dim s As New StringBuilder
            For Each Col As DataColumn In DT.Columns
                If Col.DataType Is GetType(String) Then
                    If s.Length > 0 Then s.Append(" or ")
                    s.Append(Col.ColumnName + " like '%" & textoFiltro & "%'")
                End If
            Next
            DT.DefaultView.RowFilter = s.ToString
        Else
            DT.DefaultView.RowFilter = ""
        End If

        dgvGRADE.DataSource = DT
    End Sub

    Private Sub btnFILTRO_CANCELAR_Click(sender As System.Object, e As System.EventArgs) Handles btnFILTRO_CANCELAR.Click
        Try
            ' Restores the checkbox to the state saved in Tag when the panel was opened. If Tag
            ' cannot be parsed, the checkbox keeps its current state.
            chkEXIBIR_DESLIGADOS.Checked = Boolean.Parse(chkEXIBIR_DESLIGADOS.Tag.ToString)
        Catch ex As Exception
        End Try

        pnlFILTROS.Visible = False
    End Sub
    Private Sub btnFILTRO_OK_Click(sender As System.Object, e As System.EventArgs) Handles btnFILTRO_OK.Click
        Atualiza_Grade()
        pnlFILTROS.Visible = False
    End Sub
    Private Sub btnFILTROS_Click(sender As System.Object, e As System.EventArgs) Handles btnFILTROS.Click
        ' Saves the current state so that Cancel can undo changes made while the panel is open.
        chkEXIBIR_DESLIGADOS.Tag = chkEXIBIR_DESLIGADOS.Checked
        pnlFILTROS.Visible = True
    End Sub

    Private Sub lnkALTERAR_VIGENCIA_LinkClicked(sender As System.Object, e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkALTERAR_VIGENCIA.LinkClicked
        Abre_Form(frmTABELA_PRECOS_TESTE)
    End Sub

    Private Sub btnHELP_Click(sender As System.Object, e As System.EventArgs) Handles btnHELP.Click
        DLLSessao.AbrirAjudaEspecifica("tarifas.html")
    End Sub
End Class
