<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmREL_VARIOS_NUMEROS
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
        Me.lblN_IDENTIFICADOR = New System.Windows.Forms.Label()
        Me.txtN_IDENTIFICADOR = New Galnelia.ControlsNet.secTEXT()
        Me.lblNOME = New System.Windows.Forms.Label()
        Me.txtNOME = New Galnelia.ControlsNet.secTEXT()
        Me.lblNUMERO = New System.Windows.Forms.Label()
        Me.txtNUMERO = New Galnelia.ControlsNet.secTEXT()
        Me.chkSEM_NUMEROS = New System.Windows.Forms.CheckBox()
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
        Me.lblSTATUS.Text = "Vários Números"
        Me.SecPANEL1.BackColor = System.Drawing.Color.White
        Me.SecPANEL1.Controls.Add(Me.lblN_IDENTIFICADOR)
        Me.SecPANEL1.Controls.Add(Me.txtN_IDENTIFICADOR)
        Me.SecPANEL1.Controls.Add(Me.lblNOME)
        Me.SecPANEL1.Controls.Add(Me.txtNOME)
        Me.SecPANEL1.Controls.Add(Me.lblNUMERO)
        Me.SecPANEL1.Controls.Add(Me.txtNUMERO)
        Me.SecPANEL1.Controls.Add(Me.chkSEM_NUMEROS)
        Me.SecPANEL1.Location = New System.Drawing.Point(12, 55)
        Me.SecPANEL1.Size = New System.Drawing.Size(440, 123)
        Me.SecPANEL1.Name = "SecPANEL1"
        Me.lblN_IDENTIFICADOR.Location = New System.Drawing.Point(15, 19)
        Me.lblN_IDENTIFICADOR.Name = "lblN_IDENTIFICADOR"
        Me.lblN_IDENTIFICADOR.AutoSize = True
        Me.lblN_IDENTIFICADOR.Text = "Nº Identificador"
        Me.txtN_IDENTIFICADOR.Location = New System.Drawing.Point(150, 15)
        Me.txtN_IDENTIFICADOR.Name = "txtN_IDENTIFICADOR"
        Me.txtN_IDENTIFICADOR.Size = New System.Drawing.Size(150, 21)
        Me.txtN_IDENTIFICADOR.MaxLength = 20
        Me.txtN_IDENTIFICADOR.TabIndex = 0
        Me.lblNOME.Location = New System.Drawing.Point(15, 46)
        Me.lblNOME.Name = "lblNOME"
        Me.lblNOME.AutoSize = True
        Me.lblNOME.Text = "Nome"
        Me.txtNOME.Location = New System.Drawing.Point(150, 42)
        Me.txtNOME.Name = "txtNOME"
        Me.txtNOME.Size = New System.Drawing.Size(260, 21)
        Me.txtNOME.MaxLength = 100
        Me.txtNOME.TabIndex = 1
        Me.lblNUMERO.Location = New System.Drawing.Point(15, 73)
        Me.lblNUMERO.Name = "lblNUMERO"
        Me.lblNUMERO.AutoSize = True
        Me.lblNUMERO.Text = "Número"
        Me.txtNUMERO.Location = New System.Drawing.Point(150, 69)
        Me.txtNUMERO.Name = "txtNUMERO"
        Me.txtNUMERO.Size = New System.Drawing.Size(150, 21)
        Me.txtNUMERO.MaxLength = 20
        Me.txtNUMERO.TabIndex = 2
        Me.chkSEM_NUMEROS.Location = New System.Drawing.Point(15, 98)
        Me.chkSEM_NUMEROS.Name = "chkSEM_NUMEROS"
        Me.chkSEM_NUMEROS.AutoSize = True
        Me.chkSEM_NUMEROS.Text = "Exibir pessoas sem vários números"
        Me.chkSEM_NUMEROS.TabIndex = 3
        Me.btnOK.Location = New System.Drawing.Point(12, 188)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(84, 20)
        Me.btnOK.Text = "OK"
        Me.btnOK.TabIndex = 4
        Me.btnCANCELAR.Location = New System.Drawing.Point(102, 188)
        Me.btnCANCELAR.Name = "btnCANCELAR"
        Me.btnCANCELAR.Size = New System.Drawing.Size(84, 20)
        Me.btnCANCELAR.Text = "Fechar"
        Me.btnCANCELAR.TabIndex = 5
        Me.mc.Location = New System.Drawing.Point(150, 80)
        Me.mc.Name = "mc"
        Me.mc.Visible = False
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(246, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(464, 220)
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
        Me.Name = "frmREL_VARIOS_NUMEROS"
        Me.Text = "Vários Números"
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
    Friend WithEvents lblN_IDENTIFICADOR As System.Windows.Forms.Label
    Friend WithEvents txtN_IDENTIFICADOR As Galnelia.ControlsNet.secTEXT
    Friend WithEvents lblNOME As System.Windows.Forms.Label
    Friend WithEvents txtNOME As Galnelia.ControlsNet.secTEXT
    Friend WithEvents lblNUMERO As System.Windows.Forms.Label
    Friend WithEvents txtNUMERO As Galnelia.ControlsNet.secTEXT
    Friend WithEvents chkSEM_NUMEROS As System.Windows.Forms.CheckBox
    Friend WithEvents ToolTip As System.Windows.Forms.ToolTip
End Class
