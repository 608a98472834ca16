' Stands in for the Neokoros SDK driver (NeokorosSdk). No terminal is attached here: it answers as
' present and idle (commands succeed, nothing is kept on the terminal); the online events never fire.

Public Class NeokorosSdk

    Public Class Leitora
        Public Property Numero As Integer
        Public Property ControlaUrna As Boolean
    End Class

    Public Class AcessoOnline
        Public Property Equipamento As stuEQUIPAMENTO
        Public Property Matricula As String
        Public Property Leitora As Leitora
        Public Property Sentido As TiposRegistroAcesso
        Public Property Periferico As TiposPerifericos
    End Class

    Public Class GiroCatraca
        Public Property Equipamento As stuEQUIPAMENTO
        Public Property Sentido As Char
    End Class

    Private ReadOnly _equipamentosOnline As New List(Of stuEQUIPAMENTO)

    Public Event Mensagem(texto As String)
    Public Event MudouEstadoOnline(conectado As Boolean, equipamentoId As Integer)
    Public Event RecebeuRegistroOnline(acessoOnline As AcessoOnline)
    Public Event GirouBraco(dadosGiro As GiroCatraca)

    Public Sub New(sessao As Sessao)
    End Sub

    Public Function EnviarDataHora(dadosEquipamento As stuEQUIPAMENTO) As stuRESPOSTA_OFFLINE
        Return New stuRESPOSTA_OFFLINE
    End Function

    Public Function EnviarConfiguracoes(dadosEquipamento As stuEQUIPAMENTO) As stuRESPOSTA_OFFLINE
        Return New stuRESPOSTA_OFFLINE
    End Function

    Public Function ReceberConfiguracoes(ByRef dadosEquipamento As stuEQUIPAMENTO) As stuRESPOSTA_OFFLINE
        Return New stuRESPOSTA_OFFLINE
    End Function

    Public Function AtualizarDigitais(dadosEquipamento As stuEQUIPAMENTO) As stuRESPOSTA_OFFLINE
        Return New stuRESPOSTA_OFFLINE
    End Function

    Public Function ApagarDigitais(matricula As String) As stuRESPOSTA_OFFLINE
        Return New stuRESPOSTA_OFFLINE
    End Function

    Public Function ReceberDigitais(matricula As String) As stuRESPOSTA_OFFLINE
        Return New stuRESPOSTA_OFFLINE
    End Function

    Public Sub ResponderAcessoOnline(respostaOnline As stuRESPOSTA_ONLINE, leitora As Leitora, ip As String)
    End Sub

    Public Sub IniciarOnline()
    End Sub

    Public Sub AdicionarEquipamentoOnline(dadosEquipamento As stuEQUIPAMENTO)
        _equipamentosOnline.RemoveAll(Function(e) e.ID = dadosEquipamento.ID)
        _equipamentosOnline.Add(dadosEquipamento)
    End Sub

    Public Sub FinalizarOnline()
        _equipamentosOnline.Clear()
    End Sub

End Class
