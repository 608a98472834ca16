<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmPLANTA_BAIXA_DADOS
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
        Me.lblCOR = New System.Windows.Forms.Label()
        Me.picCOR = New System.Windows.Forms.PictureBox()
        Me.btnCOR = New Galnelia.ControlsNet.secBOTAO()
        Me.lblTAMANHO = New System.Windows.Forms.Label()
        Me.cboTAMANHO = New Galnelia.ControlsNet.secCOMBOBOX()
        Me.lblIMAGEM = New System.Windows.Forms.Label()
        Me.btnIMAGEM = New Galnelia.ControlsNet.secBOTAO()
        Me.btnIMAGEM_LIMPAR = New Galnelia.ControlsNet.secBOTAO()
        Me.picIMAGEM = New System.Windows.Forms.PictureBox()
        Me.lblITENS = New System.Windows.Forms.Label()
        Me.cboITEM_TIPO = New Galnelia.ControlsNet.secCOMBOBOX()
        Me.cboITEM = New Galnelia.ControlsNet.secCOMBOBOX()
        Me.lblPOSICAO = New System.Windows.Forms.Label()
        Me.txtPOS_X = New Galnelia.ControlsNet.secTEXT()
        Me.txtPOS_Y = New Galnelia.ControlsNet.secTEXT()
        Me.lblACESSOS = New System.Windows.Forms.Label()
        Me.txtACESSOS = New Galnelia.ControlsNet.secTEXT()
        Me.lblSENTIDO = New System.Windows.Forms.Label()
        Me.cboSENTIDO = New Galnelia.ControlsNet.secCOMBOBOX()
        Me.lblAVISO = New System.Windows.Forms.Label()
        Me.txtAVISO = New Galnelia.ControlsNet.secTEXT()
        Me.btnITEM_ADICIONAR = New Galnelia.ControlsNet.secBOTAO()
        Me.btnITEM_REMOVER = New Galnelia.ControlsNet.secBOTAO()
        Me.dgvITENS = New System.Windows.Forms.DataGridView()
        Me.btnCONCLUIR = New Galnelia.ControlsNet.secBOTAO()
        Me.btnCANCELAR = New Galnelia.ControlsNet.secBOTAO()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picCOR, System.ComponentModel.ISupportInitialize).BeginInit()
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
        Me.Label1.Text = "Planta baixa |"
        Me.Label1.Font = New System.Drawing.Font("Verdana", 11.25!, System.Drawing.FontStyle.Bold)
        '
        'lblSTATUS
        '
        Me.lblSTATUS.Location = New System.Drawing.Point(180, 31)
        Me.lblSTATUS.Name = "lblSTATUS"
        Me.lblSTATUS.AutoSize = True
        Me.lblSTATUS.Text = "Incluir"
        '
        'SecPANEL1
        '
        Me.SecPANEL1.Location = New System.Drawing.Point(12, 59)
        Me.SecPANEL1.Name = "SecPANEL1"
        Me.SecPANEL1.Size = New System.Drawing.Size(536, 500)
        Me.SecPANEL1.Anchor = CType(System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.SecPANEL1.BackColor = System.Drawing.Color.White
        Me.SecPANEL1.Controls.Add(Me.lblNOME)
        Me.SecPANEL1.Controls.Add(Me.txtNOME)
        Me.SecPANEL1.Controls.Add(Me.lblCOR)
        Me.SecPANEL1.Controls.Add(Me.picCOR)
        Me.SecPANEL1.Controls.Add(Me.btnCOR)
        Me.SecPANEL1.Controls.Add(Me.lblTAMANHO)
        Me.SecPANEL1.Controls.Add(Me.cboTAMANHO)
        Me.SecPANEL1.Controls.Add(Me.lblIMAGEM)
        Me.SecPANEL1.Controls.Add(Me.btnIMAGEM)
        Me.SecPANEL1.Controls.Add(Me.btnIMAGEM_LIMPAR)
        Me.SecPANEL1.Controls.Add(Me.picIMAGEM)
        Me.SecPANEL1.Controls.Add(Me.lblITENS)
        Me.SecPANEL1.Controls.Add(Me.cboITEM_TIPO)
        Me.SecPANEL1.Controls.Add(Me.cboITEM)
        Me.SecPANEL1.Controls.Add(Me.lblPOSICAO)
        Me.SecPANEL1.Controls.Add(Me.txtPOS_X)
        Me.SecPANEL1.Controls.Add(Me.txtPOS_Y)
        Me.SecPANEL1.Controls.Add(Me.lblACESSOS)
        Me.SecPANEL1.Controls.Add(Me.txtACESSOS)
        Me.SecPANEL1.Controls.Add(Me.lblSENTIDO)
        Me.SecPANEL1.Controls.Add(Me.cboSENTIDO)
        Me.SecPANEL1.Controls.Add(Me.lblAVISO)
        Me.SecPANEL1.Controls.Add(Me.txtAVISO)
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
        Me.txtNOME.Location = New System.Drawing.Point(130, 11)
        Me.txtNOME.Name = "txtNOME"
        Me.txtNOME.Size = New System.Drawing.Size(300, 21)
        '
        'lblCOR
        '
        Me.lblCOR.Location = New System.Drawing.Point(10, 42)
        Me.lblCOR.Name = "lblCOR"
        Me.lblCOR.AutoSize = True
        Me.lblCOR.Text = "Cor de fundo"
        '
        'picCOR
        '
        Me.picCOR.Location = New System.Drawing.Point(130, 38)
        Me.picCOR.Name = "picCOR"
        Me.picCOR.Size = New System.Drawing.Size(40, 21)
        Me.picCOR.TabStop = False
        Me.picCOR.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.picCOR.BackColor = System.Drawing.Color.White
        '
        'btnCOR
        '
        Me.btnCOR.Location = New System.Drawing.Point(176, 38)
        Me.btnCOR.Name = "btnCOR"
        Me.btnCOR.Size = New System.Drawing.Size(81, 20)
        Me.btnCOR.Text = "Alterar"
        Me.btnCOR.UseVisualStyleBackColor = True
        '
        'lblTAMANHO
        '
        Me.lblTAMANHO.Location = New System.Drawing.Point(10, 69)
        Me.lblTAMANHO.Name = "lblTAMANHO"
        Me.lblTAMANHO.AutoSize = True
        Me.lblTAMANHO.Text = "Tamanho da imagem"
        '
        'cboTAMANHO
        '
        Me.cboTAMANHO.Location = New System.Drawing.Point(130, 65)
        Me.cboTAMANHO.Name = "cboTAMANHO"
        Me.cboTAMANHO.Size = New System.Drawing.Size(180, 21)
        Me.cboTAMANHO.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        '
        'lblIMAGEM
        '
        Me.lblIMAGEM.Location = New System.Drawing.Point(10, 96)
        Me.lblIMAGEM.Name = "lblIMAGEM"
        Me.lblIMAGEM.AutoSize = True
        Me.lblIMAGEM.Text = "Imagem"
        '
        'btnIMAGEM
        '
        Me.btnIMAGEM.Location = New System.Drawing.Point(130, 92)
        Me.btnIMAGEM.Name = "btnIMAGEM"
        Me.btnIMAGEM.Size = New System.Drawing.Size(81, 20)
        Me.btnIMAGEM.Text = "Procurar"
        Me.btnIMAGEM.UseVisualStyleBackColor = True
        '
        'btnIMAGEM_LIMPAR
        '
        Me.btnIMAGEM_LIMPAR.Location = New System.Drawing.Point(217, 92)
        Me.btnIMAGEM_LIMPAR.Name = "btnIMAGEM_LIMPAR"
        Me.btnIMAGEM_LIMPAR.Size = New System.Drawing.Size(81, 20)
        Me.btnIMAGEM_LIMPAR.Text = "Limpar"
        Me.btnIMAGEM_LIMPAR.UseVisualStyleBackColor = True
        '
        'picIMAGEM
        '
        Me.picIMAGEM.Location = New System.Drawing.Point(130, 118)
        Me.picIMAGEM.Name = "picIMAGEM"
        Me.picIMAGEM.Size = New System.Drawing.Size(390, 150)
        Me.picIMAGEM.TabStop = False
        Me.picIMAGEM.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.picIMAGEM.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        '
        'lblITENS
        '
        Me.lblITENS.Location = New System.Drawing.Point(10, 284)
        Me.lblITENS.Name = "lblITENS"
        Me.lblITENS.AutoSize = True
        Me.lblITENS.Text = "Item"
        '
        'cboITEM_TIPO
        '
        Me.cboITEM_TIPO.Location = New System.Drawing.Point(130, 280)
        Me.cboITEM_TIPO.Name = "cboITEM_TIPO"
        Me.cboITEM_TIPO.Size = New System.Drawing.Size(110, 21)
        Me.cboITEM_TIPO.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        '
        'cboITEM
        '
        Me.cboITEM.Location = New System.Drawing.Point(246, 280)
        Me.cboITEM.Name = "cboITEM"
        Me.cboITEM.Size = New System.Drawing.Size(274, 21)
        Me.cboITEM.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        '
        'lblPOSICAO
        '
        Me.lblPOSICAO.Location = New System.Drawing.Point(10, 311)
        Me.lblPOSICAO.Name = "lblPOSICAO"
        Me.lblPOSICAO.AutoSize = True
        Me.lblPOSICAO.Text = "Posição (X, Y)"
        '
        'txtPOS_X
        '
        Me.txtPOS_X.Location = New System.Drawing.Point(130, 307)
        Me.txtPOS_X.Name = "txtPOS_X"
        Me.txtPOS_X.Size = New System.Drawing.Size(50, 21)
        '
        'txtPOS_Y
        '
        Me.txtPOS_Y.Location = New System.Drawing.Point(186, 307)
        Me.txtPOS_Y.Name = "txtPOS_Y"
        Me.txtPOS_Y.Size = New System.Drawing.Size(50, 21)
        '
        'lblACESSOS
        '
        Me.lblACESSOS.Location = New System.Drawing.Point(300, 311)
        Me.lblACESSOS.Name = "lblACESSOS"
        Me.lblACESSOS.AutoSize = True
        Me.lblACESSOS.Text = "Acessos exibidos"
        '
        'txtACESSOS
        '
        Me.txtACESSOS.Location = New System.Drawing.Point(470, 307)
        Me.txtACESSOS.Name = "txtACESSOS"
        Me.txtACESSOS.Size = New System.Drawing.Size(50, 21)
        '
        'lblSENTIDO
        '
        Me.lblSENTIDO.Location = New System.Drawing.Point(10, 338)
        Me.lblSENTIDO.Name = "lblSENTIDO"
        Me.lblSENTIDO.AutoSize = True
        Me.lblSENTIDO.Text = "Acessos de"
        '
        'cboSENTIDO
        '
        Me.cboSENTIDO.Location = New System.Drawing.Point(130, 334)
        Me.cboSENTIDO.Name = "cboSENTIDO"
        Me.cboSENTIDO.Size = New System.Drawing.Size(110, 21)
        Me.cboSENTIDO.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        '
        'lblAVISO
        '
        Me.lblAVISO.Location = New System.Drawing.Point(250, 338)
        Me.lblAVISO.Name = "lblAVISO"
        Me.lblAVISO.AutoSize = True
        Me.lblAVISO.Text = "Aviso"
        '
        'txtAVISO
        '
        Me.txtAVISO.Location = New System.Drawing.Point(300, 334)
        Me.txtAVISO.Name = "txtAVISO"
        Me.txtAVISO.Size = New System.Drawing.Size(220, 21)
        '
        'btnITEM_ADICIONAR
        '
        Me.btnITEM_ADICIONAR.Location = New System.Drawing.Point(130, 361)
        Me.btnITEM_ADICIONAR.Name = "btnITEM_ADICIONAR"
        Me.btnITEM_ADICIONAR.Size = New System.Drawing.Size(81, 20)
        Me.btnITEM_ADICIONAR.Text = "Adicionar"
        Me.btnITEM_ADICIONAR.UseVisualStyleBackColor = True
        '
        'btnITEM_REMOVER
        '
        Me.btnITEM_REMOVER.Location = New System.Drawing.Point(217, 361)
        Me.btnITEM_REMOVER.Name = "btnITEM_REMOVER"
        Me.btnITEM_REMOVER.Size = New System.Drawing.Size(81, 20)
        Me.btnITEM_REMOVER.Text = "Remover"
        Me.btnITEM_REMOVER.UseVisualStyleBackColor = True
        '
        'dgvITENS
        '
        Me.dgvITENS.Location = New System.Drawing.Point(130, 387)
        Me.dgvITENS.Name = "dgvITENS"
        Me.dgvITENS.Size = New System.Drawing.Size(390, 100)
        Me.dgvITENS.AllowUserToAddRows = False
        Me.dgvITENS.AllowUserToDeleteRows = False
        Me.dgvITENS.ReadOnly = True
        Me.dgvITENS.RowHeadersVisible = False
        Me.dgvITENS.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvITENS.MultiSelect = False
        '
        'btnCONCLUIR
        '
        Me.btnCONCLUIR.Location = New System.Drawing.Point(380, 569)
        Me.btnCONCLUIR.Name = "btnCONCLUIR"
        Me.btnCONCLUIR.Size = New System.Drawing.Size(81, 20)
        Me.btnCONCLUIR.Text = "Concluir"
        Me.btnCONCLUIR.Anchor = CType(System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.btnCONCLUIR.UseVisualStyleBackColor = True
        '
        'btnCANCELAR
        '
        Me.btnCANCELAR.Location = New System.Drawing.Point(467, 569)
        Me.btnCANCELAR.Name = "btnCANCELAR"
        Me.btnCANCELAR.Size = New System.Drawing.Size(81, 20)
        Me.btnCANCELAR.Text = "Cancelar"
        Me.btnCANCELAR.Anchor = CType(System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.btnCANCELAR.UseVisualStyleBackColor = True
        '
        'frmPLANTA_BAIXA_DADOS
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(246, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(560, 600)
        Me.Controls.Add(Me.PictureBox1)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.lblSTATUS)
        Me.Controls.Add(Me.SecPANEL1)
        Me.Controls.Add(Me.btnCONCLUIR)
        Me.Controls.Add(Me.btnCANCELAR)
        Me.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Name = "frmPLANTA_BAIXA_DADOS"
        Me.Text = "Planta baixa"
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picCOR, System.ComponentModel.ISupportInitialize).EndInit()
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
    Friend WithEvents lblCOR As System.Windows.Forms.Label
    Friend WithEvents picCOR As System.Windows.Forms.PictureBox
    Friend WithEvents btnCOR As Galnelia.ControlsNet.secBOTAO
    Friend WithEvents lblTAMANHO As System.Windows.Forms.Label
    Friend WithEvents cboTAMANHO As Galnelia.ControlsNet.secCOMBOBOX
    Friend WithEvents lblIMAGEM As System.Windows.Forms.Label
    Friend WithEvents btnIMAGEM As Galnelia.ControlsNet.secBOTAO
    Friend WithEvents btnIMAGEM_LIMPAR As Galnelia.ControlsNet.secBOTAO
    Friend WithEvents picIMAGEM As System.Windows.Forms.PictureBox
    Friend WithEvents lblITENS As System.Windows.Forms.Label
    Friend WithEvents cboITEM_TIPO As Galnelia.ControlsNet.secCOMBOBOX
    Friend WithEvents cboITEM As Galnelia.ControlsNet.secCOMBOBOX
    Friend WithEvents lblPOSICAO As System.Windows.Forms.Label
    Friend WithEvents txtPOS_X As Galnelia.ControlsNet.secTEXT
    Friend WithEvents txtPOS_Y As Galnelia.ControlsNet.secTEXT
    Friend WithEvents lblACESSOS As System.Windows.Forms.Label
    Friend WithEvents txtACESSOS As Galnelia.ControlsNet.secTEXT
    Friend WithEvents lblSENTIDO As System.Windows.Forms.Label
    Friend WithEvents cboSENTIDO As Galnelia.ControlsNet.secCOMBOBOX
    Friend WithEvents lblAVISO As System.Windows.Forms.Label
    Friend WithEvents txtAVISO As Galnelia.ControlsNet.secTEXT
    Friend WithEvents btnITEM_ADICIONAR As Galnelia.ControlsNet.secBOTAO
    Friend WithEvents btnITEM_REMOVER As Galnelia.ControlsNet.secBOTAO
    Friend WithEvents dgvITENS As System.Windows.Forms.DataGridView
    Friend WithEvents btnCONCLUIR As Galnelia.ControlsNet.secBOTAO
    Friend WithEvents btnCANCELAR As Galnelia.ControlsNet.secBOTAO
End Class
