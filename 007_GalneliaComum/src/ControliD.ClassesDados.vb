' Declares the data shapes the ControliD class exchanges with a device and with its callers:
' configuration values, access requests and decisions, people records, and the JSON bodies sent to
' and read from the device's HTTP endpoints. Request bodies such as CreateObjects, ModifyObjects,
' LoadObjects and DestroyObjects are serialized through Newtonsoft attributes. Each names the
' target table in object and filters with a typed where payload. Replies are read into
' MensagemRetornoComunicacao, whose result carries the event, the user and a list of actions.
' RespostaRequisicao pairs a status code with the raw body text, and ControliDException carries a
' message-only error. The Byte enums nested in DadosAcesso are shared by the configuration, access
' and log types, so their numeric values must stay as declared.
Imports System.Net
Imports System.Collections.Generic
Imports System.Security.Cryptography
Imports System.ComponentModel
Imports Newtonsoft.Json
Imports System.Runtime.Serialization

Partial Public Class ControliD
    Implements IEquipamentoOffline
    Implements IEquipamentoComunicacaoUsb

    Partial Public Class DadosConfiguracao
        ''' <summary>
        ''' Starts at 0 until assigned; as a Long it can hold register numbers beyond the Int32
        ''' range.
        ''' </summary>
        Private _UltimoRegistroOffline As Long
        Private _UsarNumeroProvisorio As Boolean
        ''' <summary>
        ''' Both turnstile-arm fields start at 0, which matches no member of
        ''' ControleGiroBracoCatraca or SentidoGiroBracoCatraca, since both enums begin at 1. An
        ''' unset configuration therefore holds an unnamed value until these are assigned.
        ''' </summary>
        Private _ControleGiroBraco As DadosAcesso.ControleGiroBracoCatraca
        Private _SentidoGiroBraco As DadosAcesso.SentidoGiroBracoCatraca
        ''' <summary>
        ''' Not initialized, so Leitoras is Nothing until a list is assigned; callers must check
        ''' before iterating or adding.
        ''' </summary>
        Private _Leitoras As List(Of Leitora)
        ''' <summary>
        ''' These four per-source settings default to 0, which is SentidoLeitora.Entrada, so an
        ''' unset configuration reads as entry-only rather than Bloqueado.
        ''' </summary>
        Private _TipoRespostaAcessoCartao As DadosAcesso.SentidoLeitora
        Private _TipoRespostaAcessoTeclado As DadosAcesso.SentidoLeitora
        Private _TipoRespostaAcessoLeitoraExterna As DadosAcesso.SentidoLeitora
        Private _TipoRespostaAcessoBiometria As DadosAcesso.SentidoLeitora
        ''' <summary>
        ''' Defaults to 0, which is LocalIdentification.Servidor.
        ''' </summary>
        Private _LocalIdentification As DadosAcesso.LocalIdentification
        ''' <summary>
        ''' Held as a plain String and returned by the property exactly as stored.
        ''' </summary>
        Private _SenhaMaster As String
        Private _ModoMifare As ControliD.ModoMifare
        Private _EquipamentoModelo As ControliD.ModeloControliD

        Public Property UltimoRegistroOffline() As Long
            Get
                Return _UltimoRegistroOffline
            End Get
            Set(value As Long)
                _UltimoRegistroOffline = value
            End Set
        End Property

        Public Property UsarNumeroProvisorio() As Boolean
            Get
                Return _UsarNumeroProvisorio
            End Get
            Set(value As Boolean)
                _UsarNumeroProvisorio = value
            End Set
        End Property

        Public Property ControleGiroBraco As DadosAcesso.ControleGiroBracoCatraca
            Get
                Return _ControleGiroBraco
            End Get
            Set(value As DadosAcesso.ControleGiroBracoCatraca)
                _ControleGiroBraco = value
            End Set
        End Property

        Public Property SentidoGiroBraco As DadosAcesso.SentidoGiroBracoCatraca
            Get
                Return _SentidoGiroBraco
            End Get
            Set(value As DadosAcesso.SentidoGiroBracoCatraca)
                _SentidoGiroBraco = value
            End Set
        End Property

        ''' <summary>
        ''' The getter returns the stored list itself, so adding to or removing from it changes this
        ''' configuration directly.
        ''' </summary>
        Public Property Leitoras() As List(Of Leitora)
            Get
                Return _Leitoras
            End Get
            Set(value As List(Of Leitora))
                _Leitoras = value
            End Set
        End Property

        Public Property TipoRespostaAcessoCartao As DadosAcesso.SentidoLeitora
            Get
                Return _TipoRespostaAcessoCartao
            End Get
            Set(value As DadosAcesso.SentidoLeitora)
                _TipoRespostaAcessoCartao = value
            End Set
        End Property

        Public Property TipoRespostaAcessoTeclado As DadosAcesso.SentidoLeitora
            Get
                Return _TipoRespostaAcessoTeclado
            End Get
            Set(value As DadosAcesso.SentidoLeitora)
                _TipoRespostaAcessoTeclado = value
            End Set
        End Property

        Public Property TipoRespostaAcessoLeitoraExterna As DadosAcesso.SentidoLeitora
            Get
                Return _TipoRespostaAcessoLeitoraExterna
            End Get
            Set(value As DadosAcesso.SentidoLeitora)
                _TipoRespostaAcessoLeitoraExterna = value
            End Set
        End Property

        Public Property TipoRespostaAcessoBiometria As DadosAcesso.SentidoLeitora
            Get
                Return _TipoRespostaAcessoBiometria
            End Get
            Set(value As DadosAcesso.SentidoLeitora)
                _TipoRespostaAcessoBiometria = value
            End Set
        End Property

        Public Property LocalIdentification As DadosAcesso.LocalIdentification
            Get
                Return _LocalIdentification
            End Get
            Set(value As DadosAcesso.LocalIdentification)
                _LocalIdentification = value
            End Set
        End Property

        Public Property SenhaMaster() As String
            Get
                Return _SenhaMaster
            End Get
            Set(value As String)
                _SenhaMaster = value
            End Set
        End Property

        Public Property ModoMifare() As ControliD.ModoMifare
            Get
                Return _ModoMifare
            End Get
            Set(value As ControliD.ModoMifare)
                _ModoMifare = value
            End Set
        End Property

        Public Property EquipamentoModelo As ControliD.ModeloControliD
            Get
                Return _EquipamentoModelo
            End Get
            Set(value As ControliD.ModeloControliD)
                _EquipamentoModelo = value
            End Set
        End Property
    End Class

    ''' <summary>
    ''' Carries one access attempt's input. Matricula is a String here but a Long in Pessoa, so
    ''' moving a value between them needs a conversion that fails on non-numeric text.
    ''' </summary>
    Public Class DadosAcessoOnline
        Public Property Matricula As String
        Public Property Senha As String
        Public Property TipoPeriferico As TiposPerifericos
        Public Property LeitoraTipoUrna As Boolean
        Public Property EquipamentoId As Int32
        Public Property SentidoAcesso As TiposRespostaOnline
    End Class

    ''' <summary>
    ''' Each validity bound is split into a DateTime date and a separate String time, so building a
    ''' full start or end moment means combining the two.
    ''' </summary>
    Public Class Pessoa
        Public Property Id As Integer
        Public Property HorarioId As Long
        Public Property Matricula As Long
        Public Property Cartao As String
        Public Property Nome As String
        Public Property Senha As String
        Public Property Estado As TipoEstadoPessoa
        Public Property ValidadeDataInicio As DateTime
        Public Property ValidadeHoraInicio As String
        Public Property ValidadeDataFim As DateTime
        Public Property ValidadeHoraFim As String
    End Class

    ''' <summary>
    ''' Cartao, DeviceId and the four relay strings start empty rather than Nothing, while UserId,
    ''' Senha and TipoEquipamento start as Nothing, so only the latter need null checks.
    ''' </summary>
    Public Class DadosAcesso

        Public Property Cartao As String = String.Empty

        Public Property DeviceId As String = String.Empty
        Public Property PerifericoId As Long

        ''' <summary>
        ''' Defaults to 1, so an access with no portal set is attributed to portal 1.
        ''' </summary>
        Public Property PortalId As Int32 = 1

        Public Property UserId As String
        Public Property Senha As String

        Public Property TipoEquipamento As String
        Public Property Rele1 As String = String.Empty
        Public Property Rele2 As String = String.Empty
        Public Property Rele3 As String = String.Empty
        Public Property Rele4 As String = String.Empty

        Public Property TipoLiberacaoAcesso As TiposLiberacaoAcesso
        Public Property SentidoAcesso As SentidoLeitora

#Region "Enums"
        ''' <summary>
        ''' Every enum in this region is Byte-based, so each member value must fit in 0 to 255.
        ''' </summary>
        Public Enum SentidoGiroBracoCatraca As Byte
            Horario = 1
            AntiHorario = 2
            Desistencia = 3
        End Enum

        Public Enum ControleGiroBracoCatraca As Byte
            AmbosLadosControlados = 1
            EntradaLiberada = 2
            SaidaLiberada = 3
            AmbosLadosLiberados = 4
        End Enum

        ''' <summary>
        ''' Members take implicit values: Servidor is 0 and Equipamento is 1.
        ''' </summary>
        Public Enum LocalIdentification As Byte
            Servidor
            Equipamento
        End Enum


        ''' <summary>
        ''' AcessoNegado and AcessoNegado_Door_Office share the value 6, so they compare equal and
        ''' ToString on 6 may return either name. A 6 read back cannot tell the two apart. Value 0
        ''' has no name, and an unset field of this type holds 0.
        ''' </summary>
        Public Enum TiposLiberacaoAcesso As Byte
            NaoIdentificado = 3
            AcessoNegado = 6
            AcessoNegado_Door_Office = 6
            AcessoAutorizado = 7
            Desistencia = 13
        End Enum

        ''' <summary>
        ''' The Description texts are what Description-based display shows. Bloqueado (3) is
        ''' described as "Desativado", so the shown text differs from the member name.
        ''' </summary>
        Public Enum SentidoLeitora As Byte
            <Description("Entrada")>
            Entrada = 0
            <Description("Saída")>
            Saida = 1
            <Description("Ambos")>
            Ambos = 2
            <Description("Desativado")>
            Bloqueado = 3
        End Enum

#End Region

    End Class

    ''' <summary>
    ''' Keeps the status and the raw body together, so a reply's status can be checked before its
    ''' text is deserialized.
    ''' </summary>
    Private Class RespostaRequisicao
        Public Property CodigoHttp As HttpStatusCode
        Public Property Conteudo As String

        ''' <summary>
        ''' VB names are case-insensitive, so codigoHttp and CodigoHttp are the same identifier
        ''' here. The Me. prefix makes the left side the property; without it each line would assign
        ''' the parameter to itself.
        ''' </summary>
        Public Sub New(codigoHttp As HttpStatusCode, conteudo As String)
            Me.CodigoHttp = codigoHttp
            Me.Conteudo = conteudo
        End Sub
    End Class

    ''' <summary>
    ''' Only a message constructor exists, so no inner exception can be attached when wrapping a
    ''' lower-level failure.
    ''' </summary>
    Public Class ControliDException
        Inherits Exception
        Public Sub New(message As String)
            MyBase.New(message)
        End Sub
    End Class

#Region "Url's"
    ''' <summary>
    ''' The endpoint names have no host and no leading slash, so each must be joined to a device
    ''' base address before a request can be sent.
    ''' </summary>
    Private Class Url
        Public Const LOGIN_SESSION = "login.fcgi"
        Public Const LOAD_OBJECTS = "load_objects.fcgi"
        Public Const REMOTE_ENROLL = "remote_enroll.fcgi"
        Public Const ENROLLER_STATE = "enroller_state.fcgi"
        Public Const MODIFY_OBJECT = "modify_objects.fcgi"
        Public Const CREATE_OBJECTS = "create_objects.fcgi"
        Public Const TEMPLATE_MATCH = "template_match.fcgi"
        Public Const EXECUTE_ACTIONS = "execute_actions.fcgi"
        Public Const SET_SYSTEM_TIME = "set_system_time.fcgi"
        Public Const DESTROY_OBJECTS = "destroy_objects.fcgi"
        Public Const MASTER_PASSWORD = "master_password.fcgi"
        Public Const TEMPLATE_EXTRACT = "template_extract.fcgi"
        Public Const SESSION_IS_VALID = "session_is_valid.fcgi"
        Public Const SET_CONFIGURATION = "set_configuration.fcgi"
        Public Const GET_CONFIGURATION = "get_configuration.fcgi"
        Public Const SYSTEM_INFORMATION = "system_information.fcgi"
        Public Const USER_HASH_PASSWORD = "user_hash_password.fcgi"
        Public Const SET_SYSTEM_NETWORK = "set_system_network.fcgi"
        Public Const USER_DESTROY_IMAGE = "user_destroy_image.fcgi"
        Public Const USER_SET_IMAGE_LIST = "user_set_image_list.fcgi"
    End Class
#End Region

    ''' <summary>
    ''' The empty Namespace means no XML namespace is expected. Only DataMember-marked members take
    ''' part, so "result" is the only key bound from the top level of a reply.
    ''' </summary>
    <DataContract([Namespace]:="")>
    Public Class MensagemRetornoComunicacao
        Private _Result As ParametrosRetornoComunicacao

        <DataMember(Name:="result")>
        Public Property Result As ParametrosRetornoComunicacao
            Get
                Return _Result
            End Get
            Set(value As ParametrosRetornoComunicacao)
                _Result = value
            End Set
        End Property

    End Class

    ''' <summary>
    ''' Each DataMember maps a snake_case key. A key absent from the reply leaves its field at the
    ''' default: 0 for the numbers, False for user_image, and Nothing for the strings and actions.
    ''' </summary>
    <DataContract([Namespace]:="")>
    Public Class ParametrosRetornoComunicacao
        Private _Evento As Integer
        Private _UserId As Integer
        Private _Username As String
        Private _UserImage As Boolean
        Private _UserImageHash As String
        Private _PortalId As Integer

        Private _Actions As List(Of AcaoEquipamento)

        <DataMember(Name:="event")>
        Public Property Evento As Integer
            Get
                Return _Evento
            End Get
            Set(value As Integer)
                _Evento = value
            End Set
        End Property

        <DataMember(Name:="user_id")>
        Public Property UserId As Integer
            Get
                Return _UserId
            End Get
            Set(value As Integer)
                _UserId = value
            End Set
        End Property

        <DataMember(Name:="user_name")>
        Public Property Username As String
            Get
                Return _Username
            End Get
            Set(value As String)
                _Username = value
            End Set
        End Property

        <DataMember(Name:="user_image")>
        Public Property UserImage As Boolean
            Get
                Return _UserImage
            End Get
            Set(value As Boolean)
                _UserImage = value
            End Set
        End Property

        <DataMember(Name:="user_image_hash")>
        Public Property UserImageHash As String
            Get
                Return _UserImageHash
            End Get
            Set(value As String)
                _UserImageHash = value
            End Set
        End Property

        <DataMember(Name:="portal_id")>
        Public Property PortalId As Integer
            Get
                Return _PortalId
            End Get
            Set(value As Integer)
                _PortalId = value
            End Set
        End Property

        <DataMember(Name:="actions")>
        Public Property Actions As List(Of AcaoEquipamento)
            Get
                Return _Actions
            End Get
            Set(value As List(Of AcaoEquipamento))
                _Actions = value
            End Set
        End Property
    End Class

    ''' <summary>
    ''' parameters is typed String, so the reply must carry it as a JSON string; a nested object
    ''' there would not bind to this property.
    ''' </summary>
    <DataContract([Namespace]:="")>
    Public Class AcaoEquipamento

        Private _action As String
        Private _parameters As String

        <DataMember(Name:="action")>
        Public Property action As String
            Get
                Return _action
            End Get
            Set(value As String)
                _action = value
            End Set
        End Property

        <DataMember(Name:="parameters")>
        Public Property parameters As String
            Get
                Return _parameters
            End Get
            Set(value As String)
                _parameters = value
            End Set
        End Property
    End Class

#Region "Classes de quando o equipamento é chamado via REST"
    ''' <summary>
    ''' Each item in Values becomes one record to create in the table named by object; the list
    ''' starts empty, not Nothing.
    ''' </summary>
    Private Class CreateObjects
        <JsonProperty("object")>
        Public Property Objeto As String
        <JsonProperty("values")>
        Public Property Values As List(Of Object) = New List(Of Object)
    End Class

    ''' <summary>
    ''' The New constraint lets Where start as a fresh T, so every body carries a where object.
    ''' Values starts as a bare Object, which Newtonsoft writes as an empty JSON object.
    ''' </summary>
    Private Class ModifyObjects(Of T As {New})
        <JsonProperty("object")>
        Public Property Objeto As String
        <JsonProperty("values")>
        Public Property Values As Object = New Object()
        <JsonProperty("where")>
        Public Property Where As T = New T
    End Class

    ''' <summary>
    ''' Fields and Values start as empty lists, so with default Newtonsoft settings they are written
    ''' as empty arrays rather than null.
    ''' </summary>
    Public Class LoadObjects(Of T)
        <JsonProperty("object")>
        Public Property Objeto As String

        <JsonProperty("fields")>
        Public Property Fields As List(Of T) = New List(Of T)

        <JsonProperty("values")>
        Public Property Values As List(Of Object) = New List(Of Object)

    End Class

    ''' <summary>
    ''' As in ModifyObjects, Where starts as a new T, so the filter is always present in the body;
    ''' which rows it selects depends on T's members.
    ''' </summary>
    Private Class DestroyObjects(Of T As {New})
        <JsonProperty("object")>
        Public Property Objeto As String
        <JsonProperty("where")>
        Public Property Where As T = New T
    End Class

    ''' <summary>
    ''' Id is Int64, so device identifiers beyond the Int32 range still bind.
    ''' </summary>
    Private Class DadosDevice
        <JsonProperty("id")>
        Public Property Id As Int64
        <JsonProperty("name")>
        Public Property Name As String
        <JsonProperty("ip")>
        Public Property Ip As String
        <JsonProperty("public_key")>
        Public Property PublicKey As String
    End Class

    Partial Private Class AccessLogs
        ''' <summary>
        ''' Time is an Integer, so the JSON time value must fit in Int32.
        ''' </summary>
        <JsonProperty("id")>
        Public Property Id As Int64
        <JsonProperty("time")>
        Public Property Time As Integer

        ''' <summary>
        ''' The event number binds directly onto the Byte-based TiposLiberacaoAcesso. For example, 7
        ''' becomes AcessoAutorizado and 6 reads as the shared denied value, while a number above
        ''' 255 cannot fit the enum.
        ''' </summary>
        <JsonProperty("event")>
        Public Property Evento As DadosAcesso.TiposLiberacaoAcesso
    End Class
#End Region

End Class
