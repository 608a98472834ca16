Partial Class frmPRINCIPAL
    Inherits System.Windows.Forms.Form

    'OBSERVAÇÃO: o procedimento a seguir é exigido pelo Windows Form Designer
    'Ele pode ser modificado usando o Windows Form Designer.  
    'Não o modifique usando o editor de códigos.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmPRINCIPAL))
        Me.pnlBOTOES = New System.Windows.Forms.Panel()
        Me.imgPROPAGANDA = New System.Windows.Forms.PictureBox()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.cmdACOMPANHAMENTOS = New Galnelia.ControlsNet.secFLATBOTAO()
        Me.cmdLIGAR_ONLINE = New Galnelia.ControlsNet.secFLATBOTAO()
        Me.cmdFECHAR = New Galnelia.ControlsNet.secFLATBOTAO()
        Me.cmdTROCA = New Galnelia.ControlsNet.secFLATBOTAO()
        Me.cmdTARIFAS = New Galnelia.ControlsNet.secFLATBOTAO()
        Me.cmdPESSOAS = New Galnelia.ControlsNet.secFLATBOTAO()
        Me.lblGALNELIA = New System.Windows.Forms.Label()
        Me.imgLOGO = New System.Windows.Forms.PictureBox()
        Me.ApplicationTitle = New System.Windows.Forms.Label()
        Me.MenuStrip = New System.Windows.Forms.MenuStrip()
        Me.mnu1CADASTRO = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnu2EMPRESA = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnu2PESSOA = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnu2CLASSIFICACAO = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnu2FILTROS = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnu3FILTRO1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnu3FILTRO2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnu3FILTRO3 = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnu3FILTRO4 = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnu3FILTRO5 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnu2CONTROLE_ACESSO = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnu2HORARIO = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnu2NIVEL = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnu2LIBERACAO = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnu2BLOQUEIOEXTRA = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnu2AMBIENTE = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnu2FINANCEIRO = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnu3TABELA_PRECOS = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnu3CONVENIOS = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnu3IMPOSTOS = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnu3SERVICOS = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnu3CONTAS_CORRENTES = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnu3BANCOS = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnu3TIPOS_SERVICOS = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnu2PRODUTOS = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnu2TIPOS_PRODUTOS = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnu2ESTACOES = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnu2VEICULOS = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnu2TIPOS_VEICULOS = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnu2FERIADOS = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnu2ESTADOCIVIL = New System.Windows.Forms.ToolStripMenuItem()
        Me.sepOCORRENCIAS_CADASTROS = New System.Windows.Forms.ToolStripSeparator()
        Me.mnu2GRUP_OCORRENCIAS = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnu3TIPOS_OCORRENCIA = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnu3LOCAIS = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnu1MOVIMENTACOES = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnu2OCORRENCIAS = New System.Windows.Forms.ToolStripMenuItem()
        Me.sepOCORRENCIAS_MOVIMENTACOES = New System.Windows.Forms.ToolStripSeparator()
        Me.mnu2TICKETS = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator11 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnu2CONTAS_RECEBER = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnu2CONTAS_PAGAR = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnu2GERAR_CONTAS = New System.Windows.Forms.ToolStripMenuItem()
        Me.BoletosToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnu3BOLETOS_EXPORTACAO = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnu3BOLETOS_RETORNOS = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnu2MOV_ACESSO = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnu3ENVIAR_RECEBER = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnu2ONLINE = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnu3RECEBER_ARQUIVO = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnu1MANUTENCAO = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnu2USUARIOS = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnu3CADUSU = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnu3MENUS = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnu3RESTRICOES_CADASTRO = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnu3LOG = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnu2EQUIPAMENTOS = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnu3CONTROLES_DE_ACESSO = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnu4CADEQUIP = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnu4AGENDA = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnu4MSGESPEC = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnu4LIBCATRACA = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnu3EQUIP_ESP = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnu3CAMERAS = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnu3STATUS_COMU = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnu3VISU_ACESSOS = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnu2SERVICOS_ONLINE = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnu3AT_AUTO = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnu3_BAC_REMOTO = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnu3_BIO_WEB = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnu2PROCESSOS = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.CópiaDeSegurançaToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnu2IMPORTAR_BANCOS = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnu2BOLETOS = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnu3LAYOUTS_BOLETOS = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator10 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnu3IMPORTACAO_BOLETOS = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnu3OCORRENCIAS_RETORNO = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnu3DETALHAMENTO_OCORRENCIAS = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnu2EXPORTACAO_DE_DADOS = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnu2EXPORTACAO_PESSOAS = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnu3EXPORTACAO_TICKETS_PAGOS = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnu2LAYOUT_TICKETS = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnu2IMPFUNC = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnu2TESTAR_TARIFAS = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnu2NUMESP = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnu2PERGUNTAS = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnu2TIPOFOTO = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator6 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnu2CONFIG_ESPECIAIS = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnu1RELATORIO = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnu2ACESSOS = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnu3ACESSOPESSOAL = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnu3ACESSODIARIO = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnu3ACESSOEQUIP = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnu3RESUMOACESSO = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnu3ESTATISTICAS = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnu3ULTIMO_ACESSO = New System.Windows.Forms.ToolStripMenuItem()
        Me.PermanênciasToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnu3LIBERACOES = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnu2REL_FINANCEIRO = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnu2REL_MOV_CAIXAS_ESTACOES = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnu2REL_TICKETS_VENDIDOS = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator9 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnu2REL_CONTAS_RECEBER = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnu2REL_CONTAS_RECEBER_ATRASO = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnu3REL_CONTAS_PAGAR = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnu3REL_FLUXO_CAIXA = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnu2REL_PRODUTOS = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnu2REL_CHEQUES = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnu2_BOLETOS = New System.Windows.Forms.ToolStripMenuItem()
        Me.ContasExcluídasToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator8 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnu2ACOMPANHAMENTOS = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnu2PLANTA_BAIXA = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnu2REL_IMAGENS = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnu2HISTORICOS = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnu3HISTORICO = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnu3HISTORICO_ESTADO = New System.Windows.Forms.ToolStripMenuItem()
        Me.NúmerosToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnu2REL_NUMEROS_PROVISORIOS = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnu2REL_VARIOS_NUMEROS = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnu2LIBEXTRAS = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnu2REL_BLOQEXTRA = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnu2REL_DIST_HORARIOS = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnu2REL_VEICULOS = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnu2RELPESSOAS = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnu2ETIQUETAS = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnu2REL_PERSONALIZADOS = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnu3REL_PERSONALIZADOS_CADASTRO = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnu1JANELA = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnu2FECHAR_TODAS = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnu1AJUDA = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnu2CONTEUDO_AJUDA = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnu2SOFTWARE_LICENCIADO = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnu2POLITICA_PRIVACIDADE = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnu2CONTRATO_LICENCIAMENTO = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnu2OBTER_SUPORTE = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator7 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnu2SOBRE = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnu2REL_OCORRENCIAS = New System.Windows.Forms.ToolStripMenuItem()
        Me.lnkMENSAGENS = New System.Windows.Forms.LinkLabel()
        Me.imgMensagemAviso = New System.Windows.Forms.PictureBox()
        Me.FlowLayoutPanel1 = New System.Windows.Forms.FlowLayoutPanel()
        Me.ToolTipPrincipal = New System.Windows.Forms.ToolTip(Me.components)
        Me.mnuALTERACOES_MASSA = New System.Windows.Forms.ToolStripMenuItem()
        Me.pnlBOTOES.SuspendLayout()
        CType(Me.imgPROPAGANDA, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        CType(Me.imgLOGO, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.MenuStrip.SuspendLayout()
        CType(Me.imgMensagemAviso, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.FlowLayoutPanel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'pnlBOTOES
        '
        Me.pnlBOTOES.BackgroundImage = My.Resources.Resources.fundo_barra
        Me.pnlBOTOES.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.pnlBOTOES.Controls.Add(Me.imgPROPAGANDA)
        Me.pnlBOTOES.Controls.Add(Me.Button1)
        Me.pnlBOTOES.Controls.Add(Me.Panel1)
        Me.pnlBOTOES.Controls.Add(Me.lblGALNELIA)
        Me.pnlBOTOES.Controls.Add(Me.imgLOGO)
        Me.pnlBOTOES.Controls.Add(Me.ApplicationTitle)
        Me.pnlBOTOES.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlBOTOES.Location = New System.Drawing.Point(0, 24)
        Me.pnlBOTOES.Name = "pnlBOTOES"
        Me.pnlBOTOES.Size = New System.Drawing.Size(1293, 57)
        Me.pnlBOTOES.TabIndex = 1
        '
        'imgPROPAGANDA
        '
        Me.imgPROPAGANDA.BackColor = System.Drawing.Color.Transparent
        Me.imgPROPAGANDA.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.imgPROPAGANDA.Cursor = System.Windows.Forms.Cursors.Hand
        Me.imgPROPAGANDA.Location = New System.Drawing.Point(920, 3)
        Me.imgPROPAGANDA.Name = "imgPROPAGANDA"
        Me.imgPROPAGANDA.Size = New System.Drawing.Size(200, 50)
        Me.imgPROPAGANDA.TabIndex = 20
        Me.imgPROPAGANDA.TabStop = False
        Me.imgPROPAGANDA.Visible = False
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(1144, 17)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(75, 23)
        Me.Button1.TabIndex = 7
        Me.Button1.Text = "#Button1"
        Me.Button1.UseVisualStyleBackColor = True
        Me.Button1.Visible = False
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.Transparent
        Me.Panel1.BackgroundImage = My.Resources.Resources.barra
        Me.Panel1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.Panel1.Controls.Add(Me.cmdACOMPANHAMENTOS)
        Me.Panel1.Controls.Add(Me.cmdLIGAR_ONLINE)
        Me.Panel1.Controls.Add(Me.cmdFECHAR)
        Me.Panel1.Controls.Add(Me.cmdTROCA)
        Me.Panel1.Controls.Add(Me.cmdTARIFAS)
        Me.Panel1.Controls.Add(Me.cmdPESSOAS)
        Me.Panel1.Location = New System.Drawing.Point(264, 8)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(686, 45)
        Me.Panel1.TabIndex = 19
        '
        'cmdACOMPANHAMENTOS
        '
        Me.cmdACOMPANHAMENTOS.FlatAppearance.BorderSize = 0
        Me.cmdACOMPANHAMENTOS.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(CType(CType(144, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(232, Byte), Integer))
        Me.cmdACOMPANHAMENTOS.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(216, Byte), Integer), CType(CType(232, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.cmdACOMPANHAMENTOS.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdACOMPANHAMENTOS.Image = My.Resources.Resources.iACOMPANHAMENTO_P
        Me.cmdACOMPANHAMENTOS.Location = New System.Drawing.Point(196, 1)
        Me.cmdACOMPANHAMENTOS.Name = "cmdACOMPANHAMENTOS"
        Me.cmdACOMPANHAMENTOS.Size = New System.Drawing.Size(133, 39)
        Me.cmdACOMPANHAMENTOS.TabIndex = 7
        Me.cmdACOMPANHAMENTOS.TabStop = False
        Me.cmdACOMPANHAMENTOS.Text = "Acompanhamentos"
        Me.cmdACOMPANHAMENTOS.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.cmdACOMPANHAMENTOS.UseVisualStyleBackColor = True
        '
        'cmdLIGAR_ONLINE
        '
        Me.cmdLIGAR_ONLINE.FlatAppearance.BorderSize = 0
        Me.cmdLIGAR_ONLINE.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(CType(CType(144, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(232, Byte), Integer))
        Me.cmdLIGAR_ONLINE.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(216, Byte), Integer), CType(CType(232, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.cmdLIGAR_ONLINE.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdLIGAR_ONLINE.Image = My.Resources.Resources.iONLINE_P
        Me.cmdLIGAR_ONLINE.Location = New System.Drawing.Point(332, 1)
        Me.cmdLIGAR_ONLINE.Name = "cmdLIGAR_ONLINE"
        Me.cmdLIGAR_ONLINE.Size = New System.Drawing.Size(120, 39)
        Me.cmdLIGAR_ONLINE.TabIndex = 6
        Me.cmdLIGAR_ONLINE.TabStop = False
        Me.cmdLIGAR_ONLINE.Text = "Ligar Online"
        Me.cmdLIGAR_ONLINE.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.cmdLIGAR_ONLINE.UseVisualStyleBackColor = True
        '
        'cmdFECHAR
        '
        Me.cmdFECHAR.FlatAppearance.BorderSize = 0
        Me.cmdFECHAR.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(CType(CType(144, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(232, Byte), Integer))
        Me.cmdFECHAR.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(216, Byte), Integer), CType(CType(232, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.cmdFECHAR.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdFECHAR.Image = My.Resources.Resources.iSAIR
        Me.cmdFECHAR.Location = New System.Drawing.Point(571, 1)
        Me.cmdFECHAR.Name = "cmdFECHAR"
        Me.cmdFECHAR.Size = New System.Drawing.Size(69, 39)
        Me.cmdFECHAR.TabIndex = 5
        Me.cmdFECHAR.TabStop = False
        Me.cmdFECHAR.Text = "Sair"
        Me.cmdFECHAR.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.cmdFECHAR.UseVisualStyleBackColor = True
        '
        'cmdTROCA
        '
        Me.cmdTROCA.FlatAppearance.BorderSize = 0
        Me.cmdTROCA.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(CType(CType(144, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(232, Byte), Integer))
        Me.cmdTROCA.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(216, Byte), Integer), CType(CType(232, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.cmdTROCA.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdTROCA.Image = My.Resources.Resources.iTROCA
        Me.cmdTROCA.Location = New System.Drawing.Point(455, 1)
        Me.cmdTROCA.Name = "cmdTROCA"
        Me.cmdTROCA.Size = New System.Drawing.Size(113, 39)
        Me.cmdTROCA.TabIndex = 4
        Me.cmdTROCA.TabStop = False
        Me.cmdTROCA.Text = "Trocar Usuário"
        Me.cmdTROCA.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.cmdTROCA.UseVisualStyleBackColor = True
        '
        'cmdTARIFAS
        '
        Me.cmdTARIFAS.FlatAppearance.BorderSize = 0
        Me.cmdTARIFAS.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(CType(CType(144, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(232, Byte), Integer))
        Me.cmdTARIFAS.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(216, Byte), Integer), CType(CType(232, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.cmdTARIFAS.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdTARIFAS.Image = My.Resources.Resources.iTABELA_P
        Me.cmdTARIFAS.Location = New System.Drawing.Point(120, 1)
        Me.cmdTARIFAS.Name = "cmdTARIFAS"
        Me.cmdTARIFAS.Size = New System.Drawing.Size(73, 39)
        Me.cmdTARIFAS.TabIndex = 1
        Me.cmdTARIFAS.TabStop = False
        Me.cmdTARIFAS.Text = "Tarifas"
        Me.cmdTARIFAS.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.cmdTARIFAS.UseVisualStyleBackColor = True
        '
        'cmdPESSOAS
        '
        Me.cmdPESSOAS.FlatAppearance.BorderSize = 0
        Me.cmdPESSOAS.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(CType(CType(144, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(232, Byte), Integer))
        Me.cmdPESSOAS.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(216, Byte), Integer), CType(CType(232, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.cmdPESSOAS.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdPESSOAS.Image = My.Resources.Resources.iPESSOAS_P
        Me.cmdPESSOAS.Location = New System.Drawing.Point(43, 1)
        Me.cmdPESSOAS.Name = "cmdPESSOAS"
        Me.cmdPESSOAS.Size = New System.Drawing.Size(74, 39)
        Me.cmdPESSOAS.TabIndex = 0
        Me.cmdPESSOAS.TabStop = False
        Me.cmdPESSOAS.Text = "Pessoas"
        Me.cmdPESSOAS.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.cmdPESSOAS.UseVisualStyleBackColor = True
        '
        'lblGALNELIA
        '
        Me.lblGALNELIA.BackColor = System.Drawing.Color.Transparent
        Me.lblGALNELIA.Font = New System.Drawing.Font("Verdana", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblGALNELIA.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.lblGALNELIA.Location = New System.Drawing.Point(66, 4)
        Me.lblGALNELIA.Name = "lblGALNELIA"
        Me.lblGALNELIA.Size = New System.Drawing.Size(159, 23)
        Me.lblGALNELIA.TabIndex = 18
        Me.lblGALNELIA.Text = "Galnelia"
        Me.lblGALNELIA.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        '
        'imgLOGO
        '
        Me.imgLOGO.BackColor = System.Drawing.Color.Transparent
        Me.imgLOGO.Image = My.Resources.Resources.imgICONE
        Me.imgLOGO.Location = New System.Drawing.Point(14, 7)
        Me.imgLOGO.Name = "imgLOGO"
        Me.imgLOGO.Size = New System.Drawing.Size(48, 48)
        Me.imgLOGO.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.imgLOGO.TabIndex = 16
        Me.imgLOGO.TabStop = False
        '
        'ApplicationTitle
        '
        Me.ApplicationTitle.BackColor = System.Drawing.Color.Transparent
        Me.ApplicationTitle.Font = New System.Drawing.Font("Verdana", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ApplicationTitle.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.ApplicationTitle.Location = New System.Drawing.Point(66, 2)
        Me.ApplicationTitle.Name = "ApplicationTitle"
        Me.ApplicationTitle.Size = New System.Drawing.Size(200, 46)
        Me.ApplicationTitle.TabIndex = 17
        Me.ApplicationTitle.Text = "Estacionamento.Net"
        Me.ApplicationTitle.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        '
        'MenuStrip
        '
        Me.MenuStrip.BackColor = System.Drawing.SystemColors.Menu
        Me.MenuStrip.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MenuStrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnu1CADASTRO, Me.mnu1MOVIMENTACOES, Me.mnu1MANUTENCAO, Me.mnu1RELATORIO, Me.mnu1JANELA, Me.mnu1AJUDA})
        Me.MenuStrip.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip.MdiWindowListItem = Me.mnu1JANELA
        Me.MenuStrip.Name = "MenuStrip"
        Me.MenuStrip.Size = New System.Drawing.Size(1293, 24)
        Me.MenuStrip.TabIndex = 5
        Me.MenuStrip.Text = "#"
        '
        'mnu1CADASTRO
        '
        Me.mnu1CADASTRO.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnu2EMPRESA, Me.mnu2PESSOA, Me.mnu2CLASSIFICACAO, Me.mnu2FILTROS, Me.ToolStripSeparator1, Me.mnu2CONTROLE_ACESSO, Me.mnu2FINANCEIRO, Me.mnu2ESTACOES, Me.mnu2VEICULOS, Me.mnu2TIPOS_VEICULOS, Me.ToolStripSeparator2, Me.mnu2FERIADOS, Me.mnu2ESTADOCIVIL, Me.sepOCORRENCIAS_CADASTROS, Me.mnu2GRUP_OCORRENCIAS})
        Me.mnu1CADASTRO.Name = "mnu1CADASTRO"
        Me.mnu1CADASTRO.Size = New System.Drawing.Size(77, 20)
        Me.mnu1CADASTRO.Text = "Cadastros"
        '
        'mnu2EMPRESA
        '
        Me.mnu2EMPRESA.Image = My.Resources.Resources.iEMPRESAS
        Me.mnu2EMPRESA.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.mnu2EMPRESA.Name = "mnu2EMPRESA"
        Me.mnu2EMPRESA.Size = New System.Drawing.Size(201, 38)
        Me.mnu2EMPRESA.Text = "Empresas"
        '
        'mnu2PESSOA
        '
        Me.mnu2PESSOA.Image = My.Resources.Resources.iPESSOAS
        Me.mnu2PESSOA.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.mnu2PESSOA.Name = "mnu2PESSOA"
        Me.mnu2PESSOA.Size = New System.Drawing.Size(201, 38)
        Me.mnu2PESSOA.Text = "Pessoas"
        '
        'mnu2CLASSIFICACAO
        '
        Me.mnu2CLASSIFICACAO.Image = My.Resources.Resources.iCLASSIF
        Me.mnu2CLASSIFICACAO.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.mnu2CLASSIFICACAO.Name = "mnu2CLASSIFICACAO"
        Me.mnu2CLASSIFICACAO.Size = New System.Drawing.Size(201, 38)
        Me.mnu2CLASSIFICACAO.Text = "Classificações"
        '
        'mnu2FILTROS
        '
        Me.mnu2FILTROS.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnu3FILTRO1, Me.mnu3FILTRO2, Me.mnu3FILTRO3, Me.mnu3FILTRO4, Me.mnu3FILTRO5})
        Me.mnu2FILTROS.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.mnu2FILTROS.Name = "mnu2FILTROS"
        Me.mnu2FILTROS.Size = New System.Drawing.Size(201, 38)
        Me.mnu2FILTROS.Text = "Filtros de Pessoas"
        '
        'mnu3FILTRO1
        '
        Me.mnu3FILTRO1.Image = My.Resources.Resources.iCLASSIF
        Me.mnu3FILTRO1.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.mnu3FILTRO1.Name = "mnu3FILTRO1"
        Me.mnu3FILTRO1.Size = New System.Drawing.Size(134, 38)
        Me.mnu3FILTRO1.Text = "#Filtro1"
        '
        'mnu3FILTRO2
        '
        Me.mnu3FILTRO2.Image = My.Resources.Resources.iCLASSIF
        Me.mnu3FILTRO2.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.mnu3FILTRO2.Name = "mnu3FILTRO2"
        Me.mnu3FILTRO2.Size = New System.Drawing.Size(134, 38)
        Me.mnu3FILTRO2.Text = "#Filtro2"
        '
        'mnu3FILTRO3
        '
        Me.mnu3FILTRO3.Image = My.Resources.Resources.iCLASSIF
        Me.mnu3FILTRO3.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.mnu3FILTRO3.Name = "mnu3FILTRO3"
        Me.mnu3FILTRO3.Size = New System.Drawing.Size(134, 38)
        Me.mnu3FILTRO3.Text = "#Filtro3"
        '
        'mnu3FILTRO4
        '
        Me.mnu3FILTRO4.Image = My.Resources.Resources.iCLASSIF
        Me.mnu3FILTRO4.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.mnu3FILTRO4.Name = "mnu3FILTRO4"
        Me.mnu3FILTRO4.Size = New System.Drawing.Size(134, 38)
        Me.mnu3FILTRO4.Text = "#Filtro4"
        '
        'mnu3FILTRO5
        '
        Me.mnu3FILTRO5.Image = My.Resources.Resources.iCLASSIF
        Me.mnu3FILTRO5.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.mnu3FILTRO5.Name = "mnu3FILTRO5"
        Me.mnu3FILTRO5.Size = New System.Drawing.Size(134, 38)
        Me.mnu3FILTRO5.Text = "#Filtro5"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(198, 6)
        '
        'mnu2CONTROLE_ACESSO
        '
        Me.mnu2CONTROLE_ACESSO.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnu2HORARIO, Me.mnu2NIVEL, Me.mnu2LIBERACAO, Me.mnu2BLOQUEIOEXTRA, Me.mnu2AMBIENTE})
        Me.mnu2CONTROLE_ACESSO.Name = "mnu2CONTROLE_ACESSO"
        Me.mnu2CONTROLE_ACESSO.Size = New System.Drawing.Size(201, 38)
        Me.mnu2CONTROLE_ACESSO.Text = "Controle de Acesso"
        '
        'mnu2HORARIO
        '
        Me.mnu2HORARIO.Image = My.Resources.Resources.iHORARIOS
        Me.mnu2HORARIO.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.mnu2HORARIO.Name = "mnu2HORARIO"
        Me.mnu2HORARIO.Size = New System.Drawing.Size(191, 38)
        Me.mnu2HORARIO.Text = "Horários"
        '
        'mnu2NIVEL
        '
        Me.mnu2NIVEL.Image = My.Resources.Resources.iNIVEIS
        Me.mnu2NIVEL.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.mnu2NIVEL.Name = "mnu2NIVEL"
        Me.mnu2NIVEL.Size = New System.Drawing.Size(191, 38)
        Me.mnu2NIVEL.Text = "Níveis"
        '
        'mnu2LIBERACAO
        '
        Me.mnu2LIBERACAO.Image = My.Resources.Resources.iLIBEXTRAS
        Me.mnu2LIBERACAO.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.mnu2LIBERACAO.Name = "mnu2LIBERACAO"
        Me.mnu2LIBERACAO.Size = New System.Drawing.Size(191, 38)
        Me.mnu2LIBERACAO.Text = "Liberações Extras"
        '
        'mnu2BLOQUEIOEXTRA
        '
        Me.mnu2BLOQUEIOEXTRA.Image = My.Resources.Resources.iBLOQEXTRAS
        Me.mnu2BLOQUEIOEXTRA.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.mnu2BLOQUEIOEXTRA.Name = "mnu2BLOQUEIOEXTRA"
        Me.mnu2BLOQUEIOEXTRA.Size = New System.Drawing.Size(191, 38)
        Me.mnu2BLOQUEIOEXTRA.Text = "Bloqueios Extras"
        '
        'mnu2AMBIENTE
        '
        Me.mnu2AMBIENTE.Image = My.Resources.Resources.iAMBIENTES
        Me.mnu2AMBIENTE.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.mnu2AMBIENTE.Name = "mnu2AMBIENTE"
        Me.mnu2AMBIENTE.Size = New System.Drawing.Size(191, 38)
        Me.mnu2AMBIENTE.Text = "Ambientes"
        '
        'mnu2FINANCEIRO
        '
        Me.mnu2FINANCEIRO.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnu3TABELA_PRECOS, Me.mnu3CONVENIOS, Me.mnu3IMPOSTOS, Me.ToolStripSeparator4, Me.mnu3SERVICOS, Me.mnu3CONTAS_CORRENTES, Me.mnu3BANCOS, Me.mnu3TIPOS_SERVICOS, Me.mnu2PRODUTOS, Me.mnu2TIPOS_PRODUTOS})
        Me.mnu2FINANCEIRO.Name = "mnu2FINANCEIRO"
        Me.mnu2FINANCEIRO.Size = New System.Drawing.Size(201, 38)
        Me.mnu2FINANCEIRO.Text = "Financeiro"
        '
        'mnu3TABELA_PRECOS
        '
        Me.mnu3TABELA_PRECOS.Image = My.Resources.Resources.iTABELA_PRECOS
        Me.mnu3TABELA_PRECOS.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.mnu3TABELA_PRECOS.Name = "mnu3TABELA_PRECOS"
        Me.mnu3TABELA_PRECOS.Size = New System.Drawing.Size(192, 38)
        Me.mnu3TABELA_PRECOS.Text = "Tarifas"
        '
        'mnu3CONVENIOS
        '
        Me.mnu3CONVENIOS.Image = My.Resources.Resources.iCONVENIOS
        Me.mnu3CONVENIOS.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.mnu3CONVENIOS.Name = "mnu3CONVENIOS"
        Me.mnu3CONVENIOS.Size = New System.Drawing.Size(192, 38)
        Me.mnu3CONVENIOS.Text = "Convênios"
        '
        'mnu3IMPOSTOS
        '
        Me.mnu3IMPOSTOS.Image = My.Resources.Resources.iIMPOSTO
        Me.mnu3IMPOSTOS.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.mnu3IMPOSTOS.Name = "mnu3IMPOSTOS"
        Me.mnu3IMPOSTOS.Size = New System.Drawing.Size(192, 38)
        Me.mnu3IMPOSTOS.Text = "Impostos"
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        Me.ToolStripSeparator4.Size = New System.Drawing.Size(189, 6)
        '
        'mnu3SERVICOS
        '
        Me.mnu3SERVICOS.Image = My.Resources.Resources.iSERVICO
        Me.mnu3SERVICOS.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.mnu3SERVICOS.Name = "mnu3SERVICOS"
        Me.mnu3SERVICOS.Size = New System.Drawing.Size(192, 38)
        Me.mnu3SERVICOS.Text = "Serviços"
        '
        'mnu3CONTAS_CORRENTES
        '
        Me.mnu3CONTAS_CORRENTES.Image = My.Resources.Resources.iCONTA_CORRENTE
        Me.mnu3CONTAS_CORRENTES.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.mnu3CONTAS_CORRENTES.Name = "mnu3CONTAS_CORRENTES"
        Me.mnu3CONTAS_CORRENTES.Size = New System.Drawing.Size(192, 38)
        Me.mnu3CONTAS_CORRENTES.Text = "Contas Correntes"
        '
        'mnu3BANCOS
        '
        Me.mnu3BANCOS.Image = My.Resources.Resources.iBANCOS
        Me.mnu3BANCOS.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.mnu3BANCOS.Name = "mnu3BANCOS"
        Me.mnu3BANCOS.Size = New System.Drawing.Size(192, 38)
        Me.mnu3BANCOS.Text = "Bancos"
        '
        'mnu3TIPOS_SERVICOS
        '
        Me.mnu3TIPOS_SERVICOS.Image = My.Resources.Resources.iTIPO_SERVICO
        Me.mnu3TIPOS_SERVICOS.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.mnu3TIPOS_SERVICOS.Name = "mnu3TIPOS_SERVICOS"
        Me.mnu3TIPOS_SERVICOS.Size = New System.Drawing.Size(192, 38)
        Me.mnu3TIPOS_SERVICOS.Text = "Tipos de Serviços"
        '
        'mnu2PRODUTOS
        '
        Me.mnu2PRODUTOS.Image = My.Resources.Resources.iPRODUTOS
        Me.mnu2PRODUTOS.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.mnu2PRODUTOS.Name = "mnu2PRODUTOS"
        Me.mnu2PRODUTOS.Size = New System.Drawing.Size(192, 38)
        Me.mnu2PRODUTOS.Text = "Produtos"
        '
        'mnu2TIPOS_PRODUTOS
        '
        Me.mnu2TIPOS_PRODUTOS.Image = My.Resources.Resources.iTIPO_PRODUTO
        Me.mnu2TIPOS_PRODUTOS.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.mnu2TIPOS_PRODUTOS.Name = "mnu2TIPOS_PRODUTOS"
        Me.mnu2TIPOS_PRODUTOS.Size = New System.Drawing.Size(192, 38)
        Me.mnu2TIPOS_PRODUTOS.Text = "Tipos de Produtos"
        '
        'mnu2ESTACOES
        '
        Me.mnu2ESTACOES.Image = My.Resources.Resources.iESTACAO
        Me.mnu2ESTACOES.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.mnu2ESTACOES.Name = "mnu2ESTACOES"
        Me.mnu2ESTACOES.Size = New System.Drawing.Size(201, 38)
        Me.mnu2ESTACOES.Text = "Estações"
        '
        'mnu2VEICULOS
        '
        Me.mnu2VEICULOS.Image = My.Resources.Resources.iVEICULOS
        Me.mnu2VEICULOS.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.mnu2VEICULOS.Name = "mnu2VEICULOS"
        Me.mnu2VEICULOS.Size = New System.Drawing.Size(201, 38)
        Me.mnu2VEICULOS.Text = "Veículos"
        '
        'mnu2TIPOS_VEICULOS
        '
        Me.mnu2TIPOS_VEICULOS.Image = My.Resources.Resources.iTIPO_VEICULOS
        Me.mnu2TIPOS_VEICULOS.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.mnu2TIPOS_VEICULOS.Name = "mnu2TIPOS_VEICULOS"
        Me.mnu2TIPOS_VEICULOS.Size = New System.Drawing.Size(201, 38)
        Me.mnu2TIPOS_VEICULOS.Text = "Tipos de Veículos"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(198, 6)
        '
        'mnu2FERIADOS
        '
        Me.mnu2FERIADOS.Image = My.Resources.Resources.iFERIADOS
        Me.mnu2FERIADOS.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.mnu2FERIADOS.Name = "mnu2FERIADOS"
        Me.mnu2FERIADOS.Size = New System.Drawing.Size(201, 38)
        Me.mnu2FERIADOS.Text = "Feriados"
        '
        'mnu2ESTADOCIVIL
        '
        Me.mnu2ESTADOCIVIL.Image = My.Resources.Resources.iESTADOCIVIL
        Me.mnu2ESTADOCIVIL.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.mnu2ESTADOCIVIL.Name = "mnu2ESTADOCIVIL"
        Me.mnu2ESTADOCIVIL.Size = New System.Drawing.Size(201, 38)
        Me.mnu2ESTADOCIVIL.Text = "Estados Civis"
        '
        'sepOCORRENCIAS_CADASTROS
        '
        Me.sepOCORRENCIAS_CADASTROS.Name = "sepOCORRENCIAS_CADASTROS"
        Me.sepOCORRENCIAS_CADASTROS.Size = New System.Drawing.Size(198, 6)
        '
        'mnu2GRUP_OCORRENCIAS
        '
        Me.mnu2GRUP_OCORRENCIAS.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnu3TIPOS_OCORRENCIA, Me.mnu3LOCAIS})
        Me.mnu2GRUP_OCORRENCIAS.Name = "mnu2GRUP_OCORRENCIAS"
        Me.mnu2GRUP_OCORRENCIAS.Size = New System.Drawing.Size(201, 38)
        Me.mnu2GRUP_OCORRENCIAS.Text = "Ocorrências"
        '
        'mnu3TIPOS_OCORRENCIA
        '
        Me.mnu3TIPOS_OCORRENCIA.Image = My.Resources.Resources.iTIP_OCO
        Me.mnu3TIPOS_OCORRENCIA.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.mnu3TIPOS_OCORRENCIA.Name = "mnu3TIPOS_OCORRENCIA"
        Me.mnu3TIPOS_OCORRENCIA.Size = New System.Drawing.Size(210, 38)
        Me.mnu3TIPOS_OCORRENCIA.Text = "Tipos de Ocorrências"
        '
        'mnu3LOCAIS
        '
        Me.mnu3LOCAIS.Image = My.Resources.Resources.iLOCAIS
        Me.mnu3LOCAIS.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.mnu3LOCAIS.Name = "mnu3LOCAIS"
        Me.mnu3LOCAIS.Size = New System.Drawing.Size(210, 38)
        Me.mnu3LOCAIS.Text = "Locais"
        '
        'mnu1MOVIMENTACOES
        '
        Me.mnu1MOVIMENTACOES.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnu2OCORRENCIAS, Me.sepOCORRENCIAS_MOVIMENTACOES, Me.mnu2TICKETS, Me.ToolStripSeparator11, Me.mnu2CONTAS_RECEBER, Me.mnu2CONTAS_PAGAR, Me.mnu2GERAR_CONTAS, Me.BoletosToolStripMenuItem, Me.ToolStripSeparator5, Me.mnu2MOV_ACESSO})
        Me.mnu1MOVIMENTACOES.Name = "mnu1MOVIMENTACOES"
        Me.mnu1MOVIMENTACOES.Size = New System.Drawing.Size(107, 20)
        Me.mnu1MOVIMENTACOES.Text = "Movimentações"
        '
        'mnu2OCORRENCIAS
        '
        Me.mnu2OCORRENCIAS.Image = My.Resources.Resources.iOCORRENCIAS
        Me.mnu2OCORRENCIAS.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.mnu2OCORRENCIAS.Name = "mnu2OCORRENCIAS"
        Me.mnu2OCORRENCIAS.Size = New System.Drawing.Size(229, 38)
        Me.mnu2OCORRENCIAS.Text = "Ocorrências"
        '
        'sepOCORRENCIAS_MOVIMENTACOES
        '
        Me.sepOCORRENCIAS_MOVIMENTACOES.Name = "sepOCORRENCIAS_MOVIMENTACOES"
        Me.sepOCORRENCIAS_MOVIMENTACOES.Size = New System.Drawing.Size(226, 6)
        '
        'mnu2TICKETS
        '
        Me.mnu2TICKETS.Image = My.Resources.Resources.iTICKETS
        Me.mnu2TICKETS.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.mnu2TICKETS.Name = "mnu2TICKETS"
        Me.mnu2TICKETS.Size = New System.Drawing.Size(229, 38)
        Me.mnu2TICKETS.Text = "Tickets"
        '
        'ToolStripSeparator11
        '
        Me.ToolStripSeparator11.Name = "ToolStripSeparator11"
        Me.ToolStripSeparator11.Size = New System.Drawing.Size(226, 6)
        '
        'mnu2CONTAS_RECEBER
        '
        Me.mnu2CONTAS_RECEBER.Image = My.Resources.Resources.iCONTA_RECEBER
        Me.mnu2CONTAS_RECEBER.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.mnu2CONTAS_RECEBER.Name = "mnu2CONTAS_RECEBER"
        Me.mnu2CONTAS_RECEBER.Size = New System.Drawing.Size(229, 38)
        Me.mnu2CONTAS_RECEBER.Text = "Contas a Receber"
        '
        'mnu2CONTAS_PAGAR
        '
        Me.mnu2CONTAS_PAGAR.Image = My.Resources.Resources.iCONTA_PAGAR
        Me.mnu2CONTAS_PAGAR.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.mnu2CONTAS_PAGAR.Name = "mnu2CONTAS_PAGAR"
        Me.mnu2CONTAS_PAGAR.Size = New System.Drawing.Size(229, 38)
        Me.mnu2CONTAS_PAGAR.Text = "Contas a Pagar"
        '
        'mnu2GERAR_CONTAS
        '
        Me.mnu2GERAR_CONTAS.Image = My.Resources.Resources.iMASSA
        Me.mnu2GERAR_CONTAS.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.mnu2GERAR_CONTAS.Name = "mnu2GERAR_CONTAS"
        Me.mnu2GERAR_CONTAS.Size = New System.Drawing.Size(229, 38)
        Me.mnu2GERAR_CONTAS.Text = "Gerar Contas a Receber"
        '
        'BoletosToolStripMenuItem
        '
        Me.BoletosToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnu3BOLETOS_EXPORTACAO, Me.mnu3BOLETOS_RETORNOS})
        Me.BoletosToolStripMenuItem.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.BoletosToolStripMenuItem.Name = "BoletosToolStripMenuItem"
        Me.BoletosToolStripMenuItem.Size = New System.Drawing.Size(229, 38)
        Me.BoletosToolStripMenuItem.Text = "Boletos"
        '
        'mnu3BOLETOS_EXPORTACAO
        '
        Me.mnu3BOLETOS_EXPORTACAO.Image = My.Resources.Resources.iBOLETO
        Me.mnu3BOLETOS_EXPORTACAO.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.mnu3BOLETOS_EXPORTACAO.Name = "mnu3BOLETOS_EXPORTACAO"
        Me.mnu3BOLETOS_EXPORTACAO.Size = New System.Drawing.Size(154, 38)
        Me.mnu3BOLETOS_EXPORTACAO.Text = "Exportação"
        '
        'mnu3BOLETOS_RETORNOS
        '
        Me.mnu3BOLETOS_RETORNOS.Image = My.Resources.Resources.iBOLETO
        Me.mnu3BOLETOS_RETORNOS.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.mnu3BOLETOS_RETORNOS.Name = "mnu3BOLETOS_RETORNOS"
        Me.mnu3BOLETOS_RETORNOS.Size = New System.Drawing.Size(154, 38)
        Me.mnu3BOLETOS_RETORNOS.Text = "Retornos"
        '
        'ToolStripSeparator5
        '
        Me.ToolStripSeparator5.Name = "ToolStripSeparator5"
        Me.ToolStripSeparator5.Size = New System.Drawing.Size(226, 6)
        '
        'mnu2MOV_ACESSO
        '
        Me.mnu2MOV_ACESSO.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnu3ENVIAR_RECEBER, Me.mnu2ONLINE, Me.mnu3RECEBER_ARQUIVO})
        Me.mnu2MOV_ACESSO.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.mnu2MOV_ACESSO.Name = "mnu2MOV_ACESSO"
        Me.mnu2MOV_ACESSO.Size = New System.Drawing.Size(229, 38)
        Me.mnu2MOV_ACESSO.Text = "Controle de Acesso"
        '
        'mnu3ENVIAR_RECEBER
        '
        Me.mnu3ENVIAR_RECEBER.Image = My.Resources.Resources.iENVREC
        Me.mnu3ENVIAR_RECEBER.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.mnu3ENVIAR_RECEBER.Name = "mnu3ENVIAR_RECEBER"
        Me.mnu3ENVIAR_RECEBER.Size = New System.Drawing.Size(203, 38)
        Me.mnu3ENVIAR_RECEBER.Text = "Enviar e Receber"
        '
        'mnu2ONLINE
        '
        Me.mnu2ONLINE.Image = My.Resources.Resources.iONLINE
        Me.mnu2ONLINE.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.mnu2ONLINE.Name = "mnu2ONLINE"
        Me.mnu2ONLINE.Size = New System.Drawing.Size(203, 38)
        Me.mnu2ONLINE.Text = "Ligar Online"
        '
        'mnu3RECEBER_ARQUIVO
        '
        Me.mnu3RECEBER_ARQUIVO.Image = My.Resources.Resources.iRECEBER
        Me.mnu3RECEBER_ARQUIVO.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.mnu3RECEBER_ARQUIVO.Name = "mnu3RECEBER_ARQUIVO"
        Me.mnu3RECEBER_ARQUIVO.Size = New System.Drawing.Size(203, 38)
        Me.mnu3RECEBER_ARQUIVO.Text = "Receber de Arquivo"
        '
        'mnu1MANUTENCAO
        '
        Me.mnu1MANUTENCAO.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnu2USUARIOS, Me.mnu2EQUIPAMENTOS, Me.mnu2SERVICOS_ONLINE, Me.mnu2PROCESSOS, Me.ToolStripSeparator3, Me.ToolStripMenuItem1, Me.mnu2BOLETOS, Me.mnu2EXPORTACAO_DE_DADOS, Me.mnu2LAYOUT_TICKETS, Me.mnu2IMPFUNC, Me.mnu2TESTAR_TARIFAS, Me.mnu2NUMESP, Me.mnu2PERGUNTAS, Me.mnu2TIPOFOTO, Me.mnuALTERACOES_MASSA, Me.ToolStripSeparator6, Me.mnu2CONFIG_ESPECIAIS})
        Me.mnu1MANUTENCAO.Name = "mnu1MANUTENCAO"
        Me.mnu1MANUTENCAO.Size = New System.Drawing.Size(93, 20)
        Me.mnu1MANUTENCAO.Text = "Manutenções"
        '
        'mnu2USUARIOS
        '
        Me.mnu2USUARIOS.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnu3CADUSU, Me.mnu3MENUS, Me.mnu3RESTRICOES_CADASTRO, Me.mnu3LOG})
        Me.mnu2USUARIOS.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.mnu2USUARIOS.Name = "mnu2USUARIOS"
        Me.mnu2USUARIOS.Size = New System.Drawing.Size(246, 38)
        Me.mnu2USUARIOS.Text = "Usuários"
        '
        'mnu3CADUSU
        '
        Me.mnu3CADUSU.Image = My.Resources.Resources.iUSUARIOS
        Me.mnu3CADUSU.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.mnu3CADUSU.Name = "mnu3CADUSU"
        Me.mnu3CADUSU.Size = New System.Drawing.Size(235, 38)
        Me.mnu3CADUSU.Text = "Cadastro"
        '
        'mnu3MENUS
        '
        Me.mnu3MENUS.Image = My.Resources.Resources.iMENUS
        Me.mnu3MENUS.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.mnu3MENUS.Name = "mnu3MENUS"
        Me.mnu3MENUS.Size = New System.Drawing.Size(235, 38)
        Me.mnu3MENUS.Text = "Restrições aos Menus"
        '
        'mnu3RESTRICOES_CADASTRO
        '
        Me.mnu3RESTRICOES_CADASTRO.Image = My.Resources.Resources.iMENUS
        Me.mnu3RESTRICOES_CADASTRO.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.mnu3RESTRICOES_CADASTRO.Name = "mnu3RESTRICOES_CADASTRO"
        Me.mnu3RESTRICOES_CADASTRO.Size = New System.Drawing.Size(235, 38)
        Me.mnu3RESTRICOES_CADASTRO.Text = "Restrições aos Cadastros"
        '
        'mnu3LOG
        '
        Me.mnu3LOG.Image = My.Resources.Resources.iLOGS
        Me.mnu3LOG.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.mnu3LOG.Name = "mnu3LOG"
        Me.mnu3LOG.Size = New System.Drawing.Size(235, 38)
        Me.mnu3LOG.Text = "Log de Informações"
        '
        'mnu2EQUIPAMENTOS
        '
        Me.mnu2EQUIPAMENTOS.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnu3CONTROLES_DE_ACESSO, Me.mnu3EQUIP_ESP, Me.mnu3CAMERAS, Me.mnu3STATUS_COMU, Me.mnu3VISU_ACESSOS})
        Me.mnu2EQUIPAMENTOS.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.mnu2EQUIPAMENTOS.Name = "mnu2EQUIPAMENTOS"
        Me.mnu2EQUIPAMENTOS.Size = New System.Drawing.Size(246, 38)
        Me.mnu2EQUIPAMENTOS.Text = "Equipamentos"
        '
        'mnu3CONTROLES_DE_ACESSO
        '
        Me.mnu3CONTROLES_DE_ACESSO.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnu4CADEQUIP, Me.mnu4AGENDA, Me.mnu4MSGESPEC, Me.mnu4LIBCATRACA})
        Me.mnu3CONTROLES_DE_ACESSO.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.mnu3CONTROLES_DE_ACESSO.Name = "mnu3CONTROLES_DE_ACESSO"
        Me.mnu3CONTROLES_DE_ACESSO.Size = New System.Drawing.Size(239, 38)
        Me.mnu3CONTROLES_DE_ACESSO.Text = "Controladores de Acessos"
        '
        'mnu4CADEQUIP
        '
        Me.mnu4CADEQUIP.Image = My.Resources.Resources.iEQUIPS
        Me.mnu4CADEQUIP.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.mnu4CADEQUIP.Name = "mnu4CADEQUIP"
        Me.mnu4CADEQUIP.Size = New System.Drawing.Size(268, 38)
        Me.mnu4CADEQUIP.Text = "Cadastro"
        '
        'mnu4AGENDA
        '
        Me.mnu4AGENDA.Image = My.Resources.Resources.iAGENDA
        Me.mnu4AGENDA.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.mnu4AGENDA.Name = "mnu4AGENDA"
        Me.mnu4AGENDA.Size = New System.Drawing.Size(268, 38)
        Me.mnu4AGENDA.Text = "Agendamento de Comunicação"
        '
        'mnu4MSGESPEC
        '
        Me.mnu4MSGESPEC.Image = My.Resources.Resources.iMENSAGENS
        Me.mnu4MSGESPEC.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.mnu4MSGESPEC.Name = "mnu4MSGESPEC"
        Me.mnu4MSGESPEC.Size = New System.Drawing.Size(268, 38)
        Me.mnu4MSGESPEC.Text = "Mensagens Específicas"
        '
        'mnu4LIBCATRACA
        '
        Me.mnu4LIBCATRACA.Image = My.Resources.Resources.iEQUIPS
        Me.mnu4LIBCATRACA.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.mnu4LIBCATRACA.Name = "mnu4LIBCATRACA"
        Me.mnu4LIBCATRACA.Size = New System.Drawing.Size(268, 38)
        Me.mnu4LIBCATRACA.Text = "Liberar Equipamentos"
        '
        'mnu3EQUIP_ESP
        '
        Me.mnu3EQUIP_ESP.Enabled = False
        Me.mnu3EQUIP_ESP.Image = My.Resources.Resources.iEQUIP_ESP
        Me.mnu3EQUIP_ESP.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.mnu3EQUIP_ESP.Name = "mnu3EQUIP_ESP"
        Me.mnu3EQUIP_ESP.Size = New System.Drawing.Size(239, 38)
        Me.mnu3EQUIP_ESP.Text = "Equipamentos Especiais"
        '
        'mnu3CAMERAS
        '
        Me.mnu3CAMERAS.Image = My.Resources.Resources.iCAMERA
        Me.mnu3CAMERAS.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.mnu3CAMERAS.Name = "mnu3CAMERAS"
        Me.mnu3CAMERAS.Size = New System.Drawing.Size(239, 38)
        Me.mnu3CAMERAS.Text = "Câmeras"
        '
        'mnu3STATUS_COMU
        '
        Me.mnu3STATUS_COMU.Image = My.Resources.Resources.iONLINE
        Me.mnu3STATUS_COMU.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.mnu3STATUS_COMU.Name = "mnu3STATUS_COMU"
        Me.mnu3STATUS_COMU.Size = New System.Drawing.Size(239, 38)
        Me.mnu3STATUS_COMU.Text = "Status da Comunicação"
        '
        'mnu3VISU_ACESSOS
        '
        Me.mnu3VISU_ACESSOS.Image = My.Resources.Resources.iVISU
        Me.mnu3VISU_ACESSOS.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.mnu3VISU_ACESSOS.Name = "mnu3VISU_ACESSOS"
        Me.mnu3VISU_ACESSOS.Size = New System.Drawing.Size(239, 38)
        Me.mnu3VISU_ACESSOS.Text = "Visualizador de Acessos"
        '
        'mnu2SERVICOS_ONLINE
        '
        Me.mnu2SERVICOS_ONLINE.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnu3AT_AUTO, Me.mnu3_BAC_REMOTO, Me.mnu3_BIO_WEB})
        Me.mnu2SERVICOS_ONLINE.Name = "mnu2SERVICOS_ONLINE"
        Me.mnu2SERVICOS_ONLINE.Size = New System.Drawing.Size(246, 38)
        Me.mnu2SERVICOS_ONLINE.Text = "Serviços Online"
        '
        'mnu3AT_AUTO
        '
        Me.mnu3AT_AUTO.Image = My.Resources.Resources.iONLINE
        Me.mnu3AT_AUTO.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.mnu3AT_AUTO.Name = "mnu3AT_AUTO"
        Me.mnu3AT_AUTO.Size = New System.Drawing.Size(235, 38)
        Me.mnu3AT_AUTO.Text = "Atualizações Automáticas"
        '
        'mnu3_BAC_REMOTO
        '
        Me.mnu3_BAC_REMOTO.Image = My.Resources.Resources.iONLINE
        Me.mnu3_BAC_REMOTO.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.mnu3_BAC_REMOTO.Name = "mnu3_BAC_REMOTO"
        Me.mnu3_BAC_REMOTO.Size = New System.Drawing.Size(235, 38)
        Me.mnu3_BAC_REMOTO.Text = "Backup Remoto"
        '
        'mnu3_BIO_WEB
        '
        Me.mnu3_BIO_WEB.Image = My.Resources.Resources.iONLINE
        Me.mnu3_BIO_WEB.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.mnu3_BIO_WEB.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.mnu3_BIO_WEB.Name = "mnu3_BIO_WEB"
        Me.mnu3_BIO_WEB.Size = New System.Drawing.Size(235, 38)
        Me.mnu3_BIO_WEB.Text = "BioWeb"
        '
        'mnu2PROCESSOS
        '
        Me.mnu2PROCESSOS.Image = My.Resources.Resources.iPROCESSO
        Me.mnu2PROCESSOS.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.mnu2PROCESSOS.Name = "mnu2PROCESSOS"
        Me.mnu2PROCESSOS.Size = New System.Drawing.Size(246, 38)
        Me.mnu2PROCESSOS.Text = "Processos"
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(243, 6)
        '
        'ToolStripMenuItem1
        '
        Me.ToolStripMenuItem1.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.CópiaDeSegurançaToolStripMenuItem, Me.mnu2IMPORTAR_BANCOS})
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        Me.ToolStripMenuItem1.Size = New System.Drawing.Size(246, 38)
        Me.ToolStripMenuItem1.Text = "Banco de dados"
        '
        'CópiaDeSegurançaToolStripMenuItem
        '
        Me.CópiaDeSegurançaToolStripMenuItem.Image = My.Resources.Resources.iBACKUP
        Me.CópiaDeSegurançaToolStripMenuItem.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.CópiaDeSegurançaToolStripMenuItem.Name = "CópiaDeSegurançaToolStripMenuItem"
        Me.CópiaDeSegurançaToolStripMenuItem.Size = New System.Drawing.Size(235, 38)
        Me.CópiaDeSegurançaToolStripMenuItem.Text = "Cópia de Segurança"
        '
        'mnu2IMPORTAR_BANCOS
        '
        Me.mnu2IMPORTAR_BANCOS.Image = My.Resources.Resources.iRECEBER
        Me.mnu2IMPORTAR_BANCOS.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.mnu2IMPORTAR_BANCOS.Name = "mnu2IMPORTAR_BANCOS"
        Me.mnu2IMPORTAR_BANCOS.Size = New System.Drawing.Size(235, 38)
        Me.mnu2IMPORTAR_BANCOS.Text = "Importar banco de dados"
        '
        'mnu2BOLETOS
        '
        Me.mnu2BOLETOS.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnu3LAYOUTS_BOLETOS, Me.ToolStripSeparator10, Me.mnu3IMPORTACAO_BOLETOS, Me.mnu3OCORRENCIAS_RETORNO, Me.mnu3DETALHAMENTO_OCORRENCIAS})
        Me.mnu2BOLETOS.Name = "mnu2BOLETOS"
        Me.mnu2BOLETOS.Size = New System.Drawing.Size(246, 38)
        Me.mnu2BOLETOS.Text = "Boletos"
        '
        'mnu3LAYOUTS_BOLETOS
        '
        Me.mnu3LAYOUTS_BOLETOS.Image = My.Resources.Resources.iLAYOUTS
        Me.mnu3LAYOUTS_BOLETOS.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.mnu3LAYOUTS_BOLETOS.Name = "mnu3LAYOUTS_BOLETOS"
        Me.mnu3LAYOUTS_BOLETOS.Size = New System.Drawing.Size(260, 38)
        Me.mnu3LAYOUTS_BOLETOS.Text = "Layouts de Exportação"
        '
        'ToolStripSeparator10
        '
        Me.ToolStripSeparator10.Name = "ToolStripSeparator10"
        Me.ToolStripSeparator10.Size = New System.Drawing.Size(257, 6)
        '
        'mnu3IMPORTACAO_BOLETOS
        '
        Me.mnu3IMPORTACAO_BOLETOS.Image = My.Resources.Resources.iLAYOUTS
        Me.mnu3IMPORTACAO_BOLETOS.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.mnu3IMPORTACAO_BOLETOS.Name = "mnu3IMPORTACAO_BOLETOS"
        Me.mnu3IMPORTACAO_BOLETOS.Size = New System.Drawing.Size(260, 38)
        Me.mnu3IMPORTACAO_BOLETOS.Text = "Layouts de Retornos"
        '
        'mnu3OCORRENCIAS_RETORNO
        '
        Me.mnu3OCORRENCIAS_RETORNO.Image = My.Resources.Resources.OcorrenciaRetorno
        Me.mnu3OCORRENCIAS_RETORNO.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.mnu3OCORRENCIAS_RETORNO.Name = "mnu3OCORRENCIAS_RETORNO"
        Me.mnu3OCORRENCIAS_RETORNO.Size = New System.Drawing.Size(260, 38)
        Me.mnu3OCORRENCIAS_RETORNO.Text = "Ocorrências de Retorno"
        '
        'mnu3DETALHAMENTO_OCORRENCIAS
        '
        Me.mnu3DETALHAMENTO_OCORRENCIAS.Image = My.Resources.Resources.DetalhamentoOcorrencias
        Me.mnu3DETALHAMENTO_OCORRENCIAS.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.mnu3DETALHAMENTO_OCORRENCIAS.Name = "mnu3DETALHAMENTO_OCORRENCIAS"
        Me.mnu3DETALHAMENTO_OCORRENCIAS.Size = New System.Drawing.Size(260, 38)
        Me.mnu3DETALHAMENTO_OCORRENCIAS.Text = "Detalhamento de Ocorrências"
        '
        'mnu2EXPORTACAO_DE_DADOS
        '
        Me.mnu2EXPORTACAO_DE_DADOS.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnu2EXPORTACAO_PESSOAS, Me.mnu3EXPORTACAO_TICKETS_PAGOS})
        Me.mnu2EXPORTACAO_DE_DADOS.Name = "mnu2EXPORTACAO_DE_DADOS"
        Me.mnu2EXPORTACAO_DE_DADOS.Size = New System.Drawing.Size(246, 38)
        Me.mnu2EXPORTACAO_DE_DADOS.Text = "Exportação de Dados"
        '
        'mnu2EXPORTACAO_PESSOAS
        '
        Me.mnu2EXPORTACAO_PESSOAS.Image = My.Resources.Resources.iLAYOUTS
        Me.mnu2EXPORTACAO_PESSOAS.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.mnu2EXPORTACAO_PESSOAS.Name = "mnu2EXPORTACAO_PESSOAS"
        Me.mnu2EXPORTACAO_PESSOAS.Size = New System.Drawing.Size(254, 38)
        Me.mnu2EXPORTACAO_PESSOAS.Text = "Exportação de Pessoas"
        '
        'mnu3EXPORTACAO_TICKETS_PAGOS
        '
        Me.mnu3EXPORTACAO_TICKETS_PAGOS.Image = My.Resources.Resources.iLAYOUTS
        Me.mnu3EXPORTACAO_TICKETS_PAGOS.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.mnu3EXPORTACAO_TICKETS_PAGOS.Name = "mnu3EXPORTACAO_TICKETS_PAGOS"
        Me.mnu3EXPORTACAO_TICKETS_PAGOS.Size = New System.Drawing.Size(254, 38)
        Me.mnu3EXPORTACAO_TICKETS_PAGOS.Text = "Exportação de Tickets Pagos"
        '
        'mnu2LAYOUT_TICKETS
        '
        Me.mnu2LAYOUT_TICKETS.Image = My.Resources.Resources.iLAYOUTS
        Me.mnu2LAYOUT_TICKETS.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.mnu2LAYOUT_TICKETS.Name = "mnu2LAYOUT_TICKETS"
        Me.mnu2LAYOUT_TICKETS.Size = New System.Drawing.Size(246, 38)
        Me.mnu2LAYOUT_TICKETS.Text = "Layout de Tickets"
        '
        'mnu2IMPFUNC
        '
        Me.mnu2IMPFUNC.Image = My.Resources.Resources.iRECEBER
        Me.mnu2IMPFUNC.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.mnu2IMPFUNC.Name = "mnu2IMPFUNC"
        Me.mnu2IMPFUNC.Size = New System.Drawing.Size(246, 38)
        Me.mnu2IMPFUNC.Text = "Importação de Pessoas"
        '
        'mnu2TESTAR_TARIFAS
        '
        Me.mnu2TESTAR_TARIFAS.Image = My.Resources.Resources.iTABELA_PRECOS
        Me.mnu2TESTAR_TARIFAS.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.mnu2TESTAR_TARIFAS.Name = "mnu2TESTAR_TARIFAS"
        Me.mnu2TESTAR_TARIFAS.Size = New System.Drawing.Size(246, 38)
        Me.mnu2TESTAR_TARIFAS.Text = "Testar Tarifas"
        '
        'mnu2NUMESP
        '
        Me.mnu2NUMESP.Image = My.Resources.Resources.iNUMESP
        Me.mnu2NUMESP.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.mnu2NUMESP.Name = "mnu2NUMESP"
        Me.mnu2NUMESP.Size = New System.Drawing.Size(246, 38)
        Me.mnu2NUMESP.Text = "Números Especiais"
        '
        'mnu2PERGUNTAS
        '
        Me.mnu2PERGUNTAS.Image = My.Resources.Resources.iPERGUNTAS
        Me.mnu2PERGUNTAS.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.mnu2PERGUNTAS.Name = "mnu2PERGUNTAS"
        Me.mnu2PERGUNTAS.Size = New System.Drawing.Size(246, 38)
        Me.mnu2PERGUNTAS.Text = "Perguntas Adicionais"
        '
        'mnu2TIPOFOTO
        '
        Me.mnu2TIPOFOTO.Image = My.Resources.Resources.iTIPFOTO
        Me.mnu2TIPOFOTO.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.mnu2TIPOFOTO.Name = "mnu2TIPOFOTO"
        Me.mnu2TIPOFOTO.Size = New System.Drawing.Size(246, 38)
        Me.mnu2TIPOFOTO.Text = "Tipos de Fotos de Cadastro"
        '
        'ToolStripSeparator6
        '
        Me.ToolStripSeparator6.Name = "ToolStripSeparator6"
        Me.ToolStripSeparator6.Size = New System.Drawing.Size(243, 6)
        '
        'mnu2CONFIG_ESPECIAIS
        '
        Me.mnu2CONFIG_ESPECIAIS.Image = My.Resources.Resources.iCONFIG
        Me.mnu2CONFIG_ESPECIAIS.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.mnu2CONFIG_ESPECIAIS.Name = "mnu2CONFIG_ESPECIAIS"
        Me.mnu2CONFIG_ESPECIAIS.Size = New System.Drawing.Size(246, 38)
        Me.mnu2CONFIG_ESPECIAIS.Text = "Configurações Especiais"
        '
        'mnu1RELATORIO
        '
        Me.mnu1RELATORIO.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnu2ACESSOS, Me.mnu2REL_FINANCEIRO, Me.ToolStripSeparator8, Me.mnu2ACOMPANHAMENTOS, Me.mnu2PLANTA_BAIXA, Me.mnu2REL_IMAGENS, Me.mnu2HISTORICOS, Me.NúmerosToolStripMenuItem, Me.mnu2LIBEXTRAS, Me.mnu2REL_BLOQEXTRA, Me.mnu2REL_DIST_HORARIOS, Me.mnu2REL_VEICULOS, Me.mnu2RELPESSOAS, Me.mnu2ETIQUETAS, Me.mnu2REL_PERSONALIZADOS})
        Me.mnu1RELATORIO.Name = "mnu1RELATORIO"
        Me.mnu1RELATORIO.Size = New System.Drawing.Size(76, 20)
        Me.mnu1RELATORIO.Text = "Relatórios"
        '
        'mnu2ACESSOS
        '
        Me.mnu2ACESSOS.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnu3ACESSOPESSOAL, Me.mnu3ACESSODIARIO, Me.mnu3ACESSOEQUIP, Me.mnu3RESUMOACESSO, Me.mnu3ESTATISTICAS, Me.mnu3ULTIMO_ACESSO, Me.PermanênciasToolStripMenuItem, Me.mnu3LIBERACOES})
        Me.mnu2ACESSOS.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.mnu2ACESSOS.Name = "mnu2ACESSOS"
        Me.mnu2ACESSOS.Size = New System.Drawing.Size(227, 38)
        Me.mnu2ACESSOS.Text = "Acessos"
        '
        'mnu3ACESSOPESSOAL
        '
        Me.mnu3ACESSOPESSOAL.Image = My.Resources.Resources.imgREL
        Me.mnu3ACESSOPESSOAL.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.mnu3ACESSOPESSOAL.Name = "mnu3ACESSOPESSOAL"
        Me.mnu3ACESSOPESSOAL.Size = New System.Drawing.Size(339, 38)
        Me.mnu3ACESSOPESSOAL.Text = "Acesso Pessoal"
        '
        'mnu3ACESSODIARIO
        '
        Me.mnu3ACESSODIARIO.Image = My.Resources.Resources.imgREL
        Me.mnu3ACESSODIARIO.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.mnu3ACESSODIARIO.Name = "mnu3ACESSODIARIO"
        Me.mnu3ACESSODIARIO.Size = New System.Drawing.Size(339, 38)
        Me.mnu3ACESSODIARIO.Text = "Acesso Diário"
        '
        'mnu3ACESSOEQUIP
        '
        Me.mnu3ACESSOEQUIP.Image = My.Resources.Resources.imgREL
        Me.mnu3ACESSOEQUIP.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.mnu3ACESSOEQUIP.Name = "mnu3ACESSOEQUIP"
        Me.mnu3ACESSOEQUIP.Size = New System.Drawing.Size(339, 38)
        Me.mnu3ACESSOEQUIP.Text = "Acesso por Equipamento"
        '
        'mnu3RESUMOACESSO
        '
        Me.mnu3RESUMOACESSO.Image = My.Resources.Resources.imgREL
        Me.mnu3RESUMOACESSO.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.mnu3RESUMOACESSO.Name = "mnu3RESUMOACESSO"
        Me.mnu3RESUMOACESSO.Size = New System.Drawing.Size(339, 38)
        Me.mnu3RESUMOACESSO.Text = "Resumo de Acessos"
        '
        'mnu3ESTATISTICAS
        '
        Me.mnu3ESTATISTICAS.Image = My.Resources.Resources.imgREL
        Me.mnu3ESTATISTICAS.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.mnu3ESTATISTICAS.Name = "mnu3ESTATISTICAS"
        Me.mnu3ESTATISTICAS.Size = New System.Drawing.Size(339, 38)
        Me.mnu3ESTATISTICAS.Text = "Estatísticas"
        '
        'mnu3ULTIMO_ACESSO
        '
        Me.mnu3ULTIMO_ACESSO.Image = My.Resources.Resources.imgREL
        Me.mnu3ULTIMO_ACESSO.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.mnu3ULTIMO_ACESSO.Name = "mnu3ULTIMO_ACESSO"
        Me.mnu3ULTIMO_ACESSO.Size = New System.Drawing.Size(339, 38)
        Me.mnu3ULTIMO_ACESSO.Text = "Último Acesso"
        '
        'PermanênciasToolStripMenuItem
        '
        Me.PermanênciasToolStripMenuItem.Image = My.Resources.Resources.imgREL
        Me.PermanênciasToolStripMenuItem.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.PermanênciasToolStripMenuItem.Name = "PermanênciasToolStripMenuItem"
        Me.PermanênciasToolStripMenuItem.Size = New System.Drawing.Size(339, 38)
        Me.PermanênciasToolStripMenuItem.Text = "Permanências"
        '
        'mnu3LIBERACOES
        '
        Me.mnu3LIBERACOES.Image = My.Resources.Resources.imgREL
        Me.mnu3LIBERACOES.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.mnu3LIBERACOES.Name = "mnu3LIBERACOES"
        Me.mnu3LIBERACOES.Size = New System.Drawing.Size(339, 38)
        Me.mnu3LIBERACOES.Text = "Liberações Manuais de Catracas / Cancelas"
        '
        'mnu2REL_FINANCEIRO
        '
        Me.mnu2REL_FINANCEIRO.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnu2REL_MOV_CAIXAS_ESTACOES, Me.mnu2REL_TICKETS_VENDIDOS, Me.ToolStripSeparator9, Me.mnu2REL_CONTAS_RECEBER, Me.mnu2REL_CONTAS_RECEBER_ATRASO, Me.mnu3REL_CONTAS_PAGAR, Me.mnu3REL_FLUXO_CAIXA, Me.mnu2REL_PRODUTOS, Me.mnu2REL_CHEQUES, Me.mnu2_BOLETOS, Me.ContasExcluídasToolStripMenuItem})
        Me.mnu2REL_FINANCEIRO.Name = "mnu2REL_FINANCEIRO"
        Me.mnu2REL_FINANCEIRO.Size = New System.Drawing.Size(227, 38)
        Me.mnu2REL_FINANCEIRO.Text = "Financeiro"
        '
        'mnu2REL_MOV_CAIXAS_ESTACOES
        '
        Me.mnu2REL_MOV_CAIXAS_ESTACOES.Image = My.Resources.Resources.imgREL
        Me.mnu2REL_MOV_CAIXAS_ESTACOES.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.mnu2REL_MOV_CAIXAS_ESTACOES.Name = "mnu2REL_MOV_CAIXAS_ESTACOES"
        Me.mnu2REL_MOV_CAIXAS_ESTACOES.Size = New System.Drawing.Size(311, 38)
        Me.mnu2REL_MOV_CAIXAS_ESTACOES.Text = "Movimentações de Caixas de Estações"
        '
        'mnu2REL_TICKETS_VENDIDOS
        '
        Me.mnu2REL_TICKETS_VENDIDOS.Image = My.Resources.Resources.imgREL
        Me.mnu2REL_TICKETS_VENDIDOS.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.mnu2REL_TICKETS_VENDIDOS.Name = "mnu2REL_TICKETS_VENDIDOS"
        Me.mnu2REL_TICKETS_VENDIDOS.Size = New System.Drawing.Size(311, 38)
        Me.mnu2REL_TICKETS_VENDIDOS.Text = "Tickets Vendidos"
        '
        'ToolStripSeparator9
        '
        Me.ToolStripSeparator9.Name = "ToolStripSeparator9"
        Me.ToolStripSeparator9.Size = New System.Drawing.Size(308, 6)
        '
        'mnu2REL_CONTAS_RECEBER
        '
        Me.mnu2REL_CONTAS_RECEBER.Image = My.Resources.Resources.imgREL
        Me.mnu2REL_CONTAS_RECEBER.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.mnu2REL_CONTAS_RECEBER.Name = "mnu2REL_CONTAS_RECEBER"
        Me.mnu2REL_CONTAS_RECEBER.Size = New System.Drawing.Size(311, 38)
        Me.mnu2REL_CONTAS_RECEBER.Text = "Contas a Receber"
        '
        'mnu2REL_CONTAS_RECEBER_ATRASO
        '
        Me.mnu2REL_CONTAS_RECEBER_ATRASO.Image = My.Resources.Resources.imgREL
        Me.mnu2REL_CONTAS_RECEBER_ATRASO.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.mnu2REL_CONTAS_RECEBER_ATRASO.Name = "mnu2REL_CONTAS_RECEBER_ATRASO"
        Me.mnu2REL_CONTAS_RECEBER_ATRASO.Size = New System.Drawing.Size(311, 38)
        Me.mnu2REL_CONTAS_RECEBER_ATRASO.Text = "Contas a Receber em Atraso"
        '
        'mnu3REL_CONTAS_PAGAR
        '
        Me.mnu3REL_CONTAS_PAGAR.Image = My.Resources.Resources.imgREL
        Me.mnu3REL_CONTAS_PAGAR.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.mnu3REL_CONTAS_PAGAR.Name = "mnu3REL_CONTAS_PAGAR"
        Me.mnu3REL_CONTAS_PAGAR.Size = New System.Drawing.Size(311, 38)
        Me.mnu3REL_CONTAS_PAGAR.Text = "Contas a Pagar"
        '
        'mnu3REL_FLUXO_CAIXA
        '
        Me.mnu3REL_FLUXO_CAIXA.Image = My.Resources.Resources.imgREL
        Me.mnu3REL_FLUXO_CAIXA.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.mnu3REL_FLUXO_CAIXA.Name = "mnu3REL_FLUXO_CAIXA"
        Me.mnu3REL_FLUXO_CAIXA.Size = New System.Drawing.Size(311, 38)
        Me.mnu3REL_FLUXO_CAIXA.Text = "Fluxo de Caixa"
        '
        'mnu2REL_PRODUTOS
        '
        Me.mnu2REL_PRODUTOS.Image = My.Resources.Resources.imgREL
        Me.mnu2REL_PRODUTOS.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.mnu2REL_PRODUTOS.Name = "mnu2REL_PRODUTOS"
        Me.mnu2REL_PRODUTOS.Size = New System.Drawing.Size(311, 38)
        Me.mnu2REL_PRODUTOS.Text = "Produtos"
        '
        'mnu2REL_CHEQUES
        '
        Me.mnu2REL_CHEQUES.Image = My.Resources.Resources.imgREL
        Me.mnu2REL_CHEQUES.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.mnu2REL_CHEQUES.Name = "mnu2REL_CHEQUES"
        Me.mnu2REL_CHEQUES.Size = New System.Drawing.Size(311, 38)
        Me.mnu2REL_CHEQUES.Text = "Cheques"
        '
        'mnu2_BOLETOS
        '
        Me.mnu2_BOLETOS.Image = My.Resources.Resources.imgREL
        Me.mnu2_BOLETOS.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.mnu2_BOLETOS.Name = "mnu2_BOLETOS"
        Me.mnu2_BOLETOS.Size = New System.Drawing.Size(311, 38)
        Me.mnu2_BOLETOS.Text = "Boletos"
        '
        'ContasExcluídasToolStripMenuItem
        '
        Me.ContasExcluídasToolStripMenuItem.Image = My.Resources.Resources.imgREL
        Me.ContasExcluídasToolStripMenuItem.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.ContasExcluídasToolStripMenuItem.Name = "ContasExcluídasToolStripMenuItem"
        Me.ContasExcluídasToolStripMenuItem.Size = New System.Drawing.Size(311, 38)
        Me.ContasExcluídasToolStripMenuItem.Text = "Contas Excluídas"
        '
        'ToolStripSeparator8
        '
        Me.ToolStripSeparator8.Name = "ToolStripSeparator8"
        Me.ToolStripSeparator8.Size = New System.Drawing.Size(224, 6)
        '
        'mnu2ACOMPANHAMENTOS
        '
        Me.mnu2ACOMPANHAMENTOS.Image = My.Resources.Resources.iACOMPANHAMENTOS_M
        Me.mnu2ACOMPANHAMENTOS.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.mnu2ACOMPANHAMENTOS.Name = "mnu2ACOMPANHAMENTOS"
        Me.mnu2ACOMPANHAMENTOS.Size = New System.Drawing.Size(227, 38)
        Me.mnu2ACOMPANHAMENTOS.Text = "Acompanhamentos"
        '
        'mnu2PLANTA_BAIXA
        '
        Me.mnu2PLANTA_BAIXA.Image = My.Resources.Resources.iPLANTA
        Me.mnu2PLANTA_BAIXA.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.mnu2PLANTA_BAIXA.Name = "mnu2PLANTA_BAIXA"
        Me.mnu2PLANTA_BAIXA.Size = New System.Drawing.Size(227, 38)
        Me.mnu2PLANTA_BAIXA.Text = "Plantas Baixas"
        '
        'mnu2REL_IMAGENS
        '
        Me.mnu2REL_IMAGENS.Image = My.Resources.Resources.iREL_FOTOS
        Me.mnu2REL_IMAGENS.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.mnu2REL_IMAGENS.Name = "mnu2REL_IMAGENS"
        Me.mnu2REL_IMAGENS.Size = New System.Drawing.Size(227, 38)
        Me.mnu2REL_IMAGENS.Text = "Imagens salvas"
        '
        'mnu2HISTORICOS
        '
        Me.mnu2HISTORICOS.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnu3HISTORICO, Me.mnu3HISTORICO_ESTADO})
        Me.mnu2HISTORICOS.Name = "mnu2HISTORICOS"
        Me.mnu2HISTORICOS.Size = New System.Drawing.Size(227, 38)
        Me.mnu2HISTORICOS.Text = "Históricos"
        '
        'mnu3HISTORICO
        '
        Me.mnu3HISTORICO.Image = My.Resources.Resources.imgREL
        Me.mnu3HISTORICO.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.mnu3HISTORICO.Name = "mnu3HISTORICO"
        Me.mnu3HISTORICO.Size = New System.Drawing.Size(257, 38)
        Me.mnu3HISTORICO.Text = "Histórico de Números Usados"
        '
        'mnu3HISTORICO_ESTADO
        '
        Me.mnu3HISTORICO_ESTADO.Image = My.Resources.Resources.imgREL
        Me.mnu3HISTORICO_ESTADO.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.mnu3HISTORICO_ESTADO.Name = "mnu3HISTORICO_ESTADO"
        Me.mnu3HISTORICO_ESTADO.Size = New System.Drawing.Size(257, 38)
        Me.mnu3HISTORICO_ESTADO.Text = "Histórico de Estados"
        '
        'NúmerosToolStripMenuItem
        '
        Me.NúmerosToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnu2REL_NUMEROS_PROVISORIOS, Me.mnu2REL_VARIOS_NUMEROS})
        Me.NúmerosToolStripMenuItem.Name = "NúmerosToolStripMenuItem"
        Me.NúmerosToolStripMenuItem.Size = New System.Drawing.Size(227, 38)
        Me.NúmerosToolStripMenuItem.Text = "Números"
        '
        'mnu2REL_NUMEROS_PROVISORIOS
        '
        Me.mnu2REL_NUMEROS_PROVISORIOS.Image = My.Resources.Resources.imgREL
        Me.mnu2REL_NUMEROS_PROVISORIOS.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.mnu2REL_NUMEROS_PROVISORIOS.Name = "mnu2REL_NUMEROS_PROVISORIOS"
        Me.mnu2REL_NUMEROS_PROVISORIOS.Size = New System.Drawing.Size(249, 38)
        Me.mnu2REL_NUMEROS_PROVISORIOS.Text = "Números Provisórios"
        '
        'mnu2REL_VARIOS_NUMEROS
        '
        Me.mnu2REL_VARIOS_NUMEROS.Image = My.Resources.Resources.imgREL
        Me.mnu2REL_VARIOS_NUMEROS.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.mnu2REL_VARIOS_NUMEROS.Name = "mnu2REL_VARIOS_NUMEROS"
        Me.mnu2REL_VARIOS_NUMEROS.Size = New System.Drawing.Size(249, 38)
        Me.mnu2REL_VARIOS_NUMEROS.Text = "Vários Números de Pessoas"
        '
        'mnu2LIBEXTRAS
        '
        Me.mnu2LIBEXTRAS.Image = My.Resources.Resources.imgREL
        Me.mnu2LIBEXTRAS.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.mnu2LIBEXTRAS.Name = "mnu2LIBEXTRAS"
        Me.mnu2LIBEXTRAS.Size = New System.Drawing.Size(227, 38)
        Me.mnu2LIBEXTRAS.Text = "Liberações Extras"
        '
        'mnu2REL_BLOQEXTRA
        '
        Me.mnu2REL_BLOQEXTRA.Image = My.Resources.Resources.imgREL
        Me.mnu2REL_BLOQEXTRA.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.mnu2REL_BLOQEXTRA.Name = "mnu2REL_BLOQEXTRA"
        Me.mnu2REL_BLOQEXTRA.Size = New System.Drawing.Size(227, 38)
        Me.mnu2REL_BLOQEXTRA.Text = "Bloqueios Extras"
        '
        'mnu2REL_DIST_HORARIOS
        '
        Me.mnu2REL_DIST_HORARIOS.Image = My.Resources.Resources.imgREL
        Me.mnu2REL_DIST_HORARIOS.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.mnu2REL_DIST_HORARIOS.Name = "mnu2REL_DIST_HORARIOS"
        Me.mnu2REL_DIST_HORARIOS.Size = New System.Drawing.Size(227, 38)
        Me.mnu2REL_DIST_HORARIOS.Text = "Distribuição de Horários"
        '
        'mnu2REL_VEICULOS
        '
        Me.mnu2REL_VEICULOS.Image = My.Resources.Resources.imgREL
        Me.mnu2REL_VEICULOS.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.mnu2REL_VEICULOS.Name = "mnu2REL_VEICULOS"
        Me.mnu2REL_VEICULOS.Size = New System.Drawing.Size(227, 38)
        Me.mnu2REL_VEICULOS.Text = "Veículos"
        '
        'mnu2RELPESSOAS
        '
        Me.mnu2RELPESSOAS.Image = My.Resources.Resources.imgREL
        Me.mnu2RELPESSOAS.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.mnu2RELPESSOAS.Name = "mnu2RELPESSOAS"
        Me.mnu2RELPESSOAS.Size = New System.Drawing.Size(227, 38)
        Me.mnu2RELPESSOAS.Text = "Pessoas"
        '
        'mnu2ETIQUETAS
        '
        Me.mnu2ETIQUETAS.Image = My.Resources.Resources.iETIQUETA
        Me.mnu2ETIQUETAS.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.mnu2ETIQUETAS.Name = "mnu2ETIQUETAS"
        Me.mnu2ETIQUETAS.Size = New System.Drawing.Size(227, 38)
        Me.mnu2ETIQUETAS.Text = "Etiquetas"
        '
        'mnu2REL_PERSONALIZADOS
        '
        Me.mnu2REL_PERSONALIZADOS.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnu3REL_PERSONALIZADOS_CADASTRO})
        Me.mnu2REL_PERSONALIZADOS.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.mnu2REL_PERSONALIZADOS.Name = "mnu2REL_PERSONALIZADOS"
        Me.mnu2REL_PERSONALIZADOS.Size = New System.Drawing.Size(227, 38)
        Me.mnu2REL_PERSONALIZADOS.Text = "Personalizados"
        '
        'mnu3REL_PERSONALIZADOS_CADASTRO
        '
        Me.mnu3REL_PERSONALIZADOS_CADASTRO.Image = My.Resources.Resources.imgREL_PERSONALIZADO
        Me.mnu3REL_PERSONALIZADOS_CADASTRO.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.mnu3REL_PERSONALIZADOS_CADASTRO.Name = "mnu3REL_PERSONALIZADOS_CADASTRO"
        Me.mnu3REL_PERSONALIZADOS_CADASTRO.Size = New System.Drawing.Size(142, 38)
        Me.mnu3REL_PERSONALIZADOS_CADASTRO.Text = "Cadastro"
        '
        'mnu1JANELA
        '
        Me.mnu1JANELA.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnu2FECHAR_TODAS})
        Me.mnu1JANELA.Name = "mnu1JANELA"
        Me.mnu1JANELA.Size = New System.Drawing.Size(55, 20)
        Me.mnu1JANELA.Text = "Janela"
        '
        'mnu2FECHAR_TODAS
        '
        Me.mnu2FECHAR_TODAS.Image = My.Resources.Resources.iFECHAR_TODAS
        Me.mnu2FECHAR_TODAS.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.mnu2FECHAR_TODAS.Name = "mnu2FECHAR_TODAS"
        Me.mnu2FECHAR_TODAS.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.T), System.Windows.Forms.Keys)
        Me.mnu2FECHAR_TODAS.Size = New System.Drawing.Size(209, 38)
        Me.mnu2FECHAR_TODAS.Text = "Fechar Todas"
        '
        'mnu1AJUDA
        '
        Me.mnu1AJUDA.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnu2CONTEUDO_AJUDA, Me.mnu2SOFTWARE_LICENCIADO, Me.mnu2POLITICA_PRIVACIDADE, Me.mnu2CONTRATO_LICENCIAMENTO, Me.mnu2OBTER_SUPORTE, Me.ToolStripSeparator7, Me.mnu2SOBRE})
        Me.mnu1AJUDA.Name = "mnu1AJUDA"
        Me.mnu1AJUDA.Size = New System.Drawing.Size(52, 20)
        Me.mnu1AJUDA.Text = "Ajuda"
        '
        'mnu2CONTEUDO_AJUDA
        '
        Me.mnu2CONTEUDO_AJUDA.Image = My.Resources.Resources.iAJUDA
        Me.mnu2CONTEUDO_AJUDA.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.mnu2CONTEUDO_AJUDA.Name = "mnu2CONTEUDO_AJUDA"
        Me.mnu2CONTEUDO_AJUDA.Size = New System.Drawing.Size(248, 38)
        Me.mnu2CONTEUDO_AJUDA.Text = "Conteúdo da Ajuda"
        '
        'mnu2SOFTWARE_LICENCIADO
        '
        Me.mnu2SOFTWARE_LICENCIADO.Image = My.Resources.Resources.iAJUDA
        Me.mnu2SOFTWARE_LICENCIADO.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.mnu2SOFTWARE_LICENCIADO.Name = "mnu2SOFTWARE_LICENCIADO"
        Me.mnu2SOFTWARE_LICENCIADO.Size = New System.Drawing.Size(248, 38)
        Me.mnu2SOFTWARE_LICENCIADO.Text = "Meu Software é Licenciado?"
        '
        'mnu2POLITICA_PRIVACIDADE
        '
        Me.mnu2POLITICA_PRIVACIDADE.Image = My.Resources.Resources.iESTADOCIVIL
        Me.mnu2POLITICA_PRIVACIDADE.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.mnu2POLITICA_PRIVACIDADE.Name = "mnu2POLITICA_PRIVACIDADE"
        Me.mnu2POLITICA_PRIVACIDADE.Size = New System.Drawing.Size(248, 38)
        Me.mnu2POLITICA_PRIVACIDADE.Text = "Política de Privacidade"
        '
        'mnu2CONTRATO_LICENCIAMENTO
        '
        Me.mnu2CONTRATO_LICENCIAMENTO.Image = My.Resources.Resources.iESTADOCIVIL
        Me.mnu2CONTRATO_LICENCIAMENTO.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.mnu2CONTRATO_LICENCIAMENTO.Name = "mnu2CONTRATO_LICENCIAMENTO"
        Me.mnu2CONTRATO_LICENCIAMENTO.Size = New System.Drawing.Size(248, 38)
        Me.mnu2CONTRATO_LICENCIAMENTO.Text = "Contrato de Licenciamento"
        '
        'mnu2OBTER_SUPORTE
        '
        Me.mnu2OBTER_SUPORTE.Image = My.Resources.Resources.iSUPORTE
        Me.mnu2OBTER_SUPORTE.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.mnu2OBTER_SUPORTE.Name = "mnu2OBTER_SUPORTE"
        Me.mnu2OBTER_SUPORTE.Size = New System.Drawing.Size(248, 38)
        Me.mnu2OBTER_SUPORTE.Text = "Como Obter Suporte"
        '
        'ToolStripSeparator7
        '
        Me.ToolStripSeparator7.Name = "ToolStripSeparator7"
        Me.ToolStripSeparator7.Size = New System.Drawing.Size(245, 6)
        '
        'mnu2SOBRE
        '
        Me.mnu2SOBRE.Name = "mnu2SOBRE"
        Me.mnu2SOBRE.Size = New System.Drawing.Size(248, 38)
        Me.mnu2SOBRE.Text = "Sobre o Sistema"
        '
        'mnu2REL_OCORRENCIAS
        '
        Me.mnu2REL_OCORRENCIAS.Image = My.Resources.Resources.imgREL
        Me.mnu2REL_OCORRENCIAS.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.mnu2REL_OCORRENCIAS.Name = "mnu2REL_OCORRENCIAS"
        Me.mnu2REL_OCORRENCIAS.Size = New System.Drawing.Size(257, 38)
        Me.mnu2REL_OCORRENCIAS.Text = "Ocorrências"
        '
        'lnkMENSAGENS
        '
        Me.lnkMENSAGENS.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lnkMENSAGENS.AutoSize = True
        Me.lnkMENSAGENS.Location = New System.Drawing.Point(123, 5)
        Me.lnkMENSAGENS.Margin = New System.Windows.Forms.Padding(3, 5, 3, 0)
        Me.lnkMENSAGENS.Name = "lnkMENSAGENS"
        Me.lnkMENSAGENS.Size = New System.Drawing.Size(70, 13)
        Me.lnkMENSAGENS.TabIndex = 8
        Me.lnkMENSAGENS.TabStop = True
        Me.lnkMENSAGENS.Text = "Mensagens"
        Me.lnkMENSAGENS.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'imgMensagemAviso
        '
        Me.imgMensagemAviso.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.imgMensagemAviso.Image = My.Resources.Resources.invalido
        Me.imgMensagemAviso.Location = New System.Drawing.Point(199, 3)
        Me.imgMensagemAviso.Name = "imgMensagemAviso"
        Me.imgMensagemAviso.Size = New System.Drawing.Size(19, 17)
        Me.imgMensagemAviso.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.imgMensagemAviso.TabIndex = 10
        Me.imgMensagemAviso.TabStop = False
        Me.imgMensagemAviso.Visible = False
        '
        'FlowLayoutPanel1
        '
        Me.FlowLayoutPanel1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.FlowLayoutPanel1.BackColor = System.Drawing.SystemColors.Menu
        Me.FlowLayoutPanel1.Controls.Add(Me.imgMensagemAviso)
        Me.FlowLayoutPanel1.Controls.Add(Me.lnkMENSAGENS)
        Me.FlowLayoutPanel1.FlowDirection = System.Windows.Forms.FlowDirection.RightToLeft
        Me.FlowLayoutPanel1.Location = New System.Drawing.Point(1072, 1)
        Me.FlowLayoutPanel1.Name = "FlowLayoutPanel1"
        Me.FlowLayoutPanel1.Size = New System.Drawing.Size(221, 23)
        Me.FlowLayoutPanel1.TabIndex = 11
        '
        'mnuALTERACOES_MASSA
        '
        Me.mnuALTERACOES_MASSA.Image = My.Resources.Resources.iMASSA
        Me.mnuALTERACOES_MASSA.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.mnuALTERACOES_MASSA.Name = "mnuALTERACOES_MASSA"
        Me.mnuALTERACOES_MASSA.Size = New System.Drawing.Size(246, 38)
        Me.mnuALTERACOES_MASSA.Text = "Alterações em Massa"
        '
        'frmPRINCIPAL
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(205, Byte), Integer), CType(CType(217, Byte), Integer), CType(CType(233, Byte), Integer))
        Me.BackgroundImage = My.Resources.Resources.fundo_workspace
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.ClientSize = New System.Drawing.Size(1293, 606)
        Me.Controls.Add(Me.FlowLayoutPanel1)
        Me.Controls.Add(Me.pnlBOTOES)
        Me.Controls.Add(Me.MenuStrip)
        Me.DoubleBuffered = True
        Me.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.IsMdiContainer = True
        Me.Name = "frmPRINCIPAL"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = " "
        Me.pnlBOTOES.ResumeLayout(False)
        CType(Me.imgPROPAGANDA, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        CType(Me.imgLOGO, System.ComponentModel.ISupportInitialize).EndInit()
        Me.MenuStrip.ResumeLayout(False)
        Me.MenuStrip.PerformLayout()
        CType(Me.imgMensagemAviso, System.ComponentModel.ISupportInitialize).EndInit()
        Me.FlowLayoutPanel1.ResumeLayout(False)
        Me.FlowLayoutPanel1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
