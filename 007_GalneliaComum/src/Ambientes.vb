Imports Galnelia.DBA

''' <summary>
''' Ambientes (áreas com lotação máxima e quantidade atual de pessoas) e as vagas reservadas por
''' empresa em cada um (ambientes_empresas). As catracas, estações e tickets mantêm a quantidade
''' atual por SalvaQuantidadeAtual / AlterarQuantidadeAtualEmpresa.
''' </summary>
Public Class Ambientes

    ''' <summary>
    ''' Event codes that GeraLog receives for a successful insert, update or delete.
    ''' </summary>
    Private Const LOG_INCLUSAO As Integer = 610
    Private Const LOG_ALTERACAO As Integer = 611
    Private Const LOG_EXCLUSAO As Integer = 612

    Private minhaSESSAO As Sessao

    Public Sub New(ByVal DLLSessao As Sessao)
        minhaSESSAO = DLLSessao
    End Sub

    ''' <summary>
    ''' ID is filled only by LocalizarAmbiente. InsereCampos never writes it, so on save the key
    ''' comes from the table on insert and from AmbienteID on update.
    ''' </summary>
    Public Structure stuAMBIENTE
        Public ID As Integer
        Public Descricao As String
        Public LotacaoMaxima As Integer
        Public QuantidadeAtual As Integer
        Public NaoControlarPessoasDeOutrasEmpresas As Boolean
    End Structure

    ''' <summary>
    ''' ChecaDados returns the first failing rule, in the order it checks them, so only one reason
    ''' comes back per call.
    ''' </summary>
    Public Enum ResultadoGravacaoAmbientes
        OK = 0
        FaltaDescricao = 1
        DescricaoExisteCaracterInvalido = 2
        DescricaoExiste = 3
        LotacaoMenorOuIgualAZero = 4
        QuantidadeAtualMenorQueZero = 5
        QuantidadeAtualMaiorQueLotacao = 6
        RegistroNaoEncontrado = 7
        UsuarioNaoEncontrado = 8
    End Enum

    Public Enum ResultadoExclusaoAmbientes
        OK = 0
        EmUsoPorEquipamentos = 1
        EmUsoPorEstacoes = 2
        EmUsoPorPessoas = 3
        RegistroNaoEncontrado = 4
        UsuarioNaoEncontrado = 5
    End Enum

#Region "INCLUIR / ALTERAR / EXCLUIR"
    ''' <summary>
    ''' Dados is passed ByVal, but ChecaDados takes it ByRef, so the trimmed and truncated
    ''' description from the checks is the one inserted.
    ''' </summary>
    Public Function IncluirAmbiente(ByVal Dados As stuAMBIENTE) As ResultadoGravacaoAmbientes
        Dim DB As IDBConnection = Cria_Database(minhaSESSAO)

        ' AmbienteID 0 here means the duplicate check compares against every row whose id is not
        ' 0.
        Dim resultado As ResultadoGravacaoAmbientes = ChecaDados(Dados, DB, 0)
        If resultado <> ResultadoGravacaoAmbientes.OK Then Return resultado

        DB.Inicia_Insert("ambientes")
        InsereCampos(DB, Dados)

        If DB.Atualiza() > 0 Then
            ' The new ID is looked up by description. This relies on the uniqueness of
            ' descriptions that ChecaDados enforces.
            GeraLog(minhaSESSAO, LOG_INCLUSAO, "ID " & RetornaID(Dados.Descricao).ToString)
            Return ResultadoGravacaoAmbientes.OK
        End If
        ' An insert that affected no row is reported with the same code as a missing record.
        Return ResultadoGravacaoAmbientes.RegistroNaoEncontrado
    End Function

    Public Function AlterarAmbiente(ByVal AmbienteID As Integer, ByVal Dados As stuAMBIENTE) As ResultadoGravacaoAmbientes
        Dim DB As IDBConnection = Cria_Database(minhaSESSAO)

        ' Passing the edited ID leaves this row out of the duplicate check, so keeping the same
        ' description is accepted.
        Dim resultado As ResultadoGravacaoAmbientes = ChecaDados(Dados, DB, AmbienteID)
        If resultado <> ResultadoGravacaoAmbientes.OK Then Return resultado

        DB.Inicia_Update("ambientes")
        InsereCampos(DB, Dados)
        DB.Insere_Where("id", AmbienteID, TiposCampos.Inteiro)

        ' Zero rows updated means no ambiente has that ID.
        If DB.Atualiza() > 0 Then
            GeraLog(minhaSESSAO, LOG_ALTERACAO, "ID " & AmbienteID.ToString)
            Return ResultadoGravacaoAmbientes.OK
        End If
        Return ResultadoGravacaoAmbientes.RegistroNaoEncontrado
    End Function

    ''' <summary>
    ''' Recusa o ambiente ligado a equipamentos, estações ou pessoas; as vagas por empresa saem
    ''' junto com ele.
    ''' </summary>
    Public Function ExcluirAmbiente(ByVal AmbienteID As Integer) As ResultadoExclusaoAmbientes
        Dim DB As IDBConnection = Cria_Database(minhaSESSAO)

        ' The user is checked before any lookup, so without a user no usage query runs.
        If minhaSESSAO.DadosUsuario.ID = 0 Then Return ResultadoExclusaoAmbientes.UsuarioNaoEncontrado

        ' The checks run in this order, so an ambiente used by both equipamentos and pessoas
        ' reports EmUsoPorEquipamentos.
        If ExisteComParametros(DB, "select id from equipamentos where ambiente_id = @p0", AmbienteID) Then Return ResultadoExclusaoAmbientes.EmUsoPorEquipamentos
        If ExisteComParametros(DB, "select id from estacoes where ambiente_id = @p0", AmbienteID) Then Return ResultadoExclusaoAmbientes.EmUsoPorEstacoes
        If ExisteComParametros(DB, "select id from pessoas where ambiente_id = @p0", AmbienteID) Then Return ResultadoExclusaoAmbientes.EmUsoPorPessoas

        ' The company vacancies are removed before the ambiente row. They stay removed even if the
        ' delete below then affects no row.
        ApagarEmpresasAmbiente(AmbienteID)

        DB.Inicia_Delete("ambientes")
        DB.Insere_Where("id", AmbienteID, TiposCampos.Inteiro)
        If DB.Atualiza() > 0 Then
            GeraLog(minhaSESSAO, LOG_EXCLUSAO, "ID " & AmbienteID.ToString)
            Return ResultadoExclusaoAmbientes.OK
        End If
        Return ResultadoExclusaoAmbientes.RegistroNaoEncontrado
    End Function
#End Region

#Region "LOCALIZAR"
    Public Function LocalizarAmbiente(ByVal AmbienteID As Integer, ByRef Dados As stuAMBIENTE) As Boolean
        ' Only the first row is read. A missing ID returns False and leaves Dados unchanged.
        Using dt As DataTable = SelecionaComParametros(Cria_Database(minhaSESSAO), "select * from ambientes where id = @p0", AmbienteID)
            If dt.Rows.Count = 0 Then Return False

            With dt.Rows(0)
                Dados.ID = CInt(.Item("id"))
                Dados.Descricao = TextoDe(.Item("descricao"))
                ' NULL columns become 0, and a NULL flag becomes False, so callers never receive
                ' DBNull.
                Dados.LotacaoMaxima = If(IsDBNull(.Item("lotacao_maxima")), 0, CInt(.Item("lotacao_maxima")))
                Dados.QuantidadeAtual = If(IsDBNull(.Item("quantidade_atual")), 0, CInt(.Item("quantidade_atual")))
                Dados.NaoControlarPessoasDeOutrasEmpresas = Not IsDBNull(.Item("nao_controlar_outras_empresas")) AndAlso CBool(.Item("nao_controlar_outras_empresas"))
            End With
        End Using
        Return True
    End Function

    Public Function RetornaID(ByVal Descricao As String) As Integer
        ' Nothing becomes "" and the text is trimmed. Saved descriptions are trimmed and cut to 50
        ' characters, so a longer search text cannot match.
        Return RetornaInteiroComParametros(Cria_Database(minhaSESSAO), "select id from ambientes where descricao = @p0", If(Descricao, "").Trim)
    End Function

    ''' <summary>True quando a quantidade atual chegou à lotação máxima (ambiente inexistente: False).</summary>
    Public Function AtingiuLotacaoMaxima(ByVal AmbienteID As Integer) As Boolean
        Dim dados As New stuAMBIENTE
        If Not LocalizarAmbiente(AmbienteID, dados) Then Return False
        ' Uses >= so that 50 of 50 counts as full. A row with NULL lotacao_maxima reads as 0 and
        ' therefore counts as full even when empty.
        Return dados.QuantidadeAtual >= dados.LotacaoMaxima
    End Function
#End Region

#Region "QUANTIDADES"
    ''' <summary>
    ''' Writes the count directly, with none of ChecaDados' checks (sign, limit, user) and no log.
    ''' Keeping it consistent is up to the callers.
    ''' </summary>
    Public Sub SalvaQuantidadeAtual(ByVal AmbienteID As Integer, ByVal Quantidade As Integer)
        Dim DB As IDBConnection = Cria_Database(minhaSESSAO)
        DB.Inicia_Update("ambientes")
        DB.Insere_Campo("quantidade_atual", Quantidade, TiposCampos.Inteiro)
        DB.Insere_Where("id", AmbienteID, TiposCampos.Inteiro)
        DB.Atualiza()
    End Sub
#End Region

#Region "EMPRESAS DO AMBIENTE"
    ''' <summary>Colunas empresa_id, lotacao_maxima e quantidade_atual das vagas por empresa.</summary>
    Public Function RetornaEmpresas(ByVal AmbienteID As Integer) As DataTable
        ' coalesce turns NULL limits and counts into 0. Rows come ordered by empresa_id.
        Return SelecionaComParametros(Cria_Database(minhaSESSAO),
                                      "select empresa_id, coalesce(lotacao_maxima, 0) as lotacao_maxima, coalesce(quantidade_atual, 0) as quantidade_atual " &
                                      "from ambientes_empresas where ambiente_id = @p0 order by empresa_id", AmbienteID)
    End Function

    ''' <summary>
    ''' A plain insert with no check for an existing ambiente/empresa pair or for the values' range.
    ''' </summary>
    Public Sub InserirEmpresaAmbiente(ByVal AmbienteID As Integer, ByVal EmpresaID As Integer, ByVal LotacaoMaxima As Integer, ByVal QuantidadeAtual As Integer)
        Dim DB As IDBConnection = Cria_Database(minhaSESSAO)
        DB.Inicia_Insert("ambientes_empresas")
        DB.Insere_Campo("ambiente_id", AmbienteID, TiposCampos.Inteiro)
        DB.Insere_Campo("empresa_id", EmpresaID, TiposCampos.Inteiro)
        DB.Insere_Campo("lotacao_maxima", LotacaoMaxima, TiposCampos.Inteiro)
        DB.Insere_Campo("quantidade_atual", QuantidadeAtual, TiposCampos.Inteiro)
        DB.Atualiza()
    End Sub

    ''' <summary>
    ''' The update is keyed on both IDs. If the pair does not exist, nothing changes and no error is
    ''' raised.
    ''' </summary>
    Public Sub AlterarQuantidadeAtualEmpresa(ByVal AmbienteID As Integer, ByVal EmpresaID As Integer, ByVal Quantidade As Integer)
        Dim DB As IDBConnection = Cria_Database(minhaSESSAO)
        DB.Inicia_Update("ambientes_empresas")
        DB.Insere_Campo("quantidade_atual", Quantidade, TiposCampos.Inteiro)
        DB.Insere_Where("ambiente_id", AmbienteID, TiposCampos.Inteiro)
        DB.Insere_Where("empresa_id", EmpresaID, TiposCampos.Inteiro)
        DB.Atualiza()
    End Sub

    ''' <summary>
    ''' Removes every company vacancy of the ambiente. ExcluirAmbiente calls it before deleting the
    ''' ambiente itself.
    ''' </summary>
    Public Sub ApagarEmpresasAmbiente(ByVal AmbienteID As Integer)
        Dim DB As IDBConnection = Cria_Database(minhaSESSAO)
        DB.Inicia_Delete("ambientes_empresas")
        DB.Insere_Where("ambiente_id", AmbienteID, TiposCampos.Inteiro)
        DB.Atualiza()
    End Sub
#End Region

#Region "PRIVADO"
    ''' <summary>
    ''' Shared by insert and update, so both write the same four columns. The Inicia_Insert or
    ''' Inicia_Update call must come before it.
    ''' </summary>
    Private Sub InsereCampos(ByVal DB As IDBConnection, ByVal Dados As stuAMBIENTE)
        DB.Insere_Campo("descricao", Dados.Descricao, TiposCampos.Texto)
        DB.Insere_Campo("lotacao_maxima", Dados.LotacaoMaxima, TiposCampos.Inteiro)
        DB.Insere_Campo("quantidade_atual", Dados.QuantidadeAtual, TiposCampos.Inteiro)
        DB.Insere_Campo("nao_controlar_outras_empresas", Dados.NaoControlarPessoasDeOutrasEmpresas, TiposCampos.Logico)
    End Sub

    ''' <summary>
    ''' ByRef so the trimmed and truncated description reaches the caller's copy. The user check
    ''' comes after the data checks, so bad data is reported even without a user.
    ''' </summary>
    Private Function ChecaDados(ByRef Dados As stuAMBIENTE, ByVal DB As IDBConnection, ByVal AmbienteID As Integer) As ResultadoGravacaoAmbientes
        Dados.Descricao = If(Dados.Descricao, "").Trim

        If Dados.Descricao = "" Then Return ResultadoGravacaoAmbientes.FaltaDescricao
        If DB.AntiSQLIn(Dados.Descricao) Then Return ResultadoGravacaoAmbientes.DescricaoExisteCaracterInvalido
        If Dados.LotacaoMaxima <= 0 Then Return ResultadoGravacaoAmbientes.LotacaoMenorOuIgualAZero
        If Dados.QuantidadeAtual < 0 Then Return ResultadoGravacaoAmbientes.QuantidadeAtualMenorQueZero
        If Dados.QuantidadeAtual > Dados.LotacaoMaxima Then Return ResultadoGravacaoAmbientes.QuantidadeAtualMaiorQueLotacao
        If minhaSESSAO.DadosUsuario.ID = 0 Then Return ResultadoGravacaoAmbientes.UsuarioNaoEncontrado
        ' Truncation happens after the AntiSQLIn check and before the duplicate check. Two
        ' 60-character descriptions that share their first 50 characters therefore clash as
        ' DescricaoExiste.
        If Dados.Descricao.Length > 50 Then Dados.Descricao = Dados.Descricao.Substring(0, 50)

        ' @p1 is the ambiente's own ID on update and 0 on insert.
        If ExisteComParametros(DB, "select id from ambientes where descricao = @p0 and id <> @p1", Dados.Descricao, AmbienteID) Then
            Return ResultadoGravacaoAmbientes.DescricaoExiste
        End If

        Return ResultadoGravacaoAmbientes.OK
    End Function
#End Region

End Class
