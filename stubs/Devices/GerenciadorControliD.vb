' Stands in for the server that keeps the ControliD terminals connected online (GerenciadorControliD);
' ControliD itself is the project's own class in Galnelia.Comum. The offline jobs (date and time,
' people, stored records, settings, fingerprints) go to the terminal through ControliD (HTTP), the
' records kept per equipment until ApagarListaDadosOffline; a terminal that can't be reached is answered
' as a failed communication with ControliD's message. The online members answer as present and
' idle (commands succeed, nothing is kept on the device); the online events never fire.

Public Class GerenciadorControliD

    Public Event Mensagem(texto As String)
    Public Event EstadoComunicacaoOnline(dadosEquipamento As stuEQUIPAMENTO, conectado As Boolean)
    Public Event GirouBraco(dadosEquipamento As stuEQUIPAMENTO, tipoRegistro As TiposRespostaOnline)
    Public Event RegistroOffline(dadosEquipamento As stuEQUIPAMENTO)
    Public Event RegistroOnline(dadosEquipamento As stuEQUIPAMENTO, dadosAcesso As ControliD.DadosAcessoOnline)

    Private ReadOnly _sessao As Sessao
    Private ReadOnly _dadosOffline As New Dictionary(Of Integer, List(Of stuDADOSOFFLINE))

    Public Sub New(sessao As Sessao)
        _sessao = sessao
    End Sub

    Public Function RetornarListaDadosOffline(equipamentoId As Integer) As List(Of stuDADOSOFFLINE)
        Dim lista As List(Of stuDADOSOFFLINE) = Nothing
        Return If(_dadosOffline.TryGetValue(equipamentoId, lista), lista, New List(Of stuDADOSOFFLINE))
    End Function

    Public Sub ApagarListaDadosOffline(equipamentoId As Integer)
        _dadosOffline.Remove(equipamentoId)
    End Sub

    Public Function EnviarDataHora(dadosEquipamento As stuEQUIPAMENTO) As stuRESPOSTA_OFFLINE
        Return Comunicar(Function() New ControliD(_sessao).EnviaDataHora(dadosEquipamento))
    End Function

    Public Function EnviarPessoas(dadosEquipamento As stuEQUIPAMENTO, somenteSemDigital As Boolean, ignorarBloqueados As Boolean, enviarInadimplentesBloqueado As Boolean) As stuRESPOSTA_OFFLINE
        Return New ControliD(_sessao).EnviarPessoas(dadosEquipamento, somenteSemDigital, ignorarBloqueados, enviarInadimplentesBloqueado)
    End Function

    Public Function ReceberRegistrosOffline(dadosEquipamento As stuEQUIPAMENTO) As stuRESPOSTA_OFFLINE
        Dim terminal As New ControliD(_sessao)
        Dim resposta = Comunicar(Function() terminal.RecebeRegistrosOffline(dadosEquipamento))
        If Not resposta.ErroComunicacao Then _dadosOffline(dadosEquipamento.ID) = terminal.RetornaListaDadosOffline()
        Return resposta
    End Function

    Public Function EnviarConfiguracoes(dadosEquipamento As stuEQUIPAMENTO) As stuRESPOSTA_OFFLINE
        Return Comunicar(Function() New ControliD(_sessao).EnviaConfiguracoes(dadosEquipamento))
    End Function

    Public Function ReceberConfiguracoes(ByRef dadosEquipamento As stuEQUIPAMENTO) As stuRESPOSTA_OFFLINE
        Dim dados = dadosEquipamento
        Dim resposta = Comunicar(Function() New ControliD(_sessao).RecebeConfiguracoes(dados))
        dadosEquipamento = dados
        Return resposta
    End Function

    ''' <summary>
    ''' ControliD's settings, date and time and records calls have no Try of their own: an unreachable
    ''' terminal (ControliDException) becomes the failed result its callers read, with its message.
    ''' </summary>
    Private Shared Function Comunicar(chamada As Func(Of stuRESPOSTA_OFFLINE)) As stuRESPOSTA_OFFLINE
        Try
            Return chamada()
        Catch ex As ControliD.ControliDException
            Return New stuRESPOSTA_OFFLINE With {.ErroComunicacao = True, .MensagemErro = ex.Message}
        End Try
    End Function

    Public Function EnviarDigitais(dadosEquipamento As stuEQUIPAMENTO, lista As DataTableListaDigitais) As stuRESPOSTA_OFFLINE
        Return New ControliD(_sessao).EnviarDigitais(dadosEquipamento, lista)
    End Function

    Public Function ReceberDigitais(dadosEquipamento As stuEQUIPAMENTO, lista As DataTableListaDigitais, deveListarBiometrias As Boolean) As stuRESPOSTA_OFFLINE
        Return New ControliD(_sessao).ReceberDigitais(dadosEquipamento, lista, deveListarBiometrias)
    End Function

    Public Function ReceberListaDigitais(dadosEquipamento As stuEQUIPAMENTO, lista As DataTableListaDigitais) As stuRESPOSTA_OFFLINE
        Return New ControliD(_sessao).ReceberListaDigitais(dadosEquipamento, lista)
    End Function

    Public Function ApagarTodasDigitais(dadosEquipamento As stuEQUIPAMENTO) As stuRESPOSTA_OFFLINE
        Return New ControliD(_sessao).ApagarTodasDigitais(dadosEquipamento)
    End Function

    Public Function ApagarDigitais(dadosEquipamento As stuEQUIPAMENTO, templatesCodigos() As String) As stuRESPOSTA_OFFLINE
        Return New ControliD(_sessao).ApagarDigitais(dadosEquipamento, templatesCodigos)
    End Function

    Public Function CapturarBiometriaEquipamento(dadosEquipamento As stuEQUIPAMENTO, pessoaId As Integer) As stuRESPOSTA_OFFLINE
        Return New ControliD(_sessao).CapturarBiometriaEquipamento(dadosEquipamento, pessoaId)
    End Function

    Public Sub IniciarServidorEndPoint()
    End Sub

    Public Sub AdicionarEquipamentoOnline(dadosEquipamento As stuEQUIPAMENTO)
    End Sub

    Public Sub Parar()
    End Sub

    Public Sub ResponderOnline(equipamentoId As Integer, respostaOnline As stuRESPOSTA_ONLINE)
    End Sub

    Public Function LiberarAcessoUnico(equipamentoId As Integer, respostaOnline As stuRESPOSTA_ONLINE) As Boolean
        Return True
    End Function

    Public Function LiberarAcessoContinuo(equipamentoId As Integer) As Boolean
        Return True
    End Function

    Public Function CancelarAcessoContinuo(equipamentoId As Integer) As Boolean
        Return True
    End Function

End Class
