<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmREL_VEICULOS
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
        Me.lblPLACA = New System.Windows.Forms.Label()
        Me.txtPLACA = New Galnelia.ControlsNet.secTEXT()
        Me.lblMARCA = New System.Windows.Forms.Label()
        Me.txtMARCA = New Galnelia.ControlsNet.secTEXT()
        Me.lblMODELO = New System.Windows.Forms.Label()
        Me.txtMODELO = New Galnelia.ControlsNet.secTEXT()
        Me.lblCOR = New System.Windows.Forms.Label()
        Me.txtCOR = New Galnelia.ControlsNet.secTEXT()
        Me.lblPESSOA = New System.Windows.Forms.Label()
        Me.txtPESSOA = New Galnelia.ControlsNet.secTEXT()
        Me.btnPROC_PESSOA = New Galnelia.ControlsNet.secFLATBOTAO()
        Me.btnREMOVER_PESSOA = New Galnelia.ControlsNet.secFLATBOTAO()
        Me.lblEMPRESA = New System.Windows.Forms.Label()
        Me.cboEMPRESA = New Galnelia.ControlsNet.secCOMBOBOX()
        Me.lblCLASSIFICACAO = New System.Windows.Forms.Label()
        Me.cboCLASSIFICACAO = New Galnelia.ControlsNet.secCOMBOBOX()
        Me.chkPAISAGEM = New System.Windows.Forms.CheckBox()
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
        Me.lblSTATUS.Text = "Veículos"
        Me.SecPANEL1.BackColor = System.Drawing.Color.White
        Me.SecPANEL1.Controls.Add(Me.lblTIPO)
        Me.SecPANEL1.Controls.Add(Me.cboTIPO)
        Me.SecPANEL1.Controls.Add(Me.lblPLACA)
        Me.SecPANEL1.Controls.Add(Me.txtPLACA)
        Me.SecPANEL1.Controls.Add(Me.lblMARCA)
        Me.SecPANEL1.Controls.Add(Me.txtMARCA)
        Me.SecPANEL1.Controls.Add(Me.lblMODELO)
        Me.SecPANEL1.Controls.Add(Me.txtMODELO)
        Me.SecPANEL1.Controls.Add(Me.lblCOR)
        Me.SecPANEL1.Controls.Add(Me.txtCOR)
        Me.SecPANEL1.Controls.Add(Me.lblPESSOA)
        Me.SecPANEL1.Controls.Add(Me.txtPESSOA)
        Me.SecPANEL1.Controls.Add(Me.btnPROC_PESSOA)
        Me.SecPANEL1.Controls.Add(Me.btnREMOVER_PESSOA)
        Me.SecPANEL1.Controls.Add(Me.lblEMPRESA)
        Me.SecPANEL1.Controls.Add(Me.cboEMPRESA)
        Me.SecPANEL1.Controls.Add(Me.lblCLASSIFICACAO)
        Me.SecPANEL1.Controls.Add(Me.cboCLASSIFICACAO)
        Me.SecPANEL1.Controls.Add(Me.chkPAISAGEM)
        Me.SecPANEL1.Location = New System.Drawing.Point(12, 55)
        Me.SecPANEL1.Size = New System.Drawing.Size(440, 258)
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
        Me.lblPLACA.Location = New System.Drawing.Point(15, 46)
        Me.lblPLACA.Name = "lblPLACA"
        Me.lblPLACA.AutoSize = True
        Me.lblPLACA.Text = "Placa"
        Me.txtPLACA.Location = New System.Drawing.Point(150, 42)
        Me.txtPLACA.Name = "txtPLACA"
        Me.txtPLACA.Size = New System.Drawing.Size(100, 21)
        Me.txtPLACA.MaxLength = 10
        Me.txtPLACA.TabIndex = 1
        Me.lblMARCA.Location = New System.Drawing.Point(15, 73)
        Me.lblMARCA.Name = "lblMARCA"
        Me.lblMARCA.AutoSize = True
        Me.lblMARCA.Text = "Marca"
        Me.txtMARCA.Location = New System.Drawing.Point(150, 69)
        Me.txtMARCA.Name = "txtMARCA"
        Me.txtMARCA.Size = New System.Drawing.Size(200, 21)
        Me.txtMARCA.MaxLength = 50
        Me.txtMARCA.TabIndex = 2
        Me.lblMODELO.Location = New System.Drawing.Point(15, 100)
        Me.lblMODELO.Name = "lblMODELO"
        Me.lblMODELO.AutoSize = True
        Me.lblMODELO.Text = "Modelo"
        Me.txtMODELO.Location = New System.Drawing.Point(150, 96)
        Me.txtMODELO.Name = "txtMODELO"
        Me.txtMODELO.Size = New System.Drawing.Size(200, 21)
        Me.txtMODELO.MaxLength = 50
        Me.txtMODELO.TabIndex = 3
        Me.lblCOR.Location = New System.Drawing.Point(15, 127)
        Me.lblCOR.Name = "lblCOR"
        Me.lblCOR.AutoSize = True
        Me.lblCOR.Text = "Cor"
        Me.txtCOR.Location = New System.Drawing.Point(150, 123)
        Me.txtCOR.Name = "txtCOR"
        Me.txtCOR.Size = New System.Drawing.Size(200, 21)
        Me.txtCOR.MaxLength = 50
        Me.txtCOR.TabIndex = 4
        Me.lblPESSOA.Location = New System.Drawing.Point(15, 154)
        Me.lblPESSOA.Name = "lblPESSOA"
        Me.lblPESSOA.AutoSize = True
        Me.lblPESSOA.Text = "Pessoa"
        Me.txtPESSOA.Location = New System.Drawing.Point(150, 150)
        Me.txtPESSOA.Name = "txtPESSOA"
        Me.txtPESSOA.Size = New System.Drawing.Size(230, 21)
        Me.txtPESSOA.Enabled = False
        Me.txtPESSOA.BackColor = System.Drawing.Color.WhiteSmoke
        Me.txtPESSOA.TabIndex = 5
        Me.btnPROC_PESSOA.Location = New System.Drawing.Point(383, 150)
        Me.btnPROC_PESSOA.Name = "btnPROC_PESSOA"
        Me.btnPROC_PESSOA.Size = New System.Drawing.Size(21, 21)
        Me.btnPROC_PESSOA.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnPROC_PESSOA.FlatAppearance.BorderSize = 0
        Me.btnPROC_PESSOA.BackgroundImage = My.Resources.Resources.btPROCURAR
        Me.btnPROC_PESSOA.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.btnPROC_PESSOA.TabStop = False
        Me.ToolTip.SetToolTip(Me.btnPROC_PESSOA, "Localizar pessoa")
        Me.btnREMOVER_PESSOA.Location = New System.Drawing.Point(407, 150)
        Me.btnREMOVER_PESSOA.Name = "btnREMOVER_PESSOA"
        Me.btnREMOVER_PESSOA.Size = New System.Drawing.Size(21, 21)
        Me.btnREMOVER_PESSOA.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnREMOVER_PESSOA.FlatAppearance.BorderSize = 0
        Me.btnREMOVER_PESSOA.BackgroundImage = My.Resources.Resources.btLIIMPAR
        Me.btnREMOVER_PESSOA.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.btnREMOVER_PESSOA.TabStop = False
        Me.ToolTip.SetToolTip(Me.btnREMOVER_PESSOA, "Limpar")
        Me.lblEMPRESA.Location = New System.Drawing.Point(15, 181)
        Me.lblEMPRESA.Name = "lblEMPRESA"
        Me.lblEMPRESA.AutoSize = True
        Me.lblEMPRESA.Text = "Empresa"
        Me.cboEMPRESA.Location = New System.Drawing.Point(150, 177)
        Me.cboEMPRESA.Name = "cboEMPRESA"
        Me.cboEMPRESA.Size = New System.Drawing.Size(260, 21)
        Me.cboEMPRESA.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboEMPRESA.TabIndex = 6
        Me.lblCLASSIFICACAO.Location = New System.Drawing.Point(15, 208)
        Me.lblCLASSIFICACAO.Name = "lblCLASSIFICACAO"
        Me.lblCLASSIFICACAO.AutoSize = True
        Me.lblCLASSIFICACAO.Text = "Classificação"
        Me.cboCLASSIFICACAO.Location = New System.Drawing.Point(150, 204)
        Me.cboCLASSIFICACAO.Name = "cboCLASSIFICACAO"
        Me.cboCLASSIFICACAO.Size = New System.Drawing.Size(260, 21)
        Me.cboCLASSIFICACAO.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboCLASSIFICACAO.TabIndex = 7
        Me.chkPAISAGEM.Location = New System.Drawing.Point(15, 233)
        Me.chkPAISAGEM.Name = "chkPAISAGEM"
        Me.chkPAISAGEM.AutoSize = True
        Me.chkPAISAGEM.Text = "Paisagem"
        Me.chkPAISAGEM.TabIndex = 8
        Me.btnOK.Location = New System.Drawing.Point(12, 323)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(84, 20)
        Me.btnOK.Text = "OK"
        Me.btnOK.TabIndex = 9
        Me.btnCANCELAR.Location = New System.Drawing.Point(102, 323)
        Me.btnCANCELAR.Name = "btnCANCELAR"
        Me.btnCANCELAR.Size = New System.Drawing.Size(84, 20)
        Me.btnCANCELAR.Text = "Fechar"
        Me.btnCANCELAR.TabIndex = 10
        Me.mc.Location = New System.Drawing.Point(150, 80)
        Me.mc.Name = "mc"
        Me.mc.Visible = False
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(246, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(464, 355)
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
        Me.Name = "frmREL_VEICULOS"
        Me.Text = "Veículos"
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
    Friend WithEvents lblPLACA As System.Windows.Forms.Label
    Friend WithEvents txtPLACA As Galnelia.ControlsNet.secTEXT
    Friend WithEvents lblMARCA As System.Windows.Forms.Label
    Friend WithEvents txtMARCA As Galnelia.ControlsNet.secTEXT
    Friend WithEvents lblMODELO As System.Windows.Forms.Label
    Friend WithEvents txtMODELO As Galnelia.ControlsNet.secTEXT
    Friend WithEvents lblCOR As System.Windows.Forms.Label
    Friend WithEvents txtCOR As Galnelia.ControlsNet.secTEXT
    Friend WithEvents lblPESSOA As System.Windows.Forms.Label
    Friend WithEvents txtPESSOA As Galnelia.ControlsNet.secTEXT
    Friend WithEvents btnPROC_PESSOA As Galnelia.ControlsNet.secFLATBOTAO
    Friend WithEvents btnREMOVER_PESSOA As Galnelia.ControlsNet.secFLATBOTAO
    Friend WithEvents lblEMPRESA As System.Windows.Forms.Label
    Friend WithEvents cboEMPRESA As Galnelia.ControlsNet.secCOMBOBOX
    Friend WithEvents lblCLASSIFICACAO As System.Windows.Forms.Label
    Friend WithEvents cboCLASSIFICACAO As Galnelia.ControlsNet.secCOMBOBOX
    Friend WithEvents chkPAISAGEM As System.Windows.Forms.CheckBox
    Friend WithEvents ToolTip As System.Windows.Forms.ToolTip
End Class
