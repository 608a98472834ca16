<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmCONFIG_INTELBRAS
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
        Me.lblIP = New System.Windows.Forms.Label()
        Me.txtIP = New Galnelia.ControlsNet.secTEXT()
        Me.lblPORTA = New System.Windows.Forms.Label()
        Me.nudPORTA = New System.Windows.Forms.NumericUpDown()
        Me.lblUSUARIO = New System.Windows.Forms.Label()
        Me.txtUSUARIO = New Galnelia.ControlsNet.secTEXT()
        Me.lblSENHA = New System.Windows.Forms.Label()
        Me.txtSENHA = New Galnelia.ControlsNet.secTEXT()
        Me.SecPANEL1.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnOK
        '
        Me.btnOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnOK.Location = New System.Drawing.Point(292, 179)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(80, 20)
        Me.btnOK.TabIndex = 1
        Me.btnOK.Text = "OK"
        Me.btnOK.UseVisualStyleBackColor = True
        '
        'btnCANCELAR
        '
        Me.btnCANCELAR.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCANCELAR.Location = New System.Drawing.Point(378, 179)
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
        Me.SecPANEL1.Controls.Add(Me.lblIP)
        Me.SecPANEL1.Controls.Add(Me.txtIP)
        Me.SecPANEL1.Controls.Add(Me.lblPORTA)
        Me.SecPANEL1.Controls.Add(Me.nudPORTA)
        Me.SecPANEL1.Controls.Add(Me.lblUSUARIO)
        Me.SecPANEL1.Controls.Add(Me.txtUSUARIO)
        Me.SecPANEL1.Controls.Add(Me.lblSENHA)
        Me.SecPANEL1.Controls.Add(Me.txtSENHA)
        Me.SecPANEL1.Location = New System.Drawing.Point(12, 12)
        Me.SecPANEL1.Name = "SecPANEL1"
        Me.SecPANEL1.Size = New System.Drawing.Size(446, 158)
        Me.SecPANEL1.TabIndex = 0
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Verdana", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(12, 12)
        Me.Label1.Name = "Label1"
        Me.Label1.Text = "Configurações Intelbras"
        '
        'lblIP, txtIP
        '
        Me.lblIP.AutoSize = True
        Me.lblIP.Location = New System.Drawing.Point(12, 48)
        Me.lblIP.Name = "lblIP"
        Me.lblIP.Text = "IP"
        Me.txtIP.Location = New System.Drawing.Point(240, 45)
        Me.txtIP.Name = "txtIP"
        Me.txtIP.Size = New System.Drawing.Size(200, 21)
        Me.txtIP.TabIndex = 1
        '
        'lblPORTA, nudPORTA
        '
        Me.lblPORTA.AutoSize = True
        Me.lblPORTA.Location = New System.Drawing.Point(12, 75)
        Me.lblPORTA.Name = "lblPORTA"
        Me.lblPORTA.Text = "Porta"
        Me.nudPORTA.Location = New System.Drawing.Point(240, 72)
        Me.nudPORTA.Name = "nudPORTA"
        Me.nudPORTA.Size = New System.Drawing.Size(120, 21)
        Me.nudPORTA.TabIndex = 2
        Me.nudPORTA.Maximum = New Decimal(New Integer() {65535, 0, 0, 0})
        '
        'lblUSUARIO, txtUSUARIO
        '
        Me.lblUSUARIO.AutoSize = True
        Me.lblUSUARIO.Location = New System.Drawing.Point(12, 102)
        Me.lblUSUARIO.Name = "lblUSUARIO"
        Me.lblUSUARIO.Text = "Usuário"
        Me.txtUSUARIO.Location = New System.Drawing.Point(240, 99)
        Me.txtUSUARIO.Name = "txtUSUARIO"
        Me.txtUSUARIO.Size = New System.Drawing.Size(200, 21)
        Me.txtUSUARIO.TabIndex = 3
        '
        'lblSENHA, txtSENHA
        '
        Me.lblSENHA.AutoSize = True
        Me.lblSENHA.Location = New System.Drawing.Point(12, 129)
        Me.lblSENHA.Name = "lblSENHA"
        Me.lblSENHA.Text = "Senha"
        Me.txtSENHA.Location = New System.Drawing.Point(240, 126)
        Me.txtSENHA.Name = "txtSENHA"
        Me.txtSENHA.Size = New System.Drawing.Size(200, 21)
        Me.txtSENHA.TabIndex = 4
        Me.txtSENHA.UseSystemPasswordChar = True
        '
        'frmCONFIG_INTELBRAS
        '
        Me.AcceptButton = Me.btnOK
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(246, Byte), Integer))
        Me.CancelButton = Me.btnCANCELAR
        Me.ClientSize = New System.Drawing.Size(470, 208)
        Me.Controls.Add(Me.SecPANEL1)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.btnCANCELAR)
        Me.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmCONFIG_INTELBRAS"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Configurações Intelbras"
        Me.SecPANEL1.ResumeLayout(False)
        Me.SecPANEL1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents btnOK As Galnelia.ControlsNet.secBOTAO
    Friend WithEvents btnCANCELAR As Galnelia.ControlsNet.secBOTAO
    Friend WithEvents SecPANEL1 As Galnelia.ControlsNet.secPANEL
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents lblIP As System.Windows.Forms.Label
    Friend WithEvents txtIP As Galnelia.ControlsNet.secTEXT
    Friend WithEvents lblPORTA As System.Windows.Forms.Label
    Friend WithEvents nudPORTA As System.Windows.Forms.NumericUpDown
    Friend WithEvents lblUSUARIO As System.Windows.Forms.Label
    Friend WithEvents txtUSUARIO As Galnelia.ControlsNet.secTEXT
    Friend WithEvents lblSENHA As System.Windows.Forms.Label
    Friend WithEvents txtSENHA As Galnelia.ControlsNet.secTEXT
End Class
