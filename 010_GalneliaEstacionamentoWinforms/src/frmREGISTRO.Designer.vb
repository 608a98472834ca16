<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmREGISTRO
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmREGISTRO))
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.btnREG_ONLINE = New Galnelia.ControlsNet.secBOTAO()
        Me.btnIMPRIMIR = New Galnelia.ControlsNet.secBOTAO()
        Me.btnTEXTO = New Galnelia.ControlsNet.secBOTAO()
        Me.btnCONFIG = New Galnelia.ControlsNet.secBOTAO()
        Me.pnlCONFIG = New Galnelia.ControlsNet.secPANEL()
        Me.lblREMOVER_REGISTROS = New System.Windows.Forms.LinkLabel()
        Me.lnkADQUIRIR_RECURSOS = New System.Windows.Forms.LinkLabel()
        Me.optANUIDADE = New System.Windows.Forms.RadioButton()
        Me.lblDATA_BASE_CONTROLE_RECURSOS = New System.Windows.Forms.Label()
        Me.mskDATA_BASE_CONTROLE_RECURSOS = New Galnelia.ControlsNet.secMASKED()
        Me.lnkLIBERAR = New System.Windows.Forms.LinkLabel()
        Me.cboTIPO_SISTEMA = New Galnelia.ControlsNet.secCOMBOBOX()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.optMENSALIDADE = New System.Windows.Forms.RadioButton()
        Me.mc = New System.Windows.Forms.MonthCalendar()
        Me.btnVALIDADE_INICIO = New Galnelia.ControlsNet.secFLATBOTAO()
        Me.lblVENCIMENTO = New System.Windows.Forms.Label()
        Me.mskDATA = New Galnelia.ControlsNet.secMASKED()
        Me.optT_REGISTRO_VALIDADE = New System.Windows.Forms.RadioButton()
        Me.optT_REGISTRO_NORMAL = New System.Windows.Forms.RadioButton()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.btnCONFIG_CANCELAR = New Galnelia.ControlsNet.secBOTAO()
        Me.btnCONFIG_OK = New Galnelia.ControlsNet.secBOTAO()
        Me.txtEQUIPS = New Galnelia.ControlsNet.secTEXT()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.pnlREGISTRO = New Galnelia.ControlsNet.secPANEL()
        Me.chkTROCA = New System.Windows.Forms.CheckBox()
        Me.cmdFECHAR = New Galnelia.ControlsNet.secBOTAO()
        Me.cmdOK = New Galnelia.ControlsNet.secBOTAO()
        Me.txtOBSERVACOES = New Galnelia.ControlsNet.secTEXT()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.txtCOPIA = New Galnelia.ControlsNet.secTEXT()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.txtSENHA = New Galnelia.ControlsNet.secTEXT()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.txtEMAIL = New Galnelia.ControlsNet.secTEXT()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.pnlAGUARDE = New Galnelia.ControlsNet.secPANEL()
        Me.ProgressBar1 = New System.Windows.Forms.ProgressBar()
        Me.btnCANCELAR = New Galnelia.ControlsNet.secBOTAO()
        Me.lblAGUARDE = New System.Windows.Forms.Label()
        Me.SecPANEL1 = New Galnelia.ControlsNet.secPANEL()
        Me.SecPANEL2 = New Galnelia.ControlsNet.secPANEL()
        Me.picQR_CODE = New System.Windows.Forms.PictureBox()
        Me.txtINFO = New Galnelia.ControlsNet.secTEXT()
        Me.btnREGISTRAR = New Galnelia.ControlsNet.secBOTAO()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.txtCHAVE = New Galnelia.ControlsNet.secTEXT()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.txtNREG = New Galnelia.ControlsNet.secTEXT()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txtNOME = New Galnelia.ControlsNet.secTEXT()
        Me.dgvGRADE = New System.Windows.Forms.DataGridView()
        Me.pnlARQUIVO = New Galnelia.ControlsNet.secPANEL()
        Me.lnkIMPORTAR_ARQUIVO = New System.Windows.Forms.LinkLabel()
        Me.lnkSALVAR_ARQUIVO = New System.Windows.Forms.LinkLabel()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.btnFECHAR_ARQUIVO = New Galnelia.ControlsNet.secBOTAO()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlCONFIG.SuspendLayout()
        Me.pnlREGISTRO.SuspendLayout()
        Me.pnlAGUARDE.SuspendLayout()
        Me.SecPANEL1.SuspendLayout()
        Me.SecPANEL2.SuspendLayout()
        CType(Me.picQR_CODE, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgvGRADE, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlARQUIVO.SuspendLayout()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Verdana", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(50, 26)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(185, 18)
        Me.Label1.TabIndex = 3
        Me.Label1.Text = "Registro do sistema |"
        '
        'PictureBox1
        '
        Me.PictureBox1.BackColor = System.Drawing.Color.Transparent
        Me.PictureBox1.Image = My.Resources.Resources.iREGISTRO
        Me.PictureBox1.Location = New System.Drawing.Point(12, 12)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(32, 32)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.PictureBox1.TabIndex = 2
        Me.PictureBox1.TabStop = False
        '
        'Label2
        '
        Me.Label2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label2.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(254, 19)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(692, 32)
        Me.Label2.TabIndex = 4
        Me.Label2.Text = "Estas empresas ainda não estão registradas para o uso do sistema, confira os seus" & _
    " dados cadastrais e providencie o registro..."
        '
        'btnREG_ONLINE
        '
        Me.btnREG_ONLINE.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnREG_ONLINE.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.btnREG_ONLINE.Location = New System.Drawing.Point(12, 66)
        Me.btnREG_ONLINE.Name = "btnREG_ONLINE"
        Me.btnREG_ONLINE.Size = New System.Drawing.Size(118, 20)
        Me.btnREG_ONLINE.TabIndex = 0
        Me.btnREG_ONLINE.Text = "Registro Online"
        Me.btnREG_ONLINE.UseVisualStyleBackColor = True
        '
        'btnIMPRIMIR
        '
        Me.btnIMPRIMIR.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnIMPRIMIR.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.btnIMPRIMIR.Location = New System.Drawing.Point(12, 92)
        Me.btnIMPRIMIR.Name = "btnIMPRIMIR"
        Me.btnIMPRIMIR.Size = New System.Drawing.Size(118, 20)
        Me.btnIMPRIMIR.TabIndex = 1
        Me.btnIMPRIMIR.Text = "Imprimir"
        Me.btnIMPRIMIR.UseVisualStyleBackColor = True
        '
        'btnTEXTO
        '
        Me.btnTEXTO.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnTEXTO.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.btnTEXTO.Location = New System.Drawing.Point(12, 118)
        Me.btnTEXTO.Name = "btnTEXTO"
        Me.btnTEXTO.Size = New System.Drawing.Size(118, 20)
        Me.btnTEXTO.TabIndex = 3
        Me.btnTEXTO.Text = "Arquivo"
        Me.btnTEXTO.UseVisualStyleBackColor = True
        '
        'btnCONFIG
        '
        Me.btnCONFIG.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnCONFIG.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.btnCONFIG.Location = New System.Drawing.Point(12, 144)
        Me.btnCONFIG.Name = "btnCONFIG"
        Me.btnCONFIG.Size = New System.Drawing.Size(118, 20)
        Me.btnCONFIG.TabIndex = 4
        Me.btnCONFIG.Text = "Configurar"
        Me.btnCONFIG.UseVisualStyleBackColor = True
        '
        'pnlCONFIG
        '
        Me.pnlCONFIG.Controls.Add(Me.lblREMOVER_REGISTROS)
        Me.pnlCONFIG.Controls.Add(Me.lnkADQUIRIR_RECURSOS)
        Me.pnlCONFIG.Controls.Add(Me.optANUIDADE)
        Me.pnlCONFIG.Controls.Add(Me.lblDATA_BASE_CONTROLE_RECURSOS)
        Me.pnlCONFIG.Controls.Add(Me.mskDATA_BASE_CONTROLE_RECURSOS)
        Me.pnlCONFIG.Controls.Add(Me.lnkLIBERAR)
        Me.pnlCONFIG.Controls.Add(Me.cboTIPO_SISTEMA)
        Me.pnlCONFIG.Controls.Add(Me.Label16)
        Me.pnlCONFIG.Controls.Add(Me.optMENSALIDADE)
        Me.pnlCONFIG.Controls.Add(Me.mc)
        Me.pnlCONFIG.Controls.Add(Me.btnVALIDADE_INICIO)
        Me.pnlCONFIG.Controls.Add(Me.lblVENCIMENTO)
        Me.pnlCONFIG.Controls.Add(Me.mskDATA)
        Me.pnlCONFIG.Controls.Add(Me.optT_REGISTRO_VALIDADE)
        Me.pnlCONFIG.Controls.Add(Me.optT_REGISTRO_NORMAL)
        Me.pnlCONFIG.Controls.Add(Me.Label11)
        Me.pnlCONFIG.Controls.Add(Me.Label8)
        Me.pnlCONFIG.Controls.Add(Me.btnCONFIG_CANCELAR)
        Me.pnlCONFIG.Controls.Add(Me.btnCONFIG_OK)
        Me.pnlCONFIG.Controls.Add(Me.txtEQUIPS)
        Me.pnlCONFIG.Controls.Add(Me.Label7)
        Me.pnlCONFIG.Location = New System.Drawing.Point(827, 9)
        Me.pnlCONFIG.Name = "pnlCONFIG"
        Me.pnlCONFIG.Size = New System.Drawing.Size(960, 417)
        Me.pnlCONFIG.TabIndex = 0
        Me.pnlCONFIG.Visible = False
        '
        'lblREMOVER_REGISTROS
        '
        Me.lblREMOVER_REGISTROS.AutoSize = True
        Me.lblREMOVER_REGISTROS.Location = New System.Drawing.Point(473, 315)
        Me.lblREMOVER_REGISTROS.Name = "lblREMOVER_REGISTROS"
        Me.lblREMOVER_REGISTROS.Size = New System.Drawing.Size(280, 13)
        Me.lblREMOVER_REGISTROS.TabIndex = 134
        Me.lblREMOVER_REGISTROS.TabStop = True
        Me.lblREMOVER_REGISTROS.Text = "Remover registros das empresas já registradas"
        '
        'lnkADQUIRIR_RECURSOS
        '
        Me.lnkADQUIRIR_RECURSOS.AutoSize = True
        Me.lnkADQUIRIR_RECURSOS.Location = New System.Drawing.Point(474, 269)
        Me.lnkADQUIRIR_RECURSOS.Name = "lnkADQUIRIR_RECURSOS"
        Me.lnkADQUIRIR_RECURSOS.Size = New System.Drawing.Size(136, 13)
        Me.lnkADQUIRIR_RECURSOS.TabIndex = 129
        Me.lnkADQUIRIR_RECURSOS.TabStop = True
        Me.lnkADQUIRIR_RECURSOS.Text = "Adquirir mais recursos"
        '
        'optANUIDADE
        '
        Me.optANUIDADE.AutoSize = True
        Me.optANUIDADE.Location = New System.Drawing.Point(512, 157)
        Me.optANUIDADE.Name = "optANUIDADE"
        Me.optANUIDADE.Size = New System.Drawing.Size(78, 17)
        Me.optANUIDADE.TabIndex = 133
        Me.optANUIDADE.Text = "Anuidade"
        Me.optANUIDADE.UseVisualStyleBackColor = True
        '
        'lblDATA_BASE_CONTROLE_RECURSOS
        '
        Me.lblDATA_BASE_CONTROLE_RECURSOS.AutoSize = True
        Me.lblDATA_BASE_CONTROLE_RECURSOS.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDATA_BASE_CONTROLE_RECURSOS.Location = New System.Drawing.Point(624, 199)
        Me.lblDATA_BASE_CONTROLE_RECURSOS.Name = "lblDATA_BASE_CONTROLE_RECURSOS"
        Me.lblDATA_BASE_CONTROLE_RECURSOS.Size = New System.Drawing.Size(193, 13)
        Me.lblDATA_BASE_CONTROLE_RECURSOS.TabIndex = 132
        Me.lblDATA_BASE_CONTROLE_RECURSOS.Text = "Data Base Controle de Recursos"
        Me.lblDATA_BASE_CONTROLE_RECURSOS.Visible = False
        '
        'mskDATA_BASE_CONTROLE_RECURSOS
        '
        Me.mskDATA_BASE_CONTROLE_RECURSOS.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.mskDATA_BASE_CONTROLE_RECURSOS.Location = New System.Drawing.Point(666, 215)
        Me.mskDATA_BASE_CONTROLE_RECURSOS.Mask = "####/##"
        Me.mskDATA_BASE_CONTROLE_RECURSOS.Name = "mskDATA_BASE_CONTROLE_RECURSOS"
        Me.mskDATA_BASE_CONTROLE_RECURSOS.Size = New System.Drawing.Size(74, 21)
        Me.mskDATA_BASE_CONTROLE_RECURSOS.TabIndex = 7
        Me.mskDATA_BASE_CONTROLE_RECURSOS.TextMaskFormat = System.Windows.Forms.MaskFormat.IncludePromptAndLiterals
        Me.mskDATA_BASE_CONTROLE_RECURSOS.ValidatingType = GetType(Date)
        Me.mskDATA_BASE_CONTROLE_RECURSOS.Visible = False
        '
        'lnkLIBERAR
        '
        Me.lnkLIBERAR.AutoSize = True
        Me.lnkLIBERAR.Location = New System.Drawing.Point(473, 291)
        Me.lnkLIBERAR.Name = "lnkLIBERAR"
        Me.lnkLIBERAR.Size = New System.Drawing.Size(145, 13)
        Me.lnkLIBERAR.TabIndex = 8
        Me.lnkLIBERAR.TabStop = True
        Me.lnkLIBERAR.Text = "Liberar mais 40 acessos"
        '
        'cboTIPO_SISTEMA
        '
        Me.cboTIPO_SISTEMA.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboTIPO_SISTEMA.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.cboTIPO_SISTEMA.FormattingEnabled = True
        Me.cboTIPO_SISTEMA.Location = New System.Drawing.Point(104, 107)
        Me.cboTIPO_SISTEMA.Name = "cboTIPO_SISTEMA"
        Me.cboTIPO_SISTEMA.Size = New System.Drawing.Size(208, 21)
        Me.cboTIPO_SISTEMA.TabIndex = 0
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Location = New System.Drawing.Point(54, 77)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(99, 13)
        Me.Label16.TabIndex = 128
        Me.Label16.Text = "Tipo de Sistema"
        '
        'optMENSALIDADE
        '
        Me.optMENSALIDADE.AutoSize = True
        Me.optMENSALIDADE.Location = New System.Drawing.Point(512, 127)
        Me.optMENSALIDADE.Name = "optMENSALIDADE"
        Me.optMENSALIDADE.Size = New System.Drawing.Size(95, 17)
        Me.optMENSALIDADE.TabIndex = 4
        Me.optMENSALIDADE.Text = "Mensalidade"
        Me.optMENSALIDADE.UseVisualStyleBackColor = True
        '
        'mc
        '
        Me.mc.Location = New System.Drawing.Point(727, 275)
        Me.mc.Name = "mc"
        Me.mc.ShowWeekNumbers = True
        Me.mc.TabIndex = 124
        Me.mc.Visible = False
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
        Me.btnVALIDADE_INICIO.Location = New System.Drawing.Point(592, 214)
        Me.btnVALIDADE_INICIO.Name = "btnVALIDADE_INICIO"
        Me.btnVALIDADE_INICIO.Size = New System.Drawing.Size(21, 21)
        Me.btnVALIDADE_INICIO.TabIndex = 6
        Me.btnVALIDADE_INICIO.TabStop = False
        Me.btnVALIDADE_INICIO.UseVisualStyleBackColor = False
        Me.btnVALIDADE_INICIO.Visible = False
        '
        'lblVENCIMENTO
        '
        Me.lblVENCIMENTO.AutoSize = True
        Me.lblVENCIMENTO.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblVENCIMENTO.Location = New System.Drawing.Point(473, 199)
        Me.lblVENCIMENTO.Name = "lblVENCIMENTO"
        Me.lblVENCIMENTO.Size = New System.Drawing.Size(121, 13)
        Me.lblVENCIMENTO.TabIndex = 123
        Me.lblVENCIMENTO.Text = "Validade do registro"
        Me.lblVENCIMENTO.Visible = False
        '
        'mskDATA
        '
        Me.mskDATA.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.mskDATA.Location = New System.Drawing.Point(512, 215)
        Me.mskDATA.Mask = "##/##/####"
        Me.mskDATA.Name = "mskDATA"
        Me.mskDATA.Size = New System.Drawing.Size(74, 21)
        Me.mskDATA.TabIndex = 5
        Me.mskDATA.TextMaskFormat = System.Windows.Forms.MaskFormat.IncludePromptAndLiterals
        Me.mskDATA.ValidatingType = GetType(Date)
        Me.mskDATA.Visible = False
        '
        'optT_REGISTRO_VALIDADE
        '
        Me.optT_REGISTRO_VALIDADE.AutoSize = True
        Me.optT_REGISTRO_VALIDADE.Location = New System.Drawing.Point(700, 127)
        Me.optT_REGISTRO_VALIDADE.Name = "optT_REGISTRO_VALIDADE"
        Me.optT_REGISTRO_VALIDADE.Size = New System.Drawing.Size(303, 17)
        Me.optT_REGISTRO_VALIDADE.TabIndex = 10
        Me.optT_REGISTRO_VALIDADE.Text = "Registro válido somente até uma data específica"
        Me.optT_REGISTRO_VALIDADE.UseVisualStyleBackColor = True
        Me.optT_REGISTRO_VALIDADE.Visible = False
        '
        'optT_REGISTRO_NORMAL
        '
        Me.optT_REGISTRO_NORMAL.AutoSize = True
        Me.optT_REGISTRO_NORMAL.Checked = True
        Me.optT_REGISTRO_NORMAL.Location = New System.Drawing.Point(512, 99)
        Me.optT_REGISTRO_NORMAL.Name = "optT_REGISTRO_NORMAL"
        Me.optT_REGISTRO_NORMAL.Size = New System.Drawing.Size(117, 17)
        Me.optT_REGISTRO_NORMAL.TabIndex = 3
        Me.optT_REGISTRO_NORMAL.TabStop = True
        Me.optT_REGISTRO_NORMAL.Text = "Registro Normal"
        Me.optT_REGISTRO_NORMAL.UseVisualStyleBackColor = True
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(473, 78)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(97, 13)
        Me.Label11.TabIndex = 2
        Me.Label11.Text = "Tipo de registro"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("Verdana", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.Location = New System.Drawing.Point(18, 21)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(208, 18)
        Me.Label8.TabIndex = 6
        Me.Label8.Text = "Configuração do registro"
        '
        'btnCONFIG_CANCELAR
        '
        Me.btnCONFIG_CANCELAR.Location = New System.Drawing.Point(203, 284)
        Me.btnCONFIG_CANCELAR.Name = "btnCONFIG_CANCELAR"
        Me.btnCONFIG_CANCELAR.Size = New System.Drawing.Size(87, 20)
        Me.btnCONFIG_CANCELAR.TabIndex = 10
        Me.btnCONFIG_CANCELAR.Text = "Cancelar"
        Me.btnCONFIG_CANCELAR.UseVisualStyleBackColor = True
        '
        'btnCONFIG_OK
        '
        Me.btnCONFIG_OK.Location = New System.Drawing.Point(104, 284)
        Me.btnCONFIG_OK.Name = "btnCONFIG_OK"
        Me.btnCONFIG_OK.Size = New System.Drawing.Size(87, 20)
        Me.btnCONFIG_OK.TabIndex = 9
        Me.btnCONFIG_OK.Text = "Confirmar"
        Me.btnCONFIG_OK.UseVisualStyleBackColor = True
        '
        'txtEQUIPS
        '
        Me.txtEQUIPS.AutoTab = True
        Me.txtEQUIPS.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.txtEQUIPS.Location = New System.Drawing.Point(104, 217)
        Me.txtEQUIPS.MaxLength = 3
        Me.txtEQUIPS.Name = "txtEQUIPS"
        Me.txtEQUIPS.Size = New System.Drawing.Size(100, 21)
        Me.txtEQUIPS.TabIndex = 1
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(54, 199)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(401, 13)
        Me.Label7.TabIndex = 2
        Me.Label7.Text = "Quantos equipamentos e estações serão cadastrados neste sistema?"
        '
        'pnlREGISTRO
        '
        Me.pnlREGISTRO.Controls.Add(Me.chkTROCA)
        Me.pnlREGISTRO.Controls.Add(Me.cmdFECHAR)
        Me.pnlREGISTRO.Controls.Add(Me.cmdOK)
        Me.pnlREGISTRO.Controls.Add(Me.txtOBSERVACOES)
        Me.pnlREGISTRO.Controls.Add(Me.Label14)
        Me.pnlREGISTRO.Controls.Add(Me.txtCOPIA)
        Me.pnlREGISTRO.Controls.Add(Me.Label15)
        Me.pnlREGISTRO.Controls.Add(Me.txtSENHA)
        Me.pnlREGISTRO.Controls.Add(Me.Label10)
        Me.pnlREGISTRO.Controls.Add(Me.Label12)
        Me.pnlREGISTRO.Controls.Add(Me.txtEMAIL)
        Me.pnlREGISTRO.Controls.Add(Me.Label9)
        Me.pnlREGISTRO.Location = New System.Drawing.Point(12, 170)
        Me.pnlREGISTRO.Name = "pnlREGISTRO"
        Me.pnlREGISTRO.Size = New System.Drawing.Size(395, 260)
        Me.pnlREGISTRO.TabIndex = 14
        Me.pnlREGISTRO.Visible = False
        '
        'chkTROCA
        '
        Me.chkTROCA.AutoSize = True
        Me.chkTROCA.Location = New System.Drawing.Point(136, 192)
        Me.chkTROCA.Name = "chkTROCA"
        Me.chkTROCA.Size = New System.Drawing.Size(184, 17)
        Me.chkTROCA.TabIndex = 128
        Me.chkTROCA.Text = "Troca (sujeito a aprovação)"
        Me.chkTROCA.UseVisualStyleBackColor = True
        '
        'cmdFECHAR
        '
        Me.cmdFECHAR.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdFECHAR.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.cmdFECHAR.Location = New System.Drawing.Point(175, 221)
        Me.cmdFECHAR.Name = "cmdFECHAR"
        Me.cmdFECHAR.Size = New System.Drawing.Size(107, 20)
        Me.cmdFECHAR.TabIndex = 127
        Me.cmdFECHAR.Text = "Fechar"
        Me.cmdFECHAR.UseVisualStyleBackColor = True
        '
        'cmdOK
        '
        Me.cmdOK.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdOK.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.cmdOK.Location = New System.Drawing.Point(17, 221)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.Size = New System.Drawing.Size(149, 20)
        Me.cmdOK.TabIndex = 126
        Me.cmdOK.Text = "Registrar automático"
        Me.cmdOK.UseVisualStyleBackColor = True
        '
        'txtOBSERVACOES
        '
        Me.txtOBSERVACOES.AutoTab = True
        Me.txtOBSERVACOES.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtOBSERVACOES.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.txtOBSERVACOES.Location = New System.Drawing.Point(136, 123)
        Me.txtOBSERVACOES.MaxLength = 100
        Me.txtOBSERVACOES.Multiline = True
        Me.txtOBSERVACOES.Name = "txtOBSERVACOES"
        Me.txtOBSERVACOES.Size = New System.Drawing.Size(245, 63)
        Me.txtOBSERVACOES.TabIndex = 123
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label14.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.Label14.Location = New System.Drawing.Point(14, 131)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(81, 13)
        Me.Label14.TabIndex = 125
        Me.Label14.Text = "Observações"
        '
        'txtCOPIA
        '
        Me.txtCOPIA.AutoTab = True
        Me.txtCOPIA.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCOPIA.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.txtCOPIA.Location = New System.Drawing.Point(136, 96)
        Me.txtCOPIA.MaxLength = 0
        Me.txtCOPIA.Name = "txtCOPIA"
        Me.txtCOPIA.Size = New System.Drawing.Size(245, 21)
        Me.txtCOPIA.TabIndex = 122
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label15.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.Label15.Location = New System.Drawing.Point(14, 104)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(68, 13)
        Me.Label15.TabIndex = 124
        Me.Label15.Text = "Com cópia"
        '
        'txtSENHA
        '
        Me.txtSENHA.AutoTab = True
        Me.txtSENHA.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtSENHA.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.txtSENHA.Location = New System.Drawing.Point(136, 66)
        Me.txtSENHA.MaxLength = 0
        Me.txtSENHA.Name = "txtSENHA"
        Me.txtSENHA.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtSENHA.Size = New System.Drawing.Size(146, 21)
        Me.txtSENHA.TabIndex = 119
        Me.txtSENHA.UseSystemPasswordChar = True
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.Label10.Location = New System.Drawing.Point(14, 74)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(43, 13)
        Me.Label10.TabIndex = 121
        Me.Label10.Text = "Senha"
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.Label12.Location = New System.Drawing.Point(14, 47)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(38, 13)
        Me.Label12.TabIndex = 120
        Me.Label12.Text = "Email"
        '
        'txtEMAIL
        '
        Me.txtEMAIL.AutoTab = True
        Me.txtEMAIL.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtEMAIL.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.txtEMAIL.Location = New System.Drawing.Point(136, 39)
        Me.txtEMAIL.MaxLength = 0
        Me.txtEMAIL.Name = "txtEMAIL"
        Me.txtEMAIL.Size = New System.Drawing.Size(245, 21)
        Me.txtEMAIL.TabIndex = 118
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Font = New System.Drawing.Font("Verdana", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.Location = New System.Drawing.Point(7, 7)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(133, 18)
        Me.Label9.TabIndex = 6
        Me.Label9.Text = "Registro Online"
        '
        'pnlAGUARDE
        '
        Me.pnlAGUARDE.Controls.Add(Me.ProgressBar1)
        Me.pnlAGUARDE.Controls.Add(Me.btnCANCELAR)
        Me.pnlAGUARDE.Controls.Add(Me.lblAGUARDE)
        Me.pnlAGUARDE.Location = New System.Drawing.Point(9, 273)
        Me.pnlAGUARDE.Name = "pnlAGUARDE"
        Me.pnlAGUARDE.Size = New System.Drawing.Size(268, 130)
        Me.pnlAGUARDE.TabIndex = 129
        Me.pnlAGUARDE.Visible = False
        '
        'ProgressBar1
        '
        Me.ProgressBar1.Location = New System.Drawing.Point(8, 70)
        Me.ProgressBar1.MarqueeAnimationSpeed = 50
        Me.ProgressBar1.Name = "ProgressBar1"
        Me.ProgressBar1.Size = New System.Drawing.Size(252, 20)
        Me.ProgressBar1.Style = System.Windows.Forms.ProgressBarStyle.Marquee
        Me.ProgressBar1.TabIndex = 128
        '
        'btnCANCELAR
        '
        Me.btnCANCELAR.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnCANCELAR.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.btnCANCELAR.Location = New System.Drawing.Point(81, 96)
        Me.btnCANCELAR.Name = "btnCANCELAR"
        Me.btnCANCELAR.Size = New System.Drawing.Size(107, 20)
        Me.btnCANCELAR.TabIndex = 127
        Me.btnCANCELAR.Text = "Cancelar"
        Me.btnCANCELAR.UseVisualStyleBackColor = True
        '
        'lblAGUARDE
        '
        Me.lblAGUARDE.Font = New System.Drawing.Font("Verdana", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAGUARDE.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.lblAGUARDE.Location = New System.Drawing.Point(3, 29)
        Me.lblAGUARDE.Name = "lblAGUARDE"
        Me.lblAGUARDE.Size = New System.Drawing.Size(262, 18)
        Me.lblAGUARDE.TabIndex = 125
        Me.lblAGUARDE.Text = "Aguarde"
        Me.lblAGUARDE.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'SecPANEL1
        '
        Me.SecPANEL1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.SecPANEL1.BackColor = System.Drawing.Color.White
        Me.SecPANEL1.Controls.Add(Me.SecPANEL2)
        Me.SecPANEL1.Controls.Add(Me.txtINFO)
        Me.SecPANEL1.Controls.Add(Me.btnREGISTRAR)
        Me.SecPANEL1.Controls.Add(Me.Label5)
        Me.SecPANEL1.Controls.Add(Me.txtCHAVE)
        Me.SecPANEL1.Controls.Add(Me.Label4)
        Me.SecPANEL1.Controls.Add(Me.txtNREG)
        Me.SecPANEL1.Controls.Add(Me.Label3)
        Me.SecPANEL1.Controls.Add(Me.txtNOME)
        Me.SecPANEL1.Controls.Add(Me.dgvGRADE)
        Me.SecPANEL1.Location = New System.Drawing.Point(136, 66)
        Me.SecPANEL1.Name = "SecPANEL1"
        Me.SecPANEL1.Size = New System.Drawing.Size(836, 363)
        Me.SecPANEL1.TabIndex = 15
        '
        'SecPANEL2
        '
        Me.SecPANEL2.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.SecPANEL2.BackColor = System.Drawing.Color.White
        Me.SecPANEL2.Controls.Add(Me.picQR_CODE)
        Me.SecPANEL2.Location = New System.Drawing.Point(633, 156)
        Me.SecPANEL2.Name = "SecPANEL2"
        Me.SecPANEL2.Size = New System.Drawing.Size(185, 185)
        Me.SecPANEL2.TabIndex = 130
        '
        'picQR_CODE
        '
        Me.picQR_CODE.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.picQR_CODE.Location = New System.Drawing.Point(10, 10)
        Me.picQR_CODE.Name = "picQR_CODE"
        Me.picQR_CODE.Size = New System.Drawing.Size(165, 165)
        Me.picQR_CODE.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.picQR_CODE.TabIndex = 15
        Me.picQR_CODE.TabStop = False
        '
        'txtINFO
        '
        Me.txtINFO.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtINFO.AutoTab = True
        Me.txtINFO.BackColor = System.Drawing.Color.WhiteSmoke
        Me.txtINFO.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.txtINFO.Location = New System.Drawing.Point(160, 210)
        Me.txtINFO.Multiline = True
        Me.txtINFO.Name = "txtINFO"
        Me.txtINFO.ReadOnly = True
        Me.txtINFO.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtINFO.Size = New System.Drawing.Size(445, 105)
        Me.txtINFO.TabIndex = 13
        Me.txtINFO.TabStop = False
        '
        'btnREGISTRAR
        '
        Me.btnREGISTRAR.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnREGISTRAR.Enabled = False
        Me.btnREGISTRAR.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnREGISTRAR.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.btnREGISTRAR.Location = New System.Drawing.Point(305, 321)
        Me.btnREGISTRAR.Name = "btnREGISTRAR"
        Me.btnREGISTRAR.Size = New System.Drawing.Size(107, 20)
        Me.btnREGISTRAR.TabIndex = 7
        Me.btnREGISTRAR.Text = "Registrar"
        Me.btnREGISTRAR.UseVisualStyleBackColor = True
        '
        'Label5
        '
        Me.Label5.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(18, 329)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(123, 13)
        Me.Label5.TabIndex = 12
        Me.Label5.Text = "Chave de registro"
        '
        'txtCHAVE
        '
        Me.txtCHAVE.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.txtCHAVE.AutoTab = True
        Me.txtCHAVE.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.txtCHAVE.Location = New System.Drawing.Point(160, 321)
        Me.txtCHAVE.Name = "txtCHAVE"
        Me.txtCHAVE.Size = New System.Drawing.Size(139, 21)
        Me.txtCHAVE.TabIndex = 6
        '
        'Label4
        '
        Me.Label4.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(18, 191)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(90, 13)
        Me.Label4.TabIndex = 10
        Me.Label4.Text = "Nº de Registro"
        '
        'txtNREG
        '
        Me.txtNREG.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtNREG.AutoTab = True
        Me.txtNREG.BackColor = System.Drawing.Color.WhiteSmoke
        Me.txtNREG.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.txtNREG.Location = New System.Drawing.Point(160, 183)
        Me.txtNREG.Name = "txtNREG"
        Me.txtNREG.ReadOnly = True
        Me.txtNREG.Size = New System.Drawing.Size(445, 21)
        Me.txtNREG.TabIndex = 9
        Me.txtNREG.TabStop = False
        '
        'Label3
        '
        Me.Label3.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(18, 164)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(40, 13)
        Me.Label3.TabIndex = 8
        Me.Label3.Text = "Nome"
        '
        'txtNOME
        '
        Me.txtNOME.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtNOME.AutoTab = True
        Me.txtNOME.BackColor = System.Drawing.Color.WhiteSmoke
        Me.txtNOME.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.txtNOME.Location = New System.Drawing.Point(160, 156)
        Me.txtNOME.Name = "txtNOME"
        Me.txtNOME.ReadOnly = True
        Me.txtNOME.Size = New System.Drawing.Size(445, 21)
        Me.txtNOME.TabIndex = 7
        Me.txtNOME.TabStop = False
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
        Me.dgvGRADE.Location = New System.Drawing.Point(18, 17)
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
        Me.dgvGRADE.Size = New System.Drawing.Size(800, 124)
        Me.dgvGRADE.TabIndex = 6
        '
        'pnlARQUIVO
        '
        Me.pnlARQUIVO.Controls.Add(Me.lnkIMPORTAR_ARQUIVO)
        Me.pnlARQUIVO.Controls.Add(Me.lnkSALVAR_ARQUIVO)
        Me.pnlARQUIVO.Controls.Add(Me.Label6)
        Me.pnlARQUIVO.Controls.Add(Me.btnFECHAR_ARQUIVO)
        Me.pnlARQUIVO.Location = New System.Drawing.Point(12, 312)
        Me.pnlARQUIVO.Name = "pnlARQUIVO"
        Me.pnlARQUIVO.Size = New System.Drawing.Size(373, 188)
        Me.pnlARQUIVO.TabIndex = 131
        Me.pnlARQUIVO.Visible = False
        '
        'lnkIMPORTAR_ARQUIVO
        '
        Me.lnkIMPORTAR_ARQUIVO.AutoSize = True
        Me.lnkIMPORTAR_ARQUIVO.Location = New System.Drawing.Point(44, 98)
        Me.lnkIMPORTAR_ARQUIVO.Name = "lnkIMPORTAR_ARQUIVO"
        Me.lnkIMPORTAR_ARQUIVO.Size = New System.Drawing.Size(205, 13)
        Me.lnkIMPORTAR_ARQUIVO.TabIndex = 131
        Me.lnkIMPORTAR_ARQUIVO.TabStop = True
        Me.lnkIMPORTAR_ARQUIVO.Text = "Importar arquivo de chaves (CSE)"
        '
        'lnkSALVAR_ARQUIVO
        '
        Me.lnkSALVAR_ARQUIVO.AutoSize = True
        Me.lnkSALVAR_ARQUIVO.Location = New System.Drawing.Point(44, 57)
        Me.lnkSALVAR_ARQUIVO.Name = "lnkSALVAR_ARQUIVO"
        Me.lnkSALVAR_ARQUIVO.Size = New System.Drawing.Size(281, 13)
        Me.lnkSALVAR_ARQUIVO.TabIndex = 130
        Me.lnkSALVAR_ARQUIVO.TabStop = True
        Me.lnkSALVAR_ARQUIVO.Text = "Salvar arquivo de solicitação de registros (RSE)"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(10, 17)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(172, 13)
        Me.Label6.TabIndex = 128
        Me.Label6.Text = "O que você deseja fazer?"
        '
        'btnFECHAR_ARQUIVO
        '
        Me.btnFECHAR_ARQUIVO.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnFECHAR_ARQUIVO.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.btnFECHAR_ARQUIVO.Location = New System.Drawing.Point(266, 148)
        Me.btnFECHAR_ARQUIVO.Name = "btnFECHAR_ARQUIVO"
        Me.btnFECHAR_ARQUIVO.Size = New System.Drawing.Size(94, 20)
        Me.btnFECHAR_ARQUIVO.TabIndex = 127
        Me.btnFECHAR_ARQUIVO.Text = "Fechar"
        Me.btnFECHAR_ARQUIVO.UseVisualStyleBackColor = True
        '
        'frmREGISTRO
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(246, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(984, 441)
        Me.Controls.Add(Me.pnlCONFIG)
        Me.Controls.Add(Me.SecPANEL1)
        Me.Controls.Add(Me.btnCONFIG)
        Me.Controls.Add(Me.btnTEXTO)
        Me.Controls.Add(Me.btnREG_ONLINE)
        Me.Controls.Add(Me.btnIMPRIMIR)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.PictureBox1)
        Me.Controls.Add(Me.pnlARQUIVO)
        Me.Controls.Add(Me.pnlAGUARDE)
        Me.Controls.Add(Me.pnlREGISTRO)
        Me.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmREGISTRO"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Registro do sistema"
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlCONFIG.ResumeLayout(False)
        Me.pnlCONFIG.PerformLayout()
        Me.pnlREGISTRO.ResumeLayout(False)
        Me.pnlREGISTRO.PerformLayout()
        Me.pnlAGUARDE.ResumeLayout(False)
        Me.SecPANEL1.ResumeLayout(False)
        Me.SecPANEL1.PerformLayout()
        Me.SecPANEL2.ResumeLayout(False)
        CType(Me.picQR_CODE, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgvGRADE, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlARQUIVO.ResumeLayout(False)
        Me.pnlARQUIVO.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents btnREG_ONLINE As Galnelia.ControlsNet.secBOTAO
    Friend WithEvents btnIMPRIMIR As Galnelia.ControlsNet.secBOTAO
    Friend WithEvents btnTEXTO As Galnelia.ControlsNet.secBOTAO
    Friend WithEvents btnCONFIG As Galnelia.ControlsNet.secBOTAO
    Friend WithEvents pnlCONFIG As Galnelia.ControlsNet.secPANEL
    Friend WithEvents btnCONFIG_OK As Galnelia.ControlsNet.secBOTAO
    Friend WithEvents txtEQUIPS As Galnelia.ControlsNet.secTEXT
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents btnCONFIG_CANCELAR As Galnelia.ControlsNet.secBOTAO
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents pnlREGISTRO As Galnelia.ControlsNet.secPANEL
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents cmdOK As Galnelia.ControlsNet.secBOTAO
    Friend WithEvents txtOBSERVACOES As Galnelia.ControlsNet.secTEXT
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents txtCOPIA As Galnelia.ControlsNet.secTEXT
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents txtSENHA As Galnelia.ControlsNet.secTEXT
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents txtEMAIL As Galnelia.ControlsNet.secTEXT
    Friend WithEvents cmdFECHAR As Galnelia.ControlsNet.secBOTAO
    Friend WithEvents chkTROCA As System.Windows.Forms.CheckBox
    Friend WithEvents pnlAGUARDE As Galnelia.ControlsNet.secPANEL
    Friend WithEvents btnCANCELAR As Galnelia.ControlsNet.secBOTAO
    Friend WithEvents lblAGUARDE As System.Windows.Forms.Label
    Friend WithEvents ProgressBar1 As System.Windows.Forms.ProgressBar
    Friend WithEvents optT_REGISTRO_VALIDADE As System.Windows.Forms.RadioButton
    Friend WithEvents optT_REGISTRO_NORMAL As System.Windows.Forms.RadioButton
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents btnVALIDADE_INICIO As Galnelia.ControlsNet.secFLATBOTAO
    Friend WithEvents lblVENCIMENTO As System.Windows.Forms.Label
    Friend WithEvents mskDATA As Galnelia.ControlsNet.secMASKED
    Friend WithEvents mc As System.Windows.Forms.MonthCalendar
    Friend WithEvents optMENSALIDADE As System.Windows.Forms.RadioButton
    Friend WithEvents cboTIPO_SISTEMA As Galnelia.ControlsNet.secCOMBOBOX
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents lnkLIBERAR As System.Windows.Forms.LinkLabel
    Friend WithEvents lblDATA_BASE_CONTROLE_RECURSOS As System.Windows.Forms.Label
    Friend WithEvents mskDATA_BASE_CONTROLE_RECURSOS As Galnelia.ControlsNet.secMASKED
    Friend WithEvents optANUIDADE As System.Windows.Forms.RadioButton
    Friend WithEvents lnkADQUIRIR_RECURSOS As System.Windows.Forms.LinkLabel
    Friend WithEvents SecPANEL1 As Galnelia.ControlsNet.secPANEL
    Friend WithEvents SecPANEL2 As Galnelia.ControlsNet.secPANEL
    Friend WithEvents picQR_CODE As System.Windows.Forms.PictureBox
    Friend WithEvents txtINFO As Galnelia.ControlsNet.secTEXT
    Friend WithEvents btnREGISTRAR As Galnelia.ControlsNet.secBOTAO
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents txtCHAVE As Galnelia.ControlsNet.secTEXT
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents txtNREG As Galnelia.ControlsNet.secTEXT
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txtNOME As Galnelia.ControlsNet.secTEXT
    Friend WithEvents dgvGRADE As System.Windows.Forms.DataGridView
    Friend WithEvents lblREMOVER_REGISTROS As System.Windows.Forms.LinkLabel
    Friend WithEvents pnlARQUIVO As Galnelia.ControlsNet.secPANEL
    Friend WithEvents lnkIMPORTAR_ARQUIVO As System.Windows.Forms.LinkLabel
    Friend WithEvents lnkSALVAR_ARQUIVO As System.Windows.Forms.LinkLabel
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents btnFECHAR_ARQUIVO As Galnelia.ControlsNet.secBOTAO
End Class
