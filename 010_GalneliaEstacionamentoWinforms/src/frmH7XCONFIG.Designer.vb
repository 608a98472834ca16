<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmH7XCONFIG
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
        Me.lblMODO_COMUNICACAO = New System.Windows.Forms.Label()
        Me.cboMODO_COMUNICACAO = New System.Windows.Forms.ComboBox()
        Me.chkSERIAL485 = New System.Windows.Forms.CheckBox()
        Me.chkBIOMETRIA_ONLINE = New System.Windows.Forms.CheckBox()
        Me.lblPORTA_TCPIP = New System.Windows.Forms.Label()
        Me.nudPORTA_TCPIP = New System.Windows.Forms.NumericUpDown()
        Me.lblLEITOR1 = New System.Windows.Forms.Label()
        Me.nudLEITOR1 = New System.Windows.Forms.NumericUpDown()
        Me.lblLEITOR3 = New System.Windows.Forms.Label()
        Me.nudLEITOR3 = New System.Windows.Forms.NumericUpDown()
        Me.chkLIBERAR_AMBOS = New System.Windows.Forms.CheckBox()
        Me.chkLEITORAS_NDIGITAIS = New System.Windows.Forms.CheckBox()
        Me.chkAMBOS_LADOS_LEITORAS = New System.Windows.Forms.CheckBox()
        Me.chkAMBOS_LADOS_EXCETO_VISITANTES = New System.Windows.Forms.CheckBox()
        Me.lblGPRS_RESET = New System.Windows.Forms.Label()
        Me.nudGPRS_RESET = New System.Windows.Forms.NumericUpDown()
        Me.chkDESATIVAR_ICMP = New System.Windows.Forms.CheckBox()
        Me.lblTIPO_LIBERACAO_BRACO = New System.Windows.Forms.Label()
        Me.nudTIPO_LIBERACAO_BRACO = New System.Windows.Forms.NumericUpDown()
        Me.lblPROCESSO_BOTOEIRA = New System.Windows.Forms.Label()
        Me.nudPROCESSO_BOTOEIRA = New System.Windows.Forms.NumericUpDown()
        Me.lblPROCESSO_PORTA_ABERTA = New System.Windows.Forms.Label()
        Me.nudPROCESSO_PORTA_ABERTA = New System.Windows.Forms.NumericUpDown()
        Me.lblPROCESSO_PORTA_ARROMBADA = New System.Windows.Forms.Label()
        Me.nudPROCESSO_PORTA_ARROMBADA = New System.Windows.Forms.NumericUpDown()
        Me.lblPROCESSO_PORTA_FORCADA = New System.Windows.Forms.Label()
        Me.nudPROCESSO_PORTA_FORCADA = New System.Windows.Forms.NumericUpDown()
        Me.SecPANEL1.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnOK
        '
        Me.btnOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnOK.Location = New System.Drawing.Point(292, 516)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(80, 20)
        Me.btnOK.TabIndex = 1
        Me.btnOK.Text = "OK"
        Me.btnOK.UseVisualStyleBackColor = True
        '
        'btnCANCELAR
        '
        Me.btnCANCELAR.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCANCELAR.Location = New System.Drawing.Point(378, 516)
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
        Me.SecPANEL1.Controls.Add(Me.lblMODO_COMUNICACAO)
        Me.SecPANEL1.Controls.Add(Me.cboMODO_COMUNICACAO)
        Me.SecPANEL1.Controls.Add(Me.chkSERIAL485)
        Me.SecPANEL1.Controls.Add(Me.chkBIOMETRIA_ONLINE)
        Me.SecPANEL1.Controls.Add(Me.lblPORTA_TCPIP)
        Me.SecPANEL1.Controls.Add(Me.nudPORTA_TCPIP)
        Me.SecPANEL1.Controls.Add(Me.lblLEITOR1)
        Me.SecPANEL1.Controls.Add(Me.nudLEITOR1)
        Me.SecPANEL1.Controls.Add(Me.lblLEITOR3)
        Me.SecPANEL1.Controls.Add(Me.nudLEITOR3)
        Me.SecPANEL1.Controls.Add(Me.chkLIBERAR_AMBOS)
        Me.SecPANEL1.Controls.Add(Me.chkLEITORAS_NDIGITAIS)
        Me.SecPANEL1.Controls.Add(Me.chkAMBOS_LADOS_LEITORAS)
        Me.SecPANEL1.Controls.Add(Me.chkAMBOS_LADOS_EXCETO_VISITANTES)
        Me.SecPANEL1.Controls.Add(Me.lblGPRS_RESET)
        Me.SecPANEL1.Controls.Add(Me.nudGPRS_RESET)
        Me.SecPANEL1.Controls.Add(Me.chkDESATIVAR_ICMP)
        Me.SecPANEL1.Controls.Add(Me.lblTIPO_LIBERACAO_BRACO)
        Me.SecPANEL1.Controls.Add(Me.nudTIPO_LIBERACAO_BRACO)
        Me.SecPANEL1.Controls.Add(Me.lblPROCESSO_BOTOEIRA)
        Me.SecPANEL1.Controls.Add(Me.nudPROCESSO_BOTOEIRA)
        Me.SecPANEL1.Controls.Add(Me.lblPROCESSO_PORTA_ABERTA)
        Me.SecPANEL1.Controls.Add(Me.nudPROCESSO_PORTA_ABERTA)
        Me.SecPANEL1.Controls.Add(Me.lblPROCESSO_PORTA_ARROMBADA)
        Me.SecPANEL1.Controls.Add(Me.nudPROCESSO_PORTA_ARROMBADA)
        Me.SecPANEL1.Controls.Add(Me.lblPROCESSO_PORTA_FORCADA)
        Me.SecPANEL1.Controls.Add(Me.nudPROCESSO_PORTA_FORCADA)
        Me.SecPANEL1.Location = New System.Drawing.Point(12, 12)
        Me.SecPANEL1.Name = "SecPANEL1"
        Me.SecPANEL1.Size = New System.Drawing.Size(446, 495)
        Me.SecPANEL1.TabIndex = 0
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Verdana", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(12, 12)
        Me.Label1.Name = "Label1"
        Me.Label1.Text = "Configurações Henry 7x"
        '
        'lblMODO_COMUNICACAO, cboMODO_COMUNICACAO
        '
        Me.lblMODO_COMUNICACAO.AutoSize = True
        Me.lblMODO_COMUNICACAO.Location = New System.Drawing.Point(12, 48)
        Me.lblMODO_COMUNICACAO.Name = "lblMODO_COMUNICACAO"
        Me.lblMODO_COMUNICACAO.Text = "Modo de comunicação"
        Me.cboMODO_COMUNICACAO.Location = New System.Drawing.Point(240, 45)
        Me.cboMODO_COMUNICACAO.Name = "cboMODO_COMUNICACAO"
        Me.cboMODO_COMUNICACAO.Size = New System.Drawing.Size(200, 21)
        Me.cboMODO_COMUNICACAO.TabIndex = 1
        Me.cboMODO_COMUNICACAO.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboMODO_COMUNICACAO.Items.AddRange(New Object() {"Offline", "Online", "On/Off", "On/Off controlado"})
        '
        'chkSERIAL485
        '
        Me.chkSERIAL485.AutoSize = True
        Me.chkSERIAL485.Location = New System.Drawing.Point(15, 72)
        Me.chkSERIAL485.Name = "chkSERIAL485"
        Me.chkSERIAL485.TabIndex = 2
        Me.chkSERIAL485.Text = "Serial 485"
        '
        'chkBIOMETRIA_ONLINE
        '
        Me.chkBIOMETRIA_ONLINE.AutoSize = True
        Me.chkBIOMETRIA_ONLINE.Location = New System.Drawing.Point(15, 97)
        Me.chkBIOMETRIA_ONLINE.Name = "chkBIOMETRIA_ONLINE"
        Me.chkBIOMETRIA_ONLINE.TabIndex = 3
        Me.chkBIOMETRIA_ONLINE.Text = "Biometria online"
        '
        'lblPORTA_TCPIP, nudPORTA_TCPIP
        '
        Me.lblPORTA_TCPIP.AutoSize = True
        Me.lblPORTA_TCPIP.Location = New System.Drawing.Point(12, 125)
        Me.lblPORTA_TCPIP.Name = "lblPORTA_TCPIP"
        Me.lblPORTA_TCPIP.Text = "Porta TCP/IP"
        Me.nudPORTA_TCPIP.Location = New System.Drawing.Point(240, 122)
        Me.nudPORTA_TCPIP.Name = "nudPORTA_TCPIP"
        Me.nudPORTA_TCPIP.Size = New System.Drawing.Size(120, 21)
        Me.nudPORTA_TCPIP.TabIndex = 4
        Me.nudPORTA_TCPIP.Maximum = New Decimal(New Integer() {65535, 0, 0, 0})
        '
        'lblLEITOR1, nudLEITOR1
        '
        Me.lblLEITOR1.AutoSize = True
        Me.lblLEITOR1.Location = New System.Drawing.Point(12, 152)
        Me.lblLEITOR1.Name = "lblLEITOR1"
        Me.lblLEITOR1.Text = "Leitor 1"
        Me.nudLEITOR1.Location = New System.Drawing.Point(240, 149)
        Me.nudLEITOR1.Name = "nudLEITOR1"
        Me.nudLEITOR1.Size = New System.Drawing.Size(120, 21)
        Me.nudLEITOR1.TabIndex = 5
        Me.nudLEITOR1.Maximum = New Decimal(New Integer() {255, 0, 0, 0})
        '
        'lblLEITOR3, nudLEITOR3
        '
        Me.lblLEITOR3.AutoSize = True
        Me.lblLEITOR3.Location = New System.Drawing.Point(12, 179)
        Me.lblLEITOR3.Name = "lblLEITOR3"
        Me.lblLEITOR3.Text = "Leitor 3"
        Me.nudLEITOR3.Location = New System.Drawing.Point(240, 176)
        Me.nudLEITOR3.Name = "nudLEITOR3"
        Me.nudLEITOR3.Size = New System.Drawing.Size(120, 21)
        Me.nudLEITOR3.TabIndex = 6
        Me.nudLEITOR3.Maximum = New Decimal(New Integer() {255, 0, 0, 0})
        '
        'chkLIBERAR_AMBOS
        '
        Me.chkLIBERAR_AMBOS.AutoSize = True
        Me.chkLIBERAR_AMBOS.Location = New System.Drawing.Point(15, 203)
        Me.chkLIBERAR_AMBOS.Name = "chkLIBERAR_AMBOS"
        Me.chkLIBERAR_AMBOS.TabIndex = 7
        Me.chkLIBERAR_AMBOS.Text = "Liberar ambos os lados"
        '
        'chkLEITORAS_NDIGITAIS
        '
        Me.chkLEITORAS_NDIGITAIS.AutoSize = True
        Me.chkLEITORAS_NDIGITAIS.Location = New System.Drawing.Point(15, 228)
        Me.chkLEITORAS_NDIGITAIS.Name = "chkLEITORAS_NDIGITAIS"
        Me.chkLEITORAS_NDIGITAIS.TabIndex = 8
        Me.chkLEITORAS_NDIGITAIS.Text = "Leitoras com número das digitais"
        '
        'chkAMBOS_LADOS_LEITORAS
        '
        Me.chkAMBOS_LADOS_LEITORAS.AutoSize = True
        Me.chkAMBOS_LADOS_LEITORAS.Location = New System.Drawing.Point(15, 253)
        Me.chkAMBOS_LADOS_LEITORAS.Name = "chkAMBOS_LADOS_LEITORAS"
        Me.chkAMBOS_LADOS_LEITORAS.TabIndex = 9
        Me.chkAMBOS_LADOS_LEITORAS.Text = "Ambos os lados nas leitoras"
        '
        'chkAMBOS_LADOS_EXCETO_VISITANTES
        '
        Me.chkAMBOS_LADOS_EXCETO_VISITANTES.AutoSize = True
        Me.chkAMBOS_LADOS_EXCETO_VISITANTES.Location = New System.Drawing.Point(15, 278)
        Me.chkAMBOS_LADOS_EXCETO_VISITANTES.Name = "chkAMBOS_LADOS_EXCETO_VISITANTES"
        Me.chkAMBOS_LADOS_EXCETO_VISITANTES.TabIndex = 10
        Me.chkAMBOS_LADOS_EXCETO_VISITANTES.Text = "Ambos os lados exceto visitantes"
        '
        'lblGPRS_RESET, nudGPRS_RESET
        '
        Me.lblGPRS_RESET.AutoSize = True
        Me.lblGPRS_RESET.Location = New System.Drawing.Point(12, 306)
        Me.lblGPRS_RESET.Name = "lblGPRS_RESET"
        Me.lblGPRS_RESET.Text = "Reiniciar conexão GPRS (minutos)"
        Me.nudGPRS_RESET.Location = New System.Drawing.Point(240, 303)
        Me.nudGPRS_RESET.Name = "nudGPRS_RESET"
        Me.nudGPRS_RESET.Size = New System.Drawing.Size(120, 21)
        Me.nudGPRS_RESET.TabIndex = 11
        Me.nudGPRS_RESET.Maximum = New Decimal(New Integer() {9999, 0, 0, 0})
        '
        'chkDESATIVAR_ICMP
        '
        Me.chkDESATIVAR_ICMP.AutoSize = True
        Me.chkDESATIVAR_ICMP.Location = New System.Drawing.Point(15, 330)
        Me.chkDESATIVAR_ICMP.Name = "chkDESATIVAR_ICMP"
        Me.chkDESATIVAR_ICMP.TabIndex = 12
        Me.chkDESATIVAR_ICMP.Text = "Desativar ICMP"
        '
        'lblTIPO_LIBERACAO_BRACO, nudTIPO_LIBERACAO_BRACO
        '
        Me.lblTIPO_LIBERACAO_BRACO.AutoSize = True
        Me.lblTIPO_LIBERACAO_BRACO.Location = New System.Drawing.Point(12, 358)
        Me.lblTIPO_LIBERACAO_BRACO.Name = "lblTIPO_LIBERACAO_BRACO"
        Me.lblTIPO_LIBERACAO_BRACO.Text = "Tipo de liberação do braço"
        Me.nudTIPO_LIBERACAO_BRACO.Location = New System.Drawing.Point(240, 355)
        Me.nudTIPO_LIBERACAO_BRACO.Name = "nudTIPO_LIBERACAO_BRACO"
        Me.nudTIPO_LIBERACAO_BRACO.Size = New System.Drawing.Size(120, 21)
        Me.nudTIPO_LIBERACAO_BRACO.TabIndex = 13
        Me.nudTIPO_LIBERACAO_BRACO.Maximum = New Decimal(New Integer() {255, 0, 0, 0})
        '
        'lblPROCESSO_BOTOEIRA, nudPROCESSO_BOTOEIRA
        '
        Me.lblPROCESSO_BOTOEIRA.AutoSize = True
        Me.lblPROCESSO_BOTOEIRA.Location = New System.Drawing.Point(12, 385)
        Me.lblPROCESSO_BOTOEIRA.Name = "lblPROCESSO_BOTOEIRA"
        Me.lblPROCESSO_BOTOEIRA.Text = "Processo da botoeira (id)"
        Me.nudPROCESSO_BOTOEIRA.Location = New System.Drawing.Point(240, 382)
        Me.nudPROCESSO_BOTOEIRA.Name = "nudPROCESSO_BOTOEIRA"
        Me.nudPROCESSO_BOTOEIRA.Size = New System.Drawing.Size(120, 21)
        Me.nudPROCESSO_BOTOEIRA.TabIndex = 14
        Me.nudPROCESSO_BOTOEIRA.Maximum = New Decimal(New Integer() {999999, 0, 0, 0})
        '
        'lblPROCESSO_PORTA_ABERTA, nudPROCESSO_PORTA_ABERTA
        '
        Me.lblPROCESSO_PORTA_ABERTA.AutoSize = True
        Me.lblPROCESSO_PORTA_ABERTA.Location = New System.Drawing.Point(12, 412)
        Me.lblPROCESSO_PORTA_ABERTA.Name = "lblPROCESSO_PORTA_ABERTA"
        Me.lblPROCESSO_PORTA_ABERTA.Text = "Processo porta aberta (id)"
        Me.nudPROCESSO_PORTA_ABERTA.Location = New System.Drawing.Point(240, 409)
        Me.nudPROCESSO_PORTA_ABERTA.Name = "nudPROCESSO_PORTA_ABERTA"
        Me.nudPROCESSO_PORTA_ABERTA.Size = New System.Drawing.Size(120, 21)
        Me.nudPROCESSO_PORTA_ABERTA.TabIndex = 15
        Me.nudPROCESSO_PORTA_ABERTA.Maximum = New Decimal(New Integer() {999999, 0, 0, 0})
        '
        'lblPROCESSO_PORTA_ARROMBADA, nudPROCESSO_PORTA_ARROMBADA
        '
        Me.lblPROCESSO_PORTA_ARROMBADA.AutoSize = True
        Me.lblPROCESSO_PORTA_ARROMBADA.Location = New System.Drawing.Point(12, 439)
        Me.lblPROCESSO_PORTA_ARROMBADA.Name = "lblPROCESSO_PORTA_ARROMBADA"
        Me.lblPROCESSO_PORTA_ARROMBADA.Text = "Processo porta arrombada (id)"
        Me.nudPROCESSO_PORTA_ARROMBADA.Location = New System.Drawing.Point(240, 436)
        Me.nudPROCESSO_PORTA_ARROMBADA.Name = "nudPROCESSO_PORTA_ARROMBADA"
        Me.nudPROCESSO_PORTA_ARROMBADA.Size = New System.Drawing.Size(120, 21)
        Me.nudPROCESSO_PORTA_ARROMBADA.TabIndex = 16
        Me.nudPROCESSO_PORTA_ARROMBADA.Maximum = New Decimal(New Integer() {999999, 0, 0, 0})
        '
        'lblPROCESSO_PORTA_FORCADA, nudPROCESSO_PORTA_FORCADA
        '
        Me.lblPROCESSO_PORTA_FORCADA.AutoSize = True
        Me.lblPROCESSO_PORTA_FORCADA.Location = New System.Drawing.Point(12, 466)
        Me.lblPROCESSO_PORTA_FORCADA.Name = "lblPROCESSO_PORTA_FORCADA"
        Me.lblPROCESSO_PORTA_FORCADA.Text = "Processo porta forçada (id)"
        Me.nudPROCESSO_PORTA_FORCADA.Location = New System.Drawing.Point(240, 463)
        Me.nudPROCESSO_PORTA_FORCADA.Name = "nudPROCESSO_PORTA_FORCADA"
        Me.nudPROCESSO_PORTA_FORCADA.Size = New System.Drawing.Size(120, 21)
        Me.nudPROCESSO_PORTA_FORCADA.TabIndex = 17
        Me.nudPROCESSO_PORTA_FORCADA.Maximum = New Decimal(New Integer() {999999, 0, 0, 0})
        '
        'frmH7XCONFIG
        '
        Me.AcceptButton = Me.btnOK
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(246, Byte), Integer))
        Me.CancelButton = Me.btnCANCELAR
        Me.ClientSize = New System.Drawing.Size(470, 545)
        Me.Controls.Add(Me.SecPANEL1)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.btnCANCELAR)
        Me.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmH7XCONFIG"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Configurações Henry 7x"
        Me.SecPANEL1.ResumeLayout(False)
        Me.SecPANEL1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents btnOK As Galnelia.ControlsNet.secBOTAO
    Friend WithEvents btnCANCELAR As Galnelia.ControlsNet.secBOTAO
    Friend WithEvents SecPANEL1 As Galnelia.ControlsNet.secPANEL
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents lblMODO_COMUNICACAO As System.Windows.Forms.Label
    Friend WithEvents cboMODO_COMUNICACAO As System.Windows.Forms.ComboBox
    Friend WithEvents chkSERIAL485 As System.Windows.Forms.CheckBox
    Friend WithEvents chkBIOMETRIA_ONLINE As System.Windows.Forms.CheckBox
    Friend WithEvents lblPORTA_TCPIP As System.Windows.Forms.Label
    Friend WithEvents nudPORTA_TCPIP As System.Windows.Forms.NumericUpDown
    Friend WithEvents lblLEITOR1 As System.Windows.Forms.Label
    Friend WithEvents nudLEITOR1 As System.Windows.Forms.NumericUpDown
    Friend WithEvents lblLEITOR3 As System.Windows.Forms.Label
    Friend WithEvents nudLEITOR3 As System.Windows.Forms.NumericUpDown
    Friend WithEvents chkLIBERAR_AMBOS As System.Windows.Forms.CheckBox
    Friend WithEvents chkLEITORAS_NDIGITAIS As System.Windows.Forms.CheckBox
    Friend WithEvents chkAMBOS_LADOS_LEITORAS As System.Windows.Forms.CheckBox
    Friend WithEvents chkAMBOS_LADOS_EXCETO_VISITANTES As System.Windows.Forms.CheckBox
    Friend WithEvents lblGPRS_RESET As System.Windows.Forms.Label
    Friend WithEvents nudGPRS_RESET As System.Windows.Forms.NumericUpDown
    Friend WithEvents chkDESATIVAR_ICMP As System.Windows.Forms.CheckBox
    Friend WithEvents lblTIPO_LIBERACAO_BRACO As System.Windows.Forms.Label
    Friend WithEvents nudTIPO_LIBERACAO_BRACO As System.Windows.Forms.NumericUpDown
    Friend WithEvents lblPROCESSO_BOTOEIRA As System.Windows.Forms.Label
    Friend WithEvents nudPROCESSO_BOTOEIRA As System.Windows.Forms.NumericUpDown
    Friend WithEvents lblPROCESSO_PORTA_ABERTA As System.Windows.Forms.Label
    Friend WithEvents nudPROCESSO_PORTA_ABERTA As System.Windows.Forms.NumericUpDown
    Friend WithEvents lblPROCESSO_PORTA_ARROMBADA As System.Windows.Forms.Label
    Friend WithEvents nudPROCESSO_PORTA_ARROMBADA As System.Windows.Forms.NumericUpDown
    Friend WithEvents lblPROCESSO_PORTA_FORCADA As System.Windows.Forms.Label
    Friend WithEvents nudPROCESSO_PORTA_FORCADA As System.Windows.Forms.NumericUpDown
End Class
