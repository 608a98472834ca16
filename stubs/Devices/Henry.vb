' Stands in for the Henry terminal drivers other than the 7x line: 6x, Prisma, Primme Acesso, SF and
' the P controller board. No device is attached here: each answers as present and idle (commands
' succeed, nothing is kept on the device, no record is pending); the Primme Acesso reports itself
' connected when the online service starts it and disconnected when it is stopped; no other online
' event fires.

Public Class Henry6x

    Public Event Mensagem(texto As String)
    Public Event ExistemRegistrosOff(dadosEquipamento As stuEQUIPAMENTO)
    Public Event MudouEstado(dadosEquipamento As stuEQUIPAMENTO, conectado As Boolean)
    Public Event RegistroOnline(dadosEquipamento As stuEQUIPAMENTO, matricula As String, saida As Boolean, master As Boolean, funcao As Byte)
    Public Event GirouBraço(dadosEquipamento As stuEQUIPAMENTO, saida As Boolean)
    Public Property EquipamentoID As Integer

    Private ReadOnly _dadosOffline As New List(Of stuDADOSOFFLINE)

    Public Sub New(sessao As Sessao)
    End Sub

    Public Function RetornaListaDadosOffline() As List(Of stuDADOSOFFLINE)
        Return _dadosOffline
    End Function

    Public Sub ApagaListaDadosOffline()
        _dadosOffline.Clear()
    End Sub

    Public Function EnviaMensagensEspecificas(dadosEquipamento As stuEQUIPAMENTO) As stuRESPOSTA_OFFLINE
        Return New stuRESPOSTA_OFFLINE
    End Function

    Public Function EnviaDataHora(dadosEquipamento As stuEQUIPAMENTO) As stuRESPOSTA_OFFLINE
        Return New stuRESPOSTA_OFFLINE
    End Function

    Public Function EnviaListaAcesso(dadosEquipamento As stuEQUIPAMENTO, somenteSemDigital As Boolean, ignorarBloqueados As Boolean, enviarInadimplentesBloqueado As Boolean, somenteMasters As Boolean) As stuRESPOSTA_OFFLINE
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

    Public Sub ResponderOnline(respostaOnline As stuRESPOSTA_ONLINE)
    End Sub

    Public Sub IniciarPoolingOnline(dadosEquipamento As stuEQUIPAMENTO)
    End Sub

    Public Sub PararPoolingOnline()
    End Sub

End Class

Public Class HenryPrisma

    Public Event Mensagem(texto As String)

    Private ReadOnly _dadosOffline As New List(Of stuDADOSOFFLINE)

    Public Sub New(sessao As Sessao)
    End Sub

    Public Function RetornarListaDadosOffline() As List(Of stuDADOSOFFLINE)
        Return _dadosOffline
    End Function

    Public Sub ApagaListaDadosOffline()
        _dadosOffline.Clear()
    End Sub

    Public Function EnviarDataHora(dadosEquipamento As stuEQUIPAMENTO) As stuRESPOSTA_OFFLINE
        Return New stuRESPOSTA_OFFLINE
    End Function

    Public Function EnviarPessoas(dadosEquipamento As stuEQUIPAMENTO, somenteSemDigital As Boolean, ignorarBloqueados As Boolean) As stuRESPOSTA_OFFLINE
        Return New stuRESPOSTA_OFFLINE
    End Function

    Public Function ReceberRegistrosOffline(dadosEquipamento As stuEQUIPAMENTO) As stuRESPOSTA_OFFLINE
        Return New stuRESPOSTA_OFFLINE
    End Function

    Public Function EnviarDigitais(dadosEquipamento As stuEQUIPAMENTO, lista As DataTableListaDigitais) As stuRESPOSTA_OFFLINE
        Return New stuRESPOSTA_OFFLINE
    End Function

    Public Function ReceberDigitais(dadosEquipamento As stuEQUIPAMENTO, lista As DataTableListaDigitais) As stuRESPOSTA_OFFLINE
        Return New stuRESPOSTA_OFFLINE
    End Function

    Public Function ApagarDigitais(dadosEquipamento As stuEQUIPAMENTO, templatesCodigos() As String) As stuRESPOSTA_OFFLINE
        Return New stuRESPOSTA_OFFLINE
    End Function

End Class

Public Class HenryPrimmeAcesso
    Implements IEquipamentoComunicacaoUsb

    Public Enum ConfiguracoesLeitores As Integer
        Desativado = 0
        Entrada = 1
        Saida = 2
        Automatica = 3
        Monitoramento = 4
        QRCode = 5
    End Enum

    Public Enum TipoLiberacaoCatraca As Integer
        LiberacaoUnica = 0
        LiberacaoContinua = 1
        CancelarLiberacao = 2
    End Enum

    Public Structure sDadosLeitor
        Public Configuracao As ConfiguracoesLeitores
    End Structure

    Public Structure sDadosConfigs
        Public Leitor1 As sDadosLeitor
        Public Leitor2 As sDadosLeitor
        Public LeitorExterno As sDadosLeitor
        Public Leitor5 As sDadosLeitor
        Public Leitor1ControlaMensalista As Boolean
        Public Leitor2ControlaMensalista As Boolean
        Public Leitor4ControlaMensalista As Boolean
        Public Leitor5ControlaMensalista As Boolean
        Public LeitorBiometriaControlaMensalista As Boolean
        Public BiometriaOnline As Boolean
        Public DeveCriarTicketPadraoDataEHoraParaMatriculaPorBotoeira As Boolean
    End Structure

    Public Structure sAcessoOnline
        Public Matricula As String
        Public EquipamentoID As Integer
        Public EhSaida As Boolean
        Public Biometria As Byte()
        Public Periferico As TiposPerifericos
        Public DataHora As Date
        Public EhMaster As Boolean
    End Structure

    Public Event Mensagem As IEquipamentoOffline.MensagemEventHandler Implements IEquipamentoComunicacaoUsb.Mensagem
    Public Event BiometriasEnviadas(equipamentoId As Integer, listaDigitaisId As List(Of Integer))
    Public Event MudouEstadoOnline(conectado As Boolean, equipamentoId As Integer)
    Public Event RegistroOnline(registro As sAcessoOnline)
    Public Event EventoOnline(equipamentoId As Integer, dados As String)
    Public Event ExistemRegistrosOffline(equipamentoId As Integer, quantidade As Integer)
    Public Event GerouException(ex As Exception)
    Public Property DadosEquipamentoOnline As stuEQUIPAMENTO
    Public Property ColetaOffEmEspera As Boolean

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

    Public Function EnviarPessoasHorarios(dadosEquipamento As stuEQUIPAMENTO, somenteSemDigital As Boolean, ignorarBloqueados As Boolean, enviarInadimplentesBloqueado As Boolean, somenteMasters As Boolean) As stuRESPOSTA_OFFLINE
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

    Public Function EnviaDigitais(dadosEquipamento As stuEQUIPAMENTO, lista As DataTableListaDigitais) As stuRESPOSTA_OFFLINE
        Return New stuRESPOSTA_OFFLINE
    End Function

    Public Function RecebeDigitais(dadosEquipamento As stuEQUIPAMENTO, lista As DataTableListaDigitais) As stuRESPOSTA_OFFLINE
        Return New stuRESPOSTA_OFFLINE
    End Function

    Public Function RecebeListaDigitais(dadosEquipamento As stuEQUIPAMENTO, lista As DataTableListaDigitais) As stuRESPOSTA_OFFLINE
        Return New stuRESPOSTA_OFFLINE
    End Function

    Public Function ApagarDigitaisTodas(dadosEquipamento As stuEQUIPAMENTO) As stuRESPOSTA_OFFLINE
        Return New stuRESPOSTA_OFFLINE
    End Function

    Public Function ApagarDigitais(dadosEquipamento As stuEQUIPAMENTO, templatesCodigos() As String) As stuRESPOSTA_OFFLINE
        Return New stuRESPOSTA_OFFLINE
    End Function

    Public Function CadastrarBiometria(dadosEquipamento As stuEQUIPAMENTO, matricula As String) As stuRESPOSTA_OFFLINE
        Return New stuRESPOSTA_OFFLINE
    End Function

    Public Function RetornaConfig(config As String) As sDadosConfigs
        Return New sDadosConfigs
    End Function

    Public Sub PausarComunicacaoOnline()
    End Sub

    Public Sub ContinuarComunicacaoOnline()
    End Sub

    ''' <summary>The terminal is present: it connects as soon as the online service connects to it.</summary>
    Public Sub IniciaOnline(dadosEquipamento As stuEQUIPAMENTO)
        DadosEquipamentoOnline = dadosEquipamento
        RaiseEvent MudouEstadoOnline(True, dadosEquipamento.ID)
    End Sub

    Public Sub FinalizaOnline()
        RaiseEvent MudouEstadoOnline(False, DadosEquipamentoOnline.ID)
    End Sub

    Public Sub RespostaOnline(respostaOnline As stuRESPOSTA_ONLINE, periferico As TiposPerifericos)
    End Sub

    Public Sub SolicitarInicioColetaOff()
    End Sub

    Public Function EnviarLiberacaoCatracaUnica(tempo As Integer, liberacao As TiposRespostaOnline) As Boolean
        Return True
    End Function

    Public Function EnviarLiberacaoCatracaContinuo(tipo As TipoLiberacaoCatraca) As Boolean
        Return True
    End Function

    Public Function CancelarLiberacaoCatracaContinuo() As Boolean
        Return True
    End Function

    Public Function ImprimirTicketAcesso(dadosEquipamento As stuEQUIPAMENTO, linhas As List(Of String), codigoBarras As String) As Boolean
        Return True
    End Function

#Region "IEquipamentoComunicacaoUsb"
    ' The terminal's pendrive files are not stood in: no Henry equipment is taken as USB here, so
    ' ComunicacaoOffline.BuscarInstanciaComunicacaoUsb passes it by and the Henry goes the ordinary
    ' offline way, where this class answers as present and idle. The pendrive members are never reached.

    Public Function EhComunicacaoUsb(equipamentoId As Integer) As Boolean Implements IEquipamentoComunicacaoUsb.EhComunicacaoUsb
        Return False
    End Function

    Public ReadOnly Property PermiteManutencaoBiometriasUsb As Boolean Implements IEquipamentoComunicacaoUsb.PermiteManutencaoBiometriasUsb
        Get
            Throw New NotSupportedException()
        End Get
    End Property

    Public Function ObterPastaPendrive(dadosEquipamento As stuEQUIPAMENTO, idDispositivo As String) As String Implements IEquipamentoComunicacaoUsb.ObterPastaPendrive
        Throw New NotSupportedException()
    End Function

    Public Function ObterCaminhoArquivoBatidasPendrive(dadosEquipamento As stuEQUIPAMENTO, idDispositivo As String) As String Implements IEquipamentoComunicacaoUsb.ObterCaminhoArquivoBatidasPendrive
        Throw New NotSupportedException()
    End Function

    Public Function EnviarListaPessoasUsb(dadosEquipamento As stuEQUIPAMENTO, opcoes As IEquipamentoComunicacaoUsb.OpcoesEnviarListaPessoasUsb) As stuRESPOSTA_OFFLINE Implements IEquipamentoComunicacaoUsb.EnviarListaPessoasUsb
        Throw New NotSupportedException()
    End Function

    Public Function ConverterArquivoUsbParaBatidas(dadosEquipamento As stuEQUIPAMENTO, caminhoArquivo As String) As List(Of stuDADOSOFFLINE) Implements IEquipamentoComunicacaoUsb.ConverterArquivoUsbParaBatidas
        Throw New NotSupportedException()
    End Function

    Public Sub SalvarArquivoSincronizacaoUsb(dadosEquipamento As stuEQUIPAMENTO, caminhoArquivo As String) Implements IEquipamentoComunicacaoUsb.SalvarArquivoSincronizacaoUsb
        Throw New NotSupportedException()
    End Sub

    Public Function RetornarArquivoSincronizacaoUsb(dadosEquipamento As stuEQUIPAMENTO) As String Implements IEquipamentoComunicacaoUsb.RetornarArquivoSincronizacaoUsb
        Throw New NotSupportedException()
    End Function

    Public Sub IniciarOnline() Implements IEquipamentoComunicacaoUsb.IniciarOnline
        Throw New NotSupportedException()
    End Sub

    Public Sub PararOnline() Implements IEquipamentoComunicacaoUsb.PararOnline
        Throw New NotSupportedException()
    End Sub

    Public Sub GirouBracoCatraca(sentido As ControliD.DadosAcesso.SentidoGiroBracoCatraca) Implements IEquipamentoComunicacaoUsb.GirouBracoCatraca
        Throw New NotSupportedException()
    End Sub

    Public Sub InformarRespostaAcessoOnline(respostaOnline As stuRESPOSTA_ONLINE) Implements IEquipamentoComunicacaoUsb.InformarRespostaAcessoOnline
        Throw New NotSupportedException()
    End Sub

    Public Function ResponderAcessoOnline(dadosAcesso As ControliD.DadosAcesso) As ControliD.MensagemRetornoComunicacao Implements IEquipamentoComunicacaoUsb.ResponderAcessoOnline
        Throw New NotSupportedException()
    End Function

    Public Function RetornarMensagemAcessoNegado(mensagem As String) As ControliD.MensagemRetornoComunicacao Implements IEquipamentoComunicacaoUsb.RetornarMensagemAcessoNegado
        Throw New NotSupportedException()
    End Function
#End Region

End Class

Public Class HenrySF

    Public Event Mensagem(texto As String)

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

    Public Function RecebeRegistrosOffline(dadosEquipamento As stuEQUIPAMENTO) As stuRESPOSTA_OFFLINE
        Return New stuRESPOSTA_OFFLINE
    End Function

End Class

Public Class HenryPControladora

    Public Structure stuCONFIG_PLACA
        Public Sensor1ProcessoAtivar As Integer
        Public Sensor1ProcessoDesativar As Integer
        Public Sensor2ProcessoAtivar As Integer
        Public Sensor2ProcessoDesativar As Integer
        Public Sensor3ProcessoAtivar As Integer
        Public Sensor3ProcessoDesativar As Integer
    End Structure

    Public Event MudouEstadoSensor(placa As HenryPControladora, numeroSensor As Integer, novoEstado As Boolean)
    Public Property ConfigPlaca As stuCONFIG_PLACA
    Public Property IDEquipEspecial As Integer
    Public Property IPRemoto As String

    Public Function RetornaEstruturaConfig(config As String) As stuCONFIG_PLACA
        Return New stuCONFIG_PLACA
    End Function

    Public Function Conectar() As Boolean
        Return True
    End Function

    Public Sub Desconectar()
    End Sub

    Public Sub AcionaReles(rele1 As Byte, rele2 As Byte, rele3 As Byte)
    End Sub

End Class
