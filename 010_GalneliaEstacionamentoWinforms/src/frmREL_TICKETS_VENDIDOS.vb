' Collects a date range, optional start and end times, a vehicle type and a user, validates them,
' and shows a Stimulsoft report of tickets sold. On load the layout is adjusted and both filter
' combos are filled. Both date buttons share one month calendar, whose Tag records which button
' opened it so the chosen date goes back to the matching masked box. OK runs ConsistirDados before
' GerarRelatorio builds the filter, fetches the data through Relatorios and shows the report. When
' ESPECIAL_MODO_BILHETERIA is set, form captions and report titles switch to admission-ticket
' wording.
Imports Galnelia.Comum
Imports Galnelia.Comum.modPUBLICO
Imports Galnelia.ControlsNet
Imports Galnelia.Estacionamento.Relatorios
Imports Galnelia.EstacionamentoWinforms.modPRINCIPAL
Imports Stimulsoft.Report
Imports Galnelia.Estacionamento

Public Class frmREL_TICKETS_VENDIDOS

    Private Sub frmREL_TICKETS_VENDIDOS_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load

        AjustarTela()
        EncherCombos()

    End Sub

    ''' <summary>
    ''' If the clicked button's text parses as a date, the calendar opens on it. The button's name
    ''' is kept in Tag so mc_DateSelected knows which box to fill.
    ''' </summary>
    Private Sub btnDATA_Click(sender As System.Object, e As System.EventArgs) Handles btnDATA_INI.Click, btnDATA_FIM.Click

        If IsDate(CType(sender, secFLATBOTAO).Text) Then
            mc.SetDate(CDate(CType(sender, secFLATBOTAO).Text))
        End If

        mc.Visible = True
        mc.Tag = CType(sender, secFLATBOTAO).Name

    End Sub

    Private Sub mc_DateSelected(sender As Object, e As System.Windows.Forms.DateRangeEventArgs) Handles mc.DateSelected

        ' Only SelectionStart is used, so a dragged range still yields one date, formatted
        ' dd/MM/yyyy to fit the mask.
        Select Case mc.Tag.ToString
            Case "btnDATA_INI"
                mskDATA_INI.Text = mc.SelectionStart.ToString("dd/MM/yyyy")
            Case "btnDATA_FIM"
                mskDATA_FIM.Text = mc.SelectionStart.ToString("dd/MM/yyyy")
        End Select

        mc.Visible = False

    End Sub

    Private Sub btnOK_Click(sender As System.Object, e As System.EventArgs) Handles btnOK.Click

        If ConsistirDados() = False Then
            Exit Sub
        End If

        ' The button stays disabled until GerarRelatorio returns, which includes building and
        ' showing the report, so the report cannot be requested twice meanwhile.
        Cursor.Current = Cursors.WaitCursor
        btnOK.Enabled = False

        GerarRelatorio()

        Cursor.Current = Cursors.Default
        btnOK.Enabled = True

    End Sub

    Private Sub btnHELP_Click(sender As System.Object, e As System.EventArgs) Handles btnHELP.Click

        DLLSessao.AbrirAjudaEspecifica("ticketsvendidos.html")

    End Sub

    Private Sub btnCANCELAR_Click(sender As System.Object, e As System.EventArgs) Handles btnCANCELAR.Click

        Me.Close()

    End Sub

    Private Sub AjustarTela()

        Me.Location = New Point(10, 10)
        DLLSessao.TraduzTela(Me, ToolTip)
        ' The subtitle sits 6 pixels right of the title label. The calendar gets a fixed position
        ' and is shown only by a date button.
        lblSUBTITULO.Left = lblRELATORIO.Right + 6
        mc.Left = 186
        mc.Top = 53

        If ESPECIAL_MODO_BILHETERIA Then
            Dim titulo As String = DLLSessao.TraduzPalavra("Ingressos Vendidos")
            Me.Text = titulo
            lblSUBTITULO.Text = titulo
            lblTIPO.Text = DLLSessao.TraduzPalavra("Tipo de Ingresso")
        End If

    End Sub

    Private Sub EncherCombos()

        Dim consulta As New Comum.Consultas(DLLSessao)
        Dim dt As DataTable

        dt = consulta.RetornaTabela("select id, descricao from tipos_veiculos order by ordem")

        Dim dr As DataRow = dt.NewRow
        dr("id") = 0
        dr("descricao") = DLLSessao.TraduzPalavra("Todos")
        dt.Rows.InsertAt(dr, 0)

        Me.cboTIPO_DE_VEICULO.DataSource = dt
        Me.cboTIPO_DE_VEICULO.DisplayMember = "descricao"
        Me.cboTIPO_DE_VEICULO.ValueMember = "id"
        Me.cboTIPO_DE_VEICULO.SelectedIndex = 0

        ' The query keeps only ids above 1, so the inserted id 0 never duplicates a listed user.
        dt = consulta.RetornaTabela("select id, nome from usuarios where id > 1 order by nome")

        dr = dt.NewRow
        dr("id") = 0
        dr("nome") = DLLSessao.TraduzPalavra("Todos")
        dt.Rows.InsertAt(dr, 0)

        Me.cboUSUARIO.DataSource = dt
        Me.cboUSUARIO.DisplayMember = "nome"
        Me.cboUSUARIO.ValueMember = "id"
        Me.cboUSUARIO.SelectedIndex = 0

    End Sub

    Private Function ConsistirDados() As Boolean

        ' The untouched mask reads "__/__/____". It is tested first so an empty field gets a "fill
        ' in" message rather than "invalid".
        If mskDATA_INI.Text = "__/__/____" Then
            MsgBox(DLLSessao.TraduzPalavra("Preencha a") & " " & DLLSessao.TraduzPalavra("data inicial") & " " & DLLSessao.TraduzPalavra("corretamente"), MsgBoxStyle.Exclamation)
            mskDATA_INI.Focus()
            Return False
        End If
        If IsDate(mskDATA_INI.Text) = False OrElse Not TestaPeriodoSmallDate(mskDATA_INI.Text) Then
            MsgBox(DLLSessao.TraduzPalavra("Data inicial inválida"), MsgBoxStyle.Exclamation)
            mskDATA_INI.Focus()
            Return False
        End If

        If mskDATA_FIM.Text = "__/__/____" Then
            MsgBox(DLLSessao.TraduzPalavra("Preencha a") & " " & DLLSessao.TraduzPalavra("data final") & " " & DLLSessao.TraduzPalavra("corretamente"), MsgBoxStyle.Exclamation)
            mskDATA_FIM.Focus()
            Return False
        End If
        If IsDate(mskDATA_FIM.Text) = False OrElse Not TestaPeriodoSmallDate(mskDATA_FIM.Text) Then
            MsgBox(DLLSessao.TraduzPalavra("Data final inválida"), MsgBoxStyle.Exclamation)
            mskDATA_FIM.Focus()
            Return False
        End If

        ' Only dates are compared and equal dates pass, so a single-day report is allowed. Times
        ' are not validated here.
        If CDate(mskDATA_INI.Text) > CDate(mskDATA_FIM.Text) Then
            MsgBox(DLLSessao.TraduzPalavra("A data inicial deve ser menor do que a data final"), MsgBoxStyle.Exclamation)
            mskDATA_INI.Focus()
            Return False
        End If

        Return True

    End Function

    Private Sub GerarRelatorio()

        Dim dataIni As Date = CDate(Me.mskDATA_INI.Text)
        ' An empty or unparseable time falls back to Date.MinValue (00:00:00) for the start and
        ' Date.MaxValue (23:59:59) for the end. With no times, 01/03 to 02/03 becomes 01/03
        ' 00:00:00 through 02/03 23:59:59.
        Dim horaIni As Date = If(IsDate(Me.mskHORA_INICIAL.Text), CDate(Me.mskHORA_INICIAL.Text), Date.MinValue)
        Dim dataFim As Date = CDate(Me.mskDATA_FIM.Text)
        Dim horaFim As Date = If(IsDate(Me.mskHORA_FINAL.Text), CDate(Me.mskHORA_FINAL.Text), Date.MaxValue)

        Dim dados As New Relatorios.DadosRelTickets
        ' Only hour, minute and second come from the time values, so the date part of the
        ' fallbacks is discarded.
        dados.DataHoraInicial = New Date(dataIni.Year, dataIni.Month, dataIni.Day, horaIni.Hour, horaIni.Minute, horaIni.Second)
        dados.DataHoraFinal = New Date(dataFim.Year, dataFim.Month, dataFim.Day, horaFim.Hour, horaFim.Minute, horaFim.Second)
        dados.TipoVeiculo = Me.cboTIPO_DE_VEICULO.SelectedValue
        dados.UsuarioId = cboUSUARIO.SelectedValue

        Using report As New StiReport

            Dim objRelatorios As New Relatorios(DLLSessao)
            Dim relatorio As Relatorios.stuRELATORIO = objRelatorios.RelatorioTicketsPorTipoDeVeiculo(dados)

            ' The template comes from resources, and the table is registered under the name
            ' "DataTable". Synchronize refreshes the dictionary before the Subtitulo, TipoVeiculo
            ' and Titulo variables are looked up by name.
            report.Load(My.Resources.rel_tickets_vendidos)
            report.RegData("DataTable", relatorio.DataTable)
            report.Dictionary.Synchronize()

            report.Dictionary.Variables("Subtitulo").Value = relatorio.Subtitulo

            If ESPECIAL_MODO_BILHETERIA Then
                report.Dictionary.Variables("TipoVeiculo").Value = DLLSessao.TraduzPalavra("TIPO DE INGRESSO").ToUpper
                report.Dictionary.Variables("Titulo").Value = DLLSessao.TraduzPalavra("Relatório de Ingressos Vendidos")
            Else
                report.Dictionary.Variables("TipoVeiculo").Value = DLLSessao.TraduzPalavra("TIPO DE VEÍCULO").ToUpper
                report.Dictionary.Variables("Titulo").Value = DLLSessao.TraduzPalavra("Relatório de Tickets Vendidos")
            End If

            ' The last argument passes Not EhSistemaRegistrado. Translation runs after all
            ' variables are set.
            modPUBLICO.ConfiguraRelatorio(report, relatorio.Logo, DLLSessao.CaminhoApp, NomePrograma, Not DLLSessao.EhSistemaRegistrado)
            modPRINCIPAL.MsgTestaSistemaRegistrado()
            modPUBLICO.TraduzRelatorio(report, DLLSessao)

            ' The Using block disposes the report once Show returns.
            report.Show(True)

        End Using

    End Sub
End Class
