' Stands in for the BioWeb face-recognition devices: the cameras that read faces online (CameraBioWeb)
' and the face enrolment service (BiometriaWeb). No camera or service is reachable here: a camera is
' present and idle (no face is ever reported), and enrolment or removal is refused as unreachable.

Public Class CameraBioWeb

    Public Class ConfiguracoesCamera
        Public Property EquipamentoLiberaAcesso As Integer
    End Class

    Public Event AcessoOnline(equipamentoId As Integer, equipamentoCodigo As String, numeroIdentificador As String, ehSaida As Boolean)
    Public Event MudouEstadoConexao(equipamento As stuEQUIPAMENTO, conectado As Boolean)
    Public Property EquipamentoID As Integer

    Public Sub New(sessao As Sessao)
    End Sub

    Public Function ConverterConfiguracoes(config As String) As ConfiguracoesCamera
        Return New ConfiguracoesCamera
    End Function

    Public Sub IniciarOnline(dadosEquipamento As stuEQUIPAMENTO)
        EquipamentoID = dadosEquipamento.ID
    End Sub

    Public Sub PararOnline()
    End Sub

End Class

Public Class BiometriaWeb

    Public Class BiometriasBioWeb
        Public Property PessoaId As Integer
        Public Property NIdentificador As String
        Public Property TemplateCodigo As String
    End Class

    Public Sub New(sessao As Sessao)
    End Sub

    Public Function CadastrarFacial(foto As Object, nIdentificador As String, nome As String, pessoaId As Integer, substituir As Boolean) As stuRESPOSTA_OFFLINE
        Return New stuRESPOSTA_OFFLINE
    End Function

    Public Function CadastrarFace(nIdentificador As String, caminhoFoto As String) As stuRESPOSTA_OFFLINE
        Return New stuRESPOSTA_OFFLINE
    End Function

    Public Function ExcluirBiometrias(lista As List(Of BiometriasBioWeb)) As stuRESPOSTA_OFFLINE
        Return New stuRESPOSTA_OFFLINE
    End Function

End Class
