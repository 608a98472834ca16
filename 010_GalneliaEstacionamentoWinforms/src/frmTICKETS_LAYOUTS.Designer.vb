<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmTICKETS_LAYOUTS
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
        Dim DataGridViewCellStyle9 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle10 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmTICKETS_LAYOUTS))
        Me.lblTITULO = New System.Windows.Forms.Label()
        Me.imgICONE = New System.Windows.Forms.PictureBox()
        Me.lblLINHAS = New System.Windows.Forms.Label()
        Me.lstLINHAS = New System.Windows.Forms.ListBox()
        Me.btnREMOVER_LINHA = New Galnelia.ControlsNet.secFLATBOTAO()
        Me.btnINCLUIR_LINHA = New Galnelia.ControlsNet.secFLATBOTAO()
        Me.tooltip = New System.Windows.Forms.ToolTip(Me.components)
        Me.btnHELP = New Galnelia.ControlsNet.secFLATBOTAO()
        Me.lnkIMPORTAR_PADRAO = New System.Windows.Forms.LinkLabel()
        Me.lblCONFIGURACOES = New System.Windows.Forms.Label()
        Me.dgvITENS = New System.Windows.Forms.DataGridView()
        Me.lblCAMPO = New System.Windows.Forms.Label()
        Me.cboTIPO_CAMPO = New Galnelia.ControlsNet.secCOMBOBOX()
        Me.lblTAMANHO = New System.Windows.Forms.Label()
        Me.btnEXCLUIR_ITEM = New Galnelia.ControlsNet.secBOTAO()
        Me.btnSALVAR_ITEM = New Galnelia.ControlsNet.secBOTAO()
        Me.lblEXEMPLO = New System.Windows.Forms.Label()
        Me.btnFECHAR = New Galnelia.ControlsNet.secBOTAO()
        Me.cboTIPO_TICKET = New Galnelia.ControlsNet.secCOMBOBOX()
        Me.lblTIPO_TICKET = New System.Windows.Forms.Label()
        Me.cboTIPO_ALINHAMENTO = New Galnelia.ControlsNet.secCOMBOBOX()
        Me.lblALINHAMENTO = New System.Windows.Forms.Label()
        Me.lblFORMATO = New System.Windows.Forms.Label()
        Me.txtFORMATO = New Galnelia.ControlsNet.secTEXT()
        Me.txtTAMANHO = New Galnelia.ControlsNet.secTEXT()
        Me.SecPANEL1 = New Galnelia.ControlsNet.secPANEL()
        Me.txtEXEMPLO = New System.Windows.Forms.RichTextBox()
        Me.lblIMAGEM = New System.Windows.Forms.Label()
        Me.ColorDialog1 = New System.Windows.Forms.ColorDialog()
        Me.FolderBrowserDialog1 = New System.Windows.Forms.FolderBrowserDialog()
        Me.lblTamanhoArquivo = New System.Windows.Forms.Label()
        Me.lblCliqueImagem = New System.Windows.Forms.Label()
        Me.picIMAGEM_TICKET = New System.Windows.Forms.PictureBox()
        Me.pnlCampos = New System.Windows.Forms.Panel()
        Me.lblTAMANHO_QUANTIDADE = New System.Windows.Forms.Label()
        Me.pnlImagem = New System.Windows.Forms.Panel()
        CType(Me.imgICONE, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgvITENS, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SecPANEL1.SuspendLayout()
        CType(Me.picIMAGEM_TICKET, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlCampos.SuspendLayout()
        Me.pnlImagem.SuspendLayout()
        Me.SuspendLayout()
        '
        'lblTITULO
        '
        Me.lblTITULO.AutoSize = True
        Me.lblTITULO.Font = New System.Drawing.Font("Verdana", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTITULO.Location = New System.Drawing.Point(50, 26)
        Me.lblTITULO.Name = "lblTITULO"
        Me.lblTITULO.Size = New System.Drawing.Size(153, 18)
        Me.lblTITULO.TabIndex = 0
        Me.lblTITULO.Text = "Layout de Tickets"
        '
        'imgICONE
        '
        Me.imgICONE.BackColor = System.Drawing.Color.Transparent
        Me.imgICONE.Image = Global.Galnelia.EstacionamentoWinforms.My.Resources.Resources.iLAYOUTS
        Me.imgICONE.Location = New System.Drawing.Point(12, 12)
        Me.imgICONE.Name = "imgICONE"
        Me.imgICONE.Size = New System.Drawing.Size(32, 32)
        Me.imgICONE.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.imgICONE.TabIndex = 4
        Me.imgICONE.TabStop = False
        '
        'lblLINHAS
        '
        Me.lblLINHAS.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.lblLINHAS.AutoSize = True
        Me.lblLINHAS.BackColor = System.Drawing.Color.Transparent
        Me.lblLINHAS.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLINHAS.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.lblLINHAS.Location = New System.Drawing.Point(9, 110)
        Me.lblLINHAS.Name = "lblLINHAS"
        Me.lblLINHAS.Size = New System.Drawing.Size(43, 13)
        Me.lblLINHAS.TabIndex = 4
        Me.lblLINHAS.Text = "Linhas"
        '
        'lstLINHAS
        '
        Me.lstLINHAS.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lstLINHAS.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.lstLINHAS.FormattingEnabled = True
        Me.lstLINHAS.Location = New System.Drawing.Point(12, 126)
        Me.lstLINHAS.Name = "lstLINHAS"
        Me.lstLINHAS.Size = New System.Drawing.Size(78, 329)
        Me.lstLINHAS.TabIndex = 5
        '
        'btnREMOVER_LINHA
        '
        Me.btnREMOVER_LINHA.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.btnREMOVER_LINHA.BackgroundImage = Global.Galnelia.EstacionamentoWinforms.My.Resources.Resources.btREMOVER
        Me.btnREMOVER_LINHA.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnREMOVER_LINHA.FlatAppearance.BorderSize = 0
        Me.btnREMOVER_LINHA.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(CType(CType(144, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(232, Byte), Integer))
        Me.btnREMOVER_LINHA.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(216, Byte), Integer), CType(CType(232, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.btnREMOVER_LINHA.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnREMOVER_LINHA.Location = New System.Drawing.Point(96, 150)
        Me.btnREMOVER_LINHA.Name = "btnREMOVER_LINHA"
        Me.btnREMOVER_LINHA.Size = New System.Drawing.Size(18, 18)
        Me.btnREMOVER_LINHA.TabIndex = 7
        Me.btnREMOVER_LINHA.TabStop = False
        Me.tooltip.SetToolTip(Me.btnREMOVER_LINHA, "Remover um layout")
        Me.btnREMOVER_LINHA.UseVisualStyleBackColor = True
        '
        'btnINCLUIR_LINHA
        '
        Me.btnINCLUIR_LINHA.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.btnINCLUIR_LINHA.BackgroundImage = Global.Galnelia.EstacionamentoWinforms.My.Resources.Resources.btADICIONAR
        Me.btnINCLUIR_LINHA.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnINCLUIR_LINHA.FlatAppearance.BorderSize = 0
        Me.btnINCLUIR_LINHA.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(CType(CType(144, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(232, Byte), Integer))
        Me.btnINCLUIR_LINHA.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(216, Byte), Integer), CType(CType(232, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.btnINCLUIR_LINHA.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnINCLUIR_LINHA.Location = New System.Drawing.Point(96, 126)
        Me.btnINCLUIR_LINHA.Name = "btnINCLUIR_LINHA"
        Me.btnINCLUIR_LINHA.Size = New System.Drawing.Size(18, 18)
        Me.btnINCLUIR_LINHA.TabIndex = 6
        Me.btnINCLUIR_LINHA.TabStop = False
        Me.tooltip.SetToolTip(Me.btnINCLUIR_LINHA, "Incluir um novo layout")
        Me.btnINCLUIR_LINHA.UseVisualStyleBackColor = True
        '
        'btnHELP
        '
        Me.btnHELP.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), _
            System.Windows.Forms.AnchorStyles)
        Me.btnHELP.BackColor = System.Drawing.Color.Transparent
        Me.btnHELP.FlatAppearance.BorderSize = 0
        Me.btnHELP.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(CType(CType(144, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(232, Byte), Integer))
        Me.btnHELP.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(216, Byte), Integer), CType(CType(232, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.btnHELP.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnHELP.Image = Global.Galnelia.EstacionamentoWinforms.My.Resources.Resources.iHELP_P
        Me.btnHELP.Location = New System.Drawing.Point(831, 12)
        Me.btnHELP.Name = "btnHELP"
        Me.btnHELP.Size = New System.Drawing.Size(21, 21)
        Me.btnHELP.TabIndex = 1
        Me.btnHELP.TabStop = False
        Me.tooltip.SetToolTip(Me.btnHELP, "Conteúdo de ajuda sobre esta tela")
        Me.btnHELP.UseVisualStyleBackColor = False
        '
        'lnkIMPORTAR_PADRAO
        '
        Me.lnkIMPORTAR_PADRAO.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lnkIMPORTAR_PADRAO.AutoSize = True
        Me.lnkIMPORTAR_PADRAO.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lnkIMPORTAR_PADRAO.Location = New System.Drawing.Point(12, 465)
        Me.lnkIMPORTAR_PADRAO.Name = "lnkIMPORTAR_PADRAO"
        Me.lnkIMPORTAR_PADRAO.Size = New System.Drawing.Size(102, 13)
        Me.lnkIMPORTAR_PADRAO.TabIndex = 8
        Me.lnkIMPORTAR_PADRAO.TabStop = True
        Me.lnkIMPORTAR_PADRAO.Text = "Importar Padrão"
        '
        'lblCONFIGURACOES
        '
        Me.lblCONFIGURACOES.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.lblCONFIGURACOES.AutoSize = True
        Me.lblCONFIGURACOES.BackColor = System.Drawing.Color.Transparent
        Me.lblCONFIGURACOES.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCONFIGURACOES.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.lblCONFIGURACOES.Location = New System.Drawing.Point(129, 110)
        Me.lblCONFIGURACOES.Name = "lblCONFIGURACOES"
        Me.lblCONFIGURACOES.Size = New System.Drawing.Size(89, 13)
        Me.lblCONFIGURACOES.TabIndex = 9
        Me.lblCONFIGURACOES.Text = "Configurações"
        '
        'dgvITENS
        '
        Me.dgvITENS.AllowUserToAddRows = False
        Me.dgvITENS.AllowUserToDeleteRows = False
        Me.dgvITENS.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dgvITENS.BackgroundColor = System.Drawing.Color.White
        Me.dgvITENS.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.dgvITENS.CellBorderStyle = System.Windows.Forms.DataGridViewCellBorderStyle.SingleHorizontal
        DataGridViewCellStyle9.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle9.BackColor = System.Drawing.Color.Navy
        DataGridViewCellStyle9.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle9.ForeColor = System.Drawing.Color.White
        DataGridViewCellStyle9.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle9.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle9.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvITENS.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle9
        Me.dgvITENS.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvITENS.Cursor = System.Windows.Forms.Cursors.Default
        DataGridViewCellStyle10.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle10.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle10.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle10.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        DataGridViewCellStyle10.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(201, Byte), Integer), CType(CType(214, Byte), Integer), CType(CType(231, Byte), Integer))
        DataGridViewCellStyle10.SelectionForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        DataGridViewCellStyle10.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgvITENS.DefaultCellStyle = DataGridViewCellStyle10
        Me.dgvITENS.GridColor = System.Drawing.Color.FromArgb(CType(CType(201, Byte), Integer), CType(CType(214, Byte), Integer), CType(CType(231, Byte), Integer))
        Me.dgvITENS.Location = New System.Drawing.Point(132, 126)
        Me.dgvITENS.MultiSelect = False
        Me.dgvITENS.Name = "dgvITENS"
        Me.dgvITENS.ReadOnly = True
        Me.dgvITENS.RowHeadersVisible = False
        Me.dgvITENS.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvITENS.Size = New System.Drawing.Size(400, 175)
        Me.dgvITENS.TabIndex = 10
        '
        'lblCAMPO
        '
        Me.lblCAMPO.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lblCAMPO.AutoSize = True
        Me.lblCAMPO.BackColor = System.Drawing.Color.Transparent
        Me.lblCAMPO.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCAMPO.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.lblCAMPO.Location = New System.Drawing.Point(136, 316)
        Me.lblCAMPO.Name = "lblCAMPO"
        Me.lblCAMPO.Size = New System.Drawing.Size(48, 13)
        Me.lblCAMPO.TabIndex = 11
        Me.lblCAMPO.Text = "Campo"
        '
        'cboTIPO_CAMPO
        '
        Me.cboTIPO_CAMPO.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboTIPO_CAMPO.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Append
        Me.cboTIPO_CAMPO.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cboTIPO_CAMPO.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboTIPO_CAMPO.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.cboTIPO_CAMPO.FormattingEnabled = True
        Me.cboTIPO_CAMPO.Location = New System.Drawing.Point(306, 308)
        Me.cboTIPO_CAMPO.Name = "cboTIPO_CAMPO"
        Me.cboTIPO_CAMPO.Size = New System.Drawing.Size(220, 21)
        Me.cboTIPO_CAMPO.TabIndex = 12
        '
        'lblTAMANHO
        '
        Me.lblTAMANHO.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lblTAMANHO.AutoSize = True
        Me.lblTAMANHO.BackColor = System.Drawing.Color.Transparent
        Me.lblTAMANHO.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTAMANHO.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.lblTAMANHO.Location = New System.Drawing.Point(13, 12)
        Me.lblTAMANHO.Name = "lblTAMANHO"
        Me.lblTAMANHO.Size = New System.Drawing.Size(59, 13)
        Me.lblTAMANHO.TabIndex = 13
        Me.lblTAMANHO.Text = "Tamanho"
        '
        'btnEXCLUIR_ITEM
        '
        Me.btnEXCLUIR_ITEM.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnEXCLUIR_ITEM.Enabled = False
        Me.btnEXCLUIR_ITEM.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnEXCLUIR_ITEM.Location = New System.Drawing.Point(448, 434)
        Me.btnEXCLUIR_ITEM.Name = "btnEXCLUIR_ITEM"
        Me.btnEXCLUIR_ITEM.Size = New System.Drawing.Size(84, 20)
        Me.btnEXCLUIR_ITEM.TabIndex = 20
        Me.btnEXCLUIR_ITEM.Text = "Excluir"
        Me.btnEXCLUIR_ITEM.UseVisualStyleBackColor = True
        '
        'btnSALVAR_ITEM
        '
        Me.btnSALVAR_ITEM.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnSALVAR_ITEM.Enabled = False
        Me.btnSALVAR_ITEM.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnSALVAR_ITEM.Location = New System.Drawing.Point(358, 434)
        Me.btnSALVAR_ITEM.Name = "btnSALVAR_ITEM"
        Me.btnSALVAR_ITEM.Size = New System.Drawing.Size(84, 20)
        Me.btnSALVAR_ITEM.TabIndex = 19
        Me.btnSALVAR_ITEM.Text = "Salvar"
        Me.btnSALVAR_ITEM.UseVisualStyleBackColor = True
        '
        'lblEXEMPLO
        '
        Me.lblEXEMPLO.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblEXEMPLO.AutoSize = True
        Me.lblEXEMPLO.BackColor = System.Drawing.Color.Transparent
        Me.lblEXEMPLO.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblEXEMPLO.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.lblEXEMPLO.Location = New System.Drawing.Point(547, 61)
        Me.lblEXEMPLO.Name = "lblEXEMPLO"
        Me.lblEXEMPLO.Size = New System.Drawing.Size(56, 13)
        Me.lblEXEMPLO.TabIndex = 21
        Me.lblEXEMPLO.Text = "Exemplo"
        '
        'btnFECHAR
        '
        Me.btnFECHAR.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnFECHAR.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnFECHAR.Location = New System.Drawing.Point(768, 460)
        Me.btnFECHAR.Name = "btnFECHAR"
        Me.btnFECHAR.Size = New System.Drawing.Size(84, 20)
        Me.btnFECHAR.TabIndex = 22
        Me.btnFECHAR.Text = "Fechar"
        Me.btnFECHAR.UseVisualStyleBackColor = True
        '
        'cboTIPO_TICKET
        '
        Me.cboTIPO_TICKET.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.cboTIPO_TICKET.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Append
        Me.cboTIPO_TICKET.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cboTIPO_TICKET.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboTIPO_TICKET.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.cboTIPO_TICKET.FormattingEnabled = True
        Me.cboTIPO_TICKET.Location = New System.Drawing.Point(12, 77)
        Me.cboTIPO_TICKET.Name = "cboTIPO_TICKET"
        Me.cboTIPO_TICKET.Size = New System.Drawing.Size(300, 21)
        Me.cboTIPO_TICKET.TabIndex = 3
        '
        'lblTIPO_TICKET
        '
        Me.lblTIPO_TICKET.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.lblTIPO_TICKET.AutoSize = True
        Me.lblTIPO_TICKET.BackColor = System.Drawing.Color.Transparent
        Me.lblTIPO_TICKET.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTIPO_TICKET.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.lblTIPO_TICKET.Location = New System.Drawing.Point(9, 61)
        Me.lblTIPO_TICKET.Name = "lblTIPO_TICKET"
        Me.lblTIPO_TICKET.Size = New System.Drawing.Size(87, 13)
        Me.lblTIPO_TICKET.TabIndex = 2
        Me.lblTIPO_TICKET.Text = "Tipo de Ticket"
        '
        'cboTIPO_ALINHAMENTO
        '
        Me.cboTIPO_ALINHAMENTO.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboTIPO_ALINHAMENTO.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Append
        Me.cboTIPO_ALINHAMENTO.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cboTIPO_ALINHAMENTO.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboTIPO_ALINHAMENTO.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.cboTIPO_ALINHAMENTO.FormattingEnabled = True
        Me.cboTIPO_ALINHAMENTO.Location = New System.Drawing.Point(183, 31)
        Me.cboTIPO_ALINHAMENTO.Name = "cboTIPO_ALINHAMENTO"
        Me.cboTIPO_ALINHAMENTO.Size = New System.Drawing.Size(138, 21)
        Me.cboTIPO_ALINHAMENTO.TabIndex = 16
        '
        'lblALINHAMENTO
        '
        Me.lblALINHAMENTO.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lblALINHAMENTO.AutoSize = True
        Me.lblALINHAMENTO.BackColor = System.Drawing.Color.Transparent
        Me.lblALINHAMENTO.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblALINHAMENTO.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.lblALINHAMENTO.Location = New System.Drawing.Point(13, 39)
        Me.lblALINHAMENTO.Name = "lblALINHAMENTO"
        Me.lblALINHAMENTO.Size = New System.Drawing.Size(78, 13)
        Me.lblALINHAMENTO.TabIndex = 15
        Me.lblALINHAMENTO.Text = "Alinhamento"
        '
        'lblFORMATO
        '
        Me.lblFORMATO.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lblFORMATO.AutoSize = True
        Me.lblFORMATO.BackColor = System.Drawing.Color.Transparent
        Me.lblFORMATO.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFORMATO.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.lblFORMATO.Location = New System.Drawing.Point(13, 66)
        Me.lblFORMATO.Name = "lblFORMATO"
        Me.lblFORMATO.Size = New System.Drawing.Size(54, 13)
        Me.lblFORMATO.TabIndex = 17
        Me.lblFORMATO.Text = "Formato"
        '
        'txtFORMATO
        '
        Me.txtFORMATO.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtFORMATO.AutoTab = True
        Me.txtFORMATO.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.txtFORMATO.Location = New System.Drawing.Point(183, 58)
        Me.txtFORMATO.MaxLength = 40
        Me.txtFORMATO.Name = "txtFORMATO"
        Me.txtFORMATO.Size = New System.Drawing.Size(138, 21)
        Me.txtFORMATO.TabIndex = 18
        '
        'txtTAMANHO
        '
        Me.txtTAMANHO.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtTAMANHO.AutoTab = True
        Me.txtTAMANHO.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.txtTAMANHO.Location = New System.Drawing.Point(183, 4)
        Me.txtTAMANHO.MaxLength = 3
        Me.txtTAMANHO.Name = "txtTAMANHO"
        Me.txtTAMANHO.Size = New System.Drawing.Size(70, 21)
        Me.txtTAMANHO.TabIndex = 14
        '
        'SecPANEL1
        '
        Me.SecPANEL1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.SecPANEL1.BackColor = System.Drawing.Color.Transparent
        Me.SecPANEL1.Controls.Add(Me.txtEXEMPLO)
        Me.SecPANEL1.Location = New System.Drawing.Point(548, 77)
        Me.SecPANEL1.Name = "SecPANEL1"
        Me.SecPANEL1.Padding = New System.Windows.Forms.Padding(2)
        Me.SecPANEL1.Size = New System.Drawing.Size(304, 377)
        Me.SecPANEL1.TabIndex = 164
        '
        'txtEXEMPLO
        '
        Me.txtEXEMPLO.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtEXEMPLO.BackColor = System.Drawing.SystemColors.Window
        Me.txtEXEMPLO.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtEXEMPLO.Font = New System.Drawing.Font("Courier New", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtEXEMPLO.Location = New System.Drawing.Point(2, 2)
        Me.txtEXEMPLO.Name = "txtEXEMPLO"
        Me.txtEXEMPLO.ReadOnly = True
        Me.txtEXEMPLO.ScrollBars = System.Windows.Forms.RichTextBoxScrollBars.Vertical
        Me.txtEXEMPLO.Size = New System.Drawing.Size(300, 373)
        Me.txtEXEMPLO.TabIndex = 22
        Me.txtEXEMPLO.TabStop = False
        Me.txtEXEMPLO.Text = ""
        Me.txtEXEMPLO.WordWrap = False
        '
        'lblIMAGEM
        '
        Me.lblIMAGEM.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lblIMAGEM.AutoSize = True
        Me.lblIMAGEM.BackColor = System.Drawing.Color.Transparent
        Me.lblIMAGEM.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblIMAGEM.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.lblIMAGEM.Location = New System.Drawing.Point(14, 3)
        Me.lblIMAGEM.Name = "lblIMAGEM"
        Me.lblIMAGEM.Size = New System.Drawing.Size(55, 13)
        Me.lblIMAGEM.TabIndex = 165
        Me.lblIMAGEM.Text = "Imagem"
        '
        'lblTamanhoArquivo
        '
        Me.lblTamanhoArquivo.BackColor = System.Drawing.SystemColors.Info
        Me.lblTamanhoArquivo.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblTamanhoArquivo.Location = New System.Drawing.Point(17, 25)
        Me.lblTamanhoArquivo.Name = "lblTamanhoArquivo"
        Me.lblTamanhoArquivo.Size = New System.Drawing.Size(155, 62)
        Me.lblTamanhoArquivo.TabIndex = 168
        Me.lblTamanhoArquivo.Text = "A largura da imagem deve ter no máximo 542 pixels, com extensão BMP em duas cores"
        Me.lblTamanhoArquivo.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblCliqueImagem
        '
        Me.lblCliqueImagem.AutoSize = True
        Me.lblCliqueImagem.BackColor = System.Drawing.Color.White
        Me.lblCliqueImagem.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblCliqueImagem.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.lblCliqueImagem.Location = New System.Drawing.Point(192, 39)
        Me.lblCliqueImagem.Name = "lblCliqueImagem"
        Me.lblCliqueImagem.Size = New System.Drawing.Size(202, 13)
        Me.lblCliqueImagem.TabIndex = 167
        Me.lblCliqueImagem.Text = "Clique aqui para inserir a imagem"
        '
        'picIMAGEM_TICKET
        '
        Me.picIMAGEM_TICKET.BackColor = System.Drawing.Color.White
        Me.picIMAGEM_TICKET.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.picIMAGEM_TICKET.Cursor = System.Windows.Forms.Cursors.Hand
        Me.picIMAGEM_TICKET.Location = New System.Drawing.Point(183, 4)
        Me.picIMAGEM_TICKET.Name = "picIMAGEM_TICKET"
        Me.picIMAGEM_TICKET.Size = New System.Drawing.Size(220, 83)
        Me.picIMAGEM_TICKET.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.picIMAGEM_TICKET.TabIndex = 166
        Me.picIMAGEM_TICKET.TabStop = False
        '
        'pnlCampos
        '
        Me.pnlCampos.Controls.Add(Me.lblTAMANHO_QUANTIDADE)
        Me.pnlCampos.Controls.Add(Me.lblTAMANHO)
        Me.pnlCampos.Controls.Add(Me.txtTAMANHO)
        Me.pnlCampos.Controls.Add(Me.cboTIPO_ALINHAMENTO)
        Me.pnlCampos.Controls.Add(Me.txtFORMATO)
        Me.pnlCampos.Controls.Add(Me.lblALINHAMENTO)
        Me.pnlCampos.Controls.Add(Me.lblFORMATO)
        Me.pnlCampos.Location = New System.Drawing.Point(123, 335)
        Me.pnlCampos.Name = "pnlCampos"
        Me.pnlCampos.Size = New System.Drawing.Size(409, 93)
        Me.pnlCampos.TabIndex = 167
        '
        'lblTAMANHO_QUANTIDADE
        '
        Me.lblTAMANHO_QUANTIDADE.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lblTAMANHO_QUANTIDADE.AutoSize = True
        Me.lblTAMANHO_QUANTIDADE.BackColor = System.Drawing.Color.Transparent
        Me.lblTAMANHO_QUANTIDADE.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTAMANHO_QUANTIDADE.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.lblTAMANHO_QUANTIDADE.Location = New System.Drawing.Point(259, 7)
        Me.lblTAMANHO_QUANTIDADE.Name = "lblTAMANHO_QUANTIDADE"
        Me.lblTAMANHO_QUANTIDADE.Size = New System.Drawing.Size(51, 13)
        Me.lblTAMANHO_QUANTIDADE.TabIndex = 19
        Me.lblTAMANHO_QUANTIDADE.Text = "Largura"
        Me.lblTAMANHO_QUANTIDADE.Visible = False
        '
        'pnlImagem
        '
        Me.pnlImagem.Controls.Add(Me.lblCliqueImagem)
        Me.pnlImagem.Controls.Add(Me.lblTamanhoArquivo)
        Me.pnlImagem.Controls.Add(Me.lblIMAGEM)
        Me.pnlImagem.Controls.Add(Me.picIMAGEM_TICKET)
        Me.pnlImagem.Location = New System.Drawing.Point(123, 335)
        Me.pnlImagem.Name = "pnlImagem"
        Me.pnlImagem.Size = New System.Drawing.Size(409, 93)
        Me.pnlImagem.TabIndex = 168
        '
        'frmTICKETS_LAYOUTS
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(246, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(864, 492)
        Me.Controls.Add(Me.lblCAMPO)
        Me.Controls.Add(Me.pnlImagem)
        Me.Controls.Add(Me.cboTIPO_CAMPO)
        Me.Controls.Add(Me.pnlCampos)
        Me.Controls.Add(Me.SecPANEL1)
        Me.Controls.Add(Me.btnHELP)
        Me.Controls.Add(Me.cboTIPO_TICKET)
        Me.Controls.Add(Me.lblTIPO_TICKET)
        Me.Controls.Add(Me.btnFECHAR)
        Me.Controls.Add(Me.lblEXEMPLO)
        Me.Controls.Add(Me.btnSALVAR_ITEM)
        Me.Controls.Add(Me.btnEXCLUIR_ITEM)
        Me.Controls.Add(Me.dgvITENS)
        Me.Controls.Add(Me.lblCONFIGURACOES)
        Me.Controls.Add(Me.lnkIMPORTAR_PADRAO)
        Me.Controls.Add(Me.btnREMOVER_LINHA)
        Me.Controls.Add(Me.btnINCLUIR_LINHA)
        Me.Controls.Add(Me.lstLINHAS)
        Me.Controls.Add(Me.lblLINHAS)
        Me.Controls.Add(Me.lblTITULO)
        Me.Controls.Add(Me.imgICONE)
        Me.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimumSize = New System.Drawing.Size(852, 477)
        Me.Name = "frmTICKETS_LAYOUTS"
        Me.Text = "Layout de Tickets"
        CType(Me.imgICONE, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgvITENS, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SecPANEL1.ResumeLayout(False)
        CType(Me.picIMAGEM_TICKET, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlCampos.ResumeLayout(False)
        Me.pnlCampos.PerformLayout()
        Me.pnlImagem.ResumeLayout(False)
        Me.pnlImagem.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblTITULO As System.Windows.Forms.Label
    Friend WithEvents imgICONE As System.Windows.Forms.PictureBox
    Friend WithEvents lblLINHAS As System.Windows.Forms.Label
    Friend WithEvents lstLINHAS As System.Windows.Forms.ListBox
    Friend WithEvents btnREMOVER_LINHA As Galnelia.ControlsNet.secFLATBOTAO
    Friend WithEvents btnINCLUIR_LINHA As Galnelia.ControlsNet.secFLATBOTAO
    Friend WithEvents tooltip As System.Windows.Forms.ToolTip
    Friend WithEvents lnkIMPORTAR_PADRAO As System.Windows.Forms.LinkLabel
    Friend WithEvents lblCONFIGURACOES As System.Windows.Forms.Label
    Friend WithEvents dgvITENS As System.Windows.Forms.DataGridView
    Friend WithEvents lblCAMPO As System.Windows.Forms.Label
    Friend WithEvents cboTIPO_CAMPO As Galnelia.ControlsNet.secCOMBOBOX
    Friend WithEvents lblTAMANHO As System.Windows.Forms.Label
    Friend WithEvents btnEXCLUIR_ITEM As Galnelia.ControlsNet.secBOTAO
    Friend WithEvents btnSALVAR_ITEM As Galnelia.ControlsNet.secBOTAO
    Friend WithEvents lblEXEMPLO As System.Windows.Forms.Label
    Friend WithEvents btnFECHAR As Galnelia.ControlsNet.secBOTAO
    Friend WithEvents cboTIPO_TICKET As Galnelia.ControlsNet.secCOMBOBOX
    Friend WithEvents lblTIPO_TICKET As System.Windows.Forms.Label
    Friend WithEvents btnHELP As Galnelia.ControlsNet.secFLATBOTAO
    Friend WithEvents cboTIPO_ALINHAMENTO As Galnelia.ControlsNet.secCOMBOBOX
    Friend WithEvents lblALINHAMENTO As System.Windows.Forms.Label
    Friend WithEvents lblFORMATO As System.Windows.Forms.Label
    Friend WithEvents txtFORMATO As Galnelia.ControlsNet.secTEXT
    Friend WithEvents txtTAMANHO As Galnelia.ControlsNet.secTEXT
    Friend WithEvents SecPANEL1 As Galnelia.ControlsNet.secPANEL
    Friend WithEvents txtEXEMPLO As System.Windows.Forms.RichTextBox
    Friend WithEvents lblIMAGEM As System.Windows.Forms.Label
    Friend WithEvents ColorDialog1 As System.Windows.Forms.ColorDialog
    Friend WithEvents FolderBrowserDialog1 As System.Windows.Forms.FolderBrowserDialog
    Friend WithEvents picIMAGEM_TICKET As System.Windows.Forms.PictureBox
    Friend WithEvents lblCliqueImagem As System.Windows.Forms.Label
    Friend WithEvents lblTamanhoArquivo As System.Windows.Forms.Label
    Friend WithEvents pnlCampos As System.Windows.Forms.Panel
    Friend WithEvents pnlImagem As System.Windows.Forms.Panel
    Friend WithEvents lblTAMANHO_QUANTIDADE As System.Windows.Forms.Label
End Class
