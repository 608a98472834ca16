' Designer-generated partial form class that declares a receipt-cancel button, a label, a help
' button, and two fixed key strings named for the last print type and copy count.
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class frmCONTAS_PAGAR
    Inherits System.Windows.Forms.Form

    'Requerido pelo Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents btnCANCELAR_RECIBO As Galnelia.ControlsNet.secBOTAO
    Friend WithEvents Label26 As Label
    Friend WithEvents btnAJUDA As ControlsNet.secFLATBOTAO

    Private Const ULTIMO_TIPO_IMPRESSAO As String = "ULT_TIPO_IMPRESSAO_CONTAS_PAGAR"
    Private Const ULTIMA_IMPRESSAO_VIAS As String = "ULT_QTD_VIAS_CONTAS_PAGAR"
End Class
