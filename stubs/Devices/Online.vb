' Stands in for the online-only access devices: CQS TCA terminals (CqsTca), the check-in terminal
' (CheckIn), the Alphadigi plate-reading parking camera (AlphadigiParkingCam) and the relay/sensor
' boards Commbox MIO (CommboxMIO). No device is attached here: each answers as present and idle;
' no access, plate or sensor change is ever reported, so the events never fire.

Public Class CqsTca

    Public Class DadosAcesso
        Public Property EquipamentoID As Integer
        Public Property EquipamentoCodigo As String
        Public Property Matricula As String
        Public Property DataHora As Date
        Public Property SentidoSaida As Boolean
        Public Property Periferico As TiposPerifericos
    End Class

    Public Class DadosGiro
        Public Property EquipamentoID As Integer
        Public Property Sentido As Char
    End Class

    Private ReadOnly _equipamentosOnline As New List(Of stuEQUIPAMENTO)

    Public ReadOnly Property TotalEquipsOnline As Integer
        Get
            Return _equipamentosOnline.Count
        End Get
    End Property

    Public Sub AdicionarEquipamento(dadosEquipamento As stuEQUIPAMENTO)
        _equipamentosOnline.RemoveAll(Function(e) e.ID = dadosEquipamento.ID)
        _equipamentosOnline.Add(dadosEquipamento)
    End Sub

    Public Sub FinalizarOnline(Optional equipamentoId As Integer = 0)
        If equipamentoId = 0 Then _equipamentosOnline.Clear() Else _equipamentosOnline.RemoveAll(Function(e) e.ID = equipamentoId)
    End Sub

    Public Event Mensagem(texto As String)
    Public Event AlterouEstadoOnline(conectado As Boolean, equipamentoId As Integer)
    Public Event GerouLog(tipo As TipoPacoteRegistro, linha As String)
    Public Event GirouBracoCatraca(dadosGiro As DadosGiro)
    Public Event RecebeuDadosOnline(dadosRecebidos As DadosAcesso)
    Public Event RecebeuRegistroOffline(dadosEquipamento As stuEQUIPAMENTO, dadosAcesso As stuDADOSOFFLINE)
    Public Property ComunicandoOfflineDuranteOnline As Boolean

    Public Sub New(sessao As Sessao)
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

    Public Sub EnviarRespostaOnline(respostaOnline As stuRESPOSTA_ONLINE, dadosAcesso As DadosAcesso)
    End Sub

    Public Sub IniciarOnline()
    End Sub

End Class

Public Class CheckIn

    Public Class ConfiguracoesCheckIn
        Public Property EquipamentoLiberaAcesso As Integer
    End Class

    Public Event AcessoOnline(equipamentoId As Integer, equipamentoCodigo As String, identificador As String, ehSaida As Boolean)
    Public Event EstadoComunicacao(equipamentoId As Integer, equipamentoCodigo As String, conectado As Boolean)

    Public Sub New(sessao As Sessao)
    End Sub

    Public Function EnviaConfiguracoes(dadosEquipamento As stuEQUIPAMENTO) As stuRESPOSTA_OFFLINE
        Return New stuRESPOSTA_OFFLINE
    End Function

    Public Function RecebeConfiguracoes(ByRef dadosEquipamento As stuEQUIPAMENTO) As stuRESPOSTA_OFFLINE
        Return New stuRESPOSTA_OFFLINE
    End Function

    Public Function ConverterConfiguracoes(config As String) As ConfiguracoesCheckIn
        Return New ConfiguracoesCheckIn
    End Function

    Public Sub ResponderAcessoOnline(equipamentoCodigo As String, respostaOnline As stuRESPOSTA_ONLINE)
    End Sub

    Public Sub AdicionarEquipamentoOnline(dadosEquipamento As stuEQUIPAMENTO)
    End Sub

    Public Sub IniciarOnline()
    End Sub

    Public Sub PararOnline()
    End Sub

End Class

Public Class AlphadigiParkingCam

    Public Enum TipoSentido As Integer
        Entrada = 0
        Saida = 1
    End Enum

    Public Class AlphaDigiParkingCamDadosAcessoOnline
        Public Property Placa As String
        Public Property Sentido As TipoSentido
    End Class

    Public Event RegistroOnline(equipamento As stuEQUIPAMENTO, dados As AlphaDigiParkingCamDadosAcessoOnline)
    Public Event EstadoComunicacaoOnline(equipamento As stuEQUIPAMENTO, conectado As Boolean)

    Public Sub New(sessao As Sessao)
    End Sub

    Public Sub IniciarServidor()
    End Sub

    Public Sub PararServidor()
    End Sub

    Public Sub AdicionarEquipamento(dadosEquipamento As stuEQUIPAMENTO)
    End Sub

    Public Sub ResponderRegistroOnline(dadosEquipamento As stuEQUIPAMENTO, respostaOnline As stuRESPOSTA_ONLINE)
    End Sub

End Class

Public Class CommboxMIO

    Public Enum EstadoInput As Integer
        Inativo = 0
        Ativo = 1
    End Enum

    ''' <summary>Tempo de acionamento (segundos) de cada um dos 24 relés da placa; 0 = não aciona.</summary>
    Public Structure stuRelesAcionar
        Public Tempo1, Tempo2, Tempo3, Tempo4, Tempo5, Tempo6, Tempo7, Tempo8 As Integer
        Public Tempo9, Tempo10, Tempo11, Tempo12, Tempo13, Tempo14, Tempo15, Tempo16 As Integer
        Public Tempo17, Tempo18, Tempo19, Tempo20, Tempo21, Tempo22, Tempo23, Tempo24 As Integer
    End Structure

    Public Structure stuEquipamento
        Public ID As Integer
        Public IP As String
        Public IDEquipEspecial As Integer
    End Structure

    ''' <summary>Processo a executar quando cada um dos 24 sensores ativa ou desativa.</summary>
    Public Structure stuCONFIG_PLACA
        Public Sensor1ProcessoAtivar, Sensor1ProcessoDesativar, Sensor2ProcessoAtivar, Sensor2ProcessoDesativar As Integer
        Public Sensor3ProcessoAtivar, Sensor3ProcessoDesativar, Sensor4ProcessoAtivar, Sensor4ProcessoDesativar As Integer
        Public Sensor5ProcessoAtivar, Sensor5ProcessoDesativar, Sensor6ProcessoAtivar, Sensor6ProcessoDesativar As Integer
        Public Sensor7ProcessoAtivar, Sensor7ProcessoDesativar, Sensor8ProcessoAtivar, Sensor8ProcessoDesativar As Integer
        Public Sensor9ProcessoAtivar, Sensor9ProcessoDesativar, Sensor10ProcessoAtivar, Sensor10ProcessoDesativar As Integer
        Public Sensor11ProcessoAtivar, Sensor11ProcessoDesativar, Sensor12ProcessoAtivar, Sensor12ProcessoDesativar As Integer
        Public Sensor13ProcessoAtivar, Sensor13ProcessoDesativar, Sensor14ProcessoAtivar, Sensor14ProcessoDesativar As Integer
        Public Sensor15ProcessoAtivar, Sensor15ProcessoDesativar, Sensor16ProcessoAtivar, Sensor16ProcessoDesativar As Integer
        Public Sensor17ProcessoAtivar, Sensor17ProcessoDesativar, Sensor18ProcessoAtivar, Sensor18ProcessoDesativar As Integer
        Public Sensor19ProcessoAtivar, Sensor19ProcessoDesativar, Sensor20ProcessoAtivar, Sensor20ProcessoDesativar As Integer
        Public Sensor21ProcessoAtivar, Sensor21ProcessoDesativar, Sensor22ProcessoAtivar, Sensor22ProcessoDesativar As Integer
        Public Sensor23ProcessoAtivar, Sensor23ProcessoDesativar, Sensor24ProcessoAtivar, Sensor24ProcessoDesativar As Integer
    End Structure

    Public Event MudouEstadoSensor(estado As EstadoInput, equipamentoId As Integer, numeroSensor As Integer)
    Public Property DadosEquipamento As stuEquipamento
    Public Property ConfigPlaca As stuCONFIG_PLACA

    Public Function RetornaEstruturaConfig(config As String) As stuCONFIG_PLACA
        Return New stuCONFIG_PLACA
    End Function

    Public Function Conectar() As Boolean
        Return True
    End Function

    Public Sub Desconectar()
    End Sub

    Public Function AcionaRele(reles As stuRelesAcionar) As Boolean
        Return True
    End Function

End Class
