Imports Galnelia.DBA

''' <summary>
''' Contas a receber das pessoas (tabela contas_receber): lançamento, quitação, multa e juros,
''' bloqueio de acesso por atraso, recibos e a geração das contas dos serviços contratados
''' (também pela tarefa agendada GERAR_CONTAS_RECEBER).
''' </summary>
Public Class ContasReceber

    ''' <summary>
    ''' Session used for every query, config read and write, translation and log entry. Its
    ''' DadosUsuario.ID must be non-zero for saves and deletes, and it is stamped as
    ''' alteracao_usu_id.
    ''' </summary>
    Private minhaSESSAO As Sessao
    ''' <summary>
    ''' Cleared at the start of the all-people GerarContas and set by CancelaGeracaoContas. It is
    ''' checked once per person, so a cancel takes effect only between people, never in the middle
    ''' of one person's services.
    ''' </summary>
    Private m_cancelarGeracao As Boolean

    ''' <summary>Andamento da geração de contas: total de pessoas e a atual.</summary>
    Public Event Progresso(ByVal Total As Integer, ByVal Passo As Integer)

    ''' <summary>
    ''' Keys for the session's LerConfig and SalvarConfig. The last-generation date is stored as
    ''' dd/MM/yyyy text and parsed back with that exact format in ChecaDataGeracaoContasReceber.
    ''' </summary>
    Private Const CONFIG_AVISO_MESES As String = "AvisoGerarContasMeses"
    Private Const CONFIG_AVISO_NAO_AVISAR As String = "AvisoGerarContasNaoAvisar"
    Private Const CONFIG_ULTIMA_GERACAO As String = "Data_Ult_Geracao_Contas_Receber"
    Private Const CONFIG_MESES_GERACAO As String = "GerarContasReceberMeses"

    Public Sub New(ByVal DLLSessao As Sessao)
        minhaSESSAO = DLLSessao
    End Sub

    ''' <summary>Sucesso e Gravado (0) são o sucesso.</summary>
    Public Enum ResultadoGravacaoContaReceber
        Sucesso = 0
        Gravado = 0
        CampoPessoaIDInvalido
        CampoVencimentoInvalido
        CampoValorInvalido
        CampoObservacaoInvalido
        UsuarioNaoLocalizado
        RegistroNaoLocalizado
    End Enum

    Public Enum ResultadoExclusaoContaReceber
        Excluido = 0
        RegistroNaoLocalizado
        UsuarioNaoLocalizado
        NaoExcluido
    End Enum

    ''' <summary>
    ''' ID is filled only by LocalizarContaReceber. Writes ignore it and use the xID parameter
    ''' instead.
    ''' </summary>
    Public Structure stuCONTA_RECEBER
        Public ID As Integer
        Public PessoaID As Integer
        ''' <summary>Serviço cobrado; 0 quando a conta é de produto.</summary>
        Public ServicoID As Integer
        ''' <summary>Produto vendido; 0 quando a conta é de serviço.</summary>
        Public ProdutoID As Integer
        Public Quantidade As Double
        Public ValorUnitario As Double
        Public Vencimento As Date
        Public Valor As Double
        Public Observacao As String
        Public BoletoID As Integer
        Public Quitado As Boolean
        ''' <summary>Calculado por CalcularMultaJuros; não é gravado.</summary>
        Public MultaJuros As Double
        Public ControleReg As ControleDeRegistro
    End Structure

    Public Structure stuCONFIG_AVISO_GERAR_CONTAS
        ''' <summary>Meses sem geração de contas até o aviso ao abrir o sistema.</summary>
        Public Meses As Byte
        Public NaoAvisar As Boolean
    End Structure

#Region "Cadastro"

    ''' <param name="GravarLog">False na geração em lote (parcelas, importação): sem linha de log por conta.</param>
    Public Function IncluirContaReceber(ByVal Dados As stuCONTA_RECEBER, ByVal GravarLog As Boolean) As ResultadoGravacaoContaReceber
        ' Validation happens before any connection, so a rejected record writes nothing. The log's
        ' ID comes from RetornaUltimoID right after the insert.
        Dim resultado As ResultadoGravacaoContaReceber = ChecaDados(Dados)
        If resultado <> ResultadoGravacaoContaReceber.Sucesso Then Return resultado

        Dim db As IDBConnection = Cria_Database(minhaSESSAO)
        db.Inicia_Insert("contas_receber")
        InsereCampos(db, Dados)
        ' The data column is written only here on insert, so AlterarContaReceber keeps the
        ' original creation date.
        db.Insere_Campo("data", Now.Date, TiposCampos.Data)
        db.Atualiza()
        If GravarLog Then GeraLog(minhaSESSAO, 319, "ID " & db.RetornaUltimoID("contas_receber").ToString)
        Return ResultadoGravacaoContaReceber.Sucesso
    End Function

    ''' <summary>
    ''' InsereCampos overwrites every column, including quitado and boleto_id. The stored quitado
    ''' therefore becomes whatever Dados.Quitado holds. Zero affected rows returns
    ''' RegistroNaoLocalizado without a log entry.
    ''' </summary>
    Public Function AlterarContaReceber(ByVal xID As Integer, ByVal Dados As stuCONTA_RECEBER) As ResultadoGravacaoContaReceber
        Dim resultado As ResultadoGravacaoContaReceber = ChecaDados(Dados)
        If resultado <> ResultadoGravacaoContaReceber.Sucesso Then Return resultado

        Dim db As IDBConnection = Cria_Database(minhaSESSAO)
        db.Inicia_Update("contas_receber")
        InsereCampos(db, Dados)
        db.Insere_Where("id", xID, TiposCampos.Inteiro)
        If db.Atualiza() = 0 Then Return ResultadoGravacaoContaReceber.RegistroNaoLocalizado
        GeraLog(minhaSESSAO, 320, "ID " & xID.ToString)
        Return ResultadoGravacaoContaReceber.Sucesso
    End Function

    ''' <summary>
    ''' Exclui a conta com seus pagamentos e cheques. Sem IgnorarPermissaoContaCorrente, um
    ''' usuário que não é administrador e tem conta corrente própria não exclui conta com
    ''' pagamentos em outra conta corrente (NaoExcluido).
    ''' </summary>
    Public Function ExcluirContaReceber(ByVal xID As Object, Optional ByVal IgnorarPermissaoContaCorrente As Boolean = False) As ResultadoExclusaoContaReceber
        ' CInt on the Object parameter throws when xID cannot be converted to an integer.
        Dim id As Integer = CInt(xID)
        If minhaSESSAO.DadosUsuario.ID = 0 Then Return ResultadoExclusaoContaReceber.UsuarioNaoLocalizado
        If Not FinExiste(minhaSESSAO, "select id from contas_receber where id = @id", "@id", id) Then Return ResultadoExclusaoContaReceber.RegistroNaoLocalizado

        Dim usuario As Usuarios.stuUSUARIOS = minhaSESSAO.DadosUsuario
        ' The permission check applies only to a non-administrator whose ContaCorrente is
        ' positive. In that case, any payment of this account recorded in a different conta
        ' corrente blocks the delete.
        If Not IgnorarPermissaoContaCorrente AndAlso Not usuario.Administrador AndAlso usuario.ContaCorrente > 0 AndAlso
           FinExiste(minhaSESSAO, "select id from contas_receber_pagtos where conta_receber_id = @id and conta_corrente_id <> @conta", "@id", id, "@conta", usuario.ContaCorrente) Then
            Return ResultadoExclusaoContaReceber.NaoExcluido
        End If

        Dim cheques As New Cheques(minhaSESSAO)
        ' Cheque IDs are read from contas_receber_pagtos before the payments are deleted, because
        ' afterwards that query would find no rows. The cheques are removed only after their
        ' payments are gone.
        Dim idsCheques As List(Of Integer) = RetornaIDsDosChequesDaConta(id)
        Call New ContasReceberPagamento(minhaSESSAO).ExcluiPagamentosPorContaReceber(id)
        For Each idCheque As Integer In idsCheques
            cheques.ExcluirCheque(idCheque)
        Next

        Dim db As IDBConnection = Cria_Database(minhaSESSAO)
        db.Inicia_Delete("contas_receber")
        db.Insere_Where("id", id, TiposCampos.Inteiro)
        ' The affected count is not checked here because the row's existence was confirmed earlier
        ' in the method.
        db.Atualiza()
        GeraLog(minhaSESSAO, 321, "ID " & id.ToString)
        Return ResultadoExclusaoContaReceber.Excluido
    End Function

    Public Function LocalizarContaReceber(ByVal xID As Integer, ByRef Dados As stuCONTA_RECEBER) As Boolean
        Using dt As DataTable = FinConsulta(minhaSESSAO, "select * from contas_receber where id = @id", "@id", xID)
            If dt.Rows.Count = 0 Then Return False
            Dim dr As DataRow = dt.Rows(0)
            Dados = New stuCONTA_RECEBER With {
                .ID = CInt(dr("id")),
                .PessoaID = FinInteiro(dr("pessoa_id")),
                .ServicoID = FinInteiro(dr("servico_id")),
                .ProdutoID = FinInteiro(dr("produto_id")),
                .Quantidade = FinDouble(dr("quantidade")),
                .ValorUnitario = FinDouble(dr("valor_unitario")),
                .Vencimento = FinData(dr("vencimento")),
                .Valor = FinDouble(dr("valor")),
                .Observacao = FinTexto(dr("observacao")),
                .BoletoID = FinInteiro(dr("boleto_id")),
                .Quitado = FinBooleano(dr("quitado")),
                .ControleReg = New ControleDeRegistro With {.AlteracaoIDUsuario = FinInteiro(dr("alteracao_usu_id")), .AlteracaoData = FinData(dr("alteracao_data"))}}
        End Using
        ' MultaJuros is never read from the table. It is computed after loading, against today's
        ' date, and changes from day to day for the same row.
        CalcularMultaJuros(Dados)
        Return True
    End Function

    Private Sub InsereCampos(ByVal db As IDBConnection, ByVal Dados As stuCONTA_RECEBER)
        db.Insere_Campo("pessoa_id", Dados.PessoaID, TiposCampos.Inteiro)
        db.Insere_Campo("servico_id", FinIdOuNulo(Dados.ServicoID), TiposCampos.Inteiro)
        db.Insere_Campo("produto_id", FinIdOuNulo(Dados.ProdutoID), TiposCampos.Inteiro)
        db.Insere_Campo("quantidade", Dados.Quantidade, TiposCampos.Decimal)
        db.Insere_Campo("valor_unitario", Dados.ValorUnitario, TiposCampos.Monetario)
        db.Insere_Campo("vencimento", Dados.Vencimento, TiposCampos.Data)
        ' Valor is rounded to two decimals before storing, so 10.456 is written as 10.46.
        db.Insere_Campo("valor", Math.Round(Dados.Valor, 2), TiposCampos.Monetario)
        db.Insere_Campo("observacao", Dados.Observacao, TiposCampos.Texto)
        db.Insere_Campo("boleto_id", FinIdOuNulo(Dados.BoletoID), TiposCampos.Inteiro)
        db.Insere_Campo("quitado", Dados.Quitado, TiposCampos.Logico)
        db.Insere_Campo("alteracao_usu_id", minhaSESSAO.DadosUsuario.ID, TiposCampos.Inteiro)
        db.Insere_Campo("alteracao_data", Now, TiposCampos.DataHora)
    End Sub

    Private Function ChecaDados(ByVal Dados As stuCONTA_RECEBER) As ResultadoGravacaoContaReceber
        If minhaSESSAO.DadosUsuario.ID = 0 Then Return ResultadoGravacaoContaReceber.UsuarioNaoLocalizado
        ' PessoaID must be positive and exist in pessoas. For 0 or less, OrElse skips the query.
        If Dados.PessoaID <= 0 OrElse Not FinExiste(minhaSESSAO, "select id from pessoas where id = @id", "@id", Dados.PessoaID) Then Return ResultadoGravacaoContaReceber.CampoPessoaIDInvalido
        If Not TestaPeriodoSmallDate(Dados.Vencimento) Then Return ResultadoGravacaoContaReceber.CampoVencimentoInvalido
        ' A value of zero is accepted; only negative values are rejected.
        If Dados.Valor < 0 Then Return ResultadoGravacaoContaReceber.CampoValorInvalido
        If Cria_Database(minhaSESSAO).AntiSQLIn(Dados.Observacao) Then Return ResultadoGravacaoContaReceber.CampoObservacaoInvalido
        Return ResultadoGravacaoContaReceber.Sucesso
    End Function

#End Region

#Region "Pagamento e quitação"

    ''' <summary>
    ''' Quitado is set directly, without consulting VerificaEstadoConta. MudaQuitacao does not check
    ''' the affected count, so the log is written even when no row has xID.
    ''' </summary>
    Public Sub QuitarConta(ByVal xID As Integer)
        MudaQuitacao(xID, True)
        GeraLog(minhaSESSAO, 322, "ID " & xID.ToString)
    End Sub

    Public Sub DesquitarConta(ByVal xID As Integer)
        MudaQuitacao(xID, False)
        GeraLog(minhaSESSAO, 323, "ID " & xID.ToString)
    End Sub

    Private Sub MudaQuitacao(ByVal xID As Integer, ByVal Quitado As Boolean)
        Dim db As IDBConnection = Cria_Database(minhaSESSAO)
        db.Inicia_Update("contas_receber")
        db.Insere_Campo("quitado", Quitado, TiposCampos.Logico)
        db.Insere_Campo("alteracao_usu_id", minhaSESSAO.DadosUsuario.ID, TiposCampos.Inteiro)
        db.Insere_Campo("alteracao_data", Now, TiposCampos.DataHora)
        db.Insere_Where("id", xID, TiposCampos.Inteiro)
        db.Atualiza()
    End Sub

    ''' <summary>True quando os pagamentos da conta somam ao menos o seu valor.</summary>
    Public Function VerificaEstadoConta(ByVal xID As Integer) As Boolean
        ' The subquery sums the payments of the account. With no payments pago is null, and the
        ' method returns False even for a zero-value account. Example: valor 100 with payments of
        ' 60 and 40 gives 100 >= 100, which is True.
        Using dt As DataTable = FinConsulta(minhaSESSAO, "select cr.valor, (select sum(p.pagto_valor) from contas_receber_pagtos p where p.conta_receber_id = cr.id) as pago from contas_receber cr where cr.id = @id", "@id", xID)
            If dt.Rows.Count = 0 OrElse IsDBNull(dt.Rows(0)("pago")) Then Return False
            Return FinDouble(dt.Rows(0)("pago")) >= FinDouble(dt.Rows(0)("valor"))
        End Using
    End Function

    Public Function RetornaIDsDosChequesDaConta(ByVal xID As Integer) As List(Of Integer)
        Using dt As DataTable = FinConsulta(minhaSESSAO, "select cheque_id from contas_receber_pagtos where conta_receber_id = @id and cheque_id is not null", "@id", xID)
            ' Distinct keeps a cheque that paid several instalments of this account from being
            ' listed, and so deleted, more than once.
            Return dt.Rows.Cast(Of DataRow).Select(Function(linha) CInt(linha("cheque_id"))).Distinct.ToList
        End Using
    End Function

    ''' <summary>
    ''' Multa e juros da conta em atraso, pelo serviço cobrado (CobrarMultaJuros): passados os dias
    ''' de ToleranciaMulta, multa de Multa % do valor mais juros de Juros % ao mês, proporcionais
    ''' aos dias de atraso. Conta quitada, de produto ou em dia fica com 0.
    ''' </summary>
    Public Sub CalcularMultaJuros(ByRef Dados As stuCONTA_RECEBER)
        Dados.MultaJuros = 0
        ' Nothing for a Date is its default value, so a row without a due date gets no charge.
        ' Product accounts have ServicoID 0 and are skipped as well.
        If Dados.Quitado OrElse Dados.ServicoID <= 0 OrElse Dados.Vencimento = Nothing Then Exit Sub
        Dim servico As New Servicos.stuSERVICO
        If Not New Servicos(minhaSESSAO).LocalizarServico(Dados.ServicoID, servico) OrElse Not servico.CobrarMultaJuros Then Exit Sub
        ' The delay counts whole calendar days, ignoring the time of day.
        Dim diasAtraso As Integer = CInt((Now.Date - Dados.Vencimento.Date).TotalDays)
        If diasAtraso <= 0 OrElse diasAtraso <= servico.ToleranciaMulta Then Exit Sub
        ' Multa % applies once, and Juros % per 30 days is prorated per day of delay. Example:
        ' valor 100, Multa 2, Juros 1, 15 days late, tolerance 5. That gives 2 + 100 × 1 / 100 /
        ' 30 × 15 = 2 + 0.5, so 2.50.
        Dados.MultaJuros = Math.Round(Dados.Valor * servico.Multa / 100 + Dados.Valor * servico.Juros / 100 / 30 * diasAtraso, 2)
    End Sub

#End Region

#Region "Situação financeira"

    ''' <summary>
    ''' False quando a pessoa tem conta em aberto vencida há mais dias que a tolerância de um
    ''' serviço ou produto que bloqueia o acesso (valores especiais da pessoa valem no lugar dos
    ''' do serviço).
    ''' </summary>
    Public Function ConsultarAcesso(ByVal PessoaID As Integer) As Boolean
        ' Special values from pessoas_servicos replace both the flag and the tolerance when
        ' usa_valores_especiais is set. Otherwise the service's value wins over the product's
        ' through coalesce. Only unpaid rows already past due are returned.
        Dim sql As String = "select cr.vencimento, " &
            "case when ps.usa_valores_especiais then ps.bloquear_acesso else coalesce(s.bloquear_acesso, p.bloquear_acesso) end as bloquear_acesso, " &
            "case when ps.usa_valores_especiais then ps.bloquear_tolerancia else coalesce(s.bloquear_tolerancia, p.bloquear_tolerancia) end as bloquear_tolerancia " &
            "from contas_receber cr " &
            "left join servicos s on s.id = cr.servico_id " &
            "left join produtos p on p.id = cr.produto_id " &
            "left join pessoas_servicos ps on ps.servico_id = cr.servico_id and ps.pessoa_id = cr.pessoa_id " &
            "where cr.pessoa_id = @pessoa_id and cr.quitado = @quitado and cr.vencimento < @hoje"
        Using dt As DataTable = FinConsulta(minhaSESSAO, sql, "@pessoa_id", PessoaID, "@quitado", False, "@hoje", Now.Date)
            For Each linha As DataRow In dt.Rows
                ' The first blocking row decides the result. Example: due on the 1st with
                ' tolerance 5 gives the 6th. That is below the 7th, so access is blocked on the
                ' 7th but still allowed on the 6th.
                If FinBooleano(linha("bloquear_acesso")) AndAlso FinData(linha("vencimento")).AddDays(FinInteiro(linha("bloquear_tolerancia"))) < Now.Date Then Return False
            Next
        End Using
        Return True
    End Function

    ''' <summary>
    ''' Tira da tabela as pessoas (id na coluna ColunaPessoaID) bloqueadas pelo financeiro, com
    ''' ManterLiberados; sem ele, tira as liberadas.
    ''' </summary>
    Public Sub RemoverPessoasDataTableSituacaoFinanceira(ByVal Tabela As DataTable, ByVal ManterLiberados As Boolean, ByVal ColunaPessoaID As String)
        ' The loop walks backwards so RemoveAt does not shift rows that are still to be visited.
        ' Each row runs its own ConsultarAcesso query.
        For i As Integer = Tabela.Rows.Count - 1 To 0 Step -1
            Dim liberado As Boolean = ConsultarAcesso(FinInteiro(Tabela.Rows(i)(ColunaPessoaID)))
            If liberado <> ManterLiberados Then Tabela.Rows.RemoveAt(i)
        Next
    End Sub

#End Region

#Region "Recibos"

    ''' <summary>
    ''' Número sequencial do recibo da conta; a conta sem número recebe o seguinte ao maior já
    ''' dado.
    ''' </summary>
    Public Function RetornarNumeroSequencialRecibo(ByVal ContaReceberID As Integer) As Integer
        Using dt As DataTable = FinConsulta(minhaSESSAO, "select numero_recibo from contas_receber where id = @id", "@id", ContaReceberID)
            ' An account that already has a number keeps it, so reprinting a receipt repeats the
            ' same number.
            If dt.Rows.Count > 0 AndAlso FinInteiro(dt.Rows(0)("numero_recibo")) > 0 Then Return FinInteiro(dt.Rows(0)("numero_recibo"))
        End Using
        ' The new number is one more than what RetornaUltimoID returns for numero_recibo. It is
        ' saved on the row at once, so later calls for this account return it.
        Dim proximo As Integer = Cria_Database(minhaSESSAO).RetornaUltimoID("contas_receber", "numero_recibo") + 1
        AtualizarNumeroRecibo(ContaReceberID, proximo)
        Return proximo
    End Function

    Public Sub AtualizarNumeroRecibo(ByVal ContaReceberID As Integer, ByVal NumeroRecibo As Integer)
        Dim db As IDBConnection = Cria_Database(minhaSESSAO)
        db.Inicia_Update("contas_receber")
        db.Insere_Campo("numero_recibo", NumeroRecibo, TiposCampos.Inteiro)
        db.Insere_Where("id", ContaReceberID, TiposCampos.Inteiro)
        db.Atualiza()
    End Sub

#End Region

#Region "Geração das contas dos serviços"

    ''' <summary>
    ''' Gera as contas de todas as pessoas com serviços, no período da configuração
    ''' GerarContasReceberMeses (vazia: mês corrente; N: este mês e os seguintes, N meses), e
    ''' grava a data da geração. False quando houve erro.
    ''' </summary>
    Public Function GerarContas() As Boolean
        ' The flag is reset here, so a cancel requested before this call has no effect.
        m_cancelarGeracao = False
        Try
            Dim pessoas As List(Of Integer)
            ' All person IDs are loaded into a list before any generation starts.
            Using dt As DataTable = Cria_Database(minhaSESSAO).RetornaTabela("select distinct pessoa_id from pessoas_servicos order by pessoa_id")
                pessoas = dt.Rows.Cast(Of DataRow).Select(Function(linha) CInt(linha("pessoa_id"))).ToList
            End Using
            For i As Integer = 0 To pessoas.Count - 1
                ' Cancelling returns True without saving the generation date or writing the log.
                ' The warning in ChecaDataGeracaoContasReceber therefore still counts from the
                ' previous full run.
                If m_cancelarGeracao Then Return True
                ' Progresso gets the total and a 1-based step, raised before each person is
                ' processed.
                RaiseEvent Progresso(pessoas.Count, i + 1)
                GeraContasPessoa(pessoas(i))
            Next
            ' The date is saved only after every person has been processed, in the dd/MM/yyyy
            ' format the warning check expects.
            minhaSESSAO.SalvarConfig(CONFIG_ULTIMA_GERACAO, Now.ToString("dd/MM/yyyy"))
            GeraLog(minhaSESSAO, 324)
            Return True
        Catch ex As Exception
            ' An exception stops the run at the current person. Accounts already inserted for
            ' earlier people stay in the table, and the date is not saved.
            GravaErro(minhaSESSAO, ex)
            Return False
        End Try
    End Function

    ''' <summary>Gera as contas dos serviços de uma pessoa, no mesmo período.</summary>
    Public Function GerarContas(ByVal PessoaID As Integer) As Boolean
        Try
            GeraContasPessoa(PessoaID)
            Return True
        Catch ex As Exception
            GravaErro(minhaSESSAO, ex)
            Return False
        End Try
    End Function

    Public Sub CancelaGeracaoContas()
        m_cancelarGeracao = True
    End Sub

    ''' <summary>
    ''' Serviço gerado ao incluir: uma só conta, com vencimento no início do serviço. Periódico:
    ''' uma conta por mês do período a cada Intervalo meses desde o início, no dia do vencimento
    ''' (dias ignorados levam ao dia seguinte, ou ao anterior com IgnorarAntes). Meses que já têm
    ''' conta do serviço não ganham outra. Manual: nada.
    ''' </summary>
    Private Sub GeraContasPessoa(ByVal PessoaID As Integer)
        Dim objServicos As New Servicos(minhaSESSAO)
        Dim objPessoasServicos As New PessoasServicos(minhaSESSAO)
        ' Val of an empty or non-numeric setting is 0, which Math.Max raises to 1, meaning only
        ' the current month. A setting of "3" covers this month and the next two.
        Dim meses As Integer = Math.Max(1, CInt(Val(minhaSESSAO.LerConfig(CONFIG_MESES_GERACAO))))
        ' The period always starts on the first day of the current month, even when run late in
        ' the month.
        Dim inicioPeriodo As New Date(Now.Year, Now.Month, 1)

        For Each servicoID As Integer In objPessoasServicos.RetornaServicosPessoa(PessoaID)
            Dim servico As New Servicos.stuSERVICO
            Dim ligacao As New PessoasServicos.stuPESSOAS_SERVICOS
            ' A service or person link that cannot be loaded is skipped, and the remaining
            ' services are still processed.
            If Not objServicos.LocalizarServico(servicoID, servico) OrElse Not objPessoasServicos.LocalizaPessoasServico(servicoID, PessoaID, ligacao) Then Continue For

            ' The amount is price minus discount, both from the link when UsaValoresEspeciais is
            ' set, otherwise both from the service. Example: 120 − 20 = 100. A negative result is
            ' stored as 0 by IncluiContaGerada.
            Dim valor As Double = If(ligacao.UsaValoresEspeciais, ligacao.Valor, servico.Valor) - If(ligacao.UsaValoresEspeciais, ligacao.Desconto, servico.Desconto)
            ' The link's due day is used only when special values are on and it is positive;
            ' otherwise the service's day applies.
            Dim diaVencimento As Integer = If(ligacao.UsaValoresEspeciais AndAlso ligacao.DiaVencimento > 0, ligacao.DiaVencimento, servico.DiaVencimento)

            Select Case servico.Geracao
                Case Servicos.TipoGeracao.AoIncluir
                    ' This kind of service gets at most one account per person, ever, whatever the
                    ' period. Its due date is the link's start date, without the ignored-day
                    ' adjustment.
                    If Not FinExiste(minhaSESSAO, "select id from contas_receber where pessoa_id = @pessoa_id and servico_id = @servico_id", "@pessoa_id", PessoaID, "@servico_id", servicoID) Then
                        IncluiContaGerada(PessoaID, servicoID, ligacao.DataInicio, valor)
                    End If
                Case Servicos.TipoGeracao.Periodica
                    ' Example: service started 10 March with Intervalo 3, run in June with a
                    ' 4-month period. June is 3 months after March, a multiple of 3, so it is
                    ' billed. July (4) and August (5) are skipped. September (6) is billed.
                    Dim inicioServico As New Date(ligacao.DataInicio.Year, ligacao.DataInicio.Month, 1)
                    For m As Integer = 0 To meses - 1
                        Dim mes As Date = inicioPeriodo.AddMonths(m)
                        If mes < inicioServico Then Continue For
                        Dim mesesDesdeInicio As Integer = (mes.Year - inicioServico.Year) * 12 + mes.Month - inicioServico.Month
                        ' An Intervalo of 0 is treated as 1, meaning every month.
                        If mesesDesdeInicio Mod Math.Max(1, CInt(servico.Intervalo)) <> 0 Then Continue For
                        ' Any account of this person and service due within the month blocks a new
                        ' one, so running generation again does not duplicate months.
                        If FinExiste(minhaSESSAO, "select id from contas_receber where pessoa_id = @pessoa_id and servico_id = @servico_id and vencimento >= @inicio and vencimento < @fim",
                                  "@pessoa_id", PessoaID, "@servico_id", servicoID, "@inicio", mes, "@fim", mes.AddMonths(1)) Then Continue For
                        ' The due day is clamped to the month. Day 31 in a 28-day February becomes
                        ' the 28th, and day 0 becomes the 1st.
                        Dim vencimento As New Date(mes.Year, mes.Month, Math.Min(Math.Max(diaVencimento, 1), Date.DaysInMonth(mes.Year, mes.Month)))
                        IncluiContaGerada(PessoaID, servicoID, AjustaDiaIgnorado(vencimento, servico), valor)
                    Next
            End Select
        Next
    End Sub

    Private Sub IncluiContaGerada(ByVal PessoaID As Integer, ByVal ServicoID As Integer, ByVal Vencimento As Date, ByVal Valor As Double)
        ' Generated accounts go through the same ChecaDados validation, without a log line each.
        ' The stored value is never below 0.
        IncluirContaReceber(New stuCONTA_RECEBER With {.PessoaID = PessoaID, .ServicoID = ServicoID, .Vencimento = Vencimento, .Valor = Math.Max(Valor, 0), .Observacao = ""}, False)
    End Sub

    Private Function AjustaDiaIgnorado(ByVal Data As Date, ByVal Servico As Servicos.stuSERVICO) As Date
        ' Ignored days move the date forward one day at a time, or backward when IgnorarAntes is
        ' set.
        Dim passo As Integer = If(Servico.IgnorarAntes, -1, 1)
        ' At most 31 days are tried. If every one is ignored, the date 31 steps away is returned
        ' unchecked.
        For tentativa As Integer = 1 To 31
            Dim ignorar As Boolean
            Select Case Data.DayOfWeek
                Case DayOfWeek.Monday : ignorar = Servico.IgnorarSeg
                Case DayOfWeek.Tuesday : ignorar = Servico.IgnorarTer
                Case DayOfWeek.Wednesday : ignorar = Servico.IgnorarQua
                Case DayOfWeek.Thursday : ignorar = Servico.IgnorarQui
                Case DayOfWeek.Friday : ignorar = Servico.IgnorarSex
                Case DayOfWeek.Saturday : ignorar = Servico.IgnorarSab
                Case Else : ignorar = Servico.IgnorarDom
            End Select
            ' The holiday table is queried only when the weekday itself is not ignored and
            ' IgnorarFer is set.
            If Not ignorar AndAlso Servico.IgnorarFer Then ignorar = FinExiste(minhaSESSAO, "select id from feriados where data = @data", "@data", Data.Date)
            If Not ignorar Then Return Data
            Data = Data.AddDays(passo)
        Next
        Return Data
    End Function

#End Region

#Region "Aviso de geração"

    ''' <summary>Texto do problema, ou "" quando gravou.</summary>
    Public Function SalvarConfigsAvisoGerar(ByVal Dados As stuCONFIG_AVISO_GERAR_CONTAS) As String
        ' A month count of 0 is accepted only when NaoAvisar is set. The text is returned
        ' translated through the session.
        If Not Dados.NaoAvisar AndAlso Dados.Meses < 1 Then Return minhaSESSAO.TraduzPalavra("Preencha a quantidade de meses corretamente")
        minhaSESSAO.SalvarConfig(CONFIG_AVISO_MESES, Dados.Meses.ToString)
        minhaSESSAO.SalvarConfig(CONFIG_AVISO_NAO_AVISAR, Dados.NaoAvisar.ToString)
        Return ""
    End Function

    ''' <summary>Sem configuração: avisar depois de 1 mês.</summary>
    Public Function CarregaConfigsAvisoGerar() As stuCONFIG_AVISO_GERAR_CONTAS
        Dim meses As Byte
        ' A missing, non-numeric or out-of-range value, such as 300, fails the Byte parse and
        ' falls back to 1.
        If Not Byte.TryParse(minhaSESSAO.LerConfig(CONFIG_AVISO_MESES), meses) Then meses = 1
        ' Equals("True") matches the Boolean.ToString written by SalvarConfigsAvisoGerar. Any
        ' other text means the warning stays on.
        Return New stuCONFIG_AVISO_GERAR_CONTAS With {.Meses = meses, .NaoAvisar = minhaSESSAO.LerConfig(CONFIG_AVISO_NAO_AVISAR).Equals("True")}
    End Function

    ''' <summary>
    ''' True quando o aviso de gerar contas deve aparecer: há pessoas com serviços e as contas
    ''' nunca foram geradas, ou a última geração foi há Meses meses ou mais (contados por mês).
    ''' </summary>
    Public Function ChecaDataGeracaoContasReceber() As Boolean
        Dim config As stuCONFIG_AVISO_GERAR_CONTAS = CarregaConfigsAvisoGerar()
        If config.NaoAvisar Then Return False
        ' With no rows in pessoas_servicos there is nothing to generate, so no warning is shown.
        If Not Cria_Database(minhaSESSAO).TemRegistros("select pessoa_id from pessoas_servicos", 1) Then Return False
        Dim ultima As Date
        ' A date that was never saved, or cannot be parsed, counts as never generated and always
        ' triggers the warning.
        If Not Date.TryParseExact(minhaSESSAO.LerConfig(CONFIG_ULTIMA_GERACAO), "dd/MM/yyyy", Globalization.CultureInfo.InvariantCulture, Globalization.DateTimeStyles.None, ultima) Then Return True
        ' Months are counted by calendar month only. A last run on 31/01 and today 01/02 give 1.
        Dim mesesSemGerar As Integer = (Now.Year - ultima.Year) * 12 + Now.Month - ultima.Month
        ' A stored Meses of 0 is treated as 1.
        Return mesesSemGerar >= Math.Max(1, CInt(config.Meses))
    End Function

#End Region

End Class
