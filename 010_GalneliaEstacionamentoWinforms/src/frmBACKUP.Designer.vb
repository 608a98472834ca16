<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmBACKUP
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
        Me.SecPANEL1 = New Galnelia.ControlsNet.secPANEL()
        Me.lblDESTINO = New System.Windows.Forms.Label()
        Me.txtDESTINO = New Galnelia.ControlsNet.secTEXT()
        Me.btnPROCURAR = New Galnelia.ControlsNet.secBOTAO()
        Me.lblMENSAGEM = New System.Windows.Forms.Label()
        Me.btnINICIAR = New Galnelia.ControlsNet.secBOTAO()
        Me.btnFECHAR = New Galnelia.ControlsNet.secBOTAO()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SecPANEL1.SuspendLayout()
        Me.SuspendLayout()
        '
        'PictureBox1
        '
        Me.PictureBox1.Location = New System.Drawing.Point(12, 12)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(32, 32)
        Me.PictureBox1.TabStop = False
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(50, 26)
        Me.Label1.Name = "Label1"
        Me.Label1.AutoSize = True
        Me.Label1.Text = "Cópia de segurança"
        Me.Label1.Font = New System.Drawing.Font("Verdana", 11.25!, System.Drawing.FontStyle.Bold)
        '
        'SecPANEL1
        '
        Me.SecPANEL1.Location = New System.Drawing.Point(12, 59)
        Me.SecPANEL1.Name = "SecPANEL1"
        Me.SecPANEL1.Size = New System.Drawing.Size(496, 130)
        Me.SecPANEL1.Anchor = CType(System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.SecPANEL1.BackColor = System.Drawing.Color.White
        Me.SecPANEL1.Controls.Add(Me.lblDESTINO)
        Me.SecPANEL1.Controls.Add(Me.txtDESTINO)
        Me.SecPANEL1.Controls.Add(Me.btnPROCURAR)
        Me.SecPANEL1.Controls.Add(Me.lblMENSAGEM)
        '
        'lblDESTINO
        '
        Me.lblDESTINO.Location = New System.Drawing.Point(10, 15)
        Me.lblDESTINO.Name = "lblDESTINO"
        Me.lblDESTINO.AutoSize = True
        Me.lblDESTINO.Text = "Copiar também para a pasta"
        '
        'txtDESTINO
        '
        Me.txtDESTINO.Location = New System.Drawing.Point(10, 35)
        Me.txtDESTINO.Name = "txtDESTINO"
        Me.txtDESTINO.Size = New System.Drawing.Size(390, 21)
        '
        'btnPROCURAR
        '
        Me.btnPROCURAR.Location = New System.Drawing.Point(406, 35)
        Me.btnPROCURAR.Name = "btnPROCURAR"
        Me.btnPROCURAR.Size = New System.Drawing.Size(81, 20)
        Me.btnPROCURAR.Text = "Procurar"
        Me.btnPROCURAR.UseVisualStyleBackColor = True
        '
        'lblMENSAGEM
        '
        Me.lblMENSAGEM.Location = New System.Drawing.Point(10, 70)
        Me.lblMENSAGEM.Name = "lblMENSAGEM"
        Me.lblMENSAGEM.Size = New System.Drawing.Size(477, 50)
        Me.lblMENSAGEM.Text = ""
        '
        'btnINICIAR
        '
        Me.btnINICIAR.Location = New System.Drawing.Point(340, 199)
        Me.btnINICIAR.Name = "btnINICIAR"
        Me.btnINICIAR.Size = New System.Drawing.Size(81, 20)
        Me.btnINICIAR.Text = "Iniciar"
        Me.btnINICIAR.Anchor = CType(System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.btnINICIAR.UseVisualStyleBackColor = True
        '
        'btnFECHAR
        '
        Me.btnFECHAR.Location = New System.Drawing.Point(427, 199)
        Me.btnFECHAR.Name = "btnFECHAR"
        Me.btnFECHAR.Size = New System.Drawing.Size(81, 20)
        Me.btnFECHAR.Text = "Fechar"
        Me.btnFECHAR.Anchor = CType(System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.btnFECHAR.UseVisualStyleBackColor = True
        '
        'frmBACKUP
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(246, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(520, 230)
        Me.Controls.Add(Me.PictureBox1)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.SecPANEL1)
        Me.Controls.Add(Me.btnINICIAR)
        Me.Controls.Add(Me.btnFECHAR)
        Me.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.Name = "frmBACKUP"
        Me.Text = "Cópia de segurança"
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SecPANEL1.ResumeLayout(False)
        Me.SecPANEL1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents SecPANEL1 As Galnelia.ControlsNet.secPANEL
    Friend WithEvents lblDESTINO As System.Windows.Forms.Label
    Friend WithEvents txtDESTINO As Galnelia.ControlsNet.secTEXT
    Friend WithEvents btnPROCURAR As Galnelia.ControlsNet.secBOTAO
    Friend WithEvents lblMENSAGEM As System.Windows.Forms.Label
    Friend WithEvents btnINICIAR As Galnelia.ControlsNet.secBOTAO
    Friend WithEvents btnFECHAR As Galnelia.ControlsNet.secBOTAO
End Class
