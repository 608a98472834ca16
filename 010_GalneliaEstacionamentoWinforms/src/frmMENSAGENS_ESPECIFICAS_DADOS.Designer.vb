<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMENSAGENS_ESPECIFICAS_DADOS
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
        Me.txtPESSOA = New Galnelia.ControlsNet.secTEXT()
        Me.btnPESSOA = New Galnelia.ControlsNet.secBOTAO()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.txtMENSAGEM = New Galnelia.ControlsNet.secTEXT()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.txtMENSAGEM_POPUP = New Galnelia.ControlsNet.secTEXT()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.lstEQUIPAMENTOS = New System.Windows.Forms.CheckedListBox()
        Me.btnCONCLUIR = New Galnelia.ControlsNet.secBOTAO()
        Me.btnCANCELAR = New Galnelia.ControlsNet.secBOTAO()
        Me.ToolTipMensagensEspecificas_Dados = New System.Windows.Forms.ToolTip(Me.components)
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'PictureBox1
        '
        Me.PictureBox1.Image = My.Resources.Resources.iMENSAGENS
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
        Me.Label1.Text = "Mensagens Específicas |"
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
        Me.ToolTipMensagensEspecificas_Dados.SetToolTip(Me.btnHELP, "Conteúdo de ajuda sobre esta tela")
        '
        'Panel1
        '
        Me.Panel1.Anchor = CType(System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.Panel1.Controls.Add(Me.Label3)
        Me.Panel1.Controls.Add(Me.txtPESSOA)
        Me.Panel1.Controls.Add(Me.btnPESSOA)
        Me.Panel1.Controls.Add(Me.Label4)
        Me.Panel1.Controls.Add(Me.txtMENSAGEM)
        Me.Panel1.Controls.Add(Me.Label5)
        Me.Panel1.Controls.Add(Me.txtMENSAGEM_POPUP)
        Me.Panel1.Controls.Add(Me.Label6)
        Me.Panel1.Controls.Add(Me.lstEQUIPAMENTOS)
        Me.Panel1.BackColor = System.Drawing.Color.White
        Me.Panel1.Location = New System.Drawing.Point(12, 59)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(696, 265)
        Me.Panel1.TabIndex = 4
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(13, 24)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(63, 13)
        Me.Label3.TabIndex = 5
        Me.Label3.Text = "Pessoa"
        '
        'txtPESSOA
        '
        Me.txtPESSOA.ReadOnly = True
        Me.txtPESSOA.Location = New System.Drawing.Point(130, 20)
        Me.txtPESSOA.Name = "txtPESSOA"
        Me.txtPESSOA.Size = New System.Drawing.Size(395, 21)
        Me.txtPESSOA.TabIndex = 6
        '
        'btnPESSOA
        '
        Me.btnPESSOA.Location = New System.Drawing.Point(535, 20)
        Me.btnPESSOA.Name = "btnPESSOA"
        Me.btnPESSOA.Size = New System.Drawing.Size(90, 21)
        Me.btnPESSOA.TabIndex = 7
        Me.btnPESSOA.Text = "Procurar"
        Me.btnPESSOA.UseVisualStyleBackColor = True
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(13, 54)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(63, 13)
        Me.Label4.TabIndex = 8
        Me.Label4.Text = "Mensagem"
        '
        'txtMENSAGEM
        '
        Me.txtMENSAGEM.MaxLength = 100
        Me.txtMENSAGEM.Location = New System.Drawing.Point(130, 50)
        Me.txtMENSAGEM.Name = "txtMENSAGEM"
        Me.txtMENSAGEM.Size = New System.Drawing.Size(395, 21)
        Me.txtMENSAGEM.TabIndex = 9
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(13, 84)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(63, 13)
        Me.Label5.TabIndex = 10
        Me.Label5.Text = "Mensagem popup"
        '
        'txtMENSAGEM_POPUP
        '
        Me.txtMENSAGEM_POPUP.MaxLength = 500
        Me.txtMENSAGEM_POPUP.Multiline = True
        Me.txtMENSAGEM_POPUP.Location = New System.Drawing.Point(130, 80)
        Me.txtMENSAGEM_POPUP.Name = "txtMENSAGEM_POPUP"
        Me.txtMENSAGEM_POPUP.Size = New System.Drawing.Size(395, 60)
        Me.txtMENSAGEM_POPUP.TabIndex = 11
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(13, 154)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(63, 13)
        Me.Label6.TabIndex = 12
        Me.Label6.Text = "Equipamentos"
        '
        'lstEQUIPAMENTOS
        '
        Me.lstEQUIPAMENTOS.CheckOnClick = True
        Me.lstEQUIPAMENTOS.Location = New System.Drawing.Point(130, 150)
        Me.lstEQUIPAMENTOS.Name = "lstEQUIPAMENTOS"
        Me.lstEQUIPAMENTOS.Size = New System.Drawing.Size(395, 100)
        Me.lstEQUIPAMENTOS.TabIndex = 13
        '
        'btnCONCLUIR
        '
        Me.btnCONCLUIR.Anchor = CType(System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left, System.Windows.Forms.AnchorStyles)
        Me.btnCONCLUIR.Location = New System.Drawing.Point(12, 337)
        Me.btnCONCLUIR.Name = "btnCONCLUIR"
        Me.btnCONCLUIR.Size = New System.Drawing.Size(84, 20)
        Me.btnCONCLUIR.TabIndex = 14
        Me.btnCONCLUIR.Text = "Concluir"
        Me.btnCONCLUIR.UseVisualStyleBackColor = True
        '
        'btnCANCELAR
        '
        Me.btnCANCELAR.Anchor = CType(System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left, System.Windows.Forms.AnchorStyles)
        Me.btnCANCELAR.Location = New System.Drawing.Point(102, 337)
        Me.btnCANCELAR.Name = "btnCANCELAR"
        Me.btnCANCELAR.Size = New System.Drawing.Size(84, 20)
        Me.btnCANCELAR.TabIndex = 15
        Me.btnCANCELAR.Text = "Cancelar"
        Me.btnCANCELAR.UseVisualStyleBackColor = True
        '
        'frmMENSAGENS_ESPECIFICAS_DADOS
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(246, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(720, 369)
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
        Me.Name = "frmMENSAGENS_ESPECIFICAS_DADOS"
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
    Friend WithEvents txtPESSOA As Galnelia.ControlsNet.secTEXT
    Friend WithEvents btnPESSOA As Galnelia.ControlsNet.secBOTAO
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents txtMENSAGEM As Galnelia.ControlsNet.secTEXT
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents txtMENSAGEM_POPUP As Galnelia.ControlsNet.secTEXT
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents lstEQUIPAMENTOS As System.Windows.Forms.CheckedListBox
    Friend WithEvents btnCONCLUIR As Galnelia.ControlsNet.secBOTAO
    Friend WithEvents btnCANCELAR As Galnelia.ControlsNet.secBOTAO
    Friend WithEvents ToolTipMensagensEspecificas_Dados As System.Windows.Forms.ToolTip
End Class
