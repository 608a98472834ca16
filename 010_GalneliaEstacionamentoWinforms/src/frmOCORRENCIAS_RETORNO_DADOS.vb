' Dialog for creating or editing one return-occurrence record, which is a name plus a list of
' items, each with a code, a description, a detail id and a status. Items are added, changed and
' removed only in the in-memory list `_dadosOcorrenciasRetorno.ListaRetornoItens`, through the
' item panel, and the grid shows that list via a BindingSource. Nothing is persisted until
' Concluir, which calls Incluir or Alterar depending on `_retornoId`. `_alteracao` and
' `_indiceLinha` together tell the OK button whether the panel is editing an existing row or
' appending a new one. To edit an existing record, `ListarOcorrenciasRetornoItens` has to run
' before Load binds the grid.
Option Strict On
Imports System.Data
Imports System.Text
Imports System.Windows.Forms
Imports Galnelia.Comum
Imports Galnelia.Comum.modPUBLICO

Public Class frmOCORRENCIAS_RETORNO_DADOS

    ''' <summary>
    ''' Record being edited; its item list is the single source shared by the grid, item validation
    ''' and the final save.
    ''' </summary>
    Private _dadosOcorrenciasRetorno As New OcorrenciasRetorno.DadosRetorno
    Private _ocorrenciasRetorno As New OcorrenciasRetorno(DLLSessao)
    Private _bindingSource As BindingSource
    ''' <summary>
    ''' Index into ListaRetornoItens of the item loaded into the panel; it matches the grid row
    ''' index because the grid is bound directly to that list.
    ''' </summary>
    Private _indiceLinha As Integer
    ''' <summary>
    ''' Zero means a new record, so the save inserts; any other value is the id of the record being
    ''' edited.
    ''' </summary>
    Private _retornoId As Integer
    ''' <summary>
    ''' True while the panel is editing an existing item; it selects the OK path and the
    ''' duplicate-code rule in ConsistirItem.
    ''' </summary>
    Private _alteracao As Boolean

    ''' <summary>
    ''' Fills the form for editing an existing record and disables Concluir when the user has an
    ''' Alterar restriction on this screen. It replaces the item list without rebinding, so the grid
    ''' only shows these items if Load's AtualizarGrade runs afterwards.
    ''' </summary>
    Public Sub ListarOcorrenciasRetornoItens(ByVal retornoId As Integer)
        Dim restricoes As New RestricoesCadastros(DLLSessao)
        _retornoId = retornoId
        Dim dadosOcorrenciasRetorno = _ocorrenciasRetorno.RetornarOcorrenciaRetorno(retornoId)

        txtNOME.Text = dadosOcorrenciasRetorno.Nome
        lblACAO.Text = DLLSessao.TraduzPalavra("Editar")
        _dadosOcorrenciasRetorno.ListaRetornoItens = _ocorrenciasRetorno.RetornarListaOcorrenciasRetornoItens(retornoId)
        btnCONCLUIR.Enabled = Not restricoes.VerificaRestricaoCadastro(DLLSessao.DadosUsuario.ID, RestricoesCadastros.TiposTelasCadastro.OcorrenciasDeRetorno, RestricoesCadastros.TiposAcao.Alterar)
    End Sub

    Public Sub New()
        InitializeComponent()
        AjustarTela()
    End Sub

    Private Sub AjustarTela()
        DLLSessao.TraduzTela(Me, ToolTipRetorno, False)
        Text = Text & " " & DLLSessao.TraduzPalavra("Ocorrências de Retorno")
        ' Keeps the action label 8 pixels to the right of the occurrences label, whatever width
        ' translation gave it.
        lblACAO.Left = lblOCORRENCIAS.Left + lblOCORRENCIAS.Width + 8
    End Sub

    ''' <summary>
    ''' Column names must match the item's property names; the grid must already be bound when this
    ''' runs, because the columns are generated from the data source.
    ''' </summary>
    Private Sub AjustarGrade()
        dgvGRADE.Columns("Id").Visible = False
        dgvGRADE.Columns("TipoSituacao").Visible = False
        dgvGRADE.Columns("DetalhamentoId").Visible = False
        dgvGRADE.Columns("Codigo").HeaderText = DLLSessao.TraduzPalavra("Código")
        dgvGRADE.Columns("Descricao").HeaderText = DLLSessao.TraduzPalavra("Descrição")
        dgvGRADE.Columns("DescricaoSituacao").HeaderText = DLLSessao.TraduzPalavra("Alterar Situação")
        dgvGRADE.Columns("Codigo").Width = 80
        dgvGRADE.Columns("DescricaoSituacao").Width = 140
    End Sub

    Private Sub AtualizarGrade()
        ' Rebuilt after every change so the grid re-reads the list, including items added or
        ' edited directly on the list.
        _bindingSource = New BindingSource(_dadosOcorrenciasRetorno.ListaRetornoItens, Nothing)
        dgvGRADE.DataSource = _bindingSource
    End Sub

    Private Sub SalvarOcorrenciaRetorno()
        If ConsistirDados() = False Then Exit Sub

        ' Copying `_retornoId` into the record is what makes Alterar target the loaded record, and
        ' leaves Id at 0 for Incluir.
        _dadosOcorrenciasRetorno.Id = _retornoId
        _dadosOcorrenciasRetorno.Nome = txtNOME.Text.Trim
        Dim resultado As OcorrenciasRetorno.ResultadoGravacaoOcorrencia

        If _retornoId = 0 Then
            resultado = _ocorrenciasRetorno.Incluir(_dadosOcorrenciasRetorno)
        Else
            resultado = _ocorrenciasRetorno.Alterar(_dadosOcorrenciasRetorno)
        End If

        TratarResultadoGravacao(resultado)
    End Sub

    Private Sub SalvarItem()
        Dim itemRetorno As New OcorrenciasRetorno.DadosRetornoItem

        If ConsistirItem() = False Then Exit Sub

        itemRetorno.Codigo = txtCODIGO.Text.Trim
        itemRetorno.Descricao = txtDESCRICAO.Text.Trim
        itemRetorno.DetalhamentoId = CInt(cboDETALHAMENTO.SelectedValue)
        ' The status combo's value goes through CByte before the enum conversion; the "(Nenhum)"
        ' detail row yields DetalhamentoId 0.
        itemRetorno.TipoSituacao = CType(CByte(cboSITUACAO.SelectedValue), Boletos.TipoStatus)
        ' Stores the translated status text so the grid can show it without another lookup.
        itemRetorno.DescricaoSituacao = DLLSessao.TraduzPalavra(RetornaDescricaoValorEnum(itemRetorno.TipoSituacao))
        _dadosOcorrenciasRetorno.ListaRetornoItens.Add(itemRetorno)
        ' Moves focus out of the panel before LimparCamposItem hides it.
        btnADICIONAR.Focus()

        LimparCamposItem()
        AtualizarGrade()
    End Sub
    ''' <summary>
    ''' Overwrites the item at `_indiceLinha` in place. `_alteracao` stays True afterwards until
    ''' Adicionar or ConsistirDados resets it.
    ''' </summary>
    Private Sub AlterarItem()
        If ConsistirItem() = False Then Exit Sub

        _dadosOcorrenciasRetorno.ListaRetornoItens(_indiceLinha).Codigo = txtCODIGO.Text.Trim
        _dadosOcorrenciasRetorno.ListaRetornoItens(_indiceLinha).Descricao = txtDESCRICAO.Text.Trim
        _dadosOcorrenciasRetorno.ListaRetornoItens(_indiceLinha).DetalhamentoId = CInt(cboDETALHAMENTO.SelectedValue)
        _dadosOcorrenciasRetorno.ListaRetornoItens(_indiceLinha).TipoSituacao = CType(CByte(cboSITUACAO.SelectedValue), Boletos.TipoStatus)
        _dadosOcorrenciasRetorno.ListaRetornoItens(_indiceLinha).DescricaoSituacao = DLLSessao.TraduzPalavra(RetornaDescricaoValorEnum(_dadosOcorrenciasRetorno.ListaRetornoItens(_indiceLinha).TipoSituacao))
        btnADICIONAR.Focus()

        LimparCamposItem()
        AtualizarGrade()
    End Sub

    Private Sub ExcluirItem()
        If VerificarRegistroSelecionado() = False Then Exit Sub
        Dim row As DataGridViewRow

        ' Removing through the BindingSource also removes the item from ListaRetornoItens, so a
        ' later save no longer includes it.
        For Each row In dgvGRADE.SelectedRows
            _bindingSource.RemoveAt(row.Index)
        Next
        ' An item loaded in the panel may have been deleted or shifted, so the panel is cleared
        ' and edit mode ends.
        If _alteracao Then
            LimparCamposItem()
            _alteracao = False
        End If
    End Sub

    Private Sub CarregarItem()
        If VerificarRegistroSelecionado() = False Then Exit Sub

        ' Only the first selected row is loaded; its grid index doubles as the list index.
        _indiceLinha = dgvGRADE.SelectedRows(0).Index
        txtCODIGO.Text = _dadosOcorrenciasRetorno.ListaRetornoItens(_indiceLinha).Codigo
        txtDESCRICAO.Text = _dadosOcorrenciasRetorno.ListaRetornoItens(_indiceLinha).Descricao
        cboSITUACAO.SelectedValue = _dadosOcorrenciasRetorno.ListaRetornoItens(_indiceLinha).TipoSituacao
        cboDETALHAMENTO.SelectedValue = _dadosOcorrenciasRetorno.ListaRetornoItens(_indiceLinha).DetalhamentoId
        _alteracao = True
        pnlITEM.Visible = True
        txtCODIGO.Focus()
    End Sub

    Private Sub LimparCamposItem()
        txtCODIGO.Clear()
        txtDESCRICAO.Clear()
        ' Resets both combos to their first entries, which for details is the "(Nenhum)" row
        ' inserted by ListarDetalhamentoOcorrencias.
        cboSITUACAO.SelectedIndex = 0
        If cboDETALHAMENTO.Items.Count > 0 Then cboDETALHAMENTO.SelectedIndex = 0
        pnlITEM.Visible = False
    End Sub

    ''' <summary>
    ''' Validates the panel fields in order, stopping at the first failure with a translated message
    ''' and focus on the offending control; returns True only when every check passes.
    ''' </summary>
    Private Function ConsistirItem() As Boolean
        Dim stbInvalido As New StringBuilder
        Dim consulta As New Consultas(DLLSessao)
        Dim codigoDeOutroItem As Boolean

        If String.IsNullOrWhiteSpace(txtCODIGO.Text) Then
            stbInvalido.Append(DLLSessao.TraduzPalavra("Preencha o campo"))
            stbInvalido.Append(" ")
            stbInvalido.Append(DLLSessao.TraduzPalavra("código"))
            stbInvalido.Append(" ")
            stbInvalido.Append(DLLSessao.TraduzPalavra("corretamente"))
            MsgBox(stbInvalido.ToString, MsgBoxStyle.Exclamation)
            txtCODIGO.Focus()
            Return False
        End If
        If String.IsNullOrWhiteSpace(txtDESCRICAO.Text) Then
            stbInvalido.Append(DLLSessao.TraduzPalavra("Preencha o campo"))
            stbInvalido.Append(" ")
            stbInvalido.Append(DLLSessao.TraduzPalavra("descrição"))
            stbInvalido.Append(" ")
            stbInvalido.Append(DLLSessao.TraduzPalavra("corretamente"))
            MsgBox(stbInvalido.ToString, MsgBoxStyle.Exclamation)
            txtDESCRICAO.Focus()
            Return False
        End If
        If consulta.TestaAntiSQLInjection(txtDESCRICAO.Text) Then
            stbInvalido.Append(DLLSessao.TraduzPalavra("O campo"))
            stbInvalido.Append(" ")
            stbInvalido.Append(DLLSessao.TraduzPalavra("descrição"))
            stbInvalido.Append(" ")
            stbInvalido.AppendLine(DLLSessao.TraduzPalavra("contém caracteres inválidos"))
            stbInvalido.AppendLine(MsgCaracteresInvalidos)
            MsgBox(stbInvalido.ToString, MsgBoxStyle.Exclamation)
            txtDESCRICAO.Focus()
            Return False
        End If
        If cboDETALHAMENTO.SelectedIndex = -1 Then
            stbInvalido.Append(DLLSessao.TraduzPalavra("Preencha o campo"))
            stbInvalido.Append(" ")
            stbInvalido.Append(DLLSessao.TraduzPalavra("Tabela de Detalhamento"))
            stbInvalido.Append(" ")
            stbInvalido.Append(DLLSessao.TraduzPalavra("corretamente"))
            MsgBox(stbInvalido.ToString, MsgBoxStyle.Exclamation)
            cboDETALHAMENTO.Focus()
            Return False
        End If


        ' AndAlso binds tighter than OrElse, so the rejection below is (code exists and adding) or
        ' (editing and the code belongs to another item). Example: editing row 2 whose code is "5"
        ' and keeping "5" passes. Changing it to "7" when another row has "7" fails. Adding "7"
        ' fails too.
        Dim existeCodigo As Boolean = _dadosOcorrenciasRetorno.ListaRetornoItens.Any(Function(x) x.Codigo = txtCODIGO.Text)
        If existeCodigo AndAlso _alteracao AndAlso _dadosOcorrenciasRetorno.ListaRetornoItens(_indiceLinha).Codigo <> txtCODIGO.Text Then
            codigoDeOutroItem = True
        End If
        If existeCodigo AndAlso _alteracao = False OrElse codigoDeOutroItem Then
            MsgBox(DLLSessao.TraduzPalavra("Já existe um código cadastrado com essa descrição"), MsgBoxStyle.Exclamation)
            txtCODIGO.Focus()
            Return False
        End If

        Return True
    End Function

    ''' <summary>
    ''' Requires at least one item before the name is checked; with an empty list it opens the panel
    ''' in add mode so the user can enter one.
    ''' </summary>
    Private Function ConsistirDados() As Boolean
        Dim stbInvalido As New StringBuilder

        If _dadosOcorrenciasRetorno.ListaRetornoItens.Count = 0 Then
            MsgBox(DLLSessao.TraduzPalavra("Preencha ao menos uma ocorrência de retorno"), MsgBoxStyle.Exclamation)
            pnlITEM.Visible = True
            _alteracao = False
            txtCODIGO.Focus()
            Return False
        End If

        If String.IsNullOrWhiteSpace(txtNOME.Text) Then
            stbInvalido.Append(DLLSessao.TraduzPalavra("Preencha o campo"))
            stbInvalido.Append(" ")
            stbInvalido.Append(DLLSessao.TraduzPalavra("nome"))
            stbInvalido.Append(" ")
            stbInvalido.Append(DLLSessao.TraduzPalavra("corretamente"))
            MsgBox(stbInvalido.ToString, MsgBoxStyle.Exclamation)
            txtNOME.Focus()
            Return False
        End If

        Return True
    End Function

    Private Sub CentralizarPaneis()
        CentralizaObjeto(pnlITEM, Me)
    End Sub

    Private Function VerificarRegistroSelecionado() As Boolean
        If dgvGRADE.SelectedRows.Count = 0 Then
            Return False
        End If
        Return True
    End Function

    ''' <summary>
    ''' Only the three cases below are handled; any other result shows nothing and leaves the form
    ''' open.
    ''' </summary>
    Private Sub TratarResultadoGravacao(ByVal resultado As OcorrenciasRetorno.ResultadoGravacaoOcorrencia)
        Dim stbInvalido As New StringBuilder

        Select Case resultado
            Case OcorrenciasRetorno.ResultadoGravacaoOcorrencia.ExisteNomeCadastrado
                stbInvalido.Append(DLLSessao.TraduzPalavra("Já existe um"))
                stbInvalido.Append(" ")
                stbInvalido.Append(DLLSessao.TraduzPalavra("nome"))
                stbInvalido.Append(" ")
                stbInvalido.Append(DLLSessao.TraduzPalavra("cadastrado com essa descrição"))
                MsgBox(stbInvalido.ToString, MsgBoxStyle.Exclamation)
                txtNOME.Focus()
            Case OcorrenciasRetorno.ResultadoGravacaoOcorrencia.inValido
                stbInvalido.Append(DLLSessao.TraduzPalavra("O campo"))
                stbInvalido.Append(" ")
                stbInvalido.Append(DLLSessao.TraduzPalavra("nome"))
                stbInvalido.Append(" ")
                stbInvalido.AppendLine(DLLSessao.TraduzPalavra("contém caracteres inválidos"))
                stbInvalido.AppendLine(MsgCaracteresInvalidos)
                MsgBox(stbInvalido.ToString, MsgBoxStyle.Exclamation)
                txtNOME.Focus()
            Case OcorrenciasRetorno.ResultadoGravacaoOcorrencia.Sucesso
                ' On success the list form's grid is refreshed through its default instance before
                ' this dialog closes.
                frmOCORRENCIAS_RETORNO.AtualizarGrade()
                Close()
        End Select
    End Sub

    Private Sub ListarDetalhamentoOcorrencias()
        Dim ocorrenciasDetalhamento As New OcorrenciasDetalhamento(DLLSessao)
        Dim tabelaDetalhamentoOcorrencia As DataTable = ocorrenciasDetalhamento.ListarDetalhamentos()

        ' Prepends a "(Nenhum)" row with id 0 so an item can have no detail; the table returned by
        ' ListarDetalhamentos must have "id" and "nome" columns.
        Dim newRow As DataRow = tabelaDetalhamentoOcorrencia.NewRow()
        newRow("id") = 0
        newRow("nome") = "(" & DLLSessao.TraduzPalavra("Nenhum") & ")"
        tabelaDetalhamentoOcorrencia.Rows.InsertAt(newRow, 0)

        ' Display and value members are set before DataSource so the combo binds with the right
        ' columns.
        cboDETALHAMENTO.DisplayMember = "nome"
        cboDETALHAMENTO.ValueMember = "id"
        cboDETALHAMENTO.DataSource = tabelaDetalhamentoOcorrencia
    End Sub

    Private Sub ListarTipoSituacao()
        Dim tabelaTipoSituacao As DataTable = _ocorrenciasRetorno.ListarTipoSituacao()

        cboSITUACAO.DisplayMember = "descricao"
        cboSITUACAO.ValueMember = "id"
        cboSITUACAO.DataSource = tabelaTipoSituacao
    End Sub

#Region "Form"

    ''' <summary>
    ''' Binding comes before AjustarGrade because the columns it adjusts exist only after binding;
    ''' the combos are filled last, before the user can open the panel.
    ''' </summary>
    Private Sub frmOCORRENCIAS_RETORNO_DADOS_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        AtualizarGrade()
        AjustarGrade()
        CentralizarPaneis()
        ListarTipoSituacao()
        ListarDetalhamentoOcorrencias()
    End Sub

    ''' <summary>
    ''' Keeps the item panel centred whenever the form size changes.
    ''' </summary>
    Private Sub frmOCORRENCIAS_RETORNO_DADOS_Resize(sender As Object, e As EventArgs) Handles MyBase.Resize
        CentralizarPaneis()
    End Sub

#End Region

#Region "Botoes"

    ''' <summary>
    ''' Opens the panel in add mode; the fields are not cleared here, since closing paths already
    ''' call LimparCamposItem.
    ''' </summary>
    Private Sub btnADICIONAR_Click(sender As Object, e As EventArgs) Handles btnADICIONAR.Click
        pnlITEM.Visible = True
        _alteracao = False
        txtCODIGO.Focus()
    End Sub

    ''' <summary>
    ''' Enter loads the selected item into the panel and Delete removes the selected rows, matching
    ''' the Alterar and Excluir buttons.
    ''' </summary>
    Private Sub dgvGRADE_KeyDown(sender As Object, e As KeyEventArgs) Handles dgvGRADE.KeyDown
        Select Case e.KeyCode
            Case Keys.Enter
                CarregarItem()
            Case Keys.Delete
                ExcluirItem()
        End Select
    End Sub

    ''' <summary>
    ''' The panel is shared by add and edit, so the mode flag set by Adicionar or CarregarItem picks
    ''' the action.
    ''' </summary>
    Private Sub btnOK_Click(sender As Object, e As EventArgs) Handles btnOK.Click
        If _alteracao Then
            AlterarItem()
        Else
            SalvarItem()
        End If
    End Sub

    ''' <summary>
    ''' Only this button writes to storage; every item change before it exists only in memory.
    ''' </summary>
    Private Sub btnCONCLUIR_Click(sender As Object, e As EventArgs) Handles btnCONCLUIR.Click  'Salvar
        SalvarOcorrenciaRetorno()
    End Sub

    Private Sub btnALTERAR_Click(sender As Object, e As EventArgs) Handles btnALTERAR.Click
        CarregarItem()
    End Sub

    ''' <summary>
    ''' Hides the panel and discards its unsaved input; the in-memory list is untouched.
    ''' </summary>
    Private Sub btnFECHAR_Click(sender As Object, e As EventArgs) Handles btnFECHAR.Click
        LimparCamposItem()
    End Sub

    ''' <summary>
    ''' Closes without saving, so all in-memory item changes are lost.
    ''' </summary>
    Private Sub btnCANCELAR_Click(sender As Object, e As EventArgs) Handles btnCANCELAR.Click
        Me.Close()
    End Sub

    Private Sub btnEXCLUIR_Click(sender As Object, e As EventArgs) Handles btnEXCLUIR.Click
        ExcluirItem()
    End Sub

#End Region

#Region "Textos"

    ''' <summary>
    ''' Rewritten through Somente_Numeros and TiraZerosEsquerda when the field loses focus, so
    ''' validation and storage see the normalized code rather than the raw text.
    ''' </summary>
    Private Sub txtCODIGO_LostFocus(sender As Object, e As EventArgs) Handles txtCODIGO.LostFocus
        txtCODIGO.Text = modPUBLICO.TiraZerosEsquerda(modPUBLICO.Somente_Numeros(txtCODIGO.Text))
    End Sub

#End Region

#Region "Grade"

    ''' <summary>
    ''' Double-clicking a cell does the same as Alterar and loads the selected row for editing.
    ''' </summary>
    Private Sub dgvGRADE_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgvGRADE.CellDoubleClick
        CarregarItem()
    End Sub

#End Region

#Region "Ajuda"
    ''' <summary>
    ''' Opens the help topic identified by this key.
    ''' </summary>
    Private Sub btnHELP_Click(sender As Object, e As EventArgs) Handles btnHELP.Click
        DLLSessao.AbrirAjudaEspecifica("ocorrencias_retorno")
    End Sub

#End Region

End Class
