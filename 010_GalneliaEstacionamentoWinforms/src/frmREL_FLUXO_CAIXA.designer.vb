<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmREL_FLUXO_CAIXA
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmREL_FLUXO_CAIXA))
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.lblSTATUS = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.btnCANCELAR = New Galnelia.ControlsNet.secBOTAO()
        Me.btnOK = New Galnelia.ControlsNet.secBOTAO()
        Me.mc = New System.Windows.Forms.MonthCalendar()
        Me.SecPANEL1 = New Galnelia.ControlsNet.secPANEL()
        Me.chkAGRUPAR_TIPO_PAGAMENTO = New System.Windows.Forms.CheckBox()
        Me.lnkOPCOES_SALDO_INICIAL = New System.Windows.Forms.LinkLabel()
        Me.chkBOM_PARA = New System.Windows.Forms.CheckBox()
        Me.chkUSAR_CORES = New System.Windows.Forms.CheckBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.cboCONTA_CORRENTE = New Galnelia.ControlsNet.secCOMBOBOX()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.cboTIPO_DATA = New Galnelia.ControlsNet.secCOMBOBOX()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.cboTIPO_REL = New Galnelia.ControlsNet.secCOMBOBOX()
        Me.cboTIPO_MOVIMENTACOES = New Galnelia.ControlsNet.secCOMBOBOX()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.btnDATA_FIM = New Galnelia.ControlsNet.secFLATBOTAO()
        Me.mskDATA_INI = New Galnelia.ControlsNet.secMASKED()
        Me.btnDATA_INI = New Galnelia.ControlsNet.secFLATBOTAO()
        Me.mskDATA_FIM = New Galnelia.ControlsNet.secMASKED()
        Me.lblAte = New System.Windows.Forms.Label()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.btnHELP = New Galnelia.ControlsNet.secFLATBOTAO()
        Me.pnlSALDO = New Galnelia.ControlsNet.secPANEL()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.txtSALDO_INICIAL = New Galnelia.ControlsNet.secTEXT()
        Me.optVALOR_FIXO_SALDO = New System.Windows.Forms.RadioButton()
        Me.optCALCULO_AUTOMATICO = New System.Windows.Forms.RadioButton()
        Me.btnSALDO_FECHAR = New Galnelia.ControlsNet.secBOTAO()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SecPANEL1.SuspendLayout()
        Me.pnlSALDO.SuspendLayout()
        Me.SuspendLayout()
        '
        'PictureBox1
        '
        Me.PictureBox1.BackColor = System.Drawing.Color.Transparent
        Me.PictureBox1.Image = Global.Galnelia.EstacionamentoWinforms.My.Resources.Resources.imgREL
        Me.PictureBox1.Location = New System.Drawing.Point(12, 12)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(32, 32)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.PictureBox1.TabIndex = 143
        Me.PictureBox1.TabStop = False
        '
        'lblSTATUS
        '
        Me.lblSTATUS.AutoSize = True
        Me.lblSTATUS.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSTATUS.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.lblSTATUS.Location = New System.Drawing.Point(151, 31)
        Me.lblSTATUS.Name = "lblSTATUS"
        Me.lblSTATUS.Size = New System.Drawing.Size(92, 13)
        Me.lblSTATUS.TabIndex = 142
        Me.lblSTATUS.Text = "Fluxo de Caixa"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Verdana", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.Label1.Location = New System.Drawing.Point(50, 26)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(95, 18)
        Me.Label1.TabIndex = 141
        Me.Label1.Text = "Relatório |"
        '
        'btnCANCELAR
        '
        Me.btnCANCELAR.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Bottom), System.Windows.Forms.AnchorStyles)
        Me.btnCANCELAR.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnCANCELAR.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.btnCANCELAR.Location = New System.Drawing.Point(102, 336)
        Me.btnCANCELAR.Name = "btnCANCELAR"
        Me.btnCANCELAR.Size = New System.Drawing.Size(84, 20)
        Me.btnCANCELAR.TabIndex = 145
        Me.btnCANCELAR.Text = "Fechar"
        Me.btnCANCELAR.UseVisualStyleBackColor = True
        '
        'btnOK
        '
        Me.btnOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Bottom), System.Windows.Forms.AnchorStyles)
        Me.btnOK.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnOK.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.btnOK.Location = New System.Drawing.Point(12, 336)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(84, 20)
        Me.btnOK.TabIndex = 144
        Me.btnOK.Text = "OK"
        Me.btnOK.UseVisualStyleBackColor = True
        '
        'mc
        '
        Me.mc.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.mc.Location = New System.Drawing.Point(440, 354)
        Me.mc.Name = "mc"
        Me.mc.TabIndex = 147
        Me.mc.Visible = False
        '
        'SecPANEL1
        '
        Me.SecPANEL1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.SecPANEL1.BackColor = System.Drawing.Color.White
        Me.SecPANEL1.Controls.Add(Me.chkAGRUPAR_TIPO_PAGAMENTO)
        Me.SecPANEL1.Controls.Add(Me.lnkOPCOES_SALDO_INICIAL)
        Me.SecPANEL1.Controls.Add(Me.chkBOM_PARA)
        Me.SecPANEL1.Controls.Add(Me.chkUSAR_CORES)
        Me.SecPANEL1.Controls.Add(Me.Label3)
        Me.SecPANEL1.Controls.Add(Me.Label2)
        Me.SecPANEL1.Controls.Add(Me.cboCONTA_CORRENTE)
        Me.SecPANEL1.Controls.Add(Me.Label5)
        Me.SecPANEL1.Controls.Add(Me.cboTIPO_DATA)
        Me.SecPANEL1.Controls.Add(Me.Label7)
        Me.SecPANEL1.Controls.Add(Me.cboTIPO_REL)
        Me.SecPANEL1.Controls.Add(Me.cboTIPO_MOVIMENTACOES)
        Me.SecPANEL1.Controls.Add(Me.Label4)
        Me.SecPANEL1.Controls.Add(Me.btnDATA_FIM)
        Me.SecPANEL1.Controls.Add(Me.mskDATA_INI)
        Me.SecPANEL1.Controls.Add(Me.btnDATA_INI)
        Me.SecPANEL1.Controls.Add(Me.mskDATA_FIM)
        Me.SecPANEL1.Controls.Add(Me.lblAte)
        Me.SecPANEL1.Location = New System.Drawing.Point(12, 59)
        Me.SecPANEL1.Name = "SecPANEL1"
        Me.SecPANEL1.Size = New System.Drawing.Size(518, 261)
        Me.SecPANEL1.TabIndex = 146
        '
        'chkAGRUPAR_TIPO_PAGAMENTO
        '
        Me.chkAGRUPAR_TIPO_PAGAMENTO.AutoSize = True
        Me.chkAGRUPAR_TIPO_PAGAMENTO.Checked = True
        Me.chkAGRUPAR_TIPO_PAGAMENTO.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkAGRUPAR_TIPO_PAGAMENTO.Enabled = False
        Me.chkAGRUPAR_TIPO_PAGAMENTO.Location = New System.Drawing.Point(170, 200)
        Me.chkAGRUPAR_TIPO_PAGAMENTO.Name = "chkAGRUPAR_TIPO_PAGAMENTO"
        Me.chkAGRUPAR_TIPO_PAGAMENTO.Size = New System.Drawing.Size(209, 17)
        Me.chkAGRUPAR_TIPO_PAGAMENTO.TabIndex = 154
        Me.chkAGRUPAR_TIPO_PAGAMENTO.TabStop = False
        Me.chkAGRUPAR_TIPO_PAGAMENTO.Text = "Agrupar por Tipo de Pagamento"
        Me.chkAGRUPAR_TIPO_PAGAMENTO.UseVisualStyleBackColor = True
        '
        'lnkOPCOES_SALDO_INICIAL
        '
        Me.lnkOPCOES_SALDO_INICIAL.AutoSize = True
        Me.lnkOPCOES_SALDO_INICIAL.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lnkOPCOES_SALDO_INICIAL.Location = New System.Drawing.Point(167, 224)
        Me.lnkOPCOES_SALDO_INICIAL.Name = "lnkOPCOES_SALDO_INICIAL"
        Me.lnkOPCOES_SALDO_INICIAL.Size = New System.Drawing.Size(198, 13)
        Me.lnkOPCOES_SALDO_INICIAL.TabIndex = 153
        Me.lnkOPCOES_SALDO_INICIAL.TabStop = True
        Me.lnkOPCOES_SALDO_INICIAL.Text = "Opções de cálculo de saldo inicial"
        '
        'chkBOM_PARA
        '
        Me.chkBOM_PARA.AutoSize = True
        Me.chkBOM_PARA.Checked = True
        Me.chkBOM_PARA.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkBOM_PARA.Enabled = False
        Me.chkBOM_PARA.Location = New System.Drawing.Point(170, 177)
        Me.chkBOM_PARA.Name = "chkBOM_PARA"
        Me.chkBOM_PARA.Size = New System.Drawing.Size(299, 17)
        Me.chkBOM_PARA.TabIndex = 151
        Me.chkBOM_PARA.TabStop = False
        Me.chkBOM_PARA.Text = "Usar datas 'Bom para' em cheques pré-datados"
        Me.chkBOM_PARA.UseVisualStyleBackColor = True
        '
        'chkUSAR_CORES
        '
        Me.chkUSAR_CORES.AutoSize = True
        Me.chkUSAR_CORES.Checked = True
        Me.chkUSAR_CORES.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkUSAR_CORES.Location = New System.Drawing.Point(170, 154)
        Me.chkUSAR_CORES.Name = "chkUSAR_CORES"
        Me.chkUSAR_CORES.Size = New System.Drawing.Size(255, 17)
        Me.chkUSAR_CORES.TabIndex = 150
        Me.chkUSAR_CORES.TabStop = False
        Me.chkUSAR_CORES.Text = "Usar cores para realçar a coluna 'Saldo'"
        Me.chkUSAR_CORES.UseVisualStyleBackColor = True
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.Label3.Location = New System.Drawing.Point(11, 54)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(50, 13)
        Me.Label3.TabIndex = 149
        Me.Label3.Text = "Período"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.Label2.Location = New System.Drawing.Point(11, 27)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(96, 13)
        Me.Label2.TabIndex = 148
        Me.Label2.Text = "Tipo de Período"
        '
        'cboCONTA_CORRENTE
        '
        Me.cboCONTA_CORRENTE.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Append
        Me.cboCONTA_CORRENTE.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cboCONTA_CORRENTE.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboCONTA_CORRENTE.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.cboCONTA_CORRENTE.FormattingEnabled = True
        Me.cboCONTA_CORRENTE.Items.AddRange(New Object() {"Inicial", "Final"})
        Me.cboCONTA_CORRENTE.Location = New System.Drawing.Point(170, 73)
        Me.cboCONTA_CORRENTE.MaxLength = 50
        Me.cboCONTA_CORRENTE.Name = "cboCONTA_CORRENTE"
        Me.cboCONTA_CORRENTE.Size = New System.Drawing.Size(335, 21)
        Me.cboCONTA_CORRENTE.TabIndex = 7
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.Label5.Location = New System.Drawing.Point(11, 81)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(96, 13)
        Me.Label5.TabIndex = 146
        Me.Label5.Text = "Conta Corrente"
        '
        'cboTIPO_DATA
        '
        Me.cboTIPO_DATA.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Append
        Me.cboTIPO_DATA.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cboTIPO_DATA.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboTIPO_DATA.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.cboTIPO_DATA.FormattingEnabled = True
        Me.cboTIPO_DATA.Items.AddRange(New Object() {"Inicial", "Final"})
        Me.cboTIPO_DATA.Location = New System.Drawing.Point(170, 19)
        Me.cboTIPO_DATA.MaxLength = 50
        Me.cboTIPO_DATA.Name = "cboTIPO_DATA"
        Me.cboTIPO_DATA.Size = New System.Drawing.Size(335, 21)
        Me.cboTIPO_DATA.TabIndex = 0
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.Label7.Location = New System.Drawing.Point(11, 135)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(104, 13)
        Me.Label7.TabIndex = 144
        Me.Label7.Text = "Tipo de Relatório"
        '
        'cboTIPO_REL
        '
        Me.cboTIPO_REL.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Append
        Me.cboTIPO_REL.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cboTIPO_REL.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboTIPO_REL.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.cboTIPO_REL.FormattingEnabled = True
        Me.cboTIPO_REL.Items.AddRange(New Object() {"Inicial", "Final"})
        Me.cboTIPO_REL.Location = New System.Drawing.Point(170, 127)
        Me.cboTIPO_REL.MaxLength = 50
        Me.cboTIPO_REL.Name = "cboTIPO_REL"
        Me.cboTIPO_REL.Size = New System.Drawing.Size(335, 21)
        Me.cboTIPO_REL.TabIndex = 9
        '
        'cboTIPO_MOVIMENTACOES
        '
        Me.cboTIPO_MOVIMENTACOES.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Append
        Me.cboTIPO_MOVIMENTACOES.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cboTIPO_MOVIMENTACOES.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboTIPO_MOVIMENTACOES.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.cboTIPO_MOVIMENTACOES.FormattingEnabled = True
        Me.cboTIPO_MOVIMENTACOES.Items.AddRange(New Object() {"Inicial", "Final"})
        Me.cboTIPO_MOVIMENTACOES.Location = New System.Drawing.Point(170, 100)
        Me.cboTIPO_MOVIMENTACOES.MaxLength = 50
        Me.cboTIPO_MOVIMENTACOES.Name = "cboTIPO_MOVIMENTACOES"
        Me.cboTIPO_MOVIMENTACOES.Size = New System.Drawing.Size(335, 21)
        Me.cboTIPO_MOVIMENTACOES.TabIndex = 8
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.Label4.Location = New System.Drawing.Point(11, 108)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(141, 13)
        Me.Label4.TabIndex = 140
        Me.Label4.Text = "Tipo de Movimentações"
        '
        'btnDATA_FIM
        '
        Me.btnDATA_FIM.BackColor = System.Drawing.Color.Transparent
        Me.btnDATA_FIM.BackgroundImage = Global.Galnelia.EstacionamentoWinforms.My.Resources.Resources.btCAL
        Me.btnDATA_FIM.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.btnDATA_FIM.FlatAppearance.BorderSize = 0
        Me.btnDATA_FIM.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(CType(CType(144, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(232, Byte), Integer))
        Me.btnDATA_FIM.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(216, Byte), Integer), CType(CType(232, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.btnDATA_FIM.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnDATA_FIM.Location = New System.Drawing.Point(394, 46)
        Me.btnDATA_FIM.Margin = New System.Windows.Forms.Padding(0)
        Me.btnDATA_FIM.Name = "btnDATA_FIM"
        Me.btnDATA_FIM.Size = New System.Drawing.Size(21, 21)
        Me.btnDATA_FIM.TabIndex = 3
        Me.btnDATA_FIM.TabStop = False
        Me.btnDATA_FIM.UseVisualStyleBackColor = False
        '
        'mskDATA_INI
        '
        Me.mskDATA_INI.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.mskDATA_INI.Location = New System.Drawing.Point(170, 46)
        Me.mskDATA_INI.Mask = "##/##/####"
        Me.mskDATA_INI.Name = "mskDATA_INI"
        Me.mskDATA_INI.Size = New System.Drawing.Size(74, 21)
        Me.mskDATA_INI.TabIndex = 1
        Me.mskDATA_INI.TextMaskFormat = System.Windows.Forms.MaskFormat.IncludePromptAndLiterals
        Me.mskDATA_INI.ValidatingType = GetType(Date)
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
        Me.btnDATA_INI.Location = New System.Drawing.Point(247, 46)
        Me.btnDATA_INI.Margin = New System.Windows.Forms.Padding(0)
        Me.btnDATA_INI.Name = "btnDATA_INI"
        Me.btnDATA_INI.Size = New System.Drawing.Size(21, 21)
        Me.btnDATA_INI.TabIndex = 1
        Me.btnDATA_INI.TabStop = False
        Me.btnDATA_INI.UseVisualStyleBackColor = False
        '
        'mskDATA_FIM
        '
        Me.mskDATA_FIM.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.mskDATA_FIM.Location = New System.Drawing.Point(317, 46)
        Me.mskDATA_FIM.Mask = "##/##/####"
        Me.mskDATA_FIM.Name = "mskDATA_FIM"
        Me.mskDATA_FIM.Size = New System.Drawing.Size(74, 21)
        Me.mskDATA_FIM.TabIndex = 2
        Me.mskDATA_FIM.TextMaskFormat = System.Windows.Forms.MaskFormat.IncludePromptAndLiterals
        Me.mskDATA_FIM.ValidatingType = GetType(Date)
        '
        'lblAte
        '
        Me.lblAte.BackColor = System.Drawing.Color.Transparent
        Me.lblAte.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAte.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.lblAte.Location = New System.Drawing.Point(273, 54)
        Me.lblAte.Name = "lblAte"
        Me.lblAte.Size = New System.Drawing.Size(38, 13)
        Me.lblAte.TabIndex = 17
        Me.lblAte.Text = "até"
        Me.lblAte.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'btnHELP
        '
        Me.btnHELP.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnHELP.BackColor = System.Drawing.Color.Transparent
        Me.btnHELP.FlatAppearance.BorderSize = 0
        Me.btnHELP.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(CType(CType(144, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(232, Byte), Integer))
        Me.btnHELP.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(216, Byte), Integer), CType(CType(232, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.btnHELP.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnHELP.Image = Global.Galnelia.EstacionamentoWinforms.My.Resources.Resources.iHELP_P
        Me.btnHELP.Location = New System.Drawing.Point(509, 23)
        Me.btnHELP.Name = "btnHELP"
        Me.btnHELP.Size = New System.Drawing.Size(21, 21)
        Me.btnHELP.TabIndex = 148
        Me.btnHELP.TabStop = False
        Me.ToolTip1.SetToolTip(Me.btnHELP, "Conteúdo de ajuda sobre esta tela")
        Me.btnHELP.UseVisualStyleBackColor = False
        '
        'pnlSALDO
        '
        Me.pnlSALDO.Controls.Add(Me.Label8)
        Me.pnlSALDO.Controls.Add(Me.Label6)
        Me.pnlSALDO.Controls.Add(Me.txtSALDO_INICIAL)
        Me.pnlSALDO.Controls.Add(Me.optVALOR_FIXO_SALDO)
        Me.pnlSALDO.Controls.Add(Me.optCALCULO_AUTOMATICO)
        Me.pnlSALDO.Controls.Add(Me.btnSALDO_FECHAR)
        Me.pnlSALDO.Location = New System.Drawing.Point(536, 140)
        Me.pnlSALDO.Name = "pnlSALDO"
        Me.pnlSALDO.Size = New System.Drawing.Size(287, 154)
        Me.pnlSALDO.TabIndex = 149
        Me.pnlSALDO.Visible = False
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.Label8.Location = New System.Drawing.Point(41, 97)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(77, 13)
        Me.Label8.TabIndex = 144
        Me.Label8.Text = "Saldo Inicial"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.Label6.Location = New System.Drawing.Point(19, 15)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(54, 13)
        Me.Label6.TabIndex = 143
        Me.Label6.Text = "Opções"
        '
        'txtSALDO_INICIAL
        '
        Me.txtSALDO_INICIAL.AutoTab = True
        Me.txtSALDO_INICIAL.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtSALDO_INICIAL.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.txtSALDO_INICIAL.Location = New System.Drawing.Point(137, 89)
        Me.txtSALDO_INICIAL.MaxLength = 10
        Me.txtSALDO_INICIAL.Name = "txtSALDO_INICIAL"
        Me.txtSALDO_INICIAL.Size = New System.Drawing.Size(104, 21)
        Me.txtSALDO_INICIAL.TabIndex = 139
        '
        'optVALOR_FIXO_SALDO
        '
        Me.optVALOR_FIXO_SALDO.AutoSize = True
        Me.optVALOR_FIXO_SALDO.Location = New System.Drawing.Point(22, 66)
        Me.optVALOR_FIXO_SALDO.Name = "optVALOR_FIXO_SALDO"
        Me.optVALOR_FIXO_SALDO.Size = New System.Drawing.Size(109, 17)
        Me.optVALOR_FIXO_SALDO.TabIndex = 138
        Me.optVALOR_FIXO_SALDO.Text = "Usar valor fixo"
        Me.optVALOR_FIXO_SALDO.UseVisualStyleBackColor = True
        '
        'optCALCULO_AUTOMATICO
        '
        Me.optCALCULO_AUTOMATICO.AutoSize = True
        Me.optCALCULO_AUTOMATICO.Location = New System.Drawing.Point(22, 43)
        Me.optCALCULO_AUTOMATICO.Name = "optCALCULO_AUTOMATICO"
        Me.optCALCULO_AUTOMATICO.Size = New System.Drawing.Size(247, 17)
        Me.optCALCULO_AUTOMATICO.TabIndex = 137
        Me.optCALCULO_AUTOMATICO.Text = "Calcular Saldo inicial automaticamente"
        Me.optCALCULO_AUTOMATICO.UseVisualStyleBackColor = True
        '
        'btnSALDO_FECHAR
        '
        Me.btnSALDO_FECHAR.Anchor = CType((System.Windows.Forms.AnchorStyles.Right Or System.Windows.Forms.AnchorStyles.Bottom), System.Windows.Forms.AnchorStyles)
        Me.btnSALDO_FECHAR.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnSALDO_FECHAR.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.btnSALDO_FECHAR.Location = New System.Drawing.Point(194, 126)
        Me.btnSALDO_FECHAR.Name = "btnSALDO_FECHAR"
        Me.btnSALDO_FECHAR.Size = New System.Drawing.Size(84, 20)
        Me.btnSALDO_FECHAR.TabIndex = 136
        Me.btnSALDO_FECHAR.Text = "Fechar"
        Me.btnSALDO_FECHAR.UseVisualStyleBackColor = True
        '
        'frmREL_FLUXO_CAIXA
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(246, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(542, 368)
        Me.Controls.Add(Me.pnlSALDO)
        Me.Controls.Add(Me.btnHELP)
        Me.Controls.Add(Me.mc)
        Me.Controls.Add(Me.SecPANEL1)
        Me.Controls.Add(Me.btnCANCELAR)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.PictureBox1)
        Me.Controls.Add(Me.lblSTATUS)
        Me.Controls.Add(Me.Label1)
        Me.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.Name = "frmREL_FLUXO_CAIXA"
        Me.Text = "Relatório de Fluxo de Caixa"
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SecPANEL1.ResumeLayout(False)
        Me.SecPANEL1.PerformLayout()
        Me.pnlSALDO.ResumeLayout(False)
        Me.pnlSALDO.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents lblSTATUS As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents btnCANCELAR As Galnelia.ControlsNet.secBOTAO
    Friend WithEvents btnOK As Galnelia.ControlsNet.secBOTAO
    Friend WithEvents mc As System.Windows.Forms.MonthCalendar
    Friend WithEvents SecPANEL1 As Galnelia.ControlsNet.secPANEL
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents cboCONTA_CORRENTE As Galnelia.ControlsNet.secCOMBOBOX
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents cboTIPO_DATA As Galnelia.ControlsNet.secCOMBOBOX
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents cboTIPO_REL As Galnelia.ControlsNet.secCOMBOBOX
    Friend WithEvents cboTIPO_MOVIMENTACOES As Galnelia.ControlsNet.secCOMBOBOX
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents btnDATA_FIM As Galnelia.ControlsNet.secFLATBOTAO
    Friend WithEvents mskDATA_INI As Galnelia.ControlsNet.secMASKED
    Friend WithEvents btnDATA_INI As Galnelia.ControlsNet.secFLATBOTAO
    Friend WithEvents mskDATA_FIM As Galnelia.ControlsNet.secMASKED
    Friend WithEvents lblAte As System.Windows.Forms.Label
    Friend WithEvents chkUSAR_CORES As System.Windows.Forms.CheckBox
    Friend WithEvents chkBOM_PARA As System.Windows.Forms.CheckBox
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents btnHELP As Galnelia.ControlsNet.secFLATBOTAO
    Friend WithEvents lnkOPCOES_SALDO_INICIAL As System.Windows.Forms.LinkLabel
    Friend WithEvents pnlSALDO As Galnelia.ControlsNet.secPANEL
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents txtSALDO_INICIAL As Galnelia.ControlsNet.secTEXT
    Friend WithEvents optVALOR_FIXO_SALDO As System.Windows.Forms.RadioButton
    Friend WithEvents optCALCULO_AUTOMATICO As System.Windows.Forms.RadioButton
    Friend WithEvents btnSALDO_FECHAR As Galnelia.ControlsNet.secBOTAO
    Friend WithEvents chkAGRUPAR_TIPO_PAGAMENTO As System.Windows.Forms.CheckBox
End Class
