<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmOCORRENCIAS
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
        Me.toolTipOcorrencias = New System.Windows.Forms.ToolTip(Me.components)
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.btnINCLUIR = New Galnelia.ControlsNet.secBOTAO()
        Me.btnALTERAR = New Galnelia.ControlsNet.secBOTAO()
        Me.btnEXCLUIR = New Galnelia.ControlsNet.secBOTAO()
        Me.btnFECHAR = New Galnelia.ControlsNet.secBOTAO()
        Me.dgvGRADE = New System.Windows.Forms.DataGridView()
        Me.txtPESQUISA_RAPIDA = New Galnelia.ControlsNet.secTEXT_PESQUISA()
        Me.btnHELP = New Galnelia.ControlsNet.secFLATBOTAO()
        Me.pnlDADOS = New Galnelia.ControlsNet.secPANEL()
        Me.lblDATA = New System.Windows.Forms.Label()
        Me.dtpDATA = New System.Windows.Forms.DateTimePicker()
        Me.lblHORA = New System.Windows.Forms.Label()
        Me.mskHORA = New Galnelia.ControlsNet.secMASKED()
        Me.lblVIGILANTE = New System.Windows.Forms.Label()
        Me.cboVIGILANTE = New Galnelia.ControlsNet.secCOMBOBOX()
        Me.lblLOCAL = New System.Windows.Forms.Label()
        Me.cboLOCAL = New Galnelia.ControlsNet.secCOMBOBOX()
        Me.txtCOMPLEMENTO = New Galnelia.ControlsNet.secTEXT()
        Me.lblTIPO = New System.Windows.Forms.Label()
        Me.cboTIPO = New Galnelia.ControlsNet.secCOMBOBOX()
        Me.lblDESCRICAO = New System.Windows.Forms.Label()
        Me.txtDESCRICAO = New Galnelia.ControlsNet.secTEXT()
        Me.lblPESSOAS = New System.Windows.Forms.Label()
        Me.clbPESSOAS = New System.Windows.Forms.CheckedListBox()
        Me.btnCONCLUIR = New Galnelia.ControlsNet.secBOTAO()
        Me.btnCANCELAR = New Galnelia.ControlsNet.secBOTAO()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgvGRADE, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlDADOS.SuspendLayout()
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
        Me.Label1.Text = "Ocorrências |"
        Me.Label1.Font = New System.Drawing.Font("Verdana", 11.25!, System.Drawing.FontStyle.Bold)
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(128, 31)
        Me.Label2.Name = "Label2"
        Me.Label2.AutoSize = True
        Me.Label2.Text = "Dados Gerais"
        '
        'btnINCLUIR
        '
        Me.btnINCLUIR.Location = New System.Drawing.Point(12, 59)
        Me.btnINCLUIR.Name = "btnINCLUIR"
        Me.btnINCLUIR.Size = New System.Drawing.Size(81, 20)
        Me.btnINCLUIR.Text = "Incluir"
        Me.btnINCLUIR.UseVisualStyleBackColor = True
        '
        'btnALTERAR
        '
        Me.btnALTERAR.Location = New System.Drawing.Point(12, 85)
        Me.btnALTERAR.Name = "btnALTERAR"
        Me.btnALTERAR.Size = New System.Drawing.Size(81, 20)
        Me.btnALTERAR.Text = "Alterar"
        Me.btnALTERAR.UseVisualStyleBackColor = True
        '
        'btnEXCLUIR
        '
        Me.btnEXCLUIR.Location = New System.Drawing.Point(12, 111)
        Me.btnEXCLUIR.Name = "btnEXCLUIR"
        Me.btnEXCLUIR.Size = New System.Drawing.Size(81, 20)
        Me.btnEXCLUIR.Text = "Excluir"
        Me.btnEXCLUIR.UseVisualStyleBackColor = True
        '
        'btnFECHAR
        '
        Me.btnFECHAR.Location = New System.Drawing.Point(12, 137)
        Me.btnFECHAR.Name = "btnFECHAR"
        Me.btnFECHAR.Size = New System.Drawing.Size(81, 20)
        Me.btnFECHAR.Text = "Fechar"
        Me.btnFECHAR.UseVisualStyleBackColor = True
        '
        'dgvGRADE
        '
        Me.dgvGRADE.Location = New System.Drawing.Point(99, 59)
        Me.dgvGRADE.Name = "dgvGRADE"
        Me.dgvGRADE.Size = New System.Drawing.Size(541, 375)
        Me.dgvGRADE.Anchor = CType(System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.dgvGRADE.AllowUserToAddRows = False
        Me.dgvGRADE.AllowUserToDeleteRows = False
        Me.dgvGRADE.BackgroundColor = System.Drawing.Color.White
        Me.dgvGRADE.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvGRADE.ReadOnly = True
        Me.dgvGRADE.RowHeadersVisible = False
        Me.dgvGRADE.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        '
        'txtPESQUISA_RAPIDA
        '
        Me.txtPESQUISA_RAPIDA.Location = New System.Drawing.Point(411, 33)
        Me.txtPESQUISA_RAPIDA.Name = "txtPESQUISA_RAPIDA"
        Me.txtPESQUISA_RAPIDA.Size = New System.Drawing.Size(229, 20)
        Me.txtPESQUISA_RAPIDA.Anchor = CType(System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.txtPESQUISA_RAPIDA.TextoPadrao = "Pesquisa Rápida"
        '
        'btnHELP
        '
        Me.btnHELP.Location = New System.Drawing.Point(619, 6)
        Me.btnHELP.Name = "btnHELP"
        Me.btnHELP.Size = New System.Drawing.Size(21, 21)
        Me.btnHELP.Anchor = CType(System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.btnHELP.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnHELP.FlatAppearance.BorderSize = 0
        Me.btnHELP.Image = My.Resources.Resources.iHELP_P
        Me.btnHELP.TabStop = False
        Me.toolTipOcorrencias.SetToolTip(Me.btnHELP, "Conteúdo de ajuda sobre esta tela")
        '
        'pnlDADOS
        '
        Me.pnlDADOS.Location = New System.Drawing.Point(99, 59)
        Me.pnlDADOS.Name = "pnlDADOS"
        Me.pnlDADOS.Size = New System.Drawing.Size(541, 375)
        Me.pnlDADOS.Anchor = CType(System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.pnlDADOS.BackColor = System.Drawing.Color.White
        Me.pnlDADOS.Controls.Add(Me.lblDATA)
        Me.pnlDADOS.Controls.Add(Me.dtpDATA)
        Me.pnlDADOS.Controls.Add(Me.lblHORA)
        Me.pnlDADOS.Controls.Add(Me.mskHORA)
        Me.pnlDADOS.Controls.Add(Me.lblVIGILANTE)
        Me.pnlDADOS.Controls.Add(Me.cboVIGILANTE)
        Me.pnlDADOS.Controls.Add(Me.lblLOCAL)
        Me.pnlDADOS.Controls.Add(Me.cboLOCAL)
        Me.pnlDADOS.Controls.Add(Me.txtCOMPLEMENTO)
        Me.pnlDADOS.Controls.Add(Me.lblTIPO)
        Me.pnlDADOS.Controls.Add(Me.cboTIPO)
        Me.pnlDADOS.Controls.Add(Me.lblDESCRICAO)
        Me.pnlDADOS.Controls.Add(Me.txtDESCRICAO)
        Me.pnlDADOS.Controls.Add(Me.lblPESSOAS)
        Me.pnlDADOS.Controls.Add(Me.clbPESSOAS)
        Me.pnlDADOS.Controls.Add(Me.btnCONCLUIR)
        Me.pnlDADOS.Controls.Add(Me.btnCANCELAR)
        Me.pnlDADOS.Visible = False
        '
        'lblDATA
        '
        Me.lblDATA.Location = New System.Drawing.Point(10, 15)
        Me.lblDATA.Name = "lblDATA"
        Me.lblDATA.AutoSize = True
        Me.lblDATA.Text = "Data"
        '
        'dtpDATA
        '
        Me.dtpDATA.Location = New System.Drawing.Point(120, 11)
        Me.dtpDATA.Name = "dtpDATA"
        Me.dtpDATA.Size = New System.Drawing.Size(110, 21)
        Me.dtpDATA.Format = System.Windows.Forms.DateTimePickerFormat.Short
        '
        'lblHORA
        '
        Me.lblHORA.Location = New System.Drawing.Point(250, 15)
        Me.lblHORA.Name = "lblHORA"
        Me.lblHORA.AutoSize = True
        Me.lblHORA.Text = "Hora"
        '
        'mskHORA
        '
        Me.mskHORA.Location = New System.Drawing.Point(300, 11)
        Me.mskHORA.Name = "mskHORA"
        Me.mskHORA.Size = New System.Drawing.Size(60, 21)
        Me.mskHORA.Mask = "00:00"
        '
        'lblVIGILANTE
        '
        Me.lblVIGILANTE.Location = New System.Drawing.Point(10, 42)
        Me.lblVIGILANTE.Name = "lblVIGILANTE"
        Me.lblVIGILANTE.AutoSize = True
        Me.lblVIGILANTE.Text = "Vigilante"
        '
        'cboVIGILANTE
        '
        Me.cboVIGILANTE.Location = New System.Drawing.Point(120, 38)
        Me.cboVIGILANTE.Name = "cboVIGILANTE"
        Me.cboVIGILANTE.Size = New System.Drawing.Size(400, 21)
        Me.cboVIGILANTE.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        '
        'lblLOCAL
        '
        Me.lblLOCAL.Location = New System.Drawing.Point(10, 69)
        Me.lblLOCAL.Name = "lblLOCAL"
        Me.lblLOCAL.AutoSize = True
        Me.lblLOCAL.Text = "Local"
        '
        'cboLOCAL
        '
        Me.cboLOCAL.Location = New System.Drawing.Point(120, 65)
        Me.cboLOCAL.Name = "cboLOCAL"
        Me.cboLOCAL.Size = New System.Drawing.Size(240, 21)
        Me.cboLOCAL.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        '
        'txtCOMPLEMENTO
        '
        Me.txtCOMPLEMENTO.Location = New System.Drawing.Point(370, 65)
        Me.txtCOMPLEMENTO.Name = "txtCOMPLEMENTO"
        Me.txtCOMPLEMENTO.Size = New System.Drawing.Size(150, 21)
        '
        'lblTIPO
        '
        Me.lblTIPO.Location = New System.Drawing.Point(10, 96)
        Me.lblTIPO.Name = "lblTIPO"
        Me.lblTIPO.AutoSize = True
        Me.lblTIPO.Text = "Tipo de ocorrência"
        '
        'cboTIPO
        '
        Me.cboTIPO.Location = New System.Drawing.Point(120, 92)
        Me.cboTIPO.Name = "cboTIPO"
        Me.cboTIPO.Size = New System.Drawing.Size(400, 21)
        Me.cboTIPO.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        '
        'lblDESCRICAO
        '
        Me.lblDESCRICAO.Location = New System.Drawing.Point(10, 123)
        Me.lblDESCRICAO.Name = "lblDESCRICAO"
        Me.lblDESCRICAO.AutoSize = True
        Me.lblDESCRICAO.Text = "Descrição"
        '
        'txtDESCRICAO
        '
        Me.txtDESCRICAO.Location = New System.Drawing.Point(120, 119)
        Me.txtDESCRICAO.Name = "txtDESCRICAO"
        Me.txtDESCRICAO.Size = New System.Drawing.Size(400, 80)
        Me.txtDESCRICAO.Multiline = True
        Me.txtDESCRICAO.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        '
        'lblPESSOAS
        '
        Me.lblPESSOAS.Location = New System.Drawing.Point(10, 210)
        Me.lblPESSOAS.Name = "lblPESSOAS"
        Me.lblPESSOAS.AutoSize = True
        Me.lblPESSOAS.Text = "Pessoas envolvidas"
        '
        'clbPESSOAS
        '
        Me.clbPESSOAS.Location = New System.Drawing.Point(120, 206)
        Me.clbPESSOAS.Name = "clbPESSOAS"
        Me.clbPESSOAS.Size = New System.Drawing.Size(400, 124)
        Me.clbPESSOAS.CheckOnClick = True
        '
        'btnCONCLUIR
        '
        Me.btnCONCLUIR.Location = New System.Drawing.Point(358, 340)
        Me.btnCONCLUIR.Name = "btnCONCLUIR"
        Me.btnCONCLUIR.Size = New System.Drawing.Size(81, 20)
        Me.btnCONCLUIR.Text = "Concluir"
        Me.btnCONCLUIR.UseVisualStyleBackColor = True
        '
        'btnCANCELAR
        '
        Me.btnCANCELAR.Location = New System.Drawing.Point(445, 340)
        Me.btnCANCELAR.Name = "btnCANCELAR"
        Me.btnCANCELAR.Size = New System.Drawing.Size(81, 20)
        Me.btnCANCELAR.Text = "Cancelar"
        Me.btnCANCELAR.UseVisualStyleBackColor = True
        '
        'frmOCORRENCIAS
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(246, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(652, 446)
        Me.Controls.Add(Me.PictureBox1)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.btnINCLUIR)
        Me.Controls.Add(Me.btnALTERAR)
        Me.Controls.Add(Me.btnEXCLUIR)
        Me.Controls.Add(Me.btnFECHAR)
        Me.Controls.Add(Me.dgvGRADE)
        Me.Controls.Add(Me.txtPESQUISA_RAPIDA)
        Me.Controls.Add(Me.btnHELP)
        Me.Controls.Add(Me.pnlDADOS)
        Me.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.Name = "frmOCORRENCIAS"
        Me.Text = "Cadastro de"
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgvGRADE, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlDADOS.ResumeLayout(False)
        Me.pnlDADOS.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents toolTipOcorrencias As System.Windows.Forms.ToolTip
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents btnINCLUIR As Galnelia.ControlsNet.secBOTAO
    Friend WithEvents btnALTERAR As Galnelia.ControlsNet.secBOTAO
    Friend WithEvents btnEXCLUIR As Galnelia.ControlsNet.secBOTAO
    Friend WithEvents btnFECHAR As Galnelia.ControlsNet.secBOTAO
    Friend WithEvents dgvGRADE As System.Windows.Forms.DataGridView
    Friend WithEvents txtPESQUISA_RAPIDA As Galnelia.ControlsNet.secTEXT_PESQUISA
    Friend WithEvents btnHELP As Galnelia.ControlsNet.secFLATBOTAO
    Friend WithEvents pnlDADOS As Galnelia.ControlsNet.secPANEL
    Friend WithEvents lblDATA As System.Windows.Forms.Label
    Friend WithEvents dtpDATA As System.Windows.Forms.DateTimePicker
    Friend WithEvents lblHORA As System.Windows.Forms.Label
    Friend WithEvents mskHORA As Galnelia.ControlsNet.secMASKED
    Friend WithEvents lblVIGILANTE As System.Windows.Forms.Label
    Friend WithEvents cboVIGILANTE As Galnelia.ControlsNet.secCOMBOBOX
    Friend WithEvents lblLOCAL As System.Windows.Forms.Label
    Friend WithEvents cboLOCAL As Galnelia.ControlsNet.secCOMBOBOX
    Friend WithEvents txtCOMPLEMENTO As Galnelia.ControlsNet.secTEXT
    Friend WithEvents lblTIPO As System.Windows.Forms.Label
    Friend WithEvents cboTIPO As Galnelia.ControlsNet.secCOMBOBOX
    Friend WithEvents lblDESCRICAO As System.Windows.Forms.Label
    Friend WithEvents txtDESCRICAO As Galnelia.ControlsNet.secTEXT
    Friend WithEvents lblPESSOAS As System.Windows.Forms.Label
    Friend WithEvents clbPESSOAS As System.Windows.Forms.CheckedListBox
    Friend WithEvents btnCONCLUIR As Galnelia.ControlsNet.secBOTAO
    Friend WithEvents btnCANCELAR As Galnelia.ControlsNet.secBOTAO
End Class
