' Maps ids from an external source database to the matching ids in the base database, and copies
' configuration, registration, company and bank data from the source into the base. Most lookups
' read a natural key such as a description, name or plate from the external connection by external
' id, then ask a base-side class for the id that has that key. Other lookups query the base
' connection directly on several matching columns. Results are cached in per-type dictionaries
' keyed by external id, and are added only when a match is found, so misses are looked up again on
' every call. Each import routine sets the progress message and step first, raises Progresso per
' row, stops when _cancelar is set, and wraps failures in ImportacaoBancoTabelaException carrying
' the step and a row count or index.
Imports System.Text
Imports Galnelia.Comum
Imports Galnelia.DBA
Imports System.ServiceModel

Partial Public Class ImportacaoBanco
    'Dicionarios
    Private ReadOnly _dicionarioNumerosHistoricosEstados As New Dictionary(Of Integer, Integer)

#Region "Localizar Ids no Banco Base"
    ''' <summary>
    ''' Resolves a number-history row to its base id by matching person, start date, start time,
    ''' number type and number on the base connection; the external row id serves only as the cache
    ''' key. When several base rows match, the first returned row wins, and when none match the
    ''' result is 0.
    ''' </summary>
    Private Function LocalizarNumeroHistoricoIdBancoBase(ByVal linhaNumeroHistorico As DataRow, ByVal pessoaId As Integer) As Integer
        ' Assigning Nothing to an Integer stores 0, so 0 is what callers receive for "not found"
        ' here and in the other lookups below.
        Dim retorno As Integer = Nothing
        If _dicionarioNumerosHistoricos.ContainsKey(CInt(linhaNumeroHistorico("id"))) Then
            retorno = _dicionarioNumerosHistoricos(CInt(linhaNumeroHistorico("id")))
        Else
            Dim comando As New StringBuilder
            comando.Append("select id from numeros_historico where pessoa_id = ")
            comando.Append(pessoaId)
            comando.Append(" and data_inicio = ")
            ' DataSQL turns the date into the literal text used in the where clause, so the
            ' comparison follows the base connection's date format.
            comando.Append(_conexao.DataSQL(CDate(linhaNumeroHistorico("data_inicio"))))
            comando.Append(" and hora_inicio = '")
            ' Doubling single quotes keeps a quote inside the value from closing the SQL literal;
            ' for example, 10'30 becomes '10''30'.
            comando.Append(linhaNumeroHistorico("hora_inicio").ToString.Replace("'", "''"))
            comando.Append("' and tipo_numero = ")
            ' tipo_numero is appended without quotes, so it is compared as a numeric value.
            comando.Append(linhaNumeroHistorico("tipo_numero").ToString)
            comando.Append(" and numero ")
            ' A null number needs "is null", because "= null" never matches a row in SQL.
            If linhaNumeroHistorico("numero") Is DBNull.Value Then
                comando.Append("is null")
            Else
                comando.Append("= '")
                comando.Append(linhaNumeroHistorico("numero").ToString.Replace("'", "''"))
                comando.Append("'")
            End If

            Using tabela As DataTable = _conexao.RetornaTabela(comando.ToString, 0)
                If tabela.Rows.Count <> 0 Then retorno = CInt(tabela.Rows(0)("id"))
            End Using
        End If
        Return retorno
    End Function

    ''' <summary>
    ''' Resolves a state-history row to its base id by matching person, state, start date and start
    ''' time; returns 0 when no base row matches.
    ''' </summary>
    Private Function LocalizarNumeroHistoricoEstadoIdBancoBase(ByVal linhaNumeroHistorico As DataRow, ByVal pessoaId As Integer) As Integer
        Dim retorno As Integer = Nothing
        ' This keeps its own cache, apart from the number-history lookup, since the two tables
        ' have independent ids.
        If _dicionarioNumerosHistoricosEstados.ContainsKey(CInt(linhaNumeroHistorico("id"))) Then
            retorno = _dicionarioNumerosHistoricosEstados(CInt(linhaNumeroHistorico("id")))
        Else
            Dim comando As New StringBuilder
            comando.Append("SELECT id FROM estado_historico WHERE pessoa_id = ")
            comando.Append(pessoaId)
            comando.Append(" AND estado = ")
            ' estado is appended unquoted, so the source value must be numeric text for the query
            ' to be valid.
            comando.Append(linhaNumeroHistorico("estado").ToString)
            comando.Append(" AND data_inicio = ")
            comando.Append(_conexao.DataSQL(CDate(linhaNumeroHistorico("data_inicio"))))
            comando.Append(" AND hora_inicio = '")
            comando.Append(linhaNumeroHistorico("hora_inicio").ToString.Replace("'", "''"))
            comando.Append("'")

            Using tabela As DataTable = _conexao.RetornaTabela(comando.ToString, 0)
                If tabela.Rows.Count <> 0 Then retorno = CInt(tabela.Rows(0)("id"))
            End Using
        End If
        Return retorno
    End Function


    ''' <summary>
    ''' Reads the price table's description from the external database, then asks TabelaPrecos for
    ''' the base id with that description. A description that is missing on either side gives 0 and
    ''' is not cached, so it is queried again on the next call.
    ''' </summary>
    Private Function LocalizarTabelaPrecoIdBancoBase(ByVal tabelaPrecoIdExterno As Integer) As Integer
        Dim retorno As Integer = Nothing
        If _dicionarioTabelaPrecos.ContainsKey(tabelaPrecoIdExterno) Then
            retorno = _dicionarioTabelaPrecos(tabelaPrecoIdExterno)
        Else
            Dim tabelaPrecos As New TabelaPrecos(_sessao)
            Using tabela As DataTable = _conexaoExterna.RetornaTabela("select descricao from tabela_precos where id = " & tabelaPrecoIdExterno.ToString, 0)
                If tabela.Rows.Count <> 0 Then
                    retorno = tabelaPrecos.RetornaID(tabela.Rows(0)("descricao").ToString)
                End If
            End Using
            ' For an Integer, comparing with Nothing is the same as comparing with 0, so only real
            ' ids are cached.
            If retorno <> Nothing Then
                _dicionarioTabelaPrecos.Add(tabelaPrecoIdExterno, retorno)
            End If
        End If

        Return retorno
    End Function

    ''' <summary>
    ''' A price-table item is identified by its parent table plus its "de" value. The parent's
    ''' external id is first mapped through LocalizarTabelaPrecoIdBancoBase, which also fills the
    ''' price-table cache, before RetornarID searches for the item within that base table.
    ''' </summary>
    Private Function LocalizarTabelaPrecoItemIdBancoBase(ByVal tabelaPrecoItemIdExterno As Integer) As Integer
        Dim retorno As Integer = Nothing
        If _dicionarioTabelaPrecosItem.ContainsKey(tabelaPrecoItemIdExterno) Then
            retorno = _dicionarioTabelaPrecosItem(tabelaPrecoItemIdExterno)
        Else
            Dim tabelaPrecosItens As New TabelaPrecosItens(_sessao)
            Using tabela As DataTable = _conexaoExterna.RetornaTabela("select tabela_precos_id, de from tabela_precos_itens where id = " _
                                                              & tabelaPrecoItemIdExterno.ToString, 0)
                If tabela.Rows.Count <> 0 Then
                    retorno = tabelaPrecosItens.RetornarID(LocalizarTabelaPrecoIdBancoBase(CInt(tabela.Rows(0)("tabela_precos_id"))),
                                                             tabela.Rows(0)("de").ToString)
                End If
            End Using
            If retorno <> Nothing Then
                _dicionarioTabelaPrecosItem.Add(tabelaPrecoItemIdExterno, retorno)
            End If
        End If

        Return retorno
    End Function

    ''' <summary>
    ''' Maps a station through its nome column; it follows the same read-key, find-base-id,
    ''' cache-on-hit pattern as the price tables.
    ''' </summary>
    Private Function LocalizarEstacaoIdBancoBase(ByVal estacaoIdExterno As Integer) As Integer
        Dim retorno As Integer = Nothing
        If _dicionarioEstacoes.ContainsKey(estacaoIdExterno) Then
            retorno = _dicionarioEstacoes(estacaoIdExterno)
        Else
            Dim estacoes As New Estacoes(_sessao)
            Using tabela As DataTable = _conexaoExterna.RetornaTabela("select nome from estacoes where id = " & estacaoIdExterno.ToString, 0)
                If tabela.Rows.Count <> 0 Then
                    retorno = estacoes.RetornaID(tabela.Rows(0)("nome").ToString)
                End If
            End Using
            If retorno <> Nothing Then
                _dicionarioEstacoes.Add(estacaoIdExterno, retorno)
            End If
        End If

        Return retorno
    End Function

    ''' <summary>
    ''' Event records have no cache. Each call queries the base by date, hour and process id taken
    ''' from the struct, and returns the first match or 0. ProcessoID is compared directly with the
    ''' base processo_id column, so it must already hold a base-side id.
    ''' </summary>
    Private Function LocalizarEventoRegistroIdBancoBase(ByVal dadosEventoRegistro As EventosRegistrosEstacionamento.stuREGISTRO) As Integer
        Dim strComando As New StringBuilder
        strComando.Append("select id from eventos_registros where data = ")
        strComando.Append(_conexao.DataSQL(dadosEventoRegistro.Data))
        strComando.Append(" and hora = ")
        ' Hora is appended with ToString and no quotes, so it is compared as a numeric value.
        strComando.Append(dadosEventoRegistro.Hora.ToString)
        strComando.Append(" and processo_id = ")
        strComando.Append(dadosEventoRegistro.ProcessoID.ToString)

        Using tabela As DataTable = _conexao.RetornaTabela(strComando.ToString, 0)
            If tabela.Rows.Count <> 0 Then
                Return CInt(tabela.Rows(0)("id"))
            End If
        End Using
        Return Nothing
    End Function

    ''' <summary>
    ''' Maps a process by its descricao column. The query selects every column, but only descricao
    ''' is used.
    ''' </summary>
    Private Function LocalizarProcessoIdBancoBase(ByVal processoIdExterno As Integer) As Integer
        Dim retorno As Integer = Nothing
        If _dicionarioProcessos.ContainsKey(processoIdExterno) Then
            retorno = _dicionarioProcessos(processoIdExterno)
        Else
            Dim processos As New Processos(_sessao)
            Using tabela As DataTable = _conexaoExterna.RetornaTabela("select * from processos where id = " & processoIdExterno.ToString, 0)
                If tabela.Rows.Count <> 0 Then
                    retorno = processos.RetornaID(tabela.Rows(0)("descricao").ToString)
                End If
            End Using
            If retorno <> Nothing Then
                _dicionarioProcessos.Add(processoIdExterno, retorno)
            End If
        End If

        Return retorno
    End Function

    ''' <summary>
    ''' Has no cache; every call reads n_identificador from the external database and lets
    ''' LocalizarTicket fill the struct passed to it. The struct starts new, so when the external
    ''' row is missing, the returned ID stays at its default value.
    ''' </summary>
    Private Function LocalizarTicketIdBancoBase(ByVal ticketIdExterno As Integer) As Integer
        Dim tickets As New Tickets(_sessao, False)
        Dim ticket As New Tickets.stuTICKET
        Using tabela As DataTable = _conexaoExterna.RetornaTabela("select n_identificador from tickets where id = " & ticketIdExterno.ToString, 0)
            If tabela.Rows.Count <> 0 Then
                tickets.LocalizarTicket(tabela.Rows(0)("n_identificador").ToString, ticket)
            End If
        End Using

        Return ticket.ID
    End Function

    ''' <summary>
    ''' Maps a vehicle through its placa column and caches the base id only when one is found.
    ''' </summary>
    Private Function LocalizarVeiculoIdBancoBase(ByVal veiculoIdExterno As Integer) As Integer
        Dim retorno As Integer = Nothing
        If _dicionarioVeiculos.ContainsKey(veiculoIdExterno) Then
            retorno = _dicionarioVeiculos(veiculoIdExterno)
        Else
            Dim veiculos As New Veiculos(_sessao)
            Using tabela As DataTable = _conexaoExterna.RetornaTabela("select placa from veiculos where id = " & veiculoIdExterno.ToString, 0)
                If tabela.Rows.Count <> 0 Then
                    retorno = veiculos.RetornaID(tabela.Rows(0)("placa").ToString)
                End If
            End Using
            If retorno <> Nothing Then
                _dicionarioVeiculos.Add(veiculoIdExterno, retorno)
            End If
        End If

        Return retorno
    End Function

    ''' <summary>
    ''' Despite its name, this returns a base id like the other lookups: it reads the description
    ''' from the external database and resolves it with TiposServicos. retorno has no initializer,
    ''' but an Integer local still starts at 0.
    ''' </summary>
    Private Function LocalizarTipoServicoIdBancoExterno(ByVal tipoServicoIdExterno As Integer) As Integer
        Dim retorno As Integer
        If _dicionarioTiposServicos.ContainsKey(tipoServicoIdExterno) Then
            retorno = _dicionarioTiposServicos(tipoServicoIdExterno)
        Else
            Dim tiposServicos As New TiposServicos(_sessao)
            Using tabela As DataTable = _conexaoExterna.RetornaTabela("select descricao from tipos_servicos where id = " &
                                                                        tipoServicoIdExterno.ToString, 0)
                If tabela.Rows.Count <> 0 Then
                    retorno = tiposServicos.RetornaID(tabela.Rows(0)("descricao").ToString)
                End If
            End Using
            If retorno <> Nothing Then
                _dicionarioTiposServicos.Add(tipoServicoIdExterno, retorno)
            End If
        End If

        Return retorno
    End Function

    ''' <summary>
    ''' Maps a service by description, using the same cache-on-hit pattern.
    ''' </summary>
    Private Function LocalizarServicoIdBancoBase(ByVal servicoIdExterno As Integer) As Integer
        Dim retorno As Integer
        If _dicionarioServicos.ContainsKey(servicoIdExterno) Then
            retorno = _dicionarioServicos(servicoIdExterno)
        Else
            Dim servicos As New Servicos(_sessao)
            Using tabela As DataTable = _conexaoExterna.RetornaTabela("select descricao from servicos where id = " &
                                                                        servicoIdExterno.ToString, 0)
                If tabela.Rows.Count <> 0 Then
                    retorno = servicos.RetornaID(tabela.Rows(0)("descricao").ToString)
                End If
            End Using
            If retorno <> Nothing Then
                _dicionarioServicos.Add(servicoIdExterno, retorno)
            End If
        End If

        Return retorno
    End Function

    ''' <summary>
    ''' Boletos are matched on the base by date, checking account and value, and the external boleto
    ''' id is used only as the cache key. contaCorrenteId is an external id; it is translated inside
    ''' the query through LocalizarContaCorrenteIdBancoBase, which may run its own external query
    ''' first.
    ''' </summary>
    Private Function LocalizarBoletoIdBancoBase(ByVal boletoIdExterno As Integer, ByVal data As Date, ByVal contaCorrenteId As Integer,
                                                ByVal valor As Double) As Integer
        Dim retorno As Integer = Nothing
        If _dicionarioBoletos.ContainsKey(boletoIdExterno) Then
            retorno = _dicionarioBoletos(boletoIdExterno)
        Else
            Dim comando As New StringBuilder
            comando.Append("select id from boletos where data = ")
            comando.Append(_conexao.DataSQL(data))
            comando.Append(" and conta_corrente_id = ")
            comando.Append(LocalizarContaCorrenteIdBancoBase(contaCorrenteId).ToString)
            ' The value goes through Double.ToString, which uses the current culture, before
            ' ValorSQL builds the SQL text.
            comando.Append(" and valor = " & _conexao.ValorSQL(valor.ToString))

            Using tabela As DataTable = _conexao.RetornaTabela(comando.ToString, 0)
                If tabela.Rows.Count <> 0 Then
                    retorno = CInt(tabela.Rows(0)("id"))
                End If
            End Using

            ' Only found boletos are cached, so a boleto with no base match runs both the account
            ' lookup and this query again on the next call.
            If retorno <> Nothing Then
                _dicionarioBoletos.Add(boletoIdExterno, retorno)
            End If
        End If

        Return retorno
    End Function

    ''' <summary>
    ''' Maps a checking account by its descricao column; LocalizarBoletoIdBancoBase also relies on
    ''' this mapping.
    ''' </summary>
    Private Function LocalizarContaCorrenteIdBancoBase(ByVal contaCorrenteIdExterno As Integer) As Integer
        Dim retorno As Integer = Nothing
        If _dicionarioContasCorrentes.ContainsKey(contaCorrenteIdExterno) Then
            retorno = _dicionarioContasCorrentes(contaCorrenteIdExterno)
        Else
            Dim contasCorrentes As New ContasCorrentes(_sessao)
            Using tabela As DataTable = _conexaoExterna.RetornaTabela("select descricao from contas_correntes where id = " &
                                                               contaCorrenteIdExterno.ToString, 0)
                If tabela.Rows.Count <> 0 Then
                    retorno = contasCorrentes.RetornaID(tabela.Rows(0)("descricao").ToString)
                End If
            End Using
            If retorno <> Nothing Then
                _dicionarioContasCorrentes.Add(contaCorrenteIdExterno, retorno)
            End If
        End If

        Return retorno
    End Function

    ''' <summary>
    ''' Maps an agreement by description through RetornarIdConvenio; the base id is cached only when
    ''' it is non-zero.
    ''' </summary>
    Private Function LocalizarConvenioIdBancoBase(ByVal convenioIdExterno As Integer) As Integer
        Dim retorno As Integer = Nothing
        If _dicionarioConvenios.ContainsKey(convenioIdExterno) Then
            retorno = _dicionarioConvenios(convenioIdExterno)
        Else
            Dim convenios As New Convenios(_sessao)
            Using tabela As DataTable = _conexaoExterna.RetornaTabela("select descricao from convenios where id = " & convenioIdExterno.ToString, 0)
                If tabela.Rows.Count <> 0 Then
                    retorno = convenios.RetornarIdConvenio(tabela.Rows(0)("descricao").ToString)
                End If
            End Using
            If retorno <> Nothing Then
                _dicionarioConvenios.Add(convenioIdExterno, retorno)
            End If
        End If

        Return retorno
    End Function

    ''' <summary>
    ''' Uses the same mapping written with an early return for a cache hit. Only positive ids are
    ''' cached, and 0 is returned when the type is missing on either side.
    ''' </summary>
    Private Function LocalizarTipoProdutoIdBancoBase(ByVal tipoProdutoIdExterno As Integer) As Integer
        If _dicionarioTiposProdutos.ContainsKey(tipoProdutoIdExterno) Then
            Return _dicionarioTiposProdutos(tipoProdutoIdExterno)
        End If

        Dim tipoProdutoId = 0
        Using tabela As DataTable = _conexaoExterna.RetornaTabela("select descricao from produtos_tipos where id = " & tipoProdutoIdExterno, 0)
            If tabela.Rows.Count > 0 Then
                tipoProdutoId = New TiposProdutos(_sessao).RetornaID(tabela.Rows(0)("descricao").ToString)
            End If
        End Using

        If tipoProdutoId > 0 Then _dicionarioTiposProdutos.Add(tipoProdutoIdExterno, tipoProdutoId)
        Return tipoProdutoId
    End Function

    ''' <summary>
    ''' Products are resolved by description through RetornarIdPelaDescricao. The method follows the
    ''' same cache-positive-only rule.
    ''' </summary>
    Private Function LocalizarProdutoIdBancoBase(ByVal produtoIdExterno As Integer) As Integer
        If _dicionarioProdutos.ContainsKey(produtoIdExterno) Then
            Return _dicionarioProdutos(produtoIdExterno)
        End If

        Dim produtoId = 0
        Using tabela As DataTable = _conexaoExterna.RetornaTabela("select descricao from produtos where id = " & produtoIdExterno, 0)
            If tabela.Rows.Count > 0 Then
                produtoId = New Produtos(_sessao).RetornarIdPelaDescricao(tabela.Rows(0)("descricao").ToString)
            End If
        End Using

        If produtoId > 0 Then _dicionarioProdutos.Add(produtoIdExterno, produtoId)
        Return produtoId
    End Function

    ''' <summary>
    ''' Maps an occurrence type by description, caching positive results only.
    ''' </summary>
    Private Function LocalizarTipoOcorrenciaIdBancoBase(ByVal tipoOcorrenciaIdExterno As Integer) As Integer
        If _dicionarioTiposOcorrencias.ContainsKey(tipoOcorrenciaIdExterno) Then
            Return _dicionarioTiposOcorrencias(tipoOcorrenciaIdExterno)
        End If

        Dim tipoOcorrenciaId = 0
        Using tabela As DataTable = _conexaoExterna.RetornaTabela("select descricao from tipos_ocorrencias where id = " & tipoOcorrenciaIdExterno, 0)
            If tabela.Rows.Count > 0 Then
                tipoOcorrenciaId = New TiposOcorrencias(_sessao).RetornaID(tabela.Rows(0)("descricao").ToString)
            End If
        End Using

        If tipoOcorrenciaId > 0 Then _dicionarioTiposOcorrencias.Add(tipoOcorrenciaIdExterno, tipoOcorrenciaId)
        Return tipoOcorrenciaId
    End Function

    ''' <summary>
    ''' Maps a location by description, caching positive results only.
    ''' </summary>
    Private Function LocalizarLocalIdBancoBase(ByVal localIdExterno As Integer) As Integer
        If _dicionarioLocais.ContainsKey(localIdExterno) Then
            Return _dicionarioLocais(localIdExterno)
        End If

        Dim localId = 0

        Using tabela As DataTable = _conexaoExterna.RetornaTabela("select descricao from locais where id = " & localIdExterno, 0)
            If tabela.Rows.Count > 0 Then
                localId = New Locais(_sessao).RetornaID(tabela.Rows(0)("descricao").ToString)
            End If
        End Using

        If localId > 0 Then _dicionarioLocais.Add(localIdExterno, localId)
        Return localId
    End Function

    ''' <summary>
    ''' Maps a camera by description, caching positive results only.
    ''' </summary>
    Private Function LocalizarCameraIdBancoBase(ByVal cameraIdExterno As Integer) As Integer
        If _dicionarioCameras.ContainsKey(cameraIdExterno) Then
            Return _dicionarioCameras(cameraIdExterno)
        End If

        Dim cameraId = 0
        Using tabela As DataTable = _conexaoExterna.RetornaTabela("select descricao from cameras where id = " & cameraIdExterno, 0)
            If tabela.Rows.Count > 0 Then
                cameraId = New Cameras(_sessao).RetornaID(tabela.Rows(0)("descricao").ToString)
            End If
        End Using

        If cameraId > 0 Then _dicionarioCameras.Add(cameraIdExterno, cameraId)
        Return cameraId
    End Function
#End Region

#Region "Importacao de base"
    ''' <summary>
    ''' Lists every configuration name in the external database and copies each value into the base
    ''' session with ImportarConfiguracao. informacaoErro counts configs already saved, so on
    ''' failure the exception reports how many were copied before the error. Progress is reported
    ''' one-based, as count + 1 of the total.
    ''' </summary>
    Private Sub ImportarConfiguracoes()
        _mensagemProgresso = _sessao.TraduzPalavra("Importando") & " " & _sessao.TraduzPalavra("configurações").ToLower
        _passoImportacao = PassosImportacao.Configuracoes
        Dim informacaoErro = 0
        Try
            Using tabela As DataTable = _conexaoExterna.RetornaTabela("select nome from configs", 0)
                For Each linha As DataRow In tabela.Rows
                    RaiseEvent Progresso(_mensagemProgresso, informacaoErro + 1, tabela.Rows.Count)
                    ' Cancelling leaves the configs already saved in place and skips the refresh
                    ' of _usaNIdentificadorAutomatico below.
                    If _cancelar Then Exit Sub
                    ImportarConfiguracao(linha("nome").ToString)
                    informacaoErro += 1
                Next
                ' Read only after all configs are saved, so the flag reflects the imported value.
                ' The comparison with "True" is an exact, case-sensitive match.
                _usaNIdentificadorAutomatico = _sessao.LerConfig("NIdentificadorAutomatico").Equals("True")
            End Using
        Catch ex As Exception
            Comum.modPUBLICO.GravaErro(_sessao, ex)
            Throw New ImportacaoBancoTabelaException(_passoImportacao, informacaoErro, "configs")
        End Try
    End Sub

    Private Sub ImportarConfiguracao(ByVal nomeConfiguracao As String)
        ' Queries the value again for this single name. A missing row or a null value is saved as
        ' an empty string, so the config name still exists in the base.
        Using tabela As DataTable = _conexaoExterna.RetornaTabela("select valor from configs where nome = '" & nomeConfiguracao.Replace("'", "''") & "'", 0)
            Dim valorConfiguracao = String.Empty
            If tabela.Rows.Count <> 0 Then
                If tabela.Rows(0)("valor") IsNot DBNull.Value Then
                    valorConfiguracao = tabela.Rows(0)("valor").ToString
                End If
            End If
            _sessao.SalvarConfig(nomeConfiguracao, valorConfiguracao)
        End Using
    End Sub

    ''' <summary>
    ''' Merges the external registration row into the base registration. It first reads the current
    ''' base values with RetornaConfigRegistro, then raises each value only when the external one is
    ''' larger, so importing never lowers a limit. Only the first row is used, and an empty table
    ''' returns without any change.
    ''' </summary>
    Private Sub ImportarRegistro()
        _mensagemProgresso = _sessao.TraduzPalavra("Importando") & " " & _sessao.TraduzPalavra("registro").ToLower
        _passoImportacao = PassosImportacao.Registro
        Try
            Using tabela As DataTable = _conexaoExterna.RetornaTabela("select * from registro_sistema_config", 0)
                If tabela.Rows.Count = 0 Then Exit Sub
                Dim registro As New RegistroSistema(_sessao)
                Dim quantidadePessoasRegistroDiasUso As RegistroSistema.TiposQuantidadesPessoas
                Dim numeroEquipamentosRegistro As Integer
                Dim dataBaseControleRecursos As String = Nothing
                Dim modalidadeRegistro As RegistroSistema.ModalidadeRegistro
                Dim usaAcessoNetApp As Boolean
                Dim dadosRegistroLimpos As Boolean
                Dim dataExpiraRegistro As Date
                Dim controleBackup As Boolean
                Dim linha As DataRow = tabela.Rows(0)
                registro.RetornaConfigRegistro(quantidadePessoasRegistroDiasUso, numeroEquipamentosRegistro, Nothing, dadosRegistroLimpos,
                                               dataExpiraRegistro, controleBackup, modalidadeRegistro, dataBaseControleRecursos,
                                               usaAcessoNetApp)
                'Para evitar bug de conferir valor enum
                If CByte(linha("quantidade_pessoas")) > quantidadePessoasRegistroDiasUso Then
                    ' Compares the raw byte with the current value before casting it; for example,
                    ' external 3 over base 2 stores the enum member whose value is 3.
                    quantidadePessoasRegistroDiasUso = CType(CByte(linha("quantidade_pessoas")), RegistroSistema.TiposQuantidadesPessoas)
                End If
                If CInt(linha("n_equipamentos")) > numeroEquipamentosRegistro Then
                    numeroEquipamentosRegistro = CInt(linha("n_equipamentos"))
                End If
                ' This is a text comparison. In Visual Basic a Nothing string compares as empty,
                ' so any non-null external value replaces a Nothing base value; otherwise the
                ' external value wins only when it sorts higher.
                If linha("data_base_controle_recursos") IsNot DBNull.Value AndAlso
                        linha("data_base_controle_recursos").ToString > dataBaseControleRecursos Then
                    dataBaseControleRecursos = linha("data_base_controle_recursos").ToString
                End If
                ' Adopts the external flag only when EhAcessoNet(_sessao) is true and the base
                ' flag is off, so a base value of true is never switched off.
                If EhAcessoNet(_sessao) AndAlso Not usaAcessoNetApp Then usaAcessoNetApp = CBool(linha("usa_acessonet_app"))
                ' Values that were not raised are written back exactly as read. A False result
                ' becomes an exception that the catch below logs and wraps.
                If Not registro.SalvarConfigRegistro(quantidadePessoasRegistroDiasUso, numeroEquipamentosRegistro, 0,
                                                     dadosRegistroLimpos, Nothing, controleBackup, modalidadeRegistro,
                                                     dataBaseControleRecursos, usaAcessoNetApp) Then
                    Throw New Exception(_sessao.TraduzPalavra("Houve um erro ao abrir tabela de") & " " & _sessao.TraduzPalavra("registro").ToLower)
                End If
            End Using
        Catch ex As Exception
            Comum.modPUBLICO.GravaErro(_sessao, ex)
            ' The row index is always 1 because only one row is read, and the original message is
            ' passed along.
            Throw New ImportacaoBancoTabelaException(_passoImportacao, 1, "registro", ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Copies companies by name. Each external row becomes a new struct that receives only its
    ''' non-null optional columns, then the base id is looked up by name: 0 means insert, otherwise
    ''' update. The loop starts at RetornarIndicePrimeiraLinhaImportacao, so an import can start
    ''' mid-table. informacaoErro doubles as the loop index, so exceptions carry the zero-based row
    ''' that failed.
    ''' </summary>
    Private Sub ImportarEmpresas()
        Dim empresas As New Empresas(_sessao)
        empresas.ViaImportacao = True

        Dim empresa As New Empresas.stuEMPRESA
        Dim informacaoErro = 0
        _mensagemProgresso = _sessao.TraduzPalavra("Importando") & " " & _sessao.TraduzPalavra("empresas").ToLower
        _passoImportacao = PassosImportacao.Empresas
        Try
            Using tabela As DataTable = _conexaoExterna.RetornaTabela("select * from empresas", 0)
                For informacaoErro = RetornarIndicePrimeiraLinhaImportacao() To tabela.Rows.Count - 1
                    Dim linha As DataRow = tabela.Rows(informacaoErro)
                    ' Progress here passes the zero-based index, unlike ImportarConfiguracoes,
                    ' which passes count + 1.
                    RaiseEvent Progresso(_mensagemProgresso, informacaoErro, tabela.Rows.Count)
                    If _cancelar Then Exit Sub
                    ' A new struct for each row stops a previous row's values from remaining where
                    ' the current row's column is null.
                    empresa = New Empresas.stuEMPRESA
                    empresa.Nome = linha("nome").ToString
                    If linha("inscricao") IsNot DBNull.Value Then empresa.Inscricao = linha("inscricao").ToString
                    If linha("cnpj") IsNot DBNull.Value Then empresa.CNPJ = linha("cnpj").ToString
                    If linha("endereco") IsNot DBNull.Value Then empresa.Endereco = linha("endereco").ToString
                    If linha("bairro") IsNot DBNull.Value Then empresa.Bairro = linha("bairro").ToString
                    If linha("cidade") IsNot DBNull.Value Then empresa.Cidade = linha("cidade").ToString
                    If linha("cep") IsNot DBNull.Value Then empresa.CEP = linha("cep").ToString
                    If linha("uf") IsNot DBNull.Value Then empresa.UF = linha("uf").ToString
                    If linha("telefone") IsNot DBNull.Value Then empresa.Telefone = linha("telefone").ToString
                    If linha("fax") IsNot DBNull.Value Then empresa.Fax = linha("fax").ToString
                    If linha("obs") IsNot DBNull.Value Then empresa.Obs = linha("obs").ToString
                    If linha("responsavel") IsNot DBNull.Value Then empresa.Responsavel = linha("responsavel").ToString
                    If linha("responsavel_cargo") IsNot DBNull.Value Then empresa.ResponsavelCargo = linha("responsavel_cargo").ToString
                    If linha("responsavel_email") IsNot DBNull.Value Then empresa.ResponsavelEmail = linha("responsavel_email").ToString
                    If linha("tipo_documento") IsNot DBNull.Value Then empresa.TipoDocumento = CType(Convert.ToInt32(linha("tipo_documento")), Empresas.TDocumento)

                    ' The logo is fetched by the external company id, before the name is matched
                    ' against the base.
                    empresa.Logo = BuscarLogoEmpresaExterno(CInt(linha("id")))
                    empresa.ID = empresas.RetornaID(empresa.Nome)

                    Dim resultado As Empresas.ResultadoGravacaoEmpresa = Nothing
                    If empresa.ID = 0 Then
                        resultado = empresas.IncluirEmpresa(empresa)
                    Else
                        resultado = empresas.AlterarEmpresa(empresa.ID, empresa)
                    End If
                    ' Any non-zero result from inclusion or update is treated as a failure of this
                    ' row.
                    If resultado <> 0 Then Throw New ImportacaoBancoTabelaException(_passoImportacao, informacaoErro, "empresas")
                Next
            End Using
        Catch ex As ImportacaoBancoTabelaException
            ' Rethrowing unchanged keeps the row-specific exception from being logged and wrapped
            ' again by the general handler below.
            Throw
        Catch ex As Exception
            Comum.modPUBLICO.GravaErro(_sessao, ex)
            Throw New ImportacaoBancoTabelaException(_passoImportacao, informacaoErro, "empresas")
        End Try
    End Sub

    ''' <summary>
    ''' Copies banks with the same pattern as companies: match by descricao, insert when the base id
    ''' is 0, otherwise update. The start index, progress reporting, cancellation and exception
    ''' wrapping also match ImportarEmpresas.
    ''' </summary>
    Private Sub ImportarBancos()
        Dim bancos As New Galnelia.Comum.Bancos(_sessao)
        Dim banco As New Galnelia.Comum.Bancos.stuBANCO
        Dim informacaoErro = 0
        _mensagemProgresso = _sessao.TraduzPalavra("Importando") & " " & _sessao.TraduzPalavra("bancos").ToLower
        _passoImportacao = PassosImportacao.Bancos
        Try
            Using tabela As DataTable = _conexaoExterna.RetornaTabela("select * from bancos", 0)
                For informacaoErro = RetornarIndicePrimeiraLinhaImportacao() To tabela.Rows.Count - 1
                    Dim linha As DataRow = tabela.Rows(informacaoErro)
                    RaiseEvent Progresso(_mensagemProgresso, informacaoErro, tabela.Rows.Count)
                    If _cancelar Then Exit Sub
                    ' A new struct for each row keeps a null numero from inheriting the previous
                    ' bank's number.
                    banco = New Galnelia.Comum.Bancos.stuBANCO
                    banco.Descricao = linha("descricao").ToString
                    If linha("numero") IsNot DBNull.Value Then banco.Numero = linha("numero").ToString
                    banco.ID = bancos.RetornaID(banco.Descricao)

                    Dim resultado As Galnelia.Comum.Bancos.ResultadoGravacaoBanco = Nothing
                    If banco.ID = 0 Then
                        resultado = bancos.IncluirBanco(banco)
                    Else
                        resultado = bancos.AlterarBanco(banco.ID, banco)
                    End If

                    If resultado <> 0 Then
                        Throw New ImportacaoBancoTabelaException(_passoImportacao, informacaoErro, "bancos")
                    End If
                Next
            End Using
        Catch ex As ImportacaoBancoTabelaException
            ' Passes the row-specific exception through without logging it again.
            Throw
        Catch ex As Exception
            Comum.modPUBLICO.GravaErro(_sessao, ex)
            Throw New ImportacaoBancoTabelaException(_passoImportacao, informacaoErro, "bancos")
        End Try
    End Sub
#End Region
End Class
