<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmESTATISTICAS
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
        Me.optDIA_CLASSIF = New System.Windows.Forms.RadioButton()
        Me.optMAIOR_MOVIMENTO = New System.Windows.Forms.RadioButton()
        Me.lblPERIODO = New System.Windows.Forms.Label()
        Me.mskDATA_INI = New Galnelia.ControlsNet.secMASKED()
        Me.btnDATA_INI = New Galnelia.ControlsNet.secFLATBOTAO()
        Me.lblATE = New System.Windows.Forms.Label()
        Me.mskDATA_FIM = New Galnelia.ControlsNet.secMASKED()
        Me.btnDATA_FIM = New Galnelia.ControlsNet.secFLATBOTAO()
        Me.lblEQUIPAMENTO = New System.Windows.Forms.Label()
        Me.cboEQUIPAMENTO = New Galnelia.ControlsNet.secCOMBOBOX()
        Me.lblEMPRESA = New System.Windows.Forms.Label()
        Me.cboEMPRESA = New Galnelia.ControlsNet.secCOMBOBOX()
        Me.lblCLASSIFICACAO = New System.Windows.Forms.Label()
        Me.cboCLASSIFICACAO = New Galnelia.ControlsNet.secCOMBOBOX()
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
        Me.lblSTATUS.Text = "Estatísticas de Acessos"
        Me.SecPANEL1.BackColor = System.Drawing.Color.White
        Me.SecPANEL1.Controls.Add(Me.optDIA_CLASSIF)
        Me.SecPANEL1.Controls.Add(Me.optMAIOR_MOVIMENTO)
        Me.SecPANEL1.Controls.Add(Me.lblPERIODO)
        Me.SecPANEL1.Controls.Add(Me.mskDATA_INI)
        Me.SecPANEL1.Controls.Add(Me.btnDATA_INI)
        Me.SecPANEL1.Controls.Add(Me.lblATE)
        Me.SecPANEL1.Controls.Add(Me.mskDATA_FIM)
        Me.SecPANEL1.Controls.Add(Me.btnDATA_FIM)
        Me.SecPANEL1.Controls.Add(Me.lblEQUIPAMENTO)
        Me.SecPANEL1.Controls.Add(Me.cboEQUIPAMENTO)
        Me.SecPANEL1.Controls.Add(Me.lblEMPRESA)
        Me.SecPANEL1.Controls.Add(Me.cboEMPRESA)
        Me.SecPANEL1.Controls.Add(Me.lblCLASSIFICACAO)
        Me.SecPANEL1.Controls.Add(Me.cboCLASSIFICACAO)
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
        Me.SecPANEL1.Size = New System.Drawing.Size(440, 285)
        Me.SecPANEL1.Name = "SecPANEL1"
        Me.optDIA_CLASSIF.Location = New System.Drawing.Point(15, 17)
        Me.optDIA_CLASSIF.Name = "optDIA_CLASSIF"
        Me.optDIA_CLASSIF.AutoSize = True
        Me.optDIA_CLASSIF.Text = "Acessos por dia e classificação"
        Me.optDIA_CLASSIF.TabIndex = 0
        Me.optMAIOR_MOVIMENTO.Location = New System.Drawing.Point(230, 17)
        Me.optMAIOR_MOVIMENTO.Name = "optMAIOR_MOVIMENTO"
        Me.optMAIOR_MOVIMENTO.AutoSize = True
        Me.optMAIOR_MOVIMENTO.Text = "Horários de maior movimento"
        Me.optMAIOR_MOVIMENTO.TabIndex = 1
        Me.lblPERIODO.Location = New System.Drawing.Point(15, 46)
        Me.lblPERIODO.Name = "lblPERIODO"
        Me.lblPERIODO.AutoSize = True
        Me.lblPERIODO.Text = "Período"
        Me.mskDATA_INI.Location = New System.Drawing.Point(150, 42)
        Me.mskDATA_INI.Name = "mskDATA_INI"
        Me.mskDATA_INI.Size = New System.Drawing.Size(74, 21)
        Me.mskDATA_INI.Mask = "##/##/####"
        Me.mskDATA_INI.TextMaskFormat = System.Windows.Forms.MaskFormat.IncludePromptAndLiterals
        Me.mskDATA_INI.TabIndex = 2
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
        Me.mskDATA_FIM.TabIndex = 3
        Me.btnDATA_FIM.Location = New System.Drawing.Point(359, 42)
        Me.btnDATA_FIM.Name = "btnDATA_FIM"
        Me.btnDATA_FIM.Size = New System.Drawing.Size(21, 21)
        Me.btnDATA_FIM.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnDATA_FIM.FlatAppearance.BorderSize = 0
        Me.btnDATA_FIM.BackgroundImage = My.Resources.Resources.btCAL
        Me.btnDATA_FIM.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.btnDATA_FIM.TabStop = False
        Me.lblEQUIPAMENTO.Location = New System.Drawing.Point(15, 73)
        Me.lblEQUIPAMENTO.Name = "lblEQUIPAMENTO"
        Me.lblEQUIPAMENTO.AutoSize = True
        Me.lblEQUIPAMENTO.Text = "Equipamento"
        Me.cboEQUIPAMENTO.Location = New System.Drawing.Point(150, 69)
        Me.cboEQUIPAMENTO.Name = "cboEQUIPAMENTO"
        Me.cboEQUIPAMENTO.Size = New System.Drawing.Size(260, 21)
        Me.cboEQUIPAMENTO.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboEQUIPAMENTO.TabIndex = 4
        Me.lblEMPRESA.Location = New System.Drawing.Point(15, 100)
        Me.lblEMPRESA.Name = "lblEMPRESA"
        Me.lblEMPRESA.AutoSize = True
        Me.lblEMPRESA.Text = "Empresa"
        Me.cboEMPRESA.Location = New System.Drawing.Point(150, 96)
        Me.cboEMPRESA.Name = "cboEMPRESA"
        Me.cboEMPRESA.Size = New System.Drawing.Size(260, 21)
        Me.cboEMPRESA.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboEMPRESA.TabIndex = 5
        Me.lblCLASSIFICACAO.Location = New System.Drawing.Point(15, 127)
        Me.lblCLASSIFICACAO.Name = "lblCLASSIFICACAO"
        Me.lblCLASSIFICACAO.AutoSize = True
        Me.lblCLASSIFICACAO.Text = "Classificação"
        Me.cboCLASSIFICACAO.Location = New System.Drawing.Point(150, 123)
        Me.cboCLASSIFICACAO.Name = "cboCLASSIFICACAO"
        Me.cboCLASSIFICACAO.Size = New System.Drawing.Size(260, 21)
        Me.cboCLASSIFICACAO.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboCLASSIFICACAO.TabIndex = 6
        Me.lblFILTRO1.Location = New System.Drawing.Point(15, 154)
        Me.lblFILTRO1.Name = "lblFILTRO1"
        Me.lblFILTRO1.AutoSize = True
        Me.lblFILTRO1.Text = "Filtro 1"
        Me.cboFILTRO1.Location = New System.Drawing.Point(150, 150)
        Me.cboFILTRO1.Name = "cboFILTRO1"
        Me.cboFILTRO1.Size = New System.Drawing.Size(260, 21)
        Me.cboFILTRO1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboFILTRO1.TabIndex = 7
        Me.lblFILTRO2.Location = New System.Drawing.Point(15, 181)
        Me.lblFILTRO2.Name = "lblFILTRO2"
        Me.lblFILTRO2.AutoSize = True
        Me.lblFILTRO2.Text = "Filtro 2"
        Me.cboFILTRO2.Location = New System.Drawing.Point(150, 177)
        Me.cboFILTRO2.Name = "cboFILTRO2"
        Me.cboFILTRO2.Size = New System.Drawing.Size(260, 21)
        Me.cboFILTRO2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboFILTRO2.TabIndex = 8
        Me.lblFILTRO3.Location = New System.Drawing.Point(15, 208)
        Me.lblFILTRO3.Name = "lblFILTRO3"
        Me.lblFILTRO3.AutoSize = True
        Me.lblFILTRO3.Text = "Filtro 3"
        Me.cboFILTRO3.Location = New System.Drawing.Point(150, 204)
        Me.cboFILTRO3.Name = "cboFILTRO3"
        Me.cboFILTRO3.Size = New System.Drawing.Size(260, 21)
        Me.cboFILTRO3.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboFILTRO3.TabIndex = 9
        Me.lblFILTRO4.Location = New System.Drawing.Point(15, 235)
        Me.lblFILTRO4.Name = "lblFILTRO4"
        Me.lblFILTRO4.AutoSize = True
        Me.lblFILTRO4.Text = "Filtro 4"
        Me.cboFILTRO4.Location = New System.Drawing.Point(150, 231)
        Me.cboFILTRO4.Name = "cboFILTRO4"
        Me.cboFILTRO4.Size = New System.Drawing.Size(260, 21)
        Me.cboFILTRO4.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboFILTRO4.TabIndex = 10
        Me.lblFILTRO5.Location = New System.Drawing.Point(15, 262)
        Me.lblFILTRO5.Name = "lblFILTRO5"
        Me.lblFILTRO5.AutoSize = True
        Me.lblFILTRO5.Text = "Filtro 5"
        Me.cboFILTRO5.Location = New System.Drawing.Point(150, 258)
        Me.cboFILTRO5.Name = "cboFILTRO5"
        Me.cboFILTRO5.Size = New System.Drawing.Size(260, 21)
        Me.cboFILTRO5.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboFILTRO5.TabIndex = 11
        Me.btnOK.Location = New System.Drawing.Point(12, 350)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(84, 20)
        Me.btnOK.Text = "OK"
        Me.btnOK.TabIndex = 12
        Me.btnCANCELAR.Location = New System.Drawing.Point(102, 350)
        Me.btnCANCELAR.Name = "btnCANCELAR"
        Me.btnCANCELAR.Size = New System.Drawing.Size(84, 20)
        Me.btnCANCELAR.Text = "Fechar"
        Me.btnCANCELAR.TabIndex = 13
        Me.mc.Location = New System.Drawing.Point(150, 80)
        Me.mc.Name = "mc"
        Me.mc.Visible = False
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(246, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(464, 382)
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
        Me.Name = "frmESTATISTICAS"
        Me.Text = "Estatísticas de Acessos"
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
    Friend WithEvents optDIA_CLASSIF As System.Windows.Forms.RadioButton
    Friend WithEvents optMAIOR_MOVIMENTO As System.Windows.Forms.RadioButton
    Friend WithEvents lblPERIODO As System.Windows.Forms.Label
    Friend WithEvents mskDATA_INI As Galnelia.ControlsNet.secMASKED
    Friend WithEvents btnDATA_INI As Galnelia.ControlsNet.secFLATBOTAO
    Friend WithEvents lblATE As System.Windows.Forms.Label
    Friend WithEvents mskDATA_FIM As Galnelia.ControlsNet.secMASKED
    Friend WithEvents btnDATA_FIM As Galnelia.ControlsNet.secFLATBOTAO
    Friend WithEvents lblEQUIPAMENTO As System.Windows.Forms.Label
    Friend WithEvents cboEQUIPAMENTO As Galnelia.ControlsNet.secCOMBOBOX
    Friend WithEvents lblEMPRESA As System.Windows.Forms.Label
    Friend WithEvents cboEMPRESA As Galnelia.ControlsNet.secCOMBOBOX
    Friend WithEvents lblCLASSIFICACAO As System.Windows.Forms.Label
    Friend WithEvents cboCLASSIFICACAO As Galnelia.ControlsNet.secCOMBOBOX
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
