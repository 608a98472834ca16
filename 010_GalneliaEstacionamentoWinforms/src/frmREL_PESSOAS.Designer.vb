<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmREL_PESSOAS
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then components.Dispose()
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.lblSTATUS = New System.Windows.Forms.Label()
        Me.SecPANEL1 = New Galnelia.ControlsNet.secPANEL()
        Me.btnOK = New Galnelia.ControlsNet.secBOTAO()
        Me.btnCANCELAR = New Galnelia.ControlsNet.secBOTAO()
        Me.mc = New System.Windows.Forms.MonthCalendar()
        Me.lblTIPO = New System.Windows.Forms.Label()
        Me.cboTIPO = New Galnelia.ControlsNet.secCOMBOBOX()
        Me.lblN_IDENTIFICADOR = New System.Windows.Forms.Label()
        Me.txtN_IDENTIFICADOR = New Galnelia.ControlsNet.secTEXT()
        Me.lblNOME = New System.Windows.Forms.Label()
        Me.txtNOME = New Galnelia.ControlsNet.secTEXT()
        Me.lblEMPRESA = New System.Windows.Forms.Label()
        Me.cboEMPRESA = New Galnelia.ControlsNet.secCOMBOBOX()
        Me.lblCLASSIFICACAO = New System.Windows.Forms.Label()
        Me.cboCLASSIFICACAO = New Galnelia.ControlsNet.secCOMBOBOX()
        Me.lblNIVEL = New System.Windows.Forms.Label()
        Me.cboNIVEL = New Galnelia.ControlsNet.secCOMBOBOX()
        Me.lblHORARIO = New System.Windows.Forms.Label()
        Me.cboHORARIO = New Galnelia.ControlsNet.secCOMBOBOX()
        Me.lblSITUACAO = New System.Windows.Forms.Label()
        Me.cboSITUACAO = New Galnelia.ControlsNet.secCOMBOBOX()
        Me.lblVALIDADE = New System.Windows.Forms.Label()
        Me.mskVALIDADE_INI = New Galnelia.ControlsNet.secMASKED()
        Me.lblATE_VALIDADE = New System.Windows.Forms.Label()
        Me.mskVALIDADE_FIM = New Galnelia.ControlsNet.secMASKED()
        Me.lblANIVERSARIO = New System.Windows.Forms.Label()
        Me.mskANIVERSARIO_INI = New Galnelia.ControlsNet.secMASKED()
        Me.lblATE_ANIVERSARIO = New System.Windows.Forms.Label()
        Me.mskANIVERSARIO_FIM = New Galnelia.ControlsNet.secMASKED()
        Me.lblINCLUSAO = New System.Windows.Forms.Label()
        Me.mskINCLUSAO_INI = New Galnelia.ControlsNet.secMASKED()
        Me.lblATE_INCLUSAO = New System.Windows.Forms.Label()
        Me.mskINCLUSAO_FIM = New Galnelia.ControlsNet.secMASKED()
        Me.lblOBS = New System.Windows.Forms.Label()
        Me.txtOBS = New Galnelia.ControlsNet.secTEXT()
        Me.lblPLACA = New System.Windows.Forms.Label()
        Me.txtPLACA = New Galnelia.ControlsNet.secTEXT()
        Me.lblORDEM = New System.Windows.Forms.Label()
        Me.cboORDEM = New Galnelia.ControlsNet.secCOMBOBOX()
        Me.lblFILTRO1 = New System.Windows.Forms.Label()
        Me.cboFILTRO1 = New Galnelia.ControlsNet.secCOMBOBOX()
        Me.lblFILTRO2 = New System.Windows.Forms.Label()
        Me.cboFILTRO2 = New Galnelia.ControlsNet.secCOMBOBOX()
        Me.lblFILTRO3 = New System.Windows.Forms.Label()
        Me.cboFILTRO3 = New Galnelia.ControlsNet.secCOMBOBOX()
        Me.lblFILTRO4 = New System.Windows.Forms.Label()
        Me.cboFILTRO4 = New Galnelia.ControlsNet.secCOMBOBOX()
        Me.lblFILTRO5 = New System.Windows.Forms.Label()
        Me.cboFILTRO5 = New Galnelia.ControlsNet.secCOMBOBOX()
        Me.ToolTip = New System.Windows.Forms.ToolTip(Me.components)
        Me.SecPANEL1.SuspendLayout()
        Me.SuspendLayout()
        Me.PictureBox1.Image = My.Resources.Resources.imgREL
        Me.PictureBox1.Location = New System.Drawing.Point(12, 12)
        Me.PictureBox1.Size = New System.Drawing.Size(32, 32)
        Me.PictureBox1.Name = "PictureBox1"
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Verdana", 11.25!, System.Drawing.FontStyle.Bold)
        Me.Label1.Location = New System.Drawing.Point(50, 26)
        Me.Label1.Name = "Label1"
        Me.Label1.Text = "Relatório |"
        Me.lblSTATUS.AutoSize = True
        Me.lblSTATUS.Location = New System.Drawing.Point(151, 31)
        Me.lblSTATUS.Name = "lblSTATUS"
        Me.lblSTATUS.Text = "Pessoas"
        Me.SecPANEL1.BackColor = System.Drawing.Color.White
        Me.SecPANEL1.Controls.Add(Me.lblTIPO)
        Me.SecPANEL1.Controls.Add(Me.cboTIPO)
        Me.SecPANEL1.Controls.Add(Me.lblN_IDENTIFICADOR)
        Me.SecPANEL1.Controls.Add(Me.txtN_IDENTIFICADOR)
        Me.SecPANEL1.Controls.Add(Me.lblNOME)
        Me.SecPANEL1.Controls.Add(Me.txtNOME)
        Me.SecPANEL1.Controls.Add(Me.lblEMPRESA)
        Me.SecPANEL1.Controls.Add(Me.cboEMPRESA)
        Me.SecPANEL1.Controls.Add(Me.lblCLASSIFICACAO)
        Me.SecPANEL1.Controls.Add(Me.cboCLASSIFICACAO)
        Me.SecPANEL1.Controls.Add(Me.lblNIVEL)
        Me.SecPANEL1.Controls.Add(Me.cboNIVEL)
        Me.SecPANEL1.Controls.Add(Me.lblHORARIO)
        Me.SecPANEL1.Controls.Add(Me.cboHORARIO)
        Me.SecPANEL1.Controls.Add(Me.lblSITUACAO)
        Me.SecPANEL1.Controls.Add(Me.cboSITUACAO)
        Me.SecPANEL1.Controls.Add(Me.lblVALIDADE)
        Me.SecPANEL1.Controls.Add(Me.mskVALIDADE_INI)
        Me.SecPANEL1.Controls.Add(Me.lblATE_VALIDADE)
        Me.SecPANEL1.Controls.Add(Me.mskVALIDADE_FIM)
        Me.SecPANEL1.Controls.Add(Me.lblANIVERSARIO)
        Me.SecPANEL1.Controls.Add(Me.mskANIVERSARIO_INI)
        Me.SecPANEL1.Controls.Add(Me.lblATE_ANIVERSARIO)
        Me.SecPANEL1.Controls.Add(Me.mskANIVERSARIO_FIM)
        Me.SecPANEL1.Controls.Add(Me.lblINCLUSAO)
        Me.SecPANEL1.Controls.Add(Me.mskINCLUSAO_INI)
        Me.SecPANEL1.Controls.Add(Me.lblATE_INCLUSAO)
        Me.SecPANEL1.Controls.Add(Me.mskINCLUSAO_FIM)
        Me.SecPANEL1.Controls.Add(Me.lblOBS)
        Me.SecPANEL1.Controls.Add(Me.txtOBS)
        Me.SecPANEL1.Controls.Add(Me.lblPLACA)
        Me.SecPANEL1.Controls.Add(Me.txtPLACA)
        Me.SecPANEL1.Controls.Add(Me.lblORDEM)
        Me.SecPANEL1.Controls.Add(Me.cboORDEM)
        Me.SecPANEL1.Controls.Add(Me.lblFILTRO1)
        Me.SecPANEL1.Controls.Add(Me.cboFILTRO1)
        Me.SecPANEL1.Controls.Add(Me.lblFILTRO2)
        Me.SecPANEL1.Controls.Add(Me.cboFILTRO2)
        Me.SecPANEL1.Controls.Add(Me.lblFILTRO3)
        Me.SecPANEL1.Controls.Add(Me.cboFILTRO3)
        Me.SecPANEL1.Controls.Add(Me.lblFILTRO4)
        Me.SecPANEL1.Controls.Add(Me.cboFILTRO4)
        Me.SecPANEL1.Controls.Add(Me.lblFILTRO5)
        Me.SecPANEL1.Controls.Add(Me.cboFILTRO5)
        Me.SecPANEL1.Location = New System.Drawing.Point(12, 55)
        Me.SecPANEL1.Size = New System.Drawing.Size(440, 528)
        Me.SecPANEL1.Name = "SecPANEL1"
        Me.lblTIPO.Location = New System.Drawing.Point(15, 19)
        Me.lblTIPO.Name = "lblTIPO"
        Me.lblTIPO.AutoSize = True
        Me.lblTIPO.Text = "Tipo de relatório"
        Me.cboTIPO.Location = New System.Drawing.Point(150, 15)
        Me.cboTIPO.Name = "cboTIPO"
        Me.cboTIPO.Size = New System.Drawing.Size(260, 21)
        Me.cboTIPO.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboTIPO.TabIndex = 0
        Me.lblN_IDENTIFICADOR.Location = New System.Drawing.Point(15, 46)
        Me.lblN_IDENTIFICADOR.Name = "lblN_IDENTIFICADOR"
        Me.lblN_IDENTIFICADOR.AutoSize = True
        Me.lblN_IDENTIFICADOR.Text = "Nº Identificador"
        Me.txtN_IDENTIFICADOR.Location = New System.Drawing.Point(150, 42)
        Me.txtN_IDENTIFICADOR.Name = "txtN_IDENTIFICADOR"
        Me.txtN_IDENTIFICADOR.Size = New System.Drawing.Size(150, 21)
        Me.txtN_IDENTIFICADOR.MaxLength = 20
        Me.txtN_IDENTIFICADOR.TabIndex = 1
        Me.lblNOME.Location = New System.Drawing.Point(15, 73)
        Me.lblNOME.Name = "lblNOME"
        Me.lblNOME.AutoSize = True
        Me.lblNOME.Text = "Nome"
        Me.txtNOME.Location = New System.Drawing.Point(150, 69)
        Me.txtNOME.Name = "txtNOME"
        Me.txtNOME.Size = New System.Drawing.Size(260, 21)
        Me.txtNOME.MaxLength = 100
        Me.txtNOME.TabIndex = 2
        Me.lblEMPRESA.Location = New System.Drawing.Point(15, 100)
        Me.lblEMPRESA.Name = "lblEMPRESA"
        Me.lblEMPRESA.AutoSize = True
        Me.lblEMPRESA.Text = "Empresa"
        Me.cboEMPRESA.Location = New System.Drawing.Point(150, 96)
        Me.cboEMPRESA.Name = "cboEMPRESA"
        Me.cboEMPRESA.Size = New System.Drawing.Size(260, 21)
        Me.cboEMPRESA.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboEMPRESA.TabIndex = 3
        Me.lblCLASSIFICACAO.Location = New System.Drawing.Point(15, 127)
        Me.lblCLASSIFICACAO.Name = "lblCLASSIFICACAO"
        Me.lblCLASSIFICACAO.AutoSize = True
        Me.lblCLASSIFICACAO.Text = "Classificação"
        Me.cboCLASSIFICACAO.Location = New System.Drawing.Point(150, 123)
        Me.cboCLASSIFICACAO.Name = "cboCLASSIFICACAO"
        Me.cboCLASSIFICACAO.Size = New System.Drawing.Size(260, 21)
        Me.cboCLASSIFICACAO.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboCLASSIFICACAO.TabIndex = 4
        Me.lblNIVEL.Location = New System.Drawing.Point(15, 154)
        Me.lblNIVEL.Name = "lblNIVEL"
        Me.lblNIVEL.AutoSize = True
        Me.lblNIVEL.Text = "Nível"
        Me.cboNIVEL.Location = New System.Drawing.Point(150, 150)
        Me.cboNIVEL.Name = "cboNIVEL"
        Me.cboNIVEL.Size = New System.Drawing.Size(260, 21)
        Me.cboNIVEL.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboNIVEL.TabIndex = 5
        Me.lblHORARIO.Location = New System.Drawing.Point(15, 181)
        Me.lblHORARIO.Name = "lblHORARIO"
        Me.lblHORARIO.AutoSize = True
        Me.lblHORARIO.Text = "Horário"
        Me.cboHORARIO.Location = New System.Drawing.Point(150, 177)
        Me.cboHORARIO.Name = "cboHORARIO"
        Me.cboHORARIO.Size = New System.Drawing.Size(260, 21)
        Me.cboHORARIO.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboHORARIO.TabIndex = 6
        Me.lblSITUACAO.Location = New System.Drawing.Point(15, 208)
        Me.lblSITUACAO.Name = "lblSITUACAO"
        Me.lblSITUACAO.AutoSize = True
        Me.lblSITUACAO.Text = "Situação"
        Me.cboSITUACAO.Location = New System.Drawing.Point(150, 204)
        Me.cboSITUACAO.Name = "cboSITUACAO"
        Me.cboSITUACAO.Size = New System.Drawing.Size(150, 21)
        Me.cboSITUACAO.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboSITUACAO.TabIndex = 7
        Me.lblVALIDADE.Location = New System.Drawing.Point(15, 235)
        Me.lblVALIDADE.Name = "lblVALIDADE"
        Me.lblVALIDADE.AutoSize = True
        Me.lblVALIDADE.Text = "Validade"
        Me.mskVALIDADE_INI.Location = New System.Drawing.Point(150, 231)
        Me.mskVALIDADE_INI.Name = "mskVALIDADE_INI"
        Me.mskVALIDADE_INI.Size = New System.Drawing.Size(74, 21)
        Me.mskVALIDADE_INI.Mask = "##/##/####"
        Me.mskVALIDADE_INI.TextMaskFormat = System.Windows.Forms.MaskFormat.IncludePromptAndLiterals
        Me.mskVALIDADE_INI.TabIndex = 8
        Me.lblATE_VALIDADE.Location = New System.Drawing.Point(230, 235)
        Me.lblATE_VALIDADE.Name = "lblATE_VALIDADE"
        Me.lblATE_VALIDADE.AutoSize = True
        Me.lblATE_VALIDADE.Text = "até"
        Me.mskVALIDADE_FIM.Location = New System.Drawing.Point(260, 231)
        Me.mskVALIDADE_FIM.Name = "mskVALIDADE_FIM"
        Me.mskVALIDADE_FIM.Size = New System.Drawing.Size(74, 21)
        Me.mskVALIDADE_FIM.Mask = "##/##/####"
        Me.mskVALIDADE_FIM.TextMaskFormat = System.Windows.Forms.MaskFormat.IncludePromptAndLiterals
        Me.mskVALIDADE_FIM.TabIndex = 9
        Me.lblANIVERSARIO.Location = New System.Drawing.Point(15, 262)
        Me.lblANIVERSARIO.Name = "lblANIVERSARIO"
        Me.lblANIVERSARIO.AutoSize = True
        Me.lblANIVERSARIO.Text = "Aniversário (dia/mês)"
        Me.mskANIVERSARIO_INI.Location = New System.Drawing.Point(150, 258)
        Me.mskANIVERSARIO_INI.Name = "mskANIVERSARIO_INI"
        Me.mskANIVERSARIO_INI.Size = New System.Drawing.Size(44, 21)
        Me.mskANIVERSARIO_INI.Mask = "##/##"
        Me.mskANIVERSARIO_INI.TextMaskFormat = System.Windows.Forms.MaskFormat.IncludePromptAndLiterals
        Me.mskANIVERSARIO_INI.TabIndex = 10
        Me.lblATE_ANIVERSARIO.Location = New System.Drawing.Point(230, 262)
        Me.lblATE_ANIVERSARIO.Name = "lblATE_ANIVERSARIO"
        Me.lblATE_ANIVERSARIO.AutoSize = True
        Me.lblATE_ANIVERSARIO.Text = "até"
        Me.mskANIVERSARIO_FIM.Location = New System.Drawing.Point(260, 258)
        Me.mskANIVERSARIO_FIM.Name = "mskANIVERSARIO_FIM"
        Me.mskANIVERSARIO_FIM.Size = New System.Drawing.Size(44, 21)
        Me.mskANIVERSARIO_FIM.Mask = "##/##"
        Me.mskANIVERSARIO_FIM.TextMaskFormat = System.Windows.Forms.MaskFormat.IncludePromptAndLiterals
        Me.mskANIVERSARIO_FIM.TabIndex = 11
        Me.lblINCLUSAO.Location = New System.Drawing.Point(15, 289)
        Me.lblINCLUSAO.Name = "lblINCLUSAO"
        Me.lblINCLUSAO.AutoSize = True
        Me.lblINCLUSAO.Text = "Inclusão"
        Me.mskINCLUSAO_INI.Location = New System.Drawing.Point(150, 285)
        Me.mskINCLUSAO_INI.Name = "mskINCLUSAO_INI"
        Me.mskINCLUSAO_INI.Size = New System.Drawing.Size(74, 21)
        Me.mskINCLUSAO_INI.Mask = "##/##/####"
        Me.mskINCLUSAO_INI.TextMaskFormat = System.Windows.Forms.MaskFormat.IncludePromptAndLiterals
        Me.mskINCLUSAO_INI.TabIndex = 12
        Me.lblATE_INCLUSAO.Location = New System.Drawing.Point(230, 289)
        Me.lblATE_INCLUSAO.Name = "lblATE_INCLUSAO"
        Me.lblATE_INCLUSAO.AutoSize = True
        Me.lblATE_INCLUSAO.Text = "até"
        Me.mskINCLUSAO_FIM.Location = New System.Drawing.Point(260, 285)
        Me.mskINCLUSAO_FIM.Name = "mskINCLUSAO_FIM"
        Me.mskINCLUSAO_FIM.Size = New System.Drawing.Size(74, 21)
        Me.mskINCLUSAO_FIM.Mask = "##/##/####"
        Me.mskINCLUSAO_FIM.TextMaskFormat = System.Windows.Forms.MaskFormat.IncludePromptAndLiterals
        Me.mskINCLUSAO_FIM.TabIndex = 13
        Me.lblOBS.Location = New System.Drawing.Point(15, 316)
        Me.lblOBS.Name = "lblOBS"
        Me.lblOBS.AutoSize = True
        Me.lblOBS.Text = "Observação"
        Me.txtOBS.Location = New System.Drawing.Point(150, 312)
        Me.txtOBS.Name = "txtOBS"
        Me.txtOBS.Size = New System.Drawing.Size(260, 21)
        Me.txtOBS.MaxLength = 100
        Me.txtOBS.TabIndex = 14
        Me.lblPLACA.Location = New System.Drawing.Point(15, 343)
        Me.lblPLACA.Name = "lblPLACA"
        Me.lblPLACA.AutoSize = True
        Me.lblPLACA.Text = "Placa"
        Me.txtPLACA.Location = New System.Drawing.Point(150, 339)
        Me.txtPLACA.Name = "txtPLACA"
        Me.txtPLACA.Size = New System.Drawing.Size(100, 21)
        Me.txtPLACA.MaxLength = 10
        Me.txtPLACA.TabIndex = 15
        Me.lblORDEM.Location = New System.Drawing.Point(15, 370)
        Me.lblORDEM.Name = "lblORDEM"
        Me.lblORDEM.AutoSize = True
        Me.lblORDEM.Text = "Ordenar por"
        Me.cboORDEM.Location = New System.Drawing.Point(150, 366)
        Me.cboORDEM.Name = "cboORDEM"
        Me.cboORDEM.Size = New System.Drawing.Size(150, 21)
        Me.cboORDEM.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboORDEM.TabIndex = 16
        Me.lblFILTRO1.Location = New System.Drawing.Point(15, 397)
        Me.lblFILTRO1.Name = "lblFILTRO1"
        Me.lblFILTRO1.AutoSize = True
        Me.lblFILTRO1.Text = "Filtro 1"
        Me.cboFILTRO1.Location = New System.Drawing.Point(150, 393)
        Me.cboFILTRO1.Name = "cboFILTRO1"
        Me.cboFILTRO1.Size = New System.Drawing.Size(260, 21)
        Me.cboFILTRO1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboFILTRO1.TabIndex = 17
        Me.lblFILTRO2.Location = New System.Drawing.Point(15, 424)
        Me.lblFILTRO2.Name = "lblFILTRO2"
        Me.lblFILTRO2.AutoSize = True
        Me.lblFILTRO2.Text = "Filtro 2"
        Me.cboFILTRO2.Location = New System.Drawing.Point(150, 420)
        Me.cboFILTRO2.Name = "cboFILTRO2"
        Me.cboFILTRO2.Size = New System.Drawing.Size(260, 21)
        Me.cboFILTRO2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboFILTRO2.TabIndex = 18
        Me.lblFILTRO3.Location = New System.Drawing.Point(15, 451)
        Me.lblFILTRO3.Name = "lblFILTRO3"
        Me.lblFILTRO3.AutoSize = True
        Me.lblFILTRO3.Text = "Filtro 3"
        Me.cboFILTRO3.Location = New System.Drawing.Point(150, 447)
        Me.cboFILTRO3.Name = "cboFILTRO3"
        Me.cboFILTRO3.Size = New System.Drawing.Size(260, 21)
        Me.cboFILTRO3.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboFILTRO3.TabIndex = 19
        Me.lblFILTRO4.Location = New System.Drawing.Point(15, 478)
        Me.lblFILTRO4.Name = "lblFILTRO4"
        Me.lblFILTRO4.AutoSize = True
        Me.lblFILTRO4.Text = "Filtro 4"
        Me.cboFILTRO4.Location = New System.Drawing.Point(150, 474)
        Me.cboFILTRO4.Name = "cboFILTRO4"
        Me.cboFILTRO4.Size = New System.Drawing.Size(260, 21)
        Me.cboFILTRO4.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboFILTRO4.TabIndex = 20
        Me.lblFILTRO5.Location = New System.Drawing.Point(15, 505)
        Me.lblFILTRO5.Name = "lblFILTRO5"
        Me.lblFILTRO5.AutoSize = True
        Me.lblFILTRO5.Text = "Filtro 5"
        Me.cboFILTRO5.Location = New System.Drawing.Point(150, 501)
        Me.cboFILTRO5.Name = "cboFILTRO5"
        Me.cboFILTRO5.Size = New System.Drawing.Size(260, 21)
        Me.cboFILTRO5.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboFILTRO5.TabIndex = 21
        Me.btnOK.Location = New System.Drawing.Point(12, 593)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(84, 20)
        Me.btnOK.Text = "OK"
        Me.btnOK.TabIndex = 22
        Me.btnCANCELAR.Location = New System.Drawing.Point(102, 593)
        Me.btnCANCELAR.Name = "btnCANCELAR"
        Me.btnCANCELAR.Size = New System.Drawing.Size(84, 20)
        Me.btnCANCELAR.Text = "Fechar"
        Me.btnCANCELAR.TabIndex = 23
        Me.mc.Location = New System.Drawing.Point(150, 80)
        Me.mc.Name = "mc"
        Me.mc.Visible = False
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(246, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(464, 625)
        Me.Controls.Add(Me.mc)
        Me.Controls.Add(Me.SecPANEL1)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.btnCANCELAR)
        Me.Controls.Add(Me.PictureBox1)
        Me.Controls.Add(Me.lblSTATUS)
        Me.Controls.Add(Me.Label1)
        Me.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.Name = "frmREL_PESSOAS"
        Me.Text = "Pessoas"
        Me.SecPANEL1.ResumeLayout(False)
        Me.SecPANEL1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub

    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents lblSTATUS As System.Windows.Forms.Label
    Friend WithEvents SecPANEL1 As Galnelia.ControlsNet.secPANEL
    Friend WithEvents btnOK As Galnelia.ControlsNet.secBOTAO
    Friend WithEvents btnCANCELAR As Galnelia.ControlsNet.secBOTAO
    Friend WithEvents mc As System.Windows.Forms.MonthCalendar
    Friend WithEvents lblTIPO As System.Windows.Forms.Label
    Friend WithEvents cboTIPO As Galnelia.ControlsNet.secCOMBOBOX
    Friend WithEvents lblN_IDENTIFICADOR As System.Windows.Forms.Label
    Friend WithEvents txtN_IDENTIFICADOR As Galnelia.ControlsNet.secTEXT
    Friend WithEvents lblNOME As System.Windows.Forms.Label
    Friend WithEvents txtNOME As Galnelia.ControlsNet.secTEXT
    Friend WithEvents lblEMPRESA As System.Windows.Forms.Label
    Friend WithEvents cboEMPRESA As Galnelia.ControlsNet.secCOMBOBOX
    Friend WithEvents lblCLASSIFICACAO As System.Windows.Forms.Label
    Friend WithEvents cboCLASSIFICACAO As Galnelia.ControlsNet.secCOMBOBOX
    Friend WithEvents lblNIVEL As System.Windows.Forms.Label
    Friend WithEvents cboNIVEL As Galnelia.ControlsNet.secCOMBOBOX
    Friend WithEvents lblHORARIO As System.Windows.Forms.Label
    Friend WithEvents cboHORARIO As Galnelia.ControlsNet.secCOMBOBOX
    Friend WithEvents lblSITUACAO As System.Windows.Forms.Label
    Friend WithEvents cboSITUACAO As Galnelia.ControlsNet.secCOMBOBOX
    Friend WithEvents lblVALIDADE As System.Windows.Forms.Label
    Friend WithEvents mskVALIDADE_INI As Galnelia.ControlsNet.secMASKED
    Friend WithEvents lblATE_VALIDADE As System.Windows.Forms.Label
    Friend WithEvents mskVALIDADE_FIM As Galnelia.ControlsNet.secMASKED
    Friend WithEvents lblANIVERSARIO As System.Windows.Forms.Label
    Friend WithEvents mskANIVERSARIO_INI As Galnelia.ControlsNet.secMASKED
    Friend WithEvents lblATE_ANIVERSARIO As System.Windows.Forms.Label
    Friend WithEvents mskANIVERSARIO_FIM As Galnelia.ControlsNet.secMASKED
    Friend WithEvents lblINCLUSAO As System.Windows.Forms.Label
    Friend WithEvents mskINCLUSAO_INI As Galnelia.ControlsNet.secMASKED
    Friend WithEvents lblATE_INCLUSAO As System.Windows.Forms.Label
    Friend WithEvents mskINCLUSAO_FIM As Galnelia.ControlsNet.secMASKED
    Friend WithEvents lblOBS As System.Windows.Forms.Label
    Friend WithEvents txtOBS As Galnelia.ControlsNet.secTEXT
    Friend WithEvents lblPLACA As System.Windows.Forms.Label
    Friend WithEvents txtPLACA As Galnelia.ControlsNet.secTEXT
    Friend WithEvents lblORDEM As System.Windows.Forms.Label
    Friend WithEvents cboORDEM As Galnelia.ControlsNet.secCOMBOBOX
    Friend WithEvents lblFILTRO1 As System.Windows.Forms.Label
    Friend WithEvents cboFILTRO1 As Galnelia.ControlsNet.secCOMBOBOX
    Friend WithEvents lblFILTRO2 As System.Windows.Forms.Label
    Friend WithEvents cboFILTRO2 As Galnelia.ControlsNet.secCOMBOBOX
    Friend WithEvents lblFILTRO3 As System.Windows.Forms.Label
    Friend WithEvents cboFILTRO3 As Galnelia.ControlsNet.secCOMBOBOX
    Friend WithEvents lblFILTRO4 As System.Windows.Forms.Label
    Friend WithEvents cboFILTRO4 As Galnelia.ControlsNet.secCOMBOBOX
    Friend WithEvents lblFILTRO5 As System.Windows.Forms.Label
    Friend WithEvents cboFILTRO5 As Galnelia.ControlsNet.secCOMBOBOX
    Friend WithEvents ToolTip As System.Windows.Forms.ToolTip
End Class
