' Stands in for the Topdata Inner drivers: the native Inner protocol types (InnerNativo) and the
' server that keeps the Inners connected (GerenciadorInners). No Inner is attached here: each answers
' as present and idle (commands succeed, nothing is kept on the device, no record is pending); the
' online events never fire.

Public Class InnerNativo

    Public Enum TOrigem As Integer
        Teclado = 0
        Leitor1 = 1
        Leitor2 = 2
        Biometria = 3
    End Enum

    Public Enum TRegistroOnline As Integer
        Indefinido = 0
        Entrada = 1
        Saida = 2
        roAcessoEntrada = 3
    End Enum

    Public Enum TModuloBiometrico As Integer
        Nitgen = 0
        LC = 1
        innFacial = 2
    End Enum

    Public Class DadosAcessoOnline
        Public Property TipoRegistro As TRegistroOnline
        Public Property Origem As TOrigem
        Public Property Matricula As String
        Public Property DataHora As Date
        Public Property EhMaster As Boolean
        Public Property Funcao As Integer
        Public Property Periferico As TiposPerifericos
        Public Property IgnorarAmbosLadosParaVisitante As Boolean
    End Class

    Public Class DadosRequisicaoAcesso
        Public Property Origem As TOrigem
    End Class

    Public Class DadosConfiguracao
        Public Property ImpressoraIp As String
        Public Property ImpressoraPorta As Integer
        Public Property TecladoControlaMensalista As Boolean
        Public Property ModuloBiometricoControlaMensalista As Boolean
        Public Property Leitor1ControlaMensalista As Boolean
        Public Property Leitor2ControlaMensalista As Boolean
    End Class

    ''' <summary>Template biométrico de tamanho variável a incluir num usuário do Inner.</summary>
    Public Class IncluirUsuarioBiometricoVariavel
        Public Property Matricula As String
        Public Property Template1 As Byte()
        Public Property Template2 As Byte()

        ''' <summary>Os dois templates (dois dedos, ou o mesmo duas vezes) em sequência.</summary>
        Public Function RetornarBytesLC() As Byte()
            Return If(Template1, New Byte() {}).Concat(If(Template2, New Byte() {})).ToArray()
        End Function

        Public Function RetornarBytesNitgen() As Byte()
            Return RetornarBytesLC()
        End Function
    End Class

    Public Sub New(sessao As Sessao)
    End Sub

    Public Function ConverterConfiguracao(config As String) As DadosConfiguracao
        Return New DadosConfiguracao
    End Function

End Class

Public Class GerenciadorInners

    Public Event Mensagem(texto As String)
    Public Event EstadoComunicacaoOnline(dadosEquipamento As stuEQUIPAMENTO, conectado As Boolean)
    Public Event ExistemRegistrosOffline(dadosEquipamento As stuEQUIPAMENTO)
    Public Event GirouBraco(dadosEquipamento As stuEQUIPAMENTO, tipoRegistro As InnerNativo.TRegistroOnline)
    Public Event ImprimirTicket(equipamentoId As Integer, configuracoes As InnerNativo.DadosConfiguracao, ByRef imprimiu As Boolean)
    Public Event RegistroOnline(dadosEquipamento As stuEQUIPAMENTO, dadosAcesso As InnerNativo.DadosAcessoOnline)

    Private ReadOnly _dadosOffline As New List(Of stuDADOSOFFLINE)

    Public Sub New(sessao As Sessao)
    End Sub

    Public Function RetornaListaDadosOffline(codigoInner As Integer) As List(Of stuDADOSOFFLINE)
        Return _dadosOffline
    End Function

    Public Sub ApagaListaDadosOffline(codigoInner As Integer)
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

    Public Function ReceberDigitais(dadosEquipamento As stuEQUIPAMENTO, lista As DataTableListaDigitais) As stuRESPOSTA_OFFLINE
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

    Public Function LiberarAcessoUnico(codigoInner As Integer, respostaOnline As stuRESPOSTA_ONLINE) As Boolean
        Return True
    End Function

    Public Function LiberarAcessoContinuo(codigoInner As Integer) As Boolean
        Return True
    End Function

    Public Function CancelarAcessoContinuo(codigoInner As Integer) As Boolean
        Return True
    End Function

    Public Function RetornarDadosAcesso(codigoInner As Integer) As InnerNativo.DadosRequisicaoAcesso
        Return New InnerNativo.DadosRequisicaoAcesso
    End Function

    Public Sub ResponderOnline(codigoInner As Integer, respostaOnline As stuRESPOSTA_ONLINE, ehPush As Boolean)
    End Sub

End Class
