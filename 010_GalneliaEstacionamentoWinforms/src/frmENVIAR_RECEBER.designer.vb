<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmENVIAR_RECEBER
    Inherits System.Windows.Forms.Form

    'Descartar substituições de formulário para limpar a lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Exigido pelo Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'OBSERVAÇÃO: o procedimento a seguir é exigido pelo Windows Form Designer
    'Pode ser modificado usando o Windows Form Designer.  
    'Não o modifique usando o editor de códigos.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmENVIAR_RECEBER))
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.dgvGRADE = New System.Windows.Forms.DataGridView()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.btnCOMUNICAR = New Galnelia.ControlsNet.secBOTAO()
        Me.btnDESCONECTAR = New Galnelia.ControlsNet.secBOTAO()
        Me.pnlCOMU = New Galnelia.ControlsNet.secPANEL()
        Me.chkENVIAR_PESSOASINADIMPLENTES_BLOQUEADO = New System.Windows.Forms.CheckBox()
        Me.chkSOMENTE_MASTERS = New System.Windows.Forms.CheckBox()
        Me.chkIGNORAR_BLOQUEADOS = New System.Windows.Forms.CheckBox()
        Me.chkSOMENTE_DIGITAIS = New System.Windows.Forms.CheckBox()
        Me.btnCANCELAR = New Galnelia.ControlsNet.secBOTAO()
        Me.prbPROC = New System.Windows.Forms.ProgressBar()
        Me.pnlDETALHES = New Galnelia.ControlsNet.secPANEL()
        Me.rtbCOMU = New System.Windows.Forms.RichTextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.btnINICIAR = New Galnelia.ControlsNet.secBOTAO()
        Me.btnCOMU_CANCELAR = New Galnelia.ControlsNet.secBOTAO()
        Me.chkBATIDAS = New System.Windows.Forms.CheckBox()
        Me.chkPESSOAS = New System.Windows.Forms.CheckBox()
        Me.chkDATAHORA = New System.Windows.Forms.CheckBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.pnlUSB_ENVIO = New Galnelia.ControlsNet.secPANEL()
        Me.lblDISPOSITIVOS = New System.Windows.Forms.Label()
        Me.cboUSB_ENVIO_DISPOSITIVOS = New Galnelia.ControlsNet.secCOMBOBOX()
        Me.radUSB_ENVIO_UPLOAD_WS = New System.Windows.Forms.RadioButton()
        Me.radUSB_ENVIO_IMPORTACAO = New System.Windows.Forms.RadioButton()
        Me.btnUSB_ENVIO_OK = New Galnelia.ControlsNet.secBOTAO()
        Me.btnUSB_ENVIO_FECHAR = New Galnelia.ControlsNet.secBOTAO()
        Me.lblUSB_ENVIO = New System.Windows.Forms.Label()
        Me.pnlUSB_RECEBIMENTO = New Galnelia.ControlsNet.secPANEL()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.cboUSB_RECEBIMENTO_DISPOSITIVOS = New Galnelia.ControlsNet.secCOMBOBOX()
        Me.radUSB_RECEBIMENTO_DOWNLOAD = New System.Windows.Forms.RadioButton()
        Me.radUSB_RECEBIMENTO_IMPORTACAO_WS = New System.Windows.Forms.RadioButton()
        Me.btnUSB_RECEBIMENTO_OK = New Galnelia.ControlsNet.secBOTAO()
        Me.btnUSB_RECEBIMENTO_FECHAR = New Galnelia.ControlsNet.secBOTAO()
        Me.lblARQUIVO_BATIDAS = New System.Windows.Forms.Label()
        Me.btnHELP = New Galnelia.ControlsNet.secFLATBOTAO()
        Me.ToolTipEnviarReceber = New System.Windows.Forms.ToolTip(Me.components)
        Me.pnlDICA_CONTROLID_USB = New Galnelia.ControlsNet.secPANEL()
        Me.lblDICA = New System.Windows.Forms.Label()
        CType(Me.dgvGRADE, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlCOMU.SuspendLayout()
        Me.pnlDETALHES.SuspendLayout()
        Me.pnlUSB_ENVIO.SuspendLayout()
        Me.pnlUSB_RECEBIMENTO.SuspendLayout()
        Me.pnlDICA_CONTROLID_USB.SuspendLayout()
        Me.SuspendLayout()
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(215, 31)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(293, 13)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "Selecione os equipamentos que deseja comunicar"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Verdana", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(50, 26)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(159, 18)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "Enviar e Receber |"
        '
        'dgvGRADE
        '
        Me.dgvGRADE.AllowUserToAddRows = False
        Me.dgvGRADE.AllowUserToDeleteRows = False
        Me.dgvGRADE.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dgvGRADE.BackgroundColor = System.Drawing.Color.White
        Me.dgvGRADE.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.dgvGRADE.CellBorderStyle = System.Windows.Forms.DataGridViewCellBorderStyle.SingleHorizontal
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle1.BackColor = System.Drawing.Color.Navy
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.Color.White
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvGRADE.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle1
        Me.dgvGRADE.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvGRADE.Cursor = System.Windows.Forms.Cursors.Default
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle2.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle2.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(201, Byte), Integer), CType(CType(214, Byte), Integer), CType(CType(231, Byte), Integer))
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgvGRADE.DefaultCellStyle = DataGridViewCellStyle2
        Me.dgvGRADE.GridColor = System.Drawing.Color.FromArgb(CType(CType(201, Byte), Integer), CType(CType(214, Byte), Integer), CType(CType(231, Byte), Integer))
        Me.dgvGRADE.Location = New System.Drawing.Point(12, 50)
        Me.dgvGRADE.Name = "dgvGRADE"
        Me.dgvGRADE.ReadOnly = True
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle3.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle3.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle3.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        DataGridViewCellStyle3.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle3.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle3.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvGRADE.RowHeadersDefaultCellStyle = DataGridViewCellStyle3
        Me.dgvGRADE.RowHeadersVisible = False
        DataGridViewCellStyle4.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle4.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.dgvGRADE.RowsDefaultCellStyle = DataGridViewCellStyle4
        Me.dgvGRADE.RowTemplate.DefaultCellStyle.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dgvGRADE.RowTemplate.DefaultCellStyle.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.dgvGRADE.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvGRADE.Size = New System.Drawing.Size(622, 350)
        Me.dgvGRADE.TabIndex = 0
        '
        'PictureBox1
        '
        Me.PictureBox1.BackColor = System.Drawing.Color.Transparent
        Me.PictureBox1.Image = My.Resources.Resources.iENVREC
        Me.PictureBox1.Location = New System.Drawing.Point(12, 12)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(32, 32)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.PictureBox1.TabIndex = 0
        Me.PictureBox1.TabStop = False
        '
        'btnCOMUNICAR
        '
        Me.btnCOMUNICAR.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCOMUNICAR.Location = New System.Drawing.Point(544, 406)
        Me.btnCOMUNICAR.Name = "btnCOMUNICAR"
        Me.btnCOMUNICAR.Size = New System.Drawing.Size(90, 20)
        Me.btnCOMUNICAR.TabIndex = 3
        Me.btnCOMUNICAR.Text = "Comunicar"
        Me.btnCOMUNICAR.UseVisualStyleBackColor = True
        '
        'btnDESCONECTAR
        '
        Me.btnDESCONECTAR.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnDESCONECTAR.Location = New System.Drawing.Point(448, 406)
        Me.btnDESCONECTAR.Name = "btnDESCONECTAR"
        Me.btnDESCONECTAR.Size = New System.Drawing.Size(90, 20)
        Me.btnDESCONECTAR.TabIndex = 4
        Me.btnDESCONECTAR.Text = "Desconectar"
        Me.btnDESCONECTAR.UseVisualStyleBackColor = True
        Me.btnDESCONECTAR.Visible = False
        '
        'pnlCOMU
        '
        Me.pnlCOMU.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(246, Byte), Integer))
        Me.pnlCOMU.Controls.Add(Me.chkENVIAR_PESSOASINADIMPLENTES_BLOQUEADO)
        Me.pnlCOMU.Controls.Add(Me.chkSOMENTE_MASTERS)
        Me.pnlCOMU.Controls.Add(Me.chkIGNORAR_BLOQUEADOS)
        Me.pnlCOMU.Controls.Add(Me.chkSOMENTE_DIGITAIS)
        Me.pnlCOMU.Controls.Add(Me.btnCANCELAR)
        Me.pnlCOMU.Controls.Add(Me.prbPROC)
        Me.pnlCOMU.Controls.Add(Me.pnlDETALHES)
        Me.pnlCOMU.Controls.Add(Me.Label4)
        Me.pnlCOMU.Controls.Add(Me.btnINICIAR)
        Me.pnlCOMU.Controls.Add(Me.btnCOMU_CANCELAR)
        Me.pnlCOMU.Controls.Add(Me.chkBATIDAS)
        Me.pnlCOMU.Controls.Add(Me.chkPESSOAS)
        Me.pnlCOMU.Controls.Add(Me.chkDATAHORA)
        Me.pnlCOMU.Controls.Add(Me.Label3)
        Me.pnlCOMU.Location = New System.Drawing.Point(100, 31)
        Me.pnlCOMU.Name = "pnlCOMU"
        Me.pnlCOMU.Size = New System.Drawing.Size(456, 397)
        Me.pnlCOMU.TabIndex = 79
        Me.pnlCOMU.Visible = False
        '
        'chkENVIAR_PESSOASINADIMPLENTES_BLOQUEADO
        '
        Me.chkENVIAR_PESSOASINADIMPLENTES_BLOQUEADO.AutoSize = True
        Me.chkENVIAR_PESSOASINADIMPLENTES_BLOQUEADO.Location = New System.Drawing.Point(63, 130)
        Me.chkENVIAR_PESSOASINADIMPLENTES_BLOQUEADO.Name = "chkENVIAR_PESSOASINADIMPLENTES_BLOQUEADO"
        Me.chkENVIAR_PESSOASINADIMPLENTES_BLOQUEADO.Size = New System.Drawing.Size(335, 17)
        Me.chkENVIAR_PESSOASINADIMPLENTES_BLOQUEADO.TabIndex = 5
        Me.chkENVIAR_PESSOASINADIMPLENTES_BLOQUEADO.Text = "Enviar pessoas inadimplentes como estado bloqueado"
        Me.chkENVIAR_PESSOASINADIMPLENTES_BLOQUEADO.UseVisualStyleBackColor = True
        '
        'chkSOMENTE_MASTERS
        '
        Me.chkSOMENTE_MASTERS.AutoSize = True
        Me.chkSOMENTE_MASTERS.Location = New System.Drawing.Point(63, 153)
        Me.chkSOMENTE_MASTERS.Name = "chkSOMENTE_MASTERS"
        Me.chkSOMENTE_MASTERS.Size = New System.Drawing.Size(261, 17)
        Me.chkSOMENTE_MASTERS.TabIndex = 4
        Me.chkSOMENTE_MASTERS.Text = "Somente pessoas com ""Master"" marcado"
        Me.chkSOMENTE_MASTERS.UseVisualStyleBackColor = True
        '
        'chkIGNORAR_BLOQUEADOS
        '
        Me.chkIGNORAR_BLOQUEADOS.AutoSize = True
        Me.chkIGNORAR_BLOQUEADOS.Location = New System.Drawing.Point(63, 84)
        Me.chkIGNORAR_BLOQUEADOS.Name = "chkIGNORAR_BLOQUEADOS"
        Me.chkIGNORAR_BLOQUEADOS.Size = New System.Drawing.Size(271, 17)
        Me.chkIGNORAR_BLOQUEADOS.TabIndex = 2
        Me.chkIGNORAR_BLOQUEADOS.Text = "Não enviar pessoas com estado bloqueado"
        Me.chkIGNORAR_BLOQUEADOS.UseVisualStyleBackColor = True
        '
        'chkSOMENTE_DIGITAIS
        '
        Me.chkSOMENTE_DIGITAIS.AutoSize = True
        Me.chkSOMENTE_DIGITAIS.Location = New System.Drawing.Point(63, 107)
        Me.chkSOMENTE_DIGITAIS.Name = "chkSOMENTE_DIGITAIS"
        Me.chkSOMENTE_DIGITAIS.Size = New System.Drawing.Size(276, 17)
        Me.chkSOMENTE_DIGITAIS.TabIndex = 3
        Me.chkSOMENTE_DIGITAIS.Text = "Somente ""Não verificar biometria"" marcado"
        Me.chkSOMENTE_DIGITAIS.UseVisualStyleBackColor = True
        '
        'btnCANCELAR
        '
        Me.btnCANCELAR.Enabled = False
        Me.btnCANCELAR.Location = New System.Drawing.Point(84, 213)
        Me.btnCANCELAR.Name = "btnCANCELAR"
        Me.btnCANCELAR.Size = New System.Drawing.Size(84, 20)
        Me.btnCANCELAR.TabIndex = 15
        Me.btnCANCELAR.Text = "Cancelar"
        Me.btnCANCELAR.UseVisualStyleBackColor = True
        Me.btnCANCELAR.Visible = False
        '
        'prbPROC
        '
        Me.prbPROC.Location = New System.Drawing.Point(15, 369)
        Me.prbPROC.MarqueeAnimationSpeed = 50
        Me.prbPROC.Name = "prbPROC"
        Me.prbPROC.Size = New System.Drawing.Size(423, 16)
        Me.prbPROC.Style = System.Windows.Forms.ProgressBarStyle.Marquee
        Me.prbPROC.TabIndex = 14
        Me.prbPROC.Visible = False
        '
        'pnlDETALHES
        '
        Me.pnlDETALHES.Controls.Add(Me.rtbCOMU)
        Me.pnlDETALHES.Location = New System.Drawing.Point(15, 258)
        Me.pnlDETALHES.Name = "pnlDETALHES"
        Me.pnlDETALHES.Size = New System.Drawing.Size(423, 127)
        Me.pnlDETALHES.TabIndex = 9
        '
        'rtbCOMU
        '
        Me.rtbCOMU.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.rtbCOMU.BackColor = System.Drawing.SystemColors.Window
        Me.rtbCOMU.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.rtbCOMU.Location = New System.Drawing.Point(1, 1)
        Me.rtbCOMU.Name = "rtbCOMU"
        Me.rtbCOMU.ReadOnly = True
        Me.rtbCOMU.Size = New System.Drawing.Size(421, 125)
        Me.rtbCOMU.TabIndex = 8
        Me.rtbCOMU.TabStop = False
        Me.rtbCOMU.Text = ""
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(13, 242)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(153, 13)
        Me.Label4.TabIndex = 7
        Me.Label4.Text = "Detalhes da comunicação"
        '
        'btnINICIAR
        '
        Me.btnINICIAR.Location = New System.Drawing.Point(264, 213)
        Me.btnINICIAR.Name = "btnINICIAR"
        Me.btnINICIAR.Size = New System.Drawing.Size(84, 20)
        Me.btnINICIAR.TabIndex = 7
        Me.btnINICIAR.Text = "Iniciar"
        Me.btnINICIAR.UseVisualStyleBackColor = True
        '
        'btnCOMU_CANCELAR
        '
        Me.btnCOMU_CANCELAR.Location = New System.Drawing.Point(354, 213)
        Me.btnCOMU_CANCELAR.Name = "btnCOMU_CANCELAR"
        Me.btnCOMU_CANCELAR.Size = New System.Drawing.Size(84, 20)
        Me.btnCOMU_CANCELAR.TabIndex = 8
        Me.btnCOMU_CANCELAR.Text = "Fechar"
        Me.btnCOMU_CANCELAR.UseVisualStyleBackColor = True
        '
        'chkBATIDAS
        '
        Me.chkBATIDAS.AutoSize = True
        Me.chkBATIDAS.Location = New System.Drawing.Point(25, 177)
        Me.chkBATIDAS.Name = "chkBATIDAS"
        Me.chkBATIDAS.Size = New System.Drawing.Size(194, 17)
        Me.chkBATIDAS.TabIndex = 6
        Me.chkBATIDAS.Text = "Receber registros de acessos"
        Me.chkBATIDAS.UseVisualStyleBackColor = True
        '
        'chkPESSOAS
        '
        Me.chkPESSOAS.AutoSize = True
        Me.chkPESSOAS.Location = New System.Drawing.Point(25, 61)
        Me.chkPESSOAS.Name = "chkPESSOAS"
        Me.chkPESSOAS.Size = New System.Drawing.Size(157, 17)
        Me.chkPESSOAS.TabIndex = 1
        Me.chkPESSOAS.Text = "Enviar lista de pessoas"
        Me.chkPESSOAS.UseVisualStyleBackColor = True
        '
        'chkDATAHORA
        '
        Me.chkDATAHORA.AutoSize = True
        Me.chkDATAHORA.Location = New System.Drawing.Point(25, 38)
        Me.chkDATAHORA.Name = "chkDATAHORA"
        Me.chkDATAHORA.Size = New System.Drawing.Size(132, 17)
        Me.chkDATAHORA.TabIndex = 0
        Me.chkDATAHORA.Text = "Enviar data e hora"
        Me.chkDATAHORA.UseVisualStyleBackColor = True
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(12, 12)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(122, 13)
        Me.Label3.TabIndex = 0
        Me.Label3.Text = "O que deseja fazer?"
        '
        'pnlUSB_ENVIO
        '
        Me.pnlUSB_ENVIO.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(246, Byte), Integer))
        Me.pnlUSB_ENVIO.Controls.Add(Me.pnlDICA_CONTROLID_USB)
        Me.pnlUSB_ENVIO.Controls.Add(Me.lblDISPOSITIVOS)
        Me.pnlUSB_ENVIO.Controls.Add(Me.cboUSB_ENVIO_DISPOSITIVOS)
        Me.pnlUSB_ENVIO.Controls.Add(Me.radUSB_ENVIO_UPLOAD_WS)
        Me.pnlUSB_ENVIO.Controls.Add(Me.radUSB_ENVIO_IMPORTACAO)
        Me.pnlUSB_ENVIO.Controls.Add(Me.btnUSB_ENVIO_OK)
        Me.pnlUSB_ENVIO.Controls.Add(Me.btnUSB_ENVIO_FECHAR)
        Me.pnlUSB_ENVIO.Controls.Add(Me.lblUSB_ENVIO)
        Me.pnlUSB_ENVIO.Location = New System.Drawing.Point(65, 9)
        Me.pnlUSB_ENVIO.Name = "pnlUSB_ENVIO"
        Me.pnlUSB_ENVIO.Size = New System.Drawing.Size(326, 214)
        Me.pnlUSB_ENVIO.TabIndex = 82
        Me.pnlUSB_ENVIO.Visible = False
        '
        'lblDISPOSITIVOS
        '
        Me.lblDISPOSITIVOS.AutoSize = True
        Me.lblDISPOSITIVOS.BackColor = System.Drawing.Color.Transparent
        Me.lblDISPOSITIVOS.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDISPOSITIVOS.Location = New System.Drawing.Point(28, 101)
        Me.lblDISPOSITIVOS.Name = "lblDISPOSITIVOS"
        Me.lblDISPOSITIVOS.Size = New System.Drawing.Size(75, 13)
        Me.lblDISPOSITIVOS.TabIndex = 129
        Me.lblDISPOSITIVOS.Text = "Dispositivos"
        '
        'cboUSB_ENVIO_DISPOSITIVOS
        '
        Me.cboUSB_ENVIO_DISPOSITIVOS.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Append
        Me.cboUSB_ENVIO_DISPOSITIVOS.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cboUSB_ENVIO_DISPOSITIVOS.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboUSB_ENVIO_DISPOSITIVOS.Enabled = False
        Me.cboUSB_ENVIO_DISPOSITIVOS.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.cboUSB_ENVIO_DISPOSITIVOS.FormattingEnabled = True
        Me.cboUSB_ENVIO_DISPOSITIVOS.Location = New System.Drawing.Point(109, 98)
        Me.cboUSB_ENVIO_DISPOSITIVOS.MaxLength = 50
        Me.cboUSB_ENVIO_DISPOSITIVOS.Name = "cboUSB_ENVIO_DISPOSITIVOS"
        Me.cboUSB_ENVIO_DISPOSITIVOS.Size = New System.Drawing.Size(207, 21)
        Me.cboUSB_ENVIO_DISPOSITIVOS.TabIndex = 128
        '
        'radUSB_ENVIO_UPLOAD_WS
        '
        Me.radUSB_ENVIO_UPLOAD_WS.AutoSize = True
        Me.radUSB_ENVIO_UPLOAD_WS.Checked = True
        Me.radUSB_ENVIO_UPLOAD_WS.Location = New System.Drawing.Point(11, 46)
        Me.radUSB_ENVIO_UPLOAD_WS.Name = "radUSB_ENVIO_UPLOAD_WS"
        Me.radUSB_ENVIO_UPLOAD_WS.Size = New System.Drawing.Size(157, 17)
        Me.radUSB_ENVIO_UPLOAD_WS.TabIndex = 82
        Me.radUSB_ENVIO_UPLOAD_WS.TabStop = True
        Me.radUSB_ENVIO_UPLOAD_WS.Text = "Upload no Web Service"
        Me.radUSB_ENVIO_UPLOAD_WS.UseVisualStyleBackColor = True
        '
        'radUSB_ENVIO_IMPORTACAO
        '
        Me.radUSB_ENVIO_IMPORTACAO.AutoSize = True
        Me.radUSB_ENVIO_IMPORTACAO.Location = New System.Drawing.Point(11, 69)
        Me.radUSB_ENVIO_IMPORTACAO.Name = "radUSB_ENVIO_IMPORTACAO"
        Me.radUSB_ENVIO_IMPORTACAO.Size = New System.Drawing.Size(196, 17)
        Me.radUSB_ENVIO_IMPORTACAO.TabIndex = 83
        Me.radUSB_ENVIO_IMPORTACAO.Text = "Importação de dados via USB"
        Me.radUSB_ENVIO_IMPORTACAO.UseVisualStyleBackColor = True
        '
        'btnUSB_ENVIO_OK
        '
        Me.btnUSB_ENVIO_OK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnUSB_ENVIO_OK.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnUSB_ENVIO_OK.Location = New System.Drawing.Point(9, 184)
        Me.btnUSB_ENVIO_OK.Name = "btnUSB_ENVIO_OK"
        Me.btnUSB_ENVIO_OK.Size = New System.Drawing.Size(84, 20)
        Me.btnUSB_ENVIO_OK.TabIndex = 81
        Me.btnUSB_ENVIO_OK.Text = "OK"
        Me.btnUSB_ENVIO_OK.UseVisualStyleBackColor = True
        '
        'btnUSB_ENVIO_FECHAR
        '
        Me.btnUSB_ENVIO_FECHAR.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnUSB_ENVIO_FECHAR.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnUSB_ENVIO_FECHAR.Location = New System.Drawing.Point(99, 184)
        Me.btnUSB_ENVIO_FECHAR.Name = "btnUSB_ENVIO_FECHAR"
        Me.btnUSB_ENVIO_FECHAR.Size = New System.Drawing.Size(84, 20)
        Me.btnUSB_ENVIO_FECHAR.TabIndex = 80
        Me.btnUSB_ENVIO_FECHAR.Text = "Fechar"
        Me.btnUSB_ENVIO_FECHAR.UseVisualStyleBackColor = True
        '
        'lblUSB_ENVIO
        '
        Me.lblUSB_ENVIO.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold)
        Me.lblUSB_ENVIO.Location = New System.Drawing.Point(6, 6)
        Me.lblUSB_ENVIO.Name = "lblUSB_ENVIO"
        Me.lblUSB_ENVIO.Size = New System.Drawing.Size(312, 36)
        Me.lblUSB_ENVIO.TabIndex = 78
        Me.lblUSB_ENVIO.Text = "Qual a finalidade do arquivo a ser gerado para o equipamento #?"
        '
        'pnlUSB_RECEBIMENTO
        '
        Me.pnlUSB_RECEBIMENTO.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(246, Byte), Integer))
        Me.pnlUSB_RECEBIMENTO.Controls.Add(Me.Label5)
        Me.pnlUSB_RECEBIMENTO.Controls.Add(Me.cboUSB_RECEBIMENTO_DISPOSITIVOS)
        Me.pnlUSB_RECEBIMENTO.Controls.Add(Me.radUSB_RECEBIMENTO_DOWNLOAD)
        Me.pnlUSB_RECEBIMENTO.Controls.Add(Me.radUSB_RECEBIMENTO_IMPORTACAO_WS)
        Me.pnlUSB_RECEBIMENTO.Controls.Add(Me.btnUSB_RECEBIMENTO_OK)
        Me.pnlUSB_RECEBIMENTO.Controls.Add(Me.btnUSB_RECEBIMENTO_FECHAR)
        Me.pnlUSB_RECEBIMENTO.Controls.Add(Me.lblARQUIVO_BATIDAS)
        Me.pnlUSB_RECEBIMENTO.Location = New System.Drawing.Point(448, 9)
        Me.pnlUSB_RECEBIMENTO.Name = "pnlUSB_RECEBIMENTO"
        Me.pnlUSB_RECEBIMENTO.Size = New System.Drawing.Size(342, 169)
        Me.pnlUSB_RECEBIMENTO.TabIndex = 130
        Me.pnlUSB_RECEBIMENTO.Visible = False
        '
        'Label5
        '
        Me.Label5.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label5.AutoSize = True
        Me.Label5.BackColor = System.Drawing.Color.Transparent
        Me.Label5.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(28, 101)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(75, 13)
        Me.Label5.TabIndex = 129
        Me.Label5.Text = "Dispositivos"
        '
        'cboUSB_RECEBIMENTO_DISPOSITIVOS
        '
        Me.cboUSB_RECEBIMENTO_DISPOSITIVOS.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.cboUSB_RECEBIMENTO_DISPOSITIVOS.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Append
        Me.cboUSB_RECEBIMENTO_DISPOSITIVOS.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cboUSB_RECEBIMENTO_DISPOSITIVOS.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboUSB_RECEBIMENTO_DISPOSITIVOS.Enabled = False
        Me.cboUSB_RECEBIMENTO_DISPOSITIVOS.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.cboUSB_RECEBIMENTO_DISPOSITIVOS.FormattingEnabled = True
        Me.cboUSB_RECEBIMENTO_DISPOSITIVOS.Location = New System.Drawing.Point(109, 98)
        Me.cboUSB_RECEBIMENTO_DISPOSITIVOS.MaxLength = 50
        Me.cboUSB_RECEBIMENTO_DISPOSITIVOS.Name = "cboUSB_RECEBIMENTO_DISPOSITIVOS"
        Me.cboUSB_RECEBIMENTO_DISPOSITIVOS.Size = New System.Drawing.Size(209, 21)
        Me.cboUSB_RECEBIMENTO_DISPOSITIVOS.TabIndex = 128
        '
        'radUSB_RECEBIMENTO_DOWNLOAD
        '
        Me.radUSB_RECEBIMENTO_DOWNLOAD.AutoSize = True
        Me.radUSB_RECEBIMENTO_DOWNLOAD.Checked = True
        Me.radUSB_RECEBIMENTO_DOWNLOAD.Location = New System.Drawing.Point(11, 46)
        Me.radUSB_RECEBIMENTO_DOWNLOAD.Name = "radUSB_RECEBIMENTO_DOWNLOAD"
        Me.radUSB_RECEBIMENTO_DOWNLOAD.Size = New System.Drawing.Size(174, 17)
        Me.radUSB_RECEBIMENTO_DOWNLOAD.TabIndex = 82
        Me.radUSB_RECEBIMENTO_DOWNLOAD.TabStop = True
        Me.radUSB_RECEBIMENTO_DOWNLOAD.Text = "Download do Web Service"
        Me.radUSB_RECEBIMENTO_DOWNLOAD.UseVisualStyleBackColor = True
        '
        'radUSB_RECEBIMENTO_IMPORTACAO_WS
        '
        Me.radUSB_RECEBIMENTO_IMPORTACAO_WS.AutoSize = True
        Me.radUSB_RECEBIMENTO_IMPORTACAO_WS.Location = New System.Drawing.Point(11, 69)
        Me.radUSB_RECEBIMENTO_IMPORTACAO_WS.Name = "radUSB_RECEBIMENTO_IMPORTACAO_WS"
        Me.radUSB_RECEBIMENTO_IMPORTACAO_WS.Size = New System.Drawing.Size(196, 17)
        Me.radUSB_RECEBIMENTO_IMPORTACAO_WS.TabIndex = 83
        Me.radUSB_RECEBIMENTO_IMPORTACAO_WS.Text = "Importação de dados via USB"
        Me.radUSB_RECEBIMENTO_IMPORTACAO_WS.UseVisualStyleBackColor = True
        '
        'btnUSB_RECEBIMENTO_OK
        '
        Me.btnUSB_RECEBIMENTO_OK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnUSB_RECEBIMENTO_OK.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnUSB_RECEBIMENTO_OK.Location = New System.Drawing.Point(9, 139)
        Me.btnUSB_RECEBIMENTO_OK.Name = "btnUSB_RECEBIMENTO_OK"
        Me.btnUSB_RECEBIMENTO_OK.Size = New System.Drawing.Size(84, 20)
        Me.btnUSB_RECEBIMENTO_OK.TabIndex = 81
        Me.btnUSB_RECEBIMENTO_OK.Text = "OK"
        Me.btnUSB_RECEBIMENTO_OK.UseVisualStyleBackColor = True
        '
        'btnUSB_RECEBIMENTO_FECHAR
        '
        Me.btnUSB_RECEBIMENTO_FECHAR.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnUSB_RECEBIMENTO_FECHAR.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnUSB_RECEBIMENTO_FECHAR.Location = New System.Drawing.Point(99, 139)
        Me.btnUSB_RECEBIMENTO_FECHAR.Name = "btnUSB_RECEBIMENTO_FECHAR"
        Me.btnUSB_RECEBIMENTO_FECHAR.Size = New System.Drawing.Size(84, 20)
        Me.btnUSB_RECEBIMENTO_FECHAR.TabIndex = 80
        Me.btnUSB_RECEBIMENTO_FECHAR.Text = "Fechar"
        Me.btnUSB_RECEBIMENTO_FECHAR.UseVisualStyleBackColor = True
        '
        'lblARQUIVO_BATIDAS
        '
        Me.lblARQUIVO_BATIDAS.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold)
        Me.lblARQUIVO_BATIDAS.Location = New System.Drawing.Point(6, 6)
        Me.lblARQUIVO_BATIDAS.Name = "lblARQUIVO_BATIDAS"
        Me.lblARQUIVO_BATIDAS.Size = New System.Drawing.Size(312, 36)
        Me.lblARQUIVO_BATIDAS.TabIndex = 78
        Me.lblARQUIVO_BATIDAS.Text = "Qual é a origem do arquivo de batidas do equipamento #?"
        '
        'btnHELP
        '
        Me.btnHELP.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnHELP.BackColor = System.Drawing.Color.Transparent
        Me.btnHELP.FlatAppearance.BorderSize = 0
        Me.btnHELP.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(CType(CType(144, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(232, Byte), Integer))
        Me.btnHELP.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(216, Byte), Integer), CType(CType(232, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.btnHELP.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnHELP.Image = My.Resources.Resources.iHELP_P
        Me.btnHELP.Location = New System.Drawing.Point(613, 23)
        Me.btnHELP.Name = "btnHELP"
        Me.btnHELP.Size = New System.Drawing.Size(21, 21)
        Me.btnHELP.TabIndex = 132
        Me.btnHELP.TabStop = False
        Me.ToolTipEnviarReceber.SetToolTip(Me.btnHELP, "Conteúdo de ajuda sobre esta tela")
        Me.btnHELP.UseVisualStyleBackColor = False
        '
        'pnlDICA_CONTROLID_USB
        '
        Me.pnlDICA_CONTROLID_USB.BackColor = System.Drawing.SystemColors.Info
        Me.pnlDICA_CONTROLID_USB.Controls.Add(Me.lblDICA)
        Me.pnlDICA_CONTROLID_USB.Location = New System.Drawing.Point(9, 128)
        Me.pnlDICA_CONTROLID_USB.Name = "pnlDICA_CONTROLID_USB"
        Me.pnlDICA_CONTROLID_USB.Size = New System.Drawing.Size(307, 46)
        Me.pnlDICA_CONTROLID_USB.TabIndex = 132
        '
        'lblDICA
        '
        Me.lblDICA.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDICA.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.lblDICA.Location = New System.Drawing.Point(12, 3)
        Me.lblDICA.Name = "lblDICA"
        Me.lblDICA.Size = New System.Drawing.Size(283, 40)
        Me.lblDICA.TabIndex = 83
        Me.lblDICA.Text = "Ao importar o arquivo no equipamento, selecione a opção ""Sincronização""."
        Me.lblDICA.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'frmENVIAR_RECEBER
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(246, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(646, 440)
        Me.Controls.Add(Me.pnlUSB_RECEBIMENTO)
        Me.Controls.Add(Me.pnlUSB_ENVIO)
        Me.Controls.Add(Me.btnHELP)
        Me.Controls.Add(Me.pnlCOMU)
        Me.Controls.Add(Me.btnDESCONECTAR)
        Me.Controls.Add(Me.btnCOMUNICAR)
        Me.Controls.Add(Me.dgvGRADE)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.PictureBox1)
        Me.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmENVIAR_RECEBER"
        Me.Text = "Enviar e Receber"
        CType(Me.dgvGRADE, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlCOMU.ResumeLayout(False)
        Me.pnlCOMU.PerformLayout()
        Me.pnlDETALHES.ResumeLayout(False)
        Me.pnlUSB_ENVIO.ResumeLayout(False)
        Me.pnlUSB_ENVIO.PerformLayout()
        Me.pnlUSB_RECEBIMENTO.ResumeLayout(False)
        Me.pnlUSB_RECEBIMENTO.PerformLayout()
        Me.pnlDICA_CONTROLID_USB.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents dgvGRADE As System.Windows.Forms.DataGridView
    Friend WithEvents btnCOMUNICAR As Galnelia.ControlsNet.secBOTAO
    Friend WithEvents btnDESCONECTAR As Galnelia.ControlsNet.secBOTAO
    Friend WithEvents pnlCOMU As Galnelia.ControlsNet.secPANEL
    Friend WithEvents chkDATAHORA As System.Windows.Forms.CheckBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents chkPESSOAS As System.Windows.Forms.CheckBox
    Friend WithEvents chkBATIDAS As System.Windows.Forms.CheckBox
    Friend WithEvents btnINICIAR As Galnelia.ControlsNet.secBOTAO
    Friend WithEvents btnCOMU_CANCELAR As Galnelia.ControlsNet.secBOTAO
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents rtbCOMU As System.Windows.Forms.RichTextBox
    Friend WithEvents pnlDETALHES As Galnelia.ControlsNet.secPANEL
    Friend WithEvents prbPROC As System.Windows.Forms.ProgressBar
    Friend WithEvents btnCANCELAR As Galnelia.ControlsNet.secBOTAO
    Friend WithEvents chkIGNORAR_BLOQUEADOS As System.Windows.Forms.CheckBox
    Friend WithEvents chkSOMENTE_DIGITAIS As System.Windows.Forms.CheckBox
    Friend WithEvents chkSOMENTE_MASTERS As System.Windows.Forms.CheckBox
    Friend WithEvents btnHELP As Galnelia.ControlsNet.secFLATBOTAO
    Friend WithEvents ToolTipEnviarReceber As System.Windows.Forms.ToolTip
    Friend WithEvents chkENVIAR_PESSOASINADIMPLENTES_BLOQUEADO As System.Windows.Forms.CheckBox
    Friend WithEvents pnlUSB_ENVIO As Galnelia.ControlsNet.secPANEL
    Friend WithEvents radUSB_ENVIO_UPLOAD_WS As System.Windows.Forms.RadioButton
    Friend WithEvents radUSB_ENVIO_IMPORTACAO As System.Windows.Forms.RadioButton
    Friend WithEvents btnUSB_ENVIO_OK As Galnelia.ControlsNet.secBOTAO
    Friend WithEvents btnUSB_ENVIO_FECHAR As Galnelia.ControlsNet.secBOTAO
    Friend WithEvents lblUSB_ENVIO As System.Windows.Forms.Label
    Friend WithEvents cboUSB_ENVIO_DISPOSITIVOS As Galnelia.ControlsNet.secCOMBOBOX
    Friend WithEvents lblDISPOSITIVOS As System.Windows.Forms.Label
    Friend WithEvents pnlUSB_RECEBIMENTO As Galnelia.ControlsNet.secPANEL
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents cboUSB_RECEBIMENTO_DISPOSITIVOS As Galnelia.ControlsNet.secCOMBOBOX
    Friend WithEvents radUSB_RECEBIMENTO_DOWNLOAD As System.Windows.Forms.RadioButton
    Friend WithEvents radUSB_RECEBIMENTO_IMPORTACAO_WS As System.Windows.Forms.RadioButton
    Friend WithEvents btnUSB_RECEBIMENTO_OK As Galnelia.ControlsNet.secBOTAO
    Friend WithEvents btnUSB_RECEBIMENTO_FECHAR As Galnelia.ControlsNet.secBOTAO
    Friend WithEvents lblARQUIVO_BATIDAS As System.Windows.Forms.Label
    Friend WithEvents pnlDICA_CONTROLID_USB As Galnelia.ControlsNet.secPANEL
    Friend WithEvents lblDICA As System.Windows.Forms.Label
End Class
