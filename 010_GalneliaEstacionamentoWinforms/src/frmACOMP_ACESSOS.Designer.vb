<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmACOMP_ACESSOS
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
        Me.components = New System.ComponentModel.Container()
        Dim DataGridViewCellStyle14 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle15 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmACOMP_ACESSOS))
        Me.dgvGRADE = New System.Windows.Forms.DataGridView()
        Me.txtN_ACESSOS = New Galnelia.ControlsNet.secTEXT()
        Me.pnlFILTROS = New Galnelia.ControlsNet.secPANEL()
        Me.lblNEGADOS = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.lblMOVIMENTACAO_TICKETS = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.lblLIBERADOS = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.btnOPCOES = New Galnelia.ControlsNet.secBOTAO()
        Me.lblREGISTROS = New System.Windows.Forms.Label()
        Me.btnAPLICAR = New Galnelia.ControlsNet.secBOTAO()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.pnlOPCOES = New Galnelia.ControlsNet.secPANEL()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.txtTEMPO_ATUALIZACAO_AUTO = New Galnelia.ControlsNet.secTEXT()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.btnDESMARCAR_TIPO_REG = New Galnelia.ControlsNet.secFLATBOTAO()
        Me.btnMARCAR_TIPO_REG = New Galnelia.ControlsNet.secFLATBOTAO()
        Me.lstTIPOSREGISTROS = New System.Windows.Forms.CheckedListBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.btnDESMARCAR_ESTACAO = New Galnelia.ControlsNet.secFLATBOTAO()
        Me.btnMARCAR_ESTACAO = New Galnelia.ControlsNet.secFLATBOTAO()
        Me.lstESTACOES = New System.Windows.Forms.CheckedListBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.btnDESMARCAR_EQUIP = New Galnelia.ControlsNet.secFLATBOTAO()
        Me.btnMARCAR_EQUIP = New Galnelia.ControlsNet.secFLATBOTAO()
        Me.lstEQUIPAMENTOS = New System.Windows.Forms.CheckedListBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label57 = New System.Windows.Forms.Label()
        Me.chkDESATIVAR_ATUALIZACAO_AUTO = New System.Windows.Forms.CheckBox()
        Me.btnFECHAR = New Galnelia.ControlsNet.secBOTAO()
        Me.tmrATUALIZA_AUTO = New System.Windows.Forms.Timer(Me.components)
        Me.txtPESQUISA_RAPIDA = New Galnelia.ControlsNet.secTEXT_PESQUISA()
        Me.btnHELP = New Galnelia.ControlsNet.secFLATBOTAO()
        Me.ToolTip = New System.Windows.Forms.ToolTip(Me.components)
        CType(Me.dgvGRADE, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlFILTROS.SuspendLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlOPCOES.SuspendLayout()
        Me.SuspendLayout()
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
        DataGridViewCellStyle14.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle14.BackColor = System.Drawing.Color.Navy
        DataGridViewCellStyle14.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle14.ForeColor = System.Drawing.Color.White
        DataGridViewCellStyle14.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle14.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle14.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvGRADE.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle14
        Me.dgvGRADE.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvGRADE.Cursor = System.Windows.Forms.Cursors.Default
        DataGridViewCellStyle15.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle15.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle15.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle15.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        DataGridViewCellStyle15.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(201, Byte), Integer), CType(CType(214, Byte), Integer), CType(CType(231, Byte), Integer))
        DataGridViewCellStyle15.SelectionForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        DataGridViewCellStyle15.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgvGRADE.DefaultCellStyle = DataGridViewCellStyle15
        Me.dgvGRADE.GridColor = System.Drawing.Color.FromArgb(CType(CType(201, Byte), Integer), CType(CType(214, Byte), Integer), CType(CType(231, Byte), Integer))
        Me.dgvGRADE.Location = New System.Drawing.Point(14, 106)
        Me.dgvGRADE.MultiSelect = False
        Me.dgvGRADE.Name = "dgvGRADE"
        Me.dgvGRADE.ReadOnly = True
        Me.dgvGRADE.RowHeadersVisible = False
        Me.dgvGRADE.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvGRADE.Size = New System.Drawing.Size(980, 347)
        Me.dgvGRADE.TabIndex = 124
        '
        'txtN_ACESSOS
        '
        Me.txtN_ACESSOS.AutoTab = True
        Me.txtN_ACESSOS.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtN_ACESSOS.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.txtN_ACESSOS.Location = New System.Drawing.Point(121, 10)
        Me.txtN_ACESSOS.MaxLength = 4
        Me.txtN_ACESSOS.Name = "txtN_ACESSOS"
        Me.txtN_ACESSOS.Size = New System.Drawing.Size(45, 21)
        Me.txtN_ACESSOS.TabIndex = 0
        '
        'pnlFILTROS
        '
        Me.pnlFILTROS.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnlFILTROS.BackColor = System.Drawing.Color.White
        Me.pnlFILTROS.Controls.Add(Me.lblNEGADOS)
        Me.pnlFILTROS.Controls.Add(Me.Label7)
        Me.pnlFILTROS.Controls.Add(Me.lblMOVIMENTACAO_TICKETS)
        Me.pnlFILTROS.Controls.Add(Me.Label6)
        Me.pnlFILTROS.Controls.Add(Me.lblLIBERADOS)
        Me.pnlFILTROS.Controls.Add(Me.Label2)
        Me.pnlFILTROS.Controls.Add(Me.btnOPCOES)
        Me.pnlFILTROS.Controls.Add(Me.lblREGISTROS)
        Me.pnlFILTROS.Controls.Add(Me.txtN_ACESSOS)
        Me.pnlFILTROS.Controls.Add(Me.btnAPLICAR)
        Me.pnlFILTROS.Controls.Add(Me.Label3)
        Me.pnlFILTROS.Location = New System.Drawing.Point(14, 59)
        Me.pnlFILTROS.Name = "pnlFILTROS"
        Me.pnlFILTROS.Size = New System.Drawing.Size(980, 41)
        Me.pnlFILTROS.TabIndex = 128
        '
        'lblNEGADOS
        '
        Me.lblNEGADOS.AutoSize = True
        Me.lblNEGADOS.BackColor = System.Drawing.Color.Transparent
        Me.lblNEGADOS.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblNEGADOS.ForeColor = System.Drawing.Color.Red
        Me.lblNEGADOS.Location = New System.Drawing.Point(728, 18)
        Me.lblNEGADOS.Name = "lblNEGADOS"
        Me.lblNEGADOS.Size = New System.Drawing.Size(15, 13)
        Me.lblNEGADOS.TabIndex = 137
        Me.lblNEGADOS.Text = "0"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.BackColor = System.Drawing.Color.Transparent
        Me.Label7.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(791, 18)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(137, 13)
        Me.Label7.TabIndex = 136
        Me.Label7.Text = "Movimentos de Tickets"
        '
        'lblMOVIMENTACAO_TICKETS
        '
        Me.lblMOVIMENTACAO_TICKETS.AutoSize = True
        Me.lblMOVIMENTACAO_TICKETS.BackColor = System.Drawing.Color.Transparent
        Me.lblMOVIMENTACAO_TICKETS.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMOVIMENTACAO_TICKETS.ForeColor = System.Drawing.Color.Blue
        Me.lblMOVIMENTACAO_TICKETS.Location = New System.Drawing.Point(934, 18)
        Me.lblMOVIMENTACAO_TICKETS.Name = "lblMOVIMENTACAO_TICKETS"
        Me.lblMOVIMENTACAO_TICKETS.Size = New System.Drawing.Size(15, 13)
        Me.lblMOVIMENTACAO_TICKETS.TabIndex = 135
        Me.lblMOVIMENTACAO_TICKETS.Text = "0"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.BackColor = System.Drawing.Color.Transparent
        Me.Label6.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(617, 18)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(105, 13)
        Me.Label6.TabIndex = 134
        Me.Label6.Text = "Acessos negados"
        '
        'lblLIBERADOS
        '
        Me.lblLIBERADOS.AutoSize = True
        Me.lblLIBERADOS.BackColor = System.Drawing.Color.Transparent
        Me.lblLIBERADOS.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLIBERADOS.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.lblLIBERADOS.Location = New System.Drawing.Point(554, 18)
        Me.lblLIBERADOS.Name = "lblLIBERADOS"
        Me.lblLIBERADOS.Size = New System.Drawing.Size(15, 13)
        Me.lblLIBERADOS.TabIndex = 133
        Me.lblLIBERADOS.Text = "0"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(439, 18)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(109, 13)
        Me.Label2.TabIndex = 132
        Me.Label2.Text = "Acessos liberados"
        '
        'btnOPCOES
        '
        Me.btnOPCOES.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnOPCOES.Location = New System.Drawing.Point(250, 11)
        Me.btnOPCOES.Name = "btnOPCOES"
        Me.btnOPCOES.Size = New System.Drawing.Size(80, 20)
        Me.btnOPCOES.TabIndex = 131
        Me.btnOPCOES.Text = "Opções"
        Me.btnOPCOES.UseVisualStyleBackColor = True
        '
        'lblREGISTROS
        '
        Me.lblREGISTROS.AutoSize = True
        Me.lblREGISTROS.BackColor = System.Drawing.Color.Transparent
        Me.lblREGISTROS.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblREGISTROS.Location = New System.Drawing.Point(172, 18)
        Me.lblREGISTROS.Name = "lblREGISTROS"
        Me.lblREGISTROS.Size = New System.Drawing.Size(66, 13)
        Me.lblREGISTROS.TabIndex = 130
        Me.lblREGISTROS.Text = "#registros"
        '
        'btnAPLICAR
        '
        Me.btnAPLICAR.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnAPLICAR.Location = New System.Drawing.Point(336, 11)
        Me.btnAPLICAR.Name = "btnAPLICAR"
        Me.btnAPLICAR.Size = New System.Drawing.Size(80, 20)
        Me.btnAPLICAR.TabIndex = 3
        Me.btnAPLICAR.Text = "Aplicar"
        Me.btnAPLICAR.UseVisualStyleBackColor = True
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(14, 18)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(95, 13)
        Me.Label3.TabIndex = 61
        Me.Label3.Text = "Mostrar últimos"
        '
        'PictureBox1
        '
        Me.PictureBox1.BackColor = System.Drawing.Color.Transparent
        Me.PictureBox1.Image = CType(resources.GetObject("PictureBox1.Image"), System.Drawing.Image)
        Me.PictureBox1.Location = New System.Drawing.Point(14, 10)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(32, 32)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.PictureBox1.TabIndex = 127
        Me.PictureBox1.TabStop = False
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Verdana", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.Label1.Location = New System.Drawing.Point(58, 24)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(166, 18)
        Me.Label1.TabIndex = 125
        Me.Label1.Text = "Acompanhamentos"
        '
        'pnlOPCOES
        '
        Me.pnlOPCOES.Controls.Add(Me.Label12)
        Me.pnlOPCOES.Controls.Add(Me.txtTEMPO_ATUALIZACAO_AUTO)
        Me.pnlOPCOES.Controls.Add(Me.Label11)
        Me.pnlOPCOES.Controls.Add(Me.Label5)
        Me.pnlOPCOES.Controls.Add(Me.btnDESMARCAR_TIPO_REG)
        Me.pnlOPCOES.Controls.Add(Me.btnMARCAR_TIPO_REG)
        Me.pnlOPCOES.Controls.Add(Me.lstTIPOSREGISTROS)
        Me.pnlOPCOES.Controls.Add(Me.Label10)
        Me.pnlOPCOES.Controls.Add(Me.btnDESMARCAR_ESTACAO)
        Me.pnlOPCOES.Controls.Add(Me.btnMARCAR_ESTACAO)
        Me.pnlOPCOES.Controls.Add(Me.lstESTACOES)
        Me.pnlOPCOES.Controls.Add(Me.Label9)
        Me.pnlOPCOES.Controls.Add(Me.btnDESMARCAR_EQUIP)
        Me.pnlOPCOES.Controls.Add(Me.btnMARCAR_EQUIP)
        Me.pnlOPCOES.Controls.Add(Me.lstEQUIPAMENTOS)
        Me.pnlOPCOES.Controls.Add(Me.Label8)
        Me.pnlOPCOES.Controls.Add(Me.Label57)
        Me.pnlOPCOES.Controls.Add(Me.chkDESATIVAR_ATUALIZACAO_AUTO)
        Me.pnlOPCOES.Controls.Add(Me.btnFECHAR)
        Me.pnlOPCOES.Location = New System.Drawing.Point(77, 106)
        Me.pnlOPCOES.Name = "pnlOPCOES"
        Me.pnlOPCOES.Size = New System.Drawing.Size(753, 370)
        Me.pnlOPCOES.TabIndex = 129
        Me.pnlOPCOES.Visible = False
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.BackColor = System.Drawing.Color.Transparent
        Me.Label12.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.Location = New System.Drawing.Point(269, 41)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(61, 13)
        Me.Label12.TabIndex = 152
        Me.Label12.Text = "segundos"
        '
        'txtTEMPO_ATUALIZACAO_AUTO
        '
        Me.txtTEMPO_ATUALIZACAO_AUTO.AutoTab = True
        Me.txtTEMPO_ATUALIZACAO_AUTO.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtTEMPO_ATUALIZACAO_AUTO.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.txtTEMPO_ATUALIZACAO_AUTO.Location = New System.Drawing.Point(238, 35)
        Me.txtTEMPO_ATUALIZACAO_AUTO.MaxLength = 2
        Me.txtTEMPO_ATUALIZACAO_AUTO.Name = "txtTEMPO_ATUALIZACAO_AUTO"
        Me.txtTEMPO_ATUALIZACAO_AUTO.Size = New System.Drawing.Size(30, 21)
        Me.txtTEMPO_ATUALIZACAO_AUTO.TabIndex = 151
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.BackColor = System.Drawing.Color.Transparent
        Me.Label11.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.Location = New System.Drawing.Point(14, 41)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(210, 13)
        Me.Label11.TabIndex = 150
        Me.Label11.Text = "Tempo para atualização automática"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.BackColor = System.Drawing.Color.Transparent
        Me.Label5.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(516, 144)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(109, 13)
        Me.Label5.TabIndex = 149
        Me.Label5.Text = "Tipos de registros"
        '
        'btnDESMARCAR_TIPO_REG
        '
        Me.btnDESMARCAR_TIPO_REG.BackgroundImage = CType(resources.GetObject("btnDESMARCAR_TIPO_REG.BackgroundImage"), System.Drawing.Image)
        Me.btnDESMARCAR_TIPO_REG.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.btnDESMARCAR_TIPO_REG.FlatAppearance.BorderSize = 0
        Me.btnDESMARCAR_TIPO_REG.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(CType(CType(144, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(232, Byte), Integer))
        Me.btnDESMARCAR_TIPO_REG.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(216, Byte), Integer), CType(CType(232, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.btnDESMARCAR_TIPO_REG.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnDESMARCAR_TIPO_REG.Location = New System.Drawing.Point(720, 184)
        Me.btnDESMARCAR_TIPO_REG.Name = "btnDESMARCAR_TIPO_REG"
        Me.btnDESMARCAR_TIPO_REG.Size = New System.Drawing.Size(21, 18)
        Me.btnDESMARCAR_TIPO_REG.TabIndex = 148
        Me.btnDESMARCAR_TIPO_REG.TabStop = False
        Me.ToolTip.SetToolTip(Me.btnDESMARCAR_TIPO_REG, "Desmarcar todos")
        Me.btnDESMARCAR_TIPO_REG.UseVisualStyleBackColor = True
        '
        'btnMARCAR_TIPO_REG
        '
        Me.btnMARCAR_TIPO_REG.BackgroundImage = CType(resources.GetObject("btnMARCAR_TIPO_REG.BackgroundImage"), System.Drawing.Image)
        Me.btnMARCAR_TIPO_REG.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.btnMARCAR_TIPO_REG.FlatAppearance.BorderSize = 0
        Me.btnMARCAR_TIPO_REG.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(CType(CType(144, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(232, Byte), Integer))
        Me.btnMARCAR_TIPO_REG.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(216, Byte), Integer), CType(CType(232, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.btnMARCAR_TIPO_REG.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnMARCAR_TIPO_REG.Location = New System.Drawing.Point(720, 160)
        Me.btnMARCAR_TIPO_REG.Name = "btnMARCAR_TIPO_REG"
        Me.btnMARCAR_TIPO_REG.Size = New System.Drawing.Size(21, 18)
        Me.btnMARCAR_TIPO_REG.TabIndex = 147
        Me.btnMARCAR_TIPO_REG.TabStop = False
        Me.ToolTip.SetToolTip(Me.btnMARCAR_TIPO_REG, "Marcar todos")
        Me.btnMARCAR_TIPO_REG.UseVisualStyleBackColor = True
        '
        'lstTIPOSREGISTROS
        '
        Me.lstTIPOSREGISTROS.CheckOnClick = True
        Me.lstTIPOSREGISTROS.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lstTIPOSREGISTROS.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.lstTIPOSREGISTROS.FormattingEnabled = True
        Me.lstTIPOSREGISTROS.Location = New System.Drawing.Point(519, 160)
        Me.lstTIPOSREGISTROS.Name = "lstTIPOSREGISTROS"
        Me.lstTIPOSREGISTROS.Size = New System.Drawing.Size(195, 164)
        Me.lstTIPOSREGISTROS.TabIndex = 146
        Me.lstTIPOSREGISTROS.TabStop = False
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.BackColor = System.Drawing.Color.Transparent
        Me.Label10.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.Location = New System.Drawing.Point(265, 144)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(57, 13)
        Me.Label10.TabIndex = 145
        Me.Label10.Text = "Estações"
        '
        'btnDESMARCAR_ESTACAO
        '
        Me.btnDESMARCAR_ESTACAO.BackgroundImage = CType(resources.GetObject("btnDESMARCAR_ESTACAO.BackgroundImage"), System.Drawing.Image)
        Me.btnDESMARCAR_ESTACAO.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.btnDESMARCAR_ESTACAO.FlatAppearance.BorderSize = 0
        Me.btnDESMARCAR_ESTACAO.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(CType(CType(144, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(232, Byte), Integer))
        Me.btnDESMARCAR_ESTACAO.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(216, Byte), Integer), CType(CType(232, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.btnDESMARCAR_ESTACAO.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnDESMARCAR_ESTACAO.Location = New System.Drawing.Point(469, 184)
        Me.btnDESMARCAR_ESTACAO.Name = "btnDESMARCAR_ESTACAO"
        Me.btnDESMARCAR_ESTACAO.Size = New System.Drawing.Size(21, 18)
        Me.btnDESMARCAR_ESTACAO.TabIndex = 144
        Me.btnDESMARCAR_ESTACAO.TabStop = False
        Me.ToolTip.SetToolTip(Me.btnDESMARCAR_ESTACAO, "Desmarcar todos")
        Me.btnDESMARCAR_ESTACAO.UseVisualStyleBackColor = True
        '
        'btnMARCAR_ESTACAO
        '
        Me.btnMARCAR_ESTACAO.BackgroundImage = CType(resources.GetObject("btnMARCAR_ESTACAO.BackgroundImage"), System.Drawing.Image)
        Me.btnMARCAR_ESTACAO.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.btnMARCAR_ESTACAO.FlatAppearance.BorderSize = 0
        Me.btnMARCAR_ESTACAO.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(CType(CType(144, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(232, Byte), Integer))
        Me.btnMARCAR_ESTACAO.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(216, Byte), Integer), CType(CType(232, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.btnMARCAR_ESTACAO.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnMARCAR_ESTACAO.Location = New System.Drawing.Point(469, 160)
        Me.btnMARCAR_ESTACAO.Name = "btnMARCAR_ESTACAO"
        Me.btnMARCAR_ESTACAO.Size = New System.Drawing.Size(21, 18)
        Me.btnMARCAR_ESTACAO.TabIndex = 143
        Me.btnMARCAR_ESTACAO.TabStop = False
        Me.ToolTip.SetToolTip(Me.btnMARCAR_ESTACAO, "Marcar todos")
        Me.btnMARCAR_ESTACAO.UseVisualStyleBackColor = True
        '
        'lstESTACOES
        '
        Me.lstESTACOES.CheckOnClick = True
        Me.lstESTACOES.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lstESTACOES.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.lstESTACOES.FormattingEnabled = True
        Me.lstESTACOES.Location = New System.Drawing.Point(268, 160)
        Me.lstESTACOES.Name = "lstESTACOES"
        Me.lstESTACOES.Size = New System.Drawing.Size(195, 164)
        Me.lstESTACOES.TabIndex = 142
        Me.lstESTACOES.TabStop = False
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.BackColor = System.Drawing.Color.Transparent
        Me.Label9.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.Location = New System.Drawing.Point(14, 144)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(87, 13)
        Me.Label9.TabIndex = 141
        Me.Label9.Text = "Equipamentos"
        '
        'btnDESMARCAR_EQUIP
        '
        Me.btnDESMARCAR_EQUIP.BackgroundImage = CType(resources.GetObject("btnDESMARCAR_EQUIP.BackgroundImage"), System.Drawing.Image)
        Me.btnDESMARCAR_EQUIP.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.btnDESMARCAR_EQUIP.FlatAppearance.BorderSize = 0
        Me.btnDESMARCAR_EQUIP.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(CType(CType(144, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(232, Byte), Integer))
        Me.btnDESMARCAR_EQUIP.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(216, Byte), Integer), CType(CType(232, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.btnDESMARCAR_EQUIP.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnDESMARCAR_EQUIP.Location = New System.Drawing.Point(218, 184)
        Me.btnDESMARCAR_EQUIP.Name = "btnDESMARCAR_EQUIP"
        Me.btnDESMARCAR_EQUIP.Size = New System.Drawing.Size(21, 18)
        Me.btnDESMARCAR_EQUIP.TabIndex = 140
        Me.btnDESMARCAR_EQUIP.TabStop = False
        Me.ToolTip.SetToolTip(Me.btnDESMARCAR_EQUIP, "Desmarcar todos")
        Me.btnDESMARCAR_EQUIP.UseVisualStyleBackColor = True
        '
        'btnMARCAR_EQUIP
        '
        Me.btnMARCAR_EQUIP.BackgroundImage = CType(resources.GetObject("btnMARCAR_EQUIP.BackgroundImage"), System.Drawing.Image)
        Me.btnMARCAR_EQUIP.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.btnMARCAR_EQUIP.FlatAppearance.BorderSize = 0
        Me.btnMARCAR_EQUIP.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(CType(CType(144, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(232, Byte), Integer))
        Me.btnMARCAR_EQUIP.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(216, Byte), Integer), CType(CType(232, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.btnMARCAR_EQUIP.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnMARCAR_EQUIP.Location = New System.Drawing.Point(218, 160)
        Me.btnMARCAR_EQUIP.Name = "btnMARCAR_EQUIP"
        Me.btnMARCAR_EQUIP.Size = New System.Drawing.Size(21, 18)
        Me.btnMARCAR_EQUIP.TabIndex = 139
        Me.btnMARCAR_EQUIP.TabStop = False
        Me.ToolTip.SetToolTip(Me.btnMARCAR_EQUIP, "Marcar todos")
        Me.btnMARCAR_EQUIP.UseVisualStyleBackColor = True
        '
        'lstEQUIPAMENTOS
        '
        Me.lstEQUIPAMENTOS.CheckOnClick = True
        Me.lstEQUIPAMENTOS.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lstEQUIPAMENTOS.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.lstEQUIPAMENTOS.FormattingEnabled = True
        Me.lstEQUIPAMENTOS.Location = New System.Drawing.Point(17, 160)
        Me.lstEQUIPAMENTOS.Name = "lstEQUIPAMENTOS"
        Me.lstEQUIPAMENTOS.Size = New System.Drawing.Size(195, 164)
        Me.lstEQUIPAMENTOS.TabIndex = 138
        Me.lstEQUIPAMENTOS.TabStop = False
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.BackColor = System.Drawing.Color.Transparent
        Me.Label8.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.Location = New System.Drawing.Point(14, 124)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(49, 13)
        Me.Label8.TabIndex = 134
        Me.Label8.Text = "Filtros"
        '
        'Label57
        '
        Me.Label57.AutoSize = True
        Me.Label57.BackColor = System.Drawing.Color.Transparent
        Me.Label57.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label57.Location = New System.Drawing.Point(14, 13)
        Me.Label57.Name = "Label57"
        Me.Label57.Size = New System.Drawing.Size(54, 13)
        Me.Label57.TabIndex = 126
        Me.Label57.Text = "Opções"
        '
        'chkDESATIVAR_ATUALIZACAO_AUTO
        '
        Me.chkDESATIVAR_ATUALIZACAO_AUTO.AutoSize = True
        Me.chkDESATIVAR_ATUALIZACAO_AUTO.Location = New System.Drawing.Point(17, 65)
        Me.chkDESATIVAR_ATUALIZACAO_AUTO.Name = "chkDESATIVAR_ATUALIZACAO_AUTO"
        Me.chkDESATIVAR_ATUALIZACAO_AUTO.Size = New System.Drawing.Size(216, 17)
        Me.chkDESATIVAR_ATUALIZACAO_AUTO.TabIndex = 125
        Me.chkDESATIVAR_ATUALIZACAO_AUTO.TabStop = False
        Me.chkDESATIVAR_ATUALIZACAO_AUTO.Text = "Desativar atualização automática"
        Me.chkDESATIVAR_ATUALIZACAO_AUTO.UseVisualStyleBackColor = True
        '
        'btnFECHAR
        '
        Me.btnFECHAR.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnFECHAR.Location = New System.Drawing.Point(634, 330)
        Me.btnFECHAR.Name = "btnFECHAR"
        Me.btnFECHAR.Size = New System.Drawing.Size(80, 20)
        Me.btnFECHAR.TabIndex = 7
        Me.btnFECHAR.Text = "Fechar"
        Me.btnFECHAR.UseVisualStyleBackColor = True
        '
        'tmrATUALIZA_AUTO
        '
        Me.tmrATUALIZA_AUTO.Interval = 5000
        '
        'txtPESQUISA_RAPIDA
        '
        Me.txtPESQUISA_RAPIDA.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtPESQUISA_RAPIDA.BackColor = System.Drawing.Color.White
        Me.txtPESQUISA_RAPIDA.Location = New System.Drawing.Point(726, 33)
        Me.txtPESQUISA_RAPIDA.MaxLength = 100
        Me.txtPESQUISA_RAPIDA.Name = "txtPESQUISA_RAPIDA"
        Me.txtPESQUISA_RAPIDA.Size = New System.Drawing.Size(268, 20)
        Me.txtPESQUISA_RAPIDA.TabIndex = 130
        Me.txtPESQUISA_RAPIDA.TextoPadrao = "Pesquisa Rápida"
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
        Me.btnHELP.Location = New System.Drawing.Point(975, 6)
        Me.btnHELP.Name = "btnHELP"
        Me.btnHELP.Size = New System.Drawing.Size(21, 21)
        Me.btnHELP.TabIndex = 131
        Me.btnHELP.TabStop = False
        Me.ToolTip.SetToolTip(Me.btnHELP, "Conteúdo de ajuda sobre esta tela")
        Me.btnHELP.UseVisualStyleBackColor = False
        '
        'frmACOMP_ACESSOS
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(246, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(1008, 465)
        Me.Controls.Add(Me.txtPESQUISA_RAPIDA)
        Me.Controls.Add(Me.btnHELP)
        Me.Controls.Add(Me.pnlOPCOES)
        Me.Controls.Add(Me.dgvGRADE)
        Me.Controls.Add(Me.pnlFILTROS)
        Me.Controls.Add(Me.PictureBox1)
        Me.Controls.Add(Me.Label1)
        Me.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmACOMP_ACESSOS"
        Me.Text = "Acompanhamentos"
        CType(Me.dgvGRADE, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlFILTROS.ResumeLayout(False)
        Me.pnlFILTROS.PerformLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlOPCOES.ResumeLayout(False)
        Me.pnlOPCOES.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

End Sub
    Friend WithEvents dgvGRADE As System.Windows.Forms.DataGridView
    Friend WithEvents txtN_ACESSOS As Galnelia.ControlsNet.secTEXT
    Friend WithEvents pnlFILTROS As Galnelia.ControlsNet.secPANEL
    Friend WithEvents btnAPLICAR As Galnelia.ControlsNet.secBOTAO
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents lblREGISTROS As System.Windows.Forms.Label
    Friend WithEvents btnOPCOES As Galnelia.ControlsNet.secBOTAO
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents lblMOVIMENTACAO_TICKETS As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents lblLIBERADOS As System.Windows.Forms.Label
    Friend WithEvents lblNEGADOS As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents pnlOPCOES As Galnelia.ControlsNet.secPANEL
    Friend WithEvents Label57 As System.Windows.Forms.Label
    Friend WithEvents chkDESATIVAR_ATUALIZACAO_AUTO As System.Windows.Forms.CheckBox
    Friend WithEvents btnFECHAR As Galnelia.ControlsNet.secBOTAO
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents btnDESMARCAR_EQUIP As Galnelia.ControlsNet.secFLATBOTAO
    Friend WithEvents btnMARCAR_EQUIP As Galnelia.ControlsNet.secFLATBOTAO
    Friend WithEvents lstEQUIPAMENTOS As System.Windows.Forms.CheckedListBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents btnDESMARCAR_ESTACAO As Galnelia.ControlsNet.secFLATBOTAO
    Friend WithEvents btnMARCAR_ESTACAO As Galnelia.ControlsNet.secFLATBOTAO
    Friend WithEvents lstESTACOES As System.Windows.Forms.CheckedListBox
    Friend WithEvents tmrATUALIZA_AUTO As System.Windows.Forms.Timer
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents btnDESMARCAR_TIPO_REG As Galnelia.ControlsNet.secFLATBOTAO
    Friend WithEvents btnMARCAR_TIPO_REG As Galnelia.ControlsNet.secFLATBOTAO
    Friend WithEvents lstTIPOSREGISTROS As System.Windows.Forms.CheckedListBox
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents txtTEMPO_ATUALIZACAO_AUTO As Galnelia.ControlsNet.secTEXT
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents txtPESQUISA_RAPIDA As Galnelia.ControlsNet.secTEXT_PESQUISA
    Friend WithEvents btnHELP As Galnelia.ControlsNet.secFLATBOTAO
    Friend WithEvents ToolTip As System.Windows.Forms.ToolTip
End Class
