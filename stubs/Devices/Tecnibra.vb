' Stands in for the Tecnibra TCA/IHM terminal driver (TecnibraTCAIHM): display, ticket printer, card
' safe and readers. No terminal is attached here: it answers as present and idle (commands succeed,
' nothing is kept on the terminal, no record is pending, printer OK); the online events never fire.

Public Class TecnibraTCAIHM

    Public Enum tBiometriaOnline As Integer
        Nenhuma = 0
        Inativo = 1
        Ativo = 2
    End Enum

    Public Enum TipoStatusImpressora As Integer
        OK = 0
        SemPapel = 1
        PoucoPapel = 2
        Erro = 3
    End Enum

    Public Structure stuConfiguracoes
        Public BiometriaOnline As tBiometriaOnline
        Public ProcessoBotaoId As Integer
        Public LeitorTecladoControlaMensalista As Boolean
        Public LeitorBarrasControlaMensalista As Boolean
        Public LeitorBiometricoControlaMensalista As Boolean
        Public LeitorProximidadeControlaMensalista As Boolean
        Public LeitorProximidade2ControlaMensalista As Boolean
    End Structure

    ''' <summary>A configuração gravada pelo programa de configuração do fabricante não é lida aqui: valores padrão.</summary>
    Public Shared Function RetornaConfig(config As String) As stuConfiguracoes
        Return New stuConfiguracoes
    End Function

    Private ReadOnly _templates As New Dictionary(Of String, Object)

    Public Event Mensagem(texto As String)
    Public Event RegistroOnline(numeroIdentificador As String, periferico As TiposPerifericos, saida As Boolean, equipamentoId As Integer)
    Public Event GirouBraco(lado As Char, equipamentoId As Integer)
    Public Event ErroOcorrido(erro As Exception)
    Public Event MudouEstadoComunicacao(conectado As Boolean, equipamentoId As Integer)
    Public Event HouveReconexao(equipamentoId As Integer)
    Public Event DepositouCartaoCofre(equipamentoId As Integer)
    Public Event StatusImpressora(equipamentoId As Integer, status As TipoStatusImpressora)
    Public Event BotaoImpressoraPressionado(equipamentoId As Integer)
    Public Property EquipamentoID As Integer
    Public Property ParametrosConfiguracao As stuConfiguracoes

    Private ReadOnly _dadosOffline As New List(Of stuDADOSOFFLINE)

    Public Sub New(sessao As Sessao)
    End Sub

    Public Function RetornaListaDadosOffline() As List(Of stuDADOSOFFLINE)
        Return _dadosOffline
    End Function

    Public Sub ApagaListaDadosOffline()
        _dadosOffline.Clear()
    End Sub

    Public Function Conectar() As Boolean
        Return True
    End Function

    Public Sub Desconectar()
    End Sub

    Public Function RecebeRegistrosOffline() As Boolean
        Return True
    End Function

    Public Function EnviarDataHora() As Boolean
        Return True
    End Function

    Public Function EnviaDigitais(lista As DataTableListaDigitais) As stuRESPOSTA_OFFLINE
        Return New stuRESPOSTA_OFFLINE
    End Function

    Public Function RecebeDigitais(lista As DataTableListaDigitais) As stuRESPOSTA_OFFLINE
        Return New stuRESPOSTA_OFFLINE
    End Function

    Public Function RecebeListaDigitais(lista As DataTableListaDigitais) As stuRESPOSTA_OFFLINE
        Return New stuRESPOSTA_OFFLINE
    End Function

    Public Function ApagarDigitaisTodas() As stuRESPOSTA_OFFLINE
        Return New stuRESPOSTA_OFFLINE
    End Function

    Public Function ApagarDigitais(templatesCodigos() As String) As stuRESPOSTA_OFFLINE
        Return New stuRESPOSTA_OFFLINE
    End Function

    Public Function EnviaImpressaoTicket(linha1 As String, linha2 As String, linha3 As String, codigoBarras As String) As Boolean
        Return True
    End Function

    Public Function MensagemOnlineDisplay(mensagem As String) As Boolean
        Return True
    End Function

    Public Function EnviaAcessoLiberado(linha1 As String, linha2 As String, linha3 As String, tempo As Integer) As Boolean
        Return True
    End Function

    Public Function LiberarAcesso(respostaOnline As stuRESPOSTA_ONLINE) As Boolean
        Return True
    End Function

    Public Sub InformaEquipamento(dadosEquipamento As stuEQUIPAMENTO)
        EquipamentoID = dadosEquipamento.ID
    End Sub

    Public Sub BioOn_LimpaTemplates()
        _templates.Clear()
    End Sub

    Public Function BioOn_CarregaTemplate(matricula As String, template As Object) As Boolean
        _templates(matricula) = template
        Return True
    End Function

    ''' <summary>Procura o template lido no leitor entre os carregados: sem leitor, nenhum é encontrado.</summary>
    Public Function BioOn_ProcuraTemplate(template As Object, ByRef matricula As String) As Boolean
        Return False
    End Function

End Class
