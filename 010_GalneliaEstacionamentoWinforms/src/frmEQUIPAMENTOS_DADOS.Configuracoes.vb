' Handles this equipment form's actions: it opens the configuration dialog for the equipment's
' brand, launches fingerprint maintenance, and records unsaved edits. The configuration path runs
' in a fixed order. It saves or validates the form, marks the equipment as communicating so a
' second session cannot reach it, and disconnects an online link. It then dispatches on the brand
' from ListaEquipamentosDisponiveis.RetornaMarca and the model id in cboMODELO, clears the
' communicating mark and reconnects. Most change handlers set the shared alterou_dados flag, which
' the configuration and fingerprint links read to decide whether SalvarDados must run first.
Imports Galnelia.Comum
Imports Galnelia.Estacionamento
Imports System.Threading

Partial Public Class frmEQUIPAMENTOS_DADOS
    Inherits System.Windows.Forms.Form

    Private Sub lnkCONFIG_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkCONFIG.LinkClicked
        ' The configuration dialogs load the equipment by its id, so pending edits are saved
        ' first. When nothing changed, the current field values are still validated. Either
        ' failure returns before the communicating mark or the online link is touched.
        If alterou_dados = True Then
            If SalvarDados() = False Then
                Exit Sub
            End If
        Else
            If ConsistirDados() = False Then
                Exit Sub
            End If
        End If

        Dim acao_offline = New ComunicacaoOffline(DLLSessao)
        Dim X = New Comum.Equipamentos(DLLSessao)
        Dim xEQUIP = New ListaEquipamentosDisponiveis(DLLSessao, False)
        Dim EQUIP As Comum.Equipamentos.stuEQUIPAMENTO

        EQUIP = New Comum.Equipamentos.stuEQUIPAMENTO

        'SE O EQUIPAMENTO JAH ESTAH COMUNICANDO, SAI FORA...
        If X.MarcaComunicando(xID_EQUIPAMENTOS, True) = False Then
            ' MarcaComunicando with True returns False when the equipment is already marked, so
            ' this exit happens before any disconnect and leaves the other session's mark in
            ' place.
            MsgBox(DLLSessao.TraduzPalavra("Este equipamento já está comunicando.", False, False), MsgBoxStyle.Critical)
            Exit Sub
        End If

        ' An equipment that is online, or that reports events online, is disconnected so the
        ' dialog can talk to it directly. The reconnect at the end repeats this same checkbox
        ' test, so each disconnect is paired with a reconnect.
        If Me.chkONLINE.Checked = True Or Me.chkREPORTAREVENTOSONLINE.Checked Then
            acao_offline.EnviaComandoDesconectar(xID_EQUIPAMENTOS, True)
        End If

        ' The Try wraps only the brand dispatch. A caught exception is shown and logged, and
        ' execution then falls through to clear the communicating mark and reconnect, so both
        ' cleanup steps run after success and after a caught error alike.
        Try
            'UTILIZA OS STATIC E INSTANCIAS DA FUNÇÃo da dll
            'deste modo, segue a configuração especifica de cada
            'equipamento...
            Select Case xEQUIP.RetornaMarca(Convert.ToInt32(Me.cboMODELO.SelectedValue), False, True).ToUpper
                ' The brand string is upper-cased before matching, so each Case literal is written
                ' in capitals; for example "Henry" becomes "HENRY". A brand that matches no Case
                ' opens nothing, and the cleanup still runs.
                Case "HENRY"
                    'PRIME OU H7K0???
                    Select Case CInt(Me.cboMODELO.SelectedValue)
                        ' Henry models are split by model id. Id 10 opens the H7K0 controller form
                        ' and HENRY_PRIMME_PRIMMESF_ARGOS opens the Primme form. Any other Henry
                        ' model is chosen by the cboVERSAO text.
                        Case 10 'H7K0
                            Dim FG = New frmH7X_MOD_CONTROLADORA()
                            FG.AbreConfiguracoes(xID_EQUIPAMENTOS)
                            FG.ShowDialog()
                        Case HENRY_PRIMME_PRIMMESF_ARGOS 'SABER SE IHH USB OU NAO (SERIAL OU USB ANTIGO)...
                            Dim FG As New frmCONFIG_PRIMMEACESSO()
                            FG.AbreConfiguracoes(xID_EQUIPAMENTOS)
                            FG.ShowDialog()
                            ' With USB communication the server-only option is switched off after
                            ' the Primme dialog. Because generico_CheckedChanged handles
                            ' chkCOMUNICAR_SERVIDOR, unchecking a checked box here also sets
                            ' alterou_dados.
                            If Me.cboCOMUNICACAO.Text = "USB" Then
                                Me.chkCOMUNICAR_SERVIDOR.Enabled = False
                                Me.chkCOMUNICAR_SERVIDOR.Checked = False
                            End If
                        Case Else
                            'INNER SE NAO FOR PRIME

                            If Me.cboVERSAO.Text = "6x" Then
                                Dim FG As New frmH6XCONFIG()
                                FG.AbreConfiguracoes(xID_EQUIPAMENTOS)
                                FG.ShowDialog()
                            Else
                                ' The constructor flag is True only for model id 3; for example
                                ' model 3 passes True and model 5 passes False.
                                Dim FG As New frmH7XCONFIG(CInt(Me.cboMODELO.SelectedValue) = 3)
                                FG.AbreConfiguracoes(xID_EQUIPAMENTOS)
                                FG.ShowDialog()
                            End If
                    End Select
                Case "TOPDATA"
                    Dim FG = New frmCONFIG_INNER
                    FG.AbrirConfiguracoes(xID_EQUIPAMENTOS)
                    FG.ShowDialog()
                Case "DIGICON"
                    ' Only Digicon model ids 8, 22 and 24 open a dialog; any other Digicon model
                    ' leaves the Select without action.
                    Select Case CInt(cboMODELO.SelectedValue)
                        Case 8
                            Dim FG = New frmMCANET_CONFIG()
                            FG.AbreConfiguracoes(xID_EQUIPAMENTOS)
                            FG.ShowDialog()
                        Case 22, 24
                            Dim FG = New frmCONFIG_DIGICON_MCANET()
                            FG.AbrirConfiguracoes(xID_EQUIPAMENTOS)
                            FG.ShowDialog()
                    End Select

                Case "TECNIBRA"
                    Dim FG = New frmCONFIG_TEC_IHM()
                    FG.AbreConfiguracoes(xID_EQUIPAMENTOS)
                    FG.ShowDialog()
                Case "TRIX"
                    'SABER SE EH TRIX ZK OU NAO...
                    Select Case CInt(cboMODELO.SelectedValue)
                        Case 11 'STD
                            Dim FG = New frmCONFIG_TRIX_STD
                            FG.AbreConfiguracoes(xID_EQUIPAMENTOS)
                            FG.ShowDialog()
                        Case 21 'ZK
                            Dim FG = New frmCONFIG_TRIX_ZK
                            FG.AbreConfiguracoes(xID_EQUIPAMENTOS)
                            FG.ShowDialog()
                        ' The NEOKOROS form is loaded through CarregarDados rather than
                        ' AbreConfiguracoes, as with the other forms here that use that loader.
                        Case 34 'NEOKOROS
                            Dim FG = New frmCONFIG_NEOKOROS
                            FG.CarregarDados(xID_EQUIPAMENTOS)
                            FG.ShowDialog()

                    End Select

                Case "LINHA ZK"
                    Select Case CInt(cboMODELO.SelectedValue)
                        ' Model 21 under this brand reuses the same ZK form as the TRIX ZK branch.
                        Case 21
                            Dim FG = New frmCONFIG_TRIX_ZK
                            FG.AbreConfiguracoes(xID_EQUIPAMENTOS)
                            FG.ShowDialog()
                    End Select
                Case "CONTROL ID"
                    Select Case CInt(cboMODELO.SelectedValue)
                        ' Model 26 reuses the ZK form, while ids 30, 39 and 42 share the Control
                        ' iD form.
                        Case 26
                            Dim FG = New frmCONFIG_TRIX_ZK
                            FG.AbreConfiguracoes(xID_EQUIPAMENTOS)
                            FG.ShowDialog()
                        Case 30, 39, 42
                            Dim FG = New frmCONFIG_CONTROL_ID
                            FG.AbrirConfiguracoes(xID_EQUIPAMENTOS)
                            FG.ShowDialog()

                    End Select
                Case "MAXTEL"
                    ' ShowDialog does not dispose a form when it closes, so the Using block
                    ' releases the dialog once it returns.
                    Using FG = New frmCONFIG_MAXTEL_UTRM
                        FG.AbreConfiguracoes(xID_EQUIPAMENTOS)
                        FG.ShowDialog()
                    End Using
                Case "GALNELIA"
                    Select Case CInt(cboMODELO.SelectedValue)
                        Case 40 'CHECKIN

                            ' Galnelia models are split by id: 40 opens the check-in form and 43
                            ' opens the camera form. Every other Galnelia id is treated as a
                            ' parking post and is passed to the form through InformarEquipamento.
                            Using FG = New frmCONFIG_CHECKIN
                                FG.CarregarDados(xID_EQUIPAMENTOS)
                                FG.ShowDialog()
                            End Using
                        Case 43 'Camera Bioweb
                            Using FG = New frmCONFIG_CAMERA_BIOWEB
                                FG.CarregarDados(xID_EQUIPAMENTOS)
                                FG.ShowDialog()
                            End Using
                        Case Else 'POSTO DE ESTACIONAMENTO
                            Using frmCONFIGuracao = New frmCONFIG_BIOMETRIA_GALNELIA
                                frmCONFIGuracao.InformarEquipamento(xID_EQUIPAMENTOS)
                                frmCONFIGuracao.ShowDialog()
                            End Using
                    End Select
                ' This case is evaluated at run time and Select Case takes the first match, so if
                ' the application title is GALNELIA the "GALNELIA" branch above wins and this one
                ' never runs.
                Case DLLSessao.TituloAplicacao.ToUpper()
                    'Novo modelo de configuração 
                    Using frmCONFIGuracao = New frmCONFIG_BIOMETRIA_GALNELIA
                        ' This branch opens the same biometric form as the Galnelia parking-post
                        ' branch above.
                        frmCONFIGuracao.InformarEquipamento(xID_EQUIPAMENTOS)
                        frmCONFIGuracao.ShowDialog()
                    End Using
                Case "VIRDI"
                    ' The link is disabled while the dialog is open. If the dialog throws, the
                    ' Catch below re-enables it, because the line after the Using would then be
                    ' skipped.
                    Me.lnkCONFIG.Enabled = False
                    Using frmCONFIG_VIRDI = New frmCONFIG_VIRDI_LINHA_AC
                        frmCONFIG_VIRDI.AbreConfiguracoes(xID_EQUIPAMENTOS)
                        frmCONFIG_VIRDI.ShowDialog()
                    End Using
                    Me.lnkCONFIG.Enabled = True
                Case "MODELO"
                    ' This brand has no dialog. The stored configuration is sent straight to the
                    ' equipment through ComunicacaoOffline.
                    acao_offline.EnviaConfiguracoes(xID_EQUIPAMENTOS, False)
                Case "PROVEU"
                    Using formProveu = New frmCONFIG_PROVEU
                        ' The link is disabled inside the Using block here, so on an exception
                        ' only the Catch restores it.
                        Me.lnkCONFIG.Enabled = False
                        formProveu.AbreConfiguracoes(xID_EQUIPAMENTOS)
                        formProveu.ShowDialog()
                        Me.lnkCONFIG.Enabled = True
                    End Using

                Case "ANVIZ"
                    Using formAnviz = New frmCONFIG_ANVIZ
                        formAnviz.AbreConfiguracoes(xID_EQUIPAMENTOS)
                        formAnviz.ShowDialog()
                    End Using

                'CONFIGURAÇÃO DO VETRONIC
                Case "VETRONIC"
                    Me.lnkCONFIG.Enabled = False
                    ' ConfigurarEquipamento runs synchronously on the UI thread. DoEvents lets the
                    ' disabled link repaint before that call blocks the form, and only a
                    ' communication error produces a message.
                    Application.DoEvents()
                    Dim equipamentoVetronic = New Comum.Vetronic(DLLSessao)
                    Dim resposta = equipamentoVetronic.ConfigurarEquipamento(xID_EQUIPAMENTOS)
                    If resposta.ErroComunicacao Then MsgBox(resposta.MensagemErro, MsgBoxStyle.Exclamation)
                    Me.lnkCONFIG.Enabled = True

                Case "DIMEP"
                    Me.lnkCONFIG.Enabled = False
                    ' This form receives the equipment through its EquipamentoId property instead
                    ' of a loader method.
                    Dim form = New frmCONFIG_DIMEPMADIS_BIOIP
                    form.EquipamentoId = xID_EQUIPAMENTOS
                    form.ShowDialog()
                    Me.lnkCONFIG.Enabled = True

                Case "INTERLAKEN"
                    Me.lnkCONFIG.Enabled = False
                    Dim form = New frmCONFIG_INTERLAKEN
                    form.EquipamentoId = xID_EQUIPAMENTOS
                    form.ShowDialog()
                    Me.lnkCONFIG.Enabled = True

                'CASO MARCA SEJA DIXI, ABRIR FORMULÁRIO DE CONFIGURAÇÃO
                Case "DIXI"
                    Me.lnkCONFIG.Enabled = False
                    ' AbreFormConfigPrisma is defined elsewhere in this class and handles the Dixi
                    ' dialog itself.
                    AbreFormConfigPrisma()
                    Me.lnkCONFIG.Enabled = True

                Case "ZK"
                    Me.lnkCONFIG.Enabled = False
                    ' ZK model ids 45 and 48 use the push form; every other ZK model uses the
                    ' inBio form.
                    If CInt(Me.cboMODELO.SelectedValue) = 45 OrElse CInt(Me.cboMODELO.SelectedValue) = 48 Then 'ZK inBio460/480 / MTZ K40
                        Dim FG = New frmCONFIG_ZK_PUSH
                        FG.CarregarDados(xID_EQUIPAMENTOS)
                        FG.ShowDialog()
                    Else
                        Dim formInbio = New frmCONFIG_ZK_INBIO
                        formInbio.AbreConfiguracoes(xID_EQUIPAMENTOS)
                        formInbio.ShowDialog()
                    End If
                    Me.lnkCONFIG.Enabled = True

                Case "LINHA INBIO"
                    Me.lnkCONFIG.Enabled = False
                    Dim form = New frmCONFIG_ZK_INBIO
                    form.AbreConfiguracoes(xID_EQUIPAMENTOS)
                    form.ShowDialog()
                    Me.lnkCONFIG.Enabled = True

                Case "ID DATA"
                    Me.lnkCONFIG.Enabled = False
                    Dim form = New frmCONFIG_IDDATA
                    form.CarregarDados(xID_EQUIPAMENTOS)
                    form.ShowDialog()
                    Me.lnkCONFIG.Enabled = True

                Case "MADIS"
                    Me.lnkCONFIG.Enabled = False
                    ' MADIS id 28 opens the monitor form and id 35 reuses the Dimep form. Any
                    ' other MADIS id only toggles the link.
                    If CInt(Me.cboMODELO.SelectedValue) = 28 Then
                        'Monitor MADIS
                        Dim form = New frmCONFIG_MADIS
                        form.EquipamentoId = xID_EQUIPAMENTOS
                        form.ShowDialog()
                    ElseIf CInt(Me.cboMODELO.SelectedValue) = 35 Then
                        '9100S
                        Dim form = New frmCONFIG_DIMEPMADIS_BIOIP
                        form.EquipamentoId = xID_EQUIPAMENTOS
                        form.ShowDialog()
                    End If
                    Me.lnkCONFIG.Enabled = True

                Case "SUPREMA"
                    Me.lnkCONFIG.Enabled = False
                    Dim frmCONFIG_SUPREMA = New frmCONFIG_BIOLITE
                    frmCONFIG_SUPREMA.CarregarDados(xID_EQUIPAMENTOS)
                    frmCONFIG_SUPREMA.ShowDialog()
                    Me.lnkCONFIG.Enabled = True

                Case "RW"
                    Me.lnkCONFIG.Enabled = False
                    Dim formZiglock = New frmCONFIG_ZIGLOCK
                    formZiglock.CarregarDados(xID_EQUIPAMENTOS)
                    formZiglock.ShowDialog()
                    Me.lnkCONFIG.Enabled = True

                Case "AXIS 1001"
                    Me.lnkCONFIG.Enabled = False
                    Dim frmCONFIG_AXIS = New frmCONFIG_AXIS1001()
                    frmCONFIG_AXIS.CarregarDados(xID_EQUIPAMENTOS)
                    frmCONFIG_AXIS.ShowDialog()
                    Me.lnkCONFIG.Enabled = True
                Case "BIOMTECH"
                    ' Unlike its neighbours, this branch leaves the link enabled while the dialog
                    ' is open.
                    Dim form = New frmCONFIG_BIOMTECH()
                    form.CarregarDadosEquipamento(xID_EQUIPAMENTOS)
                    form.ShowDialog()
                Case "ALPHADIGI"
                    Me.lnkCONFIG.Enabled = False
                    Dim form = New frmCONFIG_PARKING_CAM()
                    form.CarregarDados(xID_EQUIPAMENTOS)
                    form.ShowDialog()
                    Me.lnkCONFIG.Enabled = True
            End Select

        Catch ex As Exception
            ' The link is re-enabled here because the exception may have skipped the re-enable
            ' line of the branch that disabled it. The translated prefix is joined to the
            ' exception text, and GravaErro records the exception.
            Me.lnkCONFIG.Enabled = True
            MsgBox(DLLSessao.TraduzPalavra("Houve um erro durante a configuração", False, False) + ": " + vbCrLf + ex.Message, MsgBoxStyle.Critical)
            GravaErro(ex)
        End Try

        'DESMARCA COMO JAH COMUNICANDO...
        X.MarcaComunicando(xID_EQUIPAMENTOS, False)

        'REABRE CONEXAO ONLINE, SE FOR O CASO...
        If Me.chkONLINE.Checked = True Or Me.chkREPORTAREVENTOSONLINE.Checked Then
            ' The reconnect reads the same checkboxes as the disconnect. The dialogs are modal, so
            ' chkONLINE and chkREPORTAREVENTOSONLINE cannot change in between.
            acao_offline.EnviaComandoConectar(xID_EQUIPAMENTOS, True)
        End If
    End Sub

    ''' <summary>
    ''' While Tag holds any value, the handler returns without marking an edit, so code that sets
    ''' Tag while it fills the combo keeps that fill from counting as a change.
    ''' </summary>
    Private Sub cboVERSAO_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboVERSAO.SelectedIndexChanged
        If Me.cboVERSAO.Tag IsNot Nothing Then Exit Sub
        alterou_dados = True
        If Me.cboMODELO.SelectedIndex > -1 Then
            ' CByte narrows the model id, so an id above 255 raises an OverflowException here. The
            ' communication types and speeds are recomputed for the new model and version pair.
            AjustarTipoComunicacaoVelocidades(CByte(Me.cboMODELO.SelectedValue), Me.cboVERSAO.Text)
        End If
    End Sub

    Private Sub cboVELOCIDADE_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboVELOCIDADE.SelectedIndexChanged
        ' This uses the same Tag guard as cboVERSAO: programmatic selections made while Tag is set
        ' are ignored.
        If Me.cboVELOCIDADE.Tag IsNot Nothing Then Exit Sub
        alterou_dados = True
    End Sub

    Private Sub txtPORTA_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtPORTA.TextChanged
        ' Any text change marks the form as edited, including text set by code.
        alterou_dados = True
    End Sub

    Private Sub txtIP_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtIP.TextChanged
        alterou_dados = True
    End Sub

    Private Sub lnkDIGITAIS_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkDIGITAIS.LinkClicked
        Dim equipamentos = New ListaEquipamentosDisponiveis(DLLSessao, False)
        Dim acao_offline = New ComunicacaoOffline(DLLSessao)

        ' Unlike the configuration link, this path saves only when something changed and does not
        ' validate an unchanged form.
        If alterou_dados = True Then
            If SalvarDados() = False Then
                Exit Sub
            End If
        End If

        ' A Nothing result skips this check. AndAlso keeps PermiteManutencaoBiometriasUsb from
        ' being read on Nothing, and a USB instance that reports False stops here.
        Dim funcoesCom = acao_offline.BuscarInstanciaComunicacaoUsb(xID_EQUIPAMENTOS)
        If funcoesCom IsNot Nothing AndAlso funcoesCom.PermiteManutencaoBiometriasUsb = False Then
            MsgBox(DLLSessao.TraduzPalavra("Função não suportada para comunicação USB", False, False), MsgBoxStyle.Exclamation)
            Exit Sub
        End If

        'MODELO DE IDENTIFICADOR DA HENRY SOH PODERAH TER USUARIOS NO SISTEMA
        If CInt(Me.cboMODELO.SelectedValue) = 19 Then
            ' Model 19 keeps users only in the system, so it opens the system-only fingerprint
            ' form and returns before the brand lookup.
            Dim form As New frmMAN_DIGITAIS_SOMENTE_SISTEMA
            form.InformaTipoBiometria(ScannersDigitais.TiposBiometrias.SOMENTE_SISTEMA)
            Abre_Form(form)
            Exit Sub
        End If

        ' The brand is upper-cased to match the "PROVEU" literal below.
        Dim marca = equipamentos.RetornaMarca(Convert.ToInt32(Me.cboMODELO.SelectedValue), False, True).ToUpper()

        ' The brand test comes before the model-id threshold. A Proveu model with id 120 goes to
        ' the Proveu manager, any other brand with id 120 runs the external program, and id 50
        ' opens frmMAN_DIGITAIS.
        If marca = "PROVEU" Then
            ExecutarGerenciadorBiometricoProveu()
        ElseIf CInt(Me.cboMODELO.SelectedValue) >= 100 Then
            ExecutarManutencaoDigitaisModelo(xID_EQUIPAMENTOS)
        Else
            Dim form = New frmMAN_DIGITAIS
            form.InformaEquipamento(xID_EQUIPAMENTOS)
            Abre_Form(form)
        End If
    End Sub

    ''' <summary>
    ''' The checks run in order: the server-only option, then the running service, then the
    ''' communicating mark. The first two return without touching the mark.
    ''' </summary>
    Public Sub ExecutarGerenciadorBiometricoProveu()
        Dim X = New Comum.Equipamentos(DLLSessao)

        'VERIFICA SE ESTÁ MARCADO PARA USAR O SERVIÇO ONLINE
        If Me.chkCOMUNICAR_SERVIDOR.Checked Then
            MsgBox(DLLSessao.TraduzPalavra("Não é possivel fazer manutenção de biometrias com a opção 'Comunicar somente através do Serviço Online' marcada.", False, False), MsgBoxStyle.Critical)
            Exit Sub
        End If

        ' ServicoRodando checks the online service through the session; maintenance is refused
        ' while it runs.
        If ServicoRodando(DLLSessao) Then
            MsgBox(DLLSessao.TraduzPalavra("Não é possivel fazer manutenção de biometrias com o Serviço Online iniciado.", False, False), MsgBoxStyle.Critical)
            Exit Sub
        End If

        'SE O EQUIPAMENTO JAH ESTAH COMUNICANDO, SAI FORA...
        If X.MarcaComunicando(xID_EQUIPAMENTOS, True) = False Then
            MsgBox(DLLSessao.TraduzPalavra("Este equipamento já está comunicando.", False, False), MsgBoxStyle.Critical)
            Exit Sub
        End If

        'DESABILITA BOTAO DE DIGITAIS...
        Me.lnkDIGITAIS.Enabled = False

        'INICIA PROCESSO DE MANUTENÇÃO DE DIGITAIS 
        Dim proveu = New Comum.ProveuAcesso(DLLSessao)
        'Pegando informações do equipamento
        Dim equipamento = New Comum.Equipamentos(DLLSessao)
        Dim dadosEquipamento = New Comum.Equipamentos.stuEQUIPAMENTO
        ' The manager starts only when the lookup returns True. A False lookup shows no message
        ' but still clears the communicating mark below.
        If equipamento.LocalizarEquipamento(xID_EQUIPAMENTOS, dadosEquipamento) Then
            Dim resposta = proveu.ExecutaGerenciadorBiometrico(dadosEquipamento)
            If resposta.ErroComunicacao Then
                MsgBox(resposta.MensagemErro, MsgBoxStyle.Critical)
            End If
        End If

        'MARCA EQUIPAMENTO COMO NAO COMUNICANDO...
        X.MarcaComunicando(xID_EQUIPAMENTOS, False)

        'HABILITA BOTAO DE DIGITAIS...
        Me.lnkDIGITAIS.Enabled = True

    End Sub

    Private Sub btnMARCAR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnMARCAR.Click
        ' Checks every entry of the equipment list.
        Call Marcar(True)
    End Sub

    Private Sub btnDESMARCAR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDESMARCAR.Click
        ' Unchecks every entry of the equipment list.
        Call Marcar(False)
    End Sub

    Private Sub Marcar(ByVal marcar As Boolean)
        Dim FOR1 As Integer

        ' With an empty list the range is 0 To -1, so the loop body never runs.
        For FOR1 = 0 To Me.lstEQUIPAMENTOS.Items.Count - 1
            Me.lstEQUIPAMENTOS.SetItemChecked(FOR1, marcar)
        Next
    End Sub

    Private Sub chkDRV_CAMERA_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkDRV_CAMERA.CheckedChanged
        alterou_dados = True

        ' Unchecking the camera driver also clears the camera selection with SelectedIndex -1, so
        ' no camera stays chosen while the combo is disabled.
        If Me.chkDRV_CAMERA.Checked = True Then
            Me.cboCAMERA.Enabled = True
        Else
            Me.cboCAMERA.Enabled = False
            Me.cboCAMERA.SelectedIndex = -1
        End If

    End Sub

    Private Sub lnkPROCESSOS_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkPROCESSOS.LinkClicked
        ' Shows the processes panel, which cmdPROC_FECHAR hides again.
        Me.pnlPROCESSO.Visible = True
    End Sub

    Private Sub cmdPROC_FECHAR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPROC_FECHAR.Click
        ' Hides the processes panel opened by lnkPROCESSOS.
        Me.pnlPROCESSO.Visible = False
    End Sub

    Private Sub txtCODIGO_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtCODIGO.TextChanged
        alterou_dados = True
    End Sub

    ''' <summary>
    ''' One handler serves four checkboxes, because each of them only needs to mark the form as
    ''' edited.
    ''' </summary>
    Private Sub generico_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkLADO.CheckedChanged, chkGIRO.CheckedChanged, chkSENHA.CheckedChanged, chkCOMUNICAR_SERVIDOR.CheckedChanged
        alterou_dados = True
    End Sub

    Private Sub ExecutarManutencaoDigitaisModelo(ByVal equipamentoId As Integer)
        ' Builds a command line from the equipamentos_modelos row for the equipment's Tipo, runs
        ' it, and waits until the program exits.
        Dim BUSCAS = New Comum.Consultas(DLLSessao)
        Dim acao_terminal = ""
        Dim argumentos = ""
        Dim xDATAROW As DataRow
        Dim X = New Comum.Equipamentos(DLLSessao)
        Dim EQUIP = New Comum.Equipamentos.stuEQUIPAMENTO

        'LOCALIZA EQUIPAMENTO...
        If X.LocalizarEquipamento(equipamentoId, EQUIP) = False Then
            ' An equipment id that cannot be found stops here, before any query or process runs.
            MsgBox(DLLSessao.TraduzPalavra("Equipamento", False, False) & " " & DLLSessao.TraduzPalavra("não encontrado", False, False), MsgBoxStyle.Critical)
            Exit Sub
        End If

        'LOCALIZA PROGRAMA DE ACESSO AO TERMINAL INFORMADO...
        Using xDATATABLE As DataTable = BUSCAS.RetornaTabela("select * from equipamentos_modelos where id = " & EQUIP.Tipo.ToString, 0, False)

            ' A missing model row means there is no program to run, so the method reports the
            ' failure and leaves.
            If xDATATABLE.Rows.Count = 0 Then
                MsgBox(DLLSessao.TraduzPalavra("Falha na configuração do modelo", False, False), MsgBoxStyle.Critical)
                Exit Sub
            End If

            xDATAROW = xDATATABLE.Rows(0)

            ' When buscar_diretorio_sistema is True, CaminhoApp is placed in front of the stored
            ' program text with no separator added between them.
            If CBool(xDATAROW.Item("buscar_diretorio_sistema")) Then
                acao_terminal = DLLSessao.CaminhoApp
            End If

            acao_terminal = acao_terminal & xDATAROW.Item("prg_man_digitais").ToString

            ' Every " /N" is replaced by a space and the equipment code; for example "dig.exe /N"
            ' with code 7 becomes "dig.exe 7".
            If acao_terminal.Contains(" /N") = True Then
                acao_terminal = acao_terminal.Replace(" /N", " " & EQUIP.Codigo)
            End If

            'LOCALIZA ARGUMENTOS E TIRA DA STRING BASICA, LEVANDO-OS PARA A VARIAVEL CORRETA
            Dim xPONTO_EXE As Integer = acao_terminal.IndexOf(".exe", StringComparison.CurrentCultureIgnoreCase)
            ' The string is split just after the first ".exe", matched without regard to case. For
            ' "tools\dig.exe 7", ".exe" is at index 9, so 13 becomes the cut point: the file name
            ' is "tools\dig.exe" and the arguments are " 7". Without ".exe" the whole string is
            ' the file name and the arguments stay empty.
            If xPONTO_EXE <> -1 Then
                'ENCONTROU EXTENSAO DO EXE, LOGO TEM PARAMETROS...
                xPONTO_EXE = xPONTO_EXE + 4
                argumentos = acao_terminal.Substring(xPONTO_EXE)
                acao_terminal = acao_terminal.Substring(0, xPONTO_EXE).Trim
            End If
        End Using

        'EXECUTA SISTEMA DE ACESSO AO TERMINAL...
        Using xPROCESSO = New Process
        ' Process.Start uses the shell by default on .NET Framework, so the file name is resolved
        ' as a program path.
        xPROCESSO.StartInfo = New ProcessStartInfo(acao_terminal, argumentos)
        xPROCESSO.Start()
        ' The loop polls every 50 ms and pumps messages so the form keeps repainting, but this
        ' method returns only after the external program exits. The Using block then releases the
        ' process handle.
        While xPROCESSO.HasExited = False
            Thread.Sleep(50)
            Application.DoEvents()
        End While
        End Using
    End Sub

    Private Sub btnHELP_Click(sender As Object, e As EventArgs) Handles btnHELP.Click
        ' Opens the help page for this form through the session.
        DLLSessao.AbrirAjudaEspecifica("cadastro0.html")
    End Sub

    Private Sub cboTIPO_VEICULO_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboTIPO_VEICULO.SelectedIndexChanged
        ' Changing the vehicle type marks the form as edited, so SalvarDados runs before
        ' configuration or fingerprint maintenance.
        alterou_dados = True
    End Sub

End Class
