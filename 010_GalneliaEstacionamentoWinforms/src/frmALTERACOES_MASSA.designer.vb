<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmALTERACOES_MASSA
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

    'Exigido pelo Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'OBSERVAÇÃO: o procedimento a seguir é exigido pelo Windows Form Designer
    'Pode ser modificado usando o Windows Form Designer.  
    'Não o modifique usando o editor de códigos.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmALTERACOES_MASSA))
        Me.lblTITULO = New System.Windows.Forms.Label()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.btnPROXIMO = New Galnelia.ControlsNet.secBOTAO()
        Me.pnlPASSO_1 = New Galnelia.ControlsNet.secPANEL()
        Me.cboACAO = New Galnelia.ControlsNet.secCOMBOBOX()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.lblTEXTO_EXPLICATIVO_ACAO = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.btnANTERIOR = New Galnelia.ControlsNet.secBOTAO()
        Me.btnCANCELAR = New Galnelia.ControlsNet.secBOTAO()
        Me.pnlPASSO_2 = New Galnelia.ControlsNet.secPANEL()
        Me.cboTIPO_SERVICO = New Galnelia.ControlsNet.secCOMBOBOX()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.cboSERVICO = New Galnelia.ControlsNet.secCOMBOBOX()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.btnREMOVER_PESSOA = New Galnelia.ControlsNet.secFLATBOTAO()
        Me.btnPROCURAR = New Galnelia.ControlsNet.secFLATBOTAO()
        Me.txtNOME = New Galnelia.ControlsNet.secTEXT()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.lnkCLASSIFICACAO = New System.Windows.Forms.LinkLabel()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.cboCLASSIFICACO = New Galnelia.ControlsNet.secCOMBOBOX()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.lnkSERVICO = New System.Windows.Forms.LinkLabel()
        Me.pnlCLASSIFICACAO = New Galnelia.ControlsNet.secPANEL()
        Me.btnDESMARCAR_CLASSIFICACAO = New Galnelia.ControlsNet.secFLATBOTAO()
        Me.btnMARCAR_CLASSIFICACAO = New Galnelia.ControlsNet.secFLATBOTAO()
        Me.lstCLASSIFICACOES = New System.Windows.Forms.CheckedListBox()
        Me.chkATIVAR_CLASSIFICACAO = New System.Windows.Forms.CheckBox()
        Me.btnFECHAR_CLASSIFICACAO = New Galnelia.ControlsNet.secBOTAO()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.pnlSERVICO = New Galnelia.ControlsNet.secPANEL()
        Me.btnDESMARCAR_SERVICO = New Galnelia.ControlsNet.secFLATBOTAO()
        Me.btnMARCAR_SERVICO = New Galnelia.ControlsNet.secFLATBOTAO()
        Me.lstSERVICOS = New System.Windows.Forms.CheckedListBox()
        Me.chkATIVAR_SERVICO = New System.Windows.Forms.CheckBox()
        Me.btnFECHAR_SERVICO = New Galnelia.ControlsNet.secBOTAO()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.pnlPASSO_3 = New Galnelia.ControlsNet.secPANEL()
        Me.lblTEXTO_EXPLICATIVO_ALTERACOES = New System.Windows.Forms.Label()
        Me.txtVALOR = New Galnelia.ControlsNet.secTEXT()
        Me.lblMODO = New System.Windows.Forms.Label()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.cboMODO = New Galnelia.ControlsNet.secCOMBOBOX()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.pnlPASSO_4 = New Galnelia.ControlsNet.secPANEL()
        Me.btnINICIAR = New Galnelia.ControlsNet.secBOTAO()
        Me.SecPANEL2 = New Galnelia.ControlsNet.secPANEL()
        Me.lblRESUMO_ALTERACOES = New System.Windows.Forms.Label()
        Me.lblALTERACOES = New System.Windows.Forms.Label()
        Me.lblRESUMO_FILTROS = New System.Windows.Forms.Label()
        Me.lblFILTROS_SELECIONADOS = New System.Windows.Forms.Label()
        Me.lblOPCAO_SELECIONADA = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.pnlPROCESSANDO = New Galnelia.ControlsNet.secPANEL()
        Me.lblCOMUNICANDO = New System.Windows.Forms.Label()
        Me.ProgressBar1 = New System.Windows.Forms.ProgressBar()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlPASSO_1.SuspendLayout()
        Me.pnlPASSO_2.SuspendLayout()
        Me.pnlCLASSIFICACAO.SuspendLayout()
        Me.pnlSERVICO.SuspendLayout()
        Me.pnlPASSO_3.SuspendLayout()
        Me.pnlPASSO_4.SuspendLayout()
        Me.SecPANEL2.SuspendLayout()
        Me.pnlPROCESSANDO.SuspendLayout()
        Me.SuspendLayout()
        '
        'lblTITULO
        '
        Me.lblTITULO.AutoSize = True
        Me.lblTITULO.Font = New System.Drawing.Font("Verdana", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTITULO.Location = New System.Drawing.Point(50, 26)
        Me.lblTITULO.Name = "lblTITULO"
        Me.lblTITULO.Size = New System.Drawing.Size(183, 18)
        Me.lblTITULO.TabIndex = 17
        Me.lblTITULO.Text = "Alterações em Massa"
        '
        'PictureBox1
        '
        Me.PictureBox1.BackColor = System.Drawing.Color.Transparent
        Me.PictureBox1.Image = My.Resources.Resources.iMASSA
        Me.PictureBox1.Location = New System.Drawing.Point(12, 12)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(32, 32)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox1.TabIndex = 16
        Me.PictureBox1.TabStop = False
        '
        'btnPROXIMO
        '
        Me.btnPROXIMO.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnPROXIMO.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnPROXIMO.Location = New System.Drawing.Point(591, 419)
        Me.btnPROXIMO.Name = "btnPROXIMO"
        Me.btnPROXIMO.Size = New System.Drawing.Size(81, 20)
        Me.btnPROXIMO.TabIndex = 100
        Me.btnPROXIMO.Text = "Próximo"
        Me.btnPROXIMO.UseVisualStyleBackColor = True
        '
        'pnlPASSO_1
        '
        Me.pnlPASSO_1.BackColor = System.Drawing.Color.White
        Me.pnlPASSO_1.Controls.Add(Me.cboACAO)
        Me.pnlPASSO_1.Controls.Add(Me.Label1)
        Me.pnlPASSO_1.Controls.Add(Me.Label2)
        Me.pnlPASSO_1.Controls.Add(Me.lblTEXTO_EXPLICATIVO_ACAO)
        Me.pnlPASSO_1.Controls.Add(Me.Label3)
        Me.pnlPASSO_1.Location = New System.Drawing.Point(12, 55)
        Me.pnlPASSO_1.Name = "pnlPASSO_1"
        Me.pnlPASSO_1.Size = New System.Drawing.Size(660, 345)
        Me.pnlPASSO_1.TabIndex = 28
        '
        'cboACAO
        '
        Me.cboACAO.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboACAO.FormattingEnabled = True
        Me.cboACAO.Location = New System.Drawing.Point(108, 111)
        Me.cboACAO.Name = "cboACAO"
        Me.cboACAO.Size = New System.Drawing.Size(385, 21)
        Me.cboACAO.TabIndex = 0
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(20, 20)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(214, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "1º Passo - Selecionar uma ação"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(105, 95)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(116, 13)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "O que deseja fazer"
        '
        'lblTEXTO_EXPLICATIVO_ACAO
        '
        Me.lblTEXTO_EXPLICATIVO_ACAO.AccessibleRole = System.Windows.Forms.AccessibleRole.Window
        Me.lblTEXTO_EXPLICATIVO_ACAO.BackColor = System.Drawing.SystemColors.Info
        Me.lblTEXTO_EXPLICATIVO_ACAO.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblTEXTO_EXPLICATIVO_ACAO.Location = New System.Drawing.Point(108, 145)
        Me.lblTEXTO_EXPLICATIVO_ACAO.Name = "lblTEXTO_EXPLICATIVO_ACAO"
        Me.lblTEXTO_EXPLICATIVO_ACAO.Size = New System.Drawing.Size(385, 32)
        Me.lblTEXTO_EXPLICATIVO_ACAO.TabIndex = 120
        Me.lblTEXTO_EXPLICATIVO_ACAO.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(105, 252)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(342, 13)
        Me.Label3.TabIndex = 3
        Me.Label3.Text = "ATENÇÃO: As alterações feitas nesta tela são irreversíveis"
        '
        'btnANTERIOR
        '
        Me.btnANTERIOR.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnANTERIOR.Enabled = False
        Me.btnANTERIOR.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnANTERIOR.Location = New System.Drawing.Point(504, 419)
        Me.btnANTERIOR.Name = "btnANTERIOR"
        Me.btnANTERIOR.Size = New System.Drawing.Size(81, 20)
        Me.btnANTERIOR.TabIndex = 101
        Me.btnANTERIOR.Text = "Anterior"
        Me.btnANTERIOR.UseVisualStyleBackColor = True
        '
        'btnCANCELAR
        '
        Me.btnCANCELAR.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCANCELAR.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnCANCELAR.Location = New System.Drawing.Point(405, 419)
        Me.btnCANCELAR.Name = "btnCANCELAR"
        Me.btnCANCELAR.Size = New System.Drawing.Size(81, 20)
        Me.btnCANCELAR.TabIndex = 102
        Me.btnCANCELAR.Text = "Cancelar"
        Me.btnCANCELAR.UseVisualStyleBackColor = True
        '
        'pnlPASSO_2
        '
        Me.pnlPASSO_2.BackColor = System.Drawing.Color.White
        Me.pnlPASSO_2.Controls.Add(Me.cboTIPO_SERVICO)
        Me.pnlPASSO_2.Controls.Add(Me.Label5)
        Me.pnlPASSO_2.Controls.Add(Me.cboSERVICO)
        Me.pnlPASSO_2.Controls.Add(Me.Label9)
        Me.pnlPASSO_2.Controls.Add(Me.btnREMOVER_PESSOA)
        Me.pnlPASSO_2.Controls.Add(Me.btnPROCURAR)
        Me.pnlPASSO_2.Controls.Add(Me.txtNOME)
        Me.pnlPASSO_2.Controls.Add(Me.Label4)
        Me.pnlPASSO_2.Controls.Add(Me.lnkCLASSIFICACAO)
        Me.pnlPASSO_2.Controls.Add(Me.Label7)
        Me.pnlPASSO_2.Controls.Add(Me.cboCLASSIFICACO)
        Me.pnlPASSO_2.Controls.Add(Me.Label13)
        Me.pnlPASSO_2.Controls.Add(Me.lnkSERVICO)
        Me.pnlPASSO_2.Location = New System.Drawing.Point(964, 362)
        Me.pnlPASSO_2.Name = "pnlPASSO_2"
        Me.pnlPASSO_2.Size = New System.Drawing.Size(660, 345)
        Me.pnlPASSO_2.TabIndex = 31
        Me.pnlPASSO_2.Visible = False
        '
        'cboTIPO_SERVICO
        '
        Me.cboTIPO_SERVICO.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Append
        Me.cboTIPO_SERVICO.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cboTIPO_SERVICO.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboTIPO_SERVICO.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.cboTIPO_SERVICO.FormattingEnabled = True
        Me.cboTIPO_SERVICO.Items.AddRange(New Object() {"Inicial", "Final"})
        Me.cboTIPO_SERVICO.Location = New System.Drawing.Point(173, 155)
        Me.cboTIPO_SERVICO.MaxLength = 50
        Me.cboTIPO_SERVICO.Name = "cboTIPO_SERVICO"
        Me.cboTIPO_SERVICO.Size = New System.Drawing.Size(314, 21)
        Me.cboTIPO_SERVICO.TabIndex = 6
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.Label5.Location = New System.Drawing.Point(54, 163)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(96, 13)
        Me.Label5.TabIndex = 114
        Me.Label5.Text = "Tipo de Serviço"
        '
        'cboSERVICO
        '
        Me.cboSERVICO.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Append
        Me.cboSERVICO.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cboSERVICO.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboSERVICO.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.cboSERVICO.FormattingEnabled = True
        Me.cboSERVICO.Items.AddRange(New Object() {"Inicial", "Final"})
        Me.cboSERVICO.Location = New System.Drawing.Point(173, 128)
        Me.cboSERVICO.MaxLength = 50
        Me.cboSERVICO.Name = "cboSERVICO"
        Me.cboSERVICO.Size = New System.Drawing.Size(314, 21)
        Me.cboSERVICO.TabIndex = 4
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.Label9.Location = New System.Drawing.Point(54, 136)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(50, 13)
        Me.Label9.TabIndex = 112
        Me.Label9.Text = "Serviço"
        '
        'btnREMOVER_PESSOA
        '
        Me.btnREMOVER_PESSOA.BackColor = System.Drawing.Color.Transparent
        Me.btnREMOVER_PESSOA.BackgroundImage = My.Resources.Resources.btLIIMPAR
        Me.btnREMOVER_PESSOA.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.btnREMOVER_PESSOA.FlatAppearance.BorderSize = 0
        Me.btnREMOVER_PESSOA.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(CType(CType(144, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(232, Byte), Integer))
        Me.btnREMOVER_PESSOA.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(216, Byte), Integer), CType(CType(232, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.btnREMOVER_PESSOA.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnREMOVER_PESSOA.Location = New System.Drawing.Point(523, 74)
        Me.btnREMOVER_PESSOA.Name = "btnREMOVER_PESSOA"
        Me.btnREMOVER_PESSOA.Size = New System.Drawing.Size(21, 21)
        Me.btnREMOVER_PESSOA.TabIndex = 1
        Me.btnREMOVER_PESSOA.TabStop = False
        Me.btnREMOVER_PESSOA.UseVisualStyleBackColor = False
        '
        'btnPROCURAR
        '
        Me.btnPROCURAR.BackColor = System.Drawing.Color.Transparent
        Me.btnPROCURAR.BackgroundImage = My.Resources.Resources.btPROCURAR
        Me.btnPROCURAR.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.btnPROCURAR.FlatAppearance.BorderSize = 0
        Me.btnPROCURAR.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(CType(CType(144, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(232, Byte), Integer))
        Me.btnPROCURAR.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(216, Byte), Integer), CType(CType(232, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.btnPROCURAR.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnPROCURAR.Location = New System.Drawing.Point(496, 74)
        Me.btnPROCURAR.Name = "btnPROCURAR"
        Me.btnPROCURAR.Size = New System.Drawing.Size(21, 21)
        Me.btnPROCURAR.TabIndex = 0
        Me.btnPROCURAR.TabStop = False
        Me.btnPROCURAR.UseVisualStyleBackColor = False
        '
        'txtNOME
        '
        Me.txtNOME.AutoTab = True
        Me.txtNOME.Enabled = False
        Me.txtNOME.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtNOME.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.txtNOME.Location = New System.Drawing.Point(173, 74)
        Me.txtNOME.MaxLength = 20
        Me.txtNOME.Name = "txtNOME"
        Me.txtNOME.Size = New System.Drawing.Size(314, 21)
        Me.txtNOME.TabIndex = 109
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.Label4.Location = New System.Drawing.Point(54, 82)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(47, 13)
        Me.Label4.TabIndex = 108
        Me.Label4.Text = "Pessoa"
        '
        'lnkCLASSIFICACAO
        '
        Me.lnkCLASSIFICACAO.AutoSize = True
        Me.lnkCLASSIFICACAO.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lnkCLASSIFICACAO.Location = New System.Drawing.Point(493, 109)
        Me.lnkCLASSIFICACAO.Name = "lnkCLASSIFICACAO"
        Me.lnkCLASSIFICACAO.Size = New System.Drawing.Size(63, 13)
        Me.lnkCLASSIFICACAO.TabIndex = 3
        Me.lnkCLASSIFICACAO.TabStop = True
        Me.lnkCLASSIFICACAO.Text = "Avançado"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(20, 20)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(119, 13)
        Me.Label7.TabIndex = 0
        Me.Label7.Text = "2º Passo - Filtrar"
        '
        'cboCLASSIFICACO
        '
        Me.cboCLASSIFICACO.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Append
        Me.cboCLASSIFICACO.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cboCLASSIFICACO.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboCLASSIFICACO.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.cboCLASSIFICACO.FormattingEnabled = True
        Me.cboCLASSIFICACO.Location = New System.Drawing.Point(173, 101)
        Me.cboCLASSIFICACO.MaxLength = 50
        Me.cboCLASSIFICACO.Name = "cboCLASSIFICACO"
        Me.cboCLASSIFICACO.Size = New System.Drawing.Size(314, 21)
        Me.cboCLASSIFICACO.TabIndex = 2
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.Label13.Location = New System.Drawing.Point(54, 109)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(81, 13)
        Me.Label13.TabIndex = 107
        Me.Label13.Text = "Classificação"
        '
        'lnkSERVICO
        '
        Me.lnkSERVICO.AutoSize = True
        Me.lnkSERVICO.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lnkSERVICO.Location = New System.Drawing.Point(493, 136)
        Me.lnkSERVICO.Name = "lnkSERVICO"
        Me.lnkSERVICO.Size = New System.Drawing.Size(63, 13)
        Me.lnkSERVICO.TabIndex = 5
        Me.lnkSERVICO.TabStop = True
        Me.lnkSERVICO.Text = "Avançado"
        '
        'pnlCLASSIFICACAO
        '
        Me.pnlCLASSIFICACAO.Controls.Add(Me.btnDESMARCAR_CLASSIFICACAO)
        Me.pnlCLASSIFICACAO.Controls.Add(Me.btnMARCAR_CLASSIFICACAO)
        Me.pnlCLASSIFICACAO.Controls.Add(Me.lstCLASSIFICACOES)
        Me.pnlCLASSIFICACAO.Controls.Add(Me.chkATIVAR_CLASSIFICACAO)
        Me.pnlCLASSIFICACAO.Controls.Add(Me.btnFECHAR_CLASSIFICACAO)
        Me.pnlCLASSIFICACAO.Controls.Add(Me.Label20)
        Me.pnlCLASSIFICACAO.Location = New System.Drawing.Point(678, 307)
        Me.pnlCLASSIFICACAO.Name = "pnlCLASSIFICACAO"
        Me.pnlCLASSIFICACAO.Size = New System.Drawing.Size(280, 286)
        Me.pnlCLASSIFICACAO.TabIndex = 122
        Me.pnlCLASSIFICACAO.Visible = False
        '
        'btnDESMARCAR_CLASSIFICACAO
        '
        Me.btnDESMARCAR_CLASSIFICACAO.BackgroundImage = My.Resources.Resources.desmarcar
        Me.btnDESMARCAR_CLASSIFICACAO.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.btnDESMARCAR_CLASSIFICACAO.FlatAppearance.BorderSize = 0
        Me.btnDESMARCAR_CLASSIFICACAO.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(CType(CType(144, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(232, Byte), Integer))
        Me.btnDESMARCAR_CLASSIFICACAO.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(216, Byte), Integer), CType(CType(232, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.btnDESMARCAR_CLASSIFICACAO.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnDESMARCAR_CLASSIFICACAO.Location = New System.Drawing.Point(254, 78)
        Me.btnDESMARCAR_CLASSIFICACAO.Name = "btnDESMARCAR_CLASSIFICACAO"
        Me.btnDESMARCAR_CLASSIFICACAO.Size = New System.Drawing.Size(18, 18)
        Me.btnDESMARCAR_CLASSIFICACAO.TabIndex = 3
        Me.btnDESMARCAR_CLASSIFICACAO.TabStop = False
        Me.btnDESMARCAR_CLASSIFICACAO.UseVisualStyleBackColor = True
        '
        'btnMARCAR_CLASSIFICACAO
        '
        Me.btnMARCAR_CLASSIFICACAO.BackgroundImage = My.Resources.Resources.marcar
        Me.btnMARCAR_CLASSIFICACAO.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.btnMARCAR_CLASSIFICACAO.FlatAppearance.BorderSize = 0
        Me.btnMARCAR_CLASSIFICACAO.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(CType(CType(144, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(232, Byte), Integer))
        Me.btnMARCAR_CLASSIFICACAO.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(216, Byte), Integer), CType(CType(232, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.btnMARCAR_CLASSIFICACAO.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnMARCAR_CLASSIFICACAO.Location = New System.Drawing.Point(254, 55)
        Me.btnMARCAR_CLASSIFICACAO.Name = "btnMARCAR_CLASSIFICACAO"
        Me.btnMARCAR_CLASSIFICACAO.Size = New System.Drawing.Size(18, 18)
        Me.btnMARCAR_CLASSIFICACAO.TabIndex = 2
        Me.btnMARCAR_CLASSIFICACAO.TabStop = False
        Me.btnMARCAR_CLASSIFICACAO.UseVisualStyleBackColor = True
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
        'chkATIVAR_CLASSIFICACAO
        '
        Me.chkATIVAR_CLASSIFICACAO.AutoSize = True
        Me.chkATIVAR_CLASSIFICACAO.Location = New System.Drawing.Point(10, 32)
        Me.chkATIVAR_CLASSIFICACAO.Name = "chkATIVAR_CLASSIFICACAO"
        Me.chkATIVAR_CLASSIFICACAO.Size = New System.Drawing.Size(90, 17)
        Me.chkATIVAR_CLASSIFICACAO.TabIndex = 9
        Me.chkATIVAR_CLASSIFICACAO.Text = "Ativar filtro"
        Me.chkATIVAR_CLASSIFICACAO.UseVisualStyleBackColor = True
        '
        'btnFECHAR_CLASSIFICACAO
        '
        Me.btnFECHAR_CLASSIFICACAO.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnFECHAR_CLASSIFICACAO.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnFECHAR_CLASSIFICACAO.Location = New System.Drawing.Point(191, 256)
        Me.btnFECHAR_CLASSIFICACAO.Name = "btnFECHAR_CLASSIFICACAO"
        Me.btnFECHAR_CLASSIFICACAO.Size = New System.Drawing.Size(81, 20)
        Me.btnFECHAR_CLASSIFICACAO.TabIndex = 10
        Me.btnFECHAR_CLASSIFICACAO.Text = "Fechar"
        Me.btnFECHAR_CLASSIFICACAO.UseVisualStyleBackColor = True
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
        'pnlSERVICO
        '
        Me.pnlSERVICO.Controls.Add(Me.btnDESMARCAR_SERVICO)
        Me.pnlSERVICO.Controls.Add(Me.btnMARCAR_SERVICO)
        Me.pnlSERVICO.Controls.Add(Me.lstSERVICOS)
        Me.pnlSERVICO.Controls.Add(Me.chkATIVAR_SERVICO)
        Me.pnlSERVICO.Controls.Add(Me.btnFECHAR_SERVICO)
        Me.pnlSERVICO.Controls.Add(Me.Label8)
        Me.pnlSERVICO.Location = New System.Drawing.Point(678, 12)
        Me.pnlSERVICO.Name = "pnlSERVICO"
        Me.pnlSERVICO.Size = New System.Drawing.Size(280, 286)
        Me.pnlSERVICO.TabIndex = 123
        Me.pnlSERVICO.Visible = False
        '
        'btnDESMARCAR_SERVICO
        '
        Me.btnDESMARCAR_SERVICO.BackgroundImage = My.Resources.Resources.desmarcar
        Me.btnDESMARCAR_SERVICO.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.btnDESMARCAR_SERVICO.FlatAppearance.BorderSize = 0
        Me.btnDESMARCAR_SERVICO.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(CType(CType(144, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(232, Byte), Integer))
        Me.btnDESMARCAR_SERVICO.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(216, Byte), Integer), CType(CType(232, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.btnDESMARCAR_SERVICO.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnDESMARCAR_SERVICO.Location = New System.Drawing.Point(254, 78)
        Me.btnDESMARCAR_SERVICO.Name = "btnDESMARCAR_SERVICO"
        Me.btnDESMARCAR_SERVICO.Size = New System.Drawing.Size(18, 18)
        Me.btnDESMARCAR_SERVICO.TabIndex = 3
        Me.btnDESMARCAR_SERVICO.TabStop = False
        Me.btnDESMARCAR_SERVICO.UseVisualStyleBackColor = True
        '
        'btnMARCAR_SERVICO
        '
        Me.btnMARCAR_SERVICO.BackgroundImage = My.Resources.Resources.marcar
        Me.btnMARCAR_SERVICO.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.btnMARCAR_SERVICO.FlatAppearance.BorderSize = 0
        Me.btnMARCAR_SERVICO.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(CType(CType(144, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(232, Byte), Integer))
        Me.btnMARCAR_SERVICO.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(216, Byte), Integer), CType(CType(232, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.btnMARCAR_SERVICO.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnMARCAR_SERVICO.Location = New System.Drawing.Point(254, 54)
        Me.btnMARCAR_SERVICO.Name = "btnMARCAR_SERVICO"
        Me.btnMARCAR_SERVICO.Size = New System.Drawing.Size(18, 18)
        Me.btnMARCAR_SERVICO.TabIndex = 2
        Me.btnMARCAR_SERVICO.TabStop = False
        Me.btnMARCAR_SERVICO.UseVisualStyleBackColor = True
        '
        'lstSERVICOS
        '
        Me.lstSERVICOS.CheckOnClick = True
        Me.lstSERVICOS.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.lstSERVICOS.FormattingEnabled = True
        Me.lstSERVICOS.Location = New System.Drawing.Point(10, 55)
        Me.lstSERVICOS.Name = "lstSERVICOS"
        Me.lstSERVICOS.Size = New System.Drawing.Size(238, 180)
        Me.lstSERVICOS.TabIndex = 132
        Me.lstSERVICOS.TabStop = False
        '
        'chkATIVAR_SERVICO
        '
        Me.chkATIVAR_SERVICO.AutoSize = True
        Me.chkATIVAR_SERVICO.Location = New System.Drawing.Point(10, 32)
        Me.chkATIVAR_SERVICO.Name = "chkATIVAR_SERVICO"
        Me.chkATIVAR_SERVICO.Size = New System.Drawing.Size(90, 17)
        Me.chkATIVAR_SERVICO.TabIndex = 9
        Me.chkATIVAR_SERVICO.Text = "Ativar filtro"
        Me.chkATIVAR_SERVICO.UseVisualStyleBackColor = True
        '
        'btnFECHAR_SERVICO
        '
        Me.btnFECHAR_SERVICO.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnFECHAR_SERVICO.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnFECHAR_SERVICO.Location = New System.Drawing.Point(191, 256)
        Me.btnFECHAR_SERVICO.Name = "btnFECHAR_SERVICO"
        Me.btnFECHAR_SERVICO.Size = New System.Drawing.Size(81, 20)
        Me.btnFECHAR_SERVICO.TabIndex = 10
        Me.btnFECHAR_SERVICO.Text = "Fechar"
        Me.btnFECHAR_SERVICO.UseVisualStyleBackColor = True
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.Location = New System.Drawing.Point(7, 10)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(62, 16)
        Me.Label8.TabIndex = 4
        Me.Label8.Text = "Serviço"
        '
        'pnlPASSO_3
        '
        Me.pnlPASSO_3.BackColor = System.Drawing.Color.White
        Me.pnlPASSO_3.Controls.Add(Me.lblTEXTO_EXPLICATIVO_ALTERACOES)
        Me.pnlPASSO_3.Controls.Add(Me.txtVALOR)
        Me.pnlPASSO_3.Controls.Add(Me.lblMODO)
        Me.pnlPASSO_3.Controls.Add(Me.Label15)
        Me.pnlPASSO_3.Controls.Add(Me.cboMODO)
        Me.pnlPASSO_3.Controls.Add(Me.Label16)
        Me.pnlPASSO_3.Location = New System.Drawing.Point(12, 451)
        Me.pnlPASSO_3.Name = "pnlPASSO_3"
        Me.pnlPASSO_3.Size = New System.Drawing.Size(660, 345)
        Me.pnlPASSO_3.TabIndex = 124
        Me.pnlPASSO_3.Visible = False
        '
        'lblTEXTO_EXPLICATIVO_ALTERACOES
        '
        Me.lblTEXTO_EXPLICATIVO_ALTERACOES.AccessibleRole = System.Windows.Forms.AccessibleRole.Window
        Me.lblTEXTO_EXPLICATIVO_ALTERACOES.BackColor = System.Drawing.SystemColors.Info
        Me.lblTEXTO_EXPLICATIVO_ALTERACOES.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblTEXTO_EXPLICATIVO_ALTERACOES.Location = New System.Drawing.Point(173, 178)
        Me.lblTEXTO_EXPLICATIVO_ALTERACOES.Name = "lblTEXTO_EXPLICATIVO_ALTERACOES"
        Me.lblTEXTO_EXPLICATIVO_ALTERACOES.Size = New System.Drawing.Size(385, 32)
        Me.lblTEXTO_EXPLICATIVO_ALTERACOES.TabIndex = 121
        Me.lblTEXTO_EXPLICATIVO_ALTERACOES.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtVALOR
        '
        Me.txtVALOR.AutoTab = True
        Me.txtVALOR.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtVALOR.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.txtVALOR.Location = New System.Drawing.Point(173, 131)
        Me.txtVALOR.MaxLength = 20
        Me.txtVALOR.Name = "txtVALOR"
        Me.txtVALOR.Size = New System.Drawing.Size(97, 21)
        Me.txtVALOR.TabIndex = 109
        '
        'lblMODO
        '
        Me.lblMODO.AutoSize = True
        Me.lblMODO.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMODO.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.lblMODO.Location = New System.Drawing.Point(50, 139)
        Me.lblMODO.Name = "lblMODO"
        Me.lblMODO.Size = New System.Drawing.Size(67, 13)
        Me.lblMODO.TabIndex = 108
        Me.lblMODO.Text = "Percentual"
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label15.Location = New System.Drawing.Point(20, 20)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(210, 13)
        Me.Label15.TabIndex = 0
        Me.Label15.Text = "3º Passo - Informar alterações"
        '
        'cboMODO
        '
        Me.cboMODO.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Append
        Me.cboMODO.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cboMODO.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboMODO.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.cboMODO.FormattingEnabled = True
        Me.cboMODO.Location = New System.Drawing.Point(173, 101)
        Me.cboMODO.MaxLength = 50
        Me.cboMODO.Name = "cboMODO"
        Me.cboMODO.Size = New System.Drawing.Size(265, 21)
        Me.cboMODO.TabIndex = 2
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label16.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.Label16.Location = New System.Drawing.Point(50, 109)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(37, 13)
        Me.Label16.TabIndex = 107
        Me.Label16.Text = "Modo"
        '
        'pnlPASSO_4
        '
        Me.pnlPASSO_4.BackColor = System.Drawing.Color.White
        Me.pnlPASSO_4.Controls.Add(Me.btnINICIAR)
        Me.pnlPASSO_4.Controls.Add(Me.SecPANEL2)
        Me.pnlPASSO_4.Controls.Add(Me.Label12)
        Me.pnlPASSO_4.Controls.Add(Me.Label14)
        Me.pnlPASSO_4.Location = New System.Drawing.Point(964, 11)
        Me.pnlPASSO_4.Name = "pnlPASSO_4"
        Me.pnlPASSO_4.Size = New System.Drawing.Size(660, 345)
        Me.pnlPASSO_4.TabIndex = 125
        Me.pnlPASSO_4.Visible = False
        '
        'btnINICIAR
        '
        Me.btnINICIAR.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnINICIAR.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnINICIAR.Location = New System.Drawing.Point(552, 282)
        Me.btnINICIAR.Name = "btnINICIAR"
        Me.btnINICIAR.Size = New System.Drawing.Size(81, 20)
        Me.btnINICIAR.TabIndex = 109
        Me.btnINICIAR.Text = "Iniciar"
        Me.btnINICIAR.UseVisualStyleBackColor = True
        '
        'SecPANEL2
        '
        Me.SecPANEL2.Controls.Add(Me.lblRESUMO_ALTERACOES)
        Me.SecPANEL2.Controls.Add(Me.lblALTERACOES)
        Me.SecPANEL2.Controls.Add(Me.lblRESUMO_FILTROS)
        Me.SecPANEL2.Controls.Add(Me.lblFILTROS_SELECIONADOS)
        Me.SecPANEL2.Controls.Add(Me.lblOPCAO_SELECIONADA)
        Me.SecPANEL2.Location = New System.Drawing.Point(23, 80)
        Me.SecPANEL2.Name = "SecPANEL2"
        Me.SecPANEL2.Size = New System.Drawing.Size(610, 194)
        Me.SecPANEL2.TabIndex = 108
        '
        'lblRESUMO_ALTERACOES
        '
        Me.lblRESUMO_ALTERACOES.AutoSize = True
        Me.lblRESUMO_ALTERACOES.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblRESUMO_ALTERACOES.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.lblRESUMO_ALTERACOES.Location = New System.Drawing.Point(50, 58)
        Me.lblRESUMO_ALTERACOES.Name = "lblRESUMO_ALTERACOES"
        Me.lblRESUMO_ALTERACOES.Size = New System.Drawing.Size(126, 13)
        Me.lblRESUMO_ALTERACOES.TabIndex = 112
        Me.lblRESUMO_ALTERACOES.Text = "#Resumo Alterações"
        '
        'lblALTERACOES
        '
        Me.lblALTERACOES.AutoSize = True
        Me.lblALTERACOES.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblALTERACOES.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.lblALTERACOES.Location = New System.Drawing.Point(15, 40)
        Me.lblALTERACOES.Name = "lblALTERACOES"
        Me.lblALTERACOES.Size = New System.Drawing.Size(85, 13)
        Me.lblALTERACOES.TabIndex = 111
        Me.lblALTERACOES.Text = "#Alterações: "
        '
        'lblRESUMO_FILTROS
        '
        Me.lblRESUMO_FILTROS.AutoSize = True
        Me.lblRESUMO_FILTROS.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblRESUMO_FILTROS.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.lblRESUMO_FILTROS.Location = New System.Drawing.Point(50, 114)
        Me.lblRESUMO_FILTROS.Name = "lblRESUMO_FILTROS"
        Me.lblRESUMO_FILTROS.Size = New System.Drawing.Size(100, 13)
        Me.lblRESUMO_FILTROS.TabIndex = 110
        Me.lblRESUMO_FILTROS.Text = "#Resumo Filtros"
        '
        'lblFILTROS_SELECIONADOS
        '
        Me.lblFILTROS_SELECIONADOS.AutoSize = True
        Me.lblFILTROS_SELECIONADOS.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFILTROS_SELECIONADOS.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.lblFILTROS_SELECIONADOS.Location = New System.Drawing.Point(15, 96)
        Me.lblFILTROS_SELECIONADOS.Name = "lblFILTROS_SELECIONADOS"
        Me.lblFILTROS_SELECIONADOS.Size = New System.Drawing.Size(136, 13)
        Me.lblFILTROS_SELECIONADOS.TabIndex = 109
        Me.lblFILTROS_SELECIONADOS.Text = "#Filtros selecionados: "
        '
        'lblOPCAO_SELECIONADA
        '
        Me.lblOPCAO_SELECIONADA.AutoSize = True
        Me.lblOPCAO_SELECIONADA.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblOPCAO_SELECIONADA.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.lblOPCAO_SELECIONADA.Location = New System.Drawing.Point(15, 15)
        Me.lblOPCAO_SELECIONADA.Name = "lblOPCAO_SELECIONADA"
        Me.lblOPCAO_SELECIONADA.Size = New System.Drawing.Size(132, 13)
        Me.lblOPCAO_SELECIONADA.TabIndex = 108
        Me.lblOPCAO_SELECIONADA.Text = "#Opção selecionada: "
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.Location = New System.Drawing.Point(20, 20)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(64, 13)
        Me.Label12.TabIndex = 0
        Me.Label12.Text = "Finalizar"
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label14.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.Label14.Location = New System.Drawing.Point(20, 51)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(281, 13)
        Me.Label14.TabIndex = 107
        Me.Label14.Text = "Revise as alterações e clique no botão abaixo..."
        '
        'pnlPROCESSANDO
        '
        Me.pnlPROCESSANDO.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(246, Byte), Integer))
        Me.pnlPROCESSANDO.Controls.Add(Me.lblCOMUNICANDO)
        Me.pnlPROCESSANDO.Controls.Add(Me.ProgressBar1)
        Me.pnlPROCESSANDO.Location = New System.Drawing.Point(678, 606)
        Me.pnlPROCESSANDO.Name = "pnlPROCESSANDO"
        Me.pnlPROCESSANDO.Size = New System.Drawing.Size(294, 98)
        Me.pnlPROCESSANDO.TabIndex = 126
        Me.pnlPROCESSANDO.Visible = False
        '
        'lblCOMUNICANDO
        '
        Me.lblCOMUNICANDO.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCOMUNICANDO.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.lblCOMUNICANDO.Location = New System.Drawing.Point(3, 7)
        Me.lblCOMUNICANDO.Name = "lblCOMUNICANDO"
        Me.lblCOMUNICANDO.Size = New System.Drawing.Size(288, 48)
        Me.lblCOMUNICANDO.TabIndex = 0
        Me.lblCOMUNICANDO.Text = "Processando"
        Me.lblCOMUNICANDO.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'ProgressBar1
        '
        Me.ProgressBar1.Location = New System.Drawing.Point(22, 58)
        Me.ProgressBar1.MarqueeAnimationSpeed = 50
        Me.ProgressBar1.Name = "ProgressBar1"
        Me.ProgressBar1.Size = New System.Drawing.Size(250, 19)
        Me.ProgressBar1.Style = System.Windows.Forms.ProgressBarStyle.Marquee
        Me.ProgressBar1.TabIndex = 1
        '
        'frmALTERACOES_MASSA
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(246, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(684, 451)
        Me.Controls.Add(Me.pnlPROCESSANDO)
        Me.Controls.Add(Me.pnlPASSO_2)
        Me.Controls.Add(Me.pnlPASSO_3)
        Me.Controls.Add(Me.pnlPASSO_4)
        Me.Controls.Add(Me.pnlPASSO_1)
        Me.Controls.Add(Me.pnlCLASSIFICACAO)
        Me.Controls.Add(Me.pnlSERVICO)
        Me.Controls.Add(Me.btnCANCELAR)
        Me.Controls.Add(Me.btnANTERIOR)
        Me.Controls.Add(Me.lblTITULO)
        Me.Controls.Add(Me.PictureBox1)
        Me.Controls.Add(Me.btnPROXIMO)
        Me.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimumSize = New System.Drawing.Size(674, 212)
        Me.Name = "frmALTERACOES_MASSA"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Alterações em Massa"
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlPASSO_1.ResumeLayout(False)
        Me.pnlPASSO_1.PerformLayout()
        Me.pnlPASSO_2.ResumeLayout(False)
        Me.pnlPASSO_2.PerformLayout()
        Me.pnlCLASSIFICACAO.ResumeLayout(False)
        Me.pnlCLASSIFICACAO.PerformLayout()
        Me.pnlSERVICO.ResumeLayout(False)
        Me.pnlSERVICO.PerformLayout()
        Me.pnlPASSO_3.ResumeLayout(False)
        Me.pnlPASSO_3.PerformLayout()
        Me.pnlPASSO_4.ResumeLayout(False)
        Me.pnlPASSO_4.PerformLayout()
        Me.SecPANEL2.ResumeLayout(False)
        Me.SecPANEL2.PerformLayout()
        Me.pnlPROCESSANDO.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblTITULO As System.Windows.Forms.Label
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents btnPROXIMO As Galnelia.ControlsNet.secBOTAO
    Friend WithEvents pnlPASSO_1 As Galnelia.ControlsNet.secPANEL
    Friend WithEvents cboACAO As Galnelia.ControlsNet.secCOMBOBOX
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents lblTEXTO_EXPLICATIVO_ACAO As System.Windows.Forms.Label
    Friend WithEvents btnANTERIOR As Galnelia.ControlsNet.secBOTAO
    Friend WithEvents btnCANCELAR As Galnelia.ControlsNet.secBOTAO
    Friend WithEvents pnlPASSO_2 As Galnelia.ControlsNet.secPANEL
    Friend WithEvents Label7 As Label
    Friend WithEvents lnkCLASSIFICACAO As LinkLabel
    Friend WithEvents cboCLASSIFICACO As Galnelia.ControlsNet.secCOMBOBOX
    Friend WithEvents Label13 As Label
    Friend WithEvents pnlCLASSIFICACAO As Galnelia.ControlsNet.secPANEL
    Friend WithEvents btnDESMARCAR_CLASSIFICACAO As Galnelia.ControlsNet.secFLATBOTAO
    Friend WithEvents btnMARCAR_CLASSIFICACAO As Galnelia.ControlsNet.secFLATBOTAO
    Friend WithEvents lstCLASSIFICACOES As CheckedListBox
    Friend WithEvents chkATIVAR_CLASSIFICACAO As CheckBox
    Friend WithEvents btnFECHAR_CLASSIFICACAO As Galnelia.ControlsNet.secBOTAO
    Friend WithEvents Label20 As Label
    Friend WithEvents btnREMOVER_PESSOA As Galnelia.ControlsNet.secFLATBOTAO
    Friend WithEvents btnPROCURAR As Galnelia.ControlsNet.secFLATBOTAO
    Friend WithEvents txtNOME As Galnelia.ControlsNet.secTEXT
    Friend WithEvents Label4 As Label
    Friend WithEvents cboSERVICO As Galnelia.ControlsNet.secCOMBOBOX
    Friend WithEvents Label9 As Label
    Friend WithEvents cboTIPO_SERVICO As Galnelia.ControlsNet.secCOMBOBOX
    Friend WithEvents Label5 As Label
    Friend WithEvents lnkSERVICO As LinkLabel
    Friend WithEvents pnlSERVICO As Galnelia.ControlsNet.secPANEL
    Friend WithEvents btnDESMARCAR_SERVICO As Galnelia.ControlsNet.secFLATBOTAO
    Friend WithEvents btnMARCAR_SERVICO As Galnelia.ControlsNet.secFLATBOTAO
    Friend WithEvents lstSERVICOS As CheckedListBox
    Friend WithEvents chkATIVAR_SERVICO As CheckBox
    Friend WithEvents btnFECHAR_SERVICO As Galnelia.ControlsNet.secBOTAO
    Friend WithEvents Label8 As Label
    Friend WithEvents pnlPASSO_3 As Galnelia.ControlsNet.secPANEL
    Friend WithEvents txtVALOR As Galnelia.ControlsNet.secTEXT
    Friend WithEvents lblMODO As Label
    Friend WithEvents Label15 As Label
    Friend WithEvents cboMODO As Galnelia.ControlsNet.secCOMBOBOX
    Friend WithEvents Label16 As Label
    Friend WithEvents lblTEXTO_EXPLICATIVO_ALTERACOES As Label
    Friend WithEvents pnlPASSO_4 As Galnelia.ControlsNet.secPANEL
    Friend WithEvents btnINICIAR As Galnelia.ControlsNet.secBOTAO
    Friend WithEvents SecPANEL2 As Galnelia.ControlsNet.secPANEL
    Friend WithEvents Label12 As Label
    Friend WithEvents Label14 As Label
    Friend WithEvents lblFILTROS_SELECIONADOS As Label
    Friend WithEvents lblOPCAO_SELECIONADA As Label
    Friend WithEvents lblRESUMO_FILTROS As Label
    Friend WithEvents pnlPROCESSANDO As Galnelia.ControlsNet.secPANEL
    Friend WithEvents lblCOMUNICANDO As Label
    Friend WithEvents ProgressBar1 As ProgressBar
    Friend WithEvents lblRESUMO_ALTERACOES As Label
    Friend WithEvents lblALTERACOES As Label
End Class
