Partial Class frmTABELA_PRECOS_DADOS
    Inherits System.Windows.Forms.Form

    'NOTA: o procedimento a seguir é exigido pelo Windows Form Designer
    'Pode ser modificado usando o Windows Form Designer.  
    'Não o modifique usando o editor de códigos.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmTABELA_PRECOS_DADOS))
        Me.lblSTATUS = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.btnCANCELAR = New Galnelia.ControlsNet.secBOTAO()
        Me.btnCONCLUIR = New Galnelia.ControlsNet.secBOTAO()
        Me.Panel1 = New Galnelia.ControlsNet.secPANEL()
        Me.chkREINICIAR_TARIFA_MEIA_NOITE = New System.Windows.Forms.CheckBox()
        Me.lnkALTERAR_TIPO_VEICULO = New System.Windows.Forms.LinkLabel()
        Me.txtTIPOS_VEICULOS = New Galnelia.ControlsNet.secTEXT()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.lnkALTERAR_VIGENCIA = New System.Windows.Forms.LinkLabel()
        Me.txtVIGENCIA = New Galnelia.ControlsNet.secTEXT()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.txtTOLERANCIA = New Galnelia.ControlsNet.secTEXT()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.txtVALOR_MAXIMO = New Galnelia.ControlsNet.secTEXT()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.chkDESATIVADO = New System.Windows.Forms.CheckBox()
        Me.pnlUSUARIOS = New System.Windows.Forms.Panel()
        Me.txtALTERADO = New Galnelia.ControlsNet.secTEXT()
        Me.txtINCLUIDO = New Galnelia.ControlsNet.secTEXT()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.btnEXCLUIR = New Galnelia.ControlsNet.secBOTAO()
        Me.btnALTERAR = New Galnelia.ControlsNet.secBOTAO()
        Me.btnADICIONAR = New Galnelia.ControlsNet.secBOTAO()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.txtDESCRICAO = New Galnelia.ControlsNet.secTEXT()
        Me.dgvGRADE = New System.Windows.Forms.DataGridView()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.pnlVIGENCIA = New Galnelia.ControlsNet.secPANEL()
        Me.cboCONVENIO = New Galnelia.ControlsNet.secCOMBOBOX()
        Me.Label29 = New System.Windows.Forms.Label()
        Me.cboTARIFA = New Galnelia.ControlsNet.secCOMBOBOX()
        Me.Label28 = New System.Windows.Forms.Label()
        Me.chkTARIFA = New System.Windows.Forms.CheckBox()
        Me.cboBASEAR = New Galnelia.ControlsNet.secCOMBOBOX()
        Me.Label27 = New System.Windows.Forms.Label()
        Me.btnDESMARCAR = New Galnelia.ControlsNet.secFLATBOTAO()
        Me.btnMARCAR = New Galnelia.ControlsNet.secFLATBOTAO()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.mskINICIO = New Galnelia.ControlsNet.secMASKED()
        Me.mskFIM = New Galnelia.ControlsNet.secMASKED()
        Me.lstSEMANA = New System.Windows.Forms.CheckedListBox()
        Me.btnVIGENCIA_OK = New Galnelia.ControlsNet.secBOTAO()
        Me.btnVIGENCIA_FECHAR = New Galnelia.ControlsNet.secBOTAO()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.pnlTIPOS_VEICULOS = New Galnelia.ControlsNet.secPANEL()
        Me.optTIPO_VEICULO_LISTA = New System.Windows.Forms.RadioButton()
        Me.optTIPO_VEICULO_TODOS = New System.Windows.Forms.RadioButton()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.lstTIPOS_VEICULOS = New System.Windows.Forms.CheckedListBox()
        Me.btnOK_TIPOS_VEICULOS = New Galnelia.ControlsNet.secBOTAO()
        Me.btnFECHAR_TIPOS_VEICULOS = New Galnelia.ControlsNet.secBOTAO()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.pnlFAIXA_PRECO = New Galnelia.ControlsNet.secPANEL()
        Me.lblFAIXAS = New System.Windows.Forms.Label()
        Me.cboFAIXA = New Galnelia.ControlsNet.secCOMBOBOX()
        Me.chkFAIXA = New System.Windows.Forms.CheckBox()
        Me.cboTIPO = New Galnelia.ControlsNet.secCOMBOBOX()
        Me.Label26 = New System.Windows.Forms.Label()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.txtREPETIR = New Galnelia.ControlsNet.secTEXT()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.chkREPETIR = New System.Windows.Forms.CheckBox()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.txtFRACAO = New Galnelia.ControlsNet.secTEXT()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.chkFRACAO = New System.Windows.Forms.CheckBox()
        Me.txtVALOR = New Galnelia.ControlsNet.secTEXT()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.mskDE = New Galnelia.ControlsNet.secMASKED()
        Me.mskATE = New Galnelia.ControlsNet.secMASKED()
        Me.cmdFAIXA_PRECO_OK = New Galnelia.ControlsNet.secBOTAO()
        Me.cmdFAIXA_PRECO_FECHAR = New Galnelia.ControlsNet.secBOTAO()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.ToolTip = New System.Windows.Forms.ToolTip(Me.components)
        Me.btnHELP = New Galnelia.ControlsNet.secFLATBOTAO()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        Me.pnlUSUARIOS.SuspendLayout()
        CType(Me.dgvGRADE, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlVIGENCIA.SuspendLayout()
        Me.pnlTIPOS_VEICULOS.SuspendLayout()
        Me.pnlFAIXA_PRECO.SuspendLayout()
        Me.SuspendLayout()
        '
        'lblSTATUS
        '
        Me.lblSTATUS.AutoSize = True
        Me.lblSTATUS.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSTATUS.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.lblSTATUS.Location = New System.Drawing.Point(133, 31)
        Me.lblSTATUS.Name = "lblSTATUS"
        Me.lblSTATUS.Size = New System.Drawing.Size(89, 13)
        Me.lblSTATUS.TabIndex = 2
        Me.lblSTATUS.Text = "Incluir - Editar"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Verdana", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(50, 26)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(77, 18)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "Tarifas |"
        '
        'PictureBox1
        '
        Me.PictureBox1.BackColor = System.Drawing.Color.Transparent
        Me.PictureBox1.Image = My.Resources.Resources.iTABELA_PRECOS
        Me.PictureBox1.Location = New System.Drawing.Point(12, 12)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(32, 32)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.PictureBox1.TabIndex = 0
        Me.PictureBox1.TabStop = False
        '
        'btnCANCELAR
        '
        Me.btnCANCELAR.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnCANCELAR.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnCANCELAR.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.btnCANCELAR.Location = New System.Drawing.Point(110, 499)
        Me.btnCANCELAR.Name = "btnCANCELAR"
        Me.btnCANCELAR.Size = New System.Drawing.Size(84, 20)
        Me.btnCANCELAR.TabIndex = 12
        Me.btnCANCELAR.Text = "Cancelar"
        Me.btnCANCELAR.UseVisualStyleBackColor = True
        '
        'btnCONCLUIR
        '
        Me.btnCONCLUIR.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnCONCLUIR.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnCONCLUIR.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.btnCONCLUIR.Location = New System.Drawing.Point(20, 499)
        Me.btnCONCLUIR.Name = "btnCONCLUIR"
        Me.btnCONCLUIR.Size = New System.Drawing.Size(84, 20)
        Me.btnCONCLUIR.TabIndex = 11
        Me.btnCONCLUIR.Text = "Concluir"
        Me.btnCONCLUIR.UseVisualStyleBackColor = True
        '
        'Panel1
        '
        Me.Panel1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel1.BackColor = System.Drawing.Color.White
        Me.Panel1.Controls.Add(Me.chkREINICIAR_TARIFA_MEIA_NOITE)
        Me.Panel1.Controls.Add(Me.lnkALTERAR_TIPO_VEICULO)
        Me.Panel1.Controls.Add(Me.txtTIPOS_VEICULOS)
        Me.Panel1.Controls.Add(Me.Label21)
        Me.Panel1.Controls.Add(Me.Label25)
        Me.Panel1.Controls.Add(Me.Label11)
        Me.Panel1.Controls.Add(Me.lnkALTERAR_VIGENCIA)
        Me.Panel1.Controls.Add(Me.txtVIGENCIA)
        Me.Panel1.Controls.Add(Me.Label9)
        Me.Panel1.Controls.Add(Me.txtTOLERANCIA)
        Me.Panel1.Controls.Add(Me.Label23)
        Me.Panel1.Controls.Add(Me.txtVALOR_MAXIMO)
        Me.Panel1.Controls.Add(Me.Label4)
        Me.Panel1.Controls.Add(Me.chkDESATIVADO)
        Me.Panel1.Controls.Add(Me.pnlUSUARIOS)
        Me.Panel1.Controls.Add(Me.btnEXCLUIR)
        Me.Panel1.Controls.Add(Me.btnALTERAR)
        Me.Panel1.Controls.Add(Me.btnADICIONAR)
        Me.Panel1.Controls.Add(Me.Label6)
        Me.Panel1.Controls.Add(Me.txtDESCRICAO)
        Me.Panel1.Controls.Add(Me.dgvGRADE)
        Me.Panel1.Controls.Add(Me.Label7)
        Me.Panel1.Controls.Add(Me.Label2)
        Me.Panel1.Location = New System.Drawing.Point(12, 57)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(866, 429)
        Me.Panel1.TabIndex = 0
        '
        'chkREINICIAR_TARIFA_MEIA_NOITE
        '
        Me.chkREINICIAR_TARIFA_MEIA_NOITE.AutoSize = True
        Me.chkREINICIAR_TARIFA_MEIA_NOITE.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkREINICIAR_TARIFA_MEIA_NOITE.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.chkREINICIAR_TARIFA_MEIA_NOITE.Location = New System.Drawing.Point(128, 182)
        Me.chkREINICIAR_TARIFA_MEIA_NOITE.Name = "chkREINICIAR_TARIFA_MEIA_NOITE"
        Me.chkREINICIAR_TARIFA_MEIA_NOITE.Size = New System.Drawing.Size(216, 17)
        Me.chkREINICIAR_TARIFA_MEIA_NOITE.TabIndex = 131
        Me.chkREINICIAR_TARIFA_MEIA_NOITE.TabStop = False
        Me.chkREINICIAR_TARIFA_MEIA_NOITE.Text = "Reiniciar tarifa após a meia-noite"
        Me.chkREINICIAR_TARIFA_MEIA_NOITE.UseVisualStyleBackColor = True
        '
        'lnkALTERAR_TIPO_VEICULO
        '
        Me.lnkALTERAR_TIPO_VEICULO.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lnkALTERAR_TIPO_VEICULO.AutoSize = True
        Me.lnkALTERAR_TIPO_VEICULO.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lnkALTERAR_TIPO_VEICULO.Location = New System.Drawing.Point(430, 106)
        Me.lnkALTERAR_TIPO_VEICULO.Name = "lnkALTERAR_TIPO_VEICULO"
        Me.lnkALTERAR_TIPO_VEICULO.Size = New System.Drawing.Size(46, 13)
        Me.lnkALTERAR_TIPO_VEICULO.TabIndex = 4
        Me.lnkALTERAR_TIPO_VEICULO.TabStop = True
        Me.lnkALTERAR_TIPO_VEICULO.Text = "Alterar"
        '
        'txtTIPOS_VEICULOS
        '
        Me.txtTIPOS_VEICULOS.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtTIPOS_VEICULOS.AutoTab = True
        Me.txtTIPOS_VEICULOS.BackColor = System.Drawing.Color.WhiteSmoke
        Me.txtTIPOS_VEICULOS.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtTIPOS_VEICULOS.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.txtTIPOS_VEICULOS.Location = New System.Drawing.Point(128, 98)
        Me.txtTIPOS_VEICULOS.MaxLength = 50
        Me.txtTIPOS_VEICULOS.Name = "txtTIPOS_VEICULOS"
        Me.txtTIPOS_VEICULOS.ReadOnly = True
        Me.txtTIPOS_VEICULOS.Size = New System.Drawing.Size(296, 21)
        Me.txtTIPOS_VEICULOS.TabIndex = 3
        Me.txtTIPOS_VEICULOS.TabStop = False
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label21.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.Label21.Location = New System.Drawing.Point(13, 106)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(105, 13)
        Me.Label21.TabIndex = 130
        Me.Label21.Text = "Tipos de Veículos"
        '
        'Label25
        '
        Me.Label25.AutoSize = True
        Me.Label25.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label25.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.Label25.Location = New System.Drawing.Point(223, 133)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(52, 13)
        Me.Label25.TabIndex = 128
        Me.Label25.Text = "minutos"
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.Label11.Location = New System.Drawing.Point(223, 160)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(47, 13)
        Me.Label11.TabIndex = 128
        Me.Label11.Text = "por dia"
        '
        'lnkALTERAR_VIGENCIA
        '
        Me.lnkALTERAR_VIGENCIA.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lnkALTERAR_VIGENCIA.AutoSize = True
        Me.lnkALTERAR_VIGENCIA.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lnkALTERAR_VIGENCIA.Location = New System.Drawing.Point(430, 79)
        Me.lnkALTERAR_VIGENCIA.Name = "lnkALTERAR_VIGENCIA"
        Me.lnkALTERAR_VIGENCIA.Size = New System.Drawing.Size(46, 13)
        Me.lnkALTERAR_VIGENCIA.TabIndex = 2
        Me.lnkALTERAR_VIGENCIA.TabStop = True
        Me.lnkALTERAR_VIGENCIA.Text = "Alterar"
        '
        'txtVIGENCIA
        '
        Me.txtVIGENCIA.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtVIGENCIA.AutoTab = True
        Me.txtVIGENCIA.BackColor = System.Drawing.Color.WhiteSmoke
        Me.txtVIGENCIA.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtVIGENCIA.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.txtVIGENCIA.Location = New System.Drawing.Point(128, 71)
        Me.txtVIGENCIA.MaxLength = 50
        Me.txtVIGENCIA.Name = "txtVIGENCIA"
        Me.txtVIGENCIA.ReadOnly = True
        Me.txtVIGENCIA.Size = New System.Drawing.Size(296, 21)
        Me.txtVIGENCIA.TabIndex = 1
        Me.txtVIGENCIA.TabStop = False
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.Label9.Location = New System.Drawing.Point(13, 79)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(55, 13)
        Me.Label9.TabIndex = 126
        Me.Label9.Text = "Vigência"
        '
        'txtTOLERANCIA
        '
        Me.txtTOLERANCIA.AutoTab = True
        Me.txtTOLERANCIA.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtTOLERANCIA.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.txtTOLERANCIA.Location = New System.Drawing.Point(128, 125)
        Me.txtTOLERANCIA.MaxLength = 3
        Me.txtTOLERANCIA.Name = "txtTOLERANCIA"
        Me.txtTOLERANCIA.Size = New System.Drawing.Size(89, 21)
        Me.txtTOLERANCIA.TabIndex = 5
        '
        'Label23
        '
        Me.Label23.AutoSize = True
        Me.Label23.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label23.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.Label23.Location = New System.Drawing.Point(13, 133)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(65, 13)
        Me.Label23.TabIndex = 124
        Me.Label23.Text = "Tolerância"
        '
        'txtVALOR_MAXIMO
        '
        Me.txtVALOR_MAXIMO.AutoTab = True
        Me.txtVALOR_MAXIMO.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtVALOR_MAXIMO.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.txtVALOR_MAXIMO.Location = New System.Drawing.Point(128, 152)
        Me.txtVALOR_MAXIMO.MaxLength = 5
        Me.txtVALOR_MAXIMO.Name = "txtVALOR_MAXIMO"
        Me.txtVALOR_MAXIMO.Size = New System.Drawing.Size(89, 21)
        Me.txtVALOR_MAXIMO.TabIndex = 6
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.Label4.Location = New System.Drawing.Point(13, 160)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(84, 13)
        Me.Label4.TabIndex = 124
        Me.Label4.Text = "Valor Máximo"
        '
        'chkDESATIVADO
        '
        Me.chkDESATIVADO.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.chkDESATIVADO.AutoSize = True
        Me.chkDESATIVADO.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkDESATIVADO.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.chkDESATIVADO.Location = New System.Drawing.Point(497, 48)
        Me.chkDESATIVADO.Name = "chkDESATIVADO"
        Me.chkDESATIVADO.Size = New System.Drawing.Size(124, 17)
        Me.chkDESATIVADO.TabIndex = 13
        Me.chkDESATIVADO.TabStop = False
        Me.chkDESATIVADO.Text = "Tarifa desativada"
        Me.chkDESATIVADO.UseVisualStyleBackColor = True
        '
        'pnlUSUARIOS
        '
        Me.pnlUSUARIOS.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnlUSUARIOS.Controls.Add(Me.txtALTERADO)
        Me.pnlUSUARIOS.Controls.Add(Me.txtINCLUIDO)
        Me.pnlUSUARIOS.Controls.Add(Me.Label17)
        Me.pnlUSUARIOS.Controls.Add(Me.Label18)
        Me.pnlUSUARIOS.Location = New System.Drawing.Point(494, 71)
        Me.pnlUSUARIOS.Name = "pnlUSUARIOS"
        Me.pnlUSUARIOS.Size = New System.Drawing.Size(369, 55)
        Me.pnlUSUARIOS.TabIndex = 68
        Me.pnlUSUARIOS.Visible = False
        '
        'txtALTERADO
        '
        Me.txtALTERADO.AutoTab = True
        Me.txtALTERADO.BackColor = System.Drawing.Color.WhiteSmoke
        Me.txtALTERADO.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtALTERADO.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.txtALTERADO.Location = New System.Drawing.Point(127, 27)
        Me.txtALTERADO.Name = "txtALTERADO"
        Me.txtALTERADO.ReadOnly = True
        Me.txtALTERADO.Size = New System.Drawing.Size(232, 21)
        Me.txtALTERADO.TabIndex = 30
        Me.txtALTERADO.TabStop = False
        '
        'txtINCLUIDO
        '
        Me.txtINCLUIDO.AutoTab = True
        Me.txtINCLUIDO.BackColor = System.Drawing.Color.WhiteSmoke
        Me.txtINCLUIDO.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtINCLUIDO.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.txtINCLUIDO.Location = New System.Drawing.Point(127, 0)
        Me.txtINCLUIDO.Name = "txtINCLUIDO"
        Me.txtINCLUIDO.ReadOnly = True
        Me.txtINCLUIDO.Size = New System.Drawing.Size(232, 21)
        Me.txtINCLUIDO.TabIndex = 29
        Me.txtINCLUIDO.TabStop = False
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label17.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.Label17.Location = New System.Drawing.Point(3, 30)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(100, 13)
        Me.Label17.TabIndex = 28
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
        Me.Label18.TabIndex = 27
        Me.Label18.Text = "Incluído por"
        '
        'btnEXCLUIR
        '
        Me.btnEXCLUIR.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnEXCLUIR.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.btnEXCLUIR.Location = New System.Drawing.Point(16, 297)
        Me.btnEXCLUIR.Name = "btnEXCLUIR"
        Me.btnEXCLUIR.Size = New System.Drawing.Size(84, 20)
        Me.btnEXCLUIR.TabIndex = 10
        Me.btnEXCLUIR.Text = "Excluir"
        Me.btnEXCLUIR.UseVisualStyleBackColor = True
        '
        'btnALTERAR
        '
        Me.btnALTERAR.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnALTERAR.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.btnALTERAR.Location = New System.Drawing.Point(16, 271)
        Me.btnALTERAR.Name = "btnALTERAR"
        Me.btnALTERAR.Size = New System.Drawing.Size(84, 20)
        Me.btnALTERAR.TabIndex = 9
        Me.btnALTERAR.Text = "Alterar"
        Me.btnALTERAR.UseVisualStyleBackColor = True
        '
        'btnADICIONAR
        '
        Me.btnADICIONAR.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnADICIONAR.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.btnADICIONAR.Location = New System.Drawing.Point(16, 245)
        Me.btnADICIONAR.Name = "btnADICIONAR"
        Me.btnADICIONAR.Size = New System.Drawing.Size(84, 20)
        Me.btnADICIONAR.TabIndex = 7
        Me.btnADICIONAR.Text = "Adicionar"
        Me.btnADICIONAR.UseVisualStyleBackColor = True
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Verdana", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(13, 211)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(146, 18)
        Me.Label6.TabIndex = 64
        Me.Label6.Text = "Faixas de Preços"
        '
        'txtDESCRICAO
        '
        Me.txtDESCRICAO.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtDESCRICAO.AutoTab = True
        Me.txtDESCRICAO.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDESCRICAO.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.txtDESCRICAO.Location = New System.Drawing.Point(128, 44)
        Me.txtDESCRICAO.MaxLength = 50
        Me.txtDESCRICAO.Name = "txtDESCRICAO"
        Me.txtDESCRICAO.Size = New System.Drawing.Size(348, 21)
        Me.txtDESCRICAO.TabIndex = 0
        '
        'dgvGRADE
        '
        Me.dgvGRADE.AllowUserToAddRows = False
        Me.dgvGRADE.AllowUserToDeleteRows = False
        Me.dgvGRADE.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dgvGRADE.BackgroundColor = System.Drawing.Color.White
        Me.dgvGRADE.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.dgvGRADE.CellBorderStyle = System.Windows.Forms.DataGridViewCellBorderStyle.SingleHorizontal
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle1.BackColor = System.Drawing.Color.Navy
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.Color.White
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvGRADE.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle1
        Me.dgvGRADE.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvGRADE.Cursor = System.Windows.Forms.Cursors.Default
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle2.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle2.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(201, Byte), Integer), CType(CType(214, Byte), Integer), CType(CType(231, Byte), Integer))
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgvGRADE.DefaultCellStyle = DataGridViewCellStyle2
        Me.dgvGRADE.GridColor = System.Drawing.Color.FromArgb(CType(CType(201, Byte), Integer), CType(CType(214, Byte), Integer), CType(CType(231, Byte), Integer))
        Me.dgvGRADE.Location = New System.Drawing.Point(116, 245)
        Me.dgvGRADE.MultiSelect = False
        Me.dgvGRADE.Name = "dgvGRADE"
        Me.dgvGRADE.ReadOnly = True
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle3.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle3.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle3.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        DataGridViewCellStyle3.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle3.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle3.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvGRADE.RowHeadersDefaultCellStyle = DataGridViewCellStyle3
        Me.dgvGRADE.RowHeadersVisible = False
        DataGridViewCellStyle4.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle4.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.dgvGRADE.RowsDefaultCellStyle = DataGridViewCellStyle4
        Me.dgvGRADE.RowTemplate.DefaultCellStyle.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dgvGRADE.RowTemplate.DefaultCellStyle.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.dgvGRADE.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvGRADE.Size = New System.Drawing.Size(737, 166)
        Me.dgvGRADE.TabIndex = 8
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.Label7.Location = New System.Drawing.Point(13, 52)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(63, 13)
        Me.Label7.TabIndex = 61
        Me.Label7.Text = "Descrição"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Verdana", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(13, 13)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(194, 18)
        Me.Label2.TabIndex = 7
        Me.Label2.Text = "Dados de Identificação"
        '
        'pnlVIGENCIA
        '
        Me.pnlVIGENCIA.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(246, Byte), Integer))
        Me.pnlVIGENCIA.Controls.Add(Me.cboCONVENIO)
        Me.pnlVIGENCIA.Controls.Add(Me.Label29)
        Me.pnlVIGENCIA.Controls.Add(Me.cboTARIFA)
        Me.pnlVIGENCIA.Controls.Add(Me.Label28)
        Me.pnlVIGENCIA.Controls.Add(Me.chkTARIFA)
        Me.pnlVIGENCIA.Controls.Add(Me.cboBASEAR)
        Me.pnlVIGENCIA.Controls.Add(Me.Label27)
        Me.pnlVIGENCIA.Controls.Add(Me.btnDESMARCAR)
        Me.pnlVIGENCIA.Controls.Add(Me.btnMARCAR)
        Me.pnlVIGENCIA.Controls.Add(Me.Label8)
        Me.pnlVIGENCIA.Controls.Add(Me.Label5)
        Me.pnlVIGENCIA.Controls.Add(Me.mskINICIO)
        Me.pnlVIGENCIA.Controls.Add(Me.mskFIM)
        Me.pnlVIGENCIA.Controls.Add(Me.lstSEMANA)
        Me.pnlVIGENCIA.Controls.Add(Me.btnVIGENCIA_OK)
        Me.pnlVIGENCIA.Controls.Add(Me.btnVIGENCIA_FECHAR)
        Me.pnlVIGENCIA.Controls.Add(Me.Label3)
        Me.pnlVIGENCIA.Location = New System.Drawing.Point(277, 492)
        Me.pnlVIGENCIA.Name = "pnlVIGENCIA"
        Me.pnlVIGENCIA.Size = New System.Drawing.Size(512, 317)
        Me.pnlVIGENCIA.TabIndex = 1
        Me.pnlVIGENCIA.Visible = False
        '
        'cboCONVENIO
        '
        Me.cboCONVENIO.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboCONVENIO.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Append
        Me.cboCONVENIO.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cboCONVENIO.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboCONVENIO.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.cboCONVENIO.FormattingEnabled = True
        Me.cboCONVENIO.Location = New System.Drawing.Point(266, 240)
        Me.cboCONVENIO.MaxLength = 50
        Me.cboCONVENIO.Name = "cboCONVENIO"
        Me.cboCONVENIO.Size = New System.Drawing.Size(218, 21)
        Me.cboCONVENIO.TabIndex = 9
        '
        'Label29
        '
        Me.Label29.AutoSize = True
        Me.Label29.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label29.Location = New System.Drawing.Point(160, 248)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(61, 13)
        Me.Label29.TabIndex = 23
        Me.Label29.Text = "Convênio"
        '
        'cboTARIFA
        '
        Me.cboTARIFA.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboTARIFA.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Append
        Me.cboTARIFA.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cboTARIFA.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboTARIFA.Enabled = False
        Me.cboTARIFA.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.cboTARIFA.FormattingEnabled = True
        Me.cboTARIFA.Location = New System.Drawing.Point(267, 196)
        Me.cboTARIFA.MaxLength = 50
        Me.cboTARIFA.Name = "cboTARIFA"
        Me.cboTARIFA.Size = New System.Drawing.Size(218, 21)
        Me.cboTARIFA.TabIndex = 8
        '
        'Label28
        '
        Me.Label28.AutoSize = True
        Me.Label28.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label28.Location = New System.Drawing.Point(191, 204)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(39, 13)
        Me.Label28.TabIndex = 21
        Me.Label28.Text = "Tarifa"
        '
        'chkTARIFA
        '
        Me.chkTARIFA.CheckAlign = System.Drawing.ContentAlignment.TopLeft
        Me.chkTARIFA.Location = New System.Drawing.Point(163, 149)
        Me.chkTARIFA.Name = "chkTARIFA"
        Me.chkTARIFA.Size = New System.Drawing.Size(322, 33)
        Me.chkTARIFA.TabIndex = 7
        Me.chkTARIFA.Text = "Quando houver saída posterior a vigência, calcular horas excedentes em outra tari" & _
            "fa"
        Me.chkTARIFA.UseVisualStyleBackColor = True
        '
        'cboBASEAR
        '
        Me.cboBASEAR.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboBASEAR.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Append
        Me.cboBASEAR.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cboBASEAR.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboBASEAR.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.cboBASEAR.FormattingEnabled = True
        Me.cboBASEAR.Location = New System.Drawing.Point(266, 113)
        Me.cboBASEAR.MaxLength = 50
        Me.cboBASEAR.Name = "cboBASEAR"
        Me.cboBASEAR.Size = New System.Drawing.Size(219, 21)
        Me.cboBASEAR.TabIndex = 6
        '
        'Label27
        '
        Me.Label27.AutoSize = True
        Me.Label27.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label27.Location = New System.Drawing.Point(161, 121)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(69, 13)
        Me.Label27.TabIndex = 18
        Me.Label27.Text = "Basear em"
        '
        'btnDESMARCAR
        '
        Me.btnDESMARCAR.BackgroundImage = My.Resources.Resources.desmarcar
        Me.btnDESMARCAR.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.btnDESMARCAR.FlatAppearance.BorderSize = 0
        Me.btnDESMARCAR.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(CType(CType(144, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(232, Byte), Integer))
        Me.btnDESMARCAR.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(216, Byte), Integer), CType(CType(232, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.btnDESMARCAR.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnDESMARCAR.Location = New System.Drawing.Point(9, 69)
        Me.btnDESMARCAR.Name = "btnDESMARCAR"
        Me.btnDESMARCAR.Size = New System.Drawing.Size(18, 18)
        Me.btnDESMARCAR.TabIndex = 17
        Me.btnDESMARCAR.TabStop = False
        Me.ToolTip.SetToolTip(Me.btnDESMARCAR, "Desmarcar todos")
        Me.btnDESMARCAR.UseVisualStyleBackColor = True
        '
        'btnMARCAR
        '
        Me.btnMARCAR.BackgroundImage = My.Resources.Resources.marcar
        Me.btnMARCAR.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.btnMARCAR.FlatAppearance.BorderSize = 0
        Me.btnMARCAR.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(CType(CType(144, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(232, Byte), Integer))
        Me.btnMARCAR.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(216, Byte), Integer), CType(CType(232, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.btnMARCAR.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnMARCAR.Location = New System.Drawing.Point(9, 45)
        Me.btnMARCAR.Name = "btnMARCAR"
        Me.btnMARCAR.Size = New System.Drawing.Size(18, 18)
        Me.btnMARCAR.TabIndex = 16
        Me.btnMARCAR.TabStop = False
        Me.ToolTip.SetToolTip(Me.btnMARCAR, "Marcar todos")
        Me.btnMARCAR.UseVisualStyleBackColor = True
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.Location = New System.Drawing.Point(160, 91)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(27, 13)
        Me.Label8.TabIndex = 13
        Me.Label8.Text = "Fim"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(160, 59)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(38, 13)
        Me.Label5.TabIndex = 12
        Me.Label5.Text = "Início"
        '
        'mskINICIO
        '
        Me.mskINICIO.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.mskINICIO.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskINICIO.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.mskINICIO.Location = New System.Drawing.Point(266, 58)
        Me.mskINICIO.Mask = "00:00"
        Me.mskINICIO.Name = "mskINICIO"
        Me.mskINICIO.Size = New System.Drawing.Size(51, 21)
        Me.mskINICIO.TabIndex = 4
        Me.mskINICIO.TextMaskFormat = System.Windows.Forms.MaskFormat.IncludePromptAndLiterals
        Me.mskINICIO.ValidatingType = GetType(Date)
        '
        'mskFIM
        '
        Me.mskFIM.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.mskFIM.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskFIM.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.mskFIM.Location = New System.Drawing.Point(267, 85)
        Me.mskFIM.Mask = "00:00"
        Me.mskFIM.Name = "mskFIM"
        Me.mskFIM.Size = New System.Drawing.Size(50, 21)
        Me.mskFIM.TabIndex = 5
        Me.mskFIM.TextMaskFormat = System.Windows.Forms.MaskFormat.IncludePromptAndLiterals
        Me.mskFIM.ValidatingType = GetType(Date)
        '
        'lstSEMANA
        '
        Me.lstSEMANA.CheckOnClick = True
        Me.lstSEMANA.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lstSEMANA.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.lstSEMANA.FormattingEnabled = True
        Me.lstSEMANA.Items.AddRange(New Object() {"Segunda", "Terça", "Quarta", "Quinta", "Sexta", "Sábado", "Domingo", "Feriado"})
        Me.lstSEMANA.Location = New System.Drawing.Point(33, 45)
        Me.lstSEMANA.Name = "lstSEMANA"
        Me.lstSEMANA.Size = New System.Drawing.Size(102, 148)
        Me.lstSEMANA.TabIndex = 1
        Me.lstSEMANA.TabStop = False
        '
        'btnVIGENCIA_OK
        '
        Me.btnVIGENCIA_OK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnVIGENCIA_OK.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnVIGENCIA_OK.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.btnVIGENCIA_OK.Location = New System.Drawing.Point(343, 284)
        Me.btnVIGENCIA_OK.Name = "btnVIGENCIA_OK"
        Me.btnVIGENCIA_OK.Size = New System.Drawing.Size(75, 20)
        Me.btnVIGENCIA_OK.TabIndex = 10
        Me.btnVIGENCIA_OK.Text = "OK"
        Me.btnVIGENCIA_OK.UseVisualStyleBackColor = True
        '
        'btnVIGENCIA_FECHAR
        '
        Me.btnVIGENCIA_FECHAR.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnVIGENCIA_FECHAR.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnVIGENCIA_FECHAR.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.btnVIGENCIA_FECHAR.Location = New System.Drawing.Point(424, 284)
        Me.btnVIGENCIA_FECHAR.Name = "btnVIGENCIA_FECHAR"
        Me.btnVIGENCIA_FECHAR.Size = New System.Drawing.Size(75, 20)
        Me.btnVIGENCIA_FECHAR.TabIndex = 11
        Me.btnVIGENCIA_FECHAR.Text = "Fechar"
        Me.btnVIGENCIA_FECHAR.UseVisualStyleBackColor = True
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.Label3.Location = New System.Drawing.Point(7, 9)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(63, 14)
        Me.Label3.TabIndex = 2
        Me.Label3.Text = "Vigência"
        '
        'pnlTIPOS_VEICULOS
        '
        Me.pnlTIPOS_VEICULOS.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(246, Byte), Integer))
        Me.pnlTIPOS_VEICULOS.Controls.Add(Me.optTIPO_VEICULO_LISTA)
        Me.pnlTIPOS_VEICULOS.Controls.Add(Me.optTIPO_VEICULO_TODOS)
        Me.pnlTIPOS_VEICULOS.Controls.Add(Me.Label22)
        Me.pnlTIPOS_VEICULOS.Controls.Add(Me.lstTIPOS_VEICULOS)
        Me.pnlTIPOS_VEICULOS.Controls.Add(Me.btnOK_TIPOS_VEICULOS)
        Me.pnlTIPOS_VEICULOS.Controls.Add(Me.btnFECHAR_TIPOS_VEICULOS)
        Me.pnlTIPOS_VEICULOS.Controls.Add(Me.Label24)
        Me.pnlTIPOS_VEICULOS.Location = New System.Drawing.Point(615, 20)
        Me.pnlTIPOS_VEICULOS.Name = "pnlTIPOS_VEICULOS"
        Me.pnlTIPOS_VEICULOS.Size = New System.Drawing.Size(288, 259)
        Me.pnlTIPOS_VEICULOS.TabIndex = 19
        Me.pnlTIPOS_VEICULOS.Visible = False
        '
        'optTIPO_VEICULO_LISTA
        '
        Me.optTIPO_VEICULO_LISTA.AutoSize = True
        Me.optTIPO_VEICULO_LISTA.Location = New System.Drawing.Point(24, 97)
        Me.optTIPO_VEICULO_LISTA.Name = "optTIPO_VEICULO_LISTA"
        Me.optTIPO_VEICULO_LISTA.Size = New System.Drawing.Size(111, 17)
        Me.optTIPO_VEICULO_LISTA.TabIndex = 64
        Me.optTIPO_VEICULO_LISTA.TabStop = True
        Me.optTIPO_VEICULO_LISTA.Text = "Lista específica"
        Me.optTIPO_VEICULO_LISTA.UseVisualStyleBackColor = True
        '
        'optTIPO_VEICULO_TODOS
        '
        Me.optTIPO_VEICULO_TODOS.AutoSize = True
        Me.optTIPO_VEICULO_TODOS.Checked = True
        Me.optTIPO_VEICULO_TODOS.Location = New System.Drawing.Point(24, 74)
        Me.optTIPO_VEICULO_TODOS.Name = "optTIPO_VEICULO_TODOS"
        Me.optTIPO_VEICULO_TODOS.Size = New System.Drawing.Size(58, 17)
        Me.optTIPO_VEICULO_TODOS.TabIndex = 63
        Me.optTIPO_VEICULO_TODOS.TabStop = True
        Me.optTIPO_VEICULO_TODOS.Text = "Todos"
        Me.optTIPO_VEICULO_TODOS.UseVisualStyleBackColor = True
        '
        'Label22
        '
        Me.Label22.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label22.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.Label22.Location = New System.Drawing.Point(7, 37)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(268, 34)
        Me.Label22.TabIndex = 62
        Me.Label22.Text = "Esta Tarifa deve-se aplicar para os seguintes Tipos de Veículos:"
        '
        'lstTIPOS_VEICULOS
        '
        Me.lstTIPOS_VEICULOS.CheckOnClick = True
        Me.lstTIPOS_VEICULOS.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lstTIPOS_VEICULOS.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.lstTIPOS_VEICULOS.FormattingEnabled = True
        Me.lstTIPOS_VEICULOS.Location = New System.Drawing.Point(47, 120)
        Me.lstTIPOS_VEICULOS.Name = "lstTIPOS_VEICULOS"
        Me.lstTIPOS_VEICULOS.Size = New System.Drawing.Size(174, 84)
        Me.lstTIPOS_VEICULOS.TabIndex = 1
        Me.lstTIPOS_VEICULOS.TabStop = False
        '
        'btnOK_TIPOS_VEICULOS
        '
        Me.btnOK_TIPOS_VEICULOS.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnOK_TIPOS_VEICULOS.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnOK_TIPOS_VEICULOS.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.btnOK_TIPOS_VEICULOS.Location = New System.Drawing.Point(119, 226)
        Me.btnOK_TIPOS_VEICULOS.Name = "btnOK_TIPOS_VEICULOS"
        Me.btnOK_TIPOS_VEICULOS.Size = New System.Drawing.Size(75, 20)
        Me.btnOK_TIPOS_VEICULOS.TabIndex = 11
        Me.btnOK_TIPOS_VEICULOS.Text = "OK"
        Me.btnOK_TIPOS_VEICULOS.UseVisualStyleBackColor = True
        '
        'btnFECHAR_TIPOS_VEICULOS
        '
        Me.btnFECHAR_TIPOS_VEICULOS.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnFECHAR_TIPOS_VEICULOS.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnFECHAR_TIPOS_VEICULOS.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.btnFECHAR_TIPOS_VEICULOS.Location = New System.Drawing.Point(200, 226)
        Me.btnFECHAR_TIPOS_VEICULOS.Name = "btnFECHAR_TIPOS_VEICULOS"
        Me.btnFECHAR_TIPOS_VEICULOS.Size = New System.Drawing.Size(75, 20)
        Me.btnFECHAR_TIPOS_VEICULOS.TabIndex = 12
        Me.btnFECHAR_TIPOS_VEICULOS.Text = "Fechar"
        Me.btnFECHAR_TIPOS_VEICULOS.UseVisualStyleBackColor = True
        '
        'Label24
        '
        Me.Label24.AutoSize = True
        Me.Label24.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label24.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.Label24.Location = New System.Drawing.Point(7, 9)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(121, 14)
        Me.Label24.TabIndex = 2
        Me.Label24.Text = "Tipos de Veículos"
        '
        'pnlFAIXA_PRECO
        '
        Me.pnlFAIXA_PRECO.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(246, Byte), Integer))
        Me.pnlFAIXA_PRECO.Controls.Add(Me.lblFAIXAS)
        Me.pnlFAIXA_PRECO.Controls.Add(Me.cboFAIXA)
        Me.pnlFAIXA_PRECO.Controls.Add(Me.chkFAIXA)
        Me.pnlFAIXA_PRECO.Controls.Add(Me.cboTIPO)
        Me.pnlFAIXA_PRECO.Controls.Add(Me.Label26)
        Me.pnlFAIXA_PRECO.Controls.Add(Me.Label20)
        Me.pnlFAIXA_PRECO.Controls.Add(Me.Label12)
        Me.pnlFAIXA_PRECO.Controls.Add(Me.txtREPETIR)
        Me.pnlFAIXA_PRECO.Controls.Add(Me.Label19)
        Me.pnlFAIXA_PRECO.Controls.Add(Me.chkREPETIR)
        Me.pnlFAIXA_PRECO.Controls.Add(Me.Label16)
        Me.pnlFAIXA_PRECO.Controls.Add(Me.txtFRACAO)
        Me.pnlFAIXA_PRECO.Controls.Add(Me.Label15)
        Me.pnlFAIXA_PRECO.Controls.Add(Me.chkFRACAO)
        Me.pnlFAIXA_PRECO.Controls.Add(Me.txtVALOR)
        Me.pnlFAIXA_PRECO.Controls.Add(Me.Label14)
        Me.pnlFAIXA_PRECO.Controls.Add(Me.Label10)
        Me.pnlFAIXA_PRECO.Controls.Add(Me.mskDE)
        Me.pnlFAIXA_PRECO.Controls.Add(Me.mskATE)
        Me.pnlFAIXA_PRECO.Controls.Add(Me.cmdFAIXA_PRECO_OK)
        Me.pnlFAIXA_PRECO.Controls.Add(Me.cmdFAIXA_PRECO_FECHAR)
        Me.pnlFAIXA_PRECO.Controls.Add(Me.Label13)
        Me.pnlFAIXA_PRECO.Location = New System.Drawing.Point(561, 31)
        Me.pnlFAIXA_PRECO.Name = "pnlFAIXA_PRECO"
        Me.pnlFAIXA_PRECO.Size = New System.Drawing.Size(461, 380)
        Me.pnlFAIXA_PRECO.TabIndex = 18
        Me.pnlFAIXA_PRECO.Visible = False
        '
        'lblFAIXAS
        '
        Me.lblFAIXAS.AutoSize = True
        Me.lblFAIXAS.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFAIXAS.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.lblFAIXAS.Location = New System.Drawing.Point(152, 318)
        Me.lblFAIXAS.Name = "lblFAIXAS"
        Me.lblFAIXAS.Size = New System.Drawing.Size(36, 13)
        Me.lblFAIXAS.TabIndex = 15
        Me.lblFAIXAS.Text = "Faixa"
        Me.lblFAIXAS.Visible = False
        '
        'cboFAIXA
        '
        Me.cboFAIXA.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Append
        Me.cboFAIXA.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cboFAIXA.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboFAIXA.Enabled = False
        Me.cboFAIXA.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.cboFAIXA.FormattingEnabled = True
        Me.cboFAIXA.Location = New System.Drawing.Point(216, 310)
        Me.cboFAIXA.Name = "cboFAIXA"
        Me.cboFAIXA.Size = New System.Drawing.Size(211, 21)
        Me.cboFAIXA.TabIndex = 14
        Me.cboFAIXA.Visible = False
        '
        'chkFAIXA
        '
        Me.chkFAIXA.AutoSize = True
        Me.chkFAIXA.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkFAIXA.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.chkFAIXA.Location = New System.Drawing.Point(125, 287)
        Me.chkFAIXA.Name = "chkFAIXA"
        Me.chkFAIXA.Size = New System.Drawing.Size(316, 17)
        Me.chkFAIXA.TabIndex = 13
        Me.chkFAIXA.TabStop = False
        Me.chkFAIXA.Text = "Continuar contagem a partir de uma faixa anterior"
        Me.chkFAIXA.UseVisualStyleBackColor = True
        Me.chkFAIXA.Visible = False
        '
        'cboTIPO
        '
        Me.cboTIPO.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Append
        Me.cboTIPO.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cboTIPO.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboTIPO.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.cboTIPO.FormattingEnabled = True
        Me.cboTIPO.Location = New System.Drawing.Point(125, 92)
        Me.cboTIPO.Name = "cboTIPO"
        Me.cboTIPO.Size = New System.Drawing.Size(231, 21)
        Me.cboTIPO.TabIndex = 5
        '
        'Label26
        '
        Me.Label26.AutoSize = True
        Me.Label26.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label26.Location = New System.Drawing.Point(23, 100)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(82, 13)
        Me.Label26.TabIndex = 4
        Me.Label26.Text = "Tipo de Valor"
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label20.Location = New System.Drawing.Point(23, 46)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(23, 13)
        Me.Label20.TabIndex = 0
        Me.Label20.Text = "De"
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.Label12.Location = New System.Drawing.Point(281, 248)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(52, 13)
        Me.Label12.TabIndex = 135
        Me.Label12.Text = "minutos"
        '
        'txtREPETIR
        '
        Me.txtREPETIR.AutoTab = True
        Me.txtREPETIR.Enabled = False
        Me.txtREPETIR.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtREPETIR.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.txtREPETIR.Location = New System.Drawing.Point(216, 240)
        Me.txtREPETIR.MaxLength = 2
        Me.txtREPETIR.Name = "txtREPETIR"
        Me.txtREPETIR.Size = New System.Drawing.Size(59, 21)
        Me.txtREPETIR.TabIndex = 12
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label19.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.Label19.Location = New System.Drawing.Point(146, 248)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(46, 13)
        Me.Label19.TabIndex = 11
        Me.Label19.Text = "A cada"
        '
        'chkREPETIR
        '
        Me.chkREPETIR.AutoSize = True
        Me.chkREPETIR.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkREPETIR.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.chkREPETIR.Location = New System.Drawing.Point(126, 217)
        Me.chkREPETIR.Name = "chkREPETIR"
        Me.chkREPETIR.Size = New System.Drawing.Size(123, 17)
        Me.chkREPETIR.TabIndex = 10
        Me.chkREPETIR.TabStop = False
        Me.chkREPETIR.Text = "Repetir cobrança"
        Me.chkREPETIR.UseVisualStyleBackColor = True
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label16.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.Label16.Location = New System.Drawing.Point(281, 181)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(43, 13)
        Me.Label16.TabIndex = 130
        Me.Label16.Text = "partes"
        '
        'txtFRACAO
        '
        Me.txtFRACAO.AutoTab = True
        Me.txtFRACAO.Enabled = False
        Me.txtFRACAO.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtFRACAO.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.txtFRACAO.Location = New System.Drawing.Point(216, 173)
        Me.txtFRACAO.MaxLength = 2
        Me.txtFRACAO.Name = "txtFRACAO"
        Me.txtFRACAO.Size = New System.Drawing.Size(59, 21)
        Me.txtFRACAO.TabIndex = 9
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label15.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.Label15.Location = New System.Drawing.Point(146, 181)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(45, 13)
        Me.Label15.TabIndex = 129
        Me.Label15.Text = "Fração"
        '
        'chkFRACAO
        '
        Me.chkFRACAO.AutoSize = True
        Me.chkFRACAO.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkFRACAO.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.chkFRACAO.Location = New System.Drawing.Point(126, 150)
        Me.chkFRACAO.Name = "chkFRACAO"
        Me.chkFRACAO.Size = New System.Drawing.Size(232, 17)
        Me.chkFRACAO.TabIndex = 8
        Me.chkFRACAO.TabStop = False
        Me.chkFRACAO.Text = "Permitir fração de preço nesta faixa"
        Me.chkFRACAO.UseVisualStyleBackColor = True
        '
        'txtVALOR
        '
        Me.txtVALOR.AutoTab = True
        Me.txtVALOR.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtVALOR.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.txtVALOR.Location = New System.Drawing.Point(126, 119)
        Me.txtVALOR.MaxLength = 5
        Me.txtVALOR.Name = "txtVALOR"
        Me.txtVALOR.Size = New System.Drawing.Size(102, 21)
        Me.txtVALOR.TabIndex = 7
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label14.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.Label14.Location = New System.Drawing.Point(23, 127)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(36, 13)
        Me.Label14.TabIndex = 6
        Me.Label14.Text = "Valor"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.Location = New System.Drawing.Point(23, 73)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(26, 13)
        Me.Label10.TabIndex = 2
        Me.Label10.Text = "Até"
        '
        'mskDE
        '
        Me.mskDE.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskDE.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.mskDE.Location = New System.Drawing.Point(125, 38)
        Me.mskDE.Mask = "00:00"
        Me.mskDE.Name = "mskDE"
        Me.mskDE.Size = New System.Drawing.Size(51, 21)
        Me.mskDE.TabIndex = 1
        Me.mskDE.TextMaskFormat = System.Windows.Forms.MaskFormat.IncludePromptAndLiterals
        Me.mskDE.ValidatingType = GetType(Date)
        '
        'mskATE
        '
        Me.mskATE.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskATE.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.mskATE.Location = New System.Drawing.Point(126, 65)
        Me.mskATE.Mask = "00:00"
        Me.mskATE.Name = "mskATE"
        Me.mskATE.Size = New System.Drawing.Size(50, 21)
        Me.mskATE.TabIndex = 3
        Me.mskATE.TextMaskFormat = System.Windows.Forms.MaskFormat.IncludePromptAndLiterals
        Me.mskATE.ValidatingType = GetType(Date)
        '
        'cmdFAIXA_PRECO_OK
        '
        Me.cmdFAIXA_PRECO_OK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdFAIXA_PRECO_OK.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdFAIXA_PRECO_OK.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.cmdFAIXA_PRECO_OK.Location = New System.Drawing.Point(292, 347)
        Me.cmdFAIXA_PRECO_OK.Name = "cmdFAIXA_PRECO_OK"
        Me.cmdFAIXA_PRECO_OK.Size = New System.Drawing.Size(75, 20)
        Me.cmdFAIXA_PRECO_OK.TabIndex = 16
        Me.cmdFAIXA_PRECO_OK.Text = "OK"
        Me.cmdFAIXA_PRECO_OK.UseVisualStyleBackColor = True
        '
        'cmdFAIXA_PRECO_FECHAR
        '
        Me.cmdFAIXA_PRECO_FECHAR.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdFAIXA_PRECO_FECHAR.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdFAIXA_PRECO_FECHAR.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.cmdFAIXA_PRECO_FECHAR.Location = New System.Drawing.Point(373, 347)
        Me.cmdFAIXA_PRECO_FECHAR.Name = "cmdFAIXA_PRECO_FECHAR"
        Me.cmdFAIXA_PRECO_FECHAR.Size = New System.Drawing.Size(75, 20)
        Me.cmdFAIXA_PRECO_FECHAR.TabIndex = 17
        Me.cmdFAIXA_PRECO_FECHAR.Text = "Fechar"
        Me.cmdFAIXA_PRECO_FECHAR.UseVisualStyleBackColor = True
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.Label13.Location = New System.Drawing.Point(7, 9)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(104, 14)
        Me.Label13.TabIndex = 2
        Me.Label13.Text = "Faixa de preço"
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
        Me.btnHELP.Location = New System.Drawing.Point(857, 30)
        Me.btnHELP.Name = "btnHELP"
        Me.btnHELP.Size = New System.Drawing.Size(21, 21)
        Me.btnHELP.TabIndex = 132
        Me.btnHELP.TabStop = False
        Me.ToolTip.SetToolTip(Me.btnHELP, "Conteúdo de ajuda sobre esta tela")
        Me.btnHELP.UseVisualStyleBackColor = False
        '
        'frmTABELA_PRECOS_DADOS
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(246, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(890, 533)
        Me.Controls.Add(Me.pnlVIGENCIA)
        Me.Controls.Add(Me.btnHELP)
        Me.Controls.Add(Me.pnlTIPOS_VEICULOS)
        Me.Controls.Add(Me.pnlFAIXA_PRECO)
        Me.Controls.Add(Me.lblSTATUS)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.PictureBox1)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.btnCANCELAR)
        Me.Controls.Add(Me.btnCONCLUIR)
        Me.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimumSize = New System.Drawing.Size(775, 469)
        Me.Name = "frmTABELA_PRECOS_DADOS"
        Me.Text = "Cadastro de"
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.pnlUSUARIOS.ResumeLayout(False)
        Me.pnlUSUARIOS.PerformLayout()
        CType(Me.dgvGRADE, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlVIGENCIA.ResumeLayout(False)
        Me.pnlVIGENCIA.PerformLayout()
        Me.pnlTIPOS_VEICULOS.ResumeLayout(False)
        Me.pnlTIPOS_VEICULOS.PerformLayout()
        Me.pnlFAIXA_PRECO.ResumeLayout(False)
        Me.pnlFAIXA_PRECO.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
