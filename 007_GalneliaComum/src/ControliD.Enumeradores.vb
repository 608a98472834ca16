' Declares, inside the partial ControliD class, event-handler delegate signatures and enumerations
' for models, Mifare mode and biometric speed.
Imports System.Collections.Concurrent
Imports System.ComponentModel
Imports System.Data.SqlClient
Imports CIDBio

Imports Galnelia.Comum.DbDataAdapterExtensions
Imports Galnelia.Comum.Equipamentos

Partial Public Class ControliD
    Implements IEquipamentoOffline
    Implements IEquipamentoComunicacaoUsb


#Region "Variaveis"
    Public Delegate Sub EstadoComunicacaoOnlineEventHandler(ByVal equipamento As stuEQUIPAMENTO, ByVal conectado As Boolean)

    Public Delegate Sub GirouBracoEventHandler(ByVal equipamento As stuEQUIPAMENTO, ByVal tiporegistro As TiposRespostaOnline)

    Public Delegate Sub RegistroOfflineEventHandler(ByVal equipamento As stuEQUIPAMENTO)

    Public Delegate Sub RegistroOnlineEventHandler(ByVal equipamento As stuEQUIPAMENTO, ByVal dados As ControliD.DadosAcessoOnline)

    ''' <summary>
    ''' Byte-backed, with values 0 to 5 in declaration order.
    ''' </summary>
    Public Enum ModeloControliD As Byte
        iDAccess = 0
        iDFlex = 1
        iDBlock = 2
        iDBox = 3
        iDAccessPro = 4
        iDUHF = 5
    End Enum

    ''' <summary>
    ''' Values are explicit, so Futronic is 1 and idBio is 0 despite the declaration order;
    ''' Description supplies display text.
    ''' </summary>
    Public Enum ModeloHamster As Byte
        <Description("Futronic")> Futronic = 1
        <Description("iD Bio")> idBio = 0
    End Enum

    Public Enum ModoMifare As Integer
        W_26 = 0
        LSB = 1
    End Enum

    ''' <summary>
    ''' Manual implicitly takes 2 after Automatica = 1, so no member has the default value 0.
    ''' </summary>
    Public Enum VelocidadeBiometria
        <Description("Automático")> Automatica = 1
        <Description("Manual")> Manual
    End Enum
#End Region

End Class
