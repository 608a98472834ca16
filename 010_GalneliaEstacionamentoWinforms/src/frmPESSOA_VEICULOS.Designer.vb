<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmPESSOA_VEICULOS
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
        Me.txtPESQUISA_RAPIDA = New Galnelia.ControlsNet.secTEXT_PESQUISA()
        Me.btnNOVO = New Galnelia.ControlsNet.secBOTAO()
        Me.dgvVEICULOS = New System.Windows.Forms.DataGridView()
        Me.btnOK = New Galnelia.ControlsNet.secBOTAO()
        Me.btnCANCELAR = New Galnelia.ControlsNet.secBOTAO()
        Me.ToolTipPessoa_Veiculos = New System.Windows.Forms.ToolTip(Me.components)
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgvVEICULOS, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'PictureBox1
        '
        Me.PictureBox1.Image = My.Resources.Resources.iVEICULOS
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
        Me.Label1.Text = "Veículos |"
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
        Me.btnHELP.Location = New System.Drawing.Point(567, 6)
        Me.btnHELP.Name = "btnHELP"
        Me.btnHELP.Size = New System.Drawing.Size(21, 21)
        Me.btnHELP.TabIndex = 3
        Me.ToolTipPessoa_Veiculos.SetToolTip(Me.btnHELP, "Conteúdo de ajuda sobre esta tela")
        '
        'Panel1
        '
        Me.Panel1.Anchor = CType(System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.Panel1.Controls.Add(Me.txtPESQUISA_RAPIDA)
        Me.Panel1.Controls.Add(Me.btnNOVO)
        Me.Panel1.Controls.Add(Me.dgvVEICULOS)
        Me.Panel1.BackColor = System.Drawing.Color.White
        Me.Panel1.Location = New System.Drawing.Point(12, 59)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(576, 310)
        Me.Panel1.TabIndex = 4
        '
        'txtPESQUISA_RAPIDA
        '
        Me.txtPESQUISA_RAPIDA.MaxLength = 50
        Me.txtPESQUISA_RAPIDA.Location = New System.Drawing.Point(13, 10)
        Me.txtPESQUISA_RAPIDA.Name = "txtPESQUISA_RAPIDA"
        Me.txtPESQUISA_RAPIDA.Size = New System.Drawing.Size(229, 20)
        Me.txtPESQUISA_RAPIDA.TabIndex = 5
        '
        'btnNOVO
        '
        Me.btnNOVO.Location = New System.Drawing.Point(480, 10)
        Me.btnNOVO.Name = "btnNOVO"
        Me.btnNOVO.Size = New System.Drawing.Size(84, 20)
        Me.btnNOVO.TabIndex = 6
        Me.btnNOVO.Text = "Novo"
        Me.btnNOVO.UseVisualStyleBackColor = True
        '
        'dgvVEICULOS
        '
        Me.dgvVEICULOS.Anchor = CType(System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.dgvVEICULOS.AllowUserToAddRows = False
        Me.dgvVEICULOS.AllowUserToDeleteRows = False
        Me.dgvVEICULOS.BackgroundColor = System.Drawing.Color.White
        Me.dgvVEICULOS.RowHeadersVisible = False
        Me.dgvVEICULOS.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvVEICULOS.Location = New System.Drawing.Point(13, 38)
        Me.dgvVEICULOS.Name = "dgvVEICULOS"
        Me.dgvVEICULOS.Size = New System.Drawing.Size(551, 260)
        Me.dgvVEICULOS.TabIndex = 7
        '
        'btnOK
        '
        Me.btnOK.Anchor = CType(System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left, System.Windows.Forms.AnchorStyles)
        Me.btnOK.Location = New System.Drawing.Point(12, 382)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(84, 20)
        Me.btnOK.TabIndex = 8
        Me.btnOK.Text = "OK"
        Me.btnOK.UseVisualStyleBackColor = True
        '
        'btnCANCELAR
        '
        Me.btnCANCELAR.Anchor = CType(System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left, System.Windows.Forms.AnchorStyles)
        Me.btnCANCELAR.Location = New System.Drawing.Point(102, 382)
        Me.btnCANCELAR.Name = "btnCANCELAR"
        Me.btnCANCELAR.Size = New System.Drawing.Size(84, 20)
        Me.btnCANCELAR.TabIndex = 9
        Me.btnCANCELAR.Text = "Cancelar"
        Me.btnCANCELAR.UseVisualStyleBackColor = True
        '
        'frmPESSOA_VEICULOS
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(246, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(600, 414)
        Me.Controls.Add(Me.btnCANCELAR)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.btnHELP)
        Me.Controls.Add(Me.lblSTATUS)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.PictureBox1)
        Me.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Name = "frmPESSOA_VEICULOS"
        Me.Text = "Veículos da pessoa"
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgvVEICULOS, System.ComponentModel.ISupportInitialize).EndInit()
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
    Friend WithEvents txtPESQUISA_RAPIDA As Galnelia.ControlsNet.secTEXT_PESQUISA
    Friend WithEvents btnNOVO As Galnelia.ControlsNet.secBOTAO
    Friend WithEvents dgvVEICULOS As System.Windows.Forms.DataGridView
    Friend WithEvents btnOK As Galnelia.ControlsNet.secBOTAO
    Friend WithEvents btnCANCELAR As Galnelia.ControlsNet.secBOTAO
    Friend WithEvents ToolTipPessoa_Veiculos As System.Windows.Forms.ToolTip
End Class
