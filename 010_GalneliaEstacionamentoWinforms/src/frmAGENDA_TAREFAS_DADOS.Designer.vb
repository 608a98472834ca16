<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAGENDA_TAREFAS_DADOS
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
        Me.lblSTATUS = New System.Windows.Forms.Label()
        Me.SecPANEL1 = New Galnelia.ControlsNet.secPANEL()
        Me.lblTAREFA = New System.Windows.Forms.Label()
        Me.lblTAREFA_DESC = New System.Windows.Forms.Label()
        Me.lblMOMENTO = New System.Windows.Forms.Label()
        Me.cboMOMENTO = New Galnelia.ControlsNet.secCOMBOBOX()
        Me.chkDATA = New System.Windows.Forms.CheckBox()
        Me.dtpDATA = New System.Windows.Forms.DateTimePicker()
        Me.lblHORA = New System.Windows.Forms.Label()
        Me.mskHORA = New Galnelia.ControlsNet.secMASKED()
        Me.lblREPETICAO = New System.Windows.Forms.Label()
        Me.nudREPETICAO = New System.Windows.Forms.NumericUpDown()
        Me.lblOBS = New System.Windows.Forms.Label()
        Me.txtOBS = New Galnelia.ControlsNet.secTEXT()
        Me.btnCONCLUIR = New Galnelia.ControlsNet.secBOTAO()
        Me.btnCANCELAR = New Galnelia.ControlsNet.secBOTAO()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudREPETICAO, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SecPANEL1.SuspendLayout()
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
        Me.Label1.Text = "Agendamento |"
        Me.Label1.Font = New System.Drawing.Font("Verdana", 11.25!, System.Drawing.FontStyle.Bold)
        '
        'lblSTATUS
        '
        Me.lblSTATUS.Location = New System.Drawing.Point(180, 31)
        Me.lblSTATUS.Name = "lblSTATUS"
        Me.lblSTATUS.AutoSize = True
        Me.lblSTATUS.Text = "Incluir"
        '
        'SecPANEL1
        '
        Me.SecPANEL1.Location = New System.Drawing.Point(12, 59)
        Me.SecPANEL1.Name = "SecPANEL1"
        Me.SecPANEL1.Size = New System.Drawing.Size(496, 160)
        Me.SecPANEL1.Anchor = CType(System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.SecPANEL1.BackColor = System.Drawing.Color.White
        Me.SecPANEL1.Controls.Add(Me.lblTAREFA)
        Me.SecPANEL1.Controls.Add(Me.lblTAREFA_DESC)
        Me.SecPANEL1.Controls.Add(Me.lblMOMENTO)
        Me.SecPANEL1.Controls.Add(Me.cboMOMENTO)
        Me.SecPANEL1.Controls.Add(Me.chkDATA)
        Me.SecPANEL1.Controls.Add(Me.dtpDATA)
        Me.SecPANEL1.Controls.Add(Me.lblHORA)
        Me.SecPANEL1.Controls.Add(Me.mskHORA)
        Me.SecPANEL1.Controls.Add(Me.lblREPETICAO)
        Me.SecPANEL1.Controls.Add(Me.nudREPETICAO)
        Me.SecPANEL1.Controls.Add(Me.lblOBS)
        Me.SecPANEL1.Controls.Add(Me.txtOBS)
        '
        'lblTAREFA
        '
        Me.lblTAREFA.Location = New System.Drawing.Point(10, 12)
        Me.lblTAREFA.Name = "lblTAREFA"
        Me.lblTAREFA.AutoSize = True
        Me.lblTAREFA.Text = "Tarefa"
        '
        'lblTAREFA_DESC
        '
        Me.lblTAREFA_DESC.Location = New System.Drawing.Point(130, 12)
        Me.lblTAREFA_DESC.Name = "lblTAREFA_DESC"
        Me.lblTAREFA_DESC.AutoSize = True
        Me.lblTAREFA_DESC.Text = ""
        '
        'lblMOMENTO
        '
        Me.lblMOMENTO.Location = New System.Drawing.Point(10, 40)
        Me.lblMOMENTO.Name = "lblMOMENTO"
        Me.lblMOMENTO.AutoSize = True
        Me.lblMOMENTO.Text = "Executar"
        '
        'cboMOMENTO
        '
        Me.cboMOMENTO.Location = New System.Drawing.Point(130, 36)
        Me.cboMOMENTO.Name = "cboMOMENTO"
        Me.cboMOMENTO.Size = New System.Drawing.Size(180, 21)
        Me.cboMOMENTO.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        '
        'chkDATA
        '
        Me.chkDATA.Location = New System.Drawing.Point(10, 68)
        Me.chkDATA.Name = "chkDATA"
        Me.chkDATA.Size = New System.Drawing.Size(0, 0)
        Me.chkDATA.AutoSize = True
        Me.chkDATA.Text = "A partir de"
        '
        'dtpDATA
        '
        Me.dtpDATA.Location = New System.Drawing.Point(130, 64)
        Me.dtpDATA.Name = "dtpDATA"
        Me.dtpDATA.Size = New System.Drawing.Size(110, 21)
        Me.dtpDATA.Format = System.Windows.Forms.DateTimePickerFormat.Short
        '
        'lblHORA
        '
        Me.lblHORA.Location = New System.Drawing.Point(260, 68)
        Me.lblHORA.Name = "lblHORA"
        Me.lblHORA.AutoSize = True
        Me.lblHORA.Text = "Às"
        '
        'mskHORA
        '
        Me.mskHORA.Location = New System.Drawing.Point(300, 64)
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
        'lblOBS
        '
        Me.lblOBS.Location = New System.Drawing.Point(10, 124)
        Me.lblOBS.Name = "lblOBS"
        Me.lblOBS.AutoSize = True
        Me.lblOBS.Text = "Observação"
        '
        'txtOBS
        '
        Me.txtOBS.Location = New System.Drawing.Point(130, 120)
        Me.txtOBS.Name = "txtOBS"
        Me.txtOBS.Size = New System.Drawing.Size(350, 21)
        '
        'btnCONCLUIR
        '
        Me.btnCONCLUIR.Location = New System.Drawing.Point(340, 229)
        Me.btnCONCLUIR.Name = "btnCONCLUIR"
        Me.btnCONCLUIR.Size = New System.Drawing.Size(81, 20)
        Me.btnCONCLUIR.Text = "Concluir"
        Me.btnCONCLUIR.Anchor = CType(System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.btnCONCLUIR.UseVisualStyleBackColor = True
        '
        'btnCANCELAR
        '
        Me.btnCANCELAR.Location = New System.Drawing.Point(427, 229)
        Me.btnCANCELAR.Name = "btnCANCELAR"
        Me.btnCANCELAR.Size = New System.Drawing.Size(81, 20)
        Me.btnCANCELAR.Text = "Cancelar"
        Me.btnCANCELAR.Anchor = CType(System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.btnCANCELAR.UseVisualStyleBackColor = True
        '
        'frmAGENDA_TAREFAS_DADOS
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(246, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(520, 260)
        Me.Controls.Add(Me.PictureBox1)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.lblSTATUS)
        Me.Controls.Add(Me.SecPANEL1)
        Me.Controls.Add(Me.btnCONCLUIR)
        Me.Controls.Add(Me.btnCANCELAR)
        Me.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.Name = "frmAGENDA_TAREFAS_DADOS"
        Me.Text = "Agendamento"
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudREPETICAO, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SecPANEL1.ResumeLayout(False)
        Me.SecPANEL1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents lblSTATUS As System.Windows.Forms.Label
    Friend WithEvents SecPANEL1 As Galnelia.ControlsNet.secPANEL
    Friend WithEvents lblTAREFA As System.Windows.Forms.Label
    Friend WithEvents lblTAREFA_DESC As System.Windows.Forms.Label
    Friend WithEvents lblMOMENTO As System.Windows.Forms.Label
    Friend WithEvents cboMOMENTO As Galnelia.ControlsNet.secCOMBOBOX
    Friend WithEvents chkDATA As System.Windows.Forms.CheckBox
    Friend WithEvents dtpDATA As System.Windows.Forms.DateTimePicker
    Friend WithEvents lblHORA As System.Windows.Forms.Label
    Friend WithEvents mskHORA As Galnelia.ControlsNet.secMASKED
    Friend WithEvents lblREPETICAO As System.Windows.Forms.Label
    Friend WithEvents nudREPETICAO As System.Windows.Forms.NumericUpDown
    Friend WithEvents lblOBS As System.Windows.Forms.Label
    Friend WithEvents txtOBS As Galnelia.ControlsNet.secTEXT
    Friend WithEvents btnCONCLUIR As Galnelia.ControlsNet.secBOTAO
    Friend WithEvents btnCANCELAR As Galnelia.ControlsNet.secBOTAO
End Class
