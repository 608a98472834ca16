<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSERVICOS_DADOS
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmSERVICOS_DADOS))
        Me.btnCANCELAR = New Galnelia.ControlsNet.secBOTAO()
        Me.btnCONCLUIR = New Galnelia.ControlsNet.secBOTAO()
        Me.Panel1 = New Galnelia.ControlsNet.secPANEL()
        Me.lblPERCENTUAL_JUROS = New System.Windows.Forms.Label()
        Me.lblPERCENTUAL_MULTA = New System.Windows.Forms.Label()
        Me.txtTOLERANCIA_MULTA = New Galnelia.ControlsNet.secTEXT()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.txtJUROS = New Galnelia.ControlsNet.secTEXT()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.txtMULTA = New Galnelia.ControlsNet.secTEXT()
        Me.lblMulta = New System.Windows.Forms.Label()
        Me.chkCOBRAR_MULTA_JUROS = New System.Windows.Forms.CheckBox()
        Me.btnINSTRUTOR_LIMPAR = New Galnelia.ControlsNet.secFLATBOTAO()
        Me.pnlUSUARIOS = New System.Windows.Forms.Panel()
        Me.txtALTERADO = New Galnelia.ControlsNet.secTEXT()
        Me.txtINCLUIDO = New Galnelia.ControlsNet.secTEXT()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.btnINSTRUTOR_PROCURAR = New Galnelia.ControlsNet.secFLATBOTAO()
        Me.lnkIGNORAR_DIAS = New System.Windows.Forms.LinkLabel()
        Me.txtINSTRUTOR = New Galnelia.ControlsNet.secTEXT()
        Me.txtBLOQUEIO_TOLERANCIA = New Galnelia.ControlsNet.secTEXT()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.chkBLOQUEAR_ACESSO = New System.Windows.Forms.CheckBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.txtINTERVALO = New Galnelia.ControlsNet.secTEXT()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.txtDIA_VENCIMENTO = New Galnelia.ControlsNet.secTEXT()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.cboGERACAO = New Galnelia.ControlsNet.secCOMBOBOX()
        Me.txtDESCONTO = New Galnelia.ControlsNet.secTEXT()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.txtVALOR = New Galnelia.ControlsNet.secTEXT()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.cboTIPO_SERVICO = New Galnelia.ControlsNet.secCOMBOBOX()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.txtDESCRICAO = New Galnelia.ControlsNet.secTEXT()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.lblSTATUS = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.pnlIGNORAR_DIAS = New Galnelia.ControlsNet.secPANEL()
        Me.btnIGNORAR_DIAS_FECHAR = New Galnelia.ControlsNet.secBOTAO()
        Me.chkIGNORAR_ANTES = New System.Windows.Forms.CheckBox()
        Me.lstIGNORAR_DIAS = New System.Windows.Forms.CheckedListBox()
        Me.chkIGNORAR_DIAS = New System.Windows.Forms.CheckBox()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.btnHELP = New Galnelia.ControlsNet.secFLATBOTAO()
        Me.Panel1.SuspendLayout()
        Me.pnlUSUARIOS.SuspendLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlIGNORAR_DIAS.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnCANCELAR
        '
        Me.btnCANCELAR.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnCANCELAR.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnCANCELAR.Location = New System.Drawing.Point(101, 542)
        Me.btnCANCELAR.Name = "btnCANCELAR"
        Me.btnCANCELAR.Size = New System.Drawing.Size(81, 20)
        Me.btnCANCELAR.TabIndex = 20
        Me.btnCANCELAR.Text = "Cancelar"
        Me.btnCANCELAR.UseVisualStyleBackColor = True
        '
        'btnCONCLUIR
        '
        Me.btnCONCLUIR.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnCONCLUIR.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnCONCLUIR.Location = New System.Drawing.Point(14, 542)
        Me.btnCONCLUIR.Name = "btnCONCLUIR"
        Me.btnCONCLUIR.Size = New System.Drawing.Size(81, 20)
        Me.btnCONCLUIR.TabIndex = 19
        Me.btnCONCLUIR.Text = "Concluir"
        Me.btnCONCLUIR.UseVisualStyleBackColor = True
        '
        'Panel1
        '
        Me.Panel1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel1.BackColor = System.Drawing.Color.White
        Me.Panel1.Controls.Add(Me.lblPERCENTUAL_JUROS)
        Me.Panel1.Controls.Add(Me.lblPERCENTUAL_MULTA)
        Me.Panel1.Controls.Add(Me.txtTOLERANCIA_MULTA)
        Me.Panel1.Controls.Add(Me.Label16)
        Me.Panel1.Controls.Add(Me.txtJUROS)
        Me.Panel1.Controls.Add(Me.Label15)
        Me.Panel1.Controls.Add(Me.txtMULTA)
        Me.Panel1.Controls.Add(Me.lblMulta)
        Me.Panel1.Controls.Add(Me.chkCOBRAR_MULTA_JUROS)
        Me.Panel1.Controls.Add(Me.btnINSTRUTOR_LIMPAR)
        Me.Panel1.Controls.Add(Me.pnlUSUARIOS)
        Me.Panel1.Controls.Add(Me.btnINSTRUTOR_PROCURAR)
        Me.Panel1.Controls.Add(Me.lnkIGNORAR_DIAS)
        Me.Panel1.Controls.Add(Me.txtINSTRUTOR)
        Me.Panel1.Controls.Add(Me.txtBLOQUEIO_TOLERANCIA)
        Me.Panel1.Controls.Add(Me.Label12)
        Me.Panel1.Controls.Add(Me.chkBLOQUEAR_ACESSO)
        Me.Panel1.Controls.Add(Me.Label11)
        Me.Panel1.Controls.Add(Me.txtINTERVALO)
        Me.Panel1.Controls.Add(Me.Label10)
        Me.Panel1.Controls.Add(Me.txtDIA_VENCIMENTO)
        Me.Panel1.Controls.Add(Me.Label9)
        Me.Panel1.Controls.Add(Me.Label8)
        Me.Panel1.Controls.Add(Me.cboGERACAO)
        Me.Panel1.Controls.Add(Me.txtDESCONTO)
        Me.Panel1.Controls.Add(Me.Label7)
        Me.Panel1.Controls.Add(Me.txtVALOR)
        Me.Panel1.Controls.Add(Me.Label5)
        Me.Panel1.Controls.Add(Me.Label3)
        Me.Panel1.Controls.Add(Me.cboTIPO_SERVICO)
        Me.Panel1.Controls.Add(Me.Label6)
        Me.Panel1.Controls.Add(Me.txtDESCRICAO)
        Me.Panel1.Controls.Add(Me.Label4)
        Me.Panel1.Controls.Add(Me.Label2)
        Me.Panel1.Location = New System.Drawing.Point(12, 59)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(710, 470)
        Me.Panel1.TabIndex = 18
        '
        'lblPERCENTUAL_JUROS
        '
        Me.lblPERCENTUAL_JUROS.AutoSize = True
        Me.lblPERCENTUAL_JUROS.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPERCENTUAL_JUROS.Location = New System.Drawing.Point(312, 383)
        Me.lblPERCENTUAL_JUROS.Name = "lblPERCENTUAL_JUROS"
        Me.lblPERCENTUAL_JUROS.Size = New System.Drawing.Size(16, 13)
        Me.lblPERCENTUAL_JUROS.TabIndex = 171
        Me.lblPERCENTUAL_JUROS.Text = "#"
        '
        'lblPERCENTUAL_MULTA
        '
        Me.lblPERCENTUAL_MULTA.AutoSize = True
        Me.lblPERCENTUAL_MULTA.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPERCENTUAL_MULTA.Location = New System.Drawing.Point(312, 356)
        Me.lblPERCENTUAL_MULTA.Name = "lblPERCENTUAL_MULTA"
        Me.lblPERCENTUAL_MULTA.Size = New System.Drawing.Size(16, 13)
        Me.lblPERCENTUAL_MULTA.TabIndex = 170
        Me.lblPERCENTUAL_MULTA.Text = "#"
        '
        'txtTOLERANCIA_MULTA
        '
        Me.txtTOLERANCIA_MULTA.AutoTab = True
        Me.txtTOLERANCIA_MULTA.Enabled = False
        Me.txtTOLERANCIA_MULTA.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtTOLERANCIA_MULTA.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.txtTOLERANCIA_MULTA.Location = New System.Drawing.Point(252, 402)
        Me.txtTOLERANCIA_MULTA.MaxLength = 4
        Me.txtTOLERANCIA_MULTA.Name = "txtTOLERANCIA_MULTA"
        Me.txtTOLERANCIA_MULTA.Size = New System.Drawing.Size(54, 21)
        Me.txtTOLERANCIA_MULTA.TabIndex = 168
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label16.Location = New System.Drawing.Point(162, 410)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(65, 13)
        Me.Label16.TabIndex = 169
        Me.Label16.Text = "Tolerância"
        '
        'txtJUROS
        '
        Me.txtJUROS.AutoTab = True
        Me.txtJUROS.Enabled = False
        Me.txtJUROS.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtJUROS.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.txtJUROS.Location = New System.Drawing.Point(252, 375)
        Me.txtJUROS.MaxLength = 8
        Me.txtJUROS.Name = "txtJUROS"
        Me.txtJUROS.Size = New System.Drawing.Size(54, 21)
        Me.txtJUROS.TabIndex = 166
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label15.Location = New System.Drawing.Point(162, 383)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(37, 13)
        Me.Label15.TabIndex = 167
        Me.Label15.Text = "Juros"
        '
        'txtMULTA
        '
        Me.txtMULTA.AutoTab = True
        Me.txtMULTA.Enabled = False
        Me.txtMULTA.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtMULTA.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.txtMULTA.Location = New System.Drawing.Point(252, 348)
        Me.txtMULTA.MaxLength = 8
        Me.txtMULTA.Name = "txtMULTA"
        Me.txtMULTA.Size = New System.Drawing.Size(54, 21)
        Me.txtMULTA.TabIndex = 164
        '
        'lblMulta
        '
        Me.lblMulta.AutoSize = True
        Me.lblMulta.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMulta.Location = New System.Drawing.Point(162, 356)
        Me.lblMulta.Name = "lblMulta"
        Me.lblMulta.Size = New System.Drawing.Size(37, 13)
        Me.lblMulta.TabIndex = 165
        Me.lblMulta.Text = "Multa"
        '
        'chkCOBRAR_MULTA_JUROS
        '
        Me.chkCOBRAR_MULTA_JUROS.AutoSize = True
        Me.chkCOBRAR_MULTA_JUROS.Location = New System.Drawing.Point(145, 325)
        Me.chkCOBRAR_MULTA_JUROS.Name = "chkCOBRAR_MULTA_JUROS"
        Me.chkCOBRAR_MULTA_JUROS.Size = New System.Drawing.Size(276, 17)
        Me.chkCOBRAR_MULTA_JUROS.TabIndex = 163
        Me.chkCOBRAR_MULTA_JUROS.TabStop = False
        Me.chkCOBRAR_MULTA_JUROS.Text = "Cobrar Multa e Juros ao atrasar pagamento"
        Me.chkCOBRAR_MULTA_JUROS.UseVisualStyleBackColor = True
        '
        'btnINSTRUTOR_LIMPAR
        '
        Me.btnINSTRUTOR_LIMPAR.BackColor = System.Drawing.Color.Transparent
        Me.btnINSTRUTOR_LIMPAR.BackgroundImage = My.Resources.Resources.btLIIMPAR
        Me.btnINSTRUTOR_LIMPAR.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.btnINSTRUTOR_LIMPAR.FlatAppearance.BorderSize = 0
        Me.btnINSTRUTOR_LIMPAR.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(CType(CType(144, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(232, Byte), Integer))
        Me.btnINSTRUTOR_LIMPAR.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(216, Byte), Integer), CType(CType(232, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.btnINSTRUTOR_LIMPAR.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnINSTRUTOR_LIMPAR.Location = New System.Drawing.Point(521, 107)
        Me.btnINSTRUTOR_LIMPAR.Name = "btnINSTRUTOR_LIMPAR"
        Me.btnINSTRUTOR_LIMPAR.Size = New System.Drawing.Size(21, 21)
        Me.btnINSTRUTOR_LIMPAR.TabIndex = 162
        Me.btnINSTRUTOR_LIMPAR.TabStop = False
        Me.ToolTip1.SetToolTip(Me.btnINSTRUTOR_LIMPAR, "Limpar o campo Instrutor")
        Me.btnINSTRUTOR_LIMPAR.UseVisualStyleBackColor = False
        '
        'pnlUSUARIOS
        '
        Me.pnlUSUARIOS.Controls.Add(Me.txtALTERADO)
        Me.pnlUSUARIOS.Controls.Add(Me.txtINCLUIDO)
        Me.pnlUSUARIOS.Controls.Add(Me.Label17)
        Me.pnlUSUARIOS.Controls.Add(Me.Label18)
        Me.pnlUSUARIOS.Location = New System.Drawing.Point(351, 383)
        Me.pnlUSUARIOS.Name = "pnlUSUARIOS"
        Me.pnlUSUARIOS.Size = New System.Drawing.Size(346, 82)
        Me.pnlUSUARIOS.TabIndex = 42
        Me.pnlUSUARIOS.Visible = False
        '
        'txtALTERADO
        '
        Me.txtALTERADO.AutoTab = True
        Me.txtALTERADO.BackColor = System.Drawing.Color.WhiteSmoke
        Me.txtALTERADO.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtALTERADO.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.txtALTERADO.Location = New System.Drawing.Point(133, 46)
        Me.txtALTERADO.Name = "txtALTERADO"
        Me.txtALTERADO.ReadOnly = True
        Me.txtALTERADO.Size = New System.Drawing.Size(202, 21)
        Me.txtALTERADO.TabIndex = 30
        Me.txtALTERADO.TabStop = False
        '
        'txtINCLUIDO
        '
        Me.txtINCLUIDO.AutoTab = True
        Me.txtINCLUIDO.BackColor = System.Drawing.Color.WhiteSmoke
        Me.txtINCLUIDO.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtINCLUIDO.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.txtINCLUIDO.Location = New System.Drawing.Point(133, 19)
        Me.txtINCLUIDO.Name = "txtINCLUIDO"
        Me.txtINCLUIDO.ReadOnly = True
        Me.txtINCLUIDO.Size = New System.Drawing.Size(202, 21)
        Me.txtINCLUIDO.TabIndex = 29
        Me.txtINCLUIDO.TabStop = False
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label17.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.Label17.Location = New System.Drawing.Point(8, 54)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(100, 13)
        Me.Label17.TabIndex = 28
        Me.Label17.Text = "Última alteração"
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label18.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.Label18.Location = New System.Drawing.Point(8, 27)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(75, 13)
        Me.Label18.TabIndex = 27
        Me.Label18.Text = "Incluído por"
        '
        'btnINSTRUTOR_PROCURAR
        '
        Me.btnINSTRUTOR_PROCURAR.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnINSTRUTOR_PROCURAR.BackColor = System.Drawing.Color.Transparent
        Me.btnINSTRUTOR_PROCURAR.BackgroundImage = My.Resources.Resources.btPROCURAR
        Me.btnINSTRUTOR_PROCURAR.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.btnINSTRUTOR_PROCURAR.FlatAppearance.BorderSize = 0
        Me.btnINSTRUTOR_PROCURAR.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(CType(CType(144, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(232, Byte), Integer))
        Me.btnINSTRUTOR_PROCURAR.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(216, Byte), Integer), CType(CType(232, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.btnINSTRUTOR_PROCURAR.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnINSTRUTOR_PROCURAR.Location = New System.Drawing.Point(494, 108)
        Me.btnINSTRUTOR_PROCURAR.Name = "btnINSTRUTOR_PROCURAR"
        Me.btnINSTRUTOR_PROCURAR.Size = New System.Drawing.Size(21, 21)
        Me.btnINSTRUTOR_PROCURAR.TabIndex = 161
        Me.btnINSTRUTOR_PROCURAR.TabStop = False
        Me.ToolTip1.SetToolTip(Me.btnINSTRUTOR_PROCURAR, "Selecionar um Instrutor")
        Me.btnINSTRUTOR_PROCURAR.UseVisualStyleBackColor = False
        '
        'lnkIGNORAR_DIAS
        '
        Me.lnkIGNORAR_DIAS.AutoSize = True
        Me.lnkIGNORAR_DIAS.Location = New System.Drawing.Point(142, 292)
        Me.lnkIGNORAR_DIAS.Name = "lnkIGNORAR_DIAS"
        Me.lnkIGNORAR_DIAS.Size = New System.Drawing.Size(77, 13)
        Me.lnkIGNORAR_DIAS.TabIndex = 38
        Me.lnkIGNORAR_DIAS.TabStop = True
        Me.lnkIGNORAR_DIAS.Text = "Ignorar dias"
        '
        'txtINSTRUTOR
        '
        Me.txtINSTRUTOR.AutoTab = True
        Me.txtINSTRUTOR.Enabled = False
        Me.txtINSTRUTOR.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtINSTRUTOR.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.txtINSTRUTOR.Location = New System.Drawing.Point(145, 108)
        Me.txtINSTRUTOR.MaxLength = 20
        Me.txtINSTRUTOR.Name = "txtINSTRUTOR"
        Me.txtINSTRUTOR.Size = New System.Drawing.Size(343, 21)
        Me.txtINSTRUTOR.TabIndex = 160
        '
        'txtBLOQUEIO_TOLERANCIA
        '
        Me.txtBLOQUEIO_TOLERANCIA.AutoTab = True
        Me.txtBLOQUEIO_TOLERANCIA.Enabled = False
        Me.txtBLOQUEIO_TOLERANCIA.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtBLOQUEIO_TOLERANCIA.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.txtBLOQUEIO_TOLERANCIA.Location = New System.Drawing.Point(252, 249)
        Me.txtBLOQUEIO_TOLERANCIA.MaxLength = 2
        Me.txtBLOQUEIO_TOLERANCIA.Name = "txtBLOQUEIO_TOLERANCIA"
        Me.txtBLOQUEIO_TOLERANCIA.Size = New System.Drawing.Size(54, 21)
        Me.txtBLOQUEIO_TOLERANCIA.TabIndex = 36
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.Location = New System.Drawing.Point(162, 257)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(65, 13)
        Me.Label12.TabIndex = 37
        Me.Label12.Text = "Tolerância"
        '
        'chkBLOQUEAR_ACESSO
        '
        Me.chkBLOQUEAR_ACESSO.AutoSize = True
        Me.chkBLOQUEAR_ACESSO.Location = New System.Drawing.Point(145, 226)
        Me.chkBLOQUEAR_ACESSO.Name = "chkBLOQUEAR_ACESSO"
        Me.chkBLOQUEAR_ACESSO.Size = New System.Drawing.Size(251, 17)
        Me.chkBLOQUEAR_ACESSO.TabIndex = 35
        Me.chkBLOQUEAR_ACESSO.TabStop = False
        Me.chkBLOQUEAR_ACESSO.Text = "Bloquear acesso ao atrasar pagamento"
        Me.chkBLOQUEAR_ACESSO.UseVisualStyleBackColor = True
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.Location = New System.Drawing.Point(442, 197)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(44, 13)
        Me.Label11.TabIndex = 34
        Me.Label11.Text = "meses"
        '
        'txtINTERVALO
        '
        Me.txtINTERVALO.AutoTab = True
        Me.txtINTERVALO.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtINTERVALO.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.txtINTERVALO.Location = New System.Drawing.Point(380, 189)
        Me.txtINTERVALO.MaxLength = 2
        Me.txtINTERVALO.Name = "txtINTERVALO"
        Me.txtINTERVALO.Size = New System.Drawing.Size(54, 21)
        Me.txtINTERVALO.TabIndex = 32
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.Location = New System.Drawing.Point(290, 197)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(59, 13)
        Me.Label10.TabIndex = 33
        Me.Label10.Text = "Intervalo"
        '
        'txtDIA_VENCIMENTO
        '
        Me.txtDIA_VENCIMENTO.AutoTab = True
        Me.txtDIA_VENCIMENTO.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDIA_VENCIMENTO.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.txtDIA_VENCIMENTO.Location = New System.Drawing.Point(145, 189)
        Me.txtDIA_VENCIMENTO.MaxLength = 2
        Me.txtDIA_VENCIMENTO.Name = "txtDIA_VENCIMENTO"
        Me.txtDIA_VENCIMENTO.Size = New System.Drawing.Size(54, 21)
        Me.txtDIA_VENCIMENTO.TabIndex = 30
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.Location = New System.Drawing.Point(15, 197)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(96, 13)
        Me.Label9.TabIndex = 31
        Me.Label9.Text = "Dia Vencimento"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.Location = New System.Drawing.Point(15, 170)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(55, 13)
        Me.Label8.TabIndex = 29
        Me.Label8.Text = "Geração"
        '
        'cboGERACAO
        '
        Me.cboGERACAO.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Append
        Me.cboGERACAO.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cboGERACAO.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboGERACAO.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.cboGERACAO.FormattingEnabled = True
        Me.cboGERACAO.Location = New System.Drawing.Point(145, 162)
        Me.cboGERACAO.Name = "cboGERACAO"
        Me.cboGERACAO.Size = New System.Drawing.Size(146, 21)
        Me.cboGERACAO.TabIndex = 28
        '
        'txtDESCONTO
        '
        Me.txtDESCONTO.AutoTab = True
        Me.txtDESCONTO.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDESCONTO.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.txtDESCONTO.Location = New System.Drawing.Point(380, 135)
        Me.txtDESCONTO.MaxLength = 10
        Me.txtDESCONTO.Name = "txtDESCONTO"
        Me.txtDESCONTO.Size = New System.Drawing.Size(108, 21)
        Me.txtDESCONTO.TabIndex = 26
        Me.txtDESCONTO.Visible = False
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(290, 143)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(60, 13)
        Me.Label7.TabIndex = 27
        Me.Label7.Text = "Desconto"
        Me.Label7.Visible = False
        '
        'txtVALOR
        '
        Me.txtVALOR.AutoTab = True
        Me.txtVALOR.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtVALOR.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.txtVALOR.Location = New System.Drawing.Point(145, 135)
        Me.txtVALOR.MaxLength = 10
        Me.txtVALOR.Name = "txtVALOR"
        Me.txtVALOR.Size = New System.Drawing.Size(108, 21)
        Me.txtVALOR.TabIndex = 24
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(15, 143)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(36, 13)
        Me.Label5.TabIndex = 25
        Me.Label5.Text = "Valor"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(15, 116)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(57, 13)
        Me.Label3.TabIndex = 22
        Me.Label3.Text = "Instrutor"
        '
        'cboTIPO_SERVICO
        '
        Me.cboTIPO_SERVICO.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Append
        Me.cboTIPO_SERVICO.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cboTIPO_SERVICO.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.cboTIPO_SERVICO.FormattingEnabled = True
        Me.cboTIPO_SERVICO.Location = New System.Drawing.Point(145, 81)
        Me.cboTIPO_SERVICO.MaxLength = 50
        Me.cboTIPO_SERVICO.Name = "cboTIPO_SERVICO"
        Me.cboTIPO_SERVICO.Size = New System.Drawing.Size(343, 21)
        Me.cboTIPO_SERVICO.TabIndex = 21
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(15, 89)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(31, 13)
        Me.Label6.TabIndex = 20
        Me.Label6.Text = "Tipo"
        '
        'txtDESCRICAO
        '
        Me.txtDESCRICAO.AutoTab = True
        Me.txtDESCRICAO.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDESCRICAO.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.txtDESCRICAO.Location = New System.Drawing.Point(145, 54)
        Me.txtDESCRICAO.MaxLength = 50
        Me.txtDESCRICAO.Name = "txtDESCRICAO"
        Me.txtDESCRICAO.Size = New System.Drawing.Size(343, 21)
        Me.txtDESCRICAO.TabIndex = 0
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(15, 62)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(63, 13)
        Me.Label4.TabIndex = 8
        Me.Label4.Text = "Descrição"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Verdana", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(15, 13)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(194, 18)
        Me.Label2.TabIndex = 7
        Me.Label2.Text = "Dados de Identificação"
        '
        'lblSTATUS
        '
        Me.lblSTATUS.AutoSize = True
        Me.lblSTATUS.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSTATUS.Location = New System.Drawing.Point(146, 31)
        Me.lblSTATUS.Name = "lblSTATUS"
        Me.lblSTATUS.Size = New System.Drawing.Size(89, 13)
        Me.lblSTATUS.TabIndex = 17
        Me.lblSTATUS.Text = "Incluir - Editar"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Verdana", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(50, 27)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(90, 18)
        Me.Label1.TabIndex = 16
        Me.Label1.Text = "Serviços |"
        '
        'PictureBox1
        '
        Me.PictureBox1.BackColor = System.Drawing.Color.Transparent
        Me.PictureBox1.Image = My.Resources.Resources.iSERVICO
        Me.PictureBox1.Location = New System.Drawing.Point(12, 12)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(32, 32)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.PictureBox1.TabIndex = 15
        Me.PictureBox1.TabStop = False
        '
        'pnlIGNORAR_DIAS
        '
        Me.pnlIGNORAR_DIAS.Controls.Add(Me.btnIGNORAR_DIAS_FECHAR)
        Me.pnlIGNORAR_DIAS.Controls.Add(Me.chkIGNORAR_ANTES)
        Me.pnlIGNORAR_DIAS.Controls.Add(Me.lstIGNORAR_DIAS)
        Me.pnlIGNORAR_DIAS.Controls.Add(Me.chkIGNORAR_DIAS)
        Me.pnlIGNORAR_DIAS.Controls.Add(Me.Label13)
        Me.pnlIGNORAR_DIAS.Location = New System.Drawing.Point(264, 31)
        Me.pnlIGNORAR_DIAS.Name = "pnlIGNORAR_DIAS"
        Me.pnlIGNORAR_DIAS.Size = New System.Drawing.Size(302, 307)
        Me.pnlIGNORAR_DIAS.TabIndex = 21
        Me.pnlIGNORAR_DIAS.Visible = False
        '
        'btnIGNORAR_DIAS_FECHAR
        '
        Me.btnIGNORAR_DIAS_FECHAR.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnIGNORAR_DIAS_FECHAR.Location = New System.Drawing.Point(210, 270)
        Me.btnIGNORAR_DIAS_FECHAR.Name = "btnIGNORAR_DIAS_FECHAR"
        Me.btnIGNORAR_DIAS_FECHAR.Size = New System.Drawing.Size(75, 20)
        Me.btnIGNORAR_DIAS_FECHAR.TabIndex = 43
        Me.btnIGNORAR_DIAS_FECHAR.Text = "Fechar"
        Me.btnIGNORAR_DIAS_FECHAR.UseVisualStyleBackColor = True
        '
        'chkIGNORAR_ANTES
        '
        Me.chkIGNORAR_ANTES.CheckAlign = System.Drawing.ContentAlignment.TopLeft
        Me.chkIGNORAR_ANTES.Enabled = False
        Me.chkIGNORAR_ANTES.Location = New System.Drawing.Point(16, 230)
        Me.chkIGNORAR_ANTES.Name = "chkIGNORAR_ANTES"
        Me.chkIGNORAR_ANTES.Size = New System.Drawing.Size(269, 31)
        Me.chkIGNORAR_ANTES.TabIndex = 41
        Me.chkIGNORAR_ANTES.TabStop = False
        Me.chkIGNORAR_ANTES.Text = "Ao ignorar um dia, trazer a data para dias anteriores"
        Me.chkIGNORAR_ANTES.UseVisualStyleBackColor = True
        '
        'lstIGNORAR_DIAS
        '
        Me.lstIGNORAR_DIAS.Enabled = False
        Me.lstIGNORAR_DIAS.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.lstIGNORAR_DIAS.FormattingEnabled = True
        Me.lstIGNORAR_DIAS.Location = New System.Drawing.Point(16, 76)
        Me.lstIGNORAR_DIAS.Name = "lstIGNORAR_DIAS"
        Me.lstIGNORAR_DIAS.Size = New System.Drawing.Size(269, 148)
        Me.lstIGNORAR_DIAS.TabIndex = 40
        '
        'chkIGNORAR_DIAS
        '
        Me.chkIGNORAR_DIAS.CheckAlign = System.Drawing.ContentAlignment.TopLeft
        Me.chkIGNORAR_DIAS.Location = New System.Drawing.Point(16, 39)
        Me.chkIGNORAR_DIAS.Name = "chkIGNORAR_DIAS"
        Me.chkIGNORAR_DIAS.Size = New System.Drawing.Size(269, 31)
        Me.chkIGNORAR_DIAS.TabIndex = 39
        Me.chkIGNORAR_DIAS.TabStop = False
        Me.chkIGNORAR_DIAS.Text = "Selecionar dias a serem ignorados ao gerar contas a receber automaticamente"
        Me.chkIGNORAR_DIAS.UseVisualStyleBackColor = True
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.Location = New System.Drawing.Point(13, 13)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(88, 13)
        Me.Label13.TabIndex = 38
        Me.Label13.Text = "Ignorar dias"
        '
        'btnHELP
        '
        Me.btnHELP.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnHELP.FlatAppearance.BorderSize = 0
        Me.btnHELP.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(CType(CType(144, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(232, Byte), Integer))
        Me.btnHELP.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(216, Byte), Integer), CType(CType(232, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.btnHELP.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnHELP.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnHELP.Image = My.Resources.Resources.iHELP_P
        Me.btnHELP.Location = New System.Drawing.Point(618, 21)
        Me.btnHELP.Name = "btnHELP"
        Me.btnHELP.Size = New System.Drawing.Size(104, 32)
        Me.btnHELP.TabIndex = 133
        Me.btnHELP.TabStop = False
        Me.btnHELP.Text = "  Ajuda"
        Me.btnHELP.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnHELP.UseVisualStyleBackColor = True
        '
        'frmSERVICOS_DADOS
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(246, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(736, 574)
        Me.Controls.Add(Me.btnHELP)
        Me.Controls.Add(Me.pnlIGNORAR_DIAS)
        Me.Controls.Add(Me.btnCANCELAR)
        Me.Controls.Add(Me.btnCONCLUIR)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.lblSTATUS)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.PictureBox1)
        Me.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.Name = "frmSERVICOS_DADOS"
        Me.Text = "Cadastro de"
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.pnlUSUARIOS.ResumeLayout(False)
        Me.pnlUSUARIOS.PerformLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlIGNORAR_DIAS.ResumeLayout(False)
        Me.pnlIGNORAR_DIAS.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btnCANCELAR As Galnelia.ControlsNet.secBOTAO
    Friend WithEvents btnCONCLUIR As Galnelia.ControlsNet.secBOTAO
    Friend WithEvents Panel1 As Galnelia.ControlsNet.secPANEL
    Friend WithEvents txtDESCRICAO As Galnelia.ControlsNet.secTEXT
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents lblSTATUS As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents cboTIPO_SERVICO As Galnelia.ControlsNet.secCOMBOBOX
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents txtDESCONTO As Galnelia.ControlsNet.secTEXT
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents txtVALOR As Galnelia.ControlsNet.secTEXT
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents cboGERACAO As Galnelia.ControlsNet.secCOMBOBOX
    Friend WithEvents txtDIA_VENCIMENTO As Galnelia.ControlsNet.secTEXT
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents txtINTERVALO As Galnelia.ControlsNet.secTEXT
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents chkBLOQUEAR_ACESSO As System.Windows.Forms.CheckBox
    Friend WithEvents txtBLOQUEIO_TOLERANCIA As Galnelia.ControlsNet.secTEXT
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents lnkIGNORAR_DIAS As System.Windows.Forms.LinkLabel
    Friend WithEvents pnlIGNORAR_DIAS As Galnelia.ControlsNet.secPANEL
    Friend WithEvents chkIGNORAR_DIAS As System.Windows.Forms.CheckBox
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents btnIGNORAR_DIAS_FECHAR As Galnelia.ControlsNet.secBOTAO
    Friend WithEvents chkIGNORAR_ANTES As System.Windows.Forms.CheckBox
    Friend WithEvents lstIGNORAR_DIAS As System.Windows.Forms.CheckedListBox
    Friend WithEvents pnlUSUARIOS As System.Windows.Forms.Panel
    Friend WithEvents txtALTERADO As Galnelia.ControlsNet.secTEXT
    Friend WithEvents txtINCLUIDO As Galnelia.ControlsNet.secTEXT
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents btnINSTRUTOR_LIMPAR As Galnelia.ControlsNet.secFLATBOTAO
    Friend WithEvents btnINSTRUTOR_PROCURAR As Galnelia.ControlsNet.secFLATBOTAO
    Friend WithEvents txtINSTRUTOR As Galnelia.ControlsNet.secTEXT
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents lblPERCENTUAL_JUROS As System.Windows.Forms.Label
    Friend WithEvents lblPERCENTUAL_MULTA As System.Windows.Forms.Label
    Friend WithEvents txtTOLERANCIA_MULTA As Galnelia.ControlsNet.secTEXT
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents txtJUROS As Galnelia.ControlsNet.secTEXT
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents txtMULTA As Galnelia.ControlsNet.secTEXT
    Friend WithEvents lblMulta As System.Windows.Forms.Label
    Friend WithEvents chkCOBRAR_MULTA_JUROS As System.Windows.Forms.CheckBox
    Friend WithEvents btnHELP As Galnelia.ControlsNet.secFLATBOTAO
End Class
