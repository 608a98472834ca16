Partial Class frmPESSOA_DADOS
    Inherits System.Windows.Forms.Form

    'OBSERVAÇÃO: o procedimento a seguir é exigido pelo Windows Form Designer
    'Pode ser modificado usando o Windows Form Designer.  
    'Não o modifique usando o editor de códigos.  
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmPESSOA_DADOS))
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.lblSTATUS = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.lblN_IDENTIFICADOR = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.txtMATRICULA = New Galnelia.ControlsNet.secTEXT()
        Me.txtNOME = New Galnelia.ControlsNet.secTEXT()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.cboESTADO = New Galnelia.ControlsNet.secCOMBOBOX()
        Me.mskDATA_INI = New Galnelia.ControlsNet.secMASKED()
        Me.mskDATA_FIM = New Galnelia.ControlsNet.secMASKED()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.mc = New System.Windows.Forms.MonthCalendar()
        Me.cboCLASSIF = New Galnelia.ControlsNet.secCOMBOBOX()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.txtINCLUIDO = New Galnelia.ControlsNet.secTEXT()
        Me.txtALTERADO = New Galnelia.ControlsNet.secTEXT()
        Me.pnlUSUARIOS = New System.Windows.Forms.Panel()
        Me.Panel1 = New Galnelia.ControlsNet.secPANEL()
        Me.cboAMBIENTE = New Galnelia.ControlsNet.secCOMBOBOX()
        Me.lblAMBIENTE = New System.Windows.Forms.Label()
        Me.lnkVARIOS_NUMEROS = New System.Windows.Forms.LinkLabel()
        Me.lblSENHA = New System.Windows.Forms.Label()
        Me.txtSENHA = New Galnelia.ControlsNet.secTEXT()
        Me.lnkVER_CONTAS = New System.Windows.Forms.LinkLabel()
        Me.lnkSERVICOS = New System.Windows.Forms.LinkLabel()
        Me.chkNAO_UTILIZAR_TECLADO = New System.Windows.Forms.CheckBox()
        Me.lblN_FOLHA = New System.Windows.Forms.Label()
        Me.txtFOLHA = New Galnelia.ControlsNet.secTEXT()
        Me.pnlMIFARE = New Galnelia.ControlsNet.secPANEL()
        Me.lnkGRAVAR_MIFARE = New System.Windows.Forms.LinkLabel()
        Me.lnkLER_MIFARE = New System.Windows.Forms.LinkLabel()
        Me.Label68 = New System.Windows.Forms.Label()
        Me.lnkUSAR_SUGESTAO = New System.Windows.Forms.LinkLabel()
        Me.mskHORA_INI = New Galnelia.ControlsNet.secMASKED()
        Me.mskHORA_FIM = New Galnelia.ControlsNet.secMASKED()
        Me.btnVALIDADE_FIM = New Galnelia.ControlsNet.secFLATBOTAO()
        Me.btnVALIDADE_INICIO = New Galnelia.ControlsNet.secFLATBOTAO()
        Me.btnM_NIVEL = New Galnelia.ControlsNet.secFLATBOTAO()
        Me.btnM_HORA = New Galnelia.ControlsNet.secFLATBOTAO()
        Me.Label54 = New System.Windows.Forms.Label()
        Me.cboFOTOS = New Galnelia.ControlsNet.secCOMBOBOX()
        Me.chkMASTER = New System.Windows.Forms.CheckBox()
        Me.Label44 = New System.Windows.Forms.Label()
        Me.txtOBS = New Galnelia.ControlsNet.secTEXT()
        Me.lnkVEICULOS = New System.Windows.Forms.LinkLabel()
        Me.lnkDIGITAIS = New System.Windows.Forms.LinkLabel()
        Me.lnkPROVISORIO = New System.Windows.Forms.LinkLabel()
        Me.cboNIVEL = New Galnelia.ControlsNet.secCOMBOBOX()
        Me.Label43 = New System.Windows.Forms.Label()
        Me.cboHORARIO = New Galnelia.ControlsNet.secCOMBOBOX()
        Me.Label42 = New System.Windows.Forms.Label()
        Me.chkN_DIGITAL = New System.Windows.Forms.CheckBox()
        Me.lnkADICIONAIS = New System.Windows.Forms.LinkLabel()
        Me.imgFOTO = New System.Windows.Forms.PictureBox()
        Me.btnLIMPAR = New Galnelia.ControlsNet.secBOTAO()
        Me.btnALTERAR = New Galnelia.ControlsNet.secBOTAO()
        Me.lnkPROCESSOS = New System.Windows.Forms.LinkLabel()
        Me.lnkExtras = New System.Windows.Forms.LinkLabel()
        Me.pnlEXTRAS = New Galnelia.ControlsNet.secPANEL()
        Me.PictureBox3 = New System.Windows.Forms.PictureBox()
        Me.PictureBox2 = New System.Windows.Forms.PictureBox()
        Me.lnkBLOQUEIOS_EXTRAS = New System.Windows.Forms.LinkLabel()
        Me.lnkLIB_EXTRAS = New System.Windows.Forms.LinkLabel()
        Me.btnFECHAREXTRAS = New Galnelia.ControlsNet.secBOTAO()
        Me.Label74 = New System.Windows.Forms.Label()
        Me.pnlPROCESSO = New Galnelia.ControlsNet.secPANEL()
        Me.cboPROC_LIBERADO = New Galnelia.ControlsNet.secCOMBOBOX()
        Me.Label66 = New System.Windows.Forms.Label()
        Me.cboPROC_NEGADO = New Galnelia.ControlsNet.secCOMBOBOX()
        Me.Label67 = New System.Windows.Forms.Label()
        Me.cmdPROC_FECHAR = New Galnelia.ControlsNet.secBOTAO()
        Me.Label65 = New System.Windows.Forms.Label()
        Me.pnlPROVISORIO = New Galnelia.ControlsNet.secPANEL()
        Me.btnPROVISORIO_FIM = New Galnelia.ControlsNet.secFLATBOTAO()
        Me.btnPROVISORIO_INICIO = New Galnelia.ControlsNet.secFLATBOTAO()
        Me.txtPROVISORIO = New Galnelia.ControlsNet.secTEXT()
        Me.lblPROVISORIO = New System.Windows.Forms.Label()
        Me.Label45 = New System.Windows.Forms.Label()
        Me.Label48 = New System.Windows.Forms.Label()
        Me.mskPROVISORIO_INICIO = New Galnelia.ControlsNet.secMASKED()
        Me.mskPROVISORIO_FIM = New Galnelia.ControlsNet.secMASKED()
        Me.btnPROV_FECHAR = New Galnelia.ControlsNet.secBOTAO()
        Me.lblPROVISORIO_TITULO = New System.Windows.Forms.Label()
        Me.pnlADICIONAIS = New Galnelia.ControlsNet.secPANEL()
        Me.lnkCOBRANCA = New System.Windows.Forms.LinkLabel()
        Me.lblIDADE = New System.Windows.Forms.Label()
        Me.cboEMPRESA = New Galnelia.ControlsNet.secCOMBOBOX()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.cboFILTRO5 = New Galnelia.ControlsNet.secCOMBOBOX()
        Me.lblFILTRO5 = New System.Windows.Forms.Label()
        Me.pnlHENRY7X = New System.Windows.Forms.Panel()
        Me.Label63 = New System.Windows.Forms.Label()
        Me.chk7XRELE3 = New System.Windows.Forms.CheckBox()
        Me.chk7XRELE2 = New System.Windows.Forms.CheckBox()
        Me.chk7XRELE1 = New System.Windows.Forms.CheckBox()
        Me.Label62 = New System.Windows.Forms.Label()
        Me.cboFILTRO4 = New Galnelia.ControlsNet.secCOMBOBOX()
        Me.cboFILTRO3 = New Galnelia.ControlsNet.secCOMBOBOX()
        Me.cboFILTRO2 = New Galnelia.ControlsNet.secCOMBOBOX()
        Me.cboFILTRO1 = New Galnelia.ControlsNet.secCOMBOBOX()
        Me.lblFILTRO4 = New System.Windows.Forms.Label()
        Me.lblFILTRO3 = New System.Windows.Forms.Label()
        Me.lblFILTRO2 = New System.Windows.Forms.Label()
        Me.lblFILTRO1 = New System.Windows.Forms.Label()
        Me.btnNASCIMENTO = New Galnelia.ControlsNet.secFLATBOTAO()
        Me.btnEXPEDICAO = New Galnelia.ControlsNet.secFLATBOTAO()
        Me.btnPERGUNTAS = New Galnelia.ControlsNet.secBOTAO()
        Me.Label52 = New System.Windows.Forms.Label()
        Me.cboSEXO = New Galnelia.ControlsNet.secCOMBOBOX()
        Me.Label51 = New System.Windows.Forms.Label()
        Me.Label50 = New System.Windows.Forms.Label()
        Me.Label49 = New System.Windows.Forms.Label()
        Me.Label46 = New System.Windows.Forms.Label()
        Me.Label38 = New System.Windows.Forms.Label()
        Me.txtEMPRESA_RAMAL = New Galnelia.ControlsNet.secTEXT()
        Me.Label35 = New System.Windows.Forms.Label()
        Me.txtNOME_EMPRESA = New Galnelia.ControlsNet.secTEXT()
        Me.Label36 = New System.Windows.Forms.Label()
        Me.Label37 = New System.Windows.Forms.Label()
        Me.txtEMPRESA_FONE = New Galnelia.ControlsNet.secTEXT()
        Me.txtCARGO = New Galnelia.ControlsNet.secTEXT()
        Me.Label34 = New System.Windows.Forms.Label()
        Me.txtCPF = New Galnelia.ControlsNet.secTEXT()
        Me.cboESTADO_CIVIL = New Galnelia.ControlsNet.secCOMBOBOX()
        Me.Label30 = New System.Windows.Forms.Label()
        Me.txtNACIONALIDADE = New Galnelia.ControlsNet.secTEXT()
        Me.Label32 = New System.Windows.Forms.Label()
        Me.txtNATURALIDADE = New Galnelia.ControlsNet.secTEXT()
        Me.Label33 = New System.Windows.Forms.Label()
        Me.Label29 = New System.Windows.Forms.Label()
        Me.mskNASCIMENTO = New Galnelia.ControlsNet.secMASKED()
        Me.Label28 = New System.Windows.Forms.Label()
        Me.Label27 = New System.Windows.Forms.Label()
        Me.Label26 = New System.Windows.Forms.Label()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.txtCELULAR = New Galnelia.ControlsNet.secTEXT()
        Me.lblCEP = New System.Windows.Forms.Label()
        Me.txtMAE = New Galnelia.ControlsNet.secTEXT()
        Me.txtSSP = New Galnelia.ControlsNet.secTEXT()
        Me.mskEXPEDICAO = New Galnelia.ControlsNet.secMASKED()
        Me.mskCEP = New Galnelia.ControlsNet.secMASKED()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.btnFECHAR = New Galnelia.ControlsNet.secBOTAO()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.txtRG = New Galnelia.ControlsNet.secTEXT()
        Me.txtPAI = New Galnelia.ControlsNet.secTEXT()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.txtESTADO = New Galnelia.ControlsNet.secTEXT()
        Me.txtEMAIL = New Galnelia.ControlsNet.secTEXT()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.txtCIDADE = New Galnelia.ControlsNet.secTEXT()
        Me.txtTELEFONE = New Galnelia.ControlsNet.secTEXT()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.txtBAIRRO = New Galnelia.ControlsNet.secTEXT()
        Me.txtENDERECO = New Galnelia.ControlsNet.secTEXT()
        Me.pnlCOBRANCA = New Galnelia.ControlsNet.secPANEL()
        Me.cboRESPONSAVEL_COBRANCA = New Galnelia.ControlsNet.secCOMBOBOX()
        Me.txtRESPONSAVEL_CPF = New Galnelia.ControlsNet.secTEXT()
        Me.txtRESPONSAVEL_NOME = New Galnelia.ControlsNet.secTEXT()
        Me.Label78 = New System.Windows.Forms.Label()
        Me.Label79 = New System.Windows.Forms.Label()
        Me.Label80 = New System.Windows.Forms.Label()
        Me.cboBANCO = New Galnelia.ControlsNet.secCOMBOBOX()
        Me.Label77 = New System.Windows.Forms.Label()
        Me.txtCONTA_CORRENTE_DIGITO = New Galnelia.ControlsNet.secTEXT()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.txtAGENCIA_DIGITO = New Galnelia.ControlsNet.secTEXT()
        Me.Label57 = New System.Windows.Forms.Label()
        Me.txtN_CONTA_CORRENTE = New Galnelia.ControlsNet.secTEXT()
        Me.txtAGENCIA = New Galnelia.ControlsNet.secTEXT()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label71 = New System.Windows.Forms.Label()
        Me.Label75 = New System.Windows.Forms.Label()
        Me.txtCOBRANCA_CEP = New Galnelia.ControlsNet.secMASKED()
        Me.lblCEP_DADOS_COBRANCA = New System.Windows.Forms.Label()
        Me.Label47 = New System.Windows.Forms.Label()
        Me.txtCOBRANCA_ESTADO = New Galnelia.ControlsNet.secTEXT()
        Me.txtCOBRANCA_CIDADE = New Galnelia.ControlsNet.secTEXT()
        Me.txtCOBRANCA_BAIRRO = New Galnelia.ControlsNet.secTEXT()
        Me.txtCOBRANCA_ENDERECO = New Galnelia.ControlsNet.secTEXT()
        Me.Label41 = New System.Windows.Forms.Label()
        Me.Label40 = New System.Windows.Forms.Label()
        Me.Label39 = New System.Windows.Forms.Label()
        Me.chkUSAR_ENDERECO_COBRANCA = New System.Windows.Forms.CheckBox()
        Me.cboCONTA_BOLETO = New Galnelia.ControlsNet.secCOMBOBOX()
        Me.Label31 = New System.Windows.Forms.Label()
        Me.Label53 = New System.Windows.Forms.Label()
        Me.btnFECHAR_COBRANCA = New Galnelia.ControlsNet.secBOTAO()
        Me.chkGERAR_AUTO_COBRANCA = New System.Windows.Forms.CheckBox()
        Me.btnCANCELAR = New Galnelia.ControlsNet.secBOTAO()
        Me.btnCONCLUIR = New Galnelia.ControlsNet.secBOTAO()
        Me.ToolTipPessoas = New System.Windows.Forms.ToolTip(Me.components)
        Me.btnHELP = New Galnelia.ControlsNet.secFLATBOTAO()
        Me.pnlOPT_FOTO = New Galnelia.ControlsNet.secPANEL()
        Me.cmdFOTO_CANCELAR = New Galnelia.ControlsNet.secBOTAO()
        Me.Label55 = New System.Windows.Forms.Label()
        Me.cmdFOTO_OK = New Galnelia.ControlsNet.secBOTAO()
        Me.optFOTO_ARQUIVO = New System.Windows.Forms.RadioButton()
        Me.optFOTO_WEBCAM = New System.Windows.Forms.RadioButton()
        Me.pnlVARIOS_NUMEROS = New Galnelia.ControlsNet.secPANEL()
        Me.pnlADD_NUMERO = New Galnelia.ControlsNet.secPANEL()
        Me.btnOK_NUMERO = New Galnelia.ControlsNet.secBOTAO()
        Me.Label56 = New System.Windows.Forms.Label()
        Me.txtNUMERO = New Galnelia.ControlsNet.secTEXT()
        Me.cboNIVEL_NUMERO = New Galnelia.ControlsNet.secCOMBOBOX()
        Me.Label82 = New System.Windows.Forms.Label()
        Me.cboPROC_LIBERADO_NUM = New Galnelia.ControlsNet.secCOMBOBOX()
        Me.Label83 = New System.Windows.Forms.Label()
        Me.cboPROC_NEGADO_NUM = New Galnelia.ControlsNet.secCOMBOBOX()
        Me.Label84 = New System.Windows.Forms.Label()
        Me.btnCANCELAR_NUMERO = New Galnelia.ControlsNet.secBOTAO()
        Me.Label85 = New System.Windows.Forms.Label()
        Me.dgvVARIOS_NUMEROS = New System.Windows.Forms.DataGridView()
        Me.btnADICIONAR_NUMERO = New Galnelia.ControlsNet.secBOTAO()
        Me.btnREMOVER_NUMERO = New Galnelia.ControlsNet.secBOTAO()
        Me.btnFECHAR_NUMEROS = New Galnelia.ControlsNet.secBOTAO()
        Me.Label86 = New System.Windows.Forms.Label()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlUSUARIOS.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.pnlMIFARE.SuspendLayout()
        CType(Me.imgFOTO, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlEXTRAS.SuspendLayout()
        CType(Me.PictureBox3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlPROCESSO.SuspendLayout()
        Me.pnlPROVISORIO.SuspendLayout()
        Me.pnlADICIONAIS.SuspendLayout()
        Me.pnlHENRY7X.SuspendLayout()
        Me.pnlCOBRANCA.SuspendLayout()
        Me.pnlOPT_FOTO.SuspendLayout()
        Me.pnlVARIOS_NUMEROS.SuspendLayout()
        Me.pnlADD_NUMERO.SuspendLayout()
        CType(Me.dgvVARIOS_NUMEROS, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lblSTATUS
        '
        Me.lblSTATUS.AutoSize = True
        Me.lblSTATUS.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSTATUS.Location = New System.Drawing.Point(145, 31)
        Me.lblSTATUS.Name = "lblSTATUS"
        Me.lblSTATUS.Size = New System.Drawing.Size(43, 13)
        Me.lblSTATUS.TabIndex = 2
        Me.lblSTATUS.Text = "Incluir"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Verdana", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(50, 26)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(89, 18)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "Pessoas |"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Verdana", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(13, 25)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(194, 18)
        Me.Label2.TabIndex = 3
        Me.Label2.Text = "Dados de Identificação"
        '
        'lblN_IDENTIFICADOR
        '
        Me.lblN_IDENTIFICADOR.AutoSize = True
        Me.lblN_IDENTIFICADOR.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblN_IDENTIFICADOR.Location = New System.Drawing.Point(13, 62)
        Me.lblN_IDENTIFICADOR.Name = "lblN_IDENTIFICADOR"
        Me.lblN_IDENTIFICADOR.Size = New System.Drawing.Size(97, 13)
        Me.lblN_IDENTIFICADOR.TabIndex = 4
        Me.lblN_IDENTIFICADOR.Text = "N° Identificador"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(13, 116)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(40, 13)
        Me.Label4.TabIndex = 5
        Me.Label4.Text = "Nome"
        '
        'txtMATRICULA
        '
        Me.txtMATRICULA.AutoTab = True
        Me.txtMATRICULA.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.txtMATRICULA.Location = New System.Drawing.Point(116, 54)
        Me.txtMATRICULA.MaxLength = 20
        Me.txtMATRICULA.Name = "txtMATRICULA"
        Me.txtMATRICULA.Size = New System.Drawing.Size(127, 21)
        Me.txtMATRICULA.TabIndex = 0
        '
        'txtNOME
        '
        Me.txtNOME.AutoTab = True
        Me.txtNOME.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.txtNOME.Location = New System.Drawing.Point(116, 108)
        Me.txtNOME.MaxLength = 100
        Me.txtNOME.Name = "txtNOME"
        Me.txtNOME.Size = New System.Drawing.Size(294, 21)
        Me.txtNOME.TabIndex = 2
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Verdana", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(13, 176)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(144, 18)
        Me.Label5.TabIndex = 8
        Me.Label5.Text = "Dados Genéricos"
        '
        'cboESTADO
        '
        Me.cboESTADO.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Append
        Me.cboESTADO.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cboESTADO.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboESTADO.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.cboESTADO.FormattingEnabled = True
        Me.cboESTADO.Location = New System.Drawing.Point(116, 236)
        Me.cboESTADO.Name = "cboESTADO"
        Me.cboESTADO.Size = New System.Drawing.Size(127, 21)
        Me.cboESTADO.TabIndex = 4
        '
        'mskDATA_INI
        '
        Me.mskDATA_INI.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.mskDATA_INI.Location = New System.Drawing.Point(116, 317)
        Me.mskDATA_INI.Mask = "##/##/####"
        Me.mskDATA_INI.Name = "mskDATA_INI"
        Me.mskDATA_INI.Size = New System.Drawing.Size(74, 21)
        Me.mskDATA_INI.TabIndex = 7
        Me.mskDATA_INI.TextMaskFormat = System.Windows.Forms.MaskFormat.IncludePromptAndLiterals
        Me.mskDATA_INI.ValidatingType = GetType(Date)
        '
        'mskDATA_FIM
        '
        Me.mskDATA_FIM.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.mskDATA_FIM.Location = New System.Drawing.Point(116, 344)
        Me.mskDATA_FIM.Mask = "##/##/####"
        Me.mskDATA_FIM.Name = "mskDATA_FIM"
        Me.mskDATA_FIM.Size = New System.Drawing.Size(74, 21)
        Me.mskDATA_FIM.TabIndex = 9
        Me.mskDATA_FIM.TextMaskFormat = System.Windows.Forms.MaskFormat.IncludePromptAndLiterals
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Verdana", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(510, 25)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(92, 18)
        Me.Label7.TabIndex = 15
        Me.Label7.Text = "Fotografia"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.Location = New System.Drawing.Point(13, 245)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(45, 13)
        Me.Label8.TabIndex = 16
        Me.Label8.Text = "Estado"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.Location = New System.Drawing.Point(13, 325)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(90, 13)
        Me.Label9.TabIndex = 17
        Me.Label9.Text = "Validade Início"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.Location = New System.Drawing.Point(13, 352)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(79, 13)
        Me.Label10.TabIndex = 18
        Me.Label10.Text = "Validade Fim"
        '
        'PictureBox1
        '
        Me.PictureBox1.BackColor = System.Drawing.Color.Transparent
        Me.PictureBox1.Image = My.Resources.Resources.iPESSOAS
        Me.PictureBox1.Location = New System.Drawing.Point(12, 12)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(32, 32)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.PictureBox1.TabIndex = 0
        Me.PictureBox1.TabStop = False
        '
        'mc
        '
        Me.mc.Location = New System.Drawing.Point(208, -117)
        Me.mc.Name = "mc"
        Me.mc.TabIndex = 54
        Me.mc.Visible = False
        '
        'cboCLASSIF
        '
        Me.cboCLASSIF.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Append
        Me.cboCLASSIF.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cboCLASSIF.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.cboCLASSIF.FormattingEnabled = True
        Me.cboCLASSIF.Location = New System.Drawing.Point(116, 207)
        Me.cboCLASSIF.MaxLength = 50
        Me.cboCLASSIF.Name = "cboCLASSIF"
        Me.cboCLASSIF.Size = New System.Drawing.Size(294, 21)
        Me.cboCLASSIF.TabIndex = 3
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.Location = New System.Drawing.Point(13, 215)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(81, 13)
        Me.Label13.TabIndex = 58
        Me.Label13.Text = "Classificação"
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(3, 11)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(75, 13)
        Me.Label11.TabIndex = 27
        Me.Label11.Text = "Incluído por"
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(3, 38)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(100, 13)
        Me.Label12.TabIndex = 28
        Me.Label12.Text = "Última alteração"
        '
        'txtINCLUIDO
        '
        Me.txtINCLUIDO.AutoTab = True
        Me.txtINCLUIDO.BackColor = System.Drawing.Color.WhiteSmoke
        Me.txtINCLUIDO.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.txtINCLUIDO.Location = New System.Drawing.Point(127, 3)
        Me.txtINCLUIDO.Name = "txtINCLUIDO"
        Me.txtINCLUIDO.ReadOnly = True
        Me.txtINCLUIDO.Size = New System.Drawing.Size(201, 21)
        Me.txtINCLUIDO.TabIndex = 0
        Me.txtINCLUIDO.TabStop = False
        '
        'txtALTERADO
        '
        Me.txtALTERADO.AutoTab = True
        Me.txtALTERADO.BackColor = System.Drawing.Color.WhiteSmoke
        Me.txtALTERADO.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.txtALTERADO.Location = New System.Drawing.Point(127, 30)
        Me.txtALTERADO.Name = "txtALTERADO"
        Me.txtALTERADO.ReadOnly = True
        Me.txtALTERADO.Size = New System.Drawing.Size(201, 21)
        Me.txtALTERADO.TabIndex = 1
        Me.txtALTERADO.TabStop = False
        '
        'pnlUSUARIOS
        '
        Me.pnlUSUARIOS.Controls.Add(Me.txtALTERADO)
        Me.pnlUSUARIOS.Controls.Add(Me.txtINCLUIDO)
        Me.pnlUSUARIOS.Controls.Add(Me.Label12)
        Me.pnlUSUARIOS.Controls.Add(Me.Label11)
        Me.pnlUSUARIOS.Location = New System.Drawing.Point(511, 370)
        Me.pnlUSUARIOS.Name = "pnlUSUARIOS"
        Me.pnlUSUARIOS.Size = New System.Drawing.Size(335, 60)
        Me.pnlUSUARIOS.TabIndex = 27
        Me.pnlUSUARIOS.Visible = False
        '
        'Panel1
        '
        Me.Panel1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.Panel1.BackColor = System.Drawing.Color.White
        Me.Panel1.Controls.Add(Me.cboAMBIENTE)
        Me.Panel1.Controls.Add(Me.lblAMBIENTE)
        Me.Panel1.Controls.Add(Me.lnkVARIOS_NUMEROS)
        Me.Panel1.Controls.Add(Me.lblSENHA)
        Me.Panel1.Controls.Add(Me.txtSENHA)
        Me.Panel1.Controls.Add(Me.lnkVER_CONTAS)
        Me.Panel1.Controls.Add(Me.lnkSERVICOS)
        Me.Panel1.Controls.Add(Me.chkNAO_UTILIZAR_TECLADO)
        Me.Panel1.Controls.Add(Me.lblN_FOLHA)
        Me.Panel1.Controls.Add(Me.txtFOLHA)
        Me.Panel1.Controls.Add(Me.pnlMIFARE)
        Me.Panel1.Controls.Add(Me.lnkUSAR_SUGESTAO)
        Me.Panel1.Controls.Add(Me.mskHORA_INI)
        Me.Panel1.Controls.Add(Me.mskHORA_FIM)
        Me.Panel1.Controls.Add(Me.btnVALIDADE_FIM)
        Me.Panel1.Controls.Add(Me.btnVALIDADE_INICIO)
        Me.Panel1.Controls.Add(Me.btnM_NIVEL)
        Me.Panel1.Controls.Add(Me.btnM_HORA)
        Me.Panel1.Controls.Add(Me.Label54)
        Me.Panel1.Controls.Add(Me.cboFOTOS)
        Me.Panel1.Controls.Add(Me.chkMASTER)
        Me.Panel1.Controls.Add(Me.Label44)
        Me.Panel1.Controls.Add(Me.txtOBS)
        Me.Panel1.Controls.Add(Me.lnkVEICULOS)
        Me.Panel1.Controls.Add(Me.lnkDIGITAIS)
        Me.Panel1.Controls.Add(Me.lnkPROVISORIO)
        Me.Panel1.Controls.Add(Me.cboNIVEL)
        Me.Panel1.Controls.Add(Me.Label43)
        Me.Panel1.Controls.Add(Me.cboHORARIO)
        Me.Panel1.Controls.Add(Me.Label42)
        Me.Panel1.Controls.Add(Me.chkN_DIGITAL)
        Me.Panel1.Controls.Add(Me.lnkADICIONAIS)
        Me.Panel1.Controls.Add(Me.imgFOTO)
        Me.Panel1.Controls.Add(Me.btnLIMPAR)
        Me.Panel1.Controls.Add(Me.cboCLASSIF)
        Me.Panel1.Controls.Add(Me.btnALTERAR)
        Me.Panel1.Controls.Add(Me.Label13)
        Me.Panel1.Controls.Add(Me.pnlUSUARIOS)
        Me.Panel1.Controls.Add(Me.Label2)
        Me.Panel1.Controls.Add(Me.lblN_IDENTIFICADOR)
        Me.Panel1.Controls.Add(Me.Label4)
        Me.Panel1.Controls.Add(Me.txtMATRICULA)
        Me.Panel1.Controls.Add(Me.txtNOME)
        Me.Panel1.Controls.Add(Me.Label5)
        Me.Panel1.Controls.Add(Me.Label10)
        Me.Panel1.Controls.Add(Me.Label9)
        Me.Panel1.Controls.Add(Me.cboESTADO)
        Me.Panel1.Controls.Add(Me.Label8)
        Me.Panel1.Controls.Add(Me.mskDATA_INI)
        Me.Panel1.Controls.Add(Me.Label7)
        Me.Panel1.Controls.Add(Me.mskDATA_FIM)
        Me.Panel1.Controls.Add(Me.lnkPROCESSOS)
        Me.Panel1.Controls.Add(Me.lnkExtras)
        Me.Panel1.Location = New System.Drawing.Point(12, 50)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(856, 459)
        Me.Panel1.TabIndex = 0
        '
        'cboAMBIENTE
        '
        Me.cboAMBIENTE.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Append
        Me.cboAMBIENTE.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cboAMBIENTE.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboAMBIENTE.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.cboAMBIENTE.FormattingEnabled = True
        Me.cboAMBIENTE.Location = New System.Drawing.Point(116, 456)
        Me.cboAMBIENTE.Name = "cboAMBIENTE"
        Me.cboAMBIENTE.Size = New System.Drawing.Size(294, 21)
        Me.cboAMBIENTE.TabIndex = 176
        Me.cboAMBIENTE.Visible = False
        '
        'lblAMBIENTE
        '
        Me.lblAMBIENTE.AutoSize = True
        Me.lblAMBIENTE.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAMBIENTE.Location = New System.Drawing.Point(14, 464)
        Me.lblAMBIENTE.Name = "lblAMBIENTE"
        Me.lblAMBIENTE.Size = New System.Drawing.Size(61, 13)
        Me.lblAMBIENTE.TabIndex = 175
        Me.lblAMBIENTE.Text = "Ambiente"
        '
        'lnkVARIOS_NUMEROS
        '
        Me.lnkVARIOS_NUMEROS.AutoSize = True
        Me.lnkVARIOS_NUMEROS.Location = New System.Drawing.Point(249, 58)
        Me.lnkVARIOS_NUMEROS.Name = "lnkVARIOS_NUMEROS"
        Me.lnkVARIOS_NUMEROS.Size = New System.Drawing.Size(97, 13)
        Me.lnkVARIOS_NUMEROS.TabIndex = 125
        Me.lnkVARIOS_NUMEROS.TabStop = True
        Me.lnkVARIOS_NUMEROS.Text = "Vários números"
        '
        'lblSENHA
        '
        Me.lblSENHA.AutoSize = True
        Me.lblSENHA.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSENHA.Location = New System.Drawing.Point(13, 437)
        Me.lblSENHA.Name = "lblSENHA"
        Me.lblSENHA.Size = New System.Drawing.Size(87, 13)
        Me.lblSENHA.TabIndex = 174
        Me.lblSENHA.Text = "Senha Acesso"
        Me.lblSENHA.Visible = False
        '
        'txtSENHA
        '
        Me.txtSENHA.AutoTab = True
        Me.txtSENHA.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.txtSENHA.Location = New System.Drawing.Point(116, 429)
        Me.txtSENHA.MaxLength = 20
        Me.txtSENHA.Name = "txtSENHA"
        Me.txtSENHA.Size = New System.Drawing.Size(127, 21)
        Me.txtSENHA.TabIndex = 12
        Me.txtSENHA.UseSystemPasswordChar = True
        Me.txtSENHA.Visible = False
        '
        'lnkVER_CONTAS
        '
        Me.lnkVER_CONTAS.AutoSize = True
        Me.lnkVER_CONTAS.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lnkVER_CONTAS.Location = New System.Drawing.Point(668, 324)
        Me.lnkVER_CONTAS.Name = "lnkVER_CONTAS"
        Me.lnkVER_CONTAS.Size = New System.Drawing.Size(70, 13)
        Me.lnkVER_CONTAS.TabIndex = 164
        Me.lnkVER_CONTAS.TabStop = True
        Me.lnkVER_CONTAS.Text = "Ver Contas"
        '
        'lnkSERVICOS
        '
        Me.lnkSERVICOS.AutoSize = True
        Me.lnkSERVICOS.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lnkSERVICOS.Location = New System.Drawing.Point(519, 324)
        Me.lnkSERVICOS.Name = "lnkSERVICOS"
        Me.lnkSERVICOS.Size = New System.Drawing.Size(56, 13)
        Me.lnkSERVICOS.TabIndex = 168
        Me.lnkSERVICOS.TabStop = True
        Me.lnkSERVICOS.Text = "Serviços"
        '
        'chkNAO_UTILIZAR_TECLADO
        '
        Me.chkNAO_UTILIZAR_TECLADO.AutoSize = True
        Me.chkNAO_UTILIZAR_TECLADO.Location = New System.Drawing.Point(513, 238)
        Me.chkNAO_UTILIZAR_TECLADO.Name = "chkNAO_UTILIZAR_TECLADO"
        Me.chkNAO_UTILIZAR_TECLADO.Size = New System.Drawing.Size(135, 17)
        Me.chkNAO_UTILIZAR_TECLADO.TabIndex = 17
        Me.chkNAO_UTILIZAR_TECLADO.TabStop = False
        Me.chkNAO_UTILIZAR_TECLADO.Text = "Não utilizar teclado"
        Me.chkNAO_UTILIZAR_TECLADO.UseVisualStyleBackColor = True
        Me.chkNAO_UTILIZAR_TECLADO.Visible = False
        '
        'lblN_FOLHA
        '
        Me.lblN_FOLHA.AutoSize = True
        Me.lblN_FOLHA.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblN_FOLHA.Location = New System.Drawing.Point(14, 89)
        Me.lblN_FOLHA.Name = "lblN_FOLHA"
        Me.lblN_FOLHA.Size = New System.Drawing.Size(56, 13)
        Me.lblN_FOLHA.TabIndex = 164
        Me.lblN_FOLHA.Text = "Nº Título"
        '
        'txtFOLHA
        '
        Me.txtFOLHA.AutoTab = True
        Me.txtFOLHA.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.txtFOLHA.Location = New System.Drawing.Point(116, 81)
        Me.txtFOLHA.MaxLength = 20
        Me.txtFOLHA.Name = "txtFOLHA"
        Me.txtFOLHA.Size = New System.Drawing.Size(127, 21)
        Me.txtFOLHA.TabIndex = 1
        '
        'pnlMIFARE
        '
        Me.pnlMIFARE.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(246, Byte), Integer))
        Me.pnlMIFARE.Controls.Add(Me.lnkGRAVAR_MIFARE)
        Me.pnlMIFARE.Controls.Add(Me.lnkLER_MIFARE)
        Me.pnlMIFARE.Controls.Add(Me.Label68)
        Me.pnlMIFARE.Location = New System.Drawing.Point(227, 7)
        Me.pnlMIFARE.Name = "pnlMIFARE"
        Me.pnlMIFARE.Size = New System.Drawing.Size(217, 36)
        Me.pnlMIFARE.TabIndex = 157
        '
        'lnkGRAVAR_MIFARE
        '
        Me.lnkGRAVAR_MIFARE.AutoSize = True
        Me.lnkGRAVAR_MIFARE.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lnkGRAVAR_MIFARE.Location = New System.Drawing.Point(155, 13)
        Me.lnkGRAVAR_MIFARE.Name = "lnkGRAVAR_MIFARE"
        Me.lnkGRAVAR_MIFARE.Size = New System.Drawing.Size(47, 13)
        Me.lnkGRAVAR_MIFARE.TabIndex = 29
        Me.lnkGRAVAR_MIFARE.TabStop = True
        Me.lnkGRAVAR_MIFARE.Text = "Gravar"
        '
        'lnkLER_MIFARE
        '
        Me.lnkLER_MIFARE.AutoSize = True
        Me.lnkLER_MIFARE.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lnkLER_MIFARE.Location = New System.Drawing.Point(121, 13)
        Me.lnkLER_MIFARE.Name = "lnkLER_MIFARE"
        Me.lnkLER_MIFARE.Size = New System.Drawing.Size(25, 13)
        Me.lnkLER_MIFARE.TabIndex = 28
        Me.lnkLER_MIFARE.TabStop = True
        Me.lnkLER_MIFARE.Text = "Ler"
        '
        'Label68
        '
        Me.Label68.AutoSize = True
        Me.Label68.BackColor = System.Drawing.Color.Transparent
        Me.Label68.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label68.Location = New System.Drawing.Point(12, 13)
        Me.Label68.Name = "Label68"
        Me.Label68.Size = New System.Drawing.Size(103, 13)
        Me.Label68.TabIndex = 27
        Me.Label68.Text = "Cartão Mifare: "
        '
        'lnkUSAR_SUGESTAO
        '
        Me.lnkUSAR_SUGESTAO.AutoSize = True
        Me.lnkUSAR_SUGESTAO.Location = New System.Drawing.Point(249, 58)
        Me.lnkUSAR_SUGESTAO.Name = "lnkUSAR_SUGESTAO"
        Me.lnkUSAR_SUGESTAO.Size = New System.Drawing.Size(49, 13)
        Me.lnkUSAR_SUGESTAO.TabIndex = 125
        Me.lnkUSAR_SUGESTAO.TabStop = True
        Me.lnkUSAR_SUGESTAO.Text = "#Novo "
        '
        'mskHORA_INI
        '
        Me.mskHORA_INI.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.mskHORA_INI.Location = New System.Drawing.Point(239, 317)
        Me.mskHORA_INI.Mask = "##:##"
        Me.mskHORA_INI.Name = "mskHORA_INI"
        Me.mskHORA_INI.Size = New System.Drawing.Size(52, 21)
        Me.mskHORA_INI.TabIndex = 8
        Me.mskHORA_INI.TextMaskFormat = System.Windows.Forms.MaskFormat.IncludePromptAndLiterals
        Me.mskHORA_INI.ValidatingType = GetType(Date)
        '
        'mskHORA_FIM
        '
        Me.mskHORA_FIM.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.mskHORA_FIM.Location = New System.Drawing.Point(239, 344)
        Me.mskHORA_FIM.Mask = "##:##"
        Me.mskHORA_FIM.Name = "mskHORA_FIM"
        Me.mskHORA_FIM.Size = New System.Drawing.Size(52, 21)
        Me.mskHORA_FIM.TabIndex = 10
        Me.mskHORA_FIM.TextMaskFormat = System.Windows.Forms.MaskFormat.IncludePromptAndLiterals
        '
        'btnVALIDADE_FIM
        '
        Me.btnVALIDADE_FIM.BackColor = System.Drawing.Color.Transparent
        Me.btnVALIDADE_FIM.BackgroundImage = CType(resources.GetObject("btnVALIDADE_FIM.BackgroundImage"), System.Drawing.Image)
        Me.btnVALIDADE_FIM.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.btnVALIDADE_FIM.FlatAppearance.BorderSize = 0
        Me.btnVALIDADE_FIM.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(CType(CType(144, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(232, Byte), Integer))
        Me.btnVALIDADE_FIM.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(216, Byte), Integer), CType(CType(232, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.btnVALIDADE_FIM.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnVALIDADE_FIM.Location = New System.Drawing.Point(196, 344)
        Me.btnVALIDADE_FIM.Name = "btnVALIDADE_FIM"
        Me.btnVALIDADE_FIM.Size = New System.Drawing.Size(21, 21)
        Me.btnVALIDADE_FIM.TabIndex = 122
        Me.btnVALIDADE_FIM.TabStop = False
        Me.btnVALIDADE_FIM.UseVisualStyleBackColor = False
        '
        'btnVALIDADE_INICIO
        '
        Me.btnVALIDADE_INICIO.BackColor = System.Drawing.Color.Transparent
        Me.btnVALIDADE_INICIO.BackgroundImage = CType(resources.GetObject("btnVALIDADE_INICIO.BackgroundImage"), System.Drawing.Image)
        Me.btnVALIDADE_INICIO.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.btnVALIDADE_INICIO.FlatAppearance.BorderSize = 0
        Me.btnVALIDADE_INICIO.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(CType(CType(144, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(232, Byte), Integer))
        Me.btnVALIDADE_INICIO.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(216, Byte), Integer), CType(CType(232, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.btnVALIDADE_INICIO.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnVALIDADE_INICIO.Location = New System.Drawing.Point(196, 317)
        Me.btnVALIDADE_INICIO.Name = "btnVALIDADE_INICIO"
        Me.btnVALIDADE_INICIO.Size = New System.Drawing.Size(21, 21)
        Me.btnVALIDADE_INICIO.TabIndex = 121
        Me.btnVALIDADE_INICIO.TabStop = False
        Me.btnVALIDADE_INICIO.UseVisualStyleBackColor = False
        '
        'btnM_NIVEL
        '
        Me.btnM_NIVEL.BackColor = System.Drawing.Color.Transparent
        Me.btnM_NIVEL.FlatAppearance.BorderSize = 0
        Me.btnM_NIVEL.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(CType(CType(144, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(232, Byte), Integer))
        Me.btnM_NIVEL.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(216, Byte), Integer), CType(CType(232, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.btnM_NIVEL.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnM_NIVEL.Image = My.Resources.Resources.iNIVEIS_P
        Me.btnM_NIVEL.Location = New System.Drawing.Point(416, 290)
        Me.btnM_NIVEL.Name = "btnM_NIVEL"
        Me.btnM_NIVEL.Size = New System.Drawing.Size(21, 21)
        Me.btnM_NIVEL.TabIndex = 120
        Me.btnM_NIVEL.TabStop = False
        Me.ToolTipPessoas.SetToolTip(Me.btnM_NIVEL, "Visualizar miniatura do nível de acesso")
        Me.btnM_NIVEL.UseVisualStyleBackColor = False
        '
        'btnM_HORA
        '
        Me.btnM_HORA.BackColor = System.Drawing.Color.Transparent
        Me.btnM_HORA.FlatAppearance.BorderSize = 0
        Me.btnM_HORA.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(CType(CType(144, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(232, Byte), Integer))
        Me.btnM_HORA.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(216, Byte), Integer), CType(CType(232, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.btnM_HORA.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnM_HORA.Image = My.Resources.Resources.iHORARIOS_P
        Me.btnM_HORA.Location = New System.Drawing.Point(416, 262)
        Me.btnM_HORA.Name = "btnM_HORA"
        Me.btnM_HORA.Size = New System.Drawing.Size(21, 21)
        Me.btnM_HORA.TabIndex = 119
        Me.btnM_HORA.TabStop = False
        Me.ToolTipPessoas.SetToolTip(Me.btnM_HORA, "Visualizar miniatura do horário")
        Me.btnM_HORA.UseVisualStyleBackColor = False
        '
        'Label54
        '
        Me.Label54.AutoSize = True
        Me.Label54.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label54.Location = New System.Drawing.Point(519, 263)
        Me.Label54.Name = "Label54"
        Me.Label54.Size = New System.Drawing.Size(91, 13)
        Me.Label54.TabIndex = 115
        Me.Label54.Text = "Outras Opções"
        '
        'cboFOTOS
        '
        Me.cboFOTOS.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Append
        Me.cboFOTOS.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cboFOTOS.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboFOTOS.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.cboFOTOS.FormattingEnabled = True
        Me.cboFOTOS.Location = New System.Drawing.Point(513, 54)
        Me.cboFOTOS.MaxLength = 50
        Me.cboFOTOS.Name = "cboFOTOS"
        Me.cboFOTOS.Size = New System.Drawing.Size(161, 21)
        Me.cboFOTOS.TabIndex = 12
        Me.cboFOTOS.TabStop = False
        '
        'chkMASTER
        '
        Me.chkMASTER.AutoSize = True
        Me.chkMASTER.Location = New System.Drawing.Point(695, 217)
        Me.chkMASTER.Name = "chkMASTER"
        Me.chkMASTER.Size = New System.Drawing.Size(64, 17)
        Me.chkMASTER.TabIndex = 15
        Me.chkMASTER.TabStop = False
        Me.chkMASTER.Text = "Master"
        Me.chkMASTER.UseVisualStyleBackColor = True
        Me.chkMASTER.Visible = False
        '
        'Label44
        '
        Me.Label44.AutoSize = True
        Me.Label44.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label44.Location = New System.Drawing.Point(13, 381)
        Me.Label44.Name = "Label44"
        Me.Label44.Size = New System.Drawing.Size(81, 13)
        Me.Label44.TabIndex = 112
        Me.Label44.Text = "Observações"
        '
        'txtOBS
        '
        Me.txtOBS.AutoTab = True
        Me.txtOBS.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.txtOBS.Location = New System.Drawing.Point(116, 372)
        Me.txtOBS.MaxLength = 1024
        Me.txtOBS.Multiline = True
        Me.txtOBS.Name = "txtOBS"
        Me.txtOBS.Size = New System.Drawing.Size(294, 51)
        Me.txtOBS.TabIndex = 11
        '
        'lnkVEICULOS
        '
        Me.lnkVEICULOS.AutoSize = True
        Me.lnkVEICULOS.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lnkVEICULOS.Location = New System.Drawing.Point(519, 303)
        Me.lnkVEICULOS.Name = "lnkVEICULOS"
        Me.lnkVEICULOS.Size = New System.Drawing.Size(53, 13)
        Me.lnkVEICULOS.TabIndex = 29
        Me.lnkVEICULOS.TabStop = True
        Me.lnkVEICULOS.Text = "Veículos"
        '
        'lnkDIGITAIS
        '
        Me.lnkDIGITAIS.AutoSize = True
        Me.lnkDIGITAIS.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lnkDIGITAIS.Location = New System.Drawing.Point(519, 345)
        Me.lnkDIGITAIS.Name = "lnkDIGITAIS"
        Me.lnkDIGITAIS.Size = New System.Drawing.Size(62, 13)
        Me.lnkDIGITAIS.TabIndex = 27
        Me.lnkDIGITAIS.TabStop = True
        Me.lnkDIGITAIS.Text = "Biometria"
        Me.lnkDIGITAIS.Visible = False
        '
        'lnkPROVISORIO
        '
        Me.lnkPROVISORIO.AutoSize = True
        Me.lnkPROVISORIO.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lnkPROVISORIO.Location = New System.Drawing.Point(668, 282)
        Me.lnkPROVISORIO.Name = "lnkPROVISORIO"
        Me.lnkPROVISORIO.Size = New System.Drawing.Size(82, 13)
        Me.lnkPROVISORIO.TabIndex = 19
        Me.lnkPROVISORIO.TabStop = True
        Me.lnkPROVISORIO.Text = "Nº Provisório"
        '
        'cboNIVEL
        '
        Me.cboNIVEL.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Append
        Me.cboNIVEL.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cboNIVEL.Enabled = False
        Me.cboNIVEL.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.cboNIVEL.FormattingEnabled = True
        Me.cboNIVEL.Location = New System.Drawing.Point(116, 290)
        Me.cboNIVEL.Name = "cboNIVEL"
        Me.cboNIVEL.Size = New System.Drawing.Size(294, 21)
        Me.cboNIVEL.TabIndex = 6
        '
        'Label43
        '
        Me.Label43.AutoSize = True
        Me.Label43.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label43.Location = New System.Drawing.Point(13, 298)
        Me.Label43.Name = "Label43"
        Me.Label43.Size = New System.Drawing.Size(35, 13)
        Me.Label43.TabIndex = 105
        Me.Label43.Text = "Nível"
        '
        'cboHORARIO
        '
        Me.cboHORARIO.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Append
        Me.cboHORARIO.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cboHORARIO.Enabled = False
        Me.cboHORARIO.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.cboHORARIO.FormattingEnabled = True
        Me.cboHORARIO.Location = New System.Drawing.Point(116, 263)
        Me.cboHORARIO.Name = "cboHORARIO"
        Me.cboHORARIO.Size = New System.Drawing.Size(294, 21)
        Me.cboHORARIO.TabIndex = 5
        '
        'Label42
        '
        Me.Label42.AutoSize = True
        Me.Label42.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label42.Location = New System.Drawing.Point(13, 271)
        Me.Label42.Name = "Label42"
        Me.Label42.Size = New System.Drawing.Size(49, 13)
        Me.Label42.TabIndex = 93
        Me.Label42.Text = "Horário"
        '
        'chkN_DIGITAL
        '
        Me.chkN_DIGITAL.AutoSize = True
        Me.chkN_DIGITAL.Location = New System.Drawing.Point(513, 217)
        Me.chkN_DIGITAL.Name = "chkN_DIGITAL"
        Me.chkN_DIGITAL.Size = New System.Drawing.Size(157, 17)
        Me.chkN_DIGITAL.TabIndex = 16
        Me.chkN_DIGITAL.TabStop = False
        Me.chkN_DIGITAL.Text = "Não verificar biometria"
        Me.chkN_DIGITAL.UseVisualStyleBackColor = True
        Me.chkN_DIGITAL.Visible = False
        '
        'lnkADICIONAIS
        '
        Me.lnkADICIONAIS.AutoSize = True
        Me.lnkADICIONAIS.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lnkADICIONAIS.Location = New System.Drawing.Point(519, 282)
        Me.lnkADICIONAIS.Name = "lnkADICIONAIS"
        Me.lnkADICIONAIS.Size = New System.Drawing.Size(104, 13)
        Me.lnkADICIONAIS.TabIndex = 18
        Me.lnkADICIONAIS.TabStop = True
        Me.lnkADICIONAIS.Text = "Dados Adicionais"
        '
        'imgFOTO
        '
        Me.imgFOTO.BackColor = System.Drawing.Color.White
        Me.imgFOTO.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.imgFOTO.Location = New System.Drawing.Point(513, 81)
        Me.imgFOTO.Name = "imgFOTO"
        Me.imgFOTO.Size = New System.Drawing.Size(165, 123)
        Me.imgFOTO.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.imgFOTO.TabIndex = 59
        Me.imgFOTO.TabStop = False
        Me.ToolTipPessoas.SetToolTip(Me.imgFOTO, "Clique duas vezes na imagem para ampliar")
        '
        'btnLIMPAR
        '
        Me.btnLIMPAR.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnLIMPAR.Location = New System.Drawing.Point(691, 184)
        Me.btnLIMPAR.Name = "btnLIMPAR"
        Me.btnLIMPAR.Size = New System.Drawing.Size(75, 20)
        Me.btnLIMPAR.TabIndex = 14
        Me.btnLIMPAR.TabStop = False
        Me.btnLIMPAR.Text = "Limpar"
        Me.btnLIMPAR.UseVisualStyleBackColor = True
        '
        'btnALTERAR
        '
        Me.btnALTERAR.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnALTERAR.Location = New System.Drawing.Point(691, 158)
        Me.btnALTERAR.Name = "btnALTERAR"
        Me.btnALTERAR.Size = New System.Drawing.Size(75, 20)
        Me.btnALTERAR.TabIndex = 13
        Me.btnALTERAR.TabStop = False
        Me.btnALTERAR.Text = "Alterar"
        Me.btnALTERAR.UseVisualStyleBackColor = True
        '
        'lnkPROCESSOS
        '
        Me.lnkPROCESSOS.AutoSize = True
        Me.lnkPROCESSOS.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lnkPROCESSOS.Location = New System.Drawing.Point(668, 345)
        Me.lnkPROCESSOS.Name = "lnkPROCESSOS"
        Me.lnkPROCESSOS.Size = New System.Drawing.Size(64, 13)
        Me.lnkPROCESSOS.TabIndex = 28
        Me.lnkPROCESSOS.TabStop = True
        Me.lnkPROCESSOS.Text = "Processos"
        Me.lnkPROCESSOS.Visible = False
        '
        'lnkExtras
        '
        Me.lnkExtras.AutoSize = True
        Me.lnkExtras.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lnkExtras.Location = New System.Drawing.Point(668, 303)
        Me.lnkExtras.Name = "lnkExtras"
        Me.lnkExtras.Size = New System.Drawing.Size(43, 13)
        Me.lnkExtras.TabIndex = 167
        Me.lnkExtras.TabStop = True
        Me.lnkExtras.Text = "Extras"
        '
        'pnlEXTRAS
        '
        Me.pnlEXTRAS.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(246, Byte), Integer))
        Me.pnlEXTRAS.Controls.Add(Me.PictureBox3)
        Me.pnlEXTRAS.Controls.Add(Me.PictureBox2)
        Me.pnlEXTRAS.Controls.Add(Me.lnkBLOQUEIOS_EXTRAS)
        Me.pnlEXTRAS.Controls.Add(Me.lnkLIB_EXTRAS)
        Me.pnlEXTRAS.Controls.Add(Me.btnFECHAREXTRAS)
        Me.pnlEXTRAS.Controls.Add(Me.Label74)
        Me.pnlEXTRAS.Location = New System.Drawing.Point(752, 560)
        Me.pnlEXTRAS.Name = "pnlEXTRAS"
        Me.pnlEXTRAS.Size = New System.Drawing.Size(216, 181)
        Me.pnlEXTRAS.TabIndex = 162
        Me.pnlEXTRAS.Visible = False
        '
        'PictureBox3
        '
        Me.PictureBox3.BackColor = System.Drawing.Color.Transparent
        Me.PictureBox3.Image = My.Resources.Resources.iBLOQEXTRAS
        Me.PictureBox3.Location = New System.Drawing.Point(16, 99)
        Me.PictureBox3.Name = "PictureBox3"
        Me.PictureBox3.Size = New System.Drawing.Size(30, 30)
        Me.PictureBox3.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.PictureBox3.TabIndex = 26
        Me.PictureBox3.TabStop = False
        '
        'PictureBox2
        '
        Me.PictureBox2.BackColor = System.Drawing.Color.Transparent
        Me.PictureBox2.Image = My.Resources.Resources.iLIBEXTRAS
        Me.PictureBox2.Location = New System.Drawing.Point(16, 39)
        Me.PictureBox2.Name = "PictureBox2"
        Me.PictureBox2.Size = New System.Drawing.Size(30, 30)
        Me.PictureBox2.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.PictureBox2.TabIndex = 25
        Me.PictureBox2.TabStop = False
        '
        'lnkBLOQUEIOS_EXTRAS
        '
        Me.lnkBLOQUEIOS_EXTRAS.AutoSize = True
        Me.lnkBLOQUEIOS_EXTRAS.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lnkBLOQUEIOS_EXTRAS.Location = New System.Drawing.Point(57, 112)
        Me.lnkBLOQUEIOS_EXTRAS.Name = "lnkBLOQUEIOS_EXTRAS"
        Me.lnkBLOQUEIOS_EXTRAS.Size = New System.Drawing.Size(102, 13)
        Me.lnkBLOQUEIOS_EXTRAS.TabIndex = 24
        Me.lnkBLOQUEIOS_EXTRAS.TabStop = True
        Me.lnkBLOQUEIOS_EXTRAS.Text = "Bloqueios Extras"
        '
        'lnkLIB_EXTRAS
        '
        Me.lnkLIB_EXTRAS.AutoSize = True
        Me.lnkLIB_EXTRAS.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lnkLIB_EXTRAS.Location = New System.Drawing.Point(57, 53)
        Me.lnkLIB_EXTRAS.Name = "lnkLIB_EXTRAS"
        Me.lnkLIB_EXTRAS.Size = New System.Drawing.Size(108, 13)
        Me.lnkLIB_EXTRAS.TabIndex = 23
        Me.lnkLIB_EXTRAS.TabStop = True
        Me.lnkLIB_EXTRAS.Text = "Liberações Extras"
        '
        'btnFECHAREXTRAS
        '
        Me.btnFECHAREXTRAS.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnFECHAREXTRAS.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnFECHAREXTRAS.Location = New System.Drawing.Point(130, 146)
        Me.btnFECHAREXTRAS.Name = "btnFECHAREXTRAS"
        Me.btnFECHAREXTRAS.Size = New System.Drawing.Size(75, 20)
        Me.btnFECHAREXTRAS.TabIndex = 4
        Me.btnFECHAREXTRAS.Text = "Fechar"
        Me.btnFECHAREXTRAS.UseVisualStyleBackColor = True
        '
        'Label74
        '
        Me.Label74.AutoSize = True
        Me.Label74.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label74.Location = New System.Drawing.Point(5, 5)
        Me.Label74.Name = "Label74"
        Me.Label74.Size = New System.Drawing.Size(55, 16)
        Me.Label74.TabIndex = 2
        Me.Label74.Text = "Extras"
        '
        'pnlPROCESSO
        '
        Me.pnlPROCESSO.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(246, Byte), Integer))
        Me.pnlPROCESSO.Controls.Add(Me.cboPROC_LIBERADO)
        Me.pnlPROCESSO.Controls.Add(Me.Label66)
        Me.pnlPROCESSO.Controls.Add(Me.cboPROC_NEGADO)
        Me.pnlPROCESSO.Controls.Add(Me.Label67)
        Me.pnlPROCESSO.Controls.Add(Me.cmdPROC_FECHAR)
        Me.pnlPROCESSO.Controls.Add(Me.Label65)
        Me.pnlPROCESSO.Location = New System.Drawing.Point(802, 538)
        Me.pnlPROCESSO.Name = "pnlPROCESSO"
        Me.pnlPROCESSO.Size = New System.Drawing.Size(273, 195)
        Me.pnlPROCESSO.TabIndex = 157
        Me.pnlPROCESSO.Visible = False
        '
        'cboPROC_LIBERADO
        '
        Me.cboPROC_LIBERADO.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Append
        Me.cboPROC_LIBERADO.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cboPROC_LIBERADO.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.cboPROC_LIBERADO.FormattingEnabled = True
        Me.cboPROC_LIBERADO.Location = New System.Drawing.Point(10, 66)
        Me.cboPROC_LIBERADO.MaxLength = 50
        Me.cboPROC_LIBERADO.Name = "cboPROC_LIBERADO"
        Me.cboPROC_LIBERADO.Size = New System.Drawing.Size(248, 21)
        Me.cboPROC_LIBERADO.TabIndex = 59
        '
        'Label66
        '
        Me.Label66.AutoSize = True
        Me.Label66.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label66.Location = New System.Drawing.Point(7, 50)
        Me.Label66.Name = "Label66"
        Me.Label66.Size = New System.Drawing.Size(100, 13)
        Me.Label66.TabIndex = 62
        Me.Label66.Text = "Acesso Liberado"
        '
        'cboPROC_NEGADO
        '
        Me.cboPROC_NEGADO.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Append
        Me.cboPROC_NEGADO.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cboPROC_NEGADO.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.cboPROC_NEGADO.FormattingEnabled = True
        Me.cboPROC_NEGADO.Location = New System.Drawing.Point(10, 119)
        Me.cboPROC_NEGADO.MaxLength = 50
        Me.cboPROC_NEGADO.Name = "cboPROC_NEGADO"
        Me.cboPROC_NEGADO.Size = New System.Drawing.Size(248, 21)
        Me.cboPROC_NEGADO.TabIndex = 60
        '
        'Label67
        '
        Me.Label67.AutoSize = True
        Me.Label67.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label67.Location = New System.Drawing.Point(7, 102)
        Me.Label67.Name = "Label67"
        Me.Label67.Size = New System.Drawing.Size(94, 13)
        Me.Label67.TabIndex = 61
        Me.Label67.Text = "Acesso Negado"
        '
        'cmdPROC_FECHAR
        '
        Me.cmdPROC_FECHAR.Location = New System.Drawing.Point(187, 167)
        Me.cmdPROC_FECHAR.Name = "cmdPROC_FECHAR"
        Me.cmdPROC_FECHAR.Size = New System.Drawing.Size(75, 20)
        Me.cmdPROC_FECHAR.TabIndex = 28
        Me.cmdPROC_FECHAR.Text = "Fechar"
        Me.cmdPROC_FECHAR.UseVisualStyleBackColor = True
        '
        'Label65
        '
        Me.Label65.BackColor = System.Drawing.Color.Transparent
        Me.Label65.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label65.Location = New System.Drawing.Point(7, 8)
        Me.Label65.Name = "Label65"
        Me.Label65.Size = New System.Drawing.Size(271, 31)
        Me.Label65.TabIndex = 27
        Me.Label65.Text = "Selecione o processo que deve ser executado para cada evento"
        '
        'pnlPROVISORIO
        '
        Me.pnlPROVISORIO.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(246, Byte), Integer))
        Me.pnlPROVISORIO.Controls.Add(Me.btnPROVISORIO_FIM)
        Me.pnlPROVISORIO.Controls.Add(Me.btnPROVISORIO_INICIO)
        Me.pnlPROVISORIO.Controls.Add(Me.txtPROVISORIO)
        Me.pnlPROVISORIO.Controls.Add(Me.lblPROVISORIO)
        Me.pnlPROVISORIO.Controls.Add(Me.Label45)
        Me.pnlPROVISORIO.Controls.Add(Me.Label48)
        Me.pnlPROVISORIO.Controls.Add(Me.mskPROVISORIO_INICIO)
        Me.pnlPROVISORIO.Controls.Add(Me.mskPROVISORIO_FIM)
        Me.pnlPROVISORIO.Controls.Add(Me.btnPROV_FECHAR)
        Me.pnlPROVISORIO.Controls.Add(Me.lblPROVISORIO_TITULO)
        Me.pnlPROVISORIO.Location = New System.Drawing.Point(773, 554)
        Me.pnlPROVISORIO.Name = "pnlPROVISORIO"
        Me.pnlPROVISORIO.Size = New System.Drawing.Size(269, 167)
        Me.pnlPROVISORIO.TabIndex = 89
        Me.pnlPROVISORIO.Visible = False
        '
        'btnPROVISORIO_FIM
        '
        Me.btnPROVISORIO_FIM.BackColor = System.Drawing.Color.Transparent
        Me.btnPROVISORIO_FIM.BackgroundImage = CType(resources.GetObject("btnPROVISORIO_FIM.BackgroundImage"), System.Drawing.Image)
        Me.btnPROVISORIO_FIM.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.btnPROVISORIO_FIM.FlatAppearance.BorderSize = 0
        Me.btnPROVISORIO_FIM.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(CType(CType(144, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(232, Byte), Integer))
        Me.btnPROVISORIO_FIM.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(216, Byte), Integer), CType(CType(232, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.btnPROVISORIO_FIM.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnPROVISORIO_FIM.Location = New System.Drawing.Point(201, 92)
        Me.btnPROVISORIO_FIM.Name = "btnPROVISORIO_FIM"
        Me.btnPROVISORIO_FIM.Size = New System.Drawing.Size(21, 21)
        Me.btnPROVISORIO_FIM.TabIndex = 123
        Me.btnPROVISORIO_FIM.TabStop = False
        Me.btnPROVISORIO_FIM.UseVisualStyleBackColor = False
        '
        'btnPROVISORIO_INICIO
        '
        Me.btnPROVISORIO_INICIO.BackColor = System.Drawing.Color.Transparent
        Me.btnPROVISORIO_INICIO.BackgroundImage = CType(resources.GetObject("btnPROVISORIO_INICIO.BackgroundImage"), System.Drawing.Image)
        Me.btnPROVISORIO_INICIO.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.btnPROVISORIO_INICIO.FlatAppearance.BorderSize = 0
        Me.btnPROVISORIO_INICIO.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(CType(CType(144, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(232, Byte), Integer))
        Me.btnPROVISORIO_INICIO.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(216, Byte), Integer), CType(CType(232, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.btnPROVISORIO_INICIO.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnPROVISORIO_INICIO.Location = New System.Drawing.Point(201, 65)
        Me.btnPROVISORIO_INICIO.Name = "btnPROVISORIO_INICIO"
        Me.btnPROVISORIO_INICIO.Size = New System.Drawing.Size(21, 21)
        Me.btnPROVISORIO_INICIO.TabIndex = 122
        Me.btnPROVISORIO_INICIO.TabStop = False
        Me.btnPROVISORIO_INICIO.UseVisualStyleBackColor = False
        '
        'txtPROVISORIO
        '
        Me.txtPROVISORIO.AutoTab = True
        Me.txtPROVISORIO.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.txtPROVISORIO.Location = New System.Drawing.Point(121, 38)
        Me.txtPROVISORIO.MaxLength = 20
        Me.txtPROVISORIO.Name = "txtPROVISORIO"
        Me.txtPROVISORIO.Size = New System.Drawing.Size(129, 21)
        Me.txtPROVISORIO.TabIndex = 0
        Me.txtPROVISORIO.TabStop = False
        '
        'lblPROVISORIO
        '
        Me.lblPROVISORIO.AutoSize = True
        Me.lblPROVISORIO.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPROVISORIO.Location = New System.Drawing.Point(19, 46)
        Me.lblPROVISORIO.Name = "lblPROVISORIO"
        Me.lblPROVISORIO.Size = New System.Drawing.Size(82, 13)
        Me.lblPROVISORIO.TabIndex = 90
        Me.lblPROVISORIO.Text = "Nº Provisório"
        '
        'Label45
        '
        Me.Label45.AutoSize = True
        Me.Label45.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label45.Location = New System.Drawing.Point(19, 100)
        Me.Label45.Name = "Label45"
        Me.Label45.Size = New System.Drawing.Size(79, 13)
        Me.Label45.TabIndex = 60
        Me.Label45.Text = "Validade Fim"
        '
        'Label48
        '
        Me.Label48.AutoSize = True
        Me.Label48.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label48.Location = New System.Drawing.Point(19, 73)
        Me.Label48.Name = "Label48"
        Me.Label48.Size = New System.Drawing.Size(90, 13)
        Me.Label48.TabIndex = 59
        Me.Label48.Text = "Validade Início"
        '
        'mskPROVISORIO_INICIO
        '
        Me.mskPROVISORIO_INICIO.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.mskPROVISORIO_INICIO.Location = New System.Drawing.Point(121, 65)
        Me.mskPROVISORIO_INICIO.Mask = "##/##/####"
        Me.mskPROVISORIO_INICIO.Name = "mskPROVISORIO_INICIO"
        Me.mskPROVISORIO_INICIO.Size = New System.Drawing.Size(74, 21)
        Me.mskPROVISORIO_INICIO.TabIndex = 1
        Me.mskPROVISORIO_INICIO.TextMaskFormat = System.Windows.Forms.MaskFormat.IncludePromptAndLiterals
        Me.mskPROVISORIO_INICIO.ValidatingType = GetType(Date)
        '
        'mskPROVISORIO_FIM
        '
        Me.mskPROVISORIO_FIM.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.mskPROVISORIO_FIM.Location = New System.Drawing.Point(121, 92)
        Me.mskPROVISORIO_FIM.Mask = "##/##/####"
        Me.mskPROVISORIO_FIM.Name = "mskPROVISORIO_FIM"
        Me.mskPROVISORIO_FIM.Size = New System.Drawing.Size(74, 21)
        Me.mskPROVISORIO_FIM.TabIndex = 2
        Me.mskPROVISORIO_FIM.TextMaskFormat = System.Windows.Forms.MaskFormat.IncludePromptAndLiterals
        '
        'btnPROV_FECHAR
        '
        Me.btnPROV_FECHAR.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnPROV_FECHAR.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnPROV_FECHAR.Location = New System.Drawing.Point(186, 134)
        Me.btnPROV_FECHAR.Name = "btnPROV_FECHAR"
        Me.btnPROV_FECHAR.Size = New System.Drawing.Size(75, 20)
        Me.btnPROV_FECHAR.TabIndex = 4
        Me.btnPROV_FECHAR.Text = "Fechar"
        Me.btnPROV_FECHAR.UseVisualStyleBackColor = True
        '
        'lblPROVISORIO_TITULO
        '
        Me.lblPROVISORIO_TITULO.AutoSize = True
        Me.lblPROVISORIO_TITULO.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPROVISORIO_TITULO.Location = New System.Drawing.Point(5, 5)
        Me.lblPROVISORIO_TITULO.Name = "lblPROVISORIO_TITULO"
        Me.lblPROVISORIO_TITULO.Size = New System.Drawing.Size(81, 16)
        Me.lblPROVISORIO_TITULO.TabIndex = 2
        Me.lblPROVISORIO_TITULO.Text = "Provisório"
        '
        'pnlADICIONAIS
        '
        Me.pnlADICIONAIS.Controls.Add(Me.lnkCOBRANCA)
        Me.pnlADICIONAIS.Controls.Add(Me.lblIDADE)
        Me.pnlADICIONAIS.Controls.Add(Me.cboEMPRESA)
        Me.pnlADICIONAIS.Controls.Add(Me.Label6)
        Me.pnlADICIONAIS.Controls.Add(Me.cboFILTRO5)
        Me.pnlADICIONAIS.Controls.Add(Me.lblFILTRO5)
        Me.pnlADICIONAIS.Controls.Add(Me.pnlHENRY7X)
        Me.pnlADICIONAIS.Controls.Add(Me.cboFILTRO4)
        Me.pnlADICIONAIS.Controls.Add(Me.cboFILTRO3)
        Me.pnlADICIONAIS.Controls.Add(Me.cboFILTRO2)
        Me.pnlADICIONAIS.Controls.Add(Me.cboFILTRO1)
        Me.pnlADICIONAIS.Controls.Add(Me.lblFILTRO4)
        Me.pnlADICIONAIS.Controls.Add(Me.lblFILTRO3)
        Me.pnlADICIONAIS.Controls.Add(Me.lblFILTRO2)
        Me.pnlADICIONAIS.Controls.Add(Me.lblFILTRO1)
        Me.pnlADICIONAIS.Controls.Add(Me.btnNASCIMENTO)
        Me.pnlADICIONAIS.Controls.Add(Me.btnEXPEDICAO)
        Me.pnlADICIONAIS.Controls.Add(Me.btnPERGUNTAS)
        Me.pnlADICIONAIS.Controls.Add(Me.Label52)
        Me.pnlADICIONAIS.Controls.Add(Me.cboSEXO)
        Me.pnlADICIONAIS.Controls.Add(Me.Label51)
        Me.pnlADICIONAIS.Controls.Add(Me.Label50)
        Me.pnlADICIONAIS.Controls.Add(Me.Label49)
        Me.pnlADICIONAIS.Controls.Add(Me.Label46)
        Me.pnlADICIONAIS.Controls.Add(Me.Label38)
        Me.pnlADICIONAIS.Controls.Add(Me.txtEMPRESA_RAMAL)
        Me.pnlADICIONAIS.Controls.Add(Me.Label35)
        Me.pnlADICIONAIS.Controls.Add(Me.txtNOME_EMPRESA)
        Me.pnlADICIONAIS.Controls.Add(Me.Label36)
        Me.pnlADICIONAIS.Controls.Add(Me.Label37)
        Me.pnlADICIONAIS.Controls.Add(Me.txtEMPRESA_FONE)
        Me.pnlADICIONAIS.Controls.Add(Me.txtCARGO)
        Me.pnlADICIONAIS.Controls.Add(Me.Label34)
        Me.pnlADICIONAIS.Controls.Add(Me.txtCPF)
        Me.pnlADICIONAIS.Controls.Add(Me.cboESTADO_CIVIL)
        Me.pnlADICIONAIS.Controls.Add(Me.Label30)
        Me.pnlADICIONAIS.Controls.Add(Me.txtNACIONALIDADE)
        Me.pnlADICIONAIS.Controls.Add(Me.Label32)
        Me.pnlADICIONAIS.Controls.Add(Me.txtNATURALIDADE)
        Me.pnlADICIONAIS.Controls.Add(Me.Label33)
        Me.pnlADICIONAIS.Controls.Add(Me.Label29)
        Me.pnlADICIONAIS.Controls.Add(Me.mskNASCIMENTO)
        Me.pnlADICIONAIS.Controls.Add(Me.Label28)
        Me.pnlADICIONAIS.Controls.Add(Me.Label27)
        Me.pnlADICIONAIS.Controls.Add(Me.Label26)
        Me.pnlADICIONAIS.Controls.Add(Me.Label25)
        Me.pnlADICIONAIS.Controls.Add(Me.Label24)
        Me.pnlADICIONAIS.Controls.Add(Me.txtCELULAR)
        Me.pnlADICIONAIS.Controls.Add(Me.lblCEP)
        Me.pnlADICIONAIS.Controls.Add(Me.txtMAE)
        Me.pnlADICIONAIS.Controls.Add(Me.txtSSP)
        Me.pnlADICIONAIS.Controls.Add(Me.mskEXPEDICAO)
        Me.pnlADICIONAIS.Controls.Add(Me.mskCEP)
        Me.pnlADICIONAIS.Controls.Add(Me.Label22)
        Me.pnlADICIONAIS.Controls.Add(Me.btnFECHAR)
        Me.pnlADICIONAIS.Controls.Add(Me.Label18)
        Me.pnlADICIONAIS.Controls.Add(Me.Label19)
        Me.pnlADICIONAIS.Controls.Add(Me.txtRG)
        Me.pnlADICIONAIS.Controls.Add(Me.txtPAI)
        Me.pnlADICIONAIS.Controls.Add(Me.Label20)
        Me.pnlADICIONAIS.Controls.Add(Me.Label21)
        Me.pnlADICIONAIS.Controls.Add(Me.txtESTADO)
        Me.pnlADICIONAIS.Controls.Add(Me.txtEMAIL)
        Me.pnlADICIONAIS.Controls.Add(Me.Label16)
        Me.pnlADICIONAIS.Controls.Add(Me.Label17)
        Me.pnlADICIONAIS.Controls.Add(Me.txtCIDADE)
        Me.pnlADICIONAIS.Controls.Add(Me.txtTELEFONE)
        Me.pnlADICIONAIS.Controls.Add(Me.Label14)
        Me.pnlADICIONAIS.Controls.Add(Me.Label15)
        Me.pnlADICIONAIS.Controls.Add(Me.txtBAIRRO)
        Me.pnlADICIONAIS.Controls.Add(Me.txtENDERECO)
        Me.pnlADICIONAIS.Location = New System.Drawing.Point(621, 613)
        Me.pnlADICIONAIS.Name = "pnlADICIONAIS"
        Me.pnlADICIONAIS.Size = New System.Drawing.Size(720, 545)
        Me.pnlADICIONAIS.TabIndex = 62
        Me.pnlADICIONAIS.Visible = False
        '
        'lnkCOBRANCA
        '
        Me.lnkCOBRANCA.AutoSize = True
        Me.lnkCOBRANCA.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lnkCOBRANCA.Location = New System.Drawing.Point(544, 213)
        Me.lnkCOBRANCA.Name = "lnkCOBRANCA"
        Me.lnkCOBRANCA.Size = New System.Drawing.Size(62, 13)
        Me.lnkCOBRANCA.TabIndex = 24
        Me.lnkCOBRANCA.TabStop = True
        Me.lnkCOBRANCA.Text = "Cobrança"
        '
        'lblIDADE
        '
        Me.lblIDADE.AutoSize = True
        Me.lblIDADE.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblIDADE.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.lblIDADE.Location = New System.Drawing.Point(655, 51)
        Me.lblIDADE.Name = "lblIDADE"
        Me.lblIDADE.Size = New System.Drawing.Size(56, 13)
        Me.lblIDADE.TabIndex = 159
        Me.lblIDADE.Text = "<idade>"
        '
        'cboEMPRESA
        '
        Me.cboEMPRESA.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Append
        Me.cboEMPRESA.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cboEMPRESA.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.cboEMPRESA.FormattingEnabled = True
        Me.cboEMPRESA.Location = New System.Drawing.Point(547, 181)
        Me.cboEMPRESA.MaxLength = 50
        Me.cboEMPRESA.Name = "cboEMPRESA"
        Me.cboEMPRESA.Size = New System.Drawing.Size(134, 21)
        Me.cboEMPRESA.TabIndex = 23
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(444, 189)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(57, 13)
        Me.Label6.TabIndex = 160
        Me.Label6.Text = "Empresa"
        '
        'cboFILTRO5
        '
        Me.cboFILTRO5.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Append
        Me.cboFILTRO5.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cboFILTRO5.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.cboFILTRO5.FormattingEnabled = True
        Me.cboFILTRO5.Location = New System.Drawing.Point(546, 366)
        Me.cboFILTRO5.MaxLength = 50
        Me.cboFILTRO5.Name = "cboFILTRO5"
        Me.cboFILTRO5.Size = New System.Drawing.Size(135, 21)
        Me.cboFILTRO5.TabIndex = 29
        '
        'lblFILTRO5
        '
        Me.lblFILTRO5.AutoSize = True
        Me.lblFILTRO5.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFILTRO5.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.lblFILTRO5.Location = New System.Drawing.Point(445, 375)
        Me.lblFILTRO5.Name = "lblFILTRO5"
        Me.lblFILTRO5.Size = New System.Drawing.Size(35, 13)
        Me.lblFILTRO5.TabIndex = 155
        Me.lblFILTRO5.Text = "Filtro"
        '
        'pnlHENRY7X
        '
        Me.pnlHENRY7X.Controls.Add(Me.Label63)
        Me.pnlHENRY7X.Controls.Add(Me.chk7XRELE3)
        Me.pnlHENRY7X.Controls.Add(Me.chk7XRELE2)
        Me.pnlHENRY7X.Controls.Add(Me.chk7XRELE1)
        Me.pnlHENRY7X.Controls.Add(Me.Label62)
        Me.pnlHENRY7X.Location = New System.Drawing.Point(442, 420)
        Me.pnlHENRY7X.Name = "pnlHENRY7X"
        Me.pnlHENRY7X.Size = New System.Drawing.Size(275, 69)
        Me.pnlHENRY7X.TabIndex = 154
        Me.pnlHENRY7X.Visible = False
        '
        'Label63
        '
        Me.Label63.AutoSize = True
        Me.Label63.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label63.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.Label63.Location = New System.Drawing.Point(14, 21)
        Me.Label63.Name = "Label63"
        Me.Label63.Size = New System.Drawing.Size(87, 13)
        Me.Label63.TabIndex = 103
        Me.Label63.Text = "Acionamentos"
        '
        'chk7XRELE3
        '
        Me.chk7XRELE3.AutoSize = True
        Me.chk7XRELE3.Location = New System.Drawing.Point(157, 40)
        Me.chk7XRELE3.Name = "chk7XRELE3"
        Me.chk7XRELE3.Size = New System.Drawing.Size(35, 17)
        Me.chk7XRELE3.TabIndex = 31
        Me.chk7XRELE3.TabStop = False
        Me.chk7XRELE3.Text = "#"
        Me.chk7XRELE3.UseVisualStyleBackColor = True
        '
        'chk7XRELE2
        '
        Me.chk7XRELE2.AutoSize = True
        Me.chk7XRELE2.Location = New System.Drawing.Point(87, 40)
        Me.chk7XRELE2.Name = "chk7XRELE2"
        Me.chk7XRELE2.Size = New System.Drawing.Size(35, 17)
        Me.chk7XRELE2.TabIndex = 30
        Me.chk7XRELE2.TabStop = False
        Me.chk7XRELE2.Text = "#"
        Me.chk7XRELE2.UseVisualStyleBackColor = True
        '
        'chk7XRELE1
        '
        Me.chk7XRELE1.AutoSize = True
        Me.chk7XRELE1.Location = New System.Drawing.Point(17, 40)
        Me.chk7XRELE1.Name = "chk7XRELE1"
        Me.chk7XRELE1.Size = New System.Drawing.Size(35, 17)
        Me.chk7XRELE1.TabIndex = 29
        Me.chk7XRELE1.TabStop = False
        Me.chk7XRELE1.Text = "#"
        Me.chk7XRELE1.UseVisualStyleBackColor = True
        '
        'Label62
        '
        Me.Label62.AutoSize = True
        Me.Label62.BackColor = System.Drawing.Color.Transparent
        Me.Label62.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label62.Location = New System.Drawing.Point(0, 0)
        Me.Label62.Name = "Label62"
        Me.Label62.Size = New System.Drawing.Size(163, 13)
        Me.Label62.TabIndex = 28
        Me.Label62.Text = "Configurações Henry 7x"
        '
        'cboFILTRO4
        '
        Me.cboFILTRO4.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Append
        Me.cboFILTRO4.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cboFILTRO4.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.cboFILTRO4.FormattingEnabled = True
        Me.cboFILTRO4.Location = New System.Drawing.Point(546, 339)
        Me.cboFILTRO4.MaxLength = 50
        Me.cboFILTRO4.Name = "cboFILTRO4"
        Me.cboFILTRO4.Size = New System.Drawing.Size(135, 21)
        Me.cboFILTRO4.TabIndex = 28
        '
        'cboFILTRO3
        '
        Me.cboFILTRO3.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Append
        Me.cboFILTRO3.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cboFILTRO3.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.cboFILTRO3.FormattingEnabled = True
        Me.cboFILTRO3.Location = New System.Drawing.Point(546, 312)
        Me.cboFILTRO3.MaxLength = 50
        Me.cboFILTRO3.Name = "cboFILTRO3"
        Me.cboFILTRO3.Size = New System.Drawing.Size(135, 21)
        Me.cboFILTRO3.TabIndex = 27
        '
        'cboFILTRO2
        '
        Me.cboFILTRO2.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Append
        Me.cboFILTRO2.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cboFILTRO2.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.cboFILTRO2.FormattingEnabled = True
        Me.cboFILTRO2.Location = New System.Drawing.Point(546, 285)
        Me.cboFILTRO2.MaxLength = 50
        Me.cboFILTRO2.Name = "cboFILTRO2"
        Me.cboFILTRO2.Size = New System.Drawing.Size(135, 21)
        Me.cboFILTRO2.TabIndex = 26
        '
        'cboFILTRO1
        '
        Me.cboFILTRO1.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Append
        Me.cboFILTRO1.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cboFILTRO1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.cboFILTRO1.FormattingEnabled = True
        Me.cboFILTRO1.Location = New System.Drawing.Point(546, 258)
        Me.cboFILTRO1.MaxLength = 50
        Me.cboFILTRO1.Name = "cboFILTRO1"
        Me.cboFILTRO1.Size = New System.Drawing.Size(135, 21)
        Me.cboFILTRO1.TabIndex = 25
        '
        'lblFILTRO4
        '
        Me.lblFILTRO4.AutoSize = True
        Me.lblFILTRO4.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFILTRO4.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.lblFILTRO4.Location = New System.Drawing.Point(445, 348)
        Me.lblFILTRO4.Name = "lblFILTRO4"
        Me.lblFILTRO4.Size = New System.Drawing.Size(35, 13)
        Me.lblFILTRO4.TabIndex = 127
        Me.lblFILTRO4.Text = "Filtro"
        '
        'lblFILTRO3
        '
        Me.lblFILTRO3.AutoSize = True
        Me.lblFILTRO3.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFILTRO3.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.lblFILTRO3.Location = New System.Drawing.Point(445, 320)
        Me.lblFILTRO3.Name = "lblFILTRO3"
        Me.lblFILTRO3.Size = New System.Drawing.Size(35, 13)
        Me.lblFILTRO3.TabIndex = 126
        Me.lblFILTRO3.Text = "Filtro"
        '
        'lblFILTRO2
        '
        Me.lblFILTRO2.AutoSize = True
        Me.lblFILTRO2.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFILTRO2.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.lblFILTRO2.Location = New System.Drawing.Point(445, 293)
        Me.lblFILTRO2.Name = "lblFILTRO2"
        Me.lblFILTRO2.Size = New System.Drawing.Size(35, 13)
        Me.lblFILTRO2.TabIndex = 125
        Me.lblFILTRO2.Text = "Filtro"
        '
        'lblFILTRO1
        '
        Me.lblFILTRO1.AutoSize = True
        Me.lblFILTRO1.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFILTRO1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.lblFILTRO1.Location = New System.Drawing.Point(445, 266)
        Me.lblFILTRO1.Name = "lblFILTRO1"
        Me.lblFILTRO1.Size = New System.Drawing.Size(35, 13)
        Me.lblFILTRO1.TabIndex = 124
        Me.lblFILTRO1.Text = "Filtro"
        '
        'btnNASCIMENTO
        '
        Me.btnNASCIMENTO.BackColor = System.Drawing.Color.Transparent
        Me.btnNASCIMENTO.BackgroundImage = CType(resources.GetObject("btnNASCIMENTO.BackgroundImage"), System.Drawing.Image)
        Me.btnNASCIMENTO.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.btnNASCIMENTO.FlatAppearance.BorderSize = 0
        Me.btnNASCIMENTO.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(CType(CType(144, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(232, Byte), Integer))
        Me.btnNASCIMENTO.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(216, Byte), Integer), CType(CType(232, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.btnNASCIMENTO.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnNASCIMENTO.Location = New System.Drawing.Point(627, 45)
        Me.btnNASCIMENTO.Name = "btnNASCIMENTO"
        Me.btnNASCIMENTO.Size = New System.Drawing.Size(21, 21)
        Me.btnNASCIMENTO.TabIndex = 123
        Me.btnNASCIMENTO.TabStop = False
        Me.btnNASCIMENTO.UseVisualStyleBackColor = False
        '
        'btnEXPEDICAO
        '
        Me.btnEXPEDICAO.BackColor = System.Drawing.Color.Transparent
        Me.btnEXPEDICAO.BackgroundImage = CType(resources.GetObject("btnEXPEDICAO.BackgroundImage"), System.Drawing.Image)
        Me.btnEXPEDICAO.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.btnEXPEDICAO.FlatAppearance.BorderSize = 0
        Me.btnEXPEDICAO.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(CType(CType(144, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(232, Byte), Integer))
        Me.btnEXPEDICAO.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(216, Byte), Integer), CType(CType(232, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.btnEXPEDICAO.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnEXPEDICAO.Location = New System.Drawing.Point(215, 259)
        Me.btnEXPEDICAO.Name = "btnEXPEDICAO"
        Me.btnEXPEDICAO.Size = New System.Drawing.Size(21, 21)
        Me.btnEXPEDICAO.TabIndex = 122
        Me.btnEXPEDICAO.TabStop = False
        Me.btnEXPEDICAO.UseVisualStyleBackColor = False
        '
        'btnPERGUNTAS
        '
        Me.btnPERGUNTAS.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnPERGUNTAS.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnPERGUNTAS.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.btnPERGUNTAS.Location = New System.Drawing.Point(475, 515)
        Me.btnPERGUNTAS.Name = "btnPERGUNTAS"
        Me.btnPERGUNTAS.Size = New System.Drawing.Size(145, 20)
        Me.btnPERGUNTAS.TabIndex = 109
        Me.btnPERGUNTAS.Text = "Perguntas Adicionais"
        Me.btnPERGUNTAS.UseVisualStyleBackColor = True
        '
        'Label52
        '
        Me.Label52.AutoSize = True
        Me.Label52.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label52.Location = New System.Drawing.Point(435, 31)
        Me.Label52.Name = "Label52"
        Me.Label52.Size = New System.Drawing.Size(64, 13)
        Me.Label52.TabIndex = 108
        Me.Label52.Text = "Diversos"
        '
        'cboSEXO
        '
        Me.cboSEXO.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboSEXO.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.cboSEXO.FormattingEnabled = True
        Me.cboSEXO.Location = New System.Drawing.Point(547, 73)
        Me.cboSEXO.Name = "cboSEXO"
        Me.cboSEXO.Size = New System.Drawing.Size(135, 21)
        Me.cboSEXO.TabIndex = 19
        '
        'Label51
        '
        Me.Label51.AutoSize = True
        Me.Label51.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label51.Location = New System.Drawing.Point(15, 399)
        Me.Label51.Name = "Label51"
        Me.Label51.Size = New System.Drawing.Size(68, 13)
        Me.Label51.TabIndex = 106
        Me.Label51.Text = "Profissão"
        '
        'Label50
        '
        Me.Label50.AutoSize = True
        Me.Label50.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label50.Location = New System.Drawing.Point(15, 321)
        Me.Label50.Name = "Label50"
        Me.Label50.Size = New System.Drawing.Size(58, 13)
        Me.Label50.TabIndex = 105
        Me.Label50.Text = "Filiação"
        '
        'Label49
        '
        Me.Label49.AutoSize = True
        Me.Label49.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label49.Location = New System.Drawing.Point(15, 214)
        Me.Label49.Name = "Label49"
        Me.Label49.Size = New System.Drawing.Size(87, 13)
        Me.Label49.TabIndex = 104
        Me.Label49.Text = "Documentos"
        '
        'Label46
        '
        Me.Label46.AutoSize = True
        Me.Label46.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label46.Location = New System.Drawing.Point(15, 31)
        Me.Label46.Name = "Label46"
        Me.Label46.Size = New System.Drawing.Size(68, 13)
        Me.Label46.TabIndex = 103
        Me.Label46.Text = "Endereço"
        '
        'Label38
        '
        Me.Label38.AutoSize = True
        Me.Label38.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label38.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.Label38.Location = New System.Drawing.Point(283, 475)
        Me.Label38.Name = "Label38"
        Me.Label38.Size = New System.Drawing.Size(43, 13)
        Me.Label38.TabIndex = 98
        Me.Label38.Text = "Ramal"
        '
        'txtEMPRESA_RAMAL
        '
        Me.txtEMPRESA_RAMAL.AutoTab = True
        Me.txtEMPRESA_RAMAL.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.txtEMPRESA_RAMAL.Location = New System.Drawing.Point(352, 466)
        Me.txtEMPRESA_RAMAL.MaxLength = 20
        Me.txtEMPRESA_RAMAL.Name = "txtEMPRESA_RAMAL"
        Me.txtEMPRESA_RAMAL.Size = New System.Drawing.Size(63, 21)
        Me.txtEMPRESA_RAMAL.TabIndex = 17
        '
        'Label35
        '
        Me.Label35.AutoSize = True
        Me.Label35.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label35.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.Label35.Location = New System.Drawing.Point(32, 420)
        Me.Label35.Name = "Label35"
        Me.Label35.Size = New System.Drawing.Size(57, 13)
        Me.Label35.TabIndex = 96
        Me.Label35.Text = "Empresa"
        '
        'txtNOME_EMPRESA
        '
        Me.txtNOME_EMPRESA.AutoTab = True
        Me.txtNOME_EMPRESA.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.txtNOME_EMPRESA.Location = New System.Drawing.Point(134, 412)
        Me.txtNOME_EMPRESA.MaxLength = 50
        Me.txtNOME_EMPRESA.Name = "txtNOME_EMPRESA"
        Me.txtNOME_EMPRESA.Size = New System.Drawing.Size(281, 21)
        Me.txtNOME_EMPRESA.TabIndex = 14
        '
        'Label36
        '
        Me.Label36.AutoSize = True
        Me.Label36.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label36.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.Label36.Location = New System.Drawing.Point(32, 474)
        Me.Label36.Name = "Label36"
        Me.Label36.Size = New System.Drawing.Size(55, 13)
        Me.Label36.TabIndex = 94
        Me.Label36.Text = "Telefone"
        '
        'Label37
        '
        Me.Label37.AutoSize = True
        Me.Label37.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label37.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.Label37.Location = New System.Drawing.Point(32, 448)
        Me.Label37.Name = "Label37"
        Me.Label37.Size = New System.Drawing.Size(42, 13)
        Me.Label37.TabIndex = 93
        Me.Label37.Text = "Cargo"
        '
        'txtEMPRESA_FONE
        '
        Me.txtEMPRESA_FONE.AutoTab = True
        Me.txtEMPRESA_FONE.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.txtEMPRESA_FONE.Location = New System.Drawing.Point(134, 466)
        Me.txtEMPRESA_FONE.MaxLength = 20
        Me.txtEMPRESA_FONE.Name = "txtEMPRESA_FONE"
        Me.txtEMPRESA_FONE.Size = New System.Drawing.Size(97, 21)
        Me.txtEMPRESA_FONE.TabIndex = 16
        '
        'txtCARGO
        '
        Me.txtCARGO.AutoTab = True
        Me.txtCARGO.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.txtCARGO.Location = New System.Drawing.Point(134, 439)
        Me.txtCARGO.MaxLength = 50
        Me.txtCARGO.Name = "txtCARGO"
        Me.txtCARGO.Size = New System.Drawing.Size(281, 21)
        Me.txtCARGO.TabIndex = 15
        '
        'Label34
        '
        Me.Label34.AutoSize = True
        Me.Label34.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label34.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.Label34.Location = New System.Drawing.Point(32, 293)
        Me.Label34.Name = "Label34"
        Me.Label34.Size = New System.Drawing.Size(29, 13)
        Me.Label34.TabIndex = 90
        Me.Label34.Text = "CPF"
        '
        'txtCPF
        '
        Me.txtCPF.AutoTab = True
        Me.txtCPF.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.txtCPF.Location = New System.Drawing.Point(134, 286)
        Me.txtCPF.MaxLength = 20
        Me.txtCPF.Name = "txtCPF"
        Me.txtCPF.Size = New System.Drawing.Size(168, 21)
        Me.txtCPF.TabIndex = 11
        '
        'cboESTADO_CIVIL
        '
        Me.cboESTADO_CIVIL.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.cboESTADO_CIVIL.FormattingEnabled = True
        Me.cboESTADO_CIVIL.Location = New System.Drawing.Point(547, 100)
        Me.cboESTADO_CIVIL.MaxLength = 50
        Me.cboESTADO_CIVIL.Name = "cboESTADO_CIVIL"
        Me.cboESTADO_CIVIL.Size = New System.Drawing.Size(135, 21)
        Me.cboESTADO_CIVIL.TabIndex = 20
        '
        'Label30
        '
        Me.Label30.AutoSize = True
        Me.Label30.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label30.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.Label30.Location = New System.Drawing.Point(445, 135)
        Me.Label30.Name = "Label30"
        Me.Label30.Size = New System.Drawing.Size(86, 13)
        Me.Label30.TabIndex = 88
        Me.Label30.Text = "Nacionalidade"
        '
        'txtNACIONALIDADE
        '
        Me.txtNACIONALIDADE.AutoTab = True
        Me.txtNACIONALIDADE.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.txtNACIONALIDADE.Location = New System.Drawing.Point(547, 127)
        Me.txtNACIONALIDADE.MaxLength = 50
        Me.txtNACIONALIDADE.Name = "txtNACIONALIDADE"
        Me.txtNACIONALIDADE.Size = New System.Drawing.Size(135, 21)
        Me.txtNACIONALIDADE.TabIndex = 21
        '
        'Label32
        '
        Me.Label32.AutoSize = True
        Me.Label32.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label32.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.Label32.Location = New System.Drawing.Point(445, 162)
        Me.Label32.Name = "Label32"
        Me.Label32.Size = New System.Drawing.Size(79, 13)
        Me.Label32.TabIndex = 84
        Me.Label32.Text = "Naturalidade"
        '
        'txtNATURALIDADE
        '
        Me.txtNATURALIDADE.AutoTab = True
        Me.txtNATURALIDADE.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.txtNATURALIDADE.Location = New System.Drawing.Point(547, 154)
        Me.txtNATURALIDADE.MaxLength = 50
        Me.txtNATURALIDADE.Name = "txtNATURALIDADE"
        Me.txtNATURALIDADE.Size = New System.Drawing.Size(135, 21)
        Me.txtNATURALIDADE.TabIndex = 22
        '
        'Label33
        '
        Me.Label33.AutoSize = True
        Me.Label33.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label33.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.Label33.Location = New System.Drawing.Point(445, 108)
        Me.Label33.Name = "Label33"
        Me.Label33.Size = New System.Drawing.Size(74, 13)
        Me.Label33.TabIndex = 82
        Me.Label33.Text = "Estado Civil"
        '
        'Label29
        '
        Me.Label29.AutoSize = True
        Me.Label29.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label29.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.Label29.Location = New System.Drawing.Point(445, 81)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(36, 13)
        Me.Label29.TabIndex = 78
        Me.Label29.Text = "Sexo"
        '
        'mskNASCIMENTO
        '
        Me.mskNASCIMENTO.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.mskNASCIMENTO.Location = New System.Drawing.Point(547, 45)
        Me.mskNASCIMENTO.Mask = "##/##/####"
        Me.mskNASCIMENTO.Name = "mskNASCIMENTO"
        Me.mskNASCIMENTO.Size = New System.Drawing.Size(74, 21)
        Me.mskNASCIMENTO.TabIndex = 18
        Me.mskNASCIMENTO.TextMaskFormat = System.Windows.Forms.MaskFormat.IncludePromptAndLiterals
        Me.mskNASCIMENTO.ValidatingType = GetType(Date)
        '
        'Label28
        '
        Me.Label28.AutoSize = True
        Me.Label28.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label28.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.Label28.Location = New System.Drawing.Point(445, 54)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(73, 13)
        Me.Label28.TabIndex = 75
        Me.Label28.Text = "Nascimento"
        '
        'Label27
        '
        Me.Label27.AutoSize = True
        Me.Label27.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label27.Location = New System.Drawing.Point(308, 265)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(30, 13)
        Me.Label27.TabIndex = 74
        Me.Label27.Text = "SSP"
        '
        'Label26
        '
        Me.Label26.AutoSize = True
        Me.Label26.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label26.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.Label26.Location = New System.Drawing.Point(32, 369)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(30, 13)
        Me.Label26.TabIndex = 73
        Me.Label26.Text = "Mãe"
        '
        'Label25
        '
        Me.Label25.AutoSize = True
        Me.Label25.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label25.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.Label25.Location = New System.Drawing.Point(32, 342)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(24, 13)
        Me.Label25.TabIndex = 72
        Me.Label25.Text = "Pai"
        '
        'Label24
        '
        Me.Label24.AutoSize = True
        Me.Label24.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label24.Location = New System.Drawing.Point(254, 161)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(48, 13)
        Me.Label24.TabIndex = 71
        Me.Label24.Text = "Celular"
        '
        'txtCELULAR
        '
        Me.txtCELULAR.AutoTab = True
        Me.txtCELULAR.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.txtCELULAR.Location = New System.Drawing.Point(310, 153)
        Me.txtCELULAR.MaxLength = 20
        Me.txtCELULAR.Name = "txtCELULAR"
        Me.txtCELULAR.Size = New System.Drawing.Size(105, 21)
        Me.txtCELULAR.TabIndex = 6
        '
        'lblCEP
        '
        Me.lblCEP.AutoSize = True
        Me.lblCEP.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCEP.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.lblCEP.Location = New System.Drawing.Point(32, 134)
        Me.lblCEP.Name = "lblCEP"
        Me.lblCEP.Size = New System.Drawing.Size(30, 13)
        Me.lblCEP.TabIndex = 69
        Me.lblCEP.Text = "CEP"
        '
        'txtMAE
        '
        Me.txtMAE.AutoTab = True
        Me.txtMAE.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.txtMAE.Location = New System.Drawing.Point(134, 361)
        Me.txtMAE.MaxLength = 100
        Me.txtMAE.Name = "txtMAE"
        Me.txtMAE.Size = New System.Drawing.Size(281, 21)
        Me.txtMAE.TabIndex = 13
        '
        'txtSSP
        '
        Me.txtSSP.AutoTab = True
        Me.txtSSP.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.txtSSP.Location = New System.Drawing.Point(358, 257)
        Me.txtSSP.MaxLength = 2
        Me.txtSSP.Name = "txtSSP"
        Me.txtSSP.Size = New System.Drawing.Size(57, 21)
        Me.txtSSP.TabIndex = 10
        '
        'mskEXPEDICAO
        '
        Me.mskEXPEDICAO.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.mskEXPEDICAO.Location = New System.Drawing.Point(134, 259)
        Me.mskEXPEDICAO.Mask = "##/##/####"
        Me.mskEXPEDICAO.Name = "mskEXPEDICAO"
        Me.mskEXPEDICAO.Size = New System.Drawing.Size(74, 21)
        Me.mskEXPEDICAO.TabIndex = 9
        Me.mskEXPEDICAO.TextMaskFormat = System.Windows.Forms.MaskFormat.IncludePromptAndLiterals
        Me.mskEXPEDICAO.ValidatingType = GetType(Date)
        '
        'mskCEP
        '
        Me.mskCEP.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.mskCEP.Location = New System.Drawing.Point(134, 126)
        Me.mskCEP.Mask = "#####-###"
        Me.mskCEP.Name = "mskCEP"
        Me.mskCEP.Size = New System.Drawing.Size(74, 21)
        Me.mskCEP.TabIndex = 4
        Me.mskCEP.TextMaskFormat = System.Windows.Forms.MaskFormat.IncludePromptAndLiterals
        Me.mskCEP.ValidatingType = GetType(Date)
        '
        'Label22
        '
        Me.Label22.AutoSize = True
        Me.Label22.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label22.Location = New System.Drawing.Point(15, 7)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(131, 16)
        Me.Label22.TabIndex = 63
        Me.Label22.Text = "Dados Adicionais"
        '
        'btnFECHAR
        '
        Me.btnFECHAR.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnFECHAR.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnFECHAR.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.btnFECHAR.Location = New System.Drawing.Point(626, 515)
        Me.btnFECHAR.Name = "btnFECHAR"
        Me.btnFECHAR.Size = New System.Drawing.Size(84, 20)
        Me.btnFECHAR.TabIndex = 30
        Me.btnFECHAR.Text = "Fechar"
        Me.btnFECHAR.UseVisualStyleBackColor = True
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label18.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.Label18.Location = New System.Drawing.Point(32, 239)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(24, 13)
        Me.Label18.TabIndex = 20
        Me.Label18.Text = "RG"
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label19.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.Label19.Location = New System.Drawing.Point(32, 266)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(65, 13)
        Me.Label19.TabIndex = 21
        Me.Label19.Text = "Expedição"
        '
        'txtRG
        '
        Me.txtRG.AutoTab = True
        Me.txtRG.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.txtRG.Location = New System.Drawing.Point(134, 231)
        Me.txtRG.MaxLength = 14
        Me.txtRG.Name = "txtRG"
        Me.txtRG.Size = New System.Drawing.Size(168, 21)
        Me.txtRG.TabIndex = 8
        '
        'txtPAI
        '
        Me.txtPAI.AutoTab = True
        Me.txtPAI.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.txtPAI.Location = New System.Drawing.Point(134, 334)
        Me.txtPAI.MaxLength = 100
        Me.txtPAI.Name = "txtPAI"
        Me.txtPAI.Size = New System.Drawing.Size(281, 21)
        Me.txtPAI.TabIndex = 12
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label20.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.Label20.Location = New System.Drawing.Point(32, 188)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(43, 13)
        Me.Label20.TabIndex = 16
        Me.Label20.Text = "E-mail"
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label21.Location = New System.Drawing.Point(308, 107)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(45, 13)
        Me.Label21.TabIndex = 17
        Me.Label21.Text = "Estado"
        '
        'txtESTADO
        '
        Me.txtESTADO.AutoTab = True
        Me.txtESTADO.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.txtESTADO.Location = New System.Drawing.Point(373, 99)
        Me.txtESTADO.MaxLength = 2
        Me.txtESTADO.Name = "txtESTADO"
        Me.txtESTADO.Size = New System.Drawing.Size(42, 21)
        Me.txtESTADO.TabIndex = 3
        '
        'txtEMAIL
        '
        Me.txtEMAIL.AutoTab = True
        Me.txtEMAIL.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.txtEMAIL.Location = New System.Drawing.Point(134, 180)
        Me.txtEMAIL.MaxLength = 100
        Me.txtEMAIL.Name = "txtEMAIL"
        Me.txtEMAIL.Size = New System.Drawing.Size(281, 21)
        Me.txtEMAIL.TabIndex = 7
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label16.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.Label16.Location = New System.Drawing.Point(32, 107)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(47, 13)
        Me.Label16.TabIndex = 12
        Me.Label16.Text = "Cidade"
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label17.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.Label17.Location = New System.Drawing.Point(32, 161)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(55, 13)
        Me.Label17.TabIndex = 13
        Me.Label17.Text = "Telefone"
        '
        'txtCIDADE
        '
        Me.txtCIDADE.AutoTab = True
        Me.txtCIDADE.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.txtCIDADE.Location = New System.Drawing.Point(134, 99)
        Me.txtCIDADE.MaxLength = 50
        Me.txtCIDADE.Name = "txtCIDADE"
        Me.txtCIDADE.Size = New System.Drawing.Size(168, 21)
        Me.txtCIDADE.TabIndex = 2
        '
        'txtTELEFONE
        '
        Me.txtTELEFONE.AutoTab = True
        Me.txtTELEFONE.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.txtTELEFONE.Location = New System.Drawing.Point(134, 153)
        Me.txtTELEFONE.MaxLength = 20
        Me.txtTELEFONE.Name = "txtTELEFONE"
        Me.txtTELEFONE.Size = New System.Drawing.Size(97, 21)
        Me.txtTELEFONE.TabIndex = 5
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label14.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.Label14.Location = New System.Drawing.Point(32, 53)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(60, 13)
        Me.Label14.TabIndex = 8
        Me.Label14.Text = "Endereço"
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label15.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.Label15.Location = New System.Drawing.Point(32, 80)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(42, 13)
        Me.Label15.TabIndex = 9
        Me.Label15.Text = "Bairro"
        '
        'txtBAIRRO
        '
        Me.txtBAIRRO.AutoTab = True
        Me.txtBAIRRO.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.txtBAIRRO.Location = New System.Drawing.Point(134, 72)
        Me.txtBAIRRO.MaxLength = 30
        Me.txtBAIRRO.Name = "txtBAIRRO"
        Me.txtBAIRRO.Size = New System.Drawing.Size(168, 21)
        Me.txtBAIRRO.TabIndex = 1
        '
        'txtENDERECO
        '
        Me.txtENDERECO.AutoTab = True
        Me.txtENDERECO.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.txtENDERECO.Location = New System.Drawing.Point(134, 45)
        Me.txtENDERECO.MaxLength = 100
        Me.txtENDERECO.Name = "txtENDERECO"
        Me.txtENDERECO.Size = New System.Drawing.Size(281, 21)
        Me.txtENDERECO.TabIndex = 0
        '
        'pnlCOBRANCA
        '
        Me.pnlCOBRANCA.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(246, Byte), Integer))
        Me.pnlCOBRANCA.Controls.Add(Me.cboRESPONSAVEL_COBRANCA)
        Me.pnlCOBRANCA.Controls.Add(Me.txtRESPONSAVEL_CPF)
        Me.pnlCOBRANCA.Controls.Add(Me.txtRESPONSAVEL_NOME)
        Me.pnlCOBRANCA.Controls.Add(Me.Label78)
        Me.pnlCOBRANCA.Controls.Add(Me.Label79)
        Me.pnlCOBRANCA.Controls.Add(Me.Label80)
        Me.pnlCOBRANCA.Controls.Add(Me.cboBANCO)
        Me.pnlCOBRANCA.Controls.Add(Me.Label77)
        Me.pnlCOBRANCA.Controls.Add(Me.txtCONTA_CORRENTE_DIGITO)
        Me.pnlCOBRANCA.Controls.Add(Me.Label23)
        Me.pnlCOBRANCA.Controls.Add(Me.txtAGENCIA_DIGITO)
        Me.pnlCOBRANCA.Controls.Add(Me.Label57)
        Me.pnlCOBRANCA.Controls.Add(Me.txtN_CONTA_CORRENTE)
        Me.pnlCOBRANCA.Controls.Add(Me.txtAGENCIA)
        Me.pnlCOBRANCA.Controls.Add(Me.Label3)
        Me.pnlCOBRANCA.Controls.Add(Me.Label71)
        Me.pnlCOBRANCA.Controls.Add(Me.Label75)
        Me.pnlCOBRANCA.Controls.Add(Me.txtCOBRANCA_CEP)
        Me.pnlCOBRANCA.Controls.Add(Me.lblCEP_DADOS_COBRANCA)
        Me.pnlCOBRANCA.Controls.Add(Me.Label47)
        Me.pnlCOBRANCA.Controls.Add(Me.txtCOBRANCA_ESTADO)
        Me.pnlCOBRANCA.Controls.Add(Me.txtCOBRANCA_CIDADE)
        Me.pnlCOBRANCA.Controls.Add(Me.txtCOBRANCA_BAIRRO)
        Me.pnlCOBRANCA.Controls.Add(Me.txtCOBRANCA_ENDERECO)
        Me.pnlCOBRANCA.Controls.Add(Me.Label41)
        Me.pnlCOBRANCA.Controls.Add(Me.Label40)
        Me.pnlCOBRANCA.Controls.Add(Me.Label39)
        Me.pnlCOBRANCA.Controls.Add(Me.chkUSAR_ENDERECO_COBRANCA)
        Me.pnlCOBRANCA.Controls.Add(Me.cboCONTA_BOLETO)
        Me.pnlCOBRANCA.Controls.Add(Me.Label31)
        Me.pnlCOBRANCA.Controls.Add(Me.Label53)
        Me.pnlCOBRANCA.Controls.Add(Me.btnFECHAR_COBRANCA)
        Me.pnlCOBRANCA.Controls.Add(Me.chkGERAR_AUTO_COBRANCA)
        Me.pnlCOBRANCA.Location = New System.Drawing.Point(874, 510)
        Me.pnlCOBRANCA.Name = "pnlCOBRANCA"
        Me.pnlCOBRANCA.Size = New System.Drawing.Size(446, 534)
        Me.pnlCOBRANCA.TabIndex = 167
        Me.pnlCOBRANCA.Visible = False
        '
        'cboRESPONSAVEL_COBRANCA
        '
        Me.cboRESPONSAVEL_COBRANCA.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Append
        Me.cboRESPONSAVEL_COBRANCA.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cboRESPONSAVEL_COBRANCA.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboRESPONSAVEL_COBRANCA.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.cboRESPONSAVEL_COBRANCA.FormattingEnabled = True
        Me.cboRESPONSAVEL_COBRANCA.Location = New System.Drawing.Point(176, 282)
        Me.cboRESPONSAVEL_COBRANCA.Name = "cboRESPONSAVEL_COBRANCA"
        Me.cboRESPONSAVEL_COBRANCA.Size = New System.Drawing.Size(255, 21)
        Me.cboRESPONSAVEL_COBRANCA.TabIndex = 6
        '
        'txtRESPONSAVEL_CPF
        '
        Me.txtRESPONSAVEL_CPF.AutoTab = True
        Me.txtRESPONSAVEL_CPF.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtRESPONSAVEL_CPF.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.txtRESPONSAVEL_CPF.Location = New System.Drawing.Point(176, 338)
        Me.txtRESPONSAVEL_CPF.MaxLength = 20
        Me.txtRESPONSAVEL_CPF.Name = "txtRESPONSAVEL_CPF"
        Me.txtRESPONSAVEL_CPF.Size = New System.Drawing.Size(255, 21)
        Me.txtRESPONSAVEL_CPF.TabIndex = 8
        '
        'txtRESPONSAVEL_NOME
        '
        Me.txtRESPONSAVEL_NOME.AutoTab = True
        Me.txtRESPONSAVEL_NOME.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtRESPONSAVEL_NOME.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.txtRESPONSAVEL_NOME.Location = New System.Drawing.Point(176, 311)
        Me.txtRESPONSAVEL_NOME.MaxLength = 100
        Me.txtRESPONSAVEL_NOME.Name = "txtRESPONSAVEL_NOME"
        Me.txtRESPONSAVEL_NOME.Size = New System.Drawing.Size(255, 21)
        Me.txtRESPONSAVEL_NOME.TabIndex = 7
        '
        'Label78
        '
        Me.Label78.AutoSize = True
        Me.Label78.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label78.Location = New System.Drawing.Point(32, 347)
        Me.Label78.Name = "Label78"
        Me.Label78.Size = New System.Drawing.Size(29, 13)
        Me.Label78.TabIndex = 160
        Me.Label78.Text = "CPF"
        '
        'Label79
        '
        Me.Label79.AutoSize = True
        Me.Label79.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label79.Location = New System.Drawing.Point(32, 319)
        Me.Label79.Name = "Label79"
        Me.Label79.Size = New System.Drawing.Size(40, 13)
        Me.Label79.TabIndex = 159
        Me.Label79.Text = "Nome"
        '
        'Label80
        '
        Me.Label80.AutoSize = True
        Me.Label80.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label80.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.Label80.Location = New System.Drawing.Point(32, 290)
        Me.Label80.Name = "Label80"
        Me.Label80.Size = New System.Drawing.Size(138, 13)
        Me.Label80.TabIndex = 10
        Me.Label80.Text = "Responsável Cobrança"
        '
        'cboBANCO
        '
        Me.cboBANCO.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Append
        Me.cboBANCO.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cboBANCO.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.cboBANCO.FormattingEnabled = True
        Me.cboBANCO.Location = New System.Drawing.Point(176, 420)
        Me.cboBANCO.Name = "cboBANCO"
        Me.cboBANCO.Size = New System.Drawing.Size(251, 21)
        Me.cboBANCO.TabIndex = 9
        '
        'Label77
        '
        Me.Label77.AutoSize = True
        Me.Label77.BackColor = System.Drawing.Color.Transparent
        Me.Label77.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label77.Location = New System.Drawing.Point(17, 390)
        Me.Label77.Name = "Label77"
        Me.Label77.Size = New System.Drawing.Size(116, 13)
        Me.Label77.TabIndex = 154
        Me.Label77.Text = "Dados do Cliente"
        '
        'txtCONTA_CORRENTE_DIGITO
        '
        Me.txtCONTA_CORRENTE_DIGITO.AutoTab = True
        Me.txtCONTA_CORRENTE_DIGITO.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCONTA_CORRENTE_DIGITO.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.txtCONTA_CORRENTE_DIGITO.Location = New System.Drawing.Point(340, 474)
        Me.txtCONTA_CORRENTE_DIGITO.MaxLength = 1
        Me.txtCONTA_CORRENTE_DIGITO.Name = "txtCONTA_CORRENTE_DIGITO"
        Me.txtCONTA_CORRENTE_DIGITO.Size = New System.Drawing.Size(24, 21)
        Me.txtCONTA_CORRENTE_DIGITO.TabIndex = 13
        '
        'Label23
        '
        Me.Label23.AutoSize = True
        Me.Label23.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label23.Location = New System.Drawing.Point(326, 479)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(12, 13)
        Me.Label23.TabIndex = 153
        Me.Label23.Text = "-"
        '
        'txtAGENCIA_DIGITO
        '
        Me.txtAGENCIA_DIGITO.AutoTab = True
        Me.txtAGENCIA_DIGITO.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtAGENCIA_DIGITO.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.txtAGENCIA_DIGITO.Location = New System.Drawing.Point(299, 447)
        Me.txtAGENCIA_DIGITO.MaxLength = 1
        Me.txtAGENCIA_DIGITO.Name = "txtAGENCIA_DIGITO"
        Me.txtAGENCIA_DIGITO.Size = New System.Drawing.Size(24, 21)
        Me.txtAGENCIA_DIGITO.TabIndex = 11
        '
        'Label57
        '
        Me.Label57.AutoSize = True
        Me.Label57.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label57.Location = New System.Drawing.Point(285, 452)
        Me.Label57.Name = "Label57"
        Me.Label57.Size = New System.Drawing.Size(12, 13)
        Me.Label57.TabIndex = 152
        Me.Label57.Text = "-"
        '
        'txtN_CONTA_CORRENTE
        '
        Me.txtN_CONTA_CORRENTE.AutoTab = True
        Me.txtN_CONTA_CORRENTE.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtN_CONTA_CORRENTE.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.txtN_CONTA_CORRENTE.Location = New System.Drawing.Point(176, 474)
        Me.txtN_CONTA_CORRENTE.MaxLength = 30
        Me.txtN_CONTA_CORRENTE.Name = "txtN_CONTA_CORRENTE"
        Me.txtN_CONTA_CORRENTE.Size = New System.Drawing.Size(147, 21)
        Me.txtN_CONTA_CORRENTE.TabIndex = 12
        '
        'txtAGENCIA
        '
        Me.txtAGENCIA.AutoTab = True
        Me.txtAGENCIA.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtAGENCIA.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.txtAGENCIA.Location = New System.Drawing.Point(176, 447)
        Me.txtAGENCIA.MaxLength = 20
        Me.txtAGENCIA.Name = "txtAGENCIA"
        Me.txtAGENCIA.Size = New System.Drawing.Size(107, 21)
        Me.txtAGENCIA.TabIndex = 10
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(36, 481)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(114, 13)
        Me.Label3.TabIndex = 151
        Me.Label3.Text = "Nº Conta Corrente"
        '
        'Label71
        '
        Me.Label71.AutoSize = True
        Me.Label71.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label71.Location = New System.Drawing.Point(36, 454)
        Me.Label71.Name = "Label71"
        Me.Label71.Size = New System.Drawing.Size(52, 13)
        Me.Label71.TabIndex = 150
        Me.Label71.Text = "Agência"
        '
        'Label75
        '
        Me.Label75.AutoSize = True
        Me.Label75.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label75.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.Label75.Location = New System.Drawing.Point(36, 427)
        Me.Label75.Name = "Label75"
        Me.Label75.Size = New System.Drawing.Size(42, 13)
        Me.Label75.TabIndex = 149
        Me.Label75.Text = "Banco"
        '
        'txtCOBRANCA_CEP
        '
        Me.txtCOBRANCA_CEP.Enabled = False
        Me.txtCOBRANCA_CEP.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.txtCOBRANCA_CEP.Location = New System.Drawing.Point(176, 240)
        Me.txtCOBRANCA_CEP.Mask = "#####-###"
        Me.txtCOBRANCA_CEP.Name = "txtCOBRANCA_CEP"
        Me.txtCOBRANCA_CEP.Size = New System.Drawing.Size(74, 21)
        Me.txtCOBRANCA_CEP.TabIndex = 5
        Me.txtCOBRANCA_CEP.TextMaskFormat = System.Windows.Forms.MaskFormat.IncludePromptAndLiterals
        Me.txtCOBRANCA_CEP.ValidatingType = GetType(Date)
        '
        'lblCEP_DADOS_COBRANCA
        '
        Me.lblCEP_DADOS_COBRANCA.AutoSize = True
        Me.lblCEP_DADOS_COBRANCA.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCEP_DADOS_COBRANCA.Location = New System.Drawing.Point(36, 247)
        Me.lblCEP_DADOS_COBRANCA.Name = "lblCEP_DADOS_COBRANCA"
        Me.lblCEP_DADOS_COBRANCA.Size = New System.Drawing.Size(30, 13)
        Me.lblCEP_DADOS_COBRANCA.TabIndex = 8
        Me.lblCEP_DADOS_COBRANCA.Text = "CEP"
        '
        'Label47
        '
        Me.Label47.AutoSize = True
        Me.Label47.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label47.Location = New System.Drawing.Point(36, 220)
        Me.Label47.Name = "Label47"
        Me.Label47.Size = New System.Drawing.Size(45, 13)
        Me.Label47.TabIndex = 141
        Me.Label47.Text = "Estado"
        '
        'txtCOBRANCA_ESTADO
        '
        Me.txtCOBRANCA_ESTADO.AutoTab = True
        Me.txtCOBRANCA_ESTADO.Enabled = False
        Me.txtCOBRANCA_ESTADO.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.txtCOBRANCA_ESTADO.Location = New System.Drawing.Point(176, 213)
        Me.txtCOBRANCA_ESTADO.MaxLength = 2
        Me.txtCOBRANCA_ESTADO.Name = "txtCOBRANCA_ESTADO"
        Me.txtCOBRANCA_ESTADO.Size = New System.Drawing.Size(34, 21)
        Me.txtCOBRANCA_ESTADO.TabIndex = 4
        '
        'txtCOBRANCA_CIDADE
        '
        Me.txtCOBRANCA_CIDADE.AutoTab = True
        Me.txtCOBRANCA_CIDADE.Enabled = False
        Me.txtCOBRANCA_CIDADE.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.txtCOBRANCA_CIDADE.Location = New System.Drawing.Point(176, 186)
        Me.txtCOBRANCA_CIDADE.MaxLength = 50
        Me.txtCOBRANCA_CIDADE.Name = "txtCOBRANCA_CIDADE"
        Me.txtCOBRANCA_CIDADE.Size = New System.Drawing.Size(184, 21)
        Me.txtCOBRANCA_CIDADE.TabIndex = 3
        '
        'txtCOBRANCA_BAIRRO
        '
        Me.txtCOBRANCA_BAIRRO.AutoTab = True
        Me.txtCOBRANCA_BAIRRO.Enabled = False
        Me.txtCOBRANCA_BAIRRO.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.txtCOBRANCA_BAIRRO.Location = New System.Drawing.Point(176, 159)
        Me.txtCOBRANCA_BAIRRO.MaxLength = 30
        Me.txtCOBRANCA_BAIRRO.Name = "txtCOBRANCA_BAIRRO"
        Me.txtCOBRANCA_BAIRRO.Size = New System.Drawing.Size(184, 21)
        Me.txtCOBRANCA_BAIRRO.TabIndex = 2
        '
        'txtCOBRANCA_ENDERECO
        '
        Me.txtCOBRANCA_ENDERECO.AutoTab = True
        Me.txtCOBRANCA_ENDERECO.Enabled = False
        Me.txtCOBRANCA_ENDERECO.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.txtCOBRANCA_ENDERECO.Location = New System.Drawing.Point(176, 132)
        Me.txtCOBRANCA_ENDERECO.MaxLength = 100
        Me.txtCOBRANCA_ENDERECO.Name = "txtCOBRANCA_ENDERECO"
        Me.txtCOBRANCA_ENDERECO.Size = New System.Drawing.Size(184, 21)
        Me.txtCOBRANCA_ENDERECO.TabIndex = 1
        '
        'Label41
        '
        Me.Label41.AutoSize = True
        Me.Label41.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label41.Location = New System.Drawing.Point(36, 166)
        Me.Label41.Name = "Label41"
        Me.Label41.Size = New System.Drawing.Size(42, 13)
        Me.Label41.TabIndex = 4
        Me.Label41.Text = "Bairro"
        '
        'Label40
        '
        Me.Label40.AutoSize = True
        Me.Label40.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label40.Location = New System.Drawing.Point(36, 193)
        Me.Label40.Name = "Label40"
        Me.Label40.Size = New System.Drawing.Size(47, 13)
        Me.Label40.TabIndex = 6
        Me.Label40.Text = "Cidade"
        '
        'Label39
        '
        Me.Label39.AutoSize = True
        Me.Label39.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label39.Location = New System.Drawing.Point(36, 139)
        Me.Label39.Name = "Label39"
        Me.Label39.Size = New System.Drawing.Size(60, 13)
        Me.Label39.TabIndex = 2
        Me.Label39.Text = "Endereço"
        '
        'chkUSAR_ENDERECO_COBRANCA
        '
        Me.chkUSAR_ENDERECO_COBRANCA.AutoSize = True
        Me.chkUSAR_ENDERECO_COBRANCA.CheckAlign = System.Drawing.ContentAlignment.TopLeft
        Me.chkUSAR_ENDERECO_COBRANCA.Location = New System.Drawing.Point(15, 109)
        Me.chkUSAR_ENDERECO_COBRANCA.Name = "chkUSAR_ENDERECO_COBRANCA"
        Me.chkUSAR_ENDERECO_COBRANCA.Size = New System.Drawing.Size(245, 17)
        Me.chkUSAR_ENDERECO_COBRANCA.TabIndex = 133
        Me.chkUSAR_ENDERECO_COBRANCA.TabStop = False
        Me.chkUSAR_ENDERECO_COBRANCA.Text = "Usar endereço especial para cobrança"
        Me.chkUSAR_ENDERECO_COBRANCA.UseVisualStyleBackColor = True
        '
        'cboCONTA_BOLETO
        '
        Me.cboCONTA_BOLETO.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboCONTA_BOLETO.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Append
        Me.cboCONTA_BOLETO.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cboCONTA_BOLETO.Enabled = False
        Me.cboCONTA_BOLETO.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.cboCONTA_BOLETO.FormattingEnabled = True
        Me.cboCONTA_BOLETO.Location = New System.Drawing.Point(176, 65)
        Me.cboCONTA_BOLETO.MaxLength = 50
        Me.cboCONTA_BOLETO.Name = "cboCONTA_BOLETO"
        Me.cboCONTA_BOLETO.Size = New System.Drawing.Size(257, 21)
        Me.cboCONTA_BOLETO.TabIndex = 0
        '
        'Label31
        '
        Me.Label31.AutoSize = True
        Me.Label31.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label31.Location = New System.Drawing.Point(36, 72)
        Me.Label31.Name = "Label31"
        Me.Label31.Size = New System.Drawing.Size(110, 13)
        Me.Label31.TabIndex = 0
        Me.Label31.Text = "Conta para boleto"
        '
        'Label53
        '
        Me.Label53.AutoSize = True
        Me.Label53.BackColor = System.Drawing.Color.Transparent
        Me.Label53.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label53.Location = New System.Drawing.Point(12, 12)
        Me.Label53.Name = "Label53"
        Me.Label53.Size = New System.Drawing.Size(132, 13)
        Me.Label53.TabIndex = 130
        Me.Label53.Text = "Dados de Cobrança"
        '
        'btnFECHAR_COBRANCA
        '
        Me.btnFECHAR_COBRANCA.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnFECHAR_COBRANCA.Location = New System.Drawing.Point(358, 503)
        Me.btnFECHAR_COBRANCA.Name = "btnFECHAR_COBRANCA"
        Me.btnFECHAR_COBRANCA.Size = New System.Drawing.Size(75, 20)
        Me.btnFECHAR_COBRANCA.TabIndex = 14
        Me.btnFECHAR_COBRANCA.Text = "Fechar"
        Me.btnFECHAR_COBRANCA.UseVisualStyleBackColor = True
        '
        'chkGERAR_AUTO_COBRANCA
        '
        Me.chkGERAR_AUTO_COBRANCA.AutoSize = True
        Me.chkGERAR_AUTO_COBRANCA.CheckAlign = System.Drawing.ContentAlignment.TopLeft
        Me.chkGERAR_AUTO_COBRANCA.Location = New System.Drawing.Point(15, 41)
        Me.chkGERAR_AUTO_COBRANCA.Name = "chkGERAR_AUTO_COBRANCA"
        Me.chkGERAR_AUTO_COBRANCA.Size = New System.Drawing.Size(372, 17)
        Me.chkGERAR_AUTO_COBRANCA.TabIndex = 34
        Me.chkGERAR_AUTO_COBRANCA.TabStop = False
        Me.chkGERAR_AUTO_COBRANCA.Text = "Gerar boleto automaticamente para cobranças desta pessoa"
        Me.chkGERAR_AUTO_COBRANCA.UseVisualStyleBackColor = True
        '
        'btnCANCELAR
        '
        Me.btnCANCELAR.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnCANCELAR.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnCANCELAR.Location = New System.Drawing.Point(107, 521)
        Me.btnCANCELAR.Name = "btnCANCELAR"
        Me.btnCANCELAR.Size = New System.Drawing.Size(84, 20)
        Me.btnCANCELAR.TabIndex = 2
        Me.btnCANCELAR.Text = "Cancelar"
        Me.btnCANCELAR.UseVisualStyleBackColor = True
        '
        'btnCONCLUIR
        '
        Me.btnCONCLUIR.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnCONCLUIR.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnCONCLUIR.Location = New System.Drawing.Point(21, 521)
        Me.btnCONCLUIR.Name = "btnCONCLUIR"
        Me.btnCONCLUIR.Size = New System.Drawing.Size(84, 20)
        Me.btnCONCLUIR.TabIndex = 1
        Me.btnCONCLUIR.Text = "Concluir"
        Me.btnCONCLUIR.UseVisualStyleBackColor = True
        '
        'btnHELP
        '
        Me.btnHELP.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnHELP.BackColor = System.Drawing.Color.Transparent
        Me.btnHELP.FlatAppearance.BorderSize = 0
        Me.btnHELP.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(CType(CType(144, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(232, Byte), Integer))
        Me.btnHELP.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(216, Byte), Integer), CType(CType(232, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.btnHELP.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnHELP.Image = My.Resources.Resources.iHELP_P
        Me.btnHELP.Location = New System.Drawing.Point(847, 23)
        Me.btnHELP.Name = "btnHELP"
        Me.btnHELP.Size = New System.Drawing.Size(21, 21)
        Me.btnHELP.TabIndex = 163
        Me.btnHELP.TabStop = False
        Me.ToolTipPessoas.SetToolTip(Me.btnHELP, "Conteúdo de ajuda sobre esta tela")
        Me.btnHELP.UseVisualStyleBackColor = False
        '
        'pnlOPT_FOTO
        '
        Me.pnlOPT_FOTO.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(246, Byte), Integer))
        Me.pnlOPT_FOTO.Controls.Add(Me.cmdFOTO_CANCELAR)
        Me.pnlOPT_FOTO.Controls.Add(Me.Label55)
        Me.pnlOPT_FOTO.Controls.Add(Me.cmdFOTO_OK)
        Me.pnlOPT_FOTO.Controls.Add(Me.optFOTO_ARQUIVO)
        Me.pnlOPT_FOTO.Controls.Add(Me.optFOTO_WEBCAM)
        Me.pnlOPT_FOTO.Location = New System.Drawing.Point(819, 532)
        Me.pnlOPT_FOTO.Name = "pnlOPT_FOTO"
        Me.pnlOPT_FOTO.Size = New System.Drawing.Size(239, 127)
        Me.pnlOPT_FOTO.TabIndex = 152
        Me.pnlOPT_FOTO.Visible = False
        '
        'cmdFOTO_CANCELAR
        '
        Me.cmdFOTO_CANCELAR.Location = New System.Drawing.Point(96, 93)
        Me.cmdFOTO_CANCELAR.Name = "cmdFOTO_CANCELAR"
        Me.cmdFOTO_CANCELAR.Size = New System.Drawing.Size(75, 20)
        Me.cmdFOTO_CANCELAR.TabIndex = 28
        Me.cmdFOTO_CANCELAR.Text = "Cancelar"
        Me.cmdFOTO_CANCELAR.UseVisualStyleBackColor = True
        '
        'Label55
        '
        Me.Label55.AutoSize = True
        Me.Label55.BackColor = System.Drawing.Color.Transparent
        Me.Label55.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label55.Location = New System.Drawing.Point(12, 13)
        Me.Label55.Name = "Label55"
        Me.Label55.Size = New System.Drawing.Size(182, 13)
        Me.Label55.TabIndex = 27
        Me.Label55.Text = "Selecione a origem da foto"
        '
        'cmdFOTO_OK
        '
        Me.cmdFOTO_OK.Location = New System.Drawing.Point(15, 93)
        Me.cmdFOTO_OK.Name = "cmdFOTO_OK"
        Me.cmdFOTO_OK.Size = New System.Drawing.Size(75, 20)
        Me.cmdFOTO_OK.TabIndex = 2
        Me.cmdFOTO_OK.Text = "OK"
        Me.cmdFOTO_OK.UseVisualStyleBackColor = True
        '
        'optFOTO_ARQUIVO
        '
        Me.optFOTO_ARQUIVO.AutoSize = True
        Me.optFOTO_ARQUIVO.Location = New System.Drawing.Point(15, 62)
        Me.optFOTO_ARQUIVO.Name = "optFOTO_ARQUIVO"
        Me.optFOTO_ARQUIVO.Size = New System.Drawing.Size(179, 17)
        Me.optFOTO_ARQUIVO.TabIndex = 1
        Me.optFOTO_ARQUIVO.TabStop = True
        Me.optFOTO_ARQUIVO.Text = "Usar uma imagem já salva"
        Me.optFOTO_ARQUIVO.UseVisualStyleBackColor = True
        '
        'optFOTO_WEBCAM
        '
        Me.optFOTO_WEBCAM.AutoSize = True
        Me.optFOTO_WEBCAM.Checked = True
        Me.optFOTO_WEBCAM.Location = New System.Drawing.Point(15, 40)
        Me.optFOTO_WEBCAM.Name = "optFOTO_WEBCAM"
        Me.optFOTO_WEBCAM.Size = New System.Drawing.Size(196, 17)
        Me.optFOTO_WEBCAM.TabIndex = 0
        Me.optFOTO_WEBCAM.TabStop = True
        Me.optFOTO_WEBCAM.Text = "Capturar foto de uma câmera"
        Me.optFOTO_WEBCAM.UseVisualStyleBackColor = True
        '
        'pnlVARIOS_NUMEROS
        '
        Me.pnlVARIOS_NUMEROS.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(246, Byte), Integer))
        Me.pnlVARIOS_NUMEROS.Controls.Add(Me.pnlADD_NUMERO)
        Me.pnlVARIOS_NUMEROS.Controls.Add(Me.dgvVARIOS_NUMEROS)
        Me.pnlVARIOS_NUMEROS.Controls.Add(Me.btnADICIONAR_NUMERO)
        Me.pnlVARIOS_NUMEROS.Controls.Add(Me.btnREMOVER_NUMERO)
        Me.pnlVARIOS_NUMEROS.Controls.Add(Me.btnFECHAR_NUMEROS)
        Me.pnlVARIOS_NUMEROS.Controls.Add(Me.Label86)
        Me.pnlVARIOS_NUMEROS.Location = New System.Drawing.Point(856, 525)
        Me.pnlVARIOS_NUMEROS.Name = "pnlVARIOS_NUMEROS"
        Me.pnlVARIOS_NUMEROS.Size = New System.Drawing.Size(563, 366)
        Me.pnlVARIOS_NUMEROS.TabIndex = 170
        Me.pnlVARIOS_NUMEROS.Visible = False
        '
        'pnlADD_NUMERO
        '
        Me.pnlADD_NUMERO.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(246, Byte), Integer))
        Me.pnlADD_NUMERO.Controls.Add(Me.btnOK_NUMERO)
        Me.pnlADD_NUMERO.Controls.Add(Me.Label56)
        Me.pnlADD_NUMERO.Controls.Add(Me.txtNUMERO)
        Me.pnlADD_NUMERO.Controls.Add(Me.cboNIVEL_NUMERO)
        Me.pnlADD_NUMERO.Controls.Add(Me.Label82)
        Me.pnlADD_NUMERO.Controls.Add(Me.cboPROC_LIBERADO_NUM)
        Me.pnlADD_NUMERO.Controls.Add(Me.Label83)
        Me.pnlADD_NUMERO.Controls.Add(Me.cboPROC_NEGADO_NUM)
        Me.pnlADD_NUMERO.Controls.Add(Me.Label84)
        Me.pnlADD_NUMERO.Controls.Add(Me.btnCANCELAR_NUMERO)
        Me.pnlADD_NUMERO.Controls.Add(Me.Label85)
        Me.pnlADD_NUMERO.Location = New System.Drawing.Point(51, 86)
        Me.pnlADD_NUMERO.Name = "pnlADD_NUMERO"
        Me.pnlADD_NUMERO.Size = New System.Drawing.Size(367, 185)
        Me.pnlADD_NUMERO.TabIndex = 158
        Me.pnlADD_NUMERO.Visible = False
        '
        'btnOK_NUMERO
        '
        Me.btnOK_NUMERO.Location = New System.Drawing.Point(197, 152)
        Me.btnOK_NUMERO.Name = "btnOK_NUMERO"
        Me.btnOK_NUMERO.Size = New System.Drawing.Size(75, 20)
        Me.btnOK_NUMERO.TabIndex = 8
        Me.btnOK_NUMERO.Text = "OK"
        Me.btnOK_NUMERO.UseVisualStyleBackColor = True
        '
        'Label56
        '
        Me.Label56.AutoSize = True
        Me.Label56.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label56.Location = New System.Drawing.Point(8, 46)
        Me.Label56.Name = "Label56"
        Me.Label56.Size = New System.Drawing.Size(52, 13)
        Me.Label56.TabIndex = 0
        Me.Label56.Text = "Número"
        '
        'txtNUMERO
        '
        Me.txtNUMERO.AutoTab = True
        Me.txtNUMERO.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.txtNUMERO.Location = New System.Drawing.Point(146, 39)
        Me.txtNUMERO.MaxLength = 20
        Me.txtNUMERO.Name = "txtNUMERO"
        Me.txtNUMERO.Size = New System.Drawing.Size(127, 21)
        Me.txtNUMERO.TabIndex = 1
        '
        'cboNIVEL_NUMERO
        '
        Me.cboNIVEL_NUMERO.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Append
        Me.cboNIVEL_NUMERO.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cboNIVEL_NUMERO.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.cboNIVEL_NUMERO.FormattingEnabled = True
        Me.cboNIVEL_NUMERO.Location = New System.Drawing.Point(146, 66)
        Me.cboNIVEL_NUMERO.MaxLength = 50
        Me.cboNIVEL_NUMERO.Name = "cboNIVEL_NUMERO"
        Me.cboNIVEL_NUMERO.Size = New System.Drawing.Size(208, 21)
        Me.cboNIVEL_NUMERO.TabIndex = 3
        '
        'Label82
        '
        Me.Label82.AutoSize = True
        Me.Label82.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label82.Location = New System.Drawing.Point(8, 73)
        Me.Label82.Name = "Label82"
        Me.Label82.Size = New System.Drawing.Size(97, 13)
        Me.Label82.TabIndex = 2
        Me.Label82.Text = "Nível de Acesso"
        '
        'cboPROC_LIBERADO_NUM
        '
        Me.cboPROC_LIBERADO_NUM.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Append
        Me.cboPROC_LIBERADO_NUM.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cboPROC_LIBERADO_NUM.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.cboPROC_LIBERADO_NUM.FormattingEnabled = True
        Me.cboPROC_LIBERADO_NUM.Location = New System.Drawing.Point(146, 93)
        Me.cboPROC_LIBERADO_NUM.MaxLength = 50
        Me.cboPROC_LIBERADO_NUM.Name = "cboPROC_LIBERADO_NUM"
        Me.cboPROC_LIBERADO_NUM.Size = New System.Drawing.Size(208, 21)
        Me.cboPROC_LIBERADO_NUM.TabIndex = 5
        '
        'Label83
        '
        Me.Label83.AutoSize = True
        Me.Label83.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label83.Location = New System.Drawing.Point(8, 100)
        Me.Label83.Name = "Label83"
        Me.Label83.Size = New System.Drawing.Size(111, 13)
        Me.Label83.TabIndex = 4
        Me.Label83.Text = "Processo Liberado"
        '
        'cboPROC_NEGADO_NUM
        '
        Me.cboPROC_NEGADO_NUM.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Append
        Me.cboPROC_NEGADO_NUM.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cboPROC_NEGADO_NUM.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.cboPROC_NEGADO_NUM.FormattingEnabled = True
        Me.cboPROC_NEGADO_NUM.Location = New System.Drawing.Point(146, 120)
        Me.cboPROC_NEGADO_NUM.MaxLength = 50
        Me.cboPROC_NEGADO_NUM.Name = "cboPROC_NEGADO_NUM"
        Me.cboPROC_NEGADO_NUM.Size = New System.Drawing.Size(208, 21)
        Me.cboPROC_NEGADO_NUM.TabIndex = 7
        '
        'Label84
        '
        Me.Label84.AutoSize = True
        Me.Label84.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label84.Location = New System.Drawing.Point(8, 129)
        Me.Label84.Name = "Label84"
        Me.Label84.Size = New System.Drawing.Size(105, 13)
        Me.Label84.TabIndex = 6
        Me.Label84.Text = "Processo Negado"
        '
        'btnCANCELAR_NUMERO
        '
        Me.btnCANCELAR_NUMERO.Location = New System.Drawing.Point(278, 152)
        Me.btnCANCELAR_NUMERO.Name = "btnCANCELAR_NUMERO"
        Me.btnCANCELAR_NUMERO.Size = New System.Drawing.Size(75, 20)
        Me.btnCANCELAR_NUMERO.TabIndex = 9
        Me.btnCANCELAR_NUMERO.Text = "Cancelar"
        Me.btnCANCELAR_NUMERO.UseVisualStyleBackColor = True
        '
        'Label85
        '
        Me.Label85.AutoSize = True
        Me.Label85.BackColor = System.Drawing.Color.Transparent
        Me.Label85.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label85.Location = New System.Drawing.Point(8, 12)
        Me.Label85.Name = "Label85"
        Me.Label85.Size = New System.Drawing.Size(211, 13)
        Me.Label85.TabIndex = 27
        Me.Label85.Text = "Número Identificador Adicional"
        '
        'dgvVARIOS_NUMEROS
        '
        Me.dgvVARIOS_NUMEROS.AccessibleRole = System.Windows.Forms.AccessibleRole.None
        Me.dgvVARIOS_NUMEROS.AllowUserToAddRows = False
        Me.dgvVARIOS_NUMEROS.AllowUserToDeleteRows = False
        Me.dgvVARIOS_NUMEROS.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dgvVARIOS_NUMEROS.BackgroundColor = System.Drawing.Color.White
        Me.dgvVARIOS_NUMEROS.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.dgvVARIOS_NUMEROS.CellBorderStyle = System.Windows.Forms.DataGridViewCellBorderStyle.SingleHorizontal
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle1.BackColor = System.Drawing.Color.Navy
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.Color.White
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvVARIOS_NUMEROS.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle1
        Me.dgvVARIOS_NUMEROS.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvVARIOS_NUMEROS.Cursor = System.Windows.Forms.Cursors.Default
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle2.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle2.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(201, Byte), Integer), CType(CType(214, Byte), Integer), CType(CType(231, Byte), Integer))
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgvVARIOS_NUMEROS.DefaultCellStyle = DataGridViewCellStyle2
        Me.dgvVARIOS_NUMEROS.GridColor = System.Drawing.Color.FromArgb(CType(CType(201, Byte), Integer), CType(CType(214, Byte), Integer), CType(CType(231, Byte), Integer))
        Me.dgvVARIOS_NUMEROS.Location = New System.Drawing.Point(10, 33)
        Me.dgvVARIOS_NUMEROS.MultiSelect = False
        Me.dgvVARIOS_NUMEROS.Name = "dgvVARIOS_NUMEROS"
        Me.dgvVARIOS_NUMEROS.RowHeadersVisible = False
        Me.dgvVARIOS_NUMEROS.RowTemplate.DefaultCellStyle.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dgvVARIOS_NUMEROS.RowTemplate.DefaultCellStyle.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.dgvVARIOS_NUMEROS.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvVARIOS_NUMEROS.ShowCellErrors = False
        Me.dgvVARIOS_NUMEROS.ShowCellToolTips = False
        Me.dgvVARIOS_NUMEROS.ShowEditingIcon = False
        Me.dgvVARIOS_NUMEROS.ShowRowErrors = False
        Me.dgvVARIOS_NUMEROS.Size = New System.Drawing.Size(541, 295)
        Me.dgvVARIOS_NUMEROS.TabIndex = 44
        '
        'btnADICIONAR_NUMERO
        '
        Me.btnADICIONAR_NUMERO.Location = New System.Drawing.Point(314, 334)
        Me.btnADICIONAR_NUMERO.Name = "btnADICIONAR_NUMERO"
        Me.btnADICIONAR_NUMERO.Size = New System.Drawing.Size(75, 20)
        Me.btnADICIONAR_NUMERO.TabIndex = 0
        Me.btnADICIONAR_NUMERO.Text = "Adicionar"
        Me.btnADICIONAR_NUMERO.UseVisualStyleBackColor = True
        '
        'btnREMOVER_NUMERO
        '
        Me.btnREMOVER_NUMERO.Location = New System.Drawing.Point(395, 334)
        Me.btnREMOVER_NUMERO.Name = "btnREMOVER_NUMERO"
        Me.btnREMOVER_NUMERO.Size = New System.Drawing.Size(75, 20)
        Me.btnREMOVER_NUMERO.TabIndex = 1
        Me.btnREMOVER_NUMERO.Text = "Remover"
        Me.btnREMOVER_NUMERO.UseVisualStyleBackColor = True
        '
        'btnFECHAR_NUMEROS
        '
        Me.btnFECHAR_NUMEROS.Location = New System.Drawing.Point(476, 334)
        Me.btnFECHAR_NUMEROS.Name = "btnFECHAR_NUMEROS"
        Me.btnFECHAR_NUMEROS.Size = New System.Drawing.Size(75, 20)
        Me.btnFECHAR_NUMEROS.TabIndex = 2
        Me.btnFECHAR_NUMEROS.Text = "Fechar"
        Me.btnFECHAR_NUMEROS.UseVisualStyleBackColor = True
        '
        'Label86
        '
        Me.Label86.BackColor = System.Drawing.Color.Transparent
        Me.Label86.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label86.Location = New System.Drawing.Point(7, 13)
        Me.Label86.Name = "Label86"
        Me.Label86.Size = New System.Drawing.Size(425, 18)
        Me.Label86.TabIndex = 46
        Me.Label86.Text = "Vários Números Identificadores"
        '
        'frmPESSOA_DADOS
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(246, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(880, 553)
        Me.Controls.Add(Me.pnlVARIOS_NUMEROS)
        Me.Controls.Add(Me.pnlCOBRANCA)
        Me.Controls.Add(Me.pnlEXTRAS)
        Me.Controls.Add(Me.pnlADICIONAIS)
        Me.Controls.Add(Me.pnlPROCESSO)
        Me.Controls.Add(Me.pnlOPT_FOTO)
        Me.Controls.Add(Me.pnlPROVISORIO)
        Me.Controls.Add(Me.btnCANCELAR)
        Me.Controls.Add(Me.btnCONCLUIR)
        Me.Controls.Add(Me.mc)
        Me.Controls.Add(Me.lblSTATUS)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.PictureBox1)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.btnHELP)
        Me.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.Name = "frmPESSOA_DADOS"
        Me.Text = "Cadastro de"
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlUSUARIOS.ResumeLayout(False)
        Me.pnlUSUARIOS.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.pnlMIFARE.ResumeLayout(False)
        Me.pnlMIFARE.PerformLayout()
        CType(Me.imgFOTO, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlEXTRAS.ResumeLayout(False)
        Me.pnlEXTRAS.PerformLayout()
        CType(Me.PictureBox3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlPROCESSO.ResumeLayout(False)
        Me.pnlPROCESSO.PerformLayout()
        Me.pnlPROVISORIO.ResumeLayout(False)
        Me.pnlPROVISORIO.PerformLayout()
        Me.pnlADICIONAIS.ResumeLayout(False)
        Me.pnlADICIONAIS.PerformLayout()
        Me.pnlHENRY7X.ResumeLayout(False)
        Me.pnlHENRY7X.PerformLayout()
        Me.pnlCOBRANCA.ResumeLayout(False)
        Me.pnlCOBRANCA.PerformLayout()
        Me.pnlOPT_FOTO.ResumeLayout(False)
        Me.pnlOPT_FOTO.PerformLayout()
        Me.pnlVARIOS_NUMEROS.ResumeLayout(False)
        Me.pnlADD_NUMERO.ResumeLayout(False)
        Me.pnlADD_NUMERO.PerformLayout()
        CType(Me.dgvVARIOS_NUMEROS, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
