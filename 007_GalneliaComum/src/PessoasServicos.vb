Imports Galnelia.DBA

''' <summary>
''' Serviços contratados por cada pessoa (tabela pessoas_servicos), com os valores especiais que
''' valem para ela no lugar dos do serviço.
''' </summary>
Public Class PessoasServicos

    Private minhaSESSAO As Sessao

    Public Sub New(ByVal DLLSessao As Sessao)
        minhaSESSAO = DLLSessao
    End Sub

    ''' <summary>
    ''' Sucesso is the only success value. Most of the other values come from ChecaDados.
    ''' PessoaServicoJaExiste comes only from IncluirPessoaServico, and PessoaServicoNaoEncontrado
    ''' also comes from AlteraPessoaServico when no row is updated.
    ''' </summary>
    Public Enum ResultadoGravacaoPessoasServicos
        Sucesso = 0
        PessoaNaoEncontrada
        PessoaServicoNaoEncontrado
        PessoaServicoJaExiste
        DataInicioPreenchaCorretamente
        DiaVencimentoPreenchaCorretamente
        ValorPositivo
        DescontoPositivo
        UsuarioNãoEncontrado
    End Enum

    ''' <summary>
    ''' Sucesso is returned even when the person had no services to delete; only a missing person
    ''' gives PessoaNaoEncontrada.
    ''' </summary>
    Public Enum ResultadoExclusaoPessoasServicos
        Sucesso = 0
        PessoaNaoEncontrada
    End Enum

    Public Structure stuPESSOAS_SERVICOS
        Public PessoaID As Integer
        Public ServicoID As Integer
        Public DataInicio As Date
        Public UsaValoresEspeciais As Boolean
        Public Valor As Double
        Public Desconto As Double
        ''' <summary>
        ''' DiaVencimento and BloquearTolerancia are Byte here but are written as Integer by
        ''' InsereCampos. LocalizaPessoasServico narrows them back with CByte, which raises an
        ''' OverflowException for stored values outside 0 to 255.
        ''' </summary>
        Public DiaVencimento As Byte
        Public BloquearAcesso As Boolean
        Public BloquearTolerancia As Byte
    End Structure

    ''' <summary>
    ''' The steps run in order: validate, refuse a pair that already exists, insert, then log. The
    ''' duplicate check passes a throwaway structure to LocalizaPessoasServico because only its
    ''' Boolean result is used.
    ''' </summary>
    Public Function IncluirPessoaServico(ByVal Dados As stuPESSOAS_SERVICOS) As ResultadoGravacaoPessoasServicos
        Dim resultado As ResultadoGravacaoPessoasServicos = ChecaDados(Dados)
        If resultado <> ResultadoGravacaoPessoasServicos.Sucesso Then Return resultado
        If LocalizaPessoasServico(Dados.ServicoID, Dados.PessoaID, New stuPESSOAS_SERVICOS) Then Return ResultadoGravacaoPessoasServicos.PessoaServicoJaExiste

        Dim db As IDBConnection = Cria_Database(minhaSESSAO)
        db.Inicia_Insert("pessoas_servicos")
        db.Insere_Campo("pessoa_id", Dados.PessoaID, TiposCampos.Inteiro)
        db.Insere_Campo("servico_id", Dados.ServicoID, TiposCampos.Inteiro)
        InsereCampos(db, Dados)
        db.Atualiza()
        GeraLog(minhaSESSAO, 316, "Pessoa " & Dados.PessoaID.ToString & " Serviço " & Dados.ServicoID.ToString)
        Return ResultadoGravacaoPessoasServicos.Sucesso
    End Function

    ''' <summary>
    ''' The key parameters overwrite the ids in Dados before validation, so ChecaDados checks the
    ''' pair being updated, not whatever ids the caller left in Dados. The log is written only after
    ''' at least one row changed.
    ''' </summary>
    Public Function AlteraPessoaServico(ByVal PessoaID As Integer, ByVal ServicoID As Integer, ByVal Dados As stuPESSOAS_SERVICOS) As ResultadoGravacaoPessoasServicos
        Dados.PessoaID = PessoaID
        Dados.ServicoID = ServicoID
        Dim resultado As ResultadoGravacaoPessoasServicos = ChecaDados(Dados)
        If resultado <> ResultadoGravacaoPessoasServicos.Sucesso Then Return resultado

        Dim db As IDBConnection = Cria_Database(minhaSESSAO)
        db.Inicia_Update("pessoas_servicos")
        InsereCampos(db, Dados)
        db.Insere_Where("pessoa_id", PessoaID, TiposCampos.Inteiro)
        db.Insere_Where("servico_id", ServicoID, TiposCampos.Inteiro)
        If db.Atualiza() = 0 Then Return ResultadoGravacaoPessoasServicos.PessoaServicoNaoEncontrado
        GeraLog(minhaSESSAO, 317, "Pessoa " & PessoaID.ToString & " Serviço " & ServicoID.ToString)
        Return ResultadoGravacaoPessoasServicos.Sucesso
    End Function

    ''' <summary>Tira todos os serviços da pessoa (a tela grava a lista inteira de novo).</summary>
    Public Function ExcluirPessoaServico(ByVal PessoaID As Integer) As ResultadoExclusaoPessoasServicos
        ' All of the person's services are removed in one delete. The log entry is written only
        ' when at least one row was actually deleted.
        If Not FinExiste(minhaSESSAO, "select id from pessoas where id = @id", "@id", PessoaID) Then Return ResultadoExclusaoPessoasServicos.PessoaNaoEncontrada
        Dim db As IDBConnection = Cria_Database(minhaSESSAO)
        db.Inicia_Delete("pessoas_servicos")
        db.Insere_Where("pessoa_id", PessoaID, TiposCampos.Inteiro)
        If db.Atualiza() > 0 Then GeraLog(minhaSESSAO, 318, "Pessoa " & PessoaID.ToString)
        Return ResultadoExclusaoPessoasServicos.Sucesso
    End Function

    ''' <summary>
    ''' The arguments are in the order service, then person. Dados is replaced by a new structure
    ''' only when a row exists; on False the caller's value is left as it was.
    ''' </summary>
    Public Function LocalizaPessoasServico(ByVal ServicoID As Integer, ByVal PessoaID As Integer, ByRef Dados As stuPESSOAS_SERVICOS) As Boolean
        Using dt As DataTable = FinConsulta(minhaSESSAO, "select * from pessoas_servicos where servico_id = @servico_id and pessoa_id = @pessoa_id",
                                         "@servico_id", ServicoID, "@pessoa_id", PessoaID)
            If dt.Rows.Count = 0 Then Return False
            Dim dr As DataRow = dt.Rows(0)
            Dados = New stuPESSOAS_SERVICOS With {
                .PessoaID = PessoaID,
                .ServicoID = ServicoID,
                .DataInicio = FinData(dr("data_inicio")),
                .UsaValoresEspeciais = FinBooleano(dr("usa_valores_especiais")),
                .Valor = FinDouble(dr("valor")),
                .Desconto = FinDouble(dr("desconto")),
                .DiaVencimento = CByte(FinInteiro(dr("dia_vencimento"))),
                .BloquearAcesso = FinBooleano(dr("bloquear_acesso")),
                .BloquearTolerancia = CByte(FinInteiro(dr("bloquear_tolerancia")))}
            Return True
        End Using
    End Function

    ''' <summary>Ids dos serviços da pessoa.</summary>
    Public Function RetornaServicosPessoa(ByVal PessoaID As Integer) As Integer()
        Using dt As DataTable = FinConsulta(minhaSESSAO, "select servico_id from pessoas_servicos where pessoa_id = @pessoa_id order by servico_id", "@pessoa_id", PessoaID)
            ' This returns an empty array when the person has no services, and the ids come back
            ' in ascending order because of the query's order by.
            Return dt.Rows.Cast(Of DataRow).Select(Function(linha) CInt(linha("servico_id"))).ToArray
        End Using
    End Function

    ''' <summary>
    ''' Insert and update share this method, so both write the same seven columns. The callers add
    ''' the key columns themselves: as fields for an insert, as where conditions for an update.
    ''' </summary>
    Private Sub InsereCampos(ByVal db As IDBConnection, ByVal Dados As stuPESSOAS_SERVICOS)
        db.Insere_Campo("data_inicio", Dados.DataInicio, TiposCampos.Data)
        db.Insere_Campo("usa_valores_especiais", Dados.UsaValoresEspeciais, TiposCampos.Logico)
        db.Insere_Campo("valor", Dados.Valor, TiposCampos.Monetario)
        db.Insere_Campo("desconto", Dados.Desconto, TiposCampos.Monetario)
        db.Insere_Campo("dia_vencimento", CInt(Dados.DiaVencimento), TiposCampos.Inteiro)
        db.Insere_Campo("bloquear_acesso", Dados.BloquearAcesso, TiposCampos.Logico)
        db.Insere_Campo("bloquear_tolerancia", CInt(Dados.BloquearTolerancia), TiposCampos.Inteiro)
    End Sub

    ''' <summary>
    ''' O dia de vencimento só é exigido (1 a 31) quando o serviço não é gerado ao incluir.
    ''' </summary>
    Private Function ChecaDados(ByVal Dados As stuPESSOAS_SERVICOS) As ResultadoGravacaoPessoasServicos
        ' The checks run in a fixed order and the first failure is returned: user, person,
        ' service, date, due day, value, discount. For example, an empty date combined with a
        ' negative value returns DataInicioPreenchaCorretamente.
        If minhaSESSAO.DadosUsuario.ID = 0 Then Return ResultadoGravacaoPessoasServicos.UsuarioNãoEncontrado
        If Not FinExiste(minhaSESSAO, "select id from pessoas where id = @id", "@id", Dados.PessoaID) Then Return ResultadoGravacaoPessoasServicos.PessoaNaoEncontrada
        Dim servico As New Servicos.stuSERVICO
        ' An unknown service is reported as PessoaServicoNaoEncontrado, the same value
        ' AlteraPessoaServico returns when no row is updated.
        If Not New Servicos(minhaSESSAO).LocalizarServico(Dados.ServicoID, servico) Then Return ResultadoGravacaoPessoasServicos.PessoaServicoNaoEncontrado
        ' Nothing compares equal to Date's default value, so an unfilled date fails here. The year
        ' test also rejects any date before 1901.
        If Dados.DataInicio = Nothing OrElse Dados.DataInicio.Year < 1901 Then Return ResultadoGravacaoPessoasServicos.DataInicioPreenchaCorretamente
        ' For a service of type AoIncluir, any day passes, including 0. For any other service, 0
        ' or 32 fails and 15 passes.
        If servico.Geracao <> Servicos.TipoGeracao.AoIncluir AndAlso (Dados.DiaVencimento < 1 OrElse Dados.DiaVencimento > 31) Then Return ResultadoGravacaoPessoasServicos.DiaVencimentoPreenchaCorretamente
        If Dados.Valor < 0 Then Return ResultadoGravacaoPessoasServicos.ValorPositivo
        If Dados.Desconto < 0 Then Return ResultadoGravacaoPessoasServicos.DescontoPositivo
        Return ResultadoGravacaoPessoasServicos.Sucesso
    End Function

End Class
