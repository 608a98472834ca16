<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmCONFIG_PRIMMEACESSO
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
        Me.lblLEITOR1 = New System.Windows.Forms.Label()
        Me.cboLEITOR1 = New System.Windows.Forms.ComboBox()
        Me.lblLEITOR2 = New System.Windows.Forms.Label()
        Me.cboLEITOR2 = New System.Windows.Forms.ComboBox()
        Me.lblLEITOR_EXTERNO = New System.Windows.Forms.Label()
        Me.cboLEITOR_EXTERNO = New System.Windows.Forms.ComboBox()
        Me.lblLEITOR5 = New System.Windows.Forms.Label()
        Me.cboLEITOR5 = New System.Windows.Forms.ComboBox()
        Me.chkLEITOR1_MENSALISTA = New System.Windows.Forms.CheckBox()
        Me.chkLEITOR2_MENSALISTA = New System.Windows.Forms.CheckBox()
        Me.chkLEITOR4_MENSALISTA = New System.Windows.Forms.CheckBox()
        Me.chkLEITOR5_MENSALISTA = New System.Windows.Forms.CheckBox()
        Me.chkBIOMETRIA_MENSALISTA = New System.Windows.Forms.CheckBox()
        Me.chkBIOMETRIA_ONLINE = New System.Windows.Forms.CheckBox()
        Me.chkTICKET_BOTOEIRA = New System.Windows.Forms.CheckBox()
        Me.SecPANEL1.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnOK
        '
        Me.btnOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnOK.Location = New System.Drawing.Point(292, 354)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(80, 20)
        Me.btnOK.TabIndex = 1
        Me.btnOK.Text = "OK"
        Me.btnOK.UseVisualStyleBackColor = True
        '
        'btnCANCELAR
        '
        Me.btnCANCELAR.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCANCELAR.Location = New System.Drawing.Point(378, 354)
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
        Me.SecPANEL1.Controls.Add(Me.lblLEITOR1)
        Me.SecPANEL1.Controls.Add(Me.cboLEITOR1)
        Me.SecPANEL1.Controls.Add(Me.lblLEITOR2)
        Me.SecPANEL1.Controls.Add(Me.cboLEITOR2)
        Me.SecPANEL1.Controls.Add(Me.lblLEITOR_EXTERNO)
        Me.SecPANEL1.Controls.Add(Me.cboLEITOR_EXTERNO)
        Me.SecPANEL1.Controls.Add(Me.lblLEITOR5)
        Me.SecPANEL1.Controls.Add(Me.cboLEITOR5)
        Me.SecPANEL1.Controls.Add(Me.chkLEITOR1_MENSALISTA)
        Me.SecPANEL1.Controls.Add(Me.chkLEITOR2_MENSALISTA)
        Me.SecPANEL1.Controls.Add(Me.chkLEITOR4_MENSALISTA)
        Me.SecPANEL1.Controls.Add(Me.chkLEITOR5_MENSALISTA)
        Me.SecPANEL1.Controls.Add(Me.chkBIOMETRIA_MENSALISTA)
        Me.SecPANEL1.Controls.Add(Me.chkBIOMETRIA_ONLINE)
        Me.SecPANEL1.Controls.Add(Me.chkTICKET_BOTOEIRA)
        Me.SecPANEL1.Location = New System.Drawing.Point(12, 12)
        Me.SecPANEL1.Name = "SecPANEL1"
        Me.SecPANEL1.Size = New System.Drawing.Size(446, 333)
        Me.SecPANEL1.TabIndex = 0
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Verdana", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(12, 12)
        Me.Label1.Name = "Label1"
        Me.Label1.Text = "Configurações Primme Acesso"
        '
        'lblLEITOR1, cboLEITOR1
        '
        Me.lblLEITOR1.AutoSize = True
        Me.lblLEITOR1.Location = New System.Drawing.Point(12, 48)
        Me.lblLEITOR1.Name = "lblLEITOR1"
        Me.lblLEITOR1.Text = "Leitor 1"
        Me.cboLEITOR1.Location = New System.Drawing.Point(240, 45)
        Me.cboLEITOR1.Name = "cboLEITOR1"
        Me.cboLEITOR1.Size = New System.Drawing.Size(200, 21)
        Me.cboLEITOR1.TabIndex = 1
        Me.cboLEITOR1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboLEITOR1.Items.AddRange(New Object() {"Desativado", "Entrada", "Saída", "Automática", "Monitoramento", "QR Code"})
        '
        'lblLEITOR2, cboLEITOR2
        '
        Me.lblLEITOR2.AutoSize = True
        Me.lblLEITOR2.Location = New System.Drawing.Point(12, 75)
        Me.lblLEITOR2.Name = "lblLEITOR2"
        Me.lblLEITOR2.Text = "Leitor 2"
        Me.cboLEITOR2.Location = New System.Drawing.Point(240, 72)
        Me.cboLEITOR2.Name = "cboLEITOR2"
        Me.cboLEITOR2.Size = New System.Drawing.Size(200, 21)
        Me.cboLEITOR2.TabIndex = 2
        Me.cboLEITOR2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboLEITOR2.Items.AddRange(New Object() {"Desativado", "Entrada", "Saída", "Automática", "Monitoramento", "QR Code"})
        '
        'lblLEITOR_EXTERNO, cboLEITOR_EXTERNO
        '
        Me.lblLEITOR_EXTERNO.AutoSize = True
        Me.lblLEITOR_EXTERNO.Location = New System.Drawing.Point(12, 102)
        Me.lblLEITOR_EXTERNO.Name = "lblLEITOR_EXTERNO"
        Me.lblLEITOR_EXTERNO.Text = "Leitor externo"
        Me.cboLEITOR_EXTERNO.Location = New System.Drawing.Point(240, 99)
        Me.cboLEITOR_EXTERNO.Name = "cboLEITOR_EXTERNO"
        Me.cboLEITOR_EXTERNO.Size = New System.Drawing.Size(200, 21)
        Me.cboLEITOR_EXTERNO.TabIndex = 3
        Me.cboLEITOR_EXTERNO.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboLEITOR_EXTERNO.Items.AddRange(New Object() {"Desativado", "Entrada", "Saída", "Automática", "Monitoramento", "QR Code"})
        '
        'lblLEITOR5, cboLEITOR5
        '
        Me.lblLEITOR5.AutoSize = True
        Me.lblLEITOR5.Location = New System.Drawing.Point(12, 129)
        Me.lblLEITOR5.Name = "lblLEITOR5"
        Me.lblLEITOR5.Text = "Leitor 5"
        Me.cboLEITOR5.Location = New System.Drawing.Point(240, 126)
        Me.cboLEITOR5.Name = "cboLEITOR5"
        Me.cboLEITOR5.Size = New System.Drawing.Size(200, 21)
        Me.cboLEITOR5.TabIndex = 4
        Me.cboLEITOR5.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboLEITOR5.Items.AddRange(New Object() {"Desativado", "Entrada", "Saída", "Automática", "Monitoramento", "QR Code"})
        '
        'chkLEITOR1_MENSALISTA
        '
        Me.chkLEITOR1_MENSALISTA.AutoSize = True
        Me.chkLEITOR1_MENSALISTA.Location = New System.Drawing.Point(15, 153)
        Me.chkLEITOR1_MENSALISTA.Name = "chkLEITOR1_MENSALISTA"
        Me.chkLEITOR1_MENSALISTA.TabIndex = 5
        Me.chkLEITOR1_MENSALISTA.Text = "Leitor 1 controla mensalista"
        '
        'chkLEITOR2_MENSALISTA
        '
        Me.chkLEITOR2_MENSALISTA.AutoSize = True
        Me.chkLEITOR2_MENSALISTA.Location = New System.Drawing.Point(15, 178)
        Me.chkLEITOR2_MENSALISTA.Name = "chkLEITOR2_MENSALISTA"
        Me.chkLEITOR2_MENSALISTA.TabIndex = 6
        Me.chkLEITOR2_MENSALISTA.Text = "Leitor 2 controla mensalista"
        '
        'chkLEITOR4_MENSALISTA
        '
        Me.chkLEITOR4_MENSALISTA.AutoSize = True
        Me.chkLEITOR4_MENSALISTA.Location = New System.Drawing.Point(15, 203)
        Me.chkLEITOR4_MENSALISTA.Name = "chkLEITOR4_MENSALISTA"
        Me.chkLEITOR4_MENSALISTA.TabIndex = 7
        Me.chkLEITOR4_MENSALISTA.Text = "Leitor externo controla mensalista"
        '
        'chkLEITOR5_MENSALISTA
        '
        Me.chkLEITOR5_MENSALISTA.AutoSize = True
        Me.chkLEITOR5_MENSALISTA.Location = New System.Drawing.Point(15, 228)
        Me.chkLEITOR5_MENSALISTA.Name = "chkLEITOR5_MENSALISTA"
        Me.chkLEITOR5_MENSALISTA.TabIndex = 8
        Me.chkLEITOR5_MENSALISTA.Text = "Leitor 5 controla mensalista"
        '
        'chkBIOMETRIA_MENSALISTA
        '
        Me.chkBIOMETRIA_MENSALISTA.AutoSize = True
        Me.chkBIOMETRIA_MENSALISTA.Location = New System.Drawing.Point(15, 253)
        Me.chkBIOMETRIA_MENSALISTA.Name = "chkBIOMETRIA_MENSALISTA"
        Me.chkBIOMETRIA_MENSALISTA.TabIndex = 9
        Me.chkBIOMETRIA_MENSALISTA.Text = "Biometria controla mensalista"
        '
        'chkBIOMETRIA_ONLINE
        '
        Me.chkBIOMETRIA_ONLINE.AutoSize = True
        Me.chkBIOMETRIA_ONLINE.Location = New System.Drawing.Point(15, 278)
        Me.chkBIOMETRIA_ONLINE.Name = "chkBIOMETRIA_ONLINE"
        Me.chkBIOMETRIA_ONLINE.TabIndex = 10
        Me.chkBIOMETRIA_ONLINE.Text = "Biometria online"
        '
        'chkTICKET_BOTOEIRA
        '
        Me.chkTICKET_BOTOEIRA.AutoSize = True
        Me.chkTICKET_BOTOEIRA.Location = New System.Drawing.Point(15, 303)
        Me.chkTICKET_BOTOEIRA.Name = "chkTICKET_BOTOEIRA"
        Me.chkTICKET_BOTOEIRA.TabIndex = 11
        Me.chkTICKET_BOTOEIRA.Text = "Criar ticket padrão (data e hora) por botoeira"
        '
        'frmCONFIG_PRIMMEACESSO
        '
        Me.AcceptButton = Me.btnOK
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(246, Byte), Integer))
        Me.CancelButton = Me.btnCANCELAR
        Me.ClientSize = New System.Drawing.Size(470, 383)
        Me.Controls.Add(Me.SecPANEL1)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.btnCANCELAR)
        Me.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmCONFIG_PRIMMEACESSO"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Configurações Primme Acesso"
        Me.SecPANEL1.ResumeLayout(False)
        Me.SecPANEL1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents btnOK As Galnelia.ControlsNet.secBOTAO
    Friend WithEvents btnCANCELAR As Galnelia.ControlsNet.secBOTAO
    Friend WithEvents SecPANEL1 As Galnelia.ControlsNet.secPANEL
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents lblLEITOR1 As System.Windows.Forms.Label
    Friend WithEvents cboLEITOR1 As System.Windows.Forms.ComboBox
    Friend WithEvents lblLEITOR2 As System.Windows.Forms.Label
    Friend WithEvents cboLEITOR2 As System.Windows.Forms.ComboBox
    Friend WithEvents lblLEITOR_EXTERNO As System.Windows.Forms.Label
    Friend WithEvents cboLEITOR_EXTERNO As System.Windows.Forms.ComboBox
    Friend WithEvents lblLEITOR5 As System.Windows.Forms.Label
    Friend WithEvents cboLEITOR5 As System.Windows.Forms.ComboBox
    Friend WithEvents chkLEITOR1_MENSALISTA As System.Windows.Forms.CheckBox
    Friend WithEvents chkLEITOR2_MENSALISTA As System.Windows.Forms.CheckBox
    Friend WithEvents chkLEITOR4_MENSALISTA As System.Windows.Forms.CheckBox
    Friend WithEvents chkLEITOR5_MENSALISTA As System.Windows.Forms.CheckBox
    Friend WithEvents chkBIOMETRIA_MENSALISTA As System.Windows.Forms.CheckBox
    Friend WithEvents chkBIOMETRIA_ONLINE As System.Windows.Forms.CheckBox
    Friend WithEvents chkTICKET_BOTOEIRA As System.Windows.Forms.CheckBox
End Class
