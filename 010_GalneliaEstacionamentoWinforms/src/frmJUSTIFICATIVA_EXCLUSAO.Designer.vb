<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmJUSTIFICATIVA_EXCLUSAO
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

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmJUSTIFICATIVA_EXCLUSAO))
        Me.btnCANCELAR = New Galnelia.ControlsNet.secBOTAO()
        Me.btnCONCLUIR = New Galnelia.ControlsNet.secBOTAO()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.lblDATA = New System.Windows.Forms.Label()
        Me.lblVALOR = New System.Windows.Forms.Label()
        Me.lblDATA_CONTA = New System.Windows.Forms.Label()
        Me.lblVALOR_CONTA = New System.Windows.Forms.Label()
        Me.lblMOTIVO = New System.Windows.Forms.Label()
        Me.txtMOTIVO = New Galnelia.ControlsNet.secTEXT()
        Me.SuspendLayout()
        '
        'btnCANCELAR
        '
        Me.btnCANCELAR.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnCANCELAR.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnCANCELAR.Location = New System.Drawing.Point(541, 185)
        Me.btnCANCELAR.Name = "btnCANCELAR"
        Me.btnCANCELAR.Size = New System.Drawing.Size(84, 20)
        Me.btnCANCELAR.TabIndex = 2
        Me.btnCANCELAR.Text = "Cancelar"
        Me.btnCANCELAR.UseVisualStyleBackColor = True
        '
        'btnCONCLUIR
        '
        Me.btnCONCLUIR.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnCONCLUIR.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.btnCONCLUIR.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnCONCLUIR.Location = New System.Drawing.Point(451, 185)
        Me.btnCONCLUIR.Name = "btnCONCLUIR"
        Me.btnCONCLUIR.Size = New System.Drawing.Size(84, 20)
        Me.btnCONCLUIR.TabIndex = 1
        Me.btnCONCLUIR.Text = "OK"
        Me.btnCONCLUIR.UseVisualStyleBackColor = True
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Verdana", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(10, 9)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(253, 18)
        Me.Label2.TabIndex = 67
        Me.Label2.Text = "Informe o motivo da exclusão"
        '
        'lblDATA
        '
        Me.lblDATA.AutoSize = True
        Me.lblDATA.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDATA.Location = New System.Drawing.Point(10, 39)
        Me.lblDATA.Name = "lblDATA"
        Me.lblDATA.Size = New System.Drawing.Size(34, 13)
        Me.lblDATA.TabIndex = 68
        Me.lblDATA.Text = "Data"
        '
        'lblVALOR
        '
        Me.lblVALOR.AutoSize = True
        Me.lblVALOR.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblVALOR.Location = New System.Drawing.Point(10, 61)
        Me.lblVALOR.Name = "lblVALOR"
        Me.lblVALOR.Size = New System.Drawing.Size(36, 13)
        Me.lblVALOR.TabIndex = 69
        Me.lblVALOR.Text = "Valor"
        '
        'lblDATA_CONTA
        '
        Me.lblDATA_CONTA.AutoSize = True
        Me.lblDATA_CONTA.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDATA_CONTA.Location = New System.Drawing.Point(89, 39)
        Me.lblDATA_CONTA.Name = "lblDATA_CONTA"
        Me.lblDATA_CONTA.Size = New System.Drawing.Size(16, 13)
        Me.lblDATA_CONTA.TabIndex = 70
        Me.lblDATA_CONTA.Text = "#"
        '
        'lblVALOR_CONTA
        '
        Me.lblVALOR_CONTA.AutoSize = True
        Me.lblVALOR_CONTA.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblVALOR_CONTA.Location = New System.Drawing.Point(89, 61)
        Me.lblVALOR_CONTA.Name = "lblVALOR_CONTA"
        Me.lblVALOR_CONTA.Size = New System.Drawing.Size(16, 13)
        Me.lblVALOR_CONTA.TabIndex = 71
        Me.lblVALOR_CONTA.Text = "#"
        '
        'lblMOTIVO
        '
        Me.lblMOTIVO.AutoSize = True
        Me.lblMOTIVO.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMOTIVO.Location = New System.Drawing.Point(10, 87)
        Me.lblMOTIVO.Name = "lblMOTIVO"
        Me.lblMOTIVO.Size = New System.Drawing.Size(44, 13)
        Me.lblMOTIVO.TabIndex = 72
        Me.lblMOTIVO.Text = "Motivo"
        '
        'txtMOTIVO
        '
        Me.txtMOTIVO.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtMOTIVO.AutoTab = True
        Me.txtMOTIVO.BackColor = System.Drawing.Color.White
        Me.txtMOTIVO.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtMOTIVO.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.txtMOTIVO.Location = New System.Drawing.Point(92, 87)
        Me.txtMOTIVO.MaxLength = 1024
        Me.txtMOTIVO.Multiline = True
        Me.txtMOTIVO.Name = "txtMOTIVO"
        Me.txtMOTIVO.Size = New System.Drawing.Size(533, 80)
        Me.txtMOTIVO.TabIndex = 0
        '
        'frmJUSTIFICATIVA_EXCLUSAO
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(246, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(637, 216)
        Me.Controls.Add(Me.txtMOTIVO)
        Me.Controls.Add(Me.lblMOTIVO)
        Me.Controls.Add(Me.lblVALOR_CONTA)
        Me.Controls.Add(Me.lblDATA_CONTA)
        Me.Controls.Add(Me.lblVALOR)
        Me.Controls.Add(Me.lblDATA)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.btnCANCELAR)
        Me.Controls.Add(Me.btnCONCLUIR)
        Me.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmJUSTIFICATIVA_EXCLUSAO"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Justificativa de Exclusão"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btnCANCELAR As Galnelia.ControlsNet.secBOTAO
    Friend WithEvents btnCONCLUIR As Galnelia.ControlsNet.secBOTAO
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents lblDATA As System.Windows.Forms.Label
    Friend WithEvents lblVALOR As System.Windows.Forms.Label
    Friend WithEvents lblDATA_CONTA As System.Windows.Forms.Label
    Friend WithEvents lblVALOR_CONTA As System.Windows.Forms.Label
    Friend WithEvents lblMOTIVO As System.Windows.Forms.Label
    Friend WithEvents txtMOTIVO As Galnelia.ControlsNet.secTEXT
End Class
