' Shows a grid of active equipment and, for the selected rows, sends the date and time, sends
' people lists and collects access records. PreparaOpcoes must run first: it enables only the
' options the selected equipment types support, and it sets m_usbDadosEquipamento. A nonzero ID in
' that field selects the USB path, whose folder and file the user picks in in-form panels before
' the worker thread starts. ProcessoEnviarReceber runs on its own thread and reaches the controls
' only through Invoke-based helpers, which enable buttons and append coloured log lines.
' Cancelling aborts that thread from a second thread.
Imports Galnelia.Estacionamento
Imports Galnelia.Comum
Imports System.Threading

''' <summary>
''' Shared state links the UI thread and the worker thread: the USB fields, the ComunicacaoOffline
''' instance and the buttons' Enabled flags. The buttons' Enabled flags double as the "run in
''' progress" signal that FormClosing reads.
''' </summary>
Public Class frmENVIAR_RECEBER

#Region "Variáveis Privadas"

    ''' <summary>
    ''' Thread that runs ProcessoEnviarReceber. btnCANCELAR checks IsAlive on it, and
    ''' CancelaComunicacao aborts it and sets it to Nothing.
    ''' </summary>
    Private m_threadComunicacao As Thread

    'Dados do equipamento USB que está sendo utilizado
    Private m_usbDadosEquipamento As Comum.Equipamentos.stuEQUIPAMENTO
    ''' <summary>
    ''' ConfigurarEnvioPessoasUsb sets this flag to True and then polls it in a loop. Only the OK
    ''' and close buttons of the send panel clear it, and that ends the loop.
    ''' </summary>
    Private m_usbConfigurandoEnvioListas As Boolean 'False: Indica se está aguardando o usuário configurar o modo de envio de listas de pessoas para equipamento que usa comunicação USB
    Private m_usbConfigurandoBatidas As Boolean 'False: Indica que o sistema está aguardando o usuário configurar o modo de envio do arquivo de batidas no equipamento que usa comunicação USB
    ''' <summary>
    ''' Folder for the people list. It is left empty when the user closes the send panel, and
    ''' EnviarReceberUsb then skips the people step.
    ''' </summary>
    Private m_usbPastaPessoas As String
    ''' <summary>
    ''' Path of the access-record file. It is empty when the receive panel is closed or its OK
    ''' handler returned early, and EnviarReceberUsb then skips the record step.
    ''' </summary>
    Private m_usbArquivoBatidas As String

    ''' <summary>
    ''' Both objects are declared WithEvents so that their message events are written to the log box
    ''' through MensagemComu.
    ''' </summary>
    Private WithEvents m_comunicacaoOffline As ComunicacaoOffline
    Private WithEvents m_comunicacaoUsb As IEquipamentoComunicacaoUsb

#End Region

#Region "Delegates"

    ''' <summary>
    ''' These delegates let each helper re-enter itself through Control.Invoke when it is called
    ''' from a thread other than the one that created the control.
    ''' </summary>
    Private Delegate Sub dlgCHAMA_SUB_SIMPLES()
    Private Delegate Sub dlgCONTROLE_Ativar(ByVal Controle As Control, ByVal acao As Boolean)
    Private Delegate Sub dlgCONTROLE_Visible(ByVal Controle As Control, ByVal acao As Boolean)
    Private Delegate Sub dlgDETALHE_COMU(texto As String, cor As Color, enter_final As Boolean)
    Private Delegate Sub dlgREJEITADOS(ByRef Rejeitados As DataTableRejeitados)

#End Region

#Region "Métodos"

    ''' <summary>
    ''' Enables or disables a control from any thread. Off the UI thread it re-invokes itself
    ''' synchronously on the control's thread, so the caller waits until the change has been
    ''' applied.
    ''' </summary>
    Private Sub CONTROLE_Ativar(ByVal Controle As Control, ByVal acao As Boolean)
        If Controle.InvokeRequired Then
            Controle.Invoke(New dlgCONTROLE_Ativar(AddressOf CONTROLE_Ativar), Controle, acao)
        Else
            Controle.Enabled = acao
        End If
    End Sub

    Private Sub CONTROLE_Visible(ByVal Controle As Control, ByVal acao As Boolean)
        If Controle.InvokeRequired Then
            Controle.Invoke(New dlgCONTROLE_Visible(AddressOf CONTROLE_Visible), Controle, acao)
        Else
            Controle.Visible = acao
        End If
    End Sub

    Private Sub frmENVIAR_RECEBER_FormClosed(sender As Object, e As FormClosedEventArgs) Handles MyBase.FormClosed
        GC.Collect()
    End Sub

    Private Sub frmENVIAR_RECEBER_FormClosing(sender As Object, e As FormClosingEventArgs) Handles MyBase.FormClosing
        ' btnINICIAR is disabled both while the worker thread runs and while the USB configuration
        ' panels wait for input. With the communication panel open, either state blocks closing
        ' the form.
        If pnlCOMU.Visible And Not btnINICIAR.Enabled = True Then
            MsgBox(DLLSessao.TraduzPalavra("Há um processo de comunicação ocorrendo neste momento") & ". " &
                   DLLSessao.TraduzPalavra("É necessário aguardar o final desta comunicação para fechar esta tela"),
                   MsgBoxStyle.Critical)
            e.Cancel = True
        End If
    End Sub

    Private Sub frmENVIAR_RECEBER_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' AjustarTela runs before AtualizarGrade so the form is translated and the checkboxes
        ' restored before the grid is bound. The Resize call centres pnlCOMU once, since no resize
        ' event has fired yet.
        System.Windows.Forms.Cursor.Current = Cursors.WaitCursor

        AjustarTela()
        AtualizarGrade()
        frmENVIAR_RECEBER_Resize(Nothing, Nothing)

        System.Windows.Forms.Cursor.Current = Cursors.Default
    End Sub

    Private Sub btnCOMUNICAR_Click(sender As Object, e As EventArgs) Handles btnCOMUNICAR.Click
        ' PreparaOpcoes returns False only when a USB device is part of a multi-row selection. In
        ' that case the panel stays hidden.
        If Not PreparaOpcoes() Then
            Return
        End If

        pnlCOMU.Visible = True
        dgvGRADE.Enabled = False
    End Sub

    Private Sub btnCOMU_CANCELAR_Click(sender As Object, e As EventArgs) Handles btnCOMU_CANCELAR.Click
        pnlCOMU.Visible = False
        dgvGRADE.Enabled = True
    End Sub

    Private Sub frmENVIAR_RECEBER_Resize(sender As Object, e As EventArgs) Handles MyBase.Resize
        With pnlCOMU
            ' Integer division centres the panel. For example, a form 800 wide and a panel 300
            ' wide give Left = 400 - 150 = 250.
            .Left = Me.Width \ 2 - .Width \ 2
            .Top = Me.Height \ 2 - .Height \ 2
        End With
    End Sub

    Private Sub btnINICIAR_Click(sender As Object, e As EventArgs) Handles btnINICIAR.Click

        ' At least one of the three operations must be checked. Unsupported ones were already
        ' unchecked and disabled by PreparaOpcoes.
        If Not (chkDATAHORA.Checked Or chkPESSOAS.Checked Or chkBATIDAS.Checked) Then
            MsgBox(DLLSessao.TraduzPalavra("É necessário marcar ao menos uma opção"), MsgBoxStyle.Exclamation)
        Else

            ' USB configuration runs here on the UI thread, before the worker starts. It does not
            ' return until the user has answered each panel it shows, so the worker sees
            ' m_usbPastaPessoas and m_usbArquivoBatidas already set.
            If m_usbDadosEquipamento.ID <> 0 Then
                ConfigurarComunicacaoUsb()
            End If

            m_threadComunicacao = New Thread(AddressOf ProcessoEnviarReceber)
            m_threadComunicacao.Start()

        End If

    End Sub

    Private Sub btnCANCELAR_Click(sender As Object, e As EventArgs) Handles btnCANCELAR.Click

        ' Nothing to cancel unless a worker thread exists and is still running.
        If m_threadComunicacao Is Nothing Then Exit Sub
        If m_threadComunicacao.IsAlive = False Then Exit Sub

        ' The abort and the follow-up UI updates run on a separate thread. The UI updates in
        ' CancelaComunicacao go through the Invoke helpers.
        Dim threadCancelaComunica As Thread
        threadCancelaComunica = New Thread(AddressOf CancelaComunicacao)
        threadCancelaComunica.Start()

    End Sub

    Private Sub dgvGRADE_CellDoubleClick(sender As System.Object, e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgvGRADE.CellDoubleClick
        If dgvGRADE.CurrentRow Is Nothing Then
            Beep()
            Exit Sub
        End If
        ' A double-click on a row behaves like the communicate button, using the current
        ' selection.
        btnCOMUNICAR_Click(Nothing, Nothing)
    End Sub

    Private Sub btnDESCONECTAR_Click(sender As Object, e As EventArgs) Handles btnDESCONECTAR.Click
        ' Cells(0) is the hidden ID column selected in AtualizarGrade. The button stays disabled
        ' while the disconnect call runs.
        If dgvGRADE.SelectedRows Is Nothing Then Exit Sub
        If dgvGRADE.SelectedRows.Count = 0 Then Exit Sub

        btnDESCONECTAR.Enabled = False

        Dim objHenry7x As Comum.Henry7x
        objHenry7x = New Comum.Henry7x(DLLSessao)

        Dim EQUIPAMENTO As Galnelia.Comum.Equipamentos.stuEQUIPAMENTO = Nothing
        Dim objEQUIPAMENTO As Comum.Equipamentos
        objEQUIPAMENTO = New Comum.Equipamentos(DLLSessao)
        objEQUIPAMENTO.LocalizarEquipamento(CInt(dgvGRADE.SelectedRows(0).Cells(0).Value), EQUIPAMENTO)

        objHenry7x.DesconectarCartucho(EQUIPAMENTO)

        btnDESCONECTAR.Enabled = True


    End Sub

    Private Sub dgvGRADE_RowEnter(sender As Object, e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgvGRADE.RowEnter
        If dgvGRADE.SelectedRows Is Nothing Then Exit Sub
        If dgvGRADE.SelectedRows.Count = 0 Then Exit Sub

        Dim objEquipamento As New Comum.Equipamentos(DLLSessao)
        Dim iEQUIPAMENTO As Integer
        With dgvGRADE.SelectedRows(0)
            ' Column "T" holds the equipment type. Together with versao_epron and tipo_com it
            ' decides whether the disconnect button is shown. Any conversion or lookup error is
            ' swallowed, and the button keeps its previous visibility.
            iEQUIPAMENTO = CType(.Cells("T").Value, Integer)
            Try
                btnDESCONECTAR.Visible = objEquipamento.RequerDesconectar(iEQUIPAMENTO, CType(.Cells("versao_epron").Value, Integer), CType(.Cells("tipo_com").Value, Integer))
            Catch ex As Exception

            End Try
        End With
    End Sub

    Private Sub btnUSB_ENVIO_OK_Click(sender As Object, e As EventArgs) Handles btnUSB_ENVIO_OK.Click
        ' The import option takes its folder from the selected removable device. The other option
        ' asks for a folder. Each early Return leaves m_usbConfigurandoEnvioListas True, so the
        ' waiting loop keeps the panel open for another try.
        If radUSB_ENVIO_IMPORTACAO.Checked Then
            If cboUSB_ENVIO_DISPOSITIVOS.Items.Count = 0 Then
                MsgBox(DLLSessao.TraduzPalavra("Você deve selecionar um dispositivo"), MsgBoxStyle.Exclamation)
                Return
            End If
            Dim idDispositivoEnvio = cboUSB_ENVIO_DISPOSITIVOS.SelectedValue.ToString()
            m_usbPastaPessoas = m_comunicacaoUsb.ObterPastaPendrive(m_usbDadosEquipamento, idDispositivoEnvio)
        Else
            Dim FBD As New FolderBrowserDialog
            If FBD.ShowDialog() <> System.Windows.Forms.DialogResult.OK Then Return
            m_usbPastaPessoas = FBD.SelectedPath
        End If

        ' Clearing the flag releases the wait loop in ConfigurarEnvioPessoasUsb.
        m_usbConfigurandoEnvioListas = False
    End Sub

    Private Sub btnUSB_ENVIO_FECHAR_Click(sender As Object, e As EventArgs) Handles btnUSB_ENVIO_FECHAR.Click
        ' Closing the panel leaves the folder empty, so the people step is skipped, and still
        ' releases the wait loop.
        m_usbPastaPessoas = String.Empty
        m_usbConfigurandoEnvioListas = False
    End Sub

    Private Sub radUSB_ENVIO_UPLOAD_WS_CheckedChanged(sender As Object, e As EventArgs) Handles radUSB_ENVIO_UPLOAD_WS.CheckedChanged
        ' These handlers act only while the panel is waiting. The two options uncheck each other,
        ' and the device list is enabled only for the import choice.
        If m_usbConfigurandoEnvioListas AndAlso radUSB_ENVIO_UPLOAD_WS.Checked Then
            radUSB_ENVIO_IMPORTACAO.Checked = False
            cboUSB_ENVIO_DISPOSITIVOS.Enabled = False
        End If
    End Sub

    Private Sub radUSB_ENVIO_IMPORTACAO_CheckedChanged(sender As Object, e As EventArgs) Handles radUSB_ENVIO_IMPORTACAO.CheckedChanged
        If m_usbConfigurandoEnvioListas AndAlso radUSB_ENVIO_IMPORTACAO.Checked Then
            radUSB_ENVIO_UPLOAD_WS.Checked = False
            cboUSB_ENVIO_DISPOSITIVOS.Enabled = True
        End If
    End Sub

    Private Sub btnUSB_RECEBIMENTO_OK_Click(sender As Object, e As EventArgs) Handles btnUSB_RECEBIMENTO_OK.Click
        ' The path is cleared first, so a cancelled file dialog or a missing device leaves it
        ' empty. The flag stays set, so the panel remains open.
        m_usbArquivoBatidas = String.Empty

        If radUSB_RECEBIMENTO_DOWNLOAD.Checked Then
            Dim ofd As New OpenFileDialog
            ' The file filter offers .txt files first and all files second, with both labels
            ' translated.
            ofd.Filter = String.Format("{0}|*.txt|{1}|*.*", DLLSessao.TraduzPalavra("Arquivos de texto"), DLLSessao.TraduzPalavra("Todos os arquivos"))
            If ofd.ShowDialog() <> DialogResult.OK Then Return
            m_usbArquivoBatidas = ofd.FileName
        Else
            If (cboUSB_RECEBIMENTO_DISPOSITIVOS.Items.Count = 0) Then
                MsgBox(DLLSessao.TraduzPalavra("Você deve selecionar um dispositivo"), MsgBoxStyle.Exclamation)
                Return
            End If
            Dim idDispositivoOrigem = cboUSB_RECEBIMENTO_DISPOSITIVOS.SelectedValue.ToString()
            m_usbArquivoBatidas = m_comunicacaoUsb.ObterCaminhoArquivoBatidasPendrive(m_usbDadosEquipamento, idDispositivoOrigem)
        End If

        ' Releases the wait loop in ConfigurarRecebimentoBatidasUsb.
        m_usbConfigurandoBatidas = False
    End Sub

    Private Sub btnUSB_RECEBIMENTO_FECHAR_Click(sender As Object, e As EventArgs) Handles btnUSB_RECEBIMENTO_FECHAR.Click
        ' Closing leaves the path empty, so EnviarReceberUsb skips the record step, and releases
        ' the wait loop.
        m_usbArquivoBatidas = String.Empty
        m_usbConfigurandoBatidas = False
    End Sub

    Private Sub radUSB_RECEBIMENTO_DOWNLOAD_CheckedChanged(sender As Object, e As EventArgs) Handles radUSB_RECEBIMENTO_DOWNLOAD.CheckedChanged
        ' The file-download option and the device-import option uncheck each other while the panel
        ' waits, and the device list is enabled only for device import.
        If m_usbConfigurandoBatidas AndAlso radUSB_RECEBIMENTO_DOWNLOAD.Checked Then
            radUSB_RECEBIMENTO_IMPORTACAO_WS.Checked = False
            cboUSB_RECEBIMENTO_DISPOSITIVOS.Enabled = False
        End If
    End Sub

    Private Sub radUSB_RECEBIMENTO_IMPORTACAO_WS_CheckedChanged(sender As Object, e As EventArgs) Handles radUSB_RECEBIMENTO_IMPORTACAO_WS.CheckedChanged
        If m_usbConfigurandoBatidas AndAlso radUSB_RECEBIMENTO_IMPORTACAO_WS.Checked Then
            radUSB_RECEBIMENTO_DOWNLOAD.Checked = False
            cboUSB_RECEBIMENTO_DISPOSITIVOS.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' Equipment messages from the standard path are logged in gray, while USB messages are logged
    ''' in black.
    ''' </summary>
    Private Sub m_comunicacaoOffline_MensagemEquipamento(Texto As String) Handles m_comunicacaoOffline.MensagemEquipamento
        MensagemComu(Texto, Color.Gray)
    End Sub

    Private Sub m_comunicacaoUsb_Mensagem(texto As String) Handles m_comunicacaoUsb.Mensagem
        MensagemComu(texto, Color.Black)
    End Sub

#End Region

#Region "Métodos Privados"

    Private Sub AjustarTela()
        ' Places the form at 10,10 and translates its texts and tooltips. It then restores four
        ' checkboxes from settings saved by ProcessoEnviarReceber, comparing each against the text
        ' of True.
        Me.Top = 10
        Me.Left = 10
        DLLSessao.TraduzTela(Me, ToolTipEnviarReceber)

        If DLLSessao.LerConfig("EnviarReceber_IgnorarBloqueados") = True.ToString Then
            chkIGNORAR_BLOQUEADOS.Checked = True
        End If
        If DLLSessao.LerConfig("EnviarReceber_SomenteSemDigitais") = True.ToString Then
            chkSOMENTE_DIGITAIS.Checked = True
        End If
        If DLLSessao.LerConfig("EnviarReceber_SomenteMasters") = True.ToString Then
            chkSOMENTE_MASTERS.Checked = True
        End If
        If DLLSessao.LerConfig("EnviarReceber_EnviarInadimplentesBloqueado") = True.ToString Then
            chkENVIAR_PESSOASINADIMPLENTES_BLOQUEADO.Checked = True
        End If
    End Sub

    Private Sub ProcessoEnviarReceber()

        ' Runs on the worker thread, so every control change goes through CONTROLE_Ativar. Iniciar
        ' and closing the panel are blocked until the run ends, and only Cancelar stays usable.
        CONTROLE_Ativar(btnINICIAR, False)
        CONTROLE_Ativar(btnCANCELAR, True)
        CONTROLE_Ativar(btnDESCONECTAR, False)
        CONTROLE_Ativar(btnCOMU_CANCELAR, False)


        Dim dtREJEITADOS As New DataTableRejeitados(DLLSessao)

        ' AtivarBarraProgressiva toggles the bar. This call shows it and the matching call near
        ' the end hides it, so the two must stay paired.
        AtivarBarraProgressiva()

        ' The option states are saved at each run, and AjustarTela restores them the next time the
        ' form opens.
        DLLSessao.SalvarConfig("EnviarReceber_IgnorarBloqueados", chkIGNORAR_BLOQUEADOS.Checked)
        DLLSessao.SalvarConfig("EnviarReceber_SomenteSemDigitais", chkSOMENTE_DIGITAIS.Checked)
        DLLSessao.SalvarConfig("EnviarReceber_SomenteMasters", chkSOMENTE_MASTERS.Checked)
        DLLSessao.SalvarConfig("EnviarReceber_EnviarInadimplentesBloqueado", chkENVIAR_PESSOASINADIMPLENTES_BLOQUEADO.Checked)

        MensagemComu(DLLSessao.TraduzPalavra("Iniciando comunicação") & "...", Color.Black)

        ' An ID of 0 means PreparaOpcoes found no USB instance in the selection, so the standard
        ' per-device path runs.
        If m_usbDadosEquipamento.ID = 0 Then
            EnviarReceberPadrao(dtREJEITADOS)
        Else
            EnviarReceberUsb(dtREJEITADOS)
        End If

        MensagemComu("..." & DLLSessao.TraduzPalavra("comunicação concluída"), Color.Black)
        MensagemComu("", Color.Black)

        ' Rejected records gathered by either path open in a separate window. That window is
        ' created on the UI thread through Me.Invoke.
        If dtREJEITADOS.Rows.Count <> 0 Then
            Me.Invoke(New dlgREJEITADOS(AddressOf AbreRejeitados), dtREJEITADOS)
        End If

        AtivarBarraProgressiva()

        CONTROLE_Ativar(btnCANCELAR, False)
        CONTROLE_Ativar(btnINICIAR, True)
        CONTROLE_Ativar(btnDESCONECTAR, True)
        CONTROLE_Ativar(btnCOMU_CANCELAR, True)

    End Sub

    ''' <summary>
    ''' Handles each selected row in turn, with a fresh ComunicacaoOffline instance per device. Date
    ''' and time, people and records are attempted in that order, with 500 ms pauses between steps.
    ''' A failed step is logged in red and does not stop the next step or the next device.
    ''' </summary>
    Private Sub EnviarReceberPadrao(ByRef dtREJEITADOS As DataTableRejeitados)
        Dim i As Integer
        Dim EQUIP As Integer
        Dim RESULTADO As Comum.stuRESPOSTA_OFFLINE

        Dim bSOMENTE_DIGITAIS As Boolean
        ' Each option counts only while its checkbox is visible, that is, when PreparaOpcoes found
        ' a selected type that supports it. Otherwise it stays False.
        If chkSOMENTE_DIGITAIS.Visible Then
            bSOMENTE_DIGITAIS = chkSOMENTE_DIGITAIS.Checked
        End If

        Dim bIGNORAR_BLOQUEADOS As Boolean
        If chkIGNORAR_BLOQUEADOS.Visible Then
            bIGNORAR_BLOQUEADOS = chkIGNORAR_BLOQUEADOS.Checked
        End If

        Dim bENVIAR_INADIMPLENTES_BLOQUEADO As Boolean
        If chkENVIAR_PESSOASINADIMPLENTES_BLOQUEADO.Visible Then
            bENVIAR_INADIMPLENTES_BLOQUEADO = chkENVIAR_PESSOASINADIMPLENTES_BLOQUEADO.Checked
        End If

        For i = 0 To dgvGRADE.SelectedRows.Count - 1
            ' Cells(0) is the equipment ID and Cells(2) is the description shown in the log.
            EQUIP = Integer.Parse(dgvGRADE.SelectedRows(i).Cells(0).Value.ToString())
            m_comunicacaoOffline = New ComunicacaoOffline(DLLSessao)

            MensagemComu(DLLSessao.TraduzPalavra("Comunicando com") & " " & dgvGRADE.SelectedRows(i).Cells(2).Value.ToString(), Color.Blue)

            Try

                ' ENVIA DATA/HORA
                If chkDATAHORA.Checked Then
                    MensagemComu("- " & DLLSessao.TraduzPalavra("Enviando data e hora"), Color.Black)
                    RESULTADO = m_comunicacaoOffline.EnviarDataHora(EQUIP)

                    If RESULTADO.ErroComunicacao = True Then
                        MensagemComu(DLLSessao.TraduzPalavra("Houve um erro na comunicação") & ":", Color.Red)
                        MensagemComu(RESULTADO.MensagemErro, Color.Red)
                    Else
                        MensagemComu("  " & DLLSessao.TraduzPalavra("concluído") & ".", Color.Green)
                    End If

                End If

                Thread.Sleep(500)

                ' ENVIA DADOS DE PESSOAS
                If chkPESSOAS.Checked Then
                    MensagemComu("- " & DLLSessao.TraduzPalavra("Enviando lista de pessoas"), Color.Black)
                    ' The two literal False arguments are fixed for this screen. The masters-only
                    ' filter applies only when its checkbox is both visible and checked.
                    RESULTADO = m_comunicacaoOffline.EnviarPessoas(EQUIP, bSOMENTE_DIGITAIS, bIGNORAR_BLOQUEADOS, bENVIAR_INADIMPLENTES_BLOQUEADO, False, False, chkSOMENTE_MASTERS.Visible And chkSOMENTE_MASTERS.Checked)

                    If RESULTADO.ErroComunicacao = True Then
                        MensagemComu(DLLSessao.TraduzPalavra("Houve um erro na comunicação") & ":", Color.Red)
                        MensagemComu(RESULTADO.MensagemErro, Color.Red)
                    Else
                        MensagemComu("  " & DLLSessao.TraduzPalavra("concluído") & ".", Color.Green)
                    End If

                End If

                Thread.Sleep(500)

                ' COLETA DADOS DE BATIDAS
                If chkBATIDAS.Checked Then
                    MensagemComu("- " & DLLSessao.TraduzPalavra("Recebendo registros de acessos"), Color.Black)

                    ' Records are received into dtREJEITADOS, the same table that
                    ' ProcessoEnviarReceber checks afterwards to decide whether to open the
                    ' rejected-records window.
                    RESULTADO = m_comunicacaoOffline.RecebeRegistros(EQUIP, dtREJEITADOS)

                    If RESULTADO.ErroComunicacao = True Then
                        MensagemComu(DLLSessao.TraduzPalavra("Houve um erro na comunicação") & ":", Color.Red)
                        MensagemComu(RESULTADO.MensagemErro, Color.Red)
                    Else
                        MensagemComu("  " & DLLSessao.TraduzPalavra("concluído") & ".", Color.Green)
                    End If
                End If
            Catch tae As ThreadAbortException
                ' On abort the instance is disposed here. The runtime re-raises
                ' ThreadAbortException at the end of this Catch, so the disposal after the Try is
                ' not reached on that path.
                m_comunicacaoOffline.Dispose()
                m_comunicacaoOffline = Nothing
            Catch ex As Exception

                ' Unexpected errors are logged and shown, and the loop then moves on to the next
                ' selected device.
                GravaErro(ex)
                MensagemComu(DLLSessao.TraduzPalavra("Houve um erro inesperado") & ":", Color.Red)
                MensagemComu(ex.Message, Color.Red)

            End Try

            m_comunicacaoOffline.Dispose()
            m_comunicacaoOffline = Nothing

        Next
    End Sub

    Private Sub EnviarReceberUsb(ByRef rejeitados As DataTableRejeitados)
        'Atualiza os dados de configuração do equipamento
        Dim objEquipamento As New Comum.Equipamentos(DLLSessao)
        objEquipamento.LocalizarEquipamento(m_usbDadosEquipamento.ID, m_usbDadosEquipamento)

        ' USB equipment cannot receive the date and time. When that option is checked, only a
        ' notice is logged.
        If chkDATAHORA.Checked Then
            MensagemComu("- " & DLLSessao.TraduzPalavra("Enviando data e hora"), Color.Black)
            MensagemComu("  " & DLLSessao.TraduzPalavra("Função não suportada para comunicação USB"), Color.Red)
        End If

        ' An empty folder means the user closed the send panel, so the step is skipped silently.
        If chkPESSOAS.Checked AndAlso Not String.IsNullOrEmpty(m_usbPastaPessoas) Then
            MensagemComu("- " & DLLSessao.TraduzPalavra("Enviando lista de pessoas"), Color.Black)
            Try
                ' These options mirror the checkboxes directly. Unlike the standard path, they are
                ' not filtered by visibility.
                Dim opcoes As New IEquipamentoComunicacaoUsb.OpcoesEnviarListaPessoasUsb With {
                    .Pasta = m_usbPastaPessoas,
                    .IgnorarBloqueados = chkIGNORAR_BLOQUEADOS.Checked,
                    .SomenteMaster = chkSOMENTE_MASTERS.Checked,
                    .SomenteSemDigital = chkSOMENTE_DIGITAIS.Checked,
                    .EnviarInadimplementesBloqueado = chkENVIAR_PESSOASINADIMPLENTES_BLOQUEADO.Checked
                }

                Dim retorno = m_comunicacaoUsb.EnviarListaPessoasUsb(m_usbDadosEquipamento, opcoes)
                If retorno.ErroComunicacao Then
                    MensagemComu(retorno.MensagemErro, Color.Red)
                Else
                    MensagemComu("  " & DLLSessao.TraduzPalavra("concluído") & ".", Color.Green)
                End If
            Catch ex As Exception
                MensagemComu(DLLSessao.TraduzPalavra("Houve um erro na comunicação"), Color.Red)
                GravaErro(ex)
            End Try
        End If

        If chkBATIDAS.Checked AndAlso Not String.IsNullOrEmpty(m_usbArquivoBatidas) Then
            ' A path that is set but points to no existing file ends the method here. The record
            ' step is the last one, so nothing else is skipped.
            If String.IsNullOrEmpty(m_usbArquivoBatidas) OrElse Not IO.File.Exists(m_usbArquivoBatidas) Then
                MensagemComu("- " & DLLSessao.TraduzPalavra("Arquivo de batidas não encontrado"), Color.Red)
                Return
            End If

            Try
                ' The file is converted to a list of records, which is then used twice. It is
                ' processed as offline records, which fills the rejected table, and it is also
                ' written out through ArquivoDeBatidas.
                Dim batidas = m_comunicacaoUsb.ConverterArquivoUsbParaBatidas(m_usbDadosEquipamento, m_usbArquivoBatidas)
                Dim msgReg = DLLSessao.TraduzPalavra("# registros encontrados no arquivo")
                ' The "#" placeholder in the translated text is replaced with the record count.
                ' For example, 57 records give "57 registros encontrados no arquivo".
                MensagemComu("- " & msgReg.Replace("#", batidas.Count.ToString()), Color.Black)
                MensagemComu("- " & DLLSessao.TraduzPalavra("Recebendo registros de acessos"), Color.Black)

                m_comunicacaoOffline = New ComunicacaoOffline(DLLSessao)
                m_comunicacaoOffline.ProcessaRegistrosOffline(batidas, rejeitados)

                Dim arquivoBatidas As New ArquivoDeBatidas(DLLSessao)
                batidas.ForEach(Sub(x) arquivoBatidas.InsereRegistro(x))
                arquivoBatidas.SalvarArquivo()

                MensagemComu("  " & DLLSessao.TraduzPalavra("concluído") & ".", Color.Green)
            Catch ex As Exception
                MensagemComu(DLLSessao.TraduzPalavra("Houve um erro na comunicação"), Color.Red)
                GravaErro(ex)
            Finally
                ' Finally always releases the instance created for this step, including when the
                ' conversion failed before the instance was created.
                If m_comunicacaoOffline IsNot Nothing Then
                    m_comunicacaoOffline.Dispose()
                    m_comunicacaoOffline = Nothing
                End If
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Opens the rejected-records window without blocking, handing it the table filled during the
    ''' run.
    ''' </summary>
    Private Sub AbreRejeitados(ByRef Rejeitados As DataTableRejeitados)
        Dim FRMREJ As New frmREJEITADAS
        FRMREJ.RecebeDados(Rejeitados)
        FRMREJ.Show()
    End Sub

    Private Sub AtivarBarraProgressiva()

        ' Asked of the form, not of the bar: the bar is hidden until the first run and has no handle
        ' yet, so it would be made on that run's thread and later runs would invoke a finished thread.
        If Me.InvokeRequired Then
            Me.Invoke(New dlgCHAMA_SUB_SIMPLES(AddressOf AtivarBarraProgressiva))
        Else
            ' Showing the bar reduces the details panel from 127 to 105, 22 pixels less, and
            ' hiding it restores 127.
            If prbPROC.Visible Then
                prbPROC.Visible = False
                pnlDETALHES.Height = 127
            Else
                prbPROC.Visible = True
                pnlDETALHES.Height = 105
            End If
        End If
    End Sub

    ''' <summary>
    ''' Appends a coloured line to the log from any thread. Errors are swallowed, so a logging
    ''' failure never interrupts a run.
    ''' </summary>
    Private Sub MensagemComu(texto As String, cor As Color, Optional enter_final As Boolean = True)

        Try
            If rtbCOMU.InvokeRequired Then
                rtbCOMU.Invoke(New dlgDETALHE_COMU(AddressOf MensagemComu), texto, cor, enter_final)
            Else

                With rtbCOMU
                    ' After the text is appended, the last texto.Length characters are selected,
                    ' coloured and deselected. For example, if the box holds 10 characters and
                    ' "abc" is appended, the length becomes 13, characters 10 to 12 are coloured,
                    ' and the caret moves to 13. An empty text only adds the line break.
                    If texto.Length <> 0 Then
                        .AppendText(texto)
                        .Select(.TextLength - texto.Length, texto.Length)
                        .SelectionColor = cor
                        .Select(.TextLength, 0)
                    End If

                    If enter_final Then
                        .AppendText(vbCrLf)
                    End If

                    ' Keeps the newest line in view.
                    .ScrollToCaret()

                End With
            End If
        Catch ex As Exception

        End Try
    End Sub

    Private Sub CancelaComunicacao()

        Try
            ' Runs on its own thread. Cancelar is disabled first so that a second click cannot
            ' start another abort.
            CONTROLE_Ativar(btnCANCELAR, False)

            MensagemComu("", Color.Black)
            MensagemComu(DLLSessao.TraduzPalavra("Tentando cancelar comunicação") & "...", Color.DarkRed)

            ' Abort raises ThreadAbortException in the worker, where EnviarReceberPadrao disposes
            ' its current instance. The worker's own final re-enabling code does not run, so this
            ' method restores the buttons and hides the bar itself.
            m_threadComunicacao.Abort()
            m_threadComunicacao = Nothing

            MensagemComu("..." & DLLSessao.TraduzPalavra("comunicação cancelada"), Color.DarkRed)
            MensagemComu("", Color.Black)

            AtivarBarraProgressiva()

            CONTROLE_Ativar(btnDESCONECTAR, True)
            CONTROLE_Ativar(btnINICIAR, True)
            CONTROLE_Ativar(btnCOMU_CANCELAR, True)

            GC.Collect()
        Catch ex As Exception
            ' If any step fails, only a message is logged. The buttons keep whatever state they
            ' had reached.
            MensagemComu("..." & DLLSessao.TraduzPalavra("nao foi possível cancelar a comunicação"), Color.DarkRed)
        End Try
    End Sub

    Private Function PreparaOpcoes() As Boolean
        ' All three operations start disabled and all filter options start hidden. The loop over
        ' the selected types then turns on only what at least one selected type supports.
        chkDATAHORA.Enabled = False
        chkDATAHORA.Visible = True
        chkPESSOAS.Enabled = False
        chkBATIDAS.Enabled = False
        chkPESSOAS.Text = DLLSessao.TraduzPalavra("Enviar lista de pessoas")

        chkSOMENTE_DIGITAIS.Visible = False
        chkSOMENTE_MASTERS.Visible = False
        chkIGNORAR_BLOQUEADOS.Visible = False
        chkENVIAR_PESSOASINADIMPLENTES_BLOQUEADO.Visible = False

        Dim objEquipamento = New Comum.Equipamentos(DLLSessao)
        ' The reset gives an ID of 0, the standard mode. The ID becomes nonzero only for a single
        ' selected USB device.
        m_usbDadosEquipamento = Nothing

        For i As Integer = 0 To dgvGRADE.SelectedRows.Count - 1
            Dim equipamentoId = Integer.Parse(dgvGRADE.SelectedRows(i).Cells(0).Value.ToString())
            Dim instanciaUsb = New ComunicacaoOffline(DLLSessao).BuscarInstanciaComunicacaoUsb(equipamentoId)

            If instanciaUsb IsNot Nothing Then
                ' A USB device may only be communicated with on its own. Selecting it together
                ' with any other row aborts the preparation and leaves the panel closed.
                If dgvGRADE.SelectedRows.Count <> 1 Then
                    MsgBox(DLLSessao.TraduzPalavra("Não é possível comunicar com mais de um equipamento simultaneamente, quando existem equipamentos que utilizam comunicação USB selecionados"), MsgBoxStyle.Exclamation)
                    Return False
                Else
                    m_comunicacaoUsb = instanciaUsb
                    objEquipamento.LocalizarEquipamento(equipamentoId, m_usbDadosEquipamento)
                End If
            End If
        Next

        Dim TIPO_EQUIPAMENTO As Integer
        ' ativa os botões de acordo com os tipos de equipamentos selecionados
        Dim ehTodoOffline As Boolean = True

        Dim dtEQUIPAMENTOS = New Comum.ListaEquipamentosDisponiveis(DLLSessao, False)
        Dim ehSOMENTE_HENRY As Boolean = False
        Dim dtLISTA As DataTable = dtEQUIPAMENTOS.RetornaLista(True)

        For i = 0 To dgvGRADE.SelectedRows.Count - 1

            ' Column "t" holds the equipment type. Types up to 100 clear ehTodoOffline. For
            ' example, selected types 105 and 120 keep it True, while a selection that includes
            ' type 50 makes it False.
            TIPO_EQUIPAMENTO = CType(dgvGRADE.SelectedRows(i).Cells("t").Value, Integer)

            If TIPO_EQUIPAMENTO <= 100 Then
                ehTodoOffline = False
            End If

            With dtLISTA.DefaultView
                ' The type list is filtered to the row with this type's id, and Item(0) is read
                ' directly from it. Each capability column that is True turns on the matching
                ' option.
                .RowFilter = "id = " & TIPO_EQUIPAMENTO.ToString
                If .Item(0).Item("EnvDataHora") Then
                    chkDATAHORA.Enabled = True
                End If

                If .Item(0).Item("EnvListaAcesso") Then
                    chkPESSOAS.Enabled = True
                    chkENVIAR_PESSOASINADIMPLENTES_BLOQUEADO.Visible = True
                    ' ehSOMENTE_HENRY makes this brand check show the masters-only option once per
                    ' preparation.
                    If Not ehSOMENTE_HENRY And (dtEQUIPAMENTOS.RetornaMarca(CType(dgvGRADE.SelectedRows(i).Cells("t").Value, Integer)).Contains("Henry")) Then
                        chkSOMENTE_MASTERS.Visible = True
                        ehSOMENTE_HENRY = True
                    End If

                End If

                ' The ignore-blocked option is shown for every brand other than the one compared
                ' here, ignoring case.
                If dtEQUIPAMENTOS.RetornaMarca(CType(dgvGRADE.SelectedRows(i).Cells("t").Value, Integer)).ToUpper <> "DIXI" Then
                    chkIGNORAR_BLOQUEADOS.Visible = True
                End If

                If .Item(0).Item("Digital") Then
                    chkSOMENTE_DIGITAIS.Visible = True
                End If

                If .Item(0).Item("RecebeBatidas") Then
                    chkBATIDAS.Enabled = True
                End If
            End With
        Next

        ' When every selected type is above 100, the people option is relabelled and the date/time
        ' option is hidden and unchecked.
        If ehTodoOffline Then
            chkPESSOAS.Text = DLLSessao.TraduzPalavra("Enviar dados")
            chkDATAHORA.Visible = False
            chkDATAHORA.Checked = False
        End If
        ' Disabled options are also unchecked, so a check left over from an earlier selection
        ' cannot reach btnINICIAR.
        If Not chkDATAHORA.Enabled Then chkDATAHORA.Checked = False
        If Not chkPESSOAS.Enabled Then chkPESSOAS.Checked = False
        If Not chkBATIDAS.Enabled Then chkBATIDAS.Checked = False

        dtLISTA.Dispose()

        ' The people filters follow the people option's Enabled state. They still keep their own
        ' visibility.
        chkIGNORAR_BLOQUEADOS.Enabled = chkPESSOAS.Enabled
        chkSOMENTE_DIGITAIS.Enabled = chkPESSOAS.Enabled
        chkENVIAR_PESSOASINADIMPLENTES_BLOQUEADO.Enabled = chkPESSOAS.Enabled

        Return True
    End Function

#Region "Comunicação via USB"

    Private Sub ConfigurarComunicacaoUsb()
        ' The buttons are disabled while the panels wait. That also makes FormClosing refuse to
        ' close the form during configuration.
        CONTROLE_Ativar(btnINICIAR, False)
        CONTROLE_Ativar(btnCANCELAR, False)
        CONTROLE_Ativar(btnDESCONECTAR, False)
        CONTROLE_Ativar(btnCOMU_CANCELAR, False)

        ' One table of removable devices feeds both lists. Its "caminho" column is the value
        ' passed as the device identifier, and "descricao" is what the list shows.
        Dim listaDispositivosRemoviveis As DataTable = modPUBLICO.ObterDispositivosRemoviveis(DLLSessao)
        cboUSB_ENVIO_DISPOSITIVOS.DataSource = listaDispositivosRemoviveis
        cboUSB_ENVIO_DISPOSITIVOS.ValueMember = "caminho"
        cboUSB_ENVIO_DISPOSITIVOS.DisplayMember = "descricao"

        cboUSB_RECEBIMENTO_DISPOSITIVOS.DataSource = listaDispositivosRemoviveis
        cboUSB_RECEBIMENTO_DISPOSITIVOS.ValueMember = "caminho"
        cboUSB_RECEBIMENTO_DISPOSITIVOS.DisplayMember = "descricao"

        ' Each panel is shown in turn and blocks until answered. The people folder is therefore
        ' chosen before the record file.
        If chkPESSOAS.Checked Then
            ConfigurarEnvioPessoasUsb()
        End If

        If chkBATIDAS.Checked Then
            ConfigurarRecebimentoBatidasUsb()
        End If

        CONTROLE_Ativar(btnINICIAR, True)
        CONTROLE_Ativar(btnCANCELAR, True)
        CONTROLE_Ativar(btnDESCONECTAR, True)
        CONTROLE_Ativar(btnCOMU_CANCELAR, True)
    End Sub

    Private Sub ConfigurarEnvioPessoasUsb()

        ' One specific USB implementation gets a taller panel with an extra tip area. Every other
        ' implementation uses the shorter layout.
        If TypeOf (m_comunicacaoUsb) Is ControliD Then
            pnlUSB_ENVIO.Height = 214
            pnlDICA_CONTROLID_USB.Visible = True
        Else
            pnlUSB_ENVIO.Height = 169
            pnlDICA_CONTROLID_USB.Visible = False
        End If

        pnlUSB_ENVIO.BringToFront()
        CentralizaObjeto(pnlUSB_ENVIO, Me)

        lblUSB_ENVIO.Text = DLLSessao.TraduzPalavra("Qual a finalidade do arquivo a ser gerado para o equipamento #?")
        Dim descricao As String = m_usbDadosEquipamento.Descricao
        ' The description is cut to 30 characters, then quoted into the "#" placeholder. For
        ' example, a 45-character description shows only its first 30 characters between quotes.
        If descricao.Length > 30 Then
            descricao = descricao.Substring(0, 30)
        End If
        lblUSB_ENVIO.Text = lblUSB_ENVIO.Text.Replace("#", String.Format("""{0}""", descricao))

        pnlUSB_ENVIO.Visible = True

        m_usbConfigurandoEnvioListas = True
        ' This loop keeps the UI thread responsive while the panel waits. DoEvents lets the
        ' panel's buttons run, and their handlers clear the flag. The 50 ms sleep keeps the loop
        ' from spinning constantly.
        Do While m_usbConfigurandoEnvioListas
            Thread.Sleep(50)
            Application.DoEvents()
        Loop

        pnlUSB_ENVIO.Visible = False
    End Sub

    Private Sub ConfigurarRecebimentoBatidasUsb()

        pnlUSB_RECEBIMENTO.BringToFront()
        CentralizaObjeto(pnlUSB_RECEBIMENTO, Me)

        ' Builds the prompt the same way as the send panel, with the description truncated to 30
        ' characters and quoted.
        lblARQUIVO_BATIDAS.Text = DLLSessao.TraduzPalavra("Informe o caminho para o arquivo de batidas do equipamento #")
        Dim descricao As String = m_usbDadosEquipamento.Descricao
        If descricao.Length > 30 Then
            descricao = descricao.Substring(0, 30)
        End If
        lblARQUIVO_BATIDAS.Text = lblARQUIVO_BATIDAS.Text.Replace("#", String.Format("""{0}""", descricao))

        pnlUSB_RECEBIMENTO.Visible = True

        m_usbConfigurandoBatidas = True
        ' The loop waits until the OK or close handler of the receive panel clears
        ' m_usbConfigurandoBatidas.
        Do While m_usbConfigurandoBatidas
            Thread.Sleep(50)
            Application.DoEvents()
        Loop

        pnlUSB_RECEBIMENTO.Visible = False
    End Sub

#End Region

#End Region

#Region "Métodos Públicos"

    Public Sub AtualizarGrade()
        Dim objConsultas As New Consultas(DLLSessao)
        Dim comando As New System.Text.StringBuilder
        Dim dtEQUIPAMENTOS As New Comum.ListaEquipamentosDisponiveis(DLLSessao, False)
        Dim dtTabela As New DataTable
        Dim dtLISTA As New DataTable
        Dim offline As Boolean
        Dim i As Integer

        Dim objUsuarios As New Comum.Usuarios(DLLSessao)
        Dim restricao As String = ""

        ' The user's equipment restrictions, when present, narrow the query to an id list.
        ' Deactivated equipment is always excluded.
        Dim comandoRestricao = objUsuarios.RetornaRestricoesEquipamentos(DLLSessao.DadosUsuario.ID)

        dtLISTA = dtEQUIPAMENTOS.RetornaLista(True)

        restricao = " where desativado = " & objConsultas.BooleanSQL(False)

        If Not String.IsNullOrEmpty(comandoRestricao) Then
            restricao += " and id in " & comandoRestricao
        End If

        ' The column order fixes the indices used below and elsewhere: 0 ID, 1 codigo, 2
        ' descricao, 3 T, 4 on_line, 5 Catraca, 6 tipo_com, 7 versao_epron. The added Tipo column
        ' becomes index 8.
        comando.Append("SELECT ID, codigo, descricao,tipo as T, on_line, Catraca,tipo_com, versao_epron")
        comando.Append(" FROM equipamentos")
        comando.Append(restricao)
        comando.Append(" ORDER BY CODIGO")

        dtTabela = objConsultas.RetornaTabela(comando.ToString, bWEB:=False)
        ' Removes every row whose type is listed with offline False, one row per pass. Each pass
        ' rescans from the top and stops at the first match, and the loop ends when a pass finds
        ' none. Types missing from the list are kept.
        Do
            offline = False
            For i = 0 To dtTabela.Rows.Count - 1
                With dtLISTA.DefaultView
                    .RowFilter = "id = " & dtTabela.Rows(i).Item("T").ToString
                    If .Count <> 0 Then
                        If Not (CType(.Item(0).Item("offline"), Boolean)) Then
                            offline = True
                            Exit For
                        End If
                    End If
                End With
            Next
            If offline Then
                ' When the For loop exits through Exit For, i still holds the index of the
                ' matching row, so that row is removed.
                dtTabela.Rows.RemoveAt(i)
            Else
                Exit Do
            End If
        Loop

        dtTabela.Columns.Add("Tipo", System.Type.GetType("System.String"))

        For i = 0 To dtTabela.Rows.Count - 1
            For Each row As DataRow In dtLISTA.Rows
                ' Matches column 0 of the type list against column 3 (T) of the row. The text in
                ' the new column 8 is built from list columns 1 and 2 joined with " - ".
                If CType(row.Item(0), Integer) = CType(dtTabela.Rows(i).Item(3), Integer) Then
                    dtTabela.Rows(i).Item(8) = row.Item(1).ToString & " - " & row.Item(2).ToString
                    Exit For
                End If
            Next
        Next

        With dgvGRADE
            .DataSource = dtTabela
            ' Columns 0, 3, 6 and 7 are hidden but still bound. Other handlers read them from the
            ' grid.
            .Columns(0).Visible = False

            .Columns(1).HeaderText = DLLSessao.TraduzPalavra("Código")
            .Columns(1).Width = 70
            .Columns(2).HeaderText = DLLSessao.TraduzPalavra("Descrição")
            .Columns(2).Width = 200
            .Columns(3).Visible = False

            .Columns(4).Width = 70
            .Columns(4).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            .Columns(4).HeaderText = "Online"
            .Columns(5).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            .Columns(5).HeaderText = DLLSessao.TraduzPalavra("Catraca")
            .Columns(5).Width = 70
            .Columns(6).Visible = False
            .Columns(7).Visible = False
            .Columns(8).HeaderText = DLLSessao.TraduzPalavra("Tipo")
            .Columns(8).Width = 180
            .Columns(8).DisplayIndex = 4

            ' For these three database types, on_line and catraca are shown through added checkbox
            ' columns. Each copies the original column's header, width, position and alignment,
            ' and the original text columns are hidden.
            If DLLSessao.TipoBancoDeDados = TiposBancoDeDados.SQLServer Or
               DLLSessao.TipoBancoDeDados = TiposBancoDeDados.Oracle Or
               DLLSessao.TipoBancoDeDados = TiposBancoDeDados.MySQL Then

                Dim colunaMarcarOnline As New DataGridViewCheckBoxColumn
                colunaMarcarOnline.DataPropertyName = "on_line"
                colunaMarcarOnline.HeaderText = dgvGRADE.Columns("on_line").HeaderText
                colunaMarcarOnline.Width = dgvGRADE.Columns("on_line").Width
                colunaMarcarOnline.DisplayIndex = dgvGRADE.Columns("on_line").DisplayIndex
                colunaMarcarOnline.HeaderCell.Style.Alignment = dgvGRADE.Columns("on_line").HeaderCell.Style.Alignment

                Dim colunaMarcarCatraca As New DataGridViewCheckBoxColumn
                colunaMarcarCatraca.DataPropertyName = "catraca"
                colunaMarcarCatraca.HeaderText = dgvGRADE.Columns("catraca").HeaderText
                colunaMarcarCatraca.Width = dgvGRADE.Columns("catraca").Width
                colunaMarcarCatraca.DisplayIndex = dgvGRADE.Columns("catraca").DisplayIndex
                colunaMarcarCatraca.HeaderCell.Style.Alignment = dgvGRADE.Columns("catraca").HeaderCell.Style.Alignment

                .Columns.Add(colunaMarcarOnline)
                .Columns.Add(colunaMarcarCatraca)

                dgvGRADE.Columns("on_line").Visible = False
                dgvGRADE.Columns("catraca").Visible = False
            End If
        End With


    End Sub

#End Region

End Class
