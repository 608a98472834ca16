' Drives generation of accounts receivable from a form: the user picks the current month or a
' number of coming months, and the choice is checked and saved as a setting before generation runs
' or is scheduled. Generation runs on a separate thread through a ContasReceber instance held in a
' WithEvents field. The UI thread waits in a message-pumping loop, so progress events marshalled
' through Invoke and the cancel button stay responsive. A second panel loads and saves the warning
' settings through another ContasReceber instance.
Imports Galnelia.Comum

Public Class frmGERAR_CONTAS_RECEBER

    Private Delegate Sub dlgPROGRESSO(Maximo As Integer, Passo As Integer)
    Private WithEvents objCONTAS_RECEBER As ContasReceber
    ''' <summary>
    ''' Set by the cancel button while the worker runs, and read after the wait loop ends to decide
    ''' whether to report the cancellation.
    ''' </summary>
    Private cancelou As Boolean = False

    Private Sub btnOK_Click(sender As System.Object, e As System.EventArgs) Handles btnOK.Click

        'Executando geração de mensalidades em outro processamento
        If EnviarDados() = False Then
            Exit Sub
        End If

        pnlPROCESSANDO.BringToFront()
        pnlPROCESSANDO.Visible = True

        btnFECHAR.Enabled = False

        ' Reset for each run so that a cancel from an earlier run does not report this run as
        ' cancelled.
        cancelou = False

        ' A new instance for each run; because the field is WithEvents, assigning it also moves
        ' the Progresso handler onto this instance.
        objCONTAS_RECEBER = New ContasReceber(DLLSessao)

        Dim processThread As New System.Threading.Thread(AddressOf GerarMensalidades)
        processThread.Start()

        ' The UI thread stays in this handler until the worker ends. DoEvents lets it process the
        ' Invoke calls from the progress handler and clicks on btnCANCELAR meanwhile.
        Do While processThread.IsAlive = True
            System.Windows.Forms.Application.DoEvents()
            System.Threading.Thread.Sleep(50)
        Loop

        btnFECHAR.Enabled = True
        pnlPROCESSANDO.Visible = False

        If cancelou = True Then
            MsgBox(DLLSessao.TraduzPalavra("Geração cancelada"), vbCritical)
        End If

    End Sub

    Private Sub GerarMensalidades()

        ' Runs on the worker thread started in btnOK_Click and reports the outcome itself, so the
        ' caller only waits for the thread to finish.
        Dim deu_certo As Boolean = objCONTAS_RECEBER.GerarContas

        If deu_certo = True Then
            MsgBox(DLLSessao.TraduzPalavra("Geração concluída com êxito"), MsgBoxStyle.Information)
        Else
            MsgBox(DLLSessao.TraduzPalavra("Houve um erro ao gerar contas"), MsgBoxStyle.Critical)
        End If

    End Sub

    Private Sub btnCANCELAR_Click(sender As System.Object, e As System.EventArgs) Handles btnCANCELAR.Click

        cancelou = True
        ' The flag is set before asking the running object to stop, so it is already True when the
        ' wait loop sees the thread end.
        objCONTAS_RECEBER.CancelaGeracaoContas()

        btnFECHAR.Enabled = True

    End Sub

    Private Sub objCONTAS_RECEBER_Progresso(Total As Integer, Passo As Integer) Handles objCONTAS_RECEBER.Progresso

        Dim dlgP As New dlgPROGRESSO(AddressOf MudaProgresso)

        ' Progresso can be raised on the worker thread running GerarContas, so the progress bar
        ' update is marshalled to the UI thread. Invoke waits until the wait loop's DoEvents runs
        ' it.
        Invoke(dlgP, New Object() {Total, Passo})

    End Sub

    Private Sub MudaProgresso(Total As Integer, Passo As Integer)

        prbPROC.Maximum = Total
        prbPROC.Value = Passo

    End Sub

    Private Sub frmGERAR_CONTAS_RECEBER_FormClosing(sender As System.Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

        ' Closing is refused while a generation is running, which is whenever btnFECHAR is
        ' disabled or the processing panel is still shown.
        e.Cancel = (btnFECHAR.Enabled = False) OrElse pnlPROCESSANDO.Visible

    End Sub

    Private Sub frmGERAR_CONTAS_RECEBER_Load(sender As Object, e As System.EventArgs) Handles MyBase.Load

        DLLSessao.TraduzTela(Me, ToolTip1)

        lblMESES.Text = DLLSessao.TraduzPalavra("Meses", True)

        Me.Location = New Point(20, 20)

        CentralizaObjeto(pnlPROCESSANDO, Me)
        CentralizaObjeto(pnlCONFIG_AVISO, Me)

        ' The combo must be filled before CarregarDados, which may select its second item.
        EncherCombos()
        CarregarDados()

    End Sub

    Private Sub btnFECHAR_Click(sender As System.Object, e As System.EventArgs) Handles btnFECHAR.Click
        Me.Close()
    End Sub

    Private Sub chkNAO_AVISAR_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles chkNAO_AVISAR.CheckedChanged
        txtAVISO_MESES.Enabled = (chkNAO_AVISAR.Checked = False)
    End Sub

    Private Sub btnAVISO_CANCELAR_Click(sender As System.Object, e As System.EventArgs) Handles btnAVISO_CANCELAR.Click
        pnlCONFIG_AVISO.Visible = False
    End Sub

    Private Sub lnkCONFIG_AVISO_LinkClicked(sender As System.Object, e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkCONFIG_AVISO.LinkClicked

        pnlCONFIG_AVISO.BringToFront()
        pnlCONFIG_AVISO.Visible = True

        txtAVISO_MESES.Focus()

    End Sub

    Private Sub btnAVISO_OK_Click(sender As System.Object, e As System.EventArgs) Handles btnAVISO_OK.Click

        ' A local instance that shadows the field, used only to save the warning settings.
        Dim objCONTAS_RECEBER As New ContasReceber(DLLSessao)
        Dim Config As New ContasReceber.stuCONFIG_AVISO_GERAR_CONTAS
        Dim Msg As String

        ' If the text is not a number from 0 to 255, TryParse leaves Meses at 0.
        Byte.TryParse(txtAVISO_MESES.Text, Config.Meses)
        Config.NaoAvisar = chkNAO_AVISAR.Checked

        Msg = objCONTAS_RECEBER.SalvarConfigsAvisoGerar(Config)

        If String.IsNullOrEmpty(Msg) Then
            pnlCONFIG_AVISO.Visible = False
        Else
            MsgBox(Msg, MsgBoxStyle.Exclamation)
        End If

    End Sub

    Private Sub cmdAGENDAR_Click(sender As System.Object, e As System.EventArgs) Handles cmdAGENDAR.Click

        ' The month choice is validated and saved before the scheduler form opens with the
        ' accounts receivable task type.
        If EnviarDados() = False Then
            Exit Sub
        End If

        frmAGENDA_TAREFAS.InformarTipo(AgendaTarefas.TipoTarefa.GERAR_CONTAS_RECEBER)

        Abre_Form(frmAGENDA_TAREFAS)

    End Sub

    Private Sub cboPERIODOGERACAO_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles cboPERIODOGERACAO.SelectedIndexChanged

        ' Index 1 is "Próximos meses", the second item added by EncherCombos.
        If cboPERIODOGERACAO.SelectedIndex = 1 Then
            txtPROXIMOSXMESES.Enabled = True
        Else
            txtPROXIMOSXMESES.Enabled = False
        End If

    End Sub

    Private Sub EncherCombos()

        With cboPERIODOGERACAO
            .Items.Add(DLLSessao.TraduzPalavra("Mês corrente"))
            .Items.Add(DLLSessao.TraduzPalavra("Próximos meses"))
            .SelectedIndex = 0
        End With

    End Sub

    Private Sub CarregarDados()

        Dim config As String

        ' Empty when no generation date has been stored, in which case the label is cleared.
        config = DLLSessao.LerConfig("Data_Ult_Geracao_Contas_Receber")

        If String.IsNullOrEmpty(config) Then
            lblULTIMA_GERACAO.Text = ""
        Else
            lblULTIMA_GERACAO.Text = DLLSessao.TraduzPalavra("Data da última geração de contas a receber") & ": " & config
        End If

        Dim r As ContasReceber = New ContasReceber(DLLSessao)

        'Configurações de aviso.
        Dim configAviso As ContasReceber.stuCONFIG_AVISO_GERAR_CONTAS

        configAviso = r.CarregaConfigsAvisoGerar()

        txtAVISO_MESES.Text = configAviso.Meses.ToString()
        chkNAO_AVISAR.Checked = configAviso.NaoAvisar

        'Configuração contas a receber
        Dim configMeses As String
        configMeses = DLLSessao.LerConfig("GerarContasReceberMeses")

        If Not String.IsNullOrEmpty(configMeses) Then
            ' Changing the index raises SelectedIndexChanged, which enables txtPROXIMOSXMESES for
            ' the restored value.
            cboPERIODOGERACAO.SelectedIndex = 1
            txtPROXIMOSXMESES.Text = configMeses
        End If

    End Sub

    ''' <summary>
    ''' Returns False and focuses the month box when the input is rejected. Otherwise it stores the
    ''' month count under the key read by CarregarDados. For example, "Próximos meses" with "6"
    ''' saves "6", and "Mês corrente" saves an empty value, so the next load keeps index 0.
    ''' </summary>
    Private Function EnviarDados() As Boolean

        Dim Codigo As Integer

        If cboPERIODOGERACAO.SelectedIndex = 1 Then

            If Integer.TryParse(txtPROXIMOSXMESES.Text, Codigo) = False Then
                MsgBox(DLLSessao.TraduzPalavra("Preencha a quantidade de meses corretamente"), MsgBoxStyle.Exclamation)
                txtPROXIMOSXMESES.Focus()
                Return False
            End If

            ' CInt cannot fail here, because TryParse has already accepted the same text.
            If CInt(txtPROXIMOSXMESES.Text) < 2 Then
                MsgBox(DLLSessao.TraduzPalavra("A quantidade de meses deve ser entre") & " 2 " & DLLSessao.TraduzPalavra("e") & " 99",
                       MsgBoxStyle.Exclamation)
                txtPROXIMOSXMESES.Focus()
                Return False
            End If

        Else
            Codigo = 0
        End If

        'Salvando configurações para a próxima vez que abrir a tela.
        If Codigo <> 0 Then
            ' Codigo is at least 2 here, since only the "Próximos meses" path sets it.
            DLLSessao.SalvarConfig("GerarContasReceberMeses", Codigo.ToString())
        Else
            DLLSessao.SalvarConfig("GerarContasReceberMeses", "")
        End If

        Return True

    End Function

    Private Sub btnHELP_Click(sender As Object, e As EventArgs) Handles btnHELP.Click
        DLLSessao.AbrirAjudaEspecifica("gerarcontasareceber.html")
    End Sub

End Class
