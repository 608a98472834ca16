' Lists the records of tipos_veiculos in a grid sorted by ordem, and labels them as ticket types
' when the box-office mode flag is set. From the grid the user can search, move a row up or down,
' delete rows, add the default set or open the detail form. Load first sets up the screen
' (translation, permissions, mode) and then fills the grid. Moving, deleting and adding defaults
' all finish by calling AtualizarGrade, which reloads the table and reapplies the search box
' filter. Other handlers read the hidden id (column 0) and ordem (column 2) by position, so those
' indexes must follow the SELECT column order.
Imports Galnelia.Estacionamento
Imports System.Text

Public Class frmTIPOSVEICULOS
    Public Sub AtualizarGrade()
        ' Reloads the whole table on each call, so changes saved through TiposVeiculos become
        ' visible only after this runs.
        Dim consulta As New Comum.Consultas(DLLSessao)
        Dim SQL As New StringBuilder

        SQL.Append("SELECT id, descricao, ordem ")
        SQL.Append("FROM tipos_veiculos ")
        SQL.Append("ORDER BY ordem")

        With dgvGRADE
            .DataSource = consulta.RetornaTabela(SQL.ToString)
            ' Column 0 (id) and column 2 (ordem) are hidden but stay in the table, because
            ' reordering, deleting and opening a record read them by index.
            .Columns.Item(0).Visible = False
            .Columns.Item(1).HeaderText = "Descrição"
            .Columns.Item(1).Width = 580
            .Columns.Item(2).Visible = False
        End With

        ' Reapplying the filter here keeps the current search text in effect after every reload,
        ' for example after a move or a delete.
        AplicarFiltro()
    End Sub

    Private Sub AjustarTela()
        Me.Top = 10
        Me.Left = 10

        DLLSessao.TraduzTela(Me, ToolTip)

        Dim restricao As New Comum.RestricoesCadastros(DLLSessao)
        ' A single Incluir restriction controls both the include button and the defaults button,
        ' while the Excluir restriction controls only the delete button.
        Dim bloqueado As Boolean = restricao.VerificaRestricaoCadastro(DLLSessao.DadosUsuario.ID, Comum.RestricoesCadastros.TiposTelasCadastro.TiposVeiculos, Comum.RestricoesCadastros.TiposAcao.Incluir)

        btnINCLUIR.Enabled = Not bloqueado
        btnPADROES.Enabled = Not bloqueado
        btnEXCLUIR.Enabled = Not restricao.VerificaRestricaoCadastro(DLLSessao.DadosUsuario.ID, Comum.RestricoesCadastros.TiposTelasCadastro.TiposVeiculos, Comum.RestricoesCadastros.TiposAcao.Excluir)

        ' In box-office mode the defaults button is always disabled, whatever the permissions
        ' allow. The title and caption are also changed to ticket wording.
        If Comum.modPUBLICO.ESPECIAL_MODO_BILHETERIA = True Then
            lblTITULO.Text = DLLSessao.TraduzPalavra("Tipos de Ingressos") & " |"

            lblSUBTITULO.Left = (lblSUBTITULO.Left + 10)
            ' Text is appended to the form caption, which relies on AjustarTela running only once,
            ' from Load.
            Me.Text &= " " & DLLSessao.TraduzPalavra("Tipos de Ingressos")
            btnPADROES.Enabled = False
        Else
            Me.Text &= " " & DLLSessao.TraduzPalavra("Tipos de Veículos")
        End If
    End Sub

    Private Sub AplicarFiltro()
        ' The grid's DataSource must already be a DataTable, so this runs only after
        ' AtualizarGrade has bound the query result.
        Dim dt As DataTable = dgvGRADE.DataSource
        ' The corrected text is kept apart from the box and used only in the filter.
        Dim textoFiltro As String = Comum.modPUBLICO.CorrigeCharsRowFilter(txtPESQUISA_RAPIDA.Text)

        If Not String.IsNullOrEmpty(txtPESQUISA_RAPIDA.Text) Then
            Dim filtro As New StringBuilder

            ' Only String columns are searched, and each one adds a LIKE term joined with "or".
            ' For example, if descricao is the only string column, the text "mo" gives the filter
            ' descricao like '%mo%'.
            For Each coluna As DataColumn In dt.Columns
                If coluna.DataType Is GetType(String) Then
                    If filtro.Length > 0 Then filtro.Append(" or ")
                    filtro.Append(coluna.ColumnName & " like '%" & textoFiltro & "%'")
                End If
            Next

            dt.DefaultView.RowFilter = filtro.ToString
        Else
            ' An empty search box clears the filter, so every loaded row is shown.
            dt.DefaultView.RowFilter = ""
        End If

        dgvGRADE.DataSource = dt
    End Sub

    ''' <summary>
    ''' A move swaps the stored ordem values of the current row and its neighbour in the grid.
    ''' For example, moving up a row with ordem 7 whose upper neighbour has ordem 4 sets that row
    ''' to 4 and the neighbour to 7. This relies on the grid listing rows sorted by ordem, as
    ''' AtualizarGrade loads them.
    ''' </summary>
    Private Sub AlterarOrdem(ByVal paraCima As Boolean)
        Dim Obj As New TiposVeiculos(DLLSessao)
        ' Index stays 0 when the row is already at the edge it is being moved past. In that case
        ' the grid is still reloaded and the first row becomes selected.
        Dim Index As Integer

        With dgvGRADE
            If .CurrentRow Is Nothing Then Exit Sub

            If paraCima = True Then
                ' Moving up gives the current row the ordem of the row above it, and that row the
                ' ordem of the current row.
                If .CurrentRow.Index > 0 Then
                    Index = .CurrentRow.Index - 1
                    Obj.ConfigurarOrdem(.CurrentRow.Cells.Item(0).Value, .Item(2, .CurrentRow.Index - 1).Value)
                    Obj.ConfigurarOrdem(.Item(0, .CurrentRow.Index - 1).Value, .CurrentRow.Cells.Item(2).Value)
                End If
            Else
                ' Moving down gives the current row the ordem of the row below it, and that row the
                ' ordem of the current row.
                If .CurrentRow.Index < .Rows.Count - 1 Then
                    Index = .CurrentRow.Index + 1
                    Obj.ConfigurarOrdem(.CurrentRow.Cells.Item(0).Value, .Item(2, .CurrentRow.Index + 1).Value)
                    Obj.ConfigurarOrdem(.Item(0, .CurrentRow.Index + 1).Value, .CurrentRow.Cells.Item(2).Value)
                End If
            End If
        End With

        ' The reload puts the rows back in ordem order, so the row that was moved now sits at
        ' position Index.
        AtualizarGrade()

        ' Moves the selection to the row that was moved. Without this, repeated clicks would keep
        ' moving a different row.
        dgvGRADE.Rows.Item(Index).Selected = True
        dgvGRADE.CurrentCell = dgvGRADE.Rows.Item(Index).Cells.Item(1)
    End Sub

    Private Sub TIPOSVEICULOS_FormClosed(ByVal sender As Object, ByVal e As FormClosedEventArgs) Handles Me.FormClosed
        GC.Collect()
    End Sub

    Private Sub TIPOSVEICULOS_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        Cursor.Current = Cursors.WaitCursor

        AjustarTela()
        AtualizarGrade()

        Cursor.Current = Cursors.Default
    End Sub

    Private Sub dgvGRADE_CellDoubleClick(ByVal sender As Object, ByVal e As DataGridViewCellEventArgs) Handles dgvGRADE.CellDoubleClick
        ' The event arguments are never read, which is why btnALTERAR can call this handler with
        ' Nothing. The record opened is always the one in the current row.
        If dgvGRADE.CurrentRow Is Nothing Then Beep() : Exit Sub

        Abre_Form(frmTIPOSVEICULOS_DADOS)
        ' The form is opened first and its fields are then filled from the id in hidden column 0.
        frmTIPOSVEICULOS_DADOS.CarregarDados(dgvGRADE.CurrentRow.Cells(0).Value)
    End Sub

    Private Sub btnEXCLUIR_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnEXCLUIR.Click
        Dim Mensagem As String = ""

        If dgvGRADE.SelectedRows.Count = 0 Then Beep() : Exit Sub
        If dgvGRADE.SelectedRows.Count = 1 Then
            'Formatar mensagem de exclusão
            Mensagem = "Deseja excluir o '" & dgvGRADE.SelectedRows(0).Cells(1).Value.ToString & "' ? "
        Else
            Mensagem = "Deseja excluir todos os registros selecionados?"
        End If
        ' The deletion password is checked before the confirmation question. Failing the check
        ' ends the handler with nothing changed.
        If Testa_Senha(Comum.Usuarios.TipoSenha.Exclusao) = False Then Exit Sub

        If MessageBox.Show(Mensagem, DLLSessao.TituloAplicacao, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
            Cursor.Current = Cursors.WaitCursor
            btnEXCLUIR.Enabled = False

            Dim Obj As New TiposVeiculos(DLLSessao)
            Dim linha As DataGridViewRow
            Dim retorno As TiposVeiculos.ResultadoExclusaoTipoVeiculo

            ' Rows are deleted one at a time. The first listed refusal shows its message and stops
            ' the loop, but rows already deleted before it stay deleted. Any result not listed in
            ' the Select Case lets the loop go on to the next row.
            For Each linha In dgvGRADE.SelectedRows
                retorno = Obj.ExcluirTipoVeiculo(linha.Cells(0).Value)

                Select Case retorno
                    Case TiposVeiculos.ResultadoExclusaoTipoVeiculo.RegistrosEmTabelasPrecos
                        If Comum.modPUBLICO.ESPECIAL_MODO_BILHETERIA = True Then
                            MsgBox(DLLSessao.TraduzPalavra("Não é possível excluir este", False, False) & " " & DLLSessao.TraduzPalavra("tipo de ingresso", False, False).ToLower & ", " & DLLSessao.TraduzPalavra("pois há registros em", False, False) & " " & DLLSessao.TraduzPalavra("tabelas de preços", False, False) & " " & DLLSessao.TraduzPalavra("ligados à ele", False, False), MsgBoxStyle.Exclamation)
                        Else
                            MsgBox(DLLSessao.TraduzPalavra("Não é possível excluir este", False, False) & " " & DLLSessao.TraduzPalavra("tipo de veículo", False, False).ToLower & ", " & DLLSessao.TraduzPalavra("pois há registros em", False, False) & " " & DLLSessao.TraduzPalavra("tabelas de preços", False, False) & " " & DLLSessao.TraduzPalavra("ligados à ele", False, False), MsgBoxStyle.Exclamation)
                        End If
                        Exit For
                    Case TiposVeiculos.ResultadoExclusaoTipoVeiculo.RegistrosEmVeiculos
                        If Comum.modPUBLICO.ESPECIAL_MODO_BILHETERIA = True Then
                            MsgBox(DLLSessao.TraduzPalavra("Não é possível excluir este", False, False) & " " & DLLSessao.TraduzPalavra("tipo de ingresso", False, False).ToLower & ", " & DLLSessao.TraduzPalavra("pois há registros em", False, False) & " " & DLLSessao.TraduzPalavra("veículos", False, False) & " " & DLLSessao.TraduzPalavra("ligados à ele", False, False), MsgBoxStyle.Exclamation)
                        Else
                            MsgBox(DLLSessao.TraduzPalavra("Não é possível excluir este", False, False) & " " & DLLSessao.TraduzPalavra("tipo de veículo", False, False).ToLower & ", " & DLLSessao.TraduzPalavra("pois há registros em", False, False) & " " & DLLSessao.TraduzPalavra("veículos", False, False) & " " & DLLSessao.TraduzPalavra("ligados à ele", False, False), MsgBoxStyle.Exclamation)
                        End If
                        Exit For
                    Case TiposVeiculos.ResultadoExclusaoTipoVeiculo.RegistroNaoEncontrado
                        MsgBox("Registro não encontrado", MsgBoxStyle.Exclamation)
                        Exit For
                    Case TiposVeiculos.ResultadoExclusaoTipoVeiculo.UsuarioNaoEncontrado
                        MsgBox("Usuário não encontrado", MsgBoxStyle.Exclamation)
                        Exit For
                    Case TiposVeiculos.ResultadoExclusaoTipoVeiculo.RegistrosEmEquipamentos
                        If Comum.modPUBLICO.ESPECIAL_MODO_BILHETERIA = True Then
                            MsgBox(DLLSessao.TraduzPalavra("Não é possível excluir este", False, False) & " " & DLLSessao.TraduzPalavra("tipo de ingresso", False, False).ToLower & ", " & DLLSessao.TraduzPalavra("pois há registros em", False, False) & " " & DLLSessao.TraduzPalavra("equipamentos", False, False) & " " & DLLSessao.TraduzPalavra("ligados à ele", False, False), MsgBoxStyle.Exclamation)
                        Else
                            MsgBox(DLLSessao.TraduzPalavra("Não é possível excluir este", False, False) & " " & DLLSessao.TraduzPalavra("tipo de veículo", False, False).ToLower & ", " & DLLSessao.TraduzPalavra("pois há registros em", False, False) & " " & DLLSessao.TraduzPalavra("equipamentos", False, False) & " " & DLLSessao.TraduzPalavra("ligados à ele", False, False), MsgBoxStyle.Exclamation)
                        End If
                        Exit For
                    Case TiposVeiculos.ResultadoExclusaoTipoVeiculo.RegistrosEmTickets
                        If Comum.modPUBLICO.ESPECIAL_MODO_BILHETERIA = True Then
                            MsgBox(DLLSessao.TraduzPalavra("Não é possível excluir este", False, False) & " " & DLLSessao.TraduzPalavra("tipo de ingresso", False, False).ToLower & ", " & DLLSessao.TraduzPalavra("pois há registros em", False, False) & " " & DLLSessao.TraduzPalavra("tickets", False, False) & " " & DLLSessao.TraduzPalavra("ligados à ele", False, False), MsgBoxStyle.Exclamation)
                        Else
                            MsgBox(DLLSessao.TraduzPalavra("Não é possível excluir este", False, False) & " " & DLLSessao.TraduzPalavra("tipo de veículo", False, False).ToLower & ", " & DLLSessao.TraduzPalavra("pois há registros em", False, False) & " " & DLLSessao.TraduzPalavra("tickets", False, False) & " " & DLLSessao.TraduzPalavra("ligados à ele", False, False), MsgBoxStyle.Exclamation)
                        End If
                        Exit For
                End Select
            Next

            ' The grid is reloaded whether the loop ended early or not, so the rows that were
            ' removed disappear from view.
            AtualizarGrade()

            btnEXCLUIR.Enabled = True
            Cursor.Current = Cursors.Default
        End If
    End Sub

    Private Sub btnINCLUIR_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnINCLUIR.Click
        Abre_Form(frmTIPOSVEICULOS_DADOS)
    End Sub

    Private Sub btnALTERAR_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnALTERAR.Click
        dgvGRADE_CellDoubleClick(Nothing, Nothing)
    End Sub

    Private Sub btnFECHAR_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnFECHAR.Click
        Me.Close()
    End Sub

    Private Sub dgvGRADE_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles dgvGRADE.KeyDown
        ' Tying the Delete key to the button state means the Excluir restriction also blocks
        ' deleting with the keyboard.
        If Not btnEXCLUIR.Enabled Then Exit Sub

        If e.KeyCode = Keys.Delete Then
            btnEXCLUIR_Click(Nothing, Nothing)
        End If
    End Sub

    Private Sub txtPESQUISA_RAPIDA_Pesquisa(ByVal sender As Object, ByVal e As EventArgs) Handles txtPESQUISA_RAPIDA.Pesquisa
        AplicarFiltro()
    End Sub

    Private Sub btnPADROES_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnPADROES.Click
        ' The inclusion password is checked before the button is disabled, so failing it leaves
        ' the button as it was.
        If Not Testa_Senha(Comum.Usuarios.TipoSenha.Inclusao) Then Exit Sub

        btnPADROES.Enabled = False
        Cursor.Current = Cursors.WaitCursor

        Dim Obj As New TiposVeiculos(DLLSessao)
        If MsgBox(DLLSessao.TraduzPalavra("Deseja cadastrar automaticamente os tipos de veículos padrões?", False, False), (MsgBoxStyle.YesNo Or MsgBoxStyle.Question)) = MsgBoxResult.Yes Then
            ' The defaults are numbered after all loaded rows, filtered or not. For example, 5 rows
            ' make the first default ordem 6.
            Obj.IncluirPadroes(CType(dgvGRADE.DataSource, DataTable).Rows.Count + 1)
            AtualizarGrade()
        End If

        Cursor.Current = Cursors.Default
        ' The button is enabled again whether the user answered Yes or No.
        btnPADROES.Enabled = True
    End Sub

    Private Sub btnHELP_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnHELP.Click
        DLLSessao.AbrirAjudaEspecifica("tiposdeveculos.html")
    End Sub

    ''' <summary>
    ''' Moving up swaps ordem with the previous grid row. Moving down in the next handler swaps it
    ''' with the following row.
    ''' </summary>
    Private Sub btnACIMA_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCIMA.Click
        AlterarOrdem(True)
    End Sub

    Private Sub btnABAIXO_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBAIXO.Click
        AlterarOrdem(False)
    End Sub
End Class
