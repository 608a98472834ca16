<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmBOLETOS_RETORNOS
    Inherits System.Windows.Forms.Form

    'Descartar substituições de formulário para limpar a lista de componentes.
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmBOLETOS_RETORNOS))
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.lblIMPORTAR_BOLETOS = New System.Windows.Forms.Label()
        Me.lblBOLETOS = New System.Windows.Forms.Label()
        Me.cboLAYOUT = New Galnelia.ControlsNet.secCOMBOBOX()
        Me.btnABRIR = New Galnelia.ControlsNet.secFLATBOTAO()
        Me.txtARQUIVO = New Galnelia.ControlsNet.secTEXT()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.cboCONTA_CORRENTE = New Galnelia.ControlsNet.secCOMBOBOX()
        Me.btnIMPORTAR = New Galnelia.ControlsNet.secBOTAO()
        Me.ToolTipBoletos = New System.Windows.Forms.ToolTip(Me.components)
        Me.btnHISTORICO = New Galnelia.ControlsNet.secFLATBOTAO()
        Me.SecPANEL1 = New Galnelia.ControlsNet.secPANEL()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.pnlPROCESSANDO = New Galnelia.ControlsNet.secPANEL()
        Me.cmdCANCELAR = New Galnelia.ControlsNet.secBOTAO()
        Me.prbPROC = New System.Windows.Forms.ProgressBar()
        Me.lblPROC_AVISO = New System.Windows.Forms.Label()
        Me.dgvGRADE = New System.Windows.Forms.DataGridView()
        Me.lblQUITADOS = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.lblREJEITADOS = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.lblQUANTIDADE = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.lnkCONSULTAR_CONTAS_RECEBER = New System.Windows.Forms.LinkLabel()
        Me.lnkCONSULTAR_CADASTRO = New System.Windows.Forms.LinkLabel()
        Me.btnAJUDA = New Galnelia.ControlsNet.secFLATBOTAO()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SecPANEL1.SuspendLayout()
        Me.pnlPROCESSANDO.SuspendLayout()
        CType(Me.dgvGRADE, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'PictureBox1
        '
        Me.PictureBox1.BackColor = System.Drawing.Color.Transparent
        Me.PictureBox1.Image = My.Resources.Resources.ico_boleto_faturado
        Me.PictureBox1.Location = New System.Drawing.Point(12, 12)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(39, 28)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox1.TabIndex = 139
        Me.PictureBox1.TabStop = False
        '
        'lblIMPORTAR_BOLETOS
        '
        Me.lblIMPORTAR_BOLETOS.AutoSize = True
        Me.lblIMPORTAR_BOLETOS.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblIMPORTAR_BOLETOS.Location = New System.Drawing.Point(155, 27)
        Me.lblIMPORTAR_BOLETOS.Name = "lblIMPORTAR_BOLETOS"
        Me.lblIMPORTAR_BOLETOS.Size = New System.Drawing.Size(113, 13)
        Me.lblIMPORTAR_BOLETOS.TabIndex = 138
        Me.lblIMPORTAR_BOLETOS.Text = "Importar Retornos"
        '
        'lblBOLETOS
        '
        Me.lblBOLETOS.AutoSize = True
        Me.lblBOLETOS.Font = New System.Drawing.Font("Verdana", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblBOLETOS.Location = New System.Drawing.Point(66, 22)
        Me.lblBOLETOS.Name = "lblBOLETOS"
        Me.lblBOLETOS.Size = New System.Drawing.Size(82, 18)
        Me.lblBOLETOS.TabIndex = 137
        Me.lblBOLETOS.Text = "Boletos |"
        '
        'cboLAYOUT
        '
        Me.cboLAYOUT.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Append
        Me.cboLAYOUT.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cboLAYOUT.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboLAYOUT.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.cboLAYOUT.FormattingEnabled = True
        Me.cboLAYOUT.Location = New System.Drawing.Point(312, 33)
        Me.cboLAYOUT.MaxLength = 50
        Me.cboLAYOUT.Name = "cboLAYOUT"
        Me.cboLAYOUT.Size = New System.Drawing.Size(275, 21)
        Me.cboLAYOUT.TabIndex = 1
        '
        'btnABRIR
        '
        Me.btnABRIR.BackColor = System.Drawing.Color.Transparent
        Me.btnABRIR.FlatAppearance.BorderSize = 0
        Me.btnABRIR.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(CType(CType(144, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(232, Byte), Integer))
        Me.btnABRIR.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(216, Byte), Integer), CType(CType(232, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.btnABRIR.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnABRIR.Image = My.Resources.Resources.btABRIR
        Me.btnABRIR.Location = New System.Drawing.Point(892, 34)
        Me.btnABRIR.Name = "btnABRIR"
        Me.btnABRIR.Size = New System.Drawing.Size(21, 21)
        Me.btnABRIR.TabIndex = 3
        Me.btnABRIR.TabStop = False
        Me.ToolTipBoletos.SetToolTip(Me.btnABRIR, "Selecionar o arquivo de retorno de boletos")
        Me.btnABRIR.UseVisualStyleBackColor = False
        '
        'txtARQUIVO
        '
        Me.txtARQUIVO.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtARQUIVO.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.txtARQUIVO.Location = New System.Drawing.Point(611, 33)
        Me.txtARQUIVO.MaxLength = 100
        Me.txtARQUIVO.Name = "txtARQUIVO"
        Me.txtARQUIVO.Size = New System.Drawing.Size(275, 21)
        Me.txtARQUIVO.TabIndex = 2
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.BackColor = System.Drawing.Color.Transparent
        Me.Label20.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label20.Location = New System.Drawing.Point(608, 17)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(51, 13)
        Me.Label20.TabIndex = 133
        Me.Label20.Text = "Arquivo"
        '
        'cboCONTA_CORRENTE
        '
        Me.cboCONTA_CORRENTE.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Append
        Me.cboCONTA_CORRENTE.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cboCONTA_CORRENTE.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboCONTA_CORRENTE.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.cboCONTA_CORRENTE.FormattingEnabled = True
        Me.cboCONTA_CORRENTE.Location = New System.Drawing.Point(13, 33)
        Me.cboCONTA_CORRENTE.MaxLength = 50
        Me.cboCONTA_CORRENTE.Name = "cboCONTA_CORRENTE"
        Me.cboCONTA_CORRENTE.Size = New System.Drawing.Size(275, 21)
        Me.cboCONTA_CORRENTE.TabIndex = 0
        '
        'btnIMPORTAR
        '
        Me.btnIMPORTAR.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnIMPORTAR.Location = New System.Drawing.Point(933, 34)
        Me.btnIMPORTAR.Name = "btnIMPORTAR"
        Me.btnIMPORTAR.Size = New System.Drawing.Size(84, 20)
        Me.btnIMPORTAR.TabIndex = 3
        Me.btnIMPORTAR.Text = "Importar"
        Me.btnIMPORTAR.UseVisualStyleBackColor = True
        '
        'btnHISTORICO
        '
        Me.btnHISTORICO.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnHISTORICO.FlatAppearance.BorderSize = 0
        Me.btnHISTORICO.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(CType(CType(144, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(232, Byte), Integer))
        Me.btnHISTORICO.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(216, Byte), Integer), CType(CType(232, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.btnHISTORICO.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnHISTORICO.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnHISTORICO.Image = My.Resources.Resources.abrir
        Me.btnHISTORICO.Location = New System.Drawing.Point(918, 12)
        Me.btnHISTORICO.Name = "btnHISTORICO"
        Me.btnHISTORICO.Size = New System.Drawing.Size(104, 32)
        Me.btnHISTORICO.TabIndex = 141
        Me.btnHISTORICO.TabStop = False
        Me.btnHISTORICO.Text = " Histórico"
        Me.btnHISTORICO.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnHISTORICO.UseVisualStyleBackColor = True
        '
        'SecPANEL1
        '
        Me.SecPANEL1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.SecPANEL1.BackColor = System.Drawing.Color.White
        Me.SecPANEL1.Controls.Add(Me.cboLAYOUT)
        Me.SecPANEL1.Controls.Add(Me.btnABRIR)
        Me.SecPANEL1.Controls.Add(Me.Label20)
        Me.SecPANEL1.Controls.Add(Me.btnIMPORTAR)
        Me.SecPANEL1.Controls.Add(Me.Label4)
        Me.SecPANEL1.Controls.Add(Me.txtARQUIVO)
        Me.SecPANEL1.Controls.Add(Me.Label6)
        Me.SecPANEL1.Controls.Add(Me.cboCONTA_CORRENTE)
        Me.SecPANEL1.Location = New System.Drawing.Point(12, 54)
        Me.SecPANEL1.Name = "SecPANEL1"
        Me.SecPANEL1.Size = New System.Drawing.Size(1120, 70)
        Me.SecPANEL1.TabIndex = 142
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.Label4.Location = New System.Drawing.Point(10, 17)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(96, 13)
        Me.Label4.TabIndex = 104
        Me.Label4.Text = "Conta Corrente"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.BackColor = System.Drawing.Color.Transparent
        Me.Label6.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(309, 17)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(45, 13)
        Me.Label6.TabIndex = 133
        Me.Label6.Text = "Layout"
        '
        'pnlPROCESSANDO
        '
        Me.pnlPROCESSANDO.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(246, Byte), Integer))
        Me.pnlPROCESSANDO.Controls.Add(Me.cmdCANCELAR)
        Me.pnlPROCESSANDO.Controls.Add(Me.prbPROC)
        Me.pnlPROCESSANDO.Controls.Add(Me.lblPROC_AVISO)
        Me.pnlPROCESSANDO.Location = New System.Drawing.Point(379, 406)
        Me.pnlPROCESSANDO.Name = "pnlPROCESSANDO"
        Me.pnlPROCESSANDO.Size = New System.Drawing.Size(305, 97)
        Me.pnlPROCESSANDO.TabIndex = 140
        Me.pnlPROCESSANDO.Visible = False
        '
        'cmdCANCELAR
        '
        Me.cmdCANCELAR.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdCANCELAR.Location = New System.Drawing.Point(110, 66)
        Me.cmdCANCELAR.Name = "cmdCANCELAR"
        Me.cmdCANCELAR.Size = New System.Drawing.Size(84, 20)
        Me.cmdCANCELAR.TabIndex = 14
        Me.cmdCANCELAR.Text = "Cancelar"
        Me.cmdCANCELAR.UseVisualStyleBackColor = True
        '
        'prbPROC
        '
        Me.prbPROC.Location = New System.Drawing.Point(30, 40)
        Me.prbPROC.MarqueeAnimationSpeed = 50
        Me.prbPROC.Name = "prbPROC"
        Me.prbPROC.Size = New System.Drawing.Size(245, 16)
        Me.prbPROC.Style = System.Windows.Forms.ProgressBarStyle.Marquee
        Me.prbPROC.TabIndex = 13
        '
        'lblPROC_AVISO
        '
        Me.lblPROC_AVISO.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPROC_AVISO.Location = New System.Drawing.Point(3, 10)
        Me.lblPROC_AVISO.Name = "lblPROC_AVISO"
        Me.lblPROC_AVISO.Size = New System.Drawing.Size(299, 22)
        Me.lblPROC_AVISO.TabIndex = 12
        Me.lblPROC_AVISO.Text = "Importando dados"
        Me.lblPROC_AVISO.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'dgvGRADE
        '
        Me.dgvGRADE.AllowUserToAddRows = False
        Me.dgvGRADE.AllowUserToDeleteRows = False
        Me.dgvGRADE.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dgvGRADE.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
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
        Me.dgvGRADE.Location = New System.Drawing.Point(12, 130)
        Me.dgvGRADE.MultiSelect = False
        Me.dgvGRADE.Name = "dgvGRADE"
        Me.dgvGRADE.ReadOnly = True
        Me.dgvGRADE.RowHeadersVisible = False
        Me.dgvGRADE.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvGRADE.Size = New System.Drawing.Size(932, 600)
        Me.dgvGRADE.TabIndex = 6
        Me.dgvGRADE.TabStop = False
        '
        'lblQUITADOS
        '
        Me.lblQUITADOS.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblQUITADOS.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblQUITADOS.Location = New System.Drawing.Point(1090, 227)
        Me.lblQUITADOS.Name = "lblQUITADOS"
        Me.lblQUITADOS.Size = New System.Drawing.Size(42, 13)
        Me.lblQUITADOS.TabIndex = 146
        Me.lblQUITADOS.Text = "0"
        Me.lblQUITADOS.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label3
        '
        Me.Label3.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(952, 227)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(110, 13)
        Me.Label3.TabIndex = 147
        Me.Label3.Text = "Quitados"
        '
        'Label5
        '
        Me.Label5.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label5.BackColor = System.Drawing.Color.Transparent
        Me.Label5.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(952, 201)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(86, 13)
        Me.Label5.TabIndex = 145
        Me.Label5.Text = "Rejeitados"
        '
        'lblREJEITADOS
        '
        Me.lblREJEITADOS.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblREJEITADOS.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblREJEITADOS.Location = New System.Drawing.Point(1090, 201)
        Me.lblREJEITADOS.Name = "lblREJEITADOS"
        Me.lblREJEITADOS.Size = New System.Drawing.Size(42, 13)
        Me.lblREJEITADOS.TabIndex = 148
        Me.lblREJEITADOS.Text = "0"
        Me.lblREJEITADOS.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label8
        '
        Me.Label8.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label8.BackColor = System.Drawing.Color.Transparent
        Me.Label8.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.Location = New System.Drawing.Point(952, 175)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(110, 13)
        Me.Label8.TabIndex = 147
        Me.Label8.Text = "Quantidade"
        '
        'lblQUANTIDADE
        '
        Me.lblQUANTIDADE.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblQUANTIDADE.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblQUANTIDADE.Location = New System.Drawing.Point(1090, 175)
        Me.lblQUANTIDADE.Name = "lblQUANTIDADE"
        Me.lblQUANTIDADE.Size = New System.Drawing.Size(42, 13)
        Me.lblQUANTIDADE.TabIndex = 148
        Me.lblQUANTIDADE.Text = "0"
        Me.lblQUANTIDADE.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label10
        '
        Me.Label10.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label10.BackColor = System.Drawing.Color.Transparent
        Me.Label10.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.Location = New System.Drawing.Point(952, 142)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(110, 13)
        Me.Label10.TabIndex = 149
        Me.Label10.Text = "Total Final"
        '
        'lnkCONSULTAR_CONTAS_RECEBER
        '
        Me.lnkCONSULTAR_CONTAS_RECEBER.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lnkCONSULTAR_CONTAS_RECEBER.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lnkCONSULTAR_CONTAS_RECEBER.Location = New System.Drawing.Point(952, 325)
        Me.lnkCONSULTAR_CONTAS_RECEBER.Name = "lnkCONSULTAR_CONTAS_RECEBER"
        Me.lnkCONSULTAR_CONTAS_RECEBER.Size = New System.Drawing.Size(180, 13)
        Me.lnkCONSULTAR_CONTAS_RECEBER.TabIndex = 5
        Me.lnkCONSULTAR_CONTAS_RECEBER.TabStop = True
        Me.lnkCONSULTAR_CONTAS_RECEBER.Text = "Consultar Conta a Receber"
        '
        'lnkCONSULTAR_CADASTRO
        '
        Me.lnkCONSULTAR_CADASTRO.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lnkCONSULTAR_CADASTRO.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lnkCONSULTAR_CADASTRO.Location = New System.Drawing.Point(952, 298)
        Me.lnkCONSULTAR_CADASTRO.Name = "lnkCONSULTAR_CADASTRO"
        Me.lnkCONSULTAR_CADASTRO.Size = New System.Drawing.Size(180, 13)
        Me.lnkCONSULTAR_CADASTRO.TabIndex = 4
        Me.lnkCONSULTAR_CADASTRO.TabStop = True
        Me.lnkCONSULTAR_CADASTRO.Text = "Consultar Cadastro"
        '
        'btnAJUDA
        '
        Me.btnAJUDA.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnAJUDA.FlatAppearance.BorderSize = 0
        Me.btnAJUDA.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(CType(CType(144, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(232, Byte), Integer))
        Me.btnAJUDA.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(216, Byte), Integer), CType(CType(232, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.btnAJUDA.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnAJUDA.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnAJUDA.Image = My.Resources.Resources.iHELP_P
        Me.btnAJUDA.Location = New System.Drawing.Point(1028, 12)
        Me.btnAJUDA.Name = "btnAJUDA"
        Me.btnAJUDA.Size = New System.Drawing.Size(104, 32)
        Me.btnAJUDA.TabIndex = 150
        Me.btnAJUDA.TabStop = False
        Me.btnAJUDA.Text = "  Ajuda"
        Me.btnAJUDA.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnAJUDA.UseVisualStyleBackColor = True
        '
        'frmBOLETOS_RETORNOS
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(246, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(1144, 742)
        Me.Controls.Add(Me.btnAJUDA)
        Me.Controls.Add(Me.lnkCONSULTAR_CADASTRO)
        Me.Controls.Add(Me.lnkCONSULTAR_CONTAS_RECEBER)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.lblQUANTIDADE)
        Me.Controls.Add(Me.lblREJEITADOS)
        Me.Controls.Add(Me.lblQUITADOS)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.dgvGRADE)
        Me.Controls.Add(Me.pnlPROCESSANDO)
        Me.Controls.Add(Me.SecPANEL1)
        Me.Controls.Add(Me.btnHISTORICO)
        Me.Controls.Add(Me.PictureBox1)
        Me.Controls.Add(Me.lblIMPORTAR_BOLETOS)
        Me.Controls.Add(Me.lblBOLETOS)
        Me.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MinimumSize = New System.Drawing.Size(1100, 600)
        Me.Name = "frmBOLETOS_RETORNOS"
        Me.Text = "Boletos"
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SecPANEL1.ResumeLayout(False)
        Me.SecPANEL1.PerformLayout()
        Me.pnlPROCESSANDO.ResumeLayout(False)
        CType(Me.dgvGRADE, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents lblIMPORTAR_BOLETOS As System.Windows.Forms.Label
    Friend WithEvents lblBOLETOS As System.Windows.Forms.Label
    Friend WithEvents btnABRIR As Galnelia.ControlsNet.secFLATBOTAO
    Friend WithEvents txtARQUIVO As Galnelia.ControlsNet.secTEXT
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents cboCONTA_CORRENTE As Galnelia.ControlsNet.secCOMBOBOX
    Friend WithEvents cboLAYOUT As Galnelia.ControlsNet.secCOMBOBOX
    Friend WithEvents btnIMPORTAR As Galnelia.ControlsNet.secBOTAO
    Friend WithEvents ToolTipBoletos As System.Windows.Forms.ToolTip
    Friend WithEvents btnHISTORICO As Galnelia.ControlsNet.secFLATBOTAO
    Friend WithEvents SecPANEL1 As Galnelia.ControlsNet.secPANEL
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents pnlPROCESSANDO As Galnelia.ControlsNet.secPANEL
    Friend WithEvents cmdCANCELAR As Galnelia.ControlsNet.secBOTAO
    Friend WithEvents prbPROC As System.Windows.Forms.ProgressBar
    Friend WithEvents lblPROC_AVISO As System.Windows.Forms.Label
    Friend WithEvents dgvGRADE As System.Windows.Forms.DataGridView
    Friend WithEvents lblQUITADOS As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents lblREJEITADOS As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents lblQUANTIDADE As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents lnkCONSULTAR_CONTAS_RECEBER As System.Windows.Forms.LinkLabel
    Friend WithEvents lnkCONSULTAR_CADASTRO As System.Windows.Forms.LinkLabel
    Friend WithEvents btnAJUDA As Galnelia.ControlsNet.secFLATBOTAO

End Class
