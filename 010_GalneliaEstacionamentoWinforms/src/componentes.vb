''' <summary>
''' Plain records pairing a floor-plan camera or equipment Panel with its config and a deleted flag;
''' equipment also carries a RichTextBox, two Boolean flags and a name. The delegate passes one
''' online-data record.
''' </summary>
Public Structure sPL_CAMERA
    Public apagado As Boolean
    Public controle As Panel
    Public config As Comum.PlantasBaixas.stuPLANTA_CONFIG_CAMERA
End Structure

Public Structure sPL_EQUIP
    Public apagado As Boolean
    Public controle As Panel
    Public config As Comum.PlantasBaixas.stuPLANTA_CONFIG_EQUIP
    Public ctl_lista As RichTextBox
    Public ultimo_acesso_negado As Boolean
    Public catraca As Boolean
    Public nome As String
End Structure

Public Delegate Sub dlgDADOSONLINE(ByVal DadoRegistro As Estacionamento.ComunicacaoOnline.stuDADOSONLINE)
