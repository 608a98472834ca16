' Copies rows from an external database connection (_conexaoExterna) into the current system's
' environments, classifications, checking accounts, cheques, taxes, special numbers, communication
' schedules and time schedules. Each top-level import reads a whole source table into a DataTable
' and walks it from the index RetornarIndicePrimeiraLinhaImportacao returns. For each row it
' raises Progresso and returns early once _cancelar is set. A record is matched to an existing one
' by a natural key such as description, name, number or a cheque's number/bank/agency/account
' tuple, then updated if found or inserted if not. Child links are deleted and rebuilt once the
' parent's internal ID is known. Other failures are logged with GravaErro and rethrown as
' ImportacaoBancoTabelaException carrying _passoImportacao and the row index; an
' ImportacaoBancoTabelaException that is already raised passes through unchanged.
Imports Galnelia.Comum
Imports Galnelia.DBA

Partial Public Class ImportacaoBanco

#Region "Declarações"

#End Region

#Region "AMBIENTES"

    ''' <summary>
    ''' Rebuilds the company links of one environment. The source ID filters the query and the
    ''' internal ID receives the links. The caller clears the old links first, so this routine only
    ''' inserts and never checks for an existing link.
    ''' </summary>
    Private Sub ImportarEmpresasAmbientes(ambiente As Ambientes, ambienteIdExterno As Integer, ambienteIdInterno As Integer)
        ' The integer ID is concatenated into the SQL text. The join brings the company name
        ' along, because companies are matched across the two databases by name, not by ID.
        Using dtAmbiente As DataTable = _conexaoExterna.RetornaTabela("select e.nome as empresa_nome, ae.lotacao_maxima, ae.quantidade_atual from ambientes_empresas ae inner join empresas e on e.id = ae.empresa_id where ae.ambiente_id = " & ambienteIdExterno.ToString())

            Dim empresas As New Empresas(_sessao)

            For Each row As DataRow In dtAmbiente.Rows
                ' A result of 0 or less means no local company has that name, and the link is
                ' skipped without raising an error.
                Dim idInterno As Integer = empresas.RetornaID(row("empresa_nome").ToString())

                If idInterno > 0 Then
                    ' lotacao_maxima and quantidade_atual are converted with CInt without a DBNull
                    ' check. Any conversion error propagates to ImportarAmbientes, which logs it
                    ' and wraps it with the environment's row index.
                    ambiente.InserirEmpresaAmbiente(ambienteIdInterno, idInterno, CInt(row("lotacao_maxima")), CInt(row("quantidade_atual")))
                End If
            Next

        End Using           'DataTable
    End Sub

    ''' <summary>
    ''' Imports environments by description. Each environment is upserted first and its company
    ''' links are rebuilt afterwards, because ImportarEmpresasAmbientes needs the internal ID that
    ''' only exists after the upsert.
    ''' </summary>
    Private Sub ImportarAmbientes()

        Dim sAmbiente As New Ambientes(_sessao)
        Dim stuAmbiente As Ambientes.stuAMBIENTE
        Dim ambienteId As Integer
        Dim linha As Integer

        ' The translated message is built once and reused for every Progresso event of this step.
        _mensagemProgresso = $"{_sessao.TraduzPalavra("Importando")} {_sessao.TraduzPalavra("ambientes").ToLower}"
        ' The step is set before the Try so that both catch paths report the correct stage.
        _passoImportacao = PassosImportacao.Ambientes

        Try
            Using dtAmbiente As DataTable = _conexaoExterna.RetornaTabela("select * from ambientes")

                ' linha is declared outside the loop so that the catch block can report which row
                ' failed. The loop starts at the index returned by
                ' RetornarIndicePrimeiraLinhaImportacao rather than at 0.
                For linha = RetornarIndicePrimeiraLinhaImportacao() To dtAmbiente.Rows.Count - 1

                    ' Progress is reported zero-based here, so the last of 10 rows reports 9 of
                    ' 10, unlike the linha + 1 used by the other imports.
                    RaiseEvent Progresso(_mensagemProgresso, linha, dtAmbiente.Rows.Count)
                    ' Exit Sub inside the Using still disposes the DataTable. Rows already written
                    ' before cancelling stay in the database.
                    If _cancelar Then Exit Sub

                    stuAmbiente = New Ambientes.stuAMBIENTE
                    stuAmbiente.Descricao = dtAmbiente.Rows(linha)("descricao").ToString

                    ' The source ID is kept apart because stuAmbiente.ID is about to be
                    ' overwritten with the internal ID. It is still needed to look up this
                    ' environment's links in the source.
                    ambienteId = CInt(dtAmbiente.Rows(linha)("id"))

                    ' A null capacity leaves the structure's default value in place rather than
                    ' failing the row.
                    If dtAmbiente.Rows(linha)("lotacao_maxima") IsNot DBNull.Value Then
                        stuAmbiente.LotacaoMaxima = CInt(dtAmbiente.Rows(linha)("lotacao_maxima"))
                    End If

                    If dtAmbiente.Rows(linha)("quantidade_atual") IsNot DBNull.Value Then
                        stuAmbiente.QuantidadeAtual = CInt(dtAmbiente.Rows(linha)("quantidade_atual"))
                    End If

                    stuAmbiente.NaoControlarPessoasDeOutrasEmpresas = CBool(dtAmbiente.Rows(linha)("nao_controlar_outras_empresas"))

                    ' Matching is by description only, so two source rows with the same
                    ' description end up as a single local environment, and the second row updates
                    ' the first.
                    stuAmbiente.ID = sAmbiente.RetornaID(stuAmbiente.Descricao)

                    If stuAmbiente.ID = 0 Then
                        sAmbiente.IncluirAmbiente(stuAmbiente)
                        ' The insert's outcome is not inspected. The new ID is recovered by
                        ' searching the description again, and a 0 here is the only sign that the
                        ' insert failed.
                        stuAmbiente.ID = sAmbiente.RetornaID(stuAmbiente.Descricao)
                    Else
                        sAmbiente.AlterarAmbiente(stuAmbiente.ID, stuAmbiente)
                    End If

                    ' An ID that is still 0 means neither the insert nor the lookup produced a
                    ' record. This aborts the whole step at this row.
                    If stuAmbiente.ID = 0 Then
                        Throw New ImportacaoBancoTabelaException(_passoImportacao, linha, "ambientes")
                    Else

                        ' Existing links are removed before re-importing so that running the
                        ' import again does not duplicate them.
                        sAmbiente.ApagarEmpresasAmbiente(stuAmbiente.ID)

                        ImportarEmpresasAmbientes(sAmbiente, ambienteId, stuAmbiente.ID)
                    End If

                Next

            End Using           'DataTable

        Catch ex2 As ImportacaoBancoTabelaException
            '
            ' Fez o tratamento abaixo
            '
            Throw
        Catch ex As Exception
            ' The original exception is logged before it is replaced, because the wrapper keeps
            ' only the step, the row index and the table name.
            GravaErro(_sessao, ex)
            Throw New ImportacaoBancoTabelaException(_passoImportacao, linha, "ambientes")
        End Try

    End Sub

    ''' <summary>
    ''' Imports classifications by description. ExigirServicos is only set when the source column is
    ''' non-null; otherwise the structure's default is kept.
    ''' </summary>
    Private Sub ImportarClassificacoes()

        Dim sClassificacao As New Classificacoes(_sessao)
        Dim stuClassificacao As Classificacoes.stuCLASSIF
        Dim resultado As Classificacoes.ResultadoGravacaoClassif
        Dim linha As Integer = 0

        _mensagemProgresso = $"{_sessao.TraduzPalavra("Importando")} {_sessao.TraduzPalavra("classificações").ToLower}"
        ' The step recorded here is PassosImportacao.Ambientes, so errors raised by this method
        ' report that step.
        _passoImportacao = PassosImportacao.Ambientes

        Try

            Using dtClassif As DataTable = _conexaoExterna.RetornaTabela("select * from classificacoes")
                For linha = RetornarIndicePrimeiraLinhaImportacao() To dtClassif.Rows.Count - 1

                    RaiseEvent Progresso(_mensagemProgresso, linha, dtClassif.Rows.Count)
                    If _cancelar Then Exit Sub

                    stuClassificacao = New Classificacoes.stuCLASSIF
                    stuClassificacao.Descricao = dtClassif.Rows(linha)("descricao").ToString

                    If dtClassif.Rows(linha)("exigir_servico") IsNot DBNull.Value Then
                        stuClassificacao.ExigirServicos = CBool(dtClassif.Rows(linha)("exigir_servico"))
                    End If

                    stuClassificacao.ID = sClassificacao.RetornaID(stuClassificacao.Descricao)

                    ' resultado is reset for every row. Any value other than the type's default
                    ' counts as a failed write and stops the import at this row.
                    resultado = Nothing
                    If stuClassificacao.ID = 0 Then
                        resultado = sClassificacao.IncluirClassificacao(stuClassificacao)
                    Else
                        resultado = sClassificacao.AlterarClassificacao(stuClassificacao.ID, stuClassificacao)
                    End If

                    If resultado <> Nothing Then
                        Throw New ImportacaoBancoTabelaException(_passoImportacao, linha, "classificacoes")
                    End If

                Next

            End Using

        Catch ex2 As ImportacaoBancoTabelaException
            '
            ' Fez o tratamento abaixo
            '
            Throw
        Catch ex As Exception
            GravaErro(_sessao, ex)
            Throw New ImportacaoBancoTabelaException(_passoImportacao, linha, "classificacoes")
        End Try

    End Sub

#End Region

#Region "CONTA CORRENTE"

    ''' <summary>
    ''' Imports checking accounts matched by description. The left join keeps accounts that have no
    ''' bank, and optional boleto fields are copied only when they are non-null.
    ''' </summary>
    Private Sub ImportarContasCorrentes()

        Dim sContaCorrente As New ContasCorrentes(_sessao)
        Dim stuContaCorrente As ContasCorrentes.stuCONTA_CORRENTE
        Dim resultado As ContasCorrentes.ResultadoGravacaoContaCorrente
        Dim linha As Integer

        _mensagemProgresso = $"{_sessao.TraduzPalavra("Importando")} {_sessao.TraduzPalavra("contas correntes").ToLower}"
        _passoImportacao = PassosImportacao.ContasCorrentes

        Try

            Using dtContasCorrentes As DataTable = _conexaoExterna.RetornaTabela("select contas_correntes.*, bancos.descricao as nomebanco from contas_correntes left join bancos on bancos.id = contas_correntes.banco_id")
                For linha = RetornarIndicePrimeiraLinhaImportacao() To dtContasCorrentes.Rows.Count - 1

                    ' Progress is one-based here: row index 0 reports 1 of Count.
                    RaiseEvent Progresso(_mensagemProgresso, (linha + 1), dtContasCorrentes.Rows.Count)
                    If _cancelar Then Exit Sub

                    stuContaCorrente = New ContasCorrentes.stuCONTA_CORRENTE
                    stuContaCorrente.Descricao = dtContasCorrentes.Rows(linha)("descricao").ToString
                    stuContaCorrente.Agencia = dtContasCorrentes.Rows(linha)("agencia").ToString
                    stuContaCorrente.NumeroContaCorrente = dtContasCorrentes.Rows(linha)("n_conta_corrente").ToString()

                    If dtContasCorrentes.Rows(linha)("banco_id") IsNot DBNull.Value Then
                        ' The source bank ID is translated to the local one by
                        ' LocalizarBancoIdBancoBase. When banco_id is null, BancoID keeps its
                        ' default.
                        stuContaCorrente.BancoID = LocalizarBancoIdBancoBase(CInt(dtContasCorrentes.Rows(linha)("banco_id")))
                    End If

                    If dtContasCorrentes.Rows(linha)("data_abertura") IsNot DBNull.Value Then
                        stuContaCorrente.DataAbertura = CDate(dtContasCorrentes.Rows(linha)("data_abertura"))
                    End If

                    ' gera_boletos and saldo_inicial are converted directly. A null in either
                    ' column raises an exception that is logged and wrapped with this row's index.
                    stuContaCorrente.GeraBoletos = CBool(dtContasCorrentes.Rows(linha)("gera_boletos"))

                    If dtContasCorrentes.Rows(linha)("agencia_digito") IsNot DBNull.Value Then
                        stuContaCorrente.AgenciaDigito = dtContasCorrentes.Rows(linha)("agencia_digito").ToString
                    End If
                    If dtContasCorrentes.Rows(linha)("conta_corrente_digito") IsNot DBNull.Value Then
                        stuContaCorrente.ContaCorrenteDigito = dtContasCorrentes.Rows(linha)("conta_corrente_digito").ToString
                    End If
                    If dtContasCorrentes.Rows(linha)("cod_cedente") IsNot DBNull.Value Then
                        stuContaCorrente.CodCedente = dtContasCorrentes.Rows(linha)("cod_cedente").ToString
                    End If
                    If dtContasCorrentes.Rows(linha)("cod_cedente_digito") IsNot DBNull.Value Then
                        stuContaCorrente.CodCedenteDigito = dtContasCorrentes.Rows(linha)("cod_cedente_digito").ToString
                    End If
                    If dtContasCorrentes.Rows(linha)("numero_convenio") IsNot DBNull.Value Then
                        stuContaCorrente.NumeroConvenio = dtContasCorrentes.Rows(linha)("numero_convenio").ToString
                    End If
                    If dtContasCorrentes.Rows(linha)("carteira") IsNot DBNull.Value Then
                        stuContaCorrente.Carteira = dtContasCorrentes.Rows(linha)("carteira").ToString
                    End If
                    If dtContasCorrentes.Rows(linha)("variacao_carteira") IsNot DBNull.Value Then
                        stuContaCorrente.VariacaoCarteira = dtContasCorrentes.Rows(linha)("variacao_carteira").ToString
                    End If
                    If dtContasCorrentes.Rows(linha)("modalidade") IsNot DBNull.Value Then
                        stuContaCorrente.Modalidade = dtContasCorrentes.Rows(linha)("modalidade").ToString
                    End If
                    If dtContasCorrentes.Rows(linha)("instrucoes") IsNot DBNull.Value Then
                        stuContaCorrente.Instrucoes = dtContasCorrentes.Rows(linha)("instrucoes").ToString
                    End If
                    If dtContasCorrentes.Rows(linha)("layout_boleto") IsNot DBNull.Value Then
                        stuContaCorrente.LayoutBoleto = dtContasCorrentes.Rows(linha)("layout_boleto").ToString
                    End If

                    stuContaCorrente.SaldoInicial = CDbl(dtContasCorrentes.Rows(linha)("saldo_inicial"))
                    ' Any ID greater than 0 is treated as an existing account and updated;
                    ' otherwise the account is inserted.
                    stuContaCorrente.ID = sContaCorrente.RetornaID(stuContaCorrente.Descricao)

                    resultado = Nothing

                    If stuContaCorrente.ID > 0 Then
                        resultado = sContaCorrente.AlterarContaCorrente(stuContaCorrente.ID, stuContaCorrente)
                    Else
                        resultado = sContaCorrente.IncluirContaCorrente(stuContaCorrente)
                    End If

                    ' A result other than the default value is treated as a rejected write and
                    ' reported against the contas_correntes table.
                    If (resultado <> Nothing) Then
                        Throw New ImportacaoBancoTabelaException(_passoImportacao, linha, "contas_correntes")
                    End If

                Next
            End Using

        Catch ex2 As ImportacaoBancoTabelaException
            '
            ' Fez o tratamento abaixo
            '
            Throw
        Catch ex As Exception
            GravaErro(_sessao, ex)
            Throw New ImportacaoBancoTabelaException(_passoImportacao, linha, "contas_correntes")
        End Try
    End Sub

#End Region

#Region "CHEQUES"

    ''' <summary>
    ''' Imports cheques keyed by number, bank, agency and account. The bank is first translated
    ''' through its description, so that the key is built with the local bank ID.
    ''' </summary>
    Private Sub ImportarCheques()

        Dim sCheque As New Cheques(_sessao)
        Dim stuCheque As Cheques.stuCHEQUE
        Dim resultado As Cheques.ResultadoGravacaoCheque
        Dim linha As Integer = 0
        _mensagemProgresso = $"{_sessao.TraduzPalavra("Importando")} {_sessao.TraduzPalavra("cheques").ToLower}"
        _passoImportacao = PassosImportacao.Cheques
        Try

            Using dtCheques As DataTable = _conexaoExterna.RetornaTabela("select * from cheques")
                For linha = RetornarIndicePrimeiraLinhaImportacao() To dtCheques.Rows.Count - 1

                    RaiseEvent Progresso(_mensagemProgresso, linha, dtCheques.Rows.Count)
                    If _cancelar Then Exit Sub

                    stuCheque = New Cheques.stuCHEQUE

                    ' banco_id is read as text and converted with CInt both for the query and for
                    ' the fallback below. A null bank makes that conversion fail for this row.
                    Dim bancoId As String = dtCheques.Rows(linha)("banco_id").ToString
                    ' A separate source query runs for every cheque to fetch the bank's
                    ' description.
                    Dim tabelaBanco As DataTable = _conexaoExterna.RetornaTabela($"SELECT descricao FROM bancos WHERE id={CInt(bancoId)}")

                    ' If the source bank exists, it is matched locally by name through
                    ' Bancos.RetornaID. Otherwise the source ID is used as is.
                    If tabelaBanco.Rows.Count > 0 Then
                        Dim nomeBanco = tabelaBanco.Rows(0)("descricao").ToString
                        stuCheque.banco_id = New Bancos(_sessao).RetornaID(nomeBanco)
                    Else
                        stuCheque.banco_id = CInt(bancoId)
                    End If
                    stuCheque.n_cheque = dtCheques.Rows(linha)("n_cheque").ToString
                    stuCheque.agencia = dtCheques.Rows(linha)("agencia").ToString
                    stuCheque.n_conta_corrente = dtCheques.Rows(linha)("n_conta_corrente").ToString()
                    ' The lookup uses the already translated bank ID, so a cheque imported earlier
                    ' is found again on a later run.
                    stuCheque.id = sCheque.RetornaID(stuCheque.n_cheque, stuCheque.banco_id, stuCheque.agencia, stuCheque.n_conta_corrente)

                    ' For an existing cheque, the stored record is loaded through LocalizarCheque.
                    ' titular, valor, praca, bom_para and motivo_devolucao are read from the
                    ' source only for new cheques.
                    If stuCheque.id > 0 Then
                        sCheque.LocalizarCheque(stuCheque.id, stuCheque)
                    Else
                        stuCheque.titular = dtCheques.Rows(linha)("titular").ToString()
                        ' valor goes through ToString before CDbl, so the text is parsed with the
                        ' current culture's number format.
                        stuCheque.valor = CDbl(dtCheques.Rows(linha)("valor").ToString())
                        ' Optional columns are checked with IsDBNull and left at their defaults
                        ' when empty.
                        If Not IsDBNull(dtCheques.Rows(linha)("praca")) Then stuCheque.praca = dtCheques.Rows(linha)("praca").ToString()
                        If Not IsDBNull(dtCheques.Rows(linha)("bom_para")) Then stuCheque.bom_para = CDate(dtCheques.Rows(linha)("bom_para").ToString())
                        If Not IsDBNull(dtCheques.Rows(linha)("motivo_devolucao")) Then stuCheque.motivo_devolucao = dtCheques.Rows(linha)("motivo_devolucao").ToString()
                    End If

                    resultado = Nothing

                    If stuCheque.id > 0 Then
                        resultado = sCheque.AlterarCheque(stuCheque.id, stuCheque)
                    Else
                        resultado = sCheque.IncluirCheque(stuCheque)
                    End If

                    ' A result other than the default value aborts the step at this row.
                    If resultado <> Nothing Then
                        Throw New ImportacaoBancoTabelaException(_passoImportacao, linha, "cheques")
                    End If

                Next
            End Using

        Catch ex2 As ImportacaoBancoTabelaException
            '
            ' Fez o tratamento abaixo
            '
            Throw
        Catch ex As Exception
            GravaErro(_sessao, ex)
            Throw New ImportacaoBancoTabelaException(_passoImportacao, linha, "cheques")
        End Try

    End Sub

#End Region

#Region "IMPOSTOS"

    ''' <summary>
    ''' Imports taxes matched by name with RetornarId. Base and Aliquota are converted to Decimal
    ''' only when the source values are non-null.
    ''' </summary>
    Private Sub ImportarImpostos()

        Dim sImpostos As New Impostos(_sessao)
        Dim stuImposto As Impostos.stuIMPOSTO
        Dim resultado As Impostos.ResultadoGravacaoImposto
        Dim linha As Integer

        _mensagemProgresso = $"{_sessao.TraduzPalavra("Importando")} {_sessao.TraduzPalavra("impostos").ToLower}"
        _passoImportacao = PassosImportacao.Impostos

        Try

            Using dtImposto As DataTable = _conexaoExterna.RetornaTabela("select * from impostos")
                For linha = RetornarIndicePrimeiraLinhaImportacao() To dtImposto.Rows.Count - 1

                    RaiseEvent Progresso(_mensagemProgresso, (linha + 1), dtImposto.Rows.Count)
                    If _cancelar Then Exit Sub

                    stuImposto = New Impostos.stuIMPOSTO
                    stuImposto.Nome = dtImposto.Rows(linha)("nome").ToString

                    If dtImposto.Rows(linha)("base") IsNot DBNull.Value Then
                        stuImposto.Base = CDec(dtImposto.Rows(linha)("base"))
                    End If

                    If dtImposto.Rows(linha)("aliquota") IsNot DBNull.Value Then
                        stuImposto.Aliquota = CDec(dtImposto.Rows(linha)("aliquota"))
                    End If

                    stuImposto.Id = sImpostos.RetornarId(stuImposto.Nome)

                    resultado = Nothing
                    ' An ID of 0 means no local tax has this name, so the tax is inserted;
                    ' otherwise the found record is updated.
                    If (stuImposto.Id = 0) Then
                        resultado = sImpostos.IncluirImposto(stuImposto)
                    Else
                        resultado = sImpostos.AlterarImposto(stuImposto.Id, stuImposto)
                    End If

                    If (resultado <> Nothing) Then
                        Throw New ImportacaoBancoTabelaException(_passoImportacao, linha, "impostos")
                    End If

                Next        'Drt
            End Using           'DataTable

        Catch ex2 As ImportacaoBancoTabelaException
            '
            ' Fez o tratamento abaixo
            '
            Throw
        Catch ex As Exception
            GravaErro(_sessao, ex)
            Throw New ImportacaoBancoTabelaException(_passoImportacao, linha, "impostos")
        End Try
    End Sub

#End Region

#Region "NUMEROS ESPECIAIS"

    ''' <summary>
    ''' Imports special numbers keyed by the number itself. The update call receives the number, not
    ''' a numeric ID, as its key.
    ''' </summary>
    Private Sub ImportarNumerosEspeciais()

        Dim sNumerosEspeciais As New NumerosEspeciais(_sessao)
        Dim stuNumEspecial As New NumerosEspeciais.stuNUMESPECIAL
        Dim resultado As NumerosEspeciais.ResultadoGravacaoNumEspecial
        Dim linha As Integer

        _mensagemProgresso = $"{_sessao.TraduzPalavra("Importando")} {_sessao.TraduzPalavra("números especiais").ToLower}"
        _passoImportacao = PassosImportacao.NumerosEspeciais

        Try

            Using dtNumEspeciais As DataTable = _conexaoExterna.RetornaTabela("select * from numeros_especiais")
                For linha = RetornarIndicePrimeiraLinhaImportacao() To dtNumEspeciais.Rows.Count - 1

                    RaiseEvent Progresso(_mensagemProgresso, (linha + 1), dtNumEspeciais.Rows.Count)
                    If _cancelar Then Exit Sub
                    stuNumEspecial = New NumerosEspeciais.stuNUMESPECIAL
                    stuNumEspecial.Numero = dtNumEspeciais.Rows(linha)("numero").ToString
                    ' LocalizarNumEspecial runs before Obs and NReduzido are assigned, and its
                    ' Boolean result chooses update or insert. Source values override those two
                    ' fields only when they are non-null.
                    Dim alteracao As Boolean = sNumerosEspeciais.LocalizarNumEspecial(stuNumEspecial.Numero, stuNumEspecial)

                    If (dtNumEspeciais.Rows(linha)("obs") IsNot DBNull.Value) Then
                        stuNumEspecial.Obs = dtNumEspeciais.Rows(linha)("obs").ToString
                    End If
                    If (dtNumEspeciais.Rows(linha)("n_reduzido") IsNot DBNull.Value) Then
                        stuNumEspecial.NReduzido = dtNumEspeciais.Rows(linha)("n_reduzido").ToString
                    End If

                    resultado = Nothing

                    ' Existing numbers are updated and missing ones inserted. Any non-default
                    ' result is then treated as a failure.
                    If alteracao Then
                        resultado = sNumerosEspeciais.AlterarNumEspecial(stuNumEspecial.Numero, stuNumEspecial)
                    Else
                        resultado = sNumerosEspeciais.IncluirNumEspecial(stuNumEspecial)
                    End If

                    If resultado <> Nothing Then
                        Throw New ImportacaoBancoTabelaException(_passoImportacao, linha, "numeros_especiais")
                    End If

                Next
            End Using

        Catch ex2 As ImportacaoBancoTabelaException
            '
            ' Fez o tratamento abaixo
            '
            Throw
        Catch ex As Exception
            GravaErro(_sessao, ex)
            Throw New ImportacaoBancoTabelaException(_passoImportacao, linha, "numeros_especiais")
        End Try

    End Sub

#End Region

#Region "AGENDAMENTOS COMUNICACAO"

    ''' <summary>
    ''' Imports communication schedules, then rebuilds each schedule's equipment links from the
    ''' source. The source row's own id column identifies which links belong to the schedule.
    ''' </summary>
    Private Sub ImportarAgendamentosComunicacao()
        Dim agenda_comunicacao As New AgendaComunicacao(_sessao)
        Dim agendaDados As AgendaComunicacao.DadosAgendaCom

        Dim linha As Integer

        _mensagemProgresso = $"{_sessao.TraduzPalavra("Importando")} {_sessao.TraduzPalavra("agendamentos de comunicação").ToLower}"
        _passoImportacao = PassosImportacao.AgendamentoComunicacao

        Try

            Using dtTable As DataTable = _conexaoExterna.RetornaTabela("select * from agenda_comunicacao")
                For linha = RetornarIndicePrimeiraLinhaImportacao() To dtTable.Rows.Count - 1

                    RaiseEvent Progresso(_mensagemProgresso, (linha + 1), dtTable.Rows.Count)
                    If _cancelar Then Exit Sub

                    agendaDados = New AgendaComunicacao.DadosAgendaCom

                    ' CarregarDadosAgendaComunicacao fills the structure from the row. The ID it
                    ' leaves in agendaDados decides between insert and update.
                    CarregarDadosAgendaComunicacao(agendaDados, dtTable.Rows(linha))
                    If agendaDados.ID = 0 Then
                        agenda_comunicacao.IncluirAgendaCom(agendaDados)
                        ' After an insert, the new ID comes from RetornarUltimoId rather than from
                        ' a lookup by key. It is therefore taken to be the most recently created
                        ' schedule.
                        agendaDados.ID = agenda_comunicacao.RetornarUltimoId()
                    Else
                        agenda_comunicacao.AlterarAgendaCom(agendaDados.ID, agendaDados)
                    End If


                    ' A 0 ID at this point means the insert produced no usable ID, which stops the
                    ' step at this row.
                    If agendaDados.ID = 0 Then
                        Throw New ImportacaoBancoTabelaException(_passoImportacao, linha, "agenda_comunicacao")
                    Else
                        ' Links are cleared before they are re-imported, so repeated runs leave a
                        ' single set of links for each schedule.
                        agenda_comunicacao.ApagaEquipamentoAgenda(agendaDados.ID)
                        ImportarLigacoesAgendaEquipamentos(agenda_comunicacao, CInt(dtTable.Rows(linha)("id")), agendaDados.ID)
                    End If

                Next
            End Using

        Catch ex2 As ImportacaoBancoTabelaException
            '
            ' Fez o tratamento abaixo
            '
            Throw
        Catch ex As Exception
            GravaErro(_sessao, ex)
            Throw New ImportacaoBancoTabelaException(_passoImportacao, linha, "agenda_comunicacao")
        End Try
    End Sub

    ''' <summary>
    ''' Equipment is mapped to its current-database ID. A result of 0 means there is no counterpart,
    ''' and that link is skipped. The source schedule ID filters the source query, and
    ''' agendaComunicacaoId receives the links.
    ''' </summary>
    Private Sub ImportarLigacoesAgendaEquipamentos(ByRef agendaComunicacao As AgendaComunicacao, agendaIdExterno As Integer, agendaComunicacaoId As Integer)
        ' The schedule ID is passed as the @agenda_id parameter instead of being concatenated. The
        ' comma join keeps only equipment rows that exist in the source equipamentos table.
        Dim comando = "select e.id from equipamentos e, agenda_comunicacao_equips ace where ace.equipamento_id = e.id and ace.agenda_id = @agenda_id"

        ' The command is prepared first, then the parameter is attached, and only then does
        ' RetornaSelectComando execute it.
        _conexaoExterna.PreparaSelectComando(comando)
        _conexaoExterna.Insere_Parametro("@agenda_id", agendaIdExterno, TiposCampos.Inteiro)
        Using dtTable As DataTable = _conexaoExterna.RetornaSelectComando()
            For Each row As DataRow In dtTable.Rows
                ' The source equipment ID is translated by LocalizarEquipamentoIdBancoBase before
                ' the link is written against the local schedule ID.
                Dim equipamentoIdInterno As Integer = LocalizarEquipamentoIdBancoBase(CInt(row("id")))
                If equipamentoIdInterno <> 0 Then
                    agendaComunicacao.IncluiEquipamentoAgenda(agendaComunicacaoId, equipamentoIdInterno)
                End If
            Next
        End Using
    End Sub

#End Region

#Region "HORARIOS"

    ''' <summary>
    ''' Imports time schedules by name. Rows with id 0 or 1 are excluded by the query, and each
    ''' imported schedule then gets its items through ImportarHorariosItens.
    ''' </summary>
    Private Sub ImportarHorarios()
        Dim sHorarios As New Horarios(_sessao)
        Dim stuHorario As Horarios.stuHORARIO
        Dim linha As Integer

        _mensagemProgresso = $"{_sessao.TraduzPalavra("Importando")} {_sessao.TraduzPalavra("horários").ToLower}"
        _passoImportacao = PassosImportacao.Horarios

        Try

            Using dtTable As DataTable = _conexaoExterna.RetornaTabela("select * from horarios where id > 1")

                For linha = RetornarIndicePrimeiraLinhaImportacao() To dtTable.Rows.Count - 1

                    RaiseEvent Progresso(_mensagemProgresso, (linha + 1), dtTable.Rows.Count)
                    If _cancelar Then Exit Sub

                    stuHorario = New Horarios.stuHORARIO
                    stuHorario.Nome = dtTable.Rows(linha)("nome").ToString

                    ' RetornaID returns 0 when no local schedule has this name.
                    stuHorario.ID = sHorarios.RetornaID(stuHorario.Nome)

                    If stuHorario.ID > 0 Then
                        ' An existing schedule is loaded before it is altered. Nome is the only
                        ' value taken from the source row here, so the update keeps the other
                        ' stored fields.
                        sHorarios.LocalizarHorario(stuHorario.ID, stuHorario)
                    End If

                    If stuHorario.ID = 0 Then
                        sHorarios.IncluirHorario(stuHorario)

                        ' The insert's outcome is not checked. The new ID is found again by name,
                        ' and a 0 after this lookup is reported as a failure.
                        stuHorario.ID = sHorarios.RetornaID(stuHorario.Nome)
                    Else
                        sHorarios.AlterarHorario(stuHorario.ID, stuHorario)
                    End If

                    If (stuHorario.ID = 0) Then
                        Throw New ImportacaoBancoTabelaException(_passoImportacao, linha, "horarios")
                    Else
                        ' The items are copied using the source schedule's id to read them and the
                        ' local ID to write them.
                        ImportarHorariosItens(CInt(dtTable.Rows(linha)("id")), stuHorario.ID)
                    End If

                Next        'Drt

            End Using           'DataTable

        Catch ex2 As ImportacaoBancoTabelaException
            '
            ' Fez o tratamento abaixo
            '
            Throw
        Catch ex As Exception
            ' The failure is logged and rethrown with the horarios table name and the zero-based
            ' index of the failing row.
            GravaErro(_sessao, ex)
            Throw New ImportacaoBancoTabelaException(_passoImportacao, linha, "horarios")
        End Try
    End Sub

#End Region

End Class
