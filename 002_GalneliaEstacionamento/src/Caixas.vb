Imports Galnelia.Comum
Imports Galnelia.DBA

''' <summary>
''' Caixa das estações (tabela lancamentos_caixas): abertura com o valor inicial, entradas
''' (pagamentos de tickets, entradas manuais) e saídas. O saldo conta a partir da última
''' abertura; pagamentos de tickets cancelados não entram no saldo.
''' </summary>
Public Class Caixas

    ''' <summary>
    ''' Session passed to every Cria_Database call; IncluirCaixa also takes the current user ID from
    ''' it when none is given.
    ''' </summary>
    Private minhaSESSAO As Sessao

    Public Sub New(ByVal DLLSessao As Sessao)
        minhaSESSAO = DLLSessao
    End Sub

    ''' <summary>Os nomes escritos de mais de um jeito têm o mesmo valor.</summary>
    Public Enum TiposDeOrigemCaixas As Byte
        ''' <summary>
        ''' Names sharing the value 0 are interchangeable. The abertura query and the first Case in
        ''' Saldo both test the value, so a row recorded as MANUAL or ESTACAO counts as an opening.
        ''' </summary>
        <ComponentModel.Description("Abertura de Caixa")> ABERTURA_DE_CAIXA = 0
        <ComponentModel.Description("Abertura de Caixa")> MANUAL = 0
        <ComponentModel.Description("Abertura de Caixa")> ESTACAO = 0
        <ComponentModel.Description("Entrada")> ENTRADA = 1
        <ComponentModel.Description("Entrada")> MOVIMENTACAO_DE_ENTRADA = 1
        <ComponentModel.Description("Pagamento de Ticket")> ENTRADA_ESTACIONAMENTO = 2
        <ComponentModel.Description("Pagamento de Ticket")> Venda = 2
        ''' <summary>
        ''' PAGAMENTO and SAIDA have no Case of their own in Saldo, so both land in Case Else and
        ''' are subtracted.
        ''' </summary>
        <ComponentModel.Description("Pagamento")> PAGAMENTO = 3
        <ComponentModel.Description("Saída")> SAIDA = 4
    End Enum

    ''' <summary>
    ''' Only Sucesso has an explicit value; the rest follow as 1, 2 and 3.
    ''' </summary>
    Public Enum ResultadoGravacaoCaixas
        Sucesso = 0
        ValorInvalido
        EstacaoNaoEncontrada
        UsuarioNaoEncontrado
    End Enum

    Public Structure stuCAIXA
        Public DataHora As Date
        Public Valor As Double
        Public TipoOrigem As TiposDeOrigemCaixas
        Public OBS As String
        ''' <summary>0: lançamento sem ticket.</summary>
        Public TicketID As Integer
        Public EquipamentoID As Integer
        Public EstacaoID As Integer
        ''' <summary>0: o usuário da sessão.</summary>
        Public UsuarioID As Integer
    End Structure

    Public Function IncluirCaixa(ByVal Dados As stuCAIXA) As ResultadoGravacaoCaixas
        ' The user is resolved before anything else, so a call missing both user and station
        ' reports UsuarioNaoEncontrado. A zero Valor passes; only negatives fail, e.g. -5 gives
        ' ValorInvalido.
        If Dados.UsuarioID = 0 Then Dados.UsuarioID = minhaSESSAO.DadosUsuario.ID
        If Dados.UsuarioID = 0 Then Return ResultadoGravacaoCaixas.UsuarioNaoEncontrado
        If Dados.Valor < 0 Then Return ResultadoGravacaoCaixas.ValorInvalido
        ' The only station check is the sign; the station is not looked up.
        If Dados.EstacaoID <= 0 Then Return ResultadoGravacaoCaixas.EstacaoNaoEncontrada

        Dim db As IDBConnection = Galnelia.Comum.modPUBLICO.Cria_Database(minhaSESSAO)
        db.Inicia_Insert("lancamentos_caixas")
        ' An unset DataHora (the Date default) is stored as the current time.
        db.Insere_Campo("data_hora", If(Dados.DataHora = Nothing, Now, Dados.DataHora), TiposCampos.DataHora)
        db.Insere_Campo("valor", Dados.Valor, TiposCampos.Monetario)
        db.Insere_Campo("tipo_origem", CInt(Dados.TipoOrigem), TiposCampos.Inteiro)
        db.Insere_Campo("obs", Dados.OBS, TiposCampos.Texto)
        ' Zero or negative IDs become NULL. The left join in Lancamentos then yields a NULL
        ' cancelado, and Saldo counts the row.
        db.Insere_Campo("ticket_id", If(Dados.TicketID > 0, CObj(Dados.TicketID), DBNull.Value), TiposCampos.Inteiro)
        db.Insere_Campo("equipamento_id", If(Dados.EquipamentoID > 0, CObj(Dados.EquipamentoID), DBNull.Value), TiposCampos.Inteiro)
        db.Insere_Campo("estacao_id", Dados.EstacaoID, TiposCampos.Inteiro)
        db.Insere_Campo("usuario_id", Dados.UsuarioID, TiposCampos.Inteiro)
        db.Atualiza()
        Return ResultadoGravacaoCaixas.Sucesso
    End Function

    ''' <summary>Id da última abertura de caixa da estação; Integer.MinValue quando não há.</summary>
    Public Function RetornarIdUltimaAberturaCaixa(ByVal EstacaoID As Integer) As Integer
        Dim db As IDBConnection = Galnelia.Comum.modPUBLICO.Cria_Database(minhaSESSAO)
        ' The latest opening is the highest id, not the latest data_hora. With no match, max
        ' returns one NULL row, which the check below turns into Integer.MinValue.
        db.PreparaSelectComando("select max(id) from lancamentos_caixas where estacao_id = @estacao and tipo_origem = @abertura")
        db.Insere_Parametro("@estacao", EstacaoID, TiposCampos.Inteiro)
        db.Insere_Parametro("@abertura", CInt(TiposDeOrigemCaixas.ABERTURA_DE_CAIXA), TiposCampos.Inteiro)
        Using dt As DataTable = db.RetornaSelectComando()
            If dt.Rows.Count = 0 OrElse IsDBNull(dt.Rows(0)(0)) Then Return Integer.MinValue
            Return CInt(dt.Rows(0)(0))
        End Using
    End Function

    ''' <summary>Saldo desde a última abertura (o valor da abertura, mais entradas, menos saídas); 0 sem abertura.</summary>
    Public Function CalcularSaldoAtual(ByVal EstacaoID As Integer) As Double
        Dim abertura As Integer = RetornarIdUltimaAberturaCaixa(EstacaoID)
        If abertura = Integer.MinValue Then Return 0
        ' The filter uses >= so the opening row itself is included and its value starts the sum.
        ' Example: opening 100, entrada 20, cancelled ticket payment 15, saida 30 gives 100 + 20 -
        ' 30 = 90.
        Return Saldo(Lancamentos(EstacaoID, "lc.id >= @limite", abertura))
    End Function

    ''' <summary>Saldo da estação antes da data e hora, somando todos os lançamentos anteriores.</summary>
    Public Function RetornarSaldoInicialCaixa(ByVal EstacaoID As Integer, ByVal DataHora As Date) As Double
        ' Nothing resets at an opening here, so every earlier opening adds its value. Two openings
        ' of 100 before DataHora contribute 200.
        Return Saldo(Lancamentos(EstacaoID, "lc.data_hora < @limite", DataHora))
    End Function

    ''' <summary>
    ''' True sem abertura de caixa, ou quando o último lançamento depois dela é uma saída que
    ''' zerou o saldo (o fechamento retira o saldo todo).
    ''' </summary>
    Public Function CaixaEstaFechado(ByVal EstacaoID As Integer) As Boolean
        Dim abertura As Integer = RetornarIdUltimaAberturaCaixa(EstacaoID)
        If abertura = Integer.MinValue Then Return True
        Using dt As DataTable = Lancamentos(EstacaoID, "lc.id >= @limite", abertura)
            ' One row means only the opening exists, so the till is still open.
            If dt.Rows.Count < 2 Then Return False
            ' The last row follows the query's order by data_hora, then id. That can differ from
            ' the id order used to find the opening.
            Dim ultimo As TiposDeOrigemCaixas = CType(CInt(dt.Rows(dt.Rows.Count - 1)("tipo_origem")), TiposDeOrigemCaixas)
            ' Rounding to cents absorbs Double residue, e.g. 0.0000001 counts as zero. A negative
            ' balance also counts as closed.
            Return ultimo = TiposDeOrigemCaixas.SAIDA AndAlso Math.Round(Saldo(dt), 2) <= 0
        End Using
    End Function

    Private Function Lancamentos(ByVal EstacaoID As Integer, ByVal Condicao As String, ByVal Limite As Object) As DataTable
        Dim db As IDBConnection = Galnelia.Comum.modPUBLICO.Cria_Database(minhaSESSAO)
        db.PreparaSelectComando("select lc.tipo_origem, lc.valor, t.cancelado from lancamentos_caixas lc left join tickets t on t.id = lc.ticket_id " &
                                "where lc.estacao_id = @estacao and " & Condicao & " order by lc.data_hora, lc.id")
        db.Insere_Parametro("@estacao", EstacaoID, TiposCampos.Inteiro)
        db.Insere_Parametro("@limite", Limite)
        Return db.RetornaSelectComando()
    End Function

    ''' <summary>
    ''' Works only on the rows it is given, so the same sum serves both the since-opening and
    ''' before-date queries.
    ''' </summary>
    Private Shared Function Saldo(ByVal Tabela As DataTable) As Double
        Dim total As Double = 0
        For Each linha As DataRow In Tabela.Rows
            ' A NULL valor counts as 0.
            Dim valor As Double = If(IsDBNull(linha("valor")), 0, CDbl(linha("valor")))
            Select Case CType(CInt(linha("tipo_origem")), TiposDeOrigemCaixas)
                Case TiposDeOrigemCaixas.ABERTURA_DE_CAIXA, TiposDeOrigemCaixas.ENTRADA
                    total += valor
                Case TiposDeOrigemCaixas.ENTRADA_ESTACIONAMENTO
                    ' A NULL cancelado, from no ticket or an unmatched ticket_id, is treated as
                    ' not cancelled.
                    If IsDBNull(linha("cancelado")) OrElse Not CBool(linha("cancelado")) Then total += valor
                Case Else
                    total -= valor
            End Select
        Next
        Return total
    End Function

End Class
