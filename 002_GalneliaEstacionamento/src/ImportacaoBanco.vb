' Copies data from an external parking database into the current system's database and supplies
' the lookups that translate source ids into destination ids. ImportarEstacionamentoNet tests the
' source connection and then invokes the step actions registered in _dicionarioPassosImportacao,
' in enum order from PassoInicialImportacao to the last key. Between steps it checks the flag that
' Cancelar sets. Each Localizar function reads a descriptive value of a source row through
' _conexaoExterna and finds the destination record with that value through the matching business
' class's RetornaID. It stores the pair in a per-type dictionary, so later steps reuse mappings
' found by earlier ones. Errors are returned as a message string, and an empty string means every
' step ran.
Imports System.Text
Partial Public Class ImportacaoBanco

#Region "Atributos"
    Private _sessao As Galnelia.Comum.Sessao
    Private _dadosBancoExterno As BancoExternoImportacao
    Private _passoImportacao As PassosImportacao
    ''' <summary>
    ''' Source database that the Localizar lookups query. _conexao is the destination database,
    ''' created in the constructor from the session.
    ''' </summary>
    Private _conexaoExterna As Galnelia.DBA.IDBConnection
    Private _conexao As Galnelia.DBA.IDBConnection
    ''' <summary>
    ''' Set by Cancelar and read only between steps, so a step that is running always finishes
    ''' before the import stops.
    ''' </summary>
    Private _cancelar As Boolean
    Private _mensagemProgresso As String
    ''' <summary>
    ''' When True, LocalizarPessoaIdBancoBase skips matching people by NIdentificador and falls
    ''' through to the other document fields.
    ''' </summary>
    Private _usaNIdentificadorAutomatico As Boolean
    Private _pessoas As Pessoas

    ''' <summary>
    ''' A sorted dictionary keeps the steps ordered by enum value. Last.Key is therefore the highest
    ''' step, and it bounds the loop in ImportarEstacionamentoNet.
    ''' </summary>
    Private _dicionarioPassosImportacao As New SortedDictionary(Of PassosImportacao, Action)
    ''' <summary>
    ''' Each of these dictionaries maps an id in the source database to the id of the matching
    ''' record in the destination. They are filled lazily by the Localizar functions and kept for
    ''' the lifetime of this instance.
    ''' </summary>
    Private _dicionarioEmpresas As New Dictionary(Of Integer, Integer)
    Private _dicionarioHorarios As New Dictionary(Of Integer, Integer)
    Private _dicionarioNiveis As New Dictionary(Of Integer, Integer)
    Private _dicionarioClassificacoes As New Dictionary(Of Integer, Integer)
    Private _dicionarioEstadosCivis As New Dictionary(Of Integer, Integer)
    Private _dicionarioFiltro1 As New Dictionary(Of Integer, Integer)
    Private _dicionarioFiltro2 As New Dictionary(Of Integer, Integer)
    Private _dicionarioPessoas As New Dictionary(Of Integer, Integer)
    Private _dicionarioTiposFotos As New Dictionary(Of Integer, Integer)
    Private _dicionarioBancos As New Dictionary(Of Integer, Integer)
    Private _dicionarioUsuarios As New Dictionary(Of Integer, Integer)
    ''' <summary>
    ''' Keyed and valued as Byte because LocalizarEquipModeloIdBancoBase converts the destination id
    ''' with CByte.
    ''' </summary>
    Private _dicionarioModelosEquipamentos As New Dictionary(Of Byte, Byte)
    Private _dicionarioTiposVeiculos As New Dictionary(Of Integer, Integer)
    Private _dicionarioAmbientes As New Dictionary(Of Integer, Integer)
    Private _dicionarioEquipamentos As New Dictionary(Of Integer, Integer)
    Private _dicionarioLiberacoesGrupos As New Dictionary(Of Integer, Integer)
    Private _dicionarioBloqueiosGrupos As New Dictionary(Of Integer, Integer)
    Private _dicionarioNumerosHistoricos As New Dictionary(Of Integer, Integer)
    Private _dicionarioTabelaPrecos As New Dictionary(Of Integer, Integer)
    Private _dicionarioTabelaPrecosItem As New Dictionary(Of Integer, Integer)
    Private _dicionarioEstacoes As New Dictionary(Of Integer, Integer)
    Private _dicionarioProcessos As New Dictionary(Of Integer, Integer)
    Private _dicionarioVeiculos As New Dictionary(Of Integer, Integer)
    Private _dicionarioTiposServicos As New Dictionary(Of Integer, Integer)
    Private _dicionarioServicos As New Dictionary(Of Integer, Integer)
    Private _dicionarioBoletos As New Dictionary(Of Integer, Integer)
    Private _dicionarioContasCorrentes As New Dictionary(Of Integer, Integer)
    Private _dicionarioConvenios As New Dictionary(Of Integer, Integer)
    Private _dicionarioTiposProdutos As New Dictionary(Of Integer, Integer)
    Private _dicionarioProdutos As New Dictionary(Of Integer, Integer)
    Private _dicionarioTiposOcorrencias As New Dictionary(Of Integer, Integer)
    Private _dicionarioLocais As New Dictionary(Of Integer, Integer)
    Private _dicionarioCameras As New Dictionary(Of Integer, Integer)

    Public Event Progresso As ProgressoEventHandler

    ''' <summary>
    ''' Step the import loop starts from, so a run can resume at a later step. Until it is set, it
    ''' holds the enum's zero value.
    ''' </summary>
    Private _PassoInicialImportacao As PassosImportacao
    Property PassoInicialImportacao() As PassosImportacao
        Get
            Return _PassoInicialImportacao
        End Get
        Set(value As PassosImportacao)
            _PassoInicialImportacao = value
        End Set
    End Property

    Private _LinhaInicialImportacao As Integer
    Property LinhaInicialImportacao() As Integer
        Get
            Return _LinhaInicialImportacao
        End Get
        Set(value As Integer)
            _LinhaInicialImportacao = value
        End Set
    End Property

#End Region

#Region "Construtor"
    ''' <summary>
    ''' The destination connection and the step table are ready after construction. The source
    ''' connection is only tested when ImportarEstacionamentoNet runs.
    ''' </summary>
    Public Sub New(sessao As Galnelia.Comum.Sessao, dadosBancoExterno As BancoExternoImportacao)
        _sessao = sessao
        _dadosBancoExterno = dadosBancoExterno
        _conexao = Galnelia.Comum.modPUBLICO.Cria_Database(_sessao)
        PreencherDicionarioPassosImportacao()
    End Sub
#End Region

#Region "Métodos públicos"
    ''' <summary>
    ''' Returns String.Empty when every step from PassoInicialImportacao to the last step completes.
    ''' Otherwise it returns a translated message for a cancel, a failed connection or a table
    ''' error, or the raw message of any other exception.
    ''' </summary>
    Public Function ImportarEstacionamentoNet() As String
        Dim resultado As String
        If TestaConexaoBancoExterno() Then
            Try
                ' One Pessoas instance is shared by all steps, because the person lookups call its
                ' RetornaID repeatedly.
                _pessoas = New Pessoas(_sessao, True)
                ' The loop walks consecutive enum values, so every value between the start step
                ' and the last key must have an action. A missing one makes the indexer throw
                ' KeyNotFoundException, which the general handler below turns into its message.
                For iPasso As PassosImportacao = PassoInicialImportacao To _dicionarioPassosImportacao.Last.Key
                    _dicionarioPassosImportacao(iPasso).Invoke()
                    ' The flag is checked after each step's action returns, so cancelling never
                    ' interrupts a step halfway.
                    If _cancelar Then
                        resultado = _sessao.TraduzPalavra("Importação foi cancelada", False, False)
                        Return resultado
                    End If
                Next
            Catch exImportacaoTabela As ImportacaoBancoTabelaException
                Dim msgErro As New StringBuilder
                msgErro.Append(_sessao.TraduzPalavra("Houve um erro ao abrir tabela de", False, False))
                msgErro.Append(" ")
                msgErro.Append(exImportacaoTabela.Tabela)
                msgErro.Append(" (")
                msgErro.Append(_sessao.TraduzPalavra("Linha", False, False))
                msgErro.Append(" ")
                msgErro.Append(exImportacaoTabela.Linha)
                msgErro.Append(")")
                If Not String.IsNullOrEmpty(exImportacaoTabela.Erro) Then
                    msgErro.AppendLine(Environment.NewLine)
                    msgErro.Append(exImportacaoTabela.Erro)
                End If
                Return msgErro.ToString
            Catch ex As Exception
                ' Any other failure is logged for the session before its message is returned to
                ' the caller.
                Galnelia.Comum.modPUBLICO.GravaErro(_sessao, ex)
                Return ex.Message
            End Try
            ' This line is reached only when no step cancelled or threw. The empty string is the
            ' success signal.
            resultado = String.Empty
        Else
            resultado = _sessao.TraduzPalavra("Não foi possível conectar com o banco de dados", False, False)
        End If
        Return resultado
    End Function

    ''' <summary>
    ''' Only raises the flag. The import stops after the step in progress, and
    ''' ImportarEstacionamentoNet then returns the translated cancellation message.
    ''' </summary>
    Public Sub Cancelar()
        _cancelar = True
    End Sub
#End Region

#Region "Métodos privados"
    ''' <summary>
    ''' Returns the destination id of a person from the source database, or 0 when the source row is
    ''' missing or no destination person matches. Only nonzero ids are cached, so an unmatched
    ''' person is queried again each time it is referenced.
    ''' </summary>
    Private Function LocalizarPessoaIdBancoBase(pessoaIdBancoExterno As Integer) As Integer
        Dim resultado As Integer
        If _dicionarioPessoas.ContainsKey(pessoaIdBancoExterno) Then
            resultado = _dicionarioPessoas(pessoaIdBancoExterno)
        Else
            Dim tabela As DataTable = _conexaoExterna.RetornaTabela("select n_identificador, nome, rg, n_folha, n_provisorio, cpf from pessoas where id = " & pessoaIdBancoExterno.ToString(), 0)
            If tabela.Rows.Count = 0 Then
                resultado = 0
            Else
                Dim dadosPessoa As Pessoas.stuPESSOA
                ' Resets every field of the structure, leaving the string fields as Nothing. VB's
                ' <> String.Empty comparison treats Nothing as empty in the overload below.
                dadosPessoa = Nothing
                ' NIdentificador is copied on its own. Of the remaining fields only the first
                ' non-empty one, in the order rg, n_folha, n_provisorio, cpf, nome, is copied. For
                ' example, a row with an empty rg and n_folha "123" fills only NFolha, and the
                ' overload then searches by folha.
                If tabela.Rows(0)("n_identificador") IsNot DBNull.Value AndAlso Not String.IsNullOrEmpty(tabela.Rows(0)("n_identificador").ToString()) Then
                    dadosPessoa.NIdentificador = tabela.Rows(0)("n_identificador").ToString()
                End If
                If tabela.Rows(0)("rg") IsNot DBNull.Value AndAlso Not String.IsNullOrEmpty(tabela.Rows(0)("rg").ToString()) Then
                    dadosPessoa.RG = tabela.Rows(0)("rg").ToString()
                ElseIf tabela.Rows(0)("n_folha") IsNot DBNull.Value AndAlso Not String.IsNullOrEmpty(tabela.Rows(0)("n_folha").ToString()) Then
                    dadosPessoa.NFolha = tabela.Rows(0)("n_folha").ToString()
                ElseIf tabela.Rows(0)("n_provisorio") IsNot DBNull.Value AndAlso Not String.IsNullOrEmpty(tabela.Rows(0)("n_provisorio").ToString()) Then
                    dadosPessoa.NProvisorio = tabela.Rows(0)("n_provisorio").ToString()
                ElseIf tabela.Rows(0)("cpf") IsNot DBNull.Value AndAlso Not String.IsNullOrEmpty(tabela.Rows(0)("cpf").ToString()) Then
                    dadosPessoa.CPF = tabela.Rows(0)("cpf").ToString()
                ElseIf tabela.Rows(0)("nome") IsNot DBNull.Value AndAlso Not String.IsNullOrEmpty(tabela.Rows(0)("nome").ToString()) Then
                    dadosPessoa.Nome = tabela.Rows(0)("nome").ToString()
                End If
                ' The ByRef overload writes the found id into dadosPessoa.ID.
                LocalizarPessoaIdBancoBase(dadosPessoa)
                If dadosPessoa.ID <> 0 Then
                    _dicionarioPessoas.Add(pessoaIdBancoExterno, dadosPessoa.ID)
                End If
                resultado = dadosPessoa.ID
            End If
        End If
        Return resultado
    End Function

    ''' <summary>
    ''' Searches by the first non-empty identifier, in this order: NIdentificador (unless
    ''' _usaNIdentificadorAutomatico), RG, NFolha, NProvisorio, CPF. When all of them are empty, it
    ''' searches by Nome, even if Nome is empty too. Only one field is ever tried, so a person found
    ''' by none returns whatever RetornaID gives for that single field.
    ''' </summary>
    Private Sub LocalizarPessoaIdBancoBase(ByRef dadosPessoa As Pessoas.stuPESSOA)
        If dadosPessoa.NIdentificador <> String.Empty AndAlso Not _usaNIdentificadorAutomatico Then
            dadosPessoa.ID = _pessoas.RetornaID(Pessoas.CamposPesquisa.NIdentificador, dadosPessoa.NIdentificador)
            Return
        End If
        If dadosPessoa.RG <> String.Empty Then
            dadosPessoa.ID = _pessoas.RetornaID(Pessoas.CamposPesquisa.RG, dadosPessoa.RG)
            Return
        End If
        If dadosPessoa.NFolha <> String.Empty Then
            dadosPessoa.ID = _pessoas.RetornaID(Pessoas.CamposPesquisa.NFolha, dadosPessoa.NFolha)
            Return
        End If
        If dadosPessoa.NProvisorio <> String.Empty Then
            dadosPessoa.ID = _pessoas.RetornaID(Pessoas.CamposPesquisa.NProvisorio, dadosPessoa.NProvisorio)
            Return
        End If
        If dadosPessoa.CPF <> String.Empty Then
            dadosPessoa.ID = _pessoas.RetornaID(Pessoas.CamposPesquisa.CPF, dadosPessoa.CPF)
            Return
        End If
        dadosPessoa.ID = _pessoas.RetornaID(Pessoas.CamposPesquisa.Nome, dadosPessoa.Nome)
    End Sub

    ''' <summary>
    ''' Matches a company by name. It returns 0 when the source row is missing or no destination
    ''' company has that name, and only nonzero ids are cached.
    ''' </summary>
    Private Function LocalizarEmpresaIdBancoBase(idExterno As Integer) As Integer
        Dim resultado As Integer
        If _dicionarioEmpresas.ContainsKey(idExterno) Then
            resultado = _dicionarioEmpresas(idExterno)
        Else
            Dim objEmpresas As New Empresas(_sessao, False, False)
            Dim empresaId As Integer = 0
            Using tabela As DataTable = _conexaoExterna.RetornaTabela("select nome from empresas where id = " & idExterno.ToString(), 0)
                If tabela.Rows.Count <> 0 Then
                    empresaId = objEmpresas.RetornaID(tabela.Rows(0)("nome").ToString())
                End If
            End Using
            If empresaId <> 0 Then
                _dicionarioEmpresas.Add(idExterno, empresaId)
            End If
            resultado = empresaId
        End If
        Return resultado
    End Function

    ''' <summary>
    ''' External id 1 is never looked up and always maps to destination id 1. Any schedule whose
    ''' name is not found also falls back to 1. For example, an external id 7 whose name has no
    ''' destination match returns 1 and is not cached, so it is looked up again on the next call.
    ''' </summary>
    Private Function LocalizarHorarioIdBancoBase(horarioIdExterno As Integer) As Integer
        Dim resultado As Integer
        Dim horarioId As Integer
        If _dicionarioHorarios.ContainsKey(horarioIdExterno) Then
            resultado = _dicionarioHorarios(horarioIdExterno)
        Else
            ' horarioId starts at 0, so skipping the lookup for id 1 leads straight to the
            ' fallback below.
            If horarioIdExterno <> 1 Then
                Dim objHorarios As New Horarios(_sessao)
                Using tabela As DataTable = _conexaoExterna.RetornaTabela("select nome from horarios where id = " & horarioIdExterno.ToString(), 0)
                    If tabela.Rows.Count <> 0 Then
                        horarioId = objHorarios.RetornaID(tabela.Rows(0)("nome").ToString())
                    End If
                End Using
            End If
            If horarioId <> 0 Then
                _dicionarioHorarios.Add(horarioIdExterno, horarioId)
            Else
                ' The fallback value is returned but not cached, which keeps the dictionary
                ' limited to real name matches.
                horarioId = 1
            End If
            resultado = horarioId
        End If
        Return resultado
    End Function

    ''' <summary>
    ''' Follows the same rules as LocalizarHorarioIdBancoBase: id 1 and unmatched descriptions both
    ''' map to 1, and only real matches are cached.
    ''' </summary>
    Private Function LocalizarNivelIdBancoBase(nivelIdExterno As Integer) As Integer
        Dim resultado As Integer
        Dim nivelId As Integer
        If _dicionarioNiveis.ContainsKey(nivelIdExterno) Then
            resultado = _dicionarioNiveis(nivelIdExterno)
        Else
            If nivelIdExterno <> 1 Then
                Dim objNiveis As New Niveis(_sessao)
                Using tabela As DataTable = _conexaoExterna.RetornaTabela("select descricao from niveis where id = " & nivelIdExterno.ToString(), 0)
                    If tabela.Rows.Count <> 0 Then
                        nivelId = objNiveis.RetornaID(tabela.Rows(0)("descricao").ToString())
                    End If
                End Using
            End If
            If nivelId <> 0 Then
                _dicionarioNiveis.Add(nivelIdExterno, nivelId)
            Else
                nivelId = 1
            End If
            resultado = nivelId
        End If
        Return resultado
    End Function

    ''' <summary>
    ''' Same pattern as levels and schedules: id 1 and any classification whose description is not
    ''' found map to 1.
    ''' </summary>
    Private Function LocalizarClassificacaoIdBancoBase(classificacaoIdExterno As Integer) As Integer
        Dim resultado As Integer
        Dim classificacaoId As Integer
        If _dicionarioClassificacoes.ContainsKey(classificacaoIdExterno) Then
            resultado = _dicionarioClassificacoes(classificacaoIdExterno)
        Else
            If classificacaoIdExterno <> 1 Then
                Dim objClassificacoes As New Galnelia.Comum.Classificacoes(_sessao)
                Using tabela As DataTable = _conexaoExterna.RetornaTabela("select descricao from classificacoes where id = " & classificacaoIdExterno.ToString(), 0)
                    If tabela.Rows.Count <> 0 Then
                        classificacaoId = objClassificacoes.RetornaID(tabela.Rows(0)("descricao").ToString())
                    End If
                End Using
            End If
            If classificacaoId <> 0 Then
                _dicionarioClassificacoes.Add(classificacaoIdExterno, classificacaoId)
            Else
                classificacaoId = 1
            End If
            resultado = classificacaoId
        End If
        Return resultado
    End Function

    ''' <summary>
    ''' When the source row is missing, the result stays Integer.MinValue, and because that value is
    ''' nonzero it is cached. When the row exists but RetornaID gives 0, the function returns 0 and
    ''' caches nothing. The same two outcomes apply to the filter, photo type, bank, user and
    ''' vehicle type lookups that follow.
    ''' </summary>
    Private Function LocalizarEstadosCivilIdBancoBase(estadoCivilIdExterno As Integer) As Integer
        Dim resultado As Integer
        If _dicionarioEstadosCivis.ContainsKey(estadoCivilIdExterno) Then
            resultado = _dicionarioEstadosCivis(estadoCivilIdExterno)
        Else
            Dim objEstadosCivis As New Galnelia.Comum.EstadosCivis(_sessao)
            Dim estadoCivilId As Integer = Integer.MinValue
            Using tabela As DataTable = _conexaoExterna.RetornaTabela("select descricao from estado_civil where id = " & estadoCivilIdExterno.ToString(), 0)
                If tabela.Rows.Count <> 0 Then
                    estadoCivilId = objEstadosCivis.RetornaID(tabela.Rows(0)("descricao").ToString())
                End If
            End Using
            If estadoCivilId <> 0 Then
                _dicionarioEstadosCivis.Add(estadoCivilIdExterno, estadoCivilId)
            End If
            resultado = estadoCivilId
        End If
        Return resultado
    End Function

    ''' <summary>
    ''' Matches by the descriptive text in filtro1. A missing source row yields Integer.MinValue,
    ''' and an unmatched description yields 0.
    ''' </summary>
    Private Function LocalizarFiltro1IdBancoBase(filtro1IdExterno As Integer) As Integer
        Dim resultado As Integer
        If _dicionarioFiltro1.ContainsKey(filtro1IdExterno) Then
            resultado = _dicionarioFiltro1(filtro1IdExterno)
        Else
            Dim objFiltro1 As New Galnelia.Comum.Filtro1(_sessao)
            Dim filtro1Id As Integer = Integer.MinValue
            Using tabela As DataTable = _conexaoExterna.RetornaTabela("select descricao from filtro1 where id = " & filtro1IdExterno.ToString(), 0)
                If tabela.Rows.Count <> 0 Then
                    filtro1Id = objFiltro1.RetornaID(tabela.Rows(0)("descricao").ToString())
                End If
            End Using
            If filtro1Id <> 0 Then
                _dicionarioFiltro1.Add(filtro1IdExterno, filtro1Id)
            End If
            resultado = filtro1Id
        End If
        Return resultado
    End Function

    ''' <summary>
    ''' Same as the filtro1 lookup, but against filtro2 and the Filtro2 class.
    ''' </summary>
    Private Function LocalizarFiltro2IdBancoBase(filtro2IdExterno As Integer) As Integer
        Dim resultado As Integer
        If _dicionarioFiltro2.ContainsKey(filtro2IdExterno) Then
            resultado = _dicionarioFiltro2(filtro2IdExterno)
        Else
            Dim objFiltro2 As New Galnelia.Comum.Filtro2(_sessao)
            Dim filtro2Id As Integer = Integer.MinValue
            Using tabela As DataTable = _conexaoExterna.RetornaTabela("select descricao from filtro2 where id = " & filtro2IdExterno.ToString(), 0)
                If tabela.Rows.Count <> 0 Then
                    filtro2Id = objFiltro2.RetornaID(tabela.Rows(0)("descricao").ToString())
                End If
            End Using
            If filtro2Id <> 0 Then
                _dicionarioFiltro2.Add(filtro2IdExterno, filtro2Id)
            End If
            resultado = filtro2Id
        End If
        Return resultado
    End Function

    ''' <summary>
    ''' The source table for photo types is fotos_cadastro. The id is resolved by its descricao.
    ''' </summary>
    Private Function LocalizarTipoFotoIdBancoBase(fotoIdExterno As Integer) As Integer
        Dim resultado As Integer
        If _dicionarioTiposFotos.ContainsKey(fotoIdExterno) Then
            resultado = _dicionarioTiposFotos(fotoIdExterno)
        Else
            Dim objTiposFotos As New Galnelia.Comum.TiposFotos(_sessao)
            Dim tipoFotoId As Integer = Integer.MinValue
            Using tabela As DataTable = _conexaoExterna.RetornaTabela("select descricao from fotos_cadastro where id = " & fotoIdExterno.ToString(), 0)
                If tabela.Rows.Count <> 0 Then
                    tipoFotoId = objTiposFotos.RetornaID(tabela.Rows(0)("descricao").ToString())
                End If
            End Using
            If tipoFotoId <> 0 Then
                _dicionarioTiposFotos.Add(fotoIdExterno, tipoFotoId)
            End If
            resultado = tipoFotoId
        End If
        Return resultado
    End Function

    ''' <summary>
    ''' Matches a bank by description. A missing source row gives Integer.MinValue, and an unmatched
    ''' description gives 0 without caching.
    ''' </summary>
    Private Function LocalizarBancoIdBancoBase(idBancoExterno As Integer) As Integer
        Dim resultado As Integer
        If _dicionarioBancos.ContainsKey(idBancoExterno) Then
            resultado = _dicionarioBancos(idBancoExterno)
        Else
            Dim objBancos As New Galnelia.Comum.Bancos(_sessao)
            Dim bancoId As Integer = Integer.MinValue
            Using tabela As DataTable = _conexaoExterna.RetornaTabela("select descricao from bancos where id = " & idBancoExterno.ToString(), 0)
                If tabela.Rows.Count <> 0 Then
                    bancoId = objBancos.RetornaID(tabela.Rows(0)("descricao").ToString())
                End If
            End Using
            If bancoId <> 0 Then
                _dicionarioBancos.Add(idBancoExterno, bancoId)
            End If
            resultado = bancoId
        End If
        Return resultado
    End Function

    ''' <summary>
    ''' Matches a user by name. Its results follow the same rules as the lookups above.
    ''' </summary>
    Private Function LocalizarUsuarioIdBancoBase(usuarioIdExterno As Integer) As Integer
        Dim resultado As Integer
        If _dicionarioUsuarios.ContainsKey(usuarioIdExterno) Then
            resultado = _dicionarioUsuarios(usuarioIdExterno)
        Else
            Dim objUsuarios As New Galnelia.Comum.Usuarios(_sessao)
            Dim usuarioId As Integer = Integer.MinValue
            Using tabela As DataTable = _conexaoExterna.RetornaTabela("select nome from usuarios where id = " & usuarioIdExterno.ToString(), 0)
                If tabela.Rows.Count <> 0 Then
                    usuarioId = objUsuarios.RetornaID(tabela.Rows(0)("nome").ToString())
                End If
            End Using
            If usuarioId <> 0 Then
                _dicionarioUsuarios.Add(usuarioIdExterno, usuarioId)
            End If
            resultado = usuarioId
        End If
        Return resultado
    End Function

    ''' <summary>
    ''' Matches an equipment model on the pair of brand and model. The destination id is narrowed to
    ''' Byte, so a value above 255 raises OverflowException, which reaches the general handler in
    ''' ImportarEstacionamentoNet. It returns 0 when nothing matches.
    ''' </summary>
    Private Function LocalizarEquipModeloIdBancoBase(idModeloExterno As Byte) As Byte
        Dim resultado As Byte
        Dim objEquipamentosModelos As Galnelia.Comum.EquipamentosModelos
        Dim modeloId As Byte
        If _dicionarioModelosEquipamentos.ContainsKey(idModeloExterno) Then
            resultado = _dicionarioModelosEquipamentos(idModeloExterno)
        Else
            objEquipamentosModelos = New Galnelia.Comum.EquipamentosModelos(_sessao)
            Using tabela As DataTable = _conexaoExterna.RetornaTabela("select marca, modelo from equipamentos_modelos where id = " & idModeloExterno.ToString(), 0)
                If tabela.Rows.Count > 0 Then
                    ' Null brand or model values are replaced with "" in the in-memory row only,
                    ' so ToString and RetornaID always receive a string.
                    If tabela.Rows(0)("marca") Is DBNull.Value Then
                        tabela.Rows(0)("marca") = ""
                    End If
                    If tabela.Rows(0)("modelo") Is DBNull.Value Then
                        tabela.Rows(0)("modelo") = ""
                    End If
                    modeloId = CByte(objEquipamentosModelos.RetornaID(tabela.Rows(0)("marca").ToString(), tabela.Rows(0)("modelo").ToString()))
                End If
            End Using
            If modeloId <> 0 Then
                _dicionarioModelosEquipamentos.Add(idModeloExterno, modeloId)
            End If
            resultado = modeloId
        End If
        Return resultado
    End Function

    ''' <summary>
    ''' Matches equipment by description and returns 0 when the row is missing or unmatched. Only
    ''' nonzero ids are cached.
    ''' </summary>
    Private Function LocalizarEquipamentoIdBancoBase(idEquipamentoExterno As Integer) As Integer
        Dim resultado As Integer
        Dim objEquipamentos As Galnelia.Comum.Equipamentos
        Dim equipamentoId As Integer
        If _dicionarioEquipamentos.ContainsKey(idEquipamentoExterno) Then
            resultado = _dicionarioEquipamentos(idEquipamentoExterno)
        Else
            objEquipamentos = New Galnelia.Comum.Equipamentos(_sessao)
            Using tabela As DataTable = _conexaoExterna.RetornaTabela("select descricao from equipamentos where id = " & idEquipamentoExterno.ToString(), 0)
                If tabela.Rows.Count > 0 Then
                    equipamentoId = objEquipamentos.RetornaID(tabela.Rows(0)("descricao").ToString())
                End If
            End Using
            If equipamentoId <> 0 Then
                _dicionarioEquipamentos.Add(idEquipamentoExterno, equipamentoId)
            End If
            resultado = equipamentoId
        End If
        Return resultado
    End Function

    ''' <summary>
    ''' Starts at Integer.MinValue like the civil status lookup. A missing source row therefore
    ''' returns and caches Integer.MinValue, and an unmatched description returns 0.
    ''' </summary>
    Private Function LocalizarTipoVeiculoIdBancoBase(idTipoVeiculoExterno As Integer) As Integer
        Dim resultado As Integer
        If _dicionarioTiposVeiculos.ContainsKey(idTipoVeiculoExterno) Then
            resultado = _dicionarioTiposVeiculos(idTipoVeiculoExterno)
        Else
            Dim objTiposVeiculos As New TiposVeiculos(_sessao)
            Dim tipoVeiculoId As Integer = Integer.MinValue
            Using tabela As DataTable = _conexaoExterna.RetornaTabela("select descricao from tipos_veiculos where id = " & idTipoVeiculoExterno.ToString(), 0)
                If tabela.Rows.Count <> 0 Then
                    tipoVeiculoId = objTiposVeiculos.RetornaID(tabela.Rows(0)("descricao").ToString())
                End If
            End Using
            If tipoVeiculoId <> 0 Then
                _dicionarioTiposVeiculos.Add(idTipoVeiculoExterno, tipoVeiculoId)
            End If
            resultado = tipoVeiculoId
        End If
        Return resultado
    End Function

    ''' <summary>
    ''' Matches an environment by description. A missing row or unmatched description returns 0 and
    ''' is not cached.
    ''' </summary>
    Private Function LocalizarAmbienteIdBancoBase(idAmbienteExterno As Integer) As Integer
        Dim resultado As Integer
        Dim objAmbientes As Galnelia.Comum.Ambientes
        Dim ambienteId As Integer
        If _dicionarioAmbientes.ContainsKey(idAmbienteExterno) Then
            resultado = _dicionarioAmbientes(idAmbienteExterno)
        Else
            objAmbientes = New Galnelia.Comum.Ambientes(_sessao)
            Using tabela As DataTable = _conexaoExterna.RetornaTabela("select descricao from ambientes where id = " & idAmbienteExterno.ToString(), 0)
                If tabela.Rows.Count <> 0 Then
                    ambienteId = objAmbientes.RetornaID(tabela.Rows(0)("descricao").ToString())
                End If
            End Using
            If ambienteId <> 0 Then
                _dicionarioAmbientes.Add(idAmbienteExterno, ambienteId)
            End If
            resultado = ambienteId
        End If
        Return resultado
    End Function

    ''' <summary>
    ''' Unlike the other lookups, this one queries the destination database (_conexao) directly and
    ''' uses no cache. It finds an existing schedule entry with the same task, date and time, and
    ''' returns its id or 0 when there is none.
    ''' </summary>
    Private Function LocalizarAgendaComunicacaoIdBancoBase(dadosAgendaComunicacao As Galnelia.Comum.AgendaComunicacao.DadosAgendaCom) As Integer
        Dim resultado As Integer
        Dim sql As New StringBuilder
        sql.Append("select id from agenda_comunicacao where tarefa = ")
        sql.Append(CInt(dadosAgendaComunicacao.Tarefa))
        sql.Append(" and data ")
        ' Date.MinValue means no date, so the clause becomes "data is null" instead of an equality
        ' test.
        If dadosAgendaComunicacao.Data = Date.MinValue Then
            sql.Append("is null")
        Else
            sql.Append("= ")
            sql.Append(_conexao.DataSQL(dadosAgendaComunicacao.Data))
        End If
        sql.Append(" and hora ")
        ' An empty or Nothing time likewise becomes "hora is null". Otherwise single quotes are
        ' doubled so the text stays inside the SQL string literal.
        If String.IsNullOrEmpty(dadosAgendaComunicacao.Hora) Then
            sql.Append("is null")
        Else
            sql.Append("= '")
            sql.Append(dadosAgendaComunicacao.Hora.Replace("'", "''"))
            sql.Append("'")
        End If
        Using tabela As DataTable = _conexao.RetornaTabela(sql.ToString(), 0)
            If tabela.Rows.Count <> 0 Then
                resultado = CInt(tabela.Rows(0)("id"))
            End If
        End Using
        Return resultado
    End Function

    ''' <summary>
    ''' Signals "not found" with Integer.MinValue rather than 0, covering both a missing source row
    ''' and an unmatched description. Only real matches are cached.
    ''' </summary>
    Private Function LocalizarGrupoLiberacaoIdBancoBase(grupoLiberacaoIdExterno As Integer) As Integer
        Dim resultado As Integer
        Dim grupoLiberacaoId As Integer
        If _dicionarioLiberacoesGrupos.ContainsKey(grupoLiberacaoIdExterno) Then
            resultado = _dicionarioLiberacoesGrupos(grupoLiberacaoIdExterno)
        Else
            Dim objLiberacoesGrupo As New Galnelia.Comum.LiberacoesExtrasGrupo(_sessao)
            Using tabela As DataTable = _conexaoExterna.RetornaTabela("select descricao from liberacoes_extras_grupo where id = " & grupoLiberacaoIdExterno.ToString(), 0)
                If tabela.Rows.Count <> 0 Then
                    grupoLiberacaoId = objLiberacoesGrupo.RetornaID(tabela.Rows(0)("descricao").ToString())
                End If
            End Using
            ' A 0 from a missing row or from RetornaID is turned into Integer.MinValue, so it
            ' fails the next test and is not cached.
            If grupoLiberacaoId = 0 Then
                grupoLiberacaoId = Integer.MinValue
            End If
            If grupoLiberacaoId <> Integer.MinValue Then
                _dicionarioLiberacoesGrupos.Add(grupoLiberacaoIdExterno, grupoLiberacaoId)
            End If
            resultado = grupoLiberacaoId
        End If
        Return resultado
    End Function

    ''' <summary>
    ''' Produces the same results as the release group lookup, with the not-found mapping and the
    ''' caching in a single If. It returns Integer.MinValue when no group matches.
    ''' </summary>
    Private Function LocalizarGrupoBloqueioIdBancoBase(grupoBloqueioIdExterno As Integer) As Integer
        Dim resultado As Integer
        Dim grupoBloqueioId As Integer
        If _dicionarioBloqueiosGrupos.ContainsKey(grupoBloqueioIdExterno) Then
            resultado = _dicionarioBloqueiosGrupos(grupoBloqueioIdExterno)
        Else
            Dim objBloqueiosGrupo As New Galnelia.Comum.BloqueiosExtrasGrupo(_sessao)
            Using tabela As DataTable = _conexaoExterna.RetornaTabela("select descricao from bloqueios_extras_grupo where id = " & grupoBloqueioIdExterno.ToString(), 0)
                If tabela.Rows.Count <> 0 Then
                    grupoBloqueioId = objBloqueiosGrupo.RetornaID(tabela.Rows(0)("descricao").ToString())
                End If
            End Using
            If grupoBloqueioId = 0 Then
                grupoBloqueioId = Integer.MinValue
            Else
                _dicionarioBloqueiosGrupos.Add(grupoBloqueioIdExterno, grupoBloqueioId)
            End If
            resultado = grupoBloqueioId
        End If
        Return resultado
    End Function
#End Region

End Class
