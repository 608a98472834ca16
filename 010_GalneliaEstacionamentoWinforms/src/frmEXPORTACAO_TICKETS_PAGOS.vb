' Collects a date and optional hour range, a vehicle type and a station, validates them, asks for
' a .txt destination and passes the filter to an ExportacaoTicketsPagos object that writes the
' paid-ticket export. The form creates that object on Load and fills both combos with a first row
' with id 0 labelled as all. One month calendar serves both date boxes, and its Tag records which
' box it fills. Generation runs on a worker thread while the click handler pumps messages, so
' Cancel can call Cancelar on the same exporter the worker is using.
Imports Galnelia.Comum

Public Class frmEXPORTACAO_TICKETS_PAGOS

    ''' <summary>
    ''' Shared by the worker thread and the Cancel button. It is created in Load, so every handler
    ''' that uses it depends on Load having run.
    ''' </summary>
    Dim m_exportacaoTicketsPagos As Galnelia.Estacionamento.ExportacaoTicketsPagos

    Private Sub AjustarTela()

        Me.Location = New Point(10, 10)

        ' In ticket-office mode the title and caption say Ingressos instead of Tickets. The text
        ' is replaced before the screen is translated.
        If ESPECIAL_MODO_BILHETERIA Then
            Me.lblTITULO.Text = Me.lblTITULO.Text.Replace("Tickets", "Ingressos")
            Me.Text = "Exportação de Ingressos Pagos"
        End If

        DLLSessao.TraduzTela(Me, Me.ToolTipExportacaoTicketsPagos)

        CentralizaObjeto(Me.pnlPROCESSANDO, Me)

    End Sub

    Private Sub CarregarCombos()

        Dim consultas As Comum.Consultas = New Comum.Consultas(DLLSessao)
        Dim tpVeiculos As DataTable = consultas.RetornaTabela("select id, descricao from tipos_veiculos order by id")
        ' The extra row is inserted at index 0, so it comes first despite the order by id.
        ' Selecting index 0 makes it the default, and BuscarFiltros then reads 0 from
        ' SelectedValue.
        Dim novaRow As DataRow = tpVeiculos.NewRow()

        novaRow("id") = 0
        novaRow("descricao") = DLLSessao.TraduzPalavra("Todos")
        tpVeiculos.Rows.InsertAt(novaRow, 0)

        Me.cboTIPO_VEICULOS.DataSource = tpVeiculos
        Me.cboTIPO_VEICULOS.DisplayMember = "descricao"
        Me.cboTIPO_VEICULOS.ValueMember = "id"
        Me.cboTIPO_VEICULOS.SelectedIndex = 0

        Dim estacoes As DataTable = consultas.RetornaTabela("select id, nome from estacoes order by id")

        novaRow = estacoes.NewRow()
        novaRow("id") = 0
        novaRow("nome") = DLLSessao.TraduzPalavra("Todas")
        estacoes.Rows.InsertAt(novaRow, 0)

        Me.cboESTACOES.DataSource = estacoes
        Me.cboESTACOES.DisplayMember = "nome"
        Me.cboESTACOES.ValueMember = "id"
        Me.cboESTACOES.SelectedIndex = 0

    End Sub

    Private Function ConsistirDados() As Boolean

        ' Checks run in order and stop at the first failure, so only one message is shown and the
        ' offending field gets focus.
        If Not IsDate(Me.mskDATA_INICIAL.Text) OrElse Not TestaPeriodoSmallDate(Me.mskDATA_INICIAL.Text) Then
            MsgBox(DLLSessao.TraduzPalavra("Preencha a data inicial corretamente"), MsgBoxStyle.Exclamation)
            Me.mskDATA_INICIAL.Focus()
            Return False
        End If

        If Not IsDate(Me.mskDATA_FINAL.Text) OrElse Not TestaPeriodoSmallDate(Me.mskDATA_FINAL.Text) Then
            MsgBox(DLLSessao.TraduzPalavra("Preencha a data final corretamente"), MsgBoxStyle.Exclamation)
            Me.mskDATA_FINAL.Focus()
            Return False
        End If

        ' Equal dates pass. Only a start date later than the end date is rejected.
        If CDate(Me.mskDATA_INICIAL.Text) > CDate(Me.mskDATA_FINAL.Text) Then
            MsgBox(DLLSessao.TraduzPalavra("A data inicial deve ser menor do que a data final"), MsgBoxStyle.Exclamation)
            Me.mskDATA_INICIAL.Focus()
            Return False
        End If

        ' "__:__:__" is the empty text of the masked box. Hours are optional but must be given as
        ' a pair. The start hour is rejected when typed but not a valid time, or when blank while
        ' the end hour is filled, e.g. start blank and end 18:00:00.
        If (Me.mskHORA_INICIAL.Text <> "__:__:__" AndAlso Not IsDate(Me.mskHORA_INICIAL.Text)) OrElse (Me.mskHORA_INICIAL.Text = "__:__:__" AndAlso Me.mskHORA_FINAL.Text <> "__:__:__") Then
            MsgBox(DLLSessao.TraduzPalavra("Preencha a hora inicial corretamente"), MsgBoxStyle.Exclamation)
            Me.mskHORA_INICIAL.Focus()
            Return False
        End If

        ' Mirror of the start-hour rule, so a pair of blanks passes both checks.
        If (Me.mskHORA_FINAL.Text <> "__:__:__" AndAlso Not IsDate(Me.mskHORA_FINAL.Text)) OrElse (Me.mskHORA_FINAL.Text = "__:__:__" AndAlso Me.mskHORA_INICIAL.Text <> "__:__:__") Then
            MsgBox(DLLSessao.TraduzPalavra("Preencha a hora final corretamente"), MsgBoxStyle.Exclamation)
            Me.mskHORA_FINAL.Focus()
            Return False
        End If

        ' The end hour is known to be filled here because of the check above. The times are
        ' compared only when both dates are the same day, because across different days the
        ' start date and hour already come before the end date and hour.
        If Me.mskHORA_INICIAL.Text <> "__:__:__" AndAlso CDate(Me.mskDATA_INICIAL.Text) = CDate(Me.mskDATA_FINAL.Text) AndAlso CDate(Me.mskHORA_INICIAL.Text) > CDate(Me.mskHORA_FINAL.Text) Then
            MsgBox(DLLSessao.TraduzPalavra("A hora inicial deve ser menor do que a hora final"), MsgBoxStyle.Exclamation)
            Me.mskHORA_INICIAL.Focus()
            Return False
        End If

        Return True
    End Function

    Private Sub ExportarTicketsPagos(filtros As Estacionamento.ExportacaoTicketsPagos.FiltroExportacaoTicketsPagos, caminho As String)
        ' Runs on the worker thread started by btnGERAR_Click, and so does the message box. A
        ' result other than the three listed cases shows nothing.
        Dim resultado = m_exportacaoTicketsPagos.GerarTicket(filtros, caminho)

        Select Case resultado
            Case Estacionamento.ExportacaoTicketsPagos.ResultadoGeracaoTicket.Ok
                MsgBox(DLLSessao.TraduzPalavra("Processo concluído"), MsgBoxStyle.Information)

            Case Estacionamento.ExportacaoTicketsPagos.ResultadoGeracaoTicket.FalhaAoMontarLayout
                MsgBox(DLLSessao.TraduzPalavra("Falha ao montar o layout") & "." & vbCrLf & DLLSessao.TraduzPalavra("Verifique o log de erros para maiores detalhes") & ".", MsgBoxStyle.Information)

            Case Estacionamento.ExportacaoTicketsPagos.ResultadoGeracaoTicket.FalhaAoEscreverEmArquivo
                MsgBox(DLLSessao.TraduzPalavra("Falha ao salvar o arquivo") & "." & vbCrLf & DLLSessao.TraduzPalavra("Verifique o log de erros para maiores detalhes") & ".", MsgBoxStyle.Information)

        End Select
    End Sub

    Private Function BuscarCaminho() As String
        ' CheckFileExists is off so a new file name can be typed, while the folder must exist.
        ' Cancelling returns String.Empty, which btnGERAR_Click treats as abort.
        Dim filterSalvar As SaveFileDialog = New SaveFileDialog()

        filterSalvar.CheckPathExists = True
        filterSalvar.CheckFileExists = False
        filterSalvar.Filter = DLLSessao.TraduzPalavra("Arquivos textos") & " (*.txt)|*.txt"

        If filterSalvar.ShowDialog = DialogResult.OK Then
            Return filterSalvar.FileName
        End If

        Return String.Empty
    End Function

    Private Function BuscarFiltros() As Estacionamento.ExportacaoTicketsPagos.FiltroExportacaoTicketsPagos
        Dim dataIni = Me.mskDATA_INICIAL.Text
        Dim dataFim = Me.mskDATA_FINAL.Text
        ' Blank hours widen the range to whole days. For example, dates 01/03/2024 and 02/03/2024
        ' with no hours become 01/03/2024 00:00:00 to 02/03/2024 23:59:59 after concatenation and
        ' CDate.
        Dim horaIni = If(Me.mskHORA_INICIAL.Text = "__:__:__", "00:00:00", Me.mskHORA_INICIAL.Text)
        Dim horaFim = If(Me.mskHORA_FINAL.Text = "__:__:__", "23:59:59", Me.mskHORA_FINAL.Text)

        Dim filtro = New Estacionamento.ExportacaoTicketsPagos.FiltroExportacaoTicketsPagos() With
                            {
                                .DataHoraInicial = CDate(dataIni & " " & horaIni),
                                .DataHoraFinal = CDate(dataFim & " " & horaFim),
                                .TipoVeiculoId = CInt(Me.cboTIPO_VEICULOS.SelectedValue),
                                .EstacaoId = CInt(Me.cboESTACOES.SelectedValue)
                            }

        Return filtro
    End Function

    Private Sub frmEXPORTACAO_TICKETS_PAGOS_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        ' The exporter is created before the screen is adjusted and the combos are loaded.
        Me.m_exportacaoTicketsPagos = New Estacionamento.ExportacaoTicketsPagos(DLLSessao)

        AjustarTela()
        CarregarCombos()
    End Sub

    Private Sub btnDATA_INI_Click(sender As Object, e As EventArgs) Handles btnDATA_INI.Click

        ' Both date buttons share this calendar. It is moved beside the initial-date box,
        ' preloaded with that box's date when it parses, and tagged so the selection goes back to
        ' that box.
        Me.mclCALENDARIO.Location = New Point(77, 46)

        If IsDate(Me.mskDATA_INICIAL.Text) Then
            Me.mclCALENDARIO.SetDate(CDate(Me.mskDATA_INICIAL.Text))
        End If

        Me.mclCALENDARIO.BringToFront()

        Me.mclCALENDARIO.Tag = "inicial"
        Me.mclCALENDARIO.Visible = True

    End Sub

    Private Sub btnDATA_FIM_Click(sender As Object, e As EventArgs) Handles btnDATA_FIM.Click

        Me.mclCALENDARIO.Location = New Point(135, 46)

        If IsDate(Me.mskDATA_FINAL.Text) Then
            Me.mclCALENDARIO.SetDate(CDate(Me.mskDATA_FINAL.Text))
        End If

        Me.mclCALENDARIO.BringToFront()

        Me.mclCALENDARIO.Tag = "final"
        Me.mclCALENDARIO.Visible = True

    End Sub

    Private Sub mclCALENDARIO_DateSelected(sender As Object, e As DateRangeEventArgs) Handles mclCALENDARIO.DateSelected

        ' The Tag set by the date button picks the box to fill. The date is written as dd/MM/yyyy
        ' to match the mask, then the calendar is hidden.
        Select Case Me.mclCALENDARIO.Tag.ToString

            Case "inicial"
                Me.mskDATA_INICIAL.Text = Me.mclCALENDARIO.SelectionStart.ToString("dd/MM/yyyy")

            Case "final"
                Me.mskDATA_FINAL.Text = Me.mclCALENDARIO.SelectionStart.ToString("dd/MM/yyyy")

        End Select

        Me.mclCALENDARIO.Visible = False
    End Sub

    Private Sub btnFECHAR_Click(sender As Object, e As EventArgs) Handles btnFECHAR.Click
        Me.Close()
    End Sub

    Private Sub btnGERAR_Click(sender As Object, e As EventArgs) Handles btnGERAR.Click
        ' Validation comes first, then the path prompt. Either one returning early leaves the
        ' buttons untouched, because nothing has been locked yet.
        If Not ConsistirDados() Then Return

        Dim caminho = BuscarCaminho()

        If String.IsNullOrEmpty(caminho) Then Return

        ' Generate, Close and the layout link are locked while the export runs. Only Cancel stays
        ' usable.
        Me.btnGERAR.Enabled = False
        Me.btnFECHAR.Enabled = False
        Me.lnkCONFIGURAR_LAYOUT.Enabled = False

        Me.btnCANCELAR.Enabled = True
        Me.pnlPROCESSANDO.Visible = True

        ' The filter is read from the controls on the UI thread before the worker starts, so the
        ' worker touches no controls when building it.
        Dim filtro = BuscarFiltros()
        Dim thGerarTicketsPagos = New System.Threading.Thread(Sub() ExportarTicketsPagos(filtro, caminho))

        thGerarTicketsPagos.Start()

        ' Polls every 100 ms. Application.DoEvents keeps the form painting and lets the Cancel
        ' click run while this handler is still executing. The buttons are restored only once the
        ' thread ends, whether it completed or was cancelled.
        Do While thGerarTicketsPagos.IsAlive
            Threading.Thread.Sleep(100)
            Application.DoEvents()
        Loop

        Me.pnlPROCESSANDO.Visible = False

        Me.btnCANCELAR.Enabled = False
        Me.lnkCONFIGURAR_LAYOUT.Enabled = True
        Me.btnFECHAR.Enabled = True
        Me.btnGERAR.Enabled = True

    End Sub

    Private Sub btnHELP_Click(sender As Object, e As EventArgs) Handles btnHELP.Click
        DLLSessao.AbrirAjudaEspecifica("exportacao_tickets_pagos.html")
    End Sub

    Private Sub btnCANCELAR_Click(sender As Object, e As EventArgs) Handles btnCANCELAR.Click
        ' Disabled at once so repeated clicks do not call Cancelar again. It stays disabled until
        ' the next generation enables it.
        Me.btnCANCELAR.Enabled = False
        Me.m_exportacaoTicketsPagos.Cancelar()
    End Sub

    Private Sub lnkCONFIGURAR_LAYOUT_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles lnkCONFIGURAR_LAYOUT.LinkClicked
        ' The link is disabled during generation, so the layout screen cannot be opened
        ' mid-export.
        Abre_Form(My.Forms.frmEXPORTACAO_TICKETS_PAGOS_LAYOUT)
    End Sub

End Class
