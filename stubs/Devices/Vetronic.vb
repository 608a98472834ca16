' Stands in for the Vetronic terminal driver (Vetronic). No terminal is attached here: it answers as
' present and idle (commands succeed, nothing is kept on the terminal, no record is pending); the
' online events never fire.

Public Class Vetronic

    Public Class DadosAcesso
        Public Property NIdentificador As String
        Public Property DataHora As Date
        Public Property Saida As Boolean
        Public Property Periferico As TiposPerifericos
    End Class

    Public Class DadosGiro
        Public Property EquipamentoId As Integer
        Public Property Sentido As Char
    End Class

    ''' <summary>Capturas de uma mesma digital pedidas no cadastro.</summary>
    Public Const QuantidadeCapturasNecessarias As Integer = 3
    Public Const QualidadeMinimaPadraoCaptura As Integer = 50

    Private _equipamentoId As Integer

    Public ReadOnly Property EquipamentoId As Integer
        Get
            Return _equipamentoId
        End Get
    End Property

    Public Sub IniciarOnline(dadosEquipamento As stuEQUIPAMENTO)
        _equipamentoId = dadosEquipamento.ID
    End Sub

    ''' <summary>Código do template no terminal: matrícula e dedo.</summary>
    Public Function MontarTemplateCodigo(matricula As String, dedo As Integer) As String
        Return matricula.Trim & "_" & dedo.ToString
    End Function

    ''' <summary>Junta as capturas de uma digital num só template (concatenação).</summary>
    Public Function UnirTemplates(primeiro As Byte(), segundo As Byte()) As Byte()
        Return If(primeiro, New Byte() {}).Concat(If(segundo, New Byte() {})).ToArray()
    End Function

    Public Event Mensagem(texto As String)
    Public Event RegistroOnline(dadosEquipamento As stuEQUIPAMENTO, dadosAcesso As DadosAcesso)
    Public Event GirouBraco(dadosGiro As DadosGiro)
    Public Event MudouEstadoConexao(dadosEquipamento As stuEQUIPAMENTO, conectado As Boolean)
    Public Event ReceberRegistrosOff(registrosOff As List(Of stuDADOSOFFLINE))

    Private ReadOnly _dadosOffline As New List(Of stuDADOSOFFLINE)

    Public Sub New(sessao As Sessao)
    End Sub

    Public Function RetornarListaDadosOffline() As List(Of stuDADOSOFFLINE)
        Return _dadosOffline
    End Function

    Public Sub ApagarListaDadosOffline()
        _dadosOffline.Clear()
    End Sub

    Public Function EnviarDataHora(dadosEquipamento As stuEQUIPAMENTO) As stuRESPOSTA_OFFLINE
        Return New stuRESPOSTA_OFFLINE
    End Function

    Public Function EnviarPessoasHorarios(dadosEquipamento As stuEQUIPAMENTO, somenteSemDigital As Boolean) As stuRESPOSTA_OFFLINE
        Return New stuRESPOSTA_OFFLINE
    End Function

    Public Function ReceberRegistrosOffLine(dadosEquipamento As stuEQUIPAMENTO) As stuRESPOSTA_OFFLINE
        Return New stuRESPOSTA_OFFLINE
    End Function

    Public Function EnviarDigitais(dadosEquipamento As stuEQUIPAMENTO, lista As DataTableListaDigitais) As stuRESPOSTA_OFFLINE
        Return New stuRESPOSTA_OFFLINE
    End Function

    Public Function ReceberDigitais(lista As DataTableListaDigitais) As stuRESPOSTA_OFFLINE
        Return New stuRESPOSTA_OFFLINE
    End Function

    Public Function ReceberListaDigitais(dadosEquipamento As stuEQUIPAMENTO, lista As DataTableListaDigitais) As stuRESPOSTA_OFFLINE
        Return New stuRESPOSTA_OFFLINE
    End Function

    Public Function ApagarDigitaisTodas(dadosEquipamento As stuEQUIPAMENTO) As stuRESPOSTA_OFFLINE
        Return New stuRESPOSTA_OFFLINE
    End Function

    Public Function ApagarDigitais(dadosEquipamento As stuEQUIPAMENTO, templatesCodigos() As String) As stuRESPOSTA_OFFLINE
        Return New stuRESPOSTA_OFFLINE
    End Function

    Public Function ConfigurarEquipamento(equipamentoId As Integer) As stuRESPOSTA_OFFLINE
        Return New stuRESPOSTA_OFFLINE
    End Function

    Public Sub ResponderAcesso(respostaOnline As stuRESPOSTA_ONLINE, nIdentificador As String)
    End Sub

    Public Sub PararOnline()
    End Sub

End Class
