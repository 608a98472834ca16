<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmPROCESSOS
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
        Me.btnINCLUIR = New Galnelia.ControlsNet.secBOTAO()
        Me.btnEXCLUIR = New Galnelia.ControlsNet.secBOTAO()
        Me.btnFECHAR = New Galnelia.ControlsNet.secBOTAO()
        Me.dgvPROCESSOS = New System.Windows.Forms.DataGridView()
        Me.lblDESCRICAO = New System.Windows.Forms.Label()
        Me.txtDESCRICAO = New Galnelia.ControlsNet.secTEXT()
        Me.lblITENS = New System.Windows.Forms.Label()
        Me.dgvITENS = New System.Windows.Forms.DataGridView()
        Me.btnCONCLUIR = New Galnelia.ControlsNet.secBOTAO()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgvPROCESSOS, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgvITENS, System.ComponentModel.ISupportInitialize).BeginInit()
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
        Me.Label1.Text = "Processos |"
        Me.Label1.Font = New System.Drawing.Font("Verdana", 11.25!, System.Drawing.FontStyle.Bold)
        '
        'lblSTATUS
        '
        Me.lblSTATUS.Location = New System.Drawing.Point(160, 31)
        Me.lblSTATUS.Name = "lblSTATUS"
        Me.lblSTATUS.AutoSize = True
        Me.lblSTATUS.Text = "Dados Gerais"
        '
        'btnINCLUIR
        '
        Me.btnINCLUIR.Location = New System.Drawing.Point(12, 59)
        Me.btnINCLUIR.Name = "btnINCLUIR"
        Me.btnINCLUIR.Size = New System.Drawing.Size(81, 20)
        Me.btnINCLUIR.Text = "Incluir"
        Me.btnINCLUIR.UseVisualStyleBackColor = True
        '
        'btnEXCLUIR
        '
        Me.btnEXCLUIR.Location = New System.Drawing.Point(12, 85)
        Me.btnEXCLUIR.Name = "btnEXCLUIR"
        Me.btnEXCLUIR.Size = New System.Drawing.Size(81, 20)
        Me.btnEXCLUIR.Text = "Excluir"
        Me.btnEXCLUIR.UseVisualStyleBackColor = True
        '
        'btnFECHAR
        '
        Me.btnFECHAR.Location = New System.Drawing.Point(12, 111)
        Me.btnFECHAR.Name = "btnFECHAR"
        Me.btnFECHAR.Size = New System.Drawing.Size(81, 20)
        Me.btnFECHAR.Text = "Fechar"
        Me.btnFECHAR.UseVisualStyleBackColor = True
        '
        'dgvPROCESSOS
        '
        Me.dgvPROCESSOS.Location = New System.Drawing.Point(99, 59)
        Me.dgvPROCESSOS.Name = "dgvPROCESSOS"
        Me.dgvPROCESSOS.Size = New System.Drawing.Size(220, 399)
        Me.dgvPROCESSOS.Anchor = CType(System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left, System.Windows.Forms.AnchorStyles)
        Me.dgvPROCESSOS.AllowUserToAddRows = False
        Me.dgvPROCESSOS.AllowUserToDeleteRows = False
        Me.dgvPROCESSOS.BackgroundColor = System.Drawing.Color.White
        Me.dgvPROCESSOS.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvPROCESSOS.ReadOnly = True
        Me.dgvPROCESSOS.RowHeadersVisible = False
        Me.dgvPROCESSOS.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        '
        'lblDESCRICAO
        '
        Me.lblDESCRICAO.Location = New System.Drawing.Point(330, 63)
        Me.lblDESCRICAO.Name = "lblDESCRICAO"
        Me.lblDESCRICAO.AutoSize = True
        Me.lblDESCRICAO.Text = "Descrição"
        '
        'txtDESCRICAO
        '
        Me.txtDESCRICAO.Location = New System.Drawing.Point(410, 59)
        Me.txtDESCRICAO.Name = "txtDESCRICAO"
        Me.txtDESCRICAO.Size = New System.Drawing.Size(300, 21)
        '
        'lblITENS
        '
        Me.lblITENS.Location = New System.Drawing.Point(330, 90)
        Me.lblITENS.Name = "lblITENS"
        Me.lblITENS.AutoSize = True
        Me.lblITENS.Text = "Itens do processo (próximo vazio ou 0 encerra)"
        '
        'dgvITENS
        '
        Me.dgvITENS.Location = New System.Drawing.Point(330, 110)
        Me.dgvITENS.Name = "dgvITENS"
        Me.dgvITENS.Size = New System.Drawing.Size(478, 318)
        Me.dgvITENS.Anchor = CType(System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.dgvITENS.AllowUserToAddRows = False
        Me.dgvITENS.AllowUserToDeleteRows = False
        Me.dgvITENS.BackgroundColor = System.Drawing.Color.White
        Me.dgvITENS.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvITENS.RowHeadersVisible = False
        Me.dgvITENS.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvITENS.AllowUserToAddRows = True
        Me.dgvITENS.AllowUserToDeleteRows = True
        Me.dgvITENS.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.CellSelect
        '
        'btnCONCLUIR
        '
        Me.btnCONCLUIR.Location = New System.Drawing.Point(727, 438)
        Me.btnCONCLUIR.Name = "btnCONCLUIR"
        Me.btnCONCLUIR.Size = New System.Drawing.Size(81, 20)
        Me.btnCONCLUIR.Text = "Concluir"
        Me.btnCONCLUIR.Anchor = CType(System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.btnCONCLUIR.UseVisualStyleBackColor = True
        '
        'frmPROCESSOS
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(246, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(820, 470)
        Me.Controls.Add(Me.PictureBox1)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.lblSTATUS)
        Me.Controls.Add(Me.btnINCLUIR)
        Me.Controls.Add(Me.btnEXCLUIR)
        Me.Controls.Add(Me.btnFECHAR)
        Me.Controls.Add(Me.dgvPROCESSOS)
        Me.Controls.Add(Me.lblDESCRICAO)
        Me.Controls.Add(Me.txtDESCRICAO)
        Me.Controls.Add(Me.lblITENS)
        Me.Controls.Add(Me.dgvITENS)
        Me.Controls.Add(Me.btnCONCLUIR)
        Me.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.Name = "frmPROCESSOS"
        Me.Text = "Processos"
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgvPROCESSOS, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgvITENS, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents lblSTATUS As System.Windows.Forms.Label
    Friend WithEvents btnINCLUIR As Galnelia.ControlsNet.secBOTAO
    Friend WithEvents btnEXCLUIR As Galnelia.ControlsNet.secBOTAO
    Friend WithEvents btnFECHAR As Galnelia.ControlsNet.secBOTAO
    Friend WithEvents dgvPROCESSOS As System.Windows.Forms.DataGridView
    Friend WithEvents lblDESCRICAO As System.Windows.Forms.Label
    Friend WithEvents txtDESCRICAO As Galnelia.ControlsNet.secTEXT
    Friend WithEvents lblITENS As System.Windows.Forms.Label
    Friend WithEvents dgvITENS As System.Windows.Forms.DataGridView
    Friend WithEvents btnCONCLUIR As Galnelia.ControlsNet.secBOTAO
End Class
