' A dialog for editing a custom report's SQL command and choosing a data type for each parameter
' found in it. InformarDados builds a fresh working copy from the caller's data, parses the
' command into it and copies the caller's parameter types across by name. Typing in the text box
' marks the command as changed. When the box loses focus, the command is parsed again and the
' parameter grid is rebuilt, or the parse error is shown and the command is marked invalid.
' Concluir validates first and only then writes the working SQL data back to the caller's object;
' Cancelar closes without writing anything.
Imports Galnelia.Comum.RelatoriosPersonalizados
Imports Galnelia.DBA


Public Class frmREL_PERSONALIZADOS_DADOS_SQL

    Private _alterouComandoSql As Boolean
    Private _ehComandoSqlValido As Boolean
    ''' <summary>
    ''' Default working copy. If InformarDados is never called, _dadosOriginais stays Nothing and
    ''' Concluir writes nothing back.
    ''' </summary>
    Private _dadosRelatorio As New DadosRelatorioPersonalizado() With {
                .DadosSql = New DadosSql(DLLSessao)
    }
    Private _dadosOriginais As DadosRelatorioPersonalizado

    Public Sub InformarDados(dados As DadosRelatorioPersonalizado)
        _dadosOriginais = dados
        ' Edits go to a new instance, so the caller's object stays unchanged unless Concluir
        ' succeeds.
        _dadosRelatorio = New DadosRelatorioPersonalizado() With {
                .DadosSql = New DadosSql(DLLSessao)
        }
        If Not String.IsNullOrEmpty(dados.DadosSql.ComandoSql) Then
            _dadosRelatorio.DadosSql.InformarComandoSql(dados.DadosSql.ComandoSql)
        End If

        ' Parameters come from parsing the command, not from the caller's list. A caller parameter
        ' with no parsed match is ignored, and a parsed parameter with no caller match keeps its
        ' default type.
        For Each p In dados.DadosSql.Parametros
            Dim nome = p.Nome
            Dim parametro = _dadosRelatorio.DadosSql.Parametros.FirstOrDefault(Function(x) x.Nome = nome)
            If parametro IsNot Nothing Then
                parametro.Tipo = p.Tipo
            End If
        Next

        ' Setting Text raises TextChanged, which sets the changed flag, so the flag is reset only
        ' after this line.
        txtSQL.Text = _dadosRelatorio.DadosSql.ComandoSql

        AtualizarGradeParametros()
        _alterouComandoSql = False
        _ehComandoSqlValido = True
    End Sub

    Private Sub frmREL_PERSONALIZADOS_SQL_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        AjustarTela()
    End Sub

    Private Sub txtSQL_TextChanged(sender As Object, e As EventArgs) Handles txtSQL.TextChanged
        _alterouComandoSql = True
    End Sub

    Private Sub txtSQL_LostFocus(sender As Object, e As EventArgs) Handles txtSQL.LostFocus
        AtualizarParametros()
    End Sub

    Private Sub btnCONCLUIR_Click(sender As Object, e As EventArgs) Handles btnCONCLUIR.Click
        If Not ConsistirDados() Then
            Exit Sub
        End If

        If _dadosOriginais IsNot Nothing Then _dadosOriginais.DadosSql = _dadosRelatorio.DadosSql
        Me.Close()
    End Sub

    Private Sub btnCANCELAR_Click(sender As Object, e As EventArgs) Handles btnCANCELAR.Click
        Me.Close()
    End Sub

    Private Sub btnHELP_Click(sender As Object, e As EventArgs) Handles btnHELP.Click
        DLLSessao.AbrirAjudaEspecifica("relatorios_personalizados_cadastro.html")
    End Sub

#Region "Metodos privados"
    Private Sub AjustarTela()
        Me.Location = New Drawing.Point(50, 65)
        DLLSessao.TraduzTela(Me, ToolTip1)

        lblSUBTITULO.Left = lblTITULO.Right + 6
    End Sub

    Private Sub AtualizarGradeParametros()
        ' The combo column is added by hand on each rebuild, so the previous one is removed before
        ' rebinding to avoid duplicates. On the first call the grid has no columns yet.
        If dgvPARAMETROS.Columns.Count > 0 Then dgvPARAMETROS.Columns.Remove("ComboTipo")

        dgvPARAMETROS.DataSource = _dadosRelatorio.DadosSql.Parametros
        dgvPARAMETROS.Columns("Nome").HeaderText = DLLSessao.TraduzPalavra("Nome")
        dgvPARAMETROS.Columns("Nome").ReadOnly = True
        dgvPARAMETROS.Columns("Nome").Width = 250
        ' The raw Tipo column is hidden. The combo column edits the same property through
        ' DataPropertyName and shows translated descriptions instead.
        dgvPARAMETROS.Columns("Tipo").Visible = False

        Dim comboColuna = New DataGridViewComboBoxColumn
        comboColuna.DataSource = CriarDatatableTiposDeCampo()
        comboColuna.DisplayMember = "descricao"
        comboColuna.ValueMember = "tipo"
        comboColuna.Name = "ComboTipo"
        comboColuna.DataPropertyName = "Tipo"
        comboColuna.HeaderText = DLLSessao.TraduzPalavra("Tipo")

        dgvPARAMETROS.Columns.Add(comboColuna)
    End Sub

    ''' <summary>
    ''' Each row pairs a TiposCampos value with its translated label. Logico shows two translated
    ''' words joined by a slash.
    ''' </summary>
    Private Function CriarDatatableTiposDeCampo() As DataTable
        Dim table As New DataTable()

        table.Columns.Add("tipo", GetType(TiposCampos))
        table.Columns.Add("descricao", GetType(String))
        table.Rows.Add(TiposCampos.Texto, DLLSessao.TraduzPalavra("Texto"))
        table.Rows.Add(TiposCampos.Data, DLLSessao.TraduzPalavra("Data"))
        table.Rows.Add(TiposCampos.Numero, DLLSessao.TraduzPalavra("Inteiro"))
        table.Rows.Add(TiposCampos.Decimal, DLLSessao.TraduzPalavra("Decimal"))
        table.Rows.Add(TiposCampos.Logico, DLLSessao.TraduzPalavra("Sim") + "/" + DLLSessao.TraduzPalavra("Não"))

        Return table
    End Function

    Private Function ConsistirDados() As Boolean
        ' Fails when the last parse reported an error or when the stored command is empty.
        If (Not _ehComandoSqlValido OrElse String.IsNullOrEmpty(_dadosRelatorio.DadosSql.ComandoSql)) Then
            MsgBox(DLLSessao.TraduzPalavra("Preencha o campo") & " " & DLLSessao.TraduzPalavra("Comando SQL") & " " & DLLSessao.TraduzPalavra("corretamente"), MsgBoxStyle.Exclamation)
            txtSQL.Focus()
            Return False
        End If

        Return True
    End Function

    Private Sub AtualizarParametros()
        ' Nothing is parsed again unless the text changed since the last parse, so leaving the box
        ' with no edit keeps the grid as it is.
        If Not _alterouComandoSql Then Exit Sub
        _alterouComandoSql = False
        ' An empty or Nothing result means the command parsed successfully.
        Dim mensagemErro = _dadosRelatorio.DadosSql.InformarComandoSql(txtSQL.Text)
        If String.IsNullOrEmpty(mensagemErro) Then
            AtualizarGradeParametros()
            _ehComandoSqlValido = True
        Else
            MsgBox(mensagemErro, MsgBoxStyle.Exclamation)
            _ehComandoSqlValido = False
        End If
    End Sub

#End Region

End Class
