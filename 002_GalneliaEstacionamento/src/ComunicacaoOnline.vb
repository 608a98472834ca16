Imports Galnelia.Comum
Imports System.ServiceModel
Imports Galnelia.Comum.Util

<ServiceBehavior(InstanceContextMode:=InstanceContextMode.Single,
                 ConcurrencyMode:=ConcurrencyMode.Multiple)>
Partial Public Class ComunicacaoOnline
    Implements IWCFServicoOnline

    ''' <summary>
    ''' The service runs as one shared instance, so handlers attached to these events stay
    ''' attached across all client calls rather than per call.
    ''' </summary>
    Public Event RegistroOnline As RegistroOnlineEventHandler
    Public Event GerouException As GerouExceptionEventHandler

#Region "Variáveis"

    ''' <summary>
    ''' With InstanceContextMode.Single and ConcurrencyMode.Multiple, one object serves every
    ''' WCF call and calls may run at the same time. This field and the lists below are
    ''' therefore shared by all concurrent callers and by the device event handlers.
    ''' </summary>
    Private minhaSESSAO As Sessao
    Private mExibirAcessos As Boolean

    'FILA DE CAPTURA DE DINAMICAS
    Private Shared log_comu As LogComunicacao

    'impressão
    Private xUSA_NFOLHA_MENSAGEM As Boolean

    'is_dinami
    Public ExibirDadosOnline As Boolean

    'BioLite
    Private WithEvents objBIOLITE As List(Of BioLiteNet)

    'ZigLock
    Private WithEvents objZigLock As ZigLock

    'Virdi
    Private WithEvents objVirdi As List(Of VirdiAC)

    'Henry Primme
    Private WithEvents objPRIMME As List(Of HenryPrimmeAcesso)

    'Henry SDK Card7x
    Private WithEvents mKernel As Kernel7x.Alternativo

    'Henry SDK para Card7x. INICIO------------------------------------
    Private mHPlaca() As HenryPControladora
    ''' <summary>
    ''' WithEvents on a list only reaches events declared by the list itself. Events raised by
    ''' the items it holds are not wired by this declaration.
    ''' </summary>
    Private WithEvents objHENRY6x As List(Of Henry6x)
    ''' <summary>
    ''' Assigning a new object to a WithEvents field moves its Handles-bound handlers to that
    ''' object and unhooks the old one. Setting it to Nothing unhooks them.
    ''' </summary>
    Private WithEvents m_gerenciadorInners As GerenciadorInners
    'SecMCA Net
    Private objSECMCANET As List(Of SecMCANet)

    'Digicon
    Private WithEvents objMCANET As DigiconMcaNet

    'Trix XTM
    Private WithEvents objTRIX As TrixXTM
    Private objTEC As List(Of TecnibraTCAIHM)

    'MIODESERIES
    Private mMIOSeries() As CommboxMIO

    'IR HandKeys
    Private objIR As List(Of IRHandKey)

    'SECBIO
    Private WithEvents objSECBIO As BiometriaGalnelia

    'MaxTel U-TRM
    Private objMAXTEL As List(Of MaxtelUTRM)

    'Vetronic
    Private WithEvents objVETRONIC As List(Of Vetronic)

    'dimep madis bio ip
    Private WithEvents objDimepMadisBioIp As List(Of DimepMadisBioIp)

    'trix zk
    Private WithEvents objTRIXZK As List(Of TrixZK)

    ' controliD easy name, forma face, facel face bio
    ' no Topdata Handpunch, no Primme id, no Primme qid, no multi, no rw lite e no hybrid
    Private WithEvents m_gerenciadorControliD As GerenciadorControliD

    ' zk inbio
    Private WithEvents objZK_InBio As List(Of ZkInBio)

    'ZK PUSH - U260, U420, IDFA IP 160, IDFA IP 170, TF1700, TF1800
    Private WithEvents m_gerenciadorZKPush As GerenciadorZKPush

    ' estado online de todos os equipamentos (facilitar acesso)
    Private WithEvents objEQUIP_ONLINE As Dictionary(Of Integer, IEquipamentoOnline)

    'LEITORA DIGITAIS
    Private WithEvents tmrDIGITAIS As Timers.Timer
    Private Dig_Total_Banco As Integer
    Private Dig_Total_Carregada As Integer
    Private Dig_UltimoID As Integer
    Private Dig_UltimaAlteracao As Date

    'SINCRONIZAÇAO (STATUS)
    'Henry Card7x
    Private Const CARD7X_ERRO_BIO_KEY_OVERLIMIT As Integer = 601
    Private Const CARD7X_ERRO_INVALID_TEMPLATE As Integer = 602

#End Region

    ' objeto que recebe o serviço wcf
    Dim mSERVICE_HOST As ServiceModel.ServiceHost

    ' datatable com todos os avisos de sistema sem serem cartões rejeitados (localiza apenas)
    Dim dtMSG_ONLINE As DataTable

    'SISTEMA
    Private WithEvents tmrTESTA_CONEXAO As Timers.Timer

    'off-line
    Private WithEvents tmrREGS_OFF As Timers.Timer

    'inner

    ' online-offline

    ' online-offline

    'Proveu
    Private WithEvents objPROVEU As ProveuAcesso

    'Cqs Tca
    Private WithEvents objCQSTCA As CqsTca

    Private WithEvents objNEOKOROS As NeokorosSdk

    'check-in
    Private WithEvents objCHECK_IN As CheckIn

    'saida dentro da tolerancia
    Private _permiteSaidaDentroTolerancia As Boolean
    Private _tempoMaximoSaidaTicketsAposPagamento As Integer

    'bio online
    'Proveu

    'Virdi

    ' processos
    Private WithEvents m_processos As Processos

    'wcf callback

    'status online
    Private _online_em_execucao As Boolean

    'thread para velocidade
    Private thrSPEED_INTELBRAS As System.Threading.Thread

    'cameras bio web
    Private WithEvents objCamerasBioWeb As List(Of CameraBioWeb)

    Private WithEvents m_alphadigiParkingCams As AlphadigiParkingCam

End Class
