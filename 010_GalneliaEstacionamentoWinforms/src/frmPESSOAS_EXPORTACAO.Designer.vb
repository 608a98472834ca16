<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmPESSOAS_EXPORTACAO
    Inherits System.Windows.Forms.Form

    'Descartar substituições de formulário para limpar a lista de componentes.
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
    Friend WithEvents Label1 As System.Windows.Forms.Label

    'Exigido pelo Windows Form Designer
    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmPESSOAS_EXPORTACAO))
        Me.Label1 = New System.Windows.Forms.Label()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.cmdGERAR = New Galnelia.ControlsNet.secBOTAO()
        Me.cmdFECHAR = New Galnelia.ControlsNet.secBOTAO()
        Me.pnlREFEICOES = New Galnelia.ControlsNet.secPANEL()
        Me.btnDESMARCAR_REF = New Galnelia.ControlsNet.secFLATBOTAO()
        Me.btnMARCAR_REF = New Galnelia.ControlsNet.secFLATBOTAO()
        Me.lstREFEICOES = New System.Windows.Forms.CheckedListBox()
        Me.chkREFEICOES = New System.Windows.Forms.CheckBox()
        Me.btnREFEICOES_FECHAR = New Galnelia.ControlsNet.secBOTAO()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.pnlCLASSIFICACAO = New Galnelia.ControlsNet.secPANEL()
        Me.btnDESMARCAR_CLASSIF = New Galnelia.ControlsNet.secFLATBOTAO()
        Me.btnMARCAR_CLASSIF = New Galnelia.ControlsNet.secFLATBOTAO()
        Me.lstCLASSIFICACOES = New System.Windows.Forms.CheckedListBox()
        Me.chkFILTRO_CLASSIF = New System.Windows.Forms.CheckBox()
        Me.btnCLAS_FECHAR = New Galnelia.ControlsNet.secBOTAO()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.lblCONTADOR = New System.Windows.Forms.Label()
        Me.btnCANCELAR_PROCESSO = New Galnelia.ControlsNet.secBOTAO()
        Me.prbPROC = New System.Windows.Forms.ProgressBar()
        Me.btnCONFIGURAR = New Galnelia.ControlsNet.secBOTAO()
        Me.btnHELP = New Galnelia.ControlsNet.secFLATBOTAO()
        Me.ToolTipLayoutExportacaoPessoas = New System.Windows.Forms.ToolTip(Me.components)
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlREFEICOES.SuspendLayout()
        Me.pnlCLASSIFICACAO.SuspendLayout()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Verdana", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(48, 24)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(198, 18)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Exportação de Pessoas"
        '
        'PictureBox1
        '
        Me.PictureBox1.BackColor = System.Drawing.Color.Transparent
        Me.PictureBox1.Image = My.Resources.iLAYOUTS
        Me.PictureBox1.Location = New System.Drawing.Point(10, 10)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(32, 32)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.PictureBox1.TabIndex = 173
        Me.PictureBox1.TabStop = False
        '
        'cmdGERAR
        '
        Me.cmdGERAR.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdGERAR.Location = New System.Drawing.Point(102, 152)
        Me.cmdGERAR.Name = "cmdGERAR"
        Me.cmdGERAR.Size = New System.Drawing.Size(84, 20)
        Me.cmdGERAR.TabIndex = 5
        Me.cmdGERAR.Text = "Gerar"
        Me.cmdGERAR.UseVisualStyleBackColor = True
        '
        'cmdFECHAR
        '
        Me.cmdFECHAR.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdFECHAR.Location = New System.Drawing.Point(282, 152)
        Me.cmdFECHAR.Name = "cmdFECHAR"
        Me.cmdFECHAR.Size = New System.Drawing.Size(84, 20)
        Me.cmdFECHAR.TabIndex = 7
        Me.cmdFECHAR.Text = "Fechar"
        Me.cmdFECHAR.UseVisualStyleBackColor = True
        '
        'pnlREFEICOES
        '
        Me.pnlREFEICOES.Controls.Add(Me.btnDESMARCAR_REF)
        Me.pnlREFEICOES.Controls.Add(Me.btnMARCAR_REF)
        Me.pnlREFEICOES.Controls.Add(Me.lstREFEICOES)
        Me.pnlREFEICOES.Controls.Add(Me.chkREFEICOES)
        Me.pnlREFEICOES.Controls.Add(Me.btnREFEICOES_FECHAR)
        Me.pnlREFEICOES.Controls.Add(Me.Label4)
        Me.pnlREFEICOES.Location = New System.Drawing.Point(783, 43)
        Me.pnlREFEICOES.Name = "pnlREFEICOES"
        Me.pnlREFEICOES.Size = New System.Drawing.Size(282, 286)
        Me.pnlREFEICOES.TabIndex = 182
        Me.pnlREFEICOES.Visible = False
        '
        'btnDESMARCAR_REF
        '
        Me.btnDESMARCAR_REF.BackgroundImage = My.Resources.desmarcar
        Me.btnDESMARCAR_REF.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.btnDESMARCAR_REF.FlatAppearance.BorderSize = 0
        Me.btnDESMARCAR_REF.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(CType(CType(144, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(232, Byte), Integer))
        Me.btnDESMARCAR_REF.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(216, Byte), Integer), CType(CType(232, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.btnDESMARCAR_REF.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnDESMARCAR_REF.Location = New System.Drawing.Point(254, 84)
        Me.btnDESMARCAR_REF.Name = "btnDESMARCAR_REF"
        Me.btnDESMARCAR_REF.Size = New System.Drawing.Size(18, 18)
        Me.btnDESMARCAR_REF.TabIndex = 138
        Me.btnDESMARCAR_REF.TabStop = False
        Me.btnDESMARCAR_REF.UseVisualStyleBackColor = True
        '
        'btnMARCAR_REF
        '
        Me.btnMARCAR_REF.BackgroundImage = My.Resources.marcar
        Me.btnMARCAR_REF.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.btnMARCAR_REF.FlatAppearance.BorderSize = 0
        Me.btnMARCAR_REF.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(CType(CType(144, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(232, Byte), Integer))
        Me.btnMARCAR_REF.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(216, Byte), Integer), CType(CType(232, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.btnMARCAR_REF.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnMARCAR_REF.Location = New System.Drawing.Point(254, 60)
        Me.btnMARCAR_REF.Name = "btnMARCAR_REF"
        Me.btnMARCAR_REF.Size = New System.Drawing.Size(18, 18)
        Me.btnMARCAR_REF.TabIndex = 137
        Me.btnMARCAR_REF.TabStop = False
        Me.btnMARCAR_REF.UseVisualStyleBackColor = True
        '
        'lstREFEICOES
        '
        Me.lstREFEICOES.CheckOnClick = True
        Me.lstREFEICOES.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.lstREFEICOES.FormattingEnabled = True
        Me.lstREFEICOES.Location = New System.Drawing.Point(10, 60)
        Me.lstREFEICOES.Name = "lstREFEICOES"
        Me.lstREFEICOES.Size = New System.Drawing.Size(238, 180)
        Me.lstREFEICOES.TabIndex = 136
        Me.lstREFEICOES.TabStop = False
        '
        'chkREFEICOES
        '
        Me.chkREFEICOES.AutoSize = True
        Me.chkREFEICOES.Location = New System.Drawing.Point(10, 37)
        Me.chkREFEICOES.Name = "chkREFEICOES"
        Me.chkREFEICOES.Size = New System.Drawing.Size(90, 17)
        Me.chkREFEICOES.TabIndex = 135
        Me.chkREFEICOES.TabStop = False
        Me.chkREFEICOES.Text = "Ativar filtro"
        Me.chkREFEICOES.UseVisualStyleBackColor = True
        '
        'btnREFEICOES_FECHAR
        '
        Me.btnREFEICOES_FECHAR.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnREFEICOES_FECHAR.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnREFEICOES_FECHAR.Location = New System.Drawing.Point(191, 255)
        Me.btnREFEICOES_FECHAR.Name = "btnREFEICOES_FECHAR"
        Me.btnREFEICOES_FECHAR.Size = New System.Drawing.Size(81, 20)
        Me.btnREFEICOES_FECHAR.TabIndex = 6
        Me.btnREFEICOES_FECHAR.Text = "Fechar"
        Me.btnREFEICOES_FECHAR.UseVisualStyleBackColor = True
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(7, 10)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(123, 16)
        Me.Label4.TabIndex = 4
        Me.Label4.Text = "Tipo de refeição"
        '
        'pnlCLASSIFICACAO
        '
        Me.pnlCLASSIFICACAO.Controls.Add(Me.btnDESMARCAR_CLASSIF)
        Me.pnlCLASSIFICACAO.Controls.Add(Me.btnMARCAR_CLASSIF)
        Me.pnlCLASSIFICACAO.Controls.Add(Me.lstCLASSIFICACOES)
        Me.pnlCLASSIFICACAO.Controls.Add(Me.chkFILTRO_CLASSIF)
        Me.pnlCLASSIFICACAO.Controls.Add(Me.btnCLAS_FECHAR)
        Me.pnlCLASSIFICACAO.Controls.Add(Me.Label22)
        Me.pnlCLASSIFICACAO.Location = New System.Drawing.Point(817, 16)
        Me.pnlCLASSIFICACAO.Name = "pnlCLASSIFICACAO"
        Me.pnlCLASSIFICACAO.Size = New System.Drawing.Size(282, 286)
        Me.pnlCLASSIFICACAO.TabIndex = 181
        Me.pnlCLASSIFICACAO.Visible = False
        '
        'btnDESMARCAR_CLASSIF
        '
        Me.btnDESMARCAR_CLASSIF.BackgroundImage = My.Resources.desmarcar
        Me.btnDESMARCAR_CLASSIF.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.btnDESMARCAR_CLASSIF.FlatAppearance.BorderSize = 0
        Me.btnDESMARCAR_CLASSIF.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(CType(CType(144, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(232, Byte), Integer))
        Me.btnDESMARCAR_CLASSIF.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(216, Byte), Integer), CType(CType(232, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.btnDESMARCAR_CLASSIF.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnDESMARCAR_CLASSIF.Location = New System.Drawing.Point(254, 78)
        Me.btnDESMARCAR_CLASSIF.Name = "btnDESMARCAR_CLASSIF"
        Me.btnDESMARCAR_CLASSIF.Size = New System.Drawing.Size(18, 18)
        Me.btnDESMARCAR_CLASSIF.TabIndex = 134
        Me.btnDESMARCAR_CLASSIF.TabStop = False
        Me.btnDESMARCAR_CLASSIF.UseVisualStyleBackColor = True
        '
        'btnMARCAR_CLASSIF
        '
        Me.btnMARCAR_CLASSIF.BackgroundImage = My.Resources.marcar
        Me.btnMARCAR_CLASSIF.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.btnMARCAR_CLASSIF.FlatAppearance.BorderSize = 0
        Me.btnMARCAR_CLASSIF.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(CType(CType(144, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(232, Byte), Integer))
        Me.btnMARCAR_CLASSIF.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(216, Byte), Integer), CType(CType(232, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.btnMARCAR_CLASSIF.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnMARCAR_CLASSIF.Location = New System.Drawing.Point(254, 54)
        Me.btnMARCAR_CLASSIF.Name = "btnMARCAR_CLASSIF"
        Me.btnMARCAR_CLASSIF.Size = New System.Drawing.Size(18, 18)
        Me.btnMARCAR_CLASSIF.TabIndex = 133
        Me.btnMARCAR_CLASSIF.TabStop = False
        Me.btnMARCAR_CLASSIF.UseVisualStyleBackColor = True
        '
        'lstCLASSIFICACOES
        '
        Me.lstCLASSIFICACOES.CheckOnClick = True
        Me.lstCLASSIFICACOES.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.lstCLASSIFICACOES.FormattingEnabled = True
        Me.lstCLASSIFICACOES.Location = New System.Drawing.Point(10, 55)
        Me.lstCLASSIFICACOES.Name = "lstCLASSIFICACOES"
        Me.lstCLASSIFICACOES.Size = New System.Drawing.Size(238, 180)
        Me.lstCLASSIFICACOES.TabIndex = 132
        Me.lstCLASSIFICACOES.TabStop = False
        '
        'chkFILTRO_CLASSIF
        '
        Me.chkFILTRO_CLASSIF.AutoSize = True
        Me.chkFILTRO_CLASSIF.Location = New System.Drawing.Point(10, 32)
        Me.chkFILTRO_CLASSIF.Name = "chkFILTRO_CLASSIF"
        Me.chkFILTRO_CLASSIF.Size = New System.Drawing.Size(90, 17)
        Me.chkFILTRO_CLASSIF.TabIndex = 66
        Me.chkFILTRO_CLASSIF.Text = "Ativar filtro"
        Me.chkFILTRO_CLASSIF.UseVisualStyleBackColor = True
        '
        'btnCLAS_FECHAR
        '
        Me.btnCLAS_FECHAR.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCLAS_FECHAR.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnCLAS_FECHAR.Location = New System.Drawing.Point(191, 256)
        Me.btnCLAS_FECHAR.Name = "btnCLAS_FECHAR"
        Me.btnCLAS_FECHAR.Size = New System.Drawing.Size(81, 20)
        Me.btnCLAS_FECHAR.TabIndex = 6
        Me.btnCLAS_FECHAR.Text = "Fechar"
        Me.btnCLAS_FECHAR.UseVisualStyleBackColor = True
        '
        'Label22
        '
        Me.Label22.AutoSize = True
        Me.Label22.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label22.Location = New System.Drawing.Point(7, 10)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(103, 16)
        Me.Label22.TabIndex = 4
        Me.Label22.Text = "Classificação"
        '
        'lblCONTADOR
        '
        Me.lblCONTADOR.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCONTADOR.Location = New System.Drawing.Point(10, 53)
        Me.lblCONTADOR.Name = "lblCONTADOR"
        Me.lblCONTADOR.Size = New System.Drawing.Size(354, 21)
        Me.lblCONTADOR.TabIndex = 2
        Me.lblCONTADOR.Text = "#"
        Me.lblCONTADOR.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'btnCANCELAR_PROCESSO
        '
        Me.btnCANCELAR_PROCESSO.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnCANCELAR_PROCESSO.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnCANCELAR_PROCESSO.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.btnCANCELAR_PROCESSO.Location = New System.Drawing.Point(192, 152)
        Me.btnCANCELAR_PROCESSO.Name = "btnCANCELAR_PROCESSO"
        Me.btnCANCELAR_PROCESSO.Size = New System.Drawing.Size(84, 20)
        Me.btnCANCELAR_PROCESSO.TabIndex = 6
        Me.btnCANCELAR_PROCESSO.Text = "Cancelar"
        Me.btnCANCELAR_PROCESSO.UseVisualStyleBackColor = True
        '
        'prbPROC
        '
        Me.prbPROC.Location = New System.Drawing.Point(10, 77)
        Me.prbPROC.MarqueeAnimationSpeed = 50
        Me.prbPROC.Name = "prbPROC"
        Me.prbPROC.Size = New System.Drawing.Size(354, 26)
        Me.prbPROC.TabIndex = 3
        '
        'btnCONFIGURAR
        '
        Me.btnCONFIGURAR.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnCONFIGURAR.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnCONFIGURAR.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.btnCONFIGURAR.Location = New System.Drawing.Point(282, 109)
        Me.btnCONFIGURAR.Name = "btnCONFIGURAR"
        Me.btnCONFIGURAR.Size = New System.Drawing.Size(84, 20)
        Me.btnCONFIGURAR.TabIndex = 4
        Me.btnCONFIGURAR.Text = "Configurar"
        Me.btnCONFIGURAR.UseVisualStyleBackColor = True
        '
        'btnHELP
        '
        Me.btnHELP.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnHELP.BackColor = System.Drawing.Color.Transparent
        Me.btnHELP.FlatAppearance.BorderSize = 0
        Me.btnHELP.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(CType(CType(144, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(232, Byte), Integer))
        Me.btnHELP.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(216, Byte), Integer), CType(CType(232, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.btnHELP.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnHELP.Image = My.Resources.iHELP_P
        Me.btnHELP.Location = New System.Drawing.Point(345, 21)
        Me.btnHELP.Name = "btnHELP"
        Me.btnHELP.Size = New System.Drawing.Size(21, 21)
        Me.btnHELP.TabIndex = 8
        Me.btnHELP.TabStop = False
        Me.ToolTipLayoutExportacaoPessoas.SetToolTip(Me.btnHELP, "Conteúdo de ajuda sobre esta tela")
        Me.btnHELP.UseVisualStyleBackColor = False
        '
        'frmPESSOAS_EXPORTACAO
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(246, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(378, 181)
        Me.Controls.Add(Me.btnHELP)
        Me.Controls.Add(Me.btnCONFIGURAR)
        Me.Controls.Add(Me.lblCONTADOR)
        Me.Controls.Add(Me.btnCANCELAR_PROCESSO)
        Me.Controls.Add(Me.prbPROC)
        Me.Controls.Add(Me.pnlREFEICOES)
        Me.Controls.Add(Me.pnlCLASSIFICACAO)
        Me.Controls.Add(Me.cmdFECHAR)
        Me.Controls.Add(Me.cmdGERAR)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.PictureBox1)
        Me.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.Name = "frmPESSOAS_EXPORTACAO"
        Me.Text = "Exportação de Pessoas"
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlREFEICOES.ResumeLayout(False)
        Me.pnlREFEICOES.PerformLayout()
        Me.pnlCLASSIFICACAO.ResumeLayout(False)
        Me.pnlCLASSIFICACAO.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents cmdGERAR As Galnelia.ControlsNet.secBOTAO
    Friend WithEvents cmdFECHAR As Galnelia.ControlsNet.secBOTAO
    Friend WithEvents pnlREFEICOES As Galnelia.ControlsNet.secPANEL
    Friend WithEvents btnDESMARCAR_REF As Galnelia.ControlsNet.secFLATBOTAO
    Friend WithEvents btnMARCAR_REF As Galnelia.ControlsNet.secFLATBOTAO
    Friend WithEvents lstREFEICOES As System.Windows.Forms.CheckedListBox
    Friend WithEvents chkREFEICOES As System.Windows.Forms.CheckBox
    Friend WithEvents btnREFEICOES_FECHAR As Galnelia.ControlsNet.secBOTAO
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents pnlCLASSIFICACAO As Galnelia.ControlsNet.secPANEL
    Friend WithEvents btnDESMARCAR_CLASSIF As Galnelia.ControlsNet.secFLATBOTAO
    Friend WithEvents btnMARCAR_CLASSIF As Galnelia.ControlsNet.secFLATBOTAO
    Friend WithEvents lstCLASSIFICACOES As System.Windows.Forms.CheckedListBox
    Friend WithEvents chkFILTRO_CLASSIF As System.Windows.Forms.CheckBox
    Friend WithEvents btnCLAS_FECHAR As Galnelia.ControlsNet.secBOTAO
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents lblCONTADOR As System.Windows.Forms.Label
    Friend WithEvents btnCANCELAR_PROCESSO As Galnelia.ControlsNet.secBOTAO
    Friend WithEvents prbPROC As System.Windows.Forms.ProgressBar
    Friend WithEvents btnCONFIGURAR As Galnelia.ControlsNet.secBOTAO
    Friend WithEvents btnHELP As Galnelia.ControlsNet.secFLATBOTAO
    Friend WithEvents ToolTipLayoutExportacaoPessoas As System.Windows.Forms.ToolTip
End Class
