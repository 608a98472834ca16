<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmEQUIPAMENTOS_MODELOS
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
        Me.dgvGRADE = New System.Windows.Forms.DataGridView()
        Me.pnlDADOS = New Galnelia.ControlsNet.secPANEL()
        Me.lblMARCA = New System.Windows.Forms.Label()
        Me.txtMARCA = New Galnelia.ControlsNet.secTEXT()
        Me.lblMODELO = New System.Windows.Forms.Label()
        Me.txtMODELO = New Galnelia.ControlsNet.secTEXT()
        Me.lblPRG_CONFIGURACAO = New System.Windows.Forms.Label()
        Me.txtPRG_CONFIGURACAO = New Galnelia.ControlsNet.secTEXT()
        Me.lblPRG_ENV_DADOS = New System.Windows.Forms.Label()
        Me.txtPRG_ENV_DADOS = New Galnelia.ControlsNet.secTEXT()
        Me.lblPRG_REC_DADOS = New System.Windows.Forms.Label()
        Me.txtPRG_REC_DADOS = New Galnelia.ControlsNet.secTEXT()
        Me.lblPRG_MAN_DIGITAIS = New System.Windows.Forms.Label()
        Me.txtPRG_MAN_DIGITAIS = New Galnelia.ControlsNet.secTEXT()
        Me.lblREC_NOME_ARQUIVO = New System.Windows.Forms.Label()
        Me.txtREC_NOME_ARQUIVO = New Galnelia.ControlsNet.secTEXT()
        Me.lblFORMATO_DATA = New System.Windows.Forms.Label()
        Me.txtFORMATO_DATA = New Galnelia.ControlsNet.secTEXT()
        Me.lblREC_SENTIDO_PALAVRA_SAI = New System.Windows.Forms.Label()
        Me.txtREC_SENTIDO_PALAVRA_SAI = New Galnelia.ControlsNet.secTEXT()
        Me.chkBUSCAR_DIRETORIO = New System.Windows.Forms.CheckBox()
        Me.lblPOS_INI = New System.Windows.Forms.Label()
        Me.lblPOS_TAM = New System.Windows.Forms.Label()
        Me.lblREC_CRACHA = New System.Windows.Forms.Label()
        Me.txtREC_CRACHA_INI = New Galnelia.ControlsNet.secTEXT()
        Me.txtREC_CRACHA_TAM = New Galnelia.ControlsNet.secTEXT()
        Me.lblREC_DATA = New System.Windows.Forms.Label()
        Me.txtREC_DATA_INI = New Galnelia.ControlsNet.secTEXT()
        Me.txtREC_DATA_TAM = New Galnelia.ControlsNet.secTEXT()
        Me.lblREC_HORA = New System.Windows.Forms.Label()
        Me.txtREC_HORA_INI = New Galnelia.ControlsNet.secTEXT()
        Me.txtREC_HORA_TAM = New Galnelia.ControlsNet.secTEXT()
        Me.lblREC_EQUIP = New System.Windows.Forms.Label()
        Me.txtREC_EQUIP_INI = New Galnelia.ControlsNet.secTEXT()
        Me.txtREC_EQUIP_TAM = New Galnelia.ControlsNet.secTEXT()
        Me.lblREC_FUNCAO = New System.Windows.Forms.Label()
        Me.txtREC_FUNCAO_INI = New Galnelia.ControlsNet.secTEXT()
        Me.txtREC_FUNCAO_TAM = New Galnelia.ControlsNet.secTEXT()
        Me.lblREC_SENTIDO = New System.Windows.Forms.Label()
        Me.txtREC_SENTIDO_INI = New Galnelia.ControlsNet.secTEXT()
        Me.txtREC_SENTIDO_TAM = New Galnelia.ControlsNet.secTEXT()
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
        Me.Label1.Text = "Modelos de equipamentos |"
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
        Me.dgvGRADE.Size = New System.Drawing.Size(641, 395)
        Me.dgvGRADE.Anchor = CType(System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.dgvGRADE.AllowUserToAddRows = False
        Me.dgvGRADE.AllowUserToDeleteRows = False
        Me.dgvGRADE.BackgroundColor = System.Drawing.Color.White
        Me.dgvGRADE.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvGRADE.ReadOnly = True
        Me.dgvGRADE.RowHeadersVisible = False
        Me.dgvGRADE.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        '
        'pnlDADOS
        '
        Me.pnlDADOS.Location = New System.Drawing.Point(99, 59)
        Me.pnlDADOS.Name = "pnlDADOS"
        Me.pnlDADOS.Size = New System.Drawing.Size(641, 395)
        Me.pnlDADOS.Anchor = CType(System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.pnlDADOS.BackColor = System.Drawing.Color.White
        Me.pnlDADOS.Controls.Add(Me.lblMARCA)
        Me.pnlDADOS.Controls.Add(Me.txtMARCA)
        Me.pnlDADOS.Controls.Add(Me.lblMODELO)
        Me.pnlDADOS.Controls.Add(Me.txtMODELO)
        Me.pnlDADOS.Controls.Add(Me.lblPRG_CONFIGURACAO)
        Me.pnlDADOS.Controls.Add(Me.txtPRG_CONFIGURACAO)
        Me.pnlDADOS.Controls.Add(Me.lblPRG_ENV_DADOS)
        Me.pnlDADOS.Controls.Add(Me.txtPRG_ENV_DADOS)
        Me.pnlDADOS.Controls.Add(Me.lblPRG_REC_DADOS)
        Me.pnlDADOS.Controls.Add(Me.txtPRG_REC_DADOS)
        Me.pnlDADOS.Controls.Add(Me.lblPRG_MAN_DIGITAIS)
        Me.pnlDADOS.Controls.Add(Me.txtPRG_MAN_DIGITAIS)
        Me.pnlDADOS.Controls.Add(Me.lblREC_NOME_ARQUIVO)
        Me.pnlDADOS.Controls.Add(Me.txtREC_NOME_ARQUIVO)
        Me.pnlDADOS.Controls.Add(Me.lblFORMATO_DATA)
        Me.pnlDADOS.Controls.Add(Me.txtFORMATO_DATA)
        Me.pnlDADOS.Controls.Add(Me.lblREC_SENTIDO_PALAVRA_SAI)
        Me.pnlDADOS.Controls.Add(Me.txtREC_SENTIDO_PALAVRA_SAI)
        Me.pnlDADOS.Controls.Add(Me.chkBUSCAR_DIRETORIO)
        Me.pnlDADOS.Controls.Add(Me.lblPOS_INI)
        Me.pnlDADOS.Controls.Add(Me.lblPOS_TAM)
        Me.pnlDADOS.Controls.Add(Me.lblREC_CRACHA)
        Me.pnlDADOS.Controls.Add(Me.txtREC_CRACHA_INI)
        Me.pnlDADOS.Controls.Add(Me.txtREC_CRACHA_TAM)
        Me.pnlDADOS.Controls.Add(Me.lblREC_DATA)
        Me.pnlDADOS.Controls.Add(Me.txtREC_DATA_INI)
        Me.pnlDADOS.Controls.Add(Me.txtREC_DATA_TAM)
        Me.pnlDADOS.Controls.Add(Me.lblREC_HORA)
        Me.pnlDADOS.Controls.Add(Me.txtREC_HORA_INI)
        Me.pnlDADOS.Controls.Add(Me.txtREC_HORA_TAM)
        Me.pnlDADOS.Controls.Add(Me.lblREC_EQUIP)
        Me.pnlDADOS.Controls.Add(Me.txtREC_EQUIP_INI)
        Me.pnlDADOS.Controls.Add(Me.txtREC_EQUIP_TAM)
        Me.pnlDADOS.Controls.Add(Me.lblREC_FUNCAO)
        Me.pnlDADOS.Controls.Add(Me.txtREC_FUNCAO_INI)
        Me.pnlDADOS.Controls.Add(Me.txtREC_FUNCAO_TAM)
        Me.pnlDADOS.Controls.Add(Me.lblREC_SENTIDO)
        Me.pnlDADOS.Controls.Add(Me.txtREC_SENTIDO_INI)
        Me.pnlDADOS.Controls.Add(Me.txtREC_SENTIDO_TAM)
        Me.pnlDADOS.Controls.Add(Me.btnCONCLUIR)
        Me.pnlDADOS.Controls.Add(Me.btnCANCELAR)
        Me.pnlDADOS.Visible = False
        '
        'lblMARCA
        '
        Me.lblMARCA.Location = New System.Drawing.Point(10, 16)
        Me.lblMARCA.Name = "lblMARCA"
        Me.lblMARCA.AutoSize = True
        Me.lblMARCA.Text = "Marca"
        '
        'txtMARCA
        '
        Me.txtMARCA.Location = New System.Drawing.Point(180, 12)
        Me.txtMARCA.Name = "txtMARCA"
        Me.txtMARCA.Size = New System.Drawing.Size(300, 21)
        '
        'lblMODELO
        '
        Me.lblMODELO.Location = New System.Drawing.Point(10, 42)
        Me.lblMODELO.Name = "lblMODELO"
        Me.lblMODELO.AutoSize = True
        Me.lblMODELO.Text = "Modelo"
        '
        'txtMODELO
        '
        Me.txtMODELO.Location = New System.Drawing.Point(180, 38)
        Me.txtMODELO.Name = "txtMODELO"
        Me.txtMODELO.Size = New System.Drawing.Size(300, 21)
        '
        'lblPRG_CONFIGURACAO
        '
        Me.lblPRG_CONFIGURACAO.Location = New System.Drawing.Point(10, 68)
        Me.lblPRG_CONFIGURACAO.Name = "lblPRG_CONFIGURACAO"
        Me.lblPRG_CONFIGURACAO.AutoSize = True
        Me.lblPRG_CONFIGURACAO.Text = "Programa de configuração"
        '
        'txtPRG_CONFIGURACAO
        '
        Me.txtPRG_CONFIGURACAO.Location = New System.Drawing.Point(180, 64)
        Me.txtPRG_CONFIGURACAO.Name = "txtPRG_CONFIGURACAO"
        Me.txtPRG_CONFIGURACAO.Size = New System.Drawing.Size(300, 21)
        '
        'lblPRG_ENV_DADOS
        '
        Me.lblPRG_ENV_DADOS.Location = New System.Drawing.Point(10, 94)
        Me.lblPRG_ENV_DADOS.Name = "lblPRG_ENV_DADOS"
        Me.lblPRG_ENV_DADOS.AutoSize = True
        Me.lblPRG_ENV_DADOS.Text = "Programa de envio"
        '
        'txtPRG_ENV_DADOS
        '
        Me.txtPRG_ENV_DADOS.Location = New System.Drawing.Point(180, 90)
        Me.txtPRG_ENV_DADOS.Name = "txtPRG_ENV_DADOS"
        Me.txtPRG_ENV_DADOS.Size = New System.Drawing.Size(300, 21)
        '
        'lblPRG_REC_DADOS
        '
        Me.lblPRG_REC_DADOS.Location = New System.Drawing.Point(10, 120)
        Me.lblPRG_REC_DADOS.Name = "lblPRG_REC_DADOS"
        Me.lblPRG_REC_DADOS.AutoSize = True
        Me.lblPRG_REC_DADOS.Text = "Programa de recebimento"
        '
        'txtPRG_REC_DADOS
        '
        Me.txtPRG_REC_DADOS.Location = New System.Drawing.Point(180, 116)
        Me.txtPRG_REC_DADOS.Name = "txtPRG_REC_DADOS"
        Me.txtPRG_REC_DADOS.Size = New System.Drawing.Size(300, 21)
        '
        'lblPRG_MAN_DIGITAIS
        '
        Me.lblPRG_MAN_DIGITAIS.Location = New System.Drawing.Point(10, 146)
        Me.lblPRG_MAN_DIGITAIS.Name = "lblPRG_MAN_DIGITAIS"
        Me.lblPRG_MAN_DIGITAIS.AutoSize = True
        Me.lblPRG_MAN_DIGITAIS.Text = "Programa de digitais"
        '
        'txtPRG_MAN_DIGITAIS
        '
        Me.txtPRG_MAN_DIGITAIS.Location = New System.Drawing.Point(180, 142)
        Me.txtPRG_MAN_DIGITAIS.Name = "txtPRG_MAN_DIGITAIS"
        Me.txtPRG_MAN_DIGITAIS.Size = New System.Drawing.Size(300, 21)
        '
        'lblREC_NOME_ARQUIVO
        '
        Me.lblREC_NOME_ARQUIVO.Location = New System.Drawing.Point(10, 172)
        Me.lblREC_NOME_ARQUIVO.Name = "lblREC_NOME_ARQUIVO"
        Me.lblREC_NOME_ARQUIVO.AutoSize = True
        Me.lblREC_NOME_ARQUIVO.Text = "Arquivo de registros"
        '
        'txtREC_NOME_ARQUIVO
        '
        Me.txtREC_NOME_ARQUIVO.Location = New System.Drawing.Point(180, 168)
        Me.txtREC_NOME_ARQUIVO.Name = "txtREC_NOME_ARQUIVO"
        Me.txtREC_NOME_ARQUIVO.Size = New System.Drawing.Size(300, 21)
        '
        'lblFORMATO_DATA
        '
        Me.lblFORMATO_DATA.Location = New System.Drawing.Point(10, 198)
        Me.lblFORMATO_DATA.Name = "lblFORMATO_DATA"
        Me.lblFORMATO_DATA.AutoSize = True
        Me.lblFORMATO_DATA.Text = "Formato da data"
        '
        'txtFORMATO_DATA
        '
        Me.txtFORMATO_DATA.Location = New System.Drawing.Point(180, 194)
        Me.txtFORMATO_DATA.Name = "txtFORMATO_DATA"
        Me.txtFORMATO_DATA.Size = New System.Drawing.Size(300, 21)
        '
        'lblREC_SENTIDO_PALAVRA_SAI
        '
        Me.lblREC_SENTIDO_PALAVRA_SAI.Location = New System.Drawing.Point(10, 224)
        Me.lblREC_SENTIDO_PALAVRA_SAI.Name = "lblREC_SENTIDO_PALAVRA_SAI"
        Me.lblREC_SENTIDO_PALAVRA_SAI.AutoSize = True
        Me.lblREC_SENTIDO_PALAVRA_SAI.Text = "Palavra de saída"
        '
        'txtREC_SENTIDO_PALAVRA_SAI
        '
        Me.txtREC_SENTIDO_PALAVRA_SAI.Location = New System.Drawing.Point(180, 220)
        Me.txtREC_SENTIDO_PALAVRA_SAI.Name = "txtREC_SENTIDO_PALAVRA_SAI"
        Me.txtREC_SENTIDO_PALAVRA_SAI.Size = New System.Drawing.Size(300, 21)
        '
        'chkBUSCAR_DIRETORIO
        '
        Me.chkBUSCAR_DIRETORIO.Location = New System.Drawing.Point(10, 248)
        Me.chkBUSCAR_DIRETORIO.Name = "chkBUSCAR_DIRETORIO"
        Me.chkBUSCAR_DIRETORIO.Size = New System.Drawing.Size(0, 0)
        Me.chkBUSCAR_DIRETORIO.AutoSize = True
        Me.chkBUSCAR_DIRETORIO.Text = "Programas e arquivo na pasta do sistema"
        '
        'lblPOS_INI
        '
        Me.lblPOS_INI.Location = New System.Drawing.Point(180, 274)
        Me.lblPOS_INI.Name = "lblPOS_INI"
        Me.lblPOS_INI.AutoSize = True
        Me.lblPOS_INI.Text = "Início"
        '
        'lblPOS_TAM
        '
        Me.lblPOS_TAM.Location = New System.Drawing.Point(250, 274)
        Me.lblPOS_TAM.Name = "lblPOS_TAM"
        Me.lblPOS_TAM.AutoSize = True
        Me.lblPOS_TAM.Text = "Tamanho"
        '
        'lblREC_CRACHA
        '
        Me.lblREC_CRACHA.Location = New System.Drawing.Point(10, 296)
        Me.lblREC_CRACHA.Name = "lblREC_CRACHA"
        Me.lblREC_CRACHA.AutoSize = True
        Me.lblREC_CRACHA.Text = "Crachá"
        '
        'txtREC_CRACHA_INI
        '
        Me.txtREC_CRACHA_INI.Location = New System.Drawing.Point(180, 292)
        Me.txtREC_CRACHA_INI.Name = "txtREC_CRACHA_INI"
        Me.txtREC_CRACHA_INI.Size = New System.Drawing.Size(60, 21)
        '
        'txtREC_CRACHA_TAM
        '
        Me.txtREC_CRACHA_TAM.Location = New System.Drawing.Point(250, 292)
        Me.txtREC_CRACHA_TAM.Name = "txtREC_CRACHA_TAM"
        Me.txtREC_CRACHA_TAM.Size = New System.Drawing.Size(60, 21)
        '
        'lblREC_DATA
        '
        Me.lblREC_DATA.Location = New System.Drawing.Point(10, 322)
        Me.lblREC_DATA.Name = "lblREC_DATA"
        Me.lblREC_DATA.AutoSize = True
        Me.lblREC_DATA.Text = "Data"
        '
        'txtREC_DATA_INI
        '
        Me.txtREC_DATA_INI.Location = New System.Drawing.Point(180, 318)
        Me.txtREC_DATA_INI.Name = "txtREC_DATA_INI"
        Me.txtREC_DATA_INI.Size = New System.Drawing.Size(60, 21)
        '
        'txtREC_DATA_TAM
        '
        Me.txtREC_DATA_TAM.Location = New System.Drawing.Point(250, 318)
        Me.txtREC_DATA_TAM.Name = "txtREC_DATA_TAM"
        Me.txtREC_DATA_TAM.Size = New System.Drawing.Size(60, 21)
        '
        'lblREC_HORA
        '
        Me.lblREC_HORA.Location = New System.Drawing.Point(10, 348)
        Me.lblREC_HORA.Name = "lblREC_HORA"
        Me.lblREC_HORA.AutoSize = True
        Me.lblREC_HORA.Text = "Hora"
        '
        'txtREC_HORA_INI
        '
        Me.txtREC_HORA_INI.Location = New System.Drawing.Point(180, 344)
        Me.txtREC_HORA_INI.Name = "txtREC_HORA_INI"
        Me.txtREC_HORA_INI.Size = New System.Drawing.Size(60, 21)
        '
        'txtREC_HORA_TAM
        '
        Me.txtREC_HORA_TAM.Location = New System.Drawing.Point(250, 344)
        Me.txtREC_HORA_TAM.Name = "txtREC_HORA_TAM"
        Me.txtREC_HORA_TAM.Size = New System.Drawing.Size(60, 21)
        '
        'lblREC_EQUIP
        '
        Me.lblREC_EQUIP.Location = New System.Drawing.Point(330, 296)
        Me.lblREC_EQUIP.Name = "lblREC_EQUIP"
        Me.lblREC_EQUIP.AutoSize = True
        Me.lblREC_EQUIP.Text = "Equipamento"
        '
        'txtREC_EQUIP_INI
        '
        Me.txtREC_EQUIP_INI.Location = New System.Drawing.Point(500, 292)
        Me.txtREC_EQUIP_INI.Name = "txtREC_EQUIP_INI"
        Me.txtREC_EQUIP_INI.Size = New System.Drawing.Size(60, 21)
        '
        'txtREC_EQUIP_TAM
        '
        Me.txtREC_EQUIP_TAM.Location = New System.Drawing.Point(570, 292)
        Me.txtREC_EQUIP_TAM.Name = "txtREC_EQUIP_TAM"
        Me.txtREC_EQUIP_TAM.Size = New System.Drawing.Size(60, 21)
        '
        'lblREC_FUNCAO
        '
        Me.lblREC_FUNCAO.Location = New System.Drawing.Point(330, 322)
        Me.lblREC_FUNCAO.Name = "lblREC_FUNCAO"
        Me.lblREC_FUNCAO.AutoSize = True
        Me.lblREC_FUNCAO.Text = "Função"
        '
        'txtREC_FUNCAO_INI
        '
        Me.txtREC_FUNCAO_INI.Location = New System.Drawing.Point(500, 318)
        Me.txtREC_FUNCAO_INI.Name = "txtREC_FUNCAO_INI"
        Me.txtREC_FUNCAO_INI.Size = New System.Drawing.Size(60, 21)
        '
        'txtREC_FUNCAO_TAM
        '
        Me.txtREC_FUNCAO_TAM.Location = New System.Drawing.Point(570, 318)
        Me.txtREC_FUNCAO_TAM.Name = "txtREC_FUNCAO_TAM"
        Me.txtREC_FUNCAO_TAM.Size = New System.Drawing.Size(60, 21)
        '
        'lblREC_SENTIDO
        '
        Me.lblREC_SENTIDO.Location = New System.Drawing.Point(330, 348)
        Me.lblREC_SENTIDO.Name = "lblREC_SENTIDO"
        Me.lblREC_SENTIDO.AutoSize = True
        Me.lblREC_SENTIDO.Text = "Sentido"
        '
        'txtREC_SENTIDO_INI
        '
        Me.txtREC_SENTIDO_INI.Location = New System.Drawing.Point(500, 344)
        Me.txtREC_SENTIDO_INI.Name = "txtREC_SENTIDO_INI"
        Me.txtREC_SENTIDO_INI.Size = New System.Drawing.Size(60, 21)
        '
        'txtREC_SENTIDO_TAM
        '
        Me.txtREC_SENTIDO_TAM.Location = New System.Drawing.Point(570, 344)
        Me.txtREC_SENTIDO_TAM.Name = "txtREC_SENTIDO_TAM"
        Me.txtREC_SENTIDO_TAM.Size = New System.Drawing.Size(60, 21)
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
        'frmEQUIPAMENTOS_MODELOS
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
        Me.Controls.Add(Me.dgvGRADE)
        Me.Controls.Add(Me.pnlDADOS)
        Me.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.Name = "frmEQUIPAMENTOS_MODELOS"
        Me.Text = "Modelos de equipamentos"
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgvGRADE, System.ComponentModel.ISupportInitialize).EndInit()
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
    Friend WithEvents dgvGRADE As System.Windows.Forms.DataGridView
    Friend WithEvents pnlDADOS As Galnelia.ControlsNet.secPANEL
    Friend WithEvents lblMARCA As System.Windows.Forms.Label
    Friend WithEvents txtMARCA As Galnelia.ControlsNet.secTEXT
    Friend WithEvents lblMODELO As System.Windows.Forms.Label
    Friend WithEvents txtMODELO As Galnelia.ControlsNet.secTEXT
    Friend WithEvents lblPRG_CONFIGURACAO As System.Windows.Forms.Label
    Friend WithEvents txtPRG_CONFIGURACAO As Galnelia.ControlsNet.secTEXT
    Friend WithEvents lblPRG_ENV_DADOS As System.Windows.Forms.Label
    Friend WithEvents txtPRG_ENV_DADOS As Galnelia.ControlsNet.secTEXT
    Friend WithEvents lblPRG_REC_DADOS As System.Windows.Forms.Label
    Friend WithEvents txtPRG_REC_DADOS As Galnelia.ControlsNet.secTEXT
    Friend WithEvents lblPRG_MAN_DIGITAIS As System.Windows.Forms.Label
    Friend WithEvents txtPRG_MAN_DIGITAIS As Galnelia.ControlsNet.secTEXT
    Friend WithEvents lblREC_NOME_ARQUIVO As System.Windows.Forms.Label
    Friend WithEvents txtREC_NOME_ARQUIVO As Galnelia.ControlsNet.secTEXT
    Friend WithEvents lblFORMATO_DATA As System.Windows.Forms.Label
    Friend WithEvents txtFORMATO_DATA As Galnelia.ControlsNet.secTEXT
    Friend WithEvents lblREC_SENTIDO_PALAVRA_SAI As System.Windows.Forms.Label
    Friend WithEvents txtREC_SENTIDO_PALAVRA_SAI As Galnelia.ControlsNet.secTEXT
    Friend WithEvents chkBUSCAR_DIRETORIO As System.Windows.Forms.CheckBox
    Friend WithEvents lblPOS_INI As System.Windows.Forms.Label
    Friend WithEvents lblPOS_TAM As System.Windows.Forms.Label
    Friend WithEvents lblREC_CRACHA As System.Windows.Forms.Label
    Friend WithEvents txtREC_CRACHA_INI As Galnelia.ControlsNet.secTEXT
    Friend WithEvents txtREC_CRACHA_TAM As Galnelia.ControlsNet.secTEXT
    Friend WithEvents lblREC_DATA As System.Windows.Forms.Label
    Friend WithEvents txtREC_DATA_INI As Galnelia.ControlsNet.secTEXT
    Friend WithEvents txtREC_DATA_TAM As Galnelia.ControlsNet.secTEXT
    Friend WithEvents lblREC_HORA As System.Windows.Forms.Label
    Friend WithEvents txtREC_HORA_INI As Galnelia.ControlsNet.secTEXT
    Friend WithEvents txtREC_HORA_TAM As Galnelia.ControlsNet.secTEXT
    Friend WithEvents lblREC_EQUIP As System.Windows.Forms.Label
    Friend WithEvents txtREC_EQUIP_INI As Galnelia.ControlsNet.secTEXT
    Friend WithEvents txtREC_EQUIP_TAM As Galnelia.ControlsNet.secTEXT
    Friend WithEvents lblREC_FUNCAO As System.Windows.Forms.Label
    Friend WithEvents txtREC_FUNCAO_INI As Galnelia.ControlsNet.secTEXT
    Friend WithEvents txtREC_FUNCAO_TAM As Galnelia.ControlsNet.secTEXT
    Friend WithEvents lblREC_SENTIDO As System.Windows.Forms.Label
    Friend WithEvents txtREC_SENTIDO_INI As Galnelia.ControlsNet.secTEXT
    Friend WithEvents txtREC_SENTIDO_TAM As Galnelia.ControlsNet.secTEXT
    Friend WithEvents btnCONCLUIR As Galnelia.ControlsNet.secBOTAO
    Friend WithEvents btnCANCELAR As Galnelia.ControlsNet.secBOTAO
End Class
