<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmBOLETOS_LAYOUTS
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
        Dim DataGridViewCellStyle8 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle9 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmBOLETOS_LAYOUTS))
        Me.Label1 = New System.Windows.Forms.Label()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.lstLAYOUTS = New System.Windows.Forms.ListBox()
        Me.btnREMOVER = New Galnelia.ControlsNet.secFLATBOTAO()
        Me.btnINCLUIR = New Galnelia.ControlsNet.secFLATBOTAO()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.lnkIMPORTAR_ARQUIVO = New System.Windows.Forms.LinkLabel()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.dgvGRADE = New System.Windows.Forms.DataGridView()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txtCONFIG = New Galnelia.ControlsNet.secTEXT()
        Me.cboCAMPO = New Galnelia.ControlsNet.secCOMBOBOX()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.btnEXCLUIR = New Galnelia.ControlsNet.secBOTAO()
        Me.btnSALVAR = New Galnelia.ControlsNet.secBOTAO()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.btnFECHAR = New Galnelia.ControlsNet.secBOTAO()
        Me.cboSECAO = New Galnelia.ControlsNet.secCOMBOBOX()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.pnlADICIONAR_LAYOUT = New Galnelia.ControlsNet.secPANEL()
        Me.chkTEXTOS_MAIUSCULO = New System.Windows.Forms.CheckBox()
        Me.txtNOME = New Galnelia.ControlsNet.secTEXT()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.btnADD_BOLETO_OK = New Galnelia.ControlsNet.secBOTAO()
        Me.btnADD_BOLETO_FECHAR = New Galnelia.ControlsNet.secBOTAO()
        Me.Label76 = New System.Windows.Forms.Label()
        Me.SecPANEL1 = New Galnelia.ControlsNet.secPANEL()
        Me.rtbEXEMPLO = New System.Windows.Forms.RichTextBox()
        Me.pnlDICA = New Galnelia.ControlsNet.secPANEL()
        Me.lblDICA = New System.Windows.Forms.Label()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgvGRADE, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlADICIONAR_LAYOUT.SuspendLayout()
        Me.SecPANEL1.SuspendLayout()
        Me.pnlDICA.SuspendLayout()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Verdana", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(50, 26)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(278, 18)
        Me.Label1.TabIndex = 5
        Me.Label1.Text = "Layout de Exportação de Boletos"
        '
        'PictureBox1
        '
        Me.PictureBox1.BackColor = System.Drawing.Color.Transparent
        Me.PictureBox1.Image = My.Resources.Resources.iLAYOUTS
        Me.PictureBox1.Location = New System.Drawing.Point(12, 12)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(32, 32)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.PictureBox1.TabIndex = 4
        Me.PictureBox1.TabStop = False
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.Label4.Location = New System.Drawing.Point(9, 61)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(97, 13)
        Me.Label4.TabIndex = 109
        Me.Label4.Text = "Nome do boleto"
        '
        'lstLAYOUTS
        '
        Me.lstLAYOUTS.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lstLAYOUTS.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.lstLAYOUTS.FormattingEnabled = True
        Me.lstLAYOUTS.Location = New System.Drawing.Point(12, 77)
        Me.lstLAYOUTS.Name = "lstLAYOUTS"
        Me.lstLAYOUTS.Size = New System.Drawing.Size(150, 329)
        Me.lstLAYOUTS.TabIndex = 2
        '
        'btnREMOVER
        '
        Me.btnREMOVER.BackgroundImage = My.Resources.Resources.btREMOVER
        Me.btnREMOVER.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnREMOVER.FlatAppearance.BorderSize = 0
        Me.btnREMOVER.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(CType(CType(144, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(232, Byte), Integer))
        Me.btnREMOVER.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(216, Byte), Integer), CType(CType(232, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.btnREMOVER.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnREMOVER.Location = New System.Drawing.Point(168, 101)
        Me.btnREMOVER.Name = "btnREMOVER"
        Me.btnREMOVER.Size = New System.Drawing.Size(18, 18)
        Me.btnREMOVER.TabIndex = 4
        Me.btnREMOVER.TabStop = False
        Me.ToolTip1.SetToolTip(Me.btnREMOVER, "Remover um layout")
        Me.btnREMOVER.UseVisualStyleBackColor = True
        '
        'btnINCLUIR
        '
        Me.btnINCLUIR.BackgroundImage = My.Resources.Resources.btADICIONAR
        Me.btnINCLUIR.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnINCLUIR.FlatAppearance.BorderSize = 0
        Me.btnINCLUIR.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(CType(CType(144, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(232, Byte), Integer))
        Me.btnINCLUIR.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(216, Byte), Integer), CType(CType(232, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.btnINCLUIR.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnINCLUIR.Location = New System.Drawing.Point(168, 77)
        Me.btnINCLUIR.Name = "btnINCLUIR"
        Me.btnINCLUIR.Size = New System.Drawing.Size(18, 18)
        Me.btnINCLUIR.TabIndex = 3
        Me.btnINCLUIR.TabStop = False
        Me.ToolTip1.SetToolTip(Me.btnINCLUIR, "Incluir um novo layout")
        Me.btnINCLUIR.UseVisualStyleBackColor = True
        '
        'lnkIMPORTAR_ARQUIVO
        '
        Me.lnkIMPORTAR_ARQUIVO.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lnkIMPORTAR_ARQUIVO.AutoSize = True
        Me.lnkIMPORTAR_ARQUIVO.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lnkIMPORTAR_ARQUIVO.Location = New System.Drawing.Point(12, 416)
        Me.lnkIMPORTAR_ARQUIVO.Name = "lnkIMPORTAR_ARQUIVO"
        Me.lnkIMPORTAR_ARQUIVO.Size = New System.Drawing.Size(124, 13)
        Me.lnkIMPORTAR_ARQUIVO.TabIndex = 113
        Me.lnkIMPORTAR_ARQUIVO.TabStop = True
        Me.lnkIMPORTAR_ARQUIVO.Text = "Importar de Arquivo"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.Label2.Location = New System.Drawing.Point(198, 61)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(146, 13)
        Me.Label2.TabIndex = 114
        Me.Label2.Text = "Configurações do boleto"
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
        DataGridViewCellStyle8.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle8.BackColor = System.Drawing.Color.Navy
        DataGridViewCellStyle8.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle8.ForeColor = System.Drawing.Color.White
        DataGridViewCellStyle8.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle8.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle8.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvGRADE.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle8
        Me.dgvGRADE.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvGRADE.Cursor = System.Windows.Forms.Cursors.Default
        DataGridViewCellStyle9.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle9.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle9.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle9.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        DataGridViewCellStyle9.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(201, Byte), Integer), CType(CType(214, Byte), Integer), CType(CType(231, Byte), Integer))
        DataGridViewCellStyle9.SelectionForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        DataGridViewCellStyle9.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgvGRADE.DefaultCellStyle = DataGridViewCellStyle9
        Me.dgvGRADE.GridColor = System.Drawing.Color.FromArgb(CType(CType(201, Byte), Integer), CType(CType(214, Byte), Integer), CType(CType(231, Byte), Integer))
        Me.dgvGRADE.Location = New System.Drawing.Point(201, 77)
        Me.dgvGRADE.MultiSelect = False
        Me.dgvGRADE.Name = "dgvGRADE"
        Me.dgvGRADE.ReadOnly = True
        Me.dgvGRADE.RowHeadersVisible = False
        Me.dgvGRADE.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvGRADE.Size = New System.Drawing.Size(631, 175)
        Me.dgvGRADE.TabIndex = 5
        '
        'Label3
        '
        Me.Label3.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label3.AutoSize = True
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.Label3.Location = New System.Drawing.Point(198, 265)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(48, 13)
        Me.Label3.TabIndex = 116
        Me.Label3.Text = "Campo"
        '
        'txtCONFIG
        '
        Me.txtCONFIG.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtCONFIG.AutoTab = True
        Me.txtCONFIG.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.txtCONFIG.Location = New System.Drawing.Point(506, 281)
        Me.txtCONFIG.MaxLength = 100
        Me.txtCONFIG.Name = "txtCONFIG"
        Me.txtCONFIG.Size = New System.Drawing.Size(326, 21)
        Me.txtCONFIG.TabIndex = 7
        '
        'cboCAMPO
        '
        Me.cboCAMPO.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.cboCAMPO.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Append
        Me.cboCAMPO.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cboCAMPO.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboCAMPO.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.cboCAMPO.FormattingEnabled = True
        Me.cboCAMPO.Location = New System.Drawing.Point(201, 281)
        Me.cboCAMPO.Name = "cboCAMPO"
        Me.cboCAMPO.Size = New System.Drawing.Size(299, 21)
        Me.cboCAMPO.TabIndex = 6
        '
        'Label5
        '
        Me.Label5.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label5.AutoSize = True
        Me.Label5.BackColor = System.Drawing.Color.Transparent
        Me.Label5.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.Label5.Location = New System.Drawing.Point(503, 265)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(83, 13)
        Me.Label5.TabIndex = 119
        Me.Label5.Text = "Configuração"
        '
        'btnEXCLUIR
        '
        Me.btnEXCLUIR.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnEXCLUIR.Enabled = False
        Me.btnEXCLUIR.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnEXCLUIR.Location = New System.Drawing.Point(748, 308)
        Me.btnEXCLUIR.Name = "btnEXCLUIR"
        Me.btnEXCLUIR.Size = New System.Drawing.Size(84, 20)
        Me.btnEXCLUIR.TabIndex = 9
        Me.btnEXCLUIR.Text = "Excluir"
        Me.btnEXCLUIR.UseVisualStyleBackColor = True
        '
        'btnSALVAR
        '
        Me.btnSALVAR.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnSALVAR.Enabled = False
        Me.btnSALVAR.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnSALVAR.Location = New System.Drawing.Point(658, 308)
        Me.btnSALVAR.Name = "btnSALVAR"
        Me.btnSALVAR.Size = New System.Drawing.Size(84, 20)
        Me.btnSALVAR.TabIndex = 8
        Me.btnSALVAR.Text = "Salvar"
        Me.btnSALVAR.UseVisualStyleBackColor = True
        '
        'Label6
        '
        Me.Label6.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label6.AutoSize = True
        Me.Label6.BackColor = System.Drawing.Color.Transparent
        Me.Label6.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.Label6.Location = New System.Drawing.Point(198, 357)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(113, 13)
        Me.Label6.TabIndex = 123
        Me.Label6.Text = "Exemplo do boleto"
        '
        'btnFECHAR
        '
        Me.btnFECHAR.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnFECHAR.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnFECHAR.Location = New System.Drawing.Point(748, 411)
        Me.btnFECHAR.Name = "btnFECHAR"
        Me.btnFECHAR.Size = New System.Drawing.Size(84, 20)
        Me.btnFECHAR.TabIndex = 10
        Me.btnFECHAR.Text = "Fechar"
        Me.btnFECHAR.UseVisualStyleBackColor = True
        '
        'cboSECAO
        '
        Me.cboSECAO.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboSECAO.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Append
        Me.cboSECAO.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cboSECAO.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboSECAO.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.cboSECAO.FormattingEnabled = True
        Me.cboSECAO.Location = New System.Drawing.Point(697, 50)
        Me.cboSECAO.Name = "cboSECAO"
        Me.cboSECAO.Size = New System.Drawing.Size(135, 21)
        Me.cboSECAO.Sorted = True
        Me.cboSECAO.TabIndex = 1
        '
        'Label7
        '
        Me.Label7.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label7.AutoSize = True
        Me.Label7.BackColor = System.Drawing.Color.Transparent
        Me.Label7.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.Label7.Location = New System.Drawing.Point(694, 34)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(42, 13)
        Me.Label7.TabIndex = 125
        Me.Label7.Text = "Seção"
        '
        'pnlADICIONAR_LAYOUT
        '
        Me.pnlADICIONAR_LAYOUT.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(246, Byte), Integer))
        Me.pnlADICIONAR_LAYOUT.Controls.Add(Me.chkTEXTOS_MAIUSCULO)
        Me.pnlADICIONAR_LAYOUT.Controls.Add(Me.txtNOME)
        Me.pnlADICIONAR_LAYOUT.Controls.Add(Me.Label8)
        Me.pnlADICIONAR_LAYOUT.Controls.Add(Me.btnADD_BOLETO_OK)
        Me.pnlADICIONAR_LAYOUT.Controls.Add(Me.btnADD_BOLETO_FECHAR)
        Me.pnlADICIONAR_LAYOUT.Controls.Add(Me.Label76)
        Me.pnlADICIONAR_LAYOUT.Location = New System.Drawing.Point(838, 12)
        Me.pnlADICIONAR_LAYOUT.Name = "pnlADICIONAR_LAYOUT"
        Me.pnlADICIONAR_LAYOUT.Size = New System.Drawing.Size(262, 129)
        Me.pnlADICIONAR_LAYOUT.TabIndex = 0
        Me.pnlADICIONAR_LAYOUT.Visible = False
        '
        'chkTEXTOS_MAIUSCULO
        '
        Me.chkTEXTOS_MAIUSCULO.AutoSize = True
        Me.chkTEXTOS_MAIUSCULO.Location = New System.Drawing.Point(10, 70)
        Me.chkTEXTOS_MAIUSCULO.Name = "chkTEXTOS_MAIUSCULO"
        Me.chkTEXTOS_MAIUSCULO.Size = New System.Drawing.Size(239, 17)
        Me.chkTEXTOS_MAIUSCULO.TabIndex = 129
        Me.chkTEXTOS_MAIUSCULO.TabStop = False
        Me.chkTEXTOS_MAIUSCULO.Text = "Exportar campos texto em maiúsculo"
        Me.chkTEXTOS_MAIUSCULO.UseVisualStyleBackColor = True
        '
        'txtNOME
        '
        Me.txtNOME.AutoTab = True
        Me.txtNOME.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.txtNOME.Location = New System.Drawing.Point(74, 36)
        Me.txtNOME.MaxLength = 50
        Me.txtNOME.Name = "txtNOME"
        Me.txtNOME.Size = New System.Drawing.Size(174, 21)
        Me.txtNOME.TabIndex = 0
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.BackColor = System.Drawing.Color.Transparent
        Me.Label8.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.Label8.Location = New System.Drawing.Point(7, 44)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(40, 13)
        Me.Label8.TabIndex = 127
        Me.Label8.Text = "Nome"
        '
        'btnADD_BOLETO_OK
        '
        Me.btnADD_BOLETO_OK.Location = New System.Drawing.Point(10, 98)
        Me.btnADD_BOLETO_OK.Name = "btnADD_BOLETO_OK"
        Me.btnADD_BOLETO_OK.Size = New System.Drawing.Size(75, 20)
        Me.btnADD_BOLETO_OK.TabIndex = 1
        Me.btnADD_BOLETO_OK.Text = "OK"
        Me.btnADD_BOLETO_OK.UseVisualStyleBackColor = True
        '
        'btnADD_BOLETO_FECHAR
        '
        Me.btnADD_BOLETO_FECHAR.Location = New System.Drawing.Point(91, 98)
        Me.btnADD_BOLETO_FECHAR.Name = "btnADD_BOLETO_FECHAR"
        Me.btnADD_BOLETO_FECHAR.Size = New System.Drawing.Size(75, 20)
        Me.btnADD_BOLETO_FECHAR.TabIndex = 2
        Me.btnADD_BOLETO_FECHAR.Text = "Fechar"
        Me.btnADD_BOLETO_FECHAR.UseVisualStyleBackColor = True
        '
        'Label76
        '
        Me.Label76.AutoSize = True
        Me.Label76.BackColor = System.Drawing.Color.Transparent
        Me.Label76.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label76.Location = New System.Drawing.Point(7, 8)
        Me.Label76.Name = "Label76"
        Me.Label76.Size = New System.Drawing.Size(112, 13)
        Me.Label76.TabIndex = 27
        Me.Label76.Text = "Dados do Boleto"
        '
        'SecPANEL1
        '
        Me.SecPANEL1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.SecPANEL1.BackColor = System.Drawing.Color.Transparent
        Me.SecPANEL1.Controls.Add(Me.rtbEXEMPLO)
        Me.SecPANEL1.Location = New System.Drawing.Point(201, 373)
        Me.SecPANEL1.Name = "SecPANEL1"
        Me.SecPANEL1.Padding = New System.Windows.Forms.Padding(2)
        Me.SecPANEL1.Size = New System.Drawing.Size(631, 32)
        Me.SecPANEL1.TabIndex = 163
        '
        'rtbEXEMPLO
        '
        Me.rtbEXEMPLO.BackColor = System.Drawing.SystemColors.Window
        Me.rtbEXEMPLO.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.rtbEXEMPLO.Dock = System.Windows.Forms.DockStyle.Fill
        Me.rtbEXEMPLO.Location = New System.Drawing.Point(2, 2)
        Me.rtbEXEMPLO.Name = "rtbEXEMPLO"
        Me.rtbEXEMPLO.ReadOnly = True
        Me.rtbEXEMPLO.ScrollBars = System.Windows.Forms.RichTextBoxScrollBars.Vertical
        Me.rtbEXEMPLO.Size = New System.Drawing.Size(627, 28)
        Me.rtbEXEMPLO.TabIndex = 0
        Me.rtbEXEMPLO.Text = ""
        Me.rtbEXEMPLO.WordWrap = False
        '
        'pnlDICA
        '
        Me.pnlDICA.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnlDICA.BackColor = System.Drawing.SystemColors.Info
        Me.pnlDICA.Controls.Add(Me.lblDICA)
        Me.pnlDICA.Location = New System.Drawing.Point(201, 308)
        Me.pnlDICA.Name = "pnlDICA"
        Me.pnlDICA.Padding = New System.Windows.Forms.Padding(3)
        Me.pnlDICA.Size = New System.Drawing.Size(451, 37)
        Me.pnlDICA.TabIndex = 164
        '
        'lblDICA
        '
        Me.lblDICA.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblDICA.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDICA.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.lblDICA.Location = New System.Drawing.Point(3, 3)
        Me.lblDICA.Name = "lblDICA"
        Me.lblDICA.Size = New System.Drawing.Size(445, 31)
        Me.lblDICA.TabIndex = 83
        Me.lblDICA.Text = "#"
        Me.lblDICA.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'frmBOLETOS_LAYOUTS
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(246, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(844, 443)
        Me.Controls.Add(Me.pnlDICA)
        Me.Controls.Add(Me.SecPANEL1)
        Me.Controls.Add(Me.pnlADICIONAR_LAYOUT)
        Me.Controls.Add(Me.cboSECAO)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.btnFECHAR)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.btnSALVAR)
        Me.Controls.Add(Me.btnEXCLUIR)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.txtCONFIG)
        Me.Controls.Add(Me.cboCAMPO)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.dgvGRADE)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.lnkIMPORTAR_ARQUIVO)
        Me.Controls.Add(Me.btnREMOVER)
        Me.Controls.Add(Me.btnINCLUIR)
        Me.Controls.Add(Me.lstLAYOUTS)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.PictureBox1)
        Me.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MinimumSize = New System.Drawing.Size(852, 477)
        Me.Name = "frmBOLETOS_LAYOUTS"
        Me.Text = "Layout de Exportação de Boletos"
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgvGRADE, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlADICIONAR_LAYOUT.ResumeLayout(False)
        Me.pnlADICIONAR_LAYOUT.PerformLayout()
        Me.SecPANEL1.ResumeLayout(False)
        Me.pnlDICA.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents lstLAYOUTS As System.Windows.Forms.ListBox
    Friend WithEvents btnREMOVER As Galnelia.ControlsNet.secFLATBOTAO
    Friend WithEvents btnINCLUIR As Galnelia.ControlsNet.secFLATBOTAO
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents lnkIMPORTAR_ARQUIVO As System.Windows.Forms.LinkLabel
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents dgvGRADE As System.Windows.Forms.DataGridView
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txtCONFIG As Galnelia.ControlsNet.secTEXT
    Friend WithEvents cboCAMPO As Galnelia.ControlsNet.secCOMBOBOX
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents btnEXCLUIR As Galnelia.ControlsNet.secBOTAO
    Friend WithEvents btnSALVAR As Galnelia.ControlsNet.secBOTAO
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents btnFECHAR As Galnelia.ControlsNet.secBOTAO
    Friend WithEvents cboSECAO As Galnelia.ControlsNet.secCOMBOBOX
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents pnlADICIONAR_LAYOUT As Galnelia.ControlsNet.secPANEL
    Friend WithEvents txtNOME As Galnelia.ControlsNet.secTEXT
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents btnADD_BOLETO_OK As Galnelia.ControlsNet.secBOTAO
    Friend WithEvents btnADD_BOLETO_FECHAR As Galnelia.ControlsNet.secBOTAO
    Friend WithEvents Label76 As System.Windows.Forms.Label
    Friend WithEvents chkTEXTOS_MAIUSCULO As System.Windows.Forms.CheckBox
    Friend WithEvents SecPANEL1 As Galnelia.ControlsNet.secPANEL
    Friend WithEvents rtbEXEMPLO As System.Windows.Forms.RichTextBox
    Friend WithEvents pnlDICA As Galnelia.ControlsNet.secPANEL
    Friend WithEvents lblDICA As System.Windows.Forms.Label
End Class
