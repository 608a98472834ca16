<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmREL_OCORRENCIAS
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
        Me.lblPERIODO = New System.Windows.Forms.Label()
        Me.mskDATA_INI = New Galnelia.ControlsNet.secMASKED()
        Me.btnDATA_INI = New Galnelia.ControlsNet.secFLATBOTAO()
        Me.lblATE = New System.Windows.Forms.Label()
        Me.mskDATA_FIM = New Galnelia.ControlsNet.secMASKED()
        Me.btnDATA_FIM = New Galnelia.ControlsNet.secFLATBOTAO()
        Me.lblVIGILANTE = New System.Windows.Forms.Label()
        Me.txtVIGILANTE = New Galnelia.ControlsNet.secTEXT()
        Me.btnPROC_VIGILANTE = New Galnelia.ControlsNet.secFLATBOTAO()
        Me.btnREMOVER_VIGILANTE = New Galnelia.ControlsNet.secFLATBOTAO()
        Me.lblLOCAL = New System.Windows.Forms.Label()
        Me.cboLOCAL = New Galnelia.ControlsNet.secCOMBOBOX()
        Me.lblTIPO_OCORRENCIA = New System.Windows.Forms.Label()
        Me.cboTIPO_OCORRENCIA = New Galnelia.ControlsNet.secCOMBOBOX()
        Me.lblTIPO_RELATORIO = New System.Windows.Forms.Label()
        Me.cboTIPO_RELATORIO = New Galnelia.ControlsNet.secCOMBOBOX()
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
        Me.lblSTATUS.Text = "Ocorrências"
        Me.SecPANEL1.BackColor = System.Drawing.Color.White
        Me.SecPANEL1.Controls.Add(Me.lblPERIODO)
        Me.SecPANEL1.Controls.Add(Me.mskDATA_INI)
        Me.SecPANEL1.Controls.Add(Me.btnDATA_INI)
        Me.SecPANEL1.Controls.Add(Me.lblATE)
        Me.SecPANEL1.Controls.Add(Me.mskDATA_FIM)
        Me.SecPANEL1.Controls.Add(Me.btnDATA_FIM)
        Me.SecPANEL1.Controls.Add(Me.lblVIGILANTE)
        Me.SecPANEL1.Controls.Add(Me.txtVIGILANTE)
        Me.SecPANEL1.Controls.Add(Me.btnPROC_VIGILANTE)
        Me.SecPANEL1.Controls.Add(Me.btnREMOVER_VIGILANTE)
        Me.SecPANEL1.Controls.Add(Me.lblLOCAL)
        Me.SecPANEL1.Controls.Add(Me.cboLOCAL)
        Me.SecPANEL1.Controls.Add(Me.lblTIPO_OCORRENCIA)
        Me.SecPANEL1.Controls.Add(Me.cboTIPO_OCORRENCIA)
        Me.SecPANEL1.Controls.Add(Me.lblTIPO_RELATORIO)
        Me.SecPANEL1.Controls.Add(Me.cboTIPO_RELATORIO)
        Me.SecPANEL1.Location = New System.Drawing.Point(12, 55)
        Me.SecPANEL1.Size = New System.Drawing.Size(440, 150)
        Me.SecPANEL1.Name = "SecPANEL1"
        Me.lblPERIODO.Location = New System.Drawing.Point(15, 19)
        Me.lblPERIODO.Name = "lblPERIODO"
        Me.lblPERIODO.AutoSize = True
        Me.lblPERIODO.Text = "Período"
        Me.mskDATA_INI.Location = New System.Drawing.Point(150, 15)
        Me.mskDATA_INI.Name = "mskDATA_INI"
        Me.mskDATA_INI.Size = New System.Drawing.Size(74, 21)
        Me.mskDATA_INI.Mask = "##/##/####"
        Me.mskDATA_INI.TextMaskFormat = System.Windows.Forms.MaskFormat.IncludePromptAndLiterals
        Me.mskDATA_INI.TabIndex = 0
        Me.btnDATA_INI.Location = New System.Drawing.Point(227, 15)
        Me.btnDATA_INI.Name = "btnDATA_INI"
        Me.btnDATA_INI.Size = New System.Drawing.Size(21, 21)
        Me.btnDATA_INI.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnDATA_INI.FlatAppearance.BorderSize = 0
        Me.btnDATA_INI.BackgroundImage = My.Resources.Resources.btCAL
        Me.btnDATA_INI.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.btnDATA_INI.TabStop = False
        Me.lblATE.Location = New System.Drawing.Point(254, 19)
        Me.lblATE.Name = "lblATE"
        Me.lblATE.AutoSize = True
        Me.lblATE.Text = "até"
        Me.mskDATA_FIM.Location = New System.Drawing.Point(282, 15)
        Me.mskDATA_FIM.Name = "mskDATA_FIM"
        Me.mskDATA_FIM.Size = New System.Drawing.Size(74, 21)
        Me.mskDATA_FIM.Mask = "##/##/####"
        Me.mskDATA_FIM.TextMaskFormat = System.Windows.Forms.MaskFormat.IncludePromptAndLiterals
        Me.mskDATA_FIM.TabIndex = 1
        Me.btnDATA_FIM.Location = New System.Drawing.Point(359, 15)
        Me.btnDATA_FIM.Name = "btnDATA_FIM"
        Me.btnDATA_FIM.Size = New System.Drawing.Size(21, 21)
        Me.btnDATA_FIM.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnDATA_FIM.FlatAppearance.BorderSize = 0
        Me.btnDATA_FIM.BackgroundImage = My.Resources.Resources.btCAL
        Me.btnDATA_FIM.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.btnDATA_FIM.TabStop = False
        Me.lblVIGILANTE.Location = New System.Drawing.Point(15, 46)
        Me.lblVIGILANTE.Name = "lblVIGILANTE"
        Me.lblVIGILANTE.AutoSize = True
        Me.lblVIGILANTE.Text = "Vigilante"
        Me.txtVIGILANTE.Location = New System.Drawing.Point(150, 42)
        Me.txtVIGILANTE.Name = "txtVIGILANTE"
        Me.txtVIGILANTE.Size = New System.Drawing.Size(230, 21)
        Me.txtVIGILANTE.Enabled = False
        Me.txtVIGILANTE.BackColor = System.Drawing.Color.WhiteSmoke
        Me.txtVIGILANTE.TabIndex = 2
        Me.btnPROC_VIGILANTE.Location = New System.Drawing.Point(383, 42)
        Me.btnPROC_VIGILANTE.Name = "btnPROC_VIGILANTE"
        Me.btnPROC_VIGILANTE.Size = New System.Drawing.Size(21, 21)
        Me.btnPROC_VIGILANTE.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnPROC_VIGILANTE.FlatAppearance.BorderSize = 0
        Me.btnPROC_VIGILANTE.BackgroundImage = My.Resources.Resources.btPROCURAR
        Me.btnPROC_VIGILANTE.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.btnPROC_VIGILANTE.TabStop = False
        Me.ToolTip.SetToolTip(Me.btnPROC_VIGILANTE, "Localizar pessoa")
        Me.btnREMOVER_VIGILANTE.Location = New System.Drawing.Point(407, 42)
        Me.btnREMOVER_VIGILANTE.Name = "btnREMOVER_VIGILANTE"
        Me.btnREMOVER_VIGILANTE.Size = New System.Drawing.Size(21, 21)
        Me.btnREMOVER_VIGILANTE.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnREMOVER_VIGILANTE.FlatAppearance.BorderSize = 0
        Me.btnREMOVER_VIGILANTE.BackgroundImage = My.Resources.Resources.btLIIMPAR
        Me.btnREMOVER_VIGILANTE.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.btnREMOVER_VIGILANTE.TabStop = False
        Me.ToolTip.SetToolTip(Me.btnREMOVER_VIGILANTE, "Limpar")
        Me.lblLOCAL.Location = New System.Drawing.Point(15, 73)
        Me.lblLOCAL.Name = "lblLOCAL"
        Me.lblLOCAL.AutoSize = True
        Me.lblLOCAL.Text = "Local"
        Me.cboLOCAL.Location = New System.Drawing.Point(150, 69)
        Me.cboLOCAL.Name = "cboLOCAL"
        Me.cboLOCAL.Size = New System.Drawing.Size(260, 21)
        Me.cboLOCAL.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboLOCAL.TabIndex = 3
        Me.lblTIPO_OCORRENCIA.Location = New System.Drawing.Point(15, 100)
        Me.lblTIPO_OCORRENCIA.Name = "lblTIPO_OCORRENCIA"
        Me.lblTIPO_OCORRENCIA.AutoSize = True
        Me.lblTIPO_OCORRENCIA.Text = "Tipo de ocorrência"
        Me.cboTIPO_OCORRENCIA.Location = New System.Drawing.Point(150, 96)
        Me.cboTIPO_OCORRENCIA.Name = "cboTIPO_OCORRENCIA"
        Me.cboTIPO_OCORRENCIA.Size = New System.Drawing.Size(260, 21)
        Me.cboTIPO_OCORRENCIA.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboTIPO_OCORRENCIA.TabIndex = 4
        Me.lblTIPO_RELATORIO.Location = New System.Drawing.Point(15, 127)
        Me.lblTIPO_RELATORIO.Name = "lblTIPO_RELATORIO"
        Me.lblTIPO_RELATORIO.AutoSize = True
        Me.lblTIPO_RELATORIO.Text = "Tipo de relatório"
        Me.cboTIPO_RELATORIO.Location = New System.Drawing.Point(150, 123)
        Me.cboTIPO_RELATORIO.Name = "cboTIPO_RELATORIO"
        Me.cboTIPO_RELATORIO.Size = New System.Drawing.Size(150, 21)
        Me.cboTIPO_RELATORIO.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboTIPO_RELATORIO.TabIndex = 5
        Me.btnOK.Location = New System.Drawing.Point(12, 215)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(84, 20)
        Me.btnOK.Text = "OK"
        Me.btnOK.TabIndex = 6
        Me.btnCANCELAR.Location = New System.Drawing.Point(102, 215)
        Me.btnCANCELAR.Name = "btnCANCELAR"
        Me.btnCANCELAR.Size = New System.Drawing.Size(84, 20)
        Me.btnCANCELAR.Text = "Fechar"
        Me.btnCANCELAR.TabIndex = 7
        Me.mc.Location = New System.Drawing.Point(150, 80)
        Me.mc.Name = "mc"
        Me.mc.Visible = False
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(246, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(464, 247)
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
        Me.Name = "frmREL_OCORRENCIAS"
        Me.Text = "Ocorrências"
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
    Friend WithEvents lblPERIODO As System.Windows.Forms.Label
    Friend WithEvents mskDATA_INI As Galnelia.ControlsNet.secMASKED
    Friend WithEvents btnDATA_INI As Galnelia.ControlsNet.secFLATBOTAO
    Friend WithEvents lblATE As System.Windows.Forms.Label
    Friend WithEvents mskDATA_FIM As Galnelia.ControlsNet.secMASKED
    Friend WithEvents btnDATA_FIM As Galnelia.ControlsNet.secFLATBOTAO
    Friend WithEvents lblVIGILANTE As System.Windows.Forms.Label
    Friend WithEvents txtVIGILANTE As Galnelia.ControlsNet.secTEXT
    Friend WithEvents btnPROC_VIGILANTE As Galnelia.ControlsNet.secFLATBOTAO
    Friend WithEvents btnREMOVER_VIGILANTE As Galnelia.ControlsNet.secFLATBOTAO
    Friend WithEvents lblLOCAL As System.Windows.Forms.Label
    Friend WithEvents cboLOCAL As Galnelia.ControlsNet.secCOMBOBOX
    Friend WithEvents lblTIPO_OCORRENCIA As System.Windows.Forms.Label
    Friend WithEvents cboTIPO_OCORRENCIA As Galnelia.ControlsNet.secCOMBOBOX
    Friend WithEvents lblTIPO_RELATORIO As System.Windows.Forms.Label
    Friend WithEvents cboTIPO_RELATORIO As Galnelia.ControlsNet.secCOMBOBOX
    Friend WithEvents ToolTip As System.Windows.Forms.ToolTip
End Class
