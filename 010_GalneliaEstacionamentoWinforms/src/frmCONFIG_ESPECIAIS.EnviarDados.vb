' Saves the special-configuration form to storage and keeps its dependent controls in step.
' EnviarDados reads each control and passes its value to DLLSessao.SalvarConfig under a fixed key.
' A few groups are instead built into structures and saved through Pessoas, AvisosVencimento,
' BiometriaGalnelia and ImpressoraTermica. The event handlers enable or clear the manual-IP and
' default-person fields when their checkboxes change, and open the time-rule and level dialogs for
' the chosen item. As a partial class it shares the form's controls, the DLLSessao session and the
' tem_ flags that decide which device blocks get saved.
Imports Galnelia.Estacionamento
Imports Galnelia.Comum

Partial Public Class frmCONFIG_ESPECIAIS
    Inherits System.Windows.Forms.Form

#Region "Preencher dados"

    ''' <summary>
    ''' Writes in a fixed order: plain settings first, then the filter names followed by a main-menu
    ''' refresh, then the remaining keys and the structured saves. Booleans are stored as their
    ''' ToString text, for example "True" or "False", and several keys use a blank string to mean
    ''' off. Text boxes are passed through exactly as typed.
    ''' </summary>
    Private Sub EnviarDados()
        Cursor.Current = Cursors.WaitCursor

        DLLSessao.SalvarConfig("PortaServidorComunicacaoCheckin", txtPORTA_CHECKIN.Text)
        DLLSessao.SalvarConfig("PastaFotos", txtPASTA_FOTOS.Text)
        DLLSessao.SalvarConfig("PastaDigitais", txtPASTA_DIGITAIS.Text)
        DLLSessao.SalvarConfig("NIdentificadorAutomatico", chkIDENT_AUTO.Checked.ToString())
        DLLSessao.SalvarConfig("SalvarImagensNoBancoDeDados", chkSALVAR_IMAGEM_BD.Checked.ToString())
        DLLSessao.SalvarConfig("DesativarFormatoCnpj", chkDESATIVAR_FORMATO_CNPJ.Checked.ToString())
        DLLSessao.SalvarConfig("UsarMascaraNIdentificador", chkUsarMascaraNIdentificador.Checked.ToString())
        DLLSessao.SalvarConfig("PermitirSaidaTicketTolerancia", chkPermitirSaidaTicketTolerancia.Checked.ToString())
        DLLSessao.SalvarConfig("TempoMaximoSaidaTicket", txtTEMPOMAXIMOSAIDATICKET.Text)
        DLLSessao.SalvarConfig("Config_Especial", txtESPECIAL.Text)

        DLLSessao.SalvarConfig("Nome_Filtro1", txtFILTRO1_SINGULAR.Text)
        DLLSessao.SalvarConfig("Nome_Filtro1_Plural", txtFILTRO1_PLURAL.Text)

        DLLSessao.SalvarConfig("Nome_Filtro2", txtFILTRO2_SINGULAR.Text)
        DLLSessao.SalvarConfig("Nome_Filtro2_Plural", txtFILTRO2_PLURAL.Text)

        DLLSessao.SalvarConfig("Nome_Filtro3", txtFILTRO3_SINGULAR.Text)
        DLLSessao.SalvarConfig("Nome_Filtro3_Plural", txtFILTRO3_PLURAL.Text)

        DLLSessao.SalvarConfig("Nome_Filtro4", txtFILTRO4_SINGULAR.Text)
        DLLSessao.SalvarConfig("Nome_Filtro4_Plural", txtFILTRO4_PLURAL.Text)

        DLLSessao.SalvarConfig("Nome_Filtro5", txtFILTRO5_SINGULAR.Text)
        DLLSessao.SalvarConfig("Nome_Filtro5_Plural", txtFILTRO5_PLURAL.Text)

        ' Runs right after the five singular and plural filter name pairs are stored, before any
        ' later setting is written, and goes through the main form's default instance.
        frmPRINCIPAL.ArrumaMenusFiltros()

        DLLSessao.SalvarConfig("Henry7x_Nivel_Seguranca", txtNIVEL_SEGURANCA.Text)

        DLLSessao.SalvarConfig("Henry7x_Tempo_Pesquisa", txtTEMPO_PESQUISA.Text)
        DLLSessao.SalvarConfig("Henry7x_Qualidade_Minima", txtQUALIDADE_MIN.Text)
        DLLSessao.SalvarConfig("Henry7x_Minimo_Captura", txtMINIMO_CAPTURA.Text)
        DLLSessao.SalvarConfig("Henry7x_Detectar_Centro_Dedo", chkDETECTAR_CENTRO.Checked.ToString())
        DLLSessao.SalvarConfig("Henry7x_Suprema_Formato_Iso", chkSUPREMA_FORCAR_ISO.Checked.ToString())

        DLLSessao.SalvarConfig("Desativar_Provisorio", chkDESATIVAR_PROVISORIO.Checked.ToString())

        DLLSessao.SalvarConfig("HumamSMSConta", txtSMS_CONTA.Text)
        DLLSessao.SalvarConfig("HumamSMSSenha", txtSMS_SENHA.Text)
        DLLSessao.SalvarConfig("HumamSMSDDDPadrao", txtDDD.Text)

        ' The integration key holds "0" when the option is enabled and is blanked when it is
        ' disabled, so an empty value is the off state.
        If chkUSAR_DVR.Checked Then
            DLLSessao.SalvarConfig("IntegracaoDRV_Sistema", "0")
        Else
            DLLSessao.SalvarConfig("IntegracaoDRV_Sistema", "")
        End If

        DLLSessao.SalvarConfig("Email_Endereco_Origem", txtEMAIL_ORIGEM.Text)
        DLLSessao.SalvarConfig("Email_Servidor_SMTP", txtEMAIL_SMTP.Text)
        DLLSessao.SalvarConfig("Email_Credencial_Usuario", txtEMAIL_USUARIO.Text)
        DLLSessao.SalvarConfig("Email_Credencial_Senha", txtEMAIL_SENHA.Text)

        ' The checkbox means the IP comes from online, so the manual flag is stored as its
        ' negation; a checked box stores "False".
        DLLSessao.SalvarConfig("IPServidor_Manualmente", (Not chkIP_SERVIDOR_ONLINE.Checked).ToString())

        ' The typed IP is written only in manual mode; when online is chosen, the previously
        ' stored IPServidorOnline is not overwritten.
        If Not chkIP_SERVIDOR_ONLINE.Checked Then
            DLLSessao.SalvarConfig("IPServidorOnline", txtIP_SERVIDOR_ONLINE.Text)
        End If

        DLLSessao.SalvarConfig("DVR_Capturar_Foto", chkDVR_CAPTURA_FOTOS.Checked.ToString())
        DLLSessao.SalvarConfig("SugestaoNIdentificador", chkHABILITAR_SUGESTAO.Checked.ToString())
        DLLSessao.SalvarConfig("ExibirNFolhaDisplay", chkEXIBIR_NFOLHA_DISPLAY.Checked.ToString())
        DLLSessao.SalvarConfig("OnlineExibirFelizAniver", chkEXIBIR_FELIZ_ANIVER.Checked.ToString())

        DLLSessao.SalvarConfig("Anviz_Minimo_Captura", nudANVIZ_MIN_DIGITAIS.Value.ToString())

        ' The digit count is parsed from the spinner's Text, not its Value. An unchecked box and
        ' unparsable text both store blank, while "6" stores "6".
        If chkSUGESTAO_N_DIGITOS.Checked Then
            Dim valorDigitos As Integer
            If Integer.TryParse(nudSUGESTAO_N_DIGITOS.Text, valorDigitos) Then
                DLLSessao.SalvarConfig("Sugestao_Quantidade_Digitos", valorDigitos.ToString())
            Else
                DLLSessao.SalvarConfig("Sugestao_Quantidade_Digitos", "")
            End If
        Else
            DLLSessao.SalvarConfig("Sugestao_Quantidade_Digitos", "")
        End If

        DLLSessao.SalvarConfig("Sugestao_Copiar_N_Folha", chkSUGESTAO_COPIAR_N_FOLHA.Checked.ToString())

        DLLSessao.SalvarConfig("Padroes_Pessoas", chkPessoas_Padroes.Checked.ToString())

        ' The default profile is saved only when enabled; when it is disabled, only the flag above
        ' is written and SalvarPadroes is not called.
        If chkPessoas_Padroes.Checked Then
            Dim dtPessoa As New Pessoas(DLLSessao)

            Dim novoPadrao As New Pessoas.stuPESSOA_PADRAO()

            ' Time rule and level start at 1. They are replaced by the combo choices only for the
            ' Normal state when a selection exists, so every other state saves 1 for both.
            novoPadrao.HorarioID = 1
            novoPadrao.NivelID = 1

            ' With no selection, SelectedValue is Nothing and CInt turns it into 0.
            novoPadrao.ClassificacaoID = CInt(cboCLASSIF.SelectedValue)
            novoPadrao.EmpresaID = CInt(cboEMPRESA.SelectedValue)

            ' The combo order must match: index 0 Normal, 1 Bloqueado, 2 Provisorio, 3 Desligado.
            ' With no selection no case matches, and Estado keeps the structure's default.
            Select Case cboESTADO.SelectedIndex
                Case 0
                    novoPadrao.Estado = TipoEstadoPessoa.Normal
                Case 1
                    novoPadrao.Estado = TipoEstadoPessoa.Bloqueado
                Case 2
                    novoPadrao.Estado = TipoEstadoPessoa.Provisorio
                Case 3
                    novoPadrao.Estado = TipoEstadoPessoa.Desligado
            End Select

            If novoPadrao.Estado = TipoEstadoPessoa.Normal Then
                If cboHORARIO.SelectedIndex <> -1 Then
                    novoPadrao.HorarioID = CInt(cboHORARIO.SelectedValue)
                End If

                If cboNIVEL.SelectedIndex <> -1 Then
                    novoPadrao.NivelID = CInt(cboNIVEL.SelectedValue)
                End If
            End If

            novoPadrao.Master = chkMASTER.Checked
            novoPadrao.Obs = txtOBS.Text
            novoPadrao.SemDigital = chkN_DIGITAL.Checked

            ' A blank or partly filled mask fails IsDate, and Date.MinValue is saved in its place.
            If IsDate(mskDATA_INI.Text) Then
                novoPadrao.ValidadeDataIni = CDate(mskDATA_INI.Text)
            Else
                novoPadrao.ValidadeDataIni = Date.MinValue
            End If

            If IsDate(mskDATA_FIM.Text) Then
                novoPadrao.ValidadeDataFim = CDate(mskDATA_FIM.Text)
            Else
                novoPadrao.ValidadeDataFim = Date.MinValue
            End If

            ' Unlike the dates, an invalid time leaves the field unassigned instead of setting a
            ' fallback, and a valid time is stored as the raw mask text, not as a parsed value.
            If IsDate(mskHORA_INI.Text) Then
                novoPadrao.ValidadeHoraIni = mskHORA_INI.Text
            End If

            If IsDate(mskHORA_FIM.Text) Then
                novoPadrao.ValidadeHoraFim = mskHORA_FIM.Text
            End If

            dtPessoa.SalvarPadroes(novoPadrao)

        End If

        DLLSessao.SalvarConfig("CONFIG_Nome_Pessoas_NIdentificador", txtNOME_PESSOAS_N_IDENTIFICADOR.Text)
        DLLSessao.SalvarConfig("CONFIG_Nome_Pessoas_NFolha", txtNOME_PESSOAS_MATRICULA.Text)
        DLLSessao.SalvarConfig("CONFIG_Nome_Pessoas_NProvisorio", txtNOME_PESSOAS_N_PROVISORIO.Text)
        DLLSessao.SalvarConfig("Email_Usar_SSL", chkSSL.Checked.ToString())
        DLLSessao.SalvarConfig("Email_Porta_SMTP", txtPORTA_SMTP.Text)

        ' Warning settings go through their own structure. The day count stays 0 when the option
        ' is off and also when TryParse fails, so "10" gives 10 and "1O" gives 0.
        Dim dtAvisos As New AvisosVencimento(DLLSessao)
        Dim stuCfgAvisos As New AvisosVencimento.stuCONFIG_AVISOS

        If chkEXIBIR_AVISO_VENCIMENTO_ANTES.Checked Then
            Integer.TryParse(txtAVISO_VENCIMENTO_ANTES_DIAS.Text, stuCfgAvisos.ExibirDiasAntesVencimento)
        Else
            stuCfgAvisos.ExibirDiasAntesVencimento = 0
        End If

        ' Each message is blank unless its custom-message box is ticked, even if text remains in
        ' the field.
        If chkAVISO_VENCIMENTO_ANTES_MSG_ESPECIFICA.Checked Then
            stuCfgAvisos.MsgAntesVencimento = txtAVISO_VENCIMENTO_ANTES_MSG_ESPECIFICA.Text
        Else
            stuCfgAvisos.MsgAntesVencimento = String.Empty
        End If

        If chkEXIBIR_AVISO_VENCIMENTO_TOLERANCIA.Checked Then
            stuCfgAvisos.ExibirDentroTolerancia = True
        Else
            stuCfgAvisos.ExibirDentroTolerancia = False
        End If

        If chkAVISO_VENCIMENTO_TOLERANCIA_MSG_ESPECIFICA.Checked Then
            stuCfgAvisos.MsgDentroTolerancia = txtAVISO_VENCIMENTO_TOLERANCIA_MSG_ESPECIFICA.Text
        Else
            stuCfgAvisos.MsgDentroTolerancia = String.Empty
        End If

        dtAvisos.SalvarConfigAvisosVencimento(stuCfgAvisos)

        DLLSessao.SalvarConfig("IHM_Qualidade_Minima", nudTEC_QUALIDADE_MINIMA.Value.ToString())
        DLLSessao.SalvarConfig("IHM_Minimo_Cadastro", nudTEC_MINIMO_CAPTURA.Value.ToString())
        DLLSessao.SalvarConfig("IHM_Nivel_Seguranca", nudTEC_NIVEL_SEGURANCA.Value.ToString())
        DLLSessao.SalvarConfig("IHM_Timeout_Identificacao", nudTEC_TIMEOUT_IDENTIFICACAO.Value.ToString())

        DLLSessao.SalvarConfig("TRIX_Qualidade_Minima", nudTRIX_QUALIDADE_MINIMA.Value.ToString())
        DLLSessao.SalvarConfig("TRIX_Minimo_Captura", nudTRIX_MINIMO_CAPTURA.Value.ToString())
        DLLSessao.SalvarConfig("TRIX_Detectar_Centro_Dedo", chkTRIX_DETECTAR_CENTRO_DEDO.Checked.ToString())

        DLLSessao.SalvarConfig("TRIX_ZK_Qualidade_Minima", nudTRIX_ZK_QUALIDADE_MINIMA.Value.ToString())
        DLLSessao.SalvarConfig("TRIX_ZK_Minimo_Captura", nudTRIX_ZK_MINIMO_CAPTURA.Value.ToString())

        DLLSessao.SalvarConfig("PortaServidorZK", txtPORTA_SERVIDOR_ZKPUSH.Text)

        DLLSessao.SalvarConfig("Virdi_Nivel_Seguranca", nudVIRDI_NIVEL_SEGURANCA_CADASTRO.Value.ToString())
        DLLSessao.SalvarConfig("Virdi_Minimo_Captura", nudVIRDI_MINIMO_CAPTURA.Value.ToString())

        DLLSessao.SalvarConfig("Vetronic_Qualidade_Minima", nudVETRONIC_QUALIDADE_MINIMA.Value.ToString())
        DLLSessao.SalvarConfig("Vetronic_Rotacionar_Biometria_Capturada", chkVETRONIC_ROTACIONAR_BIOMETRIA_CAPTURADA.Checked.ToString())

        ' Stores the chosen equipment's value, or blank when viewer access is off. SelectedValue
        ' must not be Nothing while the box is ticked, because ToString is called on it.
        If chkPERMITEVISUALIZAR.Checked Then
            DLLSessao.SalvarConfig("Permitir_Acessos_Via_Visualizador", cboEQUIPAMENTOS.SelectedValue.ToString())
        Else
            DLLSessao.SalvarConfig("Permitir_Acessos_Via_Visualizador", "")
        End If

        ' The receipt field is stored by its position in the combo, so reordering the items
        ' changes what saved values mean.
        DLLSessao.SalvarConfig("CampoIdentificadorRecibo", cboIDENTRECIBO.SelectedIndex.ToString())
        DLLSessao.SalvarConfig("CampoOcultarDadosEmpresa", chkRECIBO_OCULTAR_DADOS_EMPRESA.Checked)
        DLLSessao.SalvarConfig("CampoOcultarNumeros", chkRECIBO_OCULTAR_NUMERO.Checked)
        DLLSessao.SalvarConfig("CampoIncluirObservacao", chkRECIBO_INCLUIR_OBS.Checked)

        ' SelectedValue must already be a MarcaModeloImpressora, because DirectCast does no
        ' conversion and throws on any other type.
        ImpressoraTermica.SalvarMarcaModeloImpressoraSelecionadaUsuario(DLLSessao, DirectCast(cboMODELOIMPRESSORA.SelectedValue, ImpressoraTermica.MarcaModeloImpressora))
        DLLSessao.SalvarConfig("ComandoCorteCustomizado", txtCOMANDOCORTE.Text)
        DLLSessao.SalvarConfig("NaoImprimirRecibos", chkN_IMPRIMIR_RECIBO.Checked)

        DLLSessao.SalvarConfig("NaoPermitirLiberarPessoasEstadoBloqueado", chkNAO_PERMITIR_LIB_PES_BLOQ.Checked.ToString())

        DLLSessao.SalvarConfig("GravarAcessoLiberacaoPessoa", chkGRAVAR_ACESSO_LIBERACAO_PESSOA.Checked.ToString())

        DLLSessao.SalvarConfig("NUMERO_IDE_ENTRE_MAIOR", txtSUGESTAO_N_ENTRE_MAIOR.Text)
        DLLSessao.SalvarConfig("NUMERO_IDE_ENTRE_MENOR", txtSUGESTAO_N_ENTRE_MENOR.Text)

        'SecBio

        Dim dtBio As New BiometriaGalnelia(DLLSessao)
        Dim cfgGeral As New BiometriaGalnelia.ConfiguracaoGeral

        ' The combo's value goes through CByte before becoming a QualidadeBiometria, so it must be
        ' numeric and within 0 to 255. The Convert.ToByte calls on the spinners likewise throw
        ' OverflowException above 255.
        cfgGeral.QualidadeMinima = CType(CByte(cboSECBIO_QUALIDADE_MINIMA.SelectedValue), BiometriaGalnelia.QualidadeBiometria)
        cfgGeral.MinimoCapturaDigitais = Convert.ToByte(nudSECBIO_MINIMO_CAPTURAS.Value)
        cfgGeral.DesativarConferencia = chkSECBIO_DESATIVAR_CONFERENCIA.Checked
        cfgGeral.Tolerancia = Convert.ToByte(nudSECBIO_TOLERANCIA.Value)
        cfgGeral.RotacaoMaxima = Convert.ToByte(nudSECBIO_ROTACAO_MAXIMA.Value)
        cfgGeral.ChaveLicenca = txtSECBIO_CHAVELICENCA.Text

        dtBio.SalvarConfiguracaoGeral(cfgGeral)

        DLLSessao.SalvarConfig(CONFIG_Revalidar_Ticket_Vencido, chkREVALIDAR_TICKET_VENCIDO.Checked)
        DLLSessao.SalvarConfig(CONFIG_Multa_Ticket_Vencido, txtMULTA.Text)
        DLLSessao.SalvarConfig(CONFIG_Permitir_Alterar_Valor_Multa, chkALTERAR_VALOR_MULTA.Checked)
        DLLSessao.SalvarConfig(CONFIG_Moeda_Simbolo, txtMOEDA_SIMBOLO.Text)
        DLLSessao.SalvarConfig(CONFIG_Moeda_Nome_Singular, txtMOEDA_NOME_SINGULAR.Text)
        DLLSessao.SalvarConfig(CONFIG_Moeda_Nome_Plural, txtMOEDA_NOME_PLURAL.Text)

        DLLSessao.SalvarConfig("ExigirJustificativaExcluirContasReceber", chkEXIGIR_JUSTIFICATIVA_EXCLUIR_CONTA_RECEBER.Checked)

        ' Segundos runs on the mask text even when the option is off. Its result is stored only
        ' when the box is ticked; otherwise blank is stored.
        Dim toleranciaBatidaDuplicadas As Integer = Segundos(mskTOLERANCIA.Text)

        If chkIGNORAR_REGISTROS_ACESSOS_DUPLICADOS.Checked Then
            DLLSessao.SalvarConfig("ToleranciaBatidasDuplicadas", toleranciaBatidaDuplicadas.ToString())
        Else
            DLLSessao.SalvarConfig("ToleranciaBatidasDuplicadas", "")
        End If

        ' Like the receipt field, the reader field is saved as a combo index, so item order
        ' carries the meaning.
        DLLSessao.SalvarConfig("CampoLeitorMifare", cboMIFARE.SelectedIndex.ToString())
        DLLSessao.SalvarConfig("CampoChaveMifare", txtSENHA_MIFARE.Text)

        ' Each device block runs only when its tem_ flag is set; otherwise its keys are not
        ' written at all.
        If tem_controlId Then
            DLLSessao.SalvarConfig(CONFIG_QualidadeBiometriaOnlineControlId, nudQUALIDADE_CONTROL_ID.Value.ToString())

            ' Automatic speed is saved as "0"; any other choice saves the trackbar position.
            If DirectCast(cboVELOCIDADE_CONTROLID.SelectedValue, ControliD.VelocidadeBiometria) = ControliD.VelocidadeBiometria.Automatica Then
                DLLSessao.SalvarConfig(CONFIG_VelocidadeReconhecimentoBiometriaOnlineControlId, "0")
            Else
                DLLSessao.SalvarConfig(CONFIG_VelocidadeReconhecimentoBiometriaOnlineControlId, trkBIO_VELOCIDADE_CONTROLID.Value.ToString())
            End If

            DLLSessao.SalvarConfig(CONFIG_RotacaoBiometriaOnlineControlId, nudROTACIONAR_CONTROL_ID.Value.ToString())
            DLLSessao.SalvarConfig(CONFIG_PortaServidorOnlineControliD, txtPORTA_SERVIDOR_CONTROL_ID.Text)

            ' Here ToString needs a selected item, unlike the Convert.ToString used for the model
            ' setting further down.
            DLLSessao.SalvarConfig("ModeloHamsterControliD", cboMODELO_HAMSTER.SelectedValue.ToString())
        End If

        If tem_topdata Then
            DLLSessao.SalvarConfig("PortaServidorTopdata", txtPORTA_SERVIDOR_TOPDATA.Text)
            ' The default model (innFacial) is no item of the combo: with none chosen the setting
            ' stays blank, which loads that default again.
            DLLSessao.SalvarConfig("ModeloHamsterTopdata", Convert.ToString(cboMODELO_HAMSTER_TOPDATA.SelectedValue))
            DLLSessao.SalvarConfig("GravarLogTopdata", chkGRAVAR_FLUXO_COMUNICACAO_LOG_TOPDATA.Checked.ToString())
        End If

        If tem_digicon Then
            DLLSessao.SalvarConfig("PortaServidorDigicon", txtPORTA_SERVIDOR_DIGICON.Text)
        End If

        Cursor.Current = Cursors.Default
    End Sub

#End Region

#Region "Função do Form"

    ''' <summary>
    ''' The IP box is editable only in manual mode, matching the save step, which writes the IP only
    ''' in that mode.
    ''' </summary>
    Private Sub chkIP_SERVIDOR_ONLINE_CheckedChanged(sender As Object, e As EventArgs) Handles chkIP_SERVIDOR_ONLINE.CheckedChanged
        txtIP_SERVIDOR_ONLINE.Enabled = Not chkIP_SERVIDOR_ONLINE.Checked
    End Sub

    ''' <summary>
    ''' Every toggle, whether on or off, enables or disables the profile fields with their labels
    ''' and then clears them, so re-enabling always starts from an empty profile.
    ''' </summary>
    Private Sub chkPessoas_Padroes_CheckedChanged(sender As Object, e As EventArgs) Handles chkPessoas_Padroes.CheckedChanged
        cboCLASSIF.Enabled = chkPessoas_Padroes.Checked
        cboEMPRESA.Enabled = chkPessoas_Padroes.Checked
        cboESTADO.Enabled = chkPessoas_Padroes.Checked
        cboHORARIO.Enabled = chkPessoas_Padroes.Checked
        btnM_HORA.Enabled = chkPessoas_Padroes.Checked
        cboNIVEL.Enabled = chkPessoas_Padroes.Checked
        btnM_NIVEL.Enabled = chkPessoas_Padroes.Checked
        mskDATA_INI.Enabled = chkPessoas_Padroes.Checked
        btnVALIDADE_INICIO.Enabled = chkPessoas_Padroes.Checked
        mskHORA_INI.Enabled = chkPessoas_Padroes.Checked
        mskDATA_FIM.Enabled = chkPessoas_Padroes.Checked
        btnVALIDADE_FIM.Enabled = chkPessoas_Padroes.Checked
        mskHORA_FIM.Enabled = chkPessoas_Padroes.Checked
        txtOBS.Enabled = chkPessoas_Padroes.Checked
        chkN_DIGITAL.Enabled = chkPessoas_Padroes.Checked
        chkMASTER.Enabled = chkPessoas_Padroes.Checked
        Label36.Enabled = chkPessoas_Padroes.Checked
        Label38.Enabled = chkPessoas_Padroes.Checked
        Label40.Enabled = chkPessoas_Padroes.Checked
        Label42.Enabled = chkPessoas_Padroes.Checked
        Label43.Enabled = chkPessoas_Padroes.Checked
        Label39.Enabled = chkPessoas_Padroes.Checked
        Label37.Enabled = chkPessoas_Padroes.Checked
        Label44.Enabled = chkPessoas_Padroes.Checked

        cboCLASSIF.SelectedIndex = -1
        cboEMPRESA.SelectedIndex = -1
        cboESTADO.SelectedIndex = -1
        cboHORARIO.SelectedIndex = -1
        cboNIVEL.SelectedIndex = -1
        mskDATA_FIM.Clear()
        mskDATA_INI.Clear()
        mskHORA_FIM.Clear()
        mskHORA_INI.Clear()
        chkMASTER.Checked = False
        chkN_DIGITAL.Checked = False
        txtOBS.Text = ""

        ' Called with Nothing for both arguments so the state-dependent logic reruns for the
        ' cleared selection; that handler must not rely on sender or e.
        cboESTADO_SelectedIndexChanged(Nothing, Nothing)
    End Sub

    Private Sub btnM_HORA_Click(sender As Object, e As EventArgs) Handles btnM_HORA.Click
        ' Exits when nothing or the first item is selected; otherwise the chosen time rule's id
        ' loads the dialog, which opens modally.
        If cboHORARIO.SelectedIndex <= 0 Then Exit Sub

        Dim frmMINI As New frmMINI_HOR

        frmMINI.Carrega_horario(CInt(cboHORARIO.SelectedValue))

        frmMINI.ShowDialog()
    End Sub

    Private Sub btnM_NIVEL_Click(sender As Object, e As EventArgs) Handles btnM_NIVEL.Click
        ' Only a missing selection exits here, so the first level can still be opened.
        If cboNIVEL.SelectedIndex = -1 Then Exit Sub

        Dim frmMINI As New frmMINI_NIVEL

        frmMINI.Carrega_nivel(CInt(cboNIVEL.SelectedValue))

        frmMINI.ShowDialog()
    End Sub

    Private Sub btnVALIDADE_INICIO_Click(sender As Object, e As EventArgs) Handles btnVALIDADE_INICIO.Click
        ' mc is placed at fixed coordinates, given the current start date when it parses, and then
        ' shown; its Tag is set to "ini" only after it becomes visible.
        mc.Left = 212
        mc.Top = 157

        If IsDate(mskDATA_INI.Text) Then
            mc.SetDate(CDate(mskDATA_INI.Text))
        End If

        mc.Visible = True

        mc.Tag = "ini"
    End Sub

#End Region

End Class
