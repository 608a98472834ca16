<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAMBIENTE_DADOS
    Inherits System.Windows.Forms.Form

    'Descartar substituições de formulário para limpar a lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Exigido pelo Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'OBSERVAÇÃO: o procedimento a seguir é exigido pelo Windows Form Designer
    'Pode ser modificado usando o Windows Form Designer.  
    'Não o modifique usando o editor de códigos.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmAMBIENTE_DADOS))
        Me.lblSTATUS = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.btnCANCELAR = New Galnelia.ControlsNet.secBOTAO()
        Me.btnCONCLUIR = New Galnelia.ControlsNet.secBOTAO()
        Me.Panel1 = New Galnelia.ControlsNet.secPANEL()
        Me.lnkAVANCADO = New System.Windows.Forms.LinkLabel()
        Me.txtATUAL = New Galnelia.ControlsNet.secTEXT()
        Me.txtMAX = New Galnelia.ControlsNet.secTEXT()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.txtDESCRICAO = New Galnelia.ControlsNet.secTEXT()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.ToolTipAmbiente_Dados = New System.Windows.Forms.ToolTip(Me.components)
        Me.btnHELP = New Galnelia.ControlsNet.secFLATBOTAO()
        Me.pnlAVANCADO = New Galnelia.ControlsNet.secPANEL()
        Me.btnEMPRESA_REM = New Galnelia.ControlsNet.secFLATBOTAO()
        Me.btnEMPRESA_ADD = New Galnelia.ControlsNet.secFLATBOTAO()
        Me.chkNAO_CONTROLAR_PESSOAS_OUTRAS_EMPRESAS = New System.Windows.Forms.CheckBox()
        Me.lblQUANTIDADE_DEMAIS_EMPRESAS = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.pnlADICIONAR_EMPRESA = New Galnelia.ControlsNet.secPANEL()
        Me.btnADD_EMPRESA_FECHAR = New Galnelia.ControlsNet.secBOTAO()
        Me.Label69 = New System.Windows.Forms.Label()
        Me.cboEMPRESA = New Galnelia.ControlsNet.secCOMBOBOX()
        Me.Label74 = New System.Windows.Forms.Label()
        Me.btnADD_EMPRESA_OK = New Galnelia.ControlsNet.secBOTAO()
        Me.chkVAGAS_POR_EMPRESA = New System.Windows.Forms.CheckBox()
        Me.btnAVANCADO_FECHAR = New Galnelia.ControlsNet.secBOTAO()
        Me.Label63 = New System.Windows.Forms.Label()
        Me.dgvEMPRESAS = New System.Windows.Forms.DataGridView()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        Me.pnlAVANCADO.SuspendLayout()
        Me.pnlADICIONAR_EMPRESA.SuspendLayout()
        CType(Me.dgvEMPRESAS, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lblSTATUS
        '
        Me.lblSTATUS.AutoSize = True
        Me.lblSTATUS.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSTATUS.Location = New System.Drawing.Point(165, 30)
        Me.lblSTATUS.Name = "lblSTATUS"
        Me.lblSTATUS.Size = New System.Drawing.Size(89, 13)
        Me.lblSTATUS.TabIndex = 2
        Me.lblSTATUS.Text = "Incluir - Editar"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Verdana", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(50, 25)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(109, 18)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "Ambientes |"
        '
        'PictureBox1
        '
        Me.PictureBox1.BackColor = System.Drawing.Color.Transparent
        Me.PictureBox1.Image = My.Resources.Resources.iAMBIENTES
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
        Me.btnCANCELAR.Location = New System.Drawing.Point(107, 259)
        Me.btnCANCELAR.Name = "btnCANCELAR"
        Me.btnCANCELAR.Size = New System.Drawing.Size(84, 20)
        Me.btnCANCELAR.TabIndex = 6
        Me.btnCANCELAR.Text = "Cancelar"
        Me.btnCANCELAR.UseVisualStyleBackColor = True
        '
        'btnCONCLUIR
        '
        Me.btnCONCLUIR.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnCONCLUIR.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnCONCLUIR.Location = New System.Drawing.Point(20, 259)
        Me.btnCONCLUIR.Name = "btnCONCLUIR"
        Me.btnCONCLUIR.Size = New System.Drawing.Size(84, 20)
        Me.btnCONCLUIR.TabIndex = 3
        Me.btnCONCLUIR.Text = "Concluir"
        Me.btnCONCLUIR.UseVisualStyleBackColor = True
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.White
        Me.Panel1.Controls.Add(Me.lnkAVANCADO)
        Me.Panel1.Controls.Add(Me.txtATUAL)
        Me.Panel1.Controls.Add(Me.txtMAX)
        Me.Panel1.Controls.Add(Me.Label6)
        Me.Panel1.Controls.Add(Me.Label5)
        Me.Panel1.Controls.Add(Me.txtDESCRICAO)
        Me.Panel1.Controls.Add(Me.Label4)
        Me.Panel1.Controls.Add(Me.Label2)
        Me.Panel1.Location = New System.Drawing.Point(12, 57)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(696, 181)
        Me.Panel1.TabIndex = 0
        '
        'lnkAVANCADO
        '
        Me.lnkAVANCADO.AutoSize = True
        Me.lnkAVANCADO.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lnkAVANCADO.Location = New System.Drawing.Point(191, 87)
        Me.lnkAVANCADO.Name = "lnkAVANCADO"
        Me.lnkAVANCADO.Size = New System.Drawing.Size(63, 13)
        Me.lnkAVANCADO.TabIndex = 39
        Me.lnkAVANCADO.TabStop = True
        Me.lnkAVANCADO.Text = "Avançado"
        '
        'txtATUAL
        '
        Me.txtATUAL.AutoTab = True
        Me.txtATUAL.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.txtATUAL.Location = New System.Drawing.Point(132, 111)
        Me.txtATUAL.MaxLength = 7
        Me.txtATUAL.Name = "txtATUAL"
        Me.txtATUAL.Size = New System.Drawing.Size(53, 21)
        Me.txtATUAL.TabIndex = 2
        '
        'txtMAX
        '
        Me.txtMAX.AutoTab = True
        Me.txtMAX.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.txtMAX.Location = New System.Drawing.Point(132, 84)
        Me.txtMAX.MaxLength = 7
        Me.txtMAX.Name = "txtMAX"
        Me.txtMAX.Size = New System.Drawing.Size(53, 21)
        Me.txtMAX.TabIndex = 1
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(13, 119)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(105, 13)
        Me.Label6.TabIndex = 38
        Me.Label6.Text = "Quantidade Atual"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(13, 92)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(99, 13)
        Me.Label5.TabIndex = 37
        Me.Label5.Text = "Lotação Máxima"
        '
        'txtDESCRICAO
        '
        Me.txtDESCRICAO.AutoTab = True
        Me.txtDESCRICAO.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.txtDESCRICAO.Location = New System.Drawing.Point(132, 57)
        Me.txtDESCRICAO.MaxLength = 50
        Me.txtDESCRICAO.Name = "txtDESCRICAO"
        Me.txtDESCRICAO.Size = New System.Drawing.Size(295, 21)
        Me.txtDESCRICAO.TabIndex = 0
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(13, 65)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(63, 13)
        Me.Label4.TabIndex = 8
        Me.Label4.Text = "Descrição"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Verdana", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(13, 18)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(194, 18)
        Me.Label2.TabIndex = 7
        Me.Label2.Text = "Dados de Identificação"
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
        Me.btnHELP.Location = New System.Drawing.Point(687, 30)
        Me.btnHELP.Name = "btnHELP"
        Me.btnHELP.Size = New System.Drawing.Size(21, 21)
        Me.btnHELP.TabIndex = 130
        Me.btnHELP.TabStop = False
        Me.ToolTipAmbiente_Dados.SetToolTip(Me.btnHELP, "Conteúdo de ajuda sobre esta tela")
        Me.btnHELP.UseVisualStyleBackColor = False
        '
        'pnlAVANCADO
        '
        Me.pnlAVANCADO.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(246, Byte), Integer))
        Me.pnlAVANCADO.Controls.Add(Me.btnEMPRESA_REM)
        Me.pnlAVANCADO.Controls.Add(Me.btnEMPRESA_ADD)
        Me.pnlAVANCADO.Controls.Add(Me.chkNAO_CONTROLAR_PESSOAS_OUTRAS_EMPRESAS)
        Me.pnlAVANCADO.Controls.Add(Me.lblQUANTIDADE_DEMAIS_EMPRESAS)
        Me.pnlAVANCADO.Controls.Add(Me.Label3)
        Me.pnlAVANCADO.Controls.Add(Me.pnlADICIONAR_EMPRESA)
        Me.pnlAVANCADO.Controls.Add(Me.chkVAGAS_POR_EMPRESA)
        Me.pnlAVANCADO.Controls.Add(Me.btnAVANCADO_FECHAR)
        Me.pnlAVANCADO.Controls.Add(Me.Label63)
        Me.pnlAVANCADO.Controls.Add(Me.dgvEMPRESAS)
        Me.pnlAVANCADO.Location = New System.Drawing.Point(225, 3)
        Me.pnlAVANCADO.Name = "pnlAVANCADO"
        Me.pnlAVANCADO.Size = New System.Drawing.Size(477, 289)
        Me.pnlAVANCADO.TabIndex = 163
        Me.pnlAVANCADO.Visible = False
        '
        'btnEMPRESA_REM
        '
        Me.btnEMPRESA_REM.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnEMPRESA_REM.BackgroundImage = My.Resources.Resources.btREMOVER
        Me.btnEMPRESA_REM.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnEMPRESA_REM.Enabled = False
        Me.btnEMPRESA_REM.FlatAppearance.BorderSize = 0
        Me.btnEMPRESA_REM.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(CType(CType(144, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(232, Byte), Integer))
        Me.btnEMPRESA_REM.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(216, Byte), Integer), CType(CType(232, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.btnEMPRESA_REM.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnEMPRESA_REM.Location = New System.Drawing.Point(451, 77)
        Me.btnEMPRESA_REM.Name = "btnEMPRESA_REM"
        Me.btnEMPRESA_REM.Size = New System.Drawing.Size(18, 18)
        Me.btnEMPRESA_REM.TabIndex = 49
        Me.btnEMPRESA_REM.TabStop = False
        Me.ToolTipAmbiente_Dados.SetToolTip(Me.btnEMPRESA_REM, "Remover empresa")
        Me.btnEMPRESA_REM.UseVisualStyleBackColor = True
        '
        'btnEMPRESA_ADD
        '
        Me.btnEMPRESA_ADD.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnEMPRESA_ADD.BackgroundImage = My.Resources.Resources.btADICIONAR
        Me.btnEMPRESA_ADD.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnEMPRESA_ADD.Enabled = False
        Me.btnEMPRESA_ADD.FlatAppearance.BorderSize = 0
        Me.btnEMPRESA_ADD.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(CType(CType(144, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(232, Byte), Integer))
        Me.btnEMPRESA_ADD.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(216, Byte), Integer), CType(CType(232, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.btnEMPRESA_ADD.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnEMPRESA_ADD.Location = New System.Drawing.Point(451, 53)
        Me.btnEMPRESA_ADD.Name = "btnEMPRESA_ADD"
        Me.btnEMPRESA_ADD.Size = New System.Drawing.Size(18, 18)
        Me.btnEMPRESA_ADD.TabIndex = 48
        Me.btnEMPRESA_ADD.TabStop = False
        Me.ToolTipAmbiente_Dados.SetToolTip(Me.btnEMPRESA_ADD, "Adicionar empresa")
        Me.btnEMPRESA_ADD.UseVisualStyleBackColor = True
        '
        'chkNAO_CONTROLAR_PESSOAS_OUTRAS_EMPRESAS
        '
        Me.chkNAO_CONTROLAR_PESSOAS_OUTRAS_EMPRESAS.AutoSize = True
        Me.chkNAO_CONTROLAR_PESSOAS_OUTRAS_EMPRESAS.Enabled = False
        Me.chkNAO_CONTROLAR_PESSOAS_OUTRAS_EMPRESAS.Location = New System.Drawing.Point(10, 234)
        Me.chkNAO_CONTROLAR_PESSOAS_OUTRAS_EMPRESAS.Name = "chkNAO_CONTROLAR_PESSOAS_OUTRAS_EMPRESAS"
        Me.chkNAO_CONTROLAR_PESSOAS_OUTRAS_EMPRESAS.Size = New System.Drawing.Size(271, 17)
        Me.chkNAO_CONTROLAR_PESSOAS_OUTRAS_EMPRESAS.TabIndex = 158
        Me.chkNAO_CONTROLAR_PESSOAS_OUTRAS_EMPRESAS.Text = "Não controlar pessoas de outras empresas"
        Me.chkNAO_CONTROLAR_PESSOAS_OUTRAS_EMPRESAS.UseVisualStyleBackColor = True
        '
        'lblQUANTIDADE_DEMAIS_EMPRESAS
        '
        Me.lblQUANTIDADE_DEMAIS_EMPRESAS.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblQUANTIDADE_DEMAIS_EMPRESAS.Location = New System.Drawing.Point(139, 211)
        Me.lblQUANTIDADE_DEMAIS_EMPRESAS.Name = "lblQUANTIDADE_DEMAIS_EMPRESAS"
        Me.lblQUANTIDADE_DEMAIS_EMPRESAS.Size = New System.Drawing.Size(306, 13)
        Me.lblQUANTIDADE_DEMAIS_EMPRESAS.TabIndex = 157
        Me.lblQUANTIDADE_DEMAIS_EMPRESAS.Text = "#"
        Me.lblQUANTIDADE_DEMAIS_EMPRESAS.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(7, 211)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(110, 13)
        Me.Label3.TabIndex = 156
        Me.Label3.Text = "Demais empresas"
        '
        'pnlADICIONAR_EMPRESA
        '
        Me.pnlADICIONAR_EMPRESA.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(246, Byte), Integer))
        Me.pnlADICIONAR_EMPRESA.Controls.Add(Me.btnADD_EMPRESA_FECHAR)
        Me.pnlADICIONAR_EMPRESA.Controls.Add(Me.Label69)
        Me.pnlADICIONAR_EMPRESA.Controls.Add(Me.cboEMPRESA)
        Me.pnlADICIONAR_EMPRESA.Controls.Add(Me.Label74)
        Me.pnlADICIONAR_EMPRESA.Controls.Add(Me.btnADD_EMPRESA_OK)
        Me.pnlADICIONAR_EMPRESA.Location = New System.Drawing.Point(31, 89)
        Me.pnlADICIONAR_EMPRESA.Name = "pnlADICIONAR_EMPRESA"
        Me.pnlADICIONAR_EMPRESA.Size = New System.Drawing.Size(315, 110)
        Me.pnlADICIONAR_EMPRESA.TabIndex = 154
        Me.pnlADICIONAR_EMPRESA.Visible = False
        '
        'btnADD_EMPRESA_FECHAR
        '
        Me.btnADD_EMPRESA_FECHAR.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnADD_EMPRESA_FECHAR.Location = New System.Drawing.Point(96, 76)
        Me.btnADD_EMPRESA_FECHAR.Name = "btnADD_EMPRESA_FECHAR"
        Me.btnADD_EMPRESA_FECHAR.Size = New System.Drawing.Size(75, 20)
        Me.btnADD_EMPRESA_FECHAR.TabIndex = 3
        Me.btnADD_EMPRESA_FECHAR.Text = "Fechar"
        Me.btnADD_EMPRESA_FECHAR.UseVisualStyleBackColor = True
        '
        'Label69
        '
        Me.Label69.AutoSize = True
        Me.Label69.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label69.Location = New System.Drawing.Point(12, 48)
        Me.Label69.Name = "Label69"
        Me.Label69.Size = New System.Drawing.Size(57, 13)
        Me.Label69.TabIndex = 94
        Me.Label69.Text = "Empresa"
        '
        'cboEMPRESA
        '
        Me.cboEMPRESA.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Append
        Me.cboEMPRESA.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cboEMPRESA.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboEMPRESA.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.cboEMPRESA.FormattingEnabled = True
        Me.cboEMPRESA.Location = New System.Drawing.Point(108, 40)
        Me.cboEMPRESA.MaxLength = 50
        Me.cboEMPRESA.Name = "cboEMPRESA"
        Me.cboEMPRESA.Size = New System.Drawing.Size(176, 21)
        Me.cboEMPRESA.TabIndex = 0
        '
        'Label74
        '
        Me.Label74.AutoSize = True
        Me.Label74.BackColor = System.Drawing.Color.Transparent
        Me.Label74.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label74.Location = New System.Drawing.Point(12, 13)
        Me.Label74.Name = "Label74"
        Me.Label74.Size = New System.Drawing.Size(130, 13)
        Me.Label74.TabIndex = 27
        Me.Label74.Text = "Adicionar empresa"
        '
        'btnADD_EMPRESA_OK
        '
        Me.btnADD_EMPRESA_OK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnADD_EMPRESA_OK.Location = New System.Drawing.Point(15, 76)
        Me.btnADD_EMPRESA_OK.Name = "btnADD_EMPRESA_OK"
        Me.btnADD_EMPRESA_OK.Size = New System.Drawing.Size(75, 20)
        Me.btnADD_EMPRESA_OK.TabIndex = 2
        Me.btnADD_EMPRESA_OK.Text = "OK"
        Me.btnADD_EMPRESA_OK.UseVisualStyleBackColor = True
        '
        'chkVAGAS_POR_EMPRESA
        '
        Me.chkVAGAS_POR_EMPRESA.AutoSize = True
        Me.chkVAGAS_POR_EMPRESA.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkVAGAS_POR_EMPRESA.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.chkVAGAS_POR_EMPRESA.Location = New System.Drawing.Point(10, 30)
        Me.chkVAGAS_POR_EMPRESA.Name = "chkVAGAS_POR_EMPRESA"
        Me.chkVAGAS_POR_EMPRESA.Size = New System.Drawing.Size(208, 17)
        Me.chkVAGAS_POR_EMPRESA.TabIndex = 155
        Me.chkVAGAS_POR_EMPRESA.TabStop = False
        Me.chkVAGAS_POR_EMPRESA.Text = "Especificar vagas por empresas"
        Me.chkVAGAS_POR_EMPRESA.UseVisualStyleBackColor = True
        '
        'btnAVANCADO_FECHAR
        '
        Me.btnAVANCADO_FECHAR.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnAVANCADO_FECHAR.Location = New System.Drawing.Point(393, 259)
        Me.btnAVANCADO_FECHAR.Name = "btnAVANCADO_FECHAR"
        Me.btnAVANCADO_FECHAR.Size = New System.Drawing.Size(75, 20)
        Me.btnAVANCADO_FECHAR.TabIndex = 47
        Me.btnAVANCADO_FECHAR.Text = "Fechar"
        Me.btnAVANCADO_FECHAR.UseVisualStyleBackColor = True
        '
        'Label63
        '
        Me.Label63.AutoSize = True
        Me.Label63.BackColor = System.Drawing.Color.Transparent
        Me.Label63.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label63.Location = New System.Drawing.Point(7, 9)
        Me.Label63.Name = "Label63"
        Me.Label63.Size = New System.Drawing.Size(71, 13)
        Me.Label63.TabIndex = 46
        Me.Label63.Text = "Avançado"
        '
        'dgvEMPRESAS
        '
        Me.dgvEMPRESAS.AccessibleRole = System.Windows.Forms.AccessibleRole.None
        Me.dgvEMPRESAS.AllowUserToAddRows = False
        Me.dgvEMPRESAS.AllowUserToDeleteRows = False
        Me.dgvEMPRESAS.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dgvEMPRESAS.BackgroundColor = System.Drawing.Color.White
        Me.dgvEMPRESAS.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.dgvEMPRESAS.CellBorderStyle = System.Windows.Forms.DataGridViewCellBorderStyle.SingleHorizontal
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle1.BackColor = System.Drawing.Color.Navy
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.Color.White
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvEMPRESAS.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle1
        Me.dgvEMPRESAS.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvEMPRESAS.Cursor = System.Windows.Forms.Cursors.Default
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle2.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle2.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(201, Byte), Integer), CType(CType(214, Byte), Integer), CType(CType(231, Byte), Integer))
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgvEMPRESAS.DefaultCellStyle = DataGridViewCellStyle2
        Me.dgvEMPRESAS.Enabled = False
        Me.dgvEMPRESAS.GridColor = System.Drawing.Color.FromArgb(CType(CType(201, Byte), Integer), CType(CType(214, Byte), Integer), CType(CType(231, Byte), Integer))
        Me.dgvEMPRESAS.Location = New System.Drawing.Point(10, 53)
        Me.dgvEMPRESAS.MultiSelect = False
        Me.dgvEMPRESAS.Name = "dgvEMPRESAS"
        Me.dgvEMPRESAS.RowHeadersVisible = False
        Me.dgvEMPRESAS.RowTemplate.DefaultCellStyle.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dgvEMPRESAS.RowTemplate.DefaultCellStyle.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.dgvEMPRESAS.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.CellSelect
        Me.dgvEMPRESAS.ShowCellErrors = False
        Me.dgvEMPRESAS.ShowCellToolTips = False
        Me.dgvEMPRESAS.ShowEditingIcon = False
        Me.dgvEMPRESAS.ShowRowErrors = False
        Me.dgvEMPRESAS.Size = New System.Drawing.Size(435, 155)
        Me.dgvEMPRESAS.TabIndex = 44
        '
        'frmAMBIENTE_DADOS
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(246, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(720, 293)
        Me.Controls.Add(Me.pnlAVANCADO)
        Me.Controls.Add(Me.btnHELP)
        Me.Controls.Add(Me.lblSTATUS)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.PictureBox1)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.btnCANCELAR)
        Me.Controls.Add(Me.btnCONCLUIR)
        Me.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.Name = "frmAMBIENTE_DADOS"
        Me.Text = "Cadastro de"
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.pnlAVANCADO.ResumeLayout(False)
        Me.pnlAVANCADO.PerformLayout()
        Me.pnlADICIONAR_EMPRESA.ResumeLayout(False)
        Me.pnlADICIONAR_EMPRESA.PerformLayout()
        CType(Me.dgvEMPRESAS, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents lblSTATUS As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents btnCANCELAR As Galnelia.ControlsNet.secBOTAO
    Friend WithEvents btnCONCLUIR As Galnelia.ControlsNet.secBOTAO
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Panel1 As Galnelia.ControlsNet.secPANEL
    Friend WithEvents txtDESCRICAO As Galnelia.ControlsNet.secTEXT
    Friend WithEvents txtATUAL As Galnelia.ControlsNet.secTEXT
    Friend WithEvents txtMAX As Galnelia.ControlsNet.secTEXT
    Friend WithEvents ToolTipAmbiente_Dados As System.Windows.Forms.ToolTip
    Friend WithEvents btnHELP As Galnelia.ControlsNet.secFLATBOTAO
    Friend WithEvents lnkAVANCADO As System.Windows.Forms.LinkLabel
    Friend WithEvents pnlAVANCADO As Galnelia.ControlsNet.secPANEL
    Friend WithEvents chkNAO_CONTROLAR_PESSOAS_OUTRAS_EMPRESAS As System.Windows.Forms.CheckBox
    Friend WithEvents lblQUANTIDADE_DEMAIS_EMPRESAS As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents pnlADICIONAR_EMPRESA As Galnelia.ControlsNet.secPANEL
    Friend WithEvents btnADD_EMPRESA_FECHAR As Galnelia.ControlsNet.secBOTAO
    Friend WithEvents Label69 As System.Windows.Forms.Label
    Friend WithEvents cboEMPRESA As Galnelia.ControlsNet.secCOMBOBOX
    Friend WithEvents Label74 As System.Windows.Forms.Label
    Friend WithEvents btnADD_EMPRESA_OK As Galnelia.ControlsNet.secBOTAO
    Friend WithEvents chkVAGAS_POR_EMPRESA As System.Windows.Forms.CheckBox
    Friend WithEvents btnEMPRESA_REM As Galnelia.ControlsNet.secFLATBOTAO
    Friend WithEvents btnEMPRESA_ADD As Galnelia.ControlsNet.secFLATBOTAO
    Friend WithEvents btnAVANCADO_FECHAR As Galnelia.ControlsNet.secBOTAO
    Friend WithEvents Label63 As System.Windows.Forms.Label
    Friend WithEvents dgvEMPRESAS As System.Windows.Forms.DataGridView
End Class
