' Stands in for the Digicon MCA-Net turnstile driver (the device members of DigiconMcaNet; its
' enumerations are in DigiconMcaNet.vb). The class lives in Galnelia.Comum
' because the online service contract names its enumerations. No turnstile is attached here: it
' answers as present and idle (commands succeed, nothing is kept on the device, no record is
' pending, status and device lists are empty); the online events never fire.

''' <summary>Resultado de um comando de liberação enviado a uma catraca MCA-Net.</summary>
Public Class RespostaMcaNet
    ''' <summary>
    ''' The flag starts as False and MensagemErro as Nothing, so a plain New RespostaMcaNet reads as
    ''' a successful command.
    ''' </summary>
    Public Property ErroComunicacao As Boolean
    Public Property MensagemErro As String
End Class

Partial Public Class DigiconMcaNet

    ''' <summary>
    ''' This class is the payload of RecebeuRegistroOnline: who passed, in which direction, on which
    ''' peripheral and reader.
    ''' </summary>
    Public Class DadosAcessoOnline
        Public Property EquipamentoDados As Equipamentos.stuEQUIPAMENTO
        Public Property Matricula As String
        Public Property Sentido As TiposRegistroAcesso
        Public Property Periferico As TiposPerifericos
        Public Property EquipamentoVirtualId As Integer
        Public Property LeitoraId As Integer
    End Class

    ''' <summary>
    ''' This class is the payload of GirouBraco, naming the equipment and direction of an arm turn.
    ''' </summary>
    Public Class DadosGiro
        Public Property EquipamentoID As Integer
        Public Property Sentido As TiposRegistroAcesso
        Public Property EquipamentoVirtualId As Integer
    End Class

    ''' <summary>
    ''' None of the members below raises these events, so a handler attached to any of them is never
    ''' called.
    ''' </summary>
    Public Event Mensagem(texto As String)
    Public Event MensagemColetaBiometrias(texto As String)
    Public Event ExecutarProcesso(processoId As Integer, equipamentoId As Long)
    Public Event GirouBraco(dadosGiro As DadosGiro)
    Public Event MudouEstadoOnline(conectado As Boolean, equipamentoId As Integer)
    Public Event NegarAcessoPendente(equipamentoId As Integer)
    Public Event RecebeuRegistroOnline(registro As DadosAcessoOnline)
    Public Event RecebeuRegistrosOffline(equipamentosOnline As List(Of Integer))

    ''' <summary>
    ''' Among the members shown, the session is only used to read the PortaServidorDigicon setting.
    ''' </summary>
    Private ReadOnly _sessao As Sessao
    ''' <summary>
    ''' No member here adds to this list, so it stays empty unless a caller fills the instance
    ''' RetornarListaDadosOffline hands out.
    ''' </summary>
    Private ReadOnly _dadosOffline As New List(Of stuDADOSOFFLINE)
    ''' <summary>
    ''' This list is kept unique by ID through AdicionarEquipamentoOnline and emptied by
    ''' FinalizarOnline. No other member reads it.
    ''' </summary>
    Private ReadOnly _equipamentosOnline As New List(Of Equipamentos.stuEQUIPAMENTO)

    Public Sub New(sessao As Sessao)
        _sessao = sessao
    End Sub

    ''' <summary>Porta TCP em que o servidor online escuta as catracas (configuração PortaServidorDigicon).</summary>
    Public Function RetornarPortaServidor() As String
        ' The setting is returned as raw text, with no parsing or default, so callers must convert
        ' and validate the port themselves.
        Return _sessao.LerConfig("PortaServidorDigicon")
    End Function

    Public Function RetornarListaDadosOffline() As List(Of stuDADOSOFFLINE)
        ' The live list is returned, not a copy. Whatever the caller adds stays in _dadosOffline,
        ' and ApagarListaDadosOffline empties the caller's reference as well.
        Return _dadosOffline
    End Function

    Public Sub ApagarListaDadosOffline()
        _dadosOffline.Clear()
    End Sub

    Public Function EnviarDataHora(dadosEquipamento As Equipamentos.stuEQUIPAMENTO) As stuRESPOSTA_OFFLINE
        ' This and the other device commands return a new stuRESPOSTA_OFFLINE without setting any
        ' field, so ErroComunicacao keeps its default False and callers treat the command as done.
        Return New stuRESPOSTA_OFFLINE
    End Function

    Public Function EnviarPessoas(dadosEquipamento As Equipamentos.stuEQUIPAMENTO, somenteSemDigital As Boolean, ignorarBloqueados As Boolean, enviarInadimplentesBloqueado As Boolean) As stuRESPOSTA_OFFLINE
        Return New stuRESPOSTA_OFFLINE
    End Function

    Public Function ReceberRegistrosOffline(dadosEquipamento As Equipamentos.stuEQUIPAMENTO) As stuRESPOSTA_OFFLINE
        Return New stuRESPOSTA_OFFLINE
    End Function

    Public Function SolicitarBackupDeAcessos(dadosEquipamento As Equipamentos.stuEQUIPAMENTO, dataInicio As String, dataFim As String) As stuRESPOSTA_OFFLINE
        Return New stuRESPOSTA_OFFLINE
    End Function

    Public Function EnviarConfiguracoes(dadosEquipamento As Equipamentos.stuEQUIPAMENTO) As stuRESPOSTA_OFFLINE
        Return New stuRESPOSTA_OFFLINE
    End Function

    Public Function EnviarListaFeriados(dadosEquipamento As Equipamentos.stuEQUIPAMENTO) As stuRESPOSTA_OFFLINE
        Return New stuRESPOSTA_OFFLINE
    End Function

    Public Function EnviarMapaSmartCard(dadosEquipamento As Equipamentos.stuEQUIPAMENTO, tipo As TipoMapa) As stuRESPOSTA_OFFLINE
        Return New stuRESPOSTA_OFFLINE
    End Function

    Public Function ApagarLista(dadosEquipamento As Equipamentos.stuEQUIPAMENTO, tipo As TipoLista) As stuRESPOSTA_OFFLINE
        Return New stuRESPOSTA_OFFLINE
    End Function

    Public Function ExecutarComandoEquipamento(dadosEquipamento As Equipamentos.stuEQUIPAMENTO, comando As TipoComando) As stuRESPOSTA_OFFLINE
        Return New stuRESPOSTA_OFFLINE
    End Function

    Public Function AtualizarFirmware(dadosEquipamento As Equipamentos.stuEQUIPAMENTO, caminho As String) As stuRESPOSTA_OFFLINE
        Return New stuRESPOSTA_OFFLINE
    End Function

    Public Sub CancelarComunicacaoOffline(dadosEquipamento As Equipamentos.stuEQUIPAMENTO)
    End Sub

    ''' <summary>Status do equipamento (uma linha por item): o equipamento ocioso não informa nenhum.</summary>
    Public Function ReceberStatusEquipamento(dadosEquipamento As Equipamentos.stuEQUIPAMENTO) As DataTable
        ' Each call builds a new empty table from TabelaVazia, so callers may add rows without
        ' affecting later calls.
        Return TabelaVazia()
    End Function

    ''' <summary>Lista guardada no equipamento: vazia.</summary>
    Public Function RetornarListaEquipamento(dadosEquipamento As Equipamentos.stuEQUIPAMENTO) As DataTable
        Return TabelaVazia()
    End Function

    ''' <summary>
    ''' The table has two text columns, descricao and valor, and no rows. This is the shape callers
    ''' of the status and list queries expect to bind or iterate.
    ''' </summary>
    Private Shared Function TabelaVazia() As DataTable
        Dim tabela As New DataTable("lista")
        tabela.Columns.Add("descricao", GetType(String))
        tabela.Columns.Add("valor", GetType(String))
        Return tabela
    End Function

    Public Function EnviarDigitais(dadosEquipamento As Equipamentos.stuEQUIPAMENTO, lista As DataTableListaDigitais) As stuRESPOSTA_OFFLINE
        Return New stuRESPOSTA_OFFLINE
    End Function

    ''' <summary>Biometrias guardadas no equipamento: nenhuma; devolve a lista recebida.</summary>
    Public Function ListarDigitais(dadosEquipamento As Equipamentos.stuEQUIPAMENTO, lista As DataTableListaDigitais) As DataTableListaDigitais
        ' The same DataTableListaDigitais instance comes back unchanged, with whatever rows the
        ' caller already put in it.
        Return lista
    End Function

    Public Function ApagarListaDigitais(dadosEquipamento As Equipamentos.stuEQUIPAMENTO) As stuRESPOSTA_OFFLINE
        Return New stuRESPOSTA_OFFLINE
    End Function

    Public Function ApagarDigitais(dadosEquipamento As Equipamentos.stuEQUIPAMENTO, templatesCodigos() As String) As stuRESPOSTA_OFFLINE
        Return New stuRESPOSTA_OFFLINE
    End Function

    Public Sub AdicionarEquipamentoOnline(dadosEquipamento As Equipamentos.stuEQUIPAMENTO)
        ' RemoveAll runs before Add so that adding an ID again replaces its earlier entry instead
        ' of duplicating it. The replaced equipment moves to the end of the list.
        _equipamentosOnline.RemoveAll(Function(e) e.ID = dadosEquipamento.ID)
        _equipamentosOnline.Add(dadosEquipamento)
    End Sub

    Public Sub IniciarOnline()
    End Sub

    Public Sub FinalizarOnline()
        ' IniciarOnline does nothing, so the registered equipment lives from
        ' AdicionarEquipamentoOnline until this Clear.
        _equipamentosOnline.Clear()
    End Sub

    Public Sub ResponderAcessoOnline(respostaOnline As stuRESPOSTA_ONLINE, codigoEquipamento As Integer, leitoraId As Integer, matricula As String)
    End Sub

    Public Function LiberarAcesso(dadosEquipamento As Equipamentos.stuEQUIPAMENTO) As RespostaMcaNet
        ' All three release commands return a new RespostaMcaNet with ErroComunicacao False and
        ' MensagemErro Nothing.
        Return New RespostaMcaNet
    End Function

    Public Function LiberarAcessoContinuo(dadosEquipamento As Equipamentos.stuEQUIPAMENTO) As RespostaMcaNet
        Return New RespostaMcaNet
    End Function

    Public Function CancelarAcessoContinuo(dadosEquipamento As Equipamentos.stuEQUIPAMENTO) As RespostaMcaNet
        Return New RespostaMcaNet
    End Function

End Class
