<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmESTACOES_DADOS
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
    'Ele pode ser modificado usando o Windows Form Designer.  
    'Não o modifique usando o editor de códigos.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmESTACOES_DADOS))
        Me.Label1 = New System.Windows.Forms.Label()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.Panel1 = New Galnelia.ControlsNet.secPANEL()
        Me.chkCOBRAR_MULTA_REIMPRESSAO = New System.Windows.Forms.CheckBox()
        Me.pnlEQUIPAMENTOS = New Galnelia.ControlsNet.secPANEL()
        Me.btnDESMARCAR = New Galnelia.ControlsNet.secFLATBOTAO()
        Me.btnMARCAR_TODOS = New Galnelia.ControlsNet.secFLATBOTAO()
        Me.lstEQUIPAMENTOS = New System.Windows.Forms.CheckedListBox()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.btnFECHAR = New Galnelia.ControlsNet.secBOTAO()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.lnkEQUIPAMENTOS = New System.Windows.Forms.LinkLabel()
        Me.chkLiberarAcessoPagamento = New System.Windows.Forms.CheckBox()
        Me.chkPERMITIR_REUTILIZAR_NUMERO = New System.Windows.Forms.CheckBox()
        Me.chkPREENCHER_NUMERO_TICKET_MANUALMENTE = New System.Windows.Forms.CheckBox()
        Me.cboAMBIENTE = New Galnelia.ControlsNet.secCOMBOBOX()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.chkPERMITE_LIBERACOES_MANUAIS = New System.Windows.Forms.CheckBox()
        Me.chkEXIGIR_PAGAMENTO_ENTRADA = New System.Windows.Forms.CheckBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.chkPERMITE_DESCONTOS = New System.Windows.Forms.CheckBox()
        Me.chkCONTROLA_CAIXA = New System.Windows.Forms.CheckBox()
        Me.chkPERMITE_SAIDAS = New System.Windows.Forms.CheckBox()
        Me.chkPERMITE_ENTRADAS = New System.Windows.Forms.CheckBox()
        Me.pnlUSUARIOS = New System.Windows.Forms.Panel()
        Me.txtULTIMO_TICKET = New Galnelia.ControlsNet.secTEXT()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.txtULTIMO_LOGIN = New Galnelia.ControlsNet.secTEXT()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txtALTERADO = New Galnelia.ControlsNet.secTEXT()
        Me.txtINCLUIDO = New Galnelia.ControlsNet.secTEXT()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.txtNOME = New Galnelia.ControlsNet.secTEXT()
        Me.txtFONE = New Galnelia.ControlsNet.secTEXT()
        Me.txtFAX = New Galnelia.ControlsNet.secTEXT()
        Me.txtUF = New Galnelia.ControlsNet.secTEXT()
        Me.mskCEP = New Galnelia.ControlsNet.secMASKED()
        Me.txtCIDADE = New Galnelia.ControlsNet.secTEXT()
        Me.txtENDERECO = New Galnelia.ControlsNet.secTEXT()
        Me.txtBAIRRO = New Galnelia.ControlsNet.secTEXT()
        Me.txtOBS = New Galnelia.ControlsNet.secTEXT()
        Me.txtRESPONSAVEL = New Galnelia.ControlsNet.secTEXT()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.lblCEP = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.txtVALOR_MULTA = New Galnelia.ControlsNet.secTEXT()
        Me.lblValorMulta = New System.Windows.Forms.Label()
        Me.btnCANCELAR = New Galnelia.ControlsNet.secBOTAO()
        Me.btnCONCLUIR = New Galnelia.ControlsNet.secBOTAO()
        Me.lblSTATUS = New System.Windows.Forms.Label()
        Me.btnHELP = New Galnelia.ControlsNet.secFLATBOTAO()
        Me.ToolTipEstacoes_Dados = New System.Windows.Forms.ToolTip(Me.components)
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        Me.pnlEQUIPAMENTOS.SuspendLayout()
        Me.pnlUSUARIOS.SuspendLayout()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Verdana", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(50, 21)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(94, 18)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Estações |"
        '
        'PictureBox1
        '
        Me.PictureBox1.BackColor = System.Drawing.Color.Transparent
        Me.PictureBox1.Image = My.Resources.Resources.iESTACAO
        Me.PictureBox1.Location = New System.Drawing.Point(12, 12)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(32, 32)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.PictureBox1.TabIndex = 0
        Me.PictureBox1.TabStop = False
        '
        'Panel1
        '
        Me.Panel1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.Panel1.BackColor = System.Drawing.Color.White
        Me.Panel1.Controls.Add(Me.chkCOBRAR_MULTA_REIMPRESSAO)
        Me.Panel1.Controls.Add(Me.pnlEQUIPAMENTOS)
        Me.Panel1.Controls.Add(Me.lnkEQUIPAMENTOS)
        Me.Panel1.Controls.Add(Me.chkLiberarAcessoPagamento)
        Me.Panel1.Controls.Add(Me.chkPERMITIR_REUTILIZAR_NUMERO)
        Me.Panel1.Controls.Add(Me.chkPREENCHER_NUMERO_TICKET_MANUALMENTE)
        Me.Panel1.Controls.Add(Me.cboAMBIENTE)
        Me.Panel1.Controls.Add(Me.Label13)
        Me.Panel1.Controls.Add(Me.chkPERMITE_LIBERACOES_MANUAIS)
        Me.Panel1.Controls.Add(Me.chkEXIGIR_PAGAMENTO_ENTRADA)
        Me.Panel1.Controls.Add(Me.Label2)
        Me.Panel1.Controls.Add(Me.chkPERMITE_DESCONTOS)
        Me.Panel1.Controls.Add(Me.chkCONTROLA_CAIXA)
        Me.Panel1.Controls.Add(Me.chkPERMITE_SAIDAS)
        Me.Panel1.Controls.Add(Me.chkPERMITE_ENTRADAS)
        Me.Panel1.Controls.Add(Me.pnlUSUARIOS)
        Me.Panel1.Controls.Add(Me.txtNOME)
        Me.Panel1.Controls.Add(Me.txtFONE)
        Me.Panel1.Controls.Add(Me.txtFAX)
        Me.Panel1.Controls.Add(Me.txtUF)
        Me.Panel1.Controls.Add(Me.mskCEP)
        Me.Panel1.Controls.Add(Me.txtCIDADE)
        Me.Panel1.Controls.Add(Me.txtENDERECO)
        Me.Panel1.Controls.Add(Me.txtBAIRRO)
        Me.Panel1.Controls.Add(Me.txtOBS)
        Me.Panel1.Controls.Add(Me.txtRESPONSAVEL)
        Me.Panel1.Controls.Add(Me.Label16)
        Me.Panel1.Controls.Add(Me.Label11)
        Me.Panel1.Controls.Add(Me.Label14)
        Me.Panel1.Controls.Add(Me.Label15)
        Me.Panel1.Controls.Add(Me.Label12)
        Me.Panel1.Controls.Add(Me.lblCEP)
        Me.Panel1.Controls.Add(Me.Label8)
        Me.Panel1.Controls.Add(Me.Label9)
        Me.Panel1.Controls.Add(Me.Label10)
        Me.Panel1.Controls.Add(Me.Label4)
        Me.Panel1.Controls.Add(Me.Label5)
        Me.Panel1.Controls.Add(Me.Label6)
        Me.Panel1.Controls.Add(Me.txtVALOR_MULTA)
        Me.Panel1.Controls.Add(Me.lblValorMulta)
        Me.Panel1.Location = New System.Drawing.Point(12, 50)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(823, 566)
        Me.Panel1.TabIndex = 3
        '
        'chkCOBRAR_MULTA_REIMPRESSAO
        '
        Me.chkCOBRAR_MULTA_REIMPRESSAO.AutoSize = True
        Me.chkCOBRAR_MULTA_REIMPRESSAO.Location = New System.Drawing.Point(451, 342)
        Me.chkCOBRAR_MULTA_REIMPRESSAO.Name = "chkCOBRAR_MULTA_REIMPRESSAO"
        Me.chkCOBRAR_MULTA_REIMPRESSAO.Size = New System.Drawing.Size(277, 17)
        Me.chkCOBRAR_MULTA_REIMPRESSAO.TabIndex = 50
        Me.chkCOBRAR_MULTA_REIMPRESSAO.TabStop = False
        Me.chkCOBRAR_MULTA_REIMPRESSAO.Text = "Cobrar multa para a reimpressão de tickets"
        Me.chkCOBRAR_MULTA_REIMPRESSAO.UseVisualStyleBackColor = True
        Me.chkCOBRAR_MULTA_REIMPRESSAO.Visible = False
        '
        'pnlEQUIPAMENTOS
        '
        Me.pnlEQUIPAMENTOS.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(246, Byte), Integer))
        Me.pnlEQUIPAMENTOS.Controls.Add(Me.btnDESMARCAR)
        Me.pnlEQUIPAMENTOS.Controls.Add(Me.btnMARCAR_TODOS)
        Me.pnlEQUIPAMENTOS.Controls.Add(Me.lstEQUIPAMENTOS)
        Me.pnlEQUIPAMENTOS.Controls.Add(Me.Label20)
        Me.pnlEQUIPAMENTOS.Controls.Add(Me.btnFECHAR)
        Me.pnlEQUIPAMENTOS.Controls.Add(Me.Label21)
        Me.pnlEQUIPAMENTOS.Location = New System.Drawing.Point(254, 12)
        Me.pnlEQUIPAMENTOS.Name = "pnlEQUIPAMENTOS"
        Me.pnlEQUIPAMENTOS.Size = New System.Drawing.Size(312, 285)
        Me.pnlEQUIPAMENTOS.TabIndex = 46
        Me.pnlEQUIPAMENTOS.Visible = False
        '
        'btnDESMARCAR
        '
        Me.btnDESMARCAR.BackgroundImage = My.Resources.Resources.desmarcar
        Me.btnDESMARCAR.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.btnDESMARCAR.FlatAppearance.BorderSize = 0
        Me.btnDESMARCAR.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(CType(CType(144, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(232, Byte), Integer))
        Me.btnDESMARCAR.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(216, Byte), Integer), CType(CType(232, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.btnDESMARCAR.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnDESMARCAR.Location = New System.Drawing.Point(282, 93)
        Me.btnDESMARCAR.Name = "btnDESMARCAR"
        Me.btnDESMARCAR.Size = New System.Drawing.Size(18, 18)
        Me.btnDESMARCAR.TabIndex = 76
        Me.btnDESMARCAR.TabStop = False
        Me.btnDESMARCAR.UseVisualStyleBackColor = True
        '
        'btnMARCAR_TODOS
        '
        Me.btnMARCAR_TODOS.BackgroundImage = My.Resources.Resources.marcar
        Me.btnMARCAR_TODOS.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.btnMARCAR_TODOS.FlatAppearance.BorderSize = 0
        Me.btnMARCAR_TODOS.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(CType(CType(144, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(232, Byte), Integer))
        Me.btnMARCAR_TODOS.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(216, Byte), Integer), CType(CType(232, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.btnMARCAR_TODOS.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnMARCAR_TODOS.Location = New System.Drawing.Point(282, 69)
        Me.btnMARCAR_TODOS.Name = "btnMARCAR_TODOS"
        Me.btnMARCAR_TODOS.Size = New System.Drawing.Size(18, 18)
        Me.btnMARCAR_TODOS.TabIndex = 75
        Me.btnMARCAR_TODOS.TabStop = False
        Me.btnMARCAR_TODOS.UseVisualStyleBackColor = True
        '
        'lstEQUIPAMENTOS
        '
        Me.lstEQUIPAMENTOS.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lstEQUIPAMENTOS.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.lstEQUIPAMENTOS.FormattingEnabled = True
        Me.lstEQUIPAMENTOS.Location = New System.Drawing.Point(17, 69)
        Me.lstEQUIPAMENTOS.Name = "lstEQUIPAMENTOS"
        Me.lstEQUIPAMENTOS.Size = New System.Drawing.Size(259, 164)
        Me.lstEQUIPAMENTOS.TabIndex = 63
        '
        'Label20
        '
        Me.Label20.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label20.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.Label20.Location = New System.Drawing.Point(17, 31)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(281, 35)
        Me.Label20.TabIndex = 17
        Me.Label20.Text = "Selecione os equipamentos que participarão deste grupo de liberação"
        '
        'btnFECHAR
        '
        Me.btnFECHAR.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnFECHAR.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.btnFECHAR.Location = New System.Drawing.Point(201, 248)
        Me.btnFECHAR.Name = "btnFECHAR"
        Me.btnFECHAR.Size = New System.Drawing.Size(75, 20)
        Me.btnFECHAR.TabIndex = 2
        Me.btnFECHAR.Text = "Fechar"
        Me.btnFECHAR.UseVisualStyleBackColor = True
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label21.Location = New System.Drawing.Point(5, 5)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(112, 16)
        Me.Label21.TabIndex = 2
        Me.Label21.Text = "Equipamentos"
        '
        'lnkEQUIPAMENTOS
        '
        Me.lnkEQUIPAMENTOS.AutoSize = True
        Me.lnkEQUIPAMENTOS.Enabled = False
        Me.lnkEQUIPAMENTOS.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lnkEQUIPAMENTOS.Location = New System.Drawing.Point(469, 323)
        Me.lnkEQUIPAMENTOS.Name = "lnkEQUIPAMENTOS"
        Me.lnkEQUIPAMENTOS.Size = New System.Drawing.Size(87, 13)
        Me.lnkEQUIPAMENTOS.TabIndex = 35
        Me.lnkEQUIPAMENTOS.TabStop = True
        Me.lnkEQUIPAMENTOS.Text = "Equipamentos"
        '
        'chkLiberarAcessoPagamento
        '
        Me.chkLiberarAcessoPagamento.AutoSize = True
        Me.chkLiberarAcessoPagamento.Location = New System.Drawing.Point(451, 303)
        Me.chkLiberarAcessoPagamento.Name = "chkLiberarAcessoPagamento"
        Me.chkLiberarAcessoPagamento.Size = New System.Drawing.Size(240, 17)
        Me.chkLiberarAcessoPagamento.TabIndex = 34
        Me.chkLiberarAcessoPagamento.TabStop = False
        Me.chkLiberarAcessoPagamento.Text = "Liberar acesso ao efetuar pagamento"
        Me.chkLiberarAcessoPagamento.UseVisualStyleBackColor = True
        '
        'chkPERMITIR_REUTILIZAR_NUMERO
        '
        Me.chkPERMITIR_REUTILIZAR_NUMERO.AutoSize = True
        Me.chkPERMITIR_REUTILIZAR_NUMERO.Enabled = False
        Me.chkPERMITIR_REUTILIZAR_NUMERO.Location = New System.Drawing.Point(451, 280)
        Me.chkPERMITIR_REUTILIZAR_NUMERO.Name = "chkPERMITIR_REUTILIZAR_NUMERO"
        Me.chkPERMITIR_REUTILIZAR_NUMERO.Size = New System.Drawing.Size(352, 17)
        Me.chkPERMITIR_REUTILIZAR_NUMERO.TabIndex = 33
        Me.chkPERMITIR_REUTILIZAR_NUMERO.TabStop = False
        Me.chkPERMITIR_REUTILIZAR_NUMERO.Text = "Permite reutilizar o Nº Identificador de tickets finalizados"
        Me.chkPERMITIR_REUTILIZAR_NUMERO.UseVisualStyleBackColor = True
        '
        'chkPREENCHER_NUMERO_TICKET_MANUALMENTE
        '
        Me.chkPREENCHER_NUMERO_TICKET_MANUALMENTE.AutoSize = True
        Me.chkPREENCHER_NUMERO_TICKET_MANUALMENTE.Location = New System.Drawing.Point(451, 257)
        Me.chkPREENCHER_NUMERO_TICKET_MANUALMENTE.Name = "chkPREENCHER_NUMERO_TICKET_MANUALMENTE"
        Me.chkPREENCHER_NUMERO_TICKET_MANUALMENTE.Size = New System.Drawing.Size(358, 17)
        Me.chkPREENCHER_NUMERO_TICKET_MANUALMENTE.TabIndex = 32
        Me.chkPREENCHER_NUMERO_TICKET_MANUALMENTE.TabStop = False
        Me.chkPREENCHER_NUMERO_TICKET_MANUALMENTE.Text = "Exigir preenchimento manual do Nº Identificador do ticket"
        Me.chkPREENCHER_NUMERO_TICKET_MANUALMENTE.UseVisualStyleBackColor = True
        '
        'cboAMBIENTE
        '
        Me.cboAMBIENTE.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Append
        Me.cboAMBIENTE.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cboAMBIENTE.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.cboAMBIENTE.FormattingEnabled = True
        Me.cboAMBIENTE.Location = New System.Drawing.Point(114, 369)
        Me.cboAMBIENTE.MaxLength = 20
        Me.cboAMBIENTE.Name = "cboAMBIENTE"
        Me.cboAMBIENTE.Size = New System.Drawing.Size(255, 21)
        Me.cboAMBIENTE.TabIndex = 23
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.Label13.Location = New System.Drawing.Point(13, 377)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(61, 13)
        Me.Label13.TabIndex = 22
        Me.Label13.Text = "Ambiente"
        '
        'chkPERMITE_LIBERACOES_MANUAIS
        '
        Me.chkPERMITE_LIBERACOES_MANUAIS.AutoSize = True
        Me.chkPERMITE_LIBERACOES_MANUAIS.Location = New System.Drawing.Point(451, 234)
        Me.chkPERMITE_LIBERACOES_MANUAIS.Name = "chkPERMITE_LIBERACOES_MANUAIS"
        Me.chkPERMITE_LIBERACOES_MANUAIS.Size = New System.Drawing.Size(226, 17)
        Me.chkPERMITE_LIBERACOES_MANUAIS.TabIndex = 29
        Me.chkPERMITE_LIBERACOES_MANUAIS.TabStop = False
        Me.chkPERMITE_LIBERACOES_MANUAIS.Text = "Permite Liberar Equipamentos"
        Me.chkPERMITE_LIBERACOES_MANUAIS.UseVisualStyleBackColor = True
        '
        'chkEXIGIR_PAGAMENTO_ENTRADA
        '
        Me.chkEXIGIR_PAGAMENTO_ENTRADA.AutoSize = True
        Me.chkEXIGIR_PAGAMENTO_ENTRADA.Enabled = False
        Me.chkEXIGIR_PAGAMENTO_ENTRADA.Location = New System.Drawing.Point(451, 211)
        Me.chkEXIGIR_PAGAMENTO_ENTRADA.Name = "chkEXIGIR_PAGAMENTO_ENTRADA"
        Me.chkEXIGIR_PAGAMENTO_ENTRADA.Size = New System.Drawing.Size(245, 17)
        Me.chkEXIGIR_PAGAMENTO_ENTRADA.TabIndex = 28
        Me.chkEXIGIR_PAGAMENTO_ENTRADA.TabStop = False
        Me.chkEXIGIR_PAGAMENTO_ENTRADA.Text = "Exigir pagamento ao registrar entrada"
        Me.chkEXIGIR_PAGAMENTO_ENTRADA.UseVisualStyleBackColor = True
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.Label2.Location = New System.Drawing.Point(429, 123)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(54, 13)
        Me.Label2.TabIndex = 24
        Me.Label2.Text = "Opções"
        '
        'chkPERMITE_DESCONTOS
        '
        Me.chkPERMITE_DESCONTOS.AutoSize = True
        Me.chkPERMITE_DESCONTOS.Enabled = False
        Me.chkPERMITE_DESCONTOS.Location = New System.Drawing.Point(760, 187)
        Me.chkPERMITE_DESCONTOS.Name = "chkPERMITE_DESCONTOS"
        Me.chkPERMITE_DESCONTOS.Size = New System.Drawing.Size(266, 17)
        Me.chkPERMITE_DESCONTOS.TabIndex = 30
        Me.chkPERMITE_DESCONTOS.TabStop = False
        Me.chkPERMITE_DESCONTOS.Text = "Permite conceder descontos de convênios"
        Me.chkPERMITE_DESCONTOS.UseVisualStyleBackColor = True
        Me.chkPERMITE_DESCONTOS.Visible = False
        '
        'chkCONTROLA_CAIXA
        '
        Me.chkCONTROLA_CAIXA.AutoSize = True
        Me.chkCONTROLA_CAIXA.Checked = True
        Me.chkCONTROLA_CAIXA.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkCONTROLA_CAIXA.Location = New System.Drawing.Point(451, 188)
        Me.chkCONTROLA_CAIXA.Name = "chkCONTROLA_CAIXA"
        Me.chkCONTROLA_CAIXA.Size = New System.Drawing.Size(213, 17)
        Me.chkCONTROLA_CAIXA.TabIndex = 27
        Me.chkCONTROLA_CAIXA.TabStop = False
        Me.chkCONTROLA_CAIXA.Text = "Controla caixa para pagamentos"
        Me.chkCONTROLA_CAIXA.UseVisualStyleBackColor = True
        '
        'chkPERMITE_SAIDAS
        '
        Me.chkPERMITE_SAIDAS.AutoSize = True
        Me.chkPERMITE_SAIDAS.Location = New System.Drawing.Point(451, 165)
        Me.chkPERMITE_SAIDAS.Name = "chkPERMITE_SAIDAS"
        Me.chkPERMITE_SAIDAS.Size = New System.Drawing.Size(216, 17)
        Me.chkPERMITE_SAIDAS.TabIndex = 26
        Me.chkPERMITE_SAIDAS.TabStop = False
        Me.chkPERMITE_SAIDAS.Text = "Permite registrar saída de tickets"
        Me.chkPERMITE_SAIDAS.UseVisualStyleBackColor = True
        '
        'chkPERMITE_ENTRADAS
        '
        Me.chkPERMITE_ENTRADAS.AutoSize = True
        Me.chkPERMITE_ENTRADAS.Location = New System.Drawing.Point(451, 142)
        Me.chkPERMITE_ENTRADAS.Name = "chkPERMITE_ENTRADAS"
        Me.chkPERMITE_ENTRADAS.Size = New System.Drawing.Size(225, 17)
        Me.chkPERMITE_ENTRADAS.TabIndex = 25
        Me.chkPERMITE_ENTRADAS.TabStop = False
        Me.chkPERMITE_ENTRADAS.Text = "Permite criar tickets para entradas"
        Me.chkPERMITE_ENTRADAS.UseVisualStyleBackColor = True
        '
        'pnlUSUARIOS
        '
        Me.pnlUSUARIOS.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnlUSUARIOS.Controls.Add(Me.txtULTIMO_TICKET)
        Me.pnlUSUARIOS.Controls.Add(Me.Label7)
        Me.pnlUSUARIOS.Controls.Add(Me.txtULTIMO_LOGIN)
        Me.pnlUSUARIOS.Controls.Add(Me.Label3)
        Me.pnlUSUARIOS.Controls.Add(Me.txtALTERADO)
        Me.pnlUSUARIOS.Controls.Add(Me.txtINCLUIDO)
        Me.pnlUSUARIOS.Controls.Add(Me.Label17)
        Me.pnlUSUARIOS.Controls.Add(Me.Label18)
        Me.pnlUSUARIOS.Location = New System.Drawing.Point(434, 400)
        Me.pnlUSUARIOS.Name = "pnlUSUARIOS"
        Me.pnlUSUARIOS.Size = New System.Drawing.Size(369, 113)
        Me.pnlUSUARIOS.TabIndex = 31
        Me.pnlUSUARIOS.Visible = False
        '
        'txtULTIMO_TICKET
        '
        Me.txtULTIMO_TICKET.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtULTIMO_TICKET.AutoTab = True
        Me.txtULTIMO_TICKET.BackColor = System.Drawing.Color.WhiteSmoke
        Me.txtULTIMO_TICKET.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.txtULTIMO_TICKET.Location = New System.Drawing.Point(129, 81)
        Me.txtULTIMO_TICKET.Name = "txtULTIMO_TICKET"
        Me.txtULTIMO_TICKET.ReadOnly = True
        Me.txtULTIMO_TICKET.Size = New System.Drawing.Size(240, 21)
        Me.txtULTIMO_TICKET.TabIndex = 7
        Me.txtULTIMO_TICKET.TabStop = False
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.Label7.Location = New System.Drawing.Point(3, 89)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(78, 13)
        Me.Label7.TabIndex = 6
        Me.Label7.Text = "Último ticket"
        '
        'txtULTIMO_LOGIN
        '
        Me.txtULTIMO_LOGIN.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtULTIMO_LOGIN.AutoTab = True
        Me.txtULTIMO_LOGIN.BackColor = System.Drawing.Color.WhiteSmoke
        Me.txtULTIMO_LOGIN.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.txtULTIMO_LOGIN.Location = New System.Drawing.Point(129, 54)
        Me.txtULTIMO_LOGIN.Name = "txtULTIMO_LOGIN"
        Me.txtULTIMO_LOGIN.ReadOnly = True
        Me.txtULTIMO_LOGIN.Size = New System.Drawing.Size(240, 21)
        Me.txtULTIMO_LOGIN.TabIndex = 5
        Me.txtULTIMO_LOGIN.TabStop = False
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.Label3.Location = New System.Drawing.Point(3, 62)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(74, 13)
        Me.Label3.TabIndex = 4
        Me.Label3.Text = "Último login"
        '
        'txtALTERADO
        '
        Me.txtALTERADO.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtALTERADO.AutoTab = True
        Me.txtALTERADO.BackColor = System.Drawing.Color.WhiteSmoke
        Me.txtALTERADO.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.txtALTERADO.Location = New System.Drawing.Point(129, 27)
        Me.txtALTERADO.Name = "txtALTERADO"
        Me.txtALTERADO.ReadOnly = True
        Me.txtALTERADO.Size = New System.Drawing.Size(240, 21)
        Me.txtALTERADO.TabIndex = 3
        Me.txtALTERADO.TabStop = False
        '
        'txtINCLUIDO
        '
        Me.txtINCLUIDO.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtINCLUIDO.AutoTab = True
        Me.txtINCLUIDO.BackColor = System.Drawing.Color.WhiteSmoke
        Me.txtINCLUIDO.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.txtINCLUIDO.Location = New System.Drawing.Point(129, 0)
        Me.txtINCLUIDO.Name = "txtINCLUIDO"
        Me.txtINCLUIDO.ReadOnly = True
        Me.txtINCLUIDO.Size = New System.Drawing.Size(240, 21)
        Me.txtINCLUIDO.TabIndex = 1
        Me.txtINCLUIDO.TabStop = False
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label17.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.Label17.Location = New System.Drawing.Point(3, 35)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(100, 13)
        Me.Label17.TabIndex = 2
        Me.Label17.Text = "Última alteração"
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label18.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.Label18.Location = New System.Drawing.Point(3, 8)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(75, 13)
        Me.Label18.TabIndex = 0
        Me.Label18.Text = "Incluído por"
        '
        'txtNOME
        '
        Me.txtNOME.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtNOME.AutoTab = True
        Me.txtNOME.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.txtNOME.Location = New System.Drawing.Point(114, 55)
        Me.txtNOME.MaxLength = 100
        Me.txtNOME.Name = "txtNOME"
        Me.txtNOME.Size = New System.Drawing.Size(670, 21)
        Me.txtNOME.TabIndex = 2
        '
        'txtFONE
        '
        Me.txtFONE.AutoTab = True
        Me.txtFONE.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.txtFONE.Location = New System.Drawing.Point(114, 288)
        Me.txtFONE.MaxLength = 20
        Me.txtFONE.Name = "txtFONE"
        Me.txtFONE.Size = New System.Drawing.Size(102, 21)
        Me.txtFONE.TabIndex = 17
        '
        'txtFAX
        '
        Me.txtFAX.AutoTab = True
        Me.txtFAX.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.txtFAX.Location = New System.Drawing.Point(114, 315)
        Me.txtFAX.MaxLength = 20
        Me.txtFAX.Name = "txtFAX"
        Me.txtFAX.Size = New System.Drawing.Size(102, 21)
        Me.txtFAX.TabIndex = 19
        '
        'txtUF
        '
        Me.txtUF.AutoTab = True
        Me.txtUF.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.txtUF.Location = New System.Drawing.Point(114, 233)
        Me.txtUF.MaxLength = 2
        Me.txtUF.Name = "txtUF"
        Me.txtUF.Size = New System.Drawing.Size(77, 21)
        Me.txtUF.TabIndex = 13
        '
        'mskCEP
        '
        Me.mskCEP.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.mskCEP.Location = New System.Drawing.Point(114, 179)
        Me.mskCEP.Mask = "#####-###"
        Me.mskCEP.Name = "mskCEP"
        Me.mskCEP.Size = New System.Drawing.Size(77, 21)
        Me.mskCEP.TabIndex = 9
        '
        'txtCIDADE
        '
        Me.txtCIDADE.AutoTab = True
        Me.txtCIDADE.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.txtCIDADE.Location = New System.Drawing.Point(114, 206)
        Me.txtCIDADE.MaxLength = 50
        Me.txtCIDADE.Name = "txtCIDADE"
        Me.txtCIDADE.Size = New System.Drawing.Size(177, 21)
        Me.txtCIDADE.TabIndex = 11
        '
        'txtENDERECO
        '
        Me.txtENDERECO.AutoTab = True
        Me.txtENDERECO.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.txtENDERECO.Location = New System.Drawing.Point(114, 125)
        Me.txtENDERECO.MaxLength = 100
        Me.txtENDERECO.Name = "txtENDERECO"
        Me.txtENDERECO.Size = New System.Drawing.Size(295, 21)
        Me.txtENDERECO.TabIndex = 5
        '
        'txtBAIRRO
        '
        Me.txtBAIRRO.AutoTab = True
        Me.txtBAIRRO.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.txtBAIRRO.Location = New System.Drawing.Point(114, 152)
        Me.txtBAIRRO.MaxLength = 50
        Me.txtBAIRRO.Name = "txtBAIRRO"
        Me.txtBAIRRO.Size = New System.Drawing.Size(177, 21)
        Me.txtBAIRRO.TabIndex = 7
        '
        'txtOBS
        '
        Me.txtOBS.AutoTab = True
        Me.txtOBS.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.txtOBS.Location = New System.Drawing.Point(114, 342)
        Me.txtOBS.MaxLength = 50
        Me.txtOBS.Name = "txtOBS"
        Me.txtOBS.Size = New System.Drawing.Size(295, 21)
        Me.txtOBS.TabIndex = 21
        '
        'txtRESPONSAVEL
        '
        Me.txtRESPONSAVEL.AutoTab = True
        Me.txtRESPONSAVEL.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.txtRESPONSAVEL.Location = New System.Drawing.Point(114, 261)
        Me.txtRESPONSAVEL.MaxLength = 50
        Me.txtRESPONSAVEL.Name = "txtRESPONSAVEL"
        Me.txtRESPONSAVEL.Size = New System.Drawing.Size(219, 21)
        Me.txtRESPONSAVEL.TabIndex = 15
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label16.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.Label16.Location = New System.Drawing.Point(13, 350)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(29, 13)
        Me.Label16.TabIndex = 20
        Me.Label16.Text = "Obs"
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.Label11.Location = New System.Drawing.Point(13, 269)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(79, 13)
        Me.Label11.TabIndex = 14
        Me.Label11.Text = "Responsável"
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label14.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.Label14.Location = New System.Drawing.Point(13, 323)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(26, 13)
        Me.Label14.TabIndex = 18
        Me.Label14.Text = "Fax"
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label15.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.Label15.Location = New System.Drawing.Point(13, 296)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(55, 13)
        Me.Label15.TabIndex = 16
        Me.Label15.Text = "Telefone"
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.Label12.Location = New System.Drawing.Point(13, 241)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(45, 13)
        Me.Label12.TabIndex = 12
        Me.Label12.Text = "Estado"
        '
        'lblCEP
        '
        Me.lblCEP.AutoSize = True
        Me.lblCEP.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCEP.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.lblCEP.Location = New System.Drawing.Point(13, 187)
        Me.lblCEP.Name = "lblCEP"
        Me.lblCEP.Size = New System.Drawing.Size(30, 13)
        Me.lblCEP.TabIndex = 8
        Me.lblCEP.Text = "CEP"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.Label8.Location = New System.Drawing.Point(13, 214)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(47, 13)
        Me.Label8.TabIndex = 10
        Me.Label8.Text = "Cidade"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.Label9.Location = New System.Drawing.Point(13, 160)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(42, 13)
        Me.Label9.TabIndex = 6
        Me.Label9.Text = "Bairro"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.Label10.Location = New System.Drawing.Point(13, 133)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(60, 13)
        Me.Label10.TabIndex = 4
        Me.Label10.Text = "Endereço"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Verdana", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(13, 97)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(144, 18)
        Me.Label4.TabIndex = 3
        Me.Label4.Text = "Dados Genéricos"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.Label5.Location = New System.Drawing.Point(13, 63)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(40, 13)
        Me.Label5.TabIndex = 1
        Me.Label5.Text = "Nome"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Verdana", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(13, 25)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(194, 18)
        Me.Label6.TabIndex = 0
        Me.Label6.Text = "Dados de Identificação"
        '
        'txtVALOR_MULTA
        '
        Me.txtVALOR_MULTA.AutoTab = True
        Me.txtVALOR_MULTA.Enabled = False
        Me.txtVALOR_MULTA.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.txtVALOR_MULTA.Location = New System.Drawing.Point(511, 365)
        Me.txtVALOR_MULTA.MaxLength = 7
        Me.txtVALOR_MULTA.Name = "txtVALOR_MULTA"
        Me.txtVALOR_MULTA.Size = New System.Drawing.Size(102, 21)
        Me.txtVALOR_MULTA.TabIndex = 49
        Me.txtVALOR_MULTA.Visible = False
        '
        'lblValorMulta
        '
        Me.lblValorMulta.AutoSize = True
        Me.lblValorMulta.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblValorMulta.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.lblValorMulta.Location = New System.Drawing.Point(468, 372)
        Me.lblValorMulta.Name = "lblValorMulta"
        Me.lblValorMulta.Size = New System.Drawing.Size(36, 13)
        Me.lblValorMulta.TabIndex = 48
        Me.lblValorMulta.Text = "Valor"
        Me.lblValorMulta.Visible = False
        '
        'btnCANCELAR
        '
        Me.btnCANCELAR.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnCANCELAR.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnCANCELAR.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.btnCANCELAR.Location = New System.Drawing.Point(107, 632)
        Me.btnCANCELAR.Name = "btnCANCELAR"
        Me.btnCANCELAR.Size = New System.Drawing.Size(84, 20)
        Me.btnCANCELAR.TabIndex = 5
        Me.btnCANCELAR.Text = "Cancelar"
        Me.btnCANCELAR.UseVisualStyleBackColor = True
        '
        'btnCONCLUIR
        '
        Me.btnCONCLUIR.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnCONCLUIR.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnCONCLUIR.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.btnCONCLUIR.Location = New System.Drawing.Point(20, 632)
        Me.btnCONCLUIR.Name = "btnCONCLUIR"
        Me.btnCONCLUIR.Size = New System.Drawing.Size(84, 20)
        Me.btnCONCLUIR.TabIndex = 4
        Me.btnCONCLUIR.Text = "Concluir"
        Me.btnCONCLUIR.UseVisualStyleBackColor = True
        '
        'lblSTATUS
        '
        Me.lblSTATUS.AutoSize = True
        Me.lblSTATUS.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSTATUS.Location = New System.Drawing.Point(150, 26)
        Me.lblSTATUS.Name = "lblSTATUS"
        Me.lblSTATUS.Size = New System.Drawing.Size(89, 13)
        Me.lblSTATUS.TabIndex = 1
        Me.lblSTATUS.Text = "Incluir - Editar"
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
        Me.btnHELP.Location = New System.Drawing.Point(814, 23)
        Me.btnHELP.Name = "btnHELP"
        Me.btnHELP.Size = New System.Drawing.Size(21, 21)
        Me.btnHELP.TabIndex = 2
        Me.btnHELP.TabStop = False
        Me.ToolTipEstacoes_Dados.SetToolTip(Me.btnHELP, "Conteúdo de ajuda sobre esta tela")
        Me.btnHELP.UseVisualStyleBackColor = False
        '
        'frmESTACOES_DADOS
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(246, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(847, 666)
        Me.Controls.Add(Me.btnHELP)
        Me.Controls.Add(Me.lblSTATUS)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.PictureBox1)
        Me.Controls.Add(Me.btnCANCELAR)
        Me.Controls.Add(Me.btnCONCLUIR)
        Me.Controls.Add(Me.Panel1)
        Me.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.Name = "frmESTACOES_DADOS"
        Me.Text = "Cadastro de"
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.pnlEQUIPAMENTOS.ResumeLayout(False)
        Me.pnlEQUIPAMENTOS.PerformLayout()
        Me.pnlUSUARIOS.ResumeLayout(False)
        Me.pnlUSUARIOS.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents btnCANCELAR As Galnelia.ControlsNet.secBOTAO
    Friend WithEvents btnCONCLUIR As Galnelia.ControlsNet.secBOTAO
    Friend WithEvents lblSTATUS As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents lblCEP As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents Panel1 As Galnelia.ControlsNet.secPANEL
    Friend WithEvents pnlUSUARIOS As System.Windows.Forms.Panel
    Friend WithEvents txtNOME As Galnelia.ControlsNet.secTEXT
    Friend WithEvents txtFONE As Galnelia.ControlsNet.secTEXT
    Friend WithEvents txtFAX As Galnelia.ControlsNet.secTEXT
    Friend WithEvents txtUF As Galnelia.ControlsNet.secTEXT
    Friend WithEvents mskCEP As Galnelia.ControlsNet.secMASKED
    Friend WithEvents txtCIDADE As Galnelia.ControlsNet.secTEXT
    Friend WithEvents txtENDERECO As Galnelia.ControlsNet.secTEXT
    Friend WithEvents txtBAIRRO As Galnelia.ControlsNet.secTEXT
    Friend WithEvents txtOBS As Galnelia.ControlsNet.secTEXT
    Friend WithEvents txtRESPONSAVEL As Galnelia.ControlsNet.secTEXT
    Friend WithEvents txtALTERADO As Galnelia.ControlsNet.secTEXT
    Friend WithEvents txtINCLUIDO As Galnelia.ControlsNet.secTEXT
    Friend WithEvents chkPERMITE_DESCONTOS As System.Windows.Forms.CheckBox
    Friend WithEvents chkCONTROLA_CAIXA As System.Windows.Forms.CheckBox
    Friend WithEvents chkPERMITE_SAIDAS As System.Windows.Forms.CheckBox
    Friend WithEvents chkPERMITE_ENTRADAS As System.Windows.Forms.CheckBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtULTIMO_TICKET As Galnelia.ControlsNet.secTEXT
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents txtULTIMO_LOGIN As Galnelia.ControlsNet.secTEXT
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents btnHELP As Galnelia.ControlsNet.secFLATBOTAO
    Friend WithEvents ToolTipEstacoes_Dados As System.Windows.Forms.ToolTip
    Friend WithEvents chkEXIGIR_PAGAMENTO_ENTRADA As System.Windows.Forms.CheckBox
    Friend WithEvents chkPERMITE_LIBERACOES_MANUAIS As System.Windows.Forms.CheckBox
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents cboAMBIENTE As Galnelia.ControlsNet.secCOMBOBOX
    Friend WithEvents chkPREENCHER_NUMERO_TICKET_MANUALMENTE As System.Windows.Forms.CheckBox
    Friend WithEvents chkPERMITIR_REUTILIZAR_NUMERO As System.Windows.Forms.CheckBox
    Friend WithEvents chkLiberarAcessoPagamento As System.Windows.Forms.CheckBox
    Friend WithEvents lnkEQUIPAMENTOS As System.Windows.Forms.LinkLabel
    Friend WithEvents pnlEQUIPAMENTOS As Galnelia.ControlsNet.secPANEL
    Friend WithEvents btnDESMARCAR As Galnelia.ControlsNet.secFLATBOTAO
    Friend WithEvents btnMARCAR_TODOS As Galnelia.ControlsNet.secFLATBOTAO
    Friend WithEvents lstEQUIPAMENTOS As System.Windows.Forms.CheckedListBox
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents btnFECHAR As Galnelia.ControlsNet.secBOTAO
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents txtVALOR_MULTA As Galnelia.ControlsNet.secTEXT
    Friend WithEvents lblValorMulta As System.Windows.Forms.Label
    Friend WithEvents chkCOBRAR_MULTA_REIMPRESSAO As System.Windows.Forms.CheckBox
End Class
