' Stands in for the Virdi drivers: the AC terminals (VirdiAC) and the FOH02 desk scanner (VirdiFOH02).
' No device is attached here: each answers as present and idle (commands succeed, nothing is kept
' on the terminal, no record is pending); the online events never fire.

Public Class VirdiAC

    Public Event Mensagem(texto As String)
    Public Event RegistroOnline(codigoEquipamento As Integer, equipamentoId As Integer, numeroCracha As String, dataHora As String)
    Public Event MudouEstadoConexao(conectado As Boolean, equipamentoId As Integer)
    Public Event ExistemRegistrosOffline(equipamentoId As Integer)
    Public Property EquipamentoId As Integer

    Private ReadOnly _dadosOffline As New List(Of stuDADOSOFFLINE)

    Public Sub New(sessao As Sessao)
    End Sub

    Public Function RetornaListaDadosOffline() As List(Of stuDADOSOFFLINE)
        Return _dadosOffline
    End Function

    Public Sub ApagaListaDadosOffline()
        _dadosOffline.Clear()
    End Sub

    Public Function EnviaPessoasHorarios(dadosEquipamento As stuEQUIPAMENTO, somenteSemDigital As Boolean, ignorarBloqueados As Boolean, enviarInadimplentesBloqueado As Boolean) As stuRESPOSTA_OFFLINE
        Return New stuRESPOSTA_OFFLINE
    End Function

    Public Function RecebeRegistrosOffline(dadosEquipamento As stuEQUIPAMENTO) As stuRESPOSTA_OFFLINE
        Return New stuRESPOSTA_OFFLINE
    End Function

    Public Function EnviarDigitais(dadosEquipamento As stuEQUIPAMENTO, lista As DataTableListaDigitais) As stuRESPOSTA_OFFLINE
        Return New stuRESPOSTA_OFFLINE
    End Function

    Public Function ReceberDigitais(dadosEquipamento As stuEQUIPAMENTO, lista As DataTableListaDigitais) As stuRESPOSTA_OFFLINE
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

    Public Sub ResponderAcessoOnline(equipamentoId As Integer, respostaOnline As stuRESPOSTA_ONLINE, numeroCracha As String)
    End Sub

    Public Sub AdicionarEquipamentoOnline(dadosEquipamento As stuEQUIPAMENTO)
    End Sub

    Public Sub FinalizarOnline()
    End Sub

    Public Sub CarregarListaDigitais()
    End Sub

End Class

Public Class VirdiFOH02

    Public Structure stuCONFIGURACOES
        Public QuantidadeCapturasNecessarias As Integer
    End Structure

    Public Sub New(sessao As Sessao)
    End Sub

    Public Function RetornarConfiguracoes() As stuCONFIGURACOES
        Return New stuCONFIGURACOES With {.QuantidadeCapturasNecessarias = 1}
    End Function

End Class
