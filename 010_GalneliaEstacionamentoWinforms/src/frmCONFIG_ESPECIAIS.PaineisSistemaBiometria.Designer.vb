Partial Class frmCONFIG_ESPECIAIS
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart3()
        Me.cboCLASSIF.TabIndex = 123
        Me.Label36.AutoSize = True
        Me.Label36.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label36.Location = New System.Drawing.Point(48, 69)
        Me.Label36.Name = "Label36"
        Me.Label36.Size = New System.Drawing.Size(81, 13)
        Me.Label36.TabIndex = 138
        Me.Label36.Text = "Classificação"
        '
        'cboEMPRESA
        '
        Me.cboEMPRESA.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Append
        Me.cboEMPRESA.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cboEMPRESA.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.cboEMPRESA.FormattingEnabled = True
        Me.cboEMPRESA.Location = New System.Drawing.Point(151, 88)
        Me.cboEMPRESA.MaxLength = 50
        Me.cboEMPRESA.Name = "cboEMPRESA"
        Me.cboEMPRESA.Size = New System.Drawing.Size(248, 21)
        Me.cboEMPRESA.TabIndex = 124
        '
        'Label37
        '
        Me.Label37.AutoSize = True
        Me.Label37.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label37.Location = New System.Drawing.Point(48, 232)
        Me.Label37.Name = "Label37"
        Me.Label37.Size = New System.Drawing.Size(79, 13)
        Me.Label37.TabIndex = 137
        Me.Label37.Text = "Validade Fim"
        '
        'Label38
        '
        Me.Label38.AutoSize = True
        Me.Label38.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label38.Location = New System.Drawing.Point(48, 96)
        Me.Label38.Name = "Label38"
        Me.Label38.Size = New System.Drawing.Size(57, 13)
        Me.Label38.TabIndex = 130
        Me.Label38.Text = "Empresa"
        '
        'Label39
        '
        Me.Label39.AutoSize = True
        Me.Label39.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label39.Location = New System.Drawing.Point(48, 205)
        Me.Label39.Name = "Label39"
        Me.Label39.Size = New System.Drawing.Size(90, 13)
        Me.Label39.TabIndex = 136
        Me.Label39.Text = "Validade Início"
        '
        'cboESTADO
        '
        Me.cboESTADO.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Append
        Me.cboESTADO.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cboESTADO.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboESTADO.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.cboESTADO.FormattingEnabled = True
        Me.cboESTADO.Location = New System.Drawing.Point(151, 116)
        Me.cboESTADO.Name = "cboESTADO"
        Me.cboESTADO.Size = New System.Drawing.Size(127, 21)
        Me.cboESTADO.TabIndex = 127
        '
        'Label40
        '
        Me.Label40.AutoSize = True
        Me.Label40.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label40.Location = New System.Drawing.Point(48, 125)
        Me.Label40.Name = "Label40"
        Me.Label40.Size = New System.Drawing.Size(45, 13)
        Me.Label40.TabIndex = 135
        Me.Label40.Text = "Estado"
        '
        'mskDATA_INI
        '
        Me.mskDATA_INI.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.mskDATA_INI.Location = New System.Drawing.Point(151, 197)
        Me.mskDATA_INI.Mask = "##/##/####"
        Me.mskDATA_INI.Name = "mskDATA_INI"
        Me.mskDATA_INI.Size = New System.Drawing.Size(74, 21)
        Me.mskDATA_INI.TabIndex = 130
        Me.mskDATA_INI.TextMaskFormat = System.Windows.Forms.MaskFormat.IncludePromptAndLiterals
        Me.mskDATA_INI.ValidatingType = GetType(Date)
        '
        'mskDATA_FIM
        '
        Me.mskDATA_FIM.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.mskDATA_FIM.Location = New System.Drawing.Point(151, 224)
        Me.mskDATA_FIM.Mask = "##/##/####"
        Me.mskDATA_FIM.Name = "mskDATA_FIM"
        Me.mskDATA_FIM.Size = New System.Drawing.Size(74, 21)
        Me.mskDATA_FIM.TabIndex = 132
        Me.mskDATA_FIM.TextMaskFormat = System.Windows.Forms.MaskFormat.IncludePromptAndLiterals
        '
        'chkPessoas_Padroes
        '
        Me.chkPessoas_Padroes.AutoSize = True
        Me.chkPessoas_Padroes.Location = New System.Drawing.Point(19, 26)
        Me.chkPessoas_Padroes.Name = "chkPessoas_Padroes"
        Me.chkPessoas_Padroes.Size = New System.Drawing.Size(312, 17)
        Me.chkPessoas_Padroes.TabIndex = 0
        Me.chkPessoas_Padroes.Text = "Utilizar valores padrões para cadastro de pessoas"
        Me.chkPessoas_Padroes.UseVisualStyleBackColor = True
        '
        'pnlGER_TAREFAS
        '
        Me.pnlGER_TAREFAS.BackColor = System.Drawing.Color.White
        Me.pnlGER_TAREFAS.Controls.Add(Me.lnkGER_AGENTE)
        Me.pnlGER_TAREFAS.Controls.Add(Me.lnkREM_GER)
        Me.pnlGER_TAREFAS.Controls.Add(Me.lnkINST_GER)
        Me.pnlGER_TAREFAS.Controls.Add(Me.Label51)
        Me.pnlGER_TAREFAS.Controls.Add(Me.Label50)
        Me.pnlGER_TAREFAS.Controls.Add(Me.Label45)
        Me.pnlGER_TAREFAS.Controls.Add(Me.Label47)
        Me.pnlGER_TAREFAS.Controls.Add(Me.Label48)
        Me.pnlGER_TAREFAS.Controls.Add(Me.Label49)
        Me.pnlGER_TAREFAS.Location = New System.Drawing.Point(633, 294)
        Me.pnlGER_TAREFAS.Name = "pnlGER_TAREFAS"
        Me.pnlGER_TAREFAS.Size = New System.Drawing.Size(437, 381)
        Me.pnlGER_TAREFAS.TabIndex = 72
        Me.pnlGER_TAREFAS.Visible = False
        '
        'lnkGER_AGENTE
        '
        Me.lnkGER_AGENTE.AutoSize = True
        Me.lnkGER_AGENTE.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lnkGER_AGENTE.Location = New System.Drawing.Point(18, 241)
        Me.lnkGER_AGENTE.Name = "lnkGER_AGENTE"
        Me.lnkGER_AGENTE.Size = New System.Drawing.Size(245, 13)
        Me.lnkGER_AGENTE.TabIndex = 9
        Me.lnkGER_AGENTE.TabStop = True
        Me.lnkGER_AGENTE.Text = "Abrir o agente do Gerenciador de Tarefas"
        '
        'lnkREM_GER
        '
        Me.lnkREM_GER.AutoSize = True
        Me.lnkREM_GER.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lnkREM_GER.Location = New System.Drawing.Point(18, 221)
        Me.lnkREM_GER.Name = "lnkREM_GER"
        Me.lnkREM_GER.Size = New System.Drawing.Size(115, 13)
        Me.lnkREM_GER.TabIndex = 8
        Me.lnkREM_GER.TabStop = True
        Me.lnkREM_GER.Text = "Remover o serviço"
        '
        'lnkINST_GER
        '
        Me.lnkINST_GER.AutoSize = True
        Me.lnkINST_GER.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lnkINST_GER.Location = New System.Drawing.Point(18, 201)
        Me.lnkINST_GER.Name = "lnkINST_GER"
        Me.lnkINST_GER.Size = New System.Drawing.Size(107, 13)
        Me.lnkINST_GER.TabIndex = 7
        Me.lnkINST_GER.TabStop = True
        Me.lnkINST_GER.Text = "Instalar o serviço"
        '
        'Label51
        '
        Me.Label51.Location = New System.Drawing.Point(18, 145)
        Me.Label51.Name = "Label51"
        Me.Label51.Size = New System.Drawing.Size(392, 35)
        Me.Label51.TabIndex = 6
        Me.Label51.Text = "Para isto, é importante que este serviço esteja instalado e 'Em execução'"
        '
        'Label50
        '
        Me.Label50.AutoSize = True
        Me.Label50.Location = New System.Drawing.Point(18, 120)
        Me.Label50.Name = "Label50"
        Me.Label50.Size = New System.Drawing.Size(86, 13)
        Me.Label50.TabIndex = 5
        Me.Label50.Text = "- entre outros"
        '
        'Label45
        '
        Me.Label45.AutoSize = True
        Me.Label45.Location = New System.Drawing.Point(18, 98)
        Me.Label45.Name = "Label45"
        Me.Label45.Size = New System.Drawing.Size(137, 13)
        Me.Label45.TabIndex = 4
        Me.Label45.Text = "- Backups automáticos"
        '
        'Label47
        '
        Me.Label47.AutoSize = True
        Me.Label47.Location = New System.Drawing.Point(18, 76)
        Me.Label47.Name = "Label47"
        Me.Label47.Size = New System.Drawing.Size(197, 13)
        Me.Label47.TabIndex = 3
        Me.Label47.Text = "- Agendamento de comunicações"
        '
        'Label48
        '
        Me.Label48.AutoSize = True
        Me.Label48.Location = New System.Drawing.Point(18, 54)
        Me.Label48.Name = "Label48"
        Me.Label48.Size = New System.Drawing.Size(166, 13)
        Me.Label48.TabIndex = 1
        Me.Label48.Text = "- Integrações com sistemas"
        '
        'Label49
        '
        Me.Label49.Location = New System.Drawing.Point(18, 19)
        Me.Label49.Name = "Label49"
        Me.Label49.Size = New System.Drawing.Size(392, 35)
        Me.Label49.TabIndex = 0
        Me.Label49.Text = "O Gerenciador de Tarefas é um serviço responsável por executar tarefas automática" & _
            "s, tais como:"
        '
        'btnMODELOS
        '
        Me.btnMODELOS.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnMODELOS.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnMODELOS.Location = New System.Drawing.Point(456, 529)
        Me.btnMODELOS.Name = "btnMODELOS"
        Me.btnMODELOS.Size = New System.Drawing.Size(182, 20)
        Me.btnMODELOS.TabIndex = 73
        Me.btnMODELOS.Text = "Modelos de Equipamentos"
        Me.btnMODELOS.UseVisualStyleBackColor = True
        '
        'pnlPASTAS_SISTEMA
        '
        Me.pnlPASTAS_SISTEMA.BackColor = System.Drawing.Color.White
        Me.pnlPASTAS_SISTEMA.Controls.Add(Me.Label52)
        Me.pnlPASTAS_SISTEMA.Controls.Add(Me.txtPASTA_DIGITAIS)
        Me.pnlPASTAS_SISTEMA.Controls.Add(Me.Label53)
        Me.pnlPASTAS_SISTEMA.Controls.Add(Me.txtPASTA_FOTOS)
        Me.pnlPASTAS_SISTEMA.Controls.Add(Me.Label54)
        Me.pnlPASTAS_SISTEMA.Controls.Add(Me.Label55)
        Me.pnlPASTAS_SISTEMA.Location = New System.Drawing.Point(706, 190)
        Me.pnlPASTAS_SISTEMA.Name = "pnlPASTAS_SISTEMA"
        Me.pnlPASTAS_SISTEMA.Size = New System.Drawing.Size(437, 381)
        Me.pnlPASTAS_SISTEMA.TabIndex = 74
        Me.pnlPASTAS_SISTEMA.Visible = False
        '
        'Label52
        '
        Me.Label52.Location = New System.Drawing.Point(18, 171)
        Me.Label52.Name = "Label52"
        Me.Label52.Size = New System.Drawing.Size(390, 26)
        Me.Label52.TabIndex = 5
        Me.Label52.Text = "Caso em branco, será usada a pasta digitais da origem do sistema"
        '
        'txtPASTA_DIGITAIS
        '
        Me.txtPASTA_DIGITAIS.AutoTab = True
        Me.txtPASTA_DIGITAIS.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.txtPASTA_DIGITAIS.Location = New System.Drawing.Point(21, 147)
        Me.txtPASTA_DIGITAIS.MaxLength = 300
        Me.txtPASTA_DIGITAIS.Name = "txtPASTA_DIGITAIS"
        Me.txtPASTA_DIGITAIS.Size = New System.Drawing.Size(375, 21)
        Me.txtPASTA_DIGITAIS.TabIndex = 4
        '
        'Label53
        '
        Me.Label53.AutoSize = True
        Me.Label53.Location = New System.Drawing.Point(18, 133)
        Me.Label53.Name = "Label53"
        Me.Label53.Size = New System.Drawing.Size(313, 13)
        Me.Label53.TabIndex = 3
        Me.Label53.Text = "Caminho para armazenagem dos arquivos de digitais"
        '
        'txtPASTA_FOTOS
        '
        Me.txtPASTA_FOTOS.AutoTab = True
        Me.txtPASTA_FOTOS.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.txtPASTA_FOTOS.Location = New System.Drawing.Point(21, 54)
        Me.txtPASTA_FOTOS.MaxLength = 300
        Me.txtPASTA_FOTOS.Name = "txtPASTA_FOTOS"
        Me.txtPASTA_FOTOS.Size = New System.Drawing.Size(375, 21)
        Me.txtPASTA_FOTOS.TabIndex = 2
        '
        'Label54
        '
        Me.Label54.AutoSize = True
        Me.Label54.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label54.Location = New System.Drawing.Point(18, 33)
        Me.Label54.Name = "Label54"
        Me.Label54.Size = New System.Drawing.Size(301, 13)
        Me.Label54.TabIndex = 1
        Me.Label54.Text = "Caminho para armazenagem dos arquivos de fotos"
        '
        'Label55
        '
        Me.Label55.Location = New System.Drawing.Point(18, 82)
        Me.Label55.Name = "Label55"
        Me.Label55.Size = New System.Drawing.Size(378, 26)
        Me.Label55.TabIndex = 0
        Me.Label55.Text = "Caso em branco, será usada a pasta fotos da origem do sistema"
        '
        'pnlRENOMEAR_CAMPOS
        '
        Me.pnlRENOMEAR_CAMPOS.BackColor = System.Drawing.Color.White
        Me.pnlRENOMEAR_CAMPOS.Controls.Add(Me.txtNOME_PESSOAS_N_PROVISORIO)
        Me.pnlRENOMEAR_CAMPOS.Controls.Add(Me.Label65)
        Me.pnlRENOMEAR_CAMPOS.Controls.Add(Me.txtNOME_PESSOAS_MATRICULA)
        Me.pnlRENOMEAR_CAMPOS.Controls.Add(Me.txtNOME_PESSOAS_N_IDENTIFICADOR)
        Me.pnlRENOMEAR_CAMPOS.Controls.Add(Me.Label60)
        Me.pnlRENOMEAR_CAMPOS.Controls.Add(Me.Label59)
        Me.pnlRENOMEAR_CAMPOS.Controls.Add(Me.Label58)
        Me.pnlRENOMEAR_CAMPOS.Location = New System.Drawing.Point(840, 30)
        Me.pnlRENOMEAR_CAMPOS.Name = "pnlRENOMEAR_CAMPOS"
        Me.pnlRENOMEAR_CAMPOS.Size = New System.Drawing.Size(437, 381)
        Me.pnlRENOMEAR_CAMPOS.TabIndex = 76
        Me.pnlRENOMEAR_CAMPOS.Visible = False
        '
        'txtNOME_PESSOAS_N_PROVISORIO
        '
        Me.txtNOME_PESSOAS_N_PROVISORIO.AutoTab = True
        Me.txtNOME_PESSOAS_N_PROVISORIO.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.txtNOME_PESSOAS_N_PROVISORIO.Location = New System.Drawing.Point(151, 126)
        Me.txtNOME_PESSOAS_N_PROVISORIO.MaxLength = 20
        Me.txtNOME_PESSOAS_N_PROVISORIO.Name = "txtNOME_PESSOAS_N_PROVISORIO"
        Me.txtNOME_PESSOAS_N_PROVISORIO.Size = New System.Drawing.Size(163, 21)
        Me.txtNOME_PESSOAS_N_PROVISORIO.TabIndex = 2
        '
        'Label65
        '
        Me.Label65.AutoSize = True
        Me.Label65.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label65.Location = New System.Drawing.Point(39, 134)
        Me.Label65.Name = "Label65"
        Me.Label65.Size = New System.Drawing.Size(82, 13)
        Me.Label65.TabIndex = 12
        Me.Label65.Text = "Nº Provisório"
        '
        'txtNOME_PESSOAS_MATRICULA
        '
        Me.txtNOME_PESSOAS_MATRICULA.AutoTab = True
        Me.txtNOME_PESSOAS_MATRICULA.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.txtNOME_PESSOAS_MATRICULA.Location = New System.Drawing.Point(151, 72)
        Me.txtNOME_PESSOAS_MATRICULA.MaxLength = 20
        Me.txtNOME_PESSOAS_MATRICULA.Name = "txtNOME_PESSOAS_MATRICULA"
        Me.txtNOME_PESSOAS_MATRICULA.Size = New System.Drawing.Size(163, 21)
        Me.txtNOME_PESSOAS_MATRICULA.TabIndex = 0
        '
        'txtNOME_PESSOAS_N_IDENTIFICADOR
        '
        Me.txtNOME_PESSOAS_N_IDENTIFICADOR.AutoTab = True
        Me.txtNOME_PESSOAS_N_IDENTIFICADOR.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.txtNOME_PESSOAS_N_IDENTIFICADOR.Location = New System.Drawing.Point(151, 99)
        Me.txtNOME_PESSOAS_N_IDENTIFICADOR.MaxLength = 20
        Me.txtNOME_PESSOAS_N_IDENTIFICADOR.Name = "txtNOME_PESSOAS_N_IDENTIFICADOR"
        Me.txtNOME_PESSOAS_N_IDENTIFICADOR.Size = New System.Drawing.Size(163, 21)
        Me.txtNOME_PESSOAS_N_IDENTIFICADOR.TabIndex = 1
        '
        'Label60
        '
        Me.Label60.AutoSize = True
        Me.Label60.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label60.Location = New System.Drawing.Point(39, 80)
        Me.Label60.Name = "Label60"
        Me.Label60.Size = New System.Drawing.Size(55, 13)
        Me.Label60.TabIndex = 4
        Me.Label60.Text = "Nº Folha"
        '
        'Label59
        '
        Me.Label59.AutoSize = True
        Me.Label59.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label59.Location = New System.Drawing.Point(39, 107)
        Me.Label59.Name = "Label59"
        Me.Label59.Size = New System.Drawing.Size(97, 13)
        Me.Label59.TabIndex = 3
        Me.Label59.Text = "Nº Identificador"
        '
        'Label58
        '
        Me.Label58.AutoSize = True
        Me.Label58.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label58.Location = New System.Drawing.Point(21, 43)
        Me.Label58.Name = "Label58"
        Me.Label58.Size = New System.Drawing.Size(60, 13)
        Me.Label58.TabIndex = 2
        Me.Label58.Text = "Pessoas"
        '
        'pnlTECNIBRA
        '
        Me.pnlTECNIBRA.BackColor = System.Drawing.Color.White
        Me.pnlTECNIBRA.Controls.Add(Me.Label72)
        Me.pnlTECNIBRA.Controls.Add(Me.nudTEC_NIVEL_SEGURANCA)
        Me.pnlTECNIBRA.Controls.Add(Me.Label71)
        Me.pnlTECNIBRA.Controls.Add(Me.nudTEC_TIMEOUT_IDENTIFICACAO)
        Me.pnlTECNIBRA.Controls.Add(Me.nudTEC_MINIMO_CAPTURA)
        Me.pnlTECNIBRA.Controls.Add(Me.nudTEC_QUALIDADE_MINIMA)
        Me.pnlTECNIBRA.Controls.Add(Me.Label69)
        Me.pnlTECNIBRA.Controls.Add(Me.Label67)
        Me.pnlTECNIBRA.Controls.Add(Me.Label68)
        Me.pnlTECNIBRA.Controls.Add(Me.Label70)
        Me.pnlTECNIBRA.Location = New System.Drawing.Point(644, 279)
        Me.pnlTECNIBRA.Name = "pnlTECNIBRA"
        Me.pnlTECNIBRA.Size = New System.Drawing.Size(437, 381)
        Me.pnlTECNIBRA.TabIndex = 135
        Me.pnlTECNIBRA.Visible = False
        '
        'Label72
        '
        Me.Label72.AutoSize = True
        Me.Label72.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label72.Location = New System.Drawing.Point(14, 25)
        Me.Label72.Name = "Label72"
        Me.Label72.Size = New System.Drawing.Size(154, 13)
        Me.Label72.TabIndex = 128
        Me.Label72.Text = "Cadastro com hamster"
        '
        'nudTEC_NIVEL_SEGURANCA
        '
        Me.nudTEC_NIVEL_SEGURANCA.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.nudTEC_NIVEL_SEGURANCA.Location = New System.Drawing.Point(259, 154)
        Me.nudTEC_NIVEL_SEGURANCA.Maximum = New Decimal(New Integer() {7, 0, 0, 0})
        Me.nudTEC_NIVEL_SEGURANCA.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.nudTEC_NIVEL_SEGURANCA.Name = "nudTEC_NIVEL_SEGURANCA"
        Me.nudTEC_NIVEL_SEGURANCA.Size = New System.Drawing.Size(55, 21)
        Me.nudTEC_NIVEL_SEGURANCA.TabIndex = 124
        Me.nudTEC_NIVEL_SEGURANCA.Value = New Decimal(New Integer() {4, 0, 0, 0})
        '
        'Label71
        '
        Me.Label71.AutoSize = True
        Me.Label71.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label71.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.Label71.Location = New System.Drawing.Point(19, 161)
        Me.Label71.Name = "Label71"
        Me.Label71.Size = New System.Drawing.Size(116, 13)
        Me.Label71.TabIndex = 127
        Me.Label71.Text = "Nível de segurança"
        '
        'nudTEC_TIMEOUT_IDENTIFICACAO
        '
        Me.nudTEC_TIMEOUT_IDENTIFICACAO.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.nudTEC_TIMEOUT_IDENTIFICACAO.Location = New System.Drawing.Point(259, 181)
        Me.nudTEC_TIMEOUT_IDENTIFICACAO.Maximum = New Decimal(New Integer() {10, 0, 0, 0})
        Me.nudTEC_TIMEOUT_IDENTIFICACAO.Name = "nudTEC_TIMEOUT_IDENTIFICACAO"
        Me.nudTEC_TIMEOUT_IDENTIFICACAO.Size = New System.Drawing.Size(55, 21)
        Me.nudTEC_TIMEOUT_IDENTIFICACAO.TabIndex = 125
        '
        'nudTEC_MINIMO_CAPTURA
        '
        Me.nudTEC_MINIMO_CAPTURA.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.nudTEC_MINIMO_CAPTURA.Location = New System.Drawing.Point(259, 84)
        Me.nudTEC_MINIMO_CAPTURA.Maximum = New Decimal(New Integer() {10, 0, 0, 0})
        Me.nudTEC_MINIMO_CAPTURA.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.nudTEC_MINIMO_CAPTURA.Name = "nudTEC_MINIMO_CAPTURA"
        Me.nudTEC_MINIMO_CAPTURA.Size = New System.Drawing.Size(55, 21)
        Me.nudTEC_MINIMO_CAPTURA.TabIndex = 123
        Me.nudTEC_MINIMO_CAPTURA.Value = New Decimal(New Integer() {2, 0, 0, 0})
        '
        'nudTEC_QUALIDADE_MINIMA
        '
        Me.nudTEC_QUALIDADE_MINIMA.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.nudTEC_QUALIDADE_MINIMA.Location = New System.Drawing.Point(259, 57)
        Me.nudTEC_QUALIDADE_MINIMA.Name = "nudTEC_QUALIDADE_MINIMA"
        Me.nudTEC_QUALIDADE_MINIMA.Size = New System.Drawing.Size(55, 21)
        Me.nudTEC_QUALIDADE_MINIMA.TabIndex = 122
        Me.nudTEC_QUALIDADE_MINIMA.Value = New Decimal(New Integer() {70, 0, 0, 0})
        '
        'Label69
        '
        Me.Label69.AutoSize = True
        Me.Label69.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label69.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.Label69.Location = New System.Drawing.Point(19, 189)
        Me.Label69.Name = "Label69"
        Me.Label69.Size = New System.Drawing.Size(146, 13)
        Me.Label69.TabIndex = 121
        Me.Label69.Text = "Timeout de identificação"
        '
        'Label67
        '
        Me.Label67.AutoSize = True
        Me.Label67.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label67.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.Label67.Location = New System.Drawing.Point(19, 91)
        Me.Label67.Name = "Label67"
        Me.Label67.Size = New System.Drawing.Size(174, 13)
        Me.Label67.TabIndex = 120
        Me.Label67.Text = "Mínimo de captura de digitais"
        '
        'Label68
        '
        Me.Label68.AutoSize = True
        Me.Label68.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label68.Location = New System.Drawing.Point(14, 126)
        Me.Label68.Name = "Label68"
        Me.Label68.Size = New System.Drawing.Size(115, 13)
        Me.Label68.TabIndex = 119
        Me.Label68.Text = "Biometria Online"
        '
        'Label70
        '
        Me.Label70.AutoSize = True
        Me.Label70.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label70.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.Label70.Location = New System.Drawing.Point(19, 65)
        Me.Label70.Name = "Label70"
        Me.Label70.Size = New System.Drawing.Size(110, 13)
        Me.Label70.TabIndex = 118
        Me.Label70.Text = "Qualidade mínima"
        '
        'pnlTRIX
        '
        Me.pnlTRIX.BackColor = System.Drawing.Color.White
        Me.pnlTRIX.Controls.Add(Me.chkTRIX_DETECTAR_CENTRO_DEDO)
        Me.pnlTRIX.Controls.Add(Me.nudTRIX_MINIMO_CAPTURA)
        Me.pnlTRIX.Controls.Add(Me.nudTRIX_QUALIDADE_MINIMA)
        Me.pnlTRIX.Controls.Add(Me.Label75)
        Me.pnlTRIX.Controls.Add(Me.Label76)
        Me.pnlTRIX.Controls.Add(Me.Label77)
        Me.pnlTRIX.Location = New System.Drawing.Point(676, 223)
        Me.pnlTRIX.Name = "pnlTRIX"
        Me.pnlTRIX.Size = New System.Drawing.Size(437, 381)
        Me.pnlTRIX.TabIndex = 136
        Me.pnlTRIX.Visible = False
        '
        'chkTRIX_DETECTAR_CENTRO_DEDO
        '
        Me.chkTRIX_DETECTAR_CENTRO_DEDO.AutoSize = True
        Me.chkTRIX_DETECTAR_CENTRO_DEDO.Location = New System.Drawing.Point(22, 117)
        Me.chkTRIX_DETECTAR_CENTRO_DEDO.Name = "chkTRIX_DETECTAR_CENTRO_DEDO"
        Me.chkTRIX_DETECTAR_CENTRO_DEDO.Size = New System.Drawing.Size(165, 17)
        Me.chkTRIX_DETECTAR_CENTRO_DEDO.TabIndex = 127
        Me.chkTRIX_DETECTAR_CENTRO_DEDO.TabStop = False
        Me.chkTRIX_DETECTAR_CENTRO_DEDO.Text = "Detectar centro do dedo"
        Me.chkTRIX_DETECTAR_CENTRO_DEDO.UseVisualStyleBackColor = True
        '
        'nudTRIX_MINIMO_CAPTURA
        '
        Me.nudTRIX_MINIMO_CAPTURA.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.nudTRIX_MINIMO_CAPTURA.Location = New System.Drawing.Point(259, 80)
        Me.nudTRIX_MINIMO_CAPTURA.Maximum = New Decimal(New Integer() {10, 0, 0, 0})
        Me.nudTRIX_MINIMO_CAPTURA.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.nudTRIX_MINIMO_CAPTURA.Name = "nudTRIX_MINIMO_CAPTURA"
        Me.nudTRIX_MINIMO_CAPTURA.Size = New System.Drawing.Size(55, 21)
        Me.nudTRIX_MINIMO_CAPTURA.TabIndex = 123
        Me.nudTRIX_MINIMO_CAPTURA.Value = New Decimal(New Integer() {2, 0, 0, 0})
        '
        'nudTRIX_QUALIDADE_MINIMA
        '
        Me.nudTRIX_QUALIDADE_MINIMA.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.nudTRIX_QUALIDADE_MINIMA.Location = New System.Drawing.Point(259, 53)
        Me.nudTRIX_QUALIDADE_MINIMA.Name = "nudTRIX_QUALIDADE_MINIMA"
        Me.nudTRIX_QUALIDADE_MINIMA.Size = New System.Drawing.Size(55, 21)
        Me.nudTRIX_QUALIDADE_MINIMA.TabIndex = 122
        Me.nudTRIX_QUALIDADE_MINIMA.Value = New Decimal(New Integer() {70, 0, 0, 0})
        '
        'Label75
        '
        Me.Label75.AutoSize = True
        Me.Label75.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label75.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.Label75.Location = New System.Drawing.Point(19, 87)
        Me.Label75.Name = "Label75"
        Me.Label75.Size = New System.Drawing.Size(174, 13)
        Me.Label75.TabIndex = 120
        Me.Label75.Text = "Mínimo de captura de digitais"
        '
        'Label76
        '
        Me.Label76.AutoSize = True
        Me.Label76.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label76.Location = New System.Drawing.Point(19, 24)
        Me.Label76.Name = "Label76"
        Me.Label76.Size = New System.Drawing.Size(154, 13)
        Me.Label76.TabIndex = 119
        Me.Label76.Text = "Cadastro com hamster"
        '
        'Label77
        '
        Me.Label77.AutoSize = True
        Me.Label77.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label77.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.Label77.Location = New System.Drawing.Point(19, 61)
        Me.Label77.Name = "Label77"
        Me.Label77.Size = New System.Drawing.Size(110, 13)
        Me.Label77.TabIndex = 118
        Me.Label77.Text = "Qualidade mínima"
        '
        'pnlVISUALIZADOR_ACESSOS
        '
        Me.pnlVISUALIZADOR_ACESSOS.BackColor = System.Drawing.Color.White
        Me.pnlVISUALIZADOR_ACESSOS.Controls.Add(Me.cboEQUIPAMENTOS)
        Me.pnlVISUALIZADOR_ACESSOS.Controls.Add(Me.Label73)
        Me.pnlVISUALIZADOR_ACESSOS.Controls.Add(Me.chkPERMITEVISUALIZAR)
        Me.pnlVISUALIZADOR_ACESSOS.Controls.Add(Me.Label74)
        Me.pnlVISUALIZADOR_ACESSOS.Location = New System.Drawing.Point(618, 323)
        Me.pnlVISUALIZADOR_ACESSOS.Name = "pnlVISUALIZADOR_ACESSOS"
        Me.pnlVISUALIZADOR_ACESSOS.Size = New System.Drawing.Size(437, 381)
        Me.pnlVISUALIZADOR_ACESSOS.TabIndex = 137
        Me.pnlVISUALIZADOR_ACESSOS.Visible = False
        '
        'cboEQUIPAMENTOS
        '
        Me.cboEQUIPAMENTOS.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Append
        Me.cboEQUIPAMENTOS.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cboEQUIPAMENTOS.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboEQUIPAMENTOS.Enabled = False
        Me.cboEQUIPAMENTOS.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.cboEQUIPAMENTOS.FormattingEnabled = True
        Me.cboEQUIPAMENTOS.Location = New System.Drawing.Point(169, 80)
        Me.cboEQUIPAMENTOS.Name = "cboEQUIPAMENTOS"
        Me.cboEQUIPAMENTOS.Size = New System.Drawing.Size(182, 21)
        Me.cboEQUIPAMENTOS.TabIndex = 136
        '
        'Label73
        '
        Me.Label73.AutoSize = True
        Me.Label73.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label73.Location = New System.Drawing.Point(17, 89)
        Me.Label73.Name = "Label73"
        Me.Label73.Size = New System.Drawing.Size(81, 13)
        Me.Label73.TabIndex = 137
        Me.Label73.Text = "Equipamento"
        '
        'chkPERMITEVISUALIZAR
        '
        Me.chkPERMITEVISUALIZAR.AutoSize = True
        Me.chkPERMITEVISUALIZAR.Location = New System.Drawing.Point(22, 60)
        Me.chkPERMITEVISUALIZAR.Name = "chkPERMITEVISUALIZAR"
        Me.chkPERMITEVISUALIZAR.Size = New System.Drawing.Size(336, 17)
        Me.chkPERMITEVISUALIZAR.TabIndex = 127
        Me.chkPERMITEVISUALIZAR.TabStop = False
        Me.chkPERMITEVISUALIZAR.Text = "Permitir registrar acessos em Visualizador de Acessos"
        Me.chkPERMITEVISUALIZAR.UseVisualStyleBackColor = True
        '
        'Label74
        '
        Me.Label74.AutoSize = True
        Me.Label74.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label74.Location = New System.Drawing.Point(19, 24)
        Me.Label74.Name = "Label74"
        Me.Label74.Size = New System.Drawing.Size(274, 13)
        Me.Label74.TabIndex = 119
        Me.Label74.Text = "Configuração do Visualizador de Acessos"
        '
        'btnHELP
        '
        Me.btnHELP.BackColor = System.Drawing.Color.Transparent
        Me.btnHELP.FlatAppearance.BorderSize = 0
        Me.btnHELP.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(CType(CType(144, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(232, Byte), Integer))
        Me.btnHELP.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(216, Byte), Integer), CType(CType(232, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.btnHELP.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnHELP.Image = My.Resources.Resources.iHELP_P
        Me.btnHELP.Location = New System.Drawing.Point(617, 8)
        Me.btnHELP.Name = "btnHELP"
        Me.btnHELP.Size = New System.Drawing.Size(21, 21)
        Me.btnHELP.TabIndex = 161
        Me.btnHELP.TabStop = False
        Me.ToolTip1.SetToolTip(Me.btnHELP, "Conteúdo de ajuda sobre esta tela")
        Me.btnHELP.UseVisualStyleBackColor = False
        '
        'pnlBIOMETRIA_GALNELIA
        '
        Me.pnlBIOMETRIA_GALNELIA.BackColor = System.Drawing.Color.White
        Me.pnlBIOMETRIA_GALNELIA.Controls.Add(Me.lnkGERENCIADOR_GRIAULE)
        Me.pnlBIOMETRIA_GALNELIA.Controls.Add(Me.lnkREGISTRAR_BIO_GALNELIA)
        Me.pnlBIOMETRIA_GALNELIA.Controls.Add(Me.txtSECBIO_CHAVELICENCA)
        Me.pnlBIOMETRIA_GALNELIA.Controls.Add(Me.Label84)
        Me.pnlBIOMETRIA_GALNELIA.Controls.Add(Me.Label83)
        Me.pnlBIOMETRIA_GALNELIA.Controls.Add(Me.nudSECBIO_ROTACAO_MAXIMA)
        Me.pnlBIOMETRIA_GALNELIA.Controls.Add(Me.Label85)
        Me.pnlBIOMETRIA_GALNELIA.Controls.Add(Me.nudSECBIO_TOLERANCIA)
        Me.pnlBIOMETRIA_GALNELIA.Controls.Add(Me.Label86)
        Me.pnlBIOMETRIA_GALNELIA.Controls.Add(Me.Label87)
        Me.pnlBIOMETRIA_GALNELIA.Controls.Add(Me.chkSECBIO_DESATIVAR_CONFERENCIA)
        Me.pnlBIOMETRIA_GALNELIA.Controls.Add(Me.nudSECBIO_MINIMO_CAPTURAS)
        Me.pnlBIOMETRIA_GALNELIA.Controls.Add(Me.Label88)
        Me.pnlBIOMETRIA_GALNELIA.Controls.Add(Me.cboSECBIO_QUALIDADE_MINIMA)
        Me.pnlBIOMETRIA_GALNELIA.Controls.Add(Me.Label89)
        Me.pnlBIOMETRIA_GALNELIA.Controls.Add(Me.Label90)
        Me.pnlBIOMETRIA_GALNELIA.Location = New System.Drawing.Point(672, 239)
        Me.pnlBIOMETRIA_GALNELIA.Name = "pnlBIOMETRIA_GALNELIA"
        Me.pnlBIOMETRIA_GALNELIA.Size = New System.Drawing.Size(437, 381)
        Me.pnlBIOMETRIA_GALNELIA.TabIndex = 139
        Me.pnlBIOMETRIA_GALNELIA.Visible = False
        '
        'lnkGERENCIADOR_GRIAULE
        '
        Me.lnkGERENCIADOR_GRIAULE.AutoSize = True
        Me.lnkGERENCIADOR_GRIAULE.Location = New System.Drawing.Point(19, 350)
        Me.lnkGERENCIADOR_GRIAULE.Name = "lnkGERENCIADOR_GRIAULE"
        Me.lnkGERENCIADOR_GRIAULE.Size = New System.Drawing.Size(203, 13)
        Me.lnkGERENCIADOR_GRIAULE.TabIndex = 139
        Me.lnkGERENCIADOR_GRIAULE.TabStop = True
        Me.lnkGERENCIADOR_GRIAULE.Text = "Gerenciador avançado de licenças"
        '
        'lnkREGISTRAR_BIO_GALNELIA
        '
        Me.lnkREGISTRAR_BIO_GALNELIA.AutoSize = True
        Me.lnkREGISTRAR_BIO_GALNELIA.Location = New System.Drawing.Point(19, 319)
        Me.lnkREGISTRAR_BIO_GALNELIA.Name = "lnkREGISTRAR_BIO_GALNELIA"
        Me.lnkREGISTRAR_BIO_GALNELIA.Size = New System.Drawing.Size(94, 13)
        Me.lnkREGISTRAR_BIO_GALNELIA.TabIndex = 138
        Me.lnkREGISTRAR_BIO_GALNELIA.TabStop = True
        Me.lnkREGISTRAR_BIO_GALNELIA.Text = "Instalar licença"
        '
        'txtSECBIO_CHAVELICENCA
        '
        Me.txtSECBIO_CHAVELICENCA.AutoTab = True
        Me.txtSECBIO_CHAVELICENCA.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.txtSECBIO_CHAVELICENCA.Location = New System.Drawing.Point(22, 295)
        Me.txtSECBIO_CHAVELICENCA.MaxLength = 300
        Me.txtSECBIO_CHAVELICENCA.Name = "txtSECBIO_CHAVELICENCA"
        Me.txtSECBIO_CHAVELICENCA.Size = New System.Drawing.Size(377, 21)
        Me.txtSECBIO_CHAVELICENCA.TabIndex = 136
        '
        'Label84
        '
        Me.Label84.AutoSize = True
        Me.Label84.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label84.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.Label84.Location = New System.Drawing.Point(19, 276)
        Me.Label84.Name = "Label84"
        Me.Label84.Size = New System.Drawing.Size(105, 13)
        Me.Label84.TabIndex = 135
        Me.Label84.Text = "Chave de licença"
        '
        'Label83
        '
        Me.Label83.AutoSize = True
        Me.Label83.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label83.Location = New System.Drawing.Point(19, 254)
        Me.Label83.Name = "Label83"
        Me.Label83.Size = New System.Drawing.Size(56, 13)
        Me.Label83.TabIndex = 134
        Me.Label83.Text = "Licença"
        '
        'nudSECBIO_ROTACAO_MAXIMA
        '
        Me.nudSECBIO_ROTACAO_MAXIMA.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.nudSECBIO_ROTACAO_MAXIMA.Location = New System.Drawing.Point(238, 200)
        Me.nudSECBIO_ROTACAO_MAXIMA.Maximum = New Decimal(New Integer() {180, 0, 0, 0})
        Me.nudSECBIO_ROTACAO_MAXIMA.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.nudSECBIO_ROTACAO_MAXIMA.Name = "nudSECBIO_ROTACAO_MAXIMA"
        Me.nudSECBIO_ROTACAO_MAXIMA.Size = New System.Drawing.Size(55, 21)
        Me.nudSECBIO_ROTACAO_MAXIMA.TabIndex = 133
        Me.nudSECBIO_ROTACAO_MAXIMA.Value = New Decimal(New Integer() {90, 0, 0, 0})
        '
        'Label85
        '
        Me.Label85.AutoSize = True
        Me.Label85.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label85.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.Label85.Location = New System.Drawing.Point(19, 208)
        Me.Label85.Name = "Label85"
        Me.Label85.Size = New System.Drawing.Size(103, 13)
        Me.Label85.TabIndex = 132
        Me.Label85.Text = "Rotação máxima"
        '
        'nudSECBIO_TOLERANCIA
        '
        Me.nudSECBIO_TOLERANCIA.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.nudSECBIO_TOLERANCIA.Location = New System.Drawing.Point(238, 173)
        Me.nudSECBIO_TOLERANCIA.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.nudSECBIO_TOLERANCIA.Name = "nudSECBIO_TOLERANCIA"
        Me.nudSECBIO_TOLERANCIA.Size = New System.Drawing.Size(55, 21)
        Me.nudSECBIO_TOLERANCIA.TabIndex = 131
        Me.nudSECBIO_TOLERANCIA.Value = New Decimal(New Integer() {70, 0, 0, 0})
        '
        'Label86
        '
        Me.Label86.AutoSize = True
        Me.Label86.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label86.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.Label86.Location = New System.Drawing.Point(19, 181)
        Me.Label86.Name = "Label86"
        Me.Label86.Size = New System.Drawing.Size(65, 13)
        Me.Label86.TabIndex = 130
        Me.Label86.Text = "Tolerância"
        '
        'Label87
        '
        Me.Label87.AutoSize = True
        Me.Label87.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label87.Location = New System.Drawing.Point(19, 154)
        Me.Label87.Name = "Label87"
        Me.Label87.Size = New System.Drawing.Size(80, 13)
        Me.Label87.TabIndex = 129
        Me.Label87.Text = "Verificação"
        '
        'chkSECBIO_DESATIVAR_CONFERENCIA
        '
        Me.chkSECBIO_DESATIVAR_CONFERENCIA.AutoSize = True
        Me.chkSECBIO_DESATIVAR_CONFERENCIA.Location = New System.Drawing.Point(22, 106)
        Me.chkSECBIO_DESATIVAR_CONFERENCIA.Name = "chkSECBIO_DESATIVAR_CONFERENCIA"
        Me.chkSECBIO_DESATIVAR_CONFERENCIA.Size = New System.Drawing.Size(289, 17)
        Me.chkSECBIO_DESATIVAR_CONFERENCIA.TabIndex = 128
        Me.chkSECBIO_DESATIVAR_CONFERENCIA.TabStop = False
        Me.chkSECBIO_DESATIVAR_CONFERENCIA.Text = "Desativar conferência de digitais ao cadastrar"
        Me.chkSECBIO_DESATIVAR_CONFERENCIA.UseVisualStyleBackColor = True
        '
        'nudSECBIO_MINIMO_CAPTURAS
        '
        Me.nudSECBIO_MINIMO_CAPTURAS.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.nudSECBIO_MINIMO_CAPTURAS.Location = New System.Drawing.Point(238, 70)
        Me.nudSECBIO_MINIMO_CAPTURAS.Maximum = New Decimal(New Integer() {10, 0, 0, 0})
        Me.nudSECBIO_MINIMO_CAPTURAS.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.nudSECBIO_MINIMO_CAPTURAS.Name = "nudSECBIO_MINIMO_CAPTURAS"
        Me.nudSECBIO_MINIMO_CAPTURAS.Size = New System.Drawing.Size(55, 21)
        Me.nudSECBIO_MINIMO_CAPTURAS.TabIndex = 125
        Me.nudSECBIO_MINIMO_CAPTURAS.Value = New Decimal(New Integer() {3, 0, 0, 0})
        '
        'Label88
        '
        Me.Label88.AutoSize = True
        Me.Label88.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label88.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.Label88.Location = New System.Drawing.Point(19, 78)
        Me.Label88.Name = "Label88"
        Me.Label88.Size = New System.Drawing.Size(174, 13)
        Me.Label88.TabIndex = 124
        Me.Label88.Text = "Mínimo de captura de digitais"
        '
        'cboSECBIO_QUALIDADE_MINIMA
        '
        Me.cboSECBIO_QUALIDADE_MINIMA.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Append
        Me.cboSECBIO_QUALIDADE_MINIMA.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cboSECBIO_QUALIDADE_MINIMA.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboSECBIO_QUALIDADE_MINIMA.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.cboSECBIO_QUALIDADE_MINIMA.FormattingEnabled = True
        Me.cboSECBIO_QUALIDADE_MINIMA.Location = New System.Drawing.Point(238, 43)
        Me.cboSECBIO_QUALIDADE_MINIMA.MaxLength = 50
        Me.cboSECBIO_QUALIDADE_MINIMA.Name = "cboSECBIO_QUALIDADE_MINIMA"
        Me.cboSECBIO_QUALIDADE_MINIMA.Size = New System.Drawing.Size(119, 21)
        Me.cboSECBIO_QUALIDADE_MINIMA.TabIndex = 122
        '
        'Label89
        '
        Me.Label89.AutoSize = True
        Me.Label89.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label89.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.Label89.Location = New System.Drawing.Point(19, 51)
        Me.Label89.Name = "Label89"
        Me.Label89.Size = New System.Drawing.Size(110, 13)
        Me.Label89.TabIndex = 121
        Me.Label89.Text = "Qualidade mínima"
        '
        'Label90
        '
        Me.Label90.AutoSize = True
        Me.Label90.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label90.Location = New System.Drawing.Point(19, 24)
        Me.Label90.Name = "Label90"
        Me.Label90.Size = New System.Drawing.Size(65, 13)
        Me.Label90.TabIndex = 120
        Me.Label90.Text = "Cadastro"
        '
        'pnlANVIZ
        '
        Me.pnlANVIZ.BackColor = System.Drawing.Color.White
        Me.pnlANVIZ.Controls.Add(Me.nudANVIZ_MIN_DIGITAIS)
        Me.pnlANVIZ.Controls.Add(Me.Label91)
        Me.pnlANVIZ.Controls.Add(Me.Label92)
        Me.pnlANVIZ.Location = New System.Drawing.Point(694, 202)
        Me.pnlANVIZ.Name = "pnlANVIZ"
        Me.pnlANVIZ.Size = New System.Drawing.Size(437, 381)
        Me.pnlANVIZ.TabIndex = 140
        Me.pnlANVIZ.Visible = False
        '
        'nudANVIZ_MIN_DIGITAIS
        '
        Me.nudANVIZ_MIN_DIGITAIS.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.nudANVIZ_MIN_DIGITAIS.Location = New System.Drawing.Point(259, 53)
        Me.nudANVIZ_MIN_DIGITAIS.Maximum = New Decimal(New Integer() {10, 0, 0, 0})
        Me.nudANVIZ_MIN_DIGITAIS.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.nudANVIZ_MIN_DIGITAIS.Name = "nudANVIZ_MIN_DIGITAIS"
        Me.nudANVIZ_MIN_DIGITAIS.Size = New System.Drawing.Size(55, 21)
        Me.nudANVIZ_MIN_DIGITAIS.TabIndex = 122
        Me.nudANVIZ_MIN_DIGITAIS.Value = New Decimal(New Integer() {2, 0, 0, 0})
        '
        'Label91
        '
        Me.Label91.AutoSize = True
        Me.Label91.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label91.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.Label91.Location = New System.Drawing.Point(19, 61)
        Me.Label91.Name = "Label91"
        Me.Label91.Size = New System.Drawing.Size(174, 13)
        Me.Label91.TabIndex = 120
        Me.Label91.Text = "Mínimo de captura de digitais"
        '
        'Label92
        '
        Me.Label92.AutoSize = True
        Me.Label92.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label92.Location = New System.Drawing.Point(19, 24)
        Me.Label92.Name = "Label92"
        Me.Label92.Size = New System.Drawing.Size(154, 13)
        Me.Label92.TabIndex = 119
        Me.Label92.Text = "Cadastro com hamster"
        '
        'nudANVIZMINDIGITAIS
        '
        Me.nudANVIZMINDIGITAIS.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.nudANVIZMINDIGITAIS.Location = New System.Drawing.Point(259, 53)
        Me.nudANVIZMINDIGITAIS.Maximum = New Decimal(New Integer() {10, 0, 0, 0})
        Me.nudANVIZMINDIGITAIS.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.nudANVIZMINDIGITAIS.Name = "nudANVIZMINDIGITAIS"
        Me.nudANVIZMINDIGITAIS.Size = New System.Drawing.Size(55, 20)
        Me.nudANVIZMINDIGITAIS.TabIndex = 122
        Me.nudANVIZMINDIGITAIS.Value = New Decimal(New Integer() {2, 0, 0, 0})
        '
        'pnlCONFIG_AVISOS_VENCIMENTO
        '
        Me.pnlCONFIG_AVISOS_VENCIMENTO.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(246, Byte), Integer))
        Me.pnlCONFIG_AVISOS_VENCIMENTO.Controls.Add(Me.SecPANEL1)
        Me.pnlCONFIG_AVISOS_VENCIMENTO.Controls.Add(Me.btnAVISO_VENCIMENTO_FECHAR)
        Me.pnlCONFIG_AVISOS_VENCIMENTO.Controls.Add(Me.Label64)
        Me.pnlCONFIG_AVISOS_VENCIMENTO.Controls.Add(Me.txtAVISO_VENCIMENTO_TOLERANCIA_MSG_ESPECIFICA)
        Me.pnlCONFIG_AVISOS_VENCIMENTO.Controls.Add(Me.chkAVISO_VENCIMENTO_TOLERANCIA_MSG_ESPECIFICA)
        Me.pnlCONFIG_AVISOS_VENCIMENTO.Controls.Add(Me.chkEXIBIR_AVISO_VENCIMENTO_TOLERANCIA)
        Me.pnlCONFIG_AVISOS_VENCIMENTO.Controls.Add(Me.txtAVISO_VENCIMENTO_ANTES_MSG_ESPECIFICA)
        Me.pnlCONFIG_AVISOS_VENCIMENTO.Controls.Add(Me.chkAVISO_VENCIMENTO_ANTES_MSG_ESPECIFICA)
        Me.pnlCONFIG_AVISOS_VENCIMENTO.Controls.Add(Me.Label63)
        Me.pnlCONFIG_AVISOS_VENCIMENTO.Controls.Add(Me.Label62)
        Me.pnlCONFIG_AVISOS_VENCIMENTO.Controls.Add(Me.txtAVISO_VENCIMENTO_ANTES_DIAS)
        Me.pnlCONFIG_AVISOS_VENCIMENTO.Controls.Add(Me.chkEXIBIR_AVISO_VENCIMENTO_ANTES)
        Me.pnlCONFIG_AVISOS_VENCIMENTO.Controls.Add(Me.Label41)
        Me.pnlCONFIG_AVISOS_VENCIMENTO.Location = New System.Drawing.Point(789, 81)
        Me.pnlCONFIG_AVISOS_VENCIMENTO.Name = "pnlCONFIG_AVISOS_VENCIMENTO"
        Me.pnlCONFIG_AVISOS_VENCIMENTO.Size = New System.Drawing.Size(533, 338)
        Me.pnlCONFIG_AVISOS_VENCIMENTO.TabIndex = 162
        Me.pnlCONFIG_AVISOS_VENCIMENTO.Visible = False
        '
        'SecPANEL1
        '
        Me.SecPANEL1.BackColor = System.Drawing.SystemColors.Info
        Me.SecPANEL1.Controls.Add(Me.Label66)
        Me.SecPANEL1.Location = New System.Drawing.Point(14, 243)
        Me.SecPANEL1.Name = "SecPANEL1"
        Me.SecPANEL1.Padding = New System.Windows.Forms.Padding(5)
        Me.SecPANEL1.Size = New System.Drawing.Size(501, 51)
        Me.SecPANEL1.TabIndex = 132
        '
        'Label66
        '
        Me.Label66.BackColor = System.Drawing.Color.Transparent
        Me.Label66.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label66.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label66.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.Label66.Location = New System.Drawing.Point(5, 5)
        Me.Label66.Name = "Label66"
        Me.Label66.Size = New System.Drawing.Size(491, 41)
        Me.Label66.TabIndex = 123
        Me.Label66.Text = "As mensagens específicas podem ser preenchidas com as tags <data:dd/MM/yyyy> (data" & _
            " de vencimento com formato) e <dias> (dias de diferença entre a data atual e o v" & _
            "encimento)."
        '
        'btnAVISO_VENCIMENTO_FECHAR
        '
        Me.btnAVISO_VENCIMENTO_FECHAR.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnAVISO_VENCIMENTO_FECHAR.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnAVISO_VENCIMENTO_FECHAR.Location = New System.Drawing.Point(431, 305)
        Me.btnAVISO_VENCIMENTO_FECHAR.Name = "btnAVISO_VENCIMENTO_FECHAR"
        Me.btnAVISO_VENCIMENTO_FECHAR.Size = New System.Drawing.Size(84, 20)
        Me.btnAVISO_VENCIMENTO_FECHAR.TabIndex = 7
    End Sub

End Class
