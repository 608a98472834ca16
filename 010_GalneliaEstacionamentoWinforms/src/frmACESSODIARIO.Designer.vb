<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmACESSODIARIO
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
        Dim DataGridViewCellStyle11 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle12 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmACESSODIARIO))
        Me.SecPANEL1 = New Galnelia.ControlsNet.secPANEL()
        Me.btnDATA_INI = New Galnelia.ControlsNet.secFLATBOTAO()
        Me.btnATUALIZAR = New Galnelia.ControlsNet.secBOTAO()
        Me.mskDATA = New Galnelia.ControlsNet.secMASKED()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.cboEMPRESA = New Galnelia.ControlsNet.secCOMBOBOX()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.cboCLASSIF = New Galnelia.ControlsNet.secCOMBOBOX()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.btnIMPRIMIR = New Galnelia.ControlsNet.secFLATBOTAO()
        Me.btnFILTRAR = New Galnelia.ControlsNet.secFLATBOTAO()
        Me.dgvGRADE = New System.Windows.Forms.DataGridView()
        Me.pnlVAZIO = New Galnelia.ControlsNet.secPANEL()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.pnlFILTROS = New Galnelia.ControlsNet.secPANEL()
        Me.cboFILTRO5 = New Galnelia.ControlsNet.secCOMBOBOX()
        Me.lblFILTRO5 = New System.Windows.Forms.Label()
        Me.cboFILTRO4 = New Galnelia.ControlsNet.secCOMBOBOX()
        Me.lblFILTRO4 = New System.Windows.Forms.Label()
        Me.cboFILTRO3 = New Galnelia.ControlsNet.secCOMBOBOX()
        Me.lblFILTRO3 = New System.Windows.Forms.Label()
        Me.chkSOMENTE_PRIMEIRO_ACESSO_DO_DIA = New System.Windows.Forms.CheckBox()
        Me.cboFILTRO2 = New Galnelia.ControlsNet.secCOMBOBOX()
        Me.lblFILTRO2 = New System.Windows.Forms.Label()
        Me.cboFILTRO1 = New Galnelia.ControlsNet.secCOMBOBOX()
        Me.lblFILTRO1 = New System.Windows.Forms.Label()
        Me.cboTIPO_REGISTRO = New Galnelia.ControlsNet.secCOMBOBOX()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.btnPROC_PESSOA = New Galnelia.ControlsNet.secFLATBOTAO()
        Me.btnREMOVER_PESSOA = New Galnelia.ControlsNet.secFLATBOTAO()
        Me.txtPESSOA = New Galnelia.ControlsNet.secTEXT()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.mskHORA_FIM = New Galnelia.ControlsNet.secMASKED()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.mskHORA_INI = New Galnelia.ControlsNet.secMASKED()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.lstEQUIPAMENTOS = New System.Windows.Forms.CheckedListBox()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.btnOK = New Galnelia.ControlsNet.secBOTAO()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.mc = New System.Windows.Forms.MonthCalendar()
        Me.ToolTip = New System.Windows.Forms.ToolTip(Me.components)
        Me.lblNEGADOS = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.lblTOTAL = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.pnlIMPRIMIR = New Galnelia.ControlsNet.secPANEL()
        Me.chkPAISAGEM = New System.Windows.Forms.CheckBox()
        Me.cboORDEM = New Galnelia.ControlsNet.secCOMBOBOX()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.btnIMP_OK = New Galnelia.ControlsNet.secBOTAO()
        Me.chkINCOMPLETOS = New System.Windows.Forms.CheckBox()
        Me.chkTOTAIS = New System.Windows.Forms.CheckBox()
        Me.optREL_PRESENCA = New System.Windows.Forms.RadioButton()
        Me.optLISTAGEM = New System.Windows.Forms.RadioButton()
        Me.btnIMP_FECHAR = New Galnelia.ControlsNet.secBOTAO()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.btnAJUDA = New Galnelia.ControlsNet.secFLATBOTAO()
        Me.SecPANEL1.SuspendLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgvGRADE, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlVAZIO.SuspendLayout()
        Me.pnlFILTROS.SuspendLayout()
        Me.pnlIMPRIMIR.SuspendLayout()
        Me.SuspendLayout()
        '
        'SecPANEL1
        '
        Me.SecPANEL1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.SecPANEL1.BackColor = System.Drawing.Color.White
        Me.SecPANEL1.Controls.Add(Me.btnDATA_INI)
        Me.SecPANEL1.Controls.Add(Me.btnATUALIZAR)
        Me.SecPANEL1.Controls.Add(Me.mskDATA)
        Me.SecPANEL1.Controls.Add(Me.Label4)
        Me.SecPANEL1.Controls.Add(Me.cboEMPRESA)
        Me.SecPANEL1.Controls.Add(Me.Label7)
        Me.SecPANEL1.Controls.Add(Me.cboCLASSIF)
        Me.SecPANEL1.Controls.Add(Me.Label8)
        Me.SecPANEL1.Location = New System.Drawing.Point(12, 53)
        Me.SecPANEL1.Name = "SecPANEL1"
        Me.SecPANEL1.Size = New System.Drawing.Size(985, 55)
        Me.SecPANEL1.TabIndex = 0
        '
        'btnDATA_INI
        '
        Me.btnDATA_INI.BackColor = System.Drawing.Color.Transparent
        Me.btnDATA_INI.BackgroundImage = Global.Galnelia.EstacionamentoWinforms.My.Resources.Resources.btCAL
        Me.btnDATA_INI.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.btnDATA_INI.FlatAppearance.BorderSize = 0
        Me.btnDATA_INI.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(CType(CType(144, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(232, Byte), Integer))
        Me.btnDATA_INI.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(216, Byte), Integer), CType(CType(232, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.btnDATA_INI.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnDATA_INI.Location = New System.Drawing.Point(648, 24)
        Me.btnDATA_INI.Name = "btnDATA_INI"
        Me.btnDATA_INI.Size = New System.Drawing.Size(21, 21)
        Me.btnDATA_INI.TabIndex = 124
        Me.btnDATA_INI.TabStop = False
        Me.btnDATA_INI.UseVisualStyleBackColor = False
        '
        'btnATUALIZAR
        '
        Me.btnATUALIZAR.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnATUALIZAR.Location = New System.Drawing.Point(683, 25)
        Me.btnATUALIZAR.Name = "btnATUALIZAR"
        Me.btnATUALIZAR.Size = New System.Drawing.Size(81, 20)
        Me.btnATUALIZAR.TabIndex = 3
        Me.btnATUALIZAR.Text = "Atualizar"
        Me.btnATUALIZAR.UseVisualStyleBackColor = True
        '
        'mskDATA
        '
        Me.mskDATA.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.mskDATA.Location = New System.Drawing.Point(568, 24)
        Me.mskDATA.Mask = "##/##/####"
        Me.mskDATA.Name = "mskDATA"
        Me.mskDATA.Size = New System.Drawing.Size(74, 21)
        Me.mskDATA.TabIndex = 2
        Me.mskDATA.TextMaskFormat = System.Windows.Forms.MaskFormat.IncludePromptAndLiterals
        Me.mskDATA.ValidatingType = GetType(Date)
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(565, 9)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(34, 13)
        Me.Label4.TabIndex = 10
        Me.Label4.Text = "Data"
        '
        'cboEMPRESA
        '
        Me.cboEMPRESA.AllowDrop = True
        Me.cboEMPRESA.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Append
        Me.cboEMPRESA.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cboEMPRESA.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.cboEMPRESA.FormattingEnabled = True
        Me.cboEMPRESA.Location = New System.Drawing.Point(12, 24)
        Me.cboEMPRESA.MaxLength = 50
        Me.cboEMPRESA.Name = "cboEMPRESA"
        Me.cboEMPRESA.Size = New System.Drawing.Size(237, 21)
        Me.cboEMPRESA.TabIndex = 0
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.BackColor = System.Drawing.Color.Transparent
        Me.Label7.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(9, 7)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(57, 13)
        Me.Label7.TabIndex = 63
        Me.Label7.Text = "Empresa"
        '
        'cboCLASSIF
        '
        Me.cboCLASSIF.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Append
        Me.cboCLASSIF.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cboCLASSIF.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.cboCLASSIF.FormattingEnabled = True
        Me.cboCLASSIF.Location = New System.Drawing.Point(285, 24)
        Me.cboCLASSIF.MaxLength = 50
        Me.cboCLASSIF.Name = "cboCLASSIF"
        Me.cboCLASSIF.Size = New System.Drawing.Size(237, 21)
        Me.cboCLASSIF.TabIndex = 1
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.BackColor = System.Drawing.Color.Transparent
        Me.Label8.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.Location = New System.Drawing.Point(282, 7)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(81, 13)
        Me.Label8.TabIndex = 65
        Me.Label8.Text = "Classificação"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Verdana", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(50, 26)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(118, 18)
        Me.Label1.TabIndex = 3
        Me.Label1.Text = "Acesso Diário"
        '
        'PictureBox1
        '
        Me.PictureBox1.BackColor = System.Drawing.Color.Transparent
        Me.PictureBox1.Image = Global.Galnelia.EstacionamentoWinforms.My.Resources.Resources.imgREL
        Me.PictureBox1.Location = New System.Drawing.Point(12, 12)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(32, 32)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.PictureBox1.TabIndex = 2
        Me.PictureBox1.TabStop = False
        '
        'btnIMPRIMIR
        '
        Me.btnIMPRIMIR.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnIMPRIMIR.Enabled = False
        Me.btnIMPRIMIR.FlatAppearance.BorderSize = 0
        Me.btnIMPRIMIR.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(CType(CType(144, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(232, Byte), Integer))
        Me.btnIMPRIMIR.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(216, Byte), Integer), CType(CType(232, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.btnIMPRIMIR.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnIMPRIMIR.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnIMPRIMIR.Image = Global.Galnelia.EstacionamentoWinforms.My.Resources.Resources.btIMPRIMIR
        Me.btnIMPRIMIR.Location = New System.Drawing.Point(788, 12)
        Me.btnIMPRIMIR.Name = "btnIMPRIMIR"
        Me.btnIMPRIMIR.Size = New System.Drawing.Size(104, 32)
        Me.btnIMPRIMIR.TabIndex = 1
        Me.btnIMPRIMIR.TabStop = False
        Me.btnIMPRIMIR.Text = " Imprimir"
        Me.btnIMPRIMIR.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnIMPRIMIR.UseVisualStyleBackColor = True
        '
        'btnFILTRAR
        '
        Me.btnFILTRAR.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnFILTRAR.FlatAppearance.BorderSize = 0
        Me.btnFILTRAR.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(CType(CType(144, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(232, Byte), Integer))
        Me.btnFILTRAR.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(216, Byte), Integer), CType(CType(232, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.btnFILTRAR.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnFILTRAR.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnFILTRAR.Image = Global.Galnelia.EstacionamentoWinforms.My.Resources.Resources.btFILTRO
        Me.btnFILTRAR.Location = New System.Drawing.Point(678, 12)
        Me.btnFILTRAR.Name = "btnFILTRAR"
        Me.btnFILTRAR.Size = New System.Drawing.Size(104, 32)
        Me.btnFILTRAR.TabIndex = 0
        Me.btnFILTRAR.TabStop = False
        Me.btnFILTRAR.Text = " Filtrar"
        Me.btnFILTRAR.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnFILTRAR.UseVisualStyleBackColor = True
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
        DataGridViewCellStyle11.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle11.BackColor = System.Drawing.Color.Navy
        DataGridViewCellStyle11.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle11.ForeColor = System.Drawing.Color.White
        DataGridViewCellStyle11.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle11.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle11.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvGRADE.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle11
        Me.dgvGRADE.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvGRADE.Cursor = System.Windows.Forms.Cursors.Default
        DataGridViewCellStyle12.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle12.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle12.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle12.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        DataGridViewCellStyle12.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(201, Byte), Integer), CType(CType(214, Byte), Integer), CType(CType(231, Byte), Integer))
        DataGridViewCellStyle12.SelectionForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        DataGridViewCellStyle12.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgvGRADE.DefaultCellStyle = DataGridViewCellStyle12
        Me.dgvGRADE.GridColor = System.Drawing.Color.FromArgb(CType(CType(201, Byte), Integer), CType(CType(214, Byte), Integer), CType(CType(231, Byte), Integer))
        Me.dgvGRADE.Location = New System.Drawing.Point(13, 114)
        Me.dgvGRADE.MultiSelect = False
        Me.dgvGRADE.Name = "dgvGRADE"
        Me.dgvGRADE.ReadOnly = True
        Me.dgvGRADE.RowHeadersVisible = False
        Me.dgvGRADE.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvGRADE.Size = New System.Drawing.Size(985, 510)
        Me.dgvGRADE.TabIndex = 7
        '
        'pnlVAZIO
        '
        Me.pnlVAZIO.BackColor = System.Drawing.Color.White
        Me.pnlVAZIO.Controls.Add(Me.Label5)
        Me.pnlVAZIO.Location = New System.Drawing.Point(794, 53)
        Me.pnlVAZIO.Name = "pnlVAZIO"
        Me.pnlVAZIO.Size = New System.Drawing.Size(346, 125)
        Me.pnlVAZIO.TabIndex = 8
        Me.pnlVAZIO.Visible = False
        '
        'Label5
        '
        Me.Label5.BackColor = System.Drawing.Color.Transparent
        Me.Label5.Font = New System.Drawing.Font("Verdana", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(1, 1)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(344, 123)
        Me.Label5.TabIndex = 4
        Me.Label5.Text = "Não há acessos neste filtro"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'pnlFILTROS
        '
        Me.pnlFILTROS.Controls.Add(Me.cboFILTRO5)
        Me.pnlFILTROS.Controls.Add(Me.lblFILTRO5)
        Me.pnlFILTROS.Controls.Add(Me.cboFILTRO4)
        Me.pnlFILTROS.Controls.Add(Me.lblFILTRO4)
        Me.pnlFILTROS.Controls.Add(Me.cboFILTRO3)
        Me.pnlFILTROS.Controls.Add(Me.lblFILTRO3)
        Me.pnlFILTROS.Controls.Add(Me.chkSOMENTE_PRIMEIRO_ACESSO_DO_DIA)
        Me.pnlFILTROS.Controls.Add(Me.cboFILTRO2)
        Me.pnlFILTROS.Controls.Add(Me.lblFILTRO2)
        Me.pnlFILTROS.Controls.Add(Me.cboFILTRO1)
        Me.pnlFILTROS.Controls.Add(Me.lblFILTRO1)
        Me.pnlFILTROS.Controls.Add(Me.cboTIPO_REGISTRO)
        Me.pnlFILTROS.Controls.Add(Me.Label3)
        Me.pnlFILTROS.Controls.Add(Me.btnPROC_PESSOA)
        Me.pnlFILTROS.Controls.Add(Me.btnREMOVER_PESSOA)
        Me.pnlFILTROS.Controls.Add(Me.txtPESSOA)
        Me.pnlFILTROS.Controls.Add(Me.Label2)
        Me.pnlFILTROS.Controls.Add(Me.mskHORA_FIM)
        Me.pnlFILTROS.Controls.Add(Me.Label15)
        Me.pnlFILTROS.Controls.Add(Me.mskHORA_INI)
        Me.pnlFILTROS.Controls.Add(Me.Label16)
        Me.pnlFILTROS.Controls.Add(Me.lstEQUIPAMENTOS)
        Me.pnlFILTROS.Controls.Add(Me.Label14)
        Me.pnlFILTROS.Controls.Add(Me.btnOK)
        Me.pnlFILTROS.Controls.Add(Me.Label6)
        Me.pnlFILTROS.Location = New System.Drawing.Point(142, 130)
        Me.pnlFILTROS.Name = "pnlFILTROS"
        Me.pnlFILTROS.Size = New System.Drawing.Size(686, 372)
        Me.pnlFILTROS.TabIndex = 9
        Me.pnlFILTROS.Visible = False
        '
        'cboFILTRO5
        '
        Me.cboFILTRO5.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Append
        Me.cboFILTRO5.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cboFILTRO5.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.cboFILTRO5.FormattingEnabled = True
        Me.cboFILTRO5.Location = New System.Drawing.Point(31, 315)
        Me.cboFILTRO5.MaxLength = 50
        Me.cboFILTRO5.Name = "cboFILTRO5"
        Me.cboFILTRO5.Size = New System.Drawing.Size(283, 21)
        Me.cboFILTRO5.TabIndex = 5
        Me.cboFILTRO5.Visible = False
        '
        'lblFILTRO5
        '
        Me.lblFILTRO5.AutoSize = True
        Me.lblFILTRO5.BackColor = System.Drawing.Color.Transparent
        Me.lblFILTRO5.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFILTRO5.Location = New System.Drawing.Point(31, 299)
        Me.lblFILTRO5.Name = "lblFILTRO5"
        Me.lblFILTRO5.Size = New System.Drawing.Size(55, 13)
        Me.lblFILTRO5.TabIndex = 157
        Me.lblFILTRO5.Text = "#Filtro 5"
        Me.lblFILTRO5.Visible = False
        '
        'cboFILTRO4
        '
        Me.cboFILTRO4.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Append
        Me.cboFILTRO4.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cboFILTRO4.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.cboFILTRO4.FormattingEnabled = True
        Me.cboFILTRO4.Location = New System.Drawing.Point(341, 265)
        Me.cboFILTRO4.MaxLength = 50
        Me.cboFILTRO4.Name = "cboFILTRO4"
        Me.cboFILTRO4.Size = New System.Drawing.Size(283, 21)
        Me.cboFILTRO4.TabIndex = 12
        Me.cboFILTRO4.Visible = False
        '
        'lblFILTRO4
        '
        Me.lblFILTRO4.AutoSize = True
        Me.lblFILTRO4.BackColor = System.Drawing.Color.Transparent
        Me.lblFILTRO4.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFILTRO4.Location = New System.Drawing.Point(341, 249)
        Me.lblFILTRO4.Name = "lblFILTRO4"
        Me.lblFILTRO4.Size = New System.Drawing.Size(55, 13)
        Me.lblFILTRO4.TabIndex = 156
        Me.lblFILTRO4.Text = "#Filtro 4"
        Me.lblFILTRO4.Visible = False
        '
        'cboFILTRO3
        '
        Me.cboFILTRO3.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Append
        Me.cboFILTRO3.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cboFILTRO3.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.cboFILTRO3.FormattingEnabled = True
        Me.cboFILTRO3.Location = New System.Drawing.Point(31, 265)
        Me.cboFILTRO3.MaxLength = 50
        Me.cboFILTRO3.Name = "cboFILTRO3"
        Me.cboFILTRO3.Size = New System.Drawing.Size(283, 21)
        Me.cboFILTRO3.TabIndex = 4
        Me.cboFILTRO3.Visible = False
        '
        'lblFILTRO3
        '
        Me.lblFILTRO3.AutoSize = True
        Me.lblFILTRO3.BackColor = System.Drawing.Color.Transparent
        Me.lblFILTRO3.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFILTRO3.Location = New System.Drawing.Point(31, 249)
        Me.lblFILTRO3.Name = "lblFILTRO3"
        Me.lblFILTRO3.Size = New System.Drawing.Size(55, 13)
        Me.lblFILTRO3.TabIndex = 155
        Me.lblFILTRO3.Text = "#Filtro 3"
        Me.lblFILTRO3.Visible = False
        '
        'chkSOMENTE_PRIMEIRO_ACESSO_DO_DIA
        '
        Me.chkSOMENTE_PRIMEIRO_ACESSO_DO_DIA.AutoSize = True
        Me.chkSOMENTE_PRIMEIRO_ACESSO_DO_DIA.CheckAlign = System.Drawing.ContentAlignment.TopLeft
        Me.chkSOMENTE_PRIMEIRO_ACESSO_DO_DIA.Location = New System.Drawing.Point(341, 37)
        Me.chkSOMENTE_PRIMEIRO_ACESSO_DO_DIA.Name = "chkSOMENTE_PRIMEIRO_ACESSO_DO_DIA"
        Me.chkSOMENTE_PRIMEIRO_ACESSO_DO_DIA.Size = New System.Drawing.Size(323, 17)
        Me.chkSOMENTE_PRIMEIRO_ACESSO_DO_DIA.TabIndex = 6
        Me.chkSOMENTE_PRIMEIRO_ACESSO_DO_DIA.TabStop = False
        Me.chkSOMENTE_PRIMEIRO_ACESSO_DO_DIA.Text = "Exibir somente o primeiro acesso do dia por pessoa"
        Me.chkSOMENTE_PRIMEIRO_ACESSO_DO_DIA.UseVisualStyleBackColor = True
        '
        'cboFILTRO2
        '
        Me.cboFILTRO2.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Append
        Me.cboFILTRO2.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cboFILTRO2.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.cboFILTRO2.FormattingEnabled = True
        Me.cboFILTRO2.Location = New System.Drawing.Point(341, 214)
        Me.cboFILTRO2.MaxLength = 50
        Me.cboFILTRO2.Name = "cboFILTRO2"
        Me.cboFILTRO2.Size = New System.Drawing.Size(283, 21)
        Me.cboFILTRO2.TabIndex = 11
        '
        'lblFILTRO2
        '
        Me.lblFILTRO2.AutoSize = True
        Me.lblFILTRO2.BackColor = System.Drawing.Color.Transparent
        Me.lblFILTRO2.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFILTRO2.Location = New System.Drawing.Point(341, 198)
        Me.lblFILTRO2.Name = "lblFILTRO2"
        Me.lblFILTRO2.Size = New System.Drawing.Size(46, 13)
        Me.lblFILTRO2.TabIndex = 141
        Me.lblFILTRO2.Text = "Filtro 2"
        '
        'cboFILTRO1
        '
        Me.cboFILTRO1.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Append
        Me.cboFILTRO1.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cboFILTRO1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.cboFILTRO1.FormattingEnabled = True
        Me.cboFILTRO1.Location = New System.Drawing.Point(31, 214)
        Me.cboFILTRO1.MaxLength = 50
        Me.cboFILTRO1.Name = "cboFILTRO1"
        Me.cboFILTRO1.Size = New System.Drawing.Size(283, 21)
        Me.cboFILTRO1.TabIndex = 3
        '
        'lblFILTRO1
        '
        Me.lblFILTRO1.AutoSize = True
        Me.lblFILTRO1.BackColor = System.Drawing.Color.Transparent
        Me.lblFILTRO1.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFILTRO1.Location = New System.Drawing.Point(31, 198)
        Me.lblFILTRO1.Name = "lblFILTRO1"
        Me.lblFILTRO1.Size = New System.Drawing.Size(46, 13)
        Me.lblFILTRO1.TabIndex = 139
        Me.lblFILTRO1.Text = "Filtro 1"
        '
        'cboTIPO_REGISTRO
        '
        Me.cboTIPO_REGISTRO.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Append
        Me.cboTIPO_REGISTRO.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cboTIPO_REGISTRO.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboTIPO_REGISTRO.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.cboTIPO_REGISTRO.FormattingEnabled = True
        Me.cboTIPO_REGISTRO.Location = New System.Drawing.Point(341, 156)
        Me.cboTIPO_REGISTRO.MaxLength = 50
        Me.cboTIPO_REGISTRO.Name = "cboTIPO_REGISTRO"
        Me.cboTIPO_REGISTRO.Size = New System.Drawing.Size(283, 21)
        Me.cboTIPO_REGISTRO.TabIndex = 10
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(341, 140)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(100, 13)
        Me.Label3.TabIndex = 124
        Me.Label3.Text = "Tipo de Registro"
        '
        'btnPROC_PESSOA
        '
        Me.btnPROC_PESSOA.BackColor = System.Drawing.Color.Transparent
        Me.btnPROC_PESSOA.BackgroundImage = Global.Galnelia.EstacionamentoWinforms.My.Resources.Resources.btPROCURAR
        Me.btnPROC_PESSOA.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.btnPROC_PESSOA.FlatAppearance.BorderSize = 0
        Me.btnPROC_PESSOA.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(CType(CType(144, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(232, Byte), Integer))
        Me.btnPROC_PESSOA.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(216, Byte), Integer), CType(CType(232, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.btnPROC_PESSOA.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnPROC_PESSOA.Location = New System.Drawing.Point(594, 99)
        Me.btnPROC_PESSOA.Name = "btnPROC_PESSOA"
        Me.btnPROC_PESSOA.Size = New System.Drawing.Size(21, 21)
        Me.btnPROC_PESSOA.TabIndex = 9
        Me.btnPROC_PESSOA.TabStop = False
        Me.ToolTip.SetToolTip(Me.btnPROC_PESSOA, "Abre procura de Pessoas")
        Me.btnPROC_PESSOA.UseVisualStyleBackColor = False
        '
        'btnREMOVER_PESSOA
        '
        Me.btnREMOVER_PESSOA.BackColor = System.Drawing.Color.Transparent
        Me.btnREMOVER_PESSOA.FlatAppearance.BorderSize = 0
        Me.btnREMOVER_PESSOA.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(CType(CType(144, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(232, Byte), Integer))
        Me.btnREMOVER_PESSOA.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(216, Byte), Integer), CType(CType(232, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.btnREMOVER_PESSOA.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnREMOVER_PESSOA.Image = Global.Galnelia.EstacionamentoWinforms.My.Resources.Resources.btLIIMPAR
        Me.btnREMOVER_PESSOA.Location = New System.Drawing.Point(567, 99)
        Me.btnREMOVER_PESSOA.Name = "btnREMOVER_PESSOA"
        Me.btnREMOVER_PESSOA.Size = New System.Drawing.Size(21, 21)
        Me.btnREMOVER_PESSOA.TabIndex = 8
        Me.btnREMOVER_PESSOA.TabStop = False
        Me.ToolTip.SetToolTip(Me.btnREMOVER_PESSOA, "Limpa o campo Pessoa")
        Me.btnREMOVER_PESSOA.UseVisualStyleBackColor = False
        '
        'txtPESSOA
        '
        Me.txtPESSOA.AutoTab = True
        Me.txtPESSOA.Enabled = False
        Me.txtPESSOA.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtPESSOA.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.txtPESSOA.Location = New System.Drawing.Point(341, 99)
        Me.txtPESSOA.MaxLength = 100
        Me.txtPESSOA.Name = "txtPESSOA"
        Me.txtPESSOA.ReadOnly = True
        Me.txtPESSOA.Size = New System.Drawing.Size(220, 21)
        Me.txtPESSOA.TabIndex = 7
        Me.txtPESSOA.TabStop = False
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(341, 83)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(47, 13)
        Me.Label2.TabIndex = 92
        Me.Label2.Text = "Pessoa"
        '
        'mskHORA_FIM
        '
        Me.mskHORA_FIM.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.mskHORA_FIM.Location = New System.Drawing.Point(143, 50)
        Me.mskHORA_FIM.Mask = "##:##:##"
        Me.mskHORA_FIM.Name = "mskHORA_FIM"
        Me.mskHORA_FIM.Size = New System.Drawing.Size(62, 21)
        Me.mskHORA_FIM.TabIndex = 1
        Me.mskHORA_FIM.TextMaskFormat = System.Windows.Forms.MaskFormat.IncludePromptAndLiterals
        Me.mskHORA_FIM.ValidatingType = GetType(Date)
        '
        'Label15
        '
        Me.Label15.BackColor = System.Drawing.Color.Transparent
        Me.Label15.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label15.Location = New System.Drawing.Point(99, 55)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(38, 13)
        Me.Label15.TabIndex = 76
        Me.Label15.Text = "até"
        Me.Label15.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'mskHORA_INI
        '
        Me.mskHORA_INI.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.mskHORA_INI.Location = New System.Drawing.Point(31, 50)
        Me.mskHORA_INI.Mask = "##:##:##"
        Me.mskHORA_INI.Name = "mskHORA_INI"
        Me.mskHORA_INI.Size = New System.Drawing.Size(62, 21)
        Me.mskHORA_INI.TabIndex = 0
        Me.mskHORA_INI.TextMaskFormat = System.Windows.Forms.MaskFormat.IncludePromptAndLiterals
        Me.mskHORA_INI.ValidatingType = GetType(Date)
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.BackColor = System.Drawing.Color.Transparent
        Me.Label16.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label16.Location = New System.Drawing.Point(31, 34)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(34, 13)
        Me.Label16.TabIndex = 74
        Me.Label16.Text = "Hora"
        '
        'lstEQUIPAMENTOS
        '
        Me.lstEQUIPAMENTOS.CheckOnClick = True
        Me.lstEQUIPAMENTOS.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.lstEQUIPAMENTOS.FormattingEnabled = True
        Me.lstEQUIPAMENTOS.Location = New System.Drawing.Point(31, 99)
        Me.lstEQUIPAMENTOS.Name = "lstEQUIPAMENTOS"
        Me.lstEQUIPAMENTOS.Size = New System.Drawing.Size(283, 84)
        Me.lstEQUIPAMENTOS.TabIndex = 2
        Me.lstEQUIPAMENTOS.TabStop = False
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.BackColor = System.Drawing.Color.Transparent
        Me.Label14.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label14.Location = New System.Drawing.Point(31, 83)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(87, 13)
        Me.Label14.TabIndex = 72
        Me.Label14.Text = "Equipamentos"
        '
        'btnOK
        '
        Me.btnOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnOK.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnOK.Location = New System.Drawing.Point(591, 340)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(81, 20)
        Me.btnOK.TabIndex = 13
        Me.btnOK.Text = "Fechar"
        Me.btnOK.UseVisualStyleBackColor = True
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(31, 10)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(54, 16)
        Me.Label6.TabIndex = 4
        Me.Label6.Text = "Filtros"
        '
        'mc
        '
        Me.mc.Location = New System.Drawing.Point(794, 186)
        Me.mc.Name = "mc"
        Me.mc.TabIndex = 71
        Me.mc.Visible = False
        '
        'lblNEGADOS
        '
        Me.lblNEGADOS.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblNEGADOS.AutoSize = True
        Me.lblNEGADOS.BackColor = System.Drawing.Color.Transparent
        Me.lblNEGADOS.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblNEGADOS.Location = New System.Drawing.Point(802, 628)
        Me.lblNEGADOS.Name = "lblNEGADOS"
        Me.lblNEGADOS.Size = New System.Drawing.Size(15, 13)
        Me.lblNEGADOS.TabIndex = 75
        Me.lblNEGADOS.Text = "0"
        '
        'Label12
        '
        Me.Label12.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label12.AutoSize = True
        Me.Label12.BackColor = System.Drawing.Color.Transparent
        Me.Label12.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.Location = New System.Drawing.Point(680, 628)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(105, 13)
        Me.Label12.TabIndex = 74
        Me.Label12.Text = "Acessos negados"
        '
        'lblTOTAL
        '
        Me.lblTOTAL.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblTOTAL.BackColor = System.Drawing.Color.Transparent
        Me.lblTOTAL.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTOTAL.Location = New System.Drawing.Point(952, 628)
        Me.lblTOTAL.Margin = New System.Windows.Forms.Padding(0)
        Me.lblTOTAL.Name = "lblTOTAL"
        Me.lblTOTAL.Size = New System.Drawing.Size(50, 17)
        Me.lblTOTAL.TabIndex = 73
        Me.lblTOTAL.Text = "0"
        Me.lblTOTAL.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label9
        '
        Me.Label9.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label9.AutoSize = True
        Me.Label9.BackColor = System.Drawing.Color.Transparent
        Me.Label9.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.Location = New System.Drawing.Point(854, 628)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(101, 13)
        Me.Label9.TabIndex = 72
        Me.Label9.Text = "Total de acessos"
        '
        'pnlIMPRIMIR
        '
        Me.pnlIMPRIMIR.Controls.Add(Me.chkPAISAGEM)
        Me.pnlIMPRIMIR.Controls.Add(Me.cboORDEM)
        Me.pnlIMPRIMIR.Controls.Add(Me.Label10)
        Me.pnlIMPRIMIR.Controls.Add(Me.btnIMP_OK)
        Me.pnlIMPRIMIR.Controls.Add(Me.chkINCOMPLETOS)
        Me.pnlIMPRIMIR.Controls.Add(Me.chkTOTAIS)
        Me.pnlIMPRIMIR.Controls.Add(Me.optREL_PRESENCA)
        Me.pnlIMPRIMIR.Controls.Add(Me.optLISTAGEM)
        Me.pnlIMPRIMIR.Controls.Add(Me.btnIMP_FECHAR)
        Me.pnlIMPRIMIR.Controls.Add(Me.Label22)
        Me.pnlIMPRIMIR.Location = New System.Drawing.Point(925, 360)
        Me.pnlIMPRIMIR.Name = "pnlIMPRIMIR"
        Me.pnlIMPRIMIR.Size = New System.Drawing.Size(322, 209)
        Me.pnlIMPRIMIR.TabIndex = 76
        Me.pnlIMPRIMIR.Visible = False
        '
        'chkPAISAGEM
        '
        Me.chkPAISAGEM.AutoSize = True
        Me.chkPAISAGEM.Location = New System.Drawing.Point(55, 56)
        Me.chkPAISAGEM.Name = "chkPAISAGEM"
        Me.chkPAISAGEM.Size = New System.Drawing.Size(193, 17)
        Me.chkPAISAGEM.TabIndex = 118
        Me.chkPAISAGEM.Text = "Imprimir em modo paisagem"
        Me.chkPAISAGEM.UseVisualStyleBackColor = True
        '
        'cboORDEM
        '
        Me.cboORDEM.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Append
        Me.cboORDEM.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cboORDEM.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboORDEM.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.cboORDEM.FormattingEnabled = True
        Me.cboORDEM.Location = New System.Drawing.Point(104, 149)
        Me.cboORDEM.MaxLength = 50
        Me.cboORDEM.Name = "cboORDEM"
        Me.cboORDEM.Size = New System.Drawing.Size(116, 21)
        Me.cboORDEM.TabIndex = 116
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.Label10.Location = New System.Drawing.Point(52, 157)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(46, 13)
        Me.Label10.TabIndex = 117
        Me.Label10.Text = "Ordem"
        '
        'btnIMP_OK
        '
        Me.btnIMP_OK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnIMP_OK.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnIMP_OK.Location = New System.Drawing.Point(139, 179)
        Me.btnIMP_OK.Name = "btnIMP_OK"
        Me.btnIMP_OK.Size = New System.Drawing.Size(81, 20)
        Me.btnIMP_OK.TabIndex = 68
        Me.btnIMP_OK.Text = "OK"
        Me.btnIMP_OK.UseVisualStyleBackColor = True
        '
        'chkINCOMPLETOS
        '
        Me.chkINCOMPLETOS.AutoSize = True
        Me.chkINCOMPLETOS.Location = New System.Drawing.Point(55, 125)
        Me.chkINCOMPLETOS.Name = "chkINCOMPLETOS"
        Me.chkINCOMPLETOS.Size = New System.Drawing.Size(231, 17)
        Me.chkINCOMPLETOS.TabIndex = 67
        Me.chkINCOMPLETOS.Text = "Listar somente acessos incompletos"
        Me.chkINCOMPLETOS.UseVisualStyleBackColor = True
        '
        'chkTOTAIS
        '
        Me.chkTOTAIS.AutoSize = True
        Me.chkTOTAIS.Location = New System.Drawing.Point(55, 102)
        Me.chkTOTAIS.Name = "chkTOTAIS"
        Me.chkTOTAIS.Size = New System.Drawing.Size(241, 17)
        Me.chkTOTAIS.TabIndex = 66
        Me.chkTOTAIS.Text = "Listar somente totais de permanência"
        Me.chkTOTAIS.UseVisualStyleBackColor = True
        '
        'optREL_PRESENCA
        '
        Me.optREL_PRESENCA.AutoSize = True
        Me.optREL_PRESENCA.Location = New System.Drawing.Point(34, 79)
        Me.optREL_PRESENCA.Name = "optREL_PRESENCA"
        Me.optREL_PRESENCA.Size = New System.Drawing.Size(156, 17)
        Me.optREL_PRESENCA.TabIndex = 8
        Me.optREL_PRESENCA.Text = "Relatório de presenças"
        Me.optREL_PRESENCA.UseVisualStyleBackColor = True
        '
        'optLISTAGEM
        '
        Me.optLISTAGEM.AutoSize = True
        Me.optLISTAGEM.Checked = True
        Me.optLISTAGEM.Location = New System.Drawing.Point(34, 33)
        Me.optLISTAGEM.Name = "optLISTAGEM"
        Me.optLISTAGEM.Size = New System.Drawing.Size(76, 17)
        Me.optLISTAGEM.TabIndex = 7
        Me.optLISTAGEM.TabStop = True
        Me.optLISTAGEM.Text = "Listagem"
        Me.optLISTAGEM.UseVisualStyleBackColor = True
        '
        'btnIMP_FECHAR
        '
        Me.btnIMP_FECHAR.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnIMP_FECHAR.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnIMP_FECHAR.Location = New System.Drawing.Point(226, 179)
        Me.btnIMP_FECHAR.Name = "btnIMP_FECHAR"
        Me.btnIMP_FECHAR.Size = New System.Drawing.Size(81, 20)
        Me.btnIMP_FECHAR.TabIndex = 6
        Me.btnIMP_FECHAR.Text = "Fechar"
        Me.btnIMP_FECHAR.UseVisualStyleBackColor = True
        '
        'Label22
        '
        Me.Label22.AutoSize = True
        Me.Label22.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label22.Location = New System.Drawing.Point(7, 10)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(86, 16)
        Me.Label22.TabIndex = 4
        Me.Label22.Text = "Impressão"
        '
        'btnAJUDA
        '
        Me.btnAJUDA.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnAJUDA.FlatAppearance.BorderSize = 0
        Me.btnAJUDA.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(CType(CType(144, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(232, Byte), Integer))
        Me.btnAJUDA.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(216, Byte), Integer), CType(CType(232, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.btnAJUDA.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnAJUDA.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnAJUDA.Image = Global.Galnelia.EstacionamentoWinforms.My.Resources.Resources.iHELP_P
        Me.btnAJUDA.Location = New System.Drawing.Point(898, 12)
        Me.btnAJUDA.Name = "btnAJUDA"
        Me.btnAJUDA.Size = New System.Drawing.Size(104, 32)
        Me.btnAJUDA.TabIndex = 77
        Me.btnAJUDA.TabStop = False
        Me.btnAJUDA.Text = "Ajuda"
        Me.btnAJUDA.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnAJUDA.UseVisualStyleBackColor = True
        '
        'frmACESSODIARIO
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(246, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(1009, 649)
        Me.Controls.Add(Me.btnAJUDA)
        Me.Controls.Add(Me.pnlFILTROS)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.pnlIMPRIMIR)
        Me.Controls.Add(Me.lblNEGADOS)
        Me.Controls.Add(Me.Label12)
        Me.Controls.Add(Me.lblTOTAL)
        Me.Controls.Add(Me.mc)
        Me.Controls.Add(Me.pnlVAZIO)
        Me.Controls.Add(Me.dgvGRADE)
        Me.Controls.Add(Me.btnIMPRIMIR)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.PictureBox1)
        Me.Controls.Add(Me.SecPANEL1)
        Me.Controls.Add(Me.btnFILTRAR)
        Me.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MinimumSize = New System.Drawing.Size(808, 484)
        Me.Name = "frmACESSODIARIO"
        Me.Text = "Acesso Diário"
        Me.SecPANEL1.ResumeLayout(False)
        Me.SecPANEL1.PerformLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgvGRADE, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlVAZIO.ResumeLayout(False)
        Me.pnlFILTROS.ResumeLayout(False)
        Me.pnlFILTROS.PerformLayout()
        Me.pnlIMPRIMIR.ResumeLayout(False)
        Me.pnlIMPRIMIR.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents SecPANEL1 As ControlsNet.secPANEL
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents mskDATA As ControlsNet.secMASKED
    Friend WithEvents btnATUALIZAR As ControlsNet.secBOTAO
    Friend WithEvents btnIMPRIMIR As ControlsNet.secFLATBOTAO
    Friend WithEvents btnFILTRAR As ControlsNet.secFLATBOTAO
    Friend WithEvents dgvGRADE As System.Windows.Forms.DataGridView
    Friend WithEvents pnlVAZIO As ControlsNet.secPANEL
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents pnlFILTROS As ControlsNet.secPANEL
    Friend WithEvents btnOK As ControlsNet.secBOTAO
    Friend WithEvents cboCLASSIF As ControlsNet.secCOMBOBOX
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents cboEMPRESA As ControlsNet.secCOMBOBOX
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents lstEQUIPAMENTOS As System.Windows.Forms.CheckedListBox
    Friend WithEvents mskHORA_FIM As ControlsNet.secMASKED
    Friend WithEvents Label15 As Windows.Forms.Label
    Friend WithEvents mskHORA_INI As ControlsNet.secMASKED
    Friend WithEvents Label16 As Windows.Forms.Label
    Friend WithEvents mc As Windows.Forms.MonthCalendar
    Friend WithEvents txtPESSOA As ControlsNet.secTEXT
    Friend WithEvents Label2 As Windows.Forms.Label
    Friend WithEvents btnDATA_INI As ControlsNet.secFLATBOTAO
    Friend WithEvents btnREMOVER_PESSOA As ControlsNet.secFLATBOTAO
    Friend WithEvents btnPROC_PESSOA As ControlsNet.secFLATBOTAO
    Friend WithEvents ToolTip As Windows.Forms.ToolTip
    Friend WithEvents cboTIPO_REGISTRO As ControlsNet.secCOMBOBOX
    Friend WithEvents Label3 As Windows.Forms.Label
    Friend WithEvents lblNEGADOS As Windows.Forms.Label
    Friend WithEvents Label12 As Windows.Forms.Label
    Friend WithEvents lblTOTAL As Windows.Forms.Label
    Friend WithEvents Label9 As Windows.Forms.Label
    Friend WithEvents pnlIMPRIMIR As ControlsNet.secPANEL
    Friend WithEvents btnIMP_FECHAR As ControlsNet.secBOTAO
    Friend WithEvents Label22 As Windows.Forms.Label
    Friend WithEvents optLISTAGEM As Windows.Forms.RadioButton
    Friend WithEvents optREL_PRESENCA As Windows.Forms.RadioButton
    Friend WithEvents chkTOTAIS As Windows.Forms.CheckBox
    Friend WithEvents chkINCOMPLETOS As Windows.Forms.CheckBox
    Friend WithEvents btnIMP_OK As ControlsNet.secBOTAO
    Friend WithEvents cboFILTRO2 As ControlsNet.secCOMBOBOX
    Friend WithEvents lblFILTRO2 As Windows.Forms.Label
    Friend WithEvents cboFILTRO1 As ControlsNet.secCOMBOBOX
    Friend WithEvents lblFILTRO1 As Windows.Forms.Label
    Friend WithEvents cboORDEM As ControlsNet.secCOMBOBOX
    Friend WithEvents Label10 As Windows.Forms.Label
    Friend WithEvents chkPAISAGEM As Windows.Forms.CheckBox
    Friend WithEvents chkSOMENTE_PRIMEIRO_ACESSO_DO_DIA As Windows.Forms.CheckBox
    Friend WithEvents cboFILTRO5 As ControlsNet.secCOMBOBOX
    Friend WithEvents lblFILTRO5 As Windows.Forms.Label
    Friend WithEvents cboFILTRO4 As ControlsNet.secCOMBOBOX
    Friend WithEvents lblFILTRO4 As Windows.Forms.Label
    Friend WithEvents cboFILTRO3 As ControlsNet.secCOMBOBOX
    Friend WithEvents lblFILTRO3 As Windows.Forms.Label
    Friend WithEvents btnAJUDA As ControlsNet.secFLATBOTAO
End Class
