<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSO_BIO_WEB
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
        Me.lblADMIN = New System.Windows.Forms.Label()
        Me.lblCODIGO = New System.Windows.Forms.Label()
        Me.txtCODIGO = New Galnelia.ControlsNet.secTEXT()
        Me.lblSERVIDOR = New System.Windows.Forms.Label()
        Me.txtSERVIDOR = New Galnelia.ControlsNet.secTEXT()
        Me.lblUSUARIO = New System.Windows.Forms.Label()
        Me.txtUSUARIO = New Galnelia.ControlsNet.secTEXT()
        Me.lblSENHA = New System.Windows.Forms.Label()
        Me.txtSENHA = New Galnelia.ControlsNet.secTEXT()
        Me.chkCADASTRAR_AUTO = New System.Windows.Forms.CheckBox()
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
        Me.lblTITULO.Text = "BioWeb |"
        Me.lblTITULO.Font = New System.Drawing.Font("Verdana", 11.25!, System.Drawing.FontStyle.Bold)
        '
        'lblSTATUS
        '
        Me.lblSTATUS.Location = New System.Drawing.Point(140, 31)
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
        Me.SecPANEL1.Controls.Add(Me.lblADMIN)
        Me.SecPANEL1.Controls.Add(Me.lblCODIGO)
        Me.SecPANEL1.Controls.Add(Me.txtCODIGO)
        Me.SecPANEL1.Controls.Add(Me.lblSERVIDOR)
        Me.SecPANEL1.Controls.Add(Me.txtSERVIDOR)
        Me.SecPANEL1.Controls.Add(Me.lblUSUARIO)
        Me.SecPANEL1.Controls.Add(Me.txtUSUARIO)
        Me.SecPANEL1.Controls.Add(Me.lblSENHA)
        Me.SecPANEL1.Controls.Add(Me.txtSENHA)
        Me.SecPANEL1.Controls.Add(Me.chkCADASTRAR_AUTO)
        '
        'lblATE
        '
        Me.lblATE.Location = New System.Drawing.Point(16, 15)
        Me.lblATE.Name = "lblATE"
        Me.lblATE.Size = New System.Drawing.Size(560, 30)
        Me.lblATE.Text = "Reconhecimento facial BioWeb: as faces das pessoas são cadastradas e identificadas no servidor BioWeb."
        '
        'lblADMIN
        '
        Me.lblADMIN.Location = New System.Drawing.Point(16, 50)
        Me.lblADMIN.Name = "lblADMIN"
        Me.lblADMIN.AutoSize = True
        Me.lblADMIN.Text = "ATENÇÃO: Somente usuários administradores podem alterar configurações desta tela."
        '
        'lblCODIGO
        '
        Me.lblCODIGO.Location = New System.Drawing.Point(16, 78)
        Me.lblCODIGO.Name = "lblCODIGO"
        Me.lblCODIGO.AutoSize = True
        Me.lblCODIGO.Text = "Código do cliente"
        '
        'txtCODIGO
        '
        Me.txtCODIGO.Location = New System.Drawing.Point(160, 74)
        Me.txtCODIGO.Name = "txtCODIGO"
        Me.txtCODIGO.Size = New System.Drawing.Size(200, 21)
        '
        'lblSERVIDOR
        '
        Me.lblSERVIDOR.Location = New System.Drawing.Point(16, 105)
        Me.lblSERVIDOR.Name = "lblSERVIDOR"
        Me.lblSERVIDOR.AutoSize = True
        Me.lblSERVIDOR.Text = "Endereço do servidor"
        '
        'txtSERVIDOR
        '
        Me.txtSERVIDOR.Location = New System.Drawing.Point(160, 101)
        Me.txtSERVIDOR.Name = "txtSERVIDOR"
        Me.txtSERVIDOR.Size = New System.Drawing.Size(414, 21)
        '
        'lblUSUARIO
        '
        Me.lblUSUARIO.Location = New System.Drawing.Point(16, 132)
        Me.lblUSUARIO.Name = "lblUSUARIO"
        Me.lblUSUARIO.AutoSize = True
        Me.lblUSUARIO.Text = "Usuário"
        '
        'txtUSUARIO
        '
        Me.txtUSUARIO.Location = New System.Drawing.Point(160, 128)
        Me.txtUSUARIO.Name = "txtUSUARIO"
        Me.txtUSUARIO.Size = New System.Drawing.Size(200, 21)
        '
        'lblSENHA
        '
        Me.lblSENHA.Location = New System.Drawing.Point(16, 159)
        Me.lblSENHA.Name = "lblSENHA"
        Me.lblSENHA.AutoSize = True
        Me.lblSENHA.Text = "Senha"
        '
        'txtSENHA
        '
        Me.txtSENHA.Location = New System.Drawing.Point(160, 155)
        Me.txtSENHA.Name = "txtSENHA"
        Me.txtSENHA.Size = New System.Drawing.Size(200, 21)
        Me.txtSENHA.UseSystemPasswordChar = True
        '
        'chkCADASTRAR_AUTO
        '
        Me.chkCADASTRAR_AUTO.Location = New System.Drawing.Point(19, 186)
        Me.chkCADASTRAR_AUTO.Name = "chkCADASTRAR_AUTO"
        Me.chkCADASTRAR_AUTO.Size = New System.Drawing.Size(0, 0)
        Me.chkCADASTRAR_AUTO.AutoSize = True
        Me.chkCADASTRAR_AUTO.Text = "Cadastrar faces automaticamente ao incluir pessoas"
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
        'frmSO_BIO_WEB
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
        Me.Name = "frmSO_BIO_WEB"
        Me.Text = "BioWeb"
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
    Friend WithEvents lblADMIN As System.Windows.Forms.Label
    Friend WithEvents lblCODIGO As System.Windows.Forms.Label
    Friend WithEvents txtCODIGO As Galnelia.ControlsNet.secTEXT
    Friend WithEvents lblSERVIDOR As System.Windows.Forms.Label
    Friend WithEvents txtSERVIDOR As Galnelia.ControlsNet.secTEXT
    Friend WithEvents lblUSUARIO As System.Windows.Forms.Label
    Friend WithEvents txtUSUARIO As Galnelia.ControlsNet.secTEXT
    Friend WithEvents lblSENHA As System.Windows.Forms.Label
    Friend WithEvents txtSENHA As Galnelia.ControlsNet.secTEXT
    Friend WithEvents chkCADASTRAR_AUTO As System.Windows.Forms.CheckBox
    Friend WithEvents btnOK As Galnelia.ControlsNet.secBOTAO
    Friend WithEvents btnCANCELAR As Galnelia.ControlsNet.secBOTAO
End Class
