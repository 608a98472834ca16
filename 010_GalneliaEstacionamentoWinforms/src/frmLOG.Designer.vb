<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmLOG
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
        Me.toolTipLog = New System.Windows.Forms.ToolTip(Me.components)
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.lblDE = New System.Windows.Forms.Label()
        Me.dtpDE = New System.Windows.Forms.DateTimePicker()
        Me.lblATE = New System.Windows.Forms.Label()
        Me.dtpATE = New System.Windows.Forms.DateTimePicker()
        Me.btnFILTRAR = New Galnelia.ControlsNet.secBOTAO()
        Me.txtPESQUISA_RAPIDA = New Galnelia.ControlsNet.secTEXT_PESQUISA()
        Me.dgvGRADE = New System.Windows.Forms.DataGridView()
        Me.btnFECHAR = New Galnelia.ControlsNet.secBOTAO()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgvGRADE, System.ComponentModel.ISupportInitialize).BeginInit()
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
        Me.Label1.Text = "Log de informações"
        Me.Label1.Font = New System.Drawing.Font("Verdana", 11.25!, System.Drawing.FontStyle.Bold)
        '
        'lblDE
        '
        Me.lblDE.Location = New System.Drawing.Point(12, 63)
        Me.lblDE.Name = "lblDE"
        Me.lblDE.AutoSize = True
        Me.lblDE.Text = "De"
        '
        'dtpDE
        '
        Me.dtpDE.Location = New System.Drawing.Point(50, 59)
        Me.dtpDE.Name = "dtpDE"
        Me.dtpDE.Size = New System.Drawing.Size(110, 21)
        Me.dtpDE.Format = System.Windows.Forms.DateTimePickerFormat.Short
        '
        'lblATE
        '
        Me.lblATE.Location = New System.Drawing.Point(170, 63)
        Me.lblATE.Name = "lblATE"
        Me.lblATE.AutoSize = True
        Me.lblATE.Text = "Até"
        '
        'dtpATE
        '
        Me.dtpATE.Location = New System.Drawing.Point(205, 59)
        Me.dtpATE.Name = "dtpATE"
        Me.dtpATE.Size = New System.Drawing.Size(110, 21)
        Me.dtpATE.Format = System.Windows.Forms.DateTimePickerFormat.Short
        '
        'btnFILTRAR
        '
        Me.btnFILTRAR.Location = New System.Drawing.Point(330, 59)
        Me.btnFILTRAR.Name = "btnFILTRAR"
        Me.btnFILTRAR.Size = New System.Drawing.Size(81, 20)
        Me.btnFILTRAR.Text = "Filtrar"
        Me.btnFILTRAR.UseVisualStyleBackColor = True
        '
        'txtPESQUISA_RAPIDA
        '
        Me.txtPESQUISA_RAPIDA.Location = New System.Drawing.Point(519, 33)
        Me.txtPESQUISA_RAPIDA.Name = "txtPESQUISA_RAPIDA"
        Me.txtPESQUISA_RAPIDA.Size = New System.Drawing.Size(229, 20)
        Me.txtPESQUISA_RAPIDA.Anchor = CType(System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.txtPESQUISA_RAPIDA.TextoPadrao = "Pesquisa Rápida"
        '
        'dgvGRADE
        '
        Me.dgvGRADE.Location = New System.Drawing.Point(12, 88)
        Me.dgvGRADE.Name = "dgvGRADE"
        Me.dgvGRADE.Size = New System.Drawing.Size(736, 342)
        Me.dgvGRADE.Anchor = CType(System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.dgvGRADE.AllowUserToAddRows = False
        Me.dgvGRADE.AllowUserToDeleteRows = False
        Me.dgvGRADE.BackgroundColor = System.Drawing.Color.White
        Me.dgvGRADE.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvGRADE.ReadOnly = True
        Me.dgvGRADE.RowHeadersVisible = False
        Me.dgvGRADE.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        '
        'btnFECHAR
        '
        Me.btnFECHAR.Location = New System.Drawing.Point(667, 440)
        Me.btnFECHAR.Name = "btnFECHAR"
        Me.btnFECHAR.Size = New System.Drawing.Size(81, 20)
        Me.btnFECHAR.Text = "Fechar"
        Me.btnFECHAR.Anchor = CType(System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.btnFECHAR.UseVisualStyleBackColor = True
        '
        'frmLOG
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(246, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(760, 470)
        Me.Controls.Add(Me.PictureBox1)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.lblDE)
        Me.Controls.Add(Me.dtpDE)
        Me.Controls.Add(Me.lblATE)
        Me.Controls.Add(Me.dtpATE)
        Me.Controls.Add(Me.btnFILTRAR)
        Me.Controls.Add(Me.txtPESQUISA_RAPIDA)
        Me.Controls.Add(Me.dgvGRADE)
        Me.Controls.Add(Me.btnFECHAR)
        Me.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.Name = "frmLOG"
        Me.Text = "Log de informações"
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgvGRADE, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents toolTipLog As System.Windows.Forms.ToolTip
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents lblDE As System.Windows.Forms.Label
    Friend WithEvents dtpDE As System.Windows.Forms.DateTimePicker
    Friend WithEvents lblATE As System.Windows.Forms.Label
    Friend WithEvents dtpATE As System.Windows.Forms.DateTimePicker
    Friend WithEvents btnFILTRAR As Galnelia.ControlsNet.secBOTAO
    Friend WithEvents txtPESQUISA_RAPIDA As Galnelia.ControlsNet.secTEXT_PESQUISA
    Friend WithEvents dgvGRADE As System.Windows.Forms.DataGridView
    Friend WithEvents btnFECHAR As Galnelia.ControlsNet.secBOTAO
End Class
