<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmCONFIG_CONTROL_ID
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

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.btnOK = New Galnelia.ControlsNet.secBOTAO()
        Me.btnCANCELAR = New Galnelia.ControlsNet.secBOTAO()
        Me.SecPANEL1 = New Galnelia.ControlsNet.secPANEL()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.lblPORTA_WEB = New System.Windows.Forms.Label()
        Me.nudPORTA_WEB = New System.Windows.Forms.NumericUpDown()
        Me.lblMASCARA_REDE = New System.Windows.Forms.Label()
        Me.txtMASCARA_REDE = New Galnelia.ControlsNet.secTEXT()
        Me.lblGATEWAY = New System.Windows.Forms.Label()
        Me.txtGATEWAY = New Galnelia.ControlsNet.secTEXT()
        Me.lblUSUARIO = New System.Windows.Forms.Label()
        Me.txtUSUARIO = New Galnelia.ControlsNet.secTEXT()
        Me.lblSENHA = New System.Windows.Forms.Label()
        Me.txtSENHA = New Galnelia.ControlsNet.secTEXT()
        Me.lblSENHA_MASTER = New System.Windows.Forms.Label()
        Me.txtSENHA_MASTER = New Galnelia.ControlsNet.secTEXT()
        Me.chkNUMERO_PROVISORIO = New System.Windows.Forms.CheckBox()
        Me.chkDESATIVAR_ICMP = New System.Windows.Forms.CheckBox()
        Me.lblMODELO = New System.Windows.Forms.Label()
        Me.cboMODELO = New System.Windows.Forms.ComboBox()
        Me.lblCONTROLE_GIRO = New System.Windows.Forms.Label()
        Me.cboCONTROLE_GIRO = New System.Windows.Forms.ComboBox()
        Me.lblSENTIDO_GIRO = New System.Windows.Forms.Label()
        Me.cboSENTIDO_GIRO = New System.Windows.Forms.ComboBox()
        Me.lblSENTIDO_BIOMETRIA = New System.Windows.Forms.Label()
        Me.cboSENTIDO_BIOMETRIA = New System.Windows.Forms.ComboBox()
        Me.lblSENTIDO_CARTAO = New System.Windows.Forms.Label()
        Me.cboSENTIDO_CARTAO = New System.Windows.Forms.ComboBox()
        Me.lblSENTIDO_TECLADO = New System.Windows.Forms.Label()
        Me.cboSENTIDO_TECLADO = New System.Windows.Forms.ComboBox()
        Me.lblSENTIDO_EXTERNA = New System.Windows.Forms.Label()
        Me.cboSENTIDO_EXTERNA = New System.Windows.Forms.ComboBox()
        Me.lblLOCAL_IDENTIFICACAO = New System.Windows.Forms.Label()
        Me.cboLOCAL_IDENTIFICACAO = New System.Windows.Forms.ComboBox()
        Me.lblMODO_MIFARE = New System.Windows.Forms.Label()
        Me.cboMODO_MIFARE = New System.Windows.Forms.ComboBox()
        Me.SecPANEL1.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnOK
        '
        Me.btnOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnOK.Location = New System.Drawing.Point(292, 526)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(80, 20)
        Me.btnOK.TabIndex = 1
        Me.btnOK.Text = "OK"
        Me.btnOK.UseVisualStyleBackColor = True
        '
        'btnCANCELAR
        '
        Me.btnCANCELAR.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCANCELAR.Location = New System.Drawing.Point(378, 526)
        Me.btnCANCELAR.Name = "btnCANCELAR"
        Me.btnCANCELAR.Size = New System.Drawing.Size(80, 20)
        Me.btnCANCELAR.TabIndex = 2
        Me.btnCANCELAR.Text = "Cancelar"
        Me.btnCANCELAR.UseVisualStyleBackColor = True
        '
        'SecPANEL1
        '
        Me.SecPANEL1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.SecPANEL1.BackColor = System.Drawing.Color.White
        Me.SecPANEL1.Controls.Add(Me.Label1)
        Me.SecPANEL1.Controls.Add(Me.lblPORTA_WEB)
        Me.SecPANEL1.Controls.Add(Me.nudPORTA_WEB)
        Me.SecPANEL1.Controls.Add(Me.lblMASCARA_REDE)
        Me.SecPANEL1.Controls.Add(Me.txtMASCARA_REDE)
        Me.SecPANEL1.Controls.Add(Me.lblGATEWAY)
        Me.SecPANEL1.Controls.Add(Me.txtGATEWAY)
        Me.SecPANEL1.Controls.Add(Me.lblUSUARIO)
        Me.SecPANEL1.Controls.Add(Me.txtUSUARIO)
        Me.SecPANEL1.Controls.Add(Me.lblSENHA)
        Me.SecPANEL1.Controls.Add(Me.txtSENHA)
        Me.SecPANEL1.Controls.Add(Me.lblSENHA_MASTER)
        Me.SecPANEL1.Controls.Add(Me.txtSENHA_MASTER)
        Me.SecPANEL1.Controls.Add(Me.chkNUMERO_PROVISORIO)
        Me.SecPANEL1.Controls.Add(Me.chkDESATIVAR_ICMP)
        Me.SecPANEL1.Controls.Add(Me.lblMODELO)
        Me.SecPANEL1.Controls.Add(Me.cboMODELO)
        Me.SecPANEL1.Controls.Add(Me.lblCONTROLE_GIRO)
        Me.SecPANEL1.Controls.Add(Me.cboCONTROLE_GIRO)
        Me.SecPANEL1.Controls.Add(Me.lblSENTIDO_GIRO)
        Me.SecPANEL1.Controls.Add(Me.cboSENTIDO_GIRO)
        Me.SecPANEL1.Controls.Add(Me.lblSENTIDO_BIOMETRIA)
        Me.SecPANEL1.Controls.Add(Me.cboSENTIDO_BIOMETRIA)
        Me.SecPANEL1.Controls.Add(Me.lblSENTIDO_CARTAO)
        Me.SecPANEL1.Controls.Add(Me.cboSENTIDO_CARTAO)
        Me.SecPANEL1.Controls.Add(Me.lblSENTIDO_TECLADO)
        Me.SecPANEL1.Controls.Add(Me.cboSENTIDO_TECLADO)
        Me.SecPANEL1.Controls.Add(Me.lblSENTIDO_EXTERNA)
        Me.SecPANEL1.Controls.Add(Me.cboSENTIDO_EXTERNA)
        Me.SecPANEL1.Controls.Add(Me.lblLOCAL_IDENTIFICACAO)
        Me.SecPANEL1.Controls.Add(Me.cboLOCAL_IDENTIFICACAO)
        Me.SecPANEL1.Controls.Add(Me.lblMODO_MIFARE)
        Me.SecPANEL1.Controls.Add(Me.cboMODO_MIFARE)
        Me.SecPANEL1.Location = New System.Drawing.Point(12, 12)
        Me.SecPANEL1.Name = "SecPANEL1"
        Me.SecPANEL1.Size = New System.Drawing.Size(446, 505)
        Me.SecPANEL1.TabIndex = 0
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Verdana", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(12, 12)
        Me.Label1.Name = "Label1"
        Me.Label1.Text = "Configurações ControliD"
        '
        'lblPORTA_WEB, nudPORTA_WEB
        '
        Me.lblPORTA_WEB.AutoSize = True
        Me.lblPORTA_WEB.Location = New System.Drawing.Point(12, 48)
        Me.lblPORTA_WEB.Name = "lblPORTA_WEB"
        Me.lblPORTA_WEB.Text = "Porta web"
        Me.nudPORTA_WEB.Location = New System.Drawing.Point(240, 45)
        Me.nudPORTA_WEB.Name = "nudPORTA_WEB"
        Me.nudPORTA_WEB.Size = New System.Drawing.Size(120, 21)
        Me.nudPORTA_WEB.TabIndex = 1
        Me.nudPORTA_WEB.Maximum = New Decimal(New Integer() {65535, 0, 0, 0})
        '
        'lblMASCARA_REDE, txtMASCARA_REDE
        '
        Me.lblMASCARA_REDE.AutoSize = True
        Me.lblMASCARA_REDE.Location = New System.Drawing.Point(12, 75)
        Me.lblMASCARA_REDE.Name = "lblMASCARA_REDE"
        Me.lblMASCARA_REDE.Text = "Máscara de rede"
        Me.txtMASCARA_REDE.Location = New System.Drawing.Point(240, 72)
        Me.txtMASCARA_REDE.Name = "txtMASCARA_REDE"
        Me.txtMASCARA_REDE.Size = New System.Drawing.Size(200, 21)
        Me.txtMASCARA_REDE.TabIndex = 2
        '
        'lblGATEWAY, txtGATEWAY
        '
        Me.lblGATEWAY.AutoSize = True
        Me.lblGATEWAY.Location = New System.Drawing.Point(12, 102)
        Me.lblGATEWAY.Name = "lblGATEWAY"
        Me.lblGATEWAY.Text = "Gateway"
        Me.txtGATEWAY.Location = New System.Drawing.Point(240, 99)
        Me.txtGATEWAY.Name = "txtGATEWAY"
        Me.txtGATEWAY.Size = New System.Drawing.Size(200, 21)
        Me.txtGATEWAY.TabIndex = 3
        '
        'lblUSUARIO, txtUSUARIO
        '
        Me.lblUSUARIO.AutoSize = True
        Me.lblUSUARIO.Location = New System.Drawing.Point(12, 129)
        Me.lblUSUARIO.Name = "lblUSUARIO"
        Me.lblUSUARIO.Text = "Usuário"
        Me.txtUSUARIO.Location = New System.Drawing.Point(240, 126)
        Me.txtUSUARIO.Name = "txtUSUARIO"
        Me.txtUSUARIO.Size = New System.Drawing.Size(200, 21)
        Me.txtUSUARIO.TabIndex = 4
        '
        'lblSENHA, txtSENHA
        '
        Me.lblSENHA.AutoSize = True
        Me.lblSENHA.Location = New System.Drawing.Point(12, 156)
        Me.lblSENHA.Name = "lblSENHA"
        Me.lblSENHA.Text = "Senha"
        Me.txtSENHA.Location = New System.Drawing.Point(240, 153)
        Me.txtSENHA.Name = "txtSENHA"
        Me.txtSENHA.Size = New System.Drawing.Size(200, 21)
        Me.txtSENHA.TabIndex = 5
        Me.txtSENHA.UseSystemPasswordChar = True
        '
        'lblSENHA_MASTER, txtSENHA_MASTER
        '
        Me.lblSENHA_MASTER.AutoSize = True
        Me.lblSENHA_MASTER.Location = New System.Drawing.Point(12, 183)
        Me.lblSENHA_MASTER.Name = "lblSENHA_MASTER"
        Me.lblSENHA_MASTER.Text = "Senha master"
        Me.txtSENHA_MASTER.Location = New System.Drawing.Point(240, 180)
        Me.txtSENHA_MASTER.Name = "txtSENHA_MASTER"
        Me.txtSENHA_MASTER.Size = New System.Drawing.Size(200, 21)
        Me.txtSENHA_MASTER.TabIndex = 6
        Me.txtSENHA_MASTER.UseSystemPasswordChar = True
        '
        'chkNUMERO_PROVISORIO
        '
        Me.chkNUMERO_PROVISORIO.AutoSize = True
        Me.chkNUMERO_PROVISORIO.Location = New System.Drawing.Point(15, 207)
        Me.chkNUMERO_PROVISORIO.Name = "chkNUMERO_PROVISORIO"
        Me.chkNUMERO_PROVISORIO.TabIndex = 7
        Me.chkNUMERO_PROVISORIO.Text = "Usar número provisório"
        '
        'chkDESATIVAR_ICMP
        '
        Me.chkDESATIVAR_ICMP.AutoSize = True
        Me.chkDESATIVAR_ICMP.Location = New System.Drawing.Point(15, 232)
        Me.chkDESATIVAR_ICMP.Name = "chkDESATIVAR_ICMP"
        Me.chkDESATIVAR_ICMP.TabIndex = 8
        Me.chkDESATIVAR_ICMP.Text = "Desativar ICMP"
        '
        'lblMODELO, cboMODELO
        '
        Me.lblMODELO.AutoSize = True
        Me.lblMODELO.Location = New System.Drawing.Point(12, 260)
        Me.lblMODELO.Name = "lblMODELO"
        Me.lblMODELO.Text = "Modelo"
        Me.cboMODELO.Location = New System.Drawing.Point(240, 257)
        Me.cboMODELO.Name = "cboMODELO"
        Me.cboMODELO.Size = New System.Drawing.Size(200, 21)
        Me.cboMODELO.TabIndex = 9
        Me.cboMODELO.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboMODELO.Items.AddRange(New Object() {"iDAccess", "iDFlex", "iDBlock", "iDBox", "iDAccess Pro", "iDUHF"})
        '
        'lblCONTROLE_GIRO, cboCONTROLE_GIRO
        '
        Me.lblCONTROLE_GIRO.AutoSize = True
        Me.lblCONTROLE_GIRO.Location = New System.Drawing.Point(12, 287)
        Me.lblCONTROLE_GIRO.Name = "lblCONTROLE_GIRO"
        Me.lblCONTROLE_GIRO.Text = "Controle do giro (catraca)"
        Me.cboCONTROLE_GIRO.Location = New System.Drawing.Point(240, 284)
        Me.cboCONTROLE_GIRO.Name = "cboCONTROLE_GIRO"
        Me.cboCONTROLE_GIRO.Size = New System.Drawing.Size(200, 21)
        Me.cboCONTROLE_GIRO.TabIndex = 10
        Me.cboCONTROLE_GIRO.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboCONTROLE_GIRO.Items.AddRange(New Object() {"Ambos os lados controlados", "Entrada liberada", "Saída liberada", "Ambos os lados liberados"})
        '
        'lblSENTIDO_GIRO, cboSENTIDO_GIRO
        '
        Me.lblSENTIDO_GIRO.AutoSize = True
        Me.lblSENTIDO_GIRO.Location = New System.Drawing.Point(12, 314)
        Me.lblSENTIDO_GIRO.Name = "lblSENTIDO_GIRO"
        Me.lblSENTIDO_GIRO.Text = "Sentido do giro (catraca)"
        Me.cboSENTIDO_GIRO.Location = New System.Drawing.Point(240, 311)
        Me.cboSENTIDO_GIRO.Name = "cboSENTIDO_GIRO"
        Me.cboSENTIDO_GIRO.Size = New System.Drawing.Size(200, 21)
        Me.cboSENTIDO_GIRO.TabIndex = 11
        Me.cboSENTIDO_GIRO.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboSENTIDO_GIRO.Items.AddRange(New Object() {"Horário", "Anti-horário"})
        '
        'lblSENTIDO_BIOMETRIA, cboSENTIDO_BIOMETRIA
        '
        Me.lblSENTIDO_BIOMETRIA.AutoSize = True
        Me.lblSENTIDO_BIOMETRIA.Location = New System.Drawing.Point(12, 341)
        Me.lblSENTIDO_BIOMETRIA.Name = "lblSENTIDO_BIOMETRIA"
        Me.lblSENTIDO_BIOMETRIA.Text = "Leitora biométrica"
        Me.cboSENTIDO_BIOMETRIA.Location = New System.Drawing.Point(240, 338)
        Me.cboSENTIDO_BIOMETRIA.Name = "cboSENTIDO_BIOMETRIA"
        Me.cboSENTIDO_BIOMETRIA.Size = New System.Drawing.Size(200, 21)
        Me.cboSENTIDO_BIOMETRIA.TabIndex = 12
        Me.cboSENTIDO_BIOMETRIA.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboSENTIDO_BIOMETRIA.Items.AddRange(New Object() {"Entrada", "Saída", "Ambos", "Desativado"})
        '
        'lblSENTIDO_CARTAO, cboSENTIDO_CARTAO
        '
        Me.lblSENTIDO_CARTAO.AutoSize = True
        Me.lblSENTIDO_CARTAO.Location = New System.Drawing.Point(12, 368)
        Me.lblSENTIDO_CARTAO.Name = "lblSENTIDO_CARTAO"
        Me.lblSENTIDO_CARTAO.Text = "Leitora de cartão"
        Me.cboSENTIDO_CARTAO.Location = New System.Drawing.Point(240, 365)
        Me.cboSENTIDO_CARTAO.Name = "cboSENTIDO_CARTAO"
        Me.cboSENTIDO_CARTAO.Size = New System.Drawing.Size(200, 21)
        Me.cboSENTIDO_CARTAO.TabIndex = 13
        Me.cboSENTIDO_CARTAO.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboSENTIDO_CARTAO.Items.AddRange(New Object() {"Entrada", "Saída", "Ambos", "Desativado"})
        '
        'lblSENTIDO_TECLADO, cboSENTIDO_TECLADO
        '
        Me.lblSENTIDO_TECLADO.AutoSize = True
        Me.lblSENTIDO_TECLADO.Location = New System.Drawing.Point(12, 395)
        Me.lblSENTIDO_TECLADO.Name = "lblSENTIDO_TECLADO"
        Me.lblSENTIDO_TECLADO.Text = "Teclado"
        Me.cboSENTIDO_TECLADO.Location = New System.Drawing.Point(240, 392)
        Me.cboSENTIDO_TECLADO.Name = "cboSENTIDO_TECLADO"
        Me.cboSENTIDO_TECLADO.Size = New System.Drawing.Size(200, 21)
        Me.cboSENTIDO_TECLADO.TabIndex = 14
        Me.cboSENTIDO_TECLADO.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboSENTIDO_TECLADO.Items.AddRange(New Object() {"Entrada", "Saída", "Ambos", "Desativado"})
        '
        'lblSENTIDO_EXTERNA, cboSENTIDO_EXTERNA
        '
        Me.lblSENTIDO_EXTERNA.AutoSize = True
        Me.lblSENTIDO_EXTERNA.Location = New System.Drawing.Point(12, 422)
        Me.lblSENTIDO_EXTERNA.Name = "lblSENTIDO_EXTERNA"
        Me.lblSENTIDO_EXTERNA.Text = "Leitora externa"
        Me.cboSENTIDO_EXTERNA.Location = New System.Drawing.Point(240, 419)
        Me.cboSENTIDO_EXTERNA.Name = "cboSENTIDO_EXTERNA"
        Me.cboSENTIDO_EXTERNA.Size = New System.Drawing.Size(200, 21)
        Me.cboSENTIDO_EXTERNA.TabIndex = 15
        Me.cboSENTIDO_EXTERNA.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboSENTIDO_EXTERNA.Items.AddRange(New Object() {"Entrada", "Saída", "Ambos", "Desativado"})
        '
        'lblLOCAL_IDENTIFICACAO, cboLOCAL_IDENTIFICACAO
        '
        Me.lblLOCAL_IDENTIFICACAO.AutoSize = True
        Me.lblLOCAL_IDENTIFICACAO.Location = New System.Drawing.Point(12, 449)
        Me.lblLOCAL_IDENTIFICACAO.Name = "lblLOCAL_IDENTIFICACAO"
        Me.lblLOCAL_IDENTIFICACAO.Text = "Local da identificação"
        Me.cboLOCAL_IDENTIFICACAO.Location = New System.Drawing.Point(240, 446)
        Me.cboLOCAL_IDENTIFICACAO.Name = "cboLOCAL_IDENTIFICACAO"
        Me.cboLOCAL_IDENTIFICACAO.Size = New System.Drawing.Size(200, 21)
        Me.cboLOCAL_IDENTIFICACAO.TabIndex = 16
        Me.cboLOCAL_IDENTIFICACAO.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboLOCAL_IDENTIFICACAO.Items.AddRange(New Object() {"Servidor", "Equipamento"})
        '
        'lblMODO_MIFARE, cboMODO_MIFARE
        '
        Me.lblMODO_MIFARE.AutoSize = True
        Me.lblMODO_MIFARE.Location = New System.Drawing.Point(12, 476)
        Me.lblMODO_MIFARE.Name = "lblMODO_MIFARE"
        Me.lblMODO_MIFARE.Text = "Modo Mifare"
        Me.cboMODO_MIFARE.Location = New System.Drawing.Point(240, 473)
        Me.cboMODO_MIFARE.Name = "cboMODO_MIFARE"
        Me.cboMODO_MIFARE.Size = New System.Drawing.Size(200, 21)
        Me.cboMODO_MIFARE.TabIndex = 17
        Me.cboMODO_MIFARE.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboMODO_MIFARE.Items.AddRange(New Object() {"W 26", "LSB"})
        '
        'frmCONFIG_CONTROL_ID
        '
        Me.AcceptButton = Me.btnOK
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(246, Byte), Integer))
        Me.CancelButton = Me.btnCANCELAR
        Me.ClientSize = New System.Drawing.Size(470, 555)
        Me.Controls.Add(Me.SecPANEL1)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.btnCANCELAR)
        Me.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmCONFIG_CONTROL_ID"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Configurações ControliD"
        Me.SecPANEL1.ResumeLayout(False)
        Me.SecPANEL1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents btnOK As Galnelia.ControlsNet.secBOTAO
    Friend WithEvents btnCANCELAR As Galnelia.ControlsNet.secBOTAO
    Friend WithEvents SecPANEL1 As Galnelia.ControlsNet.secPANEL
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents lblPORTA_WEB As System.Windows.Forms.Label
    Friend WithEvents nudPORTA_WEB As System.Windows.Forms.NumericUpDown
    Friend WithEvents lblMASCARA_REDE As System.Windows.Forms.Label
    Friend WithEvents txtMASCARA_REDE As Galnelia.ControlsNet.secTEXT
    Friend WithEvents lblGATEWAY As System.Windows.Forms.Label
    Friend WithEvents txtGATEWAY As Galnelia.ControlsNet.secTEXT
    Friend WithEvents lblUSUARIO As System.Windows.Forms.Label
    Friend WithEvents txtUSUARIO As Galnelia.ControlsNet.secTEXT
    Friend WithEvents lblSENHA As System.Windows.Forms.Label
    Friend WithEvents txtSENHA As Galnelia.ControlsNet.secTEXT
    Friend WithEvents lblSENHA_MASTER As System.Windows.Forms.Label
    Friend WithEvents txtSENHA_MASTER As Galnelia.ControlsNet.secTEXT
    Friend WithEvents chkNUMERO_PROVISORIO As System.Windows.Forms.CheckBox
    Friend WithEvents chkDESATIVAR_ICMP As System.Windows.Forms.CheckBox
    Friend WithEvents lblMODELO As System.Windows.Forms.Label
    Friend WithEvents cboMODELO As System.Windows.Forms.ComboBox
    Friend WithEvents lblCONTROLE_GIRO As System.Windows.Forms.Label
    Friend WithEvents cboCONTROLE_GIRO As System.Windows.Forms.ComboBox
    Friend WithEvents lblSENTIDO_GIRO As System.Windows.Forms.Label
    Friend WithEvents cboSENTIDO_GIRO As System.Windows.Forms.ComboBox
    Friend WithEvents lblSENTIDO_BIOMETRIA As System.Windows.Forms.Label
    Friend WithEvents cboSENTIDO_BIOMETRIA As System.Windows.Forms.ComboBox
    Friend WithEvents lblSENTIDO_CARTAO As System.Windows.Forms.Label
    Friend WithEvents cboSENTIDO_CARTAO As System.Windows.Forms.ComboBox
    Friend WithEvents lblSENTIDO_TECLADO As System.Windows.Forms.Label
    Friend WithEvents cboSENTIDO_TECLADO As System.Windows.Forms.ComboBox
    Friend WithEvents lblSENTIDO_EXTERNA As System.Windows.Forms.Label
    Friend WithEvents cboSENTIDO_EXTERNA As System.Windows.Forms.ComboBox
    Friend WithEvents lblLOCAL_IDENTIFICACAO As System.Windows.Forms.Label
    Friend WithEvents cboLOCAL_IDENTIFICACAO As System.Windows.Forms.ComboBox
    Friend WithEvents lblMODO_MIFARE As System.Windows.Forms.Label
    Friend WithEvents cboMODO_MIFARE As System.Windows.Forms.ComboBox
End Class
