' Stands in for the Trix terminal drivers: XTM (TrixXTM, online server of several terminals) and the
' ZK-based line (TrixZK). No terminal is attached here: each answers as present and idle (commands
' succeed, nothing is kept on the terminal, no record is pending); the online events never fire.

Public Class TrixXTM

    Public Enum TipoLiberacao As Integer
        Unico = 0
        Continuo = 1
        Cancela = 2
    End Enum

    Public Structure stDadosAcesso
        Public Equipamento_id As Integer
        Public Equipamento_codigo As String
        Public Matricula As String
        Public DataHora As Date
        Public EhSaida As Boolean
        Public Periferico As TiposPerifericos
    End Structure

    Public Structure stDadosGiro
        Public id_Equip As Integer
        Public Sentido As Char
    End Structure

    Private ReadOnly _equipamentosOnline As New List(Of stuEQUIPAMENTO)

    Public ReadOnly Property TotalEquipsOnline As Integer
        Get
            Return _equipamentosOnline.Count
        End Get
    End Property

    Public Sub AdicionaEquipamento(dadosEquipamento As stuEQUIPAMENTO)
        _equipamentosOnline.RemoveAll(Function(e) e.ID = dadosEquipamento.ID)
        _equipamentosOnline.Add(dadosEquipamento)
    End Sub

    Public Sub IniciarOnline()
    End Sub

    Public Sub FinalizarOnline(Optional equipamentoId As Integer = 0)
        If equipamentoId = 0 Then _equipamentosOnline.Clear() Else _equipamentosOnline.RemoveAll(Function(e) e.ID = equipamentoId)
    End Sub

    Public Event Mensagem(texto As String)
    Public Event ColetouOff(equipamentoId As Integer)
    Public Event MudouEstado(conectado As Boolean, equipamentoId As Integer)
    Public Event Girou(dadosGiro As stDadosGiro)
    Public Event RegistroOnline(dadosRecebidos As stDadosAcesso)
    Public Event SalvarLog(tipo As TipoPacoteRegistro, linha As String)

    Private ReadOnly _dadosOffline As New List(Of stuDADOSOFFLINE)

    Public Sub New(sessao As Sessao)
    End Sub

    Public Function RetornaListaDadosOffline(Optional equipamentoId As Integer = 0) As List(Of stuDADOSOFFLINE)
        Return _dadosOffline
    End Function

    Public Sub ApagaListaDadosOffline(Optional equipamentoId As Integer = 0)
        _dadosOffline.Clear()
    End Sub

    Public Function EnviaDataHora(dadosEquipamento As stuEQUIPAMENTO) As stuRESPOSTA_OFFLINE
        Return New stuRESPOSTA_OFFLINE
    End Function

    Public Function EnviarPessoasHorarios(dadosEquipamento As stuEQUIPAMENTO, somenteSemDigital As Boolean, ignorarBloqueados As Boolean, enviarInadimplentesBloqueado As Boolean) As stuRESPOSTA_OFFLINE
        Return New stuRESPOSTA_OFFLINE
    End Function

    Public Function RecebeRegistrosOffline(dadosEquipamento As stuEQUIPAMENTO) As stuRESPOSTA_OFFLINE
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

    Public Function LiberarAcesso(dadosEquipamento As stuEQUIPAMENTO, tipo As TipoLiberacao) As Boolean
        Return True
    End Function

    Public Sub EnviarRespostaOnline(respostaOnline As stuRESPOSTA_ONLINE, codigoEquipamento As Byte)
    End Sub

End Class

Public Class TrixZK

    Public Event Mensagem(texto As String)
    Public Event ReportarRegistroOff(dadosEquipamento As stuEQUIPAMENTO, dadosAcesso As stuDADOSOFFLINE)
    Public Event MudouEstadoConexao(dadosEquipamento As stuEQUIPAMENTO, conectado As Boolean)
    Public Property EquipamentoId As Integer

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

    Public Function EnviarPessoas(dadosEquipamento As stuEQUIPAMENTO, somenteSemDigital As Boolean, ignorarBloqueados As Boolean, enviarInadimplentesBloqueado As Boolean) As stuRESPOSTA_OFFLINE
        Return New stuRESPOSTA_OFFLINE
    End Function

    Public Function RecebeRegistrosOffline(dadosEquipamento As stuEQUIPAMENTO) As stuRESPOSTA_OFFLINE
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

    Public Function ReceberDigitaisPessoa(matricula As String, dadosEquipamento As stuEQUIPAMENTO) As stuRESPOSTA_OFFLINE
        Return New stuRESPOSTA_OFFLINE
    End Function

    Public Function ApagarTodasDigitais(dadosEquipamento As stuEQUIPAMENTO) As stuRESPOSTA_OFFLINE
        Return New stuRESPOSTA_OFFLINE
    End Function

    Public Function ApagarDigitais(dadosEquipamento As stuEQUIPAMENTO, templatesCodigos() As String) As stuRESPOSTA_OFFLINE
        Return New stuRESPOSTA_OFFLINE
    End Function

    Public Function LiberarAcesso(dadosEquipamento As stuEQUIPAMENTO) As stuRESPOSTA_OFFLINE
        Return New stuRESPOSTA_OFFLINE
    End Function

    Public Sub AdicionarEquipamentoReceberEventosOnline(equipamentoId As Integer)
    End Sub

    Public Sub RemoverEquipamentoReceberEventosOnline()
    End Sub

    Public Function MontarTemplateCodigo(pessoaId As Integer, dedo As Integer, indice As Integer) As String
        Return pessoaId.ToString & "_" & dedo.ToString & "_" & indice.ToString
    End Function

End Class
