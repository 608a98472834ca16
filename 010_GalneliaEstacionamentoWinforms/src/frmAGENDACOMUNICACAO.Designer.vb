<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAGENDACOMUNICACAO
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
        Me.Label2 = New System.Windows.Forms.Label()
        Me.btnINCLUIR = New Galnelia.ControlsNet.secBOTAO()
        Me.btnALTERAR = New Galnelia.ControlsNet.secBOTAO()
        Me.btnEXCLUIR = New Galnelia.ControlsNet.secBOTAO()
        Me.btnFECHAR = New Galnelia.ControlsNet.secBOTAO()
        Me.dgvAGENDA = New System.Windows.Forms.DataGridView()
        Me.btnHELP = New Galnelia.ControlsNet.secFLATBOTAO()
        Me.pnlDADOS = New Galnelia.ControlsNet.secPANEL()
        Me.lblDESCRICAO = New System.Windows.Forms.Label()
        Me.txtDESCRICAO = New Galnelia.ControlsNet.secTEXT()
        Me.lblMOMENTO = New System.Windows.Forms.Label()
        Me.cboMOMENTO = New Galnelia.ControlsNet.secCOMBOBOX()
        Me.chkDATA = New System.Windows.Forms.CheckBox()
        Me.dtpDATA = New System.Windows.Forms.DateTimePicker()
        Me.lblHORA = New System.Windows.Forms.Label()
        Me.mskHORA = New Galnelia.ControlsNet.secMASKED()
        Me.lblREPETICAO = New System.Windows.Forms.Label()
        Me.nudREPETICAO = New System.Windows.Forms.NumericUpDown()
        Me.chkENVIAR_DATA = New System.Windows.Forms.CheckBox()
        Me.chkENVIAR_PESSOAS = New System.Windows.Forms.CheckBox()
        Me.chkENVIAR_HORARIOS = New System.Windows.Forms.CheckBox()
        Me.chkENVIAR_ACIONAMENTOS = New System.Windows.Forms.CheckBox()
        Me.chkRECEBER_REGISTROS = New System.Windows.Forms.CheckBox()
        Me.chkENVIAR_DIGITAIS = New System.Windows.Forms.CheckBox()
        Me.chkDIGITAIS_LIBERADOS = New System.Windows.Forms.CheckBox()
        Me.chkRECEBER_DIGITAIS = New System.Windows.Forms.CheckBox()
        Me.chkSOMENTE_NOVAS = New System.Windows.Forms.CheckBox()
        Me.lblEQUIPAMENTOS = New System.Windows.Forms.Label()
        Me.clbEQUIPAMENTOS = New System.Windows.Forms.CheckedListBox()
        Me.btnCONCLUIR = New Galnelia.ControlsNet.secBOTAO()
        Me.btnCANCELAR = New Galnelia.ControlsNet.secBOTAO()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgvAGENDA, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudREPETICAO, System.ComponentModel.ISupportInitialize).BeginInit()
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
        Me.Label1.Text = "Agenda de comunicação |"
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
        'dgvAGENDA
        '
        Me.dgvAGENDA.Location = New System.Drawing.Point(99, 59)
        Me.dgvAGENDA.Name = "dgvAGENDA"
        Me.dgvAGENDA.Size = New System.Drawing.Size(641, 395)
        Me.dgvAGENDA.Anchor = CType(System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.dgvAGENDA.AllowUserToAddRows = False
        Me.dgvAGENDA.AllowUserToDeleteRows = False
        Me.dgvAGENDA.BackgroundColor = System.Drawing.Color.White
        Me.dgvAGENDA.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvAGENDA.ReadOnly = True
        Me.dgvAGENDA.RowHeadersVisible = False
        Me.dgvAGENDA.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        '
        'btnHELP
        '
        Me.btnHELP.Location = New System.Drawing.Point(719, 6)
        Me.btnHELP.Name = "btnHELP"
        Me.btnHELP.Size = New System.Drawing.Size(21, 21)
        Me.btnHELP.Anchor = CType(System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.btnHELP.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnHELP.FlatAppearance.BorderSize = 0
        Me.btnHELP.Image = My.Resources.Resources.iHELP_P
        Me.btnHELP.TabStop = False
        '
        'pnlDADOS
        '
        Me.pnlDADOS.Location = New System.Drawing.Point(99, 59)
        Me.pnlDADOS.Name = "pnlDADOS"
        Me.pnlDADOS.Size = New System.Drawing.Size(641, 395)
        Me.pnlDADOS.Anchor = CType(System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.pnlDADOS.BackColor = System.Drawing.Color.White
        Me.pnlDADOS.Controls.Add(Me.lblDESCRICAO)
        Me.pnlDADOS.Controls.Add(Me.txtDESCRICAO)
        Me.pnlDADOS.Controls.Add(Me.lblMOMENTO)
        Me.pnlDADOS.Controls.Add(Me.cboMOMENTO)
        Me.pnlDADOS.Controls.Add(Me.chkDATA)
        Me.pnlDADOS.Controls.Add(Me.dtpDATA)
        Me.pnlDADOS.Controls.Add(Me.lblHORA)
        Me.pnlDADOS.Controls.Add(Me.mskHORA)
        Me.pnlDADOS.Controls.Add(Me.lblREPETICAO)
        Me.pnlDADOS.Controls.Add(Me.nudREPETICAO)
        Me.pnlDADOS.Controls.Add(Me.chkENVIAR_DATA)
        Me.pnlDADOS.Controls.Add(Me.chkENVIAR_PESSOAS)
        Me.pnlDADOS.Controls.Add(Me.chkENVIAR_HORARIOS)
        Me.pnlDADOS.Controls.Add(Me.chkENVIAR_ACIONAMENTOS)
        Me.pnlDADOS.Controls.Add(Me.chkRECEBER_REGISTROS)
        Me.pnlDADOS.Controls.Add(Me.chkENVIAR_DIGITAIS)
        Me.pnlDADOS.Controls.Add(Me.chkDIGITAIS_LIBERADOS)
        Me.pnlDADOS.Controls.Add(Me.chkRECEBER_DIGITAIS)
        Me.pnlDADOS.Controls.Add(Me.chkSOMENTE_NOVAS)
        Me.pnlDADOS.Controls.Add(Me.lblEQUIPAMENTOS)
        Me.pnlDADOS.Controls.Add(Me.clbEQUIPAMENTOS)
        Me.pnlDADOS.Controls.Add(Me.btnCONCLUIR)
        Me.pnlDADOS.Controls.Add(Me.btnCANCELAR)
        Me.pnlDADOS.Visible = False
        '
        'lblDESCRICAO
        '
        Me.lblDESCRICAO.Location = New System.Drawing.Point(10, 15)
        Me.lblDESCRICAO.Name = "lblDESCRICAO"
        Me.lblDESCRICAO.AutoSize = True
        Me.lblDESCRICAO.Text = "Descrição"
        '
        'txtDESCRICAO
        '
        Me.txtDESCRICAO.Location = New System.Drawing.Point(120, 11)
        Me.txtDESCRICAO.Name = "txtDESCRICAO"
        Me.txtDESCRICAO.Size = New System.Drawing.Size(300, 21)
        '
        'lblMOMENTO
        '
        Me.lblMOMENTO.Location = New System.Drawing.Point(10, 42)
        Me.lblMOMENTO.Name = "lblMOMENTO"
        Me.lblMOMENTO.AutoSize = True
        Me.lblMOMENTO.Text = "Executar"
        '
        'cboMOMENTO
        '
        Me.cboMOMENTO.Location = New System.Drawing.Point(120, 38)
        Me.cboMOMENTO.Name = "cboMOMENTO"
        Me.cboMOMENTO.Size = New System.Drawing.Size(180, 21)
        Me.cboMOMENTO.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        '
        'chkDATA
        '
        Me.chkDATA.Location = New System.Drawing.Point(10, 69)
        Me.chkDATA.Name = "chkDATA"
        Me.chkDATA.Size = New System.Drawing.Size(0, 0)
        Me.chkDATA.AutoSize = True
        Me.chkDATA.Text = "A partir de"
        '
        'dtpDATA
        '
        Me.dtpDATA.Location = New System.Drawing.Point(120, 65)
        Me.dtpDATA.Name = "dtpDATA"
        Me.dtpDATA.Size = New System.Drawing.Size(110, 21)
        Me.dtpDATA.Format = System.Windows.Forms.DateTimePickerFormat.Short
        '
        'lblHORA
        '
        Me.lblHORA.Location = New System.Drawing.Point(250, 69)
        Me.lblHORA.Name = "lblHORA"
        Me.lblHORA.AutoSize = True
        Me.lblHORA.Text = "Às"
        '
        'mskHORA
        '
        Me.mskHORA.Location = New System.Drawing.Point(290, 65)
        Me.mskHORA.Name = "mskHORA"
        Me.mskHORA.Size = New System.Drawing.Size(60, 21)
        Me.mskHORA.Mask = "00:00"
        '
        'lblREPETICAO
        '
        Me.lblREPETICAO.Location = New System.Drawing.Point(10, 96)
        Me.lblREPETICAO.Name = "lblREPETICAO"
        Me.lblREPETICAO.AutoSize = True
        Me.lblREPETICAO.Text = "Repetir a cada (minutos)"
        '
        'nudREPETICAO
        '
        Me.nudREPETICAO.Location = New System.Drawing.Point(200, 92)
        Me.nudREPETICAO.Name = "nudREPETICAO"
        Me.nudREPETICAO.Size = New System.Drawing.Size(80, 21)
        Me.nudREPETICAO.Maximum = New Decimal(New Integer() {1440, 0, 0, 0})
        '
        'chkENVIAR_DATA
        '
        Me.chkENVIAR_DATA.Location = New System.Drawing.Point(10, 125)
        Me.chkENVIAR_DATA.Name = "chkENVIAR_DATA"
        Me.chkENVIAR_DATA.Size = New System.Drawing.Size(0, 0)
        Me.chkENVIAR_DATA.AutoSize = True
        Me.chkENVIAR_DATA.Text = "Enviar data e hora"
        '
        'chkENVIAR_PESSOAS
        '
        Me.chkENVIAR_PESSOAS.Location = New System.Drawing.Point(10, 149)
        Me.chkENVIAR_PESSOAS.Name = "chkENVIAR_PESSOAS"
        Me.chkENVIAR_PESSOAS.Size = New System.Drawing.Size(0, 0)
        Me.chkENVIAR_PESSOAS.AutoSize = True
        Me.chkENVIAR_PESSOAS.Text = "Enviar pessoas"
        '
        'chkENVIAR_HORARIOS
        '
        Me.chkENVIAR_HORARIOS.Location = New System.Drawing.Point(10, 173)
        Me.chkENVIAR_HORARIOS.Name = "chkENVIAR_HORARIOS"
        Me.chkENVIAR_HORARIOS.Size = New System.Drawing.Size(0, 0)
        Me.chkENVIAR_HORARIOS.AutoSize = True
        Me.chkENVIAR_HORARIOS.Text = "Enviar horários"
        '
        'chkENVIAR_ACIONAMENTOS
        '
        Me.chkENVIAR_ACIONAMENTOS.Location = New System.Drawing.Point(10, 197)
        Me.chkENVIAR_ACIONAMENTOS.Name = "chkENVIAR_ACIONAMENTOS"
        Me.chkENVIAR_ACIONAMENTOS.Size = New System.Drawing.Size(0, 0)
        Me.chkENVIAR_ACIONAMENTOS.AutoSize = True
        Me.chkENVIAR_ACIONAMENTOS.Text = "Enviar acionamentos"
        '
        'chkRECEBER_REGISTROS
        '
        Me.chkRECEBER_REGISTROS.Location = New System.Drawing.Point(10, 221)
        Me.chkRECEBER_REGISTROS.Name = "chkRECEBER_REGISTROS"
        Me.chkRECEBER_REGISTROS.Size = New System.Drawing.Size(0, 0)
        Me.chkRECEBER_REGISTROS.AutoSize = True
        Me.chkRECEBER_REGISTROS.Text = "Receber registros"
        '
        'chkENVIAR_DIGITAIS
        '
        Me.chkENVIAR_DIGITAIS.Location = New System.Drawing.Point(10, 245)
        Me.chkENVIAR_DIGITAIS.Name = "chkENVIAR_DIGITAIS"
        Me.chkENVIAR_DIGITAIS.Size = New System.Drawing.Size(0, 0)
        Me.chkENVIAR_DIGITAIS.AutoSize = True
        Me.chkENVIAR_DIGITAIS.Text = "Enviar digitais"
        '
        'chkDIGITAIS_LIBERADOS
        '
        Me.chkDIGITAIS_LIBERADOS.Location = New System.Drawing.Point(10, 269)
        Me.chkDIGITAIS_LIBERADOS.Name = "chkDIGITAIS_LIBERADOS"
        Me.chkDIGITAIS_LIBERADOS.Size = New System.Drawing.Size(0, 0)
        Me.chkDIGITAIS_LIBERADOS.AutoSize = True
        Me.chkDIGITAIS_LIBERADOS.Text = "Somente digitais de pessoas liberadas"
        '
        'chkRECEBER_DIGITAIS
        '
        Me.chkRECEBER_DIGITAIS.Location = New System.Drawing.Point(10, 293)
        Me.chkRECEBER_DIGITAIS.Name = "chkRECEBER_DIGITAIS"
        Me.chkRECEBER_DIGITAIS.Size = New System.Drawing.Size(0, 0)
        Me.chkRECEBER_DIGITAIS.AutoSize = True
        Me.chkRECEBER_DIGITAIS.Text = "Receber digitais"
        '
        'chkSOMENTE_NOVAS
        '
        Me.chkSOMENTE_NOVAS.Location = New System.Drawing.Point(10, 317)
        Me.chkSOMENTE_NOVAS.Name = "chkSOMENTE_NOVAS"
        Me.chkSOMENTE_NOVAS.Size = New System.Drawing.Size(0, 0)
        Me.chkSOMENTE_NOVAS.AutoSize = True
        Me.chkSOMENTE_NOVAS.Text = "Receber somente digitais novas"
        '
        'lblEQUIPAMENTOS
        '
        Me.lblEQUIPAMENTOS.Location = New System.Drawing.Point(330, 100)
        Me.lblEQUIPAMENTOS.Name = "lblEQUIPAMENTOS"
        Me.lblEQUIPAMENTOS.AutoSize = True
        Me.lblEQUIPAMENTOS.Text = "Equipamentos"
        '
        'clbEQUIPAMENTOS
        '
        Me.clbEQUIPAMENTOS.Location = New System.Drawing.Point(330, 120)
        Me.clbEQUIPAMENTOS.Name = "clbEQUIPAMENTOS"
        Me.clbEQUIPAMENTOS.Size = New System.Drawing.Size(300, 230)
        Me.clbEQUIPAMENTOS.CheckOnClick = True
        '
        'btnCONCLUIR
        '
        Me.btnCONCLUIR.Location = New System.Drawing.Point(458, 362)
        Me.btnCONCLUIR.Name = "btnCONCLUIR"
        Me.btnCONCLUIR.Size = New System.Drawing.Size(81, 20)
        Me.btnCONCLUIR.Text = "Concluir"
        Me.btnCONCLUIR.UseVisualStyleBackColor = True
        '
        'btnCANCELAR
        '
        Me.btnCANCELAR.Location = New System.Drawing.Point(545, 362)
        Me.btnCANCELAR.Name = "btnCANCELAR"
        Me.btnCANCELAR.Size = New System.Drawing.Size(81, 20)
        Me.btnCANCELAR.Text = "Cancelar"
        Me.btnCANCELAR.UseVisualStyleBackColor = True
        '
        'frmAGENDACOMUNICACAO
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(246, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(752, 466)
        Me.Controls.Add(Me.PictureBox1)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.btnINCLUIR)
        Me.Controls.Add(Me.btnALTERAR)
        Me.Controls.Add(Me.btnEXCLUIR)
        Me.Controls.Add(Me.btnFECHAR)
        Me.Controls.Add(Me.dgvAGENDA)
        Me.Controls.Add(Me.btnHELP)
        Me.Controls.Add(Me.pnlDADOS)
        Me.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.Name = "frmAGENDACOMUNICACAO"
        Me.Text = "Agenda de comunicação"
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgvAGENDA, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudREPETICAO, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlDADOS.ResumeLayout(False)
        Me.pnlDADOS.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents btnINCLUIR As Galnelia.ControlsNet.secBOTAO
    Friend WithEvents btnALTERAR As Galnelia.ControlsNet.secBOTAO
    Friend WithEvents btnEXCLUIR As Galnelia.ControlsNet.secBOTAO
    Friend WithEvents btnFECHAR As Galnelia.ControlsNet.secBOTAO
    Friend WithEvents dgvAGENDA As System.Windows.Forms.DataGridView
    Friend WithEvents btnHELP As Galnelia.ControlsNet.secFLATBOTAO
    Friend WithEvents pnlDADOS As Galnelia.ControlsNet.secPANEL
    Friend WithEvents lblDESCRICAO As System.Windows.Forms.Label
    Friend WithEvents txtDESCRICAO As Galnelia.ControlsNet.secTEXT
    Friend WithEvents lblMOMENTO As System.Windows.Forms.Label
    Friend WithEvents cboMOMENTO As Galnelia.ControlsNet.secCOMBOBOX
    Friend WithEvents chkDATA As System.Windows.Forms.CheckBox
    Friend WithEvents dtpDATA As System.Windows.Forms.DateTimePicker
    Friend WithEvents lblHORA As System.Windows.Forms.Label
    Friend WithEvents mskHORA As Galnelia.ControlsNet.secMASKED
    Friend WithEvents lblREPETICAO As System.Windows.Forms.Label
    Friend WithEvents nudREPETICAO As System.Windows.Forms.NumericUpDown
    Friend WithEvents chkENVIAR_DATA As System.Windows.Forms.CheckBox
    Friend WithEvents chkENVIAR_PESSOAS As System.Windows.Forms.CheckBox
    Friend WithEvents chkENVIAR_HORARIOS As System.Windows.Forms.CheckBox
    Friend WithEvents chkENVIAR_ACIONAMENTOS As System.Windows.Forms.CheckBox
    Friend WithEvents chkRECEBER_REGISTROS As System.Windows.Forms.CheckBox
    Friend WithEvents chkENVIAR_DIGITAIS As System.Windows.Forms.CheckBox
    Friend WithEvents chkDIGITAIS_LIBERADOS As System.Windows.Forms.CheckBox
    Friend WithEvents chkRECEBER_DIGITAIS As System.Windows.Forms.CheckBox
    Friend WithEvents chkSOMENTE_NOVAS As System.Windows.Forms.CheckBox
    Friend WithEvents lblEQUIPAMENTOS As System.Windows.Forms.Label
    Friend WithEvents clbEQUIPAMENTOS As System.Windows.Forms.CheckedListBox
    Friend WithEvents btnCONCLUIR As Galnelia.ControlsNet.secBOTAO
    Friend WithEvents btnCANCELAR As Galnelia.ControlsNet.secBOTAO
End Class
