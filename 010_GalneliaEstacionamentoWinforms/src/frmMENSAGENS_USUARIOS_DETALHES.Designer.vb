<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMENSAGENS_USUARIOS_DETALHES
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
        Me.Label2 = New System.Windows.Forms.Label()
        Me.btnHELP = New Galnelia.ControlsNet.secFLATBOTAO()
        Me.Panel1 = New Galnelia.ControlsNet.secPANEL()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txtREMETENTE = New Galnelia.ControlsNet.secTEXT()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.txtDESTINATARIO = New Galnelia.ControlsNet.secTEXT()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.txtDATA = New Galnelia.ControlsNet.secTEXT()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.txtASSUNTO = New Galnelia.ControlsNet.secTEXT()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.txtTEXTO = New Galnelia.ControlsNet.secTEXT()
        Me.btnRESPONDER = New Galnelia.ControlsNet.secBOTAO()
        Me.btnFECHAR = New Galnelia.ControlsNet.secBOTAO()
        Me.ToolTipMensagens_Detalhes = New System.Windows.Forms.ToolTip(Me.components)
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
        Me.Label1.Text = "Mensagens |"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(130, 31)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(89, 13)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "Detalhes da mensagem"
        '
        'btnHELP
        '
        Me.btnHELP.Anchor = CType(System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.btnHELP.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnHELP.Image = My.Resources.Resources.iHELP_P
        Me.btnHELP.TabStop = False
        Me.btnHELP.Location = New System.Drawing.Point(467, 6)
        Me.btnHELP.Name = "btnHELP"
        Me.btnHELP.Size = New System.Drawing.Size(21, 21)
        Me.btnHELP.TabIndex = 3
        Me.ToolTipMensagens_Detalhes.SetToolTip(Me.btnHELP, "Conteúdo de ajuda sobre esta tela")
        '
        'Panel1
        '
        Me.Panel1.Anchor = CType(System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.Panel1.Controls.Add(Me.Label3)
        Me.Panel1.Controls.Add(Me.txtREMETENTE)
        Me.Panel1.Controls.Add(Me.Label4)
        Me.Panel1.Controls.Add(Me.txtDESTINATARIO)
        Me.Panel1.Controls.Add(Me.Label5)
        Me.Panel1.Controls.Add(Me.txtDATA)
        Me.Panel1.Controls.Add(Me.Label6)
        Me.Panel1.Controls.Add(Me.txtASSUNTO)
        Me.Panel1.Controls.Add(Me.Label7)
        Me.Panel1.Controls.Add(Me.txtTEXTO)
        Me.Panel1.BackColor = System.Drawing.Color.White
        Me.Panel1.Location = New System.Drawing.Point(12, 59)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(476, 290)
        Me.Panel1.TabIndex = 4
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(13, 19)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(63, 13)
        Me.Label3.TabIndex = 5
        Me.Label3.Text = "Remetente"
        '
        'txtREMETENTE
        '
        Me.txtREMETENTE.ReadOnly = True
        Me.txtREMETENTE.BackColor = System.Drawing.Color.White
        Me.txtREMETENTE.Location = New System.Drawing.Point(110, 15)
        Me.txtREMETENTE.Name = "txtREMETENTE"
        Me.txtREMETENTE.Size = New System.Drawing.Size(350, 21)
        Me.txtREMETENTE.TabIndex = 6
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(13, 46)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(63, 13)
        Me.Label4.TabIndex = 7
        Me.Label4.Text = "Destinatário"
        '
        'txtDESTINATARIO
        '
        Me.txtDESTINATARIO.ReadOnly = True
        Me.txtDESTINATARIO.BackColor = System.Drawing.Color.White
        Me.txtDESTINATARIO.Location = New System.Drawing.Point(110, 42)
        Me.txtDESTINATARIO.Name = "txtDESTINATARIO"
        Me.txtDESTINATARIO.Size = New System.Drawing.Size(350, 21)
        Me.txtDESTINATARIO.TabIndex = 8
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(13, 73)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(63, 13)
        Me.Label5.TabIndex = 9
        Me.Label5.Text = "Data"
        '
        'txtDATA
        '
        Me.txtDATA.ReadOnly = True
        Me.txtDATA.BackColor = System.Drawing.Color.White
        Me.txtDATA.Location = New System.Drawing.Point(110, 69)
        Me.txtDATA.Name = "txtDATA"
        Me.txtDATA.Size = New System.Drawing.Size(130, 21)
        Me.txtDATA.TabIndex = 10
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(13, 100)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(63, 13)
        Me.Label6.TabIndex = 11
        Me.Label6.Text = "Assunto"
        '
        'txtASSUNTO
        '
        Me.txtASSUNTO.ReadOnly = True
        Me.txtASSUNTO.BackColor = System.Drawing.Color.White
        Me.txtASSUNTO.Location = New System.Drawing.Point(110, 96)
        Me.txtASSUNTO.Name = "txtASSUNTO"
        Me.txtASSUNTO.Size = New System.Drawing.Size(350, 21)
        Me.txtASSUNTO.TabIndex = 12
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(13, 127)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(63, 13)
        Me.Label7.TabIndex = 13
        Me.Label7.Text = "Texto"
        '
        'txtTEXTO
        '
        Me.txtTEXTO.Multiline = True
        Me.txtTEXTO.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtTEXTO.ReadOnly = True
        Me.txtTEXTO.BackColor = System.Drawing.Color.White
        Me.txtTEXTO.Location = New System.Drawing.Point(110, 123)
        Me.txtTEXTO.Name = "txtTEXTO"
        Me.txtTEXTO.Size = New System.Drawing.Size(350, 150)
        Me.txtTEXTO.TabIndex = 14
        '
        'btnRESPONDER
        '
        Me.btnRESPONDER.Anchor = CType(System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left, System.Windows.Forms.AnchorStyles)
        Me.btnRESPONDER.Location = New System.Drawing.Point(12, 362)
        Me.btnRESPONDER.Name = "btnRESPONDER"
        Me.btnRESPONDER.Size = New System.Drawing.Size(84, 20)
        Me.btnRESPONDER.TabIndex = 15
        Me.btnRESPONDER.Text = "Responder"
        Me.btnRESPONDER.UseVisualStyleBackColor = True
        '
        'btnFECHAR
        '
        Me.btnFECHAR.Anchor = CType(System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left, System.Windows.Forms.AnchorStyles)
        Me.btnFECHAR.Location = New System.Drawing.Point(102, 362)
        Me.btnFECHAR.Name = "btnFECHAR"
        Me.btnFECHAR.Size = New System.Drawing.Size(84, 20)
        Me.btnFECHAR.TabIndex = 16
        Me.btnFECHAR.Text = "Fechar"
        Me.btnFECHAR.UseVisualStyleBackColor = True
        '
        'frmMENSAGENS_USUARIOS_DETALHES
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(246, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(500, 394)
        Me.Controls.Add(Me.btnFECHAR)
        Me.Controls.Add(Me.btnRESPONDER)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.btnHELP)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.PictureBox1)
        Me.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Name = "frmMENSAGENS_USUARIOS_DETALHES"
        Me.Text = "Mensagens"
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents btnHELP As Galnelia.ControlsNet.secFLATBOTAO
    Friend WithEvents Panel1 As Galnelia.ControlsNet.secPANEL
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txtREMETENTE As Galnelia.ControlsNet.secTEXT
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents txtDESTINATARIO As Galnelia.ControlsNet.secTEXT
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents txtDATA As Galnelia.ControlsNet.secTEXT
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents txtASSUNTO As Galnelia.ControlsNet.secTEXT
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents txtTEXTO As Galnelia.ControlsNet.secTEXT
    Friend WithEvents btnRESPONDER As Galnelia.ControlsNet.secBOTAO
    Friend WithEvents btnFECHAR As Galnelia.ControlsNet.secBOTAO
    Friend WithEvents ToolTipMensagens_Detalhes As System.Windows.Forms.ToolTip
End Class
