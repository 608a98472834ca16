' Stands in for the BioWeb face-recognition cameras that read faces online (CameraBioWeb). No camera
' is reachable here: a camera is present and idle (no face is ever reported). Face enrolment is the
' project's own BiometriaWeb (Galnelia.Comum), which talks to the face server.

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
