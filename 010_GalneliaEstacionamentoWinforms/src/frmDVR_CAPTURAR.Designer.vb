<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmDVR_CAPTURAR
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
        Me.picIMAGEM = New System.Windows.Forms.PictureBox()
        Me.lblMENSAGEM = New System.Windows.Forms.Label()
        Me.btnCAPTURAR = New Galnelia.ControlsNet.secBOTAO()
        Me.btnFECHAR = New Galnelia.ControlsNet.secBOTAO()
        CType(Me.picIMAGEM, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'picIMAGEM
        '
        Me.picIMAGEM.Location = New System.Drawing.Point(12, 12)
        Me.picIMAGEM.Name = "picIMAGEM"
        Me.picIMAGEM.Size = New System.Drawing.Size(636, 480)
        Me.picIMAGEM.Anchor = CType(System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.picIMAGEM.TabStop = False
        Me.picIMAGEM.BackColor = System.Drawing.Color.Black
        Me.picIMAGEM.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        '
        'lblMENSAGEM
        '
        Me.lblMENSAGEM.Location = New System.Drawing.Point(12, 505)
        Me.lblMENSAGEM.Name = "lblMENSAGEM"
        Me.lblMENSAGEM.AutoSize = True
        Me.lblMENSAGEM.Text = ""
        Me.lblMENSAGEM.Anchor = CType(System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left, System.Windows.Forms.AnchorStyles)
        '
        'btnCAPTURAR
        '
        Me.btnCAPTURAR.Location = New System.Drawing.Point(480, 503)
        Me.btnCAPTURAR.Name = "btnCAPTURAR"
        Me.btnCAPTURAR.Size = New System.Drawing.Size(81, 20)
        Me.btnCAPTURAR.Text = "Capturar"
        Me.btnCAPTURAR.Anchor = CType(System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.btnCAPTURAR.UseVisualStyleBackColor = True
        Me.btnCAPTURAR.Visible = False
        '
        'btnFECHAR
        '
        Me.btnFECHAR.Location = New System.Drawing.Point(567, 503)
        Me.btnFECHAR.Name = "btnFECHAR"
        Me.btnFECHAR.Size = New System.Drawing.Size(81, 20)
        Me.btnFECHAR.Text = "Fechar"
        Me.btnFECHAR.Anchor = CType(System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.btnFECHAR.UseVisualStyleBackColor = True
        '
        'frmDVR_CAPTURAR
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(246, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(660, 540)
        Me.Controls.Add(Me.picIMAGEM)
        Me.Controls.Add(Me.lblMENSAGEM)
        Me.Controls.Add(Me.btnCAPTURAR)
        Me.Controls.Add(Me.btnFECHAR)
        Me.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Name = "frmDVR_CAPTURAR"
        Me.Text = "Câmera"
        CType(Me.picIMAGEM, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents picIMAGEM As System.Windows.Forms.PictureBox
    Friend WithEvents lblMENSAGEM As System.Windows.Forms.Label
    Friend WithEvents btnCAPTURAR As Galnelia.ControlsNet.secBOTAO
    Friend WithEvents btnFECHAR As Galnelia.ControlsNet.secBOTAO
End Class
