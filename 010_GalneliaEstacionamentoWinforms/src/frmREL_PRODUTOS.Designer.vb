<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmREL_PRODUTOS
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
        Me.btnOK = New Galnelia.ControlsNet.secBOTAO()
        Me.btnCANCELAR = New Galnelia.ControlsNet.secBOTAO()
        Me.mc = New System.Windows.Forms.MonthCalendar()
        Me.optLISTA_PRECOS = New System.Windows.Forms.RadioButton()
        Me.optESTOQUE = New System.Windows.Forms.RadioButton()
        Me.optFLUXO = New System.Windows.Forms.RadioButton()
        Me.lblTIPO_PRODUTO = New System.Windows.Forms.Label()
        Me.cboTIPO_PRODUTO = New Galnelia.ControlsNet.secCOMBOBOX()
        Me.lblPRODUTO = New System.Windows.Forms.Label()
        Me.cboPRODUTO = New Galnelia.ControlsNet.secCOMBOBOX()
        Me.chkESTOQUE = New System.Windows.Forms.CheckBox()
        Me.cboOP_ESTOQUE = New Galnelia.ControlsNet.secCOMBOBOX()
        Me.txtESTOQUE = New Galnelia.ControlsNet.secTEXT()
        Me.chkPRECO = New System.Windows.Forms.CheckBox()
        Me.cboOP_PRECO = New Galnelia.ControlsNet.secCOMBOBOX()
        Me.txtPRECO = New Galnelia.ControlsNet.secTEXT()
        Me.chkREPOSICAO = New System.Windows.Forms.CheckBox()
        Me.lblPERIODO = New System.Windows.Forms.Label()
        Me.mskDATA_INI = New Galnelia.ControlsNet.secMASKED()
        Me.btnDATA_INI = New Galnelia.ControlsNet.secFLATBOTAO()
        Me.lblATE = New System.Windows.Forms.Label()
        Me.mskDATA_FIM = New Galnelia.ControlsNet.secMASKED()
        Me.btnDATA_FIM = New Galnelia.ControlsNet.secFLATBOTAO()
        Me.lblUSUARIO = New System.Windows.Forms.Label()
        Me.cboUSUARIO = New Galnelia.ControlsNet.secCOMBOBOX()
        Me.lblORDEM = New System.Windows.Forms.Label()
        Me.cboORDEM = New Galnelia.ControlsNet.secCOMBOBOX()
        Me.ToolTip = New System.Windows.Forms.ToolTip(Me.components)
        Me.SecPANEL1.SuspendLayout()
        Me.SuspendLayout()
        Me.PictureBox1.Image = My.Resources.Resources.imgREL
        Me.PictureBox1.Location = New System.Drawing.Point(12, 12)
        Me.PictureBox1.Size = New System.Drawing.Size(32, 32)
        Me.PictureBox1.Name = "PictureBox1"
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Verdana", 11.25!, System.Drawing.FontStyle.Bold)
        Me.Label1.Location = New System.Drawing.Point(50, 26)
        Me.Label1.Name = "Label1"
        Me.Label1.Text = "Relatório |"
        Me.lblSTATUS.AutoSize = True
        Me.lblSTATUS.Location = New System.Drawing.Point(151, 31)
        Me.lblSTATUS.Name = "lblSTATUS"
        Me.lblSTATUS.Text = "Produtos"
        Me.SecPANEL1.BackColor = System.Drawing.Color.White
        Me.SecPANEL1.Controls.Add(Me.optLISTA_PRECOS)
        Me.SecPANEL1.Controls.Add(Me.optESTOQUE)
        Me.SecPANEL1.Controls.Add(Me.optFLUXO)
        Me.SecPANEL1.Controls.Add(Me.lblTIPO_PRODUTO)
        Me.SecPANEL1.Controls.Add(Me.cboTIPO_PRODUTO)
        Me.SecPANEL1.Controls.Add(Me.lblPRODUTO)
        Me.SecPANEL1.Controls.Add(Me.cboPRODUTO)
        Me.SecPANEL1.Controls.Add(Me.chkESTOQUE)
        Me.SecPANEL1.Controls.Add(Me.cboOP_ESTOQUE)
        Me.SecPANEL1.Controls.Add(Me.txtESTOQUE)
        Me.SecPANEL1.Controls.Add(Me.chkPRECO)
        Me.SecPANEL1.Controls.Add(Me.cboOP_PRECO)
        Me.SecPANEL1.Controls.Add(Me.txtPRECO)
        Me.SecPANEL1.Controls.Add(Me.chkREPOSICAO)
        Me.SecPANEL1.Controls.Add(Me.lblPERIODO)
        Me.SecPANEL1.Controls.Add(Me.mskDATA_INI)
        Me.SecPANEL1.Controls.Add(Me.btnDATA_INI)
        Me.SecPANEL1.Controls.Add(Me.lblATE)
        Me.SecPANEL1.Controls.Add(Me.mskDATA_FIM)
        Me.SecPANEL1.Controls.Add(Me.btnDATA_FIM)
        Me.SecPANEL1.Controls.Add(Me.lblUSUARIO)
        Me.SecPANEL1.Controls.Add(Me.cboUSUARIO)
        Me.SecPANEL1.Controls.Add(Me.lblORDEM)
        Me.SecPANEL1.Controls.Add(Me.cboORDEM)
        Me.SecPANEL1.Location = New System.Drawing.Point(12, 55)
        Me.SecPANEL1.Size = New System.Drawing.Size(440, 258)
        Me.SecPANEL1.Name = "SecPANEL1"
        Me.optLISTA_PRECOS.Location = New System.Drawing.Point(15, 17)
        Me.optLISTA_PRECOS.Name = "optLISTA_PRECOS"
        Me.optLISTA_PRECOS.AutoSize = True
        Me.optLISTA_PRECOS.Text = "Lista de preços"
        Me.optLISTA_PRECOS.TabIndex = 0
        Me.optESTOQUE.Location = New System.Drawing.Point(150, 17)
        Me.optESTOQUE.Name = "optESTOQUE"
        Me.optESTOQUE.AutoSize = True
        Me.optESTOQUE.Text = "Estoque"
        Me.optESTOQUE.TabIndex = 1
        Me.optFLUXO.Location = New System.Drawing.Point(250, 17)
        Me.optFLUXO.Name = "optFLUXO"
        Me.optFLUXO.AutoSize = True
        Me.optFLUXO.Text = "Fluxo de estoque"
        Me.optFLUXO.TabIndex = 2
        Me.lblTIPO_PRODUTO.Location = New System.Drawing.Point(15, 46)
        Me.lblTIPO_PRODUTO.Name = "lblTIPO_PRODUTO"
        Me.lblTIPO_PRODUTO.AutoSize = True
        Me.lblTIPO_PRODUTO.Text = "Tipo de produto"
        Me.cboTIPO_PRODUTO.Location = New System.Drawing.Point(150, 42)
        Me.cboTIPO_PRODUTO.Name = "cboTIPO_PRODUTO"
        Me.cboTIPO_PRODUTO.Size = New System.Drawing.Size(260, 21)
        Me.cboTIPO_PRODUTO.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboTIPO_PRODUTO.TabIndex = 3
        Me.lblPRODUTO.Location = New System.Drawing.Point(15, 73)
        Me.lblPRODUTO.Name = "lblPRODUTO"
        Me.lblPRODUTO.AutoSize = True
        Me.lblPRODUTO.Text = "Produto"
        Me.cboPRODUTO.Location = New System.Drawing.Point(150, 69)
        Me.cboPRODUTO.Name = "cboPRODUTO"
        Me.cboPRODUTO.Size = New System.Drawing.Size(260, 21)
        Me.cboPRODUTO.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboPRODUTO.TabIndex = 4
        Me.chkESTOQUE.Location = New System.Drawing.Point(15, 98)
        Me.chkESTOQUE.Name = "chkESTOQUE"
        Me.chkESTOQUE.AutoSize = True
        Me.chkESTOQUE.Text = "Estoque"
        Me.chkESTOQUE.TabIndex = 5
        Me.cboOP_ESTOQUE.Location = New System.Drawing.Point(150, 96)
        Me.cboOP_ESTOQUE.Name = "cboOP_ESTOQUE"
        Me.cboOP_ESTOQUE.Size = New System.Drawing.Size(120, 21)
        Me.cboOP_ESTOQUE.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboOP_ESTOQUE.TabIndex = 6
        Me.txtESTOQUE.Location = New System.Drawing.Point(275, 96)
        Me.txtESTOQUE.Name = "txtESTOQUE"
        Me.txtESTOQUE.Size = New System.Drawing.Size(70, 21)
        Me.txtESTOQUE.MaxLength = 10
        Me.txtESTOQUE.TabIndex = 7
        Me.chkPRECO.Location = New System.Drawing.Point(15, 125)
        Me.chkPRECO.Name = "chkPRECO"
        Me.chkPRECO.AutoSize = True
        Me.chkPRECO.Text = "Preço"
        Me.chkPRECO.TabIndex = 8
        Me.cboOP_PRECO.Location = New System.Drawing.Point(150, 123)
        Me.cboOP_PRECO.Name = "cboOP_PRECO"
        Me.cboOP_PRECO.Size = New System.Drawing.Size(120, 21)
        Me.cboOP_PRECO.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboOP_PRECO.TabIndex = 9
        Me.txtPRECO.Location = New System.Drawing.Point(275, 123)
        Me.txtPRECO.Name = "txtPRECO"
        Me.txtPRECO.Size = New System.Drawing.Size(70, 21)
        Me.txtPRECO.MaxLength = 10
        Me.txtPRECO.TabIndex = 10
        Me.chkREPOSICAO.Location = New System.Drawing.Point(15, 152)
        Me.chkREPOSICAO.Name = "chkREPOSICAO"
        Me.chkREPOSICAO.AutoSize = True
        Me.chkREPOSICAO.Text = "Somente produtos para reposição"
        Me.chkREPOSICAO.TabIndex = 11
        Me.lblPERIODO.Location = New System.Drawing.Point(15, 181)
        Me.lblPERIODO.Name = "lblPERIODO"
        Me.lblPERIODO.AutoSize = True
        Me.lblPERIODO.Text = "Período (fluxo)"
        Me.mskDATA_INI.Location = New System.Drawing.Point(150, 177)
        Me.mskDATA_INI.Name = "mskDATA_INI"
        Me.mskDATA_INI.Size = New System.Drawing.Size(74, 21)
        Me.mskDATA_INI.Mask = "##/##/####"
        Me.mskDATA_INI.TextMaskFormat = System.Windows.Forms.MaskFormat.IncludePromptAndLiterals
        Me.mskDATA_INI.TabIndex = 12
        Me.btnDATA_INI.Location = New System.Drawing.Point(227, 177)
        Me.btnDATA_INI.Name = "btnDATA_INI"
        Me.btnDATA_INI.Size = New System.Drawing.Size(21, 21)
        Me.btnDATA_INI.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnDATA_INI.FlatAppearance.BorderSize = 0
        Me.btnDATA_INI.BackgroundImage = My.Resources.Resources.btCAL
        Me.btnDATA_INI.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.btnDATA_INI.TabStop = False
        Me.lblATE.Location = New System.Drawing.Point(254, 181)
        Me.lblATE.Name = "lblATE"
        Me.lblATE.AutoSize = True
        Me.lblATE.Text = "até"
        Me.mskDATA_FIM.Location = New System.Drawing.Point(282, 177)
        Me.mskDATA_FIM.Name = "mskDATA_FIM"
        Me.mskDATA_FIM.Size = New System.Drawing.Size(74, 21)
        Me.mskDATA_FIM.Mask = "##/##/####"
        Me.mskDATA_FIM.TextMaskFormat = System.Windows.Forms.MaskFormat.IncludePromptAndLiterals
        Me.mskDATA_FIM.TabIndex = 13
        Me.btnDATA_FIM.Location = New System.Drawing.Point(359, 177)
        Me.btnDATA_FIM.Name = "btnDATA_FIM"
        Me.btnDATA_FIM.Size = New System.Drawing.Size(21, 21)
        Me.btnDATA_FIM.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnDATA_FIM.FlatAppearance.BorderSize = 0
        Me.btnDATA_FIM.BackgroundImage = My.Resources.Resources.btCAL
        Me.btnDATA_FIM.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.btnDATA_FIM.TabStop = False
        Me.lblUSUARIO.Location = New System.Drawing.Point(15, 208)
        Me.lblUSUARIO.Name = "lblUSUARIO"
        Me.lblUSUARIO.AutoSize = True
        Me.lblUSUARIO.Text = "Usuário (fluxo)"
        Me.cboUSUARIO.Location = New System.Drawing.Point(150, 204)
        Me.cboUSUARIO.Name = "cboUSUARIO"
        Me.cboUSUARIO.Size = New System.Drawing.Size(260, 21)
        Me.cboUSUARIO.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboUSUARIO.TabIndex = 14
        Me.lblORDEM.Location = New System.Drawing.Point(15, 235)
        Me.lblORDEM.Name = "lblORDEM"
        Me.lblORDEM.AutoSize = True
        Me.lblORDEM.Text = "Ordenar por"
        Me.cboORDEM.Location = New System.Drawing.Point(150, 231)
        Me.cboORDEM.Name = "cboORDEM"
        Me.cboORDEM.Size = New System.Drawing.Size(150, 21)
        Me.cboORDEM.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboORDEM.TabIndex = 15
        Me.btnOK.Location = New System.Drawing.Point(12, 323)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(84, 20)
        Me.btnOK.Text = "OK"
        Me.btnOK.TabIndex = 16
        Me.btnCANCELAR.Location = New System.Drawing.Point(102, 323)
        Me.btnCANCELAR.Name = "btnCANCELAR"
        Me.btnCANCELAR.Size = New System.Drawing.Size(84, 20)
        Me.btnCANCELAR.Text = "Fechar"
        Me.btnCANCELAR.TabIndex = 17
        Me.mc.Location = New System.Drawing.Point(150, 80)
        Me.mc.Name = "mc"
        Me.mc.Visible = False
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(246, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(464, 355)
        Me.Controls.Add(Me.mc)
        Me.Controls.Add(Me.SecPANEL1)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.btnCANCELAR)
        Me.Controls.Add(Me.PictureBox1)
        Me.Controls.Add(Me.lblSTATUS)
        Me.Controls.Add(Me.Label1)
        Me.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.Name = "frmREL_PRODUTOS"
        Me.Text = "Produtos"
        Me.SecPANEL1.ResumeLayout(False)
        Me.SecPANEL1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub

    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents lblSTATUS As System.Windows.Forms.Label
    Friend WithEvents SecPANEL1 As Galnelia.ControlsNet.secPANEL
    Friend WithEvents btnOK As Galnelia.ControlsNet.secBOTAO
    Friend WithEvents btnCANCELAR As Galnelia.ControlsNet.secBOTAO
    Friend WithEvents mc As System.Windows.Forms.MonthCalendar
    Friend WithEvents optLISTA_PRECOS As System.Windows.Forms.RadioButton
    Friend WithEvents optESTOQUE As System.Windows.Forms.RadioButton
    Friend WithEvents optFLUXO As System.Windows.Forms.RadioButton
    Friend WithEvents lblTIPO_PRODUTO As System.Windows.Forms.Label
    Friend WithEvents cboTIPO_PRODUTO As Galnelia.ControlsNet.secCOMBOBOX
    Friend WithEvents lblPRODUTO As System.Windows.Forms.Label
    Friend WithEvents cboPRODUTO As Galnelia.ControlsNet.secCOMBOBOX
    Friend WithEvents chkESTOQUE As System.Windows.Forms.CheckBox
    Friend WithEvents cboOP_ESTOQUE As Galnelia.ControlsNet.secCOMBOBOX
    Friend WithEvents txtESTOQUE As Galnelia.ControlsNet.secTEXT
    Friend WithEvents chkPRECO As System.Windows.Forms.CheckBox
    Friend WithEvents cboOP_PRECO As Galnelia.ControlsNet.secCOMBOBOX
    Friend WithEvents txtPRECO As Galnelia.ControlsNet.secTEXT
    Friend WithEvents chkREPOSICAO As System.Windows.Forms.CheckBox
    Friend WithEvents lblPERIODO As System.Windows.Forms.Label
    Friend WithEvents mskDATA_INI As Galnelia.ControlsNet.secMASKED
    Friend WithEvents btnDATA_INI As Galnelia.ControlsNet.secFLATBOTAO
    Friend WithEvents lblATE As System.Windows.Forms.Label
    Friend WithEvents mskDATA_FIM As Galnelia.ControlsNet.secMASKED
    Friend WithEvents btnDATA_FIM As Galnelia.ControlsNet.secFLATBOTAO
    Friend WithEvents lblUSUARIO As System.Windows.Forms.Label
    Friend WithEvents cboUSUARIO As Galnelia.ControlsNet.secCOMBOBOX
    Friend WithEvents lblORDEM As System.Windows.Forms.Label
    Friend WithEvents cboORDEM As Galnelia.ControlsNet.secCOMBOBOX
    Friend WithEvents ToolTip As System.Windows.Forms.ToolTip
End Class
