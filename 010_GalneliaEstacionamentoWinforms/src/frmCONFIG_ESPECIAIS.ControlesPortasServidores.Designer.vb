Partial Class frmCONFIG_ESPECIAIS
    Inherits System.Windows.Forms.Form

    Friend WithEvents lnkADICIONAR_EXCECAO_FIREWALL_DIGICON As System.Windows.Forms.LinkLabel
    Friend WithEvents txtPORTA_SERVIDOR_DIGICON As Galnelia.ControlsNet.secTEXT
    Friend WithEvents Label122 As System.Windows.Forms.Label
    Friend WithEvents lblSERVIDOR_SPEEDFACE_GREENLABEL As System.Windows.Forms.Label
    Friend WithEvents lnkPORTA_SERVIDOR_ZKPUSH As System.Windows.Forms.LinkLabel
    Friend WithEvents txtPORTA_SERVIDOR_ZKPUSH As Galnelia.ControlsNet.secTEXT
    Friend WithEvents lblPORTA_SERVIDOR_ZKPUSH As System.Windows.Forms.Label
End Class
