Partial Class frmCONFIG_ESPECIAIS
    Inherits System.Windows.Forms.Form

    'OBSERVAÇÃO: o procedimento a seguir é exigido pelo Windows Form Designer
    'Pode ser modificado usando o Windows Form Designer.  
    'Não o modifique usando o editor de códigos.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart4()
        '
        'btnAVISO_VENCIMENTO_FECHAR
        '
        Me.btnAVISO_VENCIMENTO_FECHAR.Text = "Fechar"
        Me.btnAVISO_VENCIMENTO_FECHAR.UseVisualStyleBackColor = True
        '
        'Label64
        '
        Me.Label64.AutoSize = True
        Me.Label64.Location = New System.Drawing.Point(33, 171)
        Me.Label64.Name = "Label64"
        Me.Label64.Size = New System.Drawing.Size(165, 13)
        Me.Label64.TabIndex = 118
        Me.Label64.Text = "estiver dentro da tolerância"
        '
        'txtAVISO_VENCIMENTO_TOLERANCIA_MSG_ESPECIFICA
        '
        Me.txtAVISO_VENCIMENTO_TOLERANCIA_MSG_ESPECIFICA.AutoTab = True
        Me.txtAVISO_VENCIMENTO_TOLERANCIA_MSG_ESPECIFICA.Enabled = False
        Me.txtAVISO_VENCIMENTO_TOLERANCIA_MSG_ESPECIFICA.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.txtAVISO_VENCIMENTO_TOLERANCIA_MSG_ESPECIFICA.Location = New System.Drawing.Point(221, 191)
        Me.txtAVISO_VENCIMENTO_TOLERANCIA_MSG_ESPECIFICA.MaxLength = 100
        Me.txtAVISO_VENCIMENTO_TOLERANCIA_MSG_ESPECIFICA.Name = "txtAVISO_VENCIMENTO_TOLERANCIA_MSG_ESPECIFICA"
        Me.txtAVISO_VENCIMENTO_TOLERANCIA_MSG_ESPECIFICA.Size = New System.Drawing.Size(294, 21)
        Me.txtAVISO_VENCIMENTO_TOLERANCIA_MSG_ESPECIFICA.TabIndex = 5
        '
        'chkAVISO_VENCIMENTO_TOLERANCIA_MSG_ESPECIFICA
        '
        Me.chkAVISO_VENCIMENTO_TOLERANCIA_MSG_ESPECIFICA.AutoSize = True
        Me.chkAVISO_VENCIMENTO_TOLERANCIA_MSG_ESPECIFICA.Enabled = False
        Me.chkAVISO_VENCIMENTO_TOLERANCIA_MSG_ESPECIFICA.Location = New System.Drawing.Point(36, 195)
        Me.chkAVISO_VENCIMENTO_TOLERANCIA_MSG_ESPECIFICA.Name = "chkAVISO_VENCIMENTO_TOLERANCIA_MSG_ESPECIFICA"
        Me.chkAVISO_VENCIMENTO_TOLERANCIA_MSG_ESPECIFICA.Size = New System.Drawing.Size(179, 17)
        Me.chkAVISO_VENCIMENTO_TOLERANCIA_MSG_ESPECIFICA.TabIndex = 4
        Me.chkAVISO_VENCIMENTO_TOLERANCIA_MSG_ESPECIFICA.TabStop = False
        Me.chkAVISO_VENCIMENTO_TOLERANCIA_MSG_ESPECIFICA.Text = "Usar mensagem específica"
        Me.chkAVISO_VENCIMENTO_TOLERANCIA_MSG_ESPECIFICA.UseVisualStyleBackColor = True
        '
        'chkEXIBIR_AVISO_VENCIMENTO_TOLERANCIA
        '
        Me.chkEXIBIR_AVISO_VENCIMENTO_TOLERANCIA.AutoSize = True
        Me.chkEXIBIR_AVISO_VENCIMENTO_TOLERANCIA.Location = New System.Drawing.Point(16, 151)
        Me.chkEXIBIR_AVISO_VENCIMENTO_TOLERANCIA.Name = "chkEXIBIR_AVISO_VENCIMENTO_TOLERANCIA"
        Me.chkEXIBIR_AVISO_VENCIMENTO_TOLERANCIA.Size = New System.Drawing.Size(489, 17)
        Me.chkEXIBIR_AVISO_VENCIMENTO_TOLERANCIA.TabIndex = 3
        Me.chkEXIBIR_AVISO_VENCIMENTO_TOLERANCIA.TabStop = False
        Me.chkEXIBIR_AVISO_VENCIMENTO_TOLERANCIA.Text = "Exibir mensagem no display dos equipamentos quando vencer uma conta porém"
        Me.chkEXIBIR_AVISO_VENCIMENTO_TOLERANCIA.UseVisualStyleBackColor = True
        '
        'txtAVISO_VENCIMENTO_ANTES_MSG_ESPECIFICA
        '
        Me.txtAVISO_VENCIMENTO_ANTES_MSG_ESPECIFICA.AutoTab = True
        Me.txtAVISO_VENCIMENTO_ANTES_MSG_ESPECIFICA.Enabled = False
        Me.txtAVISO_VENCIMENTO_ANTES_MSG_ESPECIFICA.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.txtAVISO_VENCIMENTO_ANTES_MSG_ESPECIFICA.Location = New System.Drawing.Point(219, 95)
        Me.txtAVISO_VENCIMENTO_ANTES_MSG_ESPECIFICA.MaxLength = 100
        Me.txtAVISO_VENCIMENTO_ANTES_MSG_ESPECIFICA.Name = "txtAVISO_VENCIMENTO_ANTES_MSG_ESPECIFICA"
        Me.txtAVISO_VENCIMENTO_ANTES_MSG_ESPECIFICA.Size = New System.Drawing.Size(296, 21)
        Me.txtAVISO_VENCIMENTO_ANTES_MSG_ESPECIFICA.TabIndex = 2
        '
        'chkAVISO_VENCIMENTO_ANTES_MSG_ESPECIFICA
        '
        Me.chkAVISO_VENCIMENTO_ANTES_MSG_ESPECIFICA.AutoSize = True
        Me.chkAVISO_VENCIMENTO_ANTES_MSG_ESPECIFICA.Enabled = False
        Me.chkAVISO_VENCIMENTO_ANTES_MSG_ESPECIFICA.Location = New System.Drawing.Point(34, 99)
        Me.chkAVISO_VENCIMENTO_ANTES_MSG_ESPECIFICA.Name = "chkAVISO_VENCIMENTO_ANTES_MSG_ESPECIFICA"
        Me.chkAVISO_VENCIMENTO_ANTES_MSG_ESPECIFICA.Size = New System.Drawing.Size(179, 17)
        Me.chkAVISO_VENCIMENTO_ANTES_MSG_ESPECIFICA.TabIndex = 113
        Me.chkAVISO_VENCIMENTO_ANTES_MSG_ESPECIFICA.TabStop = False
        Me.chkAVISO_VENCIMENTO_ANTES_MSG_ESPECIFICA.Text = "Usar mensagem específica"
        Me.chkAVISO_VENCIMENTO_ANTES_MSG_ESPECIFICA.UseVisualStyleBackColor = True
        '
        'Label63
        '
        Me.Label63.AutoSize = True
        Me.Label63.Location = New System.Drawing.Point(394, 53)
        Me.Label63.Name = "Label63"
        Me.Label63.Size = New System.Drawing.Size(83, 13)
        Me.Label63.TabIndex = 112
        Me.Label63.Text = "dias antes do"
        '
        'Label62
        '
        Me.Label62.AutoSize = True
        Me.Label62.Location = New System.Drawing.Point(31, 74)
        Me.Label62.Name = "Label62"
        Me.Label62.Size = New System.Drawing.Size(155, 13)
        Me.Label62.TabIndex = 111
        Me.Label62.Text = "vencimento de uma conta"
        '
        'txtAVISO_VENCIMENTO_ANTES_DIAS
        '
        Me.txtAVISO_VENCIMENTO_ANTES_DIAS.AutoTab = True
        Me.txtAVISO_VENCIMENTO_ANTES_DIAS.Enabled = False
        Me.txtAVISO_VENCIMENTO_ANTES_DIAS.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.txtAVISO_VENCIMENTO_ANTES_DIAS.Location = New System.Drawing.Point(341, 48)
        Me.txtAVISO_VENCIMENTO_ANTES_DIAS.MaxLength = 2
        Me.txtAVISO_VENCIMENTO_ANTES_DIAS.Name = "txtAVISO_VENCIMENTO_ANTES_DIAS"
        Me.txtAVISO_VENCIMENTO_ANTES_DIAS.Size = New System.Drawing.Size(46, 21)
        Me.txtAVISO_VENCIMENTO_ANTES_DIAS.TabIndex = 1
        '
        'chkEXIBIR_AVISO_VENCIMENTO_ANTES
        '
        Me.chkEXIBIR_AVISO_VENCIMENTO_ANTES.AutoSize = True
        Me.chkEXIBIR_AVISO_VENCIMENTO_ANTES.Location = New System.Drawing.Point(14, 52)
        Me.chkEXIBIR_AVISO_VENCIMENTO_ANTES.Name = "chkEXIBIR_AVISO_VENCIMENTO_ANTES"
        Me.chkEXIBIR_AVISO_VENCIMENTO_ANTES.Size = New System.Drawing.Size(295, 17)
        Me.chkEXIBIR_AVISO_VENCIMENTO_ANTES.TabIndex = 0
        Me.chkEXIBIR_AVISO_VENCIMENTO_ANTES.TabStop = False
        Me.chkEXIBIR_AVISO_VENCIMENTO_ANTES.Text = "Exibir mensagem no display dos equipamentos"
        Me.chkEXIBIR_AVISO_VENCIMENTO_ANTES.UseVisualStyleBackColor = True
        '
        'Label41
        '
        Me.Label41.AutoSize = True
        Me.Label41.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label41.Location = New System.Drawing.Point(11, 11)
        Me.Label41.Name = "Label41"
        Me.Label41.Size = New System.Drawing.Size(363, 13)
        Me.Label41.TabIndex = 66
        Me.Label41.Text = "Configurar avisos de vencimentos de contas a receber"
        '
        'Label96
        '
        Me.Label96.AutoSize = True
        Me.Label96.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label96.Location = New System.Drawing.Point(26, 35)
        Me.Label96.Name = "Label96"
        Me.Label96.Size = New System.Drawing.Size(207, 13)
        Me.Label96.TabIndex = 137
        Me.Label96.Text = "Campo de identificação de Recibos"
        '
        'cboIDENTRECIBO
        '
        Me.cboIDENTRECIBO.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Append
        Me.cboIDENTRECIBO.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cboIDENTRECIBO.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboIDENTRECIBO.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.cboIDENTRECIBO.FormattingEnabled = True
        Me.cboIDENTRECIBO.Location = New System.Drawing.Point(239, 27)
        Me.cboIDENTRECIBO.Name = "cboIDENTRECIBO"
        Me.cboIDENTRECIBO.Size = New System.Drawing.Size(161, 21)
        Me.cboIDENTRECIBO.TabIndex = 0
        '
        'chkRECIBO_OCULTAR_DADOS_EMPRESA
        '
        Me.chkRECIBO_OCULTAR_DADOS_EMPRESA.AutoSize = True
        Me.chkRECIBO_OCULTAR_DADOS_EMPRESA.Location = New System.Drawing.Point(29, 66)
        Me.chkRECIBO_OCULTAR_DADOS_EMPRESA.Name = "chkRECIBO_OCULTAR_DADOS_EMPRESA"
        Me.chkRECIBO_OCULTAR_DADOS_EMPRESA.Size = New System.Drawing.Size(258, 17)
        Me.chkRECIBO_OCULTAR_DADOS_EMPRESA.TabIndex = 18
        Me.chkRECIBO_OCULTAR_DADOS_EMPRESA.TabStop = False
        Me.chkRECIBO_OCULTAR_DADOS_EMPRESA.Text = "Ocultar dados da empresa na impressão"
        Me.chkRECIBO_OCULTAR_DADOS_EMPRESA.UseVisualStyleBackColor = True
        '
        'chkRECIBO_OCULTAR_NUMERO
        '
        Me.chkRECIBO_OCULTAR_NUMERO.AutoSize = True
        Me.chkRECIBO_OCULTAR_NUMERO.Location = New System.Drawing.Point(29, 89)
        Me.chkRECIBO_OCULTAR_NUMERO.Name = "chkRECIBO_OCULTAR_NUMERO"
        Me.chkRECIBO_OCULTAR_NUMERO.Size = New System.Drawing.Size(196, 17)
        Me.chkRECIBO_OCULTAR_NUMERO.TabIndex = 18
        Me.chkRECIBO_OCULTAR_NUMERO.TabStop = False
        Me.chkRECIBO_OCULTAR_NUMERO.Text = "Ocultar número na impressão"
        Me.chkRECIBO_OCULTAR_NUMERO.UseVisualStyleBackColor = True
        '
        'chkRECIBO_INCLUIR_OBS
        '
        Me.chkRECIBO_INCLUIR_OBS.AutoSize = True
        Me.chkRECIBO_INCLUIR_OBS.Location = New System.Drawing.Point(29, 112)
        Me.chkRECIBO_INCLUIR_OBS.Name = "chkRECIBO_INCLUIR_OBS"
        Me.chkRECIBO_INCLUIR_OBS.Size = New System.Drawing.Size(266, 17)
        Me.chkRECIBO_INCLUIR_OBS.TabIndex = 18
        Me.chkRECIBO_INCLUIR_OBS.TabStop = False
        Me.chkRECIBO_INCLUIR_OBS.Text = "Incluir observação da conta na impressão"
        Me.chkRECIBO_INCLUIR_OBS.UseVisualStyleBackColor = True
        '
        'pnlRECIBOS
        '
        Me.pnlRECIBOS.BackColor = System.Drawing.Color.White
        Me.pnlRECIBOS.Controls.Add(Me.Label78)
        Me.pnlRECIBOS.Controls.Add(Me.Label57)
        Me.pnlRECIBOS.Controls.Add(Me.lblMOEDA_NOME_PLURAL)
        Me.pnlRECIBOS.Controls.Add(Me.lblMOEDA_NOME_SINGULAR)
        Me.pnlRECIBOS.Controls.Add(Me.lblMOEDA_SIMBOLO)
        Me.pnlRECIBOS.Controls.Add(Me.txtMOEDA_SIMBOLO)
        Me.pnlRECIBOS.Controls.Add(Me.txtMOEDA_NOME_PLURAL)
        Me.pnlRECIBOS.Controls.Add(Me.txtMOEDA_NOME_SINGULAR)
        Me.pnlRECIBOS.Controls.Add(Me.Label101)
        Me.pnlRECIBOS.Controls.Add(Me.Label98)
        Me.pnlRECIBOS.Controls.Add(Me.chkN_IMPRIMIR_RECIBO)
        Me.pnlRECIBOS.Controls.Add(Me.txtCOMANDOCORTE)
        Me.pnlRECIBOS.Controls.Add(Me.cboMODELOIMPRESSORA)
        Me.pnlRECIBOS.Controls.Add(Me.lblCOMANDODECORTE)
        Me.pnlRECIBOS.Controls.Add(Me.lblMODELOIMPRESSORA)
        Me.pnlRECIBOS.Controls.Add(Me.chkRECIBO_INCLUIR_OBS)
        Me.pnlRECIBOS.Controls.Add(Me.chkRECIBO_OCULTAR_NUMERO)
        Me.pnlRECIBOS.Controls.Add(Me.chkRECIBO_OCULTAR_DADOS_EMPRESA)
        Me.pnlRECIBOS.Controls.Add(Me.cboIDENTRECIBO)
        Me.pnlRECIBOS.Controls.Add(Me.Label96)
        Me.pnlRECIBOS.Location = New System.Drawing.Point(743, 126)
        Me.pnlRECIBOS.Name = "pnlRECIBOS"
        Me.pnlRECIBOS.Size = New System.Drawing.Size(437, 381)
        Me.pnlRECIBOS.TabIndex = 78
        Me.pnlRECIBOS.Visible = False
        '
        'Label78
        '
        Me.Label78.AutoSize = True
        Me.Label78.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label78.Location = New System.Drawing.Point(26, 249)
        Me.Label78.Name = "Label78"
        Me.Label78.Size = New System.Drawing.Size(166, 13)
        Me.Label78.TabIndex = 154
        Me.Label78.Text = "Configurações de Moeda"
        '
        'Label57
        '
        Me.Label57.AutoSize = True
        Me.Label57.Location = New System.Drawing.Point(26, 277)
        Me.Label57.Name = "Label57"
        Me.Label57.Size = New System.Drawing.Size(53, 13)
        Me.Label57.TabIndex = 153
        Me.Label57.Text = "Símbolo"
        '
        'lblMOEDA_NOME_PLURAL
        '
        Me.lblMOEDA_NOME_PLURAL.AutoSize = True
        Me.lblMOEDA_NOME_PLURAL.Location = New System.Drawing.Point(329, 328)
        Me.lblMOEDA_NOME_PLURAL.Name = "lblMOEDA_NOME_PLURAL"
        Me.lblMOEDA_NOME_PLURAL.Size = New System.Drawing.Size(81, 13)
        Me.lblMOEDA_NOME_PLURAL.TabIndex = 150
        Me.lblMOEDA_NOME_PLURAL.Text = "#NomePlural"
        '
        'lblMOEDA_NOME_SINGULAR
        '
        Me.lblMOEDA_NOME_SINGULAR.AutoSize = True
        Me.lblMOEDA_NOME_SINGULAR.Location = New System.Drawing.Point(329, 301)
        Me.lblMOEDA_NOME_SINGULAR.Name = "lblMOEDA_NOME_SINGULAR"
        Me.lblMOEDA_NOME_SINGULAR.Size = New System.Drawing.Size(96, 13)
        Me.lblMOEDA_NOME_SINGULAR.TabIndex = 151
        Me.lblMOEDA_NOME_SINGULAR.Text = "#NomeSingular"
        '
        'lblMOEDA_SIMBOLO
        '
        Me.lblMOEDA_SIMBOLO.AutoSize = True
        Me.lblMOEDA_SIMBOLO.Location = New System.Drawing.Point(239, 274)
        Me.lblMOEDA_SIMBOLO.Name = "lblMOEDA_SIMBOLO"
        Me.lblMOEDA_SIMBOLO.Size = New System.Drawing.Size(99, 13)
        Me.lblMOEDA_SIMBOLO.TabIndex = 152
        Me.lblMOEDA_SIMBOLO.Text = "#MoedaSimbolo"
        '
        'txtMOEDA_SIMBOLO
        '
        Me.txtMOEDA_SIMBOLO.AutoTab = True
        Me.txtMOEDA_SIMBOLO.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.txtMOEDA_SIMBOLO.Location = New System.Drawing.Point(163, 271)
        Me.txtMOEDA_SIMBOLO.MaxLength = 5
        Me.txtMOEDA_SIMBOLO.Name = "txtMOEDA_SIMBOLO"
        Me.txtMOEDA_SIMBOLO.Size = New System.Drawing.Size(70, 21)
        Me.txtMOEDA_SIMBOLO.TabIndex = 3
        '
        'txtMOEDA_NOME_PLURAL
        '
        Me.txtMOEDA_NOME_PLURAL.AutoTab = True
        Me.txtMOEDA_NOME_PLURAL.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.txtMOEDA_NOME_PLURAL.Location = New System.Drawing.Point(163, 325)
        Me.txtMOEDA_NOME_PLURAL.MaxLength = 20
        Me.txtMOEDA_NOME_PLURAL.Name = "txtMOEDA_NOME_PLURAL"
        Me.txtMOEDA_NOME_PLURAL.Size = New System.Drawing.Size(160, 21)
        Me.txtMOEDA_NOME_PLURAL.TabIndex = 5
        '
        'txtMOEDA_NOME_SINGULAR
        '
        Me.txtMOEDA_NOME_SINGULAR.AutoTab = True
        Me.txtMOEDA_NOME_SINGULAR.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.txtMOEDA_NOME_SINGULAR.Location = New System.Drawing.Point(163, 298)
        Me.txtMOEDA_NOME_SINGULAR.MaxLength = 20
        Me.txtMOEDA_NOME_SINGULAR.Name = "txtMOEDA_NOME_SINGULAR"
        Me.txtMOEDA_NOME_SINGULAR.Size = New System.Drawing.Size(160, 21)
        Me.txtMOEDA_NOME_SINGULAR.TabIndex = 4
        '
        'Label101
        '
        Me.Label101.AutoSize = True
        Me.Label101.Location = New System.Drawing.Point(26, 333)
        Me.Label101.Name = "Label101"
        Me.Label101.Size = New System.Drawing.Size(85, 13)
        Me.Label101.TabIndex = 148
        Me.Label101.Text = "Nome - Plural"
        '
        'Label98
        '
        Me.Label98.AutoSize = True
        Me.Label98.Location = New System.Drawing.Point(26, 306)
        Me.Label98.Name = "Label98"
        Me.Label98.Size = New System.Drawing.Size(100, 13)
        Me.Label98.TabIndex = 149
        Me.Label98.Text = "Nome - Singular"
        '
        'chkN_IMPRIMIR_RECIBO
        '
        Me.chkN_IMPRIMIR_RECIBO.AutoSize = True
        Me.chkN_IMPRIMIR_RECIBO.Location = New System.Drawing.Point(29, 209)
        Me.chkN_IMPRIMIR_RECIBO.Name = "chkN_IMPRIMIR_RECIBO"
        Me.chkN_IMPRIMIR_RECIBO.Size = New System.Drawing.Size(324, 17)
        Me.chkN_IMPRIMIR_RECIBO.TabIndex = 142
        Me.chkN_IMPRIMIR_RECIBO.TabStop = False
        Me.chkN_IMPRIMIR_RECIBO.Text = "Não imprimir recibos automaticamente em Estações"
        Me.chkN_IMPRIMIR_RECIBO.UseVisualStyleBackColor = True
        '
        'txtCOMANDOCORTE
        '
        Me.txtCOMANDOCORTE.AutoTab = True
        Me.txtCOMANDOCORTE.Enabled = False
        Me.txtCOMANDOCORTE.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.txtCOMANDOCORTE.Location = New System.Drawing.Point(241, 169)
        Me.txtCOMANDOCORTE.MaxLength = 250
        Me.txtCOMANDOCORTE.Name = "txtCOMANDOCORTE"
        Me.txtCOMANDOCORTE.Size = New System.Drawing.Size(160, 21)
        Me.txtCOMANDOCORTE.TabIndex = 2
        '
        'cboMODELOIMPRESSORA
        '
        Me.cboMODELOIMPRESSORA.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Append
        Me.cboMODELOIMPRESSORA.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cboMODELOIMPRESSORA.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboMODELOIMPRESSORA.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.cboMODELOIMPRESSORA.FormattingEnabled = True
        Me.cboMODELOIMPRESSORA.Location = New System.Drawing.Point(241, 138)
        Me.cboMODELOIMPRESSORA.Name = "cboMODELOIMPRESSORA"
        Me.cboMODELOIMPRESSORA.Size = New System.Drawing.Size(161, 21)
        Me.cboMODELOIMPRESSORA.TabIndex = 1
        '
        'lblCOMANDODECORTE
        '
        Me.lblCOMANDODECORTE.AutoSize = True
        Me.lblCOMANDODECORTE.Location = New System.Drawing.Point(26, 177)
        Me.lblCOMANDODECORTE.Name = "lblCOMANDODECORTE"
        Me.lblCOMANDODECORTE.Size = New System.Drawing.Size(116, 13)
        Me.lblCOMANDODECORTE.TabIndex = 139
        Me.lblCOMANDODECORTE.Text = "Comando de Corte"
        '
        'lblMODELOIMPRESSORA
        '
        Me.lblMODELOIMPRESSORA.AutoSize = True
        Me.lblMODELOIMPRESSORA.Location = New System.Drawing.Point(26, 146)
        Me.lblMODELOIMPRESSORA.Name = "lblMODELOIMPRESSORA"
        Me.lblMODELOIMPRESSORA.Size = New System.Drawing.Size(117, 13)
        Me.lblMODELOIMPRESSORA.TabIndex = 138
        Me.lblMODELOIMPRESSORA.Text = "Modelo Impressora"
        '
        'Label103
        '
        Me.Label103.AutoSize = True
        Me.Label103.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label103.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.Label103.Location = New System.Drawing.Point(19, 61)
        Me.Label103.Name = "Label103"
        Me.Label103.Size = New System.Drawing.Size(110, 13)
        Me.Label103.TabIndex = 118
        Me.Label103.Text = "Qualidade mínima"
        '
        'Label102
        '
        Me.Label102.AutoSize = True
        Me.Label102.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label102.Location = New System.Drawing.Point(19, 24)
        Me.Label102.Name = "Label102"
        Me.Label102.Size = New System.Drawing.Size(154, 13)
        Me.Label102.TabIndex = 119
        Me.Label102.Text = "Cadastro com hamster"
        '
        'pnlVIRDI
        '
        Me.pnlVIRDI.BackColor = System.Drawing.Color.White
        Me.pnlVIRDI.Controls.Add(Me.nudVIRDI_MINIMO_CAPTURA)
        Me.pnlVIRDI.Controls.Add(Me.nudVIRDI_NIVEL_SEGURANCA_CADASTRO)
        Me.pnlVIRDI.Controls.Add(Me.Label97)
        Me.pnlVIRDI.Controls.Add(Me.Label99)
        Me.pnlVIRDI.Controls.Add(Me.Label100)
        Me.pnlVIRDI.Location = New System.Drawing.Point(825, 50)
        Me.pnlVIRDI.Name = "pnlVIRDI"
        Me.pnlVIRDI.Size = New System.Drawing.Size(437, 381)
        Me.pnlVIRDI.TabIndex = 163
        Me.pnlVIRDI.Visible = False
        '
        'nudVIRDI_MINIMO_CAPTURA
        '
        Me.nudVIRDI_MINIMO_CAPTURA.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.nudVIRDI_MINIMO_CAPTURA.Location = New System.Drawing.Point(259, 80)
        Me.nudVIRDI_MINIMO_CAPTURA.Maximum = New Decimal(New Integer() {5, 0, 0, 0})
        Me.nudVIRDI_MINIMO_CAPTURA.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.nudVIRDI_MINIMO_CAPTURA.Name = "nudVIRDI_MINIMO_CAPTURA"
        Me.nudVIRDI_MINIMO_CAPTURA.Size = New System.Drawing.Size(55, 21)
        Me.nudVIRDI_MINIMO_CAPTURA.TabIndex = 123
        Me.nudVIRDI_MINIMO_CAPTURA.Value = New Decimal(New Integer() {2, 0, 0, 0})
        '
        'nudVIRDI_NIVEL_SEGURANCA_CADASTRO
        '
        Me.nudVIRDI_NIVEL_SEGURANCA_CADASTRO.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.nudVIRDI_NIVEL_SEGURANCA_CADASTRO.Location = New System.Drawing.Point(259, 53)
        Me.nudVIRDI_NIVEL_SEGURANCA_CADASTRO.Maximum = New Decimal(New Integer() {9, 0, 0, 0})
        Me.nudVIRDI_NIVEL_SEGURANCA_CADASTRO.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.nudVIRDI_NIVEL_SEGURANCA_CADASTRO.Name = "nudVIRDI_NIVEL_SEGURANCA_CADASTRO"
        Me.nudVIRDI_NIVEL_SEGURANCA_CADASTRO.Size = New System.Drawing.Size(55, 21)
        Me.nudVIRDI_NIVEL_SEGURANCA_CADASTRO.TabIndex = 122
        Me.nudVIRDI_NIVEL_SEGURANCA_CADASTRO.Value = New Decimal(New Integer() {5, 0, 0, 0})
        '
        'Label97
        '
        Me.Label97.AutoSize = True
        Me.Label97.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label97.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.Label97.Location = New System.Drawing.Point(19, 87)
        Me.Label97.Name = "Label97"
        Me.Label97.Size = New System.Drawing.Size(174, 13)
        Me.Label97.TabIndex = 120
        Me.Label97.Text = "Mínimo de captura de digitais"
        '
        'Label99
        '
        Me.Label99.AutoSize = True
        Me.Label99.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label99.Location = New System.Drawing.Point(19, 24)
        Me.Label99.Name = "Label99"
        Me.Label99.Size = New System.Drawing.Size(154, 13)
        Me.Label99.TabIndex = 119
        Me.Label99.Text = "Cadastro com hamster"
        '
        'Label100
        '
        Me.Label100.AutoSize = True
        Me.Label100.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label100.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.Label100.Location = New System.Drawing.Point(19, 61)
        Me.Label100.Name = "Label100"
        Me.Label100.Size = New System.Drawing.Size(199, 13)
        Me.Label100.TabIndex = 118
        Me.Label100.Text = "Nível de segurança para cadastro"
        '
        'pnlTICKETS
        '
        Me.pnlTICKETS.BackColor = System.Drawing.Color.White
        Me.pnlTICKETS.Controls.Add(Me.lblTEMPOMAXIMOMINUTOS)
        Me.pnlTICKETS.Controls.Add(Me.Label56)
        Me.pnlTICKETS.Controls.Add(Me.txtMULTA)
        Me.pnlTICKETS.Controls.Add(Me.chkALTERAR_VALOR_MULTA)
        Me.pnlTICKETS.Controls.Add(Me.Label31)
        Me.pnlTICKETS.Controls.Add(Me.chkREVALIDAR_TICKET_VENCIDO)
        Me.pnlTICKETS.Controls.Add(Me.txtTEMPOMAXIMOSAIDATICKET)
        Me.pnlTICKETS.Controls.Add(Me.lblTEMPOMAXIMOSAIDA)
        Me.pnlTICKETS.Location = New System.Drawing.Point(921, 12)
        Me.pnlTICKETS.Name = "pnlTICKETS"
        Me.pnlTICKETS.Size = New System.Drawing.Size(437, 381)
        Me.pnlTICKETS.TabIndex = 65
        Me.pnlTICKETS.Visible = False
        '
        'lblTEMPOMAXIMOMINUTOS
        '
        Me.lblTEMPOMAXIMOMINUTOS.AutoSize = True
        Me.lblTEMPOMAXIMOMINUTOS.Location = New System.Drawing.Point(383, 33)
        Me.lblTEMPOMAXIMOMINUTOS.Name = "lblTEMPOMAXIMOMINUTOS"
        Me.lblTEMPOMAXIMOMINUTOS.Size = New System.Drawing.Size(52, 13)
        Me.lblTEMPOMAXIMOMINUTOS.TabIndex = 172
        Me.lblTEMPOMAXIMOMINUTOS.Text = "minutos"
        '
        'Label56
        '
        Me.Label56.AutoSize = True
        Me.Label56.Location = New System.Drawing.Point(151, 96)
        Me.Label56.Name = "Label56"
        Me.Label56.Size = New System.Drawing.Size(35, 13)
        Me.Label56.TabIndex = 171
        Me.Label56.Text = "reais"
        '
        'txtMULTA
        '
        Me.txtMULTA.AutoTab = True
        Me.txtMULTA.Enabled = False
        Me.txtMULTA.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.txtMULTA.Location = New System.Drawing.Point(88, 93)
        Me.txtMULTA.MaxLength = 6
        Me.txtMULTA.Name = "txtMULTA"
        Me.txtMULTA.Size = New System.Drawing.Size(53, 21)
        Me.txtMULTA.TabIndex = 168
        Me.txtMULTA.Text = "15,00"
        '
        'chkALTERAR_VALOR_MULTA
        '
        Me.chkALTERAR_VALOR_MULTA.AutoSize = True
        Me.chkALTERAR_VALOR_MULTA.Enabled = False
        Me.chkALTERAR_VALOR_MULTA.Location = New System.Drawing.Point(45, 129)
        Me.chkALTERAR_VALOR_MULTA.Name = "chkALTERAR_VALOR_MULTA"
        Me.chkALTERAR_VALOR_MULTA.Size = New System.Drawing.Size(246, 17)
        Me.chkALTERAR_VALOR_MULTA.TabIndex = 170
        Me.chkALTERAR_VALOR_MULTA.TabStop = False
        Me.chkALTERAR_VALOR_MULTA.Text = "Permitir usuário alterar valor da multa"
        Me.chkALTERAR_VALOR_MULTA.UseVisualStyleBackColor = True
        '
        'Label31
        '
        Me.Label31.AutoSize = True
        Me.Label31.Location = New System.Drawing.Point(42, 96)
        Me.Label31.Name = "Label31"
        Me.Label31.Size = New System.Drawing.Size(37, 13)
        Me.Label31.TabIndex = 169
        Me.Label31.Text = "Multa"
        '
        'chkREVALIDAR_TICKET_VENCIDO
        '
        Me.chkREVALIDAR_TICKET_VENCIDO.AutoSize = True
        Me.chkREVALIDAR_TICKET_VENCIDO.Location = New System.Drawing.Point(14, 69)
        Me.chkREVALIDAR_TICKET_VENCIDO.Name = "chkREVALIDAR_TICKET_VENCIDO"
        Me.chkREVALIDAR_TICKET_VENCIDO.Size = New System.Drawing.Size(209, 17)
        Me.chkREVALIDAR_TICKET_VENCIDO.TabIndex = 167
        Me.chkREVALIDAR_TICKET_VENCIDO.TabStop = False
        Me.chkREVALIDAR_TICKET_VENCIDO.Text = "Permitir revalidar ticket vencido"
        Me.chkREVALIDAR_TICKET_VENCIDO.UseVisualStyleBackColor = True
        '
        'txtTEMPOMAXIMOSAIDATICKET
        '
        Me.txtTEMPOMAXIMOSAIDATICKET.AutoTab = True
        Me.txtTEMPOMAXIMOSAIDATICKET.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.txtTEMPOMAXIMOSAIDATICKET.Location = New System.Drawing.Point(341, 26)
        Me.txtTEMPOMAXIMOSAIDATICKET.MaxLength = 3
        Me.txtTEMPOMAXIMOSAIDATICKET.Name = "txtTEMPOMAXIMOSAIDATICKET"
        Me.txtTEMPOMAXIMOSAIDATICKET.Size = New System.Drawing.Size(36, 21)
        Me.txtTEMPOMAXIMOSAIDATICKET.TabIndex = 166
        '
        'lblTEMPOMAXIMOSAIDA
        '
        Me.lblTEMPOMAXIMOSAIDA.AutoSize = True
        Me.lblTEMPOMAXIMOSAIDA.Location = New System.Drawing.Point(11, 33)
        Me.lblTEMPOMAXIMOSAIDA.Name = "lblTEMPOMAXIMOSAIDA"
        Me.lblTEMPOMAXIMOSAIDA.Size = New System.Drawing.Size(311, 13)
        Me.lblTEMPOMAXIMOSAIDA.TabIndex = 165
        Me.lblTEMPOMAXIMOSAIDA.Text = "Tempo máximo para saída após pagamento do ticket"
        '
        'pnlVETRONIC
        '
        Me.pnlVETRONIC.BackColor = System.Drawing.Color.White
        Me.pnlVETRONIC.Controls.Add(Me.chkVETRONIC_ROTACIONAR_BIOMETRIA_CAPTURADA)
        Me.pnlVETRONIC.Controls.Add(Me.nudVETRONIC_QUALIDADE_MINIMA)
        Me.pnlVETRONIC.Controls.Add(Me.Label102)
        Me.pnlVETRONIC.Controls.Add(Me.Label103)
        Me.pnlVETRONIC.Location = New System.Drawing.Point(201, 35)
        Me.pnlVETRONIC.Name = "pnlVETRONIC"
        Me.pnlVETRONIC.Size = New System.Drawing.Size(437, 381)
        Me.pnlVETRONIC.TabIndex = 164
        Me.pnlVETRONIC.Visible = False
        '
        'chkVETRONIC_ROTACIONAR_BIOMETRIA_CAPTURADA
        '
        Me.chkVETRONIC_ROTACIONAR_BIOMETRIA_CAPTURADA.AutoSize = True
        Me.chkVETRONIC_ROTACIONAR_BIOMETRIA_CAPTURADA.Location = New System.Drawing.Point(22, 91)
        Me.chkVETRONIC_ROTACIONAR_BIOMETRIA_CAPTURADA.Name = "chkVETRONIC_ROTACIONAR_BIOMETRIA_CAPTURADA"
        Me.chkVETRONIC_ROTACIONAR_BIOMETRIA_CAPTURADA.Size = New System.Drawing.Size(206, 17)
        Me.chkVETRONIC_ROTACIONAR_BIOMETRIA_CAPTURADA.TabIndex = 127
        Me.chkVETRONIC_ROTACIONAR_BIOMETRIA_CAPTURADA.TabStop = False
        Me.chkVETRONIC_ROTACIONAR_BIOMETRIA_CAPTURADA.Text = "Rotacionar biometria capturada"
        Me.chkVETRONIC_ROTACIONAR_BIOMETRIA_CAPTURADA.UseVisualStyleBackColor = True
        '
        'nudVETRONIC_QUALIDADE_MINIMA
        '
        Me.nudVETRONIC_QUALIDADE_MINIMA.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.nudVETRONIC_QUALIDADE_MINIMA.Location = New System.Drawing.Point(259, 53)
        Me.nudVETRONIC_QUALIDADE_MINIMA.Name = "nudVETRONIC_QUALIDADE_MINIMA"
        Me.nudVETRONIC_QUALIDADE_MINIMA.Size = New System.Drawing.Size(55, 21)
        Me.nudVETRONIC_QUALIDADE_MINIMA.TabIndex = 122
        Me.nudVETRONIC_QUALIDADE_MINIMA.Value = New Decimal(New Integer() {70, 0, 0, 0})
        '
        'pnlTRIX_ZK
        '
        Me.pnlTRIX_ZK.BackColor = System.Drawing.Color.White
        Me.pnlTRIX_ZK.Controls.Add(Me.lblSERVIDOR_SPEEDFACE_GREENLABEL)
        Me.pnlTRIX_ZK.Controls.Add(Me.lnkPORTA_SERVIDOR_ZKPUSH)
        Me.pnlTRIX_ZK.Controls.Add(Me.txtPORTA_SERVIDOR_ZKPUSH)
        Me.pnlTRIX_ZK.Controls.Add(Me.lblPORTA_SERVIDOR_ZKPUSH)
        Me.pnlTRIX_ZK.Controls.Add(Me.nudTRIX_ZK_MINIMO_CAPTURA)
        Me.pnlTRIX_ZK.Controls.Add(Me.nudTRIX_ZK_QUALIDADE_MINIMA)
        Me.pnlTRIX_ZK.Controls.Add(Me.Label104)
        Me.pnlTRIX_ZK.Controls.Add(Me.Label105)
        Me.pnlTRIX_ZK.Controls.Add(Me.Label106)
        Me.pnlTRIX_ZK.Location = New System.Drawing.Point(752, 109)
        Me.pnlTRIX_ZK.Name = "pnlTRIX_ZK"
        Me.pnlTRIX_ZK.Size = New System.Drawing.Size(437, 381)
        Me.pnlTRIX_ZK.TabIndex = 165
        Me.pnlTRIX_ZK.Visible = False
        '
        'lblSERVIDOR_SPEEDFACE_GREENLABEL
        '
        Me.lblSERVIDOR_SPEEDFACE_GREENLABEL.AutoSize = True
        Me.lblSERVIDOR_SPEEDFACE_GREENLABEL.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSERVIDOR_SPEEDFACE_GREENLABEL.Location = New System.Drawing.Point(19, 130)
        Me.lblSERVIDOR_SPEEDFACE_GREENLABEL.Name = "lblSERVIDOR_SPEEDFACE_GREENLABEL"
        Me.lblSERVIDOR_SPEEDFACE_GREENLABEL.Size = New System.Drawing.Size(312, 13)
        Me.lblSERVIDOR_SPEEDFACE_GREENLABEL.TabIndex = 173
        Me.lblSERVIDOR_SPEEDFACE_GREENLABEL.Text = "Servidor SpeedFace e Linha InBIO Green Label"
        '
        'lnkPORTA_SERVIDOR_ZKPUSH
        '
        Me.lnkPORTA_SERVIDOR_ZKPUSH.AutoSize = True
        Me.lnkPORTA_SERVIDOR_ZKPUSH.Location = New System.Drawing.Point(19, 192)
        Me.lnkPORTA_SERVIDOR_ZKPUSH.Name = "lnkPORTA_SERVIDOR_ZKPUSH"
        Me.lnkPORTA_SERVIDOR_ZKPUSH.Size = New System.Drawing.Size(176, 13)
        Me.lnkPORTA_SERVIDOR_ZKPUSH.TabIndex = 171
        Me.lnkPORTA_SERVIDOR_ZKPUSH.TabStop = True
        Me.lnkPORTA_SERVIDOR_ZKPUSH.Text = "Adicionar exceção ao Firewall"
        '
        'txtPORTA_SERVIDOR_ZKPUSH
        '
        Me.txtPORTA_SERVIDOR_ZKPUSH.AutoTab = True
        Me.txtPORTA_SERVIDOR_ZKPUSH.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtPORTA_SERVIDOR_ZKPUSH.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.txtPORTA_SERVIDOR_ZKPUSH.Location = New System.Drawing.Point(177, 165)
        Me.txtPORTA_SERVIDOR_ZKPUSH.MaxLength = 5
        Me.txtPORTA_SERVIDOR_ZKPUSH.Name = "txtPORTA_SERVIDOR_ZKPUSH"
        Me.txtPORTA_SERVIDOR_ZKPUSH.Size = New System.Drawing.Size(62, 21)
        Me.txtPORTA_SERVIDOR_ZKPUSH.TabIndex = 170
        '
        'lblPORTA_SERVIDOR_ZKPUSH
        '
        Me.lblPORTA_SERVIDOR_ZKPUSH.AutoSize = True
        Me.lblPORTA_SERVIDOR_ZKPUSH.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPORTA_SERVIDOR_ZKPUSH.Location = New System.Drawing.Point(19, 169)
        Me.lblPORTA_SERVIDOR_ZKPUSH.Name = "lblPORTA_SERVIDOR_ZKPUSH"
        Me.lblPORTA_SERVIDOR_ZKPUSH.Size = New System.Drawing.Size(108, 13)
        Me.lblPORTA_SERVIDOR_ZKPUSH.TabIndex = 172
        Me.lblPORTA_SERVIDOR_ZKPUSH.Text = "Porta do Servidor"
        '
        'nudTRIX_ZK_MINIMO_CAPTURA
        '
        Me.nudTRIX_ZK_MINIMO_CAPTURA.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.nudTRIX_ZK_MINIMO_CAPTURA.Location = New System.Drawing.Point(259, 80)
        Me.nudTRIX_ZK_MINIMO_CAPTURA.Maximum = New Decimal(New Integer() {10, 0, 0, 0})
        Me.nudTRIX_ZK_MINIMO_CAPTURA.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.nudTRIX_ZK_MINIMO_CAPTURA.Name = "nudTRIX_ZK_MINIMO_CAPTURA"
        Me.nudTRIX_ZK_MINIMO_CAPTURA.Size = New System.Drawing.Size(55, 21)
        Me.nudTRIX_ZK_MINIMO_CAPTURA.TabIndex = 123
        Me.nudTRIX_ZK_MINIMO_CAPTURA.Value = New Decimal(New Integer() {2, 0, 0, 0})
        '
        'nudTRIX_ZK_QUALIDADE_MINIMA
        '
        Me.nudTRIX_ZK_QUALIDADE_MINIMA.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.nudTRIX_ZK_QUALIDADE_MINIMA.Location = New System.Drawing.Point(259, 53)
        Me.nudTRIX_ZK_QUALIDADE_MINIMA.Name = "nudTRIX_ZK_QUALIDADE_MINIMA"
        Me.nudTRIX_ZK_QUALIDADE_MINIMA.Size = New System.Drawing.Size(55, 21)
        Me.nudTRIX_ZK_QUALIDADE_MINIMA.TabIndex = 122
        Me.nudTRIX_ZK_QUALIDADE_MINIMA.Value = New Decimal(New Integer() {70, 0, 0, 0})
        '
        'Label104
        '
        Me.Label104.AutoSize = True
        Me.Label104.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label104.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.Label104.Location = New System.Drawing.Point(19, 87)
        Me.Label104.Name = "Label104"
        Me.Label104.Size = New System.Drawing.Size(174, 13)
        Me.Label104.TabIndex = 120
        Me.Label104.Text = "Mínimo de captura de digitais"
        '
        'Label105
        '
        Me.Label105.AutoSize = True
        Me.Label105.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label105.Location = New System.Drawing.Point(19, 24)
        Me.Label105.Name = "Label105"
        Me.Label105.Size = New System.Drawing.Size(154, 13)
        Me.Label105.TabIndex = 119
        Me.Label105.Text = "Cadastro com hamster"
        '
        'Label106
        '
        Me.Label106.AutoSize = True
        Me.Label106.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label106.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.Label106.Location = New System.Drawing.Point(19, 61)
        Me.Label106.Name = "Label106"
        Me.Label106.Size = New System.Drawing.Size(110, 13)
        Me.Label106.TabIndex = 118
        Me.Label106.Text = "Qualidade mínima"
        '
        'pnlLIBERACOES_CATRACAS
        '
        Me.pnlLIBERACOES_CATRACAS.BackColor = System.Drawing.Color.White
        Me.pnlLIBERACOES_CATRACAS.Controls.Add(Me.chkGRAVAR_ACESSO_LIBERACAO_PESSOA)
        Me.pnlLIBERACOES_CATRACAS.Controls.Add(Me.chkNAO_PERMITIR_LIB_PES_BLOQ)
        Me.pnlLIBERACOES_CATRACAS.Location = New System.Drawing.Point(746, 36)
        Me.pnlLIBERACOES_CATRACAS.Name = "pnlLIBERACOES_CATRACAS"
        Me.pnlLIBERACOES_CATRACAS.Size = New System.Drawing.Size(437, 381)
        Me.pnlLIBERACOES_CATRACAS.TabIndex = 166
        Me.pnlLIBERACOES_CATRACAS.Visible = False
        '
        'chkGRAVAR_ACESSO_LIBERACAO_PESSOA
        '
        Me.chkGRAVAR_ACESSO_LIBERACAO_PESSOA.AutoSize = True
        Me.chkGRAVAR_ACESSO_LIBERACAO_PESSOA.Location = New System.Drawing.Point(23, 58)
        Me.chkGRAVAR_ACESSO_LIBERACAO_PESSOA.Name = "chkGRAVAR_ACESSO_LIBERACAO_PESSOA"
        Me.chkGRAVAR_ACESSO_LIBERACAO_PESSOA.Size = New System.Drawing.Size(331, 17)
        Me.chkGRAVAR_ACESSO_LIBERACAO_PESSOA.TabIndex = 125
        Me.chkGRAVAR_ACESSO_LIBERACAO_PESSOA.TabStop = False
        Me.chkGRAVAR_ACESSO_LIBERACAO_PESSOA.Text = "Gravar acesso ao realizar liberação com uma pessoa"
        Me.chkGRAVAR_ACESSO_LIBERACAO_PESSOA.UseVisualStyleBackColor = True
        '
        'chkNAO_PERMITIR_LIB_PES_BLOQ
        '
        Me.chkNAO_PERMITIR_LIB_PES_BLOQ.AutoSize = True
        Me.chkNAO_PERMITIR_LIB_PES_BLOQ.Location = New System.Drawing.Point(23, 32)
        Me.chkNAO_PERMITIR_LIB_PES_BLOQ.Name = "chkNAO_PERMITIR_LIB_PES_BLOQ"
        Me.chkNAO_PERMITIR_LIB_PES_BLOQ.Size = New System.Drawing.Size(321, 17)
        Me.chkNAO_PERMITIR_LIB_PES_BLOQ.TabIndex = 124
        Me.chkNAO_PERMITIR_LIB_PES_BLOQ.TabStop = False
        Me.chkNAO_PERMITIR_LIB_PES_BLOQ.Text = "Não permitir liberar pessoas com estado bloqueado"
        Me.chkNAO_PERMITIR_LIB_PES_BLOQ.UseVisualStyleBackColor = True
        '
        'pnlNUMEROS
        '
        Me.pnlNUMEROS.BackColor = System.Drawing.Color.White
        Me.pnlNUMEROS.Controls.Add(Me.nudSUGESTAO_N_DIGITOS)
        Me.pnlNUMEROS.Controls.Add(Me.lblSeparaValor)
        Me.pnlNUMEROS.Controls.Add(Me.txtSUGESTAO_N_ENTRE_MAIOR)
        Me.pnlNUMEROS.Controls.Add(Me.txtSUGESTAO_N_ENTRE_MENOR)
        Me.pnlNUMEROS.Controls.Add(Me.chkSUGESTAO_N_ENTRE)
        Me.pnlNUMEROS.Controls.Add(Me.Label111)
        Me.pnlNUMEROS.Controls.Add(Me.chkSUGESTAO_COPIAR_N_FOLHA)
        Me.pnlNUMEROS.Controls.Add(Me.chkIDENT_AUTO)
        Me.pnlNUMEROS.Controls.Add(Me.chkDESATIVAR_PROVISORIO)
        Me.pnlNUMEROS.Controls.Add(Me.chkSUGESTAO_N_DIGITOS)
        Me.pnlNUMEROS.Controls.Add(Me.chkHABILITAR_SUGESTAO)
        Me.pnlNUMEROS.Controls.Add(Me.chkUsarMascaraNIdentificador)
        Me.pnlNUMEROS.Location = New System.Drawing.Point(80, 40)
        Me.pnlNUMEROS.Name = "pnlNUMEROS"
        Me.pnlNUMEROS.Size = New System.Drawing.Size(437, 381)
        Me.pnlNUMEROS.TabIndex = 173
        Me.pnlNUMEROS.Visible = False
        '
        'nudSUGESTAO_N_DIGITOS
        '
        Me.nudSUGESTAO_N_DIGITOS.Enabled = False
        Me.nudSUGESTAO_N_DIGITOS.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.nudSUGESTAO_N_DIGITOS.Location = New System.Drawing.Point(248, 95)
        Me.nudSUGESTAO_N_DIGITOS.Maximum = New Decimal(New Integer() {18, 0, 0, 0})
        Me.nudSUGESTAO_N_DIGITOS.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.nudSUGESTAO_N_DIGITOS.Name = "nudSUGESTAO_N_DIGITOS"
        Me.nudSUGESTAO_N_DIGITOS.Size = New System.Drawing.Size(46, 21)
        Me.nudSUGESTAO_N_DIGITOS.TabIndex = 171
        Me.nudSUGESTAO_N_DIGITOS.Value = New Decimal(New Integer() {18, 0, 0, 0})
        '
        'lblSeparaValor
        '
        Me.lblSeparaValor.Location = New System.Drawing.Point(302, 172)
        Me.lblSeparaValor.Name = "lblSeparaValor"
        Me.lblSeparaValor.Size = New System.Drawing.Size(19, 13)
        Me.lblSeparaValor.TabIndex = 168
        Me.lblSeparaValor.Text = "e"
        '
        'txtSUGESTAO_N_ENTRE_MAIOR
        '
        Me.txtSUGESTAO_N_ENTRE_MAIOR.AutoTab = True
        Me.txtSUGESTAO_N_ENTRE_MAIOR.Enabled = False
        Me.txtSUGESTAO_N_ENTRE_MAIOR.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.txtSUGESTAO_N_ENTRE_MAIOR.Location = New System.Drawing.Point(327, 164)
        Me.txtSUGESTAO_N_ENTRE_MAIOR.MaxLength = 18
        Me.txtSUGESTAO_N_ENTRE_MAIOR.Name = "txtSUGESTAO_N_ENTRE_MAIOR"
        Me.txtSUGESTAO_N_ENTRE_MAIOR.Size = New System.Drawing.Size(70, 21)
        Me.txtSUGESTAO_N_ENTRE_MAIOR.TabIndex = 167
        '
        'txtSUGESTAO_N_ENTRE_MENOR
        '
        Me.txtSUGESTAO_N_ENTRE_MENOR.AutoTab = True
        Me.txtSUGESTAO_N_ENTRE_MENOR.Enabled = False
        Me.txtSUGESTAO_N_ENTRE_MENOR.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.txtSUGESTAO_N_ENTRE_MENOR.Location = New System.Drawing.Point(223, 164)
        Me.txtSUGESTAO_N_ENTRE_MENOR.MaxLength = 18
        Me.txtSUGESTAO_N_ENTRE_MENOR.Name = "txtSUGESTAO_N_ENTRE_MENOR"
        Me.txtSUGESTAO_N_ENTRE_MENOR.Size = New System.Drawing.Size(70, 21)
        Me.txtSUGESTAO_N_ENTRE_MENOR.TabIndex = 166
        '
        'chkSUGESTAO_N_ENTRE
        '
        Me.chkSUGESTAO_N_ENTRE.AutoSize = True
        Me.chkSUGESTAO_N_ENTRE.Enabled = False
        Me.chkSUGESTAO_N_ENTRE.Location = New System.Drawing.Point(40, 172)
        Me.chkSUGESTAO_N_ENTRE.Name = "chkSUGESTAO_N_ENTRE"
        Me.chkSUGESTAO_N_ENTRE.Size = New System.Drawing.Size(156, 17)
        Me.chkSUGESTAO_N_ENTRE.TabIndex = 165
        Me.chkSUGESTAO_N_ENTRE.TabStop = False
        Me.chkSUGESTAO_N_ENTRE.Text = "Sugerir números entre"
        Me.chkSUGESTAO_N_ENTRE.UseVisualStyleBackColor = True
        '
        'Label111
        '
        Me.Label111.AutoSize = True
        Me.Label111.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label111.Location = New System.Drawing.Point(17, 16)
        Me.Label111.Name = "Label111"
        Me.Label111.Size = New System.Drawing.Size(169, 13)
        Me.Label111.TabIndex = 158
        Me.Label111.Text = "Números Identificadores"
        '
        'pnlINNOVATRICS
        '
        Me.pnlINNOVATRICS.BackColor = System.Drawing.Color.White
        Me.pnlINNOVATRICS.Controls.Add(Me.Label113)
        Me.pnlINNOVATRICS.Controls.Add(Me.lnkEXCECAOFIREWALL)
        Me.pnlINNOVATRICS.Controls.Add(Me.txtPORTA_SERVIDOR_CONTROL_ID)
        Me.pnlINNOVATRICS.Controls.Add(Me.lblPORTA_SERVIDOR_CONTROL_ID)
        Me.pnlINNOVATRICS.Controls.Add(Me.cboMODELO_HAMSTER)
        Me.pnlINNOVATRICS.Controls.Add(Me.lblMODELO_HAMSTER)
        Me.pnlINNOVATRICS.Controls.Add(Me.lblHAMSTER_CADASTRAMENTO)
        Me.pnlINNOVATRICS.Controls.Add(Me.lblPRECISAO)
        Me.pnlINNOVATRICS.Controls.Add(Me.lblVELOCIDADE)
        Me.pnlINNOVATRICS.Controls.Add(Me.trkBIO_VELOCIDADE_CONTROLID)
        Me.pnlINNOVATRICS.Controls.Add(Me.cboVELOCIDADE_CONTROLID)
        Me.pnlINNOVATRICS.Controls.Add(Me.nudROTACIONAR_CONTROL_ID)
        Me.pnlINNOVATRICS.Controls.Add(Me.Label112)
        Me.pnlINNOVATRICS.Controls.Add(Me.Label110)
        Me.pnlINNOVATRICS.Controls.Add(Me.nudQUALIDADE_CONTROL_ID)
        Me.pnlINNOVATRICS.Controls.Add(Me.Label81)
        Me.pnlINNOVATRICS.Controls.Add(Me.Label109)
        Me.pnlINNOVATRICS.Controls.Add(Me.lnkLICENCA_INNOVATRICS)
        Me.pnlINNOVATRICS.Controls.Add(Me.Label107)
        Me.pnlINNOVATRICS.Location = New System.Drawing.Point(155, 9)
        Me.pnlINNOVATRICS.Name = "pnlINNOVATRICS"
        Me.pnlINNOVATRICS.Size = New System.Drawing.Size(437, 381)
        Me.pnlINNOVATRICS.TabIndex = 174
        Me.pnlINNOVATRICS.Visible = False
        '
        'Label113
        '
        Me.Label113.AutoSize = True
        Me.Label113.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label113.Location = New System.Drawing.Point(10, 292)
        Me.Label113.Name = "Label113"
        Me.Label113.Size = New System.Drawing.Size(108, 13)
        Me.Label113.TabIndex = 183
        Me.Label113.Text = "Servidor Online"
        '
        'lnkEXCECAOFIREWALL
        '
        Me.lnkEXCECAOFIREWALL.AutoSize = True
        Me.lnkEXCECAOFIREWALL.Location = New System.Drawing.Point(29, 344)
        Me.lnkEXCECAOFIREWALL.Name = "lnkEXCECAOFIREWALL"
        Me.lnkEXCECAOFIREWALL.Size = New System.Drawing.Size(176, 13)
        Me.lnkEXCECAOFIREWALL.TabIndex = 181
        Me.lnkEXCECAOFIREWALL.TabStop = True
        Me.lnkEXCECAOFIREWALL.Text = "Adicionar exceção ao Firewall"
        '
        'txtPORTA_SERVIDOR_CONTROL_ID
        '
        Me.txtPORTA_SERVIDOR_CONTROL_ID.AutoTab = True
        Me.txtPORTA_SERVIDOR_CONTROL_ID.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtPORTA_SERVIDOR_CONTROL_ID.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.txtPORTA_SERVIDOR_CONTROL_ID.Location = New System.Drawing.Point(187, 312)
        Me.txtPORTA_SERVIDOR_CONTROL_ID.MaxLength = 5
        Me.txtPORTA_SERVIDOR_CONTROL_ID.Name = "txtPORTA_SERVIDOR_CONTROL_ID"
        Me.txtPORTA_SERVIDOR_CONTROL_ID.Size = New System.Drawing.Size(62, 21)
        Me.txtPORTA_SERVIDOR_CONTROL_ID.TabIndex = 180
        '
        'lblPORTA_SERVIDOR_CONTROL_ID
        '
        Me.lblPORTA_SERVIDOR_CONTROL_ID.AutoSize = True
        Me.lblPORTA_SERVIDOR_CONTROL_ID.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPORTA_SERVIDOR_CONTROL_ID.Location = New System.Drawing.Point(29, 316)
        Me.lblPORTA_SERVIDOR_CONTROL_ID.Name = "lblPORTA_SERVIDOR_CONTROL_ID"
        Me.lblPORTA_SERVIDOR_CONTROL_ID.Size = New System.Drawing.Size(108, 13)
        Me.lblPORTA_SERVIDOR_CONTROL_ID.TabIndex = 182
        Me.lblPORTA_SERVIDOR_CONTROL_ID.Text = "Porta do Servidor"
        '
        'cboMODELO_HAMSTER
        '
        Me.cboMODELO_HAMSTER.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboMODELO_HAMSTER.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.cboMODELO_HAMSTER.FormattingEnabled = True
        Me.cboMODELO_HAMSTER.Location = New System.Drawing.Point(187, 261)
        Me.cboMODELO_HAMSTER.Name = "cboMODELO_HAMSTER"
        Me.cboMODELO_HAMSTER.Size = New System.Drawing.Size(149, 21)
        Me.cboMODELO_HAMSTER.TabIndex = 175
        '
        'lblMODELO_HAMSTER
        '
        Me.lblMODELO_HAMSTER.AutoSize = True
        Me.lblMODELO_HAMSTER.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMODELO_HAMSTER.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.lblMODELO_HAMSTER.Location = New System.Drawing.Point(29, 264)
        Me.lblMODELO_HAMSTER.Name = "lblMODELO_HAMSTER"
        Me.lblMODELO_HAMSTER.Size = New System.Drawing.Size(47, 13)
        Me.lblMODELO_HAMSTER.TabIndex = 174
        Me.lblMODELO_HAMSTER.Text = "Modelo"
        '
        'lblHAMSTER_CADASTRAMENTO
        '
        Me.lblHAMSTER_CADASTRAMENTO.AutoSize = True
        Me.lblHAMSTER_CADASTRAMENTO.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblHAMSTER_CADASTRAMENTO.Location = New System.Drawing.Point(10, 232)
        Me.lblHAMSTER_CADASTRAMENTO.Name = "lblHAMSTER_CADASTRAMENTO"
        Me.lblHAMSTER_CADASTRAMENTO.Size = New System.Drawing.Size(185, 13)
        Me.lblHAMSTER_CADASTRAMENTO.TabIndex = 173
        Me.lblHAMSTER_CADASTRAMENTO.Text = "Hamster de Cadastramento"
        '
        'lblPRECISAO
        '
        Me.lblPRECISAO.AutoSize = True
        Me.lblPRECISAO.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPRECISAO.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.lblPRECISAO.Location = New System.Drawing.Point(126, 199)
        Me.lblPRECISAO.Name = "lblPRECISAO"
        Me.lblPRECISAO.Size = New System.Drawing.Size(55, 13)
        Me.lblPRECISAO.TabIndex = 162
        Me.lblPRECISAO.Text = "Precisão"
        '
        'lblVELOCIDADE
        '
        Me.lblVELOCIDADE.AutoSize = True
        Me.lblVELOCIDADE.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblVELOCIDADE.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.lblVELOCIDADE.Location = New System.Drawing.Point(342, 205)
        Me.lblVELOCIDADE.Name = "lblVELOCIDADE"
        Me.lblVELOCIDADE.Size = New System.Drawing.Size(68, 13)
        Me.lblVELOCIDADE.TabIndex = 161
        Me.lblVELOCIDADE.Text = "Velocidade"
        '
        'trkBIO_VELOCIDADE_CONTROLID
        '
        Me.trkBIO_VELOCIDADE_CONTROLID.BackColor = System.Drawing.Color.White
        Me.trkBIO_VELOCIDADE_CONTROLID.LargeChange = 1
        Me.trkBIO_VELOCIDADE_CONTROLID.Location = New System.Drawing.Point(187, 197)
        Me.trkBIO_VELOCIDADE_CONTROLID.Maximum = 4
        Me.trkBIO_VELOCIDADE_CONTROLID.Minimum = 1
        Me.trkBIO_VELOCIDADE_CONTROLID.Name = "trkBIO_VELOCIDADE_CONTROLID"
        Me.trkBIO_VELOCIDADE_CONTROLID.Size = New System.Drawing.Size(149, 45)
        Me.trkBIO_VELOCIDADE_CONTROLID.TabIndex = 160
        Me.trkBIO_VELOCIDADE_CONTROLID.TickStyle = System.Windows.Forms.TickStyle.None
        Me.trkBIO_VELOCIDADE_CONTROLID.Value = 1
        Me.trkBIO_VELOCIDADE_CONTROLID.Visible = False
    End Sub

End Class
