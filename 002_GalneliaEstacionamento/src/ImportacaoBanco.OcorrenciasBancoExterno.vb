' Copies occurrence types, locations, occurrences and deleted receivables from an external
' database into the local one through the business classes, and opens and tests that external
' connection. Each import step sets the shared progress message and step marker, reads a whole
' external table through _conexaoExterna, raises Progresso for each row and stops early when
' _cancelar is set. Lookup tables are matched by description and then updated or inserted;
' occurrences are matched by date, time and VigilanteId, with foreign keys translated through the
' Localizar...IdBancoBase helpers. A connection must be opened, by AbrirConexaoComBancoExterno or
' TestaConexaoBancoExterno, before any step runs, since every step reads _conexaoExterna. Failures
' are logged and rethrown as ImportacaoBancoTabelaException carrying the step and the row index
' reached.
Imports System.IO
Imports System.ServiceModel
Imports Galnelia.Comum.Clientes
Imports Galnelia.Comum
Imports Galnelia.Comum.Processo
Imports secComum = Galnelia.Comum

Partial Public Class ImportacaoBanco

#Region "Propriedades"

#End Region

#Region "Tipos ocorrências"

    ''' <summary>
    ''' Upserts each external tipos_ocorrencias row by its descricao: RetornaID looks for a local
    ''' record with the same description, which is altered if found and inserted otherwise. Two
    ''' external rows with the same description therefore end up as one local record, the later row
    ''' overwriting the earlier.
    ''' </summary>
    Private Sub ImportarTiposOcorrencias()

        Dim bllOcorrencias As New TiposOcorrencias(_sessao)

        ' _mensagemProgresso and _passoImportacao are shared fields; the Catch below reads
        ' _passoImportacao, so it has to be set before the Try.
        _mensagemProgresso = _sessao.TraduzPalavra("Importando") & " " &
                            _sessao.TraduzPalavra("Tipos de Ocorrências").ToLower

        _passoImportacao = PassosImportacao.TiposOcorrencias

        ' Declared outside the Try so the Catch can report the row index being processed; if the
        ' table read itself fails, it is still 0.
        Dim count As Integer

        Try

            ' The whole table is loaded into memory at once; Using disposes it on every exit path,
            ' including cancellation and exceptions.
            Using dtOcorrencias As DataTable = _conexaoExterna.RetornaTabela("select * from tipos_ocorrencias")

                ' The start index comes from RetornarIndicePrimeiraLinhaImportacao, so earlier
                ' rows may be skipped; when it is at or past Rows.Count the loop body never runs.
                For count = RetornarIndicePrimeiraLinhaImportacao() To dtOcorrencias.Rows.Count - 1

                    ' Reports the zero-based row index against the total, e.g. the fifth row of a
                    ' 10-row table raises (message, 4, 10).
                    RaiseEvent Progresso(_mensagemProgresso, count, dtOcorrencias.Rows.Count)

                    ' Cancellation returns normally without an exception; rows already written
                    ' stay written.
                    If _cancelar Then
                        Exit Sub
                    End If

                    Dim linha As DataRow = dtOcorrencias.Rows(count)

                    Dim dados As New TiposOcorrencias.stuTIPO_OCORRENCIA
                    dados.Descricao = linha("descricao").ToString

                    ' A positive ID means the description already exists locally; 0 or less falls
                    ' through to an insert.
                    dados.ID = bllOcorrencias.RetornaID(dados.Descricao)

                    'descarrega no banco
                    If dados.ID > 0 Then
                        bllOcorrencias.AlterarTipoOcorrencia(dados.ID, dados)
                    Else
                        bllOcorrencias.IncluirTipoOcorrencia(dados)
                    End If

                Next

            End Using

        Catch ex As Exception
            Comum.modPUBLICO.GravaErro(_sessao, ex)
            ' The original exception is only logged by GravaErro; callers get just the step, the
            ' row index and the table name.
            Throw New ImportacaoBancoTabelaException(_passoImportacao, count, "tipos_ocorrencias")
        End Try

    End Sub

#End Region

#Region "Locais"

    ''' <summary>
    ''' Same upsert-by-descricao pattern as ImportarTiposOcorrencias, applied to the external locais
    ''' table; the variable named bllOcorrencias here is a Locais instance.
    ''' </summary>
    Private Sub ImportarLocais()

        Dim bllOcorrencias As New Locais(_sessao)

        _mensagemProgresso = _sessao.TraduzPalavra("Importando") & " " &
                            _sessao.TraduzPalavra("Locais").ToLower

        _passoImportacao = PassosImportacao.Locais

        Dim count As Integer

        Try

            Using dtOcorrencias As DataTable = _conexaoExterna.RetornaTabela("select * from locais")

                For count = RetornarIndicePrimeiraLinhaImportacao() To dtOcorrencias.Rows.Count - 1

                    RaiseEvent Progresso(_mensagemProgresso, count, dtOcorrencias.Rows.Count)

                    If _cancelar Then
                        Exit Sub
                    End If

                    Dim linha As DataRow = dtOcorrencias.Rows(count)

                    Dim dados As New Locais.stuLOCAL
                    dados.Descricao = linha("descricao").ToString

                    dados.ID = bllOcorrencias.RetornaID(dados.Descricao)

                    'descarrega no banco
                    If dados.ID > 0 Then
                        bllOcorrencias.AlterarLocal(dados.ID, dados)
                    Else
                        bllOcorrencias.IncluirLocal(dados)
                    End If

                Next

            End Using

        Catch ex As Exception
            Comum.modPUBLICO.GravaErro(_sessao, ex)
            Throw New ImportacaoBancoTabelaException(_passoImportacao, count, "locais")
        End Try

    End Sub

#End Region

#Region "Ocorrências"

    ''' <summary>
    ''' Imports external occurrences, translating the VigilanteId, LocalId and TipoOcorrenciaId
    ''' references into local IDs and attaching the people involved; an occurrence is updated when a
    ''' local one already has the same Data, Hora and VigilanteId, otherwise inserted.
    ''' </summary>
    Private Sub ImportarOcorrencias()

        Dim bllOcorrencias As New Ocorrencias(_sessao)

        _mensagemProgresso = _sessao.TraduzPalavra("Importando") & " " &
                            _sessao.TraduzPalavra("Ocorrências").ToLower

        _passoImportacao = PassosImportacao.Ocorrencias

        Dim count As Integer
        Dim linha As DataRow
        Dim dados As Ocorrencias.stOcorrencia

        Try

            Using dtOcorrencias As DataTable = _conexaoExterna.RetornaTabela("select * from ocorrencias")

                For count = RetornarIndicePrimeiraLinhaImportacao() To dtOcorrencias.Rows.Count - 1

                    RaiseEvent Progresso(_mensagemProgresso, count, dtOcorrencias.Rows.Count)

                    If _cancelar Then
                        Exit Sub
                    End If

                    linha = dtOcorrencias.Rows(count)

                    ' dados is re-created for each row so the previous row's people list and
                    ' fields do not carry over.
                    dados = New Ocorrencias.stOcorrencia
                    ' Each Localizar...IdBancoBase call maps an external ID to the local one; the
                    ' check below treats a result of 0 or less as not found.
                    dados.VigilanteId = LocalizarPessoaIdBancoBase(linha("vigilante_id"))
                    dados.LocalId = LocalizarLocalIdBancoBase(linha("local_id"))
                    dados.TipoOcorrenciaId = LocalizarTipoOcorrenciaIdBancoBase(linha("tipo_ocorrencia_id"))

                    ' A row is imported only if all three references resolve; otherwise it is
                    ' skipped without any error, e.g. a row whose local_id has no local match is
                    ' neither inserted nor updated.
                    If (dados.VigilanteId > 0 And dados.LocalId > 0 And dados.TipoOcorrenciaId > 0) Then
                        'Carregando pessoas envolvidas
                        Using dtPessoasEnvolvidas As DataTable = _conexaoExterna.RetornaTabela("select pessoa_id from ocorrencias_pessoas where ocorrencias_id = " & CInt(linha("id")))

                            ' Filled from ocorrencias_pessoas for the external occurrence id, one
                            ' query per imported row; people whose pessoa_id does not map to a
                            ' positive local ID are left out instead of failing the row.
                            dados.PessoasEnvolvidas = New List(Of Integer)

                            For Each drPessoa As DataRow In dtPessoasEnvolvidas.Rows
                                Dim pessoaId As Integer = LocalizarPessoaIdBancoBase(drPessoa("pessoa_id"))
                                If pessoaId > 0 Then
                                    dados.PessoasEnvolvidas.Add(pessoaId)
                                End If
                            Next

                        End Using

                        dados.Data = linha("data")
                        dados.Hora = linha("hora")
                        dados.LocalComplemento = linha("local_complemento")
                        dados.Descricao = linha("descricao")
                        ' The lookup key is date, time and VigilanteId, so external occurrences
                        ' sharing all three collapse into one local record, the later row
                        ' overwriting the earlier.
                        dados.Id = bllOcorrencias.RetornaID(dados.Data, dados.Hora, dados.VigilanteId)

                        'descarrega no banco
                        If dados.Id > 0 Then
                            bllOcorrencias.AlterarOcorrencia(dados.Id, dados)
                        Else
                            bllOcorrencias.IncluirOcorrencia(dados)
                        End If

                    End If

                Next

            End Using

        Catch ex As Exception
            Comum.modPUBLICO.GravaErro(_sessao, ex)
            Throw New ImportacaoBancoTabelaException(_passoImportacao, count, "ocorrencias")
        End Try

    End Sub

#End Region

#Region "Conta_Receber_Exclusao"

    ''' <summary>
    ''' Recreates deleted receivables: each external contas_receber_exclusao row becomes receivable
    ''' data plus deletion data, passed together to IncluirJustificativa. There is no
    ''' existing-record lookup, so every processed row is submitted as new.
    ''' </summary>
    Private Sub ImportarContasExcluidas()

        Dim bll As New ContasReceberExclusao(_sessao)
        Dim bllContaReceberExclusao As New ContasReceberExclusao(_sessao)
        Dim bllServico As New Servicos(_sessao)

        _mensagemProgresso = _sessao.TraduzPalavra("Importando") & " " &
                            _sessao.TraduzPalavra("Exclusão de Contas a Receber").ToLower

        _passoImportacao = PassosImportacao.ContasReceberExclusao

        Dim count As Integer

        Try
            Using tblExternal As DataTable = _conexaoExterna.RetornaTabela("select * from contas_receber_exclusao")

                For count = RetornarIndicePrimeiraLinhaImportacao() To tblExternal.Rows.Count - 1

                    RaiseEvent Progresso(_mensagemProgresso, count, tblExternal.Rows.Count)

                    If _cancelar Then
                        Exit Sub
                    End If

                    Dim dadosCR As New ContasReceber.stuCONTA_RECEBER
                    Dim dadosAux As New ContasReceberExclusao.ContasReceberExclusaoDados
                    Dim drContaReceber As DataRow = tblExternal.Rows(count)

                    ' pessoa_id is converted to Integer before mapping; a DBNull there makes
                    ' Convert.ToInt32 throw and ends the step through the Catch.
                    dadosCR.PessoaID = LocalizarPessoaIdBancoBase(Convert.ToInt32(drContaReceber("pessoa_id")))

                    ' The service is matched by description: the external servico_id is turned
                    ' into the external descricao, then Servicos.RetornaID finds the local service
                    ' with that text. If the external servicos table has no row for that id,
                    ' Rows(0) throws and the step aborts at this row index.
                    Dim tblServico As DataTable = _conexaoExterna.RetornaTabela("select descricao from servicos where id = " & Convert.ToInt32(drContaReceber("servico_id")).ToString, 0)
                    Dim idServico As Integer = bllServico.RetornaID(tblServico.Rows(0).Item("descricao").ToString)

                    dadosCR.ServicoID = idServico
                    dadosCR.Valor = Convert.ToDecimal(drContaReceber("valor"))
                    dadosCR.Vencimento = Convert.ToDateTime(drContaReceber("vencimento"))
                    ' Only observacao_conta_receber is null-checked; valor, vencimento,
                    ' data_exclusao and usuario_exclusao are converted directly, so a null in them
                    ' throws, while Convert.ToString turns a null motivo_exclusao into an empty
                    ' string.
                    If drContaReceber("observacao_conta_receber") IsNot DBNull.Value Then dadosCR.Observacao = Convert.ToString(drContaReceber("observacao_conta_receber"))

                    dadosAux.DataExclusao = Convert.ToDateTime(drContaReceber("data_exclusao"))
                    dadosAux.MotivoExclusao = Convert.ToString(drContaReceber("motivo_exclusao"))
                    ' Unlike pessoa_id and servico_id, usuario_exclusao is stored as the external
                    ' number without any ID translation.
                    dadosAux.UsuarioExclusao = Convert.ToInt32(drContaReceber("usuario_exclusao"))

                    bllContaReceberExclusao.IncluirJustificativa(dadosCR, dadosAux)

                Next
            End Using

        Catch ex As Exception
            Comum.modPUBLICO.GravaErro(_sessao, ex)
            Throw New ImportacaoBancoTabelaException(_passoImportacao, count, "exclusão de contas a receber")
        End Try
    End Sub

#End Region

#Region "Funções de banco externo"

    ''' <summary>
    ''' Builds the connection string first, which for Firebird may also run nbackup, then creates
    ''' the DBA connection class for the configured type into the shared _conexaoExterna. A type
    ''' outside these five cases leaves _conexaoExterna as it was.
    ''' </summary>
    Private Sub AbrirConexaoComBancoExterno()
        Dim strConection As String = RetornaConectionStringBancoExterno()
        Select Case _dadosBancoExterno.Tipo
            Case TiposBancoDeDados.SqlServer
                _conexaoExterna = New DBA.clsSQLSERVER(strConection)
            Case TiposBancoDeDados.Oracle
                _conexaoExterna = New DBA.clsORACLE(strConection)
            Case TiposBancoDeDados.Oracle_Microsoft
                _conexaoExterna = New DBA.clsMS_ORACLE(strConection)
            Case TiposBancoDeDados.Firebird
                _conexaoExterna = New DBA.clsFIREBIRD(strConection)
            Case TiposBancoDeDados.SqlCE
                ' The SqlCE class takes an extra leading True argument before the connection
                ' string, unlike the other four.
                _conexaoExterna = New DBA.clsSQLCE(True, strConection)
        End Select
    End Sub

    ''' <summary>
    ''' Builds a provider-specific connection string from _dadosBancoExterno; e.g. SqlServer with
    ''' Servidor srv, Usuario u, Senha p and NomeBanco db gives Data Source=srv;User
    ''' ID=u;Password=p;Initial Catalog=db. Any other type returns an empty string.
    ''' </summary>
    Private Function RetornaConectionStringBancoExterno() As String

        Dim conection As New Text.StringBuilder

        If _dadosBancoExterno.Tipo = TiposBancoDeDados.SqlServer Then

            conection.Append("Data Source=")
            conection.Append(_dadosBancoExterno.Servidor)
            conection.Append(";User ID=")
            conection.Append(_dadosBancoExterno.Usuario)
            conection.Append(";Password=")
            conection.Append(_dadosBancoExterno.Senha)
            conection.Append(";Initial Catalog=")
            conection.Append(_dadosBancoExterno.NomeBanco)

        ElseIf _dadosBancoExterno.Tipo = TiposBancoDeDados.Oracle Or
               _dadosBancoExterno.Tipo = TiposBancoDeDados.Oracle_Microsoft Then
            ' Both Oracle variants share one format with no catalog part, so the database is
            ' identified through Servidor alone.
            conection.Append("Data Source=")
            conection.Append(_dadosBancoExterno.Servidor)
            conection.Append(";User ID=")
            conection.Append(_dadosBancoExterno.Usuario)
            conection.Append(";Password=")
            conection.Append(_dadosBancoExterno.Senha)

        ElseIf _dadosBancoExterno.Tipo = TiposBancoDeDados.Firebird Then
            ' For Firebird, NomeBanco goes into Database and is also the path handed to nbackup
            ' below, Servidor is the Datasource, and the charset is fixed to WIN1252.
            conection.Append("Database=")
            conection.Append(_dadosBancoExterno.NomeBanco)
            conection.Append(";Datasource=")
            conection.Append(_dadosBancoExterno.Servidor)
            conection.Append(";User=")
            conection.Append(_dadosBancoExterno.Usuario)
            conection.Append(";Password=")
            conection.Append(_dadosBancoExterno.Senha)
            conection.Append(";Charset=WIN1252")

            ' When RetornaCaminhoFB gives a non-empty folder, nbackup.exe is appended directly, so
            ' that value must already end with a path separator; when it is empty, the full path
            ' comes from CaminhoNBackup in conexao_db.ini under the application folder.
            Dim caminhoNBAckup As String = Comum.modPUBLICO.RetornaCaminhoFB()

            If caminhoNBAckup = String.Empty Then
                caminhoNBAckup = New secComum.ConexaoBancoDeDados(_sessao).CarregaArquivo(_sessao.CaminhoApp & "\conexao_db.ini").CaminhoNBackup
            Else
                caminhoNBAckup = caminhoNBAckup & "nbackup.exe"
            End If

            ' If no executable exists at that path, this step is skipped without notice and the
            ' connection string is still returned. When found, it runs synchronously with -f and
            ' the quoted database name, with any quotes inside the name stripped so the argument
            ' stays one token; its exit code is not checked.
            If System.IO.File.Exists(caminhoNBAckup) Then

                Using processo As New System.Diagnostics.Process
                    processo.StartInfo = New System.Diagnostics.ProcessStartInfo(caminhoNBAckup, "-f """ & Replace(_dadosBancoExterno.NomeBanco, """", "") & """")
                    processo.Start()
                    processo.WaitForExit()

                End Using

            End If

        ElseIf _dadosBancoExterno.Tipo = TiposBancoDeDados.SqlCE Then
            ' For SqlCE, NomeBanco is the data source, and Max Database Size is always set to the
            ' fixed value appended below.
            conection.Append("Data Source=")
            conection.Append(_dadosBancoExterno.NomeBanco)
            conection.Append(";Max Database Size=")
            conection.Append("4091")
        End If

        Return conection.ToString

    End Function

    ''' <summary>
    ''' Opens the external connection and runs a query against configs as a probe; any exception
    ''' from either step is logged and gives False. On success the probe table is disposed and the
    ''' connection stays in _conexaoExterna for the import steps that follow.
    ''' </summary>
    Private Function TestaConexaoBancoExterno() As Boolean

        Dim tblExternal As DataTable = Nothing

        Try

            AbrirConexaoComBancoExterno()

            tblExternal = _conexaoExterna.RetornaTabela("select nome from configs", 1)

        Catch ex As Exception
            GravaErro(_sessao, ex)
            Return False
        End Try

        tblExternal.Dispose()
        Return True

    End Function

    ''' <summary>
    ''' Fills a Pessoas.stuPESSOA from one external person row. dadosPessoa is ByRef, so fields are
    ''' written into the caller's variable, and a DBNull column leaves that field with whatever
    ''' value the caller passed in. Reference columns go through the Localizar...IdBancoBase helpers
    ''' to become local IDs.
    ''' </summary>
    Private Sub CarregarDadosPessoa(ByRef dadosPessoa As Pessoas.stuPESSOA,
                                    ByVal linhaPessoa As DataRow)

        'carrega os dados
        dadosPessoa.Nome = linhaPessoa("nome").ToString
        If linhaPessoa("n_identificador") IsNot DBNull.Value Then dadosPessoa.NIdentificador = linhaPessoa("n_identificador").ToString
        If linhaPessoa("rg") IsNot DBNull.Value Then dadosPessoa.RG = linhaPessoa("rg").ToString
        If linhaPessoa("n_folha") IsNot DBNull.Value Then dadosPessoa.NFolha = linhaPessoa("n_folha").ToString
        If linhaPessoa("n_provisorio") IsNot DBNull.Value Then dadosPessoa.NProvisorio = linhaPessoa("n_provisorio").ToString
        ' The stored number is taken as the TipoEstadoPessoa value unchanged, so it has to line up
        ' with the local enum's members.
        If linhaPessoa("estado") IsNot DBNull.Value Then dadosPessoa.Estado = CType(linhaPessoa("estado"), TipoEstadoPessoa)
        If linhaPessoa("validade_data_ini") IsNot DBNull.Value Then dadosPessoa.ValidadeDataIni = linhaPessoa("validade_data_ini")
        If linhaPessoa("validade_hora_ini") IsNot DBNull.Value Then dadosPessoa.ValidadeHoraIni = linhaPessoa("validade_hora_ini").ToString

        If linhaPessoa("validade_data_fim") IsNot DBNull.Value Then dadosPessoa.ValidadeDataFim = linhaPessoa("validade_data_fim")
        If linhaPessoa("validade_hora_fim") IsNot DBNull.Value Then dadosPessoa.ValidadeHoraFim = linhaPessoa("validade_hora_fim").ToString

        If linhaPessoa("obs") IsNot DBNull.Value Then dadosPessoa.Obs = linhaPessoa("obs").ToString
        If linhaPessoa("endereco") IsNot DBNull.Value Then dadosPessoa.Endereco = linhaPessoa("endereco").ToString
        If linhaPessoa("bairro") IsNot DBNull.Value Then dadosPessoa.Bairro = linhaPessoa("bairro").ToString
        If linhaPessoa("cidade") IsNot DBNull.Value Then dadosPessoa.Cidade = linhaPessoa("cidade").ToString
        If linhaPessoa("cep") IsNot DBNull.Value Then dadosPessoa.Cep = linhaPessoa("cep").ToString
        If linhaPessoa("uf") IsNot DBNull.Value Then dadosPessoa.UF = linhaPessoa("uf").ToString
        If linhaPessoa("pais") IsNot DBNull.Value Then dadosPessoa.Pais = linhaPessoa("pais").ToString
        If linhaPessoa("telefone") IsNot DBNull.Value Then dadosPessoa.Telefone = linhaPessoa("telefone").ToString
        If linhaPessoa("celular") IsNot DBNull.Value Then dadosPessoa.Celular = linhaPessoa("celular").ToString
        If linhaPessoa("cpf") IsNot DBNull.Value Then dadosPessoa.CPF = linhaPessoa("cpf").ToString
        If linhaPessoa("nascimento") IsNot DBNull.Value Then dadosPessoa.Nascimento = linhaPessoa("nascimento")
        If linhaPessoa("email") IsNot DBNull.Value Then dadosPessoa.EMail = linhaPessoa("email").ToString
        If linhaPessoa("senha") IsNot DBNull.Value Then dadosPessoa.Senha = linhaPessoa("senha").ToString
        If linhaPessoa("nome_pai") IsNot DBNull.Value Then dadosPessoa.NomePai = linhaPessoa("nome_pai").ToString
        If linhaPessoa("nome_mae") IsNot DBNull.Value Then dadosPessoa.NomeMae = linhaPessoa("nome_mae").ToString
        If linhaPessoa("cargo") IsNot DBNull.Value Then dadosPessoa.Cargo = linhaPessoa("cargo").ToString
        If linhaPessoa("empresanome") IsNot DBNull.Value Then dadosPessoa.EmpresaNome = linhaPessoa("empresanome").ToString
        If linhaPessoa("empresafone") IsNot DBNull.Value Then dadosPessoa.EmpresaFone = linhaPessoa("empresafone").ToString
        If linhaPessoa("ramal") IsNot DBNull.Value Then dadosPessoa.Ramal = linhaPessoa("ramal").ToString
        If linhaPessoa("rg_exped") IsNot DBNull.Value Then dadosPessoa.RGExped = linhaPessoa("rg_exped")
        If linhaPessoa("rg_ssp") IsNot DBNull.Value Then dadosPessoa.RGSSP = linhaPessoa("rg_ssp").ToString
        If linhaPessoa("naturalidade") IsNot DBNull.Value Then dadosPessoa.Naturalidade = linhaPessoa("naturalidade").ToString
        If linhaPessoa("provisorio_inicio") IsNot DBNull.Value Then dadosPessoa.ProvisorioInicio = linhaPessoa("provisorio_inicio")
        If linhaPessoa("provisorio_fim") IsNot DBNull.Value Then dadosPessoa.ProvisorioFim = linhaPessoa("provisorio_fim")
        If linhaPessoa("id_externo") IsNot DBNull.Value Then dadosPessoa.IDExterno = linhaPessoa("id_externo")

        ' These flag and date columns are assigned without a DBNull check, unlike the optional
        ' columns above, so the external row is expected to hold values in them.
        dadosPessoa.SexoMasculino = linhaPessoa("sexo_masculino")
        dadosPessoa.SemDigital = linhaPessoa("sem_digital")
        dadosPessoa.Master = linhaPessoa("master")

        dadosPessoa.UltimoAcessoEntrada = linhaPessoa("ultimo_acesso_entrada")
        dadosPessoa.LiberacaoImediata = linhaPessoa("liberacao_imediata")

        If linhaPessoa("empresa_id") IsNot DBNull.Value Then dadosPessoa.EmpresaID = LocalizarEmpresaIdBancoBase(linhaPessoa("empresa_id"))
        If linhaPessoa("horario_id") IsNot DBNull.Value Then dadosPessoa.HorarioID = LocalizarHorarioIdBancoBase(linhaPessoa("horario_id"))
        If linhaPessoa("nivel_id") IsNot DBNull.Value Then dadosPessoa.NivelID = LocalizarNivelIdBancoBase(linhaPessoa("nivel_id"))
        If linhaPessoa("classificacao_id") IsNot DBNull.Value Then dadosPessoa.ClassificacaoID = LocalizarClassificacaoIdBancoBase(linhaPessoa("classificacao_id"))
        If linhaPessoa("estado_civil_id") IsNot DBNull.Value Then
            dadosPessoa.EstadoCivilID = LocalizarEstadosCivilIdBancoBase(linhaPessoa("estado_civil_id"))
        Else
            ' Unlike the other references, a missing estado civil is written explicitly as
            ' Integer.MinValue rather than keeping the value passed in.
            dadosPessoa.EstadoCivilID = Integer.MinValue
        End If
        If linhaPessoa("filtro1_id") IsNot DBNull.Value Then dadosPessoa.Filtro1ID = LocalizarFiltro1IdBancoBase(linhaPessoa("filtro1_id"))
        If linhaPessoa("filtro2_id") IsNot DBNull.Value Then dadosPessoa.Filtro2ID = LocalizarFiltro2IdBancoBase(linhaPessoa("filtro2_id"))

        dadosPessoa.NaoUtilizarTeclado = linhaPessoa("n_utilizar_teclado")

        dadosPessoa.GerarBoletoAutomaticamente = linhaPessoa("gerar_boleto_auto")
        dadosPessoa.UsarEnderecoCobranca = linhaPessoa("usar_endereco_cobranca")
        If linhaPessoa("cobranca_endereco") IsNot DBNull.Value Then dadosPessoa.CobrancaEndereco = linhaPessoa("cobranca_endereco").ToString
        If linhaPessoa("cobranca_bairro") IsNot DBNull.Value Then dadosPessoa.CobrancaBairro = linhaPessoa("cobranca_bairro").ToString
        If linhaPessoa("cobranca_cidade") IsNot DBNull.Value Then dadosPessoa.CobrancaCidade = linhaPessoa("cobranca_cidade").ToString
        If linhaPessoa("cobranca_uf") IsNot DBNull.Value Then dadosPessoa.CobrancaUF = linhaPessoa("cobranca_uf").ToString
        If linhaPessoa("cobranca_cep") IsNot DBNull.Value Then dadosPessoa.CobrancaCEP = linhaPessoa("cobranca_cep").ToString

        ' conta_boleto_id is mapped only when positive; 0 or a negative value leaves ContaBoletoID
        ' unchanged, just as DBNull does.
        If linhaPessoa("conta_boleto_id") IsNot DBNull.Value AndAlso CInt(linhaPessoa("conta_boleto_id")) > 0 Then
            dadosPessoa.ContaBoletoID = LocalizarContaCorrenteIdBancoBase(linhaPessoa("conta_boleto_id"))
        End If

        If linhaPessoa("banco_id") IsNot DBNull.Value Then dadosPessoa.BancoID = LocalizarBancoIdBancoBase(linhaPessoa("banco_id"))
        If linhaPessoa("agencia") IsNot DBNull.Value Then dadosPessoa.Agencia = linhaPessoa("agencia").ToString
        If linhaPessoa("agencia_digito") IsNot DBNull.Value Then dadosPessoa.AgenciaDigito = linhaPessoa("agencia_digito").ToString
        If linhaPessoa("n_conta_corrente") IsNot DBNull.Value Then dadosPessoa.ContaCorrenteNumero = linhaPessoa("n_conta_corrente").ToString
        If linhaPessoa("conta_corrente_digito") IsNot DBNull.Value Then dadosPessoa.ContaCorrenteDigito = linhaPessoa("conta_corrente_digito").ToString

        ' The stored number is taken as the TipoResponsavelCobranca value unchanged.
        If linhaPessoa("cobranca_tipo_resp") IsNot DBNull.Value Then dadosPessoa.CobrancaTipoResponsavel = CType(linhaPessoa("cobranca_tipo_resp"),
                                                                                                                 Pessoas.TipoResponsavelCobranca)
        If linhaPessoa("cobranca_nome_resp") IsNot DBNull.Value Then dadosPessoa.CobrancaNomeResponsavel = linhaPessoa("cobranca_nome_resp").ToString
        If linhaPessoa("cobranca_cpf_resp") IsNot DBNull.Value Then dadosPessoa.CobrancaCPFResponsavel = linhaPessoa("cobranca_cpf_resp").ToString
        ' Both process references, liberado and negado, map through the same
        ' LocalizarProcessoIdBancoBase lookup.
        If linhaPessoa("processo_id_liberado") IsNot DBNull.Value Then dadosPessoa.ProcessoLiberadoID = LocalizarProcessoIdBancoBase(linhaPessoa("processo_id_liberado"))
        If linhaPessoa("processo_id_negado") IsNot DBNull.Value Then dadosPessoa.ProcessoNegadoID = LocalizarProcessoIdBancoBase(linhaPessoa("processo_id_negado"))

        If linhaPessoa("ambiente_id") IsNot DBNull.Value Then dadosPessoa.AmbienteId = LocalizarAmbienteIdBancoBase(linhaPessoa("ambiente_id"))

    End Sub

#End Region

End Class
