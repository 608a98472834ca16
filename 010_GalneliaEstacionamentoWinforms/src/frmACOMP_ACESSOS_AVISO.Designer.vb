<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmACOMP_ACESSOS_AVISO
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
        Me.SecPANEL1 = New Galnelia.ControlsNet.secPANEL()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.lblTITULO = New System.Windows.Forms.Label()
        Me.lblPESSOA = New System.Windows.Forms.Label()
        Me.lblMENSAGEM = New System.Windows.Forms.Label()
        Me.btnFECHAR = New Galnelia.ControlsNet.secBOTAO()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SecPANEL1.SuspendLayout()
        Me.SuspendLayout()
        '
        'SecPANEL1
        '
        Me.SecPANEL1.Location = New System.Drawing.Point(12, 12)
        Me.SecPANEL1.Name = "SecPANEL1"
        Me.SecPANEL1.Size = New System.Drawing.Size(376, 170)
        Me.SecPANEL1.Anchor = CType(System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.SecPANEL1.BackColor = System.Drawing.Color.White
        Me.SecPANEL1.Controls.Add(Me.PictureBox1)
        Me.SecPANEL1.Controls.Add(Me.lblTITULO)
        Me.SecPANEL1.Controls.Add(Me.lblPESSOA)
        Me.SecPANEL1.Controls.Add(Me.lblMENSAGEM)
        '
        'PictureBox1
        '
        Me.PictureBox1.Location = New System.Drawing.Point(15, 13)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(32, 32)
        Me.PictureBox1.TabStop = False
        '
        'lblTITULO
        '
        Me.lblTITULO.Location = New System.Drawing.Point(53, 22)
        Me.lblTITULO.Name = "lblTITULO"
        Me.lblTITULO.AutoSize = True
        Me.lblTITULO.Text = "Aviso"
        Me.lblTITULO.Font = New System.Drawing.Font("Verdana", 11.25!, System.Drawing.FontStyle.Bold)
        '
        'lblPESSOA
        '
        Me.lblPESSOA.Location = New System.Drawing.Point(15, 55)
        Me.lblPESSOA.Name = "lblPESSOA"
        Me.lblPESSOA.AutoSize = True
        Me.lblPESSOA.Text = ""
        '
        'lblMENSAGEM
        '
        Me.lblMENSAGEM.Location = New System.Drawing.Point(15, 78)
        Me.lblMENSAGEM.Name = "lblMENSAGEM"
        Me.lblMENSAGEM.Size = New System.Drawing.Size(346, 85)
        Me.lblMENSAGEM.Text = ""
        Me.lblMENSAGEM.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Bold)
        '
        'btnFECHAR
        '
        Me.btnFECHAR.Location = New System.Drawing.Point(307, 190)
        Me.btnFECHAR.Name = "btnFECHAR"
        Me.btnFECHAR.Size = New System.Drawing.Size(81, 20)
        Me.btnFECHAR.Text = "Fechar"
        Me.btnFECHAR.Anchor = CType(System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.btnFECHAR.UseVisualStyleBackColor = True
        '
        'frmACOMP_ACESSOS_AVISO
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(246, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(400, 220)
        Me.Controls.Add(Me.SecPANEL1)
        Me.Controls.Add(Me.btnFECHAR)
        Me.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.TopMost = True
        Me.Name = "frmACOMP_ACESSOS_AVISO"
        Me.Text = "Aviso"
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SecPANEL1.ResumeLayout(False)
        Me.SecPANEL1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents SecPANEL1 As Galnelia.ControlsNet.secPANEL
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents lblTITULO As System.Windows.Forms.Label
    Friend WithEvents lblPESSOA As System.Windows.Forms.Label
    Friend WithEvents lblMENSAGEM As System.Windows.Forms.Label
    Friend WithEvents btnFECHAR As Galnelia.ControlsNet.secBOTAO
End Class
