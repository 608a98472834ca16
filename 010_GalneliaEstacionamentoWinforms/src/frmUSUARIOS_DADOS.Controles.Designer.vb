Partial Class frmUSUARIOS_DADOS
    Inherits System.Windows.Forms.Form

    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents lblSTATUS As System.Windows.Forms.Label
    Friend WithEvents lblTITULO As System.Windows.Forms.Label
    Friend WithEvents btnCANCELAR As Galnelia.ControlsNet.secBOTAO
    Friend WithEvents btnCONCLUIR As Galnelia.ControlsNet.secBOTAO
    Friend WithEvents chkADMIN As System.Windows.Forms.CheckBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents btnSalvar As Galnelia.ControlsNet.secBOTAO
    Friend WithEvents btnFECHAR As Galnelia.ControlsNet.secBOTAO
    Friend WithEvents lblSENHA_ATUAL As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents lblN_SENHA As System.Windows.Forms.Label
    Friend WithEvents lblDICA_SENHA As System.Windows.Forms.Label
    Friend WithEvents lblCONFIRMAR_SENHA As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents chkBLOQUEADO As System.Windows.Forms.CheckBox
    Friend WithEvents chkDESATIVADO As System.Windows.Forms.CheckBox
    Friend WithEvents lnkSENHAS As System.Windows.Forms.LinkLabel
    Friend WithEvents lblVALIDADE_SENHA As System.Windows.Forms.Label
    Friend WithEvents mc As System.Windows.Forms.MonthCalendar
    Friend WithEvents Panel1 As Galnelia.ControlsNet.secPANEL
    Friend WithEvents pnlUSUARIOS As System.Windows.Forms.Panel
    Friend WithEvents pnlSENHAS As Galnelia.ControlsNet.secPANEL
    Friend WithEvents txtNOME As Galnelia.ControlsNet.secTEXT
    Friend WithEvents txtALTERADO As Galnelia.ControlsNet.secTEXT
    Friend WithEvents txtINCLUIDO As Galnelia.ControlsNet.secTEXT
    Friend WithEvents txtNOVA_SENHA As Galnelia.ControlsNet.secTEXT
    Friend WithEvents txtSENHA_ATUAL As Galnelia.ControlsNet.secTEXT
    Friend WithEvents txtDICA As Galnelia.ControlsNet.secTEXT
    Friend WithEvents txtR_SENHA As Galnelia.ControlsNet.secTEXT
    Friend WithEvents cboTIPO_SENHA As Galnelia.ControlsNet.secCOMBOBOX
    Friend WithEvents mskVALIDADE As Galnelia.ControlsNet.secMASKED
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents btnDATA As Galnelia.ControlsNet.secFLATBOTAO
    Friend WithEvents pnlEMPRESAS As Galnelia.ControlsNet.secPANEL
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents chkEMPRESA As System.Windows.Forms.CheckBox
    Friend WithEvents btnEMPRESAS_FECHAR As Galnelia.ControlsNet.secBOTAO
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents lnkRESTRI_EMPRESAS As System.Windows.Forms.LinkLabel
    Friend WithEvents lstEMPRESAS As System.Windows.Forms.CheckedListBox
    Friend WithEvents pnlCLASSIFICACOES As Galnelia.ControlsNet.secPANEL
    Friend WithEvents lstCLASSIFICACOES As System.Windows.Forms.CheckedListBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents chkCLASSIFICACOES As System.Windows.Forms.CheckBox
    Friend WithEvents btnCLASSIFICACOES_FECHAR As Galnelia.ControlsNet.secBOTAO
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents lnkRESTRI_CLASSIFICACOES As System.Windows.Forms.LinkLabel
    Friend WithEvents pnlEQUIPAMENTOS As Galnelia.ControlsNet.secPANEL
    Friend WithEvents lstEQUIPAMENTOS As System.Windows.Forms.CheckedListBox
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents chkEQUIPAMENTOS As System.Windows.Forms.CheckBox
    Friend WithEvents btnEQUIPAMENTO_FECHAR As Galnelia.ControlsNet.secBOTAO
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents lnkRESTRI_EQUIPAMENTOS As System.Windows.Forms.LinkLabel
    Friend WithEvents chkBloquearEstado As System.Windows.Forms.CheckBox
    Friend WithEvents chkBLOQUEAR_PRINCIPAL As System.Windows.Forms.CheckBox
    ' The PDV permissions (permissao_pdv, permissao_pdv_pedido) have no place on this screen's
    ' layout; they are kept here so a user's stored values are read and written back unchanged.
    Friend WithEvents rdbPdvPerm As New System.Windows.Forms.RadioButton
    Friend WithEvents rdbPdvComandaSim As New System.Windows.Forms.RadioButton
End Class
