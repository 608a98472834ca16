<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMANUTENCAO_TICKETS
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
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMANUTENCAO_TICKETS))
        Me.btnAJUDA = New Galnelia.ControlsNet.secFLATBOTAO()
        Me.btnFILTRAR = New Galnelia.ControlsNet.secFLATBOTAO()
        Me.btnIMPRIMIR = New Galnelia.ControlsNet.secFLATBOTAO()
        Me.lblTITULO = New System.Windows.Forms.Label()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.SecPANEL1 = New Galnelia.ControlsNet.secPANEL()
        Me.cboESTADO_MOVIMENTACAO = New Galnelia.ControlsNet.secCOMBOBOX()
        Me.btnDATA_FIM = New Galnelia.ControlsNet.secFLATBOTAO()
        Me.btnDATA_INI = New Galnelia.ControlsNet.secFLATBOTAO()
        Me.btnATUALIZAR = New Galnelia.ControlsNet.secBOTAO()
        Me.cboESTACAO = New Galnelia.ControlsNet.secCOMBOBOX()
        Me.lblESTACAO = New System.Windows.Forms.Label()
        Me.mskDATA_FIM = New Galnelia.ControlsNet.secMASKED()
        Me.lblATE = New System.Windows.Forms.Label()
        Me.mskDATA_INI = New Galnelia.ControlsNet.secMASKED()
        Me.lblPERIODO = New System.Windows.Forms.Label()
        Me.dgvGRADE = New System.Windows.Forms.DataGridView()
        Me.pnlVAZIO = New Galnelia.ControlsNet.secPANEL()
        Me.lblNAO_HA_TICKETS = New System.Windows.Forms.Label()
        Me.mcCALENDARIO = New System.Windows.Forms.MonthCalendar()
        Me.pnlPROCESSANDO = New Galnelia.ControlsNet.secPANEL()
        Me.ProgressBar1 = New System.Windows.Forms.ProgressBar()
        Me.Label26 = New System.Windows.Forms.Label()
        Me.lblTOTAL_ENTRADAS = New System.Windows.Forms.Label()
        Me.lblENTRADAS = New System.Windows.Forms.Label()
        Me.lblTOTAL_PAGOS = New System.Windows.Forms.Label()
        Me.lblPAGOS = New System.Windows.Forms.Label()
        Me.lblTOTAL_SAIDAS = New System.Windows.Forms.Label()
        Me.lblSAIDAS = New System.Windows.Forms.Label()
        Me.lblTOTAL_GERAL = New System.Windows.Forms.Label()
        Me.lblTOTAL = New System.Windows.Forms.Label()
        Me.lblTOTAL_VALOR_PAGO = New System.Windows.Forms.Label()
        Me.lblVALOR_PAGO = New System.Windows.Forms.Label()
        Me.lnkCANCELAR_REATIVAR_TICKET = New System.Windows.Forms.LinkLabel()
        Me.pnlFILTROS = New Galnelia.ControlsNet.secPANEL()
        Me.cboESTADO = New Galnelia.ControlsNet.secCOMBOBOX()
        Me.txtNRO_IDENTIFICADOR = New Galnelia.ControlsNet.secTEXT()
        Me.txtTICKET_ID = New Galnelia.ControlsNet.secTEXT()
        Me.chkSOMENTE_CANCELADOS = New System.Windows.Forms.CheckBox()
        Me.lblESTADO = New System.Windows.Forms.Label()
        Me.lblNRO_IDENTIFICADOR = New System.Windows.Forms.Label()
        Me.lblTICKET_ID = New System.Windows.Forms.Label()
        Me.btnOK = New Galnelia.ControlsNet.secBOTAO()
        Me.btnCANCELAR = New Galnelia.ControlsNet.secBOTAO()
        Me.Label6 = New System.Windows.Forms.Label()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SecPANEL1.SuspendLayout()
        CType(Me.dgvGRADE, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlVAZIO.SuspendLayout()
        Me.pnlPROCESSANDO.SuspendLayout()
        Me.pnlFILTROS.SuspendLayout()
        Me.SuspendLayout()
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
        Me.btnAJUDA.Location = New System.Drawing.Point(912, 12)
        Me.btnAJUDA.Name = "btnAJUDA"
        Me.btnAJUDA.Size = New System.Drawing.Size(104, 32)
        Me.btnAJUDA.TabIndex = 3
        Me.btnAJUDA.TabStop = False
        Me.btnAJUDA.Text = "Ajuda"
        Me.btnAJUDA.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnAJUDA.UseVisualStyleBackColor = True
        '
        'btnFILTRAR
        '
        Me.btnFILTRAR.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnFILTRAR.FlatAppearance.BorderSize = 0
        Me.btnFILTRAR.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(CType(CType(144, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(232, Byte), Integer))
        Me.btnFILTRAR.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(216, Byte), Integer), CType(CType(232, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.btnFILTRAR.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnFILTRAR.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnFILTRAR.Image = My.Resources.Resources.btFILTRO
        Me.btnFILTRAR.Location = New System.Drawing.Point(691, 12)
        Me.btnFILTRAR.Name = "btnFILTRAR"
        Me.btnFILTRAR.Size = New System.Drawing.Size(104, 32)
        Me.btnFILTRAR.TabIndex = 1
        Me.btnFILTRAR.TabStop = False
        Me.btnFILTRAR.Text = " Filtrar"
        Me.btnFILTRAR.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnFILTRAR.UseVisualStyleBackColor = True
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
        Me.btnIMPRIMIR.Image = My.Resources.Resources.btIMPRIMIR
        Me.btnIMPRIMIR.Location = New System.Drawing.Point(801, 12)
        Me.btnIMPRIMIR.Name = "btnIMPRIMIR"
        Me.btnIMPRIMIR.Size = New System.Drawing.Size(104, 32)
        Me.btnIMPRIMIR.TabIndex = 2
        Me.btnIMPRIMIR.TabStop = False
        Me.btnIMPRIMIR.Text = " Imprimir"
        Me.btnIMPRIMIR.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnIMPRIMIR.UseVisualStyleBackColor = True
        '
        'lblTITULO
        '
        Me.lblTITULO.AutoSize = True
        Me.lblTITULO.Font = New System.Drawing.Font("Verdana", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTITULO.Location = New System.Drawing.Point(50, 26)
        Me.lblTITULO.Name = "lblTITULO"
        Me.lblTITULO.Size = New System.Drawing.Size(66, 18)
        Me.lblTITULO.TabIndex = 0
        Me.lblTITULO.Text = "Tickets"
        '
        'PictureBox1
        '
        Me.PictureBox1.BackColor = System.Drawing.Color.Transparent
        Me.PictureBox1.Image = My.Resources.Resources.iTICKETS
        Me.PictureBox1.Location = New System.Drawing.Point(12, 12)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(32, 32)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.PictureBox1.TabIndex = 8
        Me.PictureBox1.TabStop = False
        '
        'SecPANEL1
        '
        Me.SecPANEL1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.SecPANEL1.BackColor = System.Drawing.Color.White
        Me.SecPANEL1.Controls.Add(Me.cboESTADO_MOVIMENTACAO)
        Me.SecPANEL1.Controls.Add(Me.btnDATA_FIM)
        Me.SecPANEL1.Controls.Add(Me.btnDATA_INI)
        Me.SecPANEL1.Controls.Add(Me.btnATUALIZAR)
        Me.SecPANEL1.Controls.Add(Me.cboESTACAO)
        Me.SecPANEL1.Controls.Add(Me.lblESTACAO)
        Me.SecPANEL1.Controls.Add(Me.mskDATA_FIM)
        Me.SecPANEL1.Controls.Add(Me.lblATE)
        Me.SecPANEL1.Controls.Add(Me.mskDATA_INI)
        Me.SecPANEL1.Controls.Add(Me.lblPERIODO)
        Me.SecPANEL1.Location = New System.Drawing.Point(12, 53)
        Me.SecPANEL1.Name = "SecPANEL1"
        Me.SecPANEL1.Size = New System.Drawing.Size(1004, 55)
        Me.SecPANEL1.TabIndex = 4
        '
        'cboESTADO_MOVIMENTACAO
        '
        Me.cboESTADO_MOVIMENTACAO.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Append
        Me.cboESTADO_MOVIMENTACAO.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cboESTADO_MOVIMENTACAO.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboESTADO_MOVIMENTACAO.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.cboESTADO_MOVIMENTACAO.FormattingEnabled = True
        Me.cboESTADO_MOVIMENTACAO.Location = New System.Drawing.Point(16, 24)
        Me.cboESTADO_MOVIMENTACAO.MaxLength = 50
        Me.cboESTADO_MOVIMENTACAO.Name = "cboESTADO_MOVIMENTACAO"
        Me.cboESTADO_MOVIMENTACAO.Size = New System.Drawing.Size(124, 21)
        Me.cboESTADO_MOVIMENTACAO.TabIndex = 1
        '
        'btnDATA_FIM
        '
        Me.btnDATA_FIM.BackColor = System.Drawing.Color.Transparent
        Me.btnDATA_FIM.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.btnDATA_FIM.FlatAppearance.BorderSize = 0
        Me.btnDATA_FIM.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(CType(CType(144, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(232, Byte), Integer))
        Me.btnDATA_FIM.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(216, Byte), Integer), CType(CType(232, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.btnDATA_FIM.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnDATA_FIM.Image = My.Resources.Resources.btCAL
        Me.btnDATA_FIM.Location = New System.Drawing.Point(385, 24)
        Me.btnDATA_FIM.Name = "btnDATA_FIM"
        Me.btnDATA_FIM.Size = New System.Drawing.Size(21, 21)
        Me.btnDATA_FIM.TabIndex = 6
        Me.btnDATA_FIM.TabStop = False
        Me.btnDATA_FIM.UseVisualStyleBackColor = False
        '
        'btnDATA_INI
        '
        Me.btnDATA_INI.BackColor = System.Drawing.Color.Transparent
        Me.btnDATA_INI.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.btnDATA_INI.FlatAppearance.BorderSize = 0
        Me.btnDATA_INI.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(CType(CType(144, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(232, Byte), Integer))
        Me.btnDATA_INI.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(216, Byte), Integer), CType(CType(232, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.btnDATA_INI.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnDATA_INI.Image = My.Resources.Resources.btCAL
        Me.btnDATA_INI.Location = New System.Drawing.Point(238, 24)
        Me.btnDATA_INI.Name = "btnDATA_INI"
        Me.btnDATA_INI.Size = New System.Drawing.Size(21, 21)
        Me.btnDATA_INI.TabIndex = 3
        Me.btnDATA_INI.TabStop = False
        Me.btnDATA_INI.UseVisualStyleBackColor = False
        '
        'btnATUALIZAR
        '
        Me.btnATUALIZAR.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnATUALIZAR.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnATUALIZAR.Location = New System.Drawing.Point(911, 25)
        Me.btnATUALIZAR.Name = "btnATUALIZAR"
        Me.btnATUALIZAR.Size = New System.Drawing.Size(81, 20)
        Me.btnATUALIZAR.TabIndex = 9
        Me.btnATUALIZAR.Text = "Atualizar"
        Me.btnATUALIZAR.UseVisualStyleBackColor = True
        '
        'cboESTACAO
        '
        Me.cboESTACAO.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboESTACAO.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Append
        Me.cboESTACAO.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cboESTACAO.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.cboESTACAO.FormattingEnabled = True
        Me.cboESTACAO.Location = New System.Drawing.Point(421, 24)
        Me.cboESTACAO.MaxLength = 50
        Me.cboESTACAO.Name = "cboESTACAO"
        Me.cboESTACAO.Size = New System.Drawing.Size(477, 21)
        Me.cboESTACAO.TabIndex = 8
        '
        'lblESTACAO
        '
        Me.lblESTACAO.AutoSize = True
        Me.lblESTACAO.BackColor = System.Drawing.Color.Transparent
        Me.lblESTACAO.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblESTACAO.Location = New System.Drawing.Point(418, 8)
        Me.lblESTACAO.Name = "lblESTACAO"
        Me.lblESTACAO.Size = New System.Drawing.Size(51, 13)
        Me.lblESTACAO.TabIndex = 7
        Me.lblESTACAO.Text = "Estação"
        '
        'mskDATA_FIM
        '
        Me.mskDATA_FIM.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.mskDATA_FIM.Location = New System.Drawing.Point(305, 24)
        Me.mskDATA_FIM.Mask = "##/##/####"
        Me.mskDATA_FIM.Name = "mskDATA_FIM"
        Me.mskDATA_FIM.Size = New System.Drawing.Size(74, 21)
        Me.mskDATA_FIM.TabIndex = 5
        Me.mskDATA_FIM.TextMaskFormat = System.Windows.Forms.MaskFormat.IncludePromptAndLiterals
        Me.mskDATA_FIM.ValidatingType = GetType(Date)
        '
        'lblATE
        '
        Me.lblATE.BackColor = System.Drawing.Color.Transparent
        Me.lblATE.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblATE.Location = New System.Drawing.Point(261, 29)
        Me.lblATE.Name = "lblATE"
        Me.lblATE.Size = New System.Drawing.Size(38, 13)
        Me.lblATE.TabIndex = 4
        Me.lblATE.Text = "até"
        Me.lblATE.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'mskDATA_INI
        '
        Me.mskDATA_INI.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.mskDATA_INI.Location = New System.Drawing.Point(158, 24)
        Me.mskDATA_INI.Mask = "##/##/####"
        Me.mskDATA_INI.Name = "mskDATA_INI"
        Me.mskDATA_INI.Size = New System.Drawing.Size(74, 21)
        Me.mskDATA_INI.TabIndex = 2
        Me.mskDATA_INI.TextMaskFormat = System.Windows.Forms.MaskFormat.IncludePromptAndLiterals
        Me.mskDATA_INI.ValidatingType = GetType(Date)
        '
        'lblPERIODO
        '
        Me.lblPERIODO.AutoSize = True
        Me.lblPERIODO.BackColor = System.Drawing.Color.Transparent
        Me.lblPERIODO.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPERIODO.Location = New System.Drawing.Point(13, 9)
        Me.lblPERIODO.Name = "lblPERIODO"
        Me.lblPERIODO.Size = New System.Drawing.Size(50, 13)
        Me.lblPERIODO.TabIndex = 0
        Me.lblPERIODO.Text = "Período"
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
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Verdana", 8.25!)
        DataGridViewCellStyle1.ForeColor = System.Drawing.Color.White
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvGRADE.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle1
        Me.dgvGRADE.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvGRADE.Cursor = System.Windows.Forms.Cursors.Default
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle2.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Verdana", 8.25!)
        DataGridViewCellStyle2.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(201, Byte), Integer), CType(CType(214, Byte), Integer), CType(CType(231, Byte), Integer))
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgvGRADE.DefaultCellStyle = DataGridViewCellStyle2
        Me.dgvGRADE.GridColor = System.Drawing.Color.FromArgb(CType(CType(201, Byte), Integer), CType(CType(214, Byte), Integer), CType(CType(231, Byte), Integer))
        Me.dgvGRADE.Location = New System.Drawing.Point(12, 114)
        Me.dgvGRADE.MultiSelect = False
        Me.dgvGRADE.Name = "dgvGRADE"
        Me.dgvGRADE.ReadOnly = True
        Me.dgvGRADE.RowHeadersVisible = False
        Me.dgvGRADE.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvGRADE.Size = New System.Drawing.Size(841, 526)
        Me.dgvGRADE.TabIndex = 5
        '
        'pnlVAZIO
        '
        Me.pnlVAZIO.BackColor = System.Drawing.Color.White
        Me.pnlVAZIO.Controls.Add(Me.lblNAO_HA_TICKETS)
        Me.pnlVAZIO.Location = New System.Drawing.Point(179, 265)
        Me.pnlVAZIO.Name = "pnlVAZIO"
        Me.pnlVAZIO.Size = New System.Drawing.Size(346, 125)
        Me.pnlVAZIO.TabIndex = 20
        Me.pnlVAZIO.Visible = False
        '
        'lblNAO_HA_TICKETS
        '
        Me.lblNAO_HA_TICKETS.AutoSize = True
        Me.lblNAO_HA_TICKETS.Font = New System.Drawing.Font("Verdana", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblNAO_HA_TICKETS.Location = New System.Drawing.Point(52, 56)
        Me.lblNAO_HA_TICKETS.Name = "lblNAO_HA_TICKETS"
        Me.lblNAO_HA_TICKETS.Size = New System.Drawing.Size(242, 18)
        Me.lblNAO_HA_TICKETS.TabIndex = 0
        Me.lblNAO_HA_TICKETS.Text = "Não há tickets neste período"
        '
        'mcCALENDARIO
        '
        Me.mcCALENDARIO.Location = New System.Drawing.Point(608, 228)
        Me.mcCALENDARIO.Name = "mcCALENDARIO"
        Me.mcCALENDARIO.TabIndex = 18
        Me.mcCALENDARIO.Visible = False
        '
        'pnlPROCESSANDO
        '
        Me.pnlPROCESSANDO.Controls.Add(Me.ProgressBar1)
        Me.pnlPROCESSANDO.Controls.Add(Me.Label26)
        Me.pnlPROCESSANDO.Location = New System.Drawing.Point(862, 372)
        Me.pnlPROCESSANDO.Name = "pnlPROCESSANDO"
        Me.pnlPROCESSANDO.Size = New System.Drawing.Size(250, 80)
        Me.pnlPROCESSANDO.TabIndex = 19
        Me.pnlPROCESSANDO.Visible = False
        '
        'ProgressBar1
        '
        Me.ProgressBar1.Location = New System.Drawing.Point(10, 40)
        Me.ProgressBar1.MarqueeAnimationSpeed = 50
        Me.ProgressBar1.Name = "ProgressBar1"
        Me.ProgressBar1.Size = New System.Drawing.Size(230, 18)
        Me.ProgressBar1.Style = System.Windows.Forms.ProgressBarStyle.Marquee
        Me.ProgressBar1.TabIndex = 1
        '
        'Label26
        '
        Me.Label26.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label26.Location = New System.Drawing.Point(7, 16)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(233, 16)
        Me.Label26.TabIndex = 0
        Me.Label26.Text = "Processando..."
        Me.Label26.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'lblTOTAL_ENTRADAS
        '
        Me.lblTOTAL_ENTRADAS.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblTOTAL_ENTRADAS.BackColor = System.Drawing.Color.Transparent
        Me.lblTOTAL_ENTRADAS.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTOTAL_ENTRADAS.Location = New System.Drawing.Point(939, 126)
        Me.lblTOTAL_ENTRADAS.Name = "lblTOTAL_ENTRADAS"
        Me.lblTOTAL_ENTRADAS.Size = New System.Drawing.Size(77, 13)
        Me.lblTOTAL_ENTRADAS.TabIndex = 7
        Me.lblTOTAL_ENTRADAS.Text = "0"
        Me.lblTOTAL_ENTRADAS.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblENTRADAS
        '
        Me.lblENTRADAS.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblENTRADAS.AutoSize = True
        Me.lblENTRADAS.BackColor = System.Drawing.Color.Transparent
        Me.lblENTRADAS.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblENTRADAS.Location = New System.Drawing.Point(859, 126)
        Me.lblENTRADAS.Name = "lblENTRADAS"
        Me.lblENTRADAS.Size = New System.Drawing.Size(51, 13)
        Me.lblENTRADAS.TabIndex = 6
        Me.lblENTRADAS.Text = "Abertos"
        '
        'lblTOTAL_PAGOS
        '
        Me.lblTOTAL_PAGOS.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblTOTAL_PAGOS.BackColor = System.Drawing.Color.Transparent
        Me.lblTOTAL_PAGOS.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTOTAL_PAGOS.Location = New System.Drawing.Point(939, 150)
        Me.lblTOTAL_PAGOS.Name = "lblTOTAL_PAGOS"
        Me.lblTOTAL_PAGOS.Size = New System.Drawing.Size(77, 13)
        Me.lblTOTAL_PAGOS.TabIndex = 9
        Me.lblTOTAL_PAGOS.Text = "0"
        Me.lblTOTAL_PAGOS.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblPAGOS
        '
        Me.lblPAGOS.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblPAGOS.AutoSize = True
        Me.lblPAGOS.BackColor = System.Drawing.Color.Transparent
        Me.lblPAGOS.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPAGOS.Location = New System.Drawing.Point(859, 150)
        Me.lblPAGOS.Name = "lblPAGOS"
        Me.lblPAGOS.Size = New System.Drawing.Size(41, 13)
        Me.lblPAGOS.TabIndex = 8
        Me.lblPAGOS.Text = "Pagos"
        '
        'lblTOTAL_SAIDAS
        '
        Me.lblTOTAL_SAIDAS.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblTOTAL_SAIDAS.BackColor = System.Drawing.Color.Transparent
        Me.lblTOTAL_SAIDAS.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTOTAL_SAIDAS.Location = New System.Drawing.Point(939, 174)
        Me.lblTOTAL_SAIDAS.Name = "lblTOTAL_SAIDAS"
        Me.lblTOTAL_SAIDAS.Size = New System.Drawing.Size(77, 13)
        Me.lblTOTAL_SAIDAS.TabIndex = 11
        Me.lblTOTAL_SAIDAS.Text = "0"
        Me.lblTOTAL_SAIDAS.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblSAIDAS
        '
        Me.lblSAIDAS.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblSAIDAS.AutoSize = True
        Me.lblSAIDAS.BackColor = System.Drawing.Color.Transparent
        Me.lblSAIDAS.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSAIDAS.Location = New System.Drawing.Point(859, 174)
        Me.lblSAIDAS.Name = "lblSAIDAS"
        Me.lblSAIDAS.Size = New System.Drawing.Size(69, 13)
        Me.lblSAIDAS.TabIndex = 10
        Me.lblSAIDAS.Text = "Concluídos"
        '
        'lblTOTAL_GERAL
        '
        Me.lblTOTAL_GERAL.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblTOTAL_GERAL.BackColor = System.Drawing.Color.Transparent
        Me.lblTOTAL_GERAL.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTOTAL_GERAL.Location = New System.Drawing.Point(939, 198)
        Me.lblTOTAL_GERAL.Name = "lblTOTAL_GERAL"
        Me.lblTOTAL_GERAL.Size = New System.Drawing.Size(77, 13)
        Me.lblTOTAL_GERAL.TabIndex = 13
        Me.lblTOTAL_GERAL.Text = "0"
        Me.lblTOTAL_GERAL.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblTOTAL
        '
        Me.lblTOTAL.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblTOTAL.AutoSize = True
        Me.lblTOTAL.BackColor = System.Drawing.Color.Transparent
        Me.lblTOTAL.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTOTAL.Location = New System.Drawing.Point(859, 198)
        Me.lblTOTAL.Name = "lblTOTAL"
        Me.lblTOTAL.Size = New System.Drawing.Size(35, 13)
        Me.lblTOTAL.TabIndex = 12
        Me.lblTOTAL.Text = "Total"
        '
        'lblTOTAL_VALOR_PAGO
        '
        Me.lblTOTAL_VALOR_PAGO.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblTOTAL_VALOR_PAGO.BackColor = System.Drawing.Color.Transparent
        Me.lblTOTAL_VALOR_PAGO.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTOTAL_VALOR_PAGO.ForeColor = System.Drawing.Color.FromArgb(CType(CType(43, Byte), Integer), CType(CType(45, Byte), Integer), CType(CType(60, Byte), Integer))
        Me.lblTOTAL_VALOR_PAGO.Location = New System.Drawing.Point(939, 222)
        Me.lblTOTAL_VALOR_PAGO.Name = "lblTOTAL_VALOR_PAGO"
        Me.lblTOTAL_VALOR_PAGO.Size = New System.Drawing.Size(77, 13)
        Me.lblTOTAL_VALOR_PAGO.TabIndex = 15
        Me.lblTOTAL_VALOR_PAGO.Text = "0"
        Me.lblTOTAL_VALOR_PAGO.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblVALOR_PAGO
        '
        Me.lblVALOR_PAGO.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblVALOR_PAGO.AutoSize = True
        Me.lblVALOR_PAGO.BackColor = System.Drawing.Color.Transparent
        Me.lblVALOR_PAGO.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblVALOR_PAGO.Location = New System.Drawing.Point(859, 222)
        Me.lblVALOR_PAGO.Name = "lblVALOR_PAGO"
        Me.lblVALOR_PAGO.Size = New System.Drawing.Size(69, 13)
        Me.lblVALOR_PAGO.TabIndex = 14
        Me.lblVALOR_PAGO.Text = "Valor Pago"
        '
        'lnkCANCELAR_REATIVAR_TICKET
        '
        Me.lnkCANCELAR_REATIVAR_TICKET.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lnkCANCELAR_REATIVAR_TICKET.AutoSize = True
        Me.lnkCANCELAR_REATIVAR_TICKET.Enabled = False
        Me.lnkCANCELAR_REATIVAR_TICKET.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lnkCANCELAR_REATIVAR_TICKET.Location = New System.Drawing.Point(859, 265)
        Me.lnkCANCELAR_REATIVAR_TICKET.Name = "lnkCANCELAR_REATIVAR_TICKET"
        Me.lnkCANCELAR_REATIVAR_TICKET.Size = New System.Drawing.Size(96, 13)
        Me.lnkCANCELAR_REATIVAR_TICKET.TabIndex = 16
        Me.lnkCANCELAR_REATIVAR_TICKET.TabStop = True
        Me.lnkCANCELAR_REATIVAR_TICKET.Text = "Cancelar Ticket"
        Me.lnkCANCELAR_REATIVAR_TICKET.Visible = False
        '
        'pnlFILTROS
        '
        Me.pnlFILTROS.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.pnlFILTROS.Controls.Add(Me.cboESTADO)
        Me.pnlFILTROS.Controls.Add(Me.txtNRO_IDENTIFICADOR)
        Me.pnlFILTROS.Controls.Add(Me.txtTICKET_ID)
        Me.pnlFILTROS.Controls.Add(Me.chkSOMENTE_CANCELADOS)
        Me.pnlFILTROS.Controls.Add(Me.lblESTADO)
        Me.pnlFILTROS.Controls.Add(Me.lblNRO_IDENTIFICADOR)
        Me.pnlFILTROS.Controls.Add(Me.lblTICKET_ID)
        Me.pnlFILTROS.Controls.Add(Me.btnOK)
        Me.pnlFILTROS.Controls.Add(Me.btnCANCELAR)
        Me.pnlFILTROS.Controls.Add(Me.Label6)
        Me.pnlFILTROS.Location = New System.Drawing.Point(923, 332)
        Me.pnlFILTROS.Name = "pnlFILTROS"
        Me.pnlFILTROS.Size = New System.Drawing.Size(305, 258)
        Me.pnlFILTROS.TabIndex = 17
        Me.pnlFILTROS.Visible = False
        '
        'cboESTADO
        '
        Me.cboESTADO.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Append
        Me.cboESTADO.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cboESTADO.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboESTADO.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.cboESTADO.FormattingEnabled = True
        Me.cboESTADO.Location = New System.Drawing.Point(11, 150)
        Me.cboESTADO.MaxLength = 50
        Me.cboESTADO.Name = "cboESTADO"
        Me.cboESTADO.Size = New System.Drawing.Size(284, 21)
        Me.cboESTADO.TabIndex = 6
        '
        'txtNRO_IDENTIFICADOR
        '
        Me.txtNRO_IDENTIFICADOR.AutoTab = True
        Me.txtNRO_IDENTIFICADOR.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtNRO_IDENTIFICADOR.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.txtNRO_IDENTIFICADOR.Location = New System.Drawing.Point(11, 100)
        Me.txtNRO_IDENTIFICADOR.MaxLength = 100
        Me.txtNRO_IDENTIFICADOR.Name = "txtNRO_IDENTIFICADOR"
        Me.txtNRO_IDENTIFICADOR.Size = New System.Drawing.Size(284, 21)
        Me.txtNRO_IDENTIFICADOR.TabIndex = 4
        '
        'txtTICKET_ID
        '
        Me.txtTICKET_ID.AutoTab = True
        Me.txtTICKET_ID.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtTICKET_ID.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.txtTICKET_ID.Location = New System.Drawing.Point(11, 50)
        Me.txtTICKET_ID.MaxLength = 100
        Me.txtTICKET_ID.Name = "txtTICKET_ID"
        Me.txtTICKET_ID.Size = New System.Drawing.Size(284, 21)
        Me.txtTICKET_ID.TabIndex = 2
        '
        'chkSOMENTE_CANCELADOS
        '
        Me.chkSOMENTE_CANCELADOS.AutoSize = True
        Me.chkSOMENTE_CANCELADOS.Location = New System.Drawing.Point(11, 190)
        Me.chkSOMENTE_CANCELADOS.Name = "chkSOMENTE_CANCELADOS"
        Me.chkSOMENTE_CANCELADOS.Size = New System.Drawing.Size(185, 17)
        Me.chkSOMENTE_CANCELADOS.TabIndex = 7
        Me.chkSOMENTE_CANCELADOS.Text = "Somente tickets cancelados"
        Me.chkSOMENTE_CANCELADOS.UseVisualStyleBackColor = True
        '
        'lblESTADO
        '
        Me.lblESTADO.AutoSize = True
        Me.lblESTADO.BackColor = System.Drawing.Color.Transparent
        Me.lblESTADO.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblESTADO.Location = New System.Drawing.Point(8, 134)
        Me.lblESTADO.Name = "lblESTADO"
        Me.lblESTADO.Size = New System.Drawing.Size(45, 13)
        Me.lblESTADO.TabIndex = 5
        Me.lblESTADO.Text = "Estado"
        '
        'lblNRO_IDENTIFICADOR
        '
        Me.lblNRO_IDENTIFICADOR.AutoSize = True
        Me.lblNRO_IDENTIFICADOR.BackColor = System.Drawing.Color.Transparent
        Me.lblNRO_IDENTIFICADOR.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblNRO_IDENTIFICADOR.Location = New System.Drawing.Point(8, 84)
        Me.lblNRO_IDENTIFICADOR.Name = "lblNRO_IDENTIFICADOR"
        Me.lblNRO_IDENTIFICADOR.Size = New System.Drawing.Size(97, 13)
        Me.lblNRO_IDENTIFICADOR.TabIndex = 3
        Me.lblNRO_IDENTIFICADOR.Text = "Nº Identificador"
        '
        'lblTICKET_ID
        '
        Me.lblTICKET_ID.AutoSize = True
        Me.lblTICKET_ID.BackColor = System.Drawing.Color.Transparent
        Me.lblTICKET_ID.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTICKET_ID.Location = New System.Drawing.Point(8, 34)
        Me.lblTICKET_ID.Name = "lblTICKET_ID"
        Me.lblTICKET_ID.Size = New System.Drawing.Size(59, 13)
        Me.lblTICKET_ID.TabIndex = 1
        Me.lblTICKET_ID.Text = "Ticket ID"
        '
        'btnOK
        '
        Me.btnOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnOK.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnOK.Location = New System.Drawing.Point(121, 228)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(81, 20)
        Me.btnOK.TabIndex = 8
        Me.btnOK.Text = "OK"
        Me.btnOK.UseVisualStyleBackColor = True
        '
        'btnCANCELAR
        '
        Me.btnCANCELAR.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCANCELAR.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnCANCELAR.Location = New System.Drawing.Point(208, 228)
        Me.btnCANCELAR.Name = "btnCANCELAR"
        Me.btnCANCELAR.Size = New System.Drawing.Size(81, 20)
        Me.btnCANCELAR.TabIndex = 9
        Me.btnCANCELAR.Text = "Cancelar"
        Me.btnCANCELAR.UseVisualStyleBackColor = True
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(7, 10)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(54, 16)
        Me.Label6.TabIndex = 0
        Me.Label6.Text = "Filtros"
        '
        'frmMANUTENCAO_TICKETS
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(246, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(1028, 652)
        Me.Controls.Add(Me.pnlFILTROS)
        Me.Controls.Add(Me.lnkCANCELAR_REATIVAR_TICKET)
        Me.Controls.Add(Me.lblTOTAL_VALOR_PAGO)
        Me.Controls.Add(Me.lblVALOR_PAGO)
        Me.Controls.Add(Me.lblTOTAL_GERAL)
        Me.Controls.Add(Me.lblTOTAL)
        Me.Controls.Add(Me.lblTOTAL_SAIDAS)
        Me.Controls.Add(Me.lblSAIDAS)
        Me.Controls.Add(Me.lblTOTAL_PAGOS)
        Me.Controls.Add(Me.lblPAGOS)
        Me.Controls.Add(Me.lblTOTAL_ENTRADAS)
        Me.Controls.Add(Me.lblENTRADAS)
        Me.Controls.Add(Me.pnlPROCESSANDO)
        Me.Controls.Add(Me.mcCALENDARIO)
        Me.Controls.Add(Me.pnlVAZIO)
        Me.Controls.Add(Me.dgvGRADE)
        Me.Controls.Add(Me.SecPANEL1)
        Me.Controls.Add(Me.btnAJUDA)
        Me.Controls.Add(Me.btnFILTRAR)
        Me.Controls.Add(Me.btnIMPRIMIR)
        Me.Controls.Add(Me.lblTITULO)
        Me.Controls.Add(Me.PictureBox1)
        Me.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MinimumSize = New System.Drawing.Size(700, 480)
        Me.Name = "frmMANUTENCAO_TICKETS"
        Me.Text = "Tickets"
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SecPANEL1.ResumeLayout(False)
        Me.SecPANEL1.PerformLayout()
        CType(Me.dgvGRADE, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlVAZIO.ResumeLayout(False)
        Me.pnlVAZIO.PerformLayout()
        Me.pnlPROCESSANDO.ResumeLayout(False)
        Me.pnlFILTROS.ResumeLayout(False)
        Me.pnlFILTROS.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btnAJUDA As Galnelia.ControlsNet.secFLATBOTAO
    Friend WithEvents btnFILTRAR As Galnelia.ControlsNet.secFLATBOTAO
    Friend WithEvents btnIMPRIMIR As Galnelia.ControlsNet.secFLATBOTAO
    Friend WithEvents lblTITULO As System.Windows.Forms.Label
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents SecPANEL1 As Galnelia.ControlsNet.secPANEL
    Friend WithEvents btnDATA_FIM As Galnelia.ControlsNet.secFLATBOTAO
    Friend WithEvents btnDATA_INI As Galnelia.ControlsNet.secFLATBOTAO
    Friend WithEvents btnATUALIZAR As Galnelia.ControlsNet.secBOTAO
    Friend WithEvents cboESTACAO As Galnelia.ControlsNet.secCOMBOBOX
    Friend WithEvents lblESTACAO As System.Windows.Forms.Label
    Friend WithEvents mskDATA_FIM As Galnelia.ControlsNet.secMASKED
    Friend WithEvents lblATE As System.Windows.Forms.Label
    Friend WithEvents mskDATA_INI As Galnelia.ControlsNet.secMASKED
    Friend WithEvents lblPERIODO As System.Windows.Forms.Label
    Friend WithEvents dgvGRADE As System.Windows.Forms.DataGridView
    Friend WithEvents pnlVAZIO As Galnelia.ControlsNet.secPANEL
    Friend WithEvents lblNAO_HA_TICKETS As System.Windows.Forms.Label
    Friend WithEvents mcCALENDARIO As System.Windows.Forms.MonthCalendar
    Friend WithEvents pnlPROCESSANDO As Galnelia.ControlsNet.secPANEL
    Friend WithEvents ProgressBar1 As System.Windows.Forms.ProgressBar
    Friend WithEvents Label26 As System.Windows.Forms.Label
    Friend WithEvents lblTOTAL_ENTRADAS As System.Windows.Forms.Label
    Friend WithEvents lblENTRADAS As System.Windows.Forms.Label
    Friend WithEvents lblTOTAL_PAGOS As System.Windows.Forms.Label
    Friend WithEvents lblPAGOS As System.Windows.Forms.Label
    Friend WithEvents lblTOTAL_SAIDAS As System.Windows.Forms.Label
    Friend WithEvents lblSAIDAS As System.Windows.Forms.Label
    Friend WithEvents lblTOTAL_GERAL As System.Windows.Forms.Label
    Friend WithEvents lblTOTAL As System.Windows.Forms.Label
    Friend WithEvents lblTOTAL_VALOR_PAGO As System.Windows.Forms.Label
    Friend WithEvents lblVALOR_PAGO As System.Windows.Forms.Label
    Friend WithEvents lnkCANCELAR_REATIVAR_TICKET As System.Windows.Forms.LinkLabel
    Friend WithEvents pnlFILTROS As Galnelia.ControlsNet.secPANEL
    Friend WithEvents lblESTADO As System.Windows.Forms.Label
    Friend WithEvents lblNRO_IDENTIFICADOR As System.Windows.Forms.Label
    Friend WithEvents lblTICKET_ID As System.Windows.Forms.Label
    Friend WithEvents btnOK As Galnelia.ControlsNet.secBOTAO
    Friend WithEvents btnCANCELAR As Galnelia.ControlsNet.secBOTAO
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents chkSOMENTE_CANCELADOS As System.Windows.Forms.CheckBox
    Friend WithEvents txtTICKET_ID As Galnelia.ControlsNet.secTEXT
    Friend WithEvents txtNRO_IDENTIFICADOR As Galnelia.ControlsNet.secTEXT
    Friend WithEvents cboESTADO As Galnelia.ControlsNet.secCOMBOBOX
    Friend WithEvents cboESTADO_MOVIMENTACAO As Galnelia.ControlsNet.secCOMBOBOX
End Class
