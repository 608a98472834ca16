' Stands in for the product's fingerprint engine on top of the fingerprint SDK (BiometriaGalnelia):
' matching and the online biometric readers. No reader is attached and no SDK licence is installed
' here: a capture reports failure, no template matches, a licence is never accepted, and the online
' events never fire. The general settings are kept in the session's configuration.

Public Class BiometriaGalnelia

    Public Enum TipoLiberacao As Integer
        Unico = 0
        Contínua = 1
        Cancela = 2
    End Enum

    Public Enum Sentido As Integer
        Entrada = 0
        Saida = 1
    End Enum

    Public Enum QualidadeBiometria As Integer
        Ruim = 0
        Regular = 1
        Boa = 2
        Otima = 3
    End Enum

    Public Class ConfiguracaoGeral
        Public Property QualidadeMinima As Integer
        Public Property MinimoCapturaDigitais As Integer
        Public Property DesativarConferencia As Boolean
        Public Property Tolerancia As Integer
        Public Property RotacaoMaxima As Integer
        Public Property ChaveLicenca As String
    End Class

    Private ReadOnly _sessao As Sessao
    Private ReadOnly _equipamentosOnline As New List(Of stuEQUIPAMENTO)

    Public Sub New(sessao As Sessao)
        _sessao = sessao
    End Sub

    Public Shared Function TextoQualidadeBiometria(qualidade As QualidadeBiometria) As String
        Select Case qualidade
            Case QualidadeBiometria.Otima : Return "Ótima"
            Case QualidadeBiometria.Boa : Return "Boa"
            Case QualidadeBiometria.Regular : Return "Regular"
            Case Else : Return "Ruim"
        End Select
    End Function

    Public Function RetornaConfiguracaoGeral() As ConfiguracaoGeral
        Return New ConfiguracaoGeral With {
            .QualidadeMinima = Val(_sessao.LerConfig("BiometriaGalneliaQualidadeMinima")),
            .MinimoCapturaDigitais = LerNumero("BiometriaGalneliaMinimoCapturaDigitais", 3),
            .DesativarConferencia = _sessao.LerConfig("BiometriaGalneliaDesativarConferencia") = "TRUE",
            .Tolerancia = LerNumero("BiometriaGalneliaTolerancia", 70),
            .RotacaoMaxima = LerNumero("BiometriaGalneliaRotacaoMaxima", 90),
            .ChaveLicenca = _sessao.LerConfig("BiometriaGalneliaChaveLicenca")}
    End Function

    ''' <summary>A setting never saved gives the default the settings screen restores.</summary>
    Private Function LerNumero(nome As String, padrao As Integer) As Integer
        Dim valor As String = _sessao.LerConfig(nome)
        Return If(String.IsNullOrEmpty(valor), padrao, CInt(Val(valor)))
    End Function

    Public Sub SalvarConfiguracaoGeral(configuracao As ConfiguracaoGeral)
        _sessao.SalvarConfig("BiometriaGalneliaQualidadeMinima", configuracao.QualidadeMinima.ToString)
        _sessao.SalvarConfig("BiometriaGalneliaMinimoCapturaDigitais", configuracao.MinimoCapturaDigitais.ToString)
        _sessao.SalvarConfig("BiometriaGalneliaDesativarConferencia", If(configuracao.DesativarConferencia, "TRUE", "FALSE"))
        _sessao.SalvarConfig("BiometriaGalneliaTolerancia", configuracao.Tolerancia.ToString)
        _sessao.SalvarConfig("BiometriaGalneliaRotacaoMaxima", configuracao.RotacaoMaxima.ToString)
        _sessao.SalvarConfig("BiometriaGalneliaChaveLicenca", configuracao.ChaveLicenca)
    End Sub

    ''' <summary>Licença do SDK biométrico: nenhuma chave é aceita.</summary>
    Public Function InstalarLicenca(chave As String) As Boolean
        Return False
    End Function

    Public Function CapturarUmaDigital(templateComparar As Byte(), fazerCadastramento As Boolean) As ScannersDigitais.TemplateScanner
        Return New ScannersDigitais.TemplateScanner With {.Falha = True, .MensagemFalha = _sessao.TraduzPalavra("Leitor biométrico não conectado", False, False)}
    End Function

    Public Sub AdicionarEquipamentoOnline(dadosEquipamento As stuEQUIPAMENTO)
        _equipamentosOnline.RemoveAll(Function(e) e.ID = dadosEquipamento.ID)
        _equipamentosOnline.Add(dadosEquipamento)
    End Sub

    Public Sub PararOnline()
        _equipamentosOnline.Clear()
    End Sub

    Public Event AcessoOnline(pessoaId As Integer, matricula As String, equipamentoId As Integer, sentido As Sentido, semDigital As Boolean, periferico As TiposPerifericos)
    Public Event EstadoComunicacao(equipamentoId As Integer, conectado As Boolean)
    Public Event GirouBraco(equipamentoId As Integer, sentido As Char?)

    Public Function AcionamentoAtivado(equipamentoId As Integer) As Boolean
        Return True
    End Function

    Public Function LiberarAcesso(equipamentoId As Integer, tipo As TipoLiberacao, respostaOnline As stuRESPOSTA_ONLINE) As Boolean
        Return True
    End Function

    Public Sub ResponderOnline(equipamentoId As Integer, respostaOnline As stuRESPOSTA_ONLINE)
    End Sub

    Public Sub IniciarOnline()
    End Sub

    Public Sub CancelaCapturaUmaDigital()
    End Sub

    Public Function ConferirDigital(template As Byte(), digitalId As Integer) As Boolean
        Return False
    End Function

    Public Function Match(dadosTemplate As ScannersDigitais.TemplateScanner) As String
        Return String.Empty
    End Function

End Class
