' Edits one parking environment (description, maximum capacity, current count and an optional
' per-company split of slots) and saves it through Galnelia.Comum.Ambientes. Load builds the
' in-memory company table and binds it to the grid, then Carrega_dados can fill the fields for an
' existing record; xID_AMBIENTE left at 0 means a new record is created instead. The company grid,
' the add/remove panels and the "Vagas/Atual" label all read and write the shared _tabelaEmpresas.
' On confirm, ConsisteDados validates the split against the environment totals before the record
' is written and its company rows are replaced.
Imports Galnelia.Comum

Public Class frmAMBIENTE_DADOS

    ''' <summary>
    ''' Identifier of the environment being edited; 0 means a new record, and it is set by
    ''' Carrega_dados or, after an insert, by looking up the new record by its description.
    ''' </summary>
    Public xID_AMBIENTE As Integer

    ''' <summary>
    ''' One row per company with its slot limit and current count, keyed on empresa_id so Rows.Find
    ''' can detect duplicates and locate rows to remove; created in Load, so every method using it
    ''' needs the form loaded first.
    ''' </summary>
    Private _tabelaEmpresas As DataTable

    ''' <summary>
    ''' Checks the company split only when per-company slots are enabled; each failure shows a
    ''' message and opens the advanced panel so the user lands on the grid that needs fixing.
    ''' </summary>
    Private Function ConsisteDados() As Boolean

        If chkVAGAS_POR_EMPRESA.Checked Then
            If _tabelaEmpresas.Rows.Count = 0 Then
                MsgBox(DLLSessao.TraduzPalavra("Você deve especificar vagas para pelo menos uma empresa"),
                       MsgBoxStyle.Exclamation)
                ' Called directly with Nothing arguments only to refresh the label and show the
                ' advanced panel; the handler does not read its parameters.
                lnkAVANCADO_LinkClicked(Nothing, Nothing)
                Return False
            End If

            For Each x As DataRow In _tabelaEmpresas.Rows
                If CInt(x("lotacao_maxima")) < CInt(x("quantidade_atual")) Then
                    MsgBox(DLLSessao.TraduzPalavra("A quantidade atual não pode ser maior do que o número de vagas"), MsgBoxStyle.Exclamation)
                    lnkAVANCADO_LinkClicked(Nothing, Nothing)
                    Return False
                End If
            Next

            Dim vagas, atual As Integer
            ' Negative results mean the companies together claim more than the environment has,
            ' e.g. environment max 100 with companies at 60 and 50 gives vagas = -10 and the save
            ' is refused.
            CalcularTotalDemaisEmpresas(vagas, atual)
            If vagas < 0 Then
                MsgBox(DLLSessao.TraduzPalavra("O total de vagas para empresas não pode ser maior do que o total de vagas do ambiente"), MsgBoxStyle.Exclamation)
                lnkAVANCADO_LinkClicked(Nothing, Nothing)
                Return False
            End If

            If atual < 0 Then
                MsgBox(DLLSessao.TraduzPalavra("A quantidade atual para empresas não pode ser maior do que a quantidade atual do ambiente"), MsgBoxStyle.Exclamation)
                lnkAVANCADO_LinkClicked(Nothing, Nothing)
                Return False
            End If

        End If

        Return True

    End Function

    ''' <summary>
    ''' Shows how many slots and current occupants are left for companies not in the list; refreshed
    ''' after loading, removing a company, ending a cell edit and opening the advanced panel.
    ''' </summary>
    Private Sub AtualizarLabelDemaisEmpresas()
        Dim vagas, atual As Integer
        CalcularTotalDemaisEmpresas(vagas, atual)
        lblQUANTIDADE_DEMAIS_EMPRESAS.Text = DLLSessao.TraduzPalavra("Vagas") & ": " & vagas & " - " & DLLSessao.TraduzPalavra("Atual") & ": " & atual
    End Sub

    ''' <summary>
    ''' Returns through ByRef the environment totals minus the sums of all company rows, e.g. txtMAX
    ''' 100, txtATUAL 40, companies (30, 10) and (50, 20) give vagas 20 and atual 10.
    ''' </summary>
    Private Sub CalcularTotalDemaisEmpresas(ByRef vagas As Integer, ByRef atual As Integer)

        Dim vagasEmpresas As Integer = 0
        Dim atualEmpresas As Integer = 0
        For Each x As DataRow In _tabelaEmpresas.Rows
            vagasEmpresas += CInt(x("lotacao_maxima"))
            atualEmpresas += CInt(x("quantidade_atual"))
        Next

        Dim vagasAmbiente As Integer = 0
        Dim atualAmbiente As Integer = 0
        ' TryParse leaves 0 when the text is empty or not a number, so an unparsed maximum with
        ' any company slots yields a negative remainder.
        Integer.TryParse(txtMAX.Text, vagasAmbiente)
        Integer.TryParse(txtATUAL.Text, atualAmbiente)

        vagas = vagasAmbiente - vagasEmpresas
        atual = atualAmbiente - atualEmpresas

    End Sub

    ''' <summary>
    ''' Fills the form from the stored environment; nothing changes if the record is not found, and
    ''' the form keeps its new-record state.
    ''' </summary>
    Sub Carrega_dados(ByVal xID As Integer)
        Dim DT As DataTable
        Dim Objects_Ambientes As New Galnelia.Comum.Ambientes(DLLSessao)

        Me.Cursor = Cursors.WaitCursor

        Dim Dados_Ambientes As New Galnelia.Comum.Ambientes.stuAMBIENTE
        Dim _empresas As New Galnelia.Estacionamento.Empresas(DLLSessao, False)

        If Objects_Ambientes.LocalizarAmbiente(xID, Dados_Ambientes) Then
            ' Clears rows left from an earlier load so companies are not duplicated, which would
            ' also violate the empresa_id key.
            _tabelaEmpresas.Rows.Clear()
            xID_AMBIENTE = xID
            txtDESCRICAO.Text = Dados_Ambientes.Descricao
            txtMAX.Text = Dados_Ambientes.LotacaoMaxima
            txtATUAL.Text = Dados_Ambientes.QuantidadeAtual

            Using tabela1 = Objects_Ambientes.RetornaEmpresas(xID_AMBIENTE)
                ' Checking the box fires its CheckedChanged handler, which enables the grid and
                ' the company buttons; with no company rows the box keeps its current state.
                If tabela1.Rows.Count > 0 Then chkVAGAS_POR_EMPRESA.Checked = True
                For Each x As DataRow In tabela1.Rows
                    _tabelaEmpresas.Rows.Add(x("empresa_id"),
                                             _empresas.RetornaNome(CInt(x("empresa_id"))),
                                             x("lotacao_maxima"),
                                             x("quantidade_atual"))
                Next
            End Using

            ' Assigned after the per-company box because unchecking that box also clears and
            ' disables this one.
            chkNAO_CONTROLAR_PESSOAS_OUTRAS_EMPRESAS.Checked = Dados_Ambientes.NaoControlarPessoasDeOutrasEmpresas

            ' Hidden again in case the bound grid has regenerated its columns after rows were
            ' added.
            dgvEMPRESAS.Columns("empresa_id").Visible = False

            AtualizarLabelDemaisEmpresas()

            lblSTATUS.Text = DLLSessao.TraduzPalavra("Editar")

            txtDESCRICAO.Focus()

            Dim Objects_Restricoes As New RestricoesCadastros(DLLSessao)
            Dim tipoTelaAmbiente = RestricoesCadastros.TiposTelasCadastro.Ambientes
            Dim tipoAcaoNovoEdicao = RestricoesCadastros.TiposAcao.NovoEdicao
            ' Confirm is disabled when the user has a restriction on new/edit for the environment
            ' screen, leaving the form view-only.
            btnCONCLUIR.Enabled = Not Objects_Restricoes.VerificaRestricaoCadastro(DLLSessao.DadosUsuario.ID,
                        tipoTelaAmbiente, tipoAcaoNovoEdicao)

        End If

        Me.Cursor = Cursors.Default

    End Sub

    ''' <summary>
    ''' Translates the form, positions it and the overlay panels, and binds and sizes the company
    ''' grid; it depends on _tabelaEmpresas already existing, which Load guarantees.
    ''' </summary>
    Sub Ajusta_Tela()
        DLLSessao.TraduzTela(Me, ToolTipAmbiente_Dados)

        Me.Text &= " " & DLLSessao.TraduzPalavra("Ambientes")

        ToolTipAmbiente_Dados.SetToolTip(btnEMPRESA_ADD, DLLSessao.TraduzPalavra("Adicionar empresa"))
        ToolTipAmbiente_Dados.SetToolTip(btnEMPRESA_REM, DLLSessao.TraduzPalavra("Remover empresa"))

        lblSTATUS.Left = Label1.Left + Label1.Width + 8 'Ajusta do label de status

        Me.Top = 30
        Me.Left = 110

        CentralizaObjeto(pnlAVANCADO, Me)
        CentralizaObjeto(pnlADICIONAR_EMPRESA, pnlAVANCADO)

        dgvEMPRESAS.DataSource = _tabelaEmpresas

        dgvEMPRESAS.Columns("empresa_id").Visible = False
        dgvEMPRESAS.Columns("empresa_nome").HeaderText = DLLSessao.TraduzPalavra("Empresa")
        dgvEMPRESAS.Columns("lotacao_maxima").HeaderText = DLLSessao.TraduzPalavra("Vagas")
        dgvEMPRESAS.Columns("quantidade_atual").HeaderText = DLLSessao.TraduzPalavra("Quantidade Atual")

        ' Splits the grid width, less 25 pixels, among the three visible columns, e.g. a 400-pixel
        ' grid gives (400 - 25) \ 3 = 125 each.
        Dim larguraColuna = (dgvEMPRESAS.Width - 25) \ 3
        dgvEMPRESAS.Columns("empresa_nome").Width = larguraColuna
        dgvEMPRESAS.Columns("lotacao_maxima").Width = larguraColuna
        dgvEMPRESAS.Columns("quantidade_atual").Width = larguraColuna
    End Sub

    ''' <summary>
    ''' Fills the company combo with id/name pairs, limited to the companies the current user may
    ''' see when a restriction exists.
    ''' </summary>
    Private Sub EncherCombos()

        Dim objConsultas As New Consultas(DLLSessao)

        Dim objUsuarios As New Usuarios(DLLSessao)
        Dim strSql As New Text.StringBuilder

        strSql.Append("select id, nome from empresas")

        Dim restricoesEmpresas = objUsuarios.RetornaRestricoesEmpresas(DLLSessao.DadosUsuario.ID)
        If Not String.IsNullOrEmpty(restricoesEmpresas) Then
            strSql.Append(" where id in ")
            ' The restriction string is appended right after "in", so it must already contain the
            ' list syntax expected there.
            strSql.Append(restricoesEmpresas)
        End If

        strSql.Append(" order by nome")

        cboEMPRESA.DataSource = objConsultas.RetornaTabela(strSql.ToString)
        cboEMPRESA.DisplayMember = "nome"
        cboEMPRESA.ValueMember = "id"

        ' Only selects the first entry when there is one; an empty list leaves SelectedIndex at
        ' -1, which the add handler rejects.
        If cboEMPRESA.Items.Count > 0 Then
            cboEMPRESA.SelectedIndex = 0
        End If

    End Sub

    Private Sub frmAMBIENTE_DADOS_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        'cria tabela
        _tabelaEmpresas = New DataTable("empresas")
        _tabelaEmpresas.Columns.Add("empresa_id", GetType(Integer))
        _tabelaEmpresas.Columns.Add("empresa_nome", GetType(String))
        _tabelaEmpresas.Columns.Add("lotacao_maxima", GetType(Integer))
        _tabelaEmpresas.Columns.Add("quantidade_atual", GetType(Integer))
        ' The primary key makes Rows.Find work by company id and makes adding an existing id raise
        ' a constraint error, so the add handler checks Find first.
        _tabelaEmpresas.PrimaryKey = New DataColumn() {_tabelaEmpresas.Columns("empresa_id")}

        ' The table must exist before Ajusta_Tela binds it to the grid, which is why it is created
        ' first.
        Ajusta_Tela()
        EncherCombos()
    End Sub

    Private Sub btnCANCELAR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCANCELAR.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' The save order is local validation, password check, write of the environment, then
    ''' replacement of its company rows; any listed failure result stops before the company rows are
    ''' touched.
    ''' </summary>
    Private Sub btnCONCLUIR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCONCLUIR.Click

        If ConsisteDados() = False Then Exit Sub

        If Testa_Senha(Galnelia.Comum.Usuarios.TipoSenha.Ambientes) = False Then Exit Sub

        Dim OBJ_Ambientes As New Galnelia.Comum.Ambientes(DLLSessao)

        Dim Dados_Ambientes As New Galnelia.Comum.Ambientes.stuAMBIENTE

        Dados_Ambientes.Descricao = txtDESCRICAO.Text
        ' Unparseable numbers become 0 here, so an empty maximum comes back as
        ' LotacaoMenorOuIgualAZero rather than an exception.
        Integer.TryParse(txtMAX.Text, Dados_Ambientes.LotacaoMaxima)
        Integer.TryParse(txtATUAL.Text, Dados_Ambientes.QuantidadeAtual)
        Dados_Ambientes.NaoControlarPessoasDeOutrasEmpresas = chkNAO_CONTROLAR_PESSOAS_OUTRAS_EMPRESAS.Checked

        Dim resultado As Galnelia.Comum.Ambientes.ResultadoGravacaoAmbientes
        If xID_AMBIENTE = 0 Then
            resultado = OBJ_Ambientes.IncluirAmbiente(Dados_Ambientes)
        Else
            resultado = OBJ_Ambientes.AlterarAmbiente(xID_AMBIENTE, Dados_Ambientes)
        End If

        Select Case resultado
            Case Comum.Ambientes.ResultadoGravacaoAmbientes.LotacaoMenorOuIgualAZero
                MsgBox(DLLSessao.TraduzPalavra("A lotação informada deve ser maior do que zero"), MsgBoxStyle.Exclamation)
                txtMAX.Focus()
            Case Comum.Ambientes.ResultadoGravacaoAmbientes.DescricaoExisteCaracterInvalido
                MessageBox.Show(DLLSessao.TraduzPalavra("O campo") & " '" & DLLSessao.TraduzPalavra("Descrição") & "' " & DLLSessao.TraduzPalavra("contém caracteres inválidos") & Chr(13) & MsgCaracteresInvalidos(), DLLSessao.TituloAplicacao, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                txtDESCRICAO.Focus()
            Case Comum.Ambientes.ResultadoGravacaoAmbientes.DescricaoExiste
                MessageBox.Show(DLLSessao.TraduzPalavra("Já existe um ambiente cadastrado com esta descrição"), DLLSessao.TituloAplicacao, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                txtDESCRICAO.Focus()
            Case Comum.Ambientes.ResultadoGravacaoAmbientes.FaltaDescricao
                MessageBox.Show(DLLSessao.TraduzPalavra("Preencha o campo") & " " & DLLSessao.TraduzPalavra("descrição"), DLLSessao.TituloAplicacao, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                txtDESCRICAO.Focus()
            Case Comum.Ambientes.ResultadoGravacaoAmbientes.RegistroNaoEncontrado 'Registro não Encontrado
                MessageBox.Show(DLLSessao.TraduzPalavra("Registro não Encontrado"), DLLSessao.TituloAplicacao, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Case Comum.Ambientes.ResultadoGravacaoAmbientes.UsuarioNaoEncontrado 'Usuário não Encontrado
                MessageBox.Show(DLLSessao.TraduzPalavra("Usuário não Encontrado"), DLLSessao.TituloAplicacao, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Case Comum.Ambientes.ResultadoGravacaoAmbientes.QuantidadeAtualMaiorQueLotacao
                MsgBox(DLLSessao.TraduzPalavra("A quantidade atual informada é maior que a lotação"), MsgBoxStyle.Exclamation)
            Case Ambientes.ResultadoGravacaoAmbientes.QuantidadeAtualMenorQueZero
                MessageBox.Show(DLLSessao.TraduzPalavra("O campo") & " '" & DLLSessao.TraduzPalavra("Quantidade Atual") & "' " & DLLSessao.TraduzPalavra("deve ser maior ou igual a que zero"), DLLSessao.TituloAplicacao, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                txtATUAL.Focus()
            ' Every result not handled above is treated as success.
            Case Else
                If xID_AMBIENTE = 0 Then
                    ' After an insert the new id is found again by description, which relies on
                    ' descriptions being unique (DescricaoExiste is rejected above).
                    xID_AMBIENTE = OBJ_Ambientes.RetornaID(Dados_Ambientes.Descricao)
                End If

                ' Company rows are always deleted and then inserted again only when the box is
                ' checked, so unchecking it removes every company link for this environment.
                OBJ_Ambientes.ApagarEmpresasAmbiente(xID_AMBIENTE)

                If chkVAGAS_POR_EMPRESA.Checked Then
                    For Each x As DataRow In _tabelaEmpresas.Rows
                        OBJ_Ambientes.InserirEmpresaAmbiente(xID_AMBIENTE,
                                                             CInt(x("empresa_id")),
                                                             CInt(x("lotacao_maxima")),
                                                             CInt(x("quantidade_atual")))
                    Next
                End If

                ' Refreshes the list on the environment form before this dialog closes.
                frmAMBIENTE.Atualiza_Grade()

                Me.Close()
        End Select
    End Sub

    Private Sub btnHELP_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnHELP.Click
        DLLSessao.AbrirAjudaEspecifica("ambientes.html")
    End Sub

    Private Sub lnkAVANCADO_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkAVANCADO.LinkClicked
        AtualizarLabelDemaisEmpresas()
        Me.pnlAVANCADO.BringToFront()
        Me.pnlAVANCADO.Visible = True
    End Sub

    Private Sub btnAVANCADO_FECHAR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAVANCADO_FECHAR.Click
        Me.pnlAVANCADO.Visible = False
    End Sub

    Private Sub btnEMPRESA_ADD_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnEMPRESA_ADD.Click
        Me.pnlADICIONAR_EMPRESA.Visible = True
        Me.pnlADICIONAR_EMPRESA.BringToFront()
    End Sub

    ''' <summary>
    ''' Removes the company of the grid row holding the current cell, after confirmation, by finding
    ''' its table row through the hidden empresa_id key.
    ''' </summary>
    Private Sub btnEMPRESA_REM_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnEMPRESA_REM.Click
        If dgvEMPRESAS.CurrentCell Is Nothing Then Exit Sub

        If MsgBox(DLLSessao.TraduzPalavra("Tem certeza que deseja remover a empresa da lista?"), MsgBoxStyle.Question + MsgBoxStyle.YesNo) <> MsgBoxResult.Yes Then Exit Sub

        Dim rowindex = dgvEMPRESAS.CurrentCell.RowIndex
        Dim empresaId = CInt(dgvEMPRESAS.Rows(rowindex).Cells("empresa_id").Value)

        _tabelaEmpresas.Rows.Remove(_tabelaEmpresas.Rows.Find(empresaId))
        AtualizarLabelDemaisEmpresas()

    End Sub

    ''' <summary>
    ''' Enables grid editing and the company buttons only with per-company slots on; turning it off
    ''' also hides the add panel, greys the cells and unchecks and disables the other-companies
    ''' option, while existing rows stay in the table.
    ''' </summary>
    Private Sub chkVAGAS_POR_EMPRESA_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles chkVAGAS_POR_EMPRESA.CheckedChanged

        dgvEMPRESAS.Enabled = chkVAGAS_POR_EMPRESA.Checked
        btnEMPRESA_ADD.Enabled = chkVAGAS_POR_EMPRESA.Checked
        btnEMPRESA_REM.Enabled = chkVAGAS_POR_EMPRESA.Checked

        If chkVAGAS_POR_EMPRESA.Checked = False Then
            pnlADICIONAR_EMPRESA.Visible = False

            For Each Obj As Object In dgvEMPRESAS.Columns
                Dim cl As DataGridViewColumn = DirectCast(Obj, DataGridViewColumn)
                cl.DefaultCellStyle.BackColor = Color.WhiteSmoke
            Next

            chkNAO_CONTROLAR_PESSOAS_OUTRAS_EMPRESAS.Enabled = False
            chkNAO_CONTROLAR_PESSOAS_OUTRAS_EMPRESAS.Checked = False

        Else
            For Each Obj As Object In dgvEMPRESAS.Columns
                Dim cl As DataGridViewColumn = DirectCast(Obj, DataGridViewColumn)
                cl.DefaultCellStyle.BackColor = Color.White
            Next

            chkNAO_CONTROLAR_PESSOAS_OUTRAS_EMPRESAS.Enabled = True
        End If
    End Sub

    Private Sub btnADD_EMPRESA_FECHAR_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnADD_EMPRESA_FECHAR.Click
        pnlADICIONAR_EMPRESA.Visible = False
    End Sub

    ''' <summary>
    ''' Adds the selected company with 0 slots and 0 current; the user then edits those two cells in
    ''' the grid.
    ''' </summary>
    Private Sub btnADD_EMPRESA_OK_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnADD_EMPRESA_OK.Click

        If cboEMPRESA.SelectedIndex < 0 Then
            MsgBox(DLLSessao.TraduzPalavra("Selecione uma") & " " & DLLSessao.TraduzPalavra("empresa").ToLower, MsgBoxStyle.Exclamation)
            cboEMPRESA.Focus()
            Return
        End If

        Dim idEmpresa = CInt(cboEMPRESA.SelectedValue)
        Dim nomeEmpresa As String = cboEMPRESA.Text

        ' Rejects a company already in the list, which would otherwise break the empresa_id key.
        If _tabelaEmpresas.Rows.Find(idEmpresa) IsNot Nothing Then
            MsgBox(DLLSessao.TraduzPalavra("A empresa selecionada já existe na lista"), MsgBoxStyle.Exclamation)
            Return
        End If

        _tabelaEmpresas.Rows.Add(idEmpresa, nomeEmpresa, 0, 0)
        pnlADICIONAR_EMPRESA.Visible = False

    End Sub

    ''' <summary>
    ''' Keeps the remaining-slots label in step after each cell edit.
    ''' </summary>
    Private Sub dgvEMPRESAS_CellEndEdit(ByVal sender As Object, ByVal e As DataGridViewCellEventArgs) Handles dgvEMPRESAS.CellEndEdit
        AtualizarLabelDemaisEmpresas()
    End Sub

    Private Sub dgvEMPRESAS_CellParsing(sender As Object, e As DataGridViewCellParsingEventArgs) Handles dgvEMPRESAS.CellParsing
        ' Indexes 2 and 3 are lotacao_maxima and quantidade_atual, following the column order set
        ' up in Load.
        If e.ColumnIndex = 2 Or e.ColumnIndex = 3 Then
            Dim val As Integer
            ' Text that is not an integer, or a negative value, is stored as 0; valid input is
            ' left to the grid's normal parsing.
            If Integer.TryParse(e.Value.ToString, val) = False OrElse val < 0 Then
                e.Value = 0
                e.ParsingApplied = True
            End If
        End If
    End Sub

    ''' <summary>
    ''' Runs as binding generates each column; only the slot and current-count columns stay
    ''' editable, the id and name columns become read-only.
    ''' </summary>
    Private Sub dgvEMPRESAS_ColumnAdded(ByVal sender As Object, ByVal e As DataGridViewColumnEventArgs) Handles dgvEMPRESAS.ColumnAdded

        Dim editableColumns As List(Of DataGridViewColumn) = New List(Of DataGridViewColumn) From {
            dgvEMPRESAS.Columns("quantidade_atual"), dgvEMPRESAS.Columns("lotacao_maxima")}

        e.Column.ReadOnly = Not editableColumns.Contains(e.Column)

    End Sub

    Private Sub dgvEMPRESAS_EditingControlShowing(ByVal sender As Object, ByVal e As DataGridViewEditingControlShowingEventArgs) Handles dgvEMPRESAS.EditingControlShowing
        'Limitar edição para 6 digitos somente
        If TypeOf e.Control Is TextBox Then
            Dim txtEditado As TextBox = e.Control
            ' Six digits cap the value at 999999, well within Integer range for the CInt
            ' conversions and sums.
            txtEditado.MaxLength = 6
        End If
    End Sub

End Class
