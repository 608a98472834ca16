' Stands in for the Proveu access terminal driver (ProveuAcesso). No terminal is attached here: it
' answers as present and idle (commands succeed, nothing is kept on the terminal, no record is
' pending); the online events never fire.

Public Class ProveuAcesso

    Public Enum TipoStatusProveu As Integer
        Entrou = 0
        Saiu = 1
        Desistencia = 2
        NaoReconheceu = 3
        Timeout = 4
    End Enum

    Public Enum TipoAcaoAcesso As Integer
        Naoliberou = 0
        EntrouGirou = 1
        SaiuGirou = 2
        NaoentrouGirou = 3
    End Enum

    Public Enum TipoSentidoProveu As Integer
        NaoIdentificado = 0
        Entrada = 1
        Saida = 2
    End Enum

    Public Enum TipoAcaoBiometria As Integer
        Nada = 0
        Cadastrar = 1
    End Enum

    Public Structure stuCONFIG
        Public ReconhecimentoRemotoDigital As Boolean
    End Structure

    Public Event Mensagem(texto As String)
    Public Event MudouEstadoOnline(conectado As Boolean, equipamentoId As Integer)
    Public Event RegistroOnline(indiceProveu As Integer, idEquipamento As Integer, numeroCracha As String, periferico As TiposPerifericos, operacao As TipoSentidoProveu, dataHora As String, crachaMestre As String)
    Public Event StatusOnline(equipamentoId As Integer, status As TipoStatusProveu)
    Public Event ExistemRegistrosOffline(equipamentoId As Integer)
    Public Property ComunicandoOffineDuranteOnline As Boolean

    Private ReadOnly _dadosOffline As New List(Of stuDADOSOFFLINE)

    Public Sub New(sessao As Sessao)
    End Sub

    Public Function RetornaListaDadosOffline(Optional equipamentoId As Integer = 0) As List(Of stuDADOSOFFLINE)
        Return _dadosOffline
    End Function

    Public Sub ApagaListaDadosOffline(Optional equipamentoId As Integer = 0)
        _dadosOffline.Clear()
    End Sub

    Public Function EnviarDataHora(dadosEquipamento As stuEQUIPAMENTO) As stuRESPOSTA_OFFLINE
        Return New stuRESPOSTA_OFFLINE
    End Function

    Public Function EnviarPessoasConfiguracoes(dadosEquipamento As stuEQUIPAMENTO, somenteSemDigital As Boolean, ignorarBloqueados As Boolean, enviarInadimplentesBloqueado As Boolean, somenteMasters As Boolean) As stuRESPOSTA_OFFLINE
        Return New stuRESPOSTA_OFFLINE
    End Function

    Public Function RecebeRegistrosOffline(dadosEquipamento As stuEQUIPAMENTO) As stuRESPOSTA_OFFLINE
        Return New stuRESPOSTA_OFFLINE
    End Function

    Public Function EnviarDigitais(dadosEquipamento As stuEQUIPAMENTO, lista As DataTableListaDigitais) As stuRESPOSTA_OFFLINE
        Return New stuRESPOSTA_OFFLINE
    End Function

    Public Function RecebeDigitais(dadosEquipamento As stuEQUIPAMENTO, lista As DataTableListaDigitais) As stuRESPOSTA_OFFLINE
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

    Public Function ExecutaGerenciadorBiometrico(dadosEquipamento As stuEQUIPAMENTO) As stuRESPOSTA_OFFLINE
        Return New stuRESPOSTA_OFFLINE
    End Function

    Public Function RetornaConfig(config As String) As stuCONFIG
        Return New stuCONFIG
    End Function

    Public Sub Desconectar()
    End Sub

    Public Sub LigaOnline(dadosEquipamento As stuEQUIPAMENTO)
    End Sub

    Public Sub FinalizaOnline(equipamentoId As Integer)
    End Sub

    Public Sub RespondeOnline(indiceProveu As Integer, acao As TipoAcaoAcesso, mensagem As String, tempo As Integer, acaoBiometria As TipoAcaoBiometria, nome As String)
    End Sub

    Public Function LiberarAcesso(equipamentoId As Integer, indiceProveu As Integer) As Boolean
        Return True
    End Function

    Public Sub CarregarListaDigitais()
    End Sub

End Class
