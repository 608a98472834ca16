Imports Galnelia.DBA

''' <summary>
''' Serviços cobrados das pessoas (tabela servicos): valor, forma de geração das contas a
''' receber, vencimento, bloqueio de acesso por atraso e multa / juros.
''' </summary>
Public Class Servicos

    ''' <summary>
    ''' Session that every method goes through to check cadastro restrictions, read the logged
    ''' user's ID, open the database and write logs.
    ''' </summary>
    Private minhaSESSAO As Sessao

    ''' <summary>
    ''' The session is kept for the object's whole life; nothing in the class works without it.
    ''' </summary>
    Public Sub New(ByVal DLLSessao As Sessao)
        minhaSESSAO = DLLSessao
    End Sub

    ''' <summary>
    ''' Periodica: uma conta a cada Intervalo meses, no DiaVencimento. Manual: só lançada à mão.
    ''' AoIncluir (Automatico): uma conta ao ligar o serviço à pessoa, sem dia de vencimento.
    ''' </summary>
    Public Enum TipoGeracao As Byte
        ''' <summary>
        ''' Periodica is 0, which is the default of a new stuSERVICO, so a structure left unset is
        ''' validated as periodic and needs DiaVencimento 1–31 and Intervalo of at least 1.
        ''' </summary>
        Periodica = 0
        Manual = 1
        ''' <summary>
        ''' AoIncluir and Automatico share the value 2, so both are stored as 2 in the geracao
        ''' column and read back as the same member.
        ''' </summary>
        AoIncluir = 2
        Automatico = 2
    End Enum

    ''' <summary>
    ''' Gravação results from IncluirServico and AlterarServico; apart from EstruturaIncorreta, each
    ''' non-Sucesso value comes from the first failing check in ChecaDados.
    ''' </summary>
    Public Enum ResultadoGravacaoServico
        Sucesso = 0
        CodigoNaoPreenchido
        CaracteresInvalidos
        CadastroDuplicado
        ValorNegativo
        ValorDescontoNegativo
        MultaNegativa
        JurosNegativa
        ToleranciaMultaNegativa
        TipoServicoInvalido
        DiaVencimentoInvalido
        IntervaloInvalido
        ''' <summary>
        ''' Returned by AlterarServico when the update touches no row, meaning no service has the
        ''' given ID.
        ''' </summary>
        EstruturaIncorreta
        UsuarioNaoEncontrado
    End Enum

    Public Enum ResultadoExclusaoServico
        Sucesso = 0
        ''' <summary>
        ''' PossuiLancamento means the service is linked in pessoas_servicos, and
        ''' PossuiLancamentoReceber means contas_receber rows point to it.
        ''' </summary>
        PossuiLancamento
        PossuiLancamentoReceber
        RegistroNaoEncontrado
        UsuarioNaoEncontrado
    End Enum

    ''' <summary>
    ''' Saved by InsereCampos and filled by Localiza, which use the same columns so a saved service
    ''' reads back unchanged.
    ''' </summary>
    Public Structure stuSERVICO
        Public ID As Integer
        Public Descricao As String
        Public TipoServicoID As Integer
        Public InstrutorID As Integer
        Public Valor As Double
        Public Desconto As Double
        Public Geracao As TipoGeracao
        Public DiaVencimento As Byte
        ''' <summary>Meses entre as contas de um serviço periódico.</summary>
        Public Intervalo As Byte
        ''' <summary>
        ''' The eight Ignorar flags are stored as one text column of eight "0"/"1" characters in the
        ''' order Seg, Ter, Qua, Qui, Sex, Sab, Dom, Fer; for example, only Sab and Dom set gives
        ''' "00000110".
        ''' </summary>
        Public IgnorarSeg As Boolean
        Public IgnorarTer As Boolean
        Public IgnorarQua As Boolean
        Public IgnorarQui As Boolean
        Public IgnorarSex As Boolean
        Public IgnorarSab As Boolean
        Public IgnorarDom As Boolean
        Public IgnorarFer As Boolean
        ''' <summary>Vencimento num dia ignorado passa para o dia útil anterior (senão, o seguinte).</summary>
        Public IgnorarAntes As Boolean
        Public BloquearAcesso As Boolean
        ''' <summary>Dias de atraso tolerados antes do bloqueio.</summary>
        Public BloquearTolerancia As Byte
        Public CobrarMultaJuros As Boolean
        ''' <summary>Multa em % do valor, cobrada uma vez.</summary>
        Public Multa As Double
        ''' <summary>Juros em % ao mês, proporcionais aos dias de atraso.</summary>
        Public Juros As Double
        ''' <summary>Dias de atraso sem multa e juros.</summary>
        Public ToleranciaMulta As Integer
        ''' <summary>
        ''' Only Localiza fills this; on save the creation or alteration user and date come from the
        ''' session and Now instead.
        ''' </summary>
        Public ControleReg As ControleDeRegistro
    End Structure

    ''' <summary>
    ''' Dados is passed by value, but ChecaDados takes it by reference and cleans Descricao in this
    ''' local copy, so the insert and the RetornaID lookup use the same cleaned text.
    ''' </summary>
    Public Function IncluirServico(ByVal Dados As stuSERVICO) As ResultadoGravacaoServico
        If New RestricoesCadastros(minhaSESSAO).VerificaRestricaoCadastro(minhaSESSAO.DadosUsuario.ID, RestricoesCadastros.TiposTelasCadastro.Servicos, RestricoesCadastros.TiposAcao.Incluir) Then Return ResultadoGravacaoServico.Sucesso

        ' An ID of 0 excludes no row, so any existing service with the same description counts as
        ' a duplicate.
        Dim resultado As ResultadoGravacaoServico = ChecaDados(Dados, 0)
        If resultado <> ResultadoGravacaoServico.Sucesso Then Return resultado

        Dim db As IDBConnection = Cria_Database(minhaSESSAO)
        db.Inicia_Insert("servicos")
        InsereCampos(db, Dados)
        db.Insere_Campo("criacao_usu_id", minhaSESSAO.DadosUsuario.ID, TiposCampos.Inteiro)
        db.Insere_Campo("criacao_data", Now, TiposCampos.DataHora)
        db.Atualiza()
        ' After the insert the new ID is found by description, which ChecaDados has just made
        ' unique, and it is written to log code 313.
        GeraLog(minhaSESSAO, 313, "ID " & RetornaID(Dados.Descricao).ToString)
        Return ResultadoGravacaoServico.Sucesso
    End Function

    ''' <summary>
    ''' xID is passed to ChecaDados so the service being edited may keep its own description without
    ''' being reported as duplicate.
    ''' </summary>
    Public Function AlterarServico(ByVal xID As Integer, ByVal Dados As stuSERVICO) As ResultadoGravacaoServico
        If New RestricoesCadastros(minhaSESSAO).VerificaRestricaoCadastro(minhaSESSAO.DadosUsuario.ID, RestricoesCadastros.TiposTelasCadastro.Servicos, RestricoesCadastros.TiposAcao.Alterar) Then Return ResultadoGravacaoServico.Sucesso

        Dim resultado As ResultadoGravacaoServico = ChecaDados(Dados, xID)
        If resultado <> ResultadoGravacaoServico.Sucesso Then Return resultado

        Dim db As IDBConnection = Cria_Database(minhaSESSAO)
        db.Inicia_Update("servicos")
        InsereCampos(db, Dados)
        db.Insere_Campo("alteracao_usu_id", minhaSESSAO.DadosUsuario.ID, TiposCampos.Inteiro)
        db.Insere_Campo("alteracao_data", Now, TiposCampos.DataHora)
        db.Insere_Where("id", xID, TiposCampos.Inteiro)
        ' No row changed means no service has xID, and then nothing is logged.
        If db.Atualiza() = 0 Then Return ResultadoGravacaoServico.EstruturaIncorreta
        GeraLog(minhaSESSAO, 314, "ID " & xID.ToString)
        Return ResultadoGravacaoServico.Sucesso
    End Function

    ''' <summary>Recusa o serviço ligado a pessoas ou com contas a receber.</summary>
    Public Function ExcluirServico(ByVal xID As Integer) As ResultadoExclusaoServico
        ' The checks run in a fixed order: restriction, logged user, links in pessoas_servicos,
        ' then contas_receber; only if all pass is the row deleted and log 315 written.
        If New RestricoesCadastros(minhaSESSAO).VerificaRestricaoCadastro(minhaSESSAO.DadosUsuario.ID, RestricoesCadastros.TiposTelasCadastro.Servicos, RestricoesCadastros.TiposAcao.Excluir) Then Return ResultadoExclusaoServico.Sucesso
        If minhaSESSAO.DadosUsuario.ID = 0 Then Return ResultadoExclusaoServico.UsuarioNaoEncontrado
        If FinExiste(minhaSESSAO, "select servico_id from pessoas_servicos where servico_id = @id", "@id", xID) Then Return ResultadoExclusaoServico.PossuiLancamento
        If FinExiste(minhaSESSAO, "select id from contas_receber where servico_id = @id", "@id", xID) Then Return ResultadoExclusaoServico.PossuiLancamentoReceber

        Dim db As IDBConnection = Cria_Database(minhaSESSAO)
        db.Inicia_Delete("servicos")
        db.Insere_Where("id", xID, TiposCampos.Inteiro)
        If db.Atualiza() = 0 Then Return ResultadoExclusaoServico.RegistroNaoEncontrado
        GeraLog(minhaSESSAO, 315, "ID " & xID.ToString)
        Return ResultadoExclusaoServico.Sucesso
    End Function

    ''' <summary>
    ''' Returns False and leaves Dados as it was when no service has the ID.
    ''' </summary>
    Public Function LocalizarServico(ByVal xID As Integer, ByRef Dados As stuSERVICO) As Boolean
        Return Localiza("select * from servicos where id = @chave", xID, Dados)
    End Function

    ''' <summary>Localiza pela descrição.</summary>
    Public Function LocalizarServico(ByVal Descricao As String, ByRef Dados As stuSERVICO) As Boolean
        ' The description is cleaned with FinLimpa as ChecaDados does before saving, so the text
        ' entered matches the stored one.
        Return Localiza("select * from servicos where descricao = @chave", FinLimpa(Descricao), Dados)
    End Function

    ''' <summary>Id do serviço com a descrição; 0 quando não existe.</summary>
    Public Function RetornaID(ByVal Descricao As String) As Integer
        ' Returns 0 when no row matches; because descriptions are kept unique, at most one row is
        ' expected.
        Using dt As DataTable = FinConsulta(minhaSESSAO, "select id from servicos where descricao = @descricao", "@descricao", FinLimpa(Descricao))
            If dt.Rows.Count = 0 Then Return 0
            Return CInt(dt.Rows(0)("id"))
        End Using
    End Function

    Private Function Localiza(ByVal Sql As String, ByVal Chave As Object, ByRef Dados As stuSERVICO) As Boolean
        Using dt As DataTable = FinConsulta(minhaSESSAO, Sql, "@chave", Chave)
            If dt.Rows.Count = 0 Then Return False
            Dim dr As DataRow = dt.Rows(0)
            ' Padding to eight characters with "0" turns a shorter or empty stored value into
            ' false flags; for example, "11" becomes "11000000", which sets only Seg and Ter.
            Dim ignorar As String = FinTexto(dr("ignorar_dias")).PadRight(8, "0"c)
            ' The CByte conversions need stored values from 0 to 255; otherwise they raise
            ' OverflowException.
            Dados = New stuSERVICO With {
                .ID = CInt(dr("id")),
                .Descricao = FinTexto(dr("descricao")),
                .TipoServicoID = FinInteiro(dr("tipo_servico_id")),
                .InstrutorID = FinInteiro(dr("instrutor_id")),
                .Valor = FinDouble(dr("valor")),
                .Desconto = FinDouble(dr("desconto")),
                .Geracao = CType(FinInteiro(dr("geracao")), TipoGeracao),
                .DiaVencimento = CByte(FinInteiro(dr("dia_vencimento"))),
                .Intervalo = CByte(FinInteiro(dr("intervalo"))),
                .IgnorarSeg = ignorar(0) = "1"c, .IgnorarTer = ignorar(1) = "1"c, .IgnorarQua = ignorar(2) = "1"c,
                .IgnorarQui = ignorar(3) = "1"c, .IgnorarSex = ignorar(4) = "1"c, .IgnorarSab = ignorar(5) = "1"c,
                .IgnorarDom = ignorar(6) = "1"c, .IgnorarFer = ignorar(7) = "1"c,
                .IgnorarAntes = FinBooleano(dr("ignorar_antes")),
                .BloquearAcesso = FinBooleano(dr("bloquear_acesso")),
                .BloquearTolerancia = CByte(FinInteiro(dr("bloquear_tolerancia"))),
                .CobrarMultaJuros = FinBooleano(dr("cobrar_multa_juros")),
                .Multa = FinDouble(dr("multa")),
                .Juros = FinDouble(dr("juros")),
                .ToleranciaMulta = FinInteiro(dr("tolerancia_multa")),
                .ControleReg = New ControleDeRegistro With {
                    .CriacaoIDUsuario = FinInteiro(dr("criacao_usu_id")), .CriacaoData = FinData(dr("criacao_data")),
                    .AlteracaoIDUsuario = FinInteiro(dr("alteracao_usu_id")), .AlteracaoData = FinData(dr("alteracao_data"))}}
            Return True
        End Using
    End Function

    ''' <summary>
    ''' Used by both the insert and the update, so the two always write the same set of columns; the
    ''' caller adds the audit fields and the Where clause.
    ''' </summary>
    Private Sub InsereCampos(ByVal db As IDBConnection, ByVal Dados As stuSERVICO)
        ' Each flag becomes "1" or "0" in a fixed order that Localiza reads back by position.
        Dim ignorar As String = String.Concat({Dados.IgnorarSeg, Dados.IgnorarTer, Dados.IgnorarQua, Dados.IgnorarQui,
                                                Dados.IgnorarSex, Dados.IgnorarSab, Dados.IgnorarDom, Dados.IgnorarFer}.Select(Function(b) If(b, "1", "0")))
        db.Insere_Campo("descricao", Dados.Descricao, TiposCampos.Texto)
        db.Insere_Campo("tipo_servico_id", Dados.TipoServicoID, TiposCampos.Inteiro)
        db.Insere_Campo("instrutor_id", FinIdOuNulo(Dados.InstrutorID), TiposCampos.Inteiro)
        db.Insere_Campo("valor", Dados.Valor, TiposCampos.Monetario)
        db.Insere_Campo("desconto", Dados.Desconto, TiposCampos.Monetario)
        db.Insere_Campo("geracao", CInt(Dados.Geracao), TiposCampos.Inteiro)
        db.Insere_Campo("dia_vencimento", CInt(Dados.DiaVencimento), TiposCampos.Inteiro)
        db.Insere_Campo("intervalo", CInt(Dados.Intervalo), TiposCampos.Inteiro)
        db.Insere_Campo("ignorar_dias", ignorar, TiposCampos.Texto)
        db.Insere_Campo("ignorar_antes", Dados.IgnorarAntes, TiposCampos.Logico)
        db.Insere_Campo("bloquear_acesso", Dados.BloquearAcesso, TiposCampos.Logico)
        db.Insere_Campo("bloquear_tolerancia", CInt(Dados.BloquearTolerancia), TiposCampos.Inteiro)
        db.Insere_Campo("cobrar_multa_juros", Dados.CobrarMultaJuros, TiposCampos.Logico)
        db.Insere_Campo("multa", Dados.Multa, TiposCampos.Monetario)
        db.Insere_Campo("juros", Dados.Juros, TiposCampos.Monetario)
        db.Insere_Campo("tolerancia_multa", Dados.ToleranciaMulta, TiposCampos.Inteiro)
    End Sub

    ''' <summary>
    ''' Cleans Descricao in the caller's copy, then returns the first failing rule, so only one
    ''' problem is reported at a time.
    ''' </summary>
    Private Function ChecaDados(ByRef Dados As stuSERVICO, ByVal xID As Integer) As ResultadoGravacaoServico
        Dados.Descricao = FinLimpa(Dados.Descricao)
        If Dados.Descricao.Length = 0 Then Return ResultadoGravacaoServico.CodigoNaoPreenchido
        ' A description that AntiSQLIn flags is rejected before any query uses it.
        If Cria_Database(minhaSESSAO).AntiSQLIn(Dados.Descricao) Then Return ResultadoGravacaoServico.CaracteresInvalidos
        If Dados.Valor < 0 Then Return ResultadoGravacaoServico.ValorNegativo
        If Dados.Desconto < 0 Then Return ResultadoGravacaoServico.ValorDescontoNegativo
        If Dados.Multa < 0 Then Return ResultadoGravacaoServico.MultaNegativa
        If Dados.Juros < 0 Then Return ResultadoGravacaoServico.JurosNegativa
        If Dados.ToleranciaMulta < 0 Then Return ResultadoGravacaoServico.ToleranciaMultaNegativa
        ' TipoServicoID must match an existing row in tipos_servicos, so 0 or an unknown ID gives
        ' TipoServicoInvalido.
        If Not FinExiste(minhaSESSAO, "select id from tipos_servicos where id = @id", "@id", Dados.TipoServicoID) Then Return ResultadoGravacaoServico.TipoServicoInvalido
        ' Only periodic services have their day and interval checked; Manual and AoIncluir keep
        ' whatever values they carry.
        If Dados.Geracao = TipoGeracao.Periodica Then
            If Dados.DiaVencimento < 1 OrElse Dados.DiaVencimento > 31 Then Return ResultadoGravacaoServico.DiaVencimentoInvalido
            If Dados.Intervalo < 1 Then Return ResultadoGravacaoServico.IntervaloInvalido
        End If
        ' The logged-user check comes after the field checks, so UsuarioNaoEncontrado appears only
        ' when the data itself is valid.
        If minhaSESSAO.DadosUsuario.ID = 0 Then Return ResultadoGravacaoServico.UsuarioNaoEncontrado
        ' Looks for another service with the same cleaned description, excluding xID (0 on
        ' inclusion, which excludes nothing).
        If FinExiste(minhaSESSAO, "select id from servicos where descricao = @descricao and id <> @id", "@descricao", Dados.Descricao, "@id", xID) Then Return ResultadoGravacaoServico.CadastroDuplicado
        Return ResultadoGravacaoServico.Sucesso
    End Function

End Class
