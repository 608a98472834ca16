<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmLIBERACAOEXTRA_ESPECIFICA_DADOS
    Inherits System.Windows.Forms.Form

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

    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.lblSTATUS = New System.Windows.Forms.Label()
        Me.btnHELP = New Galnelia.ControlsNet.secFLATBOTAO()
        Me.Panel1 = New Galnelia.ControlsNet.secPANEL()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.cboSENTIDO = New Galnelia.ControlsNet.secCOMBOBOX()
        Me.lblDATA_INICIO = New System.Windows.Forms.Label()
        Me.dtpDATA_INICIO = New System.Windows.Forms.DateTimePicker()
        Me.mskHORA_INICIO = New Galnelia.ControlsNet.secMASKED()
        Me.lblDATA_FIM = New System.Windows.Forms.Label()
        Me.dtpDATA_FIM = New System.Windows.Forms.DateTimePicker()
        Me.mskHORA_FIM = New Galnelia.ControlsNet.secMASKED()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.txtOBS = New Galnelia.ControlsNet.secTEXT()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.txtN_ACESSOS = New Galnelia.ControlsNet.secTEXT()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.lstEQUIPAMENTOS = New System.Windows.Forms.CheckedListBox()
        Me.btnCONCLUIR = New Galnelia.ControlsNet.secBOTAO()
        Me.btnCANCELAR = New Galnelia.ControlsNet.secBOTAO()
        Me.ToolTipLiberacaoExtra_Especifica_Dados = New System.Windows.Forms.ToolTip(Me.components)
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'PictureBox1
        '
        Me.PictureBox1.Image = My.Resources.Resources.iLIBEXTRAS
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.PictureBox1.TabStop = False
        Me.PictureBox1.Location = New System.Drawing.Point(12, 12)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(32, 32)
        Me.PictureBox1.TabIndex = 0
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Verdana", 11.25!, System.Drawing.FontStyle.Bold)
        Me.Label1.Location = New System.Drawing.Point(50, 26)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(72, 18)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "Liberações Extras |"
        '
        'lblSTATUS
        '
        Me.lblSTATUS.AutoSize = True
        Me.lblSTATUS.Location = New System.Drawing.Point(130, 31)
        Me.lblSTATUS.Name = "lblSTATUS"
        Me.lblSTATUS.Size = New System.Drawing.Size(89, 13)
        Me.lblSTATUS.TabIndex = 2
        Me.lblSTATUS.Text = "Incluir - Editar"
        '
        'btnHELP
        '
        Me.btnHELP.Anchor = CType(System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.btnHELP.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnHELP.Image = My.Resources.Resources.iHELP_P
        Me.btnHELP.TabStop = False
        Me.btnHELP.Location = New System.Drawing.Point(407, 6)
        Me.btnHELP.Name = "btnHELP"
        Me.btnHELP.Size = New System.Drawing.Size(21, 21)
        Me.btnHELP.TabIndex = 3
        Me.ToolTipLiberacaoExtra_Especifica_Dados.SetToolTip(Me.btnHELP, "Conteúdo de ajuda sobre esta tela")
        '
        'Panel1
        '
        Me.Panel1.Anchor = CType(System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.Panel1.Controls.Add(Me.Label5)
        Me.Panel1.Controls.Add(Me.cboSENTIDO)
        Me.Panel1.Controls.Add(Me.lblDATA_INICIO)
        Me.Panel1.Controls.Add(Me.dtpDATA_INICIO)
        Me.Panel1.Controls.Add(Me.mskHORA_INICIO)
        Me.Panel1.Controls.Add(Me.lblDATA_FIM)
        Me.Panel1.Controls.Add(Me.dtpDATA_FIM)
        Me.Panel1.Controls.Add(Me.mskHORA_FIM)
        Me.Panel1.Controls.Add(Me.Label6)
        Me.Panel1.Controls.Add(Me.txtOBS)
        Me.Panel1.Controls.Add(Me.Label7)
        Me.Panel1.Controls.Add(Me.txtN_ACESSOS)
        Me.Panel1.Controls.Add(Me.Label8)
        Me.Panel1.Controls.Add(Me.lstEQUIPAMENTOS)
        Me.Panel1.BackColor = System.Drawing.Color.White
        Me.Panel1.Location = New System.Drawing.Point(12, 59)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(416, 280)
        Me.Panel1.TabIndex = 4
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(13, 24)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(63, 13)
        Me.Label5.TabIndex = 5
        Me.Label5.Text = "Sentido"
        '
        'cboSENTIDO
        '
        Me.cboSENTIDO.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboSENTIDO.Location = New System.Drawing.Point(130, 20)
        Me.cboSENTIDO.Name = "cboSENTIDO"
        Me.cboSENTIDO.Size = New System.Drawing.Size(150, 21)
        Me.cboSENTIDO.TabIndex = 6
        '
        'lblDATA_INICIO
        '
        Me.lblDATA_INICIO.AutoSize = True
        Me.lblDATA_INICIO.Location = New System.Drawing.Point(13, 54)
        Me.lblDATA_INICIO.Name = "lblDATA_INICIO"
        Me.lblDATA_INICIO.Size = New System.Drawing.Size(63, 13)
        Me.lblDATA_INICIO.TabIndex = 7
        Me.lblDATA_INICIO.Text = "Início"
        '
        'dtpDATA_INICIO
        '
        Me.dtpDATA_INICIO.Format = System.Windows.Forms.DateTimePickerFormat.Short
        Me.dtpDATA_INICIO.Location = New System.Drawing.Point(130, 50)
        Me.dtpDATA_INICIO.Name = "dtpDATA_INICIO"
        Me.dtpDATA_INICIO.Size = New System.Drawing.Size(110, 21)
        Me.dtpDATA_INICIO.TabIndex = 8
        '
        'mskHORA_INICIO
        '
        Me.mskHORA_INICIO.Mask = "00:00"
        Me.mskHORA_INICIO.Text = "0000"
        Me.mskHORA_INICIO.Location = New System.Drawing.Point(250, 50)
        Me.mskHORA_INICIO.Name = "mskHORA_INICIO"
        Me.mskHORA_INICIO.Size = New System.Drawing.Size(50, 21)
        Me.mskHORA_INICIO.TabIndex = 9
        '
        'lblDATA_FIM
        '
        Me.lblDATA_FIM.AutoSize = True
        Me.lblDATA_FIM.Location = New System.Drawing.Point(13, 84)
        Me.lblDATA_FIM.Name = "lblDATA_FIM"
        Me.lblDATA_FIM.Size = New System.Drawing.Size(63, 13)
        Me.lblDATA_FIM.TabIndex = 10
        Me.lblDATA_FIM.Text = "Fim"
        '
        'dtpDATA_FIM
        '
        Me.dtpDATA_FIM.Format = System.Windows.Forms.DateTimePickerFormat.Short
        Me.dtpDATA_FIM.Location = New System.Drawing.Point(130, 80)
        Me.dtpDATA_FIM.Name = "dtpDATA_FIM"
        Me.dtpDATA_FIM.Size = New System.Drawing.Size(110, 21)
        Me.dtpDATA_FIM.TabIndex = 11
        '
        'mskHORA_FIM
        '
        Me.mskHORA_FIM.Mask = "00:00"
        Me.mskHORA_FIM.Text = "0000"
        Me.mskHORA_FIM.Location = New System.Drawing.Point(250, 80)
        Me.mskHORA_FIM.Name = "mskHORA_FIM"
        Me.mskHORA_FIM.Size = New System.Drawing.Size(50, 21)
        Me.mskHORA_FIM.TabIndex = 12
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(13, 114)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(63, 13)
        Me.Label6.TabIndex = 13
        Me.Label6.Text = "Observação"
        '
        'txtOBS
        '
        Me.txtOBS.MaxLength = 100
        Me.txtOBS.Location = New System.Drawing.Point(130, 110)
        Me.txtOBS.Name = "txtOBS"
        Me.txtOBS.Size = New System.Drawing.Size(270, 21)
        Me.txtOBS.TabIndex = 14
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(13, 144)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(63, 13)
        Me.Label7.TabIndex = 15
        Me.Label7.Text = "Nº de acessos"
        '
        'txtN_ACESSOS
        '
        Me.txtN_ACESSOS.MaxLength = 5
        Me.txtN_ACESSOS.Location = New System.Drawing.Point(130, 140)
        Me.txtN_ACESSOS.Name = "txtN_ACESSOS"
        Me.txtN_ACESSOS.Size = New System.Drawing.Size(60, 21)
        Me.txtN_ACESSOS.TabIndex = 16
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(13, 174)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(63, 13)
        Me.Label8.TabIndex = 17
        Me.Label8.Text = "Equipamentos"
        '
        'lstEQUIPAMENTOS
        '
        Me.lstEQUIPAMENTOS.CheckOnClick = True
        Me.lstEQUIPAMENTOS.Location = New System.Drawing.Point(130, 170)
        Me.lstEQUIPAMENTOS.Name = "lstEQUIPAMENTOS"
        Me.lstEQUIPAMENTOS.Size = New System.Drawing.Size(270, 100)
        Me.lstEQUIPAMENTOS.TabIndex = 18
        '
        'btnCONCLUIR
        '
        Me.btnCONCLUIR.Anchor = CType(System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left, System.Windows.Forms.AnchorStyles)
        Me.btnCONCLUIR.Location = New System.Drawing.Point(12, 352)
        Me.btnCONCLUIR.Name = "btnCONCLUIR"
        Me.btnCONCLUIR.Size = New System.Drawing.Size(84, 20)
        Me.btnCONCLUIR.TabIndex = 19
        Me.btnCONCLUIR.Text = "Concluir"
        Me.btnCONCLUIR.UseVisualStyleBackColor = True
        '
        'btnCANCELAR
        '
        Me.btnCANCELAR.Anchor = CType(System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left, System.Windows.Forms.AnchorStyles)
        Me.btnCANCELAR.Location = New System.Drawing.Point(102, 352)
        Me.btnCANCELAR.Name = "btnCANCELAR"
        Me.btnCANCELAR.Size = New System.Drawing.Size(84, 20)
        Me.btnCANCELAR.TabIndex = 20
        Me.btnCANCELAR.Text = "Cancelar"
        Me.btnCANCELAR.UseVisualStyleBackColor = True
        '
        'frmLIBERACAOEXTRA_ESPECIFICA_DADOS
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(246, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(440, 384)
        Me.Controls.Add(Me.btnCANCELAR)
        Me.Controls.Add(Me.btnCONCLUIR)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.btnHELP)
        Me.Controls.Add(Me.lblSTATUS)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.PictureBox1)
        Me.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.Name = "frmLIBERACAOEXTRA_ESPECIFICA_DADOS"
        Me.Text = "Cadastro de"
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents lblSTATUS As System.Windows.Forms.Label
    Friend WithEvents btnHELP As Galnelia.ControlsNet.secFLATBOTAO
    Friend WithEvents Panel1 As Galnelia.ControlsNet.secPANEL
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents cboSENTIDO As Galnelia.ControlsNet.secCOMBOBOX
    Friend WithEvents lblDATA_INICIO As System.Windows.Forms.Label
    Friend WithEvents dtpDATA_INICIO As System.Windows.Forms.DateTimePicker
    Friend WithEvents mskHORA_INICIO As Galnelia.ControlsNet.secMASKED
    Friend WithEvents lblDATA_FIM As System.Windows.Forms.Label
    Friend WithEvents dtpDATA_FIM As System.Windows.Forms.DateTimePicker
    Friend WithEvents mskHORA_FIM As Galnelia.ControlsNet.secMASKED
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents txtOBS As Galnelia.ControlsNet.secTEXT
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents txtN_ACESSOS As Galnelia.ControlsNet.secTEXT
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents lstEQUIPAMENTOS As System.Windows.Forms.CheckedListBox
    Friend WithEvents btnCONCLUIR As Galnelia.ControlsNet.secBOTAO
    Friend WithEvents btnCANCELAR As Galnelia.ControlsNet.secBOTAO
    Friend WithEvents ToolTipLiberacaoExtra_Especifica_Dados As System.Windows.Forms.ToolTip
End Class
