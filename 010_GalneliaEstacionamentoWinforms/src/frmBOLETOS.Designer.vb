<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmBOLETOS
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmBOLETOS))
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.lblBOLETOS_EXPORTACAO = New System.Windows.Forms.Label()
        Me.lblBOLETOS = New System.Windows.Forms.Label()
        Me.txtLOTE_REMESSA = New Galnelia.ControlsNet.secTEXT()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.label6 = New System.Windows.Forms.Label()
        Me.lblQUANTIDADE_BOLETOS = New System.Windows.Forms.Label()
        Me.label4 = New System.Windows.Forms.Label()
        Me.lblTOTAL_GERAL = New System.Windows.Forms.Label()
        Me.btnABRIR = New Galnelia.ControlsNet.secFLATBOTAO()
        Me.txtARQUIVO = New Galnelia.ControlsNet.secTEXT()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.cboCONTA_CORRENTE = New Galnelia.ControlsNet.secCOMBOBOX()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.pnlPROCESSANDO = New Galnelia.ControlsNet.secPANEL()
        Me.lblTOTAL = New System.Windows.Forms.Label()
        Me.btnCANCELAR = New Galnelia.ControlsNet.secBOTAO()
        Me.prgPROC = New System.Windows.Forms.ProgressBar()
        Me.lblPROC_AVISO = New System.Windows.Forms.Label()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.ToolTipBoletos = New System.Windows.Forms.ToolTip(Me.components)
        Me.btnMARCAR = New Galnelia.ControlsNet.secFLATBOTAO()
        Me.btnDESMARCAR = New Galnelia.ControlsNet.secFLATBOTAO()
        Me.SecPANEL1 = New Galnelia.ControlsNet.secPANEL()
        Me.dgvGRADE = New System.Windows.Forms.DataGridView()
        Me.btnHISTORICO = New Galnelia.ControlsNet.secFLATBOTAO()
        Me.btnEXPORTAR = New Galnelia.ControlsNet.secFLATBOTAO()
        Me.btnADICIONAR = New Galnelia.ControlsNet.secFLATBOTAO()
        Me.btnREMOVER = New Galnelia.ControlsNet.secFLATBOTAO()
        Me.pnlBOLETOS_NAO_ADICIONADOS = New Galnelia.ControlsNet.secPANEL()
        Me.btnFILTRAR = New Galnelia.ControlsNet.secBOTAO()
        Me.mc = New System.Windows.Forms.MonthCalendar()
        Me.pnlFILTROS = New Galnelia.ControlsNet.secPANEL()
        Me.btnOK = New Galnelia.ControlsNet.secBOTAO()
        Me.chkLISTAR_BOLETOS_JA_IMPRESSOS = New System.Windows.Forms.CheckBox()
        Me.btnDATA_FIM = New Galnelia.ControlsNet.secFLATBOTAO()
        Me.btnDATA_INI = New Galnelia.ControlsNet.secFLATBOTAO()
        Me.mskDATA_FIM = New Galnelia.ControlsNet.secMASKED()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.mskDATA_INI = New Galnelia.ControlsNet.secMASKED()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.btnCANCELAR_FILTROS = New Galnelia.ControlsNet.secBOTAO()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txtPESQUISA_RAPIDA = New Galnelia.ControlsNet.secTEXT_PESQUISA()
        Me.pnlBOLETOS_NAO_DISPONIVEIS = New Galnelia.ControlsNet.secPANEL()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.dgvGRADE_NAO_ADICIONADOS = New System.Windows.Forms.DataGridView()
        Me.btnADICIONAR_REGISTRO = New Galnelia.ControlsNet.secBOTAO()
        Me.btnFECHAR = New Galnelia.ControlsNet.secBOTAO()
        Me.btnIMPRIMIR = New Galnelia.ControlsNet.secFLATBOTAO()
        Me.pnlIMPRIMIR = New Galnelia.ControlsNet.secPANEL()
        Me.chkINCLUIR_OBSERVACAO = New System.Windows.Forms.CheckBox()
        Me.nudVIAS = New System.Windows.Forms.NumericUpDown()
        Me.Label26 = New System.Windows.Forms.Label()
        Me.Label48 = New System.Windows.Forms.Label()
        Me.cboIDENTIFICACAO_SACADO = New Galnelia.ControlsNet.secCOMBOBOX()
        Me.btnOK_IMPRIMIR = New Galnelia.ControlsNet.secBOTAO()
        Me.btnCANCELAR_IMPRIMIR = New Galnelia.ControlsNet.secBOTAO()
        Me.Label44 = New System.Windows.Forms.Label()
        Me.btnRELATORIO = New Galnelia.ControlsNet.secFLATBOTAO()
        Me.btnLIMPARLISTA = New Galnelia.ControlsNet.secFLATBOTAO()
        Me.pnlPROCESSANDO.SuspendLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SecPANEL1.SuspendLayout()
        CType(Me.dgvGRADE, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlBOLETOS_NAO_ADICIONADOS.SuspendLayout()
        Me.pnlFILTROS.SuspendLayout()
        Me.pnlBOLETOS_NAO_DISPONIVEIS.SuspendLayout()
        CType(Me.dgvGRADE_NAO_ADICIONADOS, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlIMPRIMIR.SuspendLayout()
        CType(Me.nudVIAS, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lblBOLETOS_EXPORTACAO
        '
        Me.lblBOLETOS_EXPORTACAO.AutoSize = True
        Me.lblBOLETOS_EXPORTACAO.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblBOLETOS_EXPORTACAO.Location = New System.Drawing.Point(154, 35)
        Me.lblBOLETOS_EXPORTACAO.Name = "lblBOLETOS_EXPORTACAO"
        Me.lblBOLETOS_EXPORTACAO.Size = New System.Drawing.Size(135, 13)
        Me.lblBOLETOS_EXPORTACAO.TabIndex = 2
        Me.lblBOLETOS_EXPORTACAO.Text = "Exportação de Boletos"
        '
        'lblBOLETOS
        '
        Me.lblBOLETOS.AutoSize = True
        Me.lblBOLETOS.Font = New System.Drawing.Font("Verdana", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblBOLETOS.Location = New System.Drawing.Point(66, 30)
        Me.lblBOLETOS.Name = "lblBOLETOS"
        Me.lblBOLETOS.Size = New System.Drawing.Size(82, 18)
        Me.lblBOLETOS.TabIndex = 1
        Me.lblBOLETOS.Text = "Boletos |"
        '
        'txtLOTE_REMESSA
        '
        Me.txtLOTE_REMESSA.AutoTab = True
        Me.txtLOTE_REMESSA.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtLOTE_REMESSA.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.txtLOTE_REMESSA.Location = New System.Drawing.Point(655, 33)
        Me.txtLOTE_REMESSA.MaxLength = 100
        Me.txtLOTE_REMESSA.Name = "txtLOTE_REMESSA"
        Me.txtLOTE_REMESSA.Size = New System.Drawing.Size(160, 21)
        Me.txtLOTE_REMESSA.TabIndex = 3
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.BackColor = System.Drawing.Color.Transparent
        Me.Label5.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(652, 17)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(87, 13)
        Me.Label5.TabIndex = 140
        Me.Label5.Text = "Lote Remessa"
        '
        'label6
        '
        Me.label6.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.label6.BackColor = System.Drawing.Color.Transparent
        Me.label6.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.label6.Location = New System.Drawing.Point(932, 302)
        Me.label6.Name = "label6"
        Me.label6.Size = New System.Drawing.Size(110, 13)
        Me.label6.TabIndex = 138
        Me.label6.Text = "Quantidade"
        '
        'lblQUANTIDADE_BOLETOS
        '
        Me.lblQUANTIDADE_BOLETOS.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblQUANTIDADE_BOLETOS.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblQUANTIDADE_BOLETOS.Location = New System.Drawing.Point(1027, 302)
        Me.lblQUANTIDADE_BOLETOS.Name = "lblQUANTIDADE_BOLETOS"
        Me.lblQUANTIDADE_BOLETOS.Size = New System.Drawing.Size(70, 13)
        Me.lblQUANTIDADE_BOLETOS.TabIndex = 137
        Me.lblQUANTIDADE_BOLETOS.Text = "0"
        Me.lblQUANTIDADE_BOLETOS.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'label4
        '
        Me.label4.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.label4.BackColor = System.Drawing.Color.Transparent
        Me.label4.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.label4.Location = New System.Drawing.Point(932, 277)
        Me.label4.Name = "label4"
        Me.label4.Size = New System.Drawing.Size(86, 13)
        Me.label4.TabIndex = 136
        Me.label4.Text = "Total Geral"
        '
        'lblTOTAL_GERAL
        '
        Me.lblTOTAL_GERAL.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblTOTAL_GERAL.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTOTAL_GERAL.Location = New System.Drawing.Point(1024, 277)
        Me.lblTOTAL_GERAL.Name = "lblTOTAL_GERAL"
        Me.lblTOTAL_GERAL.Size = New System.Drawing.Size(73, 13)
        Me.lblTOTAL_GERAL.TabIndex = 135
        Me.lblTOTAL_GERAL.Text = "0.00"
        Me.lblTOTAL_GERAL.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'btnABRIR
        '
        Me.btnABRIR.BackColor = System.Drawing.Color.Transparent
        Me.btnABRIR.FlatAppearance.BorderSize = 0
        Me.btnABRIR.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(CType(CType(144, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(232, Byte), Integer))
        Me.btnABRIR.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(216, Byte), Integer), CType(CType(232, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.btnABRIR.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnABRIR.Image = My.Resources.Resources.btABRIR
        Me.btnABRIR.Location = New System.Drawing.Point(599, 33)
        Me.btnABRIR.Name = "btnABRIR"
        Me.btnABRIR.Size = New System.Drawing.Size(21, 21)
        Me.btnABRIR.TabIndex = 2
        Me.btnABRIR.TabStop = False
        Me.ToolTipBoletos.SetToolTip(Me.btnABRIR, "Abre uma janela para localizar onde o arquivo será salvo")
        Me.btnABRIR.UseVisualStyleBackColor = False
        '
        'txtARQUIVO
        '
        Me.txtARQUIVO.AutoTab = True
        Me.txtARQUIVO.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtARQUIVO.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.txtARQUIVO.Location = New System.Drawing.Point(316, 33)
        Me.txtARQUIVO.MaxLength = 100
        Me.txtARQUIVO.Name = "txtARQUIVO"
        Me.txtARQUIVO.Size = New System.Drawing.Size(275, 21)
        Me.txtARQUIVO.TabIndex = 1
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.BackColor = System.Drawing.Color.Transparent
        Me.Label20.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label20.Location = New System.Drawing.Point(313, 17)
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
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.Label13.Location = New System.Drawing.Point(10, 17)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(96, 13)
        Me.Label13.TabIndex = 104
        Me.Label13.Text = "Conta Corrente"
        '
        'pnlPROCESSANDO
        '
        Me.pnlPROCESSANDO.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(246, Byte), Integer))
        Me.pnlPROCESSANDO.Controls.Add(Me.lblTOTAL)
        Me.pnlPROCESSANDO.Controls.Add(Me.btnCANCELAR)
        Me.pnlPROCESSANDO.Controls.Add(Me.prgPROC)
        Me.pnlPROCESSANDO.Controls.Add(Me.lblPROC_AVISO)
        Me.pnlPROCESSANDO.Location = New System.Drawing.Point(370, 188)
        Me.pnlPROCESSANDO.Name = "pnlPROCESSANDO"
        Me.pnlPROCESSANDO.Size = New System.Drawing.Size(305, 120)
        Me.pnlPROCESSANDO.TabIndex = 135
        Me.pnlPROCESSANDO.Visible = False
        '
        'lblTOTAL
        '
        Me.lblTOTAL.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTOTAL.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.lblTOTAL.Location = New System.Drawing.Point(3, 60)
        Me.lblTOTAL.Name = "lblTOTAL"
        Me.lblTOTAL.Size = New System.Drawing.Size(299, 18)
        Me.lblTOTAL.TabIndex = 118
        Me.lblTOTAL.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'btnCANCELAR
        '
        Me.btnCANCELAR.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnCANCELAR.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnCANCELAR.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.btnCANCELAR.Location = New System.Drawing.Point(113, 85)
        Me.btnCANCELAR.Name = "btnCANCELAR"
        Me.btnCANCELAR.Size = New System.Drawing.Size(84, 20)
        Me.btnCANCELAR.TabIndex = 117
        Me.btnCANCELAR.Text = "Cancelar"
        Me.btnCANCELAR.UseVisualStyleBackColor = True
        '
        'prgPROC
        '
        Me.prgPROC.Location = New System.Drawing.Point(31, 41)
        Me.prgPROC.MarqueeAnimationSpeed = 50
        Me.prgPROC.Name = "prgPROC"
        Me.prgPROC.Size = New System.Drawing.Size(245, 16)
        Me.prgPROC.TabIndex = 13
        '
        'lblPROC_AVISO
        '
        Me.lblPROC_AVISO.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPROC_AVISO.Location = New System.Drawing.Point(3, 16)
        Me.lblPROC_AVISO.Name = "lblPROC_AVISO"
        Me.lblPROC_AVISO.Size = New System.Drawing.Size(299, 22)
        Me.lblPROC_AVISO.TabIndex = 12
        Me.lblPROC_AVISO.Text = "Gerando Boletos"
        Me.lblPROC_AVISO.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'PictureBox1
        '
        Me.PictureBox1.BackColor = System.Drawing.Color.Transparent
        Me.PictureBox1.Image = My.Resources.Resources.ico_boleto_faturado
        Me.PictureBox1.Location = New System.Drawing.Point(12, 20)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(39, 28)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox1.TabIndex = 136
        Me.PictureBox1.TabStop = False
        '
        'btnMARCAR
        '
        Me.btnMARCAR.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnMARCAR.BackgroundImage = My.Resources.Resources.marcar
        Me.btnMARCAR.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.btnMARCAR.FlatAppearance.BorderSize = 0
        Me.btnMARCAR.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(CType(CType(144, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(232, Byte), Integer))
        Me.btnMARCAR.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(216, Byte), Integer), CType(CType(232, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.btnMARCAR.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnMARCAR.Location = New System.Drawing.Point(1094, 23)
        Me.btnMARCAR.Name = "btnMARCAR"
        Me.btnMARCAR.Size = New System.Drawing.Size(18, 18)
        Me.btnMARCAR.TabIndex = 14
        Me.btnMARCAR.TabStop = False
        Me.ToolTipBoletos.SetToolTip(Me.btnMARCAR, "Marcar todos")
        Me.btnMARCAR.UseVisualStyleBackColor = True
        '
        'btnDESMARCAR
        '
        Me.btnDESMARCAR.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnDESMARCAR.BackgroundImage = My.Resources.Resources.desmarcar
        Me.btnDESMARCAR.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.btnDESMARCAR.FlatAppearance.BorderSize = 0
        Me.btnDESMARCAR.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(CType(CType(144, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(232, Byte), Integer))
        Me.btnDESMARCAR.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(216, Byte), Integer), CType(CType(232, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.btnDESMARCAR.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnDESMARCAR.Location = New System.Drawing.Point(1118, 23)
        Me.btnDESMARCAR.Name = "btnDESMARCAR"
        Me.btnDESMARCAR.Size = New System.Drawing.Size(18, 18)
        Me.btnDESMARCAR.TabIndex = 15
        Me.btnDESMARCAR.TabStop = False
        Me.ToolTipBoletos.SetToolTip(Me.btnDESMARCAR, "Desmarcar todos")
        Me.btnDESMARCAR.UseVisualStyleBackColor = True
        '
        'SecPANEL1
        '
        Me.SecPANEL1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.SecPANEL1.BackColor = System.Drawing.Color.White
        Me.SecPANEL1.Controls.Add(Me.Label5)
        Me.SecPANEL1.Controls.Add(Me.txtLOTE_REMESSA)
        Me.SecPANEL1.Controls.Add(Me.cboCONTA_CORRENTE)
        Me.SecPANEL1.Controls.Add(Me.Label13)
        Me.SecPANEL1.Controls.Add(Me.txtARQUIVO)
        Me.SecPANEL1.Controls.Add(Me.btnABRIR)
        Me.SecPANEL1.Controls.Add(Me.Label20)
        Me.SecPANEL1.Location = New System.Drawing.Point(12, 63)
        Me.SecPANEL1.Name = "SecPANEL1"
        Me.SecPANEL1.Size = New System.Drawing.Size(1085, 70)
        Me.SecPANEL1.TabIndex = 138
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
        Me.dgvGRADE.Location = New System.Drawing.Point(12, 139)
        Me.dgvGRADE.Name = "dgvGRADE"
        Me.dgvGRADE.ReadOnly = True
        Me.dgvGRADE.RowHeadersVisible = False
        Me.dgvGRADE.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvGRADE.Size = New System.Drawing.Size(910, 608)
        Me.dgvGRADE.TabIndex = 9
        Me.dgvGRADE.TabStop = False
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
        Me.btnHISTORICO.Location = New System.Drawing.Point(983, 16)
        Me.btnHISTORICO.Name = "btnHISTORICO"
        Me.btnHISTORICO.Size = New System.Drawing.Size(104, 32)
        Me.btnHISTORICO.TabIndex = 5
        Me.btnHISTORICO.TabStop = False
        Me.btnHISTORICO.Text = " Histórico"
        Me.btnHISTORICO.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnHISTORICO.UseVisualStyleBackColor = True
        '
        'btnEXPORTAR
        '
        Me.btnEXPORTAR.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnEXPORTAR.FlatAppearance.BorderSize = 0
        Me.btnEXPORTAR.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(CType(CType(144, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(232, Byte), Integer))
        Me.btnEXPORTAR.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(216, Byte), Integer), CType(CType(232, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.btnEXPORTAR.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnEXPORTAR.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnEXPORTAR.Image = My.Resources.Resources.btEXPORTACAO
        Me.btnEXPORTAR.Location = New System.Drawing.Point(653, 16)
        Me.btnEXPORTAR.Name = "btnEXPORTAR"
        Me.btnEXPORTAR.Size = New System.Drawing.Size(104, 32)
        Me.btnEXPORTAR.TabIndex = 4
        Me.btnEXPORTAR.TabStop = False
        Me.btnEXPORTAR.Text = " Exportar"
        Me.btnEXPORTAR.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnEXPORTAR.UseVisualStyleBackColor = True
        '
        'btnADICIONAR
        '
        Me.btnADICIONAR.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnADICIONAR.FlatAppearance.BorderSize = 0
        Me.btnADICIONAR.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(CType(CType(144, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(232, Byte), Integer))
        Me.btnADICIONAR.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(216, Byte), Integer), CType(CType(232, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.btnADICIONAR.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnADICIONAR.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnADICIONAR.Image = My.Resources.Resources.adicionar
        Me.btnADICIONAR.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnADICIONAR.Location = New System.Drawing.Point(928, 148)
        Me.btnADICIONAR.Name = "btnADICIONAR"
        Me.btnADICIONAR.Size = New System.Drawing.Size(169, 29)
        Me.btnADICIONAR.TabIndex = 6
        Me.btnADICIONAR.TabStop = False
        Me.btnADICIONAR.Text = " Adicionar"
        Me.btnADICIONAR.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnADICIONAR.UseVisualStyleBackColor = True
        '
        'btnREMOVER
        '
        Me.btnREMOVER.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnREMOVER.FlatAppearance.BorderSize = 0
        Me.btnREMOVER.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(CType(CType(144, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(232, Byte), Integer))
        Me.btnREMOVER.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(216, Byte), Integer), CType(CType(232, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.btnREMOVER.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnREMOVER.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnREMOVER.Image = My.Resources.Resources.remover
        Me.btnREMOVER.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnREMOVER.Location = New System.Drawing.Point(928, 183)
        Me.btnREMOVER.Name = "btnREMOVER"
        Me.btnREMOVER.Size = New System.Drawing.Size(169, 29)
        Me.btnREMOVER.TabIndex = 7
        Me.btnREMOVER.TabStop = False
        Me.btnREMOVER.Text = " Remover"
        Me.btnREMOVER.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnREMOVER.UseVisualStyleBackColor = True
        '
        'pnlBOLETOS_NAO_ADICIONADOS
        '
        Me.pnlBOLETOS_NAO_ADICIONADOS.Controls.Add(Me.btnFILTRAR)
        Me.pnlBOLETOS_NAO_ADICIONADOS.Controls.Add(Me.mc)
        Me.pnlBOLETOS_NAO_ADICIONADOS.Controls.Add(Me.pnlFILTROS)
        Me.pnlBOLETOS_NAO_ADICIONADOS.Controls.Add(Me.txtPESQUISA_RAPIDA)
        Me.pnlBOLETOS_NAO_ADICIONADOS.Controls.Add(Me.pnlBOLETOS_NAO_DISPONIVEIS)
        Me.pnlBOLETOS_NAO_ADICIONADOS.Controls.Add(Me.btnMARCAR)
        Me.pnlBOLETOS_NAO_ADICIONADOS.Controls.Add(Me.btnDESMARCAR)
        Me.pnlBOLETOS_NAO_ADICIONADOS.Controls.Add(Me.Label3)
        Me.pnlBOLETOS_NAO_ADICIONADOS.Controls.Add(Me.dgvGRADE_NAO_ADICIONADOS)
        Me.pnlBOLETOS_NAO_ADICIONADOS.Controls.Add(Me.btnADICIONAR_REGISTRO)
        Me.pnlBOLETOS_NAO_ADICIONADOS.Controls.Add(Me.btnFECHAR)
        Me.pnlBOLETOS_NAO_ADICIONADOS.Location = New System.Drawing.Point(69, 230)
        Me.pnlBOLETOS_NAO_ADICIONADOS.Name = "pnlBOLETOS_NAO_ADICIONADOS"
        Me.pnlBOLETOS_NAO_ADICIONADOS.Size = New System.Drawing.Size(1151, 439)
        Me.pnlBOLETOS_NAO_ADICIONADOS.TabIndex = 141
        Me.pnlBOLETOS_NAO_ADICIONADOS.Visible = False
        '
        'btnFILTRAR
        '
        Me.btnFILTRAR.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnFILTRAR.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnFILTRAR.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.btnFILTRAR.Location = New System.Drawing.Point(15, 399)
        Me.btnFILTRAR.Name = "btnFILTRAR"
        Me.btnFILTRAR.Size = New System.Drawing.Size(84, 20)
        Me.btnFILTRAR.TabIndex = 139
        Me.btnFILTRAR.Text = "Filtrar"
        Me.btnFILTRAR.UseVisualStyleBackColor = True
        '
        'mc
        '
        Me.mc.Location = New System.Drawing.Point(701, 139)
        Me.mc.Name = "mc"
        Me.mc.TabIndex = 137
        Me.mc.Visible = False
        '
        'pnlFILTROS
        '
        Me.pnlFILTROS.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(246, Byte), Integer))
        Me.pnlFILTROS.Controls.Add(Me.btnOK)
        Me.pnlFILTROS.Controls.Add(Me.chkLISTAR_BOLETOS_JA_IMPRESSOS)
        Me.pnlFILTROS.Controls.Add(Me.btnDATA_FIM)
        Me.pnlFILTROS.Controls.Add(Me.btnDATA_INI)
        Me.pnlFILTROS.Controls.Add(Me.mskDATA_FIM)
        Me.pnlFILTROS.Controls.Add(Me.Label1)
        Me.pnlFILTROS.Controls.Add(Me.mskDATA_INI)
        Me.pnlFILTROS.Controls.Add(Me.Label8)
        Me.pnlFILTROS.Controls.Add(Me.btnCANCELAR_FILTROS)
        Me.pnlFILTROS.Controls.Add(Me.Label2)
        Me.pnlFILTROS.Location = New System.Drawing.Point(223, 121)
        Me.pnlFILTROS.Name = "pnlFILTROS"
        Me.pnlFILTROS.Size = New System.Drawing.Size(316, 196)
        Me.pnlFILTROS.TabIndex = 138
        Me.pnlFILTROS.Visible = False
        '
        'btnOK
        '
        Me.btnOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnOK.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnOK.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.btnOK.Location = New System.Drawing.Point(130, 164)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(84, 20)
        Me.btnOK.TabIndex = 5
        Me.btnOK.Text = "OK"
        Me.btnOK.UseVisualStyleBackColor = True
        '
        'chkLISTAR_BOLETOS_JA_IMPRESSOS
        '
        Me.chkLISTAR_BOLETOS_JA_IMPRESSOS.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.chkLISTAR_BOLETOS_JA_IMPRESSOS.AutoSize = True
        Me.chkLISTAR_BOLETOS_JA_IMPRESSOS.Location = New System.Drawing.Point(13, 118)
        Me.chkLISTAR_BOLETOS_JA_IMPRESSOS.Name = "chkLISTAR_BOLETOS_JA_IMPRESSOS"
        Me.chkLISTAR_BOLETOS_JA_IMPRESSOS.Size = New System.Drawing.Size(256, 17)
        Me.chkLISTAR_BOLETOS_JA_IMPRESSOS.TabIndex = 4
        Me.chkLISTAR_BOLETOS_JA_IMPRESSOS.Text = "Listar boletos já exportados / impressos"
        Me.chkLISTAR_BOLETOS_JA_IMPRESSOS.UseVisualStyleBackColor = True
        '
        'btnDATA_FIM
        '
        Me.btnDATA_FIM.BackColor = System.Drawing.Color.Transparent
        Me.btnDATA_FIM.BackgroundImage = CType(resources.GetObject("btnDATA_FIM.BackgroundImage"), System.Drawing.Image)
        Me.btnDATA_FIM.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.btnDATA_FIM.FlatAppearance.BorderSize = 0
        Me.btnDATA_FIM.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(CType(CType(144, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(232, Byte), Integer))
        Me.btnDATA_FIM.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(216, Byte), Integer), CType(CType(232, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.btnDATA_FIM.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnDATA_FIM.Location = New System.Drawing.Point(244, 65)
        Me.btnDATA_FIM.Name = "btnDATA_FIM"
        Me.btnDATA_FIM.Size = New System.Drawing.Size(21, 21)
        Me.btnDATA_FIM.TabIndex = 3
        Me.btnDATA_FIM.TabStop = False
        Me.btnDATA_FIM.UseVisualStyleBackColor = False
        '
        'btnDATA_INI
        '
        Me.btnDATA_INI.BackColor = System.Drawing.Color.Transparent
        Me.btnDATA_INI.BackgroundImage = CType(resources.GetObject("btnDATA_INI.BackgroundImage"), System.Drawing.Image)
        Me.btnDATA_INI.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.btnDATA_INI.FlatAppearance.BorderSize = 0
        Me.btnDATA_INI.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(CType(CType(144, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(232, Byte), Integer))
        Me.btnDATA_INI.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(216, Byte), Integer), CType(CType(232, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.btnDATA_INI.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnDATA_INI.Location = New System.Drawing.Point(97, 65)
        Me.btnDATA_INI.Name = "btnDATA_INI"
        Me.btnDATA_INI.Size = New System.Drawing.Size(21, 21)
        Me.btnDATA_INI.TabIndex = 1
        Me.btnDATA_INI.TabStop = False
        Me.btnDATA_INI.UseVisualStyleBackColor = False
        '
        'mskDATA_FIM
        '
        Me.mskDATA_FIM.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.mskDATA_FIM.Location = New System.Drawing.Point(164, 65)
        Me.mskDATA_FIM.Mask = "##/##/####"
        Me.mskDATA_FIM.Name = "mskDATA_FIM"
        Me.mskDATA_FIM.Size = New System.Drawing.Size(74, 21)
        Me.mskDATA_FIM.TabIndex = 2
        Me.mskDATA_FIM.TextMaskFormat = System.Windows.Forms.MaskFormat.IncludePromptAndLiterals
        Me.mskDATA_FIM.ValidatingType = GetType(Date)
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(120, 70)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(38, 13)
        Me.Label1.TabIndex = 130
        Me.Label1.Text = "até"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'mskDATA_INI
        '
        Me.mskDATA_INI.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.mskDATA_INI.Location = New System.Drawing.Point(17, 65)
        Me.mskDATA_INI.Mask = "##/##/####"
        Me.mskDATA_INI.Name = "mskDATA_INI"
        Me.mskDATA_INI.Size = New System.Drawing.Size(74, 21)
        Me.mskDATA_INI.TabIndex = 0
        Me.mskDATA_INI.TextMaskFormat = System.Windows.Forms.MaskFormat.IncludePromptAndLiterals
        Me.mskDATA_INI.ValidatingType = GetType(Date)
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.BackColor = System.Drawing.Color.Transparent
        Me.Label8.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.Location = New System.Drawing.Point(14, 49)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(50, 13)
        Me.Label8.TabIndex = 129
        Me.Label8.Text = "Período"
        '
        'btnCANCELAR_FILTROS
        '
        Me.btnCANCELAR_FILTROS.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnCANCELAR_FILTROS.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnCANCELAR_FILTROS.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.btnCANCELAR_FILTROS.Location = New System.Drawing.Point(220, 164)
        Me.btnCANCELAR_FILTROS.Name = "btnCANCELAR_FILTROS"
        Me.btnCANCELAR_FILTROS.Size = New System.Drawing.Size(84, 20)
        Me.btnCANCELAR_FILTROS.TabIndex = 6
        Me.btnCANCELAR_FILTROS.Text = "Cancelar"
        Me.btnCANCELAR_FILTROS.UseVisualStyleBackColor = True
        '
        'Label2
        '
        Me.Label2.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(4, 3)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(53, 22)
        Me.Label2.TabIndex = 12
        Me.Label2.Text = "Filtros"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtPESQUISA_RAPIDA
        '
        Me.txtPESQUISA_RAPIDA.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtPESQUISA_RAPIDA.BackColor = System.Drawing.Color.White
        Me.txtPESQUISA_RAPIDA.Location = New System.Drawing.Point(804, 19)
        Me.txtPESQUISA_RAPIDA.MaxLength = 100
        Me.txtPESQUISA_RAPIDA.Name = "txtPESQUISA_RAPIDA"
        Me.txtPESQUISA_RAPIDA.Size = New System.Drawing.Size(268, 20)
        Me.txtPESQUISA_RAPIDA.TabIndex = 21
        Me.txtPESQUISA_RAPIDA.TextoPadrao = "Pesquisa Rápida"
        '
        'pnlBOLETOS_NAO_DISPONIVEIS
        '
        Me.pnlBOLETOS_NAO_DISPONIVEIS.BackColor = System.Drawing.Color.White
        Me.pnlBOLETOS_NAO_DISPONIVEIS.Controls.Add(Me.Label7)
        Me.pnlBOLETOS_NAO_DISPONIVEIS.Location = New System.Drawing.Point(347, 187)
        Me.pnlBOLETOS_NAO_DISPONIVEIS.Name = "pnlBOLETOS_NAO_DISPONIVEIS"
        Me.pnlBOLETOS_NAO_DISPONIVEIS.Size = New System.Drawing.Size(360, 100)
        Me.pnlBOLETOS_NAO_DISPONIVEIS.TabIndex = 16
        Me.pnlBOLETOS_NAO_DISPONIVEIS.Visible = False
        '
        'Label7
        '
        Me.Label7.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(24, 42)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(316, 17)
        Me.Label7.TabIndex = 0
        Me.Label7.Text = "Não há boletos disponíveis para adicionar"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(12, 23)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(206, 14)
        Me.Label3.TabIndex = 13
        Me.Label3.Text = "Boletos ainda não adicionados"
        '
        'dgvGRADE_NAO_ADICIONADOS
        '
        Me.dgvGRADE_NAO_ADICIONADOS.AllowUserToAddRows = False
        Me.dgvGRADE_NAO_ADICIONADOS.AllowUserToDeleteRows = False
        Me.dgvGRADE_NAO_ADICIONADOS.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dgvGRADE_NAO_ADICIONADOS.BackgroundColor = System.Drawing.Color.White
        Me.dgvGRADE_NAO_ADICIONADOS.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.dgvGRADE_NAO_ADICIONADOS.CellBorderStyle = System.Windows.Forms.DataGridViewCellBorderStyle.SingleHorizontal
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle3.BackColor = System.Drawing.Color.Navy
        DataGridViewCellStyle3.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle3.ForeColor = System.Drawing.Color.White
        DataGridViewCellStyle3.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle3.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle3.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvGRADE_NAO_ADICIONADOS.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle3
        Me.dgvGRADE_NAO_ADICIONADOS.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvGRADE_NAO_ADICIONADOS.Cursor = System.Windows.Forms.Cursors.Default
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle4.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle4.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle4.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        DataGridViewCellStyle4.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(201, Byte), Integer), CType(CType(214, Byte), Integer), CType(CType(231, Byte), Integer))
        DataGridViewCellStyle4.SelectionForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        DataGridViewCellStyle4.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgvGRADE_NAO_ADICIONADOS.DefaultCellStyle = DataGridViewCellStyle4
        Me.dgvGRADE_NAO_ADICIONADOS.GridColor = System.Drawing.Color.FromArgb(CType(CType(201, Byte), Integer), CType(CType(214, Byte), Integer), CType(CType(231, Byte), Integer))
        Me.dgvGRADE_NAO_ADICIONADOS.Location = New System.Drawing.Point(15, 44)
        Me.dgvGRADE_NAO_ADICIONADOS.Name = "dgvGRADE_NAO_ADICIONADOS"
        Me.dgvGRADE_NAO_ADICIONADOS.ReadOnly = True
        Me.dgvGRADE_NAO_ADICIONADOS.RowHeadersVisible = False
        Me.dgvGRADE_NAO_ADICIONADOS.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvGRADE_NAO_ADICIONADOS.Size = New System.Drawing.Size(1122, 336)
        Me.dgvGRADE_NAO_ADICIONADOS.TabIndex = 12
        Me.dgvGRADE_NAO_ADICIONADOS.TabStop = False
        '
        'btnADICIONAR_REGISTRO
        '
        Me.btnADICIONAR_REGISTRO.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnADICIONAR_REGISTRO.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnADICIONAR_REGISTRO.Location = New System.Drawing.Point(969, 399)
        Me.btnADICIONAR_REGISTRO.Name = "btnADICIONAR_REGISTRO"
        Me.btnADICIONAR_REGISTRO.Size = New System.Drawing.Size(81, 20)
        Me.btnADICIONAR_REGISTRO.TabIndex = 10
        Me.btnADICIONAR_REGISTRO.Text = "Adicionar"
        Me.btnADICIONAR_REGISTRO.UseVisualStyleBackColor = True
        '
        'btnFECHAR
        '
        Me.btnFECHAR.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnFECHAR.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnFECHAR.Location = New System.Drawing.Point(1056, 399)
        Me.btnFECHAR.Name = "btnFECHAR"
        Me.btnFECHAR.Size = New System.Drawing.Size(81, 20)
        Me.btnFECHAR.TabIndex = 11
        Me.btnFECHAR.Text = "Fechar"
        Me.btnFECHAR.UseVisualStyleBackColor = True
        '
        'btnIMPRIMIR
        '
        Me.btnIMPRIMIR.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnIMPRIMIR.FlatAppearance.BorderSize = 0
        Me.btnIMPRIMIR.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(CType(CType(144, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(232, Byte), Integer))
        Me.btnIMPRIMIR.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(216, Byte), Integer), CType(CType(232, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.btnIMPRIMIR.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnIMPRIMIR.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnIMPRIMIR.Image = CType(resources.GetObject("btnIMPRIMIR.Image"), System.Drawing.Image)
        Me.btnIMPRIMIR.Location = New System.Drawing.Point(763, 16)
        Me.btnIMPRIMIR.Name = "btnIMPRIMIR"
        Me.btnIMPRIMIR.Size = New System.Drawing.Size(104, 32)
        Me.btnIMPRIMIR.TabIndex = 142
        Me.btnIMPRIMIR.TabStop = False
        Me.btnIMPRIMIR.Text = " Imprimir"
        Me.btnIMPRIMIR.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnIMPRIMIR.UseVisualStyleBackColor = True
        '
        'pnlIMPRIMIR
        '
        Me.pnlIMPRIMIR.Controls.Add(Me.chkINCLUIR_OBSERVACAO)
        Me.pnlIMPRIMIR.Controls.Add(Me.nudVIAS)
        Me.pnlIMPRIMIR.Controls.Add(Me.Label26)
        Me.pnlIMPRIMIR.Controls.Add(Me.Label48)
        Me.pnlIMPRIMIR.Controls.Add(Me.cboIDENTIFICACAO_SACADO)
        Me.pnlIMPRIMIR.Controls.Add(Me.btnOK_IMPRIMIR)
        Me.pnlIMPRIMIR.Controls.Add(Me.btnCANCELAR_IMPRIMIR)
        Me.pnlIMPRIMIR.Controls.Add(Me.Label44)
        Me.pnlIMPRIMIR.Location = New System.Drawing.Point(25, 54)
        Me.pnlIMPRIMIR.Name = "pnlIMPRIMIR"
        Me.pnlIMPRIMIR.Size = New System.Drawing.Size(351, 170)
        Me.pnlIMPRIMIR.TabIndex = 119
        Me.pnlIMPRIMIR.Visible = False
        '
        'chkINCLUIR_OBSERVACAO
        '
        Me.chkINCLUIR_OBSERVACAO.AutoSize = True
        Me.chkINCLUIR_OBSERVACAO.Location = New System.Drawing.Point(18, 42)
        Me.chkINCLUIR_OBSERVACAO.Name = "chkINCLUIR_OBSERVACAO"
        Me.chkINCLUIR_OBSERVACAO.Size = New System.Drawing.Size(271, 17)
        Me.chkINCLUIR_OBSERVACAO.TabIndex = 0
        Me.chkINCLUIR_OBSERVACAO.Text = "Incluir observação da conta nas instruções"
        Me.chkINCLUIR_OBSERVACAO.UseVisualStyleBackColor = True
        '
        'nudVIAS
        '
        Me.nudVIAS.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.nudVIAS.Location = New System.Drawing.Point(200, 97)
        Me.nudVIAS.Maximum = New Decimal(New Integer() {99, 0, 0, 0})
        Me.nudVIAS.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.nudVIAS.Name = "nudVIAS"
        Me.nudVIAS.Size = New System.Drawing.Size(54, 21)
        Me.nudVIAS.TabIndex = 2
        Me.nudVIAS.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'Label26
        '
        Me.Label26.BackColor = System.Drawing.Color.Transparent
        Me.Label26.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label26.Location = New System.Drawing.Point(15, 105)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(115, 13)
        Me.Label26.TabIndex = 8
        Me.Label26.Text = "Nº Vias"
        '
        'Label48
        '
        Me.Label48.BackColor = System.Drawing.Color.Transparent
        Me.Label48.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label48.Location = New System.Drawing.Point(15, 78)
        Me.Label48.Name = "Label48"
        Me.Label48.Size = New System.Drawing.Size(179, 13)
        Me.Label48.TabIndex = 6
        Me.Label48.Text = "Identificação do sacado"
        '
        'cboIDENTIFICACAO_SACADO
        '
        Me.cboIDENTIFICACAO_SACADO.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboIDENTIFICACAO_SACADO.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Append
        Me.cboIDENTIFICACAO_SACADO.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cboIDENTIFICACAO_SACADO.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboIDENTIFICACAO_SACADO.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.cboIDENTIFICACAO_SACADO.FormattingEnabled = True
        Me.cboIDENTIFICACAO_SACADO.Items.AddRange(New Object() {"1", "2", "3"})
        Me.cboIDENTIFICACAO_SACADO.Location = New System.Drawing.Point(200, 70)
        Me.cboIDENTIFICACAO_SACADO.MaxLength = 50
        Me.cboIDENTIFICACAO_SACADO.Name = "cboIDENTIFICACAO_SACADO"
        Me.cboIDENTIFICACAO_SACADO.Size = New System.Drawing.Size(135, 21)
        Me.cboIDENTIFICACAO_SACADO.TabIndex = 1
        '
        'btnOK_IMPRIMIR
        '
        Me.btnOK_IMPRIMIR.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnOK_IMPRIMIR.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnOK_IMPRIMIR.Location = New System.Drawing.Point(167, 139)
        Me.btnOK_IMPRIMIR.Name = "btnOK_IMPRIMIR"
        Me.btnOK_IMPRIMIR.Size = New System.Drawing.Size(81, 20)
        Me.btnOK_IMPRIMIR.TabIndex = 3
        Me.btnOK_IMPRIMIR.Text = "OK"
        Me.btnOK_IMPRIMIR.UseVisualStyleBackColor = True
        '
        'btnCANCELAR_IMPRIMIR
        '
        Me.btnCANCELAR_IMPRIMIR.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCANCELAR_IMPRIMIR.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnCANCELAR_IMPRIMIR.Location = New System.Drawing.Point(254, 139)
        Me.btnCANCELAR_IMPRIMIR.Name = "btnCANCELAR_IMPRIMIR"
        Me.btnCANCELAR_IMPRIMIR.Size = New System.Drawing.Size(81, 20)
        Me.btnCANCELAR_IMPRIMIR.TabIndex = 4
        Me.btnCANCELAR_IMPRIMIR.Text = "Cancelar"
        Me.btnCANCELAR_IMPRIMIR.UseVisualStyleBackColor = True
        '
        'Label44
        '
        Me.Label44.AutoSize = True
        Me.Label44.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label44.Location = New System.Drawing.Point(7, 10)
        Me.Label44.Name = "Label44"
        Me.Label44.Size = New System.Drawing.Size(130, 16)
        Me.Label44.TabIndex = 0
        Me.Label44.Text = "Imprimir Boletos"
        '
        'btnRELATORIO
        '
        Me.btnRELATORIO.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnRELATORIO.FlatAppearance.BorderSize = 0
        Me.btnRELATORIO.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(CType(CType(144, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(232, Byte), Integer))
        Me.btnRELATORIO.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(216, Byte), Integer), CType(CType(232, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.btnRELATORIO.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnRELATORIO.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnRELATORIO.Image = My.Resources.Resources.btrelatorio
        Me.btnRELATORIO.Location = New System.Drawing.Point(873, 16)
        Me.btnRELATORIO.Name = "btnRELATORIO"
        Me.btnRELATORIO.Size = New System.Drawing.Size(104, 32)
        Me.btnRELATORIO.TabIndex = 143
        Me.btnRELATORIO.TabStop = False
        Me.btnRELATORIO.Text = "Relatório"
        Me.btnRELATORIO.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnRELATORIO.UseVisualStyleBackColor = True
        '
        'btnLIMPARLISTA
        '
        Me.btnLIMPARLISTA.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnLIMPARLISTA.FlatAppearance.BorderSize = 0
        Me.btnLIMPARLISTA.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(CType(CType(144, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(232, Byte), Integer))
        Me.btnLIMPARLISTA.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(216, Byte), Integer), CType(CType(232, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.btnLIMPARLISTA.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnLIMPARLISTA.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnLIMPARLISTA.Image = My.Resources.Resources.limpar_tudo
        Me.btnLIMPARLISTA.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnLIMPARLISTA.Location = New System.Drawing.Point(928, 218)
        Me.btnLIMPARLISTA.Name = "btnLIMPARLISTA"
        Me.btnLIMPARLISTA.Size = New System.Drawing.Size(169, 29)
        Me.btnLIMPARLISTA.TabIndex = 144
        Me.btnLIMPARLISTA.TabStop = False
        Me.btnLIMPARLISTA.Text = " Limpar Lista"
        Me.btnLIMPARLISTA.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnLIMPARLISTA.UseVisualStyleBackColor = True
        '
        'frmBOLETOS
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(246, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(1109, 741)
        Me.Controls.Add(Me.pnlBOLETOS_NAO_ADICIONADOS)
        Me.Controls.Add(Me.btnLIMPARLISTA)
        Me.Controls.Add(Me.btnRELATORIO)
        Me.Controls.Add(Me.pnlIMPRIMIR)
        Me.Controls.Add(Me.btnIMPRIMIR)
        Me.Controls.Add(Me.pnlPROCESSANDO)
        Me.Controls.Add(Me.lblQUANTIDADE_BOLETOS)
        Me.Controls.Add(Me.lblTOTAL_GERAL)
        Me.Controls.Add(Me.label6)
        Me.Controls.Add(Me.label4)
        Me.Controls.Add(Me.btnREMOVER)
        Me.Controls.Add(Me.btnADICIONAR)
        Me.Controls.Add(Me.btnEXPORTAR)
        Me.Controls.Add(Me.btnHISTORICO)
        Me.Controls.Add(Me.dgvGRADE)
        Me.Controls.Add(Me.SecPANEL1)
        Me.Controls.Add(Me.PictureBox1)
        Me.Controls.Add(Me.lblBOLETOS_EXPORTACAO)
        Me.Controls.Add(Me.lblBOLETOS)
        Me.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MinimumSize = New System.Drawing.Size(903, 581)
        Me.Name = "frmBOLETOS"
        Me.Text = "Boletos"
        Me.pnlPROCESSANDO.ResumeLayout(False)
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SecPANEL1.ResumeLayout(False)
        Me.SecPANEL1.PerformLayout()
        CType(Me.dgvGRADE, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlBOLETOS_NAO_ADICIONADOS.ResumeLayout(False)
        Me.pnlBOLETOS_NAO_ADICIONADOS.PerformLayout()
        Me.pnlFILTROS.ResumeLayout(False)
        Me.pnlFILTROS.PerformLayout()
        Me.pnlBOLETOS_NAO_DISPONIVEIS.ResumeLayout(False)
        CType(Me.dgvGRADE_NAO_ADICIONADOS, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlIMPRIMIR.ResumeLayout(False)
        Me.pnlIMPRIMIR.PerformLayout()
        CType(Me.nudVIAS, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblBOLETOS_EXPORTACAO As System.Windows.Forms.Label
    Friend WithEvents lblBOLETOS As System.Windows.Forms.Label
    Friend WithEvents cboCONTA_CORRENTE As Galnelia.ControlsNet.secCOMBOBOX
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents btnABRIR As Galnelia.ControlsNet.secFLATBOTAO
    Friend WithEvents txtARQUIVO As Galnelia.ControlsNet.secTEXT
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents pnlPROCESSANDO As Galnelia.ControlsNet.secPANEL
    Friend WithEvents btnCANCELAR As Galnelia.ControlsNet.secBOTAO
    Friend WithEvents prgPROC As System.Windows.Forms.ProgressBar
    Friend WithEvents lblPROC_AVISO As System.Windows.Forms.Label
    Friend WithEvents lblTOTAL As System.Windows.Forms.Label
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents lblTOTAL_GERAL As System.Windows.Forms.Label
    Friend WithEvents label6 As System.Windows.Forms.Label
    Friend WithEvents lblQUANTIDADE_BOLETOS As System.Windows.Forms.Label
    Friend WithEvents label4 As System.Windows.Forms.Label
    Friend WithEvents ToolTipBoletos As System.Windows.Forms.ToolTip
    Friend WithEvents txtLOTE_REMESSA As Galnelia.ControlsNet.secTEXT
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents SecPANEL1 As Galnelia.ControlsNet.secPANEL
    Friend WithEvents dgvGRADE As System.Windows.Forms.DataGridView
    Friend WithEvents btnHISTORICO As Galnelia.ControlsNet.secFLATBOTAO
    Friend WithEvents btnEXPORTAR As Galnelia.ControlsNet.secFLATBOTAO
    Friend WithEvents btnADICIONAR As Galnelia.ControlsNet.secFLATBOTAO
    Friend WithEvents btnREMOVER As Galnelia.ControlsNet.secFLATBOTAO
    Friend WithEvents pnlBOLETOS_NAO_ADICIONADOS As Galnelia.ControlsNet.secPANEL
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents dgvGRADE_NAO_ADICIONADOS As System.Windows.Forms.DataGridView
    Friend WithEvents btnADICIONAR_REGISTRO As Galnelia.ControlsNet.secBOTAO
    Friend WithEvents btnFECHAR As Galnelia.ControlsNet.secBOTAO
    Friend WithEvents btnMARCAR As Galnelia.ControlsNet.secFLATBOTAO
    Friend WithEvents btnDESMARCAR As Galnelia.ControlsNet.secFLATBOTAO
    Friend WithEvents pnlBOLETOS_NAO_DISPONIVEIS As Galnelia.ControlsNet.secPANEL
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents btnIMPRIMIR As Galnelia.ControlsNet.secFLATBOTAO
    Friend WithEvents pnlIMPRIMIR As Galnelia.ControlsNet.secPANEL
    Friend WithEvents chkINCLUIR_OBSERVACAO As System.Windows.Forms.CheckBox
    Friend WithEvents nudVIAS As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label26 As System.Windows.Forms.Label
    Friend WithEvents Label48 As System.Windows.Forms.Label
    Friend WithEvents cboIDENTIFICACAO_SACADO As Galnelia.ControlsNet.secCOMBOBOX
    Friend WithEvents btnOK_IMPRIMIR As Galnelia.ControlsNet.secBOTAO
    Friend WithEvents btnCANCELAR_IMPRIMIR As Galnelia.ControlsNet.secBOTAO
    Friend WithEvents Label44 As System.Windows.Forms.Label
    Friend WithEvents btnRELATORIO As Galnelia.ControlsNet.secFLATBOTAO
    Friend WithEvents txtPESQUISA_RAPIDA As Galnelia.ControlsNet.secTEXT_PESQUISA
    Friend WithEvents btnLIMPARLISTA As Galnelia.ControlsNet.secFLATBOTAO
    Friend WithEvents mc As System.Windows.Forms.MonthCalendar
    Friend WithEvents pnlFILTROS As Galnelia.ControlsNet.secPANEL
    Friend WithEvents btnOK As Galnelia.ControlsNet.secBOTAO
    Friend WithEvents chkLISTAR_BOLETOS_JA_IMPRESSOS As System.Windows.Forms.CheckBox
    Friend WithEvents btnDATA_FIM As Galnelia.ControlsNet.secFLATBOTAO
    Friend WithEvents btnDATA_INI As Galnelia.ControlsNet.secFLATBOTAO
    Friend WithEvents mskDATA_FIM As Galnelia.ControlsNet.secMASKED
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents mskDATA_INI As Galnelia.ControlsNet.secMASKED
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents btnCANCELAR_FILTROS As Galnelia.ControlsNet.secBOTAO
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents btnFILTRAR As Galnelia.ControlsNet.secBOTAO
End Class
