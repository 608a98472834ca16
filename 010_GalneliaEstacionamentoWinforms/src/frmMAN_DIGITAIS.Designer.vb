<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMAN_DIGITAIS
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
        Me.SecPANEL1 = New Galnelia.ControlsNet.secPANEL()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.lblEQUIPAMENTO = New System.Windows.Forms.Label()
        Me.lblSISTEMA = New System.Windows.Forms.Label()
        Me.lblNO_EQUIPAMENTO = New System.Windows.Forms.Label()
        Me.dgvSISTEMA = New System.Windows.Forms.DataGridView()
        Me.dgvEQUIPAMENTO = New System.Windows.Forms.DataGridView()
        Me.btnENVIAR = New Galnelia.ControlsNet.secBOTAO()
        Me.btnRECEBER_LISTA = New Galnelia.ControlsNet.secBOTAO()
        Me.btnRECEBER = New Galnelia.ControlsNet.secBOTAO()
        Me.btnAPAGAR = New Galnelia.ControlsNet.secBOTAO()
        Me.btnAPAGAR_TODAS = New Galnelia.ControlsNet.secBOTAO()
        Me.btnFECHAR = New Galnelia.ControlsNet.secBOTAO()
        CType(Me.dgvSISTEMA, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgvEQUIPAMENTO, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SecPANEL1.SuspendLayout()
        Me.SuspendLayout()
        '
        'SecPANEL1
        '
        Me.SecPANEL1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.SecPANEL1.BackColor = System.Drawing.Color.White
        Me.SecPANEL1.Controls.Add(Me.Label1)
        Me.SecPANEL1.Controls.Add(Me.lblEQUIPAMENTO)
        Me.SecPANEL1.Controls.Add(Me.lblSISTEMA)
        Me.SecPANEL1.Controls.Add(Me.lblNO_EQUIPAMENTO)
        Me.SecPANEL1.Controls.Add(Me.dgvSISTEMA)
        Me.SecPANEL1.Controls.Add(Me.dgvEQUIPAMENTO)
        Me.SecPANEL1.Location = New System.Drawing.Point(12, 12)
        Me.SecPANEL1.Name = "SecPANEL1"
        Me.SecPANEL1.Size = New System.Drawing.Size(776, 430)
        Me.SecPANEL1.TabIndex = 0
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Verdana", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(12, 12)
        Me.Label1.Name = "Label1"
        Me.Label1.Text = "Manutenção de digitais"
        '
        'lblEQUIPAMENTO
        '
        Me.lblEQUIPAMENTO.AutoSize = True
        Me.lblEQUIPAMENTO.Location = New System.Drawing.Point(12, 40)
        Me.lblEQUIPAMENTO.Name = "lblEQUIPAMENTO"
        Me.lblEQUIPAMENTO.Text = ""
        '
        'lblSISTEMA
        '
        Me.lblSISTEMA.AutoSize = True
        Me.lblSISTEMA.Location = New System.Drawing.Point(12, 65)
        Me.lblSISTEMA.Name = "lblSISTEMA"
        Me.lblSISTEMA.Text = "Digitais no sistema"
        '
        'lblNO_EQUIPAMENTO
        '
        Me.lblNO_EQUIPAMENTO.AutoSize = True
        Me.lblNO_EQUIPAMENTO.Location = New System.Drawing.Point(400, 65)
        Me.lblNO_EQUIPAMENTO.Name = "lblNO_EQUIPAMENTO"
        Me.lblNO_EQUIPAMENTO.Text = "Digitais no equipamento"
        '
        'dgvSISTEMA
        '
        Me.dgvSISTEMA.AllowUserToAddRows = False
        Me.dgvSISTEMA.AllowUserToDeleteRows = False
        Me.dgvSISTEMA.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dgvSISTEMA.BackgroundColor = System.Drawing.Color.White
        Me.dgvSISTEMA.Location = New System.Drawing.Point(12, 85)
        Me.dgvSISTEMA.Name = "dgvSISTEMA"
        Me.dgvSISTEMA.ReadOnly = True
        Me.dgvSISTEMA.RowHeadersVisible = False
        Me.dgvSISTEMA.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvSISTEMA.Size = New System.Drawing.Size(375, 335)
        Me.dgvSISTEMA.TabIndex = 1
        '
        'dgvEQUIPAMENTO
        '
        Me.dgvEQUIPAMENTO.AllowUserToAddRows = False
        Me.dgvEQUIPAMENTO.AllowUserToDeleteRows = False
        Me.dgvEQUIPAMENTO.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dgvEQUIPAMENTO.BackgroundColor = System.Drawing.Color.White
        Me.dgvEQUIPAMENTO.Location = New System.Drawing.Point(400, 85)
        Me.dgvEQUIPAMENTO.Name = "dgvEQUIPAMENTO"
        Me.dgvEQUIPAMENTO.ReadOnly = True
        Me.dgvEQUIPAMENTO.RowHeadersVisible = False
        Me.dgvEQUIPAMENTO.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvEQUIPAMENTO.Size = New System.Drawing.Size(364, 335)
        Me.dgvEQUIPAMENTO.TabIndex = 2
        '
        'btnENVIAR
        '
        Me.btnENVIAR.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnENVIAR.Location = New System.Drawing.Point(12, 450)
        Me.btnENVIAR.Name = "btnENVIAR"
        Me.btnENVIAR.Size = New System.Drawing.Size(140, 20)
        Me.btnENVIAR.TabIndex = 1
        Me.btnENVIAR.Text = "Enviar selecionadas"
        Me.btnENVIAR.UseVisualStyleBackColor = True
        '
        'btnRECEBER_LISTA
        '
        Me.btnRECEBER_LISTA.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnRECEBER_LISTA.Location = New System.Drawing.Point(158, 450)
        Me.btnRECEBER_LISTA.Name = "btnRECEBER_LISTA"
        Me.btnRECEBER_LISTA.Size = New System.Drawing.Size(140, 20)
        Me.btnRECEBER_LISTA.TabIndex = 2
        Me.btnRECEBER_LISTA.Text = "Receber lista"
        Me.btnRECEBER_LISTA.UseVisualStyleBackColor = True
        '
        'btnRECEBER
        '
        Me.btnRECEBER.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnRECEBER.Location = New System.Drawing.Point(304, 450)
        Me.btnRECEBER.Name = "btnRECEBER"
        Me.btnRECEBER.Size = New System.Drawing.Size(140, 20)
        Me.btnRECEBER.TabIndex = 3
        Me.btnRECEBER.Text = "Receber selecionadas"
        Me.btnRECEBER.UseVisualStyleBackColor = True
        '
        'btnAPAGAR
        '
        Me.btnAPAGAR.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnAPAGAR.Location = New System.Drawing.Point(450, 450)
        Me.btnAPAGAR.Name = "btnAPAGAR"
        Me.btnAPAGAR.Size = New System.Drawing.Size(140, 20)
        Me.btnAPAGAR.TabIndex = 4
        Me.btnAPAGAR.Text = "Apagar selecionadas"
        Me.btnAPAGAR.UseVisualStyleBackColor = True
        '
        'btnAPAGAR_TODAS
        '
        Me.btnAPAGAR_TODAS.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnAPAGAR_TODAS.Location = New System.Drawing.Point(596, 450)
        Me.btnAPAGAR_TODAS.Name = "btnAPAGAR_TODAS"
        Me.btnAPAGAR_TODAS.Size = New System.Drawing.Size(100, 20)
        Me.btnAPAGAR_TODAS.TabIndex = 5
        Me.btnAPAGAR_TODAS.Text = "Apagar todas"
        Me.btnAPAGAR_TODAS.UseVisualStyleBackColor = True
        '
        'btnFECHAR
        '
        Me.btnFECHAR.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnFECHAR.Location = New System.Drawing.Point(702, 450)
        Me.btnFECHAR.Name = "btnFECHAR"
        Me.btnFECHAR.Size = New System.Drawing.Size(86, 20)
        Me.btnFECHAR.TabIndex = 6
        Me.btnFECHAR.Text = "Fechar"
        Me.btnFECHAR.UseVisualStyleBackColor = True
        CType(Me.dgvSISTEMA, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgvEQUIPAMENTO, System.ComponentModel.ISupportInitialize).EndInit()
        '
        'frmMAN_DIGITAIS
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(246, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(800, 480)
        Me.Controls.Add(Me.SecPANEL1)
        Me.Controls.Add(Me.btnENVIAR)
        Me.Controls.Add(Me.btnRECEBER_LISTA)
        Me.Controls.Add(Me.btnRECEBER)
        Me.Controls.Add(Me.btnAPAGAR)
        Me.Controls.Add(Me.btnAPAGAR_TODAS)
        Me.Controls.Add(Me.btnFECHAR)
        Me.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.Name = "frmMAN_DIGITAIS"
        Me.Text = "Manutenção de digitais"
        Me.SecPANEL1.ResumeLayout(False)
        Me.SecPANEL1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents SecPANEL1 As Galnelia.ControlsNet.secPANEL
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents lblEQUIPAMENTO As System.Windows.Forms.Label
    Friend WithEvents lblSISTEMA As System.Windows.Forms.Label
    Friend WithEvents lblNO_EQUIPAMENTO As System.Windows.Forms.Label
    Friend WithEvents dgvSISTEMA As System.Windows.Forms.DataGridView
    Friend WithEvents dgvEQUIPAMENTO As System.Windows.Forms.DataGridView
    Friend WithEvents btnENVIAR As Galnelia.ControlsNet.secBOTAO
    Friend WithEvents btnRECEBER_LISTA As Galnelia.ControlsNet.secBOTAO
    Friend WithEvents btnRECEBER As Galnelia.ControlsNet.secBOTAO
    Friend WithEvents btnAPAGAR As Galnelia.ControlsNet.secBOTAO
    Friend WithEvents btnAPAGAR_TODAS As Galnelia.ControlsNet.secBOTAO
    Friend WithEvents btnFECHAR As Galnelia.ControlsNet.secBOTAO
End Class
