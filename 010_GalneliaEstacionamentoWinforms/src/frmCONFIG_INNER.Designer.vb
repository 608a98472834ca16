<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmCONFIG_INNER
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
        Me.lblIMPRESSORA_IP = New System.Windows.Forms.Label()
        Me.txtIMPRESSORA_IP = New Galnelia.ControlsNet.secTEXT()
        Me.lblIMPRESSORA_PORTA = New System.Windows.Forms.Label()
        Me.nudIMPRESSORA_PORTA = New System.Windows.Forms.NumericUpDown()
        Me.chkTECLADO_MENSALISTA = New System.Windows.Forms.CheckBox()
        Me.chkBIOMETRIA_MENSALISTA = New System.Windows.Forms.CheckBox()
        Me.chkLEITOR1_MENSALISTA = New System.Windows.Forms.CheckBox()
        Me.chkLEITOR2_MENSALISTA = New System.Windows.Forms.CheckBox()
        Me.SecPANEL1.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnOK
        '
        Me.btnOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnOK.Location = New System.Drawing.Point(292, 225)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(80, 20)
        Me.btnOK.TabIndex = 1
        Me.btnOK.Text = "OK"
        Me.btnOK.UseVisualStyleBackColor = True
        '
        'btnCANCELAR
        '
        Me.btnCANCELAR.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCANCELAR.Location = New System.Drawing.Point(378, 225)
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
        Me.SecPANEL1.Controls.Add(Me.lblIMPRESSORA_IP)
        Me.SecPANEL1.Controls.Add(Me.txtIMPRESSORA_IP)
        Me.SecPANEL1.Controls.Add(Me.lblIMPRESSORA_PORTA)
        Me.SecPANEL1.Controls.Add(Me.nudIMPRESSORA_PORTA)
        Me.SecPANEL1.Controls.Add(Me.chkTECLADO_MENSALISTA)
        Me.SecPANEL1.Controls.Add(Me.chkBIOMETRIA_MENSALISTA)
        Me.SecPANEL1.Controls.Add(Me.chkLEITOR1_MENSALISTA)
        Me.SecPANEL1.Controls.Add(Me.chkLEITOR2_MENSALISTA)
        Me.SecPANEL1.Location = New System.Drawing.Point(12, 12)
        Me.SecPANEL1.Name = "SecPANEL1"
        Me.SecPANEL1.Size = New System.Drawing.Size(446, 204)
        Me.SecPANEL1.TabIndex = 0
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Verdana", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(12, 12)
        Me.Label1.Name = "Label1"
        Me.Label1.Text = "Configurações Inner"
        '
        'lblIMPRESSORA_IP, txtIMPRESSORA_IP
        '
        Me.lblIMPRESSORA_IP.AutoSize = True
        Me.lblIMPRESSORA_IP.Location = New System.Drawing.Point(12, 48)
        Me.lblIMPRESSORA_IP.Name = "lblIMPRESSORA_IP"
        Me.lblIMPRESSORA_IP.Text = "IP da impressora"
        Me.txtIMPRESSORA_IP.Location = New System.Drawing.Point(240, 45)
        Me.txtIMPRESSORA_IP.Name = "txtIMPRESSORA_IP"
        Me.txtIMPRESSORA_IP.Size = New System.Drawing.Size(200, 21)
        Me.txtIMPRESSORA_IP.TabIndex = 1
        '
        'lblIMPRESSORA_PORTA, nudIMPRESSORA_PORTA
        '
        Me.lblIMPRESSORA_PORTA.AutoSize = True
        Me.lblIMPRESSORA_PORTA.Location = New System.Drawing.Point(12, 75)
        Me.lblIMPRESSORA_PORTA.Name = "lblIMPRESSORA_PORTA"
        Me.lblIMPRESSORA_PORTA.Text = "Porta da impressora"
        Me.nudIMPRESSORA_PORTA.Location = New System.Drawing.Point(240, 72)
        Me.nudIMPRESSORA_PORTA.Name = "nudIMPRESSORA_PORTA"
        Me.nudIMPRESSORA_PORTA.Size = New System.Drawing.Size(120, 21)
        Me.nudIMPRESSORA_PORTA.TabIndex = 2
        Me.nudIMPRESSORA_PORTA.Maximum = New Decimal(New Integer() {65535, 0, 0, 0})
        '
        'chkTECLADO_MENSALISTA
        '
        Me.chkTECLADO_MENSALISTA.AutoSize = True
        Me.chkTECLADO_MENSALISTA.Location = New System.Drawing.Point(15, 99)
        Me.chkTECLADO_MENSALISTA.Name = "chkTECLADO_MENSALISTA"
        Me.chkTECLADO_MENSALISTA.TabIndex = 3
        Me.chkTECLADO_MENSALISTA.Text = "Teclado controla mensalista"
        '
        'chkBIOMETRIA_MENSALISTA
        '
        Me.chkBIOMETRIA_MENSALISTA.AutoSize = True
        Me.chkBIOMETRIA_MENSALISTA.Location = New System.Drawing.Point(15, 124)
        Me.chkBIOMETRIA_MENSALISTA.Name = "chkBIOMETRIA_MENSALISTA"
        Me.chkBIOMETRIA_MENSALISTA.TabIndex = 4
        Me.chkBIOMETRIA_MENSALISTA.Text = "Módulo biométrico controla mensalista"
        '
        'chkLEITOR1_MENSALISTA
        '
        Me.chkLEITOR1_MENSALISTA.AutoSize = True
        Me.chkLEITOR1_MENSALISTA.Location = New System.Drawing.Point(15, 149)
        Me.chkLEITOR1_MENSALISTA.Name = "chkLEITOR1_MENSALISTA"
        Me.chkLEITOR1_MENSALISTA.TabIndex = 5
        Me.chkLEITOR1_MENSALISTA.Text = "Leitor 1 controla mensalista"
        '
        'chkLEITOR2_MENSALISTA
        '
        Me.chkLEITOR2_MENSALISTA.AutoSize = True
        Me.chkLEITOR2_MENSALISTA.Location = New System.Drawing.Point(15, 174)
        Me.chkLEITOR2_MENSALISTA.Name = "chkLEITOR2_MENSALISTA"
        Me.chkLEITOR2_MENSALISTA.TabIndex = 6
        Me.chkLEITOR2_MENSALISTA.Text = "Leitor 2 controla mensalista"
        '
        'frmCONFIG_INNER
        '
        Me.AcceptButton = Me.btnOK
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(246, Byte), Integer))
        Me.CancelButton = Me.btnCANCELAR
        Me.ClientSize = New System.Drawing.Size(470, 254)
        Me.Controls.Add(Me.SecPANEL1)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.btnCANCELAR)
        Me.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmCONFIG_INNER"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Configurações Inner"
        Me.SecPANEL1.ResumeLayout(False)
        Me.SecPANEL1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents btnOK As Galnelia.ControlsNet.secBOTAO
    Friend WithEvents btnCANCELAR As Galnelia.ControlsNet.secBOTAO
    Friend WithEvents SecPANEL1 As Galnelia.ControlsNet.secPANEL
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents lblIMPRESSORA_IP As System.Windows.Forms.Label
    Friend WithEvents txtIMPRESSORA_IP As Galnelia.ControlsNet.secTEXT
    Friend WithEvents lblIMPRESSORA_PORTA As System.Windows.Forms.Label
    Friend WithEvents nudIMPRESSORA_PORTA As System.Windows.Forms.NumericUpDown
    Friend WithEvents chkTECLADO_MENSALISTA As System.Windows.Forms.CheckBox
    Friend WithEvents chkBIOMETRIA_MENSALISTA As System.Windows.Forms.CheckBox
    Friend WithEvents chkLEITOR1_MENSALISTA As System.Windows.Forms.CheckBox
    Friend WithEvents chkLEITOR2_MENSALISTA As System.Windows.Forms.CheckBox
End Class
