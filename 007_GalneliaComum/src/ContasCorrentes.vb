Imports Galnelia.DBA

''' <summary>
''' Contas correntes da empresa (tabela contas_correntes): recebem os pagamentos das contas a
''' receber, pagam as contas a pagar e, com GeraBoletos, são a conta cedente dos boletos.
''' </summary>
Public Class ContasCorrentes

    ''' <summary>
    ''' Session shared by every method: it supplies the current user for the restriction and user
    ''' checks, the connection for each Cria_Database call and the target for GeraLog.
    ''' </summary>
    Private minhaSESSAO As Sessao

    Public Sub New(ByVal DLLSessao As Sessao)
        minhaSESSAO = DLLSessao
    End Sub

    ''' <summary>Concluido (0) é o sucesso.</summary>
    Public Enum ResultadoGravacaoContaCorrente
        Concluido = 0
        ''' <summary>
        ''' Members after Concluido are numbered in declaration order, so inserting one in the
        ''' middle changes the numeric value of every member below it for any caller that stores or
        ''' compares the numbers.
        ''' </summary>
        SemDescricao
        CaracteresInvalidos
        DescricaoJaCadastrada
        AgenciaCaracteresInvalidos
        NumeroContaCorrenteCaracteresInvalidos
        SemAgencia
        SemDigitoAgencia
        SemDigitoAgenciaInvalido
        SemNumeroContaCorrente
        SemDigitoContaCorrente
        SemDigitoContaCorrenteInvalido
        SemCodigoCedente
        SemCodigoCedenteInvalido
        SemDigitoCodigoCedente
        SemDigitoCodigoCedenteInvalido
        SemNumeroConvenio
        SemNumeroConvenioInvalido
        SemCarteira
        SemCarteiraInvalido
        SemVariacaoCarteira
        SemVariacaoCarteiraInvalido
        SemInstrucao
        SemInstrucaoInvalido
        SemLayoutBoleto
        SemLayoutBoletoInvalido
        RegistroNaoEncontrado
        UsuarioNaoEncontrado
    End Enum

    Public Enum ResultadoExclusaoContaCorrente
        ''' <summary>
        ''' ExcluirContaCorrente checks the restriction, the user and the dependent tables in a
        ''' fixed order and returns the first result that applies, so only one reason is reported
        ''' even when several hold.
        ''' </summary>
        Concluido = 0
        ContaUtilizadaPeloSistema
        ExistemContasAPagarAssociadas
        ExistemContasAReceberAssociadas
        ExistemUsuariosAssociados
        RegistroNaoEncontrado
        UsuariosNaoEncontrado
    End Enum

    ''' <summary>
    ''' LocalizarContaCorrente fills every field from one row; InsereCampos writes every field
    ''' except ID, which comes from the database on insert and from Insere_Where on update.
    ''' </summary>
    Public Structure stuCONTA_CORRENTE
        Public ID As Integer
        Public Descricao As String
        Public BancoID As Integer
        Public Agencia As String
        Public AgenciaDigito As String
        Public NumeroContaCorrente As String
        Public ContaCorrenteDigito As String
        ''' <summary>Nothing: sem data.</summary>
        Public DataAbertura As Date
        Public SaldoInicial As Double
        Public GeraBoletos As Boolean
        Public CodCedente As String
        Public CodCedenteDigito As String
        Public NumeroConvenio As String
        Public Carteira As String
        Public VariacaoCarteira As String
        Public Modalidade As String
        Public Instrucoes As String
        ''' <summary>Nome do layout de boletos (boletos_layouts.nome).</summary>
        Public LayoutBoleto As String
    End Structure

    ''' <summary>
    ''' When VerificaRestricaoCadastro returns True, the method returns Concluido at once, without
    ''' validating, writing or logging anything.
    ''' </summary>
    Public Function IncluirContaCorrente(ByVal Dados As stuCONTA_CORRENTE) As ResultadoGravacaoContaCorrente
        If New RestricoesCadastros(minhaSESSAO).VerificaRestricaoCadastro(minhaSESSAO.DadosUsuario.ID, RestricoesCadastros.TiposTelasCadastro.ContasCorrentes, RestricoesCadastros.TiposAcao.Incluir) Then Return ResultadoGravacaoContaCorrente.Concluido

        ' ChecaDados takes Dados ByRef and cleans its text fields, so InsereCampos writes the
        ' cleaned values; xID 0 makes the duplicate test count every row whose id is not 0.
        Dim resultado As ResultadoGravacaoContaCorrente = ChecaDados(Dados, 0)
        If resultado <> ResultadoGravacaoContaCorrente.Concluido Then Return resultado

        Dim db As IDBConnection = Cria_Database(minhaSESSAO)
        db.Inicia_Insert("contas_correntes")
        InsereCampos(db, Dados)
        db.Atualiza()
        ' The log reads the new id back by description, which works because ChecaDados refuses a
        ' description already used by another row; the cleaned description is used, as FinLimpa is
        ' applied again inside RetornaID.
        GeraLog(minhaSESSAO, 304, "ID " & RetornaID(Dados.Descricao).ToString)
        Return ResultadoGravacaoContaCorrente.Concluido
    End Function

    Public Function AlterarContaCorrente(ByVal xID As Integer, ByVal Dados As stuCONTA_CORRENTE) As ResultadoGravacaoContaCorrente
        If New RestricoesCadastros(minhaSESSAO).VerificaRestricaoCadastro(minhaSESSAO.DadosUsuario.ID, RestricoesCadastros.TiposTelasCadastro.ContasCorrentes, RestricoesCadastros.TiposAcao.Alterar) Then Return ResultadoGravacaoContaCorrente.Concluido

        ' Passing the edited id keeps the row itself out of the duplicate-description test, so
        ' saving without changing the description still passes.
        Dim resultado As ResultadoGravacaoContaCorrente = ChecaDados(Dados, xID)
        If resultado <> ResultadoGravacaoContaCorrente.Concluido Then Return resultado

        Dim db As IDBConnection = Cria_Database(minhaSESSAO)
        db.Inicia_Update("contas_correntes")
        InsereCampos(db, Dados)
        db.Insere_Where("id", xID, TiposCampos.Inteiro)
        ' Atualiza gives the number of rows affected; 0 means no row has this id, and in that case
        ' nothing is logged.
        If db.Atualiza() = 0 Then Return ResultadoGravacaoContaCorrente.RegistroNaoEncontrado
        GeraLog(minhaSESSAO, 305, "ID " & xID.ToString)
        Return ResultadoGravacaoContaCorrente.Concluido
    End Function

    ''' <summary>
    ''' Recusa a conta que tem boletos gerados, contas a pagar, pagamentos de contas a receber ou
    ''' usuários ligados a ela.
    ''' </summary>
    Public Function ExcluirContaCorrente(ByVal xID As Integer) As ResultadoExclusaoContaCorrente
        If New RestricoesCadastros(minhaSESSAO).VerificaRestricaoCadastro(minhaSESSAO.DadosUsuario.ID, RestricoesCadastros.TiposTelasCadastro.ContasCorrentes, RestricoesCadastros.TiposAcao.Excluir) Then Return ResultadoExclusaoContaCorrente.Concluido
        ' A user id of 0 stops the deletion before any dependent table is queried.
        If minhaSESSAO.DadosUsuario.ID = 0 Then Return ResultadoExclusaoContaCorrente.UsuariosNaoEncontrado

        ' Each query runs separately and the first match wins; an account with both boletos and
        ' contas a pagar reports ContaUtilizadaPeloSistema, because boletos is checked first.
        If FinExiste(minhaSESSAO, "select id from boletos where conta_corrente_id = @id", "@id", xID) Then Return ResultadoExclusaoContaCorrente.ContaUtilizadaPeloSistema
        If FinExiste(minhaSESSAO, "select id from contas_pagar where conta_corrente_id = @id", "@id", xID) Then Return ResultadoExclusaoContaCorrente.ExistemContasAPagarAssociadas
        If FinExiste(minhaSESSAO, "select id from contas_receber_pagtos where conta_corrente_id = @id", "@id", xID) Then Return ResultadoExclusaoContaCorrente.ExistemContasAReceberAssociadas
        If FinExiste(minhaSESSAO, "select id from usuarios where conta_corrente_id = @id", "@id", xID) Then Return ResultadoExclusaoContaCorrente.ExistemUsuariosAssociados

        Dim db As IDBConnection = Cria_Database(minhaSESSAO)
        db.Inicia_Delete("contas_correntes")
        db.Insere_Where("id", xID, TiposCampos.Inteiro)
        ' Reaching here means no dependent rows were found; a 0 count means the id did not exist,
        ' for example when the row was already deleted.
        If db.Atualiza() = 0 Then Return ResultadoExclusaoContaCorrente.RegistroNaoEncontrado
        GeraLog(minhaSESSAO, 306, "ID " & xID.ToString)
        Return ResultadoExclusaoContaCorrente.Concluido
    End Function

    ''' <summary>
    ''' Dados is assigned only when a row is found; on False the caller's value is left as it was.
    ''' </summary>
    Public Function LocalizarContaCorrente(ByVal xID As Integer, ByRef Dados As stuCONTA_CORRENTE) As Boolean
        Using dt As DataTable = FinConsulta(minhaSESSAO, "select * from contas_correntes where id = @id", "@id", xID)
            If dt.Rows.Count = 0 Then Return False
            Dim dr As DataRow = dt.Rows(0)
            ' id is converted with CInt directly, while every other column goes through a Fin
            ' helper matching its field type.
            Dados = New stuCONTA_CORRENTE With {
                .ID = CInt(dr("id")),
                .Descricao = FinTexto(dr("descricao")),
                .BancoID = FinInteiro(dr("banco_id")),
                .Agencia = FinTexto(dr("agencia")),
                .AgenciaDigito = FinTexto(dr("agencia_digito")),
                .NumeroContaCorrente = FinTexto(dr("n_conta_corrente")),
                .ContaCorrenteDigito = FinTexto(dr("conta_corrente_digito")),
                .DataAbertura = FinData(dr("data_abertura")),
                .SaldoInicial = FinDouble(dr("saldo_inicial")),
                .GeraBoletos = FinBooleano(dr("gera_boletos")),
                .CodCedente = FinTexto(dr("cod_cedente")),
                .CodCedenteDigito = FinTexto(dr("cod_cedente_digito")),
                .NumeroConvenio = FinTexto(dr("numero_convenio")),
                .Carteira = FinTexto(dr("carteira")),
                .VariacaoCarteira = FinTexto(dr("variacao_carteira")),
                .Modalidade = FinTexto(dr("modalidade")),
                .Instrucoes = FinTexto(dr("instrucoes")),
                .LayoutBoleto = FinTexto(dr("layout_boleto"))}
            Return True
        End Using
    End Function

    ''' <summary>Id da conta com a descrição; 0 quando não existe.</summary>
    Public Function RetornaID(ByVal Descricao As String) As Integer
        ' The description is cleaned with FinLimpa before the lookup, so it matches what
        ' ChecaDados stored; with duplicate descriptions the first returned row would be used.
        Using dt As DataTable = FinConsulta(minhaSESSAO, "select id from contas_correntes where descricao = @descricao", "@descricao", FinLimpa(Descricao))
            If dt.Rows.Count = 0 Then Return 0
            Return CInt(dt.Rows(0)("id"))
        End Using
    End Function

    Public Function RetornaDescricao(ByVal xID As Integer) As String
        Using dt As DataTable = FinConsulta(minhaSESSAO, "select descricao from contas_correntes where id = @id", "@id", xID)
            ' A missing id gives an empty string, the same value as a row whose description
            ' converts to empty.
            If dt.Rows.Count = 0 Then Return ""
            Return FinTexto(dt.Rows(0)("descricao"))
        End Using
    End Function

    Public Function RetornaSaldoInicial(ByVal xID As Integer) As Double
        Using dt As DataTable = FinConsulta(minhaSESSAO, "select saldo_inicial from contas_correntes where id = @id", "@id", xID)
            ' A missing id gives 0, which cannot be told apart from an account whose initial
            ' balance is 0.
            If dt.Rows.Count = 0 Then Return 0
            Return FinDouble(dt.Rows(0)("saldo_inicial"))
        End Using
    End Function

    ''' <summary>
    ''' Same field list for insert and update, so a new column only has to be added here and in
    ''' LocalizarContaCorrente.
    ''' </summary>
    Private Sub InsereCampos(ByVal db As IDBConnection, ByVal Dados As stuCONTA_CORRENTE)
        db.Insere_Campo("descricao", Dados.Descricao, TiposCampos.Texto)
        db.Insere_Campo("banco_id", FinIdOuNulo(Dados.BancoID), TiposCampos.Inteiro)
        db.Insere_Campo("agencia", Dados.Agencia, TiposCampos.Texto)
        db.Insere_Campo("agencia_digito", Dados.AgenciaDigito, TiposCampos.Texto)
        db.Insere_Campo("n_conta_corrente", Dados.NumeroContaCorrente, TiposCampos.Texto)
        db.Insere_Campo("conta_corrente_digito", Dados.ContaCorrenteDigito, TiposCampos.Texto)
        db.Insere_Campo("data_abertura", FinDataOuNulo(Dados.DataAbertura), TiposCampos.Data)
        db.Insere_Campo("saldo_inicial", Dados.SaldoInicial, TiposCampos.Monetario)
        db.Insere_Campo("gera_boletos", Dados.GeraBoletos, TiposCampos.Logico)
        db.Insere_Campo("cod_cedente", Dados.CodCedente, TiposCampos.Texto)
        db.Insere_Campo("cod_cedente_digito", Dados.CodCedenteDigito, TiposCampos.Texto)
        db.Insere_Campo("numero_convenio", Dados.NumeroConvenio, TiposCampos.Texto)
        db.Insere_Campo("carteira", Dados.Carteira, TiposCampos.Texto)
        db.Insere_Campo("variacao_carteira", Dados.VariacaoCarteira, TiposCampos.Texto)
        db.Insere_Campo("modalidade", Dados.Modalidade, TiposCampos.Texto)
        db.Insere_Campo("instrucoes", Dados.Instrucoes, TiposCampos.Texto)
        ' An empty layout is written as DBNull instead of an empty string; the Length read
        ' requires LayoutBoleto to be non-Nothing, as it is after ChecaDados runs without error.
        db.Insere_Campo("layout_boleto", If(Dados.LayoutBoleto.Length = 0, DBNull.Value, CObj(Dados.LayoutBoleto)), TiposCampos.Texto)
    End Sub

    ''' <summary>
    ''' A descrição é obrigatória. Para gerar boletos, agência, conta, código cedente, carteira e
    ''' um layout de boletos cadastrado também o são.
    ''' </summary>
    Private Function ChecaDados(ByRef Dados As stuCONTA_CORRENTE, ByVal xID As Integer) As ResultadoGravacaoContaCorrente
        ' Cleaning comes before any check and is written back through ByRef, so the validation,
        ' the duplicate lookup and the later write all see the same values.
        With Dados
            .Descricao = FinLimpa(.Descricao) : .Agencia = FinLimpa(.Agencia) : .AgenciaDigito = FinLimpa(.AgenciaDigito)
            .NumeroContaCorrente = FinLimpa(.NumeroContaCorrente) : .ContaCorrenteDigito = FinLimpa(.ContaCorrenteDigito)
            .CodCedente = FinLimpa(.CodCedente) : .CodCedenteDigito = FinLimpa(.CodCedenteDigito) : .NumeroConvenio = FinLimpa(.NumeroConvenio)
            .Carteira = FinLimpa(.Carteira) : .VariacaoCarteira = FinLimpa(.VariacaoCarteira) : .Modalidade = FinLimpa(.Modalidade)
            .Instrucoes = FinLimpa(.Instrucoes) : .LayoutBoleto = FinLimpa(.LayoutBoleto)
        End With

        Dim db As IDBConnection = Cria_Database(minhaSESSAO)
        ' Checks run top to bottom and the first failure is returned: an empty description wins
        ' over every other problem, and each AntiSQLIn test reports the result named for its
        ' field, such as SemDigitoAgenciaInvalido for AgenciaDigito.
        If Dados.Descricao.Length = 0 Then Return ResultadoGravacaoContaCorrente.SemDescricao
        If db.AntiSQLIn(Dados.Descricao) Then Return ResultadoGravacaoContaCorrente.CaracteresInvalidos
        If db.AntiSQLIn(Dados.Agencia) Then Return ResultadoGravacaoContaCorrente.AgenciaCaracteresInvalidos
        If db.AntiSQLIn(Dados.NumeroContaCorrente) Then Return ResultadoGravacaoContaCorrente.NumeroContaCorrenteCaracteresInvalidos
        If db.AntiSQLIn(Dados.AgenciaDigito) Then Return ResultadoGravacaoContaCorrente.SemDigitoAgenciaInvalido
        If db.AntiSQLIn(Dados.ContaCorrenteDigito) Then Return ResultadoGravacaoContaCorrente.SemDigitoContaCorrenteInvalido
        If db.AntiSQLIn(Dados.CodCedente) Then Return ResultadoGravacaoContaCorrente.SemCodigoCedenteInvalido
        If db.AntiSQLIn(Dados.CodCedenteDigito) Then Return ResultadoGravacaoContaCorrente.SemDigitoCodigoCedenteInvalido
        If db.AntiSQLIn(Dados.NumeroConvenio) Then Return ResultadoGravacaoContaCorrente.SemNumeroConvenioInvalido
        If db.AntiSQLIn(Dados.Carteira) Then Return ResultadoGravacaoContaCorrente.SemCarteiraInvalido
        If db.AntiSQLIn(Dados.VariacaoCarteira) Then Return ResultadoGravacaoContaCorrente.SemVariacaoCarteiraInvalido
        If db.AntiSQLIn(Dados.Instrucoes) Then Return ResultadoGravacaoContaCorrente.SemInstrucaoInvalido
        If db.AntiSQLIn(Dados.LayoutBoleto) Then Return ResultadoGravacaoContaCorrente.SemLayoutBoletoInvalido

        ' Only agency, account number, código cedente, carteira and layout become required when
        ' GeraBoletos is True; the digits, convênio, variação, modalidade and instruções may stay
        ' empty either way.
        If Dados.GeraBoletos Then
            If Dados.Agencia.Length = 0 Then Return ResultadoGravacaoContaCorrente.SemAgencia
            If Dados.NumeroContaCorrente.Length = 0 Then Return ResultadoGravacaoContaCorrente.SemNumeroContaCorrente
            If Dados.CodCedente.Length = 0 Then Return ResultadoGravacaoContaCorrente.SemCodigoCedente
            If Dados.Carteira.Length = 0 Then Return ResultadoGravacaoContaCorrente.SemCarteira
            If Dados.LayoutBoleto.Length = 0 Then Return ResultadoGravacaoContaCorrente.SemLayoutBoleto
            ' Runs only with a non-empty name, since the line above already returned for an empty
            ' one; a name absent from boletos_layouts gives SemLayoutBoletoInvalido.
            If Not FinExiste(minhaSESSAO, "select id from boletos_layouts where nome = @nome", "@nome", Dados.LayoutBoleto) Then Return ResultadoGravacaoContaCorrente.SemLayoutBoletoInvalido
        End If

        ' The user check comes after the field checks, so a missing user is reported only once the
        ' data itself has passed.
        If minhaSESSAO.DadosUsuario.ID = 0 Then Return ResultadoGravacaoContaCorrente.UsuarioNaoEncontrado
        ' Example: altering id 7 to "Caixa" passes when only row 7 has that description; including
        ' "Caixa" with xID 0 fails as soon as any row with a non-zero id has it.
        If FinExiste(minhaSESSAO, "select id from contas_correntes where descricao = @descricao and id <> @id", "@descricao", Dados.Descricao, "@id", xID) Then Return ResultadoGravacaoContaCorrente.DescricaoJaCadastrada
        Return ResultadoGravacaoContaCorrente.Concluido
    End Function

End Class
