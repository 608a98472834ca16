Partial Class frmCONFIG_ESPECIAIS
    Inherits System.Windows.Forms.Form

    'NOTA: o procedimento a seguir é exigido pelo Windows Form Designer
    'Pode ser modificado usando o Windows Form Designer.  
    'Não o modifique usando o editor de códigos.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponentPart5()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmCONFIG_ESPECIAIS))
        Me.cboVELOCIDADE_CONTROLID.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboVELOCIDADE_CONTROLID.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.cboVELOCIDADE_CONTROLID.FormattingEnabled = True
        Me.cboVELOCIDADE_CONTROLID.Location = New System.Drawing.Point(187, 162)
        Me.cboVELOCIDADE_CONTROLID.Name = "cboVELOCIDADE_CONTROLID"
        Me.cboVELOCIDADE_CONTROLID.Size = New System.Drawing.Size(149, 21)
        Me.cboVELOCIDADE_CONTROLID.TabIndex = 159
        '
        'nudROTACIONAR_CONTROL_ID
        '
        Me.nudROTACIONAR_CONTROL_ID.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.nudROTACIONAR_CONTROL_ID.Location = New System.Drawing.Point(187, 131)
        Me.nudROTACIONAR_CONTROL_ID.Maximum = New Decimal(New Integer() {180, 0, 0, 0})
        Me.nudROTACIONAR_CONTROL_ID.Minimum = New Decimal(New Integer() {90, 0, 0, 0})
        Me.nudROTACIONAR_CONTROL_ID.Name = "nudROTACIONAR_CONTROL_ID"
        Me.nudROTACIONAR_CONTROL_ID.Size = New System.Drawing.Size(55, 21)
        Me.nudROTACIONAR_CONTROL_ID.TabIndex = 154
        Me.nudROTACIONAR_CONTROL_ID.Value = New Decimal(New Integer() {180, 0, 0, 0})
        '
        'Label112
        '
        Me.Label112.AutoSize = True
        Me.Label112.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label112.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.Label112.Location = New System.Drawing.Point(29, 133)
        Me.Label112.Name = "Label112"
        Me.Label112.Size = New System.Drawing.Size(103, 13)
        Me.Label112.TabIndex = 157
        Me.Label112.Text = "Rotação do dedo"
        '
        'Label110
        '
        Me.Label110.AutoSize = True
        Me.Label110.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label110.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.Label110.Location = New System.Drawing.Point(29, 165)
        Me.Label110.Name = "Label110"
        Me.Label110.Size = New System.Drawing.Size(145, 13)
        Me.Label110.TabIndex = 155
        Me.Label110.Text = "Velocidade Identificação"
        '
        'nudQUALIDADE_CONTROL_ID
        '
        Me.nudQUALIDADE_CONTROL_ID.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.nudQUALIDADE_CONTROL_ID.Location = New System.Drawing.Point(187, 98)
        Me.nudQUALIDADE_CONTROL_ID.Minimum = New Decimal(New Integer() {40, 0, 0, 0})
        Me.nudQUALIDADE_CONTROL_ID.Name = "nudQUALIDADE_CONTROL_ID"
        Me.nudQUALIDADE_CONTROL_ID.Size = New System.Drawing.Size(55, 21)
        Me.nudQUALIDADE_CONTROL_ID.TabIndex = 153
        Me.nudQUALIDADE_CONTROL_ID.Value = New Decimal(New Integer() {40, 0, 0, 0})
        '
        'Label81
        '
        Me.Label81.AutoSize = True
        Me.Label81.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label81.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.Label81.Location = New System.Drawing.Point(29, 99)
        Me.Label81.Name = "Label81"
        Me.Label81.Size = New System.Drawing.Size(110, 13)
        Me.Label81.TabIndex = 152
        Me.Label81.Text = "Qualidade mínima"
        '
        'Label109
        '
        Me.Label109.AutoSize = True
        Me.Label109.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label109.Location = New System.Drawing.Point(10, 69)
        Me.Label109.Name = "Label109"
        Me.Label109.Size = New System.Drawing.Size(115, 13)
        Me.Label109.TabIndex = 151
        Me.Label109.Text = "Biometria Online"
        '
        'lnkLICENCA_INNOVATRICS
        '
        Me.lnkLICENCA_INNOVATRICS.AutoSize = True
        Me.lnkLICENCA_INNOVATRICS.Location = New System.Drawing.Point(29, 40)
        Me.lnkLICENCA_INNOVATRICS.Name = "lnkLICENCA_INNOVATRICS"
        Me.lnkLICENCA_INNOVATRICS.Size = New System.Drawing.Size(144, 13)
        Me.lnkLICENCA_INNOVATRICS.TabIndex = 140
        Me.lnkLICENCA_INNOVATRICS.TabStop = True
        Me.lnkLICENCA_INNOVATRICS.Text = "Gerenciador de licenças"
        '
        'Label107
        '
        Me.Label107.AutoSize = True
        Me.Label107.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label107.Location = New System.Drawing.Point(10, 13)
        Me.Label107.Name = "Label107"
        Me.Label107.Size = New System.Drawing.Size(135, 13)
        Me.Label107.TabIndex = 134
        Me.Label107.Text = "Licença Innovatrics"
        '
        'pnlTOPDATA
        '
        Me.pnlTOPDATA.BackColor = System.Drawing.Color.White
        Me.pnlTOPDATA.Controls.Add(Me.Label119)
        Me.pnlTOPDATA.Controls.Add(Me.chkGRAVAR_FLUXO_COMUNICACAO_LOG_TOPDATA)
        Me.pnlTOPDATA.Controls.Add(Me.cboMODELO_HAMSTER_TOPDATA)
        Me.pnlTOPDATA.Controls.Add(Me.Label115)
        Me.pnlTOPDATA.Controls.Add(Me.Label116)
        Me.pnlTOPDATA.Controls.Add(Me.Label117)
        Me.pnlTOPDATA.Controls.Add(Me.lnkEXCECAOFIREWALL_TOPDATA)
        Me.pnlTOPDATA.Controls.Add(Me.txtPORTA_SERVIDOR_TOPDATA)
        Me.pnlTOPDATA.Controls.Add(Me.Label118)
        Me.pnlTOPDATA.Location = New System.Drawing.Point(109, 48)
        Me.pnlTOPDATA.Name = "pnlTOPDATA"
        Me.pnlTOPDATA.Size = New System.Drawing.Size(437, 381)
        Me.pnlTOPDATA.TabIndex = 176
        Me.pnlTOPDATA.Visible = False
        '
        'Label119
        '
        Me.Label119.AutoSize = True
        Me.Label119.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label119.Location = New System.Drawing.Point(10, 206)
        Me.Label119.Name = "Label119"
        Me.Label119.Size = New System.Drawing.Size(93, 13)
        Me.Label119.TabIndex = 175
        Me.Label119.Text = "Comunicação"
        '
        'chkGRAVAR_FLUXO_COMUNICACAO_LOG_TOPDATA
        '
        Me.chkGRAVAR_FLUXO_COMUNICACAO_LOG_TOPDATA.AutoSize = True
        Me.chkGRAVAR_FLUXO_COMUNICACAO_LOG_TOPDATA.Location = New System.Drawing.Point(32, 238)
        Me.chkGRAVAR_FLUXO_COMUNICACAO_LOG_TOPDATA.Name = "chkGRAVAR_FLUXO_COMUNICACAO_LOG_TOPDATA"
        Me.chkGRAVAR_FLUXO_COMUNICACAO_LOG_TOPDATA.Size = New System.Drawing.Size(302, 17)
        Me.chkGRAVAR_FLUXO_COMUNICACAO_LOG_TOPDATA.TabIndex = 174
        Me.chkGRAVAR_FLUXO_COMUNICACAO_LOG_TOPDATA.Text = "Gravar fluxo de comunicação em arquivo de log"
        Me.chkGRAVAR_FLUXO_COMUNICACAO_LOG_TOPDATA.UseVisualStyleBackColor = True
        '
        'cboMODELO_HAMSTER_TOPDATA
        '
        Me.cboMODELO_HAMSTER_TOPDATA.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboMODELO_HAMSTER_TOPDATA.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.cboMODELO_HAMSTER_TOPDATA.FormattingEnabled = True
        Me.cboMODELO_HAMSTER_TOPDATA.Location = New System.Drawing.Point(187, 157)
        Me.cboMODELO_HAMSTER_TOPDATA.Name = "cboMODELO_HAMSTER_TOPDATA"
        Me.cboMODELO_HAMSTER_TOPDATA.Size = New System.Drawing.Size(149, 21)
        Me.cboMODELO_HAMSTER_TOPDATA.TabIndex = 160
        '
        'Label115
        '
        Me.Label115.AutoSize = True
        Me.Label115.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label115.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.Label115.Location = New System.Drawing.Point(29, 160)
        Me.Label115.Name = "Label115"
        Me.Label115.Size = New System.Drawing.Size(47, 13)
        Me.Label115.TabIndex = 171
        Me.Label115.Text = "Modelo"
        '
        'Label116
        '
        Me.Label116.AutoSize = True
        Me.Label116.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label116.Location = New System.Drawing.Point(10, 128)
        Me.Label116.Name = "Label116"
        Me.Label116.Size = New System.Drawing.Size(185, 13)
        Me.Label116.TabIndex = 170
        Me.Label116.Text = "Hamster de Cadastramento"
        '
        'Label117
        '
        Me.Label117.AutoSize = True
        Me.Label117.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label117.Location = New System.Drawing.Point(10, 21)
        Me.Label117.Name = "Label117"
        Me.Label117.Size = New System.Drawing.Size(108, 13)
        Me.Label117.TabIndex = 169
        Me.Label117.Text = "Servidor Online"
        '
        'lnkEXCECAOFIREWALL_TOPDATA
        '
        Me.lnkEXCECAOFIREWALL_TOPDATA.AutoSize = True
        Me.lnkEXCECAOFIREWALL_TOPDATA.Location = New System.Drawing.Point(29, 74)
        Me.lnkEXCECAOFIREWALL_TOPDATA.Name = "lnkEXCECAOFIREWALL_TOPDATA"
        Me.lnkEXCECAOFIREWALL_TOPDATA.Size = New System.Drawing.Size(176, 13)
        Me.lnkEXCECAOFIREWALL_TOPDATA.TabIndex = 159
        Me.lnkEXCECAOFIREWALL_TOPDATA.TabStop = True
        Me.lnkEXCECAOFIREWALL_TOPDATA.Text = "Adicionar exceção ao Firewall"
        '
        'txtPORTA_SERVIDOR_TOPDATA
        '
        Me.txtPORTA_SERVIDOR_TOPDATA.AutoTab = True
        Me.txtPORTA_SERVIDOR_TOPDATA.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtPORTA_SERVIDOR_TOPDATA.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.txtPORTA_SERVIDOR_TOPDATA.Location = New System.Drawing.Point(187, 47)
        Me.txtPORTA_SERVIDOR_TOPDATA.MaxLength = 5
        Me.txtPORTA_SERVIDOR_TOPDATA.Name = "txtPORTA_SERVIDOR_TOPDATA"
        Me.txtPORTA_SERVIDOR_TOPDATA.Size = New System.Drawing.Size(62, 21)
        Me.txtPORTA_SERVIDOR_TOPDATA.TabIndex = 158
        '
        'Label118
        '
        Me.Label118.AutoSize = True
        Me.Label118.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label118.Location = New System.Drawing.Point(29, 51)
        Me.Label118.Name = "Label118"
        Me.Label118.Size = New System.Drawing.Size(108, 13)
        Me.Label118.TabIndex = 168
        Me.Label118.Text = "Porta do Servidor"
        '
        'frmCONFIG_ESPECIAIS
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(246, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(654, 517)
        Me.Controls.Add(Me.pnlTRIX_ZK)
        Me.Controls.Add(Me.pnlCOM_ONLINE)
        Me.Controls.Add(Me.pnlTOPDATA)
        Me.Controls.Add(Me.pnlINNOVATRICS)
        Me.Controls.Add(Me.pnlHENRY7X)
        Me.Controls.Add(Me.pnlNUMEROS)
        Me.Controls.Add(Me.pnlGERAIS)
        Me.Controls.Add(Me.pnlLIBERACOES_CATRACAS)
        Me.Controls.Add(Me.pnlTICKETS)
        Me.Controls.Add(Me.pnlRECIBOS)
        Me.Controls.Add(Me.pnlVETRONIC)
        Me.Controls.Add(Me.pnlVIRDI)
        Me.Controls.Add(Me.pnlCONFIG_AVISOS_VENCIMENTO)
        Me.Controls.Add(Me.pnlRENOMEAR_CAMPOS)
        Me.Controls.Add(Me.pnlEMAIL)
        Me.Controls.Add(Me.pnlPASTAS_SISTEMA)
        Me.Controls.Add(Me.pnlTECNIBRA)
        Me.Controls.Add(Me.pnlTRIX)
        Me.Controls.Add(Me.pnlANVIZ)
        Me.Controls.Add(Me.pnlFILTROS_PESSOAS)
        Me.Controls.Add(Me.pnlBIOMETRIA_GALNELIA)
        Me.Controls.Add(Me.pnlDVR)
        Me.Controls.Add(Me.pnlVISUALIZADOR_ACESSOS)
        Me.Controls.Add(Me.pnlPADROES_CADASTROS)
        Me.Controls.Add(Me.btnMODELOS)
        Me.Controls.Add(Me.pnlGER_TAREFAS)
        Me.Controls.Add(Me.btnCANCELAR)
        Me.Controls.Add(Me.btnCONCLUIR)
        Me.Controls.Add(Me.lstOPCOES)
        Me.Controls.Add(Me.btnHELP)
        Me.Controls.Add(Me.pnlHUMAM_SMS)
        Me.Controls.Add(Me.pnlDIGICON)
        Me.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.Name = "frmCONFIG_ESPECIAIS"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Configurações especiais"
        Me.pnlHUMAM_SMS.ResumeLayout(False)
        Me.pnlHUMAM_SMS.PerformLayout()
        Me.pnlGERAIS.ResumeLayout(False)
        Me.pnlGERAIS.PerformLayout()
        Me.pnlCOM_ONLINE.ResumeLayout(False)
        Me.pnlCOM_ONLINE.PerformLayout()
        Me.pnlDICA.ResumeLayout(False)
        Me.pnlDIGICON.ResumeLayout(False)
        Me.pnlDIGICON.PerformLayout()
        Me.pnlHENRY7X.ResumeLayout(False)
        Me.pnlHENRY7X.PerformLayout()
        Me.pnlFILTROS_PESSOAS.ResumeLayout(False)
        Me.pnlFILTROS_PESSOAS.PerformLayout()
        Me.pnlDVR.ResumeLayout(False)
        Me.pnlDVR.PerformLayout()
        Me.pnlEMAIL.ResumeLayout(False)
        Me.pnlEMAIL.PerformLayout()
        Me.pnlPADROES_CADASTROS.ResumeLayout(False)
        Me.pnlPADROES_CADASTROS.PerformLayout()
        Me.pnlGER_TAREFAS.ResumeLayout(False)
        Me.pnlGER_TAREFAS.PerformLayout()
        Me.pnlPASTAS_SISTEMA.ResumeLayout(False)
        Me.pnlPASTAS_SISTEMA.PerformLayout()
        Me.pnlRENOMEAR_CAMPOS.ResumeLayout(False)
        Me.pnlRENOMEAR_CAMPOS.PerformLayout()
        Me.pnlTECNIBRA.ResumeLayout(False)
        Me.pnlTECNIBRA.PerformLayout()
        CType(Me.nudTEC_NIVEL_SEGURANCA, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudTEC_TIMEOUT_IDENTIFICACAO, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudTEC_MINIMO_CAPTURA, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudTEC_QUALIDADE_MINIMA, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlTRIX.ResumeLayout(False)
        Me.pnlTRIX.PerformLayout()
        CType(Me.nudTRIX_MINIMO_CAPTURA, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudTRIX_QUALIDADE_MINIMA, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlVISUALIZADOR_ACESSOS.ResumeLayout(False)
        Me.pnlVISUALIZADOR_ACESSOS.PerformLayout()
        Me.pnlBIOMETRIA_GALNELIA.ResumeLayout(False)
        Me.pnlBIOMETRIA_GALNELIA.PerformLayout()
        CType(Me.nudSECBIO_ROTACAO_MAXIMA, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudSECBIO_TOLERANCIA, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudSECBIO_MINIMO_CAPTURAS, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlANVIZ.ResumeLayout(False)
        Me.pnlANVIZ.PerformLayout()
        CType(Me.nudANVIZ_MIN_DIGITAIS, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudANVIZMINDIGITAIS, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlCONFIG_AVISOS_VENCIMENTO.ResumeLayout(False)
        Me.pnlCONFIG_AVISOS_VENCIMENTO.PerformLayout()
        Me.SecPANEL1.ResumeLayout(False)
        Me.pnlRECIBOS.ResumeLayout(False)
        Me.pnlRECIBOS.PerformLayout()
        Me.pnlVIRDI.ResumeLayout(False)
        Me.pnlVIRDI.PerformLayout()
        CType(Me.nudVIRDI_MINIMO_CAPTURA, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudVIRDI_NIVEL_SEGURANCA_CADASTRO, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlTICKETS.ResumeLayout(False)
        Me.pnlTICKETS.PerformLayout()
        Me.pnlVETRONIC.ResumeLayout(False)
        Me.pnlVETRONIC.PerformLayout()
        CType(Me.nudVETRONIC_QUALIDADE_MINIMA, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlTRIX_ZK.ResumeLayout(False)
        Me.pnlTRIX_ZK.PerformLayout()
        CType(Me.nudTRIX_ZK_MINIMO_CAPTURA, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudTRIX_ZK_QUALIDADE_MINIMA, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlLIBERACOES_CATRACAS.ResumeLayout(False)
        Me.pnlLIBERACOES_CATRACAS.PerformLayout()
        Me.pnlNUMEROS.ResumeLayout(False)
        Me.pnlNUMEROS.PerformLayout()
        CType(Me.nudSUGESTAO_N_DIGITOS, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlINNOVATRICS.ResumeLayout(False)
        Me.pnlINNOVATRICS.PerformLayout()
        CType(Me.trkBIO_VELOCIDADE_CONTROLID, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudROTACIONAR_CONTROL_ID, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudQUALIDADE_CONTROL_ID, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlTOPDATA.ResumeLayout(False)
        Me.pnlTOPDATA.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

End Class
