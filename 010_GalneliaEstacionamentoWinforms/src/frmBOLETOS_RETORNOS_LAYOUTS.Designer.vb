Partial Class frmBOLETOS_RETORNOS_LAYOUTS
    Inherits System.Windows.Forms.Form

    'OBSERVAÇÃO: O procedimento a seguir é exigido pelo Windows Form Designer
    'Pode ser modificado usando o Windows Form Designer.  
    'Não o modifique usando o editor de códigos.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmBOLETOS_RETORNOS_LAYOUTS))
        Me.Label1 = New System.Windows.Forms.Label()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.lnkIMPORTAR_ARQUIVO = New System.Windows.Forms.LinkLabel()
        Me.btnREMOVER = New Galnelia.ControlsNet.secFLATBOTAO()
        Me.btnINCLUIR = New Galnelia.ControlsNet.secFLATBOTAO()
        Me.lstLAYOUTS = New System.Windows.Forms.ListBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.btnFECHAR = New Galnelia.ControlsNet.secBOTAO()
        Me.Panel1 = New Galnelia.ControlsNet.secPANEL()
        Me.pnlADICIONAR_LAYOUT = New Galnelia.ControlsNet.secPANEL()
        Me.txtNOME = New Galnelia.ControlsNet.secTEXT()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.btnADD_BOLETO_OK = New Galnelia.ControlsNet.secBOTAO()
        Me.btnADD_BOLETO_FECHAR = New Galnelia.ControlsNet.secBOTAO()
        Me.Label76 = New System.Windows.Forms.Label()
        Me.cboCONTA_ABAT_DEC_LINHA = New Galnelia.ControlsNet.secCOMBOBOX()
        Me.cboCONTA_ABAT_INT_LINHA = New Galnelia.ControlsNet.secCOMBOBOX()
        Me.btnSEL_CONTA_ABAT_DEC = New Galnelia.ControlsNet.secFLATBOTAO()
        Me.btnSEL_CONTA_ABAT_INT = New Galnelia.ControlsNet.secFLATBOTAO()
        Me.txtCONTA_ABAT_DEC_TAM = New Galnelia.ControlsNet.secTEXT()
        Me.txtCONTA_ABAT_DEC_INI = New Galnelia.ControlsNet.secTEXT()
        Me.lblCONTA_ABATIMENTO_DEC = New System.Windows.Forms.Label()
        Me.txtCONTA_ABAT_INT_TAM = New Galnelia.ControlsNet.secTEXT()
        Me.txtCONTA_ABAT_INT_INI = New Galnelia.ControlsNet.secTEXT()
        Me.lblCONTA_ABATIMENTO_INT = New System.Windows.Forms.Label()
        Me.cboDETALHAMENTO_OCORRENCIA_LINHA = New Galnelia.ControlsNet.secCOMBOBOX()
        Me.cboCODIGO_OCORRENCIA_RETORNO_LINHA = New Galnelia.ControlsNet.secCOMBOBOX()
        Me.btnSEL_DETALHAMENTO_OCORRENCIA = New Galnelia.ControlsNet.secFLATBOTAO()
        Me.btnSEL_CODIGO_OCORRENCIA_RETORNO = New Galnelia.ControlsNet.secFLATBOTAO()
        Me.txtDETALHAMENTO_OCORRENCIA_TAM = New Galnelia.ControlsNet.secTEXT()
        Me.txtDETALHAMENTO_OCORRENCIA_INI = New Galnelia.ControlsNet.secTEXT()
        Me.lblDETALHAMENTO_OCORRENCIA = New System.Windows.Forms.Label()
        Me.txtCODIGO_OCORRENCIA_RETORNO_TAM = New Galnelia.ControlsNet.secTEXT()
        Me.txtCODIGO_OCORRENCIA_RETORNO_INI = New Galnelia.ControlsNet.secTEXT()
        Me.lblCODIGO_OCORRENCIA = New System.Windows.Forms.Label()
        Me.cboCONTA_VAL_DEC_LINHA = New Galnelia.ControlsNet.secCOMBOBOX()
        Me.cboCONTA_VAL_INT_LINHA = New Galnelia.ControlsNet.secCOMBOBOX()
        Me.cboCONTA_DATA_LINHA = New Galnelia.ControlsNet.secCOMBOBOX()
        Me.cboCONTA_NUMERO_LINHA = New Galnelia.ControlsNet.secCOMBOBOX()
        Me.cboTABELA_OCORRENCIAS = New Galnelia.ControlsNet.secCOMBOBOX()
        Me.nudLINHA_DETALHE = New System.Windows.Forms.NumericUpDown()
        Me.txtFORMATO_DATA = New Galnelia.ControlsNet.secTEXT()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.lnkSALVAR_CONFIGURACOES = New System.Windows.Forms.LinkLabel()
        Me.lnkABRIR_ARQUIVO_TESTE = New System.Windows.Forms.LinkLabel()
        Me.btnSEL_CONTA_VAL_DEC = New Galnelia.ControlsNet.secFLATBOTAO()
        Me.btnSEL_CONTA_VAL_INT = New Galnelia.ControlsNet.secFLATBOTAO()
        Me.txtCONTA_VAL_DEC_TAM = New Galnelia.ControlsNet.secTEXT()
        Me.txtCONTA_VAL_DEC_INI = New Galnelia.ControlsNet.secTEXT()
        Me.lblCONTA_VALOR_DEC = New System.Windows.Forms.Label()
        Me.txtCONTA_VAL_INT_TAM = New Galnelia.ControlsNet.secTEXT()
        Me.txtCONTA_VAL_INT_INI = New Galnelia.ControlsNet.secTEXT()
        Me.lblCONTA_VALOR_INT = New System.Windows.Forms.Label()
        Me.pnlDICA = New Galnelia.ControlsNet.secPANEL()
        Me.lblDICA = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.btnSEL_CONTA_DATA = New Galnelia.ControlsNet.secFLATBOTAO()
        Me.btnSEL_CONTA_NUMERO = New Galnelia.ControlsNet.secFLATBOTAO()
        Me.btnSEL_IDENT = New Galnelia.ControlsNet.secFLATBOTAO()
        Me.txtARQUIVO = New Galnelia.ControlsNet.secTEXT()
        Me.lblDEZENAS = New System.Windows.Forms.Label()
        Me.lblNUMEROS = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.txtPALAVRA_IDENTIFICACAO = New Galnelia.ControlsNet.secTEXT()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.txtCONTA_DATA_TAM = New Galnelia.ControlsNet.secTEXT()
        Me.txtCONTA_DATA_INI = New Galnelia.ControlsNet.secTEXT()
        Me.lblCONTA_DATA = New System.Windows.Forms.Label()
        Me.txtCONTA_NUMERO_TAM = New Galnelia.ControlsNet.secTEXT()
        Me.txtCONTA_NUMERO_INI = New Galnelia.ControlsNet.secTEXT()
        Me.lblCONTA_NUMERO = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txtIDENT_TAM = New Galnelia.ControlsNet.secTEXT()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.txtIDENT_INI = New Galnelia.ControlsNet.secTEXT()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.lblIDENT = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.ToolTipBOLETOS = New System.Windows.Forms.ToolTip(Me.components)
        Me.btnHELP = New Galnelia.ControlsNet.secFLATBOTAO()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        Me.pnlADICIONAR_LAYOUT.SuspendLayout()
        CType(Me.nudLINHA_DETALHE, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlDICA.SuspendLayout()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Verdana", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(50, 26)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(261, 18)
        Me.Label1.TabIndex = 7
        Me.Label1.Text = "Layout de Retornos de Boletos"
        '
        'PictureBox1
        '
        Me.PictureBox1.BackColor = System.Drawing.Color.Transparent
        Me.PictureBox1.Image = My.Resources.Resources.iLAYOUTS
        Me.PictureBox1.Location = New System.Drawing.Point(12, 12)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(32, 32)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.PictureBox1.TabIndex = 6
        Me.PictureBox1.TabStop = False
        '
        'lnkIMPORTAR_ARQUIVO
        '
        Me.lnkIMPORTAR_ARQUIVO.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lnkIMPORTAR_ARQUIVO.AutoSize = True
        Me.lnkIMPORTAR_ARQUIVO.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lnkIMPORTAR_ARQUIVO.Location = New System.Drawing.Point(12, 546)
        Me.lnkIMPORTAR_ARQUIVO.Name = "lnkIMPORTAR_ARQUIVO"
        Me.lnkIMPORTAR_ARQUIVO.Size = New System.Drawing.Size(124, 13)
        Me.lnkIMPORTAR_ARQUIVO.TabIndex = 118
        Me.lnkIMPORTAR_ARQUIVO.TabStop = True
        Me.lnkIMPORTAR_ARQUIVO.Text = "Importar de Arquivo"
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
        Me.btnREMOVER.TabIndex = 116
        Me.btnREMOVER.TabStop = False
        Me.ToolTipBOLETOS.SetToolTip(Me.btnREMOVER, "Remover um layout")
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
        Me.btnINCLUIR.TabIndex = 115
        Me.btnINCLUIR.TabStop = False
        Me.ToolTipBOLETOS.SetToolTip(Me.btnINCLUIR, "Incluir um novo layout")
        Me.btnINCLUIR.UseVisualStyleBackColor = True
        '
        'lstLAYOUTS
        '
        Me.lstLAYOUTS.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lstLAYOUTS.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.lstLAYOUTS.FormattingEnabled = True
        Me.lstLAYOUTS.Location = New System.Drawing.Point(12, 77)
        Me.lstLAYOUTS.Name = "lstLAYOUTS"
        Me.lstLAYOUTS.Size = New System.Drawing.Size(150, 459)
        Me.lstLAYOUTS.TabIndex = 114
        Me.lstLAYOUTS.TabStop = False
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
        Me.Label4.TabIndex = 117
        Me.Label4.Text = "Nome do boleto"
        '
        'btnFECHAR
        '
        Me.btnFECHAR.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnFECHAR.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnFECHAR.Location = New System.Drawing.Point(1048, 543)
        Me.btnFECHAR.Name = "btnFECHAR"
        Me.btnFECHAR.Size = New System.Drawing.Size(84, 20)
        Me.btnFECHAR.TabIndex = 32
        Me.btnFECHAR.Text = "Fechar"
        Me.btnFECHAR.UseVisualStyleBackColor = True
        '
        'Panel1
        '
        Me.Panel1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel1.BackColor = System.Drawing.Color.White
        Me.Panel1.Controls.Add(Me.cboCONTA_ABAT_DEC_LINHA)
        Me.Panel1.Controls.Add(Me.cboCONTA_ABAT_INT_LINHA)
        Me.Panel1.Controls.Add(Me.btnSEL_CONTA_ABAT_DEC)
        Me.Panel1.Controls.Add(Me.btnSEL_CONTA_ABAT_INT)
        Me.Panel1.Controls.Add(Me.txtCONTA_ABAT_DEC_TAM)
        Me.Panel1.Controls.Add(Me.txtCONTA_ABAT_DEC_INI)
        Me.Panel1.Controls.Add(Me.lblCONTA_ABATIMENTO_DEC)
        Me.Panel1.Controls.Add(Me.txtCONTA_ABAT_INT_TAM)
        Me.Panel1.Controls.Add(Me.txtCONTA_ABAT_INT_INI)
        Me.Panel1.Controls.Add(Me.lblCONTA_ABATIMENTO_INT)
        Me.Panel1.Controls.Add(Me.cboDETALHAMENTO_OCORRENCIA_LINHA)
        Me.Panel1.Controls.Add(Me.cboCODIGO_OCORRENCIA_RETORNO_LINHA)
        Me.Panel1.Controls.Add(Me.btnSEL_DETALHAMENTO_OCORRENCIA)
        Me.Panel1.Controls.Add(Me.btnSEL_CODIGO_OCORRENCIA_RETORNO)
        Me.Panel1.Controls.Add(Me.txtDETALHAMENTO_OCORRENCIA_TAM)
        Me.Panel1.Controls.Add(Me.txtDETALHAMENTO_OCORRENCIA_INI)
        Me.Panel1.Controls.Add(Me.lblDETALHAMENTO_OCORRENCIA)
        Me.Panel1.Controls.Add(Me.txtCODIGO_OCORRENCIA_RETORNO_TAM)
        Me.Panel1.Controls.Add(Me.txtCODIGO_OCORRENCIA_RETORNO_INI)
        Me.Panel1.Controls.Add(Me.lblCODIGO_OCORRENCIA)
        Me.Panel1.Controls.Add(Me.cboCONTA_VAL_DEC_LINHA)
        Me.Panel1.Controls.Add(Me.cboCONTA_VAL_INT_LINHA)
        Me.Panel1.Controls.Add(Me.cboCONTA_DATA_LINHA)
        Me.Panel1.Controls.Add(Me.cboCONTA_NUMERO_LINHA)
        Me.Panel1.Controls.Add(Me.cboTABELA_OCORRENCIAS)
        Me.Panel1.Controls.Add(Me.nudLINHA_DETALHE)
        Me.Panel1.Controls.Add(Me.txtFORMATO_DATA)
        Me.Panel1.Controls.Add(Me.Label5)
        Me.Panel1.Controls.Add(Me.lnkSALVAR_CONFIGURACOES)
        Me.Panel1.Controls.Add(Me.lnkABRIR_ARQUIVO_TESTE)
        Me.Panel1.Controls.Add(Me.btnSEL_CONTA_VAL_DEC)
        Me.Panel1.Controls.Add(Me.btnSEL_CONTA_VAL_INT)
        Me.Panel1.Controls.Add(Me.txtCONTA_VAL_DEC_TAM)
        Me.Panel1.Controls.Add(Me.txtCONTA_VAL_DEC_INI)
        Me.Panel1.Controls.Add(Me.lblCONTA_VALOR_DEC)
        Me.Panel1.Controls.Add(Me.txtCONTA_VAL_INT_TAM)
        Me.Panel1.Controls.Add(Me.txtCONTA_VAL_INT_INI)
        Me.Panel1.Controls.Add(Me.lblCONTA_VALOR_INT)
        Me.Panel1.Controls.Add(Me.pnlDICA)
        Me.Panel1.Controls.Add(Me.btnSEL_CONTA_DATA)
        Me.Panel1.Controls.Add(Me.btnSEL_CONTA_NUMERO)
        Me.Panel1.Controls.Add(Me.btnSEL_IDENT)
        Me.Panel1.Controls.Add(Me.txtARQUIVO)
        Me.Panel1.Controls.Add(Me.lblDEZENAS)
        Me.Panel1.Controls.Add(Me.lblNUMEROS)
        Me.Panel1.Controls.Add(Me.Label6)
        Me.Panel1.Controls.Add(Me.txtPALAVRA_IDENTIFICACAO)
        Me.Panel1.Controls.Add(Me.Label12)
        Me.Panel1.Controls.Add(Me.Label10)
        Me.Panel1.Controls.Add(Me.txtCONTA_DATA_TAM)
        Me.Panel1.Controls.Add(Me.txtCONTA_DATA_INI)
        Me.Panel1.Controls.Add(Me.lblCONTA_DATA)
        Me.Panel1.Controls.Add(Me.txtCONTA_NUMERO_TAM)
        Me.Panel1.Controls.Add(Me.txtCONTA_NUMERO_INI)
        Me.Panel1.Controls.Add(Me.lblCONTA_NUMERO)
        Me.Panel1.Controls.Add(Me.Label3)
        Me.Panel1.Controls.Add(Me.txtIDENT_TAM)
        Me.Panel1.Controls.Add(Me.Label11)
        Me.Panel1.Controls.Add(Me.Label7)
        Me.Panel1.Controls.Add(Me.txtIDENT_INI)
        Me.Panel1.Controls.Add(Me.Label8)
        Me.Panel1.Controls.Add(Me.lblIDENT)
        Me.Panel1.Location = New System.Drawing.Point(199, 77)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(933, 460)
        Me.Panel1.TabIndex = 0
        '
        'pnlADICIONAR_LAYOUT
        '
        Me.pnlADICIONAR_LAYOUT.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(246, Byte), Integer))
        Me.pnlADICIONAR_LAYOUT.Controls.Add(Me.txtNOME)
        Me.pnlADICIONAR_LAYOUT.Controls.Add(Me.Label2)
        Me.pnlADICIONAR_LAYOUT.Controls.Add(Me.btnADD_BOLETO_OK)
        Me.pnlADICIONAR_LAYOUT.Controls.Add(Me.btnADD_BOLETO_FECHAR)
        Me.pnlADICIONAR_LAYOUT.Controls.Add(Me.Label76)
        Me.pnlADICIONAR_LAYOUT.Location = New System.Drawing.Point(593, 10)
        Me.pnlADICIONAR_LAYOUT.Name = "pnlADICIONAR_LAYOUT"
        Me.pnlADICIONAR_LAYOUT.Size = New System.Drawing.Size(262, 101)
        Me.pnlADICIONAR_LAYOUT.TabIndex = 122
        Me.pnlADICIONAR_LAYOUT.Visible = False
        '
        'txtNOME
        '
        Me.txtNOME.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.txtNOME.Location = New System.Drawing.Point(74, 36)
        Me.txtNOME.MaxLength = 50
        Me.txtNOME.Name = "txtNOME"
        Me.txtNOME.Size = New System.Drawing.Size(174, 21)
        Me.txtNOME.TabIndex = 0
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.Label2.Location = New System.Drawing.Point(7, 44)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(40, 13)
        Me.Label2.TabIndex = 127
        Me.Label2.Text = "Nome"
        '
        'btnADD_BOLETO_OK
        '
        Me.btnADD_BOLETO_OK.Location = New System.Drawing.Point(10, 69)
        Me.btnADD_BOLETO_OK.Name = "btnADD_BOLETO_OK"
        Me.btnADD_BOLETO_OK.Size = New System.Drawing.Size(75, 20)
        Me.btnADD_BOLETO_OK.TabIndex = 1
        Me.btnADD_BOLETO_OK.Text = "OK"
        Me.btnADD_BOLETO_OK.UseVisualStyleBackColor = True
        '
        'btnADD_BOLETO_FECHAR
        '
        Me.btnADD_BOLETO_FECHAR.Location = New System.Drawing.Point(91, 69)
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
        'cboCONTA_ABAT_DEC_LINHA
        '
        Me.cboCONTA_ABAT_DEC_LINHA.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboCONTA_ABAT_DEC_LINHA.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.cboCONTA_ABAT_DEC_LINHA.FormattingEnabled = True
        Me.cboCONTA_ABAT_DEC_LINHA.Location = New System.Drawing.Point(448, 276)
        Me.cboCONTA_ABAT_DEC_LINHA.Name = "cboCONTA_ABAT_DEC_LINHA"
        Me.cboCONTA_ABAT_DEC_LINHA.Size = New System.Drawing.Size(52, 21)
        Me.cboCONTA_ABAT_DEC_LINHA.TabIndex = 26
        '
        'cboCONTA_ABAT_INT_LINHA
        '
        Me.cboCONTA_ABAT_INT_LINHA.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboCONTA_ABAT_INT_LINHA.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.cboCONTA_ABAT_INT_LINHA.FormattingEnabled = True
        Me.cboCONTA_ABAT_INT_LINHA.Location = New System.Drawing.Point(448, 249)
        Me.cboCONTA_ABAT_INT_LINHA.Name = "cboCONTA_ABAT_INT_LINHA"
        Me.cboCONTA_ABAT_INT_LINHA.Size = New System.Drawing.Size(52, 21)
        Me.cboCONTA_ABAT_INT_LINHA.TabIndex = 23
        '
        'btnSEL_CONTA_ABAT_DEC
        '
        Me.btnSEL_CONTA_ABAT_DEC.BackColor = System.Drawing.Color.Transparent
        Me.btnSEL_CONTA_ABAT_DEC.BackgroundImage = My.Resources.Resources.bAUTO_COMPLETAR
        Me.btnSEL_CONTA_ABAT_DEC.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.btnSEL_CONTA_ABAT_DEC.FlatAppearance.BorderSize = 0
        Me.btnSEL_CONTA_ABAT_DEC.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(CType(CType(144, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(232, Byte), Integer))
        Me.btnSEL_CONTA_ABAT_DEC.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(216, Byte), Integer), CType(CType(232, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.btnSEL_CONTA_ABAT_DEC.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnSEL_CONTA_ABAT_DEC.Location = New System.Drawing.Point(418, 277)
        Me.btnSEL_CONTA_ABAT_DEC.Name = "btnSEL_CONTA_ABAT_DEC"
        Me.btnSEL_CONTA_ABAT_DEC.Size = New System.Drawing.Size(21, 21)
        Me.btnSEL_CONTA_ABAT_DEC.TabIndex = 158
        Me.btnSEL_CONTA_ABAT_DEC.TabStop = False
        Me.ToolTipBOLETOS.SetToolTip(Me.btnSEL_CONTA_ABAT_DEC, "Selecionar o campo Conta a Receber - Valor Pagamento (decimal) no arquivo de test" & _
        "e")
        Me.btnSEL_CONTA_ABAT_DEC.UseVisualStyleBackColor = False
        '
        'btnSEL_CONTA_ABAT_INT
        '
        Me.btnSEL_CONTA_ABAT_INT.BackColor = System.Drawing.Color.Transparent
        Me.btnSEL_CONTA_ABAT_INT.BackgroundImage = My.Resources.Resources.bAUTO_COMPLETAR
        Me.btnSEL_CONTA_ABAT_INT.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.btnSEL_CONTA_ABAT_INT.FlatAppearance.BorderSize = 0
        Me.btnSEL_CONTA_ABAT_INT.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(CType(CType(144, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(232, Byte), Integer))
        Me.btnSEL_CONTA_ABAT_INT.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(216, Byte), Integer), CType(CType(232, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.btnSEL_CONTA_ABAT_INT.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnSEL_CONTA_ABAT_INT.Location = New System.Drawing.Point(418, 250)
        Me.btnSEL_CONTA_ABAT_INT.Name = "btnSEL_CONTA_ABAT_INT"
        Me.btnSEL_CONTA_ABAT_INT.Size = New System.Drawing.Size(21, 21)
        Me.btnSEL_CONTA_ABAT_INT.TabIndex = 157
        Me.btnSEL_CONTA_ABAT_INT.TabStop = False
        Me.ToolTipBOLETOS.SetToolTip(Me.btnSEL_CONTA_ABAT_INT, "Selecionar o campo Conta a Receber - Valor Pagamento (inteiro) no arquivo de test" & _
        "e")
        Me.btnSEL_CONTA_ABAT_INT.UseVisualStyleBackColor = False
        '
        'txtCONTA_ABAT_DEC_TAM
        '
        Me.txtCONTA_ABAT_DEC_TAM.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCONTA_ABAT_DEC_TAM.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.txtCONTA_ABAT_DEC_TAM.Location = New System.Drawing.Point(362, 277)
        Me.txtCONTA_ABAT_DEC_TAM.MaxLength = 3
        Me.txtCONTA_ABAT_DEC_TAM.Name = "txtCONTA_ABAT_DEC_TAM"
        Me.txtCONTA_ABAT_DEC_TAM.Size = New System.Drawing.Size(50, 21)
        Me.txtCONTA_ABAT_DEC_TAM.TabIndex = 25
        '
        'txtCONTA_ABAT_DEC_INI
        '
        Me.txtCONTA_ABAT_DEC_INI.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCONTA_ABAT_DEC_INI.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.txtCONTA_ABAT_DEC_INI.Location = New System.Drawing.Point(306, 277)
        Me.txtCONTA_ABAT_DEC_INI.MaxLength = 3
        Me.txtCONTA_ABAT_DEC_INI.Name = "txtCONTA_ABAT_DEC_INI"
        Me.txtCONTA_ABAT_DEC_INI.Size = New System.Drawing.Size(50, 21)
        Me.txtCONTA_ABAT_DEC_INI.TabIndex = 24
        '
        'lblCONTA_ABATIMENTO_DEC
        '
        Me.lblCONTA_ABATIMENTO_DEC.AutoSize = True
        Me.lblCONTA_ABATIMENTO_DEC.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCONTA_ABATIMENTO_DEC.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.lblCONTA_ABATIMENTO_DEC.Location = New System.Drawing.Point(15, 285)
        Me.lblCONTA_ABATIMENTO_DEC.Name = "lblCONTA_ABATIMENTO_DEC"
        Me.lblCONTA_ABATIMENTO_DEC.Size = New System.Drawing.Size(273, 13)
        Me.lblCONTA_ABATIMENTO_DEC.TabIndex = 156
        Me.lblCONTA_ABATIMENTO_DEC.Text = "Conta a Receber - Valor Abatimento (decimal)"
        '
        'txtCONTA_ABAT_INT_TAM
        '
        Me.txtCONTA_ABAT_INT_TAM.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCONTA_ABAT_INT_TAM.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.txtCONTA_ABAT_INT_TAM.Location = New System.Drawing.Point(362, 250)
        Me.txtCONTA_ABAT_INT_TAM.MaxLength = 3
        Me.txtCONTA_ABAT_INT_TAM.Name = "txtCONTA_ABAT_INT_TAM"
        Me.txtCONTA_ABAT_INT_TAM.Size = New System.Drawing.Size(50, 21)
        Me.txtCONTA_ABAT_INT_TAM.TabIndex = 22
        '
        'txtCONTA_ABAT_INT_INI
        '
        Me.txtCONTA_ABAT_INT_INI.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCONTA_ABAT_INT_INI.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.txtCONTA_ABAT_INT_INI.Location = New System.Drawing.Point(306, 250)
        Me.txtCONTA_ABAT_INT_INI.MaxLength = 3
        Me.txtCONTA_ABAT_INT_INI.Name = "txtCONTA_ABAT_INT_INI"
        Me.txtCONTA_ABAT_INT_INI.Size = New System.Drawing.Size(50, 21)
        Me.txtCONTA_ABAT_INT_INI.TabIndex = 21
        '
        'lblCONTA_ABATIMENTO_INT
        '
        Me.lblCONTA_ABATIMENTO_INT.AutoSize = True
        Me.lblCONTA_ABATIMENTO_INT.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCONTA_ABATIMENTO_INT.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.lblCONTA_ABATIMENTO_INT.Location = New System.Drawing.Point(15, 258)
        Me.lblCONTA_ABATIMENTO_INT.Name = "lblCONTA_ABATIMENTO_INT"
        Me.lblCONTA_ABATIMENTO_INT.Size = New System.Drawing.Size(265, 13)
        Me.lblCONTA_ABATIMENTO_INT.TabIndex = 155
        Me.lblCONTA_ABATIMENTO_INT.Text = "Conta a Receber - Valor Abatimento (inteiro)"
        '
        'cboDETALHAMENTO_OCORRENCIA_LINHA
        '
        Me.cboDETALHAMENTO_OCORRENCIA_LINHA.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboDETALHAMENTO_OCORRENCIA_LINHA.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.cboDETALHAMENTO_OCORRENCIA_LINHA.FormattingEnabled = True
        Me.cboDETALHAMENTO_OCORRENCIA_LINHA.Location = New System.Drawing.Point(448, 114)
        Me.cboDETALHAMENTO_OCORRENCIA_LINHA.Name = "cboDETALHAMENTO_OCORRENCIA_LINHA"
        Me.cboDETALHAMENTO_OCORRENCIA_LINHA.Size = New System.Drawing.Size(52, 21)
        Me.cboDETALHAMENTO_OCORRENCIA_LINHA.TabIndex = 8
        '
        'cboCODIGO_OCORRENCIA_RETORNO_LINHA
        '
        Me.cboCODIGO_OCORRENCIA_RETORNO_LINHA.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboCODIGO_OCORRENCIA_RETORNO_LINHA.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.cboCODIGO_OCORRENCIA_RETORNO_LINHA.FormattingEnabled = True
        Me.cboCODIGO_OCORRENCIA_RETORNO_LINHA.Location = New System.Drawing.Point(448, 87)
        Me.cboCODIGO_OCORRENCIA_RETORNO_LINHA.Name = "cboCODIGO_OCORRENCIA_RETORNO_LINHA"
        Me.cboCODIGO_OCORRENCIA_RETORNO_LINHA.Size = New System.Drawing.Size(52, 21)
        Me.cboCODIGO_OCORRENCIA_RETORNO_LINHA.TabIndex = 5
        '
        'btnSEL_DETALHAMENTO_OCORRENCIA
        '
        Me.btnSEL_DETALHAMENTO_OCORRENCIA.BackColor = System.Drawing.Color.Transparent
        Me.btnSEL_DETALHAMENTO_OCORRENCIA.BackgroundImage = My.Resources.Resources.bAUTO_COMPLETAR
        Me.btnSEL_DETALHAMENTO_OCORRENCIA.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.btnSEL_DETALHAMENTO_OCORRENCIA.FlatAppearance.BorderSize = 0
        Me.btnSEL_DETALHAMENTO_OCORRENCIA.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(CType(CType(144, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(232, Byte), Integer))
        Me.btnSEL_DETALHAMENTO_OCORRENCIA.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(216, Byte), Integer), CType(CType(232, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.btnSEL_DETALHAMENTO_OCORRENCIA.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnSEL_DETALHAMENTO_OCORRENCIA.Location = New System.Drawing.Point(418, 115)
        Me.btnSEL_DETALHAMENTO_OCORRENCIA.Name = "btnSEL_DETALHAMENTO_OCORRENCIA"
        Me.btnSEL_DETALHAMENTO_OCORRENCIA.Size = New System.Drawing.Size(21, 21)
        Me.btnSEL_DETALHAMENTO_OCORRENCIA.TabIndex = 148
        Me.btnSEL_DETALHAMENTO_OCORRENCIA.TabStop = False
        Me.ToolTipBOLETOS.SetToolTip(Me.btnSEL_DETALHAMENTO_OCORRENCIA, "Selecionar o campo Conta a Receber - Data Pagamento no arquivo de teste")
        Me.btnSEL_DETALHAMENTO_OCORRENCIA.UseVisualStyleBackColor = False
        '
        'btnSEL_CODIGO_OCORRENCIA_RETORNO
        '
        Me.btnSEL_CODIGO_OCORRENCIA_RETORNO.BackColor = System.Drawing.Color.Transparent
        Me.btnSEL_CODIGO_OCORRENCIA_RETORNO.BackgroundImage = My.Resources.Resources.bAUTO_COMPLETAR
        Me.btnSEL_CODIGO_OCORRENCIA_RETORNO.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.btnSEL_CODIGO_OCORRENCIA_RETORNO.FlatAppearance.BorderSize = 0
        Me.btnSEL_CODIGO_OCORRENCIA_RETORNO.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(CType(CType(144, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(232, Byte), Integer))
        Me.btnSEL_CODIGO_OCORRENCIA_RETORNO.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(216, Byte), Integer), CType(CType(232, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.btnSEL_CODIGO_OCORRENCIA_RETORNO.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnSEL_CODIGO_OCORRENCIA_RETORNO.Location = New System.Drawing.Point(418, 88)
        Me.btnSEL_CODIGO_OCORRENCIA_RETORNO.Name = "btnSEL_CODIGO_OCORRENCIA_RETORNO"
        Me.btnSEL_CODIGO_OCORRENCIA_RETORNO.Size = New System.Drawing.Size(21, 21)
        Me.btnSEL_CODIGO_OCORRENCIA_RETORNO.TabIndex = 147
        Me.btnSEL_CODIGO_OCORRENCIA_RETORNO.TabStop = False
        Me.ToolTipBOLETOS.SetToolTip(Me.btnSEL_CODIGO_OCORRENCIA_RETORNO, "Selecionar o campo Conta a Receber - Número no arquivo de teste")
        Me.btnSEL_CODIGO_OCORRENCIA_RETORNO.UseVisualStyleBackColor = False
        '
        'txtDETALHAMENTO_OCORRENCIA_TAM
        '
        Me.txtDETALHAMENTO_OCORRENCIA_TAM.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDETALHAMENTO_OCORRENCIA_TAM.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.txtDETALHAMENTO_OCORRENCIA_TAM.Location = New System.Drawing.Point(362, 115)
        Me.txtDETALHAMENTO_OCORRENCIA_TAM.MaxLength = 3
        Me.txtDETALHAMENTO_OCORRENCIA_TAM.Name = "txtDETALHAMENTO_OCORRENCIA_TAM"
        Me.txtDETALHAMENTO_OCORRENCIA_TAM.Size = New System.Drawing.Size(50, 21)
        Me.txtDETALHAMENTO_OCORRENCIA_TAM.TabIndex = 7
        '
        'txtDETALHAMENTO_OCORRENCIA_INI
        '
        Me.txtDETALHAMENTO_OCORRENCIA_INI.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDETALHAMENTO_OCORRENCIA_INI.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.txtDETALHAMENTO_OCORRENCIA_INI.Location = New System.Drawing.Point(306, 115)
        Me.txtDETALHAMENTO_OCORRENCIA_INI.MaxLength = 3
        Me.txtDETALHAMENTO_OCORRENCIA_INI.Name = "txtDETALHAMENTO_OCORRENCIA_INI"
        Me.txtDETALHAMENTO_OCORRENCIA_INI.Size = New System.Drawing.Size(50, 21)
        Me.txtDETALHAMENTO_OCORRENCIA_INI.TabIndex = 6
        '
        'lblDETALHAMENTO_OCORRENCIA
        '
        Me.lblDETALHAMENTO_OCORRENCIA.AutoSize = True
        Me.lblDETALHAMENTO_OCORRENCIA.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDETALHAMENTO_OCORRENCIA.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.lblDETALHAMENTO_OCORRENCIA.Location = New System.Drawing.Point(15, 123)
        Me.lblDETALHAMENTO_OCORRENCIA.Name = "lblDETALHAMENTO_OCORRENCIA"
        Me.lblDETALHAMENTO_OCORRENCIA.Size = New System.Drawing.Size(171, 13)
        Me.lblDETALHAMENTO_OCORRENCIA.TabIndex = 146
        Me.lblDETALHAMENTO_OCORRENCIA.Text = "Detalhamento da Ocorrência"
        '
        'txtCODIGO_OCORRENCIA_RETORNO_TAM
        '
        Me.txtCODIGO_OCORRENCIA_RETORNO_TAM.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCODIGO_OCORRENCIA_RETORNO_TAM.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.txtCODIGO_OCORRENCIA_RETORNO_TAM.Location = New System.Drawing.Point(362, 88)
        Me.txtCODIGO_OCORRENCIA_RETORNO_TAM.MaxLength = 3
        Me.txtCODIGO_OCORRENCIA_RETORNO_TAM.Name = "txtCODIGO_OCORRENCIA_RETORNO_TAM"
        Me.txtCODIGO_OCORRENCIA_RETORNO_TAM.Size = New System.Drawing.Size(50, 21)
        Me.txtCODIGO_OCORRENCIA_RETORNO_TAM.TabIndex = 4
        '
        'txtCODIGO_OCORRENCIA_RETORNO_INI
        '
        Me.txtCODIGO_OCORRENCIA_RETORNO_INI.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCODIGO_OCORRENCIA_RETORNO_INI.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.txtCODIGO_OCORRENCIA_RETORNO_INI.Location = New System.Drawing.Point(306, 88)
        Me.txtCODIGO_OCORRENCIA_RETORNO_INI.MaxLength = 3
        Me.txtCODIGO_OCORRENCIA_RETORNO_INI.Name = "txtCODIGO_OCORRENCIA_RETORNO_INI"
        Me.txtCODIGO_OCORRENCIA_RETORNO_INI.Size = New System.Drawing.Size(50, 21)
        Me.txtCODIGO_OCORRENCIA_RETORNO_INI.TabIndex = 3
        '
        'lblCODIGO_OCORRENCIA
        '
        Me.lblCODIGO_OCORRENCIA.AutoSize = True
        Me.lblCODIGO_OCORRENCIA.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCODIGO_OCORRENCIA.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.lblCODIGO_OCORRENCIA.Location = New System.Drawing.Point(15, 96)
        Me.lblCODIGO_OCORRENCIA.Name = "lblCODIGO_OCORRENCIA"
        Me.lblCODIGO_OCORRENCIA.Size = New System.Drawing.Size(198, 13)
        Me.lblCODIGO_OCORRENCIA.TabIndex = 145
        Me.lblCODIGO_OCORRENCIA.Text = "Código da Ocorrência de Retorno"
        '
        'cboCONTA_VAL_DEC_LINHA
        '
        Me.cboCONTA_VAL_DEC_LINHA.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboCONTA_VAL_DEC_LINHA.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.cboCONTA_VAL_DEC_LINHA.FormattingEnabled = True
        Me.cboCONTA_VAL_DEC_LINHA.Location = New System.Drawing.Point(448, 222)
        Me.cboCONTA_VAL_DEC_LINHA.Name = "cboCONTA_VAL_DEC_LINHA"
        Me.cboCONTA_VAL_DEC_LINHA.Size = New System.Drawing.Size(52, 21)
        Me.cboCONTA_VAL_DEC_LINHA.TabIndex = 20
        '
        'cboCONTA_VAL_INT_LINHA
        '
        Me.cboCONTA_VAL_INT_LINHA.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboCONTA_VAL_INT_LINHA.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.cboCONTA_VAL_INT_LINHA.FormattingEnabled = True
        Me.cboCONTA_VAL_INT_LINHA.Location = New System.Drawing.Point(448, 195)
        Me.cboCONTA_VAL_INT_LINHA.Name = "cboCONTA_VAL_INT_LINHA"
        Me.cboCONTA_VAL_INT_LINHA.Size = New System.Drawing.Size(52, 21)
        Me.cboCONTA_VAL_INT_LINHA.TabIndex = 17
        '
        'cboCONTA_DATA_LINHA
        '
        Me.cboCONTA_DATA_LINHA.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboCONTA_DATA_LINHA.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.cboCONTA_DATA_LINHA.FormattingEnabled = True
        Me.cboCONTA_DATA_LINHA.Location = New System.Drawing.Point(448, 168)
        Me.cboCONTA_DATA_LINHA.Name = "cboCONTA_DATA_LINHA"
        Me.cboCONTA_DATA_LINHA.Size = New System.Drawing.Size(52, 21)
        Me.cboCONTA_DATA_LINHA.TabIndex = 14
        '
        'cboCONTA_NUMERO_LINHA
        '
        Me.cboCONTA_NUMERO_LINHA.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboCONTA_NUMERO_LINHA.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.cboCONTA_NUMERO_LINHA.FormattingEnabled = True
        Me.cboCONTA_NUMERO_LINHA.Location = New System.Drawing.Point(448, 141)
        Me.cboCONTA_NUMERO_LINHA.Name = "cboCONTA_NUMERO_LINHA"
        Me.cboCONTA_NUMERO_LINHA.Size = New System.Drawing.Size(52, 21)
        Me.cboCONTA_NUMERO_LINHA.TabIndex = 11
        '
        'cboTABELA_OCORRENCIAS
        '
        Me.cboTABELA_OCORRENCIAS.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboTABELA_OCORRENCIAS.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboTABELA_OCORRENCIAS.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.cboTABELA_OCORRENCIAS.FormattingEnabled = True
        Me.cboTABELA_OCORRENCIAS.Location = New System.Drawing.Point(699, 87)
        Me.cboTABELA_OCORRENCIAS.Name = "cboTABELA_OCORRENCIAS"
        Me.cboTABELA_OCORRENCIAS.Size = New System.Drawing.Size(218, 21)
        Me.cboTABELA_OCORRENCIAS.TabIndex = 29
        '
        'nudLINHA_DETALHE
        '
        Me.nudLINHA_DETALHE.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.nudLINHA_DETALHE.Location = New System.Drawing.Point(306, 13)
        Me.nudLINHA_DETALHE.Maximum = New Decimal(New Integer() {9, 0, 0, 0})
        Me.nudLINHA_DETALHE.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.nudLINHA_DETALHE.Name = "nudLINHA_DETALHE"
        Me.nudLINHA_DETALHE.Size = New System.Drawing.Size(50, 21)
        Me.nudLINHA_DETALHE.TabIndex = 0
        Me.nudLINHA_DETALHE.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'txtFORMATO_DATA
        '
        Me.txtFORMATO_DATA.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtFORMATO_DATA.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtFORMATO_DATA.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.txtFORMATO_DATA.Location = New System.Drawing.Point(699, 141)
        Me.txtFORMATO_DATA.MaxLength = 50
        Me.txtFORMATO_DATA.Name = "txtFORMATO_DATA"
        Me.txtFORMATO_DATA.Size = New System.Drawing.Size(218, 21)
        Me.txtFORMATO_DATA.TabIndex = 30
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.Label5.Location = New System.Drawing.Point(548, 149)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(85, 13)
        Me.Label5.TabIndex = 139
        Me.Label5.Text = "Formato Data"
        '
        'lnkSALVAR_CONFIGURACOES
        '
        Me.lnkSALVAR_CONFIGURACOES.AutoSize = True
        Me.lnkSALVAR_CONFIGURACOES.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lnkSALVAR_CONFIGURACOES.Location = New System.Drawing.Point(303, 309)
        Me.lnkSALVAR_CONFIGURACOES.Name = "lnkSALVAR_CONFIGURACOES"
        Me.lnkSALVAR_CONFIGURACOES.Size = New System.Drawing.Size(127, 13)
        Me.lnkSALVAR_CONFIGURACOES.TabIndex = 27
        Me.lnkSALVAR_CONFIGURACOES.TabStop = True
        Me.lnkSALVAR_CONFIGURACOES.Text = "Salvar configurações"
        '
        'lnkABRIR_ARQUIVO_TESTE
        '
        Me.lnkABRIR_ARQUIVO_TESTE.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lnkABRIR_ARQUIVO_TESTE.AutoSize = True
        Me.lnkABRIR_ARQUIVO_TESTE.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lnkABRIR_ARQUIVO_TESTE.Location = New System.Drawing.Point(780, 331)
        Me.lnkABRIR_ARQUIVO_TESTE.Name = "lnkABRIR_ARQUIVO_TESTE"
        Me.lnkABRIR_ARQUIVO_TESTE.Size = New System.Drawing.Size(132, 13)
        Me.lnkABRIR_ARQUIVO_TESTE.TabIndex = 31
        Me.lnkABRIR_ARQUIVO_TESTE.TabStop = True
        Me.lnkABRIR_ARQUIVO_TESTE.Text = "Abrir arquivo de teste"
        '
        'btnSEL_CONTA_VAL_DEC
        '
        Me.btnSEL_CONTA_VAL_DEC.BackColor = System.Drawing.Color.Transparent
        Me.btnSEL_CONTA_VAL_DEC.BackgroundImage = My.Resources.Resources.bAUTO_COMPLETAR
        Me.btnSEL_CONTA_VAL_DEC.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.btnSEL_CONTA_VAL_DEC.FlatAppearance.BorderSize = 0
        Me.btnSEL_CONTA_VAL_DEC.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(CType(CType(144, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(232, Byte), Integer))
        Me.btnSEL_CONTA_VAL_DEC.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(216, Byte), Integer), CType(CType(232, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.btnSEL_CONTA_VAL_DEC.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnSEL_CONTA_VAL_DEC.Location = New System.Drawing.Point(418, 223)
        Me.btnSEL_CONTA_VAL_DEC.Name = "btnSEL_CONTA_VAL_DEC"
        Me.btnSEL_CONTA_VAL_DEC.Size = New System.Drawing.Size(21, 21)
        Me.btnSEL_CONTA_VAL_DEC.TabIndex = 137
        Me.btnSEL_CONTA_VAL_DEC.TabStop = False
        Me.ToolTipBOLETOS.SetToolTip(Me.btnSEL_CONTA_VAL_DEC, "Selecionar o campo Conta a Receber - Valor Pagamento (decimal) no arquivo de test" & _
        "e")
        Me.btnSEL_CONTA_VAL_DEC.UseVisualStyleBackColor = False
        '
        'btnSEL_CONTA_VAL_INT
        '
        Me.btnSEL_CONTA_VAL_INT.BackColor = System.Drawing.Color.Transparent
        Me.btnSEL_CONTA_VAL_INT.BackgroundImage = My.Resources.Resources.bAUTO_COMPLETAR
        Me.btnSEL_CONTA_VAL_INT.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.btnSEL_CONTA_VAL_INT.FlatAppearance.BorderSize = 0
        Me.btnSEL_CONTA_VAL_INT.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(CType(CType(144, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(232, Byte), Integer))
        Me.btnSEL_CONTA_VAL_INT.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(216, Byte), Integer), CType(CType(232, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.btnSEL_CONTA_VAL_INT.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnSEL_CONTA_VAL_INT.Location = New System.Drawing.Point(418, 196)
        Me.btnSEL_CONTA_VAL_INT.Name = "btnSEL_CONTA_VAL_INT"
        Me.btnSEL_CONTA_VAL_INT.Size = New System.Drawing.Size(21, 21)
        Me.btnSEL_CONTA_VAL_INT.TabIndex = 136
        Me.btnSEL_CONTA_VAL_INT.TabStop = False
        Me.ToolTipBOLETOS.SetToolTip(Me.btnSEL_CONTA_VAL_INT, "Selecionar o campo Conta a Receber - Valor Pagamento (inteiro) no arquivo de test" & _
        "e")
        Me.btnSEL_CONTA_VAL_INT.UseVisualStyleBackColor = False
        '
        'txtCONTA_VAL_DEC_TAM
        '
        Me.txtCONTA_VAL_DEC_TAM.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCONTA_VAL_DEC_TAM.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.txtCONTA_VAL_DEC_TAM.Location = New System.Drawing.Point(362, 223)
        Me.txtCONTA_VAL_DEC_TAM.MaxLength = 3
        Me.txtCONTA_VAL_DEC_TAM.Name = "txtCONTA_VAL_DEC_TAM"
        Me.txtCONTA_VAL_DEC_TAM.Size = New System.Drawing.Size(50, 21)
        Me.txtCONTA_VAL_DEC_TAM.TabIndex = 19
        '
        'txtCONTA_VAL_DEC_INI
        '
        Me.txtCONTA_VAL_DEC_INI.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCONTA_VAL_DEC_INI.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.txtCONTA_VAL_DEC_INI.Location = New System.Drawing.Point(306, 223)
        Me.txtCONTA_VAL_DEC_INI.MaxLength = 3
        Me.txtCONTA_VAL_DEC_INI.Name = "txtCONTA_VAL_DEC_INI"
        Me.txtCONTA_VAL_DEC_INI.Size = New System.Drawing.Size(50, 21)
        Me.txtCONTA_VAL_DEC_INI.TabIndex = 18
        '
        'lblCONTA_VALOR_DEC
        '
        Me.lblCONTA_VALOR_DEC.AutoSize = True
        Me.lblCONTA_VALOR_DEC.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCONTA_VALOR_DEC.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.lblCONTA_VALOR_DEC.Location = New System.Drawing.Point(15, 231)
        Me.lblCONTA_VALOR_DEC.Name = "lblCONTA_VALOR_DEC"
        Me.lblCONTA_VALOR_DEC.Size = New System.Drawing.Size(272, 13)
        Me.lblCONTA_VALOR_DEC.TabIndex = 135
        Me.lblCONTA_VALOR_DEC.Text = "Conta a Receber - Valor Pagamento (decimal)"
        '
        'txtCONTA_VAL_INT_TAM
        '
        Me.txtCONTA_VAL_INT_TAM.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCONTA_VAL_INT_TAM.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.txtCONTA_VAL_INT_TAM.Location = New System.Drawing.Point(362, 196)
        Me.txtCONTA_VAL_INT_TAM.MaxLength = 3
        Me.txtCONTA_VAL_INT_TAM.Name = "txtCONTA_VAL_INT_TAM"
        Me.txtCONTA_VAL_INT_TAM.Size = New System.Drawing.Size(50, 21)
        Me.txtCONTA_VAL_INT_TAM.TabIndex = 16
        '
        'txtCONTA_VAL_INT_INI
        '
        Me.txtCONTA_VAL_INT_INI.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCONTA_VAL_INT_INI.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.txtCONTA_VAL_INT_INI.Location = New System.Drawing.Point(306, 196)
        Me.txtCONTA_VAL_INT_INI.MaxLength = 3
        Me.txtCONTA_VAL_INT_INI.Name = "txtCONTA_VAL_INT_INI"
        Me.txtCONTA_VAL_INT_INI.Size = New System.Drawing.Size(50, 21)
        Me.txtCONTA_VAL_INT_INI.TabIndex = 15
        '
        'lblCONTA_VALOR_INT
        '
        Me.lblCONTA_VALOR_INT.AutoSize = True
        Me.lblCONTA_VALOR_INT.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCONTA_VALOR_INT.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.lblCONTA_VALOR_INT.Location = New System.Drawing.Point(15, 204)
        Me.lblCONTA_VALOR_INT.Name = "lblCONTA_VALOR_INT"
        Me.lblCONTA_VALOR_INT.Size = New System.Drawing.Size(264, 13)
        Me.lblCONTA_VALOR_INT.TabIndex = 134
        Me.lblCONTA_VALOR_INT.Text = "Conta a Receber - Valor Pagamento (inteiro)"
        '
        'pnlDICA
        '
        Me.pnlDICA.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnlDICA.BackColor = System.Drawing.SystemColors.Info
        Me.pnlDICA.Controls.Add(Me.lblDICA)
        Me.pnlDICA.Controls.Add(Me.Label13)
        Me.pnlDICA.Location = New System.Drawing.Point(551, 177)
        Me.pnlDICA.Name = "pnlDICA"
        Me.pnlDICA.Size = New System.Drawing.Size(366, 67)
        Me.pnlDICA.TabIndex = 129
        Me.pnlDICA.Visible = False
        '
        'lblDICA
        '
        Me.lblDICA.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblDICA.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDICA.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.lblDICA.Location = New System.Drawing.Point(3, 23)
        Me.lblDICA.Name = "lblDICA"
        Me.lblDICA.Size = New System.Drawing.Size(360, 40)
        Me.lblDICA.TabIndex = 83
        Me.lblDICA.Text = "#Selecione no arquivo o local da identificação da linha de detalhe"
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.Label13.Location = New System.Drawing.Point(3, 4)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(190, 13)
        Me.Label13.TabIndex = 62
        Me.Label13.Text = "Dica para seleção do campo"
        '
        'btnSEL_CONTA_DATA
        '
        Me.btnSEL_CONTA_DATA.BackColor = System.Drawing.Color.Transparent
        Me.btnSEL_CONTA_DATA.BackgroundImage = My.Resources.Resources.bAUTO_COMPLETAR
        Me.btnSEL_CONTA_DATA.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.btnSEL_CONTA_DATA.FlatAppearance.BorderSize = 0
        Me.btnSEL_CONTA_DATA.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(CType(CType(144, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(232, Byte), Integer))
        Me.btnSEL_CONTA_DATA.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(216, Byte), Integer), CType(CType(232, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.btnSEL_CONTA_DATA.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnSEL_CONTA_DATA.Location = New System.Drawing.Point(418, 169)
        Me.btnSEL_CONTA_DATA.Name = "btnSEL_CONTA_DATA"
        Me.btnSEL_CONTA_DATA.Size = New System.Drawing.Size(21, 21)
        Me.btnSEL_CONTA_DATA.TabIndex = 126
        Me.btnSEL_CONTA_DATA.TabStop = False
        Me.ToolTipBOLETOS.SetToolTip(Me.btnSEL_CONTA_DATA, "Selecionar o campo Conta a Receber - Data Pagamento no arquivo de teste")
        Me.btnSEL_CONTA_DATA.UseVisualStyleBackColor = False
        '
        'btnSEL_CONTA_NUMERO
        '
        Me.btnSEL_CONTA_NUMERO.BackColor = System.Drawing.Color.Transparent
        Me.btnSEL_CONTA_NUMERO.BackgroundImage = My.Resources.Resources.bAUTO_COMPLETAR
        Me.btnSEL_CONTA_NUMERO.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.btnSEL_CONTA_NUMERO.FlatAppearance.BorderSize = 0
        Me.btnSEL_CONTA_NUMERO.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(CType(CType(144, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(232, Byte), Integer))
        Me.btnSEL_CONTA_NUMERO.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(216, Byte), Integer), CType(CType(232, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.btnSEL_CONTA_NUMERO.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnSEL_CONTA_NUMERO.Location = New System.Drawing.Point(418, 142)
        Me.btnSEL_CONTA_NUMERO.Name = "btnSEL_CONTA_NUMERO"
        Me.btnSEL_CONTA_NUMERO.Size = New System.Drawing.Size(21, 21)
        Me.btnSEL_CONTA_NUMERO.TabIndex = 125
        Me.btnSEL_CONTA_NUMERO.TabStop = False
        Me.ToolTipBOLETOS.SetToolTip(Me.btnSEL_CONTA_NUMERO, "Selecionar o campo Conta a Receber - Número no arquivo de teste")
        Me.btnSEL_CONTA_NUMERO.UseVisualStyleBackColor = False
        '
        'btnSEL_IDENT
        '
        Me.btnSEL_IDENT.BackColor = System.Drawing.Color.Transparent
        Me.btnSEL_IDENT.BackgroundImage = My.Resources.Resources.bAUTO_COMPLETAR
        Me.btnSEL_IDENT.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.btnSEL_IDENT.FlatAppearance.BorderSize = 0
        Me.btnSEL_IDENT.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(CType(CType(144, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(232, Byte), Integer))
        Me.btnSEL_IDENT.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(216, Byte), Integer), CType(CType(232, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.btnSEL_IDENT.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnSEL_IDENT.Location = New System.Drawing.Point(418, 60)
        Me.btnSEL_IDENT.Name = "btnSEL_IDENT"
        Me.btnSEL_IDENT.Size = New System.Drawing.Size(21, 21)
        Me.btnSEL_IDENT.TabIndex = 124
        Me.btnSEL_IDENT.TabStop = False
        Me.ToolTipBOLETOS.SetToolTip(Me.btnSEL_IDENT, "Selecionar o campo Identificação Linha de Detalhe no arquivo de teste")
        Me.btnSEL_IDENT.UseVisualStyleBackColor = False
        '
        'txtARQUIVO
        '
        Me.txtARQUIVO.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtARQUIVO.BackColor = System.Drawing.SystemColors.Window
        Me.txtARQUIVO.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtARQUIVO.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.txtARQUIVO.Location = New System.Drawing.Point(15, 384)
        Me.txtARQUIVO.MaxLength = 2147483647
        Me.txtARQUIVO.Multiline = True
        Me.txtARQUIVO.Name = "txtARQUIVO"
        Me.txtARQUIVO.ReadOnly = True
        Me.txtARQUIVO.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtARQUIVO.Size = New System.Drawing.Size(897, 66)
        Me.txtARQUIVO.TabIndex = 32
        Me.txtARQUIVO.TabStop = False
        Me.txtARQUIVO.WordWrap = False
        '
        'lblDEZENAS
        '
        Me.lblDEZENAS.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblDEZENAS.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDEZENAS.ForeColor = System.Drawing.Color.MidnightBlue
        Me.lblDEZENAS.Location = New System.Drawing.Point(15, 353)
        Me.lblDEZENAS.Name = "lblDEZENAS"
        Me.lblDEZENAS.Size = New System.Drawing.Size(902, 14)
        Me.lblDEZENAS.TabIndex = 88
        Me.lblDEZENAS.Text = "#         |   +10   |   +20   |   +30   |   +40   |   +50   |   +60   |   +70   |" & _
    "   +80   |   +90   |  +100   |  +110   |  +120   |  +130   |  +140   |  +150   |"
        '
        'lblNUMEROS
        '
        Me.lblNUMEROS.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblNUMEROS.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblNUMEROS.ForeColor = System.Drawing.Color.CornflowerBlue
        Me.lblNUMEROS.Location = New System.Drawing.Point(15, 367)
        Me.lblNUMEROS.Name = "lblNUMEROS"
        Me.lblNUMEROS.Size = New System.Drawing.Size(902, 14)
        Me.lblNUMEROS.TabIndex = 87
        Me.lblNUMEROS.Text = "#123456789|123456789|123456789|123456789|123456789|123456789|123456789|123456789" & _
    "|123456789|123456789|123456789|123456789|123456789|123456789|123456789|123456789" & _
    "|"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(15, 329)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(180, 16)
        Me.Label6.TabIndex = 86
        Me.Label6.Text = "Visualização do arquivo"
        '
        'txtPALAVRA_IDENTIFICACAO
        '
        Me.txtPALAVRA_IDENTIFICACAO.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtPALAVRA_IDENTIFICACAO.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtPALAVRA_IDENTIFICACAO.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.txtPALAVRA_IDENTIFICACAO.Location = New System.Drawing.Point(699, 60)
        Me.txtPALAVRA_IDENTIFICACAO.MaxLength = 50
        Me.txtPALAVRA_IDENTIFICACAO.Name = "txtPALAVRA_IDENTIFICACAO"
        Me.txtPALAVRA_IDENTIFICACAO.Size = New System.Drawing.Size(218, 21)
        Me.txtPALAVRA_IDENTIFICACAO.TabIndex = 28
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.Label12.Location = New System.Drawing.Point(548, 95)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(135, 13)
        Me.Label12.TabIndex = 80
        Me.Label12.Text = "Tabela de Ocorrências"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.Label10.Location = New System.Drawing.Point(548, 68)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(143, 13)
        Me.Label10.TabIndex = 80
        Me.Label10.Text = "Palavra de identificação"
        '
        'txtCONTA_DATA_TAM
        '
        Me.txtCONTA_DATA_TAM.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCONTA_DATA_TAM.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.txtCONTA_DATA_TAM.Location = New System.Drawing.Point(362, 169)
        Me.txtCONTA_DATA_TAM.MaxLength = 3
        Me.txtCONTA_DATA_TAM.Name = "txtCONTA_DATA_TAM"
        Me.txtCONTA_DATA_TAM.Size = New System.Drawing.Size(50, 21)
        Me.txtCONTA_DATA_TAM.TabIndex = 13
        '
        'txtCONTA_DATA_INI
        '
        Me.txtCONTA_DATA_INI.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCONTA_DATA_INI.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.txtCONTA_DATA_INI.Location = New System.Drawing.Point(306, 169)
        Me.txtCONTA_DATA_INI.MaxLength = 3
        Me.txtCONTA_DATA_INI.Name = "txtCONTA_DATA_INI"
        Me.txtCONTA_DATA_INI.Size = New System.Drawing.Size(50, 21)
        Me.txtCONTA_DATA_INI.TabIndex = 12
        '
        'lblCONTA_DATA
        '
        Me.lblCONTA_DATA.AutoSize = True
        Me.lblCONTA_DATA.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCONTA_DATA.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.lblCONTA_DATA.Location = New System.Drawing.Point(15, 177)
        Me.lblCONTA_DATA.Name = "lblCONTA_DATA"
        Me.lblCONTA_DATA.Size = New System.Drawing.Size(211, 13)
        Me.lblCONTA_DATA.TabIndex = 69
        Me.lblCONTA_DATA.Text = "Conta a Receber - Data Pagamento"
        '
        'txtCONTA_NUMERO_TAM
        '
        Me.txtCONTA_NUMERO_TAM.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCONTA_NUMERO_TAM.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.txtCONTA_NUMERO_TAM.Location = New System.Drawing.Point(362, 142)
        Me.txtCONTA_NUMERO_TAM.MaxLength = 3
        Me.txtCONTA_NUMERO_TAM.Name = "txtCONTA_NUMERO_TAM"
        Me.txtCONTA_NUMERO_TAM.Size = New System.Drawing.Size(50, 21)
        Me.txtCONTA_NUMERO_TAM.TabIndex = 10
        '
        'txtCONTA_NUMERO_INI
        '
        Me.txtCONTA_NUMERO_INI.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCONTA_NUMERO_INI.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.txtCONTA_NUMERO_INI.Location = New System.Drawing.Point(306, 142)
        Me.txtCONTA_NUMERO_INI.MaxLength = 3
        Me.txtCONTA_NUMERO_INI.Name = "txtCONTA_NUMERO_INI"
        Me.txtCONTA_NUMERO_INI.Size = New System.Drawing.Size(50, 21)
        Me.txtCONTA_NUMERO_INI.TabIndex = 9
        '
        'lblCONTA_NUMERO
        '
        Me.lblCONTA_NUMERO.AutoSize = True
        Me.lblCONTA_NUMERO.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCONTA_NUMERO.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.lblCONTA_NUMERO.Location = New System.Drawing.Point(15, 150)
        Me.lblCONTA_NUMERO.Name = "lblCONTA_NUMERO"
        Me.lblCONTA_NUMERO.Size = New System.Drawing.Size(161, 13)
        Me.lblCONTA_NUMERO.TabIndex = 66
        Me.lblCONTA_NUMERO.Text = "Conta a Receber - Número"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.Label3.Location = New System.Drawing.Point(359, 45)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(60, 13)
        Me.Label3.TabIndex = 65
        Me.Label3.Text = "Tamanho"
        '
        'txtIDENT_TAM
        '
        Me.txtIDENT_TAM.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtIDENT_TAM.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.txtIDENT_TAM.Location = New System.Drawing.Point(362, 61)
        Me.txtIDENT_TAM.MaxLength = 3
        Me.txtIDENT_TAM.Name = "txtIDENT_TAM"
        Me.txtIDENT_TAM.Size = New System.Drawing.Size(50, 21)
        Me.txtIDENT_TAM.TabIndex = 2
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.Label11.Location = New System.Drawing.Point(445, 45)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(37, 13)
        Me.Label11.TabIndex = 63
        Me.Label11.Text = "Linha"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.Label7.Location = New System.Drawing.Point(303, 45)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(38, 13)
        Me.Label7.TabIndex = 63
        Me.Label7.Text = "Início"
        '
        'txtIDENT_INI
        '
        Me.txtIDENT_INI.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtIDENT_INI.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.txtIDENT_INI.Location = New System.Drawing.Point(306, 61)
        Me.txtIDENT_INI.MaxLength = 3
        Me.txtIDENT_INI.Name = "txtIDENT_INI"
        Me.txtIDENT_INI.Size = New System.Drawing.Size(50, 21)
        Me.txtIDENT_INI.TabIndex = 1
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.Label8.Location = New System.Drawing.Point(18, 21)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(109, 13)
        Me.Label8.TabIndex = 61
        Me.Label8.Text = "Linhas de Detalhe"
        '
        'lblIDENT
        '
        Me.lblIDENT.AutoSize = True
        Me.lblIDENT.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblIDENT.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.lblIDENT.Location = New System.Drawing.Point(15, 69)
        Me.lblIDENT.Name = "lblIDENT"
        Me.lblIDENT.Size = New System.Drawing.Size(180, 13)
        Me.lblIDENT.TabIndex = 61
        Me.lblIDENT.Text = "Identificação Linha de Detalhe"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.BackColor = System.Drawing.Color.Transparent
        Me.Label9.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.Label9.Location = New System.Drawing.Point(196, 61)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(149, 13)
        Me.Label9.TabIndex = 121
        Me.Label9.Text = "Configurações do Layout"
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
        Me.btnHELP.Location = New System.Drawing.Point(1111, 50)
        Me.btnHELP.Name = "btnHELP"
        Me.btnHELP.Size = New System.Drawing.Size(21, 21)
        Me.btnHELP.TabIndex = 167
        Me.btnHELP.TabStop = False
        Me.ToolTipBOLETOS.SetToolTip(Me.btnHELP, "Conteúdo de ajuda sobre esta tela")
        Me.btnHELP.UseVisualStyleBackColor = False
        '
        'frmBOLETOS_RETORNOS_LAYOUTS
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(246, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(1144, 572)
        Me.Controls.Add(Me.pnlADICIONAR_LAYOUT)
        Me.Controls.Add(Me.btnHELP)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.btnFECHAR)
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
        Me.Location = New System.Drawing.Point(10, 10)
        Me.MinimumSize = New System.Drawing.Size(1100, 610)
        Me.Name = "frmBOLETOS_RETORNOS_LAYOUTS"
        Me.Text = "Layouts de Retornos de Boletos"
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.pnlADICIONAR_LAYOUT.ResumeLayout(False)
        Me.pnlADICIONAR_LAYOUT.PerformLayout()
        CType(Me.nudLINHA_DETALHE, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlDICA.ResumeLayout(False)
        Me.pnlDICA.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
