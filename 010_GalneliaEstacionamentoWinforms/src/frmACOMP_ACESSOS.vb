' Lists recent access records in a grid, filtered by the checked equipment, stations and record
' types and capped at a row count. Load creates the report and process-monitor objects, sizes the
' form, loads saved settings and starts the timer, then fills the three checklists. Aplicar, and
' the options panel's close button, check the input, clear the filter's last-record mark and
' reload the grid. Each timer tick then runs an automatic refresh: new rows are merged into the
' grid table, sorted by id descending and trimmed to the cap. _filtro carries the selections and
' the last record id from one query to the next, and the monitor's popup messages and the report's
' warnings open separate warning forms.
Imports System.Text
Imports Galnelia.Comum.modPUBLICO
Imports Galnelia.Comum
Imports Galnelia.Estacionamento
Imports Galnelia.Estacionamento.RelatoriosAcompanhamentos
Imports Galnelia.Estacionamento.EventosRegistrosEstacionamento
Imports Galnelia.Estacionamento.MonitorProcessosRemotos
Imports Galnelia.Estacionamento.Processos

Public Class frmACOMP_ACESSOS
    ''' <summary>
    ''' Table bound to dgvGRADE. A manual reload replaces it, and an automatic refresh merges into
    ''' it and then swaps in a re-sorted copy. The quick search works on its DefaultView.
    ''' </summary>
    Private _tabelaGrade As New DataTable
    ''' <summary>
    ''' Holds the checked ids, the row cap and ultimoAcesso. RetornarRegistros stores the report's
    ''' last record id in ultimoAcesso after each query, and AplicarFiltro resets it to 0.
    ''' </summary>
    Private _filtro As FiltroAcompanhamentos
    ''' <summary>
    ''' Set by a quick search and cleared as soon as the search text changes. While it is set, every
    ''' grid refresh applies the quick search again.
    ''' </summary>
    Private _atualizarPesquisaRapida As Boolean

    Private WithEvents m_acompanhamentos As RelatoriosAcompanhamentos
    Private WithEvents m_monitorProcessos As MonitorProcessosRemotos

    ''' <summary>
    ''' Stops the process monitor and the timer, so polling and monitoring end when the form closes.
    ''' </summary>
    Private Sub frmACOMP_ACESSOS_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        m_monitorProcessos.PararMonitoramentoProcesso = True
        m_monitorProcessos.PararMonitoramento()
        tmrATUALIZA_AUTO.Enabled = False
    End Sub

    ''' <summary>
    ''' Both objects must exist before CarregarDados, which starts monitoring through
    ''' m_monitorProcessos. Load runs no record query itself; the grid is first filled by Aplicar or
    ''' by a timer tick.
    ''' </summary>
    Private Sub frmACOMP_ACESSOS_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        m_acompanhamentos = New RelatoriosAcompanhamentos(DLLSessao)
        m_monitorProcessos = New MonitorProcessosRemotos(DLLSessao)

        AjustarTela()

        CarregarDados()
        EncherListas()
    End Sub

    Private Sub btnAPLICAR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAPLICAR.Click
        ' KeyPress filtering does not cover pasted text, so the count is checked again before it
        ' is used.
        If Not IsNumeric(txtN_ACESSOS.Text) Then
            MsgBox(DLLSessao.TraduzPalavra("Informe um valor numérico para a quantidade de registros"), MsgBoxStyle.Exclamation)
            txtN_ACESSOS.Focus()
        Else
            AplicarFiltro()
        End If
    End Sub

    ''' <summary>
    ''' Uses the default instance of the details form, so repeated double-clicks reuse one window
    ''' and reload it with the first cell of the current row.
    ''' </summary>
    Private Sub dgvGRADE_CellDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgvGRADE.CellDoubleClick
        If dgvGRADE.CurrentRow Is Nothing Then
            Beep()
        Else
            frmACOMP_ACESSOS_DADOS.Show()
            frmACOMP_ACESSOS_DADOS.CarregarDados(dgvGRADE.CurrentRow.Cells(0).Value)
        End If
    End Sub

    Private Sub btnFECHAR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFECHAR.Click
        ' The interval is checked only while automatic refresh is on. With the box checked, a
        ' blank interval is accepted, and AplicarFiltro then skips setting Interval because the
        ' timer stays off.
        If Not IsNumeric(txtTEMPO_ATUALIZACAO_AUTO.Text) AndAlso Not chkDESATIVAR_ATUALIZACAO_AUTO.Checked Then
            MsgBox(DLLSessao.TraduzPalavra("Informe um valor numérico para o tempo de intervalo de atualização de registros"), MsgBoxStyle.Exclamation)
            txtTEMPO_ATUALIZACAO_AUTO.Focus()
        ElseIf Not chkDESATIVAR_ATUALIZACAO_AUTO.Checked AndAlso Integer.Parse(txtTEMPO_ATUALIZACAO_AUTO.Text) = 0 Then
            MsgBox(DLLSessao.TraduzPalavra("Informe um valor maior que 0 para o tempo de intervalo de atualização de registros"), MsgBoxStyle.Exclamation)
            txtTEMPO_ATUALIZACAO_AUTO.Focus()
        Else
            pnlOPCOES.Visible = False
            AplicarFiltro()
        End If
    End Sub

    Private Sub btnOPCOES_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOPCOES.Click
        ' The panel is centred over this form and brought to the front before it is shown.
        CentralizaObjeto(pnlOPCOES, Me)
        pnlOPCOES.BringToFront()
        pnlOPCOES.Visible = True
    End Sub

    Private Sub btnMARCAR_EQUIP_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnMARCAR_EQUIP.Click
        Dim w As Integer
        With lstEQUIPAMENTOS
            ' Each item is selected before it is checked, and the selection is then set to -1 so
            ' no item is left highlighted. The other five check and uncheck handlers work the same
            ' way.
            For w = 0 To .Items.Count - 1
                .SelectedIndex = w
                .SetItemChecked(.SelectedIndex, True)
            Next
            .SelectedIndex = -1
            .Focus()
        End With
    End Sub

    Private Sub btnDESMARCAR_EQUIP_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDESMARCAR_EQUIP.Click
        Dim w As Integer
        With lstEQUIPAMENTOS
            ' Clears every equipment check. SelecionaEquipamento also calls this directly, with
            ' Nothing arguments, before it checks a single item.
            For w = 0 To .Items.Count - 1
                .SelectedIndex = w
                .SetItemChecked(.SelectedIndex, False)
            Next
            .SelectedIndex = -1
            .Focus()
        End With
    End Sub

    Private Sub btnMARCAR_AMB_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnMARCAR_ESTACAO.Click
        Dim w As Integer
        With lstESTACOES
            For w = 0 To .Items.Count - 1
                .SelectedIndex = w
                .SetItemChecked(.SelectedIndex, True)
            Next
            .SelectedIndex = -1
            .Focus()
        End With
    End Sub

    Private Sub btnDESMARCAR_AMB_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDESMARCAR_ESTACAO.Click
        Dim w As Integer
        With lstESTACOES
            For w = 0 To .Items.Count - 1
                .SelectedIndex = w
                .SetItemChecked(.SelectedIndex, False)
            Next
            .SelectedIndex = -1
            .Focus()
        End With
    End Sub

    Private Sub btnMARCAR_TIPO_REG_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnMARCAR_TIPO_REG.Click
        Dim w As Integer
        With lstTIPOSREGISTROS
            For w = 0 To .Items.Count - 1
                .SelectedIndex = w
                .SetItemChecked(.SelectedIndex, True)
            Next
            .SelectedIndex = -1
            .Focus()
        End With
    End Sub

    Private Sub btnDESMARCAR_TIPO_REG_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDESMARCAR_TIPO_REG.Click
        Dim w As Integer
        With lstTIPOSREGISTROS
            For w = 0 To .Items.Count - 1
                .SelectedIndex = w
                .SetItemChecked(.SelectedIndex, False)
            Next
            .SelectedIndex = -1
            .Focus()
        End With
    End Sub

    ''' <summary>
    ''' The timer is off while the refresh runs. Re-enabling it restarts the countdown, so the
    ''' interval is measured from the end of one refresh to the next tick.
    ''' </summary>
    Private Sub Timer1_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles tmrATUALIZA_AUTO.Tick
        tmrATUALIZA_AUTO.Enabled = False
        AtualizarGrade(True)
        tmrATUALIZA_AUTO.Enabled = True
    End Sub

    Private Sub chkDESATIVAR_ATUALIZACAO_AUTO_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkDESATIVAR_ATUALIZACAO_AUTO.CheckedChanged
        ' CarregarDados also calls this directly, so the text box matches the loaded checkbox
        ' state.
        txtTEMPO_ATUALIZACAO_AUTO.Enabled = Not chkDESATIVAR_ATUALIZACAO_AUTO.Checked
    End Sub

    Private Sub TextBoxNumerico(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtN_ACESSOS.KeyPress, txtTEMPO_ATUALIZACAO_AUTO.KeyPress
        ' Only digits and the characters CharsPermitidos accepts get through. Every other key is
        ' discarded.
        If Not Char.IsDigit(e.KeyChar) And Not CharsPermitidos(e.KeyChar) Then e.Handled = True
    End Sub

    Private Sub txtPESQUISA_RAPIDA_Pesquisa(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtPESQUISA_RAPIDA.Pesquisa
        ' Marks the search as active, so later refreshes keep applying it until the text is
        ' edited.
        _atualizarPesquisaRapida = True
        AplicarFiltroPesquisaRapida()
    End Sub

    Private Sub dgvGRADE_CellFormatting(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellFormattingEventArgs) Handles dgvGRADE.CellFormatting
        ' Runs for each cell that is formatted, but colours every cell of that row, using the
        ' hidden tipo column. A Registro row matches no Case and keeps the grid's ForeColor.
        Dim linha As DataGridViewRow = dgvGRADE.Rows(e.RowIndex)
        Dim tipo As TipoRegistro = linha.Cells("tipo").Value
        Dim cor As Color = dgvGRADE.ForeColor

        ' Visual Basic Case has no fall-through. AcessoEntrada and AcessoSaida keep the grid's default
        ' colour, and only TicketSituacao turns blue.
        Select Case tipo
            Case TipoRegistro.AcessoNegado
                cor = Color.Red
            Case TipoRegistro.AcessoEntrada
            Case TipoRegistro.AcessoSaida
            Case TipoRegistro.TicketSituacao
                cor = Color.Blue
        End Select

        For Each cell As DataGridViewCell In linha.Cells
            cell.Style.ForeColor = cor
        Next
    End Sub

    Private Sub btnHELP_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnHELP.Click
        DLLSessao.AbrirAjudaEspecifica("acompanhamentos.html")
    End Sub

    Private Sub txtPESQUISA_RAPIDA_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtPESQUISA_RAPIDA.TextChanged
        ' After an edit, the next refresh that swaps in a new table shows all rows, because the
        ' new table's view has no RowFilter.
        _atualizarPesquisaRapida = False
    End Sub

    Private Sub objRel_GeraAviso(ByVal id As Integer) Handles m_acompanhamentos.GerarAviso
        ' The warning test runs only once the report holds a last record id above 0.
        If m_acompanhamentos.UltimoEventoRegistroId > 0 Then TestarMostrarAviso(id)
    End Sub

    ''' <summary>
    ''' Shows a single piece of equipment. The lists come from "SELECT id, descricao", so Row(0) is
    ''' the id, and it is compared as text. If no row matches, nothing is left checked and Aplicar
    ''' still runs, including its check of the count box.
    ''' </summary>
    Public Sub SelecionaEquipamento(ByVal IDEquipamento As Integer)
        btnDESMARCAR_EQUIP_Click(Nothing, Nothing)

        With lstEQUIPAMENTOS
            For w = 0 To .Items.Count - 1
                Dim linha As DataRowView = CType(.Items.Item(w), DataRowView)

                If (linha.Row(0).ToString = IDEquipamento.ToString) Then
                    .SetItemChecked(w, True)
                    Exit For
                End If
            Next
        End With

        btnAPLICAR_Click(Nothing, Nothing)
    End Sub

    Private Sub TestarMostrarAviso(ByVal acessoId As Integer)
        ' Any positive warning id opens a new warning form. Forms are never reused, so each
        ' warning gets its own window.
        Dim avisoId = m_acompanhamentos.AcompanhamentosTestaMostraAviso(acessoId)

        If avisoId > 0 Then
            Dim frm = New frmACOMP_ACESSOS_AVISO
            frm.ExibirAviso(avisoId)
            frm.Show()
        End If

    End Sub

    Private Sub AjustarTela()
        DLLSessao.TraduzTela(Me, ToolTip)
        lblREGISTROS.Text = DLLSessao.TraduzPalavra("registros").ToLower
        txtPESQUISA_RAPIDA.TextoPadrao = DLLSessao.TraduzPalavra("Pesquisa Rápida")

        ' Inside a parent container, the form is placed at the top left and sized from
        ' frmPRINCIPAL, 30 pixels narrower and 130 pixels shorter. Standing alone, it is
        ' maximised.
        If Not IsNothing(Me.Parent) Then
            Me.Location = New Point(0, 0)
            Me.Size = New Size(frmPRINCIPAL.Width - 30, frmPRINCIPAL.Height - 130)
        Else
            Me.WindowState = FormWindowState.Maximized
        End If
    End Sub

    ''' <summary>
    ''' Builds one LIKE test per String column and joins them with "or". For example, if only nome
    ''' and descricao were String, the text abc would give "nome like '%abc%' or descricao like
    ''' '%abc%'". If the table has no String column, the filter is empty and every row shows.
    ''' </summary>
    Private Sub AplicarFiltroPesquisaRapida()
        ' The corrected text is kept apart, so the box keeps what the user typed.
        Dim textoPesquisa As String = CorrigeCharsRowFilter(txtPESQUISA_RAPIDA.Text)

        If Not String.IsNullOrEmpty(txtPESQUISA_RAPIDA.Text) Then
            Dim novoFiltro As New StringBuilder

            For Each col As DataColumn In _tabelaGrade.Columns
                If col.DataType Is GetType(String) Then
                    If novoFiltro.Length > 0 Then
                        novoFiltro.Append(" or ")
                    End If
                    novoFiltro.Append(col.ColumnName & " like '%" & textoPesquisa & "%'")
                End If
            Next

            _tabelaGrade.DefaultView.RowFilter = novoFiltro.ToString
        Else
            _tabelaGrade.DefaultView.RowFilter = ""
        End If

        ' Rebinding refreshes the grid with the filtered view.
        dgvGRADE.DataSource = _tabelaGrade
    End Sub

    ''' <summary>
    ''' A manual call replaces the table and selects row 0. An automatic call merges new rows when
    ''' the grid already has some, replaces the table when it is empty, and keeps the old table when
    ''' nothing new arrives. In every case the table is then trimmed to the cap.
    ''' </summary>
    Private Sub AtualizarGrade(Optional ByVal atualizandoAutomaticamente As Boolean = False)
        Cursor.Current = Cursors.WaitCursor

        ' A cap of 0 or less would empty the grid, so it is raised to 1, and the text box shows
        ' the raised value.
        If _filtro.quantidadeRegistros <= 0 Then
            _filtro.quantidadeRegistros = 1
            txtN_ACESSOS.Text = "1"
        End If

        Dim novaTabela = RetornarRegistros(atualizandoAutomaticamente)
        Dim qtd = novaTabela.Rows.Count
        ' Int32.MinValue means no row is selected. SelecionarLinhaTabela skips it.
        Dim selectedIndex As Integer = Int32.MinValue

        ' When an automatic refresh returns no rows, the table already in the grid is kept. A
        ' manual Aplicar always replaces it.
        If qtd > 0 OrElse Not atualizandoAutomaticamente Then
            If atualizandoAutomaticamente AndAlso _tabelaGrade.Rows.Count > 0 Then
                AdicionarTabelaGrade(novaTabela)
            Else
                _tabelaGrade = novaTabela
                selectedIndex = 0
            End If
        End If

        ' Trimming runs after the merge, so rows at the end of the sorted table drop off once the
        ' cap is passed.
        DimensionarTabela()

        If atualizandoAutomaticamente AndAlso qtd > 0 Then
            ' Moves the selection down by the number of new rows, or back to row 0 when that would
            ' run past the end of the table.
            selectedIndex = ProximoIndiceAposAtualizacao(qtd)
        End If

        dgvGRADE.DataSource = _tabelaGrade

        SelecionarLinhaTabela(selectedIndex)
        AjustarColunasGrade()

        If _atualizarPesquisaRapida Then
            AplicarFiltroPesquisaRapida()
        End If

        ' Totals are counted after the quick search filter, so they match the rows on screen.
        AjustarTotaisRegistros()

        Cursor.Current = Cursors.Default
    End Sub

    Private Function RetornarRegistros(ByVal atualizandoAutomaticamente As Boolean) As DataTable
        ' The checked items are read into _filtro before each query. Afterwards the report's last
        ' record id is kept for the next query.
        ObterFiltro()
        Dim tabela = m_acompanhamentos.RetornarDatatableAcompanhamentos(_filtro, atualizandoAutomaticamente)
        _filtro.ultimoAcesso = m_acompanhamentos.UltimoEventoRegistroId
        Return tabela
    End Function

    Private Sub AjustarColunasGrade()
        ' Returns early before the first bind. After that, every column named below must exist in
        ' the bound table.
        If dgvGRADE.ColumnCount = 0 Then Return

        dgvGRADE.Columns("data").HeaderText = DLLSessao.TraduzPalavra("Data")
        dgvGRADE.Columns("n_identificador").HeaderText = DLLSessao.RetornaNomeCampo("CONFIG_Nome_Pessoas_NIdentificador", "Nº Provisório")

        If ESPECIAL_MODO_BILHETERIA Then
            dgvGRADE.Columns("nome").HeaderText = DLLSessao.TraduzPalavra("Nome") + " / " + DLLSessao.TraduzPalavra("Ingresso ID")
        Else
            dgvGRADE.Columns("nome").HeaderText = DLLSessao.TraduzPalavra("Nome") + " / " + DLLSessao.TraduzPalavra("Ticket ID")
        End If

        dgvGRADE.Columns("descricao").HeaderText = DLLSessao.TraduzPalavra("Tipo")
        dgvGRADE.Columns("equipamento").HeaderText = DLLSessao.TraduzPalavra("Equipamento") + " / " + DLLSessao.TraduzPalavra("Estação")
        dgvGRADE.Columns("hora_formatada").HeaderText = DLLSessao.TraduzPalavra("Hora")

        ' Shown order: data, then hora_formatada, n_identificador, nome, descricao and
        ' equipamento. The data column keeps its own DisplayIndex.
        dgvGRADE.Columns("data").Visible = True
        dgvGRADE.Columns("data").Width = 75
        dgvGRADE.Columns("hora_formatada").Visible = True
        dgvGRADE.Columns("hora_formatada").Width = 75
        dgvGRADE.Columns("hora_formatada").DisplayIndex = 2
        dgvGRADE.Columns("n_identificador").Visible = True
        dgvGRADE.Columns("n_identificador").MinimumWidth = 120
        dgvGRADE.Columns("n_identificador").DisplayIndex = 3
        dgvGRADE.Columns("descricao").MinimumWidth = 250
        dgvGRADE.Columns("descricao").DisplayIndex = 5

        dgvGRADE.Columns("nome").Visible = True
        dgvGRADE.Columns("nome").MinimumWidth = 200
        dgvGRADE.Columns("nome").DisplayIndex = 4

        dgvGRADE.Columns("equipamento").Width = 200
        dgvGRADE.Columns("equipamento").DisplayIndex = 6

        ' These columns are hidden but still used: tipo for the colours and totals, and id for
        ' sorting.
        dgvGRADE.Columns("id").Visible = False
        dgvGRADE.Columns("hora").Visible = False
        dgvGRADE.Columns("tipo").Visible = False
        dgvGRADE.Columns("ticket_id").Visible = False
        dgvGRADE.Columns("pessoa_id").Visible = False
        dgvGRADE.Columns("pessoa_nome").Visible = False
        dgvGRADE.Columns("equipamento_id").Visible = False
        dgvGRADE.Columns("classificacao_id").Visible = False
        dgvGRADE.Columns("classificacao").Visible = False

    End Sub

    Private Sub AjustarTotaisRegistros()
        Dim negados = 0
        Dim movimentacaoTickets = 0
        Dim liberados = 0

        ' The labels are reset first, so an empty grid shows zeros.
        lblNEGADOS.Text = "0"
        lblMOVIMENTACAO_TICKETS.Text = "0"
        lblLIBERADOS.Text = "0"

        ' Counts the rows the grid shows now, so a RowFilter active on the bound view lowers the
        ' totals. Registro is counted as released, together with entries and exits.
        For Each rowVar As DataGridViewRow In dgvGRADE.Rows
            Select Case CType(rowVar.Cells("tipo").Value, TipoRegistro)
                Case TipoRegistro.AcessoNegado
                    negados += 1
                Case TipoRegistro.AcessoEntrada
                    liberados += 1
                Case TipoRegistro.AcessoSaida
                    liberados += 1
                Case TipoRegistro.TicketSituacao
                    movimentacaoTickets += 1
                Case TipoRegistro.Registro
                    liberados += 1
            End Select
        Next

        lblNEGADOS.Text = negados.ToString()
        lblMOVIMENTACAO_TICKETS.Text = movimentacaoTickets.ToString()
        lblLIBERADOS.Text = liberados.ToString()
    End Sub

#Region "[CARREGAMENTO DADOS]"

    Private Sub CarregarDados()
        Dim valor As String

        ' A blank setting defaults to 10. A non-numeric setting stays in the box but sets the cap
        ' to 10.
        txtN_ACESSOS.Text = DLLSessao.LerConfig("Acomp_NRegistros")
        If txtN_ACESSOS.Text.Length = 0 Then txtN_ACESSOS.Text = "10"
        If IsNumeric(txtN_ACESSOS.Text) Then _filtro.quantidadeRegistros = CInt(txtN_ACESSOS.Text) Else _
            _filtro.quantidadeRegistros = 10

        ' Interval setting in seconds, default 5. For example, 5 becomes an Interval of 5000
        ' milliseconds below.
        valor = DLLSessao.LerConfig("TempoAtualizacaoAcompanhamentos")
        If IsNumeric(valor) Then
            txtTEMPO_ATUALIZACAO_AUTO.Text = valor
        Else
            txtTEMPO_ATUALIZACAO_AUTO.Text = "5"
        End If

        valor = DLLSessao.LerConfig("DesativarAtualizacaoAcompanhamentos")
        ' The flag is stored as Boolean text by SalvarConfiguracoes and read back with CBool. An
        ' empty value leaves the checkbox as designed.
        If valor <> String.Empty Then chkDESATIVAR_ATUALIZACAO_AUTO.Checked = CBool(valor)
        chkDESATIVAR_ATUALIZACAO_AUTO_CheckedChanged(Nothing, Nothing)

        tmrATUALIZA_AUTO.Interval = (CInt(txtTEMPO_ATUALIZACAO_AUTO.Text) * 1000)
        tmrATUALIZA_AUTO.Enabled = Not chkDESATIVAR_ATUALIZACAO_AUTO.Checked

        ' Starts the monitor that raises MensagemPopup, handled in ExibirMensagemPopup.
        m_monitorProcessos.IniciarMonitoramentoProcessos(TiposAcoes.AVISO_REGISTROS)
    End Sub

#End Region

#Region "[FILTRO]"

    Private Sub AplicarFiltro()
        ' The timer is off during the reload, so a tick cannot merge into a table that is being
        ' replaced. ultimoAcesso 0 makes the report query from scratch.
        tmrATUALIZA_AUTO.Enabled = False
        _filtro.ultimoAcesso = 0
        _filtro.quantidadeRegistros = CInt(txtN_ACESSOS.Text)
        ' Settings are saved before the grid reloads.
        SalvarConfiguracoes()
        AtualizarGrade()
        tmrATUALIZA_AUTO.Enabled = Not chkDESATIVAR_ATUALIZACAO_AUTO.Checked

        If tmrATUALIZA_AUTO.Enabled Then
            tmrATUALIZA_AUTO.Interval = (CInt(txtTEMPO_ATUALIZACAO_AUTO.Text) * 1000)
        End If
    End Sub

    Private Sub SalvarConfiguracoes()
        DLLSessao.SalvarConfig("Acomp_NRegistros", txtN_ACESSOS.Text)
        DLLSessao.SalvarConfig("TempoAtualizacaoAcompanhamentos", txtTEMPO_ATUALIZACAO_AUTO.Text)
        DLLSessao.SalvarConfig("DesativarAtualizacaoAcompanhamentos", chkDESATIVAR_ATUALIZACAO_AUTO.Checked.ToString)
    End Sub

    ''' <summary>
    ''' Equipment is limited by the user's restrictions text, appended right after "where id in ".
    ''' An empty text means no limit. Stations are not limited.
    ''' </summary>
    Private Sub EncherListas()
        Dim consultas As New Consultas(DLLSessao)
        Dim strSQL As New StringBuilder
        Dim usuarios = New Usuarios(DLLSessao)
        Dim permEquip = usuarios.RetornaRestricoesEquipamentos(DLLSessao.DadosUsuario.ID)

        strSQL.Length = 0
        strSQL.Append("SELECT id, descricao FROM equipamentos")
        If permEquip.Length <> 0 Then
            strSQL.Append(" where id in ")
            strSQL.Append(permEquip)
        End If
        strSQL.Append(" order by descricao")
        With lstEQUIPAMENTOS
            .DataSource = consultas.RetornaTabela(strSQL.ToString)
            .DisplayMember = "descricao"
            .ValueMember = "id"
        End With

        strSQL.Length = 0
        strSQL.Append("SELECT id, nome FROM estacoes")
        With lstESTACOES
            .DataSource = consultas.RetornaTabela(strSQL.ToString)
            .DisplayMember = "nome"
            .ValueMember = "id"
        End With

        With lstTIPOSREGISTROS
            .DataSource = RetornarTabelaTiposRegistros()
            .DisplayMember = "descricao"
            .ValueMember = "id"
        End With
    End Sub

    ''' <summary>
    ''' Registro is not offered as a type to filter on.
    ''' </summary>
    Private Function RetornarTabelaTiposRegistros() As DataTable
        Dim tabela As New DataTable
        Dim row As DataRow

        With tabela
            .Columns.Add("descricao", GetType(String))
            ' The id column is read by name in RetornarItensSelecionados, so listing descricao
            ' first does not matter there.
            .Columns.Add("id", GetType(Integer))

            row = .NewRow
            row("descricao") = DLLSessao.TraduzPalavra("Acessos Negados")
            row("id") = TipoRegistro.AcessoNegado
            .Rows.Add(row)

            row = .NewRow
            row("descricao") = DLLSessao.TraduzPalavra("Entradas")
            row("id") = TipoRegistro.AcessoEntrada
            .Rows.Add(row)

            row = .NewRow
            row("descricao") = DLLSessao.TraduzPalavra("Saídas")
            row("id") = TipoRegistro.AcessoSaida
            .Rows.Add(row)

            row = .NewRow
            row("descricao") = DLLSessao.TraduzPalavra("Movimentações de tickets")
            row("id") = TipoRegistro.TicketSituacao
            .Rows.Add(row)
        End With

        Return tabela
    End Function

    Private Sub ObterFiltro()
        ' Each list gives only its checked ids. An unchecked list gives an empty list.
        _filtro.equipamentos = RetornarItensSelecionados(lstEQUIPAMENTOS)
        _filtro.estacoes = RetornarItensSelecionados(lstESTACOES)
        _filtro.tiposRegistros = RetornarItensSelecionados(lstTIPOSREGISTROS)

        ' Non-numeric text keeps the previous cap.
        If IsNumeric(txtN_ACESSOS.Text) Then
            _filtro.quantidadeRegistros = CInt(txtN_ACESSOS.Text)
        End If
    End Sub

    Private Function RetornarItensSelecionados(ByVal listBox As CheckedListBox) As List(Of Integer)
        Dim itensSelecionados As New List(Of Integer)

        With listBox
            For w = 0 To .Items.Count - 1
                If .GetItemChecked(w) Then
                    ' The id is read through text and converted to Integer when it is added to the
                    ' list.
                    itensSelecionados.Add(CType(.Items(w), DataRowView)("id").ToString())
                End If
            Next
        End With

        Return itensSelecionados
    End Function

    Private Sub SelecionarLinhaTabela(ByVal indice As Integer)
        ' Skips selection when the grid has no current row or when the index is the sentinel.
        ' Otherwise the index must be a valid row, and column 1 becomes the current cell.
        If dgvGRADE.CurrentRow IsNot Nothing AndAlso indice > Int32.MinValue Then
            dgvGRADE.Rows(indice).Selected = True
            dgvGRADE.CurrentCell = dgvGRADE.Rows(indice).Cells(1)
        End If
    End Sub

    Private Function ProximoIndiceAposAtualizacao(ByVal quantidadeRegistros As Integer) As Integer
        If dgvGRADE.CurrentRow Is Nothing Then
            Return 0
        Else
            ' Example: the current row is at index 2, 3 new rows arrived and the table has 10
            ' rows. Since 5 is at most 9, row 5 is selected. With 9 new rows the sum passes 9, so
            ' row 0 is selected.
            If (dgvGRADE.CurrentRow.Index + quantidadeRegistros) <= (_tabelaGrade.Rows.Count - 1) Then
                Return dgvGRADE.CurrentRow.Index + quantidadeRegistros
            Else
                Return 0
            End If
        End If
    End Function

    Private Sub AdicionarTabelaGrade(ByVal tabela As DataTable)
        ' Columns that are only in the new table are dropped. Whether rows are matched or appended
        ' depends on the table's primary key.
        _tabelaGrade.Merge(tabela, True, MissingSchemaAction.Ignore)
        Dim _dv As New DataView(_tabelaGrade)
        _dv.Sort = "id desc"
        ' ToTable copies all of the view's rows in id-descending order, since this view has no
        ' RowFilter. The result is a new table whose DefaultView has no filter.
        _tabelaGrade = _dv.ToTable
    End Sub

    Private Sub DimensionarTabela()
        ' Rows are removed from the end, which after the id-descending sort holds the lowest ids.
        Do While _tabelaGrade.Rows.Count > _filtro.quantidadeRegistros
            _tabelaGrade.Rows.Remove(_tabelaGrade.Rows(_tabelaGrade.Rows.Count - 1))
        Loop
    End Sub

#End Region

#Region "[NOTIFICACOES POP-UP]"

    Public Sub ExibirMensagemPopup(ByVal mensagem As String) Handles m_monitorProcessos.MensagemPopup
        ' The monitor event is marshalled to the UI thread before the warning form is created and
        ' shown there, and Invoke waits until it finishes.
        Me.Invoke(Sub()
                      Dim frm = New frmACOMP_ACESSOS_AVISO
                      frm.ExibirMensagemPopup(mensagem)
                      frm.Show()
                  End Sub)
    End Sub

#End Region

End Class
