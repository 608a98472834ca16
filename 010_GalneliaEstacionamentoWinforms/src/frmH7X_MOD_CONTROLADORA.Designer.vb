<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmH7X_MOD_CONTROLADORA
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
        Me.btnOK = New Galnelia.ControlsNet.secBOTAO()
        Me.btnCANCELAR = New Galnelia.ControlsNet.secBOTAO()
        Me.SecPANEL1 = New Galnelia.ControlsNet.secPANEL()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.lblRELE1 = New System.Windows.Forms.Label()
        Me.nudRELE1 = New System.Windows.Forms.NumericUpDown()
        Me.lblRELE2 = New System.Windows.Forms.Label()
        Me.nudRELE2 = New System.Windows.Forms.NumericUpDown()
        Me.lblRELE3 = New System.Windows.Forms.Label()
        Me.nudRELE3 = New System.Windows.Forms.NumericUpDown()
        Me.SecPANEL1.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnOK
        '
        Me.btnOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnOK.Location = New System.Drawing.Point(292, 152)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(80, 20)
        Me.btnOK.TabIndex = 1
        Me.btnOK.Text = "OK"
        Me.btnOK.UseVisualStyleBackColor = True
        '
        'btnCANCELAR
        '
        Me.btnCANCELAR.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCANCELAR.Location = New System.Drawing.Point(378, 152)
        Me.btnCANCELAR.Name = "btnCANCELAR"
        Me.btnCANCELAR.Size = New System.Drawing.Size(80, 20)
        Me.btnCANCELAR.TabIndex = 2
        Me.btnCANCELAR.Text = "Cancelar"
        Me.btnCANCELAR.UseVisualStyleBackColor = True
        '
        'SecPANEL1
        '
        Me.SecPANEL1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.SecPANEL1.BackColor = System.Drawing.Color.White
        Me.SecPANEL1.Controls.Add(Me.Label1)
        Me.SecPANEL1.Controls.Add(Me.lblRELE1)
        Me.SecPANEL1.Controls.Add(Me.nudRELE1)
        Me.SecPANEL1.Controls.Add(Me.lblRELE2)
        Me.SecPANEL1.Controls.Add(Me.nudRELE2)
        Me.SecPANEL1.Controls.Add(Me.lblRELE3)
        Me.SecPANEL1.Controls.Add(Me.nudRELE3)
        Me.SecPANEL1.Location = New System.Drawing.Point(12, 12)
        Me.SecPANEL1.Name = "SecPANEL1"
        Me.SecPANEL1.Size = New System.Drawing.Size(446, 131)
        Me.SecPANEL1.TabIndex = 0
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Verdana", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(12, 12)
        Me.Label1.Name = "Label1"
        Me.Label1.Text = "Configurações Henry 7x controladora"
        '
        'lblRELE1, nudRELE1
        '
        Me.lblRELE1.AutoSize = True
        Me.lblRELE1.Location = New System.Drawing.Point(12, 48)
        Me.lblRELE1.Name = "lblRELE1"
        Me.lblRELE1.Text = "Relé 1"
        Me.nudRELE1.Location = New System.Drawing.Point(240, 45)
        Me.nudRELE1.Name = "nudRELE1"
        Me.nudRELE1.Size = New System.Drawing.Size(120, 21)
        Me.nudRELE1.TabIndex = 1
        Me.nudRELE1.Maximum = New Decimal(New Integer() {255, 0, 0, 0})
        '
        'lblRELE2, nudRELE2
        '
        Me.lblRELE2.AutoSize = True
        Me.lblRELE2.Location = New System.Drawing.Point(12, 75)
        Me.lblRELE2.Name = "lblRELE2"
        Me.lblRELE2.Text = "Relé 2"
        Me.nudRELE2.Location = New System.Drawing.Point(240, 72)
        Me.nudRELE2.Name = "nudRELE2"
        Me.nudRELE2.Size = New System.Drawing.Size(120, 21)
        Me.nudRELE2.TabIndex = 2
        Me.nudRELE2.Maximum = New Decimal(New Integer() {255, 0, 0, 0})
        '
        'lblRELE3, nudRELE3
        '
        Me.lblRELE3.AutoSize = True
        Me.lblRELE3.Location = New System.Drawing.Point(12, 102)
        Me.lblRELE3.Name = "lblRELE3"
        Me.lblRELE3.Text = "Relé 3"
        Me.nudRELE3.Location = New System.Drawing.Point(240, 99)
        Me.nudRELE3.Name = "nudRELE3"
        Me.nudRELE3.Size = New System.Drawing.Size(120, 21)
        Me.nudRELE3.TabIndex = 3
        Me.nudRELE3.Maximum = New Decimal(New Integer() {255, 0, 0, 0})
        '
        'frmH7X_MOD_CONTROLADORA
        '
        Me.AcceptButton = Me.btnOK
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(246, Byte), Integer))
        Me.CancelButton = Me.btnCANCELAR
        Me.ClientSize = New System.Drawing.Size(470, 181)
        Me.Controls.Add(Me.SecPANEL1)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.btnCANCELAR)
        Me.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmH7X_MOD_CONTROLADORA"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Configurações Henry 7x controladora"
        Me.SecPANEL1.ResumeLayout(False)
        Me.SecPANEL1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents btnOK As Galnelia.ControlsNet.secBOTAO
    Friend WithEvents btnCANCELAR As Galnelia.ControlsNet.secBOTAO
    Friend WithEvents SecPANEL1 As Galnelia.ControlsNet.secPANEL
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents lblRELE1 As System.Windows.Forms.Label
    Friend WithEvents nudRELE1 As System.Windows.Forms.NumericUpDown
    Friend WithEvents lblRELE2 As System.Windows.Forms.Label
    Friend WithEvents nudRELE2 As System.Windows.Forms.NumericUpDown
    Friend WithEvents lblRELE3 As System.Windows.Forms.Label
    Friend WithEvents nudRELE3 As System.Windows.Forms.NumericUpDown
End Class
