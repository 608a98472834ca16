Imports Galnelia.DBA

''' <summary>
''' Contas a pagar (tabela contas_pagar) a uma pessoa ou empresa credora. A conta está paga
''' quando tem valor total (valor_total não nulo) e data de pagamento (vencimento).
''' </summary>
Public Class ContasPagar

    ''' <summary>
    ''' Session passed to every Cria_Database, FinConsulta, FinExiste and GeraLog call here. Its
    ''' DadosUsuario.ID must be non-zero for any save or delete, and it is stored as
    ''' alteracao_usu_id.
    ''' </summary>
    Private minhaSESSAO As Sessao

    Public Sub New(ByVal DLLSessao As Sessao)
        minhaSESSAO = DLLSessao
    End Sub

    ''' <summary>Sucesso e Ok (0) são o sucesso.</summary>
    Public Enum ResultadoGravacaoContaPagar
        Sucesso = 0
        Ok = 0
        CredorInvalido
        ContaCorrenteInvalida
        PrevisaoInvalida
        DataInvalida
        ValorTotalInvalido
        MultaInvalido
        JurosInvalido
        DescontoInvalido
        ObservacaoInvalida
        NaoEncontrado
        UsuarioInvalido
    End Enum

    Public Enum ResultadoExclusaoContaPagar
        Ok = 0
        NaoEncontrado
        UsuarioInvalido
    End Enum

    ''' <summary>
    ''' One contas_pagar row as this class reads and writes it. It has no ID field, so the row key
    ''' is always passed separately to AlterarContaPagar, ExcluirContaPagar and LocalizarContaPagar.
    ''' </summary>
    Public Structure stuCONTA_PAGAR
        Public PessoaID As Integer
        Public EmpresaID As Integer
        ''' <summary>Data prevista (vencimento da conta).</summary>
        Public PrevisaoData As Date
        Public PrevisaoValor As Double
        ''' <summary>Data do pagamento; Date.MinValue enquanto não paga.</summary>
        Public Vencimento As Date
        ''' <summary>Valor pago; 0 enquanto não paga.</summary>
        Public ValorTotal As Double
        Public Multa As Double
        Public Juros As Double
        Public Desconto As Double
        Public PagamentoTipo As ContasReceberPagamento.TipoPagto
        Public ContaCorrenteID As Integer
        Public Observacao As String
        Public ControleReg As ControleDeRegistro
    End Structure

    ''' <summary>
    ''' ChecaDados runs before any connection is opened, so a rejected record leaves the table
    ''' untouched. The log entry takes the new row's ID from RetornaUltimoID right after Atualiza.
    ''' </summary>
    Public Function IncluirContaPagar(ByVal Dados As stuCONTA_PAGAR) As ResultadoGravacaoContaPagar
        Dim resultado As ResultadoGravacaoContaPagar = ChecaDados(Dados)
        If resultado <> ResultadoGravacaoContaPagar.Sucesso Then Return resultado

        Dim db As IDBConnection = Cria_Database(minhaSESSAO)
        db.Inicia_Insert("contas_pagar")
        InsereCampos(db, Dados)
        db.Atualiza()
        GeraLog(minhaSESSAO, 325, "ID " & db.RetornaUltimoID("contas_pagar").ToString)
        Return ResultadoGravacaoContaPagar.Sucesso
    End Function

    ''' <summary>
    ''' Validation runs before the row lookup, so a bad record returns its validation code even when
    ''' xID does not exist. When Atualiza reports zero affected rows the result is NaoEncontrado and
    ''' no log is written.
    ''' </summary>
    Public Function AlterarContaPagar(ByVal xID As Integer, ByVal Dados As stuCONTA_PAGAR) As ResultadoGravacaoContaPagar
        Dim resultado As ResultadoGravacaoContaPagar = ChecaDados(Dados)
        If resultado <> ResultadoGravacaoContaPagar.Sucesso Then Return resultado

        Dim db As IDBConnection = Cria_Database(minhaSESSAO)
        db.Inicia_Update("contas_pagar")
        InsereCampos(db, Dados)
        db.Insere_Where("id", xID, TiposCampos.Inteiro)
        If db.Atualiza() = 0 Then Return ResultadoGravacaoContaPagar.NaoEncontrado
        GeraLog(minhaSESSAO, 326, "ID " & xID.ToString)
        Return ResultadoGravacaoContaPagar.Sucesso
    End Function

    Public Function ExcluirContaPagar(ByVal xID As Integer) As ResultadoExclusaoContaPagar
        ' Deleting needs only a logged-in user, with no other data check. A missing row returns
        ' NaoEncontrado and skips the log.
        If minhaSESSAO.DadosUsuario.ID = 0 Then Return ResultadoExclusaoContaPagar.UsuarioInvalido
        Dim db As IDBConnection = Cria_Database(minhaSESSAO)
        db.Inicia_Delete("contas_pagar")
        db.Insere_Where("id", xID, TiposCampos.Inteiro)
        If db.Atualiza() = 0 Then Return ResultadoExclusaoContaPagar.NaoEncontrado
        GeraLog(minhaSESSAO, 327, "ID " & xID.ToString)
        Return ResultadoExclusaoContaPagar.Ok
    End Function

    Public Function LocalizarContaPagar(ByVal xID As Integer, ByRef Dados As stuCONTA_PAGAR) As Boolean
        Using dt As DataTable = FinConsulta(minhaSESSAO, "select * from contas_pagar where id = @id", "@id", xID)
            If dt.Rows.Count = 0 Then Return False
            Dim dr As DataRow = dt.Rows(0)
            ' A null vencimento becomes Date.MinValue, the same marker InsereCampos turns back
            ' into null. An unpaid bill therefore keeps its null payment date through a read,
            ' change and save.
            Dados = New stuCONTA_PAGAR With {
                .PessoaID = FinInteiro(dr("pessoa_id")),
                .EmpresaID = FinInteiro(dr("empresa_id")),
                .PrevisaoData = FinData(dr("previsao_data")),
                .PrevisaoValor = FinDouble(dr("previsao_valor")),
                .Vencimento = If(IsDBNull(dr("vencimento")), Date.MinValue, CDate(dr("vencimento"))),
                .ValorTotal = FinDouble(dr("valor_total")),
                .Multa = FinDouble(dr("multa")),
                .Juros = FinDouble(dr("juros")),
                .Desconto = FinDouble(dr("desconto")),
                .PagamentoTipo = CType(FinInteiro(dr("pagto_tipo")), ContasReceberPagamento.TipoPagto),
                .ContaCorrenteID = FinInteiro(dr("conta_corrente_id")),
                .Observacao = FinTexto(dr("observacao")),
                .ControleReg = New ControleDeRegistro With {.AlteracaoIDUsuario = FinInteiro(dr("alteracao_usu_id")), .AlteracaoData = FinData(dr("alteracao_data"))}}
            Return True
        End Using
    End Function

    ''' <summary>
    ''' Shared by insert and update; the caller has already started the statement. alteracao_usu_id
    ''' and alteracao_data are stamped from the session and the clock, not taken from
    ''' Dados.ControleReg.
    ''' </summary>
    Private Sub InsereCampos(ByVal db As IDBConnection, ByVal Dados As stuCONTA_PAGAR)
        db.Insere_Campo("pessoa_id", FinIdOuNulo(Dados.PessoaID), TiposCampos.Inteiro)
        db.Insere_Campo("empresa_id", FinIdOuNulo(Dados.EmpresaID), TiposCampos.Inteiro)
        db.Insere_Campo("previsao_data", Dados.PrevisaoData, TiposCampos.DataHora)
        db.Insere_Campo("previsao_valor", Dados.PrevisaoValor, TiposCampos.Monetario)
        ' Date.MinValue and a ValorTotal of 0 or less are written as null, which is the unpaid
        ' state the struct describes.
        db.Insere_Campo("vencimento", If(Dados.Vencimento = Date.MinValue, DBNull.Value, CObj(Dados.Vencimento)), TiposCampos.Data)
        db.Insere_Campo("valor_total", If(Dados.ValorTotal > 0, CObj(Dados.ValorTotal), DBNull.Value), TiposCampos.Monetario)
        db.Insere_Campo("multa", Dados.Multa, TiposCampos.Monetario)
        db.Insere_Campo("juros", Dados.Juros, TiposCampos.Monetario)
        db.Insere_Campo("desconto", Dados.Desconto, TiposCampos.Monetario)
        db.Insere_Campo("pagto_tipo", CInt(Dados.PagamentoTipo), TiposCampos.Inteiro)
        db.Insere_Campo("conta_corrente_id", Dados.ContaCorrenteID, TiposCampos.Inteiro)
        db.Insere_Campo("observacao", Dados.Observacao, TiposCampos.Texto)
        db.Insere_Campo("alteracao_usu_id", minhaSESSAO.DadosUsuario.ID, TiposCampos.Inteiro)
        db.Insere_Campo("alteracao_data", Now, TiposCampos.DataHora)
    End Sub

    ''' <summary>Conta paga (valor total) exige a data do pagamento.</summary>
    Private Function ChecaDados(ByVal Dados As stuCONTA_PAGAR) As ResultadoGravacaoContaPagar
        ' Checks run in this order and the first failure is returned. A creditor needs only one of
        ' PessoaID or EmpresaID to be positive.
        If minhaSESSAO.DadosUsuario.ID = 0 Then Return ResultadoGravacaoContaPagar.UsuarioInvalido
        If Dados.PessoaID <= 0 AndAlso Dados.EmpresaID <= 0 Then Return ResultadoGravacaoContaPagar.CredorInvalido
        ' ContaCorrenteID must match an existing contas_correntes row; this query runs on every
        ' save.
        If Not FinExiste(minhaSESSAO, "select id from contas_correntes where id = @id", "@id", Dados.ContaCorrenteID) Then Return ResultadoGravacaoContaPagar.ContaCorrenteInvalida
        If Not TestaPeriodoSmallDate(Dados.PrevisaoData) Then Return ResultadoGravacaoContaPagar.PrevisaoInvalida
        ' A missing payment date is allowed only while nothing is paid. Vencimento = Date.MinValue
        ' with ValorTotal = 150 gives DataInvalida. A set Vencimento with ValorTotal = 0 passes,
        ' provided the date passes TestaPeriodoSmallDate.
        If Dados.Vencimento = Date.MinValue Then
            If Dados.ValorTotal > 0 Then Return ResultadoGravacaoContaPagar.DataInvalida
        ElseIf Not TestaPeriodoSmallDate(Dados.Vencimento) Then
            Return ResultadoGravacaoContaPagar.DataInvalida
        End If
        ' Zero is accepted for both amounts; only negatives are rejected. Multa, juros and
        ' desconto follow the same rule, each with its own result code.
        If Dados.ValorTotal < 0 OrElse Dados.PrevisaoValor < 0 Then Return ResultadoGravacaoContaPagar.ValorTotalInvalido
        If Dados.Multa < 0 Then Return ResultadoGravacaoContaPagar.MultaInvalido
        If Dados.Juros < 0 Then Return ResultadoGravacaoContaPagar.JurosInvalido
        If Dados.Desconto < 0 Then Return ResultadoGravacaoContaPagar.DescontoInvalido
        ' A True result from AntiSQLIn rejects the observation text with ObservacaoInvalida.
        If Cria_Database(minhaSESSAO).AntiSQLIn(Dados.Observacao) Then Return ResultadoGravacaoContaPagar.ObservacaoInvalida
        Return ResultadoGravacaoContaPagar.Sucesso
    End Function

End Class
