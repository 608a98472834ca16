''' <summary>
''' Driver Digicon MCA-Net. Its nested enumerations live in Galnelia.Comum, because the online
''' service contract (IWCFServicoOnline) names them; the device members (a stand-in) are in
''' DigiconMcaNet.Dispositivo.vb, here in Comum too, since a class cannot span two assemblies.
''' </summary>
Partial Public Class DigiconMcaNet

    Public Enum TipoComando As Integer
        Liberar = 1
        Bloquear = 2
        Reiniciar = 3
    End Enum

    Public Enum TipoLista As Integer
        Pessoas = 1
        Digitais = 2
        Feriados = 3
    End Enum

    Public Enum TipoMapa As Integer
        SmartCard = 1
        Mifare = 2
    End Enum

    Public Enum EQUIPAMENTO_TIPO As Integer
        Digicon_REP_1510_Ethernet = TipoEquipamento.Digicon_REP_1510_Ethernet
        Digicon_REP_1510_USB = TipoEquipamento.Digicon_REP_1510_USB
        Gerenciador_Digicon_Ethernet = TipoEquipamento.Gerenciador_Digicon_Ethernet
    End Enum

End Class
