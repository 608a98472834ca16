' Stands in for the SEC MCA-Net terminal driver (SecMCANet). No terminal is attached here: it answers
' as present and idle (commands succeed, nothing is kept on the terminal, no record is pending); the
' online events never fire.

Public Class SecMCANet

    Public Enum McaNetTipoPeriferico As Integer
        Biometria = 0
        CartaoMagnetico = 1
        CartaoProximidade = 2
        Prox_MIFARE = 3
        Senha = 4
    End Enum

    Public Class McaNetRegistro
        Public Property EquipamentoID As Integer
        Public Property NIdentificador As String
        Public Property EhSaida As Boolean
        Public Property Periferico As McaNetTipoPeriferico
    End Class

    Public Event Mensagem(texto As String)
    Public Event GerouException(ex As Exception)
    Public Event RegistroOnline(registro As McaNetRegistro)
    Public Event SensorGiroCatraca(equipamentoId As Integer, ehSaida As Boolean)
    Public Event MudouEstadoOnline(conectado As Boolean, equipamentoId As Integer)
    Public Event LogComunicacao(texto As String)
    Public Event ReceberRegistrosOff(registrosOff As List(Of stuDADOSOFFLINE))
    Public Property EquipamentoID As Integer

    Private ReadOnly _dadosOffline As New List(Of stuDADOSOFFLINE)

    Public Sub New(sessao As Sessao)
    End Sub

    Public Function RetornaListaDadosOffline() As List(Of stuDADOSOFFLINE)
        Return _dadosOffline
    End Function

    Public Sub ApagaListaDadosOffline()
        _dadosOffline.Clear()
    End Sub

    Public Function EnviaDataHora(dadosEquipamento As stuEQUIPAMENTO) As stuRESPOSTA_OFFLINE
        Return New stuRESPOSTA_OFFLINE
    End Function

    Public Function EnviarPessoasHorarios(dadosEquipamento As stuEQUIPAMENTO, somenteSemDigital As Boolean, ignorarBloqueados As Boolean, enviarInadimplentesBloqueado As Boolean) As stuRESPOSTA_OFFLINE
        Return New stuRESPOSTA_OFFLINE
    End Function

    Public Function RecebeRegistrosOffline(dadosEquipamento As stuEQUIPAMENTO) As stuRESPOSTA_OFFLINE
        Return New stuRESPOSTA_OFFLINE
    End Function

    Public Function EnviaConfiguracoes(dadosEquipamento As stuEQUIPAMENTO) As stuRESPOSTA_OFFLINE
        Return New stuRESPOSTA_OFFLINE
    End Function

    Public Function RecebeConfiguracoes(ByRef dadosEquipamento As stuEQUIPAMENTO) As stuRESPOSTA_OFFLINE
        Return New stuRESPOSTA_OFFLINE
    End Function

    Public Function EnviaDigitais(dadosEquipamento As stuEQUIPAMENTO, lista As DataTableListaDigitais) As stuRESPOSTA_OFFLINE
        Return New stuRESPOSTA_OFFLINE
    End Function

    Public Function RecebeDigitais(dadosEquipamento As stuEQUIPAMENTO, lista As DataTableListaDigitais) As stuRESPOSTA_OFFLINE
        Return New stuRESPOSTA_OFFLINE
    End Function

    Public Function RecebeListaDigitais(dadosEquipamento As stuEQUIPAMENTO, lista As DataTableListaDigitais) As stuRESPOSTA_OFFLINE
        Return New stuRESPOSTA_OFFLINE
    End Function

    Public Function ApagarDigitaisTodas(dadosEquipamento As stuEQUIPAMENTO) As stuRESPOSTA_OFFLINE
        Return New stuRESPOSTA_OFFLINE
    End Function

    Public Function ApagarDigitais(dadosEquipamento As stuEQUIPAMENTO, templatesCodigos() As String) As stuRESPOSTA_OFFLINE
        Return New stuRESPOSTA_OFFLINE
    End Function

    Public Sub EnviaRespostaOnline(liberacao As TiposRespostaOnline, mensagem As String, tempoMensagem As Integer)
    End Sub

    Public Sub LigaOnline(dadosEquipamento As stuEQUIPAMENTO)
    End Sub

    Public Sub FinalizaOnline()
    End Sub

End Class
