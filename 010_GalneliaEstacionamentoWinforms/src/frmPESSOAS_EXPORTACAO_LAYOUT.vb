' Lets the user edit a people-export layout as a grid of field and value items, which are saved,
' updated and deleted through a layout object created when the form loads. The grid ends with a
' placeholder row for adding a new item. Selecting a row copies its field type and value into the
' combo box and text box. Saving inserts or updates depending on whether the selected row carries
' an id. After each change a sample export line is rebuilt, so the user sees the result.
Imports Galnelia.Comum.LayoutExportacaoPessoas
Imports Galnelia.Estacionamento
Public Class frmPESSOAS_EXPORTACAO_LAYOUT

    Private _layout As LayoutExportacaoPessoasEstacionamento

    Private Sub frmPESSOAS_EXPORTACAO_LAYOUT_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        ' The layout object must exist before AjustarTela runs, because EncherCombos binds the
        ' combo box to its CamposExportacao.
        _layout = New LayoutExportacaoPessoasEstacionamento(DLLSessao)

        AjustarTela()

        AtualizarGrade()
    End Sub

    Private Sub cboCAMPO_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles cboCAMPO.SelectedIndexChanged
        If cboCAMPO.SelectedIndex = -1 Then
        End If
    End Sub

    Private Sub btnSALVAR_Click(sender As System.Object, e As System.EventArgs) Handles btnSALVAR.Click
        SalvarItemLayout()
    End Sub

    Private Sub dgvGRADE_ColumnAdded(sender As System.Object, e As System.Windows.Forms.DataGridViewColumnEventArgs) Handles dgvGRADE.ColumnAdded
        ' Sorting is turned off so the grid stays in load order. Saving takes an item's Ordem from
        ' its row index, and the code treats the last row as the placeholder.
        e.Column.SortMode = DataGridViewColumnSortMode.NotSortable
    End Sub

    Private Sub dgvGRADE_KeyDown(sender As System.Object, e As System.Windows.Forms.KeyEventArgs) Handles dgvGRADE.KeyDown
        If e.KeyCode = Keys.Delete Then ExcluirItemLayout()
    End Sub

    Private Sub dgvGRADE_SelectionChanged(sender As System.Object, e As System.EventArgs) Handles dgvGRADE.SelectionChanged
        CarregarConfiguracaoItemLayout()
    End Sub

    Private Sub btnEXCLUIR_Click(sender As System.Object, e As System.EventArgs) Handles btnEXCLUIR.Click
        ExcluirItemLayout()
    End Sub

    Private Sub btnFECHAR_Click(sender As System.Object, e As System.EventArgs) Handles btnFECHAR.Click
        Me.Close()
    End Sub

    Private Sub btnHELP_Click(sender As System.Object, e As System.EventArgs) Handles btnHELP.Click
        DLLSessao.AbrirAjudaEspecifica("exportacao_pessoas.html")
    End Sub

    Private Sub AtualizarGrade()
        Dim lista = _layout.RetornarListaLayoutExportacao()
        dgvGRADE.Rows.Clear()
        For Each item In lista
            ' The values go in the column order set up in AjustarTela: name and value are visible,
            ' while id and field type are hidden.
            dgvGRADE.Rows.Add(item.NomeCampo, item.Valor, item.Id, item.Campo)
        Next

        ' The placeholder row has an empty id and TipoCampo. CarregarConfiguracaoItemLayout skips
        ' it because its TipoCampo is not numeric, and save and delete recognise it as the last
        ' row.
        dgvGRADE.Rows.Add("<" + DLLSessao.TraduzPalavra("Adicionar uma nova linha") + ">", "", "", "")
        dgvGRADE.Rows(0).Selected = True
        MontarLinhaExemplo()
    End Sub

    Private Sub AjustarTela()
        Me.Location = New Point(15, 15)
        DLLSessao.TraduzTela(Me, ToolTipLayoutExportacaoPessoas)

        dgvGRADE.Columns.Add("Campo", DLLSessao.TraduzPalavra("Campo"))
        dgvGRADE.Columns.Add("Valor", DLLSessao.TraduzPalavra("Valor"))
        dgvGRADE.Columns.Add("id", "id")
        dgvGRADE.Columns.Add("TipoCampo", "TipoCampo")

        ' Both widths come from the grid width. For example, a width of 600 gives 246 for Campo
        ' and 320 for Valor.
        dgvGRADE.Columns("Campo").Width = dgvGRADE.Width / 2 - 54
        dgvGRADE.Columns("Valor").Width = dgvGRADE.Width / 2 + 20
        dgvGRADE.Columns("id").Visible = False
        dgvGRADE.Columns("TipoCampo").Visible = False

        EncherCombos()
    End Sub

    Private Sub EncherCombos()
        ' Entries are shown by Value, and SelectedValue returns Key. That key is saved as the
        ' item's Campo and later matched against the hidden TipoCampo cell.
        cboCAMPO.DataSource = New BindingSource(_layout.CamposExportacao, Nothing)
        cboCAMPO.DisplayMember = "Value"
        cboCAMPO.ValueMember = "Key"
    End Sub

    Public Sub MontarLinhaExemplo()
        Dim pessoasExportacao = New PessoasExportacaoEstacionamento(DLLSessao)
        lblEXEMPLO.Text = pessoasExportacao.CriarLinhaExemplo()
    End Sub

    Private Sub SalvarItemLayout()
        If Not ConsistirDados() Then
            Return
        End If

        Dim item = New LayoutItem()
        Dim linhaAtual = dgvGRADE.CurrentRow.Index
        ' Only rows above the placeholder carry an id, so the placeholder keeps Int32.MinValue and
        ' is inserted. For example, with 3 items RowCount is 4 and linhaTotal is 3, so selecting
        ' row 3 inserts an item with Ordem 3.
        Dim linhaTotal = dgvGRADE.RowCount - 1
        Dim resultado As ResultadoGravacaoItemLayout = Nothing
        Dim id As Integer = Int32.MinValue

        item.Campo = cboCAMPO.SelectedValue
        item.Valor = txtCONFIG.Text
        item.Ordem = linhaAtual
        If linhaAtual < linhaTotal Then
            id = dgvGRADE.CurrentRow.Cells("id").Value
        End If

        ' Any id that is zero or negative also leads to an insert rather than an update.
        If id <= 0 Then
            resultado = _layout.IncluirLayoutItem(item)
        Else
            resultado = _layout.AlterarLayoutItem(id, item)
        End If

        If resultado = ResultadoGravacaoItemLayout.Sucesso Then
            MontarLinhaExemplo()
            AtualizarGrade()
        Else
            MsgBox(DLLSessao.TraduzPalavra("Falha ao gravar item no layout"), MsgBoxStyle.Exclamation)
        End If
        ' The text box is cleared whether the save succeeded or failed.
        txtCONFIG.Text = ""
    End Sub

    Private Function ConsistirDados() As Boolean
        txtCONFIG.Text = txtCONFIG.Text.Trim()
        If (New Comum.Consultas(DLLSessao)).TestaAntiSQLInjection(txtCONFIG.Text.Trim()) Then
            MsgBox(DLLSessao.TraduzPalavra("O campo") + " '" + DLLSessao.TraduzPalavra("Configuração") + "' " + DLLSessao.TraduzPalavra("contém caracteres inválidos"), MsgBoxStyle.Exclamation)
            txtCONFIG.Focus()
            Return False
        End If
        ' Only blank or numeric text gets the integer check. Blank text fails TryParse, "12"
        ' passes, and "1.5" fails, while non-numeric text such as "abc" is accepted as it is.
        If String.IsNullOrWhiteSpace(txtCONFIG.Text) OrElse IsNumeric(txtCONFIG.Text) Then
            Dim val As Integer = 0
            If Not Integer.TryParse(txtCONFIG.Text, val) Then
                MsgBox(DLLSessao.TraduzPalavra("Preencha o campo") + " '" + DLLSessao.TraduzPalavra("Configuração") + "' " + DLLSessao.TraduzPalavra("corretamente"), MsgBoxStyle.Exclamation)
                txtCONFIG.Focus()
                Return False
            End If
        End If
        Return True
    End Function

    Private Sub ExcluirItemLayout()
        ' A missing selection or the placeholder row cannot be deleted.
        If dgvGRADE.CurrentRow Is Nothing OrElse dgvGRADE.CurrentRow.Index = dgvGRADE.RowCount - 1 Then
            MsgBox(DLLSessao.TraduzPalavra("Selecione uma linha para excluir"), MsgBoxStyle.Exclamation)
            Return
        End If
        Dim id As Integer = dgvGRADE.CurrentRow.Cells("id").Value
        Dim resultado = _layout.ExcluirLayoutItem(id)
        Select Case resultado
            Case ResultadoExclusaoItemLayout.Sucesso
                ' Only this row is removed, without reloading the grid through AtualizarGrade.
                ' Results other than the two handled here show no message.
                dgvGRADE.Rows.RemoveAt(dgvGRADE.CurrentRow.Index)
            Case ResultadoExclusaoItemLayout.ErrodeExclusao
                MsgBox(DLLSessao.TraduzPalavra("Falha ao excluir o registro"), MsgBoxStyle.Exclamation)
        End Select
        MontarLinhaExemplo()
    End Sub

    Private Sub CarregarConfiguracaoItemLayout()
        If dgvGRADE.SelectedRows.Count = 0 Then Return
        Dim valorTipoCampo = dgvGRADE.SelectedRows(0).Cells("TipoCampo").Value
        If valorTipoCampo Is Nothing OrElse Not IsNumeric(valorTipoCampo) Then Return
        Dim valorConfig = dgvGRADE.SelectedRows(0).Cells("Valor").Value.ToString()

        ' The cell value is converted to Integer so it can match the combo box's Key values.
        cboCAMPO.SelectedValue = CInt(valorTipoCampo)
        txtCONFIG.Text = valorConfig

        If dgvGRADE.CurrentRow.Index = dgvGRADE.RowCount - 1 Then
            txtCONFIG.Text = ""
        End If
    End Sub
End Class
