' Stands in for the Henry 7x terminal driver (Henry7x) and the Henry 7x communication kernel
' (namespace Kernel7x: Alternativo, Hamster). No terminal is attached here: the driver answers as a
' device that is present and idle (commands succeed, nothing is kept on the device, no record is
' pending) and the kernel reports no access, so its callbacks never come.

Public Class Henry7x
    Implements IDisposable

    Public Enum ModoCom7x As Integer
        Offline = 0
        Online = 1
        OnOff = 2
        OnOffControlado = 3
    End Enum

    ''' <summary>Configuração do equipamento 7x, lida do campo config do cadastro.</summary>
    Public Structure Config7xEquipamento
        Public ModoComunicacao As ModoCom7x
        Public Serial485 As Boolean
        Public BiometriaOnline As Boolean
        Public PortaTCPIP As Integer
        Public Leitor1 As Integer
        Public Leitor3 As Integer
        Public LiberarAmbos As Boolean
        Public LeitorasNDigitais As Boolean
        Public AmbosLadosLeitoras As Boolean
        Public AmbosLadosExcetoVisitantes As Boolean
        Public GPRSResetConexao As Integer
        Public DesativarICMP As Boolean
        Public TipoLiberacaoBraco As Integer
        Public ProcessoBotoeiraID As Integer
        Public ProcessoPortaAbertaID As Integer
        Public ProcessoPortaArrombadaID As Integer
        Public ProcessoPortaForcadaID As Integer
    End Structure

    Public Structure Config7xControladora
        Public Rele1 As Byte
        Public Rele2 As Byte
        Public Rele3 As Byte
    End Structure

    Public Structure Config7xPessoa
        Public Rele1 As Boolean
        Public Rele2 As Boolean
        Public Rele3 As Boolean
    End Structure

    Public Event Mensagem(texto As String)
    Public Event BiometriasEnviadas(equipamentoId As Integer, listaDigitaisId As List(Of Integer))

    Private ReadOnly _dadosOffline As New List(Of stuDADOSOFFLINE)

    Public Property ComunicandoServidor As Boolean
    Public Property H7xThread As Integer
    Public Property RegistrarBiometriaOnline As Boolean

    Public Sub New(sessao As Sessao)
    End Sub

    Public Function RetornaListaDadosOffline() As List(Of stuDADOSOFFLINE)
        Return _dadosOffline
    End Function

    Public Sub ApagaListaDadosOffline()
        _dadosOffline.Clear()
    End Sub

    Public Function RecebeRegistrosOffline(dadosEquipamento As stuEQUIPAMENTO, Optional naoConectar As Boolean = False) As stuRESPOSTA_OFFLINE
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

    Public Function EnviaMensagensEspecificas(dadosEquipamento As stuEQUIPAMENTO) As stuRESPOSTA_OFFLINE
        Return New stuRESPOSTA_OFFLINE
    End Function

    Public Function EnviarDataHora(dadosEquipamento As stuEQUIPAMENTO) As stuRESPOSTA_OFFLINE
        Return New stuRESPOSTA_OFFLINE
    End Function

    Public Function EnviarPessoasHorarios(dadosEquipamento As stuEQUIPAMENTO, somenteSemDigital As Boolean, ignorarBloqueados As Boolean, enviarInadimplentesBloqueado As Boolean, somenteMasters As Boolean) As stuRESPOSTA_OFFLINE
        Return New stuRESPOSTA_OFFLINE
    End Function

    Public Function EnviaConfiguracoes(dadosEquipamento As stuEQUIPAMENTO) As stuRESPOSTA_OFFLINE
        Return New stuRESPOSTA_OFFLINE
    End Function

    Public Function RecebeConfiguracoes(ByRef dadosEquipamento As stuEQUIPAMENTO) As stuRESPOSTA_OFFLINE
        Return New stuRESPOSTA_OFFLINE
    End Function

    Public Function DesconectarCartucho(dadosEquipamento As stuEQUIPAMENTO) As stuRESPOSTA_OFFLINE
        Return New stuRESPOSTA_OFFLINE
    End Function

    ''' <summary>Usa o kernel já aberto pelo servidor online em vez de abrir outro.</summary>
    Public Sub UsarKernelInstanciado(kernel As Kernel7x.Alternativo)
    End Sub

    Public Function RetornaCaminhoKernel7x(Optional alternativo As Boolean = False) As String
        Return IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, If(alternativo, "Kernel7xAlternativo.dll", "Kernel7x.dll"))
    End Function

    Public Function RetornaVersaoKernel() As String
        Return String.Empty
    End Function

    ''' <summary>A configuração gravada pelo programa de configuração do fabricante não é lida aqui: valores padrão.</summary>
    Public Function RetornaConfigEquipamento(config As String) As Config7xEquipamento
        Return New Config7xEquipamento
    End Function

    Public Function RetornaConfig7xControladora(config As String) As Config7xControladora
        Return New Config7xControladora
    End Function

    ''' <summary>Configuração de relés da pessoa, guardada em pessoas.h7x_configs como "Rele1;Rele2;Rele3" (0/1).</summary>
    Public Function RetornaConfig7xPessoa(config As String) As Config7xPessoa
        Dim partes = If(config, "").Split(";"c)
        Dim ligado = Function(i As Integer) partes.Length > i AndAlso partes(i).Trim = "1"
        Return New Config7xPessoa With {.Rele1 = ligado(0), .Rele2 = ligado(1), .Rele3 = ligado(2)}
    End Function

    Public Function RetornaString(config As Config7xPessoa) As String
        Return String.Join(";", If(config.Rele1, "1", "0"), If(config.Rele2, "1", "0"), If(config.Rele3, "1", "0"))
    End Function

    ''' <summary>Código do template no equipamento: matrícula + dedo (+ "M" para master).</summary>
    Public Function RetornaTemplateCodigo7x(matricula As String, dedo As Byte, master As Boolean) As String
        Return matricula.Trim & dedo.ToString("00") & If(master, "M", "")
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        _dadosOffline.Clear()
    End Sub

End Class

Namespace Global.Kernel7x

    Public Enum SAcessoOnline As Integer
        canNegado = 0
        canLibEntrada = 1
        canLibSaida = 2
        canAmbosLados = 3
    End Enum

    Public Enum SFlagRegistro As Integer
        sfrNenhum = 0
        sfrGirou = 1
    End Enum

    Public Enum SFonteEntrada As Integer
        cfeCracha = 0
        cfeDigital11 = 1
        cfeDigital1N = 2
        cfeTeclado = 3
    End Enum

    Public Enum SModoComunicacao As Integer
        cmcOffline = 0
        cmcOnline = 1
        cmcOnOff = 2
        cmcOnOffCtrl = 3
    End Enum

    Public Enum SStatusGiro As Integer
        csgBloqueada = 0
        csgLibEntradaForever = 1
        csgLibSaidaForever = 2
        csgLibAmbosLados = 3
        csgLibAmbosLadosForever = 4
    End Enum

    Public Enum STipoNegado As Integer
        ctnNenhum = 0
    End Enum

    Public Enum SVelocidade As Integer
        cv9600 = 0
        cv19200 = 1
        cv57600 = 2
        cv115200 = 3
    End Enum

    ''' <summary>
    ''' Monta o registro de template que o kernel carrega: matrícula, indicação de master e o
    ''' template (um caractere por byte).
    ''' </summary>
    Public Class Hamster
        Default Public ReadOnly Property Item(template As String, matricula As String, master As Boolean) As String
            Get
                Return matricula.Trim & ";" & If(master, "1", "0") & ";" & template
            End Get
        End Property
    End Class

    ''' <summary>Kernel de comunicação: guarda os cartões (equipamentos) adicionados; nenhum reporta acesso.</summary>
    Public Class Alternativo

        Public Event OnExistOff(pThreadIndex As Integer, pCount As Integer, pNumRel As Byte)
        Public Event OnRegistro(pThreadIndex As Integer)
        Public Event OnStatus(pThreadIndex As Integer, pDeviceID As Integer, pStatus As Integer)

        Private ReadOnly _cartoes As New List(Of Integer)
        Private ReadOnly _templates As New List(Of String)

        Public ReadOnly Property KernelLastError As Integer

        Private Function Adiciona() As Integer
            Dim indice = If(_cartoes.Count = 0, 0, _cartoes.Max + 1)
            _cartoes.Add(indice)
            Return indice
        End Function

        Public Function AdicionaCardTcpIp(ip As String, senha As String, porta As Integer, catraca As Boolean, modo As SModoComunicacao) As Integer
            Return Adiciona()
        End Function

        Public Function AdicionaCardSerial485(codigo As Byte, portaCom As String, velocidade As SVelocidade, catraca As Boolean, modo As SModoComunicacao) As Integer
            Return Adiciona()
        End Function

        Public Function AdicionaCardSerial(codigo As Byte, portaCom As String, velocidade As SVelocidade, catraca As Boolean, modo As SModoComunicacao) As Integer
            Return Adiciona()
        End Function

        Public Function AdicionaCardGPRS(catraca As Boolean, porta As Integer, modo As SModoComunicacao) As Integer
            Return Adiciona()
        End Function

        Public Function RemoveCard(indice As Integer) As Boolean
            Return _cartoes.Remove(indice)
        End Function

        Public Sub setGPRSResetTimeout(indice As Integer, minutos As Integer)
        End Sub

        Public Sub SetConcentrador(indice As Integer, valor As Boolean)
        End Sub

        Public Sub SetICMPProtocol(indice As Integer, valor As Boolean)
        End Sub

        Public Sub SetConectado(indice As Integer, valor As Boolean)
        End Sub

        Public Sub SetSincronizar(indice As Integer, valor As Boolean)
        End Sub

        Public Sub SetSecurityLevel(nivel As Byte)
        End Sub

        Public Sub SetSearchTimeout(tempo As Integer)
        End Sub

        Public Function EnviaTipoCatraca(indice As Integer, status As SStatusGiro, tempo As Byte) As Boolean
            Return _cartoes.Contains(indice)
        End Function

        ''' <summary>Lê o registro online pendente do cartão: não há nenhum, os parâmetros ficam como estão.</summary>
        Public Sub RegistroOn(indice As Integer, ByRef codigo As Byte, ByRef sentido As Byte, ByRef numero As String, ByRef dataHora As Date, ByRef flag As SFlagRegistro, ByRef inner As Boolean, ByRef qrCode As Boolean, ByRef anexouImagem As Boolean, ByRef flagExt As Boolean, ByRef fonte As SFonteEntrada, ByRef tipoNegado As STipoNegado)
        End Sub

        Public Sub RegistroOnExt(indice As Integer, ByRef codigo As Byte, ByRef sentido As Byte, ByRef numero As String, ByRef dataHora As Date, ByRef flag As SFlagRegistro, ByRef inner As Boolean, ByRef qrCode As Boolean, ByRef fonte As SFonteEntrada, ByRef anexouImagem As Boolean, ByRef flagExt As Boolean, ByRef tipoNegado As STipoNegado, ByRef numRele As Byte, ByRef auxiliar As Byte)
        End Sub

        Public Sub RespostaOn(indice As Integer, acesso As SAcessoOnline, mensagem As String, tempo As Integer)
        End Sub

        Public Sub RespostaOnB(indice As Integer, liberar As Boolean, numRele As Byte, rele1 As Byte, rele2 As Byte, rele3 As Byte)
        End Sub

        Public Sub Bio_DropTemplates()
            _templates.Clear()
        End Sub

        Public Function Bio_CarregaTemplate(template As String) As Boolean
            _templates.Add(template)
            Return True
        End Function

        ''' <summary>Procura o template lido entre os carregados: sem leitor, nenhum é encontrado.</summary>
        Public Function Bio_ProcuraTemplate(matricula As String, template As String) As String
            Return String.Empty
        End Function

        Public Function ErrorDescription(codigo As Integer) As String
            Return If(codigo = 0, String.Empty, "Erro " & codigo)
        End Function

    End Class

End Namespace
