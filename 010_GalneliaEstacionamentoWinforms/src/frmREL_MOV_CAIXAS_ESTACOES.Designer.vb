<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmREL_MOV_CAIXAS_ESTACOES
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
        Me.lblESTACAO = New System.Windows.Forms.Label()
        Me.cboESTACAO = New Galnelia.ControlsNet.secCOMBOBOX()
        Me.lblPERIODO = New System.Windows.Forms.Label()
        Me.mskDATA_INI = New Galnelia.ControlsNet.secMASKED()
        Me.btnDATA_INI = New Galnelia.ControlsNet.secFLATBOTAO()
        Me.lblATE = New System.Windows.Forms.Label()
        Me.mskDATA_FIM = New Galnelia.ControlsNet.secMASKED()
        Me.btnDATA_FIM = New Galnelia.ControlsNet.secFLATBOTAO()
        Me.chkDESDE_ABERTURA = New System.Windows.Forms.CheckBox()
        Me.lblUSUARIO = New System.Windows.Forms.Label()
        Me.cboUSUARIO = New Galnelia.ControlsNet.secCOMBOBOX()
        Me.lblCONVENIO = New System.Windows.Forms.Label()
        Me.cboCONVENIO = New Galnelia.ControlsNet.secCOMBOBOX()
        Me.lblTIPO_RELATORIO = New System.Windows.Forms.Label()
        Me.cboTIPO_RELATORIO = New Galnelia.ControlsNet.secCOMBOBOX()
        Me.lblTIPO_PAGAMENTO = New System.Windows.Forms.Label()
        Me.cboTIPO_PAGAMENTO = New Galnelia.ControlsNet.secCOMBOBOX()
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
        Me.lblSTATUS.Text = "Movimentação de Caixas"
        Me.SecPANEL1.BackColor = System.Drawing.Color.White
        Me.SecPANEL1.Controls.Add(Me.lblESTACAO)
        Me.SecPANEL1.Controls.Add(Me.cboESTACAO)
        Me.SecPANEL1.Controls.Add(Me.lblPERIODO)
        Me.SecPANEL1.Controls.Add(Me.mskDATA_INI)
        Me.SecPANEL1.Controls.Add(Me.btnDATA_INI)
        Me.SecPANEL1.Controls.Add(Me.lblATE)
        Me.SecPANEL1.Controls.Add(Me.mskDATA_FIM)
        Me.SecPANEL1.Controls.Add(Me.btnDATA_FIM)
        Me.SecPANEL1.Controls.Add(Me.chkDESDE_ABERTURA)
        Me.SecPANEL1.Controls.Add(Me.lblUSUARIO)
        Me.SecPANEL1.Controls.Add(Me.cboUSUARIO)
        Me.SecPANEL1.Controls.Add(Me.lblCONVENIO)
        Me.SecPANEL1.Controls.Add(Me.cboCONVENIO)
        Me.SecPANEL1.Controls.Add(Me.lblTIPO_RELATORIO)
        Me.SecPANEL1.Controls.Add(Me.cboTIPO_RELATORIO)
        Me.SecPANEL1.Controls.Add(Me.lblTIPO_PAGAMENTO)
        Me.SecPANEL1.Controls.Add(Me.cboTIPO_PAGAMENTO)
        Me.SecPANEL1.Location = New System.Drawing.Point(12, 55)
        Me.SecPANEL1.Size = New System.Drawing.Size(440, 204)
        Me.SecPANEL1.Name = "SecPANEL1"
        Me.lblESTACAO.Location = New System.Drawing.Point(15, 19)
        Me.lblESTACAO.Name = "lblESTACAO"
        Me.lblESTACAO.AutoSize = True
        Me.lblESTACAO.Text = "Estação"
        Me.cboESTACAO.Location = New System.Drawing.Point(150, 15)
        Me.cboESTACAO.Name = "cboESTACAO"
        Me.cboESTACAO.Size = New System.Drawing.Size(260, 21)
        Me.cboESTACAO.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboESTACAO.TabIndex = 0
        Me.lblPERIODO.Location = New System.Drawing.Point(15, 46)
        Me.lblPERIODO.Name = "lblPERIODO"
        Me.lblPERIODO.AutoSize = True
        Me.lblPERIODO.Text = "Período"
        Me.mskDATA_INI.Location = New System.Drawing.Point(150, 42)
        Me.mskDATA_INI.Name = "mskDATA_INI"
        Me.mskDATA_INI.Size = New System.Drawing.Size(74, 21)
        Me.mskDATA_INI.Mask = "##/##/####"
        Me.mskDATA_INI.TextMaskFormat = System.Windows.Forms.MaskFormat.IncludePromptAndLiterals
        Me.mskDATA_INI.TabIndex = 1
        Me.btnDATA_INI.Location = New System.Drawing.Point(227, 42)
        Me.btnDATA_INI.Name = "btnDATA_INI"
        Me.btnDATA_INI.Size = New System.Drawing.Size(21, 21)
        Me.btnDATA_INI.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnDATA_INI.FlatAppearance.BorderSize = 0
        Me.btnDATA_INI.BackgroundImage = My.Resources.Resources.btCAL
        Me.btnDATA_INI.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.btnDATA_INI.TabStop = False
        Me.lblATE.Location = New System.Drawing.Point(254, 46)
        Me.lblATE.Name = "lblATE"
        Me.lblATE.AutoSize = True
        Me.lblATE.Text = "até"
        Me.mskDATA_FIM.Location = New System.Drawing.Point(282, 42)
        Me.mskDATA_FIM.Name = "mskDATA_FIM"
        Me.mskDATA_FIM.Size = New System.Drawing.Size(74, 21)
        Me.mskDATA_FIM.Mask = "##/##/####"
        Me.mskDATA_FIM.TextMaskFormat = System.Windows.Forms.MaskFormat.IncludePromptAndLiterals
        Me.mskDATA_FIM.TabIndex = 2
        Me.btnDATA_FIM.Location = New System.Drawing.Point(359, 42)
        Me.btnDATA_FIM.Name = "btnDATA_FIM"
        Me.btnDATA_FIM.Size = New System.Drawing.Size(21, 21)
        Me.btnDATA_FIM.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnDATA_FIM.FlatAppearance.BorderSize = 0
        Me.btnDATA_FIM.BackgroundImage = My.Resources.Resources.btCAL
        Me.btnDATA_FIM.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.btnDATA_FIM.TabStop = False
        Me.chkDESDE_ABERTURA.Location = New System.Drawing.Point(15, 71)
        Me.chkDESDE_ABERTURA.Name = "chkDESDE_ABERTURA"
        Me.chkDESDE_ABERTURA.AutoSize = True
        Me.chkDESDE_ABERTURA.Text = "Desde a última abertura de caixa"
        Me.chkDESDE_ABERTURA.TabIndex = 3
        Me.lblUSUARIO.Location = New System.Drawing.Point(15, 100)
        Me.lblUSUARIO.Name = "lblUSUARIO"
        Me.lblUSUARIO.AutoSize = True
        Me.lblUSUARIO.Text = "Usuário"
        Me.cboUSUARIO.Location = New System.Drawing.Point(150, 96)
        Me.cboUSUARIO.Name = "cboUSUARIO"
        Me.cboUSUARIO.Size = New System.Drawing.Size(260, 21)
        Me.cboUSUARIO.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboUSUARIO.TabIndex = 4
        Me.lblCONVENIO.Location = New System.Drawing.Point(15, 127)
        Me.lblCONVENIO.Name = "lblCONVENIO"
        Me.lblCONVENIO.AutoSize = True
        Me.lblCONVENIO.Text = "Convênio"
        Me.cboCONVENIO.Location = New System.Drawing.Point(150, 123)
        Me.cboCONVENIO.Name = "cboCONVENIO"
        Me.cboCONVENIO.Size = New System.Drawing.Size(260, 21)
        Me.cboCONVENIO.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboCONVENIO.TabIndex = 5
        Me.lblTIPO_RELATORIO.Location = New System.Drawing.Point(15, 154)
        Me.lblTIPO_RELATORIO.Name = "lblTIPO_RELATORIO"
        Me.lblTIPO_RELATORIO.AutoSize = True
        Me.lblTIPO_RELATORIO.Text = "Tipo de relatório"
        Me.cboTIPO_RELATORIO.Location = New System.Drawing.Point(150, 150)
        Me.cboTIPO_RELATORIO.Name = "cboTIPO_RELATORIO"
        Me.cboTIPO_RELATORIO.Size = New System.Drawing.Size(260, 21)
        Me.cboTIPO_RELATORIO.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboTIPO_RELATORIO.TabIndex = 6
        Me.lblTIPO_PAGAMENTO.Location = New System.Drawing.Point(15, 181)
        Me.lblTIPO_PAGAMENTO.Name = "lblTIPO_PAGAMENTO"
        Me.lblTIPO_PAGAMENTO.AutoSize = True
        Me.lblTIPO_PAGAMENTO.Text = "Tipo de pagamento"
        Me.cboTIPO_PAGAMENTO.Location = New System.Drawing.Point(150, 177)
        Me.cboTIPO_PAGAMENTO.Name = "cboTIPO_PAGAMENTO"
        Me.cboTIPO_PAGAMENTO.Size = New System.Drawing.Size(260, 21)
        Me.cboTIPO_PAGAMENTO.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboTIPO_PAGAMENTO.TabIndex = 7
        Me.btnOK.Location = New System.Drawing.Point(12, 269)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(84, 20)
        Me.btnOK.Text = "OK"
        Me.btnOK.TabIndex = 8
        Me.btnCANCELAR.Location = New System.Drawing.Point(102, 269)
        Me.btnCANCELAR.Name = "btnCANCELAR"
        Me.btnCANCELAR.Size = New System.Drawing.Size(84, 20)
        Me.btnCANCELAR.Text = "Fechar"
        Me.btnCANCELAR.TabIndex = 9
        Me.mc.Location = New System.Drawing.Point(150, 80)
        Me.mc.Name = "mc"
        Me.mc.Visible = False
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(246, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(464, 301)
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
        Me.Name = "frmREL_MOV_CAIXAS_ESTACOES"
        Me.Text = "Movimentação de Caixas"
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
    Friend WithEvents lblESTACAO As System.Windows.Forms.Label
    Friend WithEvents cboESTACAO As Galnelia.ControlsNet.secCOMBOBOX
    Friend WithEvents lblPERIODO As System.Windows.Forms.Label
    Friend WithEvents mskDATA_INI As Galnelia.ControlsNet.secMASKED
    Friend WithEvents btnDATA_INI As Galnelia.ControlsNet.secFLATBOTAO
    Friend WithEvents lblATE As System.Windows.Forms.Label
    Friend WithEvents mskDATA_FIM As Galnelia.ControlsNet.secMASKED
    Friend WithEvents btnDATA_FIM As Galnelia.ControlsNet.secFLATBOTAO
    Friend WithEvents chkDESDE_ABERTURA As System.Windows.Forms.CheckBox
    Friend WithEvents lblUSUARIO As System.Windows.Forms.Label
    Friend WithEvents cboUSUARIO As Galnelia.ControlsNet.secCOMBOBOX
    Friend WithEvents lblCONVENIO As System.Windows.Forms.Label
    Friend WithEvents cboCONVENIO As Galnelia.ControlsNet.secCOMBOBOX
    Friend WithEvents lblTIPO_RELATORIO As System.Windows.Forms.Label
    Friend WithEvents cboTIPO_RELATORIO As Galnelia.ControlsNet.secCOMBOBOX
    Friend WithEvents lblTIPO_PAGAMENTO As System.Windows.Forms.Label
    Friend WithEvents cboTIPO_PAGAMENTO As Galnelia.ControlsNet.secCOMBOBOX
    Friend WithEvents ToolTip As System.Windows.Forms.ToolTip
End Class
