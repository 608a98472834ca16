Imports Galnelia.Comum.Equipamentos

''' <summary>
''' Operações offline comuns aos equipamentos (envio de pessoas, biometrias, data e hora, coleta de registros).
''' </summary>
Public Interface IEquipamentoOffline
    Delegate Sub MensagemEventHandler(mensagem As String)
    Event Mensagem As MensagemEventHandler

    Function EnviaConfiguracoes(dadosEquipamento As stuEQUIPAMENTO) As stuRESPOSTA_OFFLINE
    Function RecebeConfiguracoes(ByRef dadosEquipamento As stuEQUIPAMENTO) As stuRESPOSTA_OFFLINE
    Function EnviaDataHora(ByRef dadosEquipamento As stuEQUIPAMENTO) As stuRESPOSTA_OFFLINE
    Function RecebeRegistrosOffline(dadosEquipamento As stuEQUIPAMENTO, Optional naoConectar As Boolean = False) As stuRESPOSTA_OFFLINE
    Sub ApagaListaDadosOffline()
    Function RetornaListaDadosOffline() As List(Of stuDADOSOFFLINE)
    Function EnviarPessoas(dadosEquipamento As stuEQUIPAMENTO, somenteSemDigital As Boolean, ignorarBloqueados As Boolean, enviarInadimplentesBloqueado As Boolean) As stuRESPOSTA_OFFLINE
    Function ApagarTodasDigitais(dadosEquipamento As stuEQUIPAMENTO) As stuRESPOSTA_OFFLINE
    Function ApagarDigitais(dadosEquipamento As stuEQUIPAMENTO, templatesCodigos() As String) As stuRESPOSTA_OFFLINE
    Function EnviarDigitais(dadosEquipamento As stuEQUIPAMENTO, tabelaBiometrias As DataTableListaDigitais) As stuRESPOSTA_OFFLINE
    Function ReceberDigitais(dadosEquipamento As stuEQUIPAMENTO, tabelaBiometrias As DataTableListaDigitais, deveListarBiometrias As Boolean) As stuRESPOSTA_OFFLINE
    Function ReceberListaDigitais(dadosEquipamento As stuEQUIPAMENTO, tabelaBiometrias As DataTableListaDigitais) As stuRESPOSTA_OFFLINE
    Function CapturarBiometriaEquipamento(dadosEquipamento As stuEQUIPAMENTO, pessoaId As Integer) As stuRESPOSTA_OFFLINE
    Function CriarNumeroComVirgula(codigoCartao As String) As String
    Function LeitoraEstaDesativada(idLeitora As Integer) As Boolean
End Interface

''' <summary>
''' Equipamentos cuja configuração é lida e gravada no campo config do cadastro.
''' </summary>
Public Interface IEquipamentoBase
    Sub CarregarConfiguracoes(dadosEquipamento As stuEQUIPAMENTO)
    Function ConverterConfiguracao(config As String) As ControliD.DadosConfiguracao
    Function ConverterConfiguracao(config As ControliD.DadosConfiguracao) As String
End Interface

''' <summary>
''' Equipamentos que capturam uma biometria por um leitor de mesa ligado ao computador.
''' </summary>
Public Interface IEquipamentoBiometria
    Function CapturarBiometriaHamster(dadosEquipamento As stuEQUIPAMENTO) As ScannersDigitais.TemplateScanner
End Interface

''' <summary>
''' Equipamentos que também trocam dados por pendrive (arquivo de sincronização e arquivo de batidas)
''' e respondem acessos pelo seu próprio servidor online.
''' </summary>
Public Interface IEquipamentoComunicacaoUsb
    Event Mensagem As IEquipamentoOffline.MensagemEventHandler

    ''' <summary>Opções de EnviarListaPessoasUsb, as da tela de envio.</summary>
    Class OpcoesEnviarListaPessoasUsb
        Public Property Pasta As String
        Public Property IgnorarBloqueados As Boolean
        Public Property SomenteMaster As Boolean
        Public Property SomenteSemDigital As Boolean
        Public Property EnviarInadimplementesBloqueado As Boolean
    End Class

    ReadOnly Property PermiteManutencaoBiometriasUsb As Boolean
    Function EhComunicacaoUsb(equipamentoId As Integer) As Boolean
    Function ObterPastaPendrive(dadosEquipamento As stuEQUIPAMENTO, idDispositivo As String) As String
    Function ObterCaminhoArquivoBatidasPendrive(dadosEquipamento As stuEQUIPAMENTO, idDispositivo As String) As String
    Function EnviarListaPessoasUsb(dadosEquipamento As stuEQUIPAMENTO, opcoes As OpcoesEnviarListaPessoasUsb) As stuRESPOSTA_OFFLINE
    Function ConverterArquivoUsbParaBatidas(dadosEquipamento As stuEQUIPAMENTO, caminhoArquivo As String) As List(Of stuDADOSOFFLINE)
    Sub SalvarArquivoSincronizacaoUsb(dadosEquipamento As stuEQUIPAMENTO, caminhoArquivo As String)
    Function RetornarArquivoSincronizacaoUsb(dadosEquipamento As stuEQUIPAMENTO) As String

    Sub IniciarOnline()
    Sub PararOnline()
    Sub GirouBracoCatraca(sentido As ControliD.DadosAcesso.SentidoGiroBracoCatraca)
    Sub InformarRespostaAcessoOnline(respostaOnline As stuRESPOSTA_ONLINE)
    Function ResponderAcessoOnline(dadosAcesso As ControliD.DadosAcesso) As ControliD.MensagemRetornoComunicacao
    Function RetornarMensagemAcessoNegado(mensagem As String) As ControliD.MensagemRetornoComunicacao
End Interface

''' <summary>
''' Equipamento que o servidor online mantém conectado e que reporta acessos em tempo real.
''' </summary>
Public Interface IEquipamentoOnline
    Delegate Sub RegistroOnlineEventHandler(equipamento As stuEQUIPAMENTO, dados As DadosRegistroOnline)
    Delegate Sub EstadoComunicacaoOnlineEventHandler(equipamento As stuEQUIPAMENTO, conectado As Boolean)
    Delegate Sub GirouBracoEventHandler(equipamento As stuEQUIPAMENTO, dados As DadosRegistroGiro)
    Event RegistroOnline As RegistroOnlineEventHandler
    Event EstadoComunicacaoOnline As EstadoComunicacaoOnlineEventHandler
    Event GirouBraco As GirouBracoEventHandler
    Sub IniciarOnline(dadosEquipamento As stuEQUIPAMENTO)
    Sub ResponderOnline(respostaOnline As stuRESPOSTA_ONLINE)
    Sub Finalizar()
End Interface

''' <summary>Um acesso lido por um equipamento online (IEquipamentoOnline.RegistroOnline).</summary>
Public Class DadosRegistroOnline
    Public Property Matricula As String
    Public Property DataHora As Date
    Public Property EhSaida As Boolean
    Public Property Periferico As TiposPerifericos
End Class

''' <summary>Um giro de catraca reportado por um equipamento online (IEquipamentoOnline.GirouBraco).</summary>
Public Class DadosRegistroGiro
    Public Property Matricula As String
    Public Property EhSaida As Boolean
End Class
