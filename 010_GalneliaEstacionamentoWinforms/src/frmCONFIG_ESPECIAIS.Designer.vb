Partial Class frmCONFIG_ESPECIAIS
    Inherits System.Windows.Forms.Form

    'NOTA: o procedimento a seguir é exigido pelo Windows Form Designer
    'Pode ser modificado usando o Windows Form Designer.  
    'Não o modifique usando o editor de códigos.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.lstOPCOES = New System.Windows.Forms.ListBox()
        Me.pnlHUMAM_SMS = New Galnelia.ControlsNet.secPANEL()
        Me.txtDDD = New Galnelia.ControlsNet.secTEXT()
        Me.Label95 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.txtSMS_SENHA = New Galnelia.ControlsNet.secTEXT()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txtSMS_CONTA = New Galnelia.ControlsNet.secTEXT()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.btnCANCELAR = New Galnelia.ControlsNet.secBOTAO()
        Me.btnCONCLUIR = New Galnelia.ControlsNet.secBOTAO()
        Me.pnlGERAIS = New Galnelia.ControlsNet.secPANEL()
        Me.Label108 = New System.Windows.Forms.Label()
        Me.chkIGNORAR_REGISTROS_ACESSOS_DUPLICADOS = New System.Windows.Forms.CheckBox()
        Me.mskTOLERANCIA = New Galnelia.ControlsNet.secMASKED()
        Me.chkEXIGIR_JUSTIFICATIVA_EXCLUIR_CONTA_RECEBER = New System.Windows.Forms.CheckBox()
        Me.chkDESATIVAR_FORMATO_CNPJ = New System.Windows.Forms.CheckBox()
        Me.chkPermitirSaidaTicketTolerancia = New System.Windows.Forms.CheckBox()
        Me.chkSALVAR_IMAGEM_BD = New System.Windows.Forms.CheckBox()
        Me.txtESPECIAL = New Galnelia.ControlsNet.secTEXT()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.chkSUGESTAO_COPIAR_N_FOLHA = New System.Windows.Forms.CheckBox()
        Me.chkSUGESTAO_N_DIGITOS = New System.Windows.Forms.CheckBox()
        Me.chkUsarMascaraNIdentificador = New System.Windows.Forms.CheckBox()
        Me.chkHABILITAR_SUGESTAO = New System.Windows.Forms.CheckBox()
        Me.chkDESATIVAR_PROVISORIO = New System.Windows.Forms.CheckBox()
        Me.chkIDENT_AUTO = New System.Windows.Forms.CheckBox()
        Me.pnlCOM_ONLINE = New Galnelia.ControlsNet.secPANEL()
        Me.Label121 = New System.Windows.Forms.Label()
        Me.txtPORTA_CHECKIN = New Galnelia.ControlsNet.secTEXT()
        Me.Label120 = New System.Windows.Forms.Label()
        Me.lnkCONFIGURAR_AVISOS_VENCIMENTO = New System.Windows.Forms.LinkLabel()
        Me.chkEXIBIR_FELIZ_ANIVER = New System.Windows.Forms.CheckBox()
        Me.chkEXIBIR_NFOLHA_DISPLAY = New System.Windows.Forms.CheckBox()
        Me.pnlDICA = New Galnelia.ControlsNet.secPANEL()
        Me.lblDICA = New System.Windows.Forms.Label()
        Me.lnkLIB_EQUIP = New System.Windows.Forms.LinkLabel()
        Me.Label35 = New System.Windows.Forms.Label()
        Me.txtIP_SERVIDOR_ONLINE = New Galnelia.ControlsNet.secTEXT()
        Me.chkIP_SERVIDOR_ONLINE = New System.Windows.Forms.CheckBox()
        Me.Label34 = New System.Windows.Forms.Label()
        Me.Label33 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.btnSALVAR_MSG = New Galnelia.ControlsNet.secBOTAO()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.txtMENSAGEM = New Galnelia.ControlsNet.secTEXT()
        Me.cboTIPO_MSG = New Galnelia.ControlsNet.secCOMBOBOX()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.pnlDIGICON = New Galnelia.ControlsNet.secPANEL()
        Me.Label114 = New System.Windows.Forms.Label()
        Me.lnkADICIONAR_EXCECAO_FIREWALL_DIGICON = New System.Windows.Forms.LinkLabel()
        Me.txtPORTA_SERVIDOR_DIGICON = New Galnelia.ControlsNet.secTEXT()
        Me.Label122 = New System.Windows.Forms.Label()
        Me.pnlHENRY7X = New Galnelia.ControlsNet.secPANEL()
        Me.chkSUPREMA_FORCAR_ISO = New System.Windows.Forms.CheckBox()
        Me.txtSENHA_MIFARE = New Galnelia.ControlsNet.secTEXT()
        Me.Label80 = New System.Windows.Forms.Label()
        Me.Label79 = New System.Windows.Forms.Label()
        Me.cboMIFARE = New Galnelia.ControlsNet.secCOMBOBOX()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.txtMINIMO_CAPTURA = New Galnelia.ControlsNet.secTEXT()
        Me.chkDETECTAR_CENTRO = New System.Windows.Forms.CheckBox()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.txtQUALIDADE_MIN = New Galnelia.ControlsNet.secTEXT()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.txtTEMPO_PESQUISA = New Galnelia.ControlsNet.secTEXT()
        Me.Label46 = New System.Windows.Forms.Label()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.txtNIVEL_SEGURANCA = New Galnelia.ControlsNet.secTEXT()
        Me.lnkH7X_REGISTRAR = New System.Windows.Forms.LinkLabel()
        Me.txtH7X_VERSAO = New Galnelia.ControlsNet.secTEXT()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.txtCAM_KERNEL = New Galnelia.ControlsNet.secTEXT()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.pnlFILTROS_PESSOAS = New Galnelia.ControlsNet.secPANEL()
        Me.txtFILTRO5_PLURAL = New Galnelia.ControlsNet.secTEXT()
        Me.Label29 = New System.Windows.Forms.Label()
        Me.txtFILTRO5_SINGULAR = New Galnelia.ControlsNet.secTEXT()
        Me.Label30 = New System.Windows.Forms.Label()
        Me.txtFILTRO4_PLURAL = New Galnelia.ControlsNet.secTEXT()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.txtFILTRO4_SINGULAR = New Galnelia.ControlsNet.secTEXT()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.txtFILTRO3_PLURAL = New Galnelia.ControlsNet.secTEXT()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.txtFILTRO3_SINGULAR = New Galnelia.ControlsNet.secTEXT()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.txtFILTRO2_PLURAL = New Galnelia.ControlsNet.secTEXT()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.txtFILTRO2_SINGULAR = New Galnelia.ControlsNet.secTEXT()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.txtFILTRO1_PLURAL = New Galnelia.ControlsNet.secTEXT()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.txtFILTRO1_SINGULAR = New Galnelia.ControlsNet.secTEXT()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.pnlDVR = New Galnelia.ControlsNet.secPANEL()
        Me.chkDVR_CAPTURA_FOTOS = New System.Windows.Forms.CheckBox()
        Me.chkUSAR_DVR = New System.Windows.Forms.CheckBox()
        Me.pnlEMAIL = New Galnelia.ControlsNet.secPANEL()
        Me.Label61 = New System.Windows.Forms.Label()
        Me.txtPORTA_SMTP = New Galnelia.ControlsNet.secTEXT()
        Me.chkSSL = New System.Windows.Forms.CheckBox()
        Me.Label28 = New System.Windows.Forms.Label()
        Me.txtEMAIL_SENHA = New Galnelia.ControlsNet.secTEXT()
        Me.Label32 = New System.Windows.Forms.Label()
        Me.txtEMAIL_USUARIO = New Galnelia.ControlsNet.secTEXT()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.txtEMAIL_SMTP = New Galnelia.ControlsNet.secTEXT()
        Me.Label26 = New System.Windows.Forms.Label()
        Me.Label27 = New System.Windows.Forms.Label()
        Me.txtEMAIL_ORIGEM = New Galnelia.ControlsNet.secTEXT()
        Me.pnlPADROES_CADASTROS = New Galnelia.ControlsNet.secPANEL()
        Me.mc = New System.Windows.Forms.MonthCalendar()
        Me.chkMASTER = New System.Windows.Forms.CheckBox()
        Me.chkN_DIGITAL = New System.Windows.Forms.CheckBox()
        Me.mskHORA_INI = New Galnelia.ControlsNet.secMASKED()
        Me.mskHORA_FIM = New Galnelia.ControlsNet.secMASKED()
        Me.btnVALIDADE_FIM = New Galnelia.ControlsNet.secFLATBOTAO()
        Me.btnVALIDADE_INICIO = New Galnelia.ControlsNet.secFLATBOTAO()
        Me.btnM_NIVEL = New Galnelia.ControlsNet.secFLATBOTAO()
        Me.btnM_HORA = New Galnelia.ControlsNet.secFLATBOTAO()
        Me.Label44 = New System.Windows.Forms.Label()
        Me.txtOBS = New Galnelia.ControlsNet.secTEXT()
        Me.cboNIVEL = New Galnelia.ControlsNet.secCOMBOBOX()
        Me.Label43 = New System.Windows.Forms.Label()
        Me.cboHORARIO = New Galnelia.ControlsNet.secCOMBOBOX()
        Me.Label42 = New System.Windows.Forms.Label()
        Me.cboCLASSIF = New Galnelia.ControlsNet.secCOMBOBOX()
        Me.Label36 = New System.Windows.Forms.Label()
        Me.cboEMPRESA = New Galnelia.ControlsNet.secCOMBOBOX()
        Me.Label37 = New System.Windows.Forms.Label()
        Me.Label38 = New System.Windows.Forms.Label()
        Me.Label39 = New System.Windows.Forms.Label()
        Me.cboESTADO = New Galnelia.ControlsNet.secCOMBOBOX()
        Me.Label40 = New System.Windows.Forms.Label()
        Me.mskDATA_INI = New Galnelia.ControlsNet.secMASKED()
        Me.mskDATA_FIM = New Galnelia.ControlsNet.secMASKED()
        Me.chkPessoas_Padroes = New System.Windows.Forms.CheckBox()
        Me.pnlGER_TAREFAS = New Galnelia.ControlsNet.secPANEL()
        Me.lnkGER_AGENTE = New System.Windows.Forms.LinkLabel()
        Me.lnkREM_GER = New System.Windows.Forms.LinkLabel()
        Me.lnkINST_GER = New System.Windows.Forms.LinkLabel()
        Me.Label51 = New System.Windows.Forms.Label()
        Me.Label50 = New System.Windows.Forms.Label()
        Me.Label45 = New System.Windows.Forms.Label()
        Me.Label47 = New System.Windows.Forms.Label()
        Me.Label48 = New System.Windows.Forms.Label()
        Me.Label49 = New System.Windows.Forms.Label()
        Me.btnMODELOS = New Galnelia.ControlsNet.secBOTAO()
        Me.pnlPASTAS_SISTEMA = New Galnelia.ControlsNet.secPANEL()
        Me.Label52 = New System.Windows.Forms.Label()
        Me.txtPASTA_DIGITAIS = New Galnelia.ControlsNet.secTEXT()
        Me.Label53 = New System.Windows.Forms.Label()
        Me.txtPASTA_FOTOS = New Galnelia.ControlsNet.secTEXT()
        Me.Label54 = New System.Windows.Forms.Label()
        Me.Label55 = New System.Windows.Forms.Label()
        Me.pnlRENOMEAR_CAMPOS = New Galnelia.ControlsNet.secPANEL()
        Me.txtNOME_PESSOAS_N_PROVISORIO = New Galnelia.ControlsNet.secTEXT()
        Me.Label65 = New System.Windows.Forms.Label()
        Me.txtNOME_PESSOAS_MATRICULA = New Galnelia.ControlsNet.secTEXT()
        Me.txtNOME_PESSOAS_N_IDENTIFICADOR = New Galnelia.ControlsNet.secTEXT()
        Me.Label60 = New System.Windows.Forms.Label()
        Me.Label59 = New System.Windows.Forms.Label()
        Me.Label58 = New System.Windows.Forms.Label()
        Me.pnlTECNIBRA = New Galnelia.ControlsNet.secPANEL()
        Me.Label72 = New System.Windows.Forms.Label()
        Me.nudTEC_NIVEL_SEGURANCA = New System.Windows.Forms.NumericUpDown()
        Me.Label71 = New System.Windows.Forms.Label()
        Me.nudTEC_TIMEOUT_IDENTIFICACAO = New System.Windows.Forms.NumericUpDown()
        Me.nudTEC_MINIMO_CAPTURA = New System.Windows.Forms.NumericUpDown()
        Me.nudTEC_QUALIDADE_MINIMA = New System.Windows.Forms.NumericUpDown()
        Me.Label69 = New System.Windows.Forms.Label()
        Me.Label67 = New System.Windows.Forms.Label()
        Me.Label68 = New System.Windows.Forms.Label()
        Me.Label70 = New System.Windows.Forms.Label()
        Me.pnlTRIX = New Galnelia.ControlsNet.secPANEL()
        Me.chkTRIX_DETECTAR_CENTRO_DEDO = New System.Windows.Forms.CheckBox()
        Me.nudTRIX_MINIMO_CAPTURA = New System.Windows.Forms.NumericUpDown()
        Me.nudTRIX_QUALIDADE_MINIMA = New System.Windows.Forms.NumericUpDown()
        Me.Label75 = New System.Windows.Forms.Label()
        Me.Label76 = New System.Windows.Forms.Label()
        Me.Label77 = New System.Windows.Forms.Label()
        Me.pnlVISUALIZADOR_ACESSOS = New Galnelia.ControlsNet.secPANEL()
        Me.cboEQUIPAMENTOS = New Galnelia.ControlsNet.secCOMBOBOX()
        Me.Label73 = New System.Windows.Forms.Label()
        Me.chkPERMITEVISUALIZAR = New System.Windows.Forms.CheckBox()
        Me.Label74 = New System.Windows.Forms.Label()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.btnHELP = New Galnelia.ControlsNet.secFLATBOTAO()
        Me.pnlBIOMETRIA_GALNELIA = New Galnelia.ControlsNet.secPANEL()
        Me.lnkGERENCIADOR_GRIAULE = New System.Windows.Forms.LinkLabel()
        Me.lnkREGISTRAR_BIO_GALNELIA = New System.Windows.Forms.LinkLabel()
        Me.txtSECBIO_CHAVELICENCA = New Galnelia.ControlsNet.secTEXT()
        Me.Label84 = New System.Windows.Forms.Label()
        Me.Label83 = New System.Windows.Forms.Label()
        Me.nudSECBIO_ROTACAO_MAXIMA = New System.Windows.Forms.NumericUpDown()
        Me.Label85 = New System.Windows.Forms.Label()
        Me.nudSECBIO_TOLERANCIA = New System.Windows.Forms.NumericUpDown()
        Me.Label86 = New System.Windows.Forms.Label()
        Me.Label87 = New System.Windows.Forms.Label()
        Me.chkSECBIO_DESATIVAR_CONFERENCIA = New System.Windows.Forms.CheckBox()
        Me.nudSECBIO_MINIMO_CAPTURAS = New System.Windows.Forms.NumericUpDown()
        Me.Label88 = New System.Windows.Forms.Label()
        Me.cboSECBIO_QUALIDADE_MINIMA = New Galnelia.ControlsNet.secCOMBOBOX()
        Me.Label89 = New System.Windows.Forms.Label()
        Me.Label90 = New System.Windows.Forms.Label()
        Me.pnlANVIZ = New Galnelia.ControlsNet.secPANEL()
        Me.nudANVIZ_MIN_DIGITAIS = New System.Windows.Forms.NumericUpDown()
        Me.Label91 = New System.Windows.Forms.Label()
        Me.Label92 = New System.Windows.Forms.Label()
        Me.nudANVIZMINDIGITAIS = New System.Windows.Forms.NumericUpDown()
        Me.pnlCONFIG_AVISOS_VENCIMENTO = New Galnelia.ControlsNet.secPANEL()
        Me.SecPANEL1 = New Galnelia.ControlsNet.secPANEL()
        Me.Label66 = New System.Windows.Forms.Label()
        Me.btnAVISO_VENCIMENTO_FECHAR = New Galnelia.ControlsNet.secBOTAO()
        Me.Label64 = New System.Windows.Forms.Label()
        Me.txtAVISO_VENCIMENTO_TOLERANCIA_MSG_ESPECIFICA = New Galnelia.ControlsNet.secTEXT()
        Me.chkAVISO_VENCIMENTO_TOLERANCIA_MSG_ESPECIFICA = New System.Windows.Forms.CheckBox()
        Me.chkEXIBIR_AVISO_VENCIMENTO_TOLERANCIA = New System.Windows.Forms.CheckBox()
        Me.txtAVISO_VENCIMENTO_ANTES_MSG_ESPECIFICA = New Galnelia.ControlsNet.secTEXT()
        Me.chkAVISO_VENCIMENTO_ANTES_MSG_ESPECIFICA = New System.Windows.Forms.CheckBox()
        Me.Label63 = New System.Windows.Forms.Label()
        Me.Label62 = New System.Windows.Forms.Label()
        Me.txtAVISO_VENCIMENTO_ANTES_DIAS = New Galnelia.ControlsNet.secTEXT()
        Me.chkEXIBIR_AVISO_VENCIMENTO_ANTES = New System.Windows.Forms.CheckBox()
        Me.Label41 = New System.Windows.Forms.Label()
        Me.Label96 = New System.Windows.Forms.Label()
        Me.cboIDENTRECIBO = New Galnelia.ControlsNet.secCOMBOBOX()
        Me.chkRECIBO_OCULTAR_DADOS_EMPRESA = New System.Windows.Forms.CheckBox()
        Me.chkRECIBO_OCULTAR_NUMERO = New System.Windows.Forms.CheckBox()
        Me.chkRECIBO_INCLUIR_OBS = New System.Windows.Forms.CheckBox()
        Me.pnlRECIBOS = New Galnelia.ControlsNet.secPANEL()
        Me.Label78 = New System.Windows.Forms.Label()
        Me.Label57 = New System.Windows.Forms.Label()
        Me.lblMOEDA_NOME_PLURAL = New System.Windows.Forms.Label()
        Me.lblMOEDA_NOME_SINGULAR = New System.Windows.Forms.Label()
        Me.lblMOEDA_SIMBOLO = New System.Windows.Forms.Label()
        Me.txtMOEDA_SIMBOLO = New Galnelia.ControlsNet.secTEXT()
        Me.txtMOEDA_NOME_PLURAL = New Galnelia.ControlsNet.secTEXT()
        Me.txtMOEDA_NOME_SINGULAR = New Galnelia.ControlsNet.secTEXT()
        Me.Label101 = New System.Windows.Forms.Label()
        Me.Label98 = New System.Windows.Forms.Label()
        Me.chkN_IMPRIMIR_RECIBO = New System.Windows.Forms.CheckBox()
        Me.txtCOMANDOCORTE = New Galnelia.ControlsNet.secTEXT()
        Me.cboMODELOIMPRESSORA = New Galnelia.ControlsNet.secCOMBOBOX()
        Me.lblCOMANDODECORTE = New System.Windows.Forms.Label()
        Me.lblMODELOIMPRESSORA = New System.Windows.Forms.Label()
        Me.Label103 = New System.Windows.Forms.Label()
        Me.Label102 = New System.Windows.Forms.Label()
        Me.pnlVIRDI = New Galnelia.ControlsNet.secPANEL()
        Me.nudVIRDI_MINIMO_CAPTURA = New System.Windows.Forms.NumericUpDown()
        Me.nudVIRDI_NIVEL_SEGURANCA_CADASTRO = New System.Windows.Forms.NumericUpDown()
        Me.Label97 = New System.Windows.Forms.Label()
        Me.Label99 = New System.Windows.Forms.Label()
        Me.Label100 = New System.Windows.Forms.Label()
        Me.pnlTICKETS = New Galnelia.ControlsNet.secPANEL()
        Me.lblTEMPOMAXIMOMINUTOS = New System.Windows.Forms.Label()
        Me.Label56 = New System.Windows.Forms.Label()
        Me.txtMULTA = New Galnelia.ControlsNet.secTEXT()
        Me.chkALTERAR_VALOR_MULTA = New System.Windows.Forms.CheckBox()
        Me.Label31 = New System.Windows.Forms.Label()
        Me.chkREVALIDAR_TICKET_VENCIDO = New System.Windows.Forms.CheckBox()
        Me.txtTEMPOMAXIMOSAIDATICKET = New Galnelia.ControlsNet.secTEXT()
        Me.lblTEMPOMAXIMOSAIDA = New System.Windows.Forms.Label()
        Me.pnlVETRONIC = New Galnelia.ControlsNet.secPANEL()
        Me.chkVETRONIC_ROTACIONAR_BIOMETRIA_CAPTURADA = New System.Windows.Forms.CheckBox()
        Me.nudVETRONIC_QUALIDADE_MINIMA = New System.Windows.Forms.NumericUpDown()
        Me.pnlTRIX_ZK = New Galnelia.ControlsNet.secPANEL()
        Me.lblSERVIDOR_SPEEDFACE_GREENLABEL = New System.Windows.Forms.Label()
        Me.lnkPORTA_SERVIDOR_ZKPUSH = New System.Windows.Forms.LinkLabel()
        Me.txtPORTA_SERVIDOR_ZKPUSH = New Galnelia.ControlsNet.secTEXT()
        Me.lblPORTA_SERVIDOR_ZKPUSH = New System.Windows.Forms.Label()
        Me.nudTRIX_ZK_MINIMO_CAPTURA = New System.Windows.Forms.NumericUpDown()
        Me.nudTRIX_ZK_QUALIDADE_MINIMA = New System.Windows.Forms.NumericUpDown()
        Me.Label104 = New System.Windows.Forms.Label()
        Me.Label105 = New System.Windows.Forms.Label()
        Me.Label106 = New System.Windows.Forms.Label()
        Me.pnlLIBERACOES_CATRACAS = New Galnelia.ControlsNet.secPANEL()
        Me.chkGRAVAR_ACESSO_LIBERACAO_PESSOA = New System.Windows.Forms.CheckBox()
        Me.chkNAO_PERMITIR_LIB_PES_BLOQ = New System.Windows.Forms.CheckBox()
        Me.pnlNUMEROS = New Galnelia.ControlsNet.secPANEL()
        Me.nudSUGESTAO_N_DIGITOS = New System.Windows.Forms.NumericUpDown()
        Me.lblSeparaValor = New System.Windows.Forms.Label()
        Me.txtSUGESTAO_N_ENTRE_MAIOR = New Galnelia.ControlsNet.secTEXT()
        Me.txtSUGESTAO_N_ENTRE_MENOR = New Galnelia.ControlsNet.secTEXT()
        Me.chkSUGESTAO_N_ENTRE = New System.Windows.Forms.CheckBox()
        Me.Label111 = New System.Windows.Forms.Label()
        Me.pnlINNOVATRICS = New Galnelia.ControlsNet.secPANEL()
        Me.Label113 = New System.Windows.Forms.Label()
        Me.lnkEXCECAOFIREWALL = New System.Windows.Forms.LinkLabel()
        Me.txtPORTA_SERVIDOR_CONTROL_ID = New Galnelia.ControlsNet.secTEXT()
        Me.lblPORTA_SERVIDOR_CONTROL_ID = New System.Windows.Forms.Label()
        Me.cboMODELO_HAMSTER = New Galnelia.ControlsNet.secCOMBOBOX()
        Me.lblMODELO_HAMSTER = New System.Windows.Forms.Label()
        Me.lblHAMSTER_CADASTRAMENTO = New System.Windows.Forms.Label()
        Me.lblPRECISAO = New System.Windows.Forms.Label()
        Me.lblVELOCIDADE = New System.Windows.Forms.Label()
        Me.trkBIO_VELOCIDADE_CONTROLID = New System.Windows.Forms.TrackBar()
        Me.cboVELOCIDADE_CONTROLID = New Galnelia.ControlsNet.secCOMBOBOX()
        Me.nudROTACIONAR_CONTROL_ID = New System.Windows.Forms.NumericUpDown()
        Me.Label112 = New System.Windows.Forms.Label()
        Me.Label110 = New System.Windows.Forms.Label()
        Me.nudQUALIDADE_CONTROL_ID = New System.Windows.Forms.NumericUpDown()
        Me.Label81 = New System.Windows.Forms.Label()
        Me.Label109 = New System.Windows.Forms.Label()
        Me.lnkLICENCA_INNOVATRICS = New System.Windows.Forms.LinkLabel()
        Me.Label107 = New System.Windows.Forms.Label()
        Me.pnlTOPDATA = New Galnelia.ControlsNet.secPANEL()
        Me.Label119 = New System.Windows.Forms.Label()
        Me.chkGRAVAR_FLUXO_COMUNICACAO_LOG_TOPDATA = New System.Windows.Forms.CheckBox()
        Me.cboMODELO_HAMSTER_TOPDATA = New Galnelia.ControlsNet.secCOMBOBOX()
        Me.Label115 = New System.Windows.Forms.Label()
        Me.Label116 = New System.Windows.Forms.Label()
        Me.Label117 = New System.Windows.Forms.Label()
        Me.lnkEXCECAOFIREWALL_TOPDATA = New System.Windows.Forms.LinkLabel()
        Me.txtPORTA_SERVIDOR_TOPDATA = New Galnelia.ControlsNet.secTEXT()
        Me.Label118 = New System.Windows.Forms.Label()
        Me.pnlHUMAM_SMS.SuspendLayout()
        Me.pnlGERAIS.SuspendLayout()
        Me.pnlCOM_ONLINE.SuspendLayout()
        Me.pnlDICA.SuspendLayout()
        Me.pnlDIGICON.SuspendLayout()
        Me.pnlHENRY7X.SuspendLayout()
        Me.pnlFILTROS_PESSOAS.SuspendLayout()
        Me.pnlDVR.SuspendLayout()
        Me.pnlEMAIL.SuspendLayout()
        Me.pnlPADROES_CADASTROS.SuspendLayout()
        Me.pnlGER_TAREFAS.SuspendLayout()
        Me.pnlPASTAS_SISTEMA.SuspendLayout()
        Me.pnlRENOMEAR_CAMPOS.SuspendLayout()
        Me.pnlTECNIBRA.SuspendLayout()
        CType(Me.nudTEC_NIVEL_SEGURANCA, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudTEC_TIMEOUT_IDENTIFICACAO, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudTEC_MINIMO_CAPTURA, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudTEC_QUALIDADE_MINIMA, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlTRIX.SuspendLayout()
        CType(Me.nudTRIX_MINIMO_CAPTURA, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudTRIX_QUALIDADE_MINIMA, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlVISUALIZADOR_ACESSOS.SuspendLayout()
        Me.pnlBIOMETRIA_GALNELIA.SuspendLayout()
        CType(Me.nudSECBIO_ROTACAO_MAXIMA, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudSECBIO_TOLERANCIA, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudSECBIO_MINIMO_CAPTURAS, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlANVIZ.SuspendLayout()
        CType(Me.nudANVIZ_MIN_DIGITAIS, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudANVIZMINDIGITAIS, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlCONFIG_AVISOS_VENCIMENTO.SuspendLayout()
        Me.SecPANEL1.SuspendLayout()
        Me.pnlRECIBOS.SuspendLayout()
        Me.pnlVIRDI.SuspendLayout()
        CType(Me.nudVIRDI_MINIMO_CAPTURA, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudVIRDI_NIVEL_SEGURANCA_CADASTRO, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlTICKETS.SuspendLayout()
        Me.pnlVETRONIC.SuspendLayout()
        CType(Me.nudVETRONIC_QUALIDADE_MINIMA, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlTRIX_ZK.SuspendLayout()
        CType(Me.nudTRIX_ZK_MINIMO_CAPTURA, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudTRIX_ZK_QUALIDADE_MINIMA, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlLIBERACOES_CATRACAS.SuspendLayout()
        Me.pnlNUMEROS.SuspendLayout()
        CType(Me.nudSUGESTAO_N_DIGITOS, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlINNOVATRICS.SuspendLayout()
        CType(Me.trkBIO_VELOCIDADE_CONTROLID, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudROTACIONAR_CONTROL_ID, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudQUALIDADE_CONTROL_ID, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlTOPDATA.SuspendLayout()
        Me.SuspendLayout()
        '
        'lstOPCOES
        '
        Me.lstOPCOES.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.lstOPCOES.FormattingEnabled = True
        Me.lstOPCOES.Location = New System.Drawing.Point(12, 32)
        Me.lstOPCOES.Name = "lstOPCOES"
        Me.lstOPCOES.Size = New System.Drawing.Size(183, 381)
        Me.lstOPCOES.TabIndex = 0
        '
        'pnlHUMAM_SMS
        '
        Me.pnlHUMAM_SMS.BackColor = System.Drawing.Color.White
        Me.pnlHUMAM_SMS.Controls.Add(Me.txtDDD)
        Me.pnlHUMAM_SMS.Controls.Add(Me.Label95)
        Me.pnlHUMAM_SMS.Controls.Add(Me.Label4)
        Me.pnlHUMAM_SMS.Controls.Add(Me.txtSMS_SENHA)
        Me.pnlHUMAM_SMS.Controls.Add(Me.Label3)
        Me.pnlHUMAM_SMS.Controls.Add(Me.txtSMS_CONTA)
        Me.pnlHUMAM_SMS.Controls.Add(Me.Label2)
        Me.pnlHUMAM_SMS.Controls.Add(Me.Label1)
        Me.pnlHUMAM_SMS.Location = New System.Drawing.Point(715, 174)
        Me.pnlHUMAM_SMS.Name = "pnlHUMAM_SMS"
        Me.pnlHUMAM_SMS.Size = New System.Drawing.Size(437, 381)
        Me.pnlHUMAM_SMS.TabIndex = 1
        Me.pnlHUMAM_SMS.Visible = False
        '
        'txtDDD
        '
        Me.txtDDD.AutoTab = True
        Me.txtDDD.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.txtDDD.Location = New System.Drawing.Point(136, 131)
        Me.txtDDD.MaxLength = 3
        Me.txtDDD.Name = "txtDDD"
        Me.txtDDD.Size = New System.Drawing.Size(51, 21)
        Me.txtDDD.TabIndex = 8
        '
        'Label95
        '
        Me.Label95.AutoSize = True
        Me.Label95.Location = New System.Drawing.Point(47, 139)
        Me.Label95.Name = "Label95"
        Me.Label95.Size = New System.Drawing.Size(78, 13)
        Me.Label95.TabIndex = 7
        Me.Label95.Text = "DDD Padrão"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(28, 169)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(322, 13)
        Me.Label4.TabIndex = 5
        Me.Label4.Text = "OBS: Este serviço deve ser contratado separadamente"
        '
        'txtSMS_SENHA
        '
        Me.txtSMS_SENHA.AutoTab = True
        Me.txtSMS_SENHA.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.txtSMS_SENHA.Location = New System.Drawing.Point(136, 105)
        Me.txtSMS_SENHA.MaxLength = 50
        Me.txtSMS_SENHA.Name = "txtSMS_SENHA"
        Me.txtSMS_SENHA.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtSMS_SENHA.Size = New System.Drawing.Size(126, 21)
        Me.txtSMS_SENHA.TabIndex = 4
        Me.txtSMS_SENHA.UseSystemPasswordChar = True
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(47, 113)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(43, 13)
        Me.Label3.TabIndex = 3
        Me.Label3.Text = "Senha"
        '
        'txtSMS_CONTA
        '
        Me.txtSMS_CONTA.AutoTab = True
        Me.txtSMS_CONTA.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.txtSMS_CONTA.Location = New System.Drawing.Point(136, 79)
        Me.txtSMS_CONTA.MaxLength = 50
        Me.txtSMS_CONTA.Name = "txtSMS_CONTA"
        Me.txtSMS_CONTA.Size = New System.Drawing.Size(126, 21)
        Me.txtSMS_CONTA.TabIndex = 2
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(18, 33)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(210, 13)
        Me.Label2.TabIndex = 1
        Me.Label2.Text = "Configurações do Servidor SMS"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(47, 87)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(41, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Conta"
        '
        'btnCANCELAR
        '
        Me.btnCANCELAR.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnCANCELAR.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnCANCELAR.Location = New System.Drawing.Point(102, 485)
        Me.btnCANCELAR.Name = "btnCANCELAR"
        Me.btnCANCELAR.Size = New System.Drawing.Size(84, 20)
        Me.btnCANCELAR.TabIndex = 63
        Me.btnCANCELAR.Text = "Cancelar"
        Me.btnCANCELAR.UseVisualStyleBackColor = True
        '
        'btnCONCLUIR
        '
        Me.btnCONCLUIR.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnCONCLUIR.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnCONCLUIR.Location = New System.Drawing.Point(12, 485)
        Me.btnCONCLUIR.Name = "btnCONCLUIR"
        Me.btnCONCLUIR.Size = New System.Drawing.Size(84, 20)
        Me.btnCONCLUIR.TabIndex = 62
        Me.btnCONCLUIR.Text = "Concluir"
        Me.btnCONCLUIR.UseVisualStyleBackColor = True
        '
        'pnlGERAIS
        '
        Me.pnlGERAIS.BackColor = System.Drawing.Color.White
        Me.pnlGERAIS.Controls.Add(Me.Label108)
        Me.pnlGERAIS.Controls.Add(Me.chkIGNORAR_REGISTROS_ACESSOS_DUPLICADOS)
        Me.pnlGERAIS.Controls.Add(Me.mskTOLERANCIA)
        Me.pnlGERAIS.Controls.Add(Me.chkEXIGIR_JUSTIFICATIVA_EXCLUIR_CONTA_RECEBER)
        Me.pnlGERAIS.Controls.Add(Me.chkDESATIVAR_FORMATO_CNPJ)
        Me.pnlGERAIS.Controls.Add(Me.chkPermitirSaidaTicketTolerancia)
        Me.pnlGERAIS.Controls.Add(Me.chkSALVAR_IMAGEM_BD)
        Me.pnlGERAIS.Controls.Add(Me.txtESPECIAL)
        Me.pnlGERAIS.Controls.Add(Me.Label7)
        Me.pnlGERAIS.Location = New System.Drawing.Point(411, 12)
        Me.pnlGERAIS.Name = "pnlGERAIS"
        Me.pnlGERAIS.Size = New System.Drawing.Size(437, 381)
        Me.pnlGERAIS.TabIndex = 64
        Me.pnlGERAIS.Visible = False
        '
        'Label108
        '
        Me.Label108.AutoSize = True
        Me.Label108.BackColor = System.Drawing.Color.White
        Me.Label108.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label108.Location = New System.Drawing.Point(41, 171)
        Me.Label108.Name = "Label108"
        Me.Label108.Size = New System.Drawing.Size(65, 13)
        Me.Label108.TabIndex = 139
        Me.Label108.Text = "Tolerância"
        '
        'chkIGNORAR_REGISTROS_ACESSOS_DUPLICADOS
        '
        Me.chkIGNORAR_REGISTROS_ACESSOS_DUPLICADOS.AutoSize = True
        Me.chkIGNORAR_REGISTROS_ACESSOS_DUPLICADOS.Location = New System.Drawing.Point(21, 140)
        Me.chkIGNORAR_REGISTROS_ACESSOS_DUPLICADOS.Name = "chkIGNORAR_REGISTROS_ACESSOS_DUPLICADOS"
        Me.chkIGNORAR_REGISTROS_ACESSOS_DUPLICADOS.Size = New System.Drawing.Size(254, 17)
        Me.chkIGNORAR_REGISTROS_ACESSOS_DUPLICADOS.TabIndex = 138
        Me.chkIGNORAR_REGISTROS_ACESSOS_DUPLICADOS.TabStop = False
        Me.chkIGNORAR_REGISTROS_ACESSOS_DUPLICADOS.Text = "Ignorar registros de acessos duplicados"
        Me.chkIGNORAR_REGISTROS_ACESSOS_DUPLICADOS.UseVisualStyleBackColor = True
        '
        'mskTOLERANCIA
        '
        Me.mskTOLERANCIA.Enabled = False
        Me.mskTOLERANCIA.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.mskTOLERANCIA.Location = New System.Drawing.Point(113, 163)
        Me.mskTOLERANCIA.Mask = "##:##:##"
        Me.mskTOLERANCIA.Name = "mskTOLERANCIA"
        Me.mskTOLERANCIA.Size = New System.Drawing.Size(64, 21)
        Me.mskTOLERANCIA.TabIndex = 137
        Me.mskTOLERANCIA.TextMaskFormat = System.Windows.Forms.MaskFormat.IncludePromptAndLiterals
        '
        'chkEXIGIR_JUSTIFICATIVA_EXCLUIR_CONTA_RECEBER
        '
        Me.chkEXIGIR_JUSTIFICATIVA_EXCLUIR_CONTA_RECEBER.AutoSize = True
        Me.chkEXIGIR_JUSTIFICATIVA_EXCLUIR_CONTA_RECEBER.Location = New System.Drawing.Point(21, 115)
        Me.chkEXIGIR_JUSTIFICATIVA_EXCLUIR_CONTA_RECEBER.Name = "chkEXIGIR_JUSTIFICATIVA_EXCLUIR_CONTA_RECEBER"
        Me.chkEXIGIR_JUSTIFICATIVA_EXCLUIR_CONTA_RECEBER.Size = New System.Drawing.Size(293, 17)
        Me.chkEXIGIR_JUSTIFICATIVA_EXCLUIR_CONTA_RECEBER.TabIndex = 20
        Me.chkEXIGIR_JUSTIFICATIVA_EXCLUIR_CONTA_RECEBER.TabStop = False
        Me.chkEXIGIR_JUSTIFICATIVA_EXCLUIR_CONTA_RECEBER.Text = "Exigir justificativa ao excluir Contas a Receber"
        Me.chkEXIGIR_JUSTIFICATIVA_EXCLUIR_CONTA_RECEBER.UseVisualStyleBackColor = True
        '
        'chkDESATIVAR_FORMATO_CNPJ
        '
        Me.chkDESATIVAR_FORMATO_CNPJ.AutoSize = True
        Me.chkDESATIVAR_FORMATO_CNPJ.Location = New System.Drawing.Point(21, 90)
        Me.chkDESATIVAR_FORMATO_CNPJ.Name = "chkDESATIVAR_FORMATO_CNPJ"
        Me.chkDESATIVAR_FORMATO_CNPJ.Size = New System.Drawing.Size(169, 17)
        Me.chkDESATIVAR_FORMATO_CNPJ.TabIndex = 12
        Me.chkDESATIVAR_FORMATO_CNPJ.TabStop = False
        Me.chkDESATIVAR_FORMATO_CNPJ.Text = "Desabilitar formato CNPJ"
        Me.chkDESATIVAR_FORMATO_CNPJ.UseVisualStyleBackColor = True
        '
        'chkPermitirSaidaTicketTolerancia
        '
        Me.chkPermitirSaidaTicketTolerancia.AutoSize = True
        Me.chkPermitirSaidaTicketTolerancia.Location = New System.Drawing.Point(21, 65)
        Me.chkPermitirSaidaTicketTolerancia.Name = "chkPermitirSaidaTicketTolerancia"
        Me.chkPermitirSaidaTicketTolerancia.Size = New System.Drawing.Size(358, 17)
        Me.chkPermitirSaidaTicketTolerancia.TabIndex = 11
        Me.chkPermitirSaidaTicketTolerancia.TabStop = False
        Me.chkPermitirSaidaTicketTolerancia.Text = "Permitir saída de tickets que estejam dentro da tolerância"
        Me.chkPermitirSaidaTicketTolerancia.UseVisualStyleBackColor = True
        '
        'chkSALVAR_IMAGEM_BD
        '
        Me.chkSALVAR_IMAGEM_BD.AutoSize = True
        Me.chkSALVAR_IMAGEM_BD.Location = New System.Drawing.Point(21, 40)
        Me.chkSALVAR_IMAGEM_BD.Name = "chkSALVAR_IMAGEM_BD"
        Me.chkSALVAR_IMAGEM_BD.Size = New System.Drawing.Size(277, 17)
        Me.chkSALVAR_IMAGEM_BD.TabIndex = 9
        Me.chkSALVAR_IMAGEM_BD.TabStop = False
        Me.chkSALVAR_IMAGEM_BD.Text = "Salvar imagens de fotos no banco de dados"
        Me.chkSALVAR_IMAGEM_BD.UseVisualStyleBackColor = True
        '
        'txtESPECIAL
        '
        Me.txtESPECIAL.AutoTab = True
        Me.txtESPECIAL.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.txtESPECIAL.Location = New System.Drawing.Point(21, 352)
        Me.txtESPECIAL.MaxLength = 1000
        Me.txtESPECIAL.Name = "txtESPECIAL"
        Me.txtESPECIAL.Size = New System.Drawing.Size(212, 21)
        Me.txtESPECIAL.TabIndex = 14
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(18, 331)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(53, 13)
        Me.Label7.TabIndex = 4
        Me.Label7.Text = "Especial"
        '
        'chkSUGESTAO_COPIAR_N_FOLHA
        '
        Me.chkSUGESTAO_COPIAR_N_FOLHA.AutoSize = True
        Me.chkSUGESTAO_COPIAR_N_FOLHA.Enabled = False
        Me.chkSUGESTAO_COPIAR_N_FOLHA.Location = New System.Drawing.Point(40, 136)
        Me.chkSUGESTAO_COPIAR_N_FOLHA.Name = "chkSUGESTAO_COPIAR_N_FOLHA"
        Me.chkSUGESTAO_COPIAR_N_FOLHA.Size = New System.Drawing.Size(350, 17)
        Me.chkSUGESTAO_COPIAR_N_FOLHA.TabIndex = 7
        Me.chkSUGESTAO_COPIAR_N_FOLHA.TabStop = False
        Me.chkSUGESTAO_COPIAR_N_FOLHA.Text = "Quando usada a sugestão, copiar também para Nº Folha"
        Me.chkSUGESTAO_COPIAR_N_FOLHA.UseVisualStyleBackColor = True
        '
        'chkSUGESTAO_N_DIGITOS
        '
        Me.chkSUGESTAO_N_DIGITOS.AutoSize = True
        Me.chkSUGESTAO_N_DIGITOS.Enabled = False
        Me.chkSUGESTAO_N_DIGITOS.Location = New System.Drawing.Point(40, 103)
        Me.chkSUGESTAO_N_DIGITOS.Name = "chkSUGESTAO_N_DIGITOS"
        Me.chkSUGESTAO_N_DIGITOS.Size = New System.Drawing.Size(200, 17)
        Me.chkSUGESTAO_N_DIGITOS.TabIndex = 5
        Me.chkSUGESTAO_N_DIGITOS.TabStop = False
        Me.chkSUGESTAO_N_DIGITOS.Text = "Quantidade máxima de dígitos"
        Me.chkSUGESTAO_N_DIGITOS.UseVisualStyleBackColor = True
        '
        'chkUsarMascaraNIdentificador
        '
        Me.chkUsarMascaraNIdentificador.AutoSize = True
        Me.chkUsarMascaraNIdentificador.Location = New System.Drawing.Point(20, 233)
        Me.chkUsarMascaraNIdentificador.Name = "chkUsarMascaraNIdentificador"
        Me.chkUsarMascaraNIdentificador.Size = New System.Drawing.Size(277, 17)
        Me.chkUsarMascaraNIdentificador.TabIndex = 10
        Me.chkUsarMascaraNIdentificador.TabStop = False
        Me.chkUsarMascaraNIdentificador.Text = "Usar Máscara de Senha em Nº Identificador"
        Me.chkUsarMascaraNIdentificador.UseVisualStyleBackColor = True
        '
        'chkHABILITAR_SUGESTAO
        '
        Me.chkHABILITAR_SUGESTAO.AutoSize = True
        Me.chkHABILITAR_SUGESTAO.Location = New System.Drawing.Point(20, 73)
        Me.chkHABILITAR_SUGESTAO.Name = "chkHABILITAR_SUGESTAO"
        Me.chkHABILITAR_SUGESTAO.Size = New System.Drawing.Size(240, 17)
        Me.chkHABILITAR_SUGESTAO.TabIndex = 4
        Me.chkHABILITAR_SUGESTAO.TabStop = False
        Me.chkHABILITAR_SUGESTAO.Text = "Habilitar sugestão de Nº Identificador"
        Me.chkHABILITAR_SUGESTAO.UseVisualStyleBackColor = True
        '
        'chkDESATIVAR_PROVISORIO
        '
        Me.chkDESATIVAR_PROVISORIO.AutoSize = True
        Me.chkDESATIVAR_PROVISORIO.Location = New System.Drawing.Point(20, 203)
        Me.chkDESATIVAR_PROVISORIO.Name = "chkDESATIVAR_PROVISORIO"
        Me.chkDESATIVAR_PROVISORIO.Size = New System.Drawing.Size(305, 17)
        Me.chkDESATIVAR_PROVISORIO.TabIndex = 8
        Me.chkDESATIVAR_PROVISORIO.TabStop = False
        Me.chkDESATIVAR_PROVISORIO.Text = "Desativar automaticamente números provisórios"
        Me.chkDESATIVAR_PROVISORIO.UseVisualStyleBackColor = True
        '
        'chkIDENT_AUTO
        '
        Me.chkIDENT_AUTO.AutoSize = True
        Me.chkIDENT_AUTO.Location = New System.Drawing.Point(20, 43)
        Me.chkIDENT_AUTO.Name = "chkIDENT_AUTO"
        Me.chkIDENT_AUTO.Size = New System.Drawing.Size(293, 17)
        Me.chkIDENT_AUTO.TabIndex = 3
        Me.chkIDENT_AUTO.TabStop = False
        Me.chkIDENT_AUTO.Text = "Cadastrar Nº Identificadores automaticamente"
        Me.chkIDENT_AUTO.UseVisualStyleBackColor = True
        '
        'pnlCOM_ONLINE
        '
        Me.pnlCOM_ONLINE.BackColor = System.Drawing.Color.White
        Me.pnlCOM_ONLINE.Controls.Add(Me.Label121)
        Me.pnlCOM_ONLINE.Controls.Add(Me.txtPORTA_CHECKIN)
        Me.pnlCOM_ONLINE.Controls.Add(Me.Label120)
        Me.pnlCOM_ONLINE.Controls.Add(Me.lnkCONFIGURAR_AVISOS_VENCIMENTO)
        Me.pnlCOM_ONLINE.Controls.Add(Me.chkEXIBIR_FELIZ_ANIVER)
        Me.pnlCOM_ONLINE.Controls.Add(Me.chkEXIBIR_NFOLHA_DISPLAY)
        Me.pnlCOM_ONLINE.Controls.Add(Me.pnlDICA)
        Me.pnlCOM_ONLINE.Controls.Add(Me.lnkLIB_EQUIP)
        Me.pnlCOM_ONLINE.Controls.Add(Me.Label35)
        Me.pnlCOM_ONLINE.Controls.Add(Me.txtIP_SERVIDOR_ONLINE)
        Me.pnlCOM_ONLINE.Controls.Add(Me.chkIP_SERVIDOR_ONLINE)
        Me.pnlCOM_ONLINE.Controls.Add(Me.Label34)
        Me.pnlCOM_ONLINE.Controls.Add(Me.Label33)
        Me.pnlCOM_ONLINE.Controls.Add(Me.Label6)
        Me.pnlCOM_ONLINE.Controls.Add(Me.btnSALVAR_MSG)
        Me.pnlCOM_ONLINE.Controls.Add(Me.Label5)
        Me.pnlCOM_ONLINE.Controls.Add(Me.txtMENSAGEM)
        Me.pnlCOM_ONLINE.Controls.Add(Me.cboTIPO_MSG)
        Me.pnlCOM_ONLINE.Controls.Add(Me.Label13)
        Me.pnlCOM_ONLINE.Location = New System.Drawing.Point(45, 4)
        Me.pnlCOM_ONLINE.Name = "pnlCOM_ONLINE"
        Me.pnlCOM_ONLINE.Size = New System.Drawing.Size(437, 420)
        Me.pnlCOM_ONLINE.TabIndex = 66
        Me.pnlCOM_ONLINE.Visible = False
        '
        'Label121
        '
        Me.Label121.AutoSize = True
        Me.Label121.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label121.Location = New System.Drawing.Point(205, 390)
        Me.Label121.Name = "Label121"
        Me.Label121.Size = New System.Drawing.Size(92, 13)
        Me.Label121.TabIndex = 138
        Me.Label121.Text = "(vazio = 1999)"
        '
        'txtPORTA_CHECKIN
        '
        Me.txtPORTA_CHECKIN.AutoTab = True
        Me.txtPORTA_CHECKIN.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.txtPORTA_CHECKIN.Location = New System.Drawing.Point(154, 382)
        Me.txtPORTA_CHECKIN.MaxLength = 5
        Me.txtPORTA_CHECKIN.Name = "txtPORTA_CHECKIN"
        Me.txtPORTA_CHECKIN.Size = New System.Drawing.Size(45, 21)
        Me.txtPORTA_CHECKIN.TabIndex = 137
        '
        'Label120
        '
        Me.Label120.AutoSize = True
        Me.Label120.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label120.Location = New System.Drawing.Point(20, 390)
        Me.Label120.Name = "Label120"
        Me.Label120.Size = New System.Drawing.Size(114, 13)
        Me.Label120.TabIndex = 136
        Me.Label120.Text = "Porta TCP Checkin"
        '
        'lnkCONFIGURAR_AVISOS_VENCIMENTO
        '
        Me.lnkCONFIGURAR_AVISOS_VENCIMENTO.AutoSize = True
        Me.lnkCONFIGURAR_AVISOS_VENCIMENTO.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lnkCONFIGURAR_AVISOS_VENCIMENTO.Location = New System.Drawing.Point(20, 246)
        Me.lnkCONFIGURAR_AVISOS_VENCIMENTO.Name = "lnkCONFIGURAR_AVISOS_VENCIMENTO"
        Me.lnkCONFIGURAR_AVISOS_VENCIMENTO.Size = New System.Drawing.Size(320, 13)
        Me.lnkCONFIGURAR_AVISOS_VENCIMENTO.TabIndex = 133
        Me.lnkCONFIGURAR_AVISOS_VENCIMENTO.TabStop = True
        Me.lnkCONFIGURAR_AVISOS_VENCIMENTO.Text = "Configurar avisos de vencimentos de contas a receber"
        '
        'chkEXIBIR_FELIZ_ANIVER
        '
        Me.chkEXIBIR_FELIZ_ANIVER.AutoSize = True
        Me.chkEXIBIR_FELIZ_ANIVER.Location = New System.Drawing.Point(23, 217)
        Me.chkEXIBIR_FELIZ_ANIVER.Name = "chkEXIBIR_FELIZ_ANIVER"
        Me.chkEXIBIR_FELIZ_ANIVER.Size = New System.Drawing.Size(238, 17)
        Me.chkEXIBIR_FELIZ_ANIVER.TabIndex = 132
        Me.chkEXIBIR_FELIZ_ANIVER.Text = "Exibir mensagem de feliz aniversário"
        Me.chkEXIBIR_FELIZ_ANIVER.UseVisualStyleBackColor = True
        '
        'chkEXIBIR_NFOLHA_DISPLAY
        '
        Me.chkEXIBIR_NFOLHA_DISPLAY.Location = New System.Drawing.Point(23, 180)
        Me.chkEXIBIR_NFOLHA_DISPLAY.Name = "chkEXIBIR_NFOLHA_DISPLAY"
        Me.chkEXIBIR_NFOLHA_DISPLAY.Size = New System.Drawing.Size(351, 34)
        Me.chkEXIBIR_NFOLHA_DISPLAY.TabIndex = 3
        Me.chkEXIBIR_NFOLHA_DISPLAY.Text = "Exibir no display o Nº Folha ao invés do nome da pessoa"
        Me.chkEXIBIR_NFOLHA_DISPLAY.UseVisualStyleBackColor = True
        '
        'pnlDICA
        '
        Me.pnlDICA.BackColor = System.Drawing.SystemColors.Info
        Me.pnlDICA.Controls.Add(Me.lblDICA)
        Me.pnlDICA.Location = New System.Drawing.Point(20, 99)
        Me.pnlDICA.Name = "pnlDICA"
        Me.pnlDICA.Size = New System.Drawing.Size(262, 50)
        Me.pnlDICA.TabIndex = 131
        Me.pnlDICA.Visible = False
        '
        'lblDICA
        '
        Me.lblDICA.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDICA.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.lblDICA.Location = New System.Drawing.Point(3, 4)
        Me.lblDICA.Name = "lblDICA"
        Me.lblDICA.Size = New System.Drawing.Size(256, 43)
        Me.lblDICA.TabIndex = 83
        Me.lblDICA.Text = "Ao alterar alguma das Mensagens Online, será necessário reiniciar o Serviço Onlin" & _
            "e caso o mesmo esteja sendo executado"
        '
        'lnkLIB_EQUIP
        '
        Me.lnkLIB_EQUIP.AutoSize = True
        Me.lnkLIB_EQUIP.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lnkLIB_EQUIP.Location = New System.Drawing.Point(20, 360)
        Me.lnkLIB_EQUIP.Name = "lnkLIB_EQUIP"
        Me.lnkLIB_EQUIP.Size = New System.Drawing.Size(302, 13)
        Me.lnkLIB_EQUIP.TabIndex = 7
        Me.lnkLIB_EQUIP.TabStop = True
        Me.lnkLIB_EQUIP.Text = "Desbloquear equipamentos em comunicação offline"
        '
        'Label35
        '
        Me.Label35.AutoSize = True
        Me.Label35.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label35.Location = New System.Drawing.Point(35, 331)
        Me.Label35.Name = "Label35"
        Me.Label35.Size = New System.Drawing.Size(90, 13)
        Me.Label35.TabIndex = 69
        Me.Label35.Text = "IP do Servidor"
        '
        'txtIP_SERVIDOR_ONLINE
        '
        Me.txtIP_SERVIDOR_ONLINE.AutoTab = True
        Me.txtIP_SERVIDOR_ONLINE.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.txtIP_SERVIDOR_ONLINE.Location = New System.Drawing.Point(154, 323)
        Me.txtIP_SERVIDOR_ONLINE.MaxLength = 50
        Me.txtIP_SERVIDOR_ONLINE.Name = "txtIP_SERVIDOR_ONLINE"
        Me.txtIP_SERVIDOR_ONLINE.Size = New System.Drawing.Size(152, 21)
        Me.txtIP_SERVIDOR_ONLINE.TabIndex = 6
        '
        'chkIP_SERVIDOR_ONLINE
        '
        Me.chkIP_SERVIDOR_ONLINE.AutoSize = True
        Me.chkIP_SERVIDOR_ONLINE.Location = New System.Drawing.Point(23, 299)
        Me.chkIP_SERVIDOR_ONLINE.Name = "chkIP_SERVIDOR_ONLINE"
        Me.chkIP_SERVIDOR_ONLINE.Size = New System.Drawing.Size(187, 17)
        Me.chkIP_SERVIDOR_ONLINE.TabIndex = 5
        Me.chkIP_SERVIDOR_ONLINE.Text = "Identificar automaticamente"
        Me.chkIP_SERVIDOR_ONLINE.UseVisualStyleBackColor = True
        '
        'Label34
        '
        Me.Label34.AutoSize = True
        Me.Label34.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label34.Location = New System.Drawing.Point(20, 273)
        Me.Label34.Name = "Label34"
        Me.Label34.Size = New System.Drawing.Size(101, 13)
        Me.Label34.TabIndex = 66
        Me.Label34.Text = "IP do Servidor"
        '
        'Label33
        '
        Me.Label33.AutoSize = True
        Me.Label33.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label33.Location = New System.Drawing.Point(17, 17)
        Me.Label33.Name = "Label33"
        Me.Label33.Size = New System.Drawing.Size(124, 13)
        Me.Label33.TabIndex = 65
        Me.Label33.Text = "Mensagens Online"
        '
        'Label6
        '
        Me.Label6.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(17, 154)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(392, 39)
        Me.Label6.TabIndex = 64
        Me.Label6.Text = "OBS: Caso a mensagem esteja em branco, será usada a mensagem padrão do sistema."
        '
        'btnSALVAR_MSG
        '
        Me.btnSALVAR_MSG.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnSALVAR_MSG.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnSALVAR_MSG.Location = New System.Drawing.Point(328, 100)
        Me.btnSALVAR_MSG.Name = "btnSALVAR_MSG"
        Me.btnSALVAR_MSG.Size = New System.Drawing.Size(84, 20)
        Me.btnSALVAR_MSG.TabIndex = 2
        Me.btnSALVAR_MSG.Text = "Salvar"
        Me.btnSALVAR_MSG.UseVisualStyleBackColor = True
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(17, 80)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(68, 13)
        Me.Label5.TabIndex = 62
        Me.Label5.Text = "Mensagem"
        '
        'txtMENSAGEM
        '
        Me.txtMENSAGEM.AutoTab = True
        Me.txtMENSAGEM.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.txtMENSAGEM.Location = New System.Drawing.Point(100, 72)
        Me.txtMENSAGEM.MaxLength = 32
        Me.txtMENSAGEM.Name = "txtMENSAGEM"
        Me.txtMENSAGEM.Size = New System.Drawing.Size(312, 21)
        Me.txtMENSAGEM.TabIndex = 1
        '
        'cboTIPO_MSG
        '
        Me.cboTIPO_MSG.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Append
        Me.cboTIPO_MSG.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cboTIPO_MSG.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboTIPO_MSG.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.cboTIPO_MSG.FormattingEnabled = True
        Me.cboTIPO_MSG.Location = New System.Drawing.Point(100, 42)
        Me.cboTIPO_MSG.MaxLength = 50
        Me.cboTIPO_MSG.Name = "cboTIPO_MSG"
        Me.cboTIPO_MSG.Size = New System.Drawing.Size(312, 21)
        Me.cboTIPO_MSG.TabIndex = 0
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.Location = New System.Drawing.Point(17, 50)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(37, 13)
        Me.Label13.TabIndex = 60
        Me.Label13.Text = "Tipos"
        Me.InitializeComponentPart2()
        Me.InitializeComponentPart3()
        Me.InitializeComponentPart4()
        Me.InitializeComponentPart5()
    End Sub

End Class
