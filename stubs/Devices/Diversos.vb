' Stands in for the smaller offline terminal drivers: Anviz, IR HandKey, Biomtech, Axis A1001, IdData
' and Maxtel UTRM. No device is attached here: each answers as present and idle (commands succeed,
' nothing is kept on the device, no record is pending); the online events never fire.

Public Class Anviz

    Public Event Mensagem(texto As String)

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

    Public Function EnviarPessoas(dadosEquipamento As stuEQUIPAMENTO, somenteSemDigital As Boolean, ignorarBloqueados As Boolean, enviarInadimplentesBloqueado As Boolean) As stuRESPOSTA_OFFLINE
        Return New stuRESPOSTA_OFFLINE
    End Function

    Public Function RecebeRegistrosOffline(dadosEquipamento As stuEQUIPAMENTO) As stuRESPOSTA_OFFLINE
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

    Public Function ApagarTodasDigitais(dadosEquipamento As stuEQUIPAMENTO) As stuRESPOSTA_OFFLINE
        Return New stuRESPOSTA_OFFLINE
    End Function

    Public Function ApagarDigitais(dadosEquipamento As stuEQUIPAMENTO, templatesCodigos() As String) As stuRESPOSTA_OFFLINE
        Return New stuRESPOSTA_OFFLINE
    End Function

End Class

Public Class IRHandKey
    Implements IDisposable

    Public Event RegistroOn(nIdentificador As String, equipamentoId As Integer)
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

    Public Function RecebeRegistrosOffline(dadosEquipamento As stuEQUIPAMENTO) As stuRESPOSTA_OFFLINE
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

    Public Function ApagaDigitaisTodas(dadosEquipamento As stuEQUIPAMENTO) As stuRESPOSTA_OFFLINE
        Return New stuRESPOSTA_OFFLINE
    End Function

    Public Function ApagaDigitais(dadosEquipamento As stuEQUIPAMENTO, templatesCodigos() As String) As stuRESPOSTA_OFFLINE
        Return New stuRESPOSTA_OFFLINE
    End Function

    Public Sub ResponderOnline(respostaOnline As stuRESPOSTA_ONLINE)
    End Sub

    Public Sub IniciarPooling(dadosEquipamento As stuEQUIPAMENTO)
    End Sub

    Public Sub PararPooling()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
    End Sub

End Class

Public Class Biomtech

    Public Event Mensagem(texto As String)

    Private ReadOnly _dadosOffline As New List(Of stuDADOSOFFLINE)

    Public Sub New(sessao As Sessao)
    End Sub

    Public Function RetornarListaDadosOffline() As List(Of stuDADOSOFFLINE)
        Return _dadosOffline
    End Function

    Public Sub ApagarListaDadosOffline()
        _dadosOffline.Clear()
    End Sub

    Public Function EnviarPessoas(dadosEquipamento As stuEQUIPAMENTO, somenteSemDigital As Boolean) As stuRESPOSTA_OFFLINE
        Return New stuRESPOSTA_OFFLINE
    End Function

    Public Function ReceberRegistrosOffline(dadosEquipamento As stuEQUIPAMENTO) As stuRESPOSTA_OFFLINE
        Return New stuRESPOSTA_OFFLINE
    End Function

    Public Function EnviarConfiguracoes(dadosEquipamento As stuEQUIPAMENTO) As stuRESPOSTA_OFFLINE
        Return New stuRESPOSTA_OFFLINE
    End Function

End Class

Public Class AxisA1001

    Public Event Mensagem(texto As String)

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

    Public Function EnviarPessoas(dadosEquipamento As stuEQUIPAMENTO, somenteSemDigital As Boolean, ignorarBloqueados As Boolean, enviarInadimplentesBloqueado As Boolean) As stuRESPOSTA_OFFLINE
        Return New stuRESPOSTA_OFFLINE
    End Function

    Public Function ReceberRegistrosOffline(dadosEquipamento As stuEQUIPAMENTO) As stuRESPOSTA_OFFLINE
        Return New stuRESPOSTA_OFFLINE
    End Function

End Class

Public Class IdData

    Public Event Mensagem(texto As String)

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

    Public Function EnviarPessoasHorarios(dadosEquipamento As stuEQUIPAMENTO, somenteSemDigital As Boolean, ignorarBloqueados As Boolean, enviarInadimplentesBloqueado As Boolean) As stuRESPOSTA_OFFLINE
        Return New stuRESPOSTA_OFFLINE
    End Function

    Public Function ReceberRegistrosOffline(dadosEquipamento As stuEQUIPAMENTO) As stuRESPOSTA_OFFLINE
        Return New stuRESPOSTA_OFFLINE
    End Function

End Class

Public Class MaxtelUTRM

    Public Event RegistroOn(cartao As String, equipamentoId As Integer, saida As Boolean)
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

    Public Function EnviaPessoasHorarios(dadosEquipamento As stuEQUIPAMENTO, somenteSemDigital As Boolean, ignorarBloqueados As Boolean, enviarInadimplentesBloqueado As Boolean) As stuRESPOSTA_OFFLINE
        Return New stuRESPOSTA_OFFLINE
    End Function

    Public Function RecebeRegistrosOffline(dadosEquipamento As stuEQUIPAMENTO) As stuRESPOSTA_OFFLINE
        Return New stuRESPOSTA_OFFLINE
    End Function

    Public Sub ResponderOnline(respostaOnline As stuRESPOSTA_ONLINE)
    End Sub

    Public Sub IniciarOnline(dadosEquipamento As stuEQUIPAMENTO)
    End Sub

    Public Sub PararOnline()
    End Sub

End Class
