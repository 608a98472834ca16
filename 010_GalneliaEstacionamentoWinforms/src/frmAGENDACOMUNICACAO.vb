Imports Galnelia.Comum
Imports Galnelia.DBA

Public Class frmAGENDACOMUNICACAO

    ''' <summary>0 while a new schedule is typed; otherwise the one being edited.</summary>
    Dim xID_AGENDA As Integer = 0

    ''' <summary>
    ''' Runs when the form opens. Places the form near the top-left corner and translates it. Fills
    ''' the interval and equipment lists, then loads the grid.
    ''' </summary>
    Private Sub frmAGENDACOMUNICACAO_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

        Me.Top = 10
        Me.Left = 10

        DLLSessao.TraduzTela(Me)
        ' This runs after TraduzTela, so Label2 sits 8 pixels to the right of Label1 at the width
        ' Label1 has once its text is translated.
        Me.Label2.Left = Me.Label1.Left + Me.Label1.Width + 8

        Dim momentos As New DataTable
        momentos.Columns.Add("id", GetType(Integer))
        momentos.Columns.Add("descricao", GetType(String))
        ' The id column holds the TipoMomento value, so cboMOMENTO.SelectedValue is the value
        ' saved as Tarefa. Diariamente is row 0, and that is the default AbrePainel selects.
        momentos.Rows.Add(AgendaTarefas.TipoMomento.Diariamente, DLLSessao.TraduzPalavra("Diariamente"))
        momentos.Rows.Add(AgendaTarefas.TipoMomento.Semanalmente, DLLSessao.TraduzPalavra("Semanalmente"))
        momentos.Rows.Add(AgendaTarefas.TipoMomento.Mensalmente, DLLSessao.TraduzPalavra("Mensalmente"))
        cboMOMENTO.DataSource = momentos
        cboMOMENTO.DisplayMember = "descricao"
        cboMOMENTO.ValueMember = "id"

        ' Each item in this checked list is a DataRowView. AbrePainel and btnCONCLUIR_Click read
        ' the equipment id from its "id" column.
        clbEQUIPAMENTOS.DataSource = New Consultas(DLLSessao).RetornaTabela("select id, descricao from equipamentos order by descricao")
        clbEQUIPAMENTOS.DisplayMember = "descricao"
        clbEQUIPAMENTOS.ValueMember = "id"

        AtualizaGrade()

    End Sub

    Private Sub AtualizaGrade()
        ' The id column is hidden but stays in the grid. Double-click, edit and delete read the
        ' schedule id from it.
        dgvAGENDA.DataSource = New Consultas(DLLSessao).RetornaTabela("select id, descricao, data, hora, ultima_execucao, resultado_execucao from agenda_comunicacao order by descricao")
        With dgvAGENDA.Columns
            .Item("id").Visible = False
            .Item("descricao").HeaderText = DLLSessao.TraduzPalavra("Descrição")
            .Item("descricao").Width = 200
            .Item("data").HeaderText = DLLSessao.TraduzPalavra("A partir de")
            .Item("hora").HeaderText = DLLSessao.TraduzPalavra("Hora")
            .Item("ultima_execucao").HeaderText = DLLSessao.TraduzPalavra("Última Execução")
            .Item("resultado_execucao").HeaderText = DLLSessao.TraduzPalavra("Resultado")
        End With
    End Sub

    ''' <summary>
    ''' Clears every field first, so a new schedule (xID 0) starts blank. xID_AGENDA is set only
    ''' when the row is found, so an id with no row opens in "Incluir" mode.
    ''' </summary>
    Private Sub AbrePainel(ByVal xID As Integer)

        xID_AGENDA = 0
        txtDESCRICAO.Text = ""
        cboMOMENTO.SelectedIndex = 0
        chkDATA.Checked = False
        dtpDATA.Value = Today
        mskHORA.Text = ""
        nudREPETICAO.Value = 0
        For Each chk As CheckBox In {chkENVIAR_DATA, chkENVIAR_PESSOAS, chkENVIAR_HORARIOS, chkENVIAR_ACIONAMENTOS, chkRECEBER_REGISTROS,
                                     chkENVIAR_DIGITAIS, chkDIGITAIS_LIBERADOS, chkRECEBER_DIGITAIS, chkSOMENTE_NOVAS}
            chk.Checked = False
        Next
        Dim equipamentos As New List(Of Integer)

        If xID <> 0 Then
            Dim CONSULTAS As New Consultas(DLLSessao)
            CONSULTAS.PreparaSelectComando("select * from agenda_comunicacao where id = @id")
            CONSULTAS.Insere_Parametro("@id", xID, TiposCampos.Inteiro)
            Using tabela As DataTable = CONSULTAS.RetornaSelectComando()
                If tabela.Rows.Count > 0 Then
                    Dim r As DataRow = tabela.Rows(0)
                    xID_AGENDA = xID
                    txtDESCRICAO.Text = r("descricao").ToString
                    ' A null or non-positive tarefa keeps index 0, which is daily.
                    If r("tarefa") IsNot DBNull.Value AndAlso CInt(r("tarefa")) > 0 Then cboMOMENTO.SelectedValue = CInt(r("tarefa"))
                    ' A null data column means there is no start date. chkDATA is then unchecked
                    ' and dtpDATA keeps today's date.
                    chkDATA.Checked = r("data") IsNot DBNull.Value
                    If chkDATA.Checked Then dtpDATA.Value = CDate(r("data"))
                    mskHORA.Text = r("hora").ToString
                    ' A null repetition reads as 0 minutes.
                    nudREPETICAO.Value = If(r("repeticao_minutos") Is DBNull.Value, 0, CInt(r("repeticao_minutos")))
                    chkENVIAR_DATA.Checked = Logico(r("enviar_data"))
                    chkENVIAR_PESSOAS.Checked = Logico(r("enviar_pessoas"))
                    chkENVIAR_HORARIOS.Checked = Logico(r("enviar_horarios"))
                    chkENVIAR_ACIONAMENTOS.Checked = Logico(r("enviar_acionamentos"))
                    chkRECEBER_REGISTROS.Checked = Logico(r("receber_registros"))
                    chkENVIAR_DIGITAIS.Checked = Logico(r("enviar_digitais"))
                    chkDIGITAIS_LIBERADOS.Checked = Logico(r("digitais_liberados"))
                    chkRECEBER_DIGITAIS.Checked = Logico(r("receber_digitais"))
                    chkSOMENTE_NOVAS.Checked = Logico(r("somente_digitais_novas"))
                End If
            End Using
            CONSULTAS.PreparaSelectComando("select equipamento_id from agenda_comunicacao_equips where agenda_id = @id")
            CONSULTAS.Insere_Parametro("@id", xID, TiposCampos.Inteiro)
            Using tabela As DataTable = CONSULTAS.RetornaSelectComando()
                For Each r As DataRow In tabela.Rows
                    equipamentos.Add(CInt(r(0)))
                Next
            End Using
        End If

        ' Checks each equipment whose id is in the list and unchecks the rest. For a new schedule
        ' the list is empty, so nothing is checked. Example: links {3, 7} check only the rows with
        ' id 3 and id 7.
        For i As Integer = 0 To clbEQUIPAMENTOS.Items.Count - 1
            clbEQUIPAMENTOS.SetItemChecked(i, equipamentos.Contains(CInt(CType(clbEQUIPAMENTOS.Items(i), DataRowView)("id"))))
        Next

        ' The title follows xID_AGENDA, not xID, so it shows whether a row was actually loaded.
        Label2.Text = DLLSessao.TraduzPalavra(If(xID_AGENDA = 0, "Incluir", "Editar"))
        pnlDADOS.Visible = True
        pnlDADOS.BringToFront()
        txtDESCRICAO.Focus()

    End Sub

    ''' <summary>
    ''' Returns False for DBNull. AndAlso stops before CBool, so CBool never receives DBNull.
    ''' </summary>
    Private Shared Function Logico(ByVal valor As Object) As Boolean
        Return valor IsNot DBNull.Value AndAlso CBool(valor)
    End Function

    ''' <summary>
    ''' Saves the panel. Order: description, time and at least one equipment are checked first, then
    ''' the password is asked. Then the schedule is written, its equipment links are replaced, and
    ''' the panel closes.
    ''' </summary>
    Private Sub btnCONCLUIR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCONCLUIR.Click

        If txtDESCRICAO.Text.Trim = "" Then
            MsgBox(DLLSessao.TraduzPalavra("Preencha o campo") & " " & DLLSessao.TraduzPalavra("Descrição"), MsgBoxStyle.Exclamation)
            txtDESCRICAO.Focus()
            Exit Sub
        End If
        Dim horario As TimeSpan
        ' The time must fill the mask, parse as a TimeSpan and be under 24 hours. Anything else is
        ' refused before the password prompt.
        If Not mskHORA.MaskCompleted OrElse Not TimeSpan.TryParse(mskHORA.Text, horario) OrElse horario.TotalHours >= 24 Then
            MsgBox(DLLSessao.TraduzPalavra("Hora inválida"), MsgBoxStyle.Exclamation)
            mskHORA.Focus()
            Exit Sub
        End If
        If clbEQUIPAMENTOS.CheckedItems.Count = 0 Then
            MsgBox(DLLSessao.TraduzPalavra("Selecione pelo menos um equipamento"), MsgBoxStyle.Exclamation)
            clbEQUIPAMENTOS.Focus()
            Exit Sub
        End If

        If Not Testa_Senha(Usuarios.TipoSenha.Habilitacao) Then Exit Sub

        Dim dados As New AgendaComunicacao.DadosAgendaCom
        dados.Descricao = txtDESCRICAO.Text.Trim
        dados.Tarefa = CInt(cboMOMENTO.SelectedValue)
        ' With no start date, Date.MinValue is sent as the date.
        dados.Data = If(chkDATA.Checked, dtpDATA.Value.Date, Date.MinValue)
        ' The time is stored as the mask text, not as the parsed TimeSpan.
        dados.Hora = mskHORA.Text
        dados.Repeticao = CInt(nudREPETICAO.Value)
        dados.EnviarData = chkENVIAR_DATA.Checked
        dados.EnviarPessoas = chkENVIAR_PESSOAS.Checked
        dados.EnviarHorarios = chkENVIAR_HORARIOS.Checked
        dados.EnviarAcionamentos = chkENVIAR_ACIONAMENTOS.Checked
        dados.ReceberRegistros = chkRECEBER_REGISTROS.Checked
        dados.EnviarDigitais = chkENVIAR_DIGITAIS.Checked
        dados.EnviarDigitaisLiberados = chkDIGITAIS_LIBERADOS.Checked
        dados.ReceberDigitais = chkRECEBER_DIGITAIS.Checked
        dados.ReceberSomenteDigitaisNovas = chkSOMENTE_NOVAS.Checked

        Dim agenda As New AgendaComunicacao(DLLSessao)
        Dim gravou As Boolean
        If xID_AGENDA = 0 Then
            gravou = agenda.IncluirAgendaCom(dados)
            ' A new schedule takes its id from RetornarUltimoId, so the equipment links below
            ' attach to it.
            If gravou Then xID_AGENDA = agenda.RetornarUltimoId()
        Else
            gravou = agenda.AlterarAgendaCom(xID_AGENDA, dados)
        End If

        ' A failed insert or update stops here, before any equipment link is changed.
        If Not gravou Then
            MsgBox(DLLSessao.TraduzPalavra("Registro não encontrado"), MsgBoxStyle.Exclamation)
            Exit Sub
        End If

        ' Links are replaced, not merged. All of this schedule's links are deleted, then one is
        ' added for each checked equipment.
        agenda.ApagaEquipamentoAgenda(xID_AGENDA)
        For Each item As DataRowView In clbEQUIPAMENTOS.CheckedItems
            agenda.IncluiEquipamentoAgenda(xID_AGENDA, CInt(item("id")))
        Next

        ' Calls the cancel handler to hide the panel and reset Label2. It ignores its arguments,
        ' so Nothing is passed.
        btnCANCELAR_Click(Nothing, Nothing)
        AtualizaGrade()

    End Sub

    Private Sub btnCANCELAR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCANCELAR.Click
        pnlDADOS.Visible = False
        Label2.Text = DLLSessao.TraduzPalavra("Dados Gerais")
    End Sub

    Private Sub btnINCLUIR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnINCLUIR.Click
        AbrePainel(0)
    End Sub

    Private Sub dgvAGENDA_CellDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgvAGENDA.CellDoubleClick
        ' With no current row, the edit panel is not opened. btnALTERAR_Click reaches this too,
        ' passing Nothing for both arguments.
        If dgvAGENDA.CurrentRow Is Nothing Then
            Beep()
        Else
            AbrePainel(CInt(dgvAGENDA.CurrentRow.Cells("id").Value))
        End If
    End Sub

    Private Sub btnALTERAR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnALTERAR.Click
        dgvAGENDA_CellDoubleClick(Nothing, Nothing)
    End Sub

    Private Sub btnEXCLUIR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEXCLUIR.Click

        ' Deletion works on SelectedRows, not CurrentRow. If no row is selected, it beeps and
        ' nothing is deleted.
        If dgvAGENDA.SelectedRows.Count = 0 Then
            Beep()
            Exit Sub
        End If

        ' The password is asked before the confirmation question. Refusing either one deletes
        ' nothing.
        If Not Testa_Senha(Usuarios.TipoSenha.ExcluirRegistro) Then Exit Sub

        If MsgBox(DLLSessao.TraduzPalavra("Deseja excluir todos os registros selecionados?", False, False), MsgBoxStyle.Question Or MsgBoxStyle.YesNo) = MsgBoxResult.No Then Exit Sub

        Dim agenda As New AgendaComunicacao(DLLSessao)
        ' Each selected schedule is deleted by its hidden id, and the grid is reloaded once after
        ' the loop.
        For Each row As DataGridViewRow In dgvAGENDA.SelectedRows
            agenda.ExcluirAgendaCom(CInt(row.Cells("id").Value))
        Next

        AtualizaGrade()

    End Sub

    Private Sub btnFECHAR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFECHAR.Click
        Me.Close()
    End Sub

    Private Sub btnHELP_Click(sender As Object, e As EventArgs) Handles btnHELP.Click
        DLLSessao.AbrirAjudaEspecifica("agendacomunicacao.html")
    End Sub

End Class
