<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmREL_CONTAS_RECEBER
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

    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmREL_CONTAS_RECEBER))
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.lblSTATUS = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.btnCANCELAR = New ControlsNet.secBOTAO()
        Me.btnOK = New ControlsNet.secBOTAO()
        Me.SecPANEL1 = New ControlsNet.secPANEL()
        Me.lnkPRODUTOS = New System.Windows.Forms.LinkLabel()
        Me.cboTIPO_PRODUTO = New ControlsNet.secCOMBOBOX()
        Me.lblTIPO_PRODUTO = New System.Windows.Forms.Label()
        Me.cboPRODUTO = New ControlsNet.secCOMBOBOX()
        Me.lblPRODUTO = New System.Windows.Forms.Label()
        Me.lnkSERVICOS = New System.Windows.Forms.LinkLabel()
        Me.lnkCLASSIFICACOES = New System.Windows.Forms.LinkLabel()
        Me.cboSITUACAOFINANCEIRA = New ControlsNet.secCOMBOBOX()
        Me.lblSITUACAO_FINANCEIRA = New System.Windows.Forms.Label()
        Me.chkPessoasDesligadas = New System.Windows.Forms.CheckBox()
        Me.cboTIPO_CONTA_USU = New ControlsNet.secCOMBOBOX()
        Me.lblUSUARIO = New System.Windows.Forms.Label()
        Me.cboUSUARIO = New ControlsNet.secCOMBOBOX()
        Me.cboTIPO_PAGAMENTO = New ControlsNet.secCOMBOBOX()
        Me.lblTIPO_PAGAMENTO = New System.Windows.Forms.Label()
        Me.cboTIPO_SERVICO = New ControlsNet.secCOMBOBOX()
        Me.lblTIPO_SERVICO = New System.Windows.Forms.Label()
        Me.chkORDEM_DESC = New System.Windows.Forms.CheckBox()
        Me.lblORDENACAO = New System.Windows.Forms.Label()
        Me.cboORDEM = New ControlsNet.secCOMBOBOX()
        Me.cboTIPO_DATA = New ControlsNet.secCOMBOBOX()
        Me.lblTIPO_RELATORIO = New System.Windows.Forms.Label()
        Me.cboTIPO_REL = New ControlsNet.secCOMBOBOX()
        Me.cboCLASSIFICACAO = New ControlsNet.secCOMBOBOX()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.cboSTATUS = New ControlsNet.secCOMBOBOX()
        Me.lblSTATU = New System.Windows.Forms.Label()
        Me.cboSERVICO = New ControlsNet.secCOMBOBOX()
        Me.lblSERVICO = New System.Windows.Forms.Label()
        Me.btnREMOVER_PESSOA = New ControlsNet.secFLATBOTAO()
        Me.btnPROCURAR = New ControlsNet.secFLATBOTAO()
        Me.txtNOME = New ControlsNet.secTEXT()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.btnDATA_FIM = New ControlsNet.secFLATBOTAO()
        Me.mskDATA_INI = New ControlsNet.secMASKED()
        Me.btnDATA_INI = New ControlsNet.secFLATBOTAO()
        Me.mskDATA_FIM = New ControlsNet.secMASKED()
        Me.lblAte = New System.Windows.Forms.Label()
        Me.mc = New System.Windows.Forms.MonthCalendar()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.btnHELP = New ControlsNet.secFLATBOTAO()
        Me.btnDESMARCAR_CLASSIF = New ControlsNet.secFLATBOTAO()
        Me.btnMARCAR_CLASSIF = New ControlsNet.secFLATBOTAO()
        Me.btnMARCAR_SERVICOS = New ControlsNet.secFLATBOTAO()
        Me.btnDESMARCAR_SERVICOS = New ControlsNet.secFLATBOTAO()
        Me.btnMARCAR_PRODUTOS = New ControlsNet.secFLATBOTAO()
        Me.btnDESMARCAR_PRODUTOS = New ControlsNet.secFLATBOTAO()
        Me.pnlCLASSIFICACAO = New ControlsNet.secPANEL()
        Me.lstCLASSIFICACOES = New System.Windows.Forms.CheckedListBox()
        Me.chkATIVAR_FILTRO_CLASSIF = New System.Windows.Forms.CheckBox()
        Me.btnCLAS_FECHAR = New ControlsNet.secBOTAO()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.pnlSERVICOS = New ControlsNet.secPANEL()
        Me.lstSERVICOS = New System.Windows.Forms.CheckedListBox()
        Me.chkATIVAR_FILTRO_SERVICOS = New System.Windows.Forms.CheckBox()
        Me.btnFECHAR_SERVICO = New ControlsNet.secBOTAO()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.pnlPRODUTOS = New ControlsNet.secPANEL()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.lstPRODUTOS = New System.Windows.Forms.CheckedListBox()
        Me.chkATIVAR_FILTRO_PRODUTOS = New System.Windows.Forms.CheckBox()
        Me.btnFECHAR_PRODUTO = New ControlsNet.secBOTAO()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SecPANEL1.SuspendLayout()
        Me.pnlCLASSIFICACAO.SuspendLayout()
        Me.pnlSERVICOS.SuspendLayout()
        Me.pnlPRODUTOS.SuspendLayout()
        Me.SuspendLayout()
        '
        'PictureBox1
        '
        Me.PictureBox1.BackColor = System.Drawing.Color.Transparent
        Me.PictureBox1.Image = My.Resources.Resources.imgREL
        Me.PictureBox1.Location = New System.Drawing.Point(12, 12)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(32, 32)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.PictureBox1.TabIndex = 137
        Me.PictureBox1.TabStop = False
        '
        'lblSTATUS
        '
        Me.lblSTATUS.AutoSize = True
        Me.lblSTATUS.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSTATUS.ForeColor = System.Drawing.Color.FromArgb(83, 85, 100)
        Me.lblSTATUS.Location = New System.Drawing.Point(151, 31)
        Me.lblSTATUS.Name = "lblSTATUS"
        Me.lblSTATUS.Size = New System.Drawing.Size(109, 13)
        Me.lblSTATUS.TabIndex = 1
        Me.lblSTATUS.Text = "Contas a Receber"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Verdana", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.FromArgb(83, 85, 100)
        Me.Label1.Location = New System.Drawing.Point(50, 26)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(95, 18)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Relatório |"
        '
        'btnCANCELAR
        '
        Me.btnCANCELAR.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnCANCELAR.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnCANCELAR.ForeColor = System.Drawing.Color.FromArgb(83, 85, 100)
        Me.btnCANCELAR.Location = New System.Drawing.Point(101, 498)
        Me.btnCANCELAR.Name = "btnCANCELAR"
        Me.btnCANCELAR.Size = New System.Drawing.Size(84, 20)
        Me.btnCANCELAR.TabIndex = 5
        Me.btnCANCELAR.Text = "Fechar"
        Me.btnCANCELAR.UseVisualStyleBackColor = True
        '
        'btnOK
        '
        Me.btnOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnOK.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnOK.ForeColor = System.Drawing.Color.FromArgb(83, 85, 100)
        Me.btnOK.Location = New System.Drawing.Point(11, 498)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(84, 20)
        Me.btnOK.TabIndex = 4
        Me.btnOK.Text = "OK"
        Me.btnOK.UseVisualStyleBackColor = True
        '
        'SecPANEL1
        '
        Me.SecPANEL1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) Or System.Windows.Forms.AnchorStyles.Left) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.SecPANEL1.BackColor = System.Drawing.Color.White
        Me.SecPANEL1.Controls.Add(Me.lnkPRODUTOS)
        Me.SecPANEL1.Controls.Add(Me.cboTIPO_PRODUTO)
        Me.SecPANEL1.Controls.Add(Me.lblTIPO_PRODUTO)
        Me.SecPANEL1.Controls.Add(Me.cboPRODUTO)
        Me.SecPANEL1.Controls.Add(Me.lblPRODUTO)
        Me.SecPANEL1.Controls.Add(Me.lnkSERVICOS)
        Me.SecPANEL1.Controls.Add(Me.lnkCLASSIFICACOES)
        Me.SecPANEL1.Controls.Add(Me.cboSITUACAOFINANCEIRA)
        Me.SecPANEL1.Controls.Add(Me.lblSITUACAO_FINANCEIRA)
        Me.SecPANEL1.Controls.Add(Me.chkPessoasDesligadas)
        Me.SecPANEL1.Controls.Add(Me.cboTIPO_CONTA_USU)
        Me.SecPANEL1.Controls.Add(Me.lblUSUARIO)
        Me.SecPANEL1.Controls.Add(Me.cboUSUARIO)
        Me.SecPANEL1.Controls.Add(Me.cboTIPO_PAGAMENTO)
        Me.SecPANEL1.Controls.Add(Me.lblTIPO_PAGAMENTO)
        Me.SecPANEL1.Controls.Add(Me.cboTIPO_SERVICO)
        Me.SecPANEL1.Controls.Add(Me.lblTIPO_SERVICO)
        Me.SecPANEL1.Controls.Add(Me.chkORDEM_DESC)
        Me.SecPANEL1.Controls.Add(Me.lblORDENACAO)
        Me.SecPANEL1.Controls.Add(Me.cboORDEM)
        Me.SecPANEL1.Controls.Add(Me.cboTIPO_DATA)
        Me.SecPANEL1.Controls.Add(Me.lblTIPO_RELATORIO)
        Me.SecPANEL1.Controls.Add(Me.cboTIPO_REL)
        Me.SecPANEL1.Controls.Add(Me.cboCLASSIFICACAO)
        Me.SecPANEL1.Controls.Add(Me.Label6)
        Me.SecPANEL1.Controls.Add(Me.cboSTATUS)
        Me.SecPANEL1.Controls.Add(Me.lblSTATU)
        Me.SecPANEL1.Controls.Add(Me.cboSERVICO)
        Me.SecPANEL1.Controls.Add(Me.lblSERVICO)
        Me.SecPANEL1.Controls.Add(Me.btnREMOVER_PESSOA)
        Me.SecPANEL1.Controls.Add(Me.btnPROCURAR)
        Me.SecPANEL1.Controls.Add(Me.txtNOME)
        Me.SecPANEL1.Controls.Add(Me.Label3)
        Me.SecPANEL1.Controls.Add(Me.btnDATA_FIM)
        Me.SecPANEL1.Controls.Add(Me.mskDATA_INI)
        Me.SecPANEL1.Controls.Add(Me.btnDATA_INI)
        Me.SecPANEL1.Controls.Add(Me.mskDATA_FIM)
        Me.SecPANEL1.Controls.Add(Me.lblAte)
        Me.SecPANEL1.Location = New System.Drawing.Point(12, 64)
        Me.SecPANEL1.Name = "SecPANEL1"
        Me.SecPANEL1.Size = New System.Drawing.Size(530, 419)
        Me.SecPANEL1.TabIndex = 3
        '
        'lnkPRODUTOS
        '
        Me.lnkPRODUTOS.AutoSize = True
        Me.lnkPRODUTOS.Location = New System.Drawing.Point(453, 131)
        Me.lnkPRODUTOS.Name = "lnkPRODUTOS"
        Me.lnkPRODUTOS.Size = New System.Drawing.Size(63, 13)
        Me.lnkPRODUTOS.TabIndex = 18
        Me.lnkPRODUTOS.TabStop = True
        Me.lnkPRODUTOS.Text = "Avançado"
        '
        'cboTIPO_PRODUTO
        '
        Me.cboTIPO_PRODUTO.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Append
        Me.cboTIPO_PRODUTO.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cboTIPO_PRODUTO.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboTIPO_PRODUTO.ForeColor = System.Drawing.Color.FromArgb(83, 85, 100)
        Me.cboTIPO_PRODUTO.FormattingEnabled = True
        Me.cboTIPO_PRODUTO.Items.AddRange(New Object() {"Inicial", "Final"})
        Me.cboTIPO_PRODUTO.Location = New System.Drawing.Point(142, 182)
        Me.cboTIPO_PRODUTO.MaxLength = 50
        Me.cboTIPO_PRODUTO.Name = "cboTIPO_PRODUTO"
        Me.cboTIPO_PRODUTO.Size = New System.Drawing.Size(295, 21)
        Me.cboTIPO_PRODUTO.TabIndex = 22
        '
        'lblTIPO_PRODUTO
        '
        Me.lblTIPO_PRODUTO.AutoSize = True
        Me.lblTIPO_PRODUTO.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTIPO_PRODUTO.ForeColor = System.Drawing.Color.FromArgb(83, 85, 100)
        Me.lblTIPO_PRODUTO.Location = New System.Drawing.Point(14, 190)
        Me.lblTIPO_PRODUTO.Name = "lblTIPO_PRODUTO"
        Me.lblTIPO_PRODUTO.Size = New System.Drawing.Size(97, 13)
        Me.lblTIPO_PRODUTO.TabIndex = 21
        Me.lblTIPO_PRODUTO.Text = "Tipo de Produto"
        '
        'cboPRODUTO
        '
        Me.cboPRODUTO.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Append
        Me.cboPRODUTO.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cboPRODUTO.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboPRODUTO.ForeColor = System.Drawing.Color.FromArgb(83, 85, 100)
        Me.cboPRODUTO.FormattingEnabled = True
        Me.cboPRODUTO.Items.AddRange(New Object() {"Inicial", "Final"})
        Me.cboPRODUTO.Location = New System.Drawing.Point(142, 128)
        Me.cboPRODUTO.MaxLength = 50
        Me.cboPRODUTO.Name = "cboPRODUTO"
        Me.cboPRODUTO.Size = New System.Drawing.Size(295, 21)
        Me.cboPRODUTO.TabIndex = 17
        '
        'lblPRODUTO
        '
        Me.lblPRODUTO.AutoSize = True
        Me.lblPRODUTO.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPRODUTO.ForeColor = System.Drawing.Color.FromArgb(83, 85, 100)
        Me.lblPRODUTO.Location = New System.Drawing.Point(14, 136)
        Me.lblPRODUTO.Name = "lblPRODUTO"
        Me.lblPRODUTO.Size = New System.Drawing.Size(51, 13)
        Me.lblPRODUTO.TabIndex = 16
        Me.lblPRODUTO.Text = "Produto"
        '
        'lnkSERVICOS
        '
        Me.lnkSERVICOS.AutoSize = True
        Me.lnkSERVICOS.Location = New System.Drawing.Point(453, 104)
        Me.lnkSERVICOS.Name = "lnkSERVICOS"
        Me.lnkSERVICOS.Size = New System.Drawing.Size(63, 13)
        Me.lnkSERVICOS.TabIndex = 15
        Me.lnkSERVICOS.TabStop = True
        Me.lnkSERVICOS.Text = "Avançado"
        '
        'lnkCLASSIFICACOES
        '
        Me.lnkCLASSIFICACOES.AutoSize = True
        Me.lnkCLASSIFICACOES.Location = New System.Drawing.Point(453, 77)
        Me.lnkCLASSIFICACOES.Name = "lnkCLASSIFICACOES"
        Me.lnkCLASSIFICACOES.Size = New System.Drawing.Size(63, 13)
        Me.lnkCLASSIFICACOES.TabIndex = 12
        Me.lnkCLASSIFICACOES.TabStop = True
        Me.lnkCLASSIFICACOES.Text = "Avançado"
        '
        'cboSITUACAOFINANCEIRA
        '
        Me.cboSITUACAOFINANCEIRA.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Append
        Me.cboSITUACAOFINANCEIRA.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cboSITUACAOFINANCEIRA.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboSITUACAOFINANCEIRA.ForeColor = System.Drawing.Color.FromArgb(83, 85, 100)
        Me.cboSITUACAOFINANCEIRA.FormattingEnabled = True
        Me.cboSITUACAOFINANCEIRA.Items.AddRange(New Object() {"Inicial", "Final"})
        Me.cboSITUACAOFINANCEIRA.Location = New System.Drawing.Point(142, 236)
        Me.cboSITUACAOFINANCEIRA.MaxLength = 50
        Me.cboSITUACAOFINANCEIRA.Name = "cboSITUACAOFINANCEIRA"
        Me.cboSITUACAOFINANCEIRA.Size = New System.Drawing.Size(295, 21)
        Me.cboSITUACAOFINANCEIRA.TabIndex = 26
        '
        'lblSITUACAO_FINANCEIRA
        '
        Me.lblSITUACAO_FINANCEIRA.AutoSize = True
        Me.lblSITUACAO_FINANCEIRA.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSITUACAO_FINANCEIRA.ForeColor = System.Drawing.Color.FromArgb(83, 85, 100)
        Me.lblSITUACAO_FINANCEIRA.Location = New System.Drawing.Point(14, 244)
        Me.lblSITUACAO_FINANCEIRA.Name = "lblSITUACAO_FINANCEIRA"
        Me.lblSITUACAO_FINANCEIRA.Size = New System.Drawing.Size(118, 13)
        Me.lblSITUACAO_FINANCEIRA.TabIndex = 25
        Me.lblSITUACAO_FINANCEIRA.Text = "Situação Financeira"
        '
        'chkPessoasDesligadas
        '
        Me.chkPessoasDesligadas.AutoSize = True
        Me.chkPessoasDesligadas.Location = New System.Drawing.Point(142, 393)
        Me.chkPessoasDesligadas.Name = "chkPessoasDesligadas"
        Me.chkPessoasDesligadas.Size = New System.Drawing.Size(295, 17)
        Me.chkPessoasDesligadas.TabIndex = 37
        Me.chkPessoasDesligadas.Text = "Exibir contas de pessoas com estado desligado"
        Me.chkPessoasDesligadas.UseVisualStyleBackColor = True
        '
        'cboTIPO_CONTA_USU
        '
        Me.cboTIPO_CONTA_USU.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Append
        Me.cboTIPO_CONTA_USU.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cboTIPO_CONTA_USU.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboTIPO_CONTA_USU.ForeColor = System.Drawing.Color.FromArgb(83, 85, 100)
        Me.cboTIPO_CONTA_USU.FormattingEnabled = True
        Me.cboTIPO_CONTA_USU.Items.AddRange(New Object() {"Inicial", "Final"})
        Me.cboTIPO_CONTA_USU.Location = New System.Drawing.Point(289, 317)
        Me.cboTIPO_CONTA_USU.MaxLength = 50
        Me.cboTIPO_CONTA_USU.Name = "cboTIPO_CONTA_USU"
        Me.cboTIPO_CONTA_USU.Size = New System.Drawing.Size(148, 21)
        Me.cboTIPO_CONTA_USU.TabIndex = 33
        '
        'lblUSUARIO
        '
        Me.lblUSUARIO.AutoSize = True
        Me.lblUSUARIO.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblUSUARIO.ForeColor = System.Drawing.Color.FromArgb(83, 85, 100)
        Me.lblUSUARIO.Location = New System.Drawing.Point(14, 325)
        Me.lblUSUARIO.Name = "lblUSUARIO"
        Me.lblUSUARIO.Size = New System.Drawing.Size(50, 13)
        Me.lblUSUARIO.TabIndex = 31
        Me.lblUSUARIO.Text = "Usuário"
        '
        'cboUSUARIO
        '
        Me.cboUSUARIO.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Append
        Me.cboUSUARIO.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cboUSUARIO.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboUSUARIO.ForeColor = System.Drawing.Color.FromArgb(83, 85, 100)
        Me.cboUSUARIO.FormattingEnabled = True
        Me.cboUSUARIO.Items.AddRange(New Object() {"Inicial", "Final"})
        Me.cboUSUARIO.Location = New System.Drawing.Point(142, 317)
        Me.cboUSUARIO.MaxLength = 50
        Me.cboUSUARIO.Name = "cboUSUARIO"
        Me.cboUSUARIO.Size = New System.Drawing.Size(141, 21)
        Me.cboUSUARIO.TabIndex = 32
        '
        'cboTIPO_PAGAMENTO
        '
        Me.cboTIPO_PAGAMENTO.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Append
        Me.cboTIPO_PAGAMENTO.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cboTIPO_PAGAMENTO.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboTIPO_PAGAMENTO.Enabled = False
        Me.cboTIPO_PAGAMENTO.ForeColor = System.Drawing.Color.FromArgb(83, 85, 100)
        Me.cboTIPO_PAGAMENTO.FormattingEnabled = True
        Me.cboTIPO_PAGAMENTO.Items.AddRange(New Object() {"Inicial", "Final"})
        Me.cboTIPO_PAGAMENTO.Location = New System.Drawing.Point(142, 263)
        Me.cboTIPO_PAGAMENTO.MaxLength = 50
        Me.cboTIPO_PAGAMENTO.Name = "cboTIPO_PAGAMENTO"
        Me.cboTIPO_PAGAMENTO.Size = New System.Drawing.Size(295, 21)
        Me.cboTIPO_PAGAMENTO.TabIndex = 28
        '
        'lblTIPO_PAGAMENTO
        '
        Me.lblTIPO_PAGAMENTO.AutoSize = True
        Me.lblTIPO_PAGAMENTO.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTIPO_PAGAMENTO.ForeColor = System.Drawing.Color.FromArgb(83, 85, 100)
        Me.lblTIPO_PAGAMENTO.Location = New System.Drawing.Point(14, 271)
        Me.lblTIPO_PAGAMENTO.Name = "lblTIPO_PAGAMENTO"
        Me.lblTIPO_PAGAMENTO.Size = New System.Drawing.Size(117, 13)
        Me.lblTIPO_PAGAMENTO.TabIndex = 27
        Me.lblTIPO_PAGAMENTO.Text = "Tipo de Pagamento"
        '
        'cboTIPO_SERVICO
        '
        Me.cboTIPO_SERVICO.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Append
        Me.cboTIPO_SERVICO.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cboTIPO_SERVICO.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboTIPO_SERVICO.ForeColor = System.Drawing.Color.FromArgb(83, 85, 100)
        Me.cboTIPO_SERVICO.FormattingEnabled = True
        Me.cboTIPO_SERVICO.Items.AddRange(New Object() {"Inicial", "Final"})
        Me.cboTIPO_SERVICO.Location = New System.Drawing.Point(142, 155)
        Me.cboTIPO_SERVICO.MaxLength = 50
        Me.cboTIPO_SERVICO.Name = "cboTIPO_SERVICO"
        Me.cboTIPO_SERVICO.Size = New System.Drawing.Size(295, 21)
        Me.cboTIPO_SERVICO.TabIndex = 20
        '
        'lblTIPO_SERVICO
        '
        Me.lblTIPO_SERVICO.AutoSize = True
        Me.lblTIPO_SERVICO.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTIPO_SERVICO.ForeColor = System.Drawing.Color.FromArgb(83, 85, 100)
        Me.lblTIPO_SERVICO.Location = New System.Drawing.Point(14, 163)
        Me.lblTIPO_SERVICO.Name = "lblTIPO_SERVICO"
        Me.lblTIPO_SERVICO.Size = New System.Drawing.Size(96, 13)
        Me.lblTIPO_SERVICO.TabIndex = 19
        Me.lblTIPO_SERVICO.Text = "Tipo de Serviço"
        '
        'chkORDEM_DESC
        '
        Me.chkORDEM_DESC.AutoSize = True
        Me.chkORDEM_DESC.Location = New System.Drawing.Point(142, 370)
        Me.chkORDEM_DESC.Name = "chkORDEM_DESC"
        Me.chkORDEM_DESC.Size = New System.Drawing.Size(97, 17)
        Me.chkORDEM_DESC.TabIndex = 36
        Me.chkORDEM_DESC.Text = "Decrescente"
        Me.chkORDEM_DESC.UseVisualStyleBackColor = True
        '
        'lblORDENACAO
        '
        Me.lblORDENACAO.AutoSize = True
        Me.lblORDENACAO.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblORDENACAO.ForeColor = System.Drawing.Color.FromArgb(83, 85, 100)
        Me.lblORDENACAO.Location = New System.Drawing.Point(14, 352)
        Me.lblORDENACAO.Name = "lblORDENACAO"
        Me.lblORDENACAO.Size = New System.Drawing.Size(69, 13)
        Me.lblORDENACAO.TabIndex = 34
        Me.lblORDENACAO.Text = "Ordenação"
        '
        'cboORDEM
        '
        Me.cboORDEM.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Append
        Me.cboORDEM.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cboORDEM.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboORDEM.ForeColor = System.Drawing.Color.FromArgb(83, 85, 100)
        Me.cboORDEM.FormattingEnabled = True
        Me.cboORDEM.Items.AddRange(New Object() {"Inicial", "Final"})
        Me.cboORDEM.Location = New System.Drawing.Point(142, 344)
        Me.cboORDEM.MaxLength = 50
        Me.cboORDEM.Name = "cboORDEM"
        Me.cboORDEM.Size = New System.Drawing.Size(295, 21)
        Me.cboORDEM.TabIndex = 35
        '
        'cboTIPO_DATA
        '
        Me.cboTIPO_DATA.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Append
        Me.cboTIPO_DATA.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cboTIPO_DATA.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboTIPO_DATA.ForeColor = System.Drawing.Color.FromArgb(83, 85, 100)
        Me.cboTIPO_DATA.FormattingEnabled = True
        Me.cboTIPO_DATA.Location = New System.Drawing.Point(17, 19)
        Me.cboTIPO_DATA.MaxLength = 50
        Me.cboTIPO_DATA.Name = "cboTIPO_DATA"
        Me.cboTIPO_DATA.Size = New System.Drawing.Size(116, 21)
        Me.cboTIPO_DATA.TabIndex = 0
        '
        'lblTIPO_RELATORIO
        '
        Me.lblTIPO_RELATORIO.AutoSize = True
        Me.lblTIPO_RELATORIO.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTIPO_RELATORIO.ForeColor = System.Drawing.Color.FromArgb(83, 85, 100)
        Me.lblTIPO_RELATORIO.Location = New System.Drawing.Point(14, 298)
        Me.lblTIPO_RELATORIO.Name = "lblTIPO_RELATORIO"
        Me.lblTIPO_RELATORIO.Size = New System.Drawing.Size(104, 13)
        Me.lblTIPO_RELATORIO.TabIndex = 29
        Me.lblTIPO_RELATORIO.Text = "Tipo de Relatório"
        '
        'cboTIPO_REL
        '
        Me.cboTIPO_REL.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Append
        Me.cboTIPO_REL.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cboTIPO_REL.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboTIPO_REL.ForeColor = System.Drawing.Color.FromArgb(83, 85, 100)
        Me.cboTIPO_REL.FormattingEnabled = True
        Me.cboTIPO_REL.Items.AddRange(New Object() {"Inicial", "Final"})
        Me.cboTIPO_REL.Location = New System.Drawing.Point(142, 290)
        Me.cboTIPO_REL.MaxLength = 50
        Me.cboTIPO_REL.Name = "cboTIPO_REL"
        Me.cboTIPO_REL.Size = New System.Drawing.Size(295, 21)
        Me.cboTIPO_REL.TabIndex = 30
        '
        'cboCLASSIFICACAO
        '
        Me.cboCLASSIFICACAO.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Append
        Me.cboCLASSIFICACAO.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cboCLASSIFICACAO.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboCLASSIFICACAO.ForeColor = System.Drawing.Color.FromArgb(83, 85, 100)
        Me.cboCLASSIFICACAO.FormattingEnabled = True
        Me.cboCLASSIFICACAO.Items.AddRange(New Object() {"Inicial", "Final"})
        Me.cboCLASSIFICACAO.Location = New System.Drawing.Point(142, 74)
        Me.cboCLASSIFICACAO.MaxLength = 50
        Me.cboCLASSIFICACAO.Name = "cboCLASSIFICACAO"
        Me.cboCLASSIFICACAO.Size = New System.Drawing.Size(295, 21)
        Me.cboCLASSIFICACAO.TabIndex = 11
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.ForeColor = System.Drawing.Color.FromArgb(83, 85, 100)
        Me.Label6.Location = New System.Drawing.Point(14, 82)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(81, 13)
        Me.Label6.TabIndex = 10
        Me.Label6.Text = "Classificação"
        '
        'cboSTATUS
        '
        Me.cboSTATUS.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Append
        Me.cboSTATUS.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cboSTATUS.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboSTATUS.ForeColor = System.Drawing.Color.FromArgb(83, 85, 100)
        Me.cboSTATUS.FormattingEnabled = True
        Me.cboSTATUS.Items.AddRange(New Object() {"Inicial", "Final"})
        Me.cboSTATUS.Location = New System.Drawing.Point(142, 209)
        Me.cboSTATUS.MaxLength = 50
        Me.cboSTATUS.Name = "cboSTATUS"
        Me.cboSTATUS.Size = New System.Drawing.Size(295, 21)
        Me.cboSTATUS.TabIndex = 24
        '
        'lblSTATU
        '
        Me.lblSTATU.AutoSize = True
        Me.lblSTATU.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSTATU.ForeColor = System.Drawing.Color.FromArgb(83, 85, 100)
        Me.lblSTATU.Location = New System.Drawing.Point(14, 217)
        Me.lblSTATU.Name = "lblSTATU"
        Me.lblSTATU.Size = New System.Drawing.Size(43, 13)
        Me.lblSTATU.TabIndex = 23
        Me.lblSTATU.Text = "Status"
        '
        'cboSERVICO
        '
        Me.cboSERVICO.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Append
        Me.cboSERVICO.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cboSERVICO.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboSERVICO.ForeColor = System.Drawing.Color.FromArgb(83, 85, 100)
        Me.cboSERVICO.FormattingEnabled = True
        Me.cboSERVICO.Items.AddRange(New Object() {"Inicial", "Final"})
        Me.cboSERVICO.Location = New System.Drawing.Point(142, 101)
        Me.cboSERVICO.MaxLength = 50
        Me.cboSERVICO.Name = "cboSERVICO"
        Me.cboSERVICO.Size = New System.Drawing.Size(295, 21)
        Me.cboSERVICO.TabIndex = 14
        '
        'lblSERVICO
        '
        Me.lblSERVICO.AutoSize = True
        Me.lblSERVICO.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSERVICO.ForeColor = System.Drawing.Color.FromArgb(83, 85, 100)
        Me.lblSERVICO.Location = New System.Drawing.Point(14, 109)
        Me.lblSERVICO.Name = "lblSERVICO"
        Me.lblSERVICO.Size = New System.Drawing.Size(50, 13)
        Me.lblSERVICO.TabIndex = 13
        Me.lblSERVICO.Text = "Serviço"
        '
        'btnREMOVER_PESSOA
        '
        Me.btnREMOVER_PESSOA.BackColor = System.Drawing.Color.Transparent
        Me.btnREMOVER_PESSOA.BackgroundImage = My.Resources.Resources.btLIIMPAR
        Me.btnREMOVER_PESSOA.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.btnREMOVER_PESSOA.FlatAppearance.BorderSize = 0
        Me.btnREMOVER_PESSOA.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(144, 200, 232)
        Me.btnREMOVER_PESSOA.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(216, 232, 240)
        Me.btnREMOVER_PESSOA.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnREMOVER_PESSOA.Location = New System.Drawing.Point(366, 45)
        Me.btnREMOVER_PESSOA.Name = "btnREMOVER_PESSOA"
        Me.btnREMOVER_PESSOA.Size = New System.Drawing.Size(21, 21)
        Me.btnREMOVER_PESSOA.TabIndex = 9
        Me.btnREMOVER_PESSOA.TabStop = False
        Me.ToolTip1.SetToolTip(Me.btnREMOVER_PESSOA, "Limpar o campo pessoa")
        Me.btnREMOVER_PESSOA.UseVisualStyleBackColor = False
        '
        'btnPROCURAR
        '
        Me.btnPROCURAR.BackColor = System.Drawing.Color.Transparent
        Me.btnPROCURAR.BackgroundImage = My.Resources.Resources.btPROCURAR
        Me.btnPROCURAR.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.btnPROCURAR.FlatAppearance.BorderSize = 0
        Me.btnPROCURAR.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(144, 200, 232)
        Me.btnPROCURAR.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(216, 232, 240)
        Me.btnPROCURAR.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnPROCURAR.Location = New System.Drawing.Point(336, 45)
        Me.btnPROCURAR.Name = "btnPROCURAR"
        Me.btnPROCURAR.Size = New System.Drawing.Size(21, 21)
        Me.btnPROCURAR.TabIndex = 8
        Me.btnPROCURAR.TabStop = False
        Me.ToolTip1.SetToolTip(Me.btnPROCURAR, "Selecionar uma pessoa")
        Me.btnPROCURAR.UseVisualStyleBackColor = False
        '
        'txtNOME
        '
        Me.txtNOME.AutoTab = True
        Me.txtNOME.Enabled = False
        Me.txtNOME.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtNOME.ForeColor = System.Drawing.Color.FromArgb(83, 85, 100)
        Me.txtNOME.Location = New System.Drawing.Point(142, 46)
        Me.txtNOME.MaxLength = 20
        Me.txtNOME.Name = "txtNOME"
        Me.txtNOME.Size = New System.Drawing.Size(191, 21)
        Me.txtNOME.TabIndex = 7
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.FromArgb(83, 85, 100)
        Me.Label3.Location = New System.Drawing.Point(14, 54)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(47, 13)
        Me.Label3.TabIndex = 6
        Me.Label3.Text = "Pessoa"
        '
        'btnDATA_FIM
        '
        Me.btnDATA_FIM.BackColor = System.Drawing.Color.Transparent
        Me.btnDATA_FIM.BackgroundImage = My.Resources.Resources.btCAL
        Me.btnDATA_FIM.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.btnDATA_FIM.FlatAppearance.BorderSize = 0
        Me.btnDATA_FIM.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(144, 200, 232)
        Me.btnDATA_FIM.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(216, 232, 240)
        Me.btnDATA_FIM.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnDATA_FIM.Location = New System.Drawing.Point(366, 19)
        Me.btnDATA_FIM.Margin = New System.Windows.Forms.Padding(0)
        Me.btnDATA_FIM.Name = "btnDATA_FIM"
        Me.btnDATA_FIM.Size = New System.Drawing.Size(21, 21)
        Me.btnDATA_FIM.TabIndex = 5
        Me.btnDATA_FIM.TabStop = False
        Me.btnDATA_FIM.UseVisualStyleBackColor = False
        '
        'mskDATA_INI
        '
        Me.mskDATA_INI.ForeColor = System.Drawing.Color.FromArgb(83, 85, 100)
        Me.mskDATA_INI.Location = New System.Drawing.Point(142, 19)
        Me.mskDATA_INI.Mask = "##/##/####"
        Me.mskDATA_INI.Name = "mskDATA_INI"
        Me.mskDATA_INI.Size = New System.Drawing.Size(74, 21)
        Me.mskDATA_INI.TabIndex = 1
        Me.mskDATA_INI.TextMaskFormat = System.Windows.Forms.MaskFormat.IncludePromptAndLiterals
        Me.mskDATA_INI.ValidatingType = GetType(Date)
        '
        'btnDATA_INI
        '
        Me.btnDATA_INI.BackColor = System.Drawing.Color.Transparent
        Me.btnDATA_INI.BackgroundImage = My.Resources.Resources.btCAL
        Me.btnDATA_INI.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.btnDATA_INI.FlatAppearance.BorderSize = 0
        Me.btnDATA_INI.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(144, 200, 232)
        Me.btnDATA_INI.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(216, 232, 240)
        Me.btnDATA_INI.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnDATA_INI.Location = New System.Drawing.Point(219, 19)
        Me.btnDATA_INI.Margin = New System.Windows.Forms.Padding(0)
        Me.btnDATA_INI.Name = "btnDATA_INI"
        Me.btnDATA_INI.Size = New System.Drawing.Size(21, 21)
        Me.btnDATA_INI.TabIndex = 2
        Me.btnDATA_INI.TabStop = False
        Me.btnDATA_INI.UseVisualStyleBackColor = False
        '
        'mskDATA_FIM
        '
        Me.mskDATA_FIM.ForeColor = System.Drawing.Color.FromArgb(83, 85, 100)
        Me.mskDATA_FIM.Location = New System.Drawing.Point(289, 19)
        Me.mskDATA_FIM.Mask = "##/##/####"
        Me.mskDATA_FIM.Name = "mskDATA_FIM"
        Me.mskDATA_FIM.Size = New System.Drawing.Size(74, 21)
        Me.mskDATA_FIM.TabIndex = 4
        Me.mskDATA_FIM.TextMaskFormat = System.Windows.Forms.MaskFormat.IncludePromptAndLiterals
        Me.mskDATA_FIM.ValidatingType = GetType(Date)
        '
        'lblAte
        '
        Me.lblAte.BackColor = System.Drawing.Color.Transparent
        Me.lblAte.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAte.ForeColor = System.Drawing.Color.FromArgb(83, 85, 100)
        Me.lblAte.Location = New System.Drawing.Point(245, 27)
        Me.lblAte.Name = "lblAte"
        Me.lblAte.Size = New System.Drawing.Size(38, 13)
        Me.lblAte.TabIndex = 3
        Me.lblAte.Text = "até"
        Me.lblAte.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'mc
        '
        Me.mc.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.mc.Location = New System.Drawing.Point(548, 146)
        Me.mc.Name = "mc"
        Me.mc.TabIndex = 141
        Me.mc.Visible = False
        '
        'btnHELP
        '
        Me.btnHELP.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnHELP.BackColor = System.Drawing.Color.Transparent
        Me.btnHELP.FlatAppearance.BorderSize = 0
        Me.btnHELP.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(144, 200, 232)
        Me.btnHELP.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(216, 232, 240)
        Me.btnHELP.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnHELP.Image = My.Resources.Resources.iHELP_P
        Me.btnHELP.Location = New System.Drawing.Point(521, 23)
        Me.btnHELP.Name = "btnHELP"
        Me.btnHELP.Size = New System.Drawing.Size(21, 21)
        Me.btnHELP.TabIndex = 2
        Me.btnHELP.TabStop = False
        Me.ToolTip1.SetToolTip(Me.btnHELP, "Conteúdo de ajuda sobre esta tela")
        Me.btnHELP.UseVisualStyleBackColor = False
        '
        'btnDESMARCAR_CLASSIF
        '
        Me.btnDESMARCAR_CLASSIF.BackgroundImage = My.Resources.Resources.desmarcar
        Me.btnDESMARCAR_CLASSIF.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.btnDESMARCAR_CLASSIF.FlatAppearance.BorderSize = 0
        Me.btnDESMARCAR_CLASSIF.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(144, 200, 232)
        Me.btnDESMARCAR_CLASSIF.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(216, 232, 240)
        Me.btnDESMARCAR_CLASSIF.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnDESMARCAR_CLASSIF.Location = New System.Drawing.Point(254, 78)
        Me.btnDESMARCAR_CLASSIF.Name = "btnDESMARCAR_CLASSIF"
        Me.btnDESMARCAR_CLASSIF.Size = New System.Drawing.Size(18, 18)
        Me.btnDESMARCAR_CLASSIF.TabIndex = 3
        Me.btnDESMARCAR_CLASSIF.TabStop = False
        Me.ToolTip1.SetToolTip(Me.btnDESMARCAR_CLASSIF, "Desmarcar todos")
        Me.btnDESMARCAR_CLASSIF.UseVisualStyleBackColor = True
        '
        'btnMARCAR_CLASSIF
        '
        Me.btnMARCAR_CLASSIF.BackgroundImage = My.Resources.Resources.marcar
        Me.btnMARCAR_CLASSIF.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.btnMARCAR_CLASSIF.FlatAppearance.BorderSize = 0
        Me.btnMARCAR_CLASSIF.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(144, 200, 232)
        Me.btnMARCAR_CLASSIF.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(216, 232, 240)
        Me.btnMARCAR_CLASSIF.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnMARCAR_CLASSIF.Location = New System.Drawing.Point(254, 54)
        Me.btnMARCAR_CLASSIF.Name = "btnMARCAR_CLASSIF"
        Me.btnMARCAR_CLASSIF.Size = New System.Drawing.Size(18, 18)
        Me.btnMARCAR_CLASSIF.TabIndex = 2
        Me.btnMARCAR_CLASSIF.TabStop = False
        Me.ToolTip1.SetToolTip(Me.btnMARCAR_CLASSIF, "Marcar todos")
        Me.btnMARCAR_CLASSIF.UseVisualStyleBackColor = True
        '
        'btnMARCAR_SERVICOS
        '
        Me.btnMARCAR_SERVICOS.BackgroundImage = My.Resources.Resources.marcar
        Me.btnMARCAR_SERVICOS.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.btnMARCAR_SERVICOS.FlatAppearance.BorderSize = 0
        Me.btnMARCAR_SERVICOS.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(144, 200, 232)
        Me.btnMARCAR_SERVICOS.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(216, 232, 240)
        Me.btnMARCAR_SERVICOS.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnMARCAR_SERVICOS.Location = New System.Drawing.Point(254, 54)
        Me.btnMARCAR_SERVICOS.Name = "btnMARCAR_SERVICOS"
        Me.btnMARCAR_SERVICOS.Size = New System.Drawing.Size(18, 18)
        Me.btnMARCAR_SERVICOS.TabIndex = 2
        Me.btnMARCAR_SERVICOS.TabStop = False
        Me.ToolTip1.SetToolTip(Me.btnMARCAR_SERVICOS, "Marcar todos")
        Me.btnMARCAR_SERVICOS.UseVisualStyleBackColor = True
        '
        'btnDESMARCAR_SERVICOS
        '
        Me.btnDESMARCAR_SERVICOS.BackgroundImage = My.Resources.Resources.desmarcar
        Me.btnDESMARCAR_SERVICOS.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.btnDESMARCAR_SERVICOS.FlatAppearance.BorderSize = 0
        Me.btnDESMARCAR_SERVICOS.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(144, 200, 232)
        Me.btnDESMARCAR_SERVICOS.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(216, 232, 240)
        Me.btnDESMARCAR_SERVICOS.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnDESMARCAR_SERVICOS.Location = New System.Drawing.Point(254, 78)
        Me.btnDESMARCAR_SERVICOS.Name = "btnDESMARCAR_SERVICOS"
        Me.btnDESMARCAR_SERVICOS.Size = New System.Drawing.Size(18, 18)
        Me.btnDESMARCAR_SERVICOS.TabIndex = 3
        Me.btnDESMARCAR_SERVICOS.TabStop = False
        Me.ToolTip1.SetToolTip(Me.btnDESMARCAR_SERVICOS, "Desmarcar todos")
        Me.btnDESMARCAR_SERVICOS.UseVisualStyleBackColor = True
        '
        'btnMARCAR_PRODUTOS
        '
        Me.btnMARCAR_PRODUTOS.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.btnMARCAR_PRODUTOS.FlatAppearance.BorderSize = 0
        Me.btnMARCAR_PRODUTOS.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(144, 200, 232)
        Me.btnMARCAR_PRODUTOS.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(216, 232, 240)
        Me.btnMARCAR_PRODUTOS.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnMARCAR_PRODUTOS.Location = New System.Drawing.Point(254, 54)
        Me.btnMARCAR_PRODUTOS.Name = "btnMARCAR_PRODUTOS"
        Me.btnMARCAR_PRODUTOS.Size = New System.Drawing.Size(18, 18)
        Me.btnMARCAR_PRODUTOS.TabIndex = 2
        Me.btnMARCAR_PRODUTOS.TabStop = False
        Me.ToolTip1.SetToolTip(Me.btnMARCAR_PRODUTOS, "Marcar todos")
        Me.btnMARCAR_PRODUTOS.UseVisualStyleBackColor = True
        '
        'btnDESMARCAR_PRODUTOS
        '
        Me.btnDESMARCAR_PRODUTOS.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.btnDESMARCAR_PRODUTOS.FlatAppearance.BorderSize = 0
        Me.btnDESMARCAR_PRODUTOS.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(144, 200, 232)
        Me.btnDESMARCAR_PRODUTOS.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(216, 232, 240)
        Me.btnDESMARCAR_PRODUTOS.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnDESMARCAR_PRODUTOS.Location = New System.Drawing.Point(254, 78)
        Me.btnDESMARCAR_PRODUTOS.Name = "btnDESMARCAR_PRODUTOS"
        Me.btnDESMARCAR_PRODUTOS.Size = New System.Drawing.Size(18, 18)
        Me.btnDESMARCAR_PRODUTOS.TabIndex = 3
        Me.btnDESMARCAR_PRODUTOS.TabStop = False
        Me.ToolTip1.SetToolTip(Me.btnDESMARCAR_PRODUTOS, "Desmarcar todos")
        Me.btnDESMARCAR_PRODUTOS.UseVisualStyleBackColor = True
        '
        'pnlCLASSIFICACAO
        '
        Me.pnlCLASSIFICACAO.Controls.Add(Me.btnDESMARCAR_CLASSIF)
        Me.pnlCLASSIFICACAO.Controls.Add(Me.btnMARCAR_CLASSIF)
        Me.pnlCLASSIFICACAO.Controls.Add(Me.lstCLASSIFICACOES)
        Me.pnlCLASSIFICACAO.Controls.Add(Me.chkATIVAR_FILTRO_CLASSIF)
        Me.pnlCLASSIFICACAO.Controls.Add(Me.btnCLAS_FECHAR)
        Me.pnlCLASSIFICACAO.Controls.Add(Me.Label20)
        Me.pnlCLASSIFICACAO.Location = New System.Drawing.Point(287, 498)
        Me.pnlCLASSIFICACAO.Name = "pnlCLASSIFICACAO"
        Me.pnlCLASSIFICACAO.Size = New System.Drawing.Size(282, 286)
        Me.pnlCLASSIFICACAO.TabIndex = 142
        Me.pnlCLASSIFICACAO.Visible = False
        '
        'lstCLASSIFICACOES
        '
        Me.lstCLASSIFICACOES.CheckOnClick = True
        Me.lstCLASSIFICACOES.ForeColor = System.Drawing.Color.FromArgb(83, 85, 100)
        Me.lstCLASSIFICACOES.FormattingEnabled = True
        Me.lstCLASSIFICACOES.Location = New System.Drawing.Point(10, 55)
        Me.lstCLASSIFICACOES.Name = "lstCLASSIFICACOES"
        Me.lstCLASSIFICACOES.Size = New System.Drawing.Size(238, 180)
        Me.lstCLASSIFICACOES.TabIndex = 132
        Me.lstCLASSIFICACOES.TabStop = False
        '
        'chkATIVAR_FILTRO_CLASSIF
        '
        Me.chkATIVAR_FILTRO_CLASSIF.AutoSize = True
        Me.chkATIVAR_FILTRO_CLASSIF.Location = New System.Drawing.Point(10, 32)
        Me.chkATIVAR_FILTRO_CLASSIF.Name = "chkATIVAR_FILTRO_CLASSIF"
        Me.chkATIVAR_FILTRO_CLASSIF.Size = New System.Drawing.Size(90, 17)
        Me.chkATIVAR_FILTRO_CLASSIF.TabIndex = 9
        Me.chkATIVAR_FILTRO_CLASSIF.Text = "Ativar filtro"
        Me.chkATIVAR_FILTRO_CLASSIF.UseVisualStyleBackColor = True
        '
        'btnCLAS_FECHAR
        '
        Me.btnCLAS_FECHAR.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCLAS_FECHAR.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnCLAS_FECHAR.Location = New System.Drawing.Point(191, 256)
        Me.btnCLAS_FECHAR.Name = "btnCLAS_FECHAR"
        Me.btnCLAS_FECHAR.Size = New System.Drawing.Size(81, 20)
        Me.btnCLAS_FECHAR.TabIndex = 10
        Me.btnCLAS_FECHAR.Text = "Fechar"
        Me.btnCLAS_FECHAR.UseVisualStyleBackColor = True
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label20.Location = New System.Drawing.Point(7, 10)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(103, 16)
        Me.Label20.TabIndex = 4
        Me.Label20.Text = "Classificação"
        '
        'pnlSERVICOS
        '
        Me.pnlSERVICOS.Controls.Add(Me.btnMARCAR_SERVICOS)
        Me.pnlSERVICOS.Controls.Add(Me.btnDESMARCAR_SERVICOS)
        Me.pnlSERVICOS.Controls.Add(Me.lstSERVICOS)
        Me.pnlSERVICOS.Controls.Add(Me.chkATIVAR_FILTRO_SERVICOS)
        Me.pnlSERVICOS.Controls.Add(Me.btnFECHAR_SERVICO)
        Me.pnlSERVICOS.Controls.Add(Me.Label15)
        Me.pnlSERVICOS.Location = New System.Drawing.Point(431, 488)
        Me.pnlSERVICOS.Name = "pnlSERVICOS"
        Me.pnlSERVICOS.Size = New System.Drawing.Size(282, 286)
        Me.pnlSERVICOS.TabIndex = 143
        Me.pnlSERVICOS.Visible = False
        '
        'lstSERVICOS
        '
        Me.lstSERVICOS.CheckOnClick = True
        Me.lstSERVICOS.ForeColor = System.Drawing.Color.FromArgb(83, 85, 100)
        Me.lstSERVICOS.FormattingEnabled = True
        Me.lstSERVICOS.Location = New System.Drawing.Point(10, 55)
        Me.lstSERVICOS.Name = "lstSERVICOS"
        Me.lstSERVICOS.Size = New System.Drawing.Size(238, 180)
        Me.lstSERVICOS.TabIndex = 132
        Me.lstSERVICOS.TabStop = False
        '
        'chkATIVAR_FILTRO_SERVICOS
        '
        Me.chkATIVAR_FILTRO_SERVICOS.AutoSize = True
        Me.chkATIVAR_FILTRO_SERVICOS.Location = New System.Drawing.Point(10, 32)
        Me.chkATIVAR_FILTRO_SERVICOS.Name = "chkATIVAR_FILTRO_SERVICOS"
        Me.chkATIVAR_FILTRO_SERVICOS.Size = New System.Drawing.Size(90, 17)
        Me.chkATIVAR_FILTRO_SERVICOS.TabIndex = 5
        Me.chkATIVAR_FILTRO_SERVICOS.Text = "Ativar filtro"
        Me.chkATIVAR_FILTRO_SERVICOS.UseVisualStyleBackColor = True
        '
        'btnFECHAR_SERVICO
        '
        Me.btnFECHAR_SERVICO.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnFECHAR_SERVICO.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnFECHAR_SERVICO.Location = New System.Drawing.Point(191, 256)
        Me.btnFECHAR_SERVICO.Name = "btnFECHAR_SERVICO"
        Me.btnFECHAR_SERVICO.Size = New System.Drawing.Size(81, 20)
        Me.btnFECHAR_SERVICO.TabIndex = 6
        Me.btnFECHAR_SERVICO.Text = "Fechar"
        Me.btnFECHAR_SERVICO.UseVisualStyleBackColor = True
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label15.Location = New System.Drawing.Point(7, 10)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(62, 16)
        Me.Label15.TabIndex = 4
        Me.Label15.Text = "Serviço"
        '
        'pnlPRODUTOS
        '
        Me.pnlPRODUTOS.Controls.Add(Me.Label5)
        Me.pnlPRODUTOS.Controls.Add(Me.btnMARCAR_PRODUTOS)
        Me.pnlPRODUTOS.Controls.Add(Me.btnDESMARCAR_PRODUTOS)
        Me.pnlPRODUTOS.Controls.Add(Me.lstPRODUTOS)
        Me.pnlPRODUTOS.Controls.Add(Me.chkATIVAR_FILTRO_PRODUTOS)
        Me.pnlPRODUTOS.Controls.Add(Me.btnFECHAR_PRODUTO)
        Me.pnlPRODUTOS.Location = New System.Drawing.Point(218, 508)
        Me.pnlPRODUTOS.Name = "pnlPRODUTOS"
        Me.pnlPRODUTOS.Size = New System.Drawing.Size(282, 286)
        Me.pnlPRODUTOS.TabIndex = 144
        Me.pnlPRODUTOS.Visible = False
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(7, 10)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(65, 16)
        Me.Label5.TabIndex = 133
        Me.Label5.Text = "Produto"
        '
        'lstPRODUTOS
        '
        Me.lstPRODUTOS.CheckOnClick = True
        Me.lstPRODUTOS.ForeColor = System.Drawing.Color.FromArgb(83, 85, 100)
        Me.lstPRODUTOS.FormattingEnabled = True
        Me.lstPRODUTOS.Location = New System.Drawing.Point(10, 55)
        Me.lstPRODUTOS.Name = "lstPRODUTOS"
        Me.lstPRODUTOS.Size = New System.Drawing.Size(238, 180)
        Me.lstPRODUTOS.TabIndex = 132
        Me.lstPRODUTOS.TabStop = False
        '
        'chkATIVAR_FILTRO_PRODUTOS
        '
        Me.chkATIVAR_FILTRO_PRODUTOS.AutoSize = True
        Me.chkATIVAR_FILTRO_PRODUTOS.Location = New System.Drawing.Point(10, 32)
        Me.chkATIVAR_FILTRO_PRODUTOS.Name = "chkATIVAR_FILTRO_PRODUTOS"
        Me.chkATIVAR_FILTRO_PRODUTOS.Size = New System.Drawing.Size(90, 17)
        Me.chkATIVAR_FILTRO_PRODUTOS.TabIndex = 5
        Me.chkATIVAR_FILTRO_PRODUTOS.Text = "Ativar filtro"
        Me.chkATIVAR_FILTRO_PRODUTOS.UseVisualStyleBackColor = True
        '
        'btnFECHAR_PRODUTO
        '
        Me.btnFECHAR_PRODUTO.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnFECHAR_PRODUTO.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnFECHAR_PRODUTO.Location = New System.Drawing.Point(191, 256)
        Me.btnFECHAR_PRODUTO.Name = "btnFECHAR_PRODUTO"
        Me.btnFECHAR_PRODUTO.Size = New System.Drawing.Size(81, 20)
        Me.btnFECHAR_PRODUTO.TabIndex = 6
        Me.btnFECHAR_PRODUTO.Text = "Fechar"
        Me.btnFECHAR_PRODUTO.UseVisualStyleBackColor = True
        '
        'frmREL_CONTAS_RECEBER
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(235, 240, 246)
        Me.ClientSize = New System.Drawing.Size(554, 530)
        Me.Controls.Add(Me.pnlPRODUTOS)
        Me.Controls.Add(Me.btnHELP)
        Me.Controls.Add(Me.pnlCLASSIFICACAO)
        Me.Controls.Add(Me.pnlSERVICOS)
        Me.Controls.Add(Me.SecPANEL1)
        Me.Controls.Add(Me.btnCANCELAR)
        Me.Controls.Add(Me.mc)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.PictureBox1)
        Me.Controls.Add(Me.lblSTATUS)
        Me.Controls.Add(Me.Label1)
        Me.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ForeColor = System.Drawing.Color.FromArgb(83, 85, 100)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.Name = "frmREL_CONTAS_RECEBER"
        Me.Text = "Relatório de Contas a Receber"
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SecPANEL1.ResumeLayout(False)
        Me.SecPANEL1.PerformLayout()
        Me.pnlCLASSIFICACAO.ResumeLayout(False)
        Me.pnlCLASSIFICACAO.PerformLayout()
        Me.pnlSERVICOS.ResumeLayout(False)
        Me.pnlSERVICOS.PerformLayout()
        Me.pnlPRODUTOS.ResumeLayout(False)
        Me.pnlPRODUTOS.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents lblSTATUS As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents btnCANCELAR As ControlsNet.secBOTAO
    Friend WithEvents btnOK As ControlsNet.secBOTAO
    Friend WithEvents SecPANEL1 As ControlsNet.secPANEL
    Friend WithEvents btnDATA_FIM As ControlsNet.secFLATBOTAO
    Friend WithEvents mskDATA_INI As ControlsNet.secMASKED
    Friend WithEvents btnDATA_INI As ControlsNet.secFLATBOTAO
    Friend WithEvents mskDATA_FIM As ControlsNet.secMASKED
    Friend WithEvents lblAte As System.Windows.Forms.Label
    Friend WithEvents btnREMOVER_PESSOA As ControlsNet.secFLATBOTAO
    Friend WithEvents btnPROCURAR As ControlsNet.secFLATBOTAO
    Friend WithEvents txtNOME As ControlsNet.secTEXT
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents cboSTATUS As ControlsNet.secCOMBOBOX
    Friend WithEvents lblSTATU As System.Windows.Forms.Label
    Friend WithEvents cboSERVICO As ControlsNet.secCOMBOBOX
    Friend WithEvents lblSERVICO As System.Windows.Forms.Label
    Friend WithEvents mc As System.Windows.Forms.MonthCalendar
    Friend WithEvents cboCLASSIFICACAO As ControlsNet.secCOMBOBOX
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents lblTIPO_RELATORIO As Label
    Friend WithEvents cboTIPO_REL As ControlsNet.secCOMBOBOX
    Friend WithEvents cboTIPO_DATA As ControlsNet.secCOMBOBOX
    Friend WithEvents ToolTip1 As ToolTip
    Friend WithEvents chkORDEM_DESC As CheckBox
    Friend WithEvents lblORDENACAO As Label
    Friend WithEvents cboORDEM As ControlsNet.secCOMBOBOX
    Friend WithEvents cboTIPO_SERVICO As ControlsNet.secCOMBOBOX
    Friend WithEvents lblTIPO_SERVICO As Label
    Friend WithEvents cboTIPO_PAGAMENTO As ControlsNet.secCOMBOBOX
    Friend WithEvents lblTIPO_PAGAMENTO As Label
    Friend WithEvents lblUSUARIO As Label
    Friend WithEvents cboUSUARIO As ControlsNet.secCOMBOBOX
    Friend WithEvents cboTIPO_CONTA_USU As ControlsNet.secCOMBOBOX
    Friend WithEvents chkPessoasDesligadas As CheckBox
    Friend WithEvents cboSITUACAOFINANCEIRA As ControlsNet.secCOMBOBOX
    Friend WithEvents lblSITUACAO_FINANCEIRA As Label
    Friend WithEvents btnHELP As ControlsNet.secFLATBOTAO
    Friend WithEvents lnkSERVICOS As LinkLabel
    Friend WithEvents lnkCLASSIFICACOES As LinkLabel
    Friend WithEvents pnlCLASSIFICACAO As ControlsNet.secPANEL
    Friend WithEvents btnDESMARCAR_CLASSIF As ControlsNet.secFLATBOTAO
    Friend WithEvents btnMARCAR_CLASSIF As ControlsNet.secFLATBOTAO
    Friend WithEvents lstCLASSIFICACOES As CheckedListBox
    Friend WithEvents chkATIVAR_FILTRO_CLASSIF As CheckBox
    Friend WithEvents btnCLAS_FECHAR As ControlsNet.secBOTAO
    Friend WithEvents Label20 As Label
    Friend WithEvents Label18 As Label
    Friend WithEvents pnlSERVICOS As ControlsNet.secPANEL
    Friend WithEvents btnMARCAR_SERVICOS As ControlsNet.secFLATBOTAO
    Friend WithEvents btnDESMARCAR_SERVICOS As ControlsNet.secFLATBOTAO
    Friend WithEvents lstSERVICOS As CheckedListBox
    Friend WithEvents chkATIVAR_FILTRO_SERVICOS As CheckBox
    Friend WithEvents btnFECHAR_SERVICO As ControlsNet.secBOTAO
    Friend WithEvents Label15 As Label
    Friend WithEvents cboPRODUTO As ControlsNet.secCOMBOBOX
    Friend WithEvents lblPRODUTO As Label
    Friend WithEvents pnlPRODUTOS As ControlsNet.secPANEL
    Friend WithEvents Label5 As Label
    Friend WithEvents btnMARCAR_PRODUTOS As ControlsNet.secFLATBOTAO
    Friend WithEvents btnDESMARCAR_PRODUTOS As ControlsNet.secFLATBOTAO
    Friend WithEvents lstPRODUTOS As CheckedListBox
    Friend WithEvents chkATIVAR_FILTRO_PRODUTOS As CheckBox
    Friend WithEvents btnFECHAR_PRODUTO As ControlsNet.secBOTAO
    Friend WithEvents cboTIPO_PRODUTO As ControlsNet.secCOMBOBOX
    Friend WithEvents lblTIPO_PRODUTO As Label
    Friend WithEvents lnkPRODUTOS As LinkLabel
End Class
