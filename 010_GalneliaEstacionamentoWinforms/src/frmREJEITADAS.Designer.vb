<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmREJEITADAS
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
        Me.Label1 = New System.Windows.Forms.Label()
        Me.dgvREJEITADOS = New System.Windows.Forms.DataGridView()
        Me.btnFECHAR = New Galnelia.ControlsNet.secBOTAO()
        CType(Me.dgvREJEITADOS, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(12, 12)
        Me.Label1.Name = "Label1"
        Me.Label1.AutoSize = True
        Me.Label1.Text = "Registros rejeitados"
        Me.Label1.Font = New System.Drawing.Font("Verdana", 11.25!, System.Drawing.FontStyle.Bold)
        '
        'dgvREJEITADOS
        '
        Me.dgvREJEITADOS.Location = New System.Drawing.Point(12, 40)
        Me.dgvREJEITADOS.Name = "dgvREJEITADOS"
        Me.dgvREJEITADOS.Size = New System.Drawing.Size(616, 324)
        Me.dgvREJEITADOS.Anchor = CType(System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.dgvREJEITADOS.AllowUserToAddRows = False
        Me.dgvREJEITADOS.AllowUserToDeleteRows = False
        Me.dgvREJEITADOS.BackgroundColor = System.Drawing.Color.White
        Me.dgvREJEITADOS.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvREJEITADOS.ReadOnly = True
        Me.dgvREJEITADOS.RowHeadersVisible = False
        Me.dgvREJEITADOS.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        '
        'btnFECHAR
        '
        Me.btnFECHAR.Location = New System.Drawing.Point(547, 370)
        Me.btnFECHAR.Name = "btnFECHAR"
        Me.btnFECHAR.Size = New System.Drawing.Size(81, 20)
        Me.btnFECHAR.Text = "Fechar"
        Me.btnFECHAR.Anchor = CType(System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.btnFECHAR.UseVisualStyleBackColor = True
        '
        'frmREJEITADAS
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(246, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(640, 400)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.dgvREJEITADOS)
        Me.Controls.Add(Me.btnFECHAR)
        Me.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Name = "frmREJEITADAS"
        Me.Text = "Registros rejeitados"
        CType(Me.dgvREJEITADOS, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents dgvREJEITADOS As System.Windows.Forms.DataGridView
    Friend WithEvents btnFECHAR As Galnelia.ControlsNet.secBOTAO
End Class
