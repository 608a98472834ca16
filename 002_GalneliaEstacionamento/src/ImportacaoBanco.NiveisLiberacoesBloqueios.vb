' Copies access-control data from an external database, read through _conexaoExterna, into the
' local one, written through the Comum business classes and _conexao: schedule items, access
' levels with their items, marital statuses, fingerprints, and extra releases and blocks with
' their groups. Each top-level import sets _mensagemProgresso and _passoImportacao, walks the
' source rows starting at RetornarIndicePrimeiraLinhaImportacao, raises Progresso for each row and
' returns quietly when _cancelar is set. External ids are translated to local ones through the
' Localizar...IdBancoBase helpers, so the referenced equipment, schedules, people and groups must
' already be imported. Group steps run before their per-person steps because they clear the local
' rows those steps re-insert.
Imports System.Linq
Imports Galnelia.Comum
Imports Galnelia.DBA

Partial Public Class ImportacaoBanco

    ''' <summary>
    ''' Replaces all local items of one schedule with the external schedule's items. The local set
    ''' is deleted first, so rerunning the import does not duplicate rows. Each external row is
    ''' copied field by field and inserted, and then its equipment links are copied under the new
    ''' local item id.
    ''' </summary>
    Private Sub ImportarHorariosItens(ByVal horarioIdExterno As Integer, ByVal horarioIdInterno As Integer)

        Dim itens As New HorariosItens(_sessao)
        itens.ExcluirItemHorarioGrupo(horarioIdInterno)

        Dim item As HorariosItens.stuHORARIOITENS

        Using tbItens As DataTable = _conexaoExterna.RetornaTabela("select * from horarios_itens where horario_id = " & horarioIdExterno.ToString, 0)

            For Each row As DataRow In tbItens.Rows

                ' Resetting the structure clears fields left from the previous row, so optional
                ' columns that are null below stay at their defaults instead of inheriting the
                ' last row's values.
                item = Nothing

                item.HorarioID = horarioIdInterno
                item.Inicio = row.Item("inicio").ToString
                item.Fim = row.Item("fim").ToString
                ' The day and holiday flags are assigned straight from the column objects with no
                ' null check, unlike the three optional columns below.
                item.Segunda = row.Item("seg")
                item.Terca = row.Item("ter")
                item.Quarta = row.Item("qua")
                item.Quinta = row.Item("qui")
                item.Sexta = row.Item("sex")
                item.Sabado = row.Item("sab")
                item.Domingo = row.Item("dom")
                item.Feriado = row.Item("fer")

                If row.Item("limite_acessos") IsNot DBNull.Value Then
                    item.LimiteAcessos = row.Item("limite_acessos")
                End If

                If row.Item("tipo_limite") IsNot DBNull.Value Then
                    ' tipo_limite goes through CInt before the enum cast, so the stored number
                    ' maps to TipoLimiteItemHorario by value.
                    item.TipoLimite = CType(CInt(row.Item("tipo_limite")), Comum.TipoLimiteItemHorario)
                End If

                If row.Item("liberar") IsNot DBNull.Value Then
                    item.Liberar = CType(row.Item("liberar"), HorariosItens.TipoLiberar)
                End If

                itens.IncluirItemHorario(item)

                'Recupera o ID do item inserido na base
                item.ID = CInt(_conexao.RetornaTabela("select id from horarios_itens order by id desc", 1).Rows(0).Item("id"))


                'Localiza todos os equipamentos do item e inclui no banco destino
                Using tbItenEquips As DataTable = _conexaoExterna.RetornaTabela("select equipamento_id from horarios_itens_equips 
                                                                     where horario_item_id = " & row.Item("id").ToString, 0)

                    ' The link query is keyed by the external item id taken from row, while links
                    ' are written under the local item.ID; external equipment with no local match
                    ' (id 0 or less) is skipped.
                    For Each r As DataRow In tbItenEquips.Rows

                        Dim eqptId As Integer = LocalizarEquipamentoIdBancoBase(CInt(r.Item("equipamento_id")))
                        If eqptId > 0 Then
                            itens.IncluiItensEquipamentos(item.ID, eqptId)
                        End If
                    Next
                End Using
            Next
        End Using

    End Sub

    ''' <summary>
    ''' Imports access levels, except the external one with id 1, and matches them to local levels
    ''' by description. A match is loaded and updated; otherwise a new level is inserted and its id
    ''' is re-read by description. Each level's items are then rebuilt through ImportarItensNiveis.
    ''' </summary>
    Private Sub ImportarNiveis()

        Dim niveisAcesso As New Niveis(_sessao)

        _mensagemProgresso = _sessao.TraduzPalavra("Importando", False, False) & " " & _sessao.TraduzPalavra("níveis de acesso", False, False).ToLower

        _passoImportacao = PassosImportacao.NiveisAcesso

        Dim nivel As Niveis.stuNIVEL
        Dim linhaFalha As Integer

        ' Errors already raised as ImportacaoBancoTabelaException pass through unchanged. Any
        ' other error is logged with GravaErro and wrapped with the step, the row index held in
        ' linhaFalha and the table name. If the failure happens before the loop starts, linhaFalha
        ' is still 0.
        Try

            Using tbNiveis As DataTable = _conexaoExterna.RetornaTabela("select * from niveis where id <> 1", 0)

                Dim linhaInicio As Integer = RetornarIndicePrimeiraLinhaImportacao()

                ' linhaFalha doubles as the loop index so that a failure reports the row being
                ' processed. Progress is reported one-based: index 0 of 40 rows is shown as 1 of
                ' 40.
                For linhaFalha = linhaInicio To tbNiveis.Rows.Count - 1

                    Dim r As DataRow = tbNiveis.Rows(linhaFalha)

                    RaiseEvent Progresso(_mensagemProgresso, linhaFalha + 1, tbNiveis.Rows.Count)

                    ' Cancelling returns without an exception. Rows already written stay in the
                    ' local database, and the Using block still disposes the table.
                    If _cancelar Then Exit Sub

                    nivel = Nothing


                    nivel.Descricao = r.Item("descricao").ToString
                    ' RetornaID returning 0 means no local level has this description. Loading an
                    ' existing level first keeps its other local fields, so only UsarRota is
                    ' overwritten from the source.
                    nivel.ID = niveisAcesso.RetornaID(nivel.Descricao)
                    If nivel.ID > 0 Then
                        niveisAcesso.LocalizarNivel(nivel.ID, nivel)
                    End If

                    nivel.UsarRota = r.Item("usar_rota")

                    If nivel.ID = 0 Then

                        niveisAcesso.IncluirNivelDeAcesso(nivel)
                        nivel.ID = niveisAcesso.RetornaID(nivel.Descricao)

                    Else

                        niveisAcesso.AlterarNivelDeAcesso(nivel.ID, nivel)

                    End If

                    ' A zero id here means the inserted level could not be found again by
                    ' description, so the row is reported as failed rather than importing its
                    ' items under id 0.
                    If nivel.ID = 0 Then
                        Throw New ImportacaoBancoTabelaException(_passoImportacao, linhaFalha, "niveis")
                    End If

                    ImportarItensNiveis(r.Item("id"), nivel.ID)

                Next
            End Using

        Catch ex As ImportacaoBancoTabelaException
            Throw
        Catch ex As Exception
            GravaErro(_sessao, ex)
            Throw New ImportacaoBancoTabelaException(_passoImportacao, linhaFalha, "niveis")
        End Try

    End Sub

    ''' <summary>
    ''' Rebuilds the items of one local level from the external level's items, deleting the local
    ''' ones first. A null schedule id or schedule id 1 is kept as 1 without translation; any other
    ''' id is mapped. For example, horario_id 7 becomes whatever local id
    ''' LocalizarHorarioIdBancoBase gives for 7, while 1 stays 1.
    ''' </summary>
    Private Sub ImportarItensNiveis(ByVal idExternoNivel As Integer, ByVal idInternoNivel As Integer)

        Dim itens As New NiveisItens(_sessao)
        itens.ExcluirItemNivelGrupo(idInternoNivel)

        Dim item As NiveisItens.stuNIVEISITENS

        Using tbItens As DataTable = _conexaoExterna.RetornaTabela("select * from niveis_itens where nivel_id = " & idExternoNivel.ToString, 0)

            For Each row As DataRow In tbItens.Rows

                item = Nothing

                item.NivelID = idInternoNivel

                item.EquipamentoID = LocalizarEquipamentoIdBancoBase(row.Item("equipamento_id"))

                If row.Item("horario_id") Is DBNull.Value OrElse CInt(row.Item("horario_id")) = 1 Then
                    item.HorarioID = 1
                Else
                    item.HorarioID = LocalizarHorarioIdBancoBase(CInt(row.Item("horario_id")))
                End If

                If row.Item("rota_ordem") IsNot DBNull.Value Then
                    item.RotaOrdem = CInt(row.Item("rota_ordem"))
                End If

                itens.IncluirItemNivel(item)


            Next
        End Using


    End Sub

    ''' <summary>
    ''' Adds the external marital statuses that have no local record with the same description.
    ''' Existing ones are left untouched, so this step never updates anything.
    ''' </summary>
    Private Sub ImportarEstadosCivis()

        Dim estadosCivisBanco As New Comum.EstadosCivis(_sessao)

        _mensagemProgresso = _sessao.TraduzPalavra("Importando", False, False) & " " & _sessao.TraduzPalavra("estados civis", False, False).ToLower

        _passoImportacao = PassosImportacao.EstadosCivis

        Dim estadoCivil As Comum.EstadosCivis.stuESTADOCIVIL
        Dim linhaFalha As Integer

        Try

            Using tbEstadosCivis As DataTable = _conexaoExterna.RetornaTabela("select * from estado_civil", 0)

                Dim linhaInicio As Integer = RetornarIndicePrimeiraLinhaImportacao()

                For linhaFalha = linhaInicio To tbEstadosCivis.Rows.Count - 1

                    Dim r As DataRow = tbEstadosCivis.Rows(linhaFalha)

                    RaiseEvent Progresso(_mensagemProgresso, linhaFalha + 1, tbEstadosCivis.Rows.Count)

                    If _cancelar Then Exit Sub

                    estadoCivil = Nothing

                    estadoCivil.Descricao = r.Item("descricao").ToString
                    estadoCivil.ID = estadosCivisBanco.RetornaID(estadoCivil.Descricao)

                    Dim resultado As Comum.EstadosCivis.ResultadoGravacaoEstCivil = Nothing

                    If estadoCivil.ID = 0 Then
                        resultado = estadosCivisBanco.IncluirEstadoCivil(estadoCivil)
                    End If

                    ' resultado stays Nothing, the enum's zero value, when the status already
                    ' exists. After an insert, any nonzero result is taken as a failure of this
                    ' row.
                    If resultado <> Nothing Then
                        Throw New ImportacaoBancoTabelaException(_passoImportacao, linhaFalha, "estados_civis")
                    End If

                Next
            End Using

        Catch ex As ImportacaoBancoTabelaException
            Throw
        Catch ex As Exception
            GravaErro(_sessao, ex)
            Throw New ImportacaoBancoTabelaException(_passoImportacao, linhaFalha, "estados_civis")
        End Try

    End Sub

    ''' <summary>
    ''' Imports fingerprints, inserting new ones or updating a matching local record. The person id
    ''' is translated to the local one. The match is then searched by person, finger and biometric
    ''' type, or by template code alone when the person id is 0.
    ''' </summary>
    Private Sub ImportarDigitais()

        Dim digitais As New Comum.PessoasDigitais(_sessao)

        _mensagemProgresso = _sessao.TraduzPalavra("Importando", False, False) & " " & _sessao.TraduzPalavra("digitais", False, False).ToLower

        _passoImportacao = PassosImportacao.Digitais

        Dim digital As Comum.PessoasDigitais.stuDIGITAL
        Dim linhaFalha As Integer

        Try

            Using tbDigitais As DataTable = _conexaoExterna.RetornaTabela("select * from pessoas_digitais", 0)

                Dim linhaInicio As Integer = RetornarIndicePrimeiraLinhaImportacao()

                For linhaFalha = linhaInicio To tbDigitais.Rows.Count - 1

                    Dim r As DataRow = tbDigitais.Rows(linhaFalha)

                    RaiseEvent Progresso(_mensagemProgresso, linhaFalha + 1, tbDigitais.Rows.Count)

                    If _cancelar Then Exit Sub

                    digital = Nothing

                    If r("pessoa_id") IsNot DBNull.Value Then
                        digital.PessoaID = LocalizarPessoaIdBancoBase(CInt(r("pessoa_id")))
                    End If

                    digital.Dedo = CType(r.Item("dedo"), TiposDeDedos)

                    ' A null biometric type is stored as -1 cast to TiposBiometrias, and that
                    ' value also takes part in the lookup key below.
                    If r.Item("tipo_biometria") Is DBNull.Value Then
                        digital.TipoBiometria = CType(-1, ScannersDigitais.TiposBiometrias)
                    Else
                        digital.TipoBiometria = CType(r.Item("tipo_biometria"), ScannersDigitais.TiposBiometrias)
                    End If


                    If r("matricula_digital") IsNot DBNull.Value Then
                        digital.MatriculaDigital = r("matricula_digital").ToString
                    End If

                    If r("template_codigo") IsNot DBNull.Value Then
                        digital.TemplateCodigo = r("template_codigo").ToString
                    End If

                    If r("template_qualidade") IsNot DBNull.Value Then
                        digital.TemplateQualidade = CInt(r("template_qualidade"))
                    End If

                    ' The template, master and panic columns are copied without a null check, so
                    ' the source is expected to fill them.
                    digital.Template = r.Item("template")
                    digital.Master = r.Item("master")
                    digital.Panico = r.Item("panico")

                    'ID
                    If digital.PessoaID = Nothing Then
                        digital.ID = digitais.RetornaID(digital.TemplateCodigo)
                    Else
                        digital.ID = digitais.RetornaID(digital.PessoaID, digital.Dedo, digital.TipoBiometria)
                    End If

                    Dim resultado As Comum.PessoasDigitais.ResultadoGravacaoDigital = Nothing

                    ' A nonzero result from either the include or the alter call fails the row, as
                    ' with the other tables.
                    If digital.ID = 0 Then
                        resultado = digitais.IncluirDigital(digital, 0)
                    Else
                        resultado = digitais.AlterarDigital(digital.ID, digital, 0)
                    End If

                    If resultado <> Nothing Then
                        Throw New ImportacaoBancoTabelaException(_passoImportacao, linhaFalha, "digitais")
                    End If

                Next
            End Using

        Catch ex As ImportacaoBancoTabelaException
            Throw
        Catch ex As Exception
            GravaErro(_sessao, ex)
            Throw New ImportacaoBancoTabelaException(_passoImportacao, linhaFalha, "digitais")
        End Try

    End Sub

    ''' <summary>
    ''' Imports extra-release groups, mapping each one by its external id. Integer.MinValue from the
    ''' lookup means there is no local group, so one is inserted and its id is re-read by
    ''' description; otherwise the local group's description is updated. The local releases of every
    ''' imported group are then deleted, leaving ImportarLiberacoesExtrasPessoa to re-insert them.
    ''' </summary>
    Private Sub ImportarLiberacoesExtrasGrupo()

        Dim libExtrasGrupo As New Comum.LiberacoesExtrasGrupo(_sessao)

        _mensagemProgresso = _sessao.TraduzPalavra("Importando", False, False) & " " & _sessao.TraduzPalavra("grupos", False, False).ToLower & " " & _sessao.TraduzPalavra("de", False, False) & " " & _sessao.TraduzPalavra("liberações extras", False, False).ToLower

        _passoImportacao = PassosImportacao.LiberacoesExtras

        Dim libGrupo As Comum.LiberacoesExtrasGrupo.stuLIBEXTRAGRUPO
        Dim linhaFalha As Integer

        Try

            Using tbLibExtraGrupos As DataTable = _conexaoExterna.RetornaTabela("select * from liberacoes_extras_grupo", 0)

                Dim linhaInicio As Integer = RetornarIndicePrimeiraLinhaImportacao()

                For linhaFalha = linhaInicio To tbLibExtraGrupos.Rows.Count - 1

                    Dim r As DataRow = tbLibExtraGrupos.Rows(linhaFalha)

                    RaiseEvent Progresso(_mensagemProgresso, linhaFalha + 1, tbLibExtraGrupos.Rows.Count)

                    If _cancelar Then Exit Sub

                    libGrupo = Nothing

                    libGrupo.Descricao = r.Item("descricao").ToString
                    ' Groups are found by their external id, not by description as with levels.
                    libGrupo.ID = LocalizarGrupoLiberacaoIdBancoBase(CInt(r("id")))

                    If libGrupo.ID = Integer.MinValue Then

                        libExtrasGrupo.IncluirGrupoLibExtra(libGrupo)
                        libGrupo.ID = libExtrasGrupo.RetornaID(libGrupo.Descricao)

                    Else

                        libExtrasGrupo.AlterarGrupoLibExtra(libGrupo.ID, libGrupo)

                    End If

                    ' Integer.MinValue is only the lookup's marker; after an insert, a 0 from
                    ' RetornaID is what marks the failure.
                    If libGrupo.ID = 0 Then
                        Throw New ImportacaoBancoTabelaException(_passoImportacao, linhaFalha, "liberacoes_extras_grupo")
                    End If

                    ' Apaga as liberações extras do grupo, que serão importadas em seguida.
                    _conexao.Inicia_Delete("liberacoes_extras")
                    ' The delete statement is assembled on _conexao in three calls (table, filter
                    ' and execution), so the calls must stay together and in this order.
                    _conexao.Insere_Where("grupo_extra_id", libGrupo.ID, TiposCampos.Int, "=")
                    _conexao.Atualiza()
                Next
            End Using

        Catch ex As ImportacaoBancoTabelaException
            Throw
        Catch ex As Exception
            GravaErro(_sessao, ex)
            Throw New ImportacaoBancoTabelaException(_passoImportacao, linhaFalha, "liberacoes_extras_grupo")
        End Try

    End Sub

    ''' <summary>
    ''' Groups must be imported first. The person step maps grupo_extra_id through the same group
    ''' lookup and relies on the group step having cleared each group's old releases.
    ''' </summary>
    Private Sub ImportarLiberacoesExtras()
        ImportarLiberacoesExtrasGrupo()
        ImportarLiberacoesExtrasPessoa()
    End Sub

    ''' <summary>
    ''' Inserts each external extra release whose person has a local id. Rows are never matched
    ''' against existing releases, so repeat imports rely on the group step's delete.
    ''' </summary>
    Private Sub ImportarLiberacoesExtrasPessoa()

        Dim libExtras As New Comum.LiberacoesExtras(_sessao)

        _mensagemProgresso = _sessao.TraduzPalavra("Importando", False, False) & " " & _sessao.TraduzPalavra("liberações extras", False, False).ToLower

        _passoImportacao = PassosImportacao.LiberacoesExtras

        Dim libExtra As Comum.LiberacoesExtras.stuLIBEXTRA
        Dim linhaFalha As Integer

        Try

            Using tbLibExtras As DataTable = _conexaoExterna.RetornaTabela("select * from liberacoes_extras", 0)

                Dim linhaInicio As Integer = RetornarIndicePrimeiraLinhaImportacao()

                For linhaFalha = linhaInicio To tbLibExtras.Rows.Count - 1

                    Dim r As DataRow = tbLibExtras.Rows(linhaFalha)

                    RaiseEvent Progresso(_mensagemProgresso, linhaFalha + 1, tbLibExtras.Rows.Count)

                    If _cancelar Then Exit Sub

                    libExtra = Nothing

                    ' A person with no local id skips the row silently, before any other column is
                    ' read.
                    libExtra.PessoaID = LocalizarPessoaIdBancoBase(CInt(r.Item("pessoa_id")))
                    If libExtra.PessoaID = Nothing Then Continue For
                    ' The dates are required here: CDate on a null column throws, and the row is
                    ' then reported as a failed liberacoes_extras row.
                    libExtra.DataInicio = CDate(r.Item("data_inicio"))
                    libExtra.DataFim = CDate(r.Item("data_fim"))
                    libExtra.HoraInicio = r.Item("hora_inicio").ToString
                    libExtra.HoraFim = r.Item("hora_fim").ToString
                    If r("obs") IsNot DBNull.Value Then
                        libExtra.Obs = r("obs").ToString
                    End If
                    ' sentido 1 maps to entry only and 2 maps to exit only. Null or any other
                    ' value, for example 0 or 3, becomes Inativo.
                    If r("sentido") IsNot DBNull.Value AndAlso CInt(r("sentido")) = 1 Then
                        libExtra.Sentido = Comum.LiberacoesExtras.SentidoLibExtras.SomenteEntrada
                    ElseIf r("sentido") IsNot DBNull.Value AndAlso CInt(r("sentido")) = 2 Then
                        libExtra.Sentido = Comum.LiberacoesExtras.SentidoLibExtras.SomenteSaida
                    Else
                        libExtra.Sentido = Comum.LiberacoesExtras.SentidoLibExtras.Inativo
                    End If
                    If r("n_acessos") IsNot DBNull.Value Then
                        libExtra.NumeroAcessos = CStr(r("n_acessos"))
                    End If
                    ' The comma-separated external equipment list is rebuilt with local ids,
                    ' dropping those without a match. For example, "5,9", where 5 maps to 41 and 9
                    ' maps to 0, gives "41". An empty piece, such as one left by a trailing comma,
                    ' makes CInt throw and fails the row.
                    If r("equipamentos") IsNot DBNull.Value Then
                        Dim Equipamentos As String = String.Empty
                        For Each eqt As String In r.Item("equipamentos").ToString.Split(","c)
                            Dim eqtid As Integer = LocalizarEquipamentoIdBancoBase(CInt(eqt))
                            ' The integer is used as a condition, so any nonzero id is kept, not
                            ' only a positive one.
                            If eqtid Then
                                If Not Equipamentos = "" Then Equipamentos &= ","
                                Equipamentos &= eqtid.ToString
                            End If
                        Next
                        libExtra.Equipamentos = Equipamentos
                    End If
                    If r("grupo_extra_id") IsNot DBNull.Value Then
                        libExtra.GrupoExtraID = LocalizarGrupoLiberacaoIdBancoBase(CInt(r("grupo_extra_id")))
                    End If

                    If libExtras.IncluirLiberacaoExtra(libExtra) <> Nothing Then
                        Throw New ImportacaoBancoTabelaException(_passoImportacao, linhaFalha, "liberacoes_extras")
                    End If
                Next
            End Using

        Catch ex As ImportacaoBancoTabelaException
            Throw
        Catch ex As Exception
            GravaErro(_sessao, ex)
            Throw New ImportacaoBancoTabelaException(_passoImportacao, linhaFalha, "liberacoes_extras")
        End Try

    End Sub

    ''' <summary>
    ''' Follows the same flow as the release groups, applied to block groups. The group is looked up
    ''' by external id, with Integer.MinValue meaning absent, and is then inserted or updated. Its
    ''' local blocks are cleared so that ImportarBloqueiosExtrasPessoa can re-insert them.
    ''' </summary>
    Private Sub ImportarBloqueiosExtrasGrupo()

        Dim bloqExtrasGrupo As New Comum.BloqueiosExtrasGrupo(_sessao)

        _mensagemProgresso = _sessao.TraduzPalavra("Importando", False, False) & " " & _sessao.TraduzPalavra("grupos", False, False).ToLower & " " & _sessao.TraduzPalavra("de", False, False) & " " & _sessao.TraduzPalavra("bloqueios extras", False, False).ToLower

        _passoImportacao = PassosImportacao.BloqueiosExtras

        Dim bloqGrupo As Comum.BloqueiosExtrasGrupo.stuBLOQEXTRASGRUPO
        Dim linhaFalha As Integer

        Try

            Using tbBloqExtraGrupos As DataTable = _conexaoExterna.RetornaTabela("select * from bloqueios_extras_grupo", 0)

                Dim linhaInicio As Integer = RetornarIndicePrimeiraLinhaImportacao()

                For linhaFalha = linhaInicio To tbBloqExtraGrupos.Rows.Count - 1

                    Dim r As DataRow = tbBloqExtraGrupos.Rows(linhaFalha)

                    RaiseEvent Progresso(_mensagemProgresso, linhaFalha + 1, tbBloqExtraGrupos.Rows.Count)

                    If _cancelar Then Exit Sub

                    bloqGrupo = Nothing

                    bloqGrupo.Descricao = r.Item("descricao").ToString
                    bloqGrupo.ID = LocalizarGrupoBloqueioIdBancoBase(CInt(r("id")))

                    If bloqGrupo.ID = Integer.MinValue Then

                        bloqExtrasGrupo.IncluirGrupoBloqueioExtra(bloqGrupo)
                        bloqGrupo.ID = bloqExtrasGrupo.RetornaID(bloqGrupo.Descricao)

                    Else

                        bloqExtrasGrupo.AlterarGrupoBloqueioExtra(bloqGrupo.ID, bloqGrupo)

                    End If

                    If bloqGrupo.ID = 0 Then
                        Throw New ImportacaoBancoTabelaException(_passoImportacao, linhaFalha, "bloqueios_extras_grupo")
                    End If

                    ' Apaga os bloqueios extras do grupo, que serão importados em seguida.
                    _conexao.Inicia_Delete("bloqueios_extras")
                    ' Filters on grupo_bloqueio_id, the same column the person step fills through
                    ' LocalizarGrupoBloqueioIdBancoBase.
                    _conexao.Insere_Where("grupo_bloqueio_id", bloqGrupo.ID, TiposCampos.Int, "=")
                    _conexao.Atualiza()
                Next
            End Using

        Catch ex As ImportacaoBancoTabelaException
            Throw
        Catch ex As Exception
            GravaErro(_sessao, ex)
            Throw New ImportacaoBancoTabelaException(_passoImportacao, linhaFalha, "bloqueios_extras_grupo")
        End Try

    End Sub

    ''' <summary>
    ''' Block groups come first for the same reason as with releases: the person step re-inserts the
    ''' blocks that the group step cleared.
    ''' </summary>
    Private Sub ImportarBloqueiosExtras()
        ImportarBloqueiosExtrasGrupo()
        ImportarBloqueiosExtrasPessoa()
    End Sub

    ''' <summary>
    ''' Inserts each external extra block whose person has a local id. Unlike releases, the end date
    ''' and end time are optional here, and the block type is narrowed to a byte.
    ''' </summary>
    Private Sub ImportarBloqueiosExtrasPessoa()

        Dim bloqExtras As New Comum.BloqueiosExtras(_sessao)

        _mensagemProgresso = _sessao.TraduzPalavra("Importando", False, False) & " " & _sessao.TraduzPalavra("bloqueios extras", False, False).ToLower

        _passoImportacao = PassosImportacao.BloqueiosExtras

        Dim bloqExtra As Comum.BloqueiosExtras.stuBLOQEXTRAS
        Dim linhaFalha As Integer

        Try

            Using tbBloqExtras As DataTable = _conexaoExterna.RetornaTabela("select * from bloqueios_extras", 0)

                Dim linhaInicio As Integer = RetornarIndicePrimeiraLinhaImportacao()

                For linhaFalha = linhaInicio To tbBloqExtras.Rows.Count - 1

                    Dim r As DataRow = tbBloqExtras.Rows(linhaFalha)

                    RaiseEvent Progresso(_mensagemProgresso, linhaFalha + 1, tbBloqExtras.Rows.Count)

                    If _cancelar Then Exit Sub

                    bloqExtra = Nothing

                    ' The person is resolved and sentido is mapped before the skip check below,
                    ' using the same rule as for releases (1 is entry, 2 is exit, anything else is
                    ' Inativo).
                    bloqExtra.PessoaID = LocalizarPessoaIdBancoBase(CInt(r("pessoa_id")))
                    If r("sentido") IsNot DBNull.Value AndAlso CInt(r("sentido")) = 1 Then
                        bloqExtra.Sentido = Comum.BloqueiosExtras.SentidoBloqExtras.SomenteEntrada
                    ElseIf r("sentido") IsNot DBNull.Value AndAlso CInt(r("sentido")) = 2 Then
                        bloqExtra.Sentido = Comum.BloqueiosExtras.SentidoBloqExtras.SomenteSaida
                    Else
                        bloqExtra.Sentido = Comum.BloqueiosExtras.SentidoBloqExtras.Inativo
                    End If

                    'Quando a pessoa não for encontrada, não deve importar o bloqueio
                    If bloqExtra.PessoaID = Nothing Then
                        Continue For
                    End If

                    ' CByte throws for a type outside 0 to 255, which fails the row.
                    bloqExtra.Tipo = CByte(r.Item("tipo"))
                    bloqExtra.DataInicio = CDate(r.Item("data_inicio"))
                    bloqExtra.HoraInicio = r("hora_inicio").ToString

                    If r("data_fim") IsNot DBNull.Value Then
                        bloqExtra.DataFim = CDate(r("data_fim"))
                    End If

                    If r("hora_fim") IsNot DBNull.Value Then
                        bloqExtra.HoraFim = r("hora_fim").ToString
                    End If

                    If r("obs") IsNot DBNull.Value Then
                        bloqExtra.Obs = r("obs").ToString
                    End If

                    If r("msg_display") IsNot DBNull.Value Then
                        bloqExtra.MsgDisplay = r("msg_display").ToString
                    End If

                    ' Uses the same mapping as for releases, but only ids different from 0 are
                    ' kept. The separator is appended only once something is already in the
                    ' builder, so the list never starts with a comma.
                    If r("equipamentos") IsNot DBNull.Value Then

                        Dim equipamentos As New Text.StringBuilder

                        For Each eqt As String In r.Item("equipamentos").ToString.Split(","c)

                            Dim eqtId As Integer = 0

                            eqtId = LocalizarEquipamentoIdBancoBase(CInt(eqt))

                            If eqtId <> 0 Then
                                If equipamentos.ToString <> String.Empty Then
                                    equipamentos.Append(",")
                                End If
                                equipamentos.Append(eqtId.ToString)
                            End If
                        Next

                        bloqExtra.Equipamentos = equipamentos.ToString

                    End If

                    If r("grupo_bloqueio_id") IsNot DBNull.Value Then
                        bloqExtra.GrupoBloqueioID = LocalizarGrupoBloqueioIdBancoBase(CInt(r("grupo_bloqueio_id")))
                    End If

                    ' Any nonzero result from IncluirBloqueioExtra fails the row and reports it
                    ' under the bloqueios_extras table name.
                    If bloqExtras.IncluirBloqueioExtra(bloqExtra) <> Nothing Then
                        Throw New ImportacaoBancoTabelaException(_passoImportacao, linhaFalha, "bloqueios_extras")
                    End If

                Next
            End Using

        Catch ex As ImportacaoBancoTabelaException
            Throw
        Catch ex As Exception
            GravaErro(_sessao, ex)
            Throw New ImportacaoBancoTabelaException(_passoImportacao, linhaFalha, "bloqueios_extras")
        End Try

    End Sub

End Class
