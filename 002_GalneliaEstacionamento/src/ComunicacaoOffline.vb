' Holds the state of a disposable class built around access-control device driver objects from the
' common library. Public fields keep the online instances that other code can reach, while private
' WithEvents fields keep the offline instances so that handlers can bind to their events.
' Alongside these sit a session, status message strings, a server IP string, flags for cancelling
' record processing and for server communication, and a duplex WCF channel factory with the
' service proxy it yields.
Imports Galnelia.Comum
Imports Galnelia.Estacionamento.AntiPassBack

Imports System.ServiceModel
Imports System.ServiceModel.Description
Imports System.Threading.Thread

Partial Public Class ComunicacaoOffline
    Implements IDisposable

    ''' <summary>
    ''' Public fields, so any holder of this object can read or replace these online driver
    ''' instances directly.
    ''' </summary>
    Public objHENRY7X_ONLINE As Galnelia.Comum.Henry7x
    Public objPROVEU_ONLINE As Galnelia.Comum.ProveuAcesso
    Public objCQSTCA_ONLINE As Galnelia.Comum.CqsTca
    Public objMCANET_ONLINE As Galnelia.Comum.DigiconMcaNet
    Public objVETRONIC_ONLINE As Galnelia.Comum.Vetronic
    Public objPRIMME_ONLINE As Galnelia.Comum.HenryPrimmeAcesso
    Public objINTERLAKEN_ONLINE As Galnelia.Comum.Interlaken
    Public objNEOKOROS_ONLINE As Galnelia.Comum.NeokorosSdk
    Public objDimepMadisBioIp_ONLINE As Galnelia.Comum.DimepMadisBioIp
    Public objBioliteNet_ONLINE As Galnelia.Comum.BioLiteNet
    Public objZigLock_ONLINE As Galnelia.Comum.ZigLock
    Public objInbio_ONLINE As Galnelia.Comum.ZkInBio
    Public objCHECK_IN_ONLINE As Galnelia.Comum.CheckIn
    Public objGERENCIADOR_INNERS_ONLINE As Galnelia.Comum.GerenciadorInners
    Public objGERENCIADOR_CONTROL_ID_ONLINE As Galnelia.Comum.GerenciadorControliD
    Public objGERENCIADOR_ZKPUSH_ONLINE As Galnelia.Comum.GerenciadorZKPush

#Region "Objetos OFFLINE"

    ''' <summary>
    ''' Because of WithEvents, assigning a new instance moves any Handles-bound handlers to it, and
    ''' setting the field to Nothing detaches them.
    ''' </summary>
    Private WithEvents objHENRY7x As Galnelia.Comum.Henry7x

    Private WithEvents objSECMCANET As Galnelia.Comum.SecMCANet

    Private WithEvents objMCANET As Galnelia.Comum.DigiconMcaNet

    Private WithEvents objIHM As Galnelia.Comum.TecnibraTCAIHM

    Private WithEvents objSF As Galnelia.Comum.HenrySF

    Private WithEvents objTRIX As Galnelia.Comum.TrixXTM

    Private WithEvents objIR As Galnelia.Comum.IRHandKey

    Private WithEvents objMAXTEL As Galnelia.Comum.MaxtelUTRM

    Private WithEvents objHENRY6x As Galnelia.Comum.Henry6x

    Private WithEvents objAC As Galnelia.Comum.VirdiAC

    Private WithEvents objPRIMME As Galnelia.Comum.HenryPrimmeAcesso

    Private WithEvents objPROVEU As Galnelia.Comum.ProveuAcesso

    Private WithEvents objANVIZ As Galnelia.Comum.Anviz

    Private WithEvents objTRIXZK As Galnelia.Comum.TrixZK

    Private WithEvents objCONTROLID As Galnelia.Comum.TrixZK

    Private WithEvents objCQSTCA As Galnelia.Comum.CqsTca

    Private WithEvents objVETRONIC As Galnelia.Comum.Vetronic

    Private WithEvents objMADIS As Galnelia.Comum.Madis2701

    Private WithEvents objDimepMadisBioIp As Galnelia.Comum.DimepMadisBioIp

    Private WithEvents objINTERLAKEN As Galnelia.Comum.Interlaken

    Private WithEvents objPRISMA As Galnelia.Comum.HenryPrisma

    Private WithEvents objIDDATA As Galnelia.Comum.IdData

#End Region

    Private minhaSESSAO As Galnelia.Comum.Sessao
    Private mNAO_ALTERAR_ONLINE As Boolean
    Public MSG_JA_COMUNICANDO As String
    Public MSG_EQUIPAMENTO_DESATIVADO As String
    Private ip_servidor As String
    ''' <summary>
    ''' A Boolean starts as False in VB, so processing counts as not cancelled until something sets
    ''' this flag.
    ''' </summary>
    Private _cancelarProcessaRegistrosOff As Boolean
    ''' <summary>
    ''' A duplex factory lets the service call back into the client through a callback instance
    ''' context. The channels it creates expose IWCFServicoOnline.
    ''' </summary>
    Private _canalFactory As DuplexChannelFactory(Of Galnelia.Comum.IWCFServicoOnline)
    Private _servicoOnline As Galnelia.Comum.IWCFServicoOnline
    Private _comunicandoServidor As Boolean
    Private disposedValue As Boolean

    ''' <summary>
    ''' RaiseEvent on any of these events does nothing when no handler is subscribed.
    ''' </summary>
    Public Event MensagemEquipamento As MensagemEquipamentoEventHandler
    Public Event Processo As ProcessoEventHandler
    Public Event ProcessoMensagemPopup As ProcessoMensagemPopupEventHandler

End Class
