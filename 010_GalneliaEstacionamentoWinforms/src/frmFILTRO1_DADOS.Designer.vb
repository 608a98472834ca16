<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmFILTRO1_DADOS
    Inherits System.Windows.Forms.Form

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
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.lblSTATUS = New System.Windows.Forms.Label()
        Me.btnHELP = New Galnelia.ControlsNet.secFLATBOTAO()
        Me.Panel1 = New Galnelia.ControlsNet.secPANEL()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txtDESCRICAO = New Galnelia.ControlsNet.secTEXT()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.cboPROCESSO_LIBERADO = New Galnelia.ControlsNet.secCOMBOBOX()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.cboPROCESSO_NEGADO = New Galnelia.ControlsNet.secCOMBOBOX()
        Me.btnCONCLUIR = New Galnelia.ControlsNet.secBOTAO()
        Me.btnCANCELAR = New Galnelia.ControlsNet.secBOTAO()
        Me.ToolTipFiltro1_Dados = New System.Windows.Forms.ToolTip(Me.components)
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'PictureBox1
        '
        Me.PictureBox1.Image = My.Resources.Resources.iCLASSIF
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.PictureBox1.TabStop = False
        Me.PictureBox1.Location = New System.Drawing.Point(12, 12)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(32, 32)
        Me.PictureBox1.TabIndex = 0
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Verdana", 11.25!, System.Drawing.FontStyle.Bold)
        Me.Label1.Location = New System.Drawing.Point(50, 26)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(72, 18)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "# |"
        '
        'lblSTATUS
        '
        Me.lblSTATUS.AutoSize = True
        Me.lblSTATUS.Location = New System.Drawing.Point(130, 31)
        Me.lblSTATUS.Name = "lblSTATUS"
        Me.lblSTATUS.Size = New System.Drawing.Size(89, 13)
        Me.lblSTATUS.TabIndex = 2
        Me.lblSTATUS.Text = "Incluir - Editar"
        '
        'btnHELP
        '
        Me.btnHELP.Anchor = CType(System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.btnHELP.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnHELP.Image = My.Resources.Resources.iHELP_P
        Me.btnHELP.TabStop = False
        Me.btnHELP.Location = New System.Drawing.Point(687, 6)
        Me.btnHELP.Name = "btnHELP"
        Me.btnHELP.Size = New System.Drawing.Size(21, 21)
        Me.btnHELP.TabIndex = 3
        Me.ToolTipFiltro1_Dados.SetToolTip(Me.btnHELP, "Conteúdo de ajuda sobre esta tela")
        '
        'Panel1
        '
        Me.Panel1.Anchor = CType(System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.Panel1.Controls.Add(Me.Label3)
        Me.Panel1.Controls.Add(Me.txtDESCRICAO)
        Me.Panel1.Controls.Add(Me.Label4)
        Me.Panel1.Controls.Add(Me.cboPROCESSO_LIBERADO)
        Me.Panel1.Controls.Add(Me.Label5)
        Me.Panel1.Controls.Add(Me.cboPROCESSO_NEGADO)
        Me.Panel1.BackColor = System.Drawing.Color.White
        Me.Panel1.Location = New System.Drawing.Point(12, 59)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(696, 120)
        Me.Panel1.TabIndex = 4
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(13, 24)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(63, 13)
        Me.Label3.TabIndex = 5
        Me.Label3.Text = "Descrição"
        '
        'txtDESCRICAO
        '
        Me.txtDESCRICAO.MaxLength = 50
        Me.txtDESCRICAO.Location = New System.Drawing.Point(130, 20)
        Me.txtDESCRICAO.Name = "txtDESCRICAO"
        Me.txtDESCRICAO.Size = New System.Drawing.Size(295, 21)
        Me.txtDESCRICAO.TabIndex = 6
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(13, 54)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(63, 13)
        Me.Label4.TabIndex = 7
        Me.Label4.Text = "Processo ao liberar"
        '
        'cboPROCESSO_LIBERADO
        '
        Me.cboPROCESSO_LIBERADO.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboPROCESSO_LIBERADO.Location = New System.Drawing.Point(190, 50)
        Me.cboPROCESSO_LIBERADO.Name = "cboPROCESSO_LIBERADO"
        Me.cboPROCESSO_LIBERADO.Size = New System.Drawing.Size(235, 21)
        Me.cboPROCESSO_LIBERADO.TabIndex = 8
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(13, 84)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(63, 13)
        Me.Label5.TabIndex = 9
        Me.Label5.Text = "Processo ao negar"
        '
        'cboPROCESSO_NEGADO
        '
        Me.cboPROCESSO_NEGADO.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboPROCESSO_NEGADO.Location = New System.Drawing.Point(190, 80)
        Me.cboPROCESSO_NEGADO.Name = "cboPROCESSO_NEGADO"
        Me.cboPROCESSO_NEGADO.Size = New System.Drawing.Size(235, 21)
        Me.cboPROCESSO_NEGADO.TabIndex = 10
        '
        'btnCONCLUIR
        '
        Me.btnCONCLUIR.Anchor = CType(System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left, System.Windows.Forms.AnchorStyles)
        Me.btnCONCLUIR.Location = New System.Drawing.Point(12, 192)
        Me.btnCONCLUIR.Name = "btnCONCLUIR"
        Me.btnCONCLUIR.Size = New System.Drawing.Size(84, 20)
        Me.btnCONCLUIR.TabIndex = 11
        Me.btnCONCLUIR.Text = "Concluir"
        Me.btnCONCLUIR.UseVisualStyleBackColor = True
        '
        'btnCANCELAR
        '
        Me.btnCANCELAR.Anchor = CType(System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left, System.Windows.Forms.AnchorStyles)
        Me.btnCANCELAR.Location = New System.Drawing.Point(102, 192)
        Me.btnCANCELAR.Name = "btnCANCELAR"
        Me.btnCANCELAR.Size = New System.Drawing.Size(84, 20)
        Me.btnCANCELAR.TabIndex = 12
        Me.btnCANCELAR.Text = "Cancelar"
        Me.btnCANCELAR.UseVisualStyleBackColor = True
        '
        'frmFILTRO1_DADOS
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(246, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(720, 224)
        Me.Controls.Add(Me.btnCANCELAR)
        Me.Controls.Add(Me.btnCONCLUIR)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.btnHELP)
        Me.Controls.Add(Me.lblSTATUS)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.PictureBox1)
        Me.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.Name = "frmFILTRO1_DADOS"
        Me.Text = "Cadastro de"
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents lblSTATUS As System.Windows.Forms.Label
    Friend WithEvents btnHELP As Galnelia.ControlsNet.secFLATBOTAO
    Friend WithEvents Panel1 As Galnelia.ControlsNet.secPANEL
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txtDESCRICAO As Galnelia.ControlsNet.secTEXT
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents cboPROCESSO_LIBERADO As Galnelia.ControlsNet.secCOMBOBOX
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents cboPROCESSO_NEGADO As Galnelia.ControlsNet.secCOMBOBOX
    Friend WithEvents btnCONCLUIR As Galnelia.ControlsNet.secBOTAO
    Friend WithEvents btnCANCELAR As Galnelia.ControlsNet.secBOTAO
    Friend WithEvents ToolTipFiltro1_Dados As System.Windows.Forms.ToolTip
End Class
