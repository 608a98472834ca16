''' <summary>
''' Mensagens de vencimento mostradas no equipamento ao liberar o acesso: dias antes de vencer
''' uma conta e enquanto a conta vencida está dentro da tolerância de bloqueio.
''' </summary>
Public Class AvisosVencimento

    Private minhaSESSAO As Sessao

    Private Const CONFIG_DIAS_ANTES As String = "AvisoVencimento_DiasAntes"
    Private Const CONFIG_MSG_ANTES As String = "AvisoVencimento_MsgAntes"
    Private Const CONFIG_DENTRO_TOLERANCIA As String = "AvisoVencimento_DentroTolerancia"
    Private Const CONFIG_MSG_TOLERANCIA As String = "AvisoVencimento_MsgTolerancia"

    Public Sub New(ByVal DLLSessao As Sessao)
        minhaSESSAO = DLLSessao
    End Sub

    Public Structure stuCONFIG_AVISOS
        ''' <summary>0: sem aviso antes do vencimento.</summary>
        Public ExibirDiasAntesVencimento As Integer
        ''' <summary>Vazia: a mensagem padrão.</summary>
        Public MsgAntesVencimento As String
        Public ExibirDentroTolerancia As Boolean
        Public MsgDentroTolerancia As String
    End Structure

    Public Function RetornaConfigAvisosVencimento() As stuCONFIG_AVISOS
        Return New stuCONFIG_AVISOS With {
            .ExibirDiasAntesVencimento = CInt(Val(minhaSESSAO.LerConfig(CONFIG_DIAS_ANTES))),
            .MsgAntesVencimento = minhaSESSAO.LerConfig(CONFIG_MSG_ANTES),
            .ExibirDentroTolerancia = minhaSESSAO.LerConfig(CONFIG_DENTRO_TOLERANCIA).Equals("True"),
            .MsgDentroTolerancia = minhaSESSAO.LerConfig(CONFIG_MSG_TOLERANCIA)}
    End Function

    Public Sub SalvarConfigAvisosVencimento(ByVal Dados As stuCONFIG_AVISOS)
        minhaSESSAO.SalvarConfig(CONFIG_DIAS_ANTES, Math.Max(Dados.ExibirDiasAntesVencimento, 0).ToString)
        minhaSESSAO.SalvarConfig(CONFIG_MSG_ANTES, If(Dados.MsgAntesVencimento, ""))
        minhaSESSAO.SalvarConfig(CONFIG_DENTRO_TOLERANCIA, Dados.ExibirDentroTolerancia.ToString)
        minhaSESSAO.SalvarConfig(CONFIG_MSG_TOLERANCIA, If(Dados.MsgDentroTolerancia, ""))
    End Sub

    ''' <summary>
    ''' Mensagem para a pessoa: conta vencida dentro da tolerância (quando configurado), senão
    ''' conta que vence nos próximos dias configurados, ex.: "Vencimento em 10/05"; "" sem aviso.
    ''' </summary>
    Public Function VerificaMensagemVencimento(ByVal PessoaID As Integer) As String
        Dim config As stuCONFIG_AVISOS = RetornaConfigAvisosVencimento()
        If config.ExibirDiasAntesVencimento <= 0 AndAlso Not config.ExibirDentroTolerancia Then Return ""

        Using dt As DataTable = FinConsulta(minhaSESSAO, "select min(vencimento) as vencimento from contas_receber where pessoa_id = @pessoa_id and quitado = @quitado",
                                            "@pessoa_id", PessoaID, "@quitado", False)
            If dt.Rows.Count = 0 OrElse IsDBNull(dt.Rows(0)("vencimento")) Then Return ""
            Dim vencimento As Date = CDate(dt.Rows(0)("vencimento")).Date

            If vencimento < Now.Date Then
                ' Vencida: só avisa enquanto o acesso ainda é liberado (dentro da tolerância).
                If config.ExibirDentroTolerancia AndAlso New ContasReceber(minhaSESSAO).ConsultarAcesso(PessoaID) Then
                    Return If(String.IsNullOrEmpty(config.MsgDentroTolerancia), minhaSESSAO.TraduzPalavra("Conta vencida em") & " " & vencimento.ToString("dd/MM"), config.MsgDentroTolerancia)
                End If
            ElseIf config.ExibirDiasAntesVencimento > 0 AndAlso (vencimento - Now.Date).TotalDays <= config.ExibirDiasAntesVencimento Then
                Return If(String.IsNullOrEmpty(config.MsgAntesVencimento), minhaSESSAO.TraduzPalavra("Vencimento em") & " " & vencimento.ToString("dd/MM"), config.MsgAntesVencimento)
            End If
        End Using
        Return ""
    End Function

End Class
