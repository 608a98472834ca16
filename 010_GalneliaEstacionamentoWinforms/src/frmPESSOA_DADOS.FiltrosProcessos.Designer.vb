Partial Class frmPESSOA_DADOS
    Inherits System.Windows.Forms.Form

    Friend WithEvents lblFILTRO4 As System.Windows.Forms.Label
    Friend WithEvents lblFILTRO3 As System.Windows.Forms.Label
    Friend WithEvents lblFILTRO2 As System.Windows.Forms.Label
    Friend WithEvents lblFILTRO1 As System.Windows.Forms.Label
    Friend WithEvents cboFILTRO4 As Galnelia.ControlsNet.secCOMBOBOX
    Friend WithEvents cboFILTRO3 As Galnelia.ControlsNet.secCOMBOBOX
    Friend WithEvents cboFILTRO2 As Galnelia.ControlsNet.secCOMBOBOX
    Friend WithEvents cboFILTRO1 As Galnelia.ControlsNet.secCOMBOBOX
    Friend WithEvents pnlHENRY7X As System.Windows.Forms.Panel
    Friend WithEvents Label62 As System.Windows.Forms.Label
    Friend WithEvents chk7XRELE1 As System.Windows.Forms.CheckBox
    Friend WithEvents Label63 As System.Windows.Forms.Label
    Friend WithEvents chk7XRELE3 As System.Windows.Forms.CheckBox
    Friend WithEvents chk7XRELE2 As System.Windows.Forms.CheckBox
    Friend WithEvents lnkUSAR_SUGESTAO As System.Windows.Forms.LinkLabel
    Friend WithEvents lnkPROCESSOS As System.Windows.Forms.LinkLabel
    Friend WithEvents pnlPROCESSO As Galnelia.ControlsNet.secPANEL
    Friend WithEvents cmdPROC_FECHAR As Galnelia.ControlsNet.secBOTAO
    Friend WithEvents Label65 As System.Windows.Forms.Label
    Friend WithEvents cboPROC_LIBERADO As Galnelia.ControlsNet.secCOMBOBOX
    Friend WithEvents Label66 As System.Windows.Forms.Label
    Friend WithEvents cboPROC_NEGADO As Galnelia.ControlsNet.secCOMBOBOX
    Friend WithEvents Label67 As System.Windows.Forms.Label
    Friend WithEvents pnlMIFARE As Galnelia.ControlsNet.secPANEL
    Friend WithEvents Label68 As System.Windows.Forms.Label
    Friend WithEvents lnkGRAVAR_MIFARE As System.Windows.Forms.LinkLabel
    Friend WithEvents lnkLER_MIFARE As System.Windows.Forms.LinkLabel
    Friend WithEvents cboFILTRO5 As Galnelia.ControlsNet.secCOMBOBOX
    Friend WithEvents lblFILTRO5 As System.Windows.Forms.Label
    Friend WithEvents lblN_FOLHA As System.Windows.Forms.Label
    Friend WithEvents txtFOLHA As Galnelia.ControlsNet.secTEXT
    Friend WithEvents cboEMPRESA As Galnelia.ControlsNet.secCOMBOBOX
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents chkNAO_UTILIZAR_TECLADO As System.Windows.Forms.CheckBox
End Class
