<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmGERAR_CONTAS_RECEBER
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmGERAR_CONTAS_RECEBER))
        Me.Label1 = New System.Windows.Forms.Label()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.pnlDADOS = New Galnelia.ControlsNet.secPANEL()
        Me.txtPROXIMOSXMESES = New Galnelia.ControlsNet.secTEXT()
        Me.cboPERIODOGERACAO = New Galnelia.ControlsNet.secCOMBOBOX()
        Me.lblMESES = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.lblDESCRICAO = New System.Windows.Forms.Label()
        Me.lblULTIMA_GERACAO = New System.Windows.Forms.Label()
        Me.btnFECHAR = New Galnelia.ControlsNet.secBOTAO()
        Me.btnOK = New Galnelia.ControlsNet.secBOTAO()
        Me.pnlPROCESSANDO = New Galnelia.ControlsNet.secPANEL()
        Me.btnCANCELAR = New Galnelia.ControlsNet.secBOTAO()
        Me.prbPROC = New System.Windows.Forms.ProgressBar()
        Me.lblPROC_AVISO = New System.Windows.Forms.Label()
        Me.lnkCONFIG_AVISO = New System.Windows.Forms.LinkLabel()
        Me.pnlCONFIG_AVISO = New Galnelia.ControlsNet.secPANEL()
        Me.chkNAO_AVISAR = New System.Windows.Forms.CheckBox()
        Me.btnAVISO_CANCELAR = New Galnelia.ControlsNet.secBOTAO()
        Me.btnAVISO_OK = New Galnelia.ControlsNet.secBOTAO()
        Me.txtAVISO_MESES = New Galnelia.ControlsNet.secTEXT()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.cmdAGENDAR = New Galnelia.ControlsNet.secBOTAO()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.btnHELP = New Galnelia.ControlsNet.secFLATBOTAO()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlDADOS.SuspendLayout()
        Me.pnlPROCESSANDO.SuspendLayout()
        Me.pnlCONFIG_AVISO.SuspendLayout()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Verdana", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(50, 26)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(203, 18)
        Me.Label1.TabIndex = 10
        Me.Label1.Text = "Gerar Contas a Receber"
        '
        'PictureBox1
        '
        Me.PictureBox1.BackColor = System.Drawing.Color.Transparent
        Me.PictureBox1.Image = My.Resources.Resources.iMASSA
        Me.PictureBox1.Location = New System.Drawing.Point(12, 12)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(32, 32)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.PictureBox1.TabIndex = 9
        Me.PictureBox1.TabStop = False
        '
        'pnlDADOS
        '
        Me.pnlDADOS.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnlDADOS.BackColor = System.Drawing.Color.White
        Me.pnlDADOS.Controls.Add(Me.txtPROXIMOSXMESES)
        Me.pnlDADOS.Controls.Add(Me.cboPERIODOGERACAO)
        Me.pnlDADOS.Controls.Add(Me.lblMESES)
        Me.pnlDADOS.Controls.Add(Me.Label7)
        Me.pnlDADOS.Controls.Add(Me.Label6)
        Me.pnlDADOS.Controls.Add(Me.Label5)
        Me.pnlDADOS.Controls.Add(Me.lblDESCRICAO)
        Me.pnlDADOS.Controls.Add(Me.lblULTIMA_GERACAO)
        Me.pnlDADOS.Location = New System.Drawing.Point(12, 52)
        Me.pnlDADOS.Name = "pnlDADOS"
        Me.pnlDADOS.Size = New System.Drawing.Size(455, 173)
        Me.pnlDADOS.TabIndex = 131
        '
        'txtPROXIMOSXMESES
        '
        Me.txtPROXIMOSXMESES.AutoTab = True
        Me.txtPROXIMOSXMESES.Enabled = False
        Me.txtPROXIMOSXMESES.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtPROXIMOSXMESES.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.txtPROXIMOSXMESES.Location = New System.Drawing.Point(207, 117)
        Me.txtPROXIMOSXMESES.MaxLength = 2
        Me.txtPROXIMOSXMESES.Name = "txtPROXIMOSXMESES"
        Me.txtPROXIMOSXMESES.Size = New System.Drawing.Size(34, 21)
        Me.txtPROXIMOSXMESES.TabIndex = 2
        '
        'cboPERIODOGERACAO
        '
        Me.cboPERIODOGERACAO.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Append
        Me.cboPERIODOGERACAO.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cboPERIODOGERACAO.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboPERIODOGERACAO.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.cboPERIODOGERACAO.FormattingEnabled = True
        Me.cboPERIODOGERACAO.Location = New System.Drawing.Point(146, 86)
        Me.cboPERIODOGERACAO.MaxLength = 50
        Me.cboPERIODOGERACAO.Name = "cboPERIODOGERACAO"
        Me.cboPERIODOGERACAO.Size = New System.Drawing.Size(124, 21)
        Me.cboPERIODOGERACAO.TabIndex = 1
        '
        'lblMESES
        '
        Me.lblMESES.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMESES.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.lblMESES.Location = New System.Drawing.Point(143, 126)
        Me.lblMESES.Name = "lblMESES"
        Me.lblMESES.Size = New System.Drawing.Size(58, 18)
        Me.lblMESES.TabIndex = 138
        Me.lblMESES.Text = "#"
        '
        'Label7
        '
        Me.Label7.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.Label7.Location = New System.Drawing.Point(11, 95)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(129, 18)
        Me.Label7.TabIndex = 137
        Me.Label7.Text = "Período de geração"
        '
        'Label6
        '
        Me.Label6.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.Label6.Location = New System.Drawing.Point(11, 48)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(427, 27)
        Me.Label6.TabIndex = 136
        Me.Label6.Text = "O processo irá gerar para o mês corrente ou para um período, todas as contas a re" & _
    "ceber ainda não geradas." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        '
        'Label5
        '
        Me.Label5.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.Label5.Location = New System.Drawing.Point(11, 10)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(427, 38)
        Me.Label5.TabIndex = 14
        Me.Label5.Text = "Clique no botão 'Gerar' para iniciar o processo de geração das contas a receber." & _
    Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        '
        'lblDESCRICAO
        '
        Me.lblDESCRICAO.AutoSize = True
        Me.lblDESCRICAO.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDESCRICAO.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.lblDESCRICAO.Location = New System.Drawing.Point(22, 24)
        Me.lblDESCRICAO.Name = "lblDESCRICAO"
        Me.lblDESCRICAO.Size = New System.Drawing.Size(0, 13)
        Me.lblDESCRICAO.TabIndex = 13
        '
        'lblULTIMA_GERACAO
        '
        Me.lblULTIMA_GERACAO.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblULTIMA_GERACAO.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblULTIMA_GERACAO.Location = New System.Drawing.Point(11, 151)
        Me.lblULTIMA_GERACAO.Name = "lblULTIMA_GERACAO"
        Me.lblULTIMA_GERACAO.Size = New System.Drawing.Size(429, 13)
        Me.lblULTIMA_GERACAO.TabIndex = 135
        Me.lblULTIMA_GERACAO.Text = "#"
        Me.lblULTIMA_GERACAO.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'btnFECHAR
        '
        Me.btnFECHAR.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnFECHAR.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnFECHAR.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.btnFECHAR.Location = New System.Drawing.Point(102, 271)
        Me.btnFECHAR.Name = "btnFECHAR"
        Me.btnFECHAR.Size = New System.Drawing.Size(84, 20)
        Me.btnFECHAR.TabIndex = 5
        Me.btnFECHAR.Text = "Fechar"
        Me.btnFECHAR.UseVisualStyleBackColor = True
        '
        'btnOK
        '
        Me.btnOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnOK.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnOK.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.btnOK.Location = New System.Drawing.Point(12, 271)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(84, 20)
        Me.btnOK.TabIndex = 4
        Me.btnOK.Text = "Gerar"
        Me.btnOK.UseVisualStyleBackColor = True
        '
        'pnlPROCESSANDO
        '
        Me.pnlPROCESSANDO.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(246, Byte), Integer))
        Me.pnlPROCESSANDO.Controls.Add(Me.btnCANCELAR)
        Me.pnlPROCESSANDO.Controls.Add(Me.prbPROC)
        Me.pnlPROCESSANDO.Controls.Add(Me.lblPROC_AVISO)
        Me.pnlPROCESSANDO.Location = New System.Drawing.Point(472, 24)
        Me.pnlPROCESSANDO.Name = "pnlPROCESSANDO"
        Me.pnlPROCESSANDO.Size = New System.Drawing.Size(305, 108)
        Me.pnlPROCESSANDO.TabIndex = 134
        Me.pnlPROCESSANDO.Visible = False
        '
        'btnCANCELAR
        '
        Me.btnCANCELAR.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnCANCELAR.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnCANCELAR.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.btnCANCELAR.Location = New System.Drawing.Point(109, 77)
        Me.btnCANCELAR.Name = "btnCANCELAR"
        Me.btnCANCELAR.Size = New System.Drawing.Size(84, 20)
        Me.btnCANCELAR.TabIndex = 117
        Me.btnCANCELAR.Text = "Cancelar"
        Me.btnCANCELAR.UseVisualStyleBackColor = True
        '
        'prbPROC
        '
        Me.prbPROC.Location = New System.Drawing.Point(31, 54)
        Me.prbPROC.MarqueeAnimationSpeed = 50
        Me.prbPROC.Name = "prbPROC"
        Me.prbPROC.Size = New System.Drawing.Size(245, 16)
        Me.prbPROC.TabIndex = 13
        '
        'lblPROC_AVISO
        '
        Me.lblPROC_AVISO.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPROC_AVISO.Location = New System.Drawing.Point(3, 19)
        Me.lblPROC_AVISO.Name = "lblPROC_AVISO"
        Me.lblPROC_AVISO.Size = New System.Drawing.Size(299, 22)
        Me.lblPROC_AVISO.TabIndex = 12
        Me.lblPROC_AVISO.Text = "Enviando dados"
        Me.lblPROC_AVISO.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lnkCONFIG_AVISO
        '
        Me.lnkCONFIG_AVISO.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lnkCONFIG_AVISO.AutoSize = True
        Me.lnkCONFIG_AVISO.Location = New System.Drawing.Point(11, 240)
        Me.lnkCONFIG_AVISO.Name = "lnkCONFIG_AVISO"
        Me.lnkCONFIG_AVISO.Size = New System.Drawing.Size(141, 13)
        Me.lnkCONFIG_AVISO.TabIndex = 3
        Me.lnkCONFIG_AVISO.TabStop = True
        Me.lnkCONFIG_AVISO.Text = "Configurações de aviso"
        '
        'pnlCONFIG_AVISO
        '
        Me.pnlCONFIG_AVISO.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(246, Byte), Integer))
        Me.pnlCONFIG_AVISO.Controls.Add(Me.chkNAO_AVISAR)
        Me.pnlCONFIG_AVISO.Controls.Add(Me.btnAVISO_CANCELAR)
        Me.pnlCONFIG_AVISO.Controls.Add(Me.btnAVISO_OK)
        Me.pnlCONFIG_AVISO.Controls.Add(Me.txtAVISO_MESES)
        Me.pnlCONFIG_AVISO.Controls.Add(Me.Label4)
        Me.pnlCONFIG_AVISO.Controls.Add(Me.Label3)
        Me.pnlCONFIG_AVISO.Controls.Add(Me.Label2)
        Me.pnlCONFIG_AVISO.Location = New System.Drawing.Point(472, 138)
        Me.pnlCONFIG_AVISO.Name = "pnlCONFIG_AVISO"
        Me.pnlCONFIG_AVISO.Size = New System.Drawing.Size(375, 139)
        Me.pnlCONFIG_AVISO.TabIndex = 137
        Me.pnlCONFIG_AVISO.Visible = False
        '
        'chkNAO_AVISAR
        '
        Me.chkNAO_AVISAR.AutoSize = True
        Me.chkNAO_AVISAR.Location = New System.Drawing.Point(11, 71)
        Me.chkNAO_AVISAR.Name = "chkNAO_AVISAR"
        Me.chkNAO_AVISAR.Size = New System.Drawing.Size(291, 17)
        Me.chkNAO_AVISAR.TabIndex = 1
        Me.chkNAO_AVISAR.Text = "Não avisar sobre geração de contas a receber"
        Me.chkNAO_AVISAR.UseVisualStyleBackColor = True
        '
        'btnAVISO_CANCELAR
        '
        Me.btnAVISO_CANCELAR.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnAVISO_CANCELAR.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnAVISO_CANCELAR.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.btnAVISO_CANCELAR.Location = New System.Drawing.Point(279, 109)
        Me.btnAVISO_CANCELAR.Name = "btnAVISO_CANCELAR"
        Me.btnAVISO_CANCELAR.Size = New System.Drawing.Size(84, 20)
        Me.btnAVISO_CANCELAR.TabIndex = 3
        Me.btnAVISO_CANCELAR.Text = "Cancelar"
        Me.btnAVISO_CANCELAR.UseVisualStyleBackColor = True
        '
        'btnAVISO_OK
        '
        Me.btnAVISO_OK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnAVISO_OK.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnAVISO_OK.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.btnAVISO_OK.Location = New System.Drawing.Point(189, 109)
        Me.btnAVISO_OK.Name = "btnAVISO_OK"
        Me.btnAVISO_OK.Size = New System.Drawing.Size(84, 20)
        Me.btnAVISO_OK.TabIndex = 2
        Me.btnAVISO_OK.Text = "OK"
        Me.btnAVISO_OK.UseVisualStyleBackColor = True
        '
        'txtAVISO_MESES
        '
        Me.txtAVISO_MESES.AutoTab = True
        Me.txtAVISO_MESES.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtAVISO_MESES.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.txtAVISO_MESES.Location = New System.Drawing.Point(272, 38)
        Me.txtAVISO_MESES.MaxLength = 2
        Me.txtAVISO_MESES.Name = "txtAVISO_MESES"
        Me.txtAVISO_MESES.Size = New System.Drawing.Size(31, 21)
        Me.txtAVISO_MESES.TabIndex = 0
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(304, 42)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(44, 13)
        Me.Label4.TabIndex = 14
        Me.Label4.Text = "meses"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(8, 42)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(250, 13)
        Me.Label3.TabIndex = 13
        Me.Label3.Text = "Avisar para gerar contas a receber a cada"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(8, 8)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(159, 13)
        Me.Label2.TabIndex = 12
        Me.Label2.Text = "Configurações de aviso"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'cmdAGENDAR
        '
        Me.cmdAGENDAR.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.cmdAGENDAR.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdAGENDAR.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.cmdAGENDAR.Location = New System.Drawing.Point(382, 271)
        Me.cmdAGENDAR.Name = "cmdAGENDAR"
        Me.cmdAGENDAR.Size = New System.Drawing.Size(84, 20)
        Me.cmdAGENDAR.TabIndex = 6
        Me.cmdAGENDAR.Text = "Agendar"
        Me.cmdAGENDAR.UseVisualStyleBackColor = True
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
        Me.btnHELP.Location = New System.Drawing.Point(446, 26)
        Me.btnHELP.Name = "btnHELP"
        Me.btnHELP.Size = New System.Drawing.Size(21, 21)
        Me.btnHELP.TabIndex = 149
        Me.btnHELP.TabStop = False
        Me.ToolTip1.SetToolTip(Me.btnHELP, "Conteúdo de ajuda sobre esta tela")
        Me.btnHELP.UseVisualStyleBackColor = False
        '
        'frmGERAR_CONTAS_RECEBER
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(246, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(479, 303)
        Me.Controls.Add(Me.btnHELP)
        Me.Controls.Add(Me.cmdAGENDAR)
        Me.Controls.Add(Me.pnlCONFIG_AVISO)
        Me.Controls.Add(Me.lnkCONFIG_AVISO)
        Me.Controls.Add(Me.pnlPROCESSANDO)
        Me.Controls.Add(Me.btnFECHAR)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.pnlDADOS)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.PictureBox1)
        Me.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.Name = "frmGERAR_CONTAS_RECEBER"
        Me.Text = "Gerar Contas a Receber"
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlDADOS.ResumeLayout(False)
        Me.pnlDADOS.PerformLayout()
        Me.pnlPROCESSANDO.ResumeLayout(False)
        Me.pnlCONFIG_AVISO.ResumeLayout(False)
        Me.pnlCONFIG_AVISO.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents pnlDADOS As Galnelia.ControlsNet.secPANEL
    Friend WithEvents btnFECHAR As Galnelia.ControlsNet.secBOTAO
    Friend WithEvents btnOK As Galnelia.ControlsNet.secBOTAO
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents lblDESCRICAO As System.Windows.Forms.Label
    Friend WithEvents pnlPROCESSANDO As Galnelia.ControlsNet.secPANEL
    Friend WithEvents btnCANCELAR As Galnelia.ControlsNet.secBOTAO
    Friend WithEvents prbPROC As System.Windows.Forms.ProgressBar
    Friend WithEvents lblPROC_AVISO As System.Windows.Forms.Label
    Friend WithEvents lblULTIMA_GERACAO As System.Windows.Forms.Label
    Friend WithEvents lnkCONFIG_AVISO As System.Windows.Forms.LinkLabel
    Friend WithEvents pnlCONFIG_AVISO As Galnelia.ControlsNet.secPANEL
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents chkNAO_AVISAR As System.Windows.Forms.CheckBox
    Friend WithEvents btnAVISO_CANCELAR As Galnelia.ControlsNet.secBOTAO
    Friend WithEvents btnAVISO_OK As Galnelia.ControlsNet.secBOTAO
    Friend WithEvents txtAVISO_MESES As Galnelia.ControlsNet.secTEXT
    Friend WithEvents cmdAGENDAR As Galnelia.ControlsNet.secBOTAO
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents lblMESES As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents cboPERIODOGERACAO As Galnelia.ControlsNet.secCOMBOBOX
    Friend WithEvents txtPROXIMOSXMESES As Galnelia.ControlsNet.secTEXT
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents btnHELP As Galnelia.ControlsNet.secFLATBOTAO
End Class
