' Stands in for the ZigLock terminal driver (ZigLock). No terminal is attached here: it answers as
' present and idle (commands succeed, nothing is kept on the terminal, no record is pending); the
' online events never fire.

Public Class ZigLock

    Public Event Mensagem(texto As String)
    Public Event ReportarRegistroOffline(dadosEquipamento As stuEQUIPAMENTO, dadosAcesso As stuDADOSOFFLINE)
    Public Event MudouEstadoConexao(dadosEquipamento As stuEQUIPAMENTO, conectado As Boolean)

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

    Public Function EnviarDigitais(dadosEquipamento As stuEQUIPAMENTO, lista As DataTableListaDigitais) As stuRESPOSTA_OFFLINE
        Return New stuRESPOSTA_OFFLINE
    End Function

    Public Function ApagarDigitais(dadosEquipamento As stuEQUIPAMENTO, templatesCodigos() As String) As stuRESPOSTA_OFFLINE
        Return New stuRESPOSTA_OFFLINE
    End Function

    Public Sub PausarComunicacaoOnline()
    End Sub

    Public Sub ContinuarComunicacaoOnline()
    End Sub

    Public Sub AdicionarEquipamentoReceberEventosOnline(equipamentoId As Integer)
    End Sub

    Public Sub Desconectar()
    End Sub

End Class
