<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmCONFIG_TEC_IHM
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
        Me.lblBIOMETRIA_ONLINE = New System.Windows.Forms.Label()
        Me.cboBIOMETRIA_ONLINE = New System.Windows.Forms.ComboBox()
        Me.lblPROCESSO_BOTAO = New System.Windows.Forms.Label()
        Me.nudPROCESSO_BOTAO = New System.Windows.Forms.NumericUpDown()
        Me.chkTECLADO_MENSALISTA = New System.Windows.Forms.CheckBox()
        Me.chkBARRAS_MENSALISTA = New System.Windows.Forms.CheckBox()
        Me.chkBIOMETRICO_MENSALISTA = New System.Windows.Forms.CheckBox()
        Me.chkPROXIMIDADE_MENSALISTA = New System.Windows.Forms.CheckBox()
        Me.chkPROXIMIDADE2_MENSALISTA = New System.Windows.Forms.CheckBox()
        Me.SecPANEL1.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnOK
        '
        Me.btnOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnOK.Location = New System.Drawing.Point(292, 250)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(80, 20)
        Me.btnOK.TabIndex = 1
        Me.btnOK.Text = "OK"
        Me.btnOK.UseVisualStyleBackColor = True
        '
        'btnCANCELAR
        '
        Me.btnCANCELAR.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCANCELAR.Location = New System.Drawing.Point(378, 250)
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
        Me.SecPANEL1.Controls.Add(Me.lblBIOMETRIA_ONLINE)
        Me.SecPANEL1.Controls.Add(Me.cboBIOMETRIA_ONLINE)
        Me.SecPANEL1.Controls.Add(Me.lblPROCESSO_BOTAO)
        Me.SecPANEL1.Controls.Add(Me.nudPROCESSO_BOTAO)
        Me.SecPANEL1.Controls.Add(Me.chkTECLADO_MENSALISTA)
        Me.SecPANEL1.Controls.Add(Me.chkBARRAS_MENSALISTA)
        Me.SecPANEL1.Controls.Add(Me.chkBIOMETRICO_MENSALISTA)
        Me.SecPANEL1.Controls.Add(Me.chkPROXIMIDADE_MENSALISTA)
        Me.SecPANEL1.Controls.Add(Me.chkPROXIMIDADE2_MENSALISTA)
        Me.SecPANEL1.Location = New System.Drawing.Point(12, 12)
        Me.SecPANEL1.Name = "SecPANEL1"
        Me.SecPANEL1.Size = New System.Drawing.Size(446, 229)
        Me.SecPANEL1.TabIndex = 0
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Verdana", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(12, 12)
        Me.Label1.Name = "Label1"
        Me.Label1.Text = "Configurações Tecnibra IHM"
        '
        'lblBIOMETRIA_ONLINE, cboBIOMETRIA_ONLINE
        '
        Me.lblBIOMETRIA_ONLINE.AutoSize = True
        Me.lblBIOMETRIA_ONLINE.Location = New System.Drawing.Point(12, 48)
        Me.lblBIOMETRIA_ONLINE.Name = "lblBIOMETRIA_ONLINE"
        Me.lblBIOMETRIA_ONLINE.Text = "Biometria online"
        Me.cboBIOMETRIA_ONLINE.Location = New System.Drawing.Point(240, 45)
        Me.cboBIOMETRIA_ONLINE.Name = "cboBIOMETRIA_ONLINE"
        Me.cboBIOMETRIA_ONLINE.Size = New System.Drawing.Size(200, 21)
        Me.cboBIOMETRIA_ONLINE.TabIndex = 1
        Me.cboBIOMETRIA_ONLINE.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboBIOMETRIA_ONLINE.Items.AddRange(New Object() {"Nenhuma", "Inativo", "Ativo"})
        '
        'lblPROCESSO_BOTAO, nudPROCESSO_BOTAO
        '
        Me.lblPROCESSO_BOTAO.AutoSize = True
        Me.lblPROCESSO_BOTAO.Location = New System.Drawing.Point(12, 75)
        Me.lblPROCESSO_BOTAO.Name = "lblPROCESSO_BOTAO"
        Me.lblPROCESSO_BOTAO.Text = "Processo do botão (id)"
        Me.nudPROCESSO_BOTAO.Location = New System.Drawing.Point(240, 72)
        Me.nudPROCESSO_BOTAO.Name = "nudPROCESSO_BOTAO"
        Me.nudPROCESSO_BOTAO.Size = New System.Drawing.Size(120, 21)
        Me.nudPROCESSO_BOTAO.TabIndex = 2
        Me.nudPROCESSO_BOTAO.Maximum = New Decimal(New Integer() {999999, 0, 0, 0})
        '
        'chkTECLADO_MENSALISTA
        '
        Me.chkTECLADO_MENSALISTA.AutoSize = True
        Me.chkTECLADO_MENSALISTA.Location = New System.Drawing.Point(15, 99)
        Me.chkTECLADO_MENSALISTA.Name = "chkTECLADO_MENSALISTA"
        Me.chkTECLADO_MENSALISTA.TabIndex = 3
        Me.chkTECLADO_MENSALISTA.Text = "Leitor teclado controla mensalista"
        '
        'chkBARRAS_MENSALISTA
        '
        Me.chkBARRAS_MENSALISTA.AutoSize = True
        Me.chkBARRAS_MENSALISTA.Location = New System.Drawing.Point(15, 124)
        Me.chkBARRAS_MENSALISTA.Name = "chkBARRAS_MENSALISTA"
        Me.chkBARRAS_MENSALISTA.TabIndex = 4
        Me.chkBARRAS_MENSALISTA.Text = "Leitor de barras controla mensalista"
        '
        'chkBIOMETRICO_MENSALISTA
        '
        Me.chkBIOMETRICO_MENSALISTA.AutoSize = True
        Me.chkBIOMETRICO_MENSALISTA.Location = New System.Drawing.Point(15, 149)
        Me.chkBIOMETRICO_MENSALISTA.Name = "chkBIOMETRICO_MENSALISTA"
        Me.chkBIOMETRICO_MENSALISTA.TabIndex = 5
        Me.chkBIOMETRICO_MENSALISTA.Text = "Leitor biométrico controla mensalista"
        '
        'chkPROXIMIDADE_MENSALISTA
        '
        Me.chkPROXIMIDADE_MENSALISTA.AutoSize = True
        Me.chkPROXIMIDADE_MENSALISTA.Location = New System.Drawing.Point(15, 174)
        Me.chkPROXIMIDADE_MENSALISTA.Name = "chkPROXIMIDADE_MENSALISTA"
        Me.chkPROXIMIDADE_MENSALISTA.TabIndex = 6
        Me.chkPROXIMIDADE_MENSALISTA.Text = "Leitor de proximidade controla mensalista"
        '
        'chkPROXIMIDADE2_MENSALISTA
        '
        Me.chkPROXIMIDADE2_MENSALISTA.AutoSize = True
        Me.chkPROXIMIDADE2_MENSALISTA.Location = New System.Drawing.Point(15, 199)
        Me.chkPROXIMIDADE2_MENSALISTA.Name = "chkPROXIMIDADE2_MENSALISTA"
        Me.chkPROXIMIDADE2_MENSALISTA.TabIndex = 7
        Me.chkPROXIMIDADE2_MENSALISTA.Text = "Leitor de proximidade 2 controla mensalista"
        '
        'frmCONFIG_TEC_IHM
        '
        Me.AcceptButton = Me.btnOK
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(246, Byte), Integer))
        Me.CancelButton = Me.btnCANCELAR
        Me.ClientSize = New System.Drawing.Size(470, 279)
        Me.Controls.Add(Me.SecPANEL1)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.btnCANCELAR)
        Me.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmCONFIG_TEC_IHM"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Configurações Tecnibra IHM"
        Me.SecPANEL1.ResumeLayout(False)
        Me.SecPANEL1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents btnOK As Galnelia.ControlsNet.secBOTAO
    Friend WithEvents btnCANCELAR As Galnelia.ControlsNet.secBOTAO
    Friend WithEvents SecPANEL1 As Galnelia.ControlsNet.secPANEL
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents lblBIOMETRIA_ONLINE As System.Windows.Forms.Label
    Friend WithEvents cboBIOMETRIA_ONLINE As System.Windows.Forms.ComboBox
    Friend WithEvents lblPROCESSO_BOTAO As System.Windows.Forms.Label
    Friend WithEvents nudPROCESSO_BOTAO As System.Windows.Forms.NumericUpDown
    Friend WithEvents chkTECLADO_MENSALISTA As System.Windows.Forms.CheckBox
    Friend WithEvents chkBARRAS_MENSALISTA As System.Windows.Forms.CheckBox
    Friend WithEvents chkBIOMETRICO_MENSALISTA As System.Windows.Forms.CheckBox
    Friend WithEvents chkPROXIMIDADE_MENSALISTA As System.Windows.Forms.CheckBox
    Friend WithEvents chkPROXIMIDADE2_MENSALISTA As System.Windows.Forms.CheckBox
End Class
