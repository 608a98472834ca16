' Searches parking tickets (or admission tickets in the box-office mode), shows them in a grid
' with totals, lets an administrator cancel or reactivate the selected one, and prints a report of
' the last search. On load the form creates its service objects, builds the keyed DataTable that
' backs the grid and fills the filter combos. After that, every search runs from the filter
' controls through BuscarFiltroPesquisa and ManutencaoTickets.PesquisarTickets into the table and
' total labels. Only an accepted search replaces m_filtro and m_dadosPesquisa, and printing reads
' those two fields rather than the live controls.
#Region "Imports"

Imports Galnelia.Comum
Imports Galnelia.ControlsNet
Imports Galnelia.Estacionamento
Imports Galnelia.Estacionamento.Relatorios
Imports Stimulsoft.Report

#End Region

Public Class frmMANUTENCAO_TICKETS

#Region "CAMPOS PRIVADOS"

    ''' <summary>
    ''' Runs the searches, supplies the combo lists and builds the report data; created in Load, so
    ''' it is Nothing before the form loads.
    ''' </summary>
    Private m_manutencaoTickets As ManutencaoTickets
    ''' <summary>
    ''' Result of the last accepted search; ImprimirRelatorio takes the report totals from it, so
    ''' they match the grid rather than any later edits to the filters.
    ''' </summary>
    Private m_dadosPesquisa As ManutencaoTickets.DadosPesquisaTickets
    ''' <summary>
    ''' Used only to cancel or reactivate a ticket by id.
    ''' </summary>
    Private m_tickets As Tickets
    ''' <summary>
    ''' Bound to dgvGRADE, with "id" as primary key so CancelarReativarTicket can find a row with
    ''' Rows.Find and update it in place.
    ''' </summary>
    Private m_dataTableTickets As DataTable
    ''' <summary>
    ''' Filter of the last accepted search, passed to the report so its subtitle describes what is
    ''' actually shown in the grid.
    ''' </summary>
    Private m_filtro As ManutencaoTickets.FiltroPesquisa

#End Region

#Region "EVENTOS DO FORMULÁRIO"

    Private Sub frmMANUTENCAO_TICKETS_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' The objects must exist before AjustarTela and PreencherCombos, because
        ' DefinirColunasGrade adds columns to m_dataTableTickets and PreencherCombos asks
        ' m_manutencaoTickets for the state lists.
        m_manutencaoTickets = New ManutencaoTickets(DLLSessao)
        m_tickets = New Tickets(DLLSessao, False)
        m_dataTableTickets = New DataTable

        AjustarTela()
        PreencherCombos()
    End Sub

    ''' <summary>
    ''' Opens the shared calendar at this button and marks it with Tag "ini" so mc_DateSelected
    ''' knows which date box to fill; the calendar starts on the typed date only when the text
    ''' parses.
    ''' </summary>
    Private Sub btnDATA_INI_Click(sender As Object, e As EventArgs) Handles btnDATA_INI.Click
        mcCALENDARIO.BringToFront()
        mcCALENDARIO.Left = btnDATA_INI.Left
        mcCALENDARIO.Top = btnDATA_INI.Top

        If IsDate(mskDATA_INI.Text) Then
            mcCALENDARIO.SetDate(CDate(mskDATA_INI.Text))
        End If

        mcCALENDARIO.Visible = True
        mcCALENDARIO.Tag = "ini"
    End Sub

    Private Sub btnDATA_FIM_Click(sender As Object, e As EventArgs) Handles btnDATA_FIM.Click
        mcCALENDARIO.BringToFront()
        ' Shifts the calendar left by half its width using integer division, e.g. button Left 400
        ' and calendar width 230 give Left 285, presumably to keep it inside the form at the
        ' right-hand field.
        mcCALENDARIO.Left = btnDATA_FIM.Left - (mcCALENDARIO.Width \ 2)
        mcCALENDARIO.Top = btnDATA_FIM.Top

        If IsDate(mskDATA_FIM.Text) Then
            mcCALENDARIO.SetDate(CDate(mskDATA_FIM.Text))
        End If

        mcCALENDARIO.Visible = True
        mcCALENDARIO.Tag = "fim"
    End Sub

    ''' <summary>
    ''' Writes the picked date back as dd/MM/yyyy into the box named by Tag and hides the calendar;
    ''' any other Tag value leaves both boxes unchanged.
    ''' </summary>
    Private Sub mc_DateSelected(sender As Object, e As DateRangeEventArgs) Handles mcCALENDARIO.DateSelected
        Select Case mcCALENDARIO.Tag.ToString
            Case "ini"
                mskDATA_INI.Text = mcCALENDARIO.SelectionStart.ToString("dd/MM/yyyy")
            Case "fim"
                mskDATA_FIM.Text = mcCALENDARIO.SelectionStart.ToString("dd/MM/yyyy")
        End Select

        mcCALENDARIO.Visible = False
    End Sub

    Private Sub btnFILTRAR_Click(sender As Object, e As EventArgs) Handles btnFILTRAR.Click
        pnlFILTROS.Visible = True
    End Sub

    ''' <summary>
    ''' The button is disabled and the processing panel shown before the report is built; DoEvents
    ''' lets the panel paint because the rest of the work runs on the UI thread.
    ''' </summary>
    Private Sub btnIMPRIMIR_Click(sender As Object, e As EventArgs) Handles btnIMPRIMIR.Click
        btnIMPRIMIR.Enabled = False
        pnlPROCESSANDO.Visible = True
        pnlPROCESSANDO.BringToFront()
        Application.DoEvents()

        MsgTestaSistemaRegistrado()
        ImprimirRelatorio()

        btnIMPRIMIR.Enabled = True
        pnlPROCESSANDO.Visible = False
    End Sub

    Private Sub btnAJUDA_Click(sender As Object, e As EventArgs) Handles btnAJUDA.Click
        DLLSessao.AbrirAjudaEspecifica("tickets.html")
    End Sub

    ''' <summary>
    ''' Applies the filters by hiding the panel and running the same path as the refresh button;
    ''' that handler ignores its arguments, so Nothing is passed.
    ''' </summary>
    Private Sub btnOK_Click(sender As Object, e As EventArgs) Handles btnOK.Click
        pnlFILTROS.Visible = False
        btnATUALIZAR_Click(Nothing, Nothing)
    End Sub

    Private Sub btnCANCELAR_Click(sender As Object, e As EventArgs) Handles btnCANCELAR.Click
        pnlFILTROS.Visible = False
    End Sub

    ''' <summary>
    ''' The period is written to the settings as "ini;fim" after the search, whatever its result, so
    ''' the form reopens with the dates last typed; AjustarTela reads that format back.
    ''' </summary>
    Private Sub btnATUALIZAR_Click(sender As Object, e As EventArgs) Handles btnATUALIZAR.Click
        btnATUALIZAR.Enabled = False
        Cursor = Cursors.WaitCursor
        Application.DoEvents()

        PesquisarTickets()

        My.Settings.UltimoPeriodoTickets = mskDATA_INI.Text & ";" & mskDATA_FIM.Text
        My.Settings.Save()

        Cursor = Cursors.Default
        btnATUALIZAR.Enabled = True
    End Sub

    ''' <summary>
    ''' Keeps the cancel/reactivate link matched to the current row; CurrentRow is Nothing when the
    ''' grid is empty or rebinding. The "cancelado" cell is always filled from the ticket, so CBool
    ''' gets a Boolean.
    ''' </summary>
    Private Sub dgvGRADE_SelectionChanged(sender As Object, e As EventArgs) Handles dgvGRADE.SelectionChanged
        Dim linha = dgvGRADE.CurrentRow

        If linha Is Nothing Then
            Exit Sub
        End If

        Dim ehTicketCancelado = CBool(linha.Cells("cancelado").Value)
        AjustarLinkCancelarReativarTicket(ehTicketCancelado)
    End Sub

    ''' <summary>
    ''' Not bound with Handles; AjustarLinkCancelarReativarTicket attaches it to the shared link
    ''' only while the selected ticket is active.
    ''' </summary>
    Private Sub lnkCANCELAR_TICKET_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs)
        Dim msg = DLLSessao.TraduzPalavra("Deseja realmente cancelar o ticket selecionado?", False, False)
        Dim result = MessageBox.Show(msg, DLLSessao.TituloAplicacao, MessageBoxButtons.YesNo, MessageBoxIcon.Question)

        If result <> Windows.Forms.DialogResult.Yes Then
            Exit Sub
        End If

        CancelarReativarTicket(True)
    End Sub

    ''' <summary>
    ''' Attached to the shared link only while the selected ticket is cancelled; a "No" answer
    ''' leaves the ticket unchanged.
    ''' </summary>
    Private Sub lnkREATIVAR_TICKET_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs)
        Dim msg = DLLSessao.TraduzPalavra("Deseja realmente reativar o ticket selecionado?", False, False)
        Dim result = MessageBox.Show(msg, DLLSessao.TituloAplicacao, MessageBoxButtons.YesNo, MessageBoxIcon.Question)

        If result <> Windows.Forms.DialogResult.Yes Then
            Exit Sub
        End If

        CancelarReativarTicket(False)
    End Sub

    Private Sub frmMANUTENCAO_TICKETS_Resize(sender As Object, e As EventArgs) Handles MyBase.Resize
        CentralizarPanels()
    End Sub

#End Region

#Region "MÉTODOS PRIVADOS"

    ''' <summary>
    ''' The box-office word swaps run before TraduzTela, so translation starts from the already
    ''' replaced text. The cancel/reactivate link is made visible only for administrators and
    ''' otherwise keeps its designer visibility.
    ''' </summary>
    Private Sub AjustarTela()
        If modPUBLICO.ESPECIAL_MODO_BILHETERIA Then
            Me.Text = "Ingressos"
            lblTITULO.Text = Me.Text
            lblNAO_HA_TICKETS.Text = lblNAO_HA_TICKETS.Text.Replace("tickets", "ingressos")
            lblTICKET_ID.Text = lblTICKET_ID.Text.Replace("Ticket", "Ingresso")
            lnkCANCELAR_REATIVAR_TICKET.Text = lnkCANCELAR_REATIVAR_TICKET.Text.Replace("Ticket", "Ingresso")
            chkSOMENTE_CANCELADOS.Text = chkSOMENTE_CANCELADOS.Text.Replace("tickets", "ingressos")
        End If

        If DLLSessao.DadosUsuario.Administrador Then
            lnkCANCELAR_REATIVAR_TICKET.Visible = True
        End If

        DLLSessao.TraduzTela(Me, Nothing, False, False)

        ' Restores the period saved by btnATUALIZAR_Click as "ini;fim", putting the first part in
        ' the start box and the second in the end box.
        If Not String.IsNullOrEmpty(My.Settings.UltimoPeriodoTickets) Then
            Dim splitPeriodo() As String = My.Settings.UltimoPeriodoTickets.Split(";"c)
            mskDATA_INI.Text = splitPeriodo(0)
            mskDATA_FIM.Text = splitPeriodo(1)
        End If

        DefinirColunasGrade()
        CentralizarPanels()

        ' Places the form at the top left and sizes it from the main form, 30 pixels narrower and
        ' 130 pixels shorter.
        Me.Location = New Point(0, 0)
        Me.Size = New Size(frmPRINCIPAL.Width - 30, frmPRINCIPAL.Height - 130)
    End Sub

    ''' <summary>
    ''' Only one handler may be attached, or a single click would both cancel and reactivate. Both
    ''' are removed first, which does nothing for a handler not attached, and the one that reverses
    ''' the current state is attached with the matching text.
    ''' </summary>
    Private Sub AjustarLinkCancelarReativarTicket(ehTicketCancelado As Boolean)
        Dim ticketID = If(modPUBLICO.ESPECIAL_MODO_BILHETERIA, "Ingresso", "Ticket")

        RemoveHandler lnkCANCELAR_REATIVAR_TICKET.LinkClicked, AddressOf lnkCANCELAR_TICKET_LinkClicked
        RemoveHandler lnkCANCELAR_REATIVAR_TICKET.LinkClicked, AddressOf lnkREATIVAR_TICKET_LinkClicked

        If ehTicketCancelado Then
            lnkCANCELAR_REATIVAR_TICKET.Text = DLLSessao.TraduzPalavra("Reativar " & ticketID, False, False)
            AddHandler lnkCANCELAR_REATIVAR_TICKET.LinkClicked, AddressOf lnkREATIVAR_TICKET_LinkClicked
        Else
            lnkCANCELAR_REATIVAR_TICKET.Text = DLLSessao.TraduzPalavra("Cancelar " & ticketID, False, False)
            AddHandler lnkCANCELAR_REATIVAR_TICKET.LinkClicked, AddressOf lnkCANCELAR_TICKET_LinkClicked
        End If
    End Sub

    ''' <summary>
    ''' Column names here must match the keys used in CarregarGrade, CancelarReativarTicket,
    ''' PintarLinhaGrade and the report, and the grid columns are generated from them once
    ''' DataSource is set.
    ''' </summary>
    Private Sub DefinirColunasGrade()
        m_dataTableTickets.Columns.Add("id", GetType(Integer))
        m_dataTableTickets.Columns.Add("n_identificador", GetType(String))
        m_dataTableTickets.Columns.Add("estado", GetType(String))
        m_dataTableTickets.Columns.Add("entrada_data_hora", GetType(DateTime))
        m_dataTableTickets.Columns.Add("entrada_estacao_equipamento", GetType(String))
        m_dataTableTickets.Columns.Add("pagamento_data_hora", GetType(DateTime))
        m_dataTableTickets.Columns.Add("pagamento_estacao_equipamento", GetType(String))
        m_dataTableTickets.Columns.Add("valor", GetType(String))
        m_dataTableTickets.Columns.Add("saida_data_hora", GetType(DateTime))
        m_dataTableTickets.Columns.Add("saida_estacao_equipamento", GetType(String))
        m_dataTableTickets.Columns.Add("cancelado", GetType(Boolean))
        m_dataTableTickets.Columns.Add("usuario_cancelamento", GetType(String))
        m_dataTableTickets.Columns.Add("data_hora_cancelamento", GetType(DateTime))

        ' Captions are translated once here and copied to the grid headers below; the report takes
        ' its ticket-id column title from the grid header.
        m_dataTableTickets.Columns("id").Caption = DLLSessao.TraduzPalavra(If(modPUBLICO.ESPECIAL_MODO_BILHETERIA, "Ingresso ID", "Ticket ID"), False, False)
        m_dataTableTickets.Columns("n_identificador").Caption = DLLSessao.TraduzPalavra("Nº Identificador", False, False)
        m_dataTableTickets.Columns("estado").Caption = DLLSessao.TraduzPalavra("Estado", False, False)
        m_dataTableTickets.Columns("entrada_data_hora").Caption = DLLSessao.TraduzPalavra("Entrada", False, False) & " " & DLLSessao.TraduzPalavra("Data e Hora", False, False)
        m_dataTableTickets.Columns("entrada_estacao_equipamento").Caption = DLLSessao.TraduzPalavra("Entrada", False, False) & " " & DLLSessao.TraduzPalavra("Estação", False, False) & "/" & DLLSessao.TraduzPalavra("Equipamento", False, False)
        m_dataTableTickets.Columns("pagamento_data_hora").Caption = DLLSessao.TraduzPalavra("Pagamento", False, False) & " " & DLLSessao.TraduzPalavra("Data e Hora", False, False)
        m_dataTableTickets.Columns("pagamento_estacao_equipamento").Caption = DLLSessao.TraduzPalavra("Pagamento", False, False) & " " & DLLSessao.TraduzPalavra("Estação", False, False) & "/" & DLLSessao.TraduzPalavra("Equipamento", False, False)
        m_dataTableTickets.Columns("valor").Caption = DLLSessao.TraduzPalavra("Valor", False, False)
        m_dataTableTickets.Columns("saida_data_hora").Caption = DLLSessao.TraduzPalavra("Saída", False, False) & " " & DLLSessao.TraduzPalavra("Data e Hora", False, False)
        m_dataTableTickets.Columns("saida_estacao_equipamento").Caption = DLLSessao.TraduzPalavra("Saída", False, False) & " " & DLLSessao.TraduzPalavra("Estação", False, False) & "/" & DLLSessao.TraduzPalavra("Equipamento", False, False)
        m_dataTableTickets.Columns("cancelado").Caption = DLLSessao.TraduzPalavra("Cancelado", False, False)
        m_dataTableTickets.Columns("usuario_cancelamento").Caption = DLLSessao.TraduzPalavra("Usuário", False, False)
        m_dataTableTickets.Columns("data_hora_cancelamento").Caption = DLLSessao.TraduzPalavra("Data e Hora", False, False) & " " & DLLSessao.TraduzPalavra("Cancelamento", False, False)

        ' With "id" as primary key, Rows.Add throws if a search returns the same id twice, and
        ' Rows.Find works in CancelarReativarTicket.
        Dim primaryKeys(0) As DataColumn
        primaryKeys(0) = m_dataTableTickets.Columns("id")

        m_dataTableTickets.PrimaryKey = primaryKeys
        ' Binding must come after the columns exist so the grid creates one column per DataTable
        ' column before the headers below are set.
        dgvGRADE.DataSource = m_dataTableTickets

        dgvGRADE.Columns("id").HeaderText = m_dataTableTickets.Columns("id").Caption
        dgvGRADE.Columns("n_identificador").HeaderText = m_dataTableTickets.Columns("n_identificador").Caption
        dgvGRADE.Columns("estado").HeaderText = m_dataTableTickets.Columns("estado").Caption
        dgvGRADE.Columns("entrada_data_hora").HeaderText = m_dataTableTickets.Columns("entrada_data_hora").Caption
        dgvGRADE.Columns("entrada_estacao_equipamento").HeaderText = m_dataTableTickets.Columns("entrada_estacao_equipamento").Caption
        dgvGRADE.Columns("pagamento_data_hora").HeaderText = m_dataTableTickets.Columns("pagamento_data_hora").Caption
        dgvGRADE.Columns("pagamento_estacao_equipamento").HeaderText = m_dataTableTickets.Columns("pagamento_estacao_equipamento").Caption
        dgvGRADE.Columns("valor").HeaderText = m_dataTableTickets.Columns("valor").Caption
        dgvGRADE.Columns("saida_data_hora").HeaderText = m_dataTableTickets.Columns("saida_data_hora").Caption
        dgvGRADE.Columns("saida_estacao_equipamento").HeaderText = m_dataTableTickets.Columns("saida_estacao_equipamento").Caption
        dgvGRADE.Columns("cancelado").HeaderText = m_dataTableTickets.Columns("cancelado").Caption
        dgvGRADE.Columns("usuario_cancelamento").HeaderText = m_dataTableTickets.Columns("usuario_cancelamento").Caption
        dgvGRADE.Columns("data_hora_cancelamento").HeaderText = m_dataTableTickets.Columns("data_hora_cancelamento").Caption

        dgvGRADE.AutoResizeColumns()
    End Sub


    ''' <summary>
    ''' Called on load and on every resize so the overlay panels stay centred as the form changes
    ''' size.
    ''' </summary>
    Private Sub CentralizarPanels()
        CentralizaObjeto(pnlFILTROS, Me)
        CentralizaObjeto(pnlPROCESSANDO, Me)
        CentralizarPanelVazio()
    End Sub

    ''' <summary>
    ''' Centres the empty-result panel over the grid, e.g. grid Top 50, Height 300 and panel Height
    ''' 100 give Top 50 + 150 − 50 = 150; CInt rounds the half-pixel results.
    ''' </summary>
    Private Sub CentralizarPanelVazio()
        pnlVAZIO.Top = CInt(dgvGRADE.Top + (dgvGRADE.Height / 2) - (pnlVAZIO.Height / 2))
        pnlVAZIO.Left = CInt(dgvGRADE.Left + (dgvGRADE.Width / 2) - (pnlVAZIO.Width / 2))
    End Sub

    ''' <summary>
    ''' Inserts a "Todas" row with id 0 at the top of the station list and selects it, so a new
    ''' search starts with EstacaoId 0.
    ''' </summary>
    Private Sub PreencherCombos()
        Dim consultas As New Consultas(DLLSessao)

        Dim dtEstacoes = consultas.RetornaTabela("SELECT id, nome FROM estacoes", 0, False)
        Dim row = dtEstacoes.NewRow
        row("id") = 0
        row("nome") = DLLSessao.TraduzPalavra("Todas", False, False)

        dtEstacoes.Rows.InsertAt(row, 0)

        cboESTACAO.DataSource = dtEstacoes
        cboESTACAO.ValueMember = "id"
        cboESTACAO.DisplayMember = "nome"
        cboESTACAO.SelectedIndex = 0

        ' The state lists are bound through BindingSource using their Key and Value members, and
        ' the first entry is selected as the default.
        Dim estadosMovimentacaoTicket = m_manutencaoTickets.BuscarEstadosMovimentacaoTicket()
        cboESTADO_MOVIMENTACAO.ValueMember = "Key"
        cboESTADO_MOVIMENTACAO.DisplayMember = "Value"
        cboESTADO_MOVIMENTACAO.DataSource = New BindingSource(estadosMovimentacaoTicket, Nothing)
        cboESTADO_MOVIMENTACAO.SelectedIndex = 0

        Dim estadosTicket = m_manutencaoTickets.BuscarEstadosTicket()
        cboESTADO.ValueMember = "Key"
        cboESTADO.DisplayMember = "Value"
        cboESTADO.DataSource = New BindingSource(estadosTicket, Nothing)
        cboESTADO.SelectedIndex = 0
    End Sub

    ''' <summary>
    ''' Builds the report from the grid table and the last accepted filter, fills the report
    ''' variables from the last accepted search and shows it modally; the Using block disposes the
    ''' report after the viewer closes.
    ''' </summary>
    Private Sub ImprimirRelatorio()
        Dim relData = m_manutencaoTickets.BuscarDadosRelatorioCrossTab(m_dataTableTickets, m_filtro)

        Using report As New StiReport
            report.Load(My.Resources.rel_tickets)

            ' RegData registers the table under "source.valores" and Synchronize updates the
            ' report dictionary from it, before the variables are filled.
            report.RegData("source.valores", relData.DataTable)
            report.Dictionary.Synchronize()

            report.Dictionary.Variables("Titulo").Value = Me.Text
            report.Dictionary.Variables("Subtitulo").Value = relData.Subtitulo
            report.Dictionary.Variables("ColunaTicketId").Value = dgvGRADE.Columns("id").HeaderText.ToUpper()
            report.Dictionary.Variables("TotalEntradas").Value = m_dadosPesquisa.Somatorias.TotalEntradas.ToString()
            report.Dictionary.Variables("TotalPagos").Value = m_dadosPesquisa.Somatorias.TotalPagamentos.ToString()
            report.Dictionary.Variables("TotalSaidas").Value = m_dadosPesquisa.Somatorias.TotalSaidas.ToString()
            report.Dictionary.Variables("TotalGeral").Value = m_dadosPesquisa.Somatorias.TotalGeral.ToString()
            report.Dictionary.Variables("TotalValorPago").Value = AcertaSeparador(m_dadosPesquisa.Somatorias.TotalValorPago)

            ConfiguraRelatorio(report, relData.Logo, DLLSessao.CaminhoApp, NomePrograma, Not DLLSessao.EhSistemaRegistrado())
            TraduzRelatorio(report, DLLSessao)
            report.Show(True)
        End Using
    End Sub

    ''' <summary>
    ''' The filter and results are stored only after the search is accepted, then the grid, totals,
    ''' empty panel, row colours and button states are refreshed in that order.
    ''' </summary>
    Private Sub PesquisarTickets()
        Dim filtro = BuscarFiltroPesquisa()
        Dim dadosPesquisa = m_manutencaoTickets.PesquisarTickets(filtro)

        ' On a rejected search the grid, totals and filter keep the previous result.
        If dadosPesquisa.ResultadoPesquisa <> ManutencaoTickets.ResultadoPesquisa.Ok Then
            TratarResultadoPesquisa(dadosPesquisa.ResultadoPesquisa)
            Exit Sub
        End If

        m_filtro = filtro
        m_dadosPesquisa = dadosPesquisa

        CarregarGrade(m_dadosPesquisa.Tickets)
        CarregarSomatorias(m_dadosPesquisa.Somatorias)
        CentralizarPanelVazio()

        ' Row colours are set only when there are rows; HabilitarDesabilitarComponentes then sets
        ' the empty panel, link and print button from the same row count.
        If dgvGRADE.Rows.Count > 0 Then
            PintarLinhasGrade()
        End If

        HabilitarDesabilitarComponentes()
    End Sub

    ''' <summary>
    ''' Shows one message per rejected result and moves focus to the field in question; for the
    ''' ticket id and identifier the filter panel is made visible again before focusing. Result
    ''' values not listed here show nothing.
    ''' </summary>
    Private Sub TratarResultadoPesquisa(filtroPesquisa As ManutencaoTickets.ResultadoPesquisa)
        Select Case filtroPesquisa
            Case ManutencaoTickets.ResultadoPesquisa.DataInicialInvalida
                MsgBox(DLLSessao.TraduzPalavra("Você deve informar a data de início corretamente", False, False), MsgBoxStyle.Exclamation)
                mskDATA_INI.Focus()

            Case ManutencaoTickets.ResultadoPesquisa.DataFinalInvalida
                MsgBox(DLLSessao.TraduzPalavra("Você deve informar a data final corretamente", False, False), MsgBoxStyle.Exclamation)
                mskDATA_FIM.Focus()

            Case ManutencaoTickets.ResultadoPesquisa.DataInicialMaiorQueFinal
                MsgBox(DLLSessao.TraduzPalavra("A data inicial deve ser menor que a data final", False, False), MsgBoxStyle.Exclamation)
                mskDATA_INI.Focus()

            Case ManutencaoTickets.ResultadoPesquisa.EstacaoVazia
                MsgBox(DLLSessao.TraduzPalavra("Selecione uma", False, False) & " " & lblESTACAO.Text & " " & DLLSessao.TraduzPalavra("corretamente", False, False), MsgBoxStyle.Exclamation)
                cboESTACAO.Focus()

            Case ManutencaoTickets.ResultadoPesquisa.TicketIdInvalido
                MsgBox(DLLSessao.TraduzPalavra("Preencha um", False, False) & " " & lblTICKET_ID.Text & " " & DLLSessao.TraduzPalavra("corretamente", False, False), MsgBoxStyle.Exclamation)
                pnlFILTROS.Visible = True
                txtTICKET_ID.Focus()

            Case ManutencaoTickets.ResultadoPesquisa.TicketNroIdentificadorCaracsInvalidos
                MsgBox(DLLSessao.TraduzPalavra("O campo", False, False) & " '" & lblNRO_IDENTIFICADOR.Text & "' " & DLLSessao.TraduzPalavra("contém caracteres inválidos", False, False) & vbCr & MsgCaracteresInvalidos(), MsgBoxStyle.Exclamation)
                pnlFILTROS.Visible = True
                txtNRO_IDENTIFICADOR.Focus()
        End Select
    End Sub

    ''' <summary>
    ''' The form does not check the dates itself: a failed TryParse leaves the date at its default
    ''' value, and the service reports the invalid date through ResultadoPesquisa.
    ''' </summary>
    Private Function BuscarFiltroPesquisa() As ManutencaoTickets.FiltroPesquisa
        Dim objFiltro As New ManutencaoTickets.FiltroPesquisa

        Date.TryParse(mskDATA_INI.Text, objFiltro.DataInicial)
        Date.TryParse(mskDATA_FIM.Text, objFiltro.DataFinal)

        ' The selected Key values are converted with CByte and CShort, so they must fit those
        ' types.
        objFiltro.EstadoMovimentacaoTicket = CByte(cboESTADO_MOVIMENTACAO.SelectedValue)
        objFiltro.TicketId = txtTICKET_ID.Text
        objFiltro.TicketNumeroIdentificador = txtNRO_IDENTIFICADOR.Text
        objFiltro.TicketEstado = CShort(cboESTADO.SelectedValue)
        objFiltro.SomenteTicketsCancelados = chkSOMENTE_CANCELADOS.Checked

        ' The station id is set only when a station is selected, otherwise EstacaoId keeps its
        ' default.
        If cboESTACAO.SelectedValue IsNot Nothing Then
            objFiltro.EstacaoId = CInt(cboESTACAO.SelectedValue)
        End If

        Return objFiltro
    End Function

#Region "GRADE"

    ''' <summary>
    ''' Clears the table and rebuilds it from the search, so each accepted search replaces the whole
    ''' grid.
    ''' </summary>
    Private Sub CarregarGrade(tickets As IEnumerable(Of ManutencaoTickets.DadosTicket))
        m_dataTableTickets.Rows.Clear()

        For Each ticket As ManutencaoTickets.DadosTicket In tickets
            Dim row = m_dataTableTickets.NewRow

            row("id") = ticket.Id
            row("n_identificador") = ticket.NroIdentificador
            row("estado") = ticket.Estado

            ' A DateTime equal to its default value (Nothing) means the step did not happen, and
            ' the cell is left as DBNull so the grid shows it empty instead of the year 1.
            If ticket.EntradaDataHora <> Nothing Then
                row("entrada_data_hora") = ticket.EntradaDataHora
            End If

            row("entrada_estacao_equipamento") = ticket.EntradaEstacaoEquipamento

            If ticket.PagamentoDataHora <> Nothing Then
                row("pagamento_data_hora") = ticket.PagamentoDataHora
            End If

            row("pagamento_estacao_equipamento") = ticket.PagamentoEstacaoEquipamento
            row("valor") = ticket.PagamentoValor

            If ticket.SaidaDataHora <> Nothing Then
                row("saida_data_hora") = ticket.SaidaDataHora
            End If

            row("saida_estacao_equipamento") = ticket.SaidaEstacaoEquipamento
            row("cancelado") = ticket.Cancelado
            row("usuario_cancelamento") = ticket.UsuarioCancelamento

            If ticket.DataHoraCancelamento <> Nothing Then
                ' The cancellation time goes in as text with dd/MM/yyyy HH:mm:ss, and the
                ' DataTable converts it into the DateTime column.
                row("data_hora_cancelamento") = ticket.DataHoraCancelamento.ToString("dd/MM/yyyy HH:mm:ss")
            End If

            m_dataTableTickets.Rows.Add(row)
        Next

        dgvGRADE.AutoResizeColumns()
    End Sub

    ''' <summary>
    ''' Runs after the table is rebuilt, since rebuilding recreates the grid rows and clears their
    ''' styles.
    ''' </summary>
    Private Sub PintarLinhasGrade()
        For Each linha As DataGridViewRow In dgvGRADE.Rows
            PintarLinhaGrade(linha)
        Next
    End Sub

    ''' <summary>
    ''' Cancelled rows turn light grey; Color.Empty puts back the default background, so a
    ''' reactivated row loses the grey.
    ''' </summary>
    Private Sub PintarLinhaGrade(linha As DataGridViewRow)
        Dim cor As Color

        If CBool(linha.Cells("cancelado").Value) Then
            cor = Color.LightGray
        Else
            cor = Color.Empty
        End If

        linha.DefaultCellStyle.BackColor = cor
    End Sub

#End Region

    ''' <summary>
    ''' Fills the total labels from the totals of the accepted search; the paid value goes through
    ''' the separator helper like the report's total.
    ''' </summary>
    Private Sub CarregarSomatorias(somatorias As ManutencaoTickets.DadosSomatorias)
        lblTOTAL_ENTRADAS.Text = somatorias.TotalEntradas.ToString()
        lblTOTAL_PAGOS.Text = somatorias.TotalPagamentos.ToString()
        lblTOTAL_SAIDAS.Text = somatorias.TotalSaidas.ToString()
        lblTOTAL_GERAL.Text = somatorias.TotalGeral.ToString()
        lblTOTAL_VALOR_PAGO.Text = AcertarSeparador(somatorias.TotalValorPago)
    End Sub

    Private Sub HabilitarDesabilitarComponentes()
        pnlVAZIO.Visible = dgvGRADE.Rows.Count = 0
        lnkCANCELAR_REATIVAR_TICKET.Enabled = dgvGRADE.Rows.Count > 0
        btnIMPRIMIR.Enabled = dgvGRADE.Rows.Count > 0
    End Sub

    ''' <summary>
    ''' Updates only the matching table row instead of searching again, so the grid and the totals
    ''' keep the rest of the last result. Nothing changes if the call returns False or no row is
    ''' selected.
    ''' </summary>
    Private Sub CancelarReativarTicket(cancelar As Boolean)
        Dim ticketId = BuscarTicketIdSelecionado()

        If ticketId = 0 Then
            Exit Sub
        End If

        Dim result = If(cancelar, m_tickets.CancelarTicket(ticketId), m_tickets.ReativarTicket(ticketId))

        If result Then
            Dim row = m_dataTableTickets.Rows.Find(ticketId)
            Dim objUsuarios As New Comum.Usuarios(DLLSessao)

            ' Cancelling records the current user's name and the current time; reactivating clears
            ' the name to an empty string and the time to DBNull.
            row("cancelado") = cancelar
            row("usuario_cancelamento") = If(cancelar, objUsuarios.RetornaNome(DLLSessao.DadosUsuario.ID), String.Empty)

            If cancelar Then
                row("data_hora_cancelamento") = CDate(Now.ToString("dd/MM/yyyy HH:mm:ss"))
            Else
                row("data_hora_cancelamento") = DBNull.Value
            End If

            ' The link is set from the new state, e.g. after cancelling it becomes "Reativar" with
            ' the reactivate handler attached.
            PintarLinhaGrade(dgvGRADE.CurrentRow)
            AjustarLinkCancelarReativarTicket(cancelar)
        End If
    End Sub

    ''' <summary>
    ''' Returning Nothing from an Integer function gives 0, which CancelarReativarTicket takes to
    ''' mean that no row is selected.
    ''' </summary>
    Private Function BuscarTicketIdSelecionado() As Integer
        Dim row = dgvGRADE.CurrentRow

        If row Is Nothing Then
            Return Nothing
        End If

        Return CInt(row.Cells("id").Value)
    End Function

#End Region

End Class
