<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmPERGUNTASADICIONAIS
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
        Me.Label2 = New System.Windows.Forms.Label()
        Me.btnHELP = New Galnelia.ControlsNet.secFLATBOTAO()
        Me.txtPESQUISA_RAPIDA = New Galnelia.ControlsNet.secTEXT_PESQUISA()
        Me.btnINCLUIR = New Galnelia.ControlsNet.secBOTAO()
        Me.btnALTERAR = New Galnelia.ControlsNet.secBOTAO()
        Me.btnEXCLUIR = New Galnelia.ControlsNet.secBOTAO()
        Me.btnFECHAR = New Galnelia.ControlsNet.secBOTAO()
        Me.dgvGRADE = New System.Windows.Forms.DataGridView()
        Me.pnlDADOS = New Galnelia.ControlsNet.secPANEL()
        Me.lblSTATUS = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txtDESCRICAO = New Galnelia.ControlsNet.secTEXT()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.cboGRUPO = New Galnelia.ControlsNet.secCOMBOBOX()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.numORDEM = New System.Windows.Forms.NumericUpDown()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.numTAMANHO = New System.Windows.Forms.NumericUpDown()
        Me.chkNAO_IMPRIMIR = New System.Windows.Forms.CheckBox()
        Me.btnCONCLUIR = New Galnelia.ControlsNet.secBOTAO()
        Me.btnCANCELAR = New Galnelia.ControlsNet.secBOTAO()
        Me.toolTipPerguntas = New System.Windows.Forms.ToolTip(Me.components)
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgvGRADE, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.numORDEM, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.numTAMANHO, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlDADOS.SuspendLayout()
        Me.SuspendLayout()
        '
        'PictureBox1
        '
        Me.PictureBox1.Image = My.Resources.Resources.iPERGUNTAS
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
        Me.Label1.Text = "Perguntas Adicionais |"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(130, 31)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(89, 13)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "Dados Gerais"
        '
        'btnHELP
        '
        Me.btnHELP.Anchor = CType(System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.btnHELP.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnHELP.Image = My.Resources.Resources.iHELP_P
        Me.btnHELP.TabStop = False
        Me.btnHELP.Location = New System.Drawing.Point(619, 6)
        Me.btnHELP.Name = "btnHELP"
        Me.btnHELP.Size = New System.Drawing.Size(21, 21)
        Me.btnHELP.TabIndex = 3
        Me.toolTipPerguntas.SetToolTip(Me.btnHELP, "Conteúdo de ajuda sobre esta tela")
        '
        'txtPESQUISA_RAPIDA
        '
        Me.txtPESQUISA_RAPIDA.Anchor = CType(System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.txtPESQUISA_RAPIDA.MaxLength = 50
        Me.txtPESQUISA_RAPIDA.Location = New System.Drawing.Point(411, 33)
        Me.txtPESQUISA_RAPIDA.Name = "txtPESQUISA_RAPIDA"
        Me.txtPESQUISA_RAPIDA.Size = New System.Drawing.Size(229, 20)
        Me.txtPESQUISA_RAPIDA.TabIndex = 4
        '
        'btnINCLUIR
        '
        Me.btnINCLUIR.Location = New System.Drawing.Point(12, 59)
        Me.btnINCLUIR.Name = "btnINCLUIR"
        Me.btnINCLUIR.Size = New System.Drawing.Size(81, 20)
        Me.btnINCLUIR.TabIndex = 5
        Me.btnINCLUIR.Text = "Incluir"
        Me.btnINCLUIR.UseVisualStyleBackColor = True
        '
        'btnALTERAR
        '
        Me.btnALTERAR.Location = New System.Drawing.Point(12, 85)
        Me.btnALTERAR.Name = "btnALTERAR"
        Me.btnALTERAR.Size = New System.Drawing.Size(81, 20)
        Me.btnALTERAR.TabIndex = 6
        Me.btnALTERAR.Text = "Alterar"
        Me.btnALTERAR.UseVisualStyleBackColor = True
        '
        'btnEXCLUIR
        '
        Me.btnEXCLUIR.Location = New System.Drawing.Point(12, 111)
        Me.btnEXCLUIR.Name = "btnEXCLUIR"
        Me.btnEXCLUIR.Size = New System.Drawing.Size(81, 20)
        Me.btnEXCLUIR.TabIndex = 7
        Me.btnEXCLUIR.Text = "Excluir"
        Me.btnEXCLUIR.UseVisualStyleBackColor = True
        '
        'btnFECHAR
        '
        Me.btnFECHAR.Location = New System.Drawing.Point(12, 137)
        Me.btnFECHAR.Name = "btnFECHAR"
        Me.btnFECHAR.Size = New System.Drawing.Size(81, 20)
        Me.btnFECHAR.TabIndex = 8
        Me.btnFECHAR.Text = "Fechar"
        Me.btnFECHAR.UseVisualStyleBackColor = True
        '
        'dgvGRADE
        '
        Me.dgvGRADE.Anchor = CType(System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.dgvGRADE.AllowUserToAddRows = False
        Me.dgvGRADE.AllowUserToDeleteRows = False
        Me.dgvGRADE.BackgroundColor = System.Drawing.Color.White
        Me.dgvGRADE.RowHeadersVisible = False
        Me.dgvGRADE.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvGRADE.ReadOnly = True
        Me.dgvGRADE.Location = New System.Drawing.Point(99, 59)
        Me.dgvGRADE.Name = "dgvGRADE"
        Me.dgvGRADE.Size = New System.Drawing.Size(541, 300)
        Me.dgvGRADE.TabIndex = 9
        '
        'pnlDADOS
        '
        Me.pnlDADOS.Anchor = CType(System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.pnlDADOS.Controls.Add(Me.lblSTATUS)
        Me.pnlDADOS.Controls.Add(Me.Label3)
        Me.pnlDADOS.Controls.Add(Me.txtDESCRICAO)
        Me.pnlDADOS.Controls.Add(Me.Label4)
        Me.pnlDADOS.Controls.Add(Me.cboGRUPO)
        Me.pnlDADOS.Controls.Add(Me.Label5)
        Me.pnlDADOS.Controls.Add(Me.numORDEM)
        Me.pnlDADOS.Controls.Add(Me.Label6)
        Me.pnlDADOS.Controls.Add(Me.numTAMANHO)
        Me.pnlDADOS.Controls.Add(Me.chkNAO_IMPRIMIR)
        Me.pnlDADOS.Controls.Add(Me.btnCONCLUIR)
        Me.pnlDADOS.Controls.Add(Me.btnCANCELAR)
        Me.pnlDADOS.Enabled = False
        Me.pnlDADOS.BackColor = System.Drawing.Color.White
        Me.pnlDADOS.Location = New System.Drawing.Point(99, 370)
        Me.pnlDADOS.Name = "pnlDADOS"
        Me.pnlDADOS.Size = New System.Drawing.Size(541, 170)
        Me.pnlDADOS.TabIndex = 10
        '
        'lblSTATUS
        '
        Me.lblSTATUS.AutoSize = True
        Me.lblSTATUS.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold)
        Me.lblSTATUS.Location = New System.Drawing.Point(13, 8)
        Me.lblSTATUS.Name = "lblSTATUS"
        Me.lblSTATUS.Size = New System.Drawing.Size(89, 13)
        Me.lblSTATUS.TabIndex = 11
        Me.lblSTATUS.Text = "Incluir - Editar"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(13, 34)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(63, 13)
        Me.Label3.TabIndex = 12
        Me.Label3.Text = "Pergunta"
        '
        'txtDESCRICAO
        '
        Me.txtDESCRICAO.MaxLength = 100
        Me.txtDESCRICAO.Location = New System.Drawing.Point(130, 30)
        Me.txtDESCRICAO.Name = "txtDESCRICAO"
        Me.txtDESCRICAO.Size = New System.Drawing.Size(395, 21)
        Me.txtDESCRICAO.TabIndex = 13
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(13, 61)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(63, 13)
        Me.Label4.TabIndex = 14
        Me.Label4.Text = "Grupo"
        '
        'cboGRUPO
        '
        Me.cboGRUPO.Location = New System.Drawing.Point(130, 57)
        Me.cboGRUPO.Name = "cboGRUPO"
        Me.cboGRUPO.Size = New System.Drawing.Size(295, 21)
        Me.cboGRUPO.TabIndex = 15
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(13, 88)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(63, 13)
        Me.Label5.TabIndex = 16
        Me.Label5.Text = "Ordem"
        '
        'numORDEM
        '
        Me.numORDEM.Maximum = 999
        Me.numORDEM.Location = New System.Drawing.Point(130, 84)
        Me.numORDEM.Name = "numORDEM"
        Me.numORDEM.Size = New System.Drawing.Size(80, 21)
        Me.numORDEM.TabIndex = 17
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(13, 115)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(63, 13)
        Me.Label6.TabIndex = 18
        Me.Label6.Text = "Tamanho"
        '
        'numTAMANHO
        '
        Me.numTAMANHO.Maximum = 500
        Me.numTAMANHO.Minimum = 1
        Me.numTAMANHO.Value = 50
        Me.numTAMANHO.Location = New System.Drawing.Point(130, 111)
        Me.numTAMANHO.Name = "numTAMANHO"
        Me.numTAMANHO.Size = New System.Drawing.Size(80, 21)
        Me.numTAMANHO.TabIndex = 19
        '
        'chkNAO_IMPRIMIR
        '
        Me.chkNAO_IMPRIMIR.Location = New System.Drawing.Point(230, 113)
        Me.chkNAO_IMPRIMIR.Name = "chkNAO_IMPRIMIR"
        Me.chkNAO_IMPRIMIR.Size = New System.Drawing.Size(295, 17)
        Me.chkNAO_IMPRIMIR.TabIndex = 20
        Me.chkNAO_IMPRIMIR.Text = "Não imprimir na ficha"
        Me.chkNAO_IMPRIMIR.UseVisualStyleBackColor = True
        '
        'btnCONCLUIR
        '
        Me.btnCONCLUIR.Location = New System.Drawing.Point(13, 142)
        Me.btnCONCLUIR.Name = "btnCONCLUIR"
        Me.btnCONCLUIR.Size = New System.Drawing.Size(84, 20)
        Me.btnCONCLUIR.TabIndex = 21
        Me.btnCONCLUIR.Text = "Concluir"
        Me.btnCONCLUIR.UseVisualStyleBackColor = True
        '
        'btnCANCELAR
        '
        Me.btnCANCELAR.Location = New System.Drawing.Point(103, 142)
        Me.btnCANCELAR.Name = "btnCANCELAR"
        Me.btnCANCELAR.Size = New System.Drawing.Size(84, 20)
        Me.btnCANCELAR.TabIndex = 22
        Me.btnCANCELAR.Text = "Cancelar"
        Me.btnCANCELAR.UseVisualStyleBackColor = True
        '
        'frmPERGUNTASADICIONAIS
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(246, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(652, 552)
        Me.Controls.Add(Me.pnlDADOS)
        Me.Controls.Add(Me.dgvGRADE)
        Me.Controls.Add(Me.btnFECHAR)
        Me.Controls.Add(Me.btnEXCLUIR)
        Me.Controls.Add(Me.btnALTERAR)
        Me.Controls.Add(Me.btnINCLUIR)
        Me.Controls.Add(Me.txtPESQUISA_RAPIDA)
        Me.Controls.Add(Me.btnHELP)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.PictureBox1)
        Me.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.MinimumSize = New System.Drawing.Size(668, 400)
        Me.Name = "frmPERGUNTASADICIONAIS"
        Me.Text = "Cadastro de"
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgvGRADE, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.numORDEM, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.numTAMANHO, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlDADOS.ResumeLayout(False)
        Me.pnlDADOS.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents btnHELP As Galnelia.ControlsNet.secFLATBOTAO
    Friend WithEvents txtPESQUISA_RAPIDA As Galnelia.ControlsNet.secTEXT_PESQUISA
    Friend WithEvents btnINCLUIR As Galnelia.ControlsNet.secBOTAO
    Friend WithEvents btnALTERAR As Galnelia.ControlsNet.secBOTAO
    Friend WithEvents btnEXCLUIR As Galnelia.ControlsNet.secBOTAO
    Friend WithEvents btnFECHAR As Galnelia.ControlsNet.secBOTAO
    Friend WithEvents dgvGRADE As System.Windows.Forms.DataGridView
    Friend WithEvents pnlDADOS As Galnelia.ControlsNet.secPANEL
    Friend WithEvents lblSTATUS As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txtDESCRICAO As Galnelia.ControlsNet.secTEXT
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents cboGRUPO As Galnelia.ControlsNet.secCOMBOBOX
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents numORDEM As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents numTAMANHO As System.Windows.Forms.NumericUpDown
    Friend WithEvents chkNAO_IMPRIMIR As System.Windows.Forms.CheckBox
    Friend WithEvents btnCONCLUIR As Galnelia.ControlsNet.secBOTAO
    Friend WithEvents btnCANCELAR As Galnelia.ControlsNet.secBOTAO
    Friend WithEvents toolTipPerguntas As System.Windows.Forms.ToolTip
End Class
