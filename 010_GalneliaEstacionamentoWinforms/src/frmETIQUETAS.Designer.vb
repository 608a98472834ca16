<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmETIQUETAS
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
        Me.lblLAYOUT = New System.Windows.Forms.Label()
        Me.cboLAYOUT = New Galnelia.ControlsNet.secCOMBOBOX()
        Me.btnLAYOUT_INCLUIR = New Galnelia.ControlsNet.secBOTAO()
        Me.btnLAYOUT_ALTERAR = New Galnelia.ControlsNet.secBOTAO()
        Me.btnLAYOUT_EXCLUIR = New Galnelia.ControlsNet.secBOTAO()
        Me.lblEMPRESA = New System.Windows.Forms.Label()
        Me.cboEMPRESA = New Galnelia.ControlsNet.secCOMBOBOX()
        Me.lblCLASSIFICACAO = New System.Windows.Forms.Label()
        Me.cboCLASSIFICACAO = New Galnelia.ControlsNet.secCOMBOBOX()
        Me.lblNOME = New System.Windows.Forms.Label()
        Me.txtNOME = New Galnelia.ControlsNet.secTEXT()
        Me.btnPESQUISAR = New Galnelia.ControlsNet.secBOTAO()
        Me.clbPESSOAS = New System.Windows.Forms.CheckedListBox()
        Me.chkTODAS = New System.Windows.Forms.CheckBox()
        Me.lblINICIAR = New System.Windows.Forms.Label()
        Me.txtINICIAR = New Galnelia.ControlsNet.secTEXT()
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
        Me.lblSTATUS.Text = "Etiquetas"
        Me.SecPANEL1.BackColor = System.Drawing.Color.White
        Me.SecPANEL1.Controls.Add(Me.lblLAYOUT)
        Me.SecPANEL1.Controls.Add(Me.cboLAYOUT)
        Me.SecPANEL1.Controls.Add(Me.btnLAYOUT_INCLUIR)
        Me.SecPANEL1.Controls.Add(Me.btnLAYOUT_ALTERAR)
        Me.SecPANEL1.Controls.Add(Me.btnLAYOUT_EXCLUIR)
        Me.SecPANEL1.Controls.Add(Me.lblEMPRESA)
        Me.SecPANEL1.Controls.Add(Me.cboEMPRESA)
        Me.SecPANEL1.Controls.Add(Me.lblCLASSIFICACAO)
        Me.SecPANEL1.Controls.Add(Me.cboCLASSIFICACAO)
        Me.SecPANEL1.Controls.Add(Me.lblNOME)
        Me.SecPANEL1.Controls.Add(Me.txtNOME)
        Me.SecPANEL1.Controls.Add(Me.btnPESQUISAR)
        Me.SecPANEL1.Controls.Add(Me.clbPESSOAS)
        Me.SecPANEL1.Controls.Add(Me.chkTODAS)
        Me.SecPANEL1.Controls.Add(Me.lblINICIAR)
        Me.SecPANEL1.Controls.Add(Me.txtINICIAR)
        Me.SecPANEL1.Location = New System.Drawing.Point(12, 55)
        Me.SecPANEL1.Size = New System.Drawing.Size(440, 366)
        Me.SecPANEL1.Name = "SecPANEL1"
        Me.lblLAYOUT.Location = New System.Drawing.Point(15, 19)
        Me.lblLAYOUT.Name = "lblLAYOUT"
        Me.lblLAYOUT.AutoSize = True
        Me.lblLAYOUT.Text = "Layout da etiqueta"
        Me.cboLAYOUT.Location = New System.Drawing.Point(150, 15)
        Me.cboLAYOUT.Name = "cboLAYOUT"
        Me.cboLAYOUT.Size = New System.Drawing.Size(260, 21)
        Me.cboLAYOUT.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboLAYOUT.TabIndex = 0
        Me.btnLAYOUT_INCLUIR.Location = New System.Drawing.Point(150, 42)
        Me.btnLAYOUT_INCLUIR.Name = "btnLAYOUT_INCLUIR"
        Me.btnLAYOUT_INCLUIR.Size = New System.Drawing.Size(84, 20)
        Me.btnLAYOUT_INCLUIR.Text = "Incluir"
        Me.btnLAYOUT_ALTERAR.Location = New System.Drawing.Point(238, 42)
        Me.btnLAYOUT_ALTERAR.Name = "btnLAYOUT_ALTERAR"
        Me.btnLAYOUT_ALTERAR.Size = New System.Drawing.Size(84, 20)
        Me.btnLAYOUT_ALTERAR.Text = "Alterar"
        Me.btnLAYOUT_EXCLUIR.Location = New System.Drawing.Point(326, 42)
        Me.btnLAYOUT_EXCLUIR.Name = "btnLAYOUT_EXCLUIR"
        Me.btnLAYOUT_EXCLUIR.Size = New System.Drawing.Size(84, 20)
        Me.btnLAYOUT_EXCLUIR.Text = "Excluir"
        Me.lblEMPRESA.Location = New System.Drawing.Point(15, 73)
        Me.lblEMPRESA.Name = "lblEMPRESA"
        Me.lblEMPRESA.AutoSize = True
        Me.lblEMPRESA.Text = "Empresa"
        Me.cboEMPRESA.Location = New System.Drawing.Point(150, 69)
        Me.cboEMPRESA.Name = "cboEMPRESA"
        Me.cboEMPRESA.Size = New System.Drawing.Size(260, 21)
        Me.cboEMPRESA.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboEMPRESA.TabIndex = 1
        Me.lblCLASSIFICACAO.Location = New System.Drawing.Point(15, 100)
        Me.lblCLASSIFICACAO.Name = "lblCLASSIFICACAO"
        Me.lblCLASSIFICACAO.AutoSize = True
        Me.lblCLASSIFICACAO.Text = "Classificação"
        Me.cboCLASSIFICACAO.Location = New System.Drawing.Point(150, 96)
        Me.cboCLASSIFICACAO.Name = "cboCLASSIFICACAO"
        Me.cboCLASSIFICACAO.Size = New System.Drawing.Size(260, 21)
        Me.cboCLASSIFICACAO.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboCLASSIFICACAO.TabIndex = 2
        Me.lblNOME.Location = New System.Drawing.Point(15, 127)
        Me.lblNOME.Name = "lblNOME"
        Me.lblNOME.AutoSize = True
        Me.lblNOME.Text = "Nome"
        Me.txtNOME.Location = New System.Drawing.Point(150, 123)
        Me.txtNOME.Name = "txtNOME"
        Me.txtNOME.Size = New System.Drawing.Size(230, 21)
        Me.txtNOME.MaxLength = 100
        Me.txtNOME.TabIndex = 3
        Me.btnPESQUISAR.Location = New System.Drawing.Point(385, 123)
        Me.btnPESQUISAR.Name = "btnPESQUISAR"
        Me.btnPESQUISAR.Size = New System.Drawing.Size(80, 20)
        Me.btnPESQUISAR.Text = "Pesquisar"
        Me.btnPESQUISAR.TabIndex = 4
        Me.clbPESSOAS.Location = New System.Drawing.Point(15, 150)
        Me.clbPESSOAS.Name = "clbPESSOAS"
        Me.clbPESSOAS.Size = New System.Drawing.Size(405, 160)
        Me.clbPESSOAS.CheckOnClick = True
        Me.clbPESSOAS.TabIndex = 5
        Me.chkTODAS.Location = New System.Drawing.Point(15, 314)
        Me.chkTODAS.Name = "chkTODAS"
        Me.chkTODAS.AutoSize = True
        Me.chkTODAS.Text = "Marcar todas"
        Me.chkTODAS.TabIndex = 6
        Me.lblINICIAR.Location = New System.Drawing.Point(15, 343)
        Me.lblINICIAR.Name = "lblINICIAR"
        Me.lblINICIAR.AutoSize = True
        Me.lblINICIAR.Text = "Iniciar na etiqueta nº"
        Me.txtINICIAR.Location = New System.Drawing.Point(150, 339)
        Me.txtINICIAR.Name = "txtINICIAR"
        Me.txtINICIAR.Size = New System.Drawing.Size(50, 21)
        Me.txtINICIAR.MaxLength = 3
        Me.txtINICIAR.TabIndex = 7
        Me.btnOK.Location = New System.Drawing.Point(12, 431)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(84, 20)
        Me.btnOK.Text = "OK"
        Me.btnOK.TabIndex = 8
        Me.btnCANCELAR.Location = New System.Drawing.Point(102, 431)
        Me.btnCANCELAR.Name = "btnCANCELAR"
        Me.btnCANCELAR.Size = New System.Drawing.Size(84, 20)
        Me.btnCANCELAR.Text = "Fechar"
        Me.btnCANCELAR.TabIndex = 9
        Me.mc.Location = New System.Drawing.Point(150, 80)
        Me.mc.Name = "mc"
        Me.mc.Visible = False
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(246, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(464, 463)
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
        Me.Name = "frmETIQUETAS"
        Me.Text = "Etiquetas"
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
    Friend WithEvents lblLAYOUT As System.Windows.Forms.Label
    Friend WithEvents cboLAYOUT As Galnelia.ControlsNet.secCOMBOBOX
    Friend WithEvents btnLAYOUT_INCLUIR As Galnelia.ControlsNet.secBOTAO
    Friend WithEvents btnLAYOUT_ALTERAR As Galnelia.ControlsNet.secBOTAO
    Friend WithEvents btnLAYOUT_EXCLUIR As Galnelia.ControlsNet.secBOTAO
    Friend WithEvents lblEMPRESA As System.Windows.Forms.Label
    Friend WithEvents cboEMPRESA As Galnelia.ControlsNet.secCOMBOBOX
    Friend WithEvents lblCLASSIFICACAO As System.Windows.Forms.Label
    Friend WithEvents cboCLASSIFICACAO As Galnelia.ControlsNet.secCOMBOBOX
    Friend WithEvents lblNOME As System.Windows.Forms.Label
    Friend WithEvents txtNOME As Galnelia.ControlsNet.secTEXT
    Friend WithEvents btnPESQUISAR As Galnelia.ControlsNet.secBOTAO
    Friend WithEvents clbPESSOAS As System.Windows.Forms.CheckedListBox
    Friend WithEvents chkTODAS As System.Windows.Forms.CheckBox
    Friend WithEvents lblINICIAR As System.Windows.Forms.Label
    Friend WithEvents txtINICIAR As Galnelia.ControlsNet.secTEXT
    Friend WithEvents ToolTip As System.Windows.Forms.ToolTip
End Class
