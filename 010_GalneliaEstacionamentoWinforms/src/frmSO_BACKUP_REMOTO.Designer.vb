<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSO_BACKUP_REMOTO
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
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.lblTITULO = New System.Windows.Forms.Label()
        Me.lblSTATUS = New System.Windows.Forms.Label()
        Me.SecPANEL1 = New Galnelia.ControlsNet.secPANEL()
        Me.lblATE = New System.Windows.Forms.Label()
        Me.lblAVISO_INTERNET = New System.Windows.Forms.Label()
        Me.lblADMIN = New System.Windows.Forms.Label()
        Me.chkBAC_REMOTO = New System.Windows.Forms.CheckBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txtNOME = New Galnelia.ControlsNet.secTEXT()
        Me.lnkVERIFICAR = New System.Windows.Forms.LinkLabel()
        Me.lnkHISTORICO = New System.Windows.Forms.LinkLabel()
        Me.btnOK = New Galnelia.ControlsNet.secBOTAO()
        Me.btnCANCELAR = New Galnelia.ControlsNet.secBOTAO()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SecPANEL1.SuspendLayout()
        Me.SuspendLayout()
        '
        'PictureBox1
        '
        Me.PictureBox1.Location = New System.Drawing.Point(12, 12)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(32, 32)
        Me.PictureBox1.TabStop = False
        '
        'lblTITULO
        '
        Me.lblTITULO.Location = New System.Drawing.Point(50, 26)
        Me.lblTITULO.Name = "lblTITULO"
        Me.lblTITULO.AutoSize = True
        Me.lblTITULO.Text = "Backup Remoto |"
        Me.lblTITULO.Font = New System.Drawing.Font("Verdana", 11.25!, System.Drawing.FontStyle.Bold)
        '
        'lblSTATUS
        '
        Me.lblSTATUS.Location = New System.Drawing.Point(210, 31)
        Me.lblSTATUS.Name = "lblSTATUS"
        Me.lblSTATUS.AutoSize = True
        Me.lblSTATUS.Text = "Serviços On-line"
        '
        'SecPANEL1
        '
        Me.SecPANEL1.Location = New System.Drawing.Point(12, 52)
        Me.SecPANEL1.Name = "SecPANEL1"
        Me.SecPANEL1.Size = New System.Drawing.Size(596, 240)
        Me.SecPANEL1.Anchor = CType(System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.SecPANEL1.BackColor = System.Drawing.Color.White
        Me.SecPANEL1.Controls.Add(Me.lblATE)
        Me.SecPANEL1.Controls.Add(Me.lblAVISO_INTERNET)
        Me.SecPANEL1.Controls.Add(Me.lblADMIN)
        Me.SecPANEL1.Controls.Add(Me.chkBAC_REMOTO)
        Me.SecPANEL1.Controls.Add(Me.Label3)
        Me.SecPANEL1.Controls.Add(Me.txtNOME)
        Me.SecPANEL1.Controls.Add(Me.lnkVERIFICAR)
        Me.SecPANEL1.Controls.Add(Me.lnkHISTORICO)
        '
        'lblATE
        '
        Me.lblATE.Location = New System.Drawing.Point(16, 15)
        Me.lblATE.Name = "lblATE"
        Me.lblATE.Size = New System.Drawing.Size(560, 45)
        Me.lblATE.Text = "O serviço de backup remoto envia pela Internet uma cópia do backup automático do banco de dados, feito ao fechar o sistema, para o servidor do serviço."
        '
        'lblAVISO_INTERNET
        '
        Me.lblAVISO_INTERNET.Location = New System.Drawing.Point(16, 62)
        Me.lblAVISO_INTERNET.Name = "lblAVISO_INTERNET"
        Me.lblAVISO_INTERNET.Size = New System.Drawing.Size(560, 30)
        Me.lblAVISO_INTERNET.Text = ""
        '
        'lblADMIN
        '
        Me.lblADMIN.Location = New System.Drawing.Point(16, 95)
        Me.lblADMIN.Name = "lblADMIN"
        Me.lblADMIN.AutoSize = True
        Me.lblADMIN.Text = "ATENÇÃO: Somente usuários administradores podem alterar configurações desta tela."
        '
        'chkBAC_REMOTO
        '
        Me.chkBAC_REMOTO.Location = New System.Drawing.Point(19, 118)
        Me.chkBAC_REMOTO.Name = "chkBAC_REMOTO"
        Me.chkBAC_REMOTO.Size = New System.Drawing.Size(0, 0)
        Me.chkBAC_REMOTO.AutoSize = True
        Me.chkBAC_REMOTO.Text = "Habilitar serviço de Backup Remoto"
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(16, 150)
        Me.Label3.Name = "Label3"
        Me.Label3.AutoSize = True
        Me.Label3.Text = "Empresa"
        '
        'txtNOME
        '
        Me.txtNOME.Location = New System.Drawing.Point(114, 146)
        Me.txtNOME.Name = "txtNOME"
        Me.txtNOME.Size = New System.Drawing.Size(460, 21)
        Me.txtNOME.ReadOnly = True
        '
        'lnkVERIFICAR
        '
        Me.lnkVERIFICAR.Location = New System.Drawing.Point(111, 180)
        Me.lnkVERIFICAR.Name = "lnkVERIFICAR"
        Me.lnkVERIFICAR.Size = New System.Drawing.Size(0, 0)
        Me.lnkVERIFICAR.AutoSize = True
        Me.lnkVERIFICAR.Text = "Verificar se o serviço está ativo para esta empresa"
        '
        'lnkHISTORICO
        '
        Me.lnkHISTORICO.Location = New System.Drawing.Point(111, 203)
        Me.lnkHISTORICO.Name = "lnkHISTORICO"
        Me.lnkHISTORICO.Size = New System.Drawing.Size(0, 0)
        Me.lnkHISTORICO.AutoSize = True
        Me.lnkHISTORICO.Text = "Histórico de utilizações do serviço"
        '
        'btnOK
        '
        Me.btnOK.Location = New System.Drawing.Point(12, 300)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(81, 20)
        Me.btnOK.Text = "Concluir"
        Me.btnOK.Anchor = CType(System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left, System.Windows.Forms.AnchorStyles)
        Me.btnOK.UseVisualStyleBackColor = True
        '
        'btnCANCELAR
        '
        Me.btnCANCELAR.Location = New System.Drawing.Point(102, 300)
        Me.btnCANCELAR.Name = "btnCANCELAR"
        Me.btnCANCELAR.Size = New System.Drawing.Size(81, 20)
        Me.btnCANCELAR.Text = "Cancelar"
        Me.btnCANCELAR.Anchor = CType(System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left, System.Windows.Forms.AnchorStyles)
        Me.btnCANCELAR.UseVisualStyleBackColor = True
        '
        'frmSO_BACKUP_REMOTO
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(246, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(620, 330)
        Me.Controls.Add(Me.PictureBox1)
        Me.Controls.Add(Me.lblTITULO)
        Me.Controls.Add(Me.lblSTATUS)
        Me.Controls.Add(Me.SecPANEL1)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.btnCANCELAR)
        Me.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.Name = "frmSO_BACKUP_REMOTO"
        Me.Text = "Backup Remoto"
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SecPANEL1.ResumeLayout(False)
        Me.SecPANEL1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents lblTITULO As System.Windows.Forms.Label
    Friend WithEvents lblSTATUS As System.Windows.Forms.Label
    Friend WithEvents SecPANEL1 As Galnelia.ControlsNet.secPANEL
    Friend WithEvents lblATE As System.Windows.Forms.Label
    Friend WithEvents lblAVISO_INTERNET As System.Windows.Forms.Label
    Friend WithEvents lblADMIN As System.Windows.Forms.Label
    Friend WithEvents chkBAC_REMOTO As System.Windows.Forms.CheckBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txtNOME As Galnelia.ControlsNet.secTEXT
    Friend WithEvents lnkVERIFICAR As System.Windows.Forms.LinkLabel
    Friend WithEvents lnkHISTORICO As System.Windows.Forms.LinkLabel
    Friend WithEvents btnOK As Galnelia.ControlsNet.secBOTAO
    Friend WithEvents btnCANCELAR As Galnelia.ControlsNet.secBOTAO
End Class
