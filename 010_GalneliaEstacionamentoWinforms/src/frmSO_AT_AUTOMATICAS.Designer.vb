<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSO_AT_AUTOMATICAS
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmSO_AT_AUTOMATICAS))
        Me.SecPANEL1 = New Galnelia.ControlsNet.secPANEL()
        Me.dgvAGENDA = New System.Windows.Forms.DataGridView()
        Me.cmdEXCLUIR = New Galnelia.ControlsNet.secBOTAO()
        Me.cmdALTERAR = New Galnelia.ControlsNet.secBOTAO()
        Me.cmdINCLUIR = New Galnelia.ControlsNet.secBOTAO()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.lnkATUALIZAR = New System.Windows.Forms.LinkLabel()
        Me.lnkHISTORICO = New System.Windows.Forms.LinkLabel()
        Me.lnkVERIFICAR = New System.Windows.Forms.LinkLabel()
        Me.chkAT_AUTO = New System.Windows.Forms.CheckBox()
        Me.lblADMIN = New System.Windows.Forms.Label()
        Me.lblAVISO_INTERNET = New System.Windows.Forms.Label()
        Me.txtNOME = New Galnelia.ControlsNet.secTEXT()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.lblATE = New System.Windows.Forms.Label()
        Me.btnCANCELAR = New Galnelia.ControlsNet.secBOTAO()
        Me.btnOK = New Galnelia.ControlsNet.secBOTAO()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.lblSTATUS = New System.Windows.Forms.Label()
        Me.lblTITULO = New System.Windows.Forms.Label()
        Me.pnlAGUARDE = New Galnelia.ControlsNet.secPANEL()
        Me.ProgressBar1 = New System.Windows.Forms.ProgressBar()
        Me.lblAGUARDE = New System.Windows.Forms.Label()
        Me.btnHELP = New Galnelia.ControlsNet.secFLATBOTAO()
        Me.ToolTipAtualizacoesAutomaticas = New System.Windows.Forms.ToolTip(Me.components)
        Me.SecPANEL1.SuspendLayout()
        CType(Me.dgvAGENDA, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlAGUARDE.SuspendLayout()
        Me.SuspendLayout()
        '
        'SecPANEL1
        '
        Me.SecPANEL1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.SecPANEL1.BackColor = System.Drawing.Color.White
        Me.SecPANEL1.Controls.Add(Me.dgvAGENDA)
        Me.SecPANEL1.Controls.Add(Me.cmdEXCLUIR)
        Me.SecPANEL1.Controls.Add(Me.cmdALTERAR)
        Me.SecPANEL1.Controls.Add(Me.cmdINCLUIR)
        Me.SecPANEL1.Controls.Add(Me.Label5)
        Me.SecPANEL1.Controls.Add(Me.lnkATUALIZAR)
        Me.SecPANEL1.Controls.Add(Me.lnkHISTORICO)
        Me.SecPANEL1.Controls.Add(Me.lnkVERIFICAR)
        Me.SecPANEL1.Controls.Add(Me.chkAT_AUTO)
        Me.SecPANEL1.Controls.Add(Me.lblADMIN)
        Me.SecPANEL1.Controls.Add(Me.lblAVISO_INTERNET)
        Me.SecPANEL1.Controls.Add(Me.txtNOME)
        Me.SecPANEL1.Controls.Add(Me.Label3)
        Me.SecPANEL1.Controls.Add(Me.lblATE)
        Me.SecPANEL1.Location = New System.Drawing.Point(12, 52)
        Me.SecPANEL1.Name = "SecPANEL1"
        Me.SecPANEL1.Size = New System.Drawing.Size(725, 477)
        Me.SecPANEL1.TabIndex = 130
        '
        'dgvAGENDA
        '
        Me.dgvAGENDA.AccessibleRole = System.Windows.Forms.AccessibleRole.None
        Me.dgvAGENDA.AllowUserToAddRows = False
        Me.dgvAGENDA.AllowUserToDeleteRows = False
        Me.dgvAGENDA.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dgvAGENDA.BackgroundColor = System.Drawing.Color.White
        Me.dgvAGENDA.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.dgvAGENDA.CellBorderStyle = System.Windows.Forms.DataGridViewCellBorderStyle.SingleHorizontal
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle1.BackColor = System.Drawing.Color.Navy
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Verdana", 8.25!)
        DataGridViewCellStyle1.ForeColor = System.Drawing.Color.White
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvAGENDA.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle1
        Me.dgvAGENDA.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvAGENDA.Cursor = System.Windows.Forms.Cursors.Default
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle2.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Verdana", 8.25!)
        DataGridViewCellStyle2.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(201, Byte), Integer), CType(CType(214, Byte), Integer), CType(CType(231, Byte), Integer))
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgvAGENDA.DefaultCellStyle = DataGridViewCellStyle2
        Me.dgvAGENDA.GridColor = System.Drawing.Color.FromArgb(CType(CType(201, Byte), Integer), CType(CType(214, Byte), Integer), CType(CType(231, Byte), Integer))
        Me.dgvAGENDA.Location = New System.Drawing.Point(114, 298)
        Me.dgvAGENDA.Name = "dgvAGENDA"
        Me.dgvAGENDA.ReadOnly = True
        Me.dgvAGENDA.RowHeadersVisible = False
        Me.dgvAGENDA.RowTemplate.DefaultCellStyle.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dgvAGENDA.RowTemplate.DefaultCellStyle.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.dgvAGENDA.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvAGENDA.ShowCellErrors = False
        Me.dgvAGENDA.ShowCellToolTips = False
        Me.dgvAGENDA.ShowEditingIcon = False
        Me.dgvAGENDA.ShowRowErrors = False
        Me.dgvAGENDA.Size = New System.Drawing.Size(597, 164)
        Me.dgvAGENDA.TabIndex = 7
        '
        'cmdEXCLUIR
        '
        Me.cmdEXCLUIR.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdEXCLUIR.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.cmdEXCLUIR.Location = New System.Drawing.Point(19, 350)
        Me.cmdEXCLUIR.Name = "cmdEXCLUIR"
        Me.cmdEXCLUIR.Size = New System.Drawing.Size(84, 20)
        Me.cmdEXCLUIR.TabIndex = 6
        Me.cmdEXCLUIR.Text = "Excluir"
        Me.cmdEXCLUIR.UseVisualStyleBackColor = True
        '
        'cmdALTERAR
        '
        Me.cmdALTERAR.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdALTERAR.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.cmdALTERAR.Location = New System.Drawing.Point(19, 324)
        Me.cmdALTERAR.Name = "cmdALTERAR"
        Me.cmdALTERAR.Size = New System.Drawing.Size(84, 20)
        Me.cmdALTERAR.TabIndex = 5
        Me.cmdALTERAR.Text = "Alterar"
        Me.cmdALTERAR.UseVisualStyleBackColor = True
        '
        'cmdINCLUIR
        '
        Me.cmdINCLUIR.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdINCLUIR.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.cmdINCLUIR.Location = New System.Drawing.Point(19, 298)
        Me.cmdINCLUIR.Name = "cmdINCLUIR"
        Me.cmdINCLUIR.Size = New System.Drawing.Size(84, 20)
        Me.cmdINCLUIR.TabIndex = 4
        Me.cmdINCLUIR.Text = "Incluir"
        Me.cmdINCLUIR.UseVisualStyleBackColor = True
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Verdana", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.Label5.Location = New System.Drawing.Point(16, 268)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(123, 18)
        Me.Label5.TabIndex = 139
        Me.Label5.Text = "Agendamento"
        '
        'lnkATUALIZAR
        '
        Me.lnkATUALIZAR.AutoSize = True
        Me.lnkATUALIZAR.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lnkATUALIZAR.Location = New System.Drawing.Point(111, 235)
        Me.lnkATUALIZAR.Name = "lnkATUALIZAR"
        Me.lnkATUALIZAR.Size = New System.Drawing.Size(256, 13)
        Me.lnkATUALIZAR.TabIndex = 3
        Me.lnkATUALIZAR.TabStop = True
        Me.lnkATUALIZAR.Text = "Verificar se há uma nova atualização agora"
        '
        'lnkHISTORICO
        '
        Me.lnkHISTORICO.AutoSize = True
        Me.lnkHISTORICO.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lnkHISTORICO.Location = New System.Drawing.Point(111, 212)
        Me.lnkHISTORICO.Name = "lnkHISTORICO"
        Me.lnkHISTORICO.Size = New System.Drawing.Size(200, 13)
        Me.lnkHISTORICO.TabIndex = 2
        Me.lnkHISTORICO.TabStop = True
        Me.lnkHISTORICO.Text = "Histórico de utilizações do serviço"
        '
        'lnkVERIFICAR
        '
        Me.lnkVERIFICAR.AutoSize = True
        Me.lnkVERIFICAR.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lnkVERIFICAR.Location = New System.Drawing.Point(111, 189)
        Me.lnkVERIFICAR.Name = "lnkVERIFICAR"
        Me.lnkVERIFICAR.Size = New System.Drawing.Size(300, 13)
        Me.lnkVERIFICAR.TabIndex = 1
        Me.lnkVERIFICAR.TabStop = True
        Me.lnkVERIFICAR.Text = "Verificar se o serviço está ativo para esta empresa"
        '
        'chkAT_AUTO
        '
        Me.chkAT_AUTO.AutoSize = True
        Me.chkAT_AUTO.Location = New System.Drawing.Point(19, 125)
        Me.chkAT_AUTO.Name = "chkAT_AUTO"
        Me.chkAT_AUTO.Size = New System.Drawing.Size(285, 17)
        Me.chkAT_AUTO.TabIndex = 0
        Me.chkAT_AUTO.Text = "Habilitar serviço de Atualizações Automáticas"
        Me.chkAT_AUTO.UseVisualStyleBackColor = True
        '
        'lblADMIN
        '
        Me.lblADMIN.AutoSize = True
        Me.lblADMIN.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblADMIN.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.lblADMIN.Location = New System.Drawing.Point(16, 105)
        Me.lblADMIN.Name = "lblADMIN"
        Me.lblADMIN.Size = New System.Drawing.Size(569, 13)
        Me.lblADMIN.TabIndex = 134
        Me.lblADMIN.Text = "ATENÇÃO: Somente usuários administradores podem alterar configurações desta tela."
        '
        'lblAVISO_INTERNET
        '
        Me.lblAVISO_INTERNET.BackColor = System.Drawing.Color.Transparent
        Me.lblAVISO_INTERNET.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAVISO_INTERNET.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.lblAVISO_INTERNET.Location = New System.Drawing.Point(16, 59)
        Me.lblAVISO_INTERNET.Name = "lblAVISO_INTERNET"
        Me.lblAVISO_INTERNET.Size = New System.Drawing.Size(695, 35)
        Me.lblAVISO_INTERNET.TabIndex = 133
        Me.lblAVISO_INTERNET.Text = "#Este serviço é disponibilizado somente para os clientes que contratarem o serviço" & " e requer uma conexão com a " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "internet."
        '
        'txtNOME
        '
        Me.txtNOME.Enabled = False
        Me.txtNOME.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtNOME.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.txtNOME.Location = New System.Drawing.Point(114, 157)
        Me.txtNOME.MaxLength = 20
        Me.txtNOME.Name = "txtNOME"
        Me.txtNOME.ReadOnly = True
        Me.txtNOME.Size = New System.Drawing.Size(471, 21)
        Me.txtNOME.TabIndex = 4
        Me.txtNOME.TabStop = False
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.Label3.Location = New System.Drawing.Point(16, 165)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(57, 13)
        Me.Label3.TabIndex = 130
        Me.Label3.Text = "Empresa"
        '
        'lblATE
        '
        Me.lblATE.BackColor = System.Drawing.Color.Transparent
        Me.lblATE.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblATE.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.lblATE.Location = New System.Drawing.Point(16, 22)
        Me.lblATE.Name = "lblATE"
        Me.lblATE.Size = New System.Drawing.Size(695, 37)
        Me.lblATE.TabIndex = 11
        Me.lblATE.Text = resources.GetString("lblATE.Text")
        '
        'btnCANCELAR
        '
        Me.btnCANCELAR.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnCANCELAR.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnCANCELAR.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.btnCANCELAR.Location = New System.Drawing.Point(102, 535)
        Me.btnCANCELAR.Name = "btnCANCELAR"
        Me.btnCANCELAR.Size = New System.Drawing.Size(84, 20)
        Me.btnCANCELAR.TabIndex = 6
        Me.btnCANCELAR.Text = "Cancelar"
        Me.btnCANCELAR.UseVisualStyleBackColor = True
        '
        'btnOK
        '
        Me.btnOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnOK.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnOK.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.btnOK.Location = New System.Drawing.Point(12, 535)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(84, 20)
        Me.btnOK.TabIndex = 5
        Me.btnOK.Text = "Concluir"
        Me.btnOK.UseVisualStyleBackColor = True
        '
        'PictureBox1
        '
        Me.PictureBox1.BackColor = System.Drawing.Color.Transparent
        Me.PictureBox1.Image = My.Resources.Resources.iONLINE
        Me.PictureBox1.Location = New System.Drawing.Point(12, 12)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(32, 32)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.PictureBox1.TabIndex = 134
        Me.PictureBox1.TabStop = False
        '
        'lblSTATUS
        '
        Me.lblSTATUS.AutoSize = True
        Me.lblSTATUS.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSTATUS.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.lblSTATUS.Location = New System.Drawing.Point(288, 31)
        Me.lblSTATUS.Name = "lblSTATUS"
        Me.lblSTATUS.Size = New System.Drawing.Size(101, 13)
        Me.lblSTATUS.TabIndex = 132
        Me.lblSTATUS.Text = "Serviços On-line"
        '
        'lblTITULO
        '
        Me.lblTITULO.AutoSize = True
        Me.lblTITULO.Font = New System.Drawing.Font("Verdana", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTITULO.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.lblTITULO.Location = New System.Drawing.Point(50, 26)
        Me.lblTITULO.Name = "lblTITULO"
        Me.lblTITULO.Size = New System.Drawing.Size(232, 18)
        Me.lblTITULO.TabIndex = 131
        Me.lblTITULO.Text = "Atualizações Automáticas |"
        '
        'pnlAGUARDE
        '
        Me.pnlAGUARDE.Controls.Add(Me.ProgressBar1)
        Me.pnlAGUARDE.Controls.Add(Me.lblAGUARDE)
        Me.pnlAGUARDE.Location = New System.Drawing.Point(743, 31)
        Me.pnlAGUARDE.Name = "pnlAGUARDE"
        Me.pnlAGUARDE.Size = New System.Drawing.Size(290, 100)
        Me.pnlAGUARDE.TabIndex = 135
        Me.pnlAGUARDE.Visible = False
        '
        'ProgressBar1
        '
        Me.ProgressBar1.Location = New System.Drawing.Point(18, 53)
        Me.ProgressBar1.MarqueeAnimationSpeed = 50
        Me.ProgressBar1.Name = "ProgressBar1"
        Me.ProgressBar1.Size = New System.Drawing.Size(256, 23)
        Me.ProgressBar1.Style = System.Windows.Forms.ProgressBarStyle.Marquee
        Me.ProgressBar1.TabIndex = 141
        '
        'lblAGUARDE
        '
        Me.lblAGUARDE.Font = New System.Drawing.Font("Verdana", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAGUARDE.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.lblAGUARDE.Location = New System.Drawing.Point(3, 20)
        Me.lblAGUARDE.Name = "lblAGUARDE"
        Me.lblAGUARDE.Size = New System.Drawing.Size(284, 18)
        Me.lblAGUARDE.TabIndex = 140
        Me.lblAGUARDE.Text = "#** Aguarde... **"
        Me.lblAGUARDE.TextAlign = System.Drawing.ContentAlignment.TopCenter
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
        Me.btnHELP.Location = New System.Drawing.Point(716, 23)
        Me.btnHELP.Name = "btnHELP"
        Me.btnHELP.Size = New System.Drawing.Size(21, 21)
        Me.btnHELP.TabIndex = 136
        Me.btnHELP.TabStop = False
        Me.ToolTipAtualizacoesAutomaticas.SetToolTip(Me.btnHELP, "Conteúdo de ajuda sobre esta tela")
        Me.btnHELP.UseVisualStyleBackColor = False
        '
        'frmSO_AT_AUTOMATICAS
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(246, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(749, 567)
        Me.Controls.Add(Me.btnHELP)
        Me.Controls.Add(Me.pnlAGUARDE)
        Me.Controls.Add(Me.SecPANEL1)
        Me.Controls.Add(Me.btnCANCELAR)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.PictureBox1)
        Me.Controls.Add(Me.lblSTATUS)
        Me.Controls.Add(Me.lblTITULO)
        Me.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.Name = "frmSO_AT_AUTOMATICAS"
        Me.Text = "Atualizações Automáticas"
        Me.SecPANEL1.ResumeLayout(False)
        Me.SecPANEL1.PerformLayout()
        CType(Me.dgvAGENDA, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlAGUARDE.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents SecPANEL1 As Galnelia.ControlsNet.secPANEL
    Friend WithEvents lblATE As System.Windows.Forms.Label
    Friend WithEvents btnCANCELAR As Galnelia.ControlsNet.secBOTAO
    Friend WithEvents btnOK As Galnelia.ControlsNet.secBOTAO
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents lblSTATUS As System.Windows.Forms.Label
    Friend WithEvents lblTITULO As System.Windows.Forms.Label
    Friend WithEvents txtNOME As Galnelia.ControlsNet.secTEXT
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents lblADMIN As System.Windows.Forms.Label
    Friend WithEvents lblAVISO_INTERNET As System.Windows.Forms.Label
    Friend WithEvents chkAT_AUTO As System.Windows.Forms.CheckBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents lnkATUALIZAR As System.Windows.Forms.LinkLabel
    Friend WithEvents lnkHISTORICO As System.Windows.Forms.LinkLabel
    Friend WithEvents lnkVERIFICAR As System.Windows.Forms.LinkLabel
    Friend WithEvents cmdEXCLUIR As Galnelia.ControlsNet.secBOTAO
    Friend WithEvents cmdALTERAR As Galnelia.ControlsNet.secBOTAO
    Friend WithEvents cmdINCLUIR As Galnelia.ControlsNet.secBOTAO
    Friend WithEvents dgvAGENDA As System.Windows.Forms.DataGridView
    Friend WithEvents pnlAGUARDE As Galnelia.ControlsNet.secPANEL
    Friend WithEvents ProgressBar1 As System.Windows.Forms.ProgressBar
    Friend WithEvents lblAGUARDE As System.Windows.Forms.Label
    Friend WithEvents btnHELP As Galnelia.ControlsNet.secFLATBOTAO
    Friend WithEvents ToolTipAtualizacoesAutomaticas As System.Windows.Forms.ToolTip
End Class
