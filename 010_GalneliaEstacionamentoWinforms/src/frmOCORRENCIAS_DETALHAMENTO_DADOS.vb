' Edits one occurrence detailing (a name plus a list of code/description items) and saves it
' through the shared OcorrenciasDetalhamento object. Items live in memory in
' _dadosDetalhamentos.ListaDetalhamentoItens, which the grid shows through a BindingSource; a
' single panel, pnlITEM, is used both to add and to edit items, and _alteracao with
' _indiceLinhaSelecionada tells btnOK which path to take. ListarDetalhamentoItens loads an
' existing record; without it _detalhamentoId stays 0 and saving inserts a new one. A successful
' save refreshes the grid of the frmOCORRENCIAS_DETALHAMENTO default instance and closes this
' form.
Imports System.Text
Imports Galnelia.Comum.OcorrenciasDetalhamento
Imports Galnelia.Comum

Public Class frmOCORRENCIAS_DETALHAMENTO_DADOS

#Region "Propriedades"
    ''' <summary>
    ''' Record being edited; its item list is the grid's data source, so item edits change exactly
    ''' what SalvarDetalhamento sends.
    ''' </summary>
    Dim _dadosDetalhamentos As DadosDetalhamento = New DadosDetalhamento
    Dim _detalhamento As Comum.OcorrenciasDetalhamento = New Comum.OcorrenciasDetalhamento(modPRINCIPAL.DLLSessao)
    Dim _bindingSource As BindingSource
    ''' <summary>
    ''' Grid row index saved by CarregarItem and used as an index into the item list by AlterarItem
    ''' and ConsistirItem, since the grid is bound to that list.
    ''' </summary>
    Dim _indiceLinhaSelecionada As Integer
    ''' <summary>
    ''' Zero means a new detailing (Incluir); any other value is the record to update (Alterar).
    ''' </summary>
    Dim _detalhamentoId As Integer
    ''' <summary>
    ''' True after CarregarItem loads a row for editing; btnADICIONAR and an empty-list save reset
    ''' it, so btnOK adds instead of editing.
    ''' </summary>
    Dim _alteracao As Boolean
#End Region

    Public Sub New()
        InitializeComponent()
        AjustarTela()
    End Sub

#Region "Métodos"

    ''' <summary>
    ''' Call before the form loads: Load binds the grid to the item list, and this method replaces
    ''' that list with the stored items.
    ''' </summary>
    Public Sub ListarDetalhamentoItens(detalhamentoId As Integer)

        Dim restricao As New Galnelia.Comum.RestricoesCadastros(DLLSessao)

        _detalhamentoId = detalhamentoId

        Dim dados As DadosDetalhamento = _detalhamento.RetornarDetalhamento(detalhamentoId)
        txtNOME.Text = dados.Nome

        lblACAO.Text = modPRINCIPAL.DLLSessao.TraduzPalavra("Editar")

        _dadosDetalhamentos.ListaDetalhamentoItens = _detalhamento.RetornarListaDetalhamentoItens(detalhamentoId)

        ' Concluir is enabled only when VerificaRestricaoCadastro returns False for the edit
        ' action on this screen.
        btnCONCLUIR.Enabled = Not restricao.VerificaRestricaoCadastro(DLLSessao.DadosUsuario.ID, Galnelia.Comum.RestricoesCadastros.TiposTelasCadastro.DetalhamentoOcorrencias, Galnelia.Comum.RestricoesCadastros.TiposAcao.Editar)

    End Sub

    Private Sub AjustarTela()
        DLLSessao.TraduzTela(Me, ToolTipDetalhamento)
        Me.Text &= " " & DLLSessao.TraduzPalavra("Detalhamento de Ocorrências")
        ' Runs after TraduzTela, so lblACAO sits 8 pixels right of lblOCORRENCIAS at its
        ' translated width.
        lblACAO.Left = lblOCORRENCIAS.Left + lblOCORRENCIAS.Width + 8
    End Sub

    ''' <summary>
    ''' Column names come from the bound item properties, so this must run after AtualizarGrade, as
    ''' Load does.
    ''' </summary>
    Private Sub AjustarGrade()
        dgvGRADE.Columns("Id").Visible = False
        dgvGRADE.Columns("Codigo").HeaderText = DLLSessao.TraduzPalavra("Código")
        dgvGRADE.Columns("Descricao").HeaderText = DLLSessao.TraduzPalavra("Descrição")
        dgvGRADE.Columns("Codigo").Width = 120
    End Sub

    Private Sub AtualizarGrade()
        ' A new BindingSource each time makes the grid reread the list after items were added or
        ' changed in place.
        _bindingSource = New BindingSource(_dadosDetalhamentos.ListaDetalhamentoItens, Nothing)
        Me.dgvGRADE.DataSource = _bindingSource
    End Sub

    ''' <summary>
    ''' Validates first, then copies the id and trimmed name into the record before choosing insert
    ''' or update.
    ''' </summary>
    Private Sub SalvarDetalhamento()

        If Not ConsistirDados() Then Return

        _dadosDetalhamentos.Id = _detalhamentoId
        _dadosDetalhamentos.Nome = txtNOME.Text.Trim()

        Dim resultado As ResultadoGravacaoDetalhamento

        If _detalhamentoId = 0 Then
            resultado = _detalhamento.Incluir(_dadosDetalhamentos)
        Else
            resultado = _detalhamento.Alterar(_dadosDetalhamentos)
        End If

        TratarResultadoGravacao(resultado)

    End Sub

    ''' <summary>
    ''' The new item gets only Codigo and Descricao here; no Id is set.
    ''' </summary>
    Private Sub IncluirItem()
        Dim item As DadosDetalhamentoItem = New DadosDetalhamentoItem

        If Not ConsistirItem() Then Return

        item.Codigo = txtCODIGO.Text.Trim()
        item.Descricao = txtDESCRICAO.Text.Trim()

        _dadosDetalhamentos.ListaDetalhamentoItens.Add(item)

        Me.btnADICIONAR.Focus()

        LimparCamposItem()
        AtualizarGrade()
    End Sub

    ''' <summary>
    ''' Overwrites the item at the index saved by CarregarItem, then hides the panel and rebinds.
    ''' </summary>
    Private Sub AlterarItem()

        If Not ConsistirItem() Then Return

        _dadosDetalhamentos.ListaDetalhamentoItens(_indiceLinhaSelecionada).Codigo = txtCODIGO.Text.Trim()
        _dadosDetalhamentos.ListaDetalhamentoItens(_indiceLinhaSelecionada).Descricao = txtDESCRICAO.Text.Trim()

        Me.btnADICIONAR.Focus()

        LimparCamposItem()
        AtualizarGrade()
    End Sub

    Private Sub ExcluirItem()

        If Not VerificarRegistroSelecionado() Then Return

        ' Removing through the BindingSource also removes the item from the underlying list that
        ' is later saved.
        For Each row As DataGridViewRow In Me.dgvGRADE.SelectedRows
            _bindingSource.RemoveAt(row.Index)
        Next

    End Sub

    ''' <summary>
    ''' Only the first selected row is loaded; setting _alteracao makes the next btnOK an edit.
    ''' </summary>
    Private Sub CarregarItem()

        If Not VerificarRegistroSelecionado() Then Return

        _indiceLinhaSelecionada = dgvGRADE.SelectedRows(0).Index

        txtCODIGO.Text = _dadosDetalhamentos.ListaDetalhamentoItens(_indiceLinhaSelecionada).Codigo
        txtDESCRICAO.Text = _dadosDetalhamentos.ListaDetalhamentoItens(_indiceLinhaSelecionada).Descricao
        _alteracao = True

        pnlITEM.Visible = True
        txtCODIGO.Focus()

    End Sub

    Private Sub LimparCamposItem()

        txtCODIGO.Clear()
        txtDESCRICAO.Clear()


        ' Hiding the panel ends the add or edit session; _alteracao is left as it is.
        pnlITEM.Visible = False

    End Sub

    ''' <summary>
    ''' Checks run in order and the first failure shows its message, focuses the field and returns
    ''' False.
    ''' </summary>
    Private Function ConsistirItem() As Boolean

        Dim mensagem As New StringBuilder()
        Dim consulta As Consultas = New Consultas(DLLSessao)
        Dim edicaoMesmoNome As Boolean

        If String.IsNullOrWhiteSpace(txtCODIGO.Text) Then
            mensagem.Append(DLLSessao.TraduzPalavra("Preencha o campo"))
            mensagem.Append(" ")
            mensagem.Append(DLLSessao.TraduzPalavra("código"))
            mensagem.Append(" ")
            mensagem.Append(DLLSessao.TraduzPalavra("corretamente"))

            MsgBox(mensagem.ToString, MsgBoxStyle.Exclamation)
            txtCODIGO.Focus()
            Return False
        End If

        If (String.IsNullOrWhiteSpace(txtDESCRICAO.Text)) Then
            mensagem.Append(DLLSessao.TraduzPalavra("Preencha o campo"))
            mensagem.Append(" ")
            mensagem.Append(DLLSessao.TraduzPalavra("descrição"))
            mensagem.Append(" ")
            mensagem.Append(DLLSessao.TraduzPalavra("corretamente"))

            MsgBox(mensagem.ToString, MsgBoxStyle.Exclamation)
            txtDESCRICAO.Focus()
            Return False
        End If

        ' Only the description is checked here; a True result from TestaAntiSQLInjection rejects
        ' the item.
        If consulta.TestaAntiSQLInjection(txtDESCRICAO.Text) Then

            mensagem.Append(DLLSessao.TraduzPalavra("O campo"))
            mensagem.Append(" ")
            mensagem.Append(DLLSessao.TraduzPalavra("descrição"))
            mensagem.Append(" ")
            mensagem.AppendLine(DLLSessao.TraduzPalavra("contém caracteres inválidos"))
            mensagem.AppendLine(modPRINCIPAL.MsgCaracteresInvalidos())

            MsgBox(mensagem.ToString(), MsgBoxStyle.Exclamation)
            txtDESCRICAO.Focus()

            Return False
        End If

        ' Compares the raw, untrimmed text with every item's code, including the item being
        ' edited.
        Dim jaExisteNome = _dadosDetalhamentos.ListaDetalhamentoItens.Any(Function(x) x.Codigo = txtCODIGO.Text)


        ' While editing, a match is a conflict only when the code changed. Example: editing an
        ' item whose code is "7" to "15" while another item already has "15" is rejected; saving
        ' "7" unchanged passes.
        If jaExisteNome AndAlso _alteracao AndAlso _dadosDetalhamentos.ListaDetalhamentoItens(_indiceLinhaSelecionada).Codigo <> txtCODIGO.Text Then
            edicaoMesmoNome = True
        End If

        If (jaExisteNome AndAlso Not _alteracao) OrElse edicaoMesmoNome = True Then
            MsgBox(DLLSessao.TraduzPalavra("Já existe um código cadastrado com essa descrição"), MsgBoxStyle.Exclamation)
            txtCODIGO.Focus()
            Return False
        End If

        Return True
    End Function

    ''' <summary>
    ''' Items are checked before the name; an empty list opens the panel in add mode so the user can
    ''' enter one.
    ''' </summary>
    Private Function ConsistirDados() As Boolean

        Dim mensagem As New StringBuilder()

        If _dadosDetalhamentos.ListaDetalhamentoItens.Count = 0 Then
            MsgBox(DLLSessao.TraduzPalavra("Preencha ao menos um detalhamento de ocorrência"), MsgBoxStyle.Exclamation)
            pnlITEM.Visible = True
            _alteracao = False
            txtCODIGO.Focus()
            Return False
        End If

        If String.IsNullOrWhiteSpace(txtNOME.Text) Then
            mensagem.Append(DLLSessao.TraduzPalavra("Preencha o campo"))
            mensagem.Append(" ")
            mensagem.Append(DLLSessao.TraduzPalavra("nome"))
            mensagem.Append(" ")
            mensagem.Append(DLLSessao.TraduzPalavra("corretamente"))

            MsgBox(mensagem.ToString, MsgBoxStyle.Exclamation)
            txtNOME.Focus()
            Return False
        End If

        Return True

    End Function

    Private Sub CentralizarPaneis()
        modPRINCIPAL.CentralizaObjeto(pnlITEM, Me)
    End Sub

    Private Function VerificarRegistroSelecionado() As Boolean

        If dgvGRADE.SelectedRows.Count = 0 Then Return False

        Return True

    End Function

    ''' <summary>
    ''' Any result other than the three handled leaves the form open with no message.
    ''' </summary>
    Private Sub TratarResultadoGravacao(resultado As ResultadoGravacaoDetalhamento)

        Dim mensagem As New StringBuilder()

        Select Case resultado

            Case ResultadoGravacaoDetalhamento.NomeJaExiste

                mensagem.Append(DLLSessao.TraduzPalavra("Já existe um"))
                mensagem.Append(" ")
                mensagem.Append(DLLSessao.TraduzPalavra("nome"))
                mensagem.Append(" ")
                mensagem.Append("com essa descrição")
                MsgBox(mensagem.ToString(), MsgBoxStyle.Exclamation)
                txtNOME.Focus()

            Case ResultadoGravacaoDetalhamento.NomeComCaracteresInvalidos

                mensagem.Append(DLLSessao.TraduzPalavra("O campo"))
                mensagem.Append(" ")
                mensagem.Append(DLLSessao.TraduzPalavra("nome"))
                mensagem.Append(" ")
                mensagem.AppendLine("contém caracteres inválidos")
                mensagem.AppendLine(modPRINCIPAL.MsgCaracteresInvalidos())

                MsgBox(mensagem.ToString(), MsgBoxStyle.Exclamation)
                txtNOME.Focus()

            Case ResultadoGravacaoDetalhamento.OK

                ' Refreshes the list form before closing so it shows the saved record.
                My.Forms.frmOCORRENCIAS_DETALHAMENTO.AtualizarGrade()
                Me.Close()

        End Select

    End Sub

#End Region

#Region "Eventos"

    Private Sub frmOCORRENCIAS_DETALHAMENTO_DADOS_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        AtualizarGrade()
        AjustarGrade()
        CentralizarPaneis()
    End Sub

    Private Sub frmOCORRENCIAS_DETALHAMENTO_DADOS_Resize(sender As Object, e As EventArgs) Handles Me.Resize
        ' Keeps the item panel centred when the form size changes.
        CentralizarPaneis()
    End Sub

    Private Sub btnADICIONAR_Click(sender As Object, e As EventArgs) Handles btnADICIONAR.Click
        pnlITEM.Visible = True
        _alteracao = False
        txtCODIGO.Focus()
    End Sub

    Private Sub dgvGRADE_KeyDown(sender As Object, e As KeyEventArgs) Handles dgvGRADE.KeyDown
        ' Enter opens the selected row for editing; Delete removes the selected rows.
        Select Case e.KeyCode
            Case Keys.Enter
                CarregarItem()
            Case Keys.Delete
                ExcluirItem()
        End Select
    End Sub

    Private Sub btnOK_Click(sender As Object, e As EventArgs) Handles btnOK.Click

        ' Edit mode updates the loaded item; otherwise a new item is appended.
        If _alteracao Then
            AlterarItem()
            Return
        End If

        IncluirItem()

    End Sub

    Private Sub btnCONCLUIR_Click(sender As Object, e As EventArgs) Handles btnCONCLUIR.Click
        SalvarDetalhamento()
    End Sub

    Private Sub btnALTERAR_Click(sender As Object, e As EventArgs) Handles btnALTERAR.Click
        CarregarItem()
    End Sub

    Private Sub btnFECHAR_Click(sender As Object, e As EventArgs) Handles btnFECHAR.Click
        ' Closes the item panel and discards the typed values without saving them.
        LimparCamposItem()
    End Sub

    Private Sub btnCANCELAR_Click(sender As Object, e As EventArgs) Handles btnCANCELAR.Click
        Me.Close()
    End Sub

    Private Sub btnEXCLUIR_Click(sender As Object, e As EventArgs) Handles btnEXCLUIR.Click
        ExcluirItem()
    End Sub
    Private Sub txtCODIGO_LostFocus(sender As Object, e As EventArgs) Handles txtCODIGO.LostFocus
        ' Normalizes the code with Somente_Numeros and then TiraZerosEsquerda when the field loses
        ' focus, so the duplicate check in ConsistirItem normally sees the normalized text.
        txtCODIGO.Text = modPUBLICO.TiraZerosEsquerda(modPUBLICO.Somente_Numeros(txtCODIGO.Text))
    End Sub
    Private Sub dgvGRADE_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgvGRADE.CellDoubleClick
        CarregarItem()
    End Sub

    Private Sub btnHELP_Click(sender As Object, e As EventArgs) Handles btnHELP.Click
        ' Opens the help page for this screen through the session object.
        DLLSessao.AbrirAjudaEspecifica("ocorrencias_detalhamento.html")
    End Sub
#End Region

End Class
