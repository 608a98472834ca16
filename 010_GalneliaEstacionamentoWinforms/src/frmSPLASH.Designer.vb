<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSPLASH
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
        Me.imgLOGO = New System.Windows.Forms.PictureBox()
        Me.lblGALNELIA = New System.Windows.Forms.Label()
        Me.ApplicationTitle = New System.Windows.Forms.Label()
        Me.lblCARREGANDO = New System.Windows.Forms.Label()
        Me.lblVERSAO = New System.Windows.Forms.Label()
        CType(Me.imgLOGO, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'imgLOGO
        '
        Me.imgLOGO.BackColor = System.Drawing.Color.Transparent
        Me.imgLOGO.Image = My.Resources.Resources.imgICONE
        Me.imgLOGO.Location = New System.Drawing.Point(24, 30)
        Me.imgLOGO.Name = "imgLOGO"
        Me.imgLOGO.Size = New System.Drawing.Size(64, 64)
        Me.imgLOGO.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.imgLOGO.TabIndex = 0
        Me.imgLOGO.TabStop = False
        '
        'lblGALNELIA
        '
        Me.lblGALNELIA.AutoSize = True
        Me.lblGALNELIA.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblGALNELIA.Location = New System.Drawing.Point(104, 34)
        Me.lblGALNELIA.Name = "lblGALNELIA"
        Me.lblGALNELIA.Size = New System.Drawing.Size(66, 16)
        Me.lblGALNELIA.TabIndex = 1
        Me.lblGALNELIA.Text = "Galnelia"
        '
        'ApplicationTitle
        '
        Me.ApplicationTitle.AutoSize = True
        Me.ApplicationTitle.Font = New System.Drawing.Font("Verdana", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ApplicationTitle.Location = New System.Drawing.Point(102, 54)
        Me.ApplicationTitle.Name = "ApplicationTitle"
        Me.ApplicationTitle.Size = New System.Drawing.Size(210, 25)
        Me.ApplicationTitle.TabIndex = 2
        Me.ApplicationTitle.Text = "Estacionamento.Net"
        '
        'lblCARREGANDO
        '
        Me.lblCARREGANDO.AutoSize = True
        Me.lblCARREGANDO.Location = New System.Drawing.Point(24, 130)
        Me.lblCARREGANDO.Name = "lblCARREGANDO"
        Me.lblCARREGANDO.Size = New System.Drawing.Size(84, 13)
        Me.lblCARREGANDO.TabIndex = 3
        Me.lblCARREGANDO.Text = "Carregando..."
        '
        'lblVERSAO
        '
        Me.lblVERSAO.AutoSize = True
        Me.lblVERSAO.Location = New System.Drawing.Point(24, 150)
        Me.lblVERSAO.Name = "lblVERSAO"
        Me.lblVERSAO.Size = New System.Drawing.Size(46, 13)
        Me.lblVERSAO.TabIndex = 4
        Me.lblVERSAO.Text = "Versão"
        '
        'frmSPLASH
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(400, 180)
        Me.Controls.Add(Me.lblVERSAO)
        Me.Controls.Add(Me.lblCARREGANDO)
        Me.Controls.Add(Me.ApplicationTitle)
        Me.Controls.Add(Me.lblGALNELIA)
        Me.Controls.Add(Me.imgLOGO)
        Me.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Name = "frmSPLASH"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Estacionamento.Net"
        CType(Me.imgLOGO, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents imgLOGO As System.Windows.Forms.PictureBox
    Friend WithEvents lblGALNELIA As System.Windows.Forms.Label
    Friend WithEvents ApplicationTitle As System.Windows.Forms.Label
    Friend WithEvents lblCARREGANDO As System.Windows.Forms.Label
    Friend WithEvents lblVERSAO As System.Windows.Forms.Label
End Class
