<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmETIQUETAS_DADOS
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
        Me.Label1 = New System.Windows.Forms.Label()
        Me.lblSTATUS = New System.Windows.Forms.Label()
        Me.SecPANEL1 = New Galnelia.ControlsNet.secPANEL()
        Me.lblNOME = New System.Windows.Forms.Label()
        Me.txtNOME = New Galnelia.ControlsNet.secTEXT()
        Me.lblFOLHA = New System.Windows.Forms.Label()
        Me.cboFOLHA = New Galnelia.ControlsNet.secCOMBOBOX()
        Me.chkPAISAGEM = New System.Windows.Forms.CheckBox()
        Me.lblFOLHA_TAMANHO = New System.Windows.Forms.Label()
        Me.txtFOLHA_ALTURA = New Galnelia.ControlsNet.secTEXT()
        Me.txtFOLHA_LARGURA = New Galnelia.ControlsNet.secTEXT()
        Me.lblMARGENS = New System.Windows.Forms.Label()
        Me.txtMARGEM_SUPERIOR = New Galnelia.ControlsNet.secTEXT()
        Me.txtMARGEM_ESQUERDA = New Galnelia.ControlsNet.secTEXT()
        Me.lblETIQUETA_TAMANHO = New System.Windows.Forms.Label()
        Me.txtETIQUETA_ALTURA = New Galnelia.ControlsNet.secTEXT()
        Me.txtETIQUETA_LARGURA = New Galnelia.ControlsNet.secTEXT()
        Me.lblQUANTIDADE = New System.Windows.Forms.Label()
        Me.txtHORIZONTAIS = New Galnelia.ControlsNet.secTEXT()
        Me.txtVERTICAIS = New Galnelia.ControlsNet.secTEXT()
        Me.lblCAMPO = New System.Windows.Forms.Label()
        Me.cboCAMPO = New Galnelia.ControlsNet.secCOMBOBOX()
        Me.lblAJUDA = New System.Windows.Forms.Label()
        Me.lblPOSICAO = New System.Windows.Forms.Label()
        Me.txtTOPO = New Galnelia.ControlsNet.secTEXT()
        Me.txtESQUERDA = New Galnelia.ControlsNet.secTEXT()
        Me.lblTAMANHO = New System.Windows.Forms.Label()
        Me.txtALTURA = New Galnelia.ControlsNet.secTEXT()
        Me.txtLARGURA = New Galnelia.ControlsNet.secTEXT()
        Me.lblTEXTO = New System.Windows.Forms.Label()
        Me.txtTEXTO = New Galnelia.ControlsNet.secTEXT()
        Me.lblIMAGEM = New System.Windows.Forms.Label()
        Me.btnIMAGEM = New Galnelia.ControlsNet.secBOTAO()
        Me.picIMAGEM = New System.Windows.Forms.PictureBox()
        Me.btnITEM_ADICIONAR = New Galnelia.ControlsNet.secBOTAO()
        Me.btnITEM_REMOVER = New Galnelia.ControlsNet.secBOTAO()
        Me.dgvITENS = New System.Windows.Forms.DataGridView()
        Me.btnCONCLUIR = New Galnelia.ControlsNet.secBOTAO()
        Me.btnCANCELAR = New Galnelia.ControlsNet.secBOTAO()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picIMAGEM, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgvITENS, System.ComponentModel.ISupportInitialize).BeginInit()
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
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(50, 26)
        Me.Label1.Name = "Label1"
        Me.Label1.AutoSize = True
        Me.Label1.Text = "Layout da etiqueta |"
        Me.Label1.Font = New System.Drawing.Font("Verdana", 11.25!, System.Drawing.FontStyle.Bold)
        '
        'lblSTATUS
        '
        Me.lblSTATUS.Location = New System.Drawing.Point(230, 31)
        Me.lblSTATUS.Name = "lblSTATUS"
        Me.lblSTATUS.AutoSize = True
        Me.lblSTATUS.Text = "Incluir"
        '
        'SecPANEL1
        '
        Me.SecPANEL1.Location = New System.Drawing.Point(12, 59)
        Me.SecPANEL1.Name = "SecPANEL1"
        Me.SecPANEL1.Size = New System.Drawing.Size(490, 505)
        Me.SecPANEL1.BackColor = System.Drawing.Color.White
        Me.SecPANEL1.Controls.Add(Me.lblNOME)
        Me.SecPANEL1.Controls.Add(Me.txtNOME)
        Me.SecPANEL1.Controls.Add(Me.lblFOLHA)
        Me.SecPANEL1.Controls.Add(Me.cboFOLHA)
        Me.SecPANEL1.Controls.Add(Me.chkPAISAGEM)
        Me.SecPANEL1.Controls.Add(Me.lblFOLHA_TAMANHO)
        Me.SecPANEL1.Controls.Add(Me.txtFOLHA_ALTURA)
        Me.SecPANEL1.Controls.Add(Me.txtFOLHA_LARGURA)
        Me.SecPANEL1.Controls.Add(Me.lblMARGENS)
        Me.SecPANEL1.Controls.Add(Me.txtMARGEM_SUPERIOR)
        Me.SecPANEL1.Controls.Add(Me.txtMARGEM_ESQUERDA)
        Me.SecPANEL1.Controls.Add(Me.lblETIQUETA_TAMANHO)
        Me.SecPANEL1.Controls.Add(Me.txtETIQUETA_ALTURA)
        Me.SecPANEL1.Controls.Add(Me.txtETIQUETA_LARGURA)
        Me.SecPANEL1.Controls.Add(Me.lblQUANTIDADE)
        Me.SecPANEL1.Controls.Add(Me.txtHORIZONTAIS)
        Me.SecPANEL1.Controls.Add(Me.txtVERTICAIS)
        Me.SecPANEL1.Controls.Add(Me.lblCAMPO)
        Me.SecPANEL1.Controls.Add(Me.cboCAMPO)
        Me.SecPANEL1.Controls.Add(Me.lblAJUDA)
        Me.SecPANEL1.Controls.Add(Me.lblPOSICAO)
        Me.SecPANEL1.Controls.Add(Me.txtTOPO)
        Me.SecPANEL1.Controls.Add(Me.txtESQUERDA)
        Me.SecPANEL1.Controls.Add(Me.lblTAMANHO)
        Me.SecPANEL1.Controls.Add(Me.txtALTURA)
        Me.SecPANEL1.Controls.Add(Me.txtLARGURA)
        Me.SecPANEL1.Controls.Add(Me.lblTEXTO)
        Me.SecPANEL1.Controls.Add(Me.txtTEXTO)
        Me.SecPANEL1.Controls.Add(Me.lblIMAGEM)
        Me.SecPANEL1.Controls.Add(Me.btnIMAGEM)
        Me.SecPANEL1.Controls.Add(Me.picIMAGEM)
        Me.SecPANEL1.Controls.Add(Me.btnITEM_ADICIONAR)
        Me.SecPANEL1.Controls.Add(Me.btnITEM_REMOVER)
        Me.SecPANEL1.Controls.Add(Me.dgvITENS)
        '
        'lblNOME
        '
        Me.lblNOME.Location = New System.Drawing.Point(10, 15)
        Me.lblNOME.Name = "lblNOME"
        Me.lblNOME.AutoSize = True
        Me.lblNOME.Text = "Nome"
        '
        'txtNOME
        '
        Me.txtNOME.Location = New System.Drawing.Point(190, 11)
        Me.txtNOME.Name = "txtNOME"
        Me.txtNOME.Size = New System.Drawing.Size(290, 21)
        Me.txtNOME.MaxLength = 50
        '
        'lblFOLHA
        '
        Me.lblFOLHA.Location = New System.Drawing.Point(10, 42)
        Me.lblFOLHA.Name = "lblFOLHA"
        Me.lblFOLHA.AutoSize = True
        Me.lblFOLHA.Text = "Folha"
        '
        'cboFOLHA
        '
        Me.cboFOLHA.Location = New System.Drawing.Point(190, 38)
        Me.cboFOLHA.Name = "cboFOLHA"
        Me.cboFOLHA.Size = New System.Drawing.Size(140, 21)
        Me.cboFOLHA.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        '
        'chkPAISAGEM
        '
        Me.chkPAISAGEM.Location = New System.Drawing.Point(350, 40)
        Me.chkPAISAGEM.Name = "chkPAISAGEM"
        Me.chkPAISAGEM.AutoSize = True
        Me.chkPAISAGEM.Text = "Paisagem"
        '
        'lblFOLHA_TAMANHO
        '
        Me.lblFOLHA_TAMANHO.Location = New System.Drawing.Point(10, 69)
        Me.lblFOLHA_TAMANHO.Name = "lblFOLHA_TAMANHO"
        Me.lblFOLHA_TAMANHO.AutoSize = True
        Me.lblFOLHA_TAMANHO.Text = "Folha (altura, largura)"
        '
        'txtFOLHA_ALTURA
        '
        Me.txtFOLHA_ALTURA.Location = New System.Drawing.Point(190, 65)
        Me.txtFOLHA_ALTURA.Name = "txtFOLHA_ALTURA"
        Me.txtFOLHA_ALTURA.Size = New System.Drawing.Size(60, 21)
        '
        'txtFOLHA_LARGURA
        '
        Me.txtFOLHA_LARGURA.Location = New System.Drawing.Point(256, 65)
        Me.txtFOLHA_LARGURA.Name = "txtFOLHA_LARGURA"
        Me.txtFOLHA_LARGURA.Size = New System.Drawing.Size(60, 21)
        '
        'lblMARGENS
        '
        Me.lblMARGENS.Location = New System.Drawing.Point(10, 96)
        Me.lblMARGENS.Name = "lblMARGENS"
        Me.lblMARGENS.AutoSize = True
        Me.lblMARGENS.Text = "Margens (superior, esquerda)"
        '
        'txtMARGEM_SUPERIOR
        '
        Me.txtMARGEM_SUPERIOR.Location = New System.Drawing.Point(190, 92)
        Me.txtMARGEM_SUPERIOR.Name = "txtMARGEM_SUPERIOR"
        Me.txtMARGEM_SUPERIOR.Size = New System.Drawing.Size(60, 21)
        '
        'txtMARGEM_ESQUERDA
        '
        Me.txtMARGEM_ESQUERDA.Location = New System.Drawing.Point(256, 92)
        Me.txtMARGEM_ESQUERDA.Name = "txtMARGEM_ESQUERDA"
        Me.txtMARGEM_ESQUERDA.Size = New System.Drawing.Size(60, 21)
        '
        'lblETIQUETA_TAMANHO
        '
        Me.lblETIQUETA_TAMANHO.Location = New System.Drawing.Point(10, 123)
        Me.lblETIQUETA_TAMANHO.Name = "lblETIQUETA_TAMANHO"
        Me.lblETIQUETA_TAMANHO.AutoSize = True
        Me.lblETIQUETA_TAMANHO.Text = "Etiqueta (altura, largura)"
        '
        'txtETIQUETA_ALTURA
        '
        Me.txtETIQUETA_ALTURA.Location = New System.Drawing.Point(190, 119)
        Me.txtETIQUETA_ALTURA.Name = "txtETIQUETA_ALTURA"
        Me.txtETIQUETA_ALTURA.Size = New System.Drawing.Size(60, 21)
        '
        'txtETIQUETA_LARGURA
        '
        Me.txtETIQUETA_LARGURA.Location = New System.Drawing.Point(256, 119)
        Me.txtETIQUETA_LARGURA.Name = "txtETIQUETA_LARGURA"
        Me.txtETIQUETA_LARGURA.Size = New System.Drawing.Size(60, 21)
        '
        'lblQUANTIDADE
        '
        Me.lblQUANTIDADE.Location = New System.Drawing.Point(10, 150)
        Me.lblQUANTIDADE.Name = "lblQUANTIDADE"
        Me.lblQUANTIDADE.AutoSize = True
        Me.lblQUANTIDADE.Text = "Etiquetas (horiz., vert.)"
        '
        'txtHORIZONTAIS
        '
        Me.txtHORIZONTAIS.Location = New System.Drawing.Point(190, 146)
        Me.txtHORIZONTAIS.Name = "txtHORIZONTAIS"
        Me.txtHORIZONTAIS.Size = New System.Drawing.Size(60, 21)
        Me.txtHORIZONTAIS.MaxLength = 2
        '
        'txtVERTICAIS
        '
        Me.txtVERTICAIS.Location = New System.Drawing.Point(256, 146)
        Me.txtVERTICAIS.Name = "txtVERTICAIS"
        Me.txtVERTICAIS.Size = New System.Drawing.Size(60, 21)
        Me.txtVERTICAIS.MaxLength = 2
        '
        'lblCAMPO
        '
        Me.lblCAMPO.Location = New System.Drawing.Point(10, 189)
        Me.lblCAMPO.Name = "lblCAMPO"
        Me.lblCAMPO.AutoSize = True
        Me.lblCAMPO.Text = "Campo"
        '
        'cboCAMPO
        '
        Me.cboCAMPO.Location = New System.Drawing.Point(190, 185)
        Me.cboCAMPO.Name = "cboCAMPO"
        Me.cboCAMPO.Size = New System.Drawing.Size(290, 21)
        Me.cboCAMPO.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        '
        'lblAJUDA
        '
        Me.lblAJUDA.Location = New System.Drawing.Point(10, 212)
        Me.lblAJUDA.Name = "lblAJUDA"
        Me.lblAJUDA.Size = New System.Drawing.Size(470, 30)
        '
        'lblPOSICAO
        '
        Me.lblPOSICAO.Location = New System.Drawing.Point(10, 249)
        Me.lblPOSICAO.Name = "lblPOSICAO"
        Me.lblPOSICAO.AutoSize = True
        Me.lblPOSICAO.Text = "Posição (topo, esquerda)"
        '
        'txtTOPO
        '
        Me.txtTOPO.Location = New System.Drawing.Point(190, 245)
        Me.txtTOPO.Name = "txtTOPO"
        Me.txtTOPO.Size = New System.Drawing.Size(60, 21)
        '
        'txtESQUERDA
        '
        Me.txtESQUERDA.Location = New System.Drawing.Point(256, 245)
        Me.txtESQUERDA.Name = "txtESQUERDA"
        Me.txtESQUERDA.Size = New System.Drawing.Size(60, 21)
        '
        'lblTAMANHO
        '
        Me.lblTAMANHO.Location = New System.Drawing.Point(10, 276)
        Me.lblTAMANHO.Name = "lblTAMANHO"
        Me.lblTAMANHO.AutoSize = True
        Me.lblTAMANHO.Text = "Tamanho (altura, largura)"
        '
        'txtALTURA
        '
        Me.txtALTURA.Location = New System.Drawing.Point(190, 272)
        Me.txtALTURA.Name = "txtALTURA"
        Me.txtALTURA.Size = New System.Drawing.Size(60, 21)
        '
        'txtLARGURA
        '
        Me.txtLARGURA.Location = New System.Drawing.Point(256, 272)
        Me.txtLARGURA.Name = "txtLARGURA"
        Me.txtLARGURA.Size = New System.Drawing.Size(60, 21)
        '
        'lblTEXTO
        '
        Me.lblTEXTO.Location = New System.Drawing.Point(10, 303)
        Me.lblTEXTO.Name = "lblTEXTO"
        Me.lblTEXTO.AutoSize = True
        Me.lblTEXTO.Text = "Texto fixo"
        '
        'txtTEXTO
        '
        Me.txtTEXTO.Location = New System.Drawing.Point(190, 299)
        Me.txtTEXTO.Name = "txtTEXTO"
        Me.txtTEXTO.Size = New System.Drawing.Size(290, 21)
        '
        'lblIMAGEM
        '
        Me.lblIMAGEM.Location = New System.Drawing.Point(10, 330)
        Me.lblIMAGEM.Name = "lblIMAGEM"
        Me.lblIMAGEM.AutoSize = True
        Me.lblIMAGEM.Text = "Imagem fixa"
        '
        'btnIMAGEM
        '
        Me.btnIMAGEM.Location = New System.Drawing.Point(190, 326)
        Me.btnIMAGEM.Name = "btnIMAGEM"
        Me.btnIMAGEM.Size = New System.Drawing.Size(81, 20)
        Me.btnIMAGEM.Text = "Procurar"
        Me.btnIMAGEM.UseVisualStyleBackColor = True
        '
        'picIMAGEM
        '
        Me.picIMAGEM.Location = New System.Drawing.Point(277, 322)
        Me.picIMAGEM.Name = "picIMAGEM"
        Me.picIMAGEM.Size = New System.Drawing.Size(40, 28)
        Me.picIMAGEM.TabStop = False
        Me.picIMAGEM.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.picIMAGEM.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        '
        'btnITEM_ADICIONAR
        '
        Me.btnITEM_ADICIONAR.Location = New System.Drawing.Point(190, 357)
        Me.btnITEM_ADICIONAR.Name = "btnITEM_ADICIONAR"
        Me.btnITEM_ADICIONAR.Size = New System.Drawing.Size(81, 20)
        Me.btnITEM_ADICIONAR.Text = "Adicionar"
        Me.btnITEM_ADICIONAR.UseVisualStyleBackColor = True
        '
        'btnITEM_REMOVER
        '
        Me.btnITEM_REMOVER.Location = New System.Drawing.Point(277, 357)
        Me.btnITEM_REMOVER.Name = "btnITEM_REMOVER"
        Me.btnITEM_REMOVER.Size = New System.Drawing.Size(81, 20)
        Me.btnITEM_REMOVER.Text = "Remover"
        Me.btnITEM_REMOVER.UseVisualStyleBackColor = True
        '
        'dgvITENS
        '
        Me.dgvITENS.Location = New System.Drawing.Point(10, 384)
        Me.dgvITENS.Name = "dgvITENS"
        Me.dgvITENS.Size = New System.Drawing.Size(470, 110)
        Me.dgvITENS.AllowUserToAddRows = False
        Me.dgvITENS.AllowUserToDeleteRows = False
        Me.dgvITENS.ReadOnly = True
        Me.dgvITENS.RowHeadersVisible = False
        Me.dgvITENS.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvITENS.MultiSelect = False
        '
        'btnCONCLUIR
        '
        Me.btnCONCLUIR.Location = New System.Drawing.Point(334, 574)
        Me.btnCONCLUIR.Name = "btnCONCLUIR"
        Me.btnCONCLUIR.Size = New System.Drawing.Size(81, 20)
        Me.btnCONCLUIR.Text = "Concluir"
        Me.btnCONCLUIR.UseVisualStyleBackColor = True
        '
        'btnCANCELAR
        '
        Me.btnCANCELAR.Location = New System.Drawing.Point(421, 574)
        Me.btnCANCELAR.Name = "btnCANCELAR"
        Me.btnCANCELAR.Size = New System.Drawing.Size(81, 20)
        Me.btnCANCELAR.Text = "Cancelar"
        Me.btnCANCELAR.UseVisualStyleBackColor = True
        '
        'frmETIQUETAS_DADOS
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(246, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(514, 606)
        Me.Controls.Add(Me.PictureBox1)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.lblSTATUS)
        Me.Controls.Add(Me.SecPANEL1)
        Me.Controls.Add(Me.btnCONCLUIR)
        Me.Controls.Add(Me.btnCANCELAR)
        Me.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Name = "frmETIQUETAS_DADOS"
        Me.Text = "Layout da etiqueta"
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picIMAGEM, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgvITENS, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SecPANEL1.ResumeLayout(False)
        Me.SecPANEL1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents lblSTATUS As System.Windows.Forms.Label
    Friend WithEvents SecPANEL1 As Galnelia.ControlsNet.secPANEL
    Friend WithEvents lblNOME As System.Windows.Forms.Label
    Friend WithEvents txtNOME As Galnelia.ControlsNet.secTEXT
    Friend WithEvents lblFOLHA As System.Windows.Forms.Label
    Friend WithEvents cboFOLHA As Galnelia.ControlsNet.secCOMBOBOX
    Friend WithEvents chkPAISAGEM As System.Windows.Forms.CheckBox
    Friend WithEvents lblFOLHA_TAMANHO As System.Windows.Forms.Label
    Friend WithEvents txtFOLHA_ALTURA As Galnelia.ControlsNet.secTEXT
    Friend WithEvents txtFOLHA_LARGURA As Galnelia.ControlsNet.secTEXT
    Friend WithEvents lblMARGENS As System.Windows.Forms.Label
    Friend WithEvents txtMARGEM_SUPERIOR As Galnelia.ControlsNet.secTEXT
    Friend WithEvents txtMARGEM_ESQUERDA As Galnelia.ControlsNet.secTEXT
    Friend WithEvents lblETIQUETA_TAMANHO As System.Windows.Forms.Label
    Friend WithEvents txtETIQUETA_ALTURA As Galnelia.ControlsNet.secTEXT
    Friend WithEvents txtETIQUETA_LARGURA As Galnelia.ControlsNet.secTEXT
    Friend WithEvents lblQUANTIDADE As System.Windows.Forms.Label
    Friend WithEvents txtHORIZONTAIS As Galnelia.ControlsNet.secTEXT
    Friend WithEvents txtVERTICAIS As Galnelia.ControlsNet.secTEXT
    Friend WithEvents lblCAMPO As System.Windows.Forms.Label
    Friend WithEvents cboCAMPO As Galnelia.ControlsNet.secCOMBOBOX
    Friend WithEvents lblAJUDA As System.Windows.Forms.Label
    Friend WithEvents lblPOSICAO As System.Windows.Forms.Label
    Friend WithEvents txtTOPO As Galnelia.ControlsNet.secTEXT
    Friend WithEvents txtESQUERDA As Galnelia.ControlsNet.secTEXT
    Friend WithEvents lblTAMANHO As System.Windows.Forms.Label
    Friend WithEvents txtALTURA As Galnelia.ControlsNet.secTEXT
    Friend WithEvents txtLARGURA As Galnelia.ControlsNet.secTEXT
    Friend WithEvents lblTEXTO As System.Windows.Forms.Label
    Friend WithEvents txtTEXTO As Galnelia.ControlsNet.secTEXT
    Friend WithEvents lblIMAGEM As System.Windows.Forms.Label
    Friend WithEvents btnIMAGEM As Galnelia.ControlsNet.secBOTAO
    Friend WithEvents picIMAGEM As System.Windows.Forms.PictureBox
    Friend WithEvents btnITEM_ADICIONAR As Galnelia.ControlsNet.secBOTAO
    Friend WithEvents btnITEM_REMOVER As Galnelia.ControlsNet.secBOTAO
    Friend WithEvents dgvITENS As System.Windows.Forms.DataGridView
    Friend WithEvents btnCONCLUIR As Galnelia.ControlsNet.secBOTAO
    Friend WithEvents btnCANCELAR As Galnelia.ControlsNet.secBOTAO
End Class
