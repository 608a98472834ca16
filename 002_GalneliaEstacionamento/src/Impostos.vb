Imports Galnelia.Comum

#Region "Impostos"

''' <summary>
''' Keeps tax records in the impostos table: validated inserts and updates that fill audit columns,
''' deletes by id, lookups by id or name, and a total of every tax over a calculation base.
''' </summary>
Public Class Impostos

#Region "Constantes&Atributos"

    ''' <summary>
    ''' Session that supplies the current user id for validation and the audit columns, and is
    ''' passed to GeraLog and GravaErro.
    ''' </summary>
    Private _sessao As Sessao
    ''' <summary>
    ''' One connection shared by every method. Each write runs as Inicia_Insert, Inicia_Update or
    ''' Inicia_Delete, then Insere_Campo and Insere_Where, then Atualiza, so the calls for one write
    ''' stay together.
    ''' </summary>
    Private _bancoDeDados As DBA.IDBConnection


#End Region


#Region "Construtor"

    Public Sub New(ByRef SessaoAtual As Sessao)

        _sessao = SessaoAtual
        ' Created once here, so all calls on this instance reuse the same connection object.
        _bancoDeDados = Cria_Database(_sessao)

    End Sub

#End Region


#Region "Classes e Métodos Públicos"

    ''' <summary>
    ''' Outcome of IncluirImposto and AlterarImposto. RegistroNaoEncontrado is also the value used
    ''' when a write throws or, on insert, affects no rows.
    ''' </summary>
    Public Enum ResultadoGravacaoImposto As Byte
        OK
        NomeVazio
        NomeCaracsInvalidos
        BaseInvalida
        AliquotaInvalida
        NomeJaExistente
        UsuarioNaoEncontrado
        RegistroNaoEncontrado
    End Enum

    Public Enum ResultadoExclusaoImposto As Byte
        OK
        RegistroNaoEncontrado
        UsuarioNaoEncontrado
    End Enum

    ''' <summary>
    ''' Tax record filled by CarregarDados. Base and Aliquota must both be above zero to pass
    ''' ConsistirDados.
    ''' </summary>
    Public Structure stuIMPOSTO
        Public Id As Integer
        Public Nome As String
        Public Base As Decimal
        Public Aliquota As Decimal
        Public ControleReg As ControleDeRegistro
    End Structure

    ''' <summary>
    ''' Validates the data and rejects a name already in use. It then inserts the row with the
    ''' creation user and time, and on success logs event 204 with the new id.
    ''' </summary>
    Public Function IncluirImposto(dadosImposto As stuIMPOSTO) As ResultadoGravacaoImposto
        Dim mensagem As ResultadoGravacaoImposto

        Try
            mensagem = ConsistirDados(dadosImposto)
            If mensagem <> ResultadoGravacaoImposto.OK Then Return mensagem

            ' Names are unique by exact match, so RetornarId can later find this record by name
            ' alone.
            If _bancoDeDados.TemRegistros("SELECT ID FROM impostos WHERE nome = '" & dadosImposto.Nome & "'") Then Return ResultadoGravacaoImposto.NomeJaExistente

            _bancoDeDados.Inicia_Insert("impostos")
            _bancoDeDados.Insere_Campo("nome", dadosImposto.Nome, DBA.TiposCampos.Texto)
            _bancoDeDados.Insere_Campo("base", dadosImposto.Base, DBA.TiposCampos.Romaneio)
            _bancoDeDados.Insere_Campo("aliquota", dadosImposto.Aliquota, DBA.TiposCampos.Romaneio)
            _bancoDeDados.Insere_Campo("criacao_usu_id", _sessao.DadosUsuario.ID, DBA.TiposCampos.Inteiro)
            _bancoDeDados.Insere_Campo("criacao_data", Now, DBA.TiposCampos.DataHora)

            ' Atualiza returns the number of affected rows. Zero means nothing was inserted, which
            ' is reported as RegistroNaoEncontrado.
            Dim ret = _bancoDeDados.Atualiza()

            If ret > 0 Then
                _bancoDeDados.RetornaUltimoID("impostos")

                mensagem = ResultadoGravacaoImposto.OK

                ' The id is read back by name because the value from RetornaUltimoID is not kept.
                GeraLog(_sessao, 204, "ID " & RetornarId(dadosImposto.Nome))
            Else
                mensagem = ResultadoGravacaoImposto.RegistroNaoEncontrado
            End If

        Catch ex As Exception
            ' Any exception is logged and reported as RegistroNaoEncontrado.
            GravaErro(_sessao, ex)
            mensagem = ResultadoGravacaoImposto.RegistroNaoEncontrado
        End Try

        Return mensagem
    End Function

    ''' <summary>
    ''' Runs the same validation as IncluirImposto but writes the alteracao_ audit columns. The name
    ''' check excludes the record's own id, so a record may keep its current name.
    ''' </summary>
    Public Function AlterarImposto(impostoID As Integer, dadosImposto As stuIMPOSTO) As ResultadoGravacaoImposto
        Dim mensagem As ResultadoGravacaoImposto

        Try
            mensagem = ConsistirDados(dadosImposto)
            If mensagem <> ResultadoGravacaoImposto.OK Then Return mensagem

            ' A missing id only sets the result here. The name check below still runs, so
            ' NomeJaExistente wins if both conditions hold.
            If Not _bancoDeDados.TemRegistros("SELECT ID FROM impostos WHERE ID = " & impostoID) Then mensagem = ResultadoGravacaoImposto.RegistroNaoEncontrado

            If _bancoDeDados.TemRegistros("SELECT ID FROM impostos WHERE nome = '" & dadosImposto.Nome & "' and id <> " & impostoID) Then Return ResultadoGravacaoImposto.NomeJaExistente

            ' The update runs only when the id exists. Its affected-row count is not checked, so
            ' OK follows any update that does not throw.
            If mensagem = ResultadoGravacaoImposto.OK Then
                _bancoDeDados.Inicia_Update("impostos")
                _bancoDeDados.Insere_Campo("nome", dadosImposto.Nome, DBA.TiposCampos.Texto)
                _bancoDeDados.Insere_Campo("base", dadosImposto.Base, DBA.TiposCampos.Romaneio)
                _bancoDeDados.Insere_Campo("aliquota", dadosImposto.Aliquota, DBA.TiposCampos.Romaneio)
                _bancoDeDados.Insere_Campo("alteracao_usu_id", _sessao.DadosUsuario.ID, DBA.TiposCampos.Inteiro)
                _bancoDeDados.Insere_Campo("alteracao_data", Now, DBA.TiposCampos.DataHora)
                _bancoDeDados.Insere_Where("id", impostoID, DBA.TiposCampos.Inteiro)
                _bancoDeDados.Atualiza()

                GeraLog(_sessao, 205, "ID " & impostoID)

                mensagem = ResultadoGravacaoImposto.OK
            End If
        Catch ex As Exception
            GravaErro(_sessao, ex)
            mensagem = ResultadoGravacaoImposto.RegistroNaoEncontrado
        End Try

        Return mensagem
    End Function

    ''' <summary>
    ''' Deletes by id. Zero affected rows or an exception both give RegistroNaoEncontrado, and event
    ''' 206 is logged only after a delete that removed a row.
    ''' </summary>
    Public Function ExcluirImposto(impostoID As Integer) As ResultadoExclusaoImposto

        ' User id 0 means no logged-in user, and the table is not touched.
        If _sessao.DadosUsuario.ID = 0 Then
            Return ResultadoExclusaoImposto.UsuarioNaoEncontrado
        End If

        Dim resultado As ResultadoExclusaoImposto = ResultadoExclusaoImposto.OK

        Try
            _bancoDeDados.Inicia_Delete("impostos")
            _bancoDeDados.Insere_Where("id", impostoID, DBA.TiposCampos.Inteiro)

            If _bancoDeDados.Atualiza() = 0 Then
                resultado = ResultadoExclusaoImposto.RegistroNaoEncontrado
            Else
                GeraLog(_sessao, 206, "ID " & impostoID)
            End If

        Catch ex As Exception
            GravaErro(_sessao, ex)
            resultado = ResultadoExclusaoImposto.RegistroNaoEncontrado
        End Try

        Return resultado

    End Function

    ''' <summary>
    ''' Looks up a tax by name. It returns False when AntiSQLIn flags the name, when no row matches,
    ''' or on an exception, and in those cases dadosImposto is left as passed in.
    ''' </summary>
    Public Function LocalizarImposto(ByVal nome As String, ByRef dadosImposto As stuIMPOSTO) As Boolean
        Dim ret As Boolean

        Try
            If _bancoDeDados.AntiSQLIn(nome) Then Return False

            Dim datatable = _bancoDeDados.RetornaTabela("SELECT * FROM impostos WHERE nome = '" & nome & "'")

            ' Rows.Count is used as a Boolean, so any nonzero count means found, and only the
            ' first row is loaded.
            If datatable.Rows.Count Then
                CarregarDados(datatable, dadosImposto)
                ret = True

                datatable.Dispose()
            Else
                ret = False
            End If

        Catch ex As Exception
            GravaErro(_sessao, ex)
        End Try

        Return ret
    End Function

    ''' <summary>
    ''' Returns 0 when the name is flagged, not found, or the query fails. Return Nothing on an
    ''' Integer also yields 0.
    ''' </summary>
    Public Function RetornarId(ByVal nome As String) As Integer
        Dim ret As Integer = 0

        Try
            If _bancoDeDados.AntiSQLIn(nome) Then Return Nothing

            Dim datatable = _bancoDeDados.RetornaTabela("SELECT ID FROM impostos WHERE nome = '" & nome & "'")

            If datatable.Rows.Count Then
                ret = CType(datatable.Rows(0).Item(0), Integer)
            End If

            datatable.Dispose()

        Catch ex As Exception
            GravaErro(_sessao, ex)
        End Try

        Return ret
    End Function

    ''' <summary>
    ''' Returns an empty string when no row has the id or the query fails.
    ''' </summary>
    Public Function RetornarNome(ByVal impostoId As Integer) As String
        Dim nome As String = String.Empty

        Try
            Dim datatable = _bancoDeDados.RetornaTabela("SELECT nome FROM impostos WHERE id = " & impostoId)

            If datatable.Rows.Count Then
                nome = datatable.Rows(0).Item(0).ToString
            End If

            datatable.Dispose()

        Catch ex As Exception
            GravaErro(_sessao, ex)
        End Try

        Return nome
    End Function

    ''' <summary>
    ''' The result is set through the function name, so an exception leaves it at the default False.
    ''' </summary>
    Public Function LocalizarImposto(impostoID As Integer, ByRef dadosImposto As stuIMPOSTO) As Boolean

        Try
            Dim datatable = _bancoDeDados.RetornaTabela("SELECT * FROM impostos WHERE ID = " & impostoID)
            If datatable.Rows.Count Then
                CarregarDados(datatable, dadosImposto)
                LocalizarImposto = True
                datatable.Dispose()
            Else
                LocalizarImposto = False
            End If
        Catch ex As Exception
            GravaErro(_sessao, ex)
        End Try

    End Function

    ''' <summary>
    ''' Adds up CalcularImposto for every tax row in id order. With no rows the result is 0, and an
    ''' exception stops the loop and returns the sum reached so far.
    ''' </summary>
    Public Function CalcularImpostos(baseDeCalculo As Double) As Double
        Dim resultado As Double

        Try
            Dim datatable = _bancoDeDados.RetornaTabela("SELECT id FROM impostos ORDER BY id")

            For Each impostoRow As DataRow In datatable.Rows
                ' Each tax is read again by id inside CalcularImposto, so n taxes cost n+1
                ' queries.
                resultado += CalcularImposto(baseDeCalculo, CInt(impostoRow.Item(0)))
            Next
        Catch ex As Exception
            GravaErro(_sessao, ex)
        End Try

        Return resultado
    End Function

#End Region


#Region "Classes e Métodos Privados"

    ''' <summary>
    ''' Checks stop at the first failure. The Nothing test comes before Trim so Trim never runs on
    ''' null, and an empty name "" passes that test and is caught as NomeVazio by the length test.
    ''' </summary>
    Private Function ConsistirDados(dados As stuIMPOSTO) As ResultadoGravacaoImposto
        Try
            If dados.Nome Is Nothing Then
                Return ResultadoGravacaoImposto.NomeVazio
            End If

            ' Zero and negative values are both rejected. For example, Base 0 returns BaseInvalida
            ' even if Aliquota is also invalid.
            If dados.Base <= 0 Then
                Return ResultadoGravacaoImposto.BaseInvalida
            End If

            If dados.Aliquota <= 0 Then
                Return ResultadoGravacaoImposto.AliquotaInvalida
            End If

            If _bancoDeDados.AntiSQLIn(dados.Nome) Then
                Return ResultadoGravacaoImposto.NomeCaracsInvalidos
            End If

            If dados.Nome.Trim.Length = 0 Then
                Return ResultadoGravacaoImposto.NomeVazio
            End If

            ' Reached only after the data checks pass, so a bad name is reported before a missing
            ' user.
            If _sessao.DadosUsuario.ID = 0 Then
                Return ResultadoGravacaoImposto.UsuarioNaoEncontrado
            End If
        Catch ex As Exception
            GravaErro(_sessao, ex)
        End Try

        Return ResultadoGravacaoImposto.OK
    End Function

    ''' <summary>
    ''' Fills the struct from the first row only. Audit columns holding DBNull are skipped, so those
    ''' ControleReg fields keep whatever the struct already held.
    ''' </summary>
    Private Sub CarregarDados(ByRef datatable As DataTable, ByRef dadosImposto As stuIMPOSTO)
        Try
            With datatable
                dadosImposto.Id = CType(.Rows(0).Item("id"), Integer)
                dadosImposto.Nome = .Rows(0).Item("nome").ToString
                dadosImposto.Base = CType(.Rows(0).Item("base"), Decimal)
                dadosImposto.Aliquota = CType(.Rows(0).Item("aliquota"), Decimal)

                If Not IsDBNull(.Rows(0).Item("criacao_usu_id")) Then
                    dadosImposto.ControleReg.CriacaoIDUsuario = CType(.Rows(0).Item("criacao_usu_id"), Integer)
                End If
                If Not IsDBNull(.Rows(0).Item("criacao_data")) Then
                    dadosImposto.ControleReg.CriacaoData = CType(.Rows(0).Item("criacao_data"), Date)
                End If
                If Not IsDBNull(.Rows(0).Item("alteracao_usu_id")) Then
                    dadosImposto.ControleReg.AlteracaoIDUsuario = CType(.Rows(0).Item("alteracao_usu_id"), Integer)
                End If
                If Not IsDBNull(.Rows(0).Item("alteracao_data")) Then
                    dadosImposto.ControleReg.AlteracaoData = CType(.Rows(0).Item("alteracao_data"), Date)
                End If
            End With
        Catch ex As Exception
            GravaErro(_sessao, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Computes base / 10000 × Base × Aliquota. For example, base 1000 with Base 50 and Aliquota 10
    ''' gives 1000 / 10000 × 50 × 10 = 50, which is 10% of 50% of 1000.
    ''' </summary>
    Private Function CalcularImposto(baseDeCalculo As Double, impostoId As Integer) As Double
        Dim resultado As Double

        Try
            Dim dadosImposto As stuIMPOSTO = Nothing
            ' If the id is not found the struct stays at its defaults, Base and Aliquota are 0,
            ' and this tax adds 0.
            LocalizarImposto(impostoId, dadosImposto)
            resultado = baseDeCalculo / 10000 * CDbl(dadosImposto.Base) * CDbl(dadosImposto.Aliquota)
        Catch ex As Exception
            GravaErro(_sessao, ex)
        End Try

        Return resultado
    End Function

#End Region

End Class

#End Region
