' Declares the nested record types that the partial ControliD class turns into JSON and reads back
' from JSON. Each property is bound to a lower-case, underscore-separated field name, so the .NET
' names can differ from the names in the payload. Most types use Newtonsoft JsonProperty
' attributes, but CatraEvent and EventoGiro use DataContract and DataMember names, which
' data-contract serializers read and Newtonsoft also honors. The types only hold values and share
' no state. CatraEvent nests one EventoGiro under event, Templates wraps a list of DadosTemplate
' under templates, and User inherits password and salt from UserHashPassword.
Imports System.Runtime.Serialization
Imports Newtonsoft.Json

Partial Public Class ControliD
    Implements IEquipamentoOffline, IEquipamentoComunicacaoUsb

    Partial Private Class AccessLogs
        ''' <summary>
        ''' Backing fields for the explicit properties below; a field missing from the JSON leaves
        ''' its default of 0.
        ''' </summary>
        Private _DeviceId As Long
        Private _IdentifierId As Long
        Private _UserId As Long
        Private _PortalId As Long
        Private _IdentificationRuleId As Integer
        Private _CardValue As Long

        <JsonProperty("device_id")>
        Public Property DeviceId As Long
            Get
                Return _DeviceId
            End Get
            Set(value As Long)
                _DeviceId = value
            End Set
        End Property

        <JsonProperty("identifier_id")>
        Public Property IdentifierId As Long
            Get
                Return _IdentifierId
            End Get
            Set(value As Long)
                _IdentifierId = value
            End Set
        End Property

        <JsonProperty("user_id")>
        Public Property UserId As Long
            Get
                Return _UserId
            End Get
            Set(value As Long)
                _UserId = value
            End Set
        End Property

        <JsonProperty("portal_id")>
        Public Property PortalId As Long
            Get
                Return _PortalId
            End Get
            Set(value As Long)
                _PortalId = value
            End Set
        End Property

        <JsonProperty("identification_rule_id")>
        Public Property IdentificationRuleId As Integer
            Get
                Return _IdentificationRuleId
            End Get
            Set(value As Integer)
                _IdentificationRuleId = value
            End Set
        End Property

        <JsonProperty("card_value")>
        Public Property CardValue As Long
            Get
                Return _CardValue
            End Get
            Set(value As Long)
                _CardValue = value
            End Set
        End Property
    End Class

    ''' <summary>
    ''' An empty Namespace means the data-contract serializer expects elements with no namespace;
    ''' only members marked DataMember take part in the mapping.
    ''' </summary>
    <DataContract(Namespace:="")>
    Public Class CatraEvent
        ''' <summary>
        ''' The payload field event is exposed under the .NET name Evento; rename the property
        ''' freely, but keep the DataMember name.
        ''' </summary>
        <DataMember(Name:="event")>
        Public Property Evento As EventoGiro

        <DataMember(Name:="device_id")>
        Public Property DeviceId As Long
    End Class

    <DataContract(Namespace:="")>
    Public Class EventoGiro

        <DataMember(Name:="type")>
        Public Property Type As Integer

        <DataMember(Name:="name")>
        Public Property Name As String

        ''' <summary>
        ''' Time is Integer, so a payload number outside the Int32 range fails to deserialize rather
        ''' than being truncated.
        ''' </summary>
        <DataMember(Name:="time")>
        Public Property Time As Integer

    End Class

    ''' <summary>
    ''' Each weekday flag, Start and End are plain integers; nothing here gives their units or
    ''' allowed range, so values pass through unchanged.
    ''' </summary>
    Private Class TimeSpans
        <JsonProperty("mon")>
        Public Property Mon As Integer

        <JsonProperty("tue")>
        Public Property Tue As Integer

        <JsonProperty("wed")>
        Public Property Wed As Integer

        <JsonProperty("thu")>
        Public Property Thu As Integer

        <JsonProperty("fri")>
        Public Property Fri As Integer

        <JsonProperty("sat")>
        Public Property Sat As Integer

        <JsonProperty("sun")>
        Public Property Sun As Integer

        <JsonProperty("time_zone_id")>
        Public Property TimeZoneId As Long

        <JsonProperty("start")>
        Public Property Start As Integer

        ''' <summary>
        ''' End is a Visual Basic keyword, so it is bracketed; the JSON name stays end.
        ''' </summary>
        <JsonProperty("end")>
        Public Property [End] As Integer
    End Class

    ''' <summary>
    ''' Each instance links one access rule to one time zone; a rule with several zones appears as
    ''' several instances.
    ''' </summary>
    Private Class AccessRuleTimeZones
        <JsonProperty("access_rule_id")>
        Public Property AccessRuleId As Long

        <JsonProperty("time_zone_id")>
        Public Property TimeZoneId As Long
    End Class

    Private Class PortalAccessRules
        <JsonProperty("access_rule_id")>
        Public Property AccessRuleId As Long

        <JsonProperty("portal_id")>
        Public Property PortalId As Long
    End Class

    Private Class UserAccessRules
        <JsonProperty("access_rule_id")>
        Public Property AccessRuleId As Long

        <JsonProperty("user_id")>
        Public Property UserId As Long
    End Class

    Private Class Cards
        <JsonProperty("id")>
        Public Property Id As Long

        ''' <summary>
        ''' Value is ULong while AccessLogs.CardValue is Long, so a value above Long.MaxValue fits
        ''' here but not in an access log entry.
        ''' </summary>
        <JsonProperty("value")>
        Public Property Value As ULong

        <JsonProperty("user_id")>
        Public Property UserId As Long
    End Class

    Private Class AccessRules
        <JsonProperty("id")>
        Public Property Id As Long

        <JsonProperty("name")>
        Public Property Name As String

        <JsonProperty("type")>
        Public Property Type As Integer

        <JsonProperty("priority")>
        Public Property Priority As Integer
    End Class

    Private Class TimeZones
        <JsonProperty("id")>
        Public Property Id As Long

        <JsonProperty("name")>
        Public Property Name As String
    End Class

    Private Class UserImages
        <JsonProperty("user_id")>
        Public Property UserId As Long

        <JsonProperty("image")>
        Public Property Image As String
    End Class

    ''' <summary>
    ''' Because User inherits UserHashPassword, Newtonsoft writes password and salt alongside these
    ''' fields whenever a User is serialized.
    ''' </summary>
    Private Class User
        Inherits UserHashPassword
        <JsonProperty("id")>
        Public Property Id As Long

        <JsonProperty("registration")>
        Public Property Registration As String

        <JsonProperty("name")>
        Public Property Name As String

        <JsonProperty("begin_time")>
        Public Property BeginTime As Integer

        <JsonProperty("end_time")>
        Public Property EndTime As Integer
    End Class

    ''' <summary>
    ''' Used on its own, this type serializes only the password and salt fields.
    ''' </summary>
    Private Class UserHashPassword

        <JsonProperty("password")>
        Public Property Password As String

        ''' <summary>
        ''' Salt is not a keyword; the brackets are optional and do not change the JSON name.
        ''' </summary>
        <JsonProperty("salt")>
        Public Property [Salt] As String

    End Class

    Private Class Templates

        ''' <summary>
        ''' A missing or null templates field leaves Template as Nothing, so check it before
        ''' iterating.
        ''' </summary>
        <JsonProperty("templates")>
        Public Property Template As List(Of DadosTemplate)

    End Class

    Private Class DadosTemplate

        <JsonProperty("id")>
        Public Property Id As Long

        <JsonProperty("finger_position")>
        Public Property FingerPosition As Integer

        <JsonProperty("finger_type")>
        Public Property FingerType As Integer

        ''' <summary>
        ''' Newtonsoft writes a byte array as a base64 string and reads one back from base64.
        ''' </summary>
        <JsonProperty("template")>
        Public Property Template As Byte()

        <JsonProperty("user_id")>
        Public Property UserId As Long

    End Class

End Class
