Imports Galnelia.DBA

''' <summary>
''' Ocorrências registradas pelos vigilantes (tabela ocorrencias): quando, onde (local e
''' complemento), de que tipo, o que houve e as pessoas envolvidas (ocorrencias_pessoas).
''' Hora em segundos desde a meia-noite.
''' </summary>
Public Class Ocorrencias

    ''' <summary>
    ''' Operation-log codes for insert, change and delete. Each entry's complement is "ID " plus the
    ''' occurrence id.
    ''' </summary>
    Private Const LOG_INCLUSAO As Integer = 436
    Private Const LOG_ALTERACAO As Integer = 437
    Private Const LOG_EXCLUSAO As Integer = 438

    Private minhaSESSAO As Sessao

    Public Sub New(ByVal DLLSessao As Sessao)
        minhaSESSAO = DLLSessao
    End Sub

    ''' <summary>
    ''' Outcome of insert and change. ChecaDados checks missing vigilante, local and type first,
    ''' then text characters, then the user.
    ''' </summary>
    Public Enum ResultadoGravacaoOcorrencia
        OK = 0
        VigilanteNaoInformado = 1
        LocalNaoInformado = 2
        TipoOcorrenciaNaoInformado = 3
        DescricaoCaracteresInvalidos = 4
        RegistroNaoEncontrado = 5
        UsuarioNaoEncontrado = 6
    End Enum

    Public Enum ResultadoExclusaoOcorrencia
        OK = 0
        RegistroNaoEncontrado = 1
        UsuarioNaoEncontrado = 2
    End Enum

    ''' <summary>
    ''' One occurrence. Data keeps only the day and Hora holds the time as seconds since midnight,
    ''' so 14:30 is 52200. PessoasEnvolvidas holds pessoas ids, which are kept in
    ''' ocorrencias_pessoas.
    ''' </summary>
    Public Structure stOcorrencia
        Public Id As Integer
        Public Data As Date
        Public Hora As Integer
        Public VigilanteId As Integer
        Public LocalId As Integer
        Public LocalComplemento As String
        Public TipoOcorrenciaId As Integer
        Public Descricao As String
        Public PessoasEnvolvidas As List(Of Integer)
    End Structure

    Public Function IncluirOcorrencia(ByVal Dados As stOcorrencia) As ResultadoGravacaoOcorrencia
        Dim DB As IDBConnection = Cria_Database(minhaSESSAO)
        ' Validation is done entirely by ChecaDados, which also turns Nothing texts into "" in
        ' this local copy before InsereCampos uses it.
        Dim resultado As ResultadoGravacaoOcorrencia = ChecaDados(DB, Dados)
        If resultado <> ResultadoGravacaoOcorrencia.OK Then Return resultado

        DB.Inicia_Insert("ocorrencias")
        InsereCampos(DB, Dados)
        ' If the insert affects no rows, the method returns before any child rows or log entry are
        ' written.
        If DB.Atualiza() = 0 Then Return ResultadoGravacaoOcorrencia.RegistroNaoEncontrado
        ' The id just generated is needed both to link the involved people and for the log
        ' complement.
        Dim novoID As Integer = DB.RetornaUltimoID("ocorrencias")
        GravaPessoas(DB, novoID, Dados.PessoasEnvolvidas)
        GeraLog(minhaSESSAO, LOG_INCLUSAO, "ID " & novoID.ToString)
        Return ResultadoGravacaoOcorrencia.OK
    End Function

    Public Function AlterarOcorrencia(ByVal OcorrenciaID As Integer, ByVal Dados As stOcorrencia) As ResultadoGravacaoOcorrencia
        Dim DB As IDBConnection = Cria_Database(minhaSESSAO)
        Dim resultado As ResultadoGravacaoOcorrencia = ChecaDados(DB, Dados)
        If resultado <> ResultadoGravacaoOcorrencia.OK Then Return resultado

        DB.Inicia_Update("ocorrencias")
        InsereCampos(DB, Dados)
        DB.Insere_Where("id", OcorrenciaID, TiposCampos.Inteiro)
        If DB.Atualiza() = 0 Then Return ResultadoGravacaoOcorrencia.RegistroNaoEncontrado
        ' The involved people are replaced as a whole. The list passed now is the full set, and
        ' Nothing or an empty list leaves the occurrence with none.
        GravaPessoas(DB, OcorrenciaID, Dados.PessoasEnvolvidas)
        GeraLog(minhaSESSAO, LOG_ALTERACAO, "ID " & OcorrenciaID.ToString)
        Return ResultadoGravacaoOcorrencia.OK
    End Function

    Public Function ExcluirOcorrencia(ByVal OcorrenciaID As Integer) As ResultadoExclusaoOcorrencia
        If minhaSESSAO.DadosUsuario.ID = 0 Then Return ResultadoExclusaoOcorrencia.UsuarioNaoEncontrado
        Dim DB As IDBConnection = Cria_Database(minhaSESSAO)
        DB.Inicia_Delete("ocorrencias")
        DB.Insere_Where("id", OcorrenciaID, TiposCampos.Inteiro)
        ' The links in ocorrencias_pessoas are removed only after the occurrence row itself was
        ' deleted. If no row matched, nothing else changes.
        If DB.Atualiza() = 0 Then Return ResultadoExclusaoOcorrencia.RegistroNaoEncontrado
        ' Passing Nothing makes GravaPessoas delete the links and insert none.
        GravaPessoas(DB, OcorrenciaID, Nothing)
        GeraLog(minhaSESSAO, LOG_EXCLUSAO, "ID " & OcorrenciaID.ToString)
        Return ResultadoExclusaoOcorrencia.OK
    End Function

    Public Function LocalizarOcorrencia(ByVal OcorrenciaID As Integer, ByRef Dados As stOcorrencia) As Boolean
        Dim DB As IDBConnection = Cria_Database(minhaSESSAO)
        Using dt As DataTable = PesSeleciona(DB, "select * from ocorrencias where id = @p0", OcorrenciaID)
            If dt.Rows.Count = 0 Then Return False
            Dim linha As DataRow = dt.Rows(0)
            Dados.Id = CInt(linha("id"))
            ' A NULL date leaves the caller's Data unchanged, since Dados is ByRef.
            If Not IsDBNull(linha("data")) Then Dados.Data = CDate(linha("data"))
            Dados.Hora = PesInteiroDe(linha("hora"))
            Dados.VigilanteId = PesInteiroDe(linha("vigilante_id"))
            Dados.LocalId = PesInteiroDe(linha("local_id"))
            Dados.LocalComplemento = PesTexto(linha("local_complemento"))
            Dados.TipoOcorrenciaId = PesInteiroDe(linha("tipo_ocorrencia_id"))
            Dados.Descricao = PesTexto(linha("descricao"))
        End Using
        Dados.PessoasEnvolvidas = New List(Of Integer)
        ' The list is rebuilt from the link table ordered by pessoa_id, so it may come back in a
        ' different order than it was saved.
        Using dt As DataTable = PesSeleciona(DB, "select pessoa_id from ocorrencias_pessoas where ocorrencias_id = @p0 order by pessoa_id", OcorrenciaID)
            For Each linha As DataRow In dt.Rows
                Dados.PessoasEnvolvidas.Add(CInt(linha("pessoa_id")))
            Next
        End Using
        Return True
    End Function

    ''' <summary>Id da ocorrência do vigilante nessa data e hora; 0 quando não há.</summary>
    Public Function RetornaID(ByVal Data As Date, ByVal Hora As Integer, ByVal VigilanteId As Integer) As Integer
        ' Matches on the day part of Data, the exact Hora in seconds and the vigilante. Ordering
        ' by id puts the earliest matching occurrence first.
        Return PesInteiro(Cria_Database(minhaSESSAO), "select id from ocorrencias where data = @p0 and hora = @p1 and vigilante_id = @p2 order by id", Data.Date, Hora, VigilanteId)
    End Function

    Private Sub InsereCampos(ByVal DB As IDBConnection, ByVal Dados As stOcorrencia)
        ' The time of day is dropped here because it is stored separately in hora.
        DB.Insere_Campo("data", Dados.Data.Date, TiposCampos.Data)
        DB.Insere_Campo("hora", Dados.Hora, TiposCampos.Inteiro)
        DB.Insere_Campo("vigilante_id", Dados.VigilanteId, TiposCampos.Inteiro)
        DB.Insere_Campo("local_id", Dados.LocalId, TiposCampos.Inteiro)
        DB.Insere_Campo("local_complemento", Dados.LocalComplemento, TiposCampos.Texto)
        DB.Insere_Campo("tipo_ocorrencia_id", Dados.TipoOcorrenciaId, TiposCampos.Inteiro)
        DB.Insere_Campo("descricao", Dados.Descricao, TiposCampos.Texto)
    End Sub

    ''' <summary>
    ''' Works as delete-then-insert: every existing link for the occurrence is removed before the
    ''' list is written. Distinct keeps a repeated id to one row, so {5, 3, 5} writes 5 and 3.
    ''' </summary>
    Private Sub GravaPessoas(ByVal DB As IDBConnection, ByVal OcorrenciaID As Integer, ByVal Pessoas As List(Of Integer))
        DB.Inicia_Delete("ocorrencias_pessoas")
        DB.Insere_Where("ocorrencias_id", OcorrenciaID, TiposCampos.Inteiro)
        DB.Atualiza()
        If Pessoas Is Nothing Then Exit Sub
        For Each pessoaID In Pessoas.Distinct
            DB.Inicia_Insert("ocorrencias_pessoas")
            DB.Insere_Campo("ocorrencias_id", OcorrenciaID, TiposCampos.Inteiro)
            DB.Insere_Campo("pessoa_id", pessoaID, TiposCampos.Inteiro)
            DB.Atualiza()
        Next
    End Sub

    Private Function ChecaDados(ByVal DB As IDBConnection, ByRef Dados As stOcorrencia) As ResultadoGravacaoOcorrencia
        Dados.Descricao = If(Dados.Descricao, "")
        Dados.LocalComplemento = If(Dados.LocalComplemento, "")
        ' Ids must be positive; 0, the default of an unset field, counts as not informed.
        If Dados.VigilanteId <= 0 Then Return ResultadoGravacaoOcorrencia.VigilanteNaoInformado
        If Dados.LocalId <= 0 Then Return ResultadoGravacaoOcorrencia.LocalNaoInformado
        If Dados.TipoOcorrenciaId <= 0 Then Return ResultadoGravacaoOcorrencia.TipoOcorrenciaNaoInformado
        ' Description and local complement share one error code for invalid characters.
        If DB.AntiSQLIn(Dados.Descricao) OrElse DB.AntiSQLIn(Dados.LocalComplemento) Then Return ResultadoGravacaoOcorrencia.DescricaoCaracteresInvalidos
        If minhaSESSAO.DadosUsuario.ID = 0 Then Return ResultadoGravacaoOcorrencia.UsuarioNaoEncontrado
        Return ResultadoGravacaoOcorrencia.OK
    End Function

End Class
