<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmDOWNLOAD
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
        Me.lblMENSAGEM = New System.Windows.Forms.Label()
        Me.pbPROGRESSO = New System.Windows.Forms.ProgressBar()
        Me.btnCANCELAR = New Galnelia.ControlsNet.secBOTAO()
        Me.SuspendLayout()
        '
        'lblMENSAGEM
        '
        Me.lblMENSAGEM.Location = New System.Drawing.Point(12, 12)
        Me.lblMENSAGEM.Name = "lblMENSAGEM"
        Me.lblMENSAGEM.Size = New System.Drawing.Size(396, 30)
        Me.lblMENSAGEM.Text = "Aguarde..."
        '
        'pbPROGRESSO
        '
        Me.pbPROGRESSO.Location = New System.Drawing.Point(12, 45)
        Me.pbPROGRESSO.Name = "pbPROGRESSO"
        Me.pbPROGRESSO.Size = New System.Drawing.Size(396, 20)
        '
        'btnCANCELAR
        '
        Me.btnCANCELAR.Location = New System.Drawing.Point(327, 78)
        Me.btnCANCELAR.Name = "btnCANCELAR"
        Me.btnCANCELAR.Size = New System.Drawing.Size(81, 20)
        Me.btnCANCELAR.Text = "Cancelar"
        Me.btnCANCELAR.UseVisualStyleBackColor = True
        '
        'frmDOWNLOAD
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(246, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(420, 110)
        Me.Controls.Add(Me.lblMENSAGEM)
        Me.Controls.Add(Me.pbPROGRESSO)
        Me.Controls.Add(Me.btnCANCELAR)
        Me.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.ControlBox = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Name = "frmDOWNLOAD"
        Me.Text = "Transferência de arquivo"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblMENSAGEM As System.Windows.Forms.Label
    Friend WithEvents pbPROGRESSO As System.Windows.Forms.ProgressBar
    Friend WithEvents btnCANCELAR As Galnelia.ControlsNet.secBOTAO
End Class
