' Stands in for the ZKTeco drivers: InBio controllers (ZkInBio, with the SDK's result type ZKFPLoad)
' and the push-protocol server (GerenciadorZKPush). No controller is attached here: each answers as
' present and idle (commands succeed, nothing is kept on the device, no record is pending, no
' status line); the online events never fire.

Public Class ZKFPLoad

    ''' <summary>Resultado de uma chamada ao SDK da controladora.</summary>
    Public Class INBIOAPIRET
        Public Property ErroComunicacao As Boolean
        Public Property MensagemErro As String
    End Class

End Class

Public Class ZkInBio

    Public Structure stuCONFIG
        Public QuantidadePortas As Integer
    End Structure

    Public Event Mensagem(texto As String)
    Public Event ReportarRegistroOffline(dadosEquipamento As stuEQUIPAMENTO, dadosAcesso As stuDADOSOFFLINE)
    Public Event MudouEstadoConexao(dadosEquipamento As stuEQUIPAMENTO, conectado As Boolean)
    Public Property DadosEquipamentoOnline As stuEQUIPAMENTO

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

    Public Function EnviaConfiguracoes(dadosEquipamento As stuEQUIPAMENTO) As stuRESPOSTA_OFFLINE
        Return New stuRESPOSTA_OFFLINE
    End Function

    Public Function RecebeConfiguracoes(ByRef dadosEquipamento As stuEQUIPAMENTO) As stuRESPOSTA_OFFLINE
        Return New stuRESPOSTA_OFFLINE
    End Function

    Public Function EnviarDigitais(dadosEquipamento As stuEQUIPAMENTO, lista As DataTableListaDigitais) As stuRESPOSTA_OFFLINE
        Return New stuRESPOSTA_OFFLINE
    End Function

    Public Function ReceberDigitais(dadosEquipamento As stuEQUIPAMENTO, lista As DataTableListaDigitais) As stuRESPOSTA_OFFLINE
        Return New stuRESPOSTA_OFFLINE
    End Function

    Public Function ReceberListaDigitais(dadosEquipamento As stuEQUIPAMENTO, lista As DataTableListaDigitais, Optional matricula As String = "") As stuRESPOSTA_OFFLINE
        Return New stuRESPOSTA_OFFLINE
    End Function

    Public Function ApagarTodasDigitais(dadosEquipamento As stuEQUIPAMENTO) As stuRESPOSTA_OFFLINE
        Return New stuRESPOSTA_OFFLINE
    End Function

    Public Function ApagarDigitais(dadosEquipamento As stuEQUIPAMENTO, templatesCodigos() As String) As stuRESPOSTA_OFFLINE
        Return New stuRESPOSTA_OFFLINE
    End Function

    Public Function ReceberStatus(dadosEquipamento As stuEQUIPAMENTO, ByRef lista As DataTable, comunicandoServidor As Boolean) As stuRESPOSTA_OFFLINE
        Return New stuRESPOSTA_OFFLINE
    End Function

    Public Function RetornaConfig(config As String) As stuCONFIG
        Return New stuCONFIG With {.QuantidadePortas = 1}
    End Function

    Public Function LiberarAcesso(porta As Integer, dadosEquipamento As stuEQUIPAMENTO) As ZKFPLoad.INBIOAPIRET
        Return New ZKFPLoad.INBIOAPIRET
    End Function

    Public Sub PausarComunicacaoOnline()
    End Sub

    Public Sub ContinuarComunicacaoOnline()
    End Sub

    Public Sub AdicionarEquipamentoReceberEventosOnline(dadosEquipamento As stuEQUIPAMENTO)
    End Sub

    Public Sub FinalizarOnline()
    End Sub

End Class

Public Class GerenciadorZKPush

    ''' <summary>Status do equipamento: o equipamento ocioso não informa nenhuma linha.</summary>
    Public Function ReceberStatus(dadosEquipamento As stuEQUIPAMENTO, ByRef resposta As stuRESPOSTA_OFFLINE) As DataTable
        resposta = New stuRESPOSTA_OFFLINE
        Dim tabela As New DataTable("status")
        tabela.Columns.Add("descricao", GetType(String))
        tabela.Columns.Add("valor", GetType(String))
        Return tabela
    End Function

    Public Event Mensagem(texto As String)
    Public Event EstadoComunicacaoOnline(dadosEquipamento As stuEQUIPAMENTO, conectado As Boolean)
    Public Event ReportarEventoOnline(dadosEquipamento As stuEQUIPAMENTO, dadosAcesso As stuDADOSOFFLINE)

    Private ReadOnly _dadosOffline As New List(Of stuDADOSOFFLINE)

    Public Sub New(sessao As Sessao)
    End Sub

    Public Function RetornarListaDadosOffline(dadosEquipamento As stuEQUIPAMENTO) As List(Of stuDADOSOFFLINE)
        Return _dadosOffline
    End Function

    Public Sub ApagarListaDadosOffline(dadosEquipamento As stuEQUIPAMENTO)
        _dadosOffline.Clear()
    End Sub

    Public Sub Iniciar()
    End Sub

    Public Sub Parar()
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

    Public Function EnviarConfiguracoes(dadosEquipamento As stuEQUIPAMENTO) As stuRESPOSTA_OFFLINE
        Return New stuRESPOSTA_OFFLINE
    End Function

    Public Function ReceberConfiguracoes(ByRef dadosEquipamento As stuEQUIPAMENTO) As stuRESPOSTA_OFFLINE
        Return New stuRESPOSTA_OFFLINE
    End Function

    Public Function EnviarDigitais(dadosEquipamento As stuEQUIPAMENTO, lista As DataTableListaDigitais) As stuRESPOSTA_OFFLINE
        Return New stuRESPOSTA_OFFLINE
    End Function

    Public Function ReceberDigitais(dadosEquipamento As stuEQUIPAMENTO, lista As DataTableListaDigitais, Optional matricula As String = "") As stuRESPOSTA_OFFLINE
        Return New stuRESPOSTA_OFFLINE
    End Function

    Public Function ReceberListaDigitais(dadosEquipamento As stuEQUIPAMENTO, lista As DataTableListaDigitais) As stuRESPOSTA_OFFLINE
        Return New stuRESPOSTA_OFFLINE
    End Function

    Public Function ApagarTodasDigitais(dadosEquipamento As stuEQUIPAMENTO) As stuRESPOSTA_OFFLINE
        Return New stuRESPOSTA_OFFLINE
    End Function

    Public Function ApagarDigitais(dadosEquipamento As stuEQUIPAMENTO, templatesCodigos() As String) As stuRESPOSTA_OFFLINE
        Return New stuRESPOSTA_OFFLINE
    End Function

End Class
