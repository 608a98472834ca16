<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSO_LOG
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
        Me.dgvLOG = New System.Windows.Forms.DataGridView()
        Me.btnFECHAR = New Galnelia.ControlsNet.secBOTAO()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgvLOG, System.ComponentModel.ISupportInitialize).BeginInit()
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
        Me.lblTITULO.Text = "Histórico |"
        Me.lblTITULO.Font = New System.Drawing.Font("Verdana", 11.25!, System.Drawing.FontStyle.Bold)
        '
        'lblSTATUS
        '
        Me.lblSTATUS.Location = New System.Drawing.Point(170, 31)
        Me.lblSTATUS.Name = "lblSTATUS"
        Me.lblSTATUS.AutoSize = True
        Me.lblSTATUS.Text = "Serviços On-line"
        '
        'dgvLOG
        '
        Me.dgvLOG.Location = New System.Drawing.Point(12, 59)
        Me.dgvLOG.Name = "dgvLOG"
        Me.dgvLOG.Size = New System.Drawing.Size(596, 300)
        Me.dgvLOG.Anchor = CType(System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.dgvLOG.AllowUserToAddRows = False
        Me.dgvLOG.AllowUserToDeleteRows = False
        Me.dgvLOG.BackgroundColor = System.Drawing.Color.White
        Me.dgvLOG.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvLOG.ReadOnly = True
        Me.dgvLOG.RowHeadersVisible = False
        Me.dgvLOG.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        '
        'btnFECHAR
        '
        Me.btnFECHAR.Location = New System.Drawing.Point(527, 369)
        Me.btnFECHAR.Name = "btnFECHAR"
        Me.btnFECHAR.Size = New System.Drawing.Size(81, 20)
        Me.btnFECHAR.Text = "Fechar"
        Me.btnFECHAR.Anchor = CType(System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.btnFECHAR.UseVisualStyleBackColor = True
        '
        'frmSO_LOG
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(246, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(620, 400)
        Me.Controls.Add(Me.PictureBox1)
        Me.Controls.Add(Me.lblTITULO)
        Me.Controls.Add(Me.lblSTATUS)
        Me.Controls.Add(Me.dgvLOG)
        Me.Controls.Add(Me.btnFECHAR)
        Me.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.Name = "frmSO_LOG"
        Me.Text = "Histórico de utilizações do serviço"
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgvLOG, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents lblTITULO As System.Windows.Forms.Label
    Friend WithEvents lblSTATUS As System.Windows.Forms.Label
    Friend WithEvents dgvLOG As System.Windows.Forms.DataGridView
    Friend WithEvents btnFECHAR As Galnelia.ControlsNet.secBOTAO
End Class
