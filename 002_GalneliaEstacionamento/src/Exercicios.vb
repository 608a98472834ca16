Imports Galnelia.Comum
Imports Galnelia.DBA


Public Class Exercicios

    'Enumeradores
    Public Enum ResultadoGravacaoExercicio As Integer
        OK = 0
        NomeVazio = 1
        NomeCaracteresInvalidos = 2
        NomeJaExiste = 3
        NomeArquivoCaracteresInvalidos = 4
        DescricaoCaracteresInvalidos = 5
        RegistroNaoEncontrado = 6
        UsuarioNaoEncontrado = 7
    End Enum

    ''' <summary>
    ''' Outcomes of ExcluirExercicio. RegistrosEmFichaDeTreinos means at least one
    ''' fichas_treino_itens row still references the exercise, so nothing is deleted.
    ''' </summary>
    Public Enum ResultadoExclusaoExercicio As Integer
        OK = 0
        RegistrosEmFichaDeTreinos = 1
        RegistroNaoEncontrado = 2
        UsuarioNaoEncontrado = 3
    End Enum

    ''' <summary>
    ''' Written as a byte into the tipo_execucao column, and cast back from that column by LoadData.
    ''' </summary>
    Public Enum TipoExecucao As Byte
        PorRepeticoes = 0
        PorTempo = 1
    End Enum

    ''' <summary>
    ''' Stored as a byte in the tipo column of exercicios_arquivos. CarregaArquivos uses it to
    ''' filter rows.
    ''' </summary>
    Public Enum TipoMidia As Byte
        Foto = 0
        Video = 1
    End Enum

    ''' <summary>
    ''' Tells IncluirAlterarExercicio what to do with each media entry. Incluir inserts a row.
    ''' AlteraMeta rewrites only exercise_id, ordem, nome and tipo. AlteraDados rewrites only the
    ''' blob. Nada entries are skipped.
    ''' </summary>
    Public Enum AcaoArquivo As Byte
        Nada = 0
        Incluir = 1
        AlteraMeta = 2
        AlteraDados = 3
    End Enum

    'Estruturas
    Public Structure stMidia
        ''' <summary>
        ''' Row id in exercicios_arquivos; IncluirAlterarExercicio uses it as the WHERE key for
        ''' AlteraMeta and AlteraDados updates.
        ''' </summary>
        Public Id As Integer
        ''' <summary>
        ''' LoadData leaves this empty. It is only filled by CarregaArquivos, or by the caller
        ''' before an Incluir or AlteraDados save.
        ''' </summary>
        Public Dados() As Byte
        Public Nome As String
        ''' <summary>
        ''' Position of the file within the exercise. CarregaArquivos matches database rows to list
        ''' entries by this value.
        ''' </summary>
        Public Ordem As Integer
        Public Tipo As TipoMidia
        Public Acao As AcaoArquivo
    End Structure

    Public Structure stExercicio
        Public Id As Integer
        Public Nome As String
        Public Descricao As String
        Public Alongamento As Boolean
        Public TipoExecucao As TipoExecucao
        Public Midia As Generic.List(Of stMidia)
        Public ControleReg As ControleDeRegistro
        ''' <summary>
        ''' Ids of exercicios_arquivos rows that IncluirAlterarExercicio deletes in a single IN
        ''' statement before it inserts and updates files.
        ''' </summary>
        Public ListaExcluir As Generic.List(Of Integer)
    End Structure

    Private _sessao As Sessao

    ''' <summary>
    ''' Assigned to TimeOutResposta before the file queries in IncluirAlterarExercicio and LoadData
    ''' run.
    ''' </summary>
    Private Const _timeOutARQUIVOS As Integer = 10000

    Public Sub New(ByVal DLLSessao As Sessao)
        _sessao = DLLSessao
    End Sub

    Public Function IncluirExercicio(ByVal dados As stExercicio) As ResultadoGravacaoExercicio
        Dim res As ResultadoGravacaoExercicio
        Dim restricoes As New RestricoesCadastros(_sessao)
        ' The save happens only when this check returns False. A True result returns OK without
        ' writing anything.
        Dim ok As Boolean = restricoes.VerificaRestricaoCadastro(_sessao.DadosUsuario.ID, RestricoesCadastros.TiposTelasCadastro.TreinosCadastroExercicios, RestricoesCadastros.TiposAcao.Incluir)
        If Not ok Then
            ' Forcing Id to 0 makes IncluirAlterarExercicio take its insert branch and later fetch
            ' the new id by name.
            dados.Id = 0
            res = IncluirAlterarExercicio(dados)
        Else
            res = ResultadoGravacaoExercicio.OK
        End If
        Return res
    End Function

    Public Function AlterarExercicio(ByVal id As Integer, ByVal dados As stExercicio) As ResultadoGravacaoExercicio
        Dim res As ResultadoGravacaoExercicio
        Dim restricoes As New RestricoesCadastros(_sessao)
        Dim ok As Boolean = restricoes.VerificaRestricaoCadastro(_sessao.DadosUsuario.ID, RestricoesCadastros.TiposTelasCadastro.TreinosCadastroExercicios, RestricoesCadastros.TiposAcao.Alterar)
        If Not ok Then
            ' The explicit id overrides whatever Id the passed structure carries, so the UPDATE
            ' targets this row.
            dados.Id = id
            res = IncluirAlterarExercicio(dados)
        Else
            res = ResultadoGravacaoExercicio.OK
        End If
        Return res
    End Function

    Public Function ExcluirExercicio(ByVal id As Integer) As ResultadoExclusaoExercicio
        Dim res As ResultadoExclusaoExercicio
        Dim restricoes As New RestricoesCadastros(_sessao)
        Dim ok As Boolean = restricoes.VerificaRestricaoCadastro(_sessao.DadosUsuario.ID, RestricoesCadastros.TiposTelasCadastro.TreinosCadastroExercicios, RestricoesCadastros.TiposAcao.Excluir)
        ' As with saving, a True restriction result returns OK and nothing is deleted.
        If ok Then
            res = ResultadoExclusaoExercicio.OK
        Else
            If _sessao.DadosUsuario.ID = 0 Then
                res = ResultadoExclusaoExercicio.UsuarioNaoEncontrado
            Else
                Dim banco As IDBConnection = Cria_Database(_sessao)
                ' Any reference from a training sheet item blocks the deletion before anything is
                ' removed.
                If banco.TemRegistros("select exercicio_id  from fichas_treino_itens where exercicio_id = " & CStr(id), 0) Then
                    res = ResultadoExclusaoExercicio.RegistrosEmFichaDeTreinos
                Else
                    'Apaga Arquivos
                    banco.Inicia_Delete("exercicios_arquivos")
                    banco.Insere_Where("exercicio_id", id, TiposCampos.Int, "=")
                    banco.Atualiza()

                    'Apaga Exercicio
                    banco.Inicia_Delete("exercicios")
                    banco.Insere_Where("id", id, TiposCampos.Int, "=")
                    ' Atualiza returns the affected row count. Zero means no exercise had this id,
                    ' and in that case no log entry is written.
                    If banco.Atualiza = 0 Then
                        res = ResultadoExclusaoExercicio.RegistroNaoEncontrado
                    Else
                        GeraLog(_sessao, Sessao.TiposLog.ExcluirExercicio, "ID " & CStr(id))
                        res = ResultadoExclusaoExercicio.OK
                    End If
                End If
            End If
        End If
        Return res
    End Function

    Public Function RetornaId(ByVal nome As String) As Integer
        Dim res As Integer

        Dim banco As IDBConnection = Cria_Database(_sessao)
        ' A name rejected by AntiSQLIn returns 0 without querying, the same value as "not found".
        If banco.AntiSQLIn(nome) Then
            res = 0
        Else
            Using dt As DataTable = banco.RetornaTabela("select id from exercicios where nome = '" & nome & "'", 0)
                If dt.Rows.Count > 0 Then
                    ' Only the first matching row is read. ChecaDados rejects duplicate names on
                    ' save, which keeps this lookup unique.
                    res = CInt(dt.Rows(0).Item("id"))
                Else
                    res = 0
                End If
            End Using
        End If
        Return res
    End Function

    ''' <summary>
    ''' Fills dados through LoadData, including media metadata, and returns True. When no row
    ''' matches, it returns False and leaves dados untouched.
    ''' </summary>
    Public Function LocalizarExercicio(ByVal id As Integer, ByRef dados As stExercicio) As Boolean
        Dim res As Boolean
        Dim banco As IDBConnection = Cria_Database(_sessao)
        Using dt As DataTable = banco.RetornaTabela("select * from exercicios where id = " & CStr(id), 0)
            If dt.Rows.Count > 0 Then
                LoadData(dt.Rows(0), dados, banco)
                res = True
            Else
                res = False
            End If
        End Using
        Return res
    End Function

    ''' <summary>
    ''' Fills only the Dados blob of entries already in listaArquivos, typically the list LoadData
    ''' built. Each row is matched to an entry by Ordem. A row whose ordem has no entry in the list
    ''' makes FindIndex return -1, and Item(-1) then throws.
    ''' </summary>
    Public Sub CarregaArquivos(exercicioId As Integer, ByRef listaArquivos As List(Of stMidia), tipo As TipoMidia)
        Dim ordem As Integer
        Dim index As Integer
        Dim banco As IDBConnection = Cria_Database(_sessao)
        ' CStr on the enum gives its numeric value, so the filter compares against the stored byte
        ' (Foto = 0, Video = 1).
        Using dt As DataTable = banco.RetornaTabela("select arquivo, ordem from exercicios_arquivos where exercicio_id = " & CStr(exercicioId) & " and tipo = " & CStr(tipo), 0)
            For Each row As DataRow In dt.Rows
                ordem = CInt(row("ordem"))
                index = listaArquivos.FindIndex(Function(x As stMidia) x.Ordem = ordem)
                ' stMidia is a structure, so the list returns a copy. The copy is changed and
                ' written back; changing it in place would be lost.
                Dim alter As stMidia = listaArquivos.Item(index)
                alter.Dados = CType(row("arquivo"), Byte())
                listaArquivos.Item(index) = alter
            Next
        End Using
    End Sub

    ''' <summary>
    ''' Loads one file's blob by its exercicios_arquivos id. Returns Nothing when no row has that
    ''' id.
    ''' </summary>
    Public Function RetornaBytesArquivo(Id As Integer) As Byte()
        Dim bytes() As Byte
        Dim banco As IDBConnection = Cria_Database(_sessao)
        Using dt As DataTable = banco.RetornaTabela("select arquivo from exercicios_arquivos where id = " & CStr(Id), 0)
            If dt.Rows.Count > 0 Then
                bytes = CType(dt.Rows(0).Item("arquivo"), Byte())
            Else
                bytes = Nothing
            End If
        End Using
        Return bytes
    End Function

    ''' <summary>
    ''' Deletes every file row of the exercise in a single statement, the same delete
    ''' ExcluirExercicio performs before removing the exercise.
    ''' </summary>
    Public Sub ApagarArquvios(exercicioId As Integer)
        Dim banco As IDBConnection = Cria_Database(_sessao)
        banco.Inicia_Delete("exercicios_arquivos")
        banco.Insere_Where("exercicio_id", exercicioId, TiposCampos.Int, "=")
        banco.Atualiza()
    End Sub

    Private Function IncluirAlterarExercicio(ByVal dados As stExercicio) As ResultadoGravacaoExercicio
        'Declarações
        Dim banco As IDBConnection = Cria_Database(_sessao)
        ' ChecaDados trims dados.Nome through ByRef. Since dados is a local copy here, the trimmed
        ' name is what gets saved and later passed to RetornaId.
        Dim res As ResultadoGravacaoExercicio = ChecaDados(dados, banco)
        Dim listaAlterar As New List(Of stMidia)
        Dim listaIncluir As New List(Of stMidia)
        If dados.Midia IsNot Nothing Then
            ' Both AlteraMeta and AlteraDados entries go to the update loop. Entries marked Nada
            ' appear in neither list and are left alone.
            listaAlterar = dados.Midia.FindAll(Function(x As stMidia) x.Acao = AcaoArquivo.AlteraDados Or x.Acao = AcaoArquivo.AlteraMeta)
            listaIncluir = dados.Midia.FindAll(Function(x As stMidia) x.Acao = AcaoArquivo.Incluir)
        End If

        'Verificações
        If res <> ResultadoGravacaoExercicio.OK Then
            Return res
        End If

        Try
            If dados.Id = 0 Then
                banco.Inicia_Insert("exercicios")
                banco.Insere_Campo("criacao_usu_id", _sessao.DadosUsuario.ID, TiposCampos.Int)
                banco.Insere_Campo("criacao_data", Now, TiposCampos.Data)
            Else
                banco.Inicia_Update("exercicios")
                banco.Insere_Where("id", dados.Id, TiposCampos.Int, "=")
                banco.Insere_Campo("alteracao_usu_id", _sessao.DadosUsuario.ID, TiposCampos.Int)
                banco.Insere_Campo("alteracao_data", Now, TiposCampos.Data)
            End If
            banco.Insere_Campo("descricao", dados.Descricao, TiposCampos.Texto)
            banco.Insere_Campo("nome", dados.Nome, TiposCampos.Texto)
            banco.Insere_Campo("alongamento", dados.Alongamento, TiposCampos.Boolean)
            banco.Insere_Campo("tipo_execucao", CType(dados.TipoExecucao, Byte), TiposCampos.Int)
            ' For an update, zero affected rows means the id does not exist, and the file steps
            ' below are skipped.
            If banco.Atualiza = 0 Then
                res = ResultadoGravacaoExercicio.RegistroNaoEncontrado
                Return res
            End If

            'Gera Log
            If dados.Id = 0 Then
                ' The insert does not return the new key. The id is read back by the name, which
                ' ChecaDados guaranteed to be unique. New file rows below then use this id.
                dados.Id = RetornaId(dados.Nome)
                GeraLog(_sessao, Sessao.TiposLog.IncluirExercicio, "ID " & CStr(dados.Id))
            Else
                GeraLog(_sessao, Sessao.TiposLog.AlterarExercicio, "ID " & CStr(dados.Id))
            End If
        Catch ex As Exception
            GravaErro(_sessao, ex)
            Throw
        End Try

        'Incluir e Excluir Arquivos
        Try
            banco.TimeOutResposta = _timeOutARQUIVOS

            'Excluir Arquivos
            If dados.ListaExcluir IsNot Nothing AndAlso dados.ListaExcluir.Count > 0 Then
                ' Builds the IN list from the ids. For example, ListaExcluir {3, 7} becomes "(3,
                ' 7)".
                Dim ids As String = "(" & String.Join(", ", Array.ConvertAll(dados.ListaExcluir.ToArray(), Function(x As Integer) x.ToString())) & ")"

                banco.Inicia_Delete("exercicios_arquivos")
                banco.Insere_Where("id", ids, TiposCampos.Int, "in")
                banco.Atualiza()
            End If

            'Incluir Arquivos
            For Each midia In listaIncluir
                banco.Inicia_Insert("exercicios_arquivos")
                banco.Insere_Campo("exercicio_id", dados.Id, TiposCampos.Int)
                banco.Insere_Campo("ordem", midia.Ordem, TiposCampos.Int)
                banco.Insere_Campo("nome", midia.Nome, TiposCampos.Texto)
                banco.Insere_Campo("tipo", CType(midia.Tipo, Byte), TiposCampos.Int)
                banco.Insere_Campo("arquivo", midia.Dados, TiposCampos.Blob)
                banco.Atualiza()
            Next

            For Each midia In listaAlterar
                banco.Inicia_Update("exercicios_arquivos")
                ' AlteraMeta and AlteraDados are separate values, so a single entry updates either
                ' its metadata or its blob, never both.
                If midia.Acao = AcaoArquivo.AlteraMeta Then
                    banco.Insere_Campo("exercicio_id", dados.Id, TiposCampos.Int)
                    banco.Insere_Campo("ordem", midia.Ordem, TiposCampos.Int)
                    banco.Insere_Campo("nome", midia.Nome, TiposCampos.Texto)
                    banco.Insere_Campo("tipo", CType(midia.Tipo, Byte), TiposCampos.Int)
                End If

                If midia.Acao = AcaoArquivo.AlteraDados Then
                    banco.Insere_Campo("arquivo", midia.Dados, TiposCampos.Blob)
                End If

                ' The WHERE clause is added after the fields here, where the exercise update above
                ' adds it before them.
                banco.Insere_Where("id", midia.Id, TiposCampos.Int, "=")
                banco.Atualiza()
            Next
        Catch ex As Exception
            GravaErro(_sessao, ex)
            Throw
        End Try

        Return ResultadoGravacaoExercicio.OK
    End Function

    ''' <summary>
    ''' Copies one exercicios row into dados, then loads the metadata of its files, without the
    ''' blobs, ordered by ordem.
    ''' </summary>
    Private Sub LoadData(ByVal linha As DataRow, ByRef dados As stExercicio, banco As IDBConnection)
        dados.Id = CInt(linha("id"))
        dados.Nome = linha("nome").ToString
        ' Nullable columns fall back to defaults: an empty description, False, 0 and Nothing. The
        ' creation columns and tipo_execucao are converted directly.
        If linha("descricao") IsNot DBNull.Value Then
            dados.Descricao = linha("descricao").ToString
        Else
            dados.Descricao = String.Empty
        End If
        If linha("alongamento") IsNot DBNull.Value Then
            dados.Alongamento = CType(linha("alongamento"), Boolean)
        Else
            dados.Alongamento = False
        End If
        dados.TipoExecucao = CType(linha("tipo_execucao"), TipoExecucao)
        dados.ControleReg.CriacaoIDUsuario = CInt(linha("criacao_usu_id"))
        dados.ControleReg.CriacaoData = CDate(linha("criacao_data"))
        If linha("alteracao_usu_id") IsNot DBNull.Value Then
            dados.ControleReg.AlteracaoIDUsuario = CInt(linha("alteracao_usu_id"))
        Else
            dados.ControleReg.AlteracaoIDUsuario = 0
        End If
        If linha("alteracao_data") IsNot DBNull.Value Then
            dados.ControleReg.AlteracaoData = CDate(linha("alteracao_data"))
        Else
            dados.ControleReg.AlteracaoData = Nothing
        End If

        Try
            'Carrega Arquivos
            banco.TimeOutResposta = _timeOutARQUIVOS
            Using dt As DataTable = banco.RetornaTabela("select id, nome, ordem, tipo from exercicios_arquivos where exercicio_id = " & CStr(dados.Id) & " order by ordem", 0)
                ' An exercise without files gets Midia = Nothing rather than an empty list.
                ' Callers must test for Nothing, as IncluirAlterarExercicio and ChecaDados do.
                If dt.Rows.Count = 0 Then
                    dados.Midia = Nothing
                Else
                    dados.Midia = New List(Of stMidia)

                    For Each linhaFicha As DataRow In dt.Rows
                        Dim midia As stMidia
                        midia = New stMidia
                        midia.Id = CInt(linhaFicha("id"))
                        midia.Tipo = CType(linhaFicha("tipo"), TipoMidia)
                        midia.Ordem = CInt(linhaFicha("ordem"))
                        midia.Nome = linhaFicha("nome").ToString
                        dados.Midia.Add(midia)
                    Next
                End If
            End Using
        Catch ex As Exception
            GravaErro(_sessao, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Checks run in a fixed order and the first failure is returned. For example, a name of "   "
    ''' is trimmed to "" and yields NomeVazio before any character or duplicate check.
    ''' </summary>
    Private Function ChecaDados(ByRef dados As stExercicio, banco As IDBConnection) As ResultadoGravacaoExercicio
        If dados.Nome IsNot Nothing Then
            dados.Nome = dados.Nome.Trim()
        End If


        ' A session without a user id fails before any name checks.
        If _sessao.DadosUsuario.ID = 0 Then
            Return ResultadoGravacaoExercicio.UsuarioNaoEncontrado
        End If

        If String.IsNullOrEmpty(dados.Nome) Then
            Return ResultadoGravacaoExercicio.NomeVazio
        End If

        If banco.AntiSQLIn(dados.Nome) Then
            Return ResultadoGravacaoExercicio.NomeCaracteresInvalidos
        End If

        If banco.AntiSQLIn(dados.Descricao) Then
            Return ResultadoGravacaoExercicio.DescricaoCaracteresInvalidos
        End If

        ' Excluding the exercise's own id lets an update keep its current name. For an insert (id
        ' 0), every existing row is compared.
        If banco.TemRegistros("select id from exercicios where nome = '" & dados.Nome & "' and id <> " & CStr(dados.Id), 0) Then
            Return ResultadoGravacaoExercicio.NomeJaExiste
        End If

        If dados.Midia IsNot Nothing Then
            For Each midia In dados.Midia
                ' Every media entry is checked, including those marked Nada that will not be
                ' written.
                If banco.AntiSQLIn(midia.Nome) Then
                    Return ResultadoGravacaoExercicio.NomeArquivoCaracteresInvalidos
                End If
            Next
        End If

        Return ResultadoGravacaoExercicio.OK
    End Function

End Class
