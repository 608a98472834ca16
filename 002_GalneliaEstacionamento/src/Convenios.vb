' Manages records in the convenios table: validation, insert, update, delete and lookups, all
' through one connection built from the session in the constructor. Each write first runs a
' private check that returns a result enum, and only on OK builds its statement by calling
' Inicia_Insert, Inicia_Update or Inicia_Delete, then Insere_Campo or Insere_Where, then Atualiza,
' followed by a log entry. Write failures are logged and rethrown, while lookups log the error and
' return a fallback value instead. The session user's ID stamps the creation and change columns
' and must be nonzero for any write.
Imports Galnelia.Comum.modPUBLICO

Public Class Convenios
    Private _sessao As Comum.Sessao
    Private _bancoDeDados As DBA.IDBConnection

    ''' <summary>
    ''' Stored in the tipo column as its Byte value (ValorFixo = 0 through DescontoEmMinutos = 3),
    ''' so the members must keep their order for rows already saved to read back correctly.
    ''' </summary>
    Public Enum TipoConvenio As Byte
        <ComponentModel.Description("Valor Fixo")> ValorFixo
        <ComponentModel.Description("Desconto")> Percentual
        <ComponentModel.Description("Desconto")> DescontoEmDinheiro
        <ComponentModel.Description("Desconto")> DescontoEmMinutos
    End Enum

    Public Enum ResultadoExclusaoConvenio
        OK
        RegistroNaoEncontrado
        RegistroEmTickets
        UsuarioNaoEncontrado
    End Enum

    Public Enum ResultadoGravacaoConvenio
        OK
        DescricaoVazia
        DescricaoCaracteresInvalidos
        DescricaoJaExistente
        UsuarioNaoEncontrado
    End Enum

    Public Class DadosConvenio
        Public Property Id As Integer
        Public Property Descricao As String
        Public Property Tipo As TipoConvenio
        Public Property Valor As String
        Public Property ExigirJustificativa As Boolean
        ''' <summary>
        ''' A field, not a property, and never created here: LocalizarConvenio writes into it, so
        ''' the caller must assign an instance first or the lookup throws internally and returns
        ''' False.
        ''' </summary>
        Public ControleReg As Comum.ControleDeRegistro
    End Class

    Public Sub New(sessao As Comum.Sessao)
        _sessao = sessao
        ' This single connection is reused by every method, and each write calls its Inicia_*,
        ' Insere_* and Atualiza steps on it in that order.
        _bancoDeDados = Cria_Database(_sessao)
    End Sub

    Public Function IncluirConvenio(dadosConvenio As DadosConvenio) As ResultadoGravacaoConvenio
        Dim resultado = ResultadoGravacaoConvenio.OK

        Try
            ' Validation runs before any statement is started, so a rejected record leaves the
            ' connection untouched and the specific reason is returned instead of an exception.
            resultado = ConsistirDados(dadosConvenio)

            If resultado <> ResultadoGravacaoConvenio.OK Then
                Return resultado
            End If

            _bancoDeDados.Inicia_Insert("convenios")
            _bancoDeDados.Insere_Campo("descricao", dadosConvenio.Descricao, DBA.TiposCampos.Texto)
            ' The enum goes in as its Byte value; Valor is written as text whatever the type.
            _bancoDeDados.Insere_Campo("tipo", CByte(dadosConvenio.Tipo), DBA.TiposCampos.Numero)
            _bancoDeDados.Insere_Campo("valor", dadosConvenio.Valor, DBA.TiposCampos.Texto)
            _bancoDeDados.Insere_Campo("criacao_usu_id", _sessao.DadosUsuario.ID, DBA.TiposCampos.Numero)
            _bancoDeDados.Insere_Campo("criacao_data", Now, DBA.TiposCampos.DataHora)
            _bancoDeDados.Insere_Campo("exigir_justificativa", dadosConvenio.ExigirJustificativa, DBA.TiposCampos.SimNao)
            _bancoDeDados.Atualiza()

            ' The new id is read back by description, which ConsistirDados has just checked is not
            ' used by another row, so the lookup finds the inserted record.
            GeraLog(_sessao, 210, "ID " & RetornarIdConvenio(dadosConvenio.Descricao))
        Catch ex As Exception
            ' Database exceptions are logged by GravaErro and then rethrown.
            GravaErro(_sessao, ex)
            Throw
        End Try

        Return resultado
    End Function

    Public Function AlterarConvenio(dadosConvenio As DadosConvenio) As ResultadoGravacaoConvenio
        Dim resultado = ResultadoGravacaoConvenio.OK

        Try
            ' Id is nonzero here, so the duplicate search skips this record itself and keeping the
            ' current description passes.
            resultado = ConsistirDados(dadosConvenio)

            If resultado <> ResultadoGravacaoConvenio.OK Then
                Return resultado
            End If

            _bancoDeDados.Inicia_Update("convenios")
            _bancoDeDados.Insere_Campo("descricao", dadosConvenio.Descricao, DBA.TiposCampos.Texto)
            _bancoDeDados.Insere_Campo("tipo", CByte(dadosConvenio.Tipo), DBA.TiposCampos.Numero)
            _bancoDeDados.Insere_Campo("valor", dadosConvenio.Valor, DBA.TiposCampos.Texto)
            _bancoDeDados.Insere_Campo("alteracao_usu_id", _sessao.DadosUsuario.ID, DBA.TiposCampos.Numero)
            _bancoDeDados.Insere_Campo("alteracao_data", Now, DBA.TiposCampos.DataHora)
            _bancoDeDados.Insere_Campo("exigir_justificativa", dadosConvenio.ExigirJustificativa, DBA.TiposCampos.SimNao)
            ' An Id that matches no row updates nothing, and the method still returns OK.
            _bancoDeDados.Insere_Where("id", dadosConvenio.Id, DBA.TiposCampos.Numero, "=")
            _bancoDeDados.Atualiza()

            GeraLog(_sessao, 211, "ID " & RetornarIdConvenio(dadosConvenio.Descricao))
        Catch ex As Exception
            GravaErro(_sessao, ex)
            Throw
        End Try

        Return resultado
    End Function

    Public Function ExcluirConvenio(idConvenio As Integer) As ResultadoExclusaoConvenio
        Dim resultado = ResultadoExclusaoConvenio.OK

        Try
            ' Deletion is refused while any ticket references the id, and also when the session
            ' has no user.
            resultado = ConsistirDadosExclusao(idConvenio)

            If resultado <> ResultadoExclusaoConvenio.OK Then
                Return resultado
            End If

            _bancoDeDados.Inicia_Delete("convenios")
            _bancoDeDados.Insere_Where("id", idConvenio, DBA.TiposCampos.Numero, "=")
            _bancoDeDados.Atualiza()

            ' The log uses the argument because the row no longer exists to be looked up.
            GeraLog(_sessao, 212, "ID " & idConvenio)
        Catch ex As Exception
            GravaErro(_sessao, ex)
            Throw
        End Try

        Return resultado
    End Function

    ''' <summary>
    ''' Fills the caller's object from the row with this id and returns True; Id itself is not set.
    ''' An empty result makes Rows(0) throw, which the catch logs and turns into False, as does a
    ''' DBNull in a column read without a check.
    ''' </summary>
    Public Function LocalizarConvenio(idConvenio As Integer, dadosConvenio As DadosConvenio) As Boolean
        Try
            Using dt = _bancoDeDados.RetornaTabela("select* from convenios where id = " & idConvenio, 0)
                dadosConvenio.Descricao = dt.Rows(0).Item("descricao").ToString()
                dadosConvenio.Tipo = CByte(dt.Rows(0).Item("tipo"))
                dadosConvenio.ControleReg.CriacaoData = dt.Rows(0).Item("criacao_data")
                dadosConvenio.ControleReg.CriacaoIDUsuario = CInt(dt.Rows(0).Item("criacao_usu_id"))

                ' Nullable columns are copied only when present, so a null leaves whatever value
                ' the caller's object already held.
                If dt.Rows(0).Item("valor") IsNot DBNull.Value Then
                    dadosConvenio.Valor = dt.Rows(0).Item("valor").ToString()
                End If

                If dt.Rows(0).Item("alteracao_data") IsNot DBNull.Value Then
                    dadosConvenio.ControleReg.AlteracaoData = dt.Rows(0).Item("alteracao_data")
                End If

                If dt.Rows(0).Item("alteracao_usu_id") IsNot DBNull.Value Then
                    dadosConvenio.ControleReg.AlteracaoIDUsuario = CInt(dt.Rows(0).Item("alteracao_usu_id"))
                End If

                If dt.Rows(0).Item("exigir_justificativa") IsNot DBNull.Value Then
                    dadosConvenio.ExigirJustificativa = CBool(dt.Rows(0).Item("exigir_justificativa"))
                End If
            End Using
        Catch ex As Exception
            GravaErro(_sessao, ex)
            Return False
        End Try

        Return True
    End Function

    Public Function LocalizarConvenio(nomeConvenio As String, dadosConvenio As DadosConvenio) As Boolean
        Try
            ' Same mapping as the id overload but matched on the exact description; single quotes
            ' are doubled so a quote inside the name stays part of the string literal.
            Using dt = _bancoDeDados.RetornaTabela("select * from convenios where descricao = '" & Replace(nomeConvenio, "'", "''") & "'", 0)
                dadosConvenio.Descricao = dt.Rows(0).Item("descricao").ToString()
                dadosConvenio.Tipo = CByte(dt.Rows(0).Item("tipo"))
                dadosConvenio.ControleReg.CriacaoData = dt.Rows(0).Item("criacao_data")
                dadosConvenio.ControleReg.CriacaoIDUsuario = CInt(dt.Rows(0).Item("criacao_usu_id"))

                If dt.Rows(0).Item("valor") IsNot DBNull.Value Then
                    dadosConvenio.Valor = dt.Rows(0).Item("valor").ToString()
                End If

                If dt.Rows(0).Item("alteracao_data") IsNot DBNull.Value Then
                    dadosConvenio.ControleReg.AlteracaoData = dt.Rows(0).Item("alteracao_data")
                End If

                If dt.Rows(0).Item("alteracao_usu_id") IsNot DBNull.Value Then
                    dadosConvenio.ControleReg.AlteracaoIDUsuario = CInt(dt.Rows(0).Item("alteracao_usu_id"))
                End If

                If dt.Rows(0).Item("exigir_justificativa") IsNot DBNull.Value Then
                    dadosConvenio.ExigirJustificativa = CBool(dt.Rows(0).Item("exigir_justificativa"))
                End If
            End Using
        Catch ex As Exception
            GravaErro(_sessao, ex)
            Return False
        End Try

        Return True
    End Function

    ''' <summary>
    ''' Returns 0 (Nothing as Integer) both when no row matches and when the query throws, so
    ''' callers cannot tell these apart.
    ''' </summary>
    Public Function RetornarIdConvenio(descricao As String) As Integer
        Try
            Using dt = _bancoDeDados.RetornaTabela("select id from convenios where descricao = '" & Replace(descricao, "'", "''") & "'", 0)
                ' Count is converted to Boolean, so any nonzero row count is True.
                If dt.Rows.Count Then
                    Return CInt(dt.Rows(0).Item("id"))
                End If
            End Using
        Catch ex As Exception
            GravaErro(_sessao, ex)
        End Try

        Return Nothing
    End Function

    Public Function RetornarDescricao(id As Integer) As String
        ' Stays empty for a missing id and for a failed query alike.
        Dim retorno = String.Empty

        Try
            Using dt = _bancoDeDados.RetornaTabela("select descricao from convenios where id = " & id, 0)
                If dt.Rows.Count Then
                    retorno = dt.Rows(0).Item("descricao").ToString()
                End If
            End Using
        Catch ex As Exception
            GravaErro(_sessao, ex)
        End Try

        Return retorno
    End Function

    Public Function RetornarTipoConvenio(id As Integer) As TipoConvenio
        Try
            ' The stored Byte is turned back into the enum by value, relying on the member order
            ' kept in TipoConvenio.
            Using dt = _bancoDeDados.RetornaTabela("select tipo from convenios where id = " & id, 0)
                If dt.Rows.Count Then
                    Return CByte(dt.Rows(0).Item("tipo"))
                End If
            End Using
        Catch ex As Exception
            GravaErro(_sessao, ex)
        End Try
    End Function

    Public Function DeveExigirJustificativa(idConvenio As Integer) As Boolean
        Try
            ' With no row, or when the query or CBool throws, execution reaches End Function and
            ' the Boolean default False is returned.
            Using dt = _bancoDeDados.RetornaTabela("select exigir_justificativa from convenios where id = " & idConvenio, 0)
                If dt.Rows.Count Then
                    Return CBool(dt.Rows(0).Item("exigir_justificativa"))
                End If
            End Using
        Catch ex As Exception
            GravaErro(_sessao, ex)
        End Try
    End Function


#Region " Funções Privadas "

    ''' <summary>
    ''' Checks run in order and the first failure wins: empty or null description, characters
    ''' rejected by AntiSQLIn, missing session user, then a duplicate description.
    ''' </summary>
    Private Function ConsistirDados(dadosConvenio As DadosConvenio) As ResultadoGravacaoConvenio
        If String.IsNullOrEmpty(dadosConvenio.Descricao) Then
            Return ResultadoGravacaoConvenio.DescricaoVazia
        End If

        If _bancoDeDados.AntiSQLIn(dadosConvenio.Descricao) Then
            Return ResultadoGravacaoConvenio.DescricaoCaracteresInvalidos
        End If

        ' Comparing an Integer with Nothing compares it with 0, so a user ID of 0 counts as no
        ' user.
        If _sessao.DadosUsuario.ID = Nothing Then
            Return ResultadoGravacaoConvenio.UsuarioNaoEncontrado
        End If

        Dim sql As New System.Text.StringBuilder
        sql.Append("select id from convenios ")
        sql.Append(" where descricao = '")
        sql.Append(Replace(dadosConvenio.Descricao, "'", "''"))
        sql.Append("'")

        ' A nonzero Id (alteration) excludes the record itself from the duplicate search, while 0
        ' (inclusion) checks every row; for Id 7 and description X the query becomes select id
        ' from convenios where descricao = 'X' and id <> 7.
        If dadosConvenio.Id Then
            sql.Append(" and id <> ")
            sql.Append(dadosConvenio.Id)
        End If

        ' Existe outro registro com a mesma descrição
        If _bancoDeDados.TemRegistros(sql.ToString(), 0) Then
            Return ResultadoGravacaoConvenio.DescricaoJaExistente
        End If

        Return ResultadoGravacaoConvenio.OK
    End Function

    Private Function ConsistirDadosExclusao(idConvenio As Integer) As ResultadoExclusaoConvenio
        ' Any ticket with this convenio_id blocks deletion; this is tested before the user check,
        ' so when both apply the result is RegistroEmTickets.
        If _bancoDeDados.TemRegistros("select id from tickets where convenio_id = " & idConvenio, 0) Then
            Return ResultadoExclusaoConvenio.RegistroEmTickets
        End If

        If _sessao.DadosUsuario.ID = Nothing Then
            Return ResultadoExclusaoConvenio.UsuarioNaoEncontrado
        End If

        Return ResultadoExclusaoConvenio.OK
    End Function

#End Region
End Class
