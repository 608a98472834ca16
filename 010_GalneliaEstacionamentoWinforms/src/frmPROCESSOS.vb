Imports Galnelia.Comum
Imports Galnelia.DBA
Imports Galnelia.Estacionamento

''' <summary>
''' Edits processes: the left grid lists them by description, and the right side shows the chosen
''' one's description and numbered steps, with xID_PROCESSO tying both sides to one record.
''' </summary>
Public Class frmPROCESSOS

    ''' <summary>0 while a new process is typed; otherwise the one shown.</summary>
    Dim xID_PROCESSO As Integer = 0

    ''' <summary>
    ''' Builds the action table once and uses it both as the combo column's list and as the lookup
    ''' table for Acao, then fills the process list.
    ''' </summary>
    Private Sub frmPROCESSOS_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

        Me.Top = 10
        Me.Left = 10

        DLLSessao.TraduzTela(Me)
        ' Placed after TraduzTela so the status label follows Label1's translated width.
        lblSTATUS.Left = Label1.Left + Label1.Width + 8

        Dim acoes As New DataTable
        acoes.Columns.Add("id", GetType(Integer))
        acoes.Columns.Add("descricao", GetType(String))
        ' Each row pairs an action's enum value with its translated text, and Acao takes the first
        ' match in either column, so both columns must stay unique.
        acoes.Rows.Add(Processos.TiposAcoes.AcionarRele, DLLSessao.TraduzPalavra("Acionar relé"))
        acoes.Rows.Add(Processos.TiposAcoes.LiberarAcesso, DLLSessao.TraduzPalavra("Liberar acesso"))
        acoes.Rows.Add(Processos.TiposAcoes.Aguardar, DLLSessao.TraduzPalavra("Aguardar"))
        acoes.Rows.Add(Processos.TiposAcoes.AVISO_REGISTROS, DLLSessao.TraduzPalavra("Aviso no acompanhamento de acessos"))
        acoes.Rows.Add(Processos.TiposAcoes.RelogioVirtual, DLLSessao.TraduzPalavra("Aviso no visualizador de acessos"))
        acoes.Rows.Add(Processos.TiposAcoes.VerificarHorario, DLLSessao.TraduzPalavra("Verificar horário"))

        dgvITENS.Columns.Add("numero", DLLSessao.TraduzPalavra("Número"))
        ' ValueMember is the text, not the id, so step cells hold translated text: CarregaProcesso
        ' turns stored ids into text, and btnCONCLUIR turns text back into ids.
        Dim colTIPO As New DataGridViewComboBoxColumn With {.Name = "tipo", .HeaderText = DLLSessao.TraduzPalavra("Ação"), .DataSource = acoes,
                                                           .DisplayMember = "descricao", .ValueMember = "descricao", .Width = 160}
        dgvITENS.Columns.Add(colTIPO)
        dgvITENS.Columns.Add("config", DLLSessao.TraduzPalavra("Configuração"))
        dgvITENS.Columns.Add("proximo", DLLSessao.TraduzPalavra("Próximo"))
        dgvITENS.Columns.Add("proximo_alt", DLLSessao.TraduzPalavra("Próximo alternativo"))
        dgvITENS.Columns("numero").Width = 60

        AtualizaGrade()

    End Sub

    Private Sub AtualizaGrade()
        ' Rebinding replaces the whole source and its generated columns, so the settings below are
        ' reapplied on every call.
        dgvPROCESSOS.DataSource = New Consultas(DLLSessao).RetornaTabela("select id, descricao from processos order by descricao")
        dgvPROCESSOS.Columns("id").Visible = False
        dgvPROCESSOS.Columns("descricao").HeaderText = DLLSessao.TraduzPalavra("Descrição")
        dgvPROCESSOS.Columns("descricao").AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
    End Sub

    ''' <summary>
    ''' Puts the form into one mode: a non-zero id loads that process's steps for editing, while 0
    ''' clears the grid for a new process.
    ''' </summary>
    Private Sub CarregaProcesso(ByVal xID As Integer, ByVal Descricao As String)

        xID_PROCESSO = xID
        txtDESCRICAO.Text = Descricao
        dgvITENS.Rows.Clear()

        If xID <> 0 Then
            Dim CONSULTAS As New Consultas(DLLSessao)
            CONSULTAS.PreparaSelectComando("select numero, tipo, config, proximo, proximo_alt from processos_itens where processo_id = @id order by numero")
            CONSULTAS.Insere_Parametro("@id", xID, TiposCampos.Inteiro)
            Using tabela As DataTable = CONSULTAS.RetornaSelectComando()
                For Each r As DataRow In tabela.Rows
                    ' CInt makes the stored type a boxed Integer so Equals matches the Integer id
                    ' column, because a boxed value of another numeric type never equals one. A
                    ' stored id missing from the action table makes First throw.
                    dgvITENS.Rows.Add(r("numero"), Acao("id", CInt(r("tipo")))("descricao"), r("config").ToString, r("proximo").ToString, r("proximo_alt").ToString)
                Next
            End Using
        End If

        lblSTATUS.Text = DLLSessao.TraduzPalavra(If(xID = 0, "Incluir", "Editar"))
        txtDESCRICAO.Focus()

    End Sub

    ''' <summary>
    ''' The action's row, by id or by text. A step's cell holds the action's text: Mono's grid keeps the
    ''' text of the item picked in a combo cell and can't parse another text into an id it holds.
    ''' </summary>
    Private Function Acao(ByVal coluna As String, ByVal valor As Object) As DataRow
        ' First throws when no row matches, and Equals compares types too, so callers pass an
        ' Integer for "id" and a String for "descricao".
        Return CType(CType(dgvITENS.Columns("tipo"), DataGridViewComboBoxColumn).DataSource, DataTable).Rows.Cast(Of DataRow).First(Function(a) a(coluna).Equals(valor))
    End Function

    ''' <summary>
    ''' The step's value is pushed into the editor only when the cell already holds one, so a new
    ''' row keeps the editor's default.
    ''' </summary>
    Private Sub dgvITENS_EditingControlShowing(sender As Object, e As DataGridViewEditingControlShowingEventArgs) Handles dgvITENS.EditingControlShowing
        ' Mono's combo editor opens on the first action, and leaving it keeps that one: it opens on
        ' the step's.
        If TypeOf e.Control Is ComboBox AndAlso dgvITENS.CurrentCell.Value IsNot Nothing Then CType(e.Control, ComboBox).SelectedValue = dgvITENS.CurrentCell.Value
    End Sub

    Private Sub dgvPROCESSOS_CellClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgvPROCESSOS.CellClick
        If dgvPROCESSOS.CurrentRow Is Nothing Then Exit Sub
        ' The description comes from the grid row, so loading needs no extra query for it.
        CarregaProcesso(CInt(dgvPROCESSOS.CurrentRow.Cells("id").Value), dgvPROCESSOS.CurrentRow.Cells("descricao").Value.ToString)
    End Sub

    Private Sub btnINCLUIR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnINCLUIR.Click
        CarregaProcesso(0, "")
    End Sub

    Private Sub btnCONCLUIR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCONCLUIR.Click

        ' Commits a value still open in a cell editor, which the loop below would otherwise read
        ' as the cell's old value.
        dgvITENS.EndEdit()

        If txtDESCRICAO.Text.Trim = "" Then
            MsgBox(DLLSessao.TraduzPalavra("Preencha o campo") & " " & DLLSessao.TraduzPalavra("Descrição"), MsgBoxStyle.Exclamation)
            txtDESCRICAO.Focus()
            Exit Sub
        End If

        Dim bll As New Processos(DLLSessao)
        Dim existente As Integer = bll.RetornaID(txtDESCRICAO.Text)
        ' RetornaID gives 0 when no process has this description. For example, while editing id 5,
        ' a match on 5 is allowed, but a match on 7 blocks the save.
        If existente <> 0 AndAlso existente <> xID_PROCESSO Then
            MsgBox(DLLSessao.TraduzPalavra("Já existe um") & " '" & DLLSessao.TraduzPalavra("Processo") & "' " & DLLSessao.TraduzPalavra("cadastrado com esta descrição"), MsgBoxStyle.Exclamation)
            txtDESCRICAO.Focus()
            Exit Sub
        End If

        ' Every item needs a number and an action before anything is written.
        Dim itens As New List(Of Processos.stuITEM_PROCESSO)
        For Each row As DataGridViewRow In dgvITENS.Rows
            If row.IsNewRow Then Continue For
            Dim numero As Integer
            ' Entries such as "", "abc", "0" or "-3", or an empty action, stop the save and move
            ' the cursor to that row.
            If Not Integer.TryParse(Convert.ToString(row.Cells("numero").Value), numero) OrElse numero <= 0 OrElse row.Cells("tipo").Value Is Nothing Then
                MsgBox(DLLSessao.TraduzPalavra("Preencha o número e a ação de cada item"), MsgBoxStyle.Exclamation)
                dgvITENS.CurrentCell = row.Cells("numero")
                Exit Sub
            End If
            itens.Add(New Processos.stuITEM_PROCESSO With {.Numero = numero, .Tipo = CType(Acao("descricao", row.Cells("tipo").Value)("id"), Processos.TiposAcoes),
                                                            .Config = Convert.ToString(row.Cells("config").Value), .Proximo = Convert.ToString(row.Cells("proximo").Value),
                                                            .ProximoAlternativo = Convert.ToString(row.Cells("proximo_alt").Value)})
        Next

        ' The password is asked only after all input checks pass.
        If Not Testa_Senha(Usuarios.TipoSenha.Habilitacao) Then Exit Sub

        Dim dados As New Processos.stuPROCESSO With {.Descricao = txtDESCRICAO.Text.Trim}
        If xID_PROCESSO = 0 Then
            ' IncluirProcesso reports only success here, so the new id is read back by
            ' description. A failed insert leaves 0, and a failed update resets to 0, so both
            ' cases end in the message below.
            If bll.IncluirProcesso(dados) Then xID_PROCESSO = bll.RetornaID(dados.Descricao)
        ElseIf Not bll.AlterarProcesso(xID_PROCESSO, dados) Then
            xID_PROCESSO = 0
        End If
        If xID_PROCESSO = 0 Then
            MsgBox(DLLSessao.TraduzPalavra("Registro não encontrado"), MsgBoxStyle.Exclamation)
            Exit Sub
        End If

        ' The steps are replaced wholesale, by deleting every stored step and then inserting the
        ' grid's list in grid order. An empty grid leaves the process with no steps.
        bll.ApagarItensProcesso(xID_PROCESSO)
        For Each item As Processos.stuITEM_PROCESSO In itens
            Dim itemGravar As Processos.stuITEM_PROCESSO = item
            ' The process id is only certain after the save above, so it is set on each step just
            ' before that step is written.
            itemGravar.ProcessoID = xID_PROCESSO
            bll.IncluiItensProcesso(itemGravar)
        Next

        AtualizaGrade()
        ' Reloads from the database, so the form shows what was stored and stays in edit mode for
        ' the saved id.
        CarregaProcesso(xID_PROCESSO, dados.Descricao)

    End Sub

    Private Sub btnEXCLUIR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEXCLUIR.Click

        If dgvPROCESSOS.CurrentRow Is Nothing Then
            Beep()
            Exit Sub
        End If

        ' The password is checked before the confirmation question.
        If Not Testa_Senha(Usuarios.TipoSenha.ExcluirRegistro) Then Exit Sub

        If MsgBox(DLLSessao.TraduzPalavra("Deseja excluir", False, False) & " '" & dgvPROCESSOS.CurrentRow.Cells("descricao").Value.ToString & "' ?", MsgBoxStyle.YesNo Or MsgBoxStyle.Question) = MsgBoxResult.Yes Then
            Call New Processos(DLLSessao).ExcluirProcesso(CInt(dgvPROCESSOS.CurrentRow.Cells("id").Value))
            AtualizaGrade()
            ' The edit side resets to a new process even when it showed a different process from
            ' the one deleted.
            CarregaProcesso(0, "")
        End If

    End Sub

    Private Sub btnFECHAR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFECHAR.Click
        Me.Close()
    End Sub

End Class
