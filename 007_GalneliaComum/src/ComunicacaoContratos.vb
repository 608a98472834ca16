Imports System.ServiceModel
Imports System.Runtime.Serialization

''' <summary>
''' Resposta do servidor online a um acesso lido por um equipamento (catraca, terminal).
''' </summary>
<DataContract>
Public Structure stuRESPOSTA_ONLINE
    ''' <summary>
    ''' Only members marked DataMember cross the service. The wire name defaults to the field name,
    ''' so renaming a field changes the contract for clients built against the old name.
    ''' </summary>
    <DataMember> Public Mensagem As String
    ''' <summary>
    ''' DataContractSerializer sends enum values by member name, so both ends need the same
    ''' TiposRespostaOnline members.
    ''' </summary>
    <DataMember> Public Liberacao As TiposRespostaOnline
    <DataMember> Public TempoMensagem As Integer
    <DataMember> Public EhVisitante As Boolean
    <DataMember> Public TipoAcessoNegado As Integer
    <DataMember> Public PessoaId As Integer
    <DataMember> Public Senha As String
    <DataMember> Public PessoaNome As String
    <DataMember> Public PessoaFoto As String
    <DataMember> Public PessoaClassificacao As String
    <DataMember> Public SemDigital As Boolean
    <DataMember> Public SentidoLiberacaoExtra As Integer
    <DataMember> Public NIdentificador As String
    <DataMember> Public LadoAutomaticoUsado As Boolean
End Structure

''' <summary>
''' Resultado de uma comunicação offline com um equipamento.
''' </summary>
<DataContract>
Public Structure stuRESPOSTA_OFFLINE
    ''' <summary>
    ''' Returned by most equipment operations in IWCFServicoOnline, so a failure arrives as data
    ''' here rather than as a fault.
    ''' </summary>
    <DataMember> Public ErroComunicacao As Boolean
    <DataMember> Public MensagemErro As String
    <DataMember> Public RegistrosProcessados As Integer
End Structure

''' <summary>
''' Um registro (batida) coletado da memória de um equipamento.
''' </summary>
<DataContract>
Public Structure stuDADOSOFFLINE
    ''' <summary>
    ''' Date and time travel as separate members: a Date and a String.
    ''' </summary>
    <DataMember> Public Data As Date
    <DataMember> Public Hora As String
    <DataMember> Public Matricula As String
    <DataMember> Public TipoRegistro As TiposRegistroAcesso
    <DataMember> Public TipoPeriferico As TiposPerifericos
    <DataMember> Public EquipamentoCodigo As String
    <DataMember> Public EquipamentoID As Integer
    <DataMember> Public Negado As Boolean
    <DataMember> Public Funcao As String
    <DataMember> Public Confirmado As Boolean
    <DataMember> Public Master As Boolean
End Structure

''' <summary>
''' Input of ConsultaTemplateAcessoSuprema. The Template byte array is serialized as a base64
''' element.
''' </summary>
<DataContract>
Public Structure stuACESSO_SUPREMA
    <DataMember> Public Template As Byte()
    <DataMember> Public EquipamentoID As Integer
    <DataMember> Public Saida As Boolean
End Structure

<DataContract>
Public Structure stuRESPOSTA_ACESSO_SUPREMA
    ''' <summary>
    ''' Output of ConsultaTemplateAcessoSuprema.
    ''' </summary>
    <DataMember> Public PessoaID As Integer
    <DataMember> Public Resposta As String
    <DataMember> Public Negado As Boolean
    <DataMember> Public DataHora As Date
End Structure

''' <summary>
''' Pedido do servidor para que um cliente (recepção ou sistema principal) execute um programa.
''' </summary>
<DataContract>
Public Class ExecucaoProgramaRemoto
    ''' <summary>
    ''' Sent to clients only through the one-way callbacks ProcessoExecucaoRemotoRecepcao and
    ''' ProcessoExecucaoRemotoSistemaPrincipal.
    ''' </summary>
    <DataMember> Public Property Programa As String
    <DataMember> Public Property Parametros As String
End Class

''' <summary>
''' Contrato do serviço online (net.tcp): os clientes pedem ao servidor que fale com os equipamentos
''' que ele mantém conectados.
''' </summary>
<ServiceContract(CallbackContract:=GetType(IComunicacaoCallback), SessionMode:=SessionMode.Allowed)>
Public Interface IWCFServicoOnline
    ''' <summary>
    ''' Because the contract names IComunicacaoCallback, it needs a duplex-capable binding.
    ''' SessionMode.Allowed permits sessions without requiring them.
    ''' </summary>
    <OperationContract> Sub AdicionarClienteContexto()
    <OperationContract> Function LiberarAcesso(ByVal IDEquipamento As Integer, ByVal respostaOnline As stuRESPOSTA_ONLINE) As Boolean
    <OperationContract> Function LiberarAcessoPessoa(ByVal IDEquipamento As Integer, ByVal pessoaId As Integer, ByVal respostaOnline As stuRESPOSTA_ONLINE, ByVal portas As IEnumerable(Of Integer)) As Boolean
    <OperationContract> Function LiberarAcessoContinuo(ByVal IDEquipamento As Integer) As Boolean
    <OperationContract> Function CancelarAcessoContinuo(ByVal IDEquipamento As Integer) As Boolean
    <OperationContract> Function ProcuraPessoaServidor(ByVal matricula As String, ByVal IDEquipamento As Integer) As stuRESPOSTA_ONLINE
    <OperationContract> Function EnviarPessoas(IDEquipamento As Integer, SomenteSemDigital As Boolean, IgnorarBloqueados As Boolean, SomenteMasters As Boolean, enviarInadimplentesBloqueado As Boolean) As stuRESPOSTA_OFFLINE
    ''' <summary>
    ''' ByRef parameters are also sent back in the reply. After the call, the caller's Lista holds
    ''' the server's version of the table.
    ''' </summary>
    <OperationContract> Function EnviaDigitais(IDEquipamento As Integer, ByRef Lista As DataTableListaDigitais) As stuRESPOSTA_OFFLINE
    <OperationContract> Function RecebeDigitais(IDEquipamento As Integer, ByRef Lista As DataTableListaDigitais) As stuRESPOSTA_OFFLINE
    <OperationContract> Function RecebeListaDigitais(IDEquipamento As Integer, ByRef Lista As DataTableListaDigitais) As stuRESPOSTA_OFFLINE
    <OperationContract> Function ReceberDigitaisPessoa(IDEquipamento As Integer, matricula As String) As stuRESPOSTA_OFFLINE
    <OperationContract> Function ApagarDigitais(IDEquipamento As Integer, ByRef ArrayDigitais() As String) As stuRESPOSTA_OFFLINE
    <OperationContract> Function ApagarDigitaisTodas(IDEquipamento As Integer) As stuRESPOSTA_OFFLINE
    <OperationContract> Function CapturarUmaDigital(ByVal tipoScanner As ScannersDigitais.TiposBiometrias, ByVal templateComparar() As Byte, fazerCadastramento As Boolean) As ScannersDigitais.TemplateScanner
    ''' <summary>
    ''' WCF treats this Begin/End pair as the asynchronous form of the operation named
    ''' CapturarUmaDigital, the same operation as the synchronous method above.
    ''' </summary>
    <OperationContract(AsyncPattern:=True)> Function BeginCapturarUmaDigital(ByVal tipoScanner As ScannersDigitais.TiposBiometrias, ByVal templateComparar() As Byte, fazerCadastramento As Boolean, ByVal callback As AsyncCallback, ByVal estado As Object) As IAsyncResult
    ''' <summary>
    ''' In the asynchronous pattern only Begin carries OperationContract. End completes the call and
    ''' returns the template.
    ''' </summary>
    Function EndCapturarUmaDigital(ByVal resultado As IAsyncResult) As ScannersDigitais.TemplateScanner
    <OperationContract> Sub CancelaCapturarUmaDigital(ByVal tipoScanner As ScannersDigitais.TiposBiometrias)
    <OperationContract> Function CadastrarUmaBiometria(equipamentoId As Integer, matricula As String) As stuRESPOSTA_OFFLINE
    <OperationContract> Function ConsultaTemplateAcessoSuprema(ByVal Dados As stuACESSO_SUPREMA) As stuRESPOSTA_ACESSO_SUPREMA
    ''' <summary>
    ''' Optional affects only VB callers of the interface. Being ByRef, the Rejeitados table is
    ''' returned to the caller in the reply.
    ''' </summary>
    <OperationContract> Function RecebeRegistros(IDEquipamento As Integer, Optional ByRef Rejeitados As DataTableRejeitados = Nothing) As stuRESPOSTA_OFFLINE
    ''' <summary>
    ''' Rejeitados here is ByVal, so rows the server adds do not come back to the caller.
    ''' </summary>
    <OperationContract> Function SolicitarBackupDeAcessos(IDEquipamento As Integer, dataInicio As Date, dataFim As Date, ByVal Rejeitados As DataTableRejeitados) As stuRESPOSTA_OFFLINE
    <OperationContract> Function EnviarConfiguracoes(ByVal IdEquipamento As Integer) As stuRESPOSTA_OFFLINE
    <OperationContract> Function ReceberConfiguracoes(ByVal IdEquipamento As Integer, ByRef Equipamento As Equipamentos.stuEQUIPAMENTO) As stuRESPOSTA_OFFLINE
    <OperationContract> Function EnviarDataHora(IDEquipamento As Integer) As stuRESPOSTA_OFFLINE
    <OperationContract> Function EnviarListaFeriados(ByVal IdEquipamento As Integer) As stuRESPOSTA_OFFLINE
    <OperationContract> Function EnviarMapaCartao(ByVal IdEquipamento As Integer, ByVal tipo As DigiconMcaNet.TipoMapa) As stuRESPOSTA_OFFLINE
    <OperationContract> Function ApagarLista(ByVal IdEquipamento As Integer, ByVal tipo As DigiconMcaNet.TipoLista) As stuRESPOSTA_OFFLINE
    ''' <summary>
    ''' A DataTable crossing the service needs a TableName, otherwise its XML serialization fails.
    ''' </summary>
    <OperationContract> Function RetornarListaEquipamento(ByVal IdEquipamento As Integer) As DataTable
    <OperationContract> Function ReceberStatusEquipamento(ByVal IdEquipamento As Integer) As DataTable
    <OperationContract> Function VerificaStatusEquipamentoServidor(ByVal IDEquipamento As Integer) As Boolean
    <OperationContract> Function ConectarOnlineEquipamentoServidor(ByVal IDEquipamento As Integer) As Boolean
    <OperationContract> Function PararEquipamentoServidor(ByVal IDEquipamento As Integer) As Boolean
    <OperationContract> Function EnviaComandoEquipamento(ByVal IDEquipamento As Integer, ByVal comando As DigiconMcaNet.TipoComando) As stuRESPOSTA_OFFLINE
    <OperationContract> Function AtualizarFirmware(ByVal IDEquipamento As Integer, ByVal caminho As String) As stuRESPOSTA_OFFLINE
    <OperationContract> Function EnviaMensagensEspeficicas(id_equip As Integer) As stuRESPOSTA_OFFLINE
    ''' <summary>
    ''' Not one-way, so the caller waits for the server to finish even though nothing is returned.
    ''' </summary>
    <OperationContract> Sub EquipEspeciasAcionarRele(ByVal EquipEspecialID As Integer, ByVal TemposReles As String)
    <OperationContract> Function RetornaEstadoBracoHenry7x(ByVal IDEquipamento As Integer) As Boolean
    <OperationContract> Sub CancelarComunicacaoOffline(ByVal IdEquipamento As Integer)
End Interface

''' <summary>
''' Chamadas do servidor online de volta aos clientes conectados.
''' </summary>
Public Interface IComunicacaoCallback
    ''' <summary>
    ''' One-way callbacks must be Subs. The server does not wait for the client, and errors raised
    ''' in the client handler are not returned to the server.
    ''' </summary>
    <OperationContract(IsOneWay:=True)> Sub Mensagem(mensagem As String)
    <OperationContract(IsOneWay:=True)> Sub ProcessoExecucaoRemotoRecepcao(processoRemoto As ExecucaoProgramaRemoto)
    <OperationContract(IsOneWay:=True)> Sub ProcessoExecucaoRemotoSistemaPrincipal(processoRemoto As ExecucaoProgramaRemoto)
    <OperationContract(IsOneWay:=True)> Sub ProcessoMensagemPopup(mensagem As String)
End Interface
