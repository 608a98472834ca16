Imports Galnelia.Comum
Imports Galnelia.DBA

Public Class frmAGENDA_TAREFAS

    ''' <summary>The kind of task listed and scheduled here, set by the opening form.</summary>
    Private m_tipo As AgendaTarefas.TipoTarefa = AgendaTarefas.TipoTarefa.AtualizacaoAutomatica

    ''' <summary>
    ''' Stores the kind of task. If the form is already on screen, it reloads the grid right away.
    ''' Otherwise the Load handler reads m_tipo when it runs, so calling this before the form opens
    ''' is enough.
    ''' </summary>
    Public Sub InformarTipo(ByVal Tipo As AgendaTarefas.TipoTarefa)
        m_tipo = Tipo
        If IsHandleCreated Then CarregarLista()
    End Sub

    Private Sub frmAGENDA_TAREFAS_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

        ' The list always opens at the same fixed spot near the top-left corner of the screen.
        Me.Top = 10
        Me.Left = 10

        DLLSessao.TraduzTela(Me)
        ' This runs after TraduzTela, so Label2's offset of 8 pixels past Label1's right edge uses
        ' Label1's width after its text has been translated.
        Me.Label2.Text = TextoTipoTarefa(m_tipo)
        Me.Label2.Left = Me.Label1.Left + Me.Label1.Width + 8

        Dim restricao As New RestricoesCadastros(DLLSessao)
        ' Each button is disabled when a restriction on this screen exists for the logged user's
        ' ID. Alterar is not checked here.
        btnINCLUIR.Enabled = Not restricao.VerificaRestricaoCadastro(DLLSessao.DadosUsuario.ID, RestricoesCadastros.TiposTelasCadastro.AgendaTarefas, RestricoesCadastros.TiposAcao.IncluirRegistro)
        btnEXCLUIR.Enabled = Not restricao.VerificaRestricaoCadastro(DLLSessao.DadosUsuario.ID, RestricoesCadastros.TiposTelasCadastro.AgendaTarefas, RestricoesCadastros.TiposAcao.ExcluirRegistro)

        CarregarLista()

    End Sub

    ''' <summary>
    ''' This is shared so the editor form can show the same caption. Any kind not listed,
    ''' AtualizacaoAutomatica included, falls to the last case.
    ''' </summary>
    Friend Shared Function TextoTipoTarefa(ByVal Tipo As AgendaTarefas.TipoTarefa) As String
        Select Case Tipo
            Case AgendaTarefas.TipoTarefa.GERAR_CONTAS_RECEBER
                Return DLLSessao.TraduzPalavra("Gerar contas a receber")
            Case AgendaTarefas.TipoTarefa.ImportarPessoas
                Return DLLSessao.TraduzPalavra("Importar pessoas")
            Case AgendaTarefas.TipoTarefa.ImportacaoEventosArquivo
                Return DLLSessao.TraduzPalavra("Receber arquivo")
            Case Else
                Return DLLSessao.TraduzPalavra("Atualização automática")
        End Select
    End Function

    ''' <summary>The schedules of this kind, as frmSO_AT_AUTOMATICAS lists them.</summary>
    Public Sub CarregarLista()

        Dim CONSULTAS As New Consultas(DLLSessao)
        ' Only schedules of the current kind are read, and they are ordered by id so the grid
        ' keeps insertion order.
        CONSULTAS.PreparaSelectComando("select id, tipo_momento, data, hora, ultima_execucao, resultado_execucao from agenda_tarefas where tipo_tarefa = @tipo order by id")
        CONSULTAS.Insere_Parametro("@tipo", CInt(m_tipo), TiposCampos.Inteiro)

        ' The columns are rebuilt on every call. Clearing the columns of this unbound grid also
        ' drops its rows, so repeated reloads do not pile up rows.
        dgvAGENDA.Columns.Clear()
        dgvAGENDA.Columns.Add("id", "id")
        dgvAGENDA.Columns.Add("tarefas", DLLSessao.TraduzPalavra("Tarefas"))
        dgvAGENDA.Columns.Add("ultima_execucao", DLLSessao.TraduzPalavra("Última Execução"))
        dgvAGENDA.Columns.Add("resultado", DLLSessao.TraduzPalavra("Resultado"))

        Using tabela As DataTable = CONSULTAS.RetornaSelectComando()
            For Each linha As DataRow In tabela.Rows
                Dim texto As String = ""
                ' This builds the description. For example, Mensalmente with no date and hora
                ' "08:30" gives "Mensalmente, às 08:30". Any other tipo_momento value, Diariamente
                ' included, shows "Diariamente".
                Select Case CType(linha("tipo_momento"), AgendaTarefas.TipoMomento)
                    Case AgendaTarefas.TipoMomento.Semanalmente
                        texto = DLLSessao.TraduzPalavra("Semanalmente", False, False)
                    Case AgendaTarefas.TipoMomento.Mensalmente
                        texto = DLLSessao.TraduzPalavra("Mensalmente", False, False)
                    Case Else
                        texto = DLLSessao.TraduzPalavra("Diariamente", False, False)
                End Select
                If linha("data") IsNot DBNull.Value Then texto &= ", " & DLLSessao.TraduzPalavra("a partir de", False, False) & " " & CDate(linha("data")).ToString("dd/MM/yyyy")
                If linha("hora") IsNot DBNull.Value Then texto &= ", " & DLLSessao.TraduzPalavra("às", False, False) & " " & linha("hora").ToString
                ' A null last execution shows as an empty cell. A null resultado_execucao also
                ' becomes "" through ToString.
                dgvAGENDA.Rows.Add(linha("id"), texto,
                                   If(linha("ultima_execucao") Is DBNull.Value, "", CDate(linha("ultima_execucao")).ToString("dd/MM/yyyy HH:mm:ss")),
                                   linha("resultado_execucao").ToString)
            Next
        End Using

        ' The id column stays hidden but is still read by the double-click and delete handlers.
        dgvAGENDA.Columns(0).Visible = False
        dgvAGENDA.Columns(1).Width = 250
        dgvAGENDA.Columns(2).Width = 130

    End Sub

    ''' <summary>
    ''' The kind is passed first, because the editor's Load uses it for its caption. The editor then
    ''' opens with no record loaded.
    ''' </summary>
    Private Sub btnINCLUIR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnINCLUIR.Click
        frmAGENDA_TAREFAS_DADOS.InformarTipo(m_tipo)
        Abre_Form(frmAGENDA_TAREFAS_DADOS)
    End Sub

    Private Sub dgvAGENDA_CellDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgvAGENDA.CellDoubleClick
        ' With no row selected, the handler only beeps and nothing opens.
        If dgvAGENDA.SelectedRows.Count = 0 Then
            Beep()
            Exit Sub
        End If
        ' CarregarDados comes after Abre_Form. That way the editor has bound cboMOMENTO in its
        ' Load before the loaded row sets its SelectedValue.
        frmAGENDA_TAREFAS_DADOS.InformarTipo(m_tipo)
        Abre_Form(frmAGENDA_TAREFAS_DADOS)
        frmAGENDA_TAREFAS_DADOS.CarregarDados(CInt(dgvAGENDA.SelectedRows(0).Cells("id").Value))
    End Sub

    Private Sub btnALTERAR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnALTERAR.Click
        ' Alterar reuses the double-click handler. That handler reads neither sender nor e, so
        ' passing Nothing is harmless.
        dgvAGENDA_CellDoubleClick(Nothing, Nothing)
    End Sub

    Private Sub btnEXCLUIR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEXCLUIR.Click

        If dgvAGENDA.SelectedRows.Count = 0 Then
            Beep()
            Exit Sub
        End If

        ' A failed password check stops the deletion before the confirmation question is even
        ' asked.
        If Testa_Senha(Usuarios.TipoSenha.ExcluirRegistro) = False Then Exit Sub

        If MsgBox(DLLSessao.TraduzPalavra("Deseja excluir todos os registros selecionados?", False, False), MsgBoxStyle.Question Or MsgBoxStyle.YesNo) = MsgBoxResult.No Then Exit Sub

        Dim tarefas As New AgendaTarefas(DLLSessao)
        ' Each selected row is deleted by its hidden id, one call per row. The grid is reloaded
        ' once, after all of them.
        For Each row As DataGridViewRow In dgvAGENDA.SelectedRows
            tarefas.ExcluirAgenda(CInt(row.Cells("id").Value))
        Next

        CarregarLista()

    End Sub

    Private Sub btnFECHAR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFECHAR.Click
        Me.Close()
    End Sub

End Class
