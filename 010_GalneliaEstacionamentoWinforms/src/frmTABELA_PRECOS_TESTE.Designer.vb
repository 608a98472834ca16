<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmTABELA_PRECOS_TESTE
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmTABELA_PRECOS_TESTE))
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.lblSTATUS = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.btnCANCELAR = New Galnelia.ControlsNet.secBOTAO()
        Me.SecPANEL1 = New Galnelia.ControlsNet.secPANEL()
        Me.cboCONVENIO = New Galnelia.ControlsNet.secCOMBOBOX()
        Me.Label29 = New System.Windows.Forms.Label()
        Me.lnkCALCULAR = New System.Windows.Forms.LinkLabel()
        Me.mskSAIDA_HORA = New Galnelia.ControlsNet.secMASKED()
        Me.mskENTRADA_HORA = New Galnelia.ControlsNet.secMASKED()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.btnSAIDA_DATA = New Galnelia.ControlsNet.secFLATBOTAO()
        Me.mskENTRADA_DATA = New Galnelia.ControlsNet.secMASKED()
        Me.btnENTRADA_DATA = New Galnelia.ControlsNet.secFLATBOTAO()
        Me.mskSAIDA_DATA = New Galnelia.ControlsNet.secMASKED()
        Me.lblAte = New System.Windows.Forms.Label()
        Me.lblTIPO_VEICULO = New System.Windows.Forms.Label()
        Me.cboTIPO = New Galnelia.ControlsNet.secCOMBOBOX()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.SecPANEL2 = New Galnelia.ControlsNet.secPANEL()
        Me.txtVALOR = New Galnelia.ControlsNet.secTEXT()
        Me.txtTEMPO_ESTADIA = New Galnelia.ControlsNet.secTEXT()
        Me.txtTABELA = New Galnelia.ControlsNet.secTEXT()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.mc = New System.Windows.Forms.MonthCalendar()
        Me.btnHELP = New Galnelia.ControlsNet.secFLATBOTAO()
        Me.ToolTipTabela_Precos_Teste = New System.Windows.Forms.ToolTip(Me.components)
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SecPANEL1.SuspendLayout()
        Me.SecPANEL2.SuspendLayout()
        Me.SuspendLayout()
        '
        'PictureBox1
        '
        Me.PictureBox1.BackColor = System.Drawing.Color.Transparent
        Me.PictureBox1.Image = My.Resources.Resources.iTABELA_PRECOS
        Me.PictureBox1.Location = New System.Drawing.Point(12, 12)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(32, 32)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.PictureBox1.TabIndex = 129
        Me.PictureBox1.TabStop = False
        '
        'lblSTATUS
        '
        Me.lblSTATUS.AutoSize = True
        Me.lblSTATUS.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSTATUS.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.lblSTATUS.Location = New System.Drawing.Point(133, 31)
        Me.lblSTATUS.Name = "lblSTATUS"
        Me.lblSTATUS.Size = New System.Drawing.Size(43, 13)
        Me.lblSTATUS.TabIndex = 128
        Me.lblSTATUS.Text = "Testes"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Verdana", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.Label1.Location = New System.Drawing.Point(50, 26)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(77, 18)
        Me.Label1.TabIndex = 127
        Me.Label1.Text = "Tarifas |"
        '
        'btnCANCELAR
        '
        Me.btnCANCELAR.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCANCELAR.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnCANCELAR.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.btnCANCELAR.Location = New System.Drawing.Point(410, 496)
        Me.btnCANCELAR.Name = "btnCANCELAR"
        Me.btnCANCELAR.Size = New System.Drawing.Size(84, 20)
        Me.btnCANCELAR.TabIndex = 131
        Me.btnCANCELAR.Text = "Fechar"
        Me.btnCANCELAR.UseVisualStyleBackColor = True
        '
        'SecPANEL1
        '
        Me.SecPANEL1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.SecPANEL1.BackColor = System.Drawing.Color.White
        Me.SecPANEL1.Controls.Add(Me.cboCONVENIO)
        Me.SecPANEL1.Controls.Add(Me.Label29)
        Me.SecPANEL1.Controls.Add(Me.lnkCALCULAR)
        Me.SecPANEL1.Controls.Add(Me.mskSAIDA_HORA)
        Me.SecPANEL1.Controls.Add(Me.mskENTRADA_HORA)
        Me.SecPANEL1.Controls.Add(Me.Label4)
        Me.SecPANEL1.Controls.Add(Me.btnSAIDA_DATA)
        Me.SecPANEL1.Controls.Add(Me.mskENTRADA_DATA)
        Me.SecPANEL1.Controls.Add(Me.btnENTRADA_DATA)
        Me.SecPANEL1.Controls.Add(Me.mskSAIDA_DATA)
        Me.SecPANEL1.Controls.Add(Me.lblAte)
        Me.SecPANEL1.Controls.Add(Me.lblTIPO_VEICULO)
        Me.SecPANEL1.Controls.Add(Me.cboTIPO)
        Me.SecPANEL1.Controls.Add(Me.Label3)
        Me.SecPANEL1.Location = New System.Drawing.Point(12, 113)
        Me.SecPANEL1.Name = "SecPANEL1"
        Me.SecPANEL1.Size = New System.Drawing.Size(482, 213)
        Me.SecPANEL1.TabIndex = 0
        '
        'cboCONVENIO
        '
        Me.cboCONVENIO.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboCONVENIO.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Append
        Me.cboCONVENIO.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cboCONVENIO.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.cboCONVENIO.FormattingEnabled = True
        Me.cboCONVENIO.Location = New System.Drawing.Point(154, 84)
        Me.cboCONVENIO.MaxLength = 20
        Me.cboCONVENIO.Name = "cboCONVENIO"
        Me.cboCONVENIO.Size = New System.Drawing.Size(312, 21)
        Me.cboCONVENIO.TabIndex = 2
        '
        'Label29
        '
        Me.Label29.AutoSize = True
        Me.Label29.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label29.Location = New System.Drawing.Point(13, 90)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(113, 13)
        Me.Label29.TabIndex = 32
        Me.Label29.Text = "Convênio Vigência"
        '
        'lnkCALCULAR
        '
        Me.lnkCALCULAR.AutoSize = True
        Me.lnkCALCULAR.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lnkCALCULAR.Location = New System.Drawing.Point(13, 181)
        Me.lnkCALCULAR.Name = "lnkCALCULAR"
        Me.lnkCALCULAR.Size = New System.Drawing.Size(219, 13)
        Me.lnkCALCULAR.TabIndex = 9
        Me.lnkCALCULAR.TabStop = True
        Me.lnkCALCULAR.Text = "Calcular quanto custaria esta estadia"
        '
        'mskSAIDA_HORA
        '
        Me.mskSAIDA_HORA.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.mskSAIDA_HORA.Location = New System.Drawing.Point(293, 142)
        Me.mskSAIDA_HORA.Mask = "##:##:##"
        Me.mskSAIDA_HORA.Name = "mskSAIDA_HORA"
        Me.mskSAIDA_HORA.Size = New System.Drawing.Size(69, 21)
        Me.mskSAIDA_HORA.TabIndex = 8
        Me.mskSAIDA_HORA.TextMaskFormat = System.Windows.Forms.MaskFormat.IncludePromptAndLiterals
        Me.mskSAIDA_HORA.ValidatingType = GetType(Date)
        '
        'mskENTRADA_HORA
        '
        Me.mskENTRADA_HORA.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.mskENTRADA_HORA.Location = New System.Drawing.Point(293, 115)
        Me.mskENTRADA_HORA.Mask = "##:##:##"
        Me.mskENTRADA_HORA.Name = "mskENTRADA_HORA"
        Me.mskENTRADA_HORA.Size = New System.Drawing.Size(69, 21)
        Me.mskENTRADA_HORA.TabIndex = 5
        Me.mskENTRADA_HORA.TextMaskFormat = System.Windows.Forms.MaskFormat.IncludePromptAndLiterals
        Me.mskENTRADA_HORA.ValidatingType = GetType(Date)
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(13, 123)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(51, 13)
        Me.Label4.TabIndex = 28
        Me.Label4.Text = "Entrada"
        '
        'btnSAIDA_DATA
        '
        Me.btnSAIDA_DATA.BackColor = System.Drawing.Color.Transparent
        Me.btnSAIDA_DATA.BackgroundImage = My.Resources.Resources.btCAL
        Me.btnSAIDA_DATA.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.btnSAIDA_DATA.FlatAppearance.BorderSize = 0
        Me.btnSAIDA_DATA.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(CType(CType(144, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(232, Byte), Integer))
        Me.btnSAIDA_DATA.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(216, Byte), Integer), CType(CType(232, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.btnSAIDA_DATA.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnSAIDA_DATA.Location = New System.Drawing.Point(236, 142)
        Me.btnSAIDA_DATA.Margin = New System.Windows.Forms.Padding(0)
        Me.btnSAIDA_DATA.Name = "btnSAIDA_DATA"
        Me.btnSAIDA_DATA.Size = New System.Drawing.Size(21, 21)
        Me.btnSAIDA_DATA.TabIndex = 7
        Me.btnSAIDA_DATA.TabStop = False
        Me.btnSAIDA_DATA.UseVisualStyleBackColor = False
        '
        'mskENTRADA_DATA
        '
        Me.mskENTRADA_DATA.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.mskENTRADA_DATA.Location = New System.Drawing.Point(154, 115)
        Me.mskENTRADA_DATA.Mask = "##/##/####"
        Me.mskENTRADA_DATA.Name = "mskENTRADA_DATA"
        Me.mskENTRADA_DATA.Size = New System.Drawing.Size(74, 21)
        Me.mskENTRADA_DATA.TabIndex = 3
        Me.mskENTRADA_DATA.TextMaskFormat = System.Windows.Forms.MaskFormat.IncludePromptAndLiterals
        Me.mskENTRADA_DATA.ValidatingType = GetType(Date)
        '
        'btnENTRADA_DATA
        '
        Me.btnENTRADA_DATA.BackColor = System.Drawing.Color.Transparent
        Me.btnENTRADA_DATA.BackgroundImage = My.Resources.Resources.btCAL
        Me.btnENTRADA_DATA.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.btnENTRADA_DATA.FlatAppearance.BorderSize = 0
        Me.btnENTRADA_DATA.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(CType(CType(144, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(232, Byte), Integer))
        Me.btnENTRADA_DATA.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(216, Byte), Integer), CType(CType(232, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.btnENTRADA_DATA.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnENTRADA_DATA.Location = New System.Drawing.Point(236, 115)
        Me.btnENTRADA_DATA.Margin = New System.Windows.Forms.Padding(0)
        Me.btnENTRADA_DATA.Name = "btnENTRADA_DATA"
        Me.btnENTRADA_DATA.Size = New System.Drawing.Size(21, 21)
        Me.btnENTRADA_DATA.TabIndex = 4
        Me.btnENTRADA_DATA.TabStop = False
        Me.btnENTRADA_DATA.UseVisualStyleBackColor = False
        '
        'mskSAIDA_DATA
        '
        Me.mskSAIDA_DATA.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.mskSAIDA_DATA.Location = New System.Drawing.Point(154, 142)
        Me.mskSAIDA_DATA.Mask = "##/##/####"
        Me.mskSAIDA_DATA.Name = "mskSAIDA_DATA"
        Me.mskSAIDA_DATA.Size = New System.Drawing.Size(74, 21)
        Me.mskSAIDA_DATA.TabIndex = 6
        Me.mskSAIDA_DATA.TextMaskFormat = System.Windows.Forms.MaskFormat.IncludePromptAndLiterals
        Me.mskSAIDA_DATA.ValidatingType = GetType(Date)
        '
        'lblAte
        '
        Me.lblAte.AutoSize = True
        Me.lblAte.BackColor = System.Drawing.Color.Transparent
        Me.lblAte.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAte.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.lblAte.Location = New System.Drawing.Point(13, 150)
        Me.lblAte.Name = "lblAte"
        Me.lblAte.Size = New System.Drawing.Size(39, 13)
        Me.lblAte.TabIndex = 25
        Me.lblAte.Text = "Saída"
        Me.lblAte.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'lblTIPO_VEICULO
        '
        Me.lblTIPO_VEICULO.AutoSize = True
        Me.lblTIPO_VEICULO.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTIPO_VEICULO.Location = New System.Drawing.Point(13, 57)
        Me.lblTIPO_VEICULO.Name = "lblTIPO_VEICULO"
        Me.lblTIPO_VEICULO.Size = New System.Drawing.Size(93, 13)
        Me.lblTIPO_VEICULO.TabIndex = 22
        Me.lblTIPO_VEICULO.Text = "Tipo do Veículo"
        '
        'cboTIPO
        '
        Me.cboTIPO.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboTIPO.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Append
        Me.cboTIPO.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cboTIPO.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.cboTIPO.FormattingEnabled = True
        Me.cboTIPO.Location = New System.Drawing.Point(154, 53)
        Me.cboTIPO.MaxLength = 20
        Me.cboTIPO.Name = "cboTIPO"
        Me.cboTIPO.Size = New System.Drawing.Size(312, 21)
        Me.cboTIPO.TabIndex = 1
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Verdana", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(13, 15)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(135, 18)
        Me.Label3.TabIndex = 21
        Me.Label3.Text = "Dados do Teste"
        '
        'Label2
        '
        Me.Label2.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.Label2.Location = New System.Drawing.Point(9, 67)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(489, 30)
        Me.Label2.TabIndex = 132
        Me.Label2.Text = "Informe abaixo uma previsão de estadia para verificar qual preço será calculado b" & _
    "aseado nas tarifas cadastradas."
        '
        'SecPANEL2
        '
        Me.SecPANEL2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.SecPANEL2.BackColor = System.Drawing.Color.White
        Me.SecPANEL2.Controls.Add(Me.txtVALOR)
        Me.SecPANEL2.Controls.Add(Me.txtTEMPO_ESTADIA)
        Me.SecPANEL2.Controls.Add(Me.txtTABELA)
        Me.SecPANEL2.Controls.Add(Me.Label6)
        Me.SecPANEL2.Controls.Add(Me.Label5)
        Me.SecPANEL2.Controls.Add(Me.Label7)
        Me.SecPANEL2.Controls.Add(Me.Label8)
        Me.SecPANEL2.Location = New System.Drawing.Point(12, 335)
        Me.SecPANEL2.Name = "SecPANEL2"
        Me.SecPANEL2.Size = New System.Drawing.Size(482, 149)
        Me.SecPANEL2.TabIndex = 32
        '
        'txtVALOR
        '
        Me.txtVALOR.AutoTab = True
        Me.txtVALOR.BackColor = System.Drawing.Color.WhiteSmoke
        Me.txtVALOR.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtVALOR.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.txtVALOR.Location = New System.Drawing.Point(154, 100)
        Me.txtVALOR.Name = "txtVALOR"
        Me.txtVALOR.ReadOnly = True
        Me.txtVALOR.Size = New System.Drawing.Size(136, 21)
        Me.txtVALOR.TabIndex = 31
        Me.txtVALOR.TabStop = False
        '
        'txtTEMPO_ESTADIA
        '
        Me.txtTEMPO_ESTADIA.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtTEMPO_ESTADIA.AutoTab = True
        Me.txtTEMPO_ESTADIA.BackColor = System.Drawing.Color.WhiteSmoke
        Me.txtTEMPO_ESTADIA.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtTEMPO_ESTADIA.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.txtTEMPO_ESTADIA.Location = New System.Drawing.Point(154, 46)
        Me.txtTEMPO_ESTADIA.Name = "txtTEMPO_ESTADIA"
        Me.txtTEMPO_ESTADIA.ReadOnly = True
        Me.txtTEMPO_ESTADIA.Size = New System.Drawing.Size(312, 21)
        Me.txtTEMPO_ESTADIA.TabIndex = 30
        Me.txtTEMPO_ESTADIA.TabStop = False
        '
        'txtTABELA
        '
        Me.txtTABELA.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtTABELA.AutoTab = True
        Me.txtTABELA.BackColor = System.Drawing.Color.WhiteSmoke
        Me.txtTABELA.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtTABELA.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.txtTABELA.Location = New System.Drawing.Point(154, 73)
        Me.txtTABELA.Name = "txtTABELA"
        Me.txtTABELA.ReadOnly = True
        Me.txtTABELA.Size = New System.Drawing.Size(312, 21)
        Me.txtTABELA.TabIndex = 30
        Me.txtTABELA.TabStop = False
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(13, 54)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(108, 13)
        Me.Label6.TabIndex = 22
        Me.Label6.Text = "Tempo da estadia"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(13, 108)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(88, 13)
        Me.Label5.TabIndex = 28
        Me.Label5.Text = "Valor da tarifa"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(13, 81)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(90, 13)
        Me.Label7.TabIndex = 22
        Me.Label7.Text = "Tarifa utilizada"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("Verdana", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.Location = New System.Drawing.Point(13, 15)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(90, 18)
        Me.Label8.TabIndex = 21
        Me.Label8.Text = "Resultado"
        '
        'mc
        '
        Me.mc.Location = New System.Drawing.Point(12, 496)
        Me.mc.Name = "mc"
        Me.mc.TabIndex = 133
        Me.mc.Visible = False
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
        Me.btnHELP.Location = New System.Drawing.Point(473, 23)
        Me.btnHELP.Name = "btnHELP"
        Me.btnHELP.Size = New System.Drawing.Size(21, 21)
        Me.btnHELP.TabIndex = 161
        Me.btnHELP.TabStop = False
        Me.ToolTipTabela_Precos_Teste.SetToolTip(Me.btnHELP, "Conteúdo de ajuda sobre esta tela")
        Me.btnHELP.UseVisualStyleBackColor = False
        '
        'frmTABELA_PRECOS_TESTE
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(246, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(506, 528)
        Me.Controls.Add(Me.btnHELP)
        Me.Controls.Add(Me.mc)
        Me.Controls.Add(Me.SecPANEL2)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.SecPANEL1)
        Me.Controls.Add(Me.btnCANCELAR)
        Me.Controls.Add(Me.PictureBox1)
        Me.Controls.Add(Me.lblSTATUS)
        Me.Controls.Add(Me.Label1)
        Me.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.Name = "frmTABELA_PRECOS_TESTE"
        Me.Text = "Testes de Tarifas"
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SecPANEL1.ResumeLayout(False)
        Me.SecPANEL1.PerformLayout()
        Me.SecPANEL2.ResumeLayout(False)
        Me.SecPANEL2.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents lblSTATUS As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents btnCANCELAR As Galnelia.ControlsNet.secBOTAO
    Friend WithEvents SecPANEL1 As Galnelia.ControlsNet.secPANEL
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents lblTIPO_VEICULO As System.Windows.Forms.Label
    Friend WithEvents cboTIPO As Galnelia.ControlsNet.secCOMBOBOX
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents mskSAIDA_HORA As Galnelia.ControlsNet.secMASKED
    Friend WithEvents mskENTRADA_HORA As Galnelia.ControlsNet.secMASKED
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents btnSAIDA_DATA As Galnelia.ControlsNet.secFLATBOTAO
    Friend WithEvents mskENTRADA_DATA As Galnelia.ControlsNet.secMASKED
    Friend WithEvents btnENTRADA_DATA As Galnelia.ControlsNet.secFLATBOTAO
    Friend WithEvents mskSAIDA_DATA As Galnelia.ControlsNet.secMASKED
    Friend WithEvents lblAte As System.Windows.Forms.Label
    Friend WithEvents lnkCALCULAR As System.Windows.Forms.LinkLabel
    Friend WithEvents SecPANEL2 As Galnelia.ControlsNet.secPANEL
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents txtVALOR As Galnelia.ControlsNet.secTEXT
    Friend WithEvents txtTEMPO_ESTADIA As Galnelia.ControlsNet.secTEXT
    Friend WithEvents txtTABELA As Galnelia.ControlsNet.secTEXT
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents mc As System.Windows.Forms.MonthCalendar
    Friend WithEvents btnHELP As Galnelia.ControlsNet.secFLATBOTAO
    Friend WithEvents ToolTipTabela_Precos_Teste As System.Windows.Forms.ToolTip
    Friend WithEvents Label29 As System.Windows.Forms.Label
    Friend WithEvents cboCONVENIO As Galnelia.ControlsNet.secCOMBOBOX
End Class
