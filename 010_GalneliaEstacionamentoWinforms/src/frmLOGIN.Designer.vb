<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmLOGIN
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
        Me.SecPANEL1 = New Galnelia.ControlsNet.secPANEL()
        Me.imgLOGIN = New System.Windows.Forms.PictureBox()
        Me.lblTITULO = New System.Windows.Forms.Label()
        Me.lblUSUARIO = New System.Windows.Forms.Label()
        Me.txtUSUARIO = New Galnelia.ControlsNet.secTEXT()
        Me.lblSENHA = New System.Windows.Forms.Label()
        Me.txtSENHA = New Galnelia.ControlsNet.secTEXT()
        Me.lnkDICA = New System.Windows.Forms.LinkLabel()
        Me.btnOK = New Galnelia.ControlsNet.secBOTAO()
        Me.btnCANCELAR = New Galnelia.ControlsNet.secBOTAO()
        Me.SecPANEL1.SuspendLayout()
        CType(Me.imgLOGIN, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'SecPANEL1
        '
        Me.SecPANEL1.BackColor = System.Drawing.Color.White
        Me.SecPANEL1.Controls.Add(Me.imgLOGIN)
        Me.SecPANEL1.Controls.Add(Me.lblTITULO)
        Me.SecPANEL1.Controls.Add(Me.lblUSUARIO)
        Me.SecPANEL1.Controls.Add(Me.txtUSUARIO)
        Me.SecPANEL1.Controls.Add(Me.lblSENHA)
        Me.SecPANEL1.Controls.Add(Me.txtSENHA)
        Me.SecPANEL1.Controls.Add(Me.lnkDICA)
        Me.SecPANEL1.Location = New System.Drawing.Point(12, 12)
        Me.SecPANEL1.Name = "SecPANEL1"
        Me.SecPANEL1.Size = New System.Drawing.Size(327, 160)
        Me.SecPANEL1.TabIndex = 0
        '
        'imgLOGIN
        '
        Me.imgLOGIN.BackColor = System.Drawing.Color.Transparent
        Me.imgLOGIN.Image = My.Resources.Resources.imgLOGIN
        Me.imgLOGIN.Location = New System.Drawing.Point(15, 13)
        Me.imgLOGIN.Name = "imgLOGIN"
        Me.imgLOGIN.Size = New System.Drawing.Size(32, 32)
        Me.imgLOGIN.TabIndex = 0
        Me.imgLOGIN.TabStop = False
        '
        'lblTITULO
        '
        Me.lblTITULO.AutoSize = True
        Me.lblTITULO.Font = New System.Drawing.Font("Verdana", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTITULO.Location = New System.Drawing.Point(53, 20)
        Me.lblTITULO.Name = "lblTITULO"
        Me.lblTITULO.Size = New System.Drawing.Size(170, 18)
        Me.lblTITULO.TabIndex = 1
        Me.lblTITULO.Text = "Estacionamento.Net"
        '
        'lblUSUARIO
        '
        Me.lblUSUARIO.AutoSize = True
        Me.lblUSUARIO.Location = New System.Drawing.Point(15, 66)
        Me.lblUSUARIO.Name = "lblUSUARIO"
        Me.lblUSUARIO.Size = New System.Drawing.Size(51, 13)
        Me.lblUSUARIO.TabIndex = 2
        Me.lblUSUARIO.Text = "Usuário"
        '
        'txtUSUARIO
        '
        Me.txtUSUARIO.Location = New System.Drawing.Point(90, 63)
        Me.txtUSUARIO.MaxLength = 50
        Me.txtUSUARIO.Name = "txtUSUARIO"
        Me.txtUSUARIO.Size = New System.Drawing.Size(220, 21)
        Me.txtUSUARIO.TabIndex = 3
        '
        'lblSENHA
        '
        Me.lblSENHA.AutoSize = True
        Me.lblSENHA.Location = New System.Drawing.Point(15, 96)
        Me.lblSENHA.Name = "lblSENHA"
        Me.lblSENHA.Size = New System.Drawing.Size(42, 13)
        Me.lblSENHA.TabIndex = 4
        Me.lblSENHA.Text = "Senha"
        '
        'txtSENHA
        '
        Me.txtSENHA.Location = New System.Drawing.Point(90, 93)
        Me.txtSENHA.MaxLength = 50
        Me.txtSENHA.Name = "txtSENHA"
        Me.txtSENHA.Size = New System.Drawing.Size(220, 21)
        Me.txtSENHA.TabIndex = 5
        Me.txtSENHA.UseSystemPasswordChar = True
        '
        'lnkDICA
        '
        Me.lnkDICA.AutoSize = True
        Me.lnkDICA.Location = New System.Drawing.Point(87, 127)
        Me.lnkDICA.Name = "lnkDICA"
        Me.lnkDICA.Size = New System.Drawing.Size(88, 13)
        Me.lnkDICA.TabIndex = 6
        Me.lnkDICA.TabStop = True
        Me.lnkDICA.Text = "Dica da senha"
        '
        'btnOK
        '
        Me.btnOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnOK.Location = New System.Drawing.Point(173, 178)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(80, 20)
        Me.btnOK.TabIndex = 1
        Me.btnOK.Text = "OK"
        Me.btnOK.UseVisualStyleBackColor = True
        '
        'btnCANCELAR
        '
        Me.btnCANCELAR.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCANCELAR.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCANCELAR.Location = New System.Drawing.Point(259, 178)
        Me.btnCANCELAR.Name = "btnCANCELAR"
        Me.btnCANCELAR.Size = New System.Drawing.Size(80, 20)
        Me.btnCANCELAR.TabIndex = 2
        Me.btnCANCELAR.Text = "Cancelar"
        Me.btnCANCELAR.UseVisualStyleBackColor = True
        '
        'frmLOGIN
        '
        Me.AcceptButton = Me.btnOK
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(246, Byte), Integer))
        Me.CancelButton = Me.btnCANCELAR
        Me.ClientSize = New System.Drawing.Size(351, 210)
        Me.Controls.Add(Me.SecPANEL1)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.btnCANCELAR)
        Me.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmLOGIN"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Login"
        Me.SecPANEL1.ResumeLayout(False)
        Me.SecPANEL1.PerformLayout()
        CType(Me.imgLOGIN, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents SecPANEL1 As Galnelia.ControlsNet.secPANEL
    Friend WithEvents imgLOGIN As System.Windows.Forms.PictureBox
    Friend WithEvents lblTITULO As System.Windows.Forms.Label
    Friend WithEvents lblUSUARIO As System.Windows.Forms.Label
    Friend WithEvents txtUSUARIO As Galnelia.ControlsNet.secTEXT
    Friend WithEvents lblSENHA As System.Windows.Forms.Label
    Friend WithEvents txtSENHA As Galnelia.ControlsNet.secTEXT
    Friend WithEvents lnkDICA As System.Windows.Forms.LinkLabel
    Friend WithEvents btnOK As Galnelia.ControlsNet.secBOTAO
    Friend WithEvents btnCANCELAR As Galnelia.ControlsNet.secBOTAO
End Class
