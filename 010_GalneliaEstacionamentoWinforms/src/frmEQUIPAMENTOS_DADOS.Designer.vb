Partial Class frmEQUIPAMENTOS_DADOS
    Inherits System.Windows.Forms.Form

    'OBSERVAÇÃO: o procedimento a seguir é exigido pelo Windows Form Designer
    'Ele pode ser modificado usando o Windows Form Designer.  
    'Não o modifique usando o editor de códigos.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmEQUIPAMENTOS_DADOS))
        Me.Label1 = New System.Windows.Forms.Label()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.Panel1 = New Galnelia.ControlsNet.secPANEL()
        Me.chkDESATIVADO = New System.Windows.Forms.CheckBox()
        Me.cboAMBIENTE = New Galnelia.ControlsNet.secCOMBOBOX()
        Me.lnkPROCESSOS = New System.Windows.Forms.LinkLabel()
        Me.lblVERSAO = New System.Windows.Forms.Label()
        Me.lnkDIGITAIS = New System.Windows.Forms.LinkLabel()
        Me.cboVERSAO = New Galnelia.ControlsNet.secCOMBOBOX()
        Me.lnkCONFIG = New System.Windows.Forms.LinkLabel()
        Me.lnkCONSISTENCIA = New System.Windows.Forms.LinkLabel()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.cboVELOCIDADE = New Galnelia.ControlsNet.secCOMBOBOX()
        Me.lblVELOCIDADE = New System.Windows.Forms.Label()
        Me.chkONLINE = New System.Windows.Forms.CheckBox()
        Me.lnkOPCOES = New System.Windows.Forms.LinkLabel()
        Me.cboCOMUNICACAO = New Galnelia.ControlsNet.secCOMBOBOX()
        Me.cboMODELO = New Galnelia.ControlsNet.secCOMBOBOX()
        Me.txtDESCRICAO = New Galnelia.ControlsNet.secTEXT()
        Me.pnlUSUARIOS = New System.Windows.Forms.Panel()
        Me.txtALTERADO = New Galnelia.ControlsNet.secTEXT()
        Me.txtINCLUIDO = New Galnelia.ControlsNet.secTEXT()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.txtCODIGO = New Galnelia.ControlsNet.secTEXT()
        Me.txtIP = New Galnelia.ControlsNet.secTEXT()
        Me.txtPORTA = New Galnelia.ControlsNet.secTEXT()
        Me.chkCATRACA = New System.Windows.Forms.CheckBox()
        Me.lblIP = New System.Windows.Forms.Label()
        Me.lblPORTA = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.chkREPORTAREVENTOSONLINE = New System.Windows.Forms.CheckBox()
        Me.pnlCONSISTENCIA = New Galnelia.ControlsNet.secPANEL()
        Me.mskFECHAMENTO = New Galnelia.ControlsNet.secMASKED()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.chkUSAR_FECHAMENTO = New System.Windows.Forms.CheckBox()
        Me.chkEXIGIR_PRIMEIRO_ACESSO = New System.Windows.Forms.CheckBox()
        Me.btnDESMARCAR = New Galnelia.ControlsNet.secFLATBOTAO()
        Me.btnMARCAR = New Galnelia.ControlsNet.secFLATBOTAO()
        Me.lstEQUIPAMENTOS = New System.Windows.Forms.CheckedListBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.chkATIVAR = New System.Windows.Forms.CheckBox()
        Me.btnFECHAR = New Galnelia.ControlsNet.secBOTAO()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.pnlOPCOES = New Galnelia.ControlsNet.secPANEL()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.chkCONTROLARTICKETESTACIONAMENTO = New System.Windows.Forms.CheckBox()
        Me.cboTIPO_VEICULO = New Galnelia.ControlsNet.secCOMBOBOX()
        Me.chkCOMUNICAR_SERVIDOR = New System.Windows.Forms.CheckBox()
        Me.cboCAMERA = New Galnelia.ControlsNet.secCOMBOBOX()
        Me.chkDRV_CAMERA = New System.Windows.Forms.CheckBox()
        Me.txtTEMPO_MSG = New Galnelia.ControlsNet.secTEXT()
        Me.lblTEMPO_MSG = New System.Windows.Forms.Label()
        Me.cmbIGNORAR_REGS = New Galnelia.ControlsNet.secCOMBOBOX()
        Me.chkIGNORAR_REGS = New System.Windows.Forms.CheckBox()
        Me.chkSENHA = New System.Windows.Forms.CheckBox()
        Me.chkLADO = New System.Windows.Forms.CheckBox()
        Me.chkGIRO = New System.Windows.Forms.CheckBox()
        Me.btnFECHAR_OP = New Galnelia.ControlsNet.secBOTAO()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.btnCANCELAR = New Galnelia.ControlsNet.secBOTAO()
        Me.btnCONCLUIR = New Galnelia.ControlsNet.secBOTAO()
        Me.lblSTATUS = New System.Windows.Forms.Label()
        Me.ToolTip = New System.Windows.Forms.ToolTip(Me.components)
        Me.btnHELP = New Galnelia.ControlsNet.secFLATBOTAO()
        Me.pnlPROCESSO = New Galnelia.ControlsNet.secPANEL()
        Me.cboPROC_DESCONECTADO = New Galnelia.ControlsNet.secCOMBOBOX()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.cboPROC_CONECTADO = New Galnelia.ControlsNet.secCOMBOBOX()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.cboPROC_LIBERADO = New Galnelia.ControlsNet.secCOMBOBOX()
        Me.Label66 = New System.Windows.Forms.Label()
        Me.cboPROC_NEGADO = New Galnelia.ControlsNet.secCOMBOBOX()
        Me.Label67 = New System.Windows.Forms.Label()
        Me.cmdPROC_FECHAR = New Galnelia.ControlsNet.secBOTAO()
        Me.Label65 = New System.Windows.Forms.Label()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        Me.pnlUSUARIOS.SuspendLayout()
        Me.pnlCONSISTENCIA.SuspendLayout()
        Me.pnlOPCOES.SuspendLayout()
        Me.pnlPROCESSO.SuspendLayout()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Verdana", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(50, 26)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(137, 18)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Equipamentos |"
        '
        'PictureBox1
        '
        Me.PictureBox1.BackColor = System.Drawing.Color.Transparent
        Me.PictureBox1.Image = My.Resources.Resources.iEQUIPS
        Me.PictureBox1.Location = New System.Drawing.Point(12, 12)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(32, 32)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.PictureBox1.TabIndex = 0
        Me.PictureBox1.TabStop = False
        '
        'Panel1
        '
        Me.Panel1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel1.BackColor = System.Drawing.Color.White
        Me.Panel1.Controls.Add(Me.chkDESATIVADO)
        Me.Panel1.Controls.Add(Me.cboAMBIENTE)
        Me.Panel1.Controls.Add(Me.lnkPROCESSOS)
        Me.Panel1.Controls.Add(Me.lblVERSAO)
        Me.Panel1.Controls.Add(Me.lnkDIGITAIS)
        Me.Panel1.Controls.Add(Me.cboVERSAO)
        Me.Panel1.Controls.Add(Me.lnkCONFIG)
        Me.Panel1.Controls.Add(Me.lnkCONSISTENCIA)
        Me.Panel1.Controls.Add(Me.Label11)
        Me.Panel1.Controls.Add(Me.cboVELOCIDADE)
        Me.Panel1.Controls.Add(Me.lblVELOCIDADE)
        Me.Panel1.Controls.Add(Me.chkONLINE)
        Me.Panel1.Controls.Add(Me.lnkOPCOES)
        Me.Panel1.Controls.Add(Me.cboCOMUNICACAO)
        Me.Panel1.Controls.Add(Me.cboMODELO)
        Me.Panel1.Controls.Add(Me.txtDESCRICAO)
        Me.Panel1.Controls.Add(Me.pnlUSUARIOS)
        Me.Panel1.Controls.Add(Me.txtCODIGO)
        Me.Panel1.Controls.Add(Me.txtIP)
        Me.Panel1.Controls.Add(Me.txtPORTA)
        Me.Panel1.Controls.Add(Me.chkCATRACA)
        Me.Panel1.Controls.Add(Me.lblIP)
        Me.Panel1.Controls.Add(Me.lblPORTA)
        Me.Panel1.Controls.Add(Me.Label9)
        Me.Panel1.Controls.Add(Me.Label10)
        Me.Panel1.Controls.Add(Me.Label4)
        Me.Panel1.Controls.Add(Me.Label2)
        Me.Panel1.Controls.Add(Me.Label5)
        Me.Panel1.Controls.Add(Me.Label6)
        Me.Panel1.Controls.Add(Me.chkREPORTAREVENTOSONLINE)
        Me.Panel1.Location = New System.Drawing.Point(12, 50)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(763, 420)
        Me.Panel1.TabIndex = 2
        '
        'chkDESATIVADO
        '
        Me.chkDESATIVADO.AutoSize = True
        Me.chkDESATIVADO.Location = New System.Drawing.Point(422, 75)
        Me.chkDESATIVADO.Name = "chkDESATIVADO"
        Me.chkDESATIVADO.Size = New System.Drawing.Size(166, 17)
        Me.chkDESATIVADO.TabIndex = 133
        Me.chkDESATIVADO.Text = "Equipamento desativado"
        Me.chkDESATIVADO.UseVisualStyleBackColor = True
        '
        'cboAMBIENTE
        '
        Me.cboAMBIENTE.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Append
        Me.cboAMBIENTE.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cboAMBIENTE.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.cboAMBIENTE.FormattingEnabled = True
        Me.cboAMBIENTE.Location = New System.Drawing.Point(114, 318)
        Me.cboAMBIENTE.MaxLength = 20
        Me.cboAMBIENTE.Name = "cboAMBIENTE"
        Me.cboAMBIENTE.Size = New System.Drawing.Size(255, 21)
        Me.cboAMBIENTE.TabIndex = 19
        '
        'lnkPROCESSOS
        '
        Me.lnkPROCESSOS.AutoSize = True
        Me.lnkPROCESSOS.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lnkPROCESSOS.Location = New System.Drawing.Point(563, 227)
        Me.lnkPROCESSOS.Name = "lnkPROCESSOS"
        Me.lnkPROCESSOS.Size = New System.Drawing.Size(64, 13)
        Me.lnkPROCESSOS.TabIndex = 26
        Me.lnkPROCESSOS.TabStop = True
        Me.lnkPROCESSOS.Text = "Processos"
        Me.lnkPROCESSOS.Visible = False
        '
        'lblVERSAO
        '
        Me.lblVERSAO.AutoSize = True
        Me.lblVERSAO.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblVERSAO.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.lblVERSAO.Location = New System.Drawing.Point(13, 191)
        Me.lblVERSAO.Name = "lblVERSAO"
        Me.lblVERSAO.Size = New System.Drawing.Size(46, 13)
        Me.lblVERSAO.TabIndex = 8
        Me.lblVERSAO.Text = "Versão"
        '
        'lnkDIGITAIS
        '
        Me.lnkDIGITAIS.AutoSize = True
        Me.lnkDIGITAIS.Enabled = False
        Me.lnkDIGITAIS.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lnkDIGITAIS.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.lnkDIGITAIS.Location = New System.Drawing.Point(563, 207)
        Me.lnkDIGITAIS.Name = "lnkDIGITAIS"
        Me.lnkDIGITAIS.Size = New System.Drawing.Size(62, 13)
        Me.lnkDIGITAIS.TabIndex = 24
        Me.lnkDIGITAIS.TabStop = True
        Me.lnkDIGITAIS.Text = "Biometria"
        '
        'cboVERSAO
        '
        Me.cboVERSAO.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboVERSAO.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.cboVERSAO.FormattingEnabled = True
        Me.cboVERSAO.Location = New System.Drawing.Point(114, 183)
        Me.cboVERSAO.Name = "cboVERSAO"
        Me.cboVERSAO.Size = New System.Drawing.Size(110, 21)
        Me.cboVERSAO.TabIndex = 9
        '
        'lnkCONFIG
        '
        Me.lnkCONFIG.AutoSize = True
        Me.lnkCONFIG.Enabled = False
        Me.lnkCONFIG.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lnkCONFIG.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.lnkCONFIG.Location = New System.Drawing.Point(422, 247)
        Me.lnkCONFIG.Name = "lnkCONFIG"
        Me.lnkCONFIG.Size = New System.Drawing.Size(89, 13)
        Me.lnkCONFIG.TabIndex = 27
        Me.lnkCONFIG.TabStop = True
        Me.lnkCONFIG.Text = "Configurações"
        '
        'lnkCONSISTENCIA
        '
        Me.lnkCONSISTENCIA.AutoSize = True
        Me.lnkCONSISTENCIA.Enabled = False
        Me.lnkCONSISTENCIA.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lnkCONSISTENCIA.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.lnkCONSISTENCIA.Location = New System.Drawing.Point(422, 227)
        Me.lnkCONSISTENCIA.Name = "lnkCONSISTENCIA"
        Me.lnkCONSISTENCIA.Size = New System.Drawing.Size(85, 13)
        Me.lnkCONSISTENCIA.TabIndex = 25
        Me.lnkCONSISTENCIA.TabStop = True
        Me.lnkCONSISTENCIA.Text = "Consistências"
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.Label11.Location = New System.Drawing.Point(13, 326)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(61, 13)
        Me.Label11.TabIndex = 18
        Me.Label11.Text = "Ambiente"
        '
        'cboVELOCIDADE
        '
        Me.cboVELOCIDADE.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboVELOCIDADE.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboVELOCIDADE.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.cboVELOCIDADE.FormattingEnabled = True
        Me.cboVELOCIDADE.Location = New System.Drawing.Point(114, 237)
        Me.cboVELOCIDADE.Name = "cboVELOCIDADE"
        Me.cboVELOCIDADE.Size = New System.Drawing.Size(110, 21)
        Me.cboVELOCIDADE.TabIndex = 13
        '
        'lblVELOCIDADE
        '
        Me.lblVELOCIDADE.AutoSize = True
        Me.lblVELOCIDADE.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblVELOCIDADE.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.lblVELOCIDADE.Location = New System.Drawing.Point(13, 245)
        Me.lblVELOCIDADE.Name = "lblVELOCIDADE"
        Me.lblVELOCIDADE.Size = New System.Drawing.Size(68, 13)
        Me.lblVELOCIDADE.TabIndex = 12
        Me.lblVELOCIDADE.Text = "Velocidade"
        '
        'chkONLINE
        '
        Me.chkONLINE.AutoSize = True
        Me.chkONLINE.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkONLINE.Location = New System.Drawing.Point(422, 179)
        Me.chkONLINE.Name = "chkONLINE"
        Me.chkONLINE.Size = New System.Drawing.Size(143, 17)
        Me.chkONLINE.TabIndex = 21
        Me.chkONLINE.TabStop = False
        Me.chkONLINE.Text = "Comunicação Online"
        Me.chkONLINE.UseVisualStyleBackColor = True
        '
        'lnkOPCOES
        '
        Me.lnkOPCOES.AutoSize = True
        Me.lnkOPCOES.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lnkOPCOES.Location = New System.Drawing.Point(422, 207)
        Me.lnkOPCOES.Name = "lnkOPCOES"
        Me.lnkOPCOES.Size = New System.Drawing.Size(114, 13)
        Me.lnkOPCOES.TabIndex = 23
        Me.lnkOPCOES.TabStop = True
        Me.lnkOPCOES.Text = "Opções avançadas"
        '
        'cboCOMUNICACAO
        '
        Me.cboCOMUNICACAO.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboCOMUNICACAO.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboCOMUNICACAO.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.cboCOMUNICACAO.FormattingEnabled = True
        Me.cboCOMUNICACAO.Location = New System.Drawing.Point(114, 210)
        Me.cboCOMUNICACAO.Name = "cboCOMUNICACAO"
        Me.cboCOMUNICACAO.Size = New System.Drawing.Size(110, 21)
        Me.cboCOMUNICACAO.TabIndex = 11
        '
        'cboMODELO
        '
        Me.cboMODELO.DisplayMember = "1"
        Me.cboMODELO.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboMODELO.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboMODELO.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.cboMODELO.FormattingEnabled = True
        Me.cboMODELO.Location = New System.Drawing.Point(114, 156)
        Me.cboMODELO.Name = "cboMODELO"
        Me.cboMODELO.Size = New System.Drawing.Size(295, 21)
        Me.cboMODELO.TabIndex = 7
        '
        'txtDESCRICAO
        '
        Me.txtDESCRICAO.AutoTab = True
        Me.txtDESCRICAO.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDESCRICAO.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.txtDESCRICAO.Location = New System.Drawing.Point(114, 71)
        Me.txtDESCRICAO.MaxLength = 50
        Me.txtDESCRICAO.Name = "txtDESCRICAO"
        Me.txtDESCRICAO.Size = New System.Drawing.Size(295, 21)
        Me.txtDESCRICAO.TabIndex = 4
        '
        'pnlUSUARIOS
        '
        Me.pnlUSUARIOS.Controls.Add(Me.txtALTERADO)
        Me.pnlUSUARIOS.Controls.Add(Me.txtINCLUIDO)
        Me.pnlUSUARIOS.Controls.Add(Me.Label17)
        Me.pnlUSUARIOS.Controls.Add(Me.Label18)
        Me.pnlUSUARIOS.Location = New System.Drawing.Point(416, 315)
        Me.pnlUSUARIOS.Name = "pnlUSUARIOS"
        Me.pnlUSUARIOS.Size = New System.Drawing.Size(334, 62)
        Me.pnlUSUARIOS.TabIndex = 28
        Me.pnlUSUARIOS.Visible = False
        '
        'txtALTERADO
        '
        Me.txtALTERADO.AutoTab = True
        Me.txtALTERADO.BackColor = System.Drawing.Color.WhiteSmoke
        Me.txtALTERADO.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtALTERADO.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.txtALTERADO.Location = New System.Drawing.Point(122, 27)
        Me.txtALTERADO.Name = "txtALTERADO"
        Me.txtALTERADO.ReadOnly = True
        Me.txtALTERADO.Size = New System.Drawing.Size(208, 21)
        Me.txtALTERADO.TabIndex = 3
        Me.txtALTERADO.TabStop = False
        '
        'txtINCLUIDO
        '
        Me.txtINCLUIDO.AutoTab = True
        Me.txtINCLUIDO.BackColor = System.Drawing.Color.WhiteSmoke
        Me.txtINCLUIDO.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtINCLUIDO.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.txtINCLUIDO.Location = New System.Drawing.Point(122, 0)
        Me.txtINCLUIDO.Name = "txtINCLUIDO"
        Me.txtINCLUIDO.ReadOnly = True
        Me.txtINCLUIDO.Size = New System.Drawing.Size(208, 21)
        Me.txtINCLUIDO.TabIndex = 1
        Me.txtINCLUIDO.TabStop = False
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label17.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.Label17.Location = New System.Drawing.Point(3, 35)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(100, 13)
        Me.Label17.TabIndex = 2
        Me.Label17.Text = "Última alteração"
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label18.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.Label18.Location = New System.Drawing.Point(3, 8)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(75, 13)
        Me.Label18.TabIndex = 0
        Me.Label18.Text = "Incluído por"
        '
        'txtCODIGO
        '
        Me.txtCODIGO.AutoTab = True
        Me.txtCODIGO.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCODIGO.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.txtCODIGO.Location = New System.Drawing.Point(115, 44)
        Me.txtCODIGO.MaxLength = 10
        Me.txtCODIGO.Name = "txtCODIGO"
        Me.txtCODIGO.Size = New System.Drawing.Size(77, 21)
        Me.txtCODIGO.TabIndex = 2
        '
        'txtIP
        '
        Me.txtIP.AutoTab = True
        Me.txtIP.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtIP.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.txtIP.Location = New System.Drawing.Point(114, 291)
        Me.txtIP.MaxLength = 20
        Me.txtIP.Name = "txtIP"
        Me.txtIP.Size = New System.Drawing.Size(110, 21)
        Me.txtIP.TabIndex = 17
        '
        'txtPORTA
        '
        Me.txtPORTA.AutoTab = True
        Me.txtPORTA.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtPORTA.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.txtPORTA.Location = New System.Drawing.Point(114, 264)
        Me.txtPORTA.MaxLength = 3
        Me.txtPORTA.Name = "txtPORTA"
        Me.txtPORTA.Size = New System.Drawing.Size(77, 21)
        Me.txtPORTA.TabIndex = 15
        '
        'chkCATRACA
        '
        Me.chkCATRACA.AutoSize = True
        Me.chkCATRACA.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkCATRACA.Location = New System.Drawing.Point(422, 156)
        Me.chkCATRACA.Name = "chkCATRACA"
        Me.chkCATRACA.Size = New System.Drawing.Size(71, 17)
        Me.chkCATRACA.TabIndex = 20
        Me.chkCATRACA.TabStop = False
        Me.chkCATRACA.Text = "Catraca"
        Me.chkCATRACA.UseVisualStyleBackColor = True
        '
        'lblIP
        '
        Me.lblIP.AutoSize = True
        Me.lblIP.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblIP.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.lblIP.Location = New System.Drawing.Point(13, 299)
        Me.lblIP.Name = "lblIP"
        Me.lblIP.Size = New System.Drawing.Size(76, 13)
        Me.lblIP.TabIndex = 16
        Me.lblIP.Text = "Endereço IP"
        '
        'lblPORTA
        '
        Me.lblPORTA.AutoSize = True
        Me.lblPORTA.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPORTA.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.lblPORTA.Location = New System.Drawing.Point(13, 272)
        Me.lblPORTA.Name = "lblPORTA"
        Me.lblPORTA.Size = New System.Drawing.Size(68, 13)
        Me.lblPORTA.TabIndex = 14
        Me.lblPORTA.Text = "Porta COM"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.Label9.Location = New System.Drawing.Point(13, 218)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(84, 13)
        Me.Label9.TabIndex = 10
        Me.Label9.Text = "Comunicação"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.Label10.Location = New System.Drawing.Point(13, 164)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(94, 13)
        Me.Label10.TabIndex = 6
        Me.Label10.Text = "Marca / Modelo"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Verdana", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(13, 122)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(144, 18)
        Me.Label4.TabIndex = 5
        Me.Label4.Text = "Dados Genéricos"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.Label2.Location = New System.Drawing.Point(13, 79)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(63, 13)
        Me.Label2.TabIndex = 3
        Me.Label2.Text = "Descrição"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.Label5.Location = New System.Drawing.Point(13, 52)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(47, 13)
        Me.Label5.TabIndex = 1
        Me.Label5.Text = "Código"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Verdana", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(13, 13)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(194, 18)
        Me.Label6.TabIndex = 0
        Me.Label6.Text = "Dados de Identificação"
        '
        'chkREPORTAREVENTOSONLINE
        '
        Me.chkREPORTAREVENTOSONLINE.AutoSize = True
        Me.chkREPORTAREVENTOSONLINE.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkREPORTAREVENTOSONLINE.Location = New System.Drawing.Point(422, 179)
        Me.chkREPORTAREVENTOSONLINE.Name = "chkREPORTAREVENTOSONLINE"
        Me.chkREPORTAREVENTOSONLINE.Size = New System.Drawing.Size(165, 17)
        Me.chkREPORTAREVENTOSONLINE.TabIndex = 22
        Me.chkREPORTAREVENTOSONLINE.TabStop = False
        Me.chkREPORTAREVENTOSONLINE.Text = "Reportar Eventos Online"
        Me.chkREPORTAREVENTOSONLINE.UseVisualStyleBackColor = True
        Me.chkREPORTAREVENTOSONLINE.Visible = False
        '
        'pnlCONSISTENCIA
        '
        Me.pnlCONSISTENCIA.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(246, Byte), Integer))
        Me.pnlCONSISTENCIA.Controls.Add(Me.mskFECHAMENTO)
        Me.pnlCONSISTENCIA.Controls.Add(Me.Label15)
        Me.pnlCONSISTENCIA.Controls.Add(Me.chkUSAR_FECHAMENTO)
        Me.pnlCONSISTENCIA.Controls.Add(Me.chkEXIGIR_PRIMEIRO_ACESSO)
        Me.pnlCONSISTENCIA.Controls.Add(Me.btnDESMARCAR)
        Me.pnlCONSISTENCIA.Controls.Add(Me.btnMARCAR)
        Me.pnlCONSISTENCIA.Controls.Add(Me.lstEQUIPAMENTOS)
        Me.pnlCONSISTENCIA.Controls.Add(Me.Label3)
        Me.pnlCONSISTENCIA.Controls.Add(Me.chkATIVAR)
        Me.pnlCONSISTENCIA.Controls.Add(Me.btnFECHAR)
        Me.pnlCONSISTENCIA.Controls.Add(Me.Label7)
        Me.pnlCONSISTENCIA.Location = New System.Drawing.Point(99, 12)
        Me.pnlCONSISTENCIA.Name = "pnlCONSISTENCIA"
        Me.pnlCONSISTENCIA.Size = New System.Drawing.Size(312, 397)
        Me.pnlCONSISTENCIA.TabIndex = 45
        Me.pnlCONSISTENCIA.Visible = False
        '
        'mskFECHAMENTO
        '
        Me.mskFECHAMENTO.Enabled = False
        Me.mskFECHAMENTO.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.mskFECHAMENTO.Location = New System.Drawing.Point(125, 317)
        Me.mskFECHAMENTO.Mask = "##:##:##"
        Me.mskFECHAMENTO.Name = "mskFECHAMENTO"
        Me.mskFECHAMENTO.Size = New System.Drawing.Size(63, 21)
        Me.mskFECHAMENTO.TabIndex = 92
        Me.mskFECHAMENTO.TextMaskFormat = System.Windows.Forms.MaskFormat.IncludePromptAndLiterals
        Me.mskFECHAMENTO.ValidatingType = GetType(Date)
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label15.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.Label15.Location = New System.Drawing.Point(43, 324)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(76, 13)
        Me.Label15.TabIndex = 91
        Me.Label15.Text = "Fechamento"
        Me.Label15.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'chkUSAR_FECHAMENTO
        '
        Me.chkUSAR_FECHAMENTO.AutoSize = True
        Me.chkUSAR_FECHAMENTO.Enabled = False
        Me.chkUSAR_FECHAMENTO.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkUSAR_FECHAMENTO.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.chkUSAR_FECHAMENTO.Location = New System.Drawing.Point(29, 294)
        Me.chkUSAR_FECHAMENTO.Name = "chkUSAR_FECHAMENTO"
        Me.chkUSAR_FECHAMENTO.Size = New System.Drawing.Size(202, 17)
        Me.chkUSAR_FECHAMENTO.TabIndex = 90
        Me.chkUSAR_FECHAMENTO.TabStop = False
        Me.chkUSAR_FECHAMENTO.Text = "Usar fechamento para acessos"
        Me.chkUSAR_FECHAMENTO.UseVisualStyleBackColor = True
        '
        'chkEXIGIR_PRIMEIRO_ACESSO
        '
        Me.chkEXIGIR_PRIMEIRO_ACESSO.AutoSize = True
        Me.chkEXIGIR_PRIMEIRO_ACESSO.Enabled = False
        Me.chkEXIGIR_PRIMEIRO_ACESSO.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkEXIGIR_PRIMEIRO_ACESSO.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.chkEXIGIR_PRIMEIRO_ACESSO.Location = New System.Drawing.Point(29, 271)
        Me.chkEXIGIR_PRIMEIRO_ACESSO.Name = "chkEXIGIR_PRIMEIRO_ACESSO"
        Me.chkEXIGIR_PRIMEIRO_ACESSO.Size = New System.Drawing.Size(236, 17)
        Me.chkEXIGIR_PRIMEIRO_ACESSO.TabIndex = 89
        Me.chkEXIGIR_PRIMEIRO_ACESSO.TabStop = False
        Me.chkEXIGIR_PRIMEIRO_ACESSO.Text = "Exigir primeiro acesso como entrada"
        Me.chkEXIGIR_PRIMEIRO_ACESSO.UseVisualStyleBackColor = True
        '
        'btnDESMARCAR
        '
        Me.btnDESMARCAR.BackgroundImage = My.Resources.Resources.desmarcar
        Me.btnDESMARCAR.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.btnDESMARCAR.Enabled = False
        Me.btnDESMARCAR.FlatAppearance.BorderSize = 0
        Me.btnDESMARCAR.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(CType(CType(144, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(232, Byte), Integer))
        Me.btnDESMARCAR.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(216, Byte), Integer), CType(CType(232, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.btnDESMARCAR.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnDESMARCAR.Location = New System.Drawing.Point(282, 125)
        Me.btnDESMARCAR.Name = "btnDESMARCAR"
        Me.btnDESMARCAR.Size = New System.Drawing.Size(18, 18)
        Me.btnDESMARCAR.TabIndex = 76
        Me.btnDESMARCAR.TabStop = False
        Me.ToolTip.SetToolTip(Me.btnDESMARCAR, "Desmarcar todos")
        Me.btnDESMARCAR.UseVisualStyleBackColor = True
        '
        'btnMARCAR
        '
        Me.btnMARCAR.BackgroundImage = My.Resources.Resources.marcar
        Me.btnMARCAR.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.btnMARCAR.Enabled = False
        Me.btnMARCAR.FlatAppearance.BorderSize = 0
        Me.btnMARCAR.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(CType(CType(144, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(232, Byte), Integer))
        Me.btnMARCAR.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(216, Byte), Integer), CType(CType(232, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.btnMARCAR.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnMARCAR.Location = New System.Drawing.Point(282, 101)
        Me.btnMARCAR.Name = "btnMARCAR"
        Me.btnMARCAR.Size = New System.Drawing.Size(18, 18)
        Me.btnMARCAR.TabIndex = 75
        Me.btnMARCAR.TabStop = False
        Me.ToolTip.SetToolTip(Me.btnMARCAR, "Marcar todos")
        Me.btnMARCAR.UseVisualStyleBackColor = True
        '
        'lstEQUIPAMENTOS
        '
        Me.lstEQUIPAMENTOS.Enabled = False
        Me.lstEQUIPAMENTOS.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lstEQUIPAMENTOS.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.lstEQUIPAMENTOS.FormattingEnabled = True
        Me.lstEQUIPAMENTOS.Location = New System.Drawing.Point(29, 101)
        Me.lstEQUIPAMENTOS.Name = "lstEQUIPAMENTOS"
        Me.lstEQUIPAMENTOS.Size = New System.Drawing.Size(259, 164)
        Me.lstEQUIPAMENTOS.TabIndex = 63
        '
        'Label3
        '
        Me.Label3.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.Label3.Location = New System.Drawing.Point(29, 63)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(281, 35)
        Me.Label3.TabIndex = 3
        Me.Label3.Text = "Selecione os equipamentos que participarão deste grupo de consistencia"
        '
        'chkATIVAR
        '
        Me.chkATIVAR.AutoSize = True
        Me.chkATIVAR.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkATIVAR.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.chkATIVAR.Location = New System.Drawing.Point(29, 35)
        Me.chkATIVAR.Name = "chkATIVAR"
        Me.chkATIVAR.Size = New System.Drawing.Size(226, 17)
        Me.chkATIVAR.TabIndex = 15
        Me.chkATIVAR.Text = "Ativar consistência Entrada / Saída"
        Me.chkATIVAR.UseVisualStyleBackColor = True
        '
        'btnFECHAR
        '
        Me.btnFECHAR.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnFECHAR.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.btnFECHAR.Location = New System.Drawing.Point(201, 363)
        Me.btnFECHAR.Name = "btnFECHAR"
        Me.btnFECHAR.Size = New System.Drawing.Size(75, 20)
        Me.btnFECHAR.TabIndex = 2
        Me.btnFECHAR.Text = "Fechar"
        Me.btnFECHAR.UseVisualStyleBackColor = True
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(5, 5)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(109, 16)
        Me.Label7.TabIndex = 2
        Me.Label7.Text = "Consistências"
        '
        'pnlOPCOES
        '
        Me.pnlOPCOES.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(246, Byte), Integer))
        Me.pnlOPCOES.Controls.Add(Me.Label13)
        Me.pnlOPCOES.Controls.Add(Me.chkCONTROLARTICKETESTACIONAMENTO)
        Me.pnlOPCOES.Controls.Add(Me.cboTIPO_VEICULO)
        Me.pnlOPCOES.Controls.Add(Me.chkCOMUNICAR_SERVIDOR)
        Me.pnlOPCOES.Controls.Add(Me.cboCAMERA)
        Me.pnlOPCOES.Controls.Add(Me.chkDRV_CAMERA)
        Me.pnlOPCOES.Controls.Add(Me.txtTEMPO_MSG)
        Me.pnlOPCOES.Controls.Add(Me.lblTEMPO_MSG)
        Me.pnlOPCOES.Controls.Add(Me.cmbIGNORAR_REGS)
        Me.pnlOPCOES.Controls.Add(Me.chkIGNORAR_REGS)
        Me.pnlOPCOES.Controls.Add(Me.chkSENHA)
        Me.pnlOPCOES.Controls.Add(Me.chkLADO)
        Me.pnlOPCOES.Controls.Add(Me.chkGIRO)
        Me.pnlOPCOES.Controls.Add(Me.btnFECHAR_OP)
        Me.pnlOPCOES.Controls.Add(Me.Label14)
        Me.pnlOPCOES.Location = New System.Drawing.Point(716, 12)
        Me.pnlOPCOES.Name = "pnlOPCOES"
        Me.pnlOPCOES.Size = New System.Drawing.Size(358, 280)
        Me.pnlOPCOES.TabIndex = 46
        Me.pnlOPCOES.Visible = False
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.Label13.Location = New System.Drawing.Point(41, 194)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(93, 13)
        Me.Label13.TabIndex = 130
        Me.Label13.Text = "Tipo de Veículo"
        '
        'chkCONTROLARTICKETESTACIONAMENTO
        '
        Me.chkCONTROLARTICKETESTACIONAMENTO.AutoSize = True
        Me.chkCONTROLARTICKETESTACIONAMENTO.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkCONTROLARTICKETESTACIONAMENTO.Location = New System.Drawing.Point(25, 163)
        Me.chkCONTROLARTICKETESTACIONAMENTO.Name = "chkCONTROLARTICKETESTACIONAMENTO"
        Me.chkCONTROLARTICKETESTACIONAMENTO.Size = New System.Drawing.Size(231, 17)
        Me.chkCONTROLARTICKETESTACIONAMENTO.TabIndex = 46
        Me.chkCONTROLARTICKETESTACIONAMENTO.TabStop = False
        Me.chkCONTROLARTICKETESTACIONAMENTO.Text = "Controla Tickets do Estacionamento"
        Me.chkCONTROLARTICKETESTACIONAMENTO.UseVisualStyleBackColor = True
        '
        'cboTIPO_VEICULO
        '
        Me.cboTIPO_VEICULO.DisplayMember = "1"
        Me.cboTIPO_VEICULO.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboTIPO_VEICULO.Enabled = False
        Me.cboTIPO_VEICULO.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboTIPO_VEICULO.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.cboTIPO_VEICULO.FormattingEnabled = True
        Me.cboTIPO_VEICULO.Location = New System.Drawing.Point(151, 186)
        Me.cboTIPO_VEICULO.Name = "cboTIPO_VEICULO"
        Me.cboTIPO_VEICULO.Size = New System.Drawing.Size(181, 21)
        Me.cboTIPO_VEICULO.TabIndex = 47
        '
        'chkCOMUNICAR_SERVIDOR
        '
        Me.chkCOMUNICAR_SERVIDOR.AutoSize = True
        Me.chkCOMUNICAR_SERVIDOR.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkCOMUNICAR_SERVIDOR.Location = New System.Drawing.Point(25, 54)
        Me.chkCOMUNICAR_SERVIDOR.Name = "chkCOMUNICAR_SERVIDOR"
        Me.chkCOMUNICAR_SERVIDOR.Size = New System.Drawing.Size(293, 17)
        Me.chkCOMUNICAR_SERVIDOR.TabIndex = 74
        Me.chkCOMUNICAR_SERVIDOR.TabStop = False
        Me.chkCOMUNICAR_SERVIDOR.Text = "Comunicar somente através do Serviço Online"
        Me.chkCOMUNICAR_SERVIDOR.UseVisualStyleBackColor = True
        '
        'cboCAMERA
        '
        Me.cboCAMERA.DisplayMember = "1"
        Me.cboCAMERA.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboCAMERA.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboCAMERA.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.cboCAMERA.FormattingEnabled = True
        Me.cboCAMERA.Location = New System.Drawing.Point(178, 216)
        Me.cboCAMERA.Name = "cboCAMERA"
        Me.cboCAMERA.Size = New System.Drawing.Size(154, 21)
        Me.cboCAMERA.TabIndex = 48
        '
        'chkDRV_CAMERA
        '
        Me.chkDRV_CAMERA.AutoSize = True
        Me.chkDRV_CAMERA.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkDRV_CAMERA.Location = New System.Drawing.Point(25, 222)
        Me.chkDRV_CAMERA.Name = "chkDRV_CAMERA"
        Me.chkDRV_CAMERA.Size = New System.Drawing.Size(121, 17)
        Me.chkDRV_CAMERA.TabIndex = 68
        Me.chkDRV_CAMERA.TabStop = False
        Me.chkDRV_CAMERA.Text = "Associar câmera"
        Me.chkDRV_CAMERA.UseVisualStyleBackColor = True
        '
        'txtTEMPO_MSG
        '
        Me.txtTEMPO_MSG.AutoTab = True
        Me.txtTEMPO_MSG.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtTEMPO_MSG.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.txtTEMPO_MSG.Location = New System.Drawing.Point(266, 127)
        Me.txtTEMPO_MSG.MaxLength = 2
        Me.txtTEMPO_MSG.Name = "txtTEMPO_MSG"
        Me.txtTEMPO_MSG.Size = New System.Drawing.Size(35, 21)
        Me.txtTEMPO_MSG.TabIndex = 45
        '
        'lblTEMPO_MSG
        '
        Me.lblTEMPO_MSG.AutoSize = True
        Me.lblTEMPO_MSG.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTEMPO_MSG.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.lblTEMPO_MSG.Location = New System.Drawing.Point(22, 135)
        Me.lblTEMPO_MSG.Name = "lblTEMPO_MSG"
        Me.lblTEMPO_MSG.Size = New System.Drawing.Size(237, 13)
        Me.lblTEMPO_MSG.TabIndex = 46
        Me.lblTEMPO_MSG.Text = "Tempo de exibição da mensagem online"
        '
        'cmbIGNORAR_REGS
        '
        Me.cmbIGNORAR_REGS.DisplayMember = "1"
        Me.cmbIGNORAR_REGS.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbIGNORAR_REGS.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbIGNORAR_REGS.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.cmbIGNORAR_REGS.FormattingEnabled = True
        Me.cmbIGNORAR_REGS.Location = New System.Drawing.Point(204, 96)
        Me.cmbIGNORAR_REGS.Name = "cmbIGNORAR_REGS"
        Me.cmbIGNORAR_REGS.Size = New System.Drawing.Size(128, 21)
        Me.cmbIGNORAR_REGS.TabIndex = 44
        '
        'chkIGNORAR_REGS
        '
        Me.chkIGNORAR_REGS.AutoSize = True
        Me.chkIGNORAR_REGS.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkIGNORAR_REGS.Location = New System.Drawing.Point(25, 101)
        Me.chkIGNORAR_REGS.Name = "chkIGNORAR_REGS"
        Me.chkIGNORAR_REGS.Size = New System.Drawing.Size(159, 17)
        Me.chkIGNORAR_REGS.TabIndex = 25
        Me.chkIGNORAR_REGS.TabStop = False
        Me.chkIGNORAR_REGS.Text = "Não salvar registros de"
        Me.chkIGNORAR_REGS.UseVisualStyleBackColor = True
        '
        'chkSENHA
        '
        Me.chkSENHA.AutoSize = True
        Me.chkSENHA.Enabled = False
        Me.chkSENHA.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkSENHA.Location = New System.Drawing.Point(324, 38)
        Me.chkSENHA.Name = "chkSENHA"
        Me.chkSENHA.Size = New System.Drawing.Size(200, 17)
        Me.chkSENHA.TabIndex = 24
        Me.chkSENHA.Text = "Solicitar senha a cada registro"
        Me.chkSENHA.UseVisualStyleBackColor = True
        Me.chkSENHA.Visible = False
        '
        'chkLADO
        '
        Me.chkLADO.AutoSize = True
        Me.chkLADO.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkLADO.Location = New System.Drawing.Point(25, 77)
        Me.chkLADO.Name = "chkLADO"
        Me.chkLADO.Size = New System.Drawing.Size(232, 17)
        Me.chkLADO.TabIndex = 22
        Me.chkLADO.TabStop = False
        Me.chkLADO.Text = "Identificar sentido automaticamente"
        Me.chkLADO.UseVisualStyleBackColor = True
        '
        'chkGIRO
        '
        Me.chkGIRO.AutoSize = True
        Me.chkGIRO.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkGIRO.Location = New System.Drawing.Point(25, 31)
        Me.chkGIRO.Name = "chkGIRO"
        Me.chkGIRO.Size = New System.Drawing.Size(215, 17)
        Me.chkGIRO.TabIndex = 19
        Me.chkGIRO.TabStop = False
        Me.chkGIRO.Text = "Gravar somente ao girar o braço"
        Me.chkGIRO.UseVisualStyleBackColor = True
        '
        'btnFECHAR_OP
        '
        Me.btnFECHAR_OP.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnFECHAR_OP.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnFECHAR_OP.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.btnFECHAR_OP.Location = New System.Drawing.Point(259, 248)
        Me.btnFECHAR_OP.Name = "btnFECHAR_OP"
        Me.btnFECHAR_OP.Size = New System.Drawing.Size(84, 20)
        Me.btnFECHAR_OP.TabIndex = 2
        Me.btnFECHAR_OP.Text = "Fechar"
        Me.btnFECHAR_OP.UseVisualStyleBackColor = True
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label14.Location = New System.Drawing.Point(5, 5)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(62, 16)
        Me.Label14.TabIndex = 2
        Me.Label14.Text = "Opções"
        '
        'btnCANCELAR
        '
        Me.btnCANCELAR.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnCANCELAR.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnCANCELAR.Location = New System.Drawing.Point(110, 483)
        Me.btnCANCELAR.Name = "btnCANCELAR"
        Me.btnCANCELAR.Size = New System.Drawing.Size(84, 20)
        Me.btnCANCELAR.TabIndex = 4
        Me.btnCANCELAR.Text = "Cancelar"
        Me.btnCANCELAR.UseVisualStyleBackColor = True
        '
        'btnCONCLUIR
        '
        Me.btnCONCLUIR.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnCONCLUIR.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnCONCLUIR.Location = New System.Drawing.Point(20, 483)
        Me.btnCONCLUIR.Name = "btnCONCLUIR"
        Me.btnCONCLUIR.Size = New System.Drawing.Size(84, 20)
        Me.btnCONCLUIR.TabIndex = 3
        Me.btnCONCLUIR.Text = "Concluir"
        Me.btnCONCLUIR.UseVisualStyleBackColor = True
        '
        'lblSTATUS
        '
        Me.lblSTATUS.AutoSize = True
        Me.lblSTATUS.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSTATUS.Location = New System.Drawing.Point(193, 31)
        Me.lblSTATUS.Name = "lblSTATUS"
        Me.lblSTATUS.Size = New System.Drawing.Size(89, 13)
        Me.lblSTATUS.TabIndex = 1
        Me.lblSTATUS.Text = "Incluir - Editar"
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
        Me.btnHELP.Location = New System.Drawing.Point(754, 23)
        Me.btnHELP.Name = "btnHELP"
        Me.btnHELP.Size = New System.Drawing.Size(21, 21)
        Me.btnHELP.TabIndex = 159
        Me.btnHELP.TabStop = False
        Me.ToolTip.SetToolTip(Me.btnHELP, "Conteúdo de ajuda sobre esta tela")
        Me.btnHELP.UseVisualStyleBackColor = False
        '
        'pnlPROCESSO
        '
        Me.pnlPROCESSO.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(246, Byte), Integer))
        Me.pnlPROCESSO.Controls.Add(Me.cboPROC_DESCONECTADO)
        Me.pnlPROCESSO.Controls.Add(Me.Label12)
        Me.pnlPROCESSO.Controls.Add(Me.cboPROC_CONECTADO)
        Me.pnlPROCESSO.Controls.Add(Me.Label8)
        Me.pnlPROCESSO.Controls.Add(Me.cboPROC_LIBERADO)
        Me.pnlPROCESSO.Controls.Add(Me.Label66)
        Me.pnlPROCESSO.Controls.Add(Me.cboPROC_NEGADO)
        Me.pnlPROCESSO.Controls.Add(Me.Label67)
        Me.pnlPROCESSO.Controls.Add(Me.cmdPROC_FECHAR)
        Me.pnlPROCESSO.Controls.Add(Me.Label65)
        Me.pnlPROCESSO.Location = New System.Drawing.Point(683, 496)
        Me.pnlPROCESSO.Name = "pnlPROCESSO"
        Me.pnlPROCESSO.Size = New System.Drawing.Size(273, 303)
        Me.pnlPROCESSO.TabIndex = 158
        Me.pnlPROCESSO.Visible = False
        '
        'cboPROC_DESCONECTADO
        '
        Me.cboPROC_DESCONECTADO.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Append
        Me.cboPROC_DESCONECTADO.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cboPROC_DESCONECTADO.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.cboPROC_DESCONECTADO.FormattingEnabled = True
        Me.cboPROC_DESCONECTADO.Location = New System.Drawing.Point(10, 228)
        Me.cboPROC_DESCONECTADO.MaxLength = 50
        Me.cboPROC_DESCONECTADO.Name = "cboPROC_DESCONECTADO"
        Me.cboPROC_DESCONECTADO.Size = New System.Drawing.Size(248, 21)
        Me.cboPROC_DESCONECTADO.TabIndex = 65
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.Location = New System.Drawing.Point(7, 211)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(147, 13)
        Me.Label12.TabIndex = 66
        Me.Label12.Text = "Desconectado em online"
        '
        'cboPROC_CONECTADO
        '
        Me.cboPROC_CONECTADO.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Append
        Me.cboPROC_CONECTADO.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cboPROC_CONECTADO.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.cboPROC_CONECTADO.FormattingEnabled = True
        Me.cboPROC_CONECTADO.Location = New System.Drawing.Point(10, 176)
        Me.cboPROC_CONECTADO.MaxLength = 50
        Me.cboPROC_CONECTADO.Name = "cboPROC_CONECTADO"
        Me.cboPROC_CONECTADO.Size = New System.Drawing.Size(248, 21)
        Me.cboPROC_CONECTADO.TabIndex = 63
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.Location = New System.Drawing.Point(7, 159)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(128, 13)
        Me.Label8.TabIndex = 64
        Me.Label8.Text = "Conectado em online"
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
        Me.cmdPROC_FECHAR.Location = New System.Drawing.Point(183, 271)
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
        'frmEQUIPAMENTOS_DADOS
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(246, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(787, 517)
        Me.Controls.Add(Me.pnlCONSISTENCIA)
        Me.Controls.Add(Me.pnlOPCOES)
        Me.Controls.Add(Me.btnHELP)
        Me.Controls.Add(Me.pnlPROCESSO)
        Me.Controls.Add(Me.lblSTATUS)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.PictureBox1)
        Me.Controls.Add(Me.btnCANCELAR)
        Me.Controls.Add(Me.btnCONCLUIR)
        Me.Controls.Add(Me.Panel1)
        Me.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.Name = "frmEQUIPAMENTOS_DADOS"
        Me.Text = "Cadastro de"
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.pnlUSUARIOS.ResumeLayout(False)
        Me.pnlUSUARIOS.PerformLayout()
        Me.pnlCONSISTENCIA.ResumeLayout(False)
        Me.pnlCONSISTENCIA.PerformLayout()
        Me.pnlOPCOES.ResumeLayout(False)
        Me.pnlOPCOES.PerformLayout()
        Me.pnlPROCESSO.ResumeLayout(False)
        Me.pnlPROCESSO.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
