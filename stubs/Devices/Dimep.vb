' Stands in for the Dimep / Madis terminal drivers: the BioIP line (DimepMadisBioIp, Dimep and Madis
' models) and the Madis 2701 (Madis2701). No terminal is attached here: each answers as present and
' idle (commands succeed, nothing is kept on the terminal, no record is pending, no status line);
' the online events never fire.

Public Class DimepMadisBioIp

    Public Enum ModeloFabricante As Integer
        Dimep = 0
        Madis = 1
        DimepMadisBioIP = 2
    End Enum

    Public Class DadosAcesso
        Public Property NIdentificador As String
        Public Property DataHora As Date
        Public Property Saida As Boolean
        Public Property Periferico As TiposPerifericos
    End Class

    Private _fabricante As ModeloFabricante
    Private _dadosEquipamento As stuEQUIPAMENTO

    Public ReadOnly Property EquipamentoId As Integer
        Get
            Return _dadosEquipamento.ID
        End Get
    End Property

    Public Sub InformarFabricante(fabricante As ModeloFabricante)
        _fabricante = fabricante
    End Sub

    Public Sub InformarConfiguracoesEquip(dadosEquipamento As stuEQUIPAMENTO)
        _dadosEquipamento = dadosEquipamento
    End Sub

    ''' <summary>Instância que a comunicação offline usa enquanto o equipamento está online: esta mesma.</summary>
    Public Function createOnline_CommunicationOffline(sessao As Sessao) As DimepMadisBioIp
        Return Me
    End Function

    ''' <summary>Status do equipamento: o equipamento ocioso não informa nenhuma linha.</summary>
    Public Function ReceberStatusEquipamento() As DataTable
        Dim tabela As New DataTable("status")
        tabela.Columns.Add("descricao", GetType(String))
        tabela.Columns.Add("valor", GetType(String))
        Return tabela
    End Function

    Public Event Mensagem(texto As String)
    Public Event AcessoOnline(dadosEquipamento As stuEQUIPAMENTO, dadosAcesso As DadosAcesso)
    Public Event MudouEstadoConexao(dadosEquipamento As stuEQUIPAMENTO, conectado As Boolean)
    Public Event GirouBraco(dadosEquipamento As stuEQUIPAMENTO, nIdentificador As String, tipoRegistro As Integer, tipoAcesso As Integer)
    Public Event RecebeuRegistroOffline(equipamentoId As Integer)
    Public Property ComunicarPeloServidor As Boolean

    Private ReadOnly _dadosOffline As New List(Of stuDADOSOFFLINE)

    Public Sub New(sessao As Sessao)
    End Sub

    Public Function RetornarListaRegistrosOffline() As List(Of stuDADOSOFFLINE)
        Return _dadosOffline
    End Function

    Public Sub ApagarListaRegistrosOffline()
        _dadosOffline.Clear()
    End Sub

    Public Function EnviarDataHora(dadosEquipamento As stuEQUIPAMENTO) As stuRESPOSTA_OFFLINE
        Return New stuRESPOSTA_OFFLINE
    End Function

    Public Function EnviarListaCrachas(dadosEquipamento As stuEQUIPAMENTO, somenteSemDigital As Boolean, ignorarBloqueados As Boolean, enviarInadimplentesBloqueado As Boolean) As stuRESPOSTA_OFFLINE
        Return New stuRESPOSTA_OFFLINE
    End Function

    Public Function EnviarMensagens() As stuRESPOSTA_OFFLINE
        Return New stuRESPOSTA_OFFLINE
    End Function

    Public Function EnviarConfiguracoes() As stuRESPOSTA_OFFLINE
        Return New stuRESPOSTA_OFFLINE
    End Function

    Public Function ReceberRegistrosOffline() As stuRESPOSTA_OFFLINE
        Return New stuRESPOSTA_OFFLINE
    End Function

    Public Function EnviarDigitais(lista As DataTableListaDigitais) As stuRESPOSTA_OFFLINE
        Return New stuRESPOSTA_OFFLINE
    End Function

    Public Function ReceberDigitais(lista As DataTableListaDigitais) As stuRESPOSTA_OFFLINE
        Return New stuRESPOSTA_OFFLINE
    End Function

    Public Function ReceberListaDigitais(lista As DataTableListaDigitais) As stuRESPOSTA_OFFLINE
        Return New stuRESPOSTA_OFFLINE
    End Function

    Public Function ApagarDigitaisTodas() As stuRESPOSTA_OFFLINE
        Return New stuRESPOSTA_OFFLINE
    End Function

    Public Function Conectar() As Boolean
        Return True
    End Function

    Public Sub Desconectar()
    End Sub

    Public Sub PausarComunicacaoOnline()
    End Sub

    Public Sub ContinuarComunicacaoOnline()
    End Sub

    Public Sub ResponderAcesso(respostaOnline As stuRESPOSTA_ONLINE)
    End Sub

End Class

Public Class Madis2701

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

    Public Function EnviarPessoas(dadosEquipamento As stuEQUIPAMENTO, somenteSemDigital As Boolean) As stuRESPOSTA_OFFLINE
        Return New stuRESPOSTA_OFFLINE
    End Function

    Public Function ReceberRegistrosOffline(dadosEquipamento As stuEQUIPAMENTO) As stuRESPOSTA_OFFLINE
        Return New stuRESPOSTA_OFFLINE
    End Function

End Class
