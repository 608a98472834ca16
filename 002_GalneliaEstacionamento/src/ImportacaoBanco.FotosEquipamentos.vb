' Copies data from an external database into the local one, one source table per method, and reads
' the external side only through _conexaoExterna. Every table method sets _mensagemProgresso and
' _passoImportacao, then starts its loop at the index from RetornarIndicePrimeiraLinhaImportacao.
' Most of them raise Progresso for each row and stop early when _cancelar is set. The
' Localizar...IdBancoBase helpers turn external foreign keys into local IDs. Records are matched
' to local ones by a natural key (description, name, brand and model) so they are updated instead
' of duplicated. A failure becomes an ImportacaoBancoTabelaException that carries the step, the
' row index and the source table name.
Imports Galnelia.Comum
Imports Galnelia.DBA
Imports Galnelia.Estacionamento.ImportacaoBanco
Imports System.Drawing
Imports System.Drawing.Imaging
Imports System.Text
Partial Public Class ImportacaoBanco

#Region "Atributos"

#End Region

#Region "Eventos"

#End Region

#Region "Metodos privados"

    ''' <summary>
    ''' Replaces the local numbers of one person with the external ones. The numbers are looked up
    ''' by the external person ID and stored under the internal one, and level and process IDs are
    ''' translated on the way in. A null level or process column leaves that struct field at its
    ''' default value.
    ''' </summary>
    Private Sub ImportarVariosNumerosPessoa(pessoaIdExterno As Integer, pessoaIdInterno As Integer)
        Dim numeros As New PessoasVariosNumeros(_sessao)

        ' Every existing number of the person is deleted before inserting, so the local set
        ' mirrors the external rows and running the import again does not add the same numbers a
        ' second time.
        numeros.ExcluirNumeroPessoa(pessoaIdInterno)

        Using dt = _conexaoExterna.RetornaTabela("SELECT * FROM pessoas_varios_numeros WHERE pessoa_id = " & pessoaIdExterno)
            For Each row As DataRow In dt.Rows
                Dim numero As New PessoasVariosNumeros.stuNUMEROS

                numero.PessoaID = pessoaIdInterno
                numero.Numero = row("numero").ToString()

                If Not IsDBNull(row("nivel_id")) Then
                    numero.NivelID = LocalizarNivelIdBancoBase(row("nivel_id"))
                End If

                If Not IsDBNull(row("processo_id_liberado")) Then
                    numero.ProcessoLiberado = LocalizarProcessoIdBancoBase(row("processo_id_liberado"))
                End If

                If Not IsDBNull(row("processo_id_negado")) Then
                    numero.ProcessoNegado = LocalizarProcessoIdBancoBase(row("processo_id_negado"))
                End If

                numeros.IncluirNumero(numero)
            Next
        End Using
    End Sub

    ''' <summary>
    ''' Imports binary files from arquivo_fotos and routes each one by its key. A key starting with
    ''' "l" is a company logo and any other key is a person photo. Unlike the other table methods,
    ''' this loop raises no Progresso event and ignores _cancelar, so it always runs to the last row
    ''' once started.
    ''' </summary>
    Private Sub ImportarArquivosFotos()
        ' Declared outside the Try so the Catch can report the index of the row that failed, for
        ' example 0 if the query itself throws.
        Dim i As Integer = 0
        Dim dr As DataRow
        Dim chave As String = ""
        Dim bytes As Byte()

        _mensagemProgresso = _sessao.TraduzPalavra("Importando") & " " & _sessao.TraduzPalavra("arquivos de fotos").ToLower()
        _passoImportacao = ImportacaoBanco.PassosImportacao.ArquivosFotos

        Try
            Using dt As DataTable = _conexaoExterna.RetornaTabela("select * from arquivo_fotos")
                Dim primeiraLinhaImportacao = RetornarIndicePrimeiraLinhaImportacao()

                ' If the starting index is at or past Rows.Count, the loop body never runs and
                ' nothing is imported from this table.
                For i = primeiraLinhaImportacao To dt.Rows.Count - 1
                    dr = dt.Rows(i)
                    chave = dr.Item("chave").ToString()
                    bytes = dr.Item("dados")

                    ' The check is case-sensitive, so a key beginning with an uppercase "L" takes
                    ' the person photo path and its key must then parse in that format.
                    If chave.StartsWith("l") Then
                        ImportaLogoEmpresaExterno(chave, bytes)
                    Else
                        ImportaFotoPessoaBancoExterno(chave, bytes)
                    End If
                Next
            End Using

        Catch im As ImportacaoBancoTabelaException
            ' An exception that already carries step, row and table is passed on unchanged instead
            ' of being wrapped a second time by the general Catch below.
            Throw

        Catch er As Exception
            ' The original error is logged first because the exception thrown next carries only
            ' the step, row index and table name, not the original exception.
            Comum.modPUBLICO.GravaErro(_sessao, er)
            Throw New ImportacaoBancoTabelaException(_passoImportacao, i, "arquivo_fotos")

        End Try
    End Sub

    ''' <summary>
    ''' Parses a key of the form "&lt;person&gt;-&lt;type&gt;.&lt;ext&gt;" with a three-letter
    ''' extension. For "125-3.jpg", LastIndexOf("-") is 3, so the person is "125". sNome is "3.jpg",
    ''' and dropping its last 4 characters gives type "3". A key without "-" makes Substring(0, -1)
    ''' throw, and that ends up as a table exception in the caller. Both IDs are translated before
    ''' the photo is saved.
    ''' </summary>
    Private Sub ImportaFotoPessoaBancoExterno(chave As String, bytes As Byte())
        Dim pessoaIDExterno As Integer = CInt(chave.Substring(0, chave.LastIndexOf("-"c)))
        Dim pessoaIDInterno As Integer
        Dim tipoFotoIDExterno As Integer
        Dim tipoFotoIDInterno As Integer
        Dim imagem As Bitmap
        Dim sNome As String = chave.Substring(chave.ToString().LastIndexOf("-"c) + 1)

        tipoFotoIDExterno = CInt(sNome.Substring(0, sNome.Length - 4))

        pessoaIDInterno = LocalizarPessoaIdBancoBase(pessoaIDExterno)
        tipoFotoIDInterno = LocalizarTipoFotoIdBancoBase(tipoFotoIDExterno)

        ' The bitmap is built outside the Try. If decoding throws there is nothing to dispose, and
        ' once it exists the Finally releases it after SalvaFoto returns, so SalvaFoto must be
        ' done with the image by then.
        imagem = RetornarImagemBytes(bytes)
        Try
            _pessoas.SalvaFoto(pessoaIDInterno, tipoFotoIDInterno, imagem)
        Finally
            If imagem IsNot Nothing Then imagem.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Parses a logo key of the form "l&lt;company&gt;.&lt;ext&gt;". For "l7.png", IndexOf(".") is
    ''' 2 and Substring(1, 1) gives "7". The company ID is translated to the local one before the
    ''' record is touched. A key with no "." gives a negative length, so Substring throws.
    ''' </summary>
    Private Sub ImportaLogoEmpresaExterno(chave As String, bytes As Byte())
        Dim cadastroEmpresas As Empresas = New Empresas(_sessao)
        Dim stuEmpresa As Empresas.stuEMPRESA = New Empresas.stuEMPRESA()
        Dim logoEmpresaIdExterno As Integer
        Dim logoEmpresaIdInterno As Integer

        logoEmpresaIdExterno = CInt(chave.Substring(1, chave.IndexOf("."c) - 1))
        logoEmpresaIdInterno = LocalizarEmpresaIdBancoBase(logoEmpresaIdExterno)

        ' Only Logo is changed. The rest of stuEmpresa is whatever LocalizarEmpresa put into it,
        ' and AlterarEmpresa writes all of it back.
        cadastroEmpresas.LocalizarEmpresa(logoEmpresaIdInterno, stuEmpresa)

        stuEmpresa.Logo = RetornarImagemBytes(bytes)
        cadastroEmpresas.AlterarEmpresa(logoEmpresaIdInterno, stuEmpresa)
    End Sub

    ''' <summary>
    ''' Imports additional questions and matches them to local ones by their description text. A
    ''' question that has no match is inserted and then read back to get its new ID, and a matched
    ''' question is updated in place. The answers to each question are imported right after it, so
    ''' an error in the answers stops the whole question loop.
    ''' </summary>
    Private Sub ImportarPerguntasAdicionais()
        Dim cadastroPerguntas As PerguntasAdicionais = New PerguntasAdicionais(_sessao)

        Dim pergunta As PerguntasAdicionais.stuPERGUNTA = New PerguntasAdicionais.stuPERGUNTA()

        _mensagemProgresso = _sessao.TraduzPalavra("Importando") & " " & _sessao.TraduzPalavra("perguntas adicionais").ToLower()
        _passoImportacao = ImportacaoBanco.PassosImportacao.PerguntasAdicionais

        Dim i As Integer
        Try
            Using dtPerguntas As DataTable = _conexaoExterna.RetornaTabela("select * from perguntas_adicionais")
                Dim dr As DataRow

                Dim primeiraLinhaImportacao = RetornarIndicePrimeiraLinhaImportacao()

                For i = primeiraLinhaImportacao To dtPerguntas.Rows.Count - 1

                    dr = dtPerguntas.Rows(i)

                    RaiseEvent Progresso(_mensagemProgresso, i, dtPerguntas.Rows.Count)

                    If _cancelar Then
                        Exit For
                    End If

                    ' A fresh struct for each row keeps Grupo, Ordem and Tamanho from the previous
                    ' row from carrying over when this row has nulls in those columns.
                    pergunta = New PerguntasAdicionais.stuPERGUNTA()

                    pergunta.Descricao = dr.Item("descricao").ToString()

                    If dr.Item("grupo") IsNot DBNull.Value Then
                        pergunta.Grupo = dr.Item("grupo").ToString()
                    End If

                    If dr.Item("ordem") IsNot DBNull.Value Then
                        pergunta.Ordem = dr.Item("ordem")
                    End If

                    If dr.Item("tamanho") IsNot DBNull.Value Then
                        pergunta.Tamanho = dr.Item("tamanho")
                    End If

                    pergunta.NaoImprimir = CBool(dr.Item("nao_imprimir"))

                    'Validar a ordem, pois não pode existir duas perguntas com a mesma ordem
                    Do While _conexao.TemRegistros("select id from perguntas_adicionais where ordem = " & pergunta.Ordem.ToString())
                        ' The order is bumped until it is free in the local table. For example, if
                        ' orders 3 and 4 are already used locally, an imported order of 3 is saved
                        ' as 5. A null ordem column starts the search at the default 0.
                        pergunta.Ordem += 1I
                    Loop

                    ' RetornaID returning 0 is taken to mean that no local question has this
                    ' description, which decides between insert and update.
                    pergunta.ID = cadastroPerguntas.RetornaID(pergunta.Descricao)

                    If pergunta.ID = 0 Then
                        cadastroPerguntas.IncluirPergunta(pergunta)
                        ' The ID is read again after the insert because IncluirPergunta returns
                        ' nothing here. If it is still 0, the check below aborts the row.
                        pergunta.ID = cadastroPerguntas.RetornaID(pergunta.Descricao)

                    Else
                        cadastroPerguntas.AlterarPergunta(pergunta.ID, pergunta)

                    End If

                    If pergunta.ID = 0 Then
                        Throw New ImportacaoBancoTabelaException(_passoImportacao, i, "perguntas_adicionais")
                    End If

                    ' The external question ID selects which answers to read, and the internal ID
                    ' is the one they are stored under.
                    ImportarPerguntasRespostas(CInt(dr.Item("id")),
                                                pergunta.ID)

                Next
            End Using

        Catch im As ImportacaoBancoTabelaException
            Throw

        Catch er As Exception
            Comum.modPUBLICO.GravaErro(_sessao, er)
            Throw New ImportacaoBancoTabelaException(_passoImportacao, i, "perguntas_adicionais")

        End Try
    End Sub

    ''' <summary>
    ''' Imports the answers to one question and updates the one that already exists for each person
    ''' and question pair, inserting the rest. It has no _cancelar check and reuses the caller's
    ''' _mensagemProgresso and _passoImportacao, so its progress events and errors are reported
    ''' under the additional questions step. Errors name the pessoas_respostas table.
    ''' </summary>
    Private Sub ImportarPerguntasRespostas(perguntaIdExterno As Integer, perguntaIdInterno As Integer)
        Dim respostas = New PessoasRespostas(_sessao)
        Dim resposta As PessoasRespostas.stuRESPOSTA
        Dim i As Integer = 0

        Try
            Using dtRespostas As DataTable = _conexaoExterna.RetornaTabela("select * from pessoas_respostas where pergunta_id = " & perguntaIdExterno.ToString())
                Dim dr As DataRow

                ' This nested table also starts at RetornarIndicePrimeiraLinhaImportacao, so the
                ' same starting index applies to the answers of every question.
                Dim primeiraLinhaImportacao = RetornarIndicePrimeiraLinhaImportacao()

                For i = primeiraLinhaImportacao To dtRespostas.Rows.Count - 1
                    dr = dtRespostas.Rows(i)

                    RaiseEvent Progresso(_mensagemProgresso, i, dtRespostas.Rows.Count)

                    resposta = New PessoasRespostas.stuRESPOSTA()
                    resposta.PessoaID = LocalizarPessoaIdBancoBase(CInt(dr.Item("pessoa_id")))
                    resposta.PerguntaID = perguntaIdInterno
                    resposta.Resposta = dr.Item("resposta").ToString()

                    ' An answer whose person did not map to a positive local ID is skipped without
                    ' raising an error.
                    If resposta.PessoaID > 0 Then
                        Dim respostaDB As New PessoasRespostas.stuRESPOSTA()
                        ' respostaDB is used only as a target for the existence check. The values
                        ' written come from resposta, which holds the external row.
                        If respostas.LocalizarResposta(resposta.PessoaID, perguntaIdInterno, respostaDB) Then
                            'Se resposta existir atualiza
                            respostas.AlterarResposta(resposta.PessoaID, perguntaIdInterno, resposta)
                        Else
                            respostas.IncluirResposta(resposta)
                        End If
                    End If
                Next
            End Using

        Catch ex As Exception
            Comum.modPUBLICO.GravaErro(_sessao, ex)
            Throw New ImportacaoBancoTabelaException(_passoImportacao, i, "pessoas_respostas")
        End Try
    End Sub

    ''' <summary>
    ''' Imports scheduled tasks by inserting each row through IncluirAgenda, with no lookup done
    ''' first. Enum and numeric columns are cast straight from the row and null columns keep struct
    ''' defaults. The result of each insert decides whether the loop continues.
    ''' </summary>
    Private Sub ImportarTarefasAgendadas()
        Dim cadastroTarefas = New AgendaTarefas(_sessao)
        Dim tarefa As AgendaTarefas.stuAGENDA
        Dim resultado As AgendaTarefas.ResultadoGravacaoAgenda
        Dim i As Integer = 0

        _mensagemProgresso = _sessao.TraduzPalavra("Importando") & " " & _sessao.TraduzPalavra("tarefas agendadas").ToLower()

        _passoImportacao = ImportacaoBanco.PassosImportacao.AgendamentoDeTarefas

        Try
            Using dtTarefas As DataTable = _conexaoExterna.RetornaTabela("select * from agenda_tarefas")
                Dim dr As DataRow

                Dim primeiraLinhaImportacao = RetornarIndicePrimeiraLinhaImportacao()

                For i = primeiraLinhaImportacao To dtTarefas.Rows.Count - 1
                    dr = dtTarefas.Rows(i)

                    RaiseEvent Progresso(_mensagemProgresso, i, dtTarefas.Rows.Count)

                    If _cancelar Then
                        Exit For
                    End If

                    tarefa = New AgendaTarefas.stuAGENDA()

                    If dr.Item("tipo_tarefa") IsNot DBNull.Value Then
                        ' The raw column value is cast to the enum with no range check, so an
                        ' unknown number passes through as an undefined enum value.
                        tarefa.TipoTarefa = CType(dr.Item("tipo_tarefa"), AgendaTarefas.TipoTarefa)
                    End If

                    If dr.Item("tipo_momento") IsNot DBNull.Value Then
                        tarefa.TipoMomento = CType(dr.Item("tipo_momento"), AgendaTarefas.TipoMomento)
                    End If

                    If dr.Item("data") IsNot DBNull.Value Then
                        tarefa.Data = dr.Item("data")
                    End If

                    If dr.Item("hora") IsNot DBNull.Value Then
                        tarefa.Hora = dr.Item("hora").ToString()
                    End If

                    If dr.Item("obs") IsNot DBNull.Value Then
                        tarefa.Obs = dr.Item("obs").ToString()
                    End If

                    If dr.Item("ultima_execucao") IsNot DBNull.Value Then
                        tarefa.UltimaExecucao = dr.Item("ultima_execucao")
                    End If

                    tarefa.Lido = CBool(dr.Item("lido"))

                    If dr.Item("ultima_execucao") IsNot DBNull.Value Then
                        tarefa.UltimaExecucao = dr.Item("ultima_execucao")
                    End If

                    If dr.Item("resultado_execucao") IsNot DBNull.Value Then
                        tarefa.Resultado = dr.Item("resultado_execucao").ToString()
                    End If

                    If dr.Item("repeticao_minutos") IsNot DBNull.Value Then
                        ' Convert.ToInt16 throws OverflowException for values above 32767. The
                        ' general Catch then wraps it with the current row index.
                        tarefa.Repeticao = Convert.ToInt16(dr.Item("repeticao_minutos"))
                    End If

                    tarefa.BackupRemoto = CBool(dr.Item("backup_remoto"))

                    resultado = cadastroTarefas.IncluirAgenda(tarefa)

                    ' Gravado and JaExiste both let the loop go on, so tasks that already exist
                    ' locally do not stop a repeated import.
                    Select Case resultado
                        Case AgendaTarefas.ResultadoGravacaoAgenda.Gravado,
                             AgendaTarefas.ResultadoGravacaoAgenda.JaExiste
                            'Continua...

                        Case Else
                            If resultado <> 8 Then
                                Throw New ImportacaoBancoTabelaException(_passoImportacao, i, "tarefas_agendadas")
                            End If

                    End Select

                Next
            End Using

        Catch im As ImportacaoBancoTabelaException
            Throw

        Catch er As Exception
            Comum.modPUBLICO.GravaErro(_sessao, er)
            Throw New ImportacaoBancoTabelaException(_passoImportacao, i, "tarefas_agendadas")

        End Try

    End Sub

    ''' <summary>
    ''' Imports custom reports. Each report is identified by name, so a local report with the same
    ''' name gets that report's ID. Its SQL is checked by InformarComandoSql and the parameter types
    ''' come from rel_personalizados_parametros. Any outcome of Salvar other than Gravado aborts the
    ''' import at that row.
    ''' </summary>
    Private Sub ImportarRelatoriosPersonalizados()
        Dim relPersonalizados As RelatoriosPersonalizados
        Dim relatorioPersonalizado As RelatoriosPersonalizados.DadosRelatorioPersonalizado
        Dim sSql As String
        Dim sql As StringBuilder
        Dim i As Integer = 0

        _mensagemProgresso = _sessao.TraduzPalavra("Importando") & " " & _sessao.TraduzPalavra("Relatórios Personalizados").ToLower

        _passoImportacao = ImportacaoBanco.PassosImportacao.RelatoriosPersonalizados

        Try
            Using dt As DataTable = _conexaoExterna.RetornaTabela("select * from rel_personalizados")
                Dim dr As DataRow

                Dim primeiraLinhaImportacao = RetornarIndicePrimeiraLinhaImportacao()

                For i = primeiraLinhaImportacao To dt.Rows.Count - 1
                    dr = dt.Rows(i)
                    RaiseEvent Progresso(_sessao.TraduzPalavra("Importando") & " " & _sessao.TraduzPalavra("Relatórios Personalizados").ToLower,
                                          i,
                                          dt.Rows.Count)

                    RaiseEvent Progresso(_mensagemProgresso, i, dt.Rows.Count)

                    If _cancelar Then
                        Exit For
                    End If

                    ' A new RelatoriosPersonalizados and DadosSql are built for each row, so no
                    ' parameter types from an earlier report remain.
                    relPersonalizados = New RelatoriosPersonalizados(_sessao)

                    relatorioPersonalizado = New RelatoriosPersonalizados.DadosRelatorioPersonalizado()
                    relatorioPersonalizado.DadosSql = New RelatoriosPersonalizados.DadosSql(_sessao)
                    relatorioPersonalizado.Id = relPersonalizados.RetornarId(dr.Item("nome").ToString())
                    relatorioPersonalizado.Nome = dr.Item("nome").ToString()
                    relatorioPersonalizado.ArquivoMrt = dr.Item("arquivo_mrt")

                    ' A non-empty return from InformarComandoSql is treated as an error text. It
                    ' is thrown as a plain Exception, which the general Catch logs and then wraps
                    ' with the row index.
                    sSql = relatorioPersonalizado.DadosSql.InformarComandoSql(dr.Item("sql").ToString())

                    If Not String.IsNullOrEmpty(sSql) Then
                        Throw New Exception(sSql)
                    End If

                    sql = New StringBuilder
                    ' The external report ID is appended to the query as text, and it selects only
                    ' this report's parameters.
                    sql.Append("select * from rel_personalizados_parametros where rel_personalizado_id = ")
                    sql.Append(dr.Item("id").ToString)

                    Using dtParametros As DataTable = _conexaoExterna.RetornaTabela(sql.ToString)
                        For Each drParametros As DataRow In dtParametros.Rows
                            relatorioPersonalizado.DadosSql.DefinirTipoParametro(drParametros.Item("nome").ToString,
                                                                                 CType(CByte(drParametros.Item("tipo")), TiposCampos))
                        Next
                    End Using

                    If relPersonalizados.Salvar(relatorioPersonalizado) <> RelatoriosPersonalizados.ResultadoGravacaoRelatorioPersonalizado.Gravado Then
                        Throw New ImportacaoBancoTabelaException(_passoImportacao, i, "rel_personalizados")
                    End If

                Next
            End Using

        Catch im As ImportacaoBancoTabelaException
            Throw

        Catch er As Exception
            Comum.modPUBLICO.GravaErro(_sessao, er)
            Throw New ImportacaoBancoTabelaException(_passoImportacao, i, "rel_personalizados")

        End Try
    End Sub

    ''' <summary>
    ''' Imports equipment models. CarregarDadosModeloEquipamento fills each struct from its row, and
    ''' the pair Marca and Modelo finds an existing local model. A model with no match is inserted
    ''' and a matched one is updated. A result code other than 0 is treated as a failure for that
    ''' row.
    ''' </summary>
    Private Sub ImportarModelosEquipamentos()
        Dim cadastroModelos As EquipamentosModelos = New EquipamentosModelos(_sessao)
        Dim i As Integer = 0

        _mensagemProgresso = _sessao.TraduzPalavra("Importando") & " " & _sessao.TraduzPalavra("modelos de equipamentos").ToLower()

        _passoImportacao = ImportacaoBanco.PassosImportacao.ModelosEquipamentos

        Try
            Using dtModelos As DataTable = _conexaoExterna.RetornaTabela("select * from equipamentos_modelos")
                Dim dr As DataRow

                Dim primeiraLinhaImportacao = RetornarIndicePrimeiraLinhaImportacao()

                For i = primeiraLinhaImportacao To dtModelos.Rows.Count - 1
                    dr = dtModelos.Rows(i)

                    RaiseEvent Progresso(_mensagemProgresso, i, dtModelos.Rows.Count)

                    If _cancelar Then
                        Exit For
                    End If

                    Dim modelo As New EquipamentosModelos.stuMODELO()

                    CarregarDadosModeloEquipamento(modelo, dr)

                    modelo.ID = cadastroModelos.RetornaID(modelo.Marca, modelo.Modelo)

                    Dim resultadoGravacao As New EquipamentosModelos.ResultadoGravacaoModelo

                    If modelo.ID = 0 Then
                        resultadoGravacao = cadastroModelos.IncluirModelo(modelo)
                    Else
                        resultadoGravacao = cadastroModelos.AlterarModelo(modelo.ID, modelo)
                    End If

                    If resultadoGravacao <> 0 Then
                        Throw New ImportacaoBancoTabelaException(_passoImportacao, i, "equipamentos_modelos")
                    End If

                Next
            End Using

        Catch im As ImportacaoBancoTabelaException
            Throw

        Catch er As Exception
            Comum.modPUBLICO.GravaErro(_sessao, er)
            Throw New ImportacaoBancoTabelaException(_passoImportacao, i, "equipamentos_modelos")

        End Try
    End Sub

    ''' <summary>
    ''' Imports equipment and maps each external column onto stuEQUIPAMENTO, translating camera,
    ''' vehicle type, environment, process and model IDs. Equipment is matched to local records by
    ''' Descricao, so two external rows with the same description end up in one local record. A
    ''' failed save throws with a translated message that includes the description and the result
    ''' code. ApagaConsistencia is called only after a save succeeds.
    ''' </summary>
    Private Sub ImportarEquipamentos()
        Dim cadastroEquipamentos As Equipamentos = New Equipamentos(_sessao)
        Dim i As Integer

        _mensagemProgresso = _sessao.TraduzPalavra("Importando") & " " & _sessao.TraduzPalavra("equipamentos").ToLower()

        _passoImportacao = ImportacaoBanco.PassosImportacao.Equipamentos

        Try
            Using dtEquipamentos As DataTable = _conexaoExterna.RetornaTabela("select * from equipamentos")

                Dim dr As DataRow

                Dim primeiraLinhaImportacao = RetornarIndicePrimeiraLinhaImportacao()

                For i = primeiraLinhaImportacao To dtEquipamentos.Rows.Count - 1
                    dr = dtEquipamentos.Rows(i)

                    RaiseEvent Progresso(_mensagemProgresso, i, dtEquipamentos.Rows.Count)

                    If _cancelar Then
                        Exit For
                    End If

                    Dim equipamento As New Equipamentos.stuEQUIPAMENTO()

                    If dr.Item("codigo") IsNot DBNull.Value Then
                        equipamento.Codigo = dr.Item("codigo").ToString()
                    End If

                    equipamento.Descricao = dr.Item("descricao").ToString()

                    If dr.Item("tipo") IsNot DBNull.Value Then
                        equipamento.Tipo = CByte(dr.Item("tipo"))
                    End If

                    ' A type of 100 or more is treated as an external model ID and replaced by the
                    ' local one. For example, tipo 105 becomes
                    ' LocalizarEquipModeloIdBancoBase(105), while a value below 100 is kept as a
                    ' built-in type number.
                    If equipamento.Tipo >= 100 Then
                        equipamento.Tipo = LocalizarEquipModeloIdBancoBase(equipamento.Tipo)
                    End If

                    ' IDClass and MCAEX devices take their configuration from config_ext. Every
                    ' other type uses config.
                    If equipamento.Tipo = TipoEquipamento.IDClass Or
                       equipamento.Tipo = TipoEquipamento.MCAEX Then
                        If dr.Item("config_ext") IsNot DBNull.Value Then
                            equipamento.Config = dr.Item("config_ext").ToString()
                        End If
                    Else
                        If dr.Item("config") IsNot DBNull.Value Then
                            equipamento.Config = dr.Item("config").ToString()
                        End If
                    End If

                    If dr.Item("velocidade") IsNot DBNull.Value Then
                        equipamento.Velocidade = dr.Item("velocidade")
                    End If

                    If dr.Item("porta_com") IsNot DBNull.Value Then
                        equipamento.PortaCOM = dr.Item("porta_com")
                    End If

                    If dr.Item("tipo_com") IsNot DBNull.Value Then
                        equipamento.TipoComunicacao = CType(dr.Item("tipo_com"), TipoComunicacao)
                    End If

                    If dr.Item("ip") IsNot DBNull.Value Then
                        equipamento.IP = dr.Item("ip").ToString()
                    End If

                    If dr.Item("tempo_acionamento") IsNot DBNull.Value Then
                        equipamento.TempoAcionamento = dr.Item("tempo_acionamento")
                    End If

                    If dr.Item("versao_epron") IsNot DBNull.Value Then
                        equipamento.VersaoEpron = dr.Item("versao_epron")
                    End If

                    If dr.Item("tempo_msg") IsNot DBNull.Value Then
                        equipamento.TempoMsg = dr.Item("tempo_msg")
                    End If

                    If dr.Item("camera_id") IsNot DBNull.Value Then
                        equipamento.CameraID = LocalizarCameraIdBancoBase(dr.Item("camera_id"))
                    End If

                    equipamento.ComunicarServidor = CBool(dr.Item("comunicar_servidor"))

                    equipamento.Online = CBool(dr.Item("on_line"))
                    equipamento.Catraca = CBool(dr.Item("catraca"))
                    equipamento.LadoAutomatico = CBool(dr.Item("lado_automatico"))
                    equipamento.ControlarGiro = CBool(dr.Item("controlar_giro"))
                    equipamento.SolicitarSenha = CBool(dr.Item("solicita_senha"))
                    equipamento.Desativado = CBool(dr.Item("desativado"))

                    ' A null ignorar_registro falls back to Desativado instead of the struct's
                    ' default value.
                    If dr.Item("ignorar_registro") Is DBNull.Value Then
                        equipamento.IgnorarRegistro = Equipamentos.TiposIgnorarRegistro.Desativado
                    Else
                        equipamento.IgnorarRegistro = CType(dr.Item("ignorar_registro"), Equipamentos.TiposIgnorarRegistro)
                    End If

                    If dr.Item("tipo_veiculo_id") IsNot DBNull.Value Then
                        equipamento.TipoVeiculoId = LocalizarTipoVeiculoIdBancoBase(dr.Item("tipo_veiculo_id"))
                    End If

                    If dr.Item("ambiente_id") IsNot DBNull.Value Then
                        equipamento.AmbienteID = LocalizarAmbienteIdBancoBase(dr.Item("ambiente_id"))
                    End If

                    ' ControladorID is set to Integer.MinValue for every imported equipment, and
                    ' no external column affects it.
                    equipamento.ControladorID = Integer.MinValue
                    If dr.Item("exigir_primeiro_acesso") IsNot DBNull.Value Then
                        equipamento.ExigirPrimeiroAcessoEntrada = CBool(dr.Item("exigir_primeiro_acesso"))
                    End If

                    If dr.Item("usar_fechamento_acesso") IsNot DBNull.Value Then
                        equipamento.UsarFechamentoAcessos = dr.Item("usar_fechamento_acesso").ToString()
                    End If

                    equipamento.ControlarTicketsEstacionamento = CBool(dr.Item("controlar_tickets"))

                    If dr.Item("processo_id_liberado") IsNot DBNull.Value Then
                        equipamento.ProcessoLiberadoID = LocalizarProcessoIdBancoBase(dr.Item("processo_id_liberado"))
                    End If

                    If dr.Item("processo_id_negado") IsNot DBNull.Value Then
                        equipamento.ProcessoNegadoID = LocalizarProcessoIdBancoBase(dr.Item("processo_id_negado"))
                    End If

                    If dr.Item("processo_id_conectado") IsNot DBNull.Value Then
                        equipamento.ProcessoConectadoID = LocalizarProcessoIdBancoBase(dr.Item("processo_id_conectado"))
                    End If

                    If dr.Item("processo_id_desconectado") IsNot DBNull.Value Then
                        equipamento.ProcessoDesconectadoID = LocalizarProcessoIdBancoBase(dr.Item("processo_id_desconectado"))
                    End If

                    ' Matching by description decides between AlterarEquipamento and
                    ' IncluirEquipamento. A 0 means no local equipment has this description.
                    equipamento.ID = cadastroEquipamentos.RetornaID(equipamento.Descricao)

                    Dim resultadoGravacao As New Equipamentos.ResultadoGravacaoEquipamento

                    If equipamento.ID = 0 Then
                        resultadoGravacao = cadastroEquipamentos.IncluirEquipamento(equipamento)
                    Else
                        resultadoGravacao = cadastroEquipamentos.AlterarEquipamento(equipamento.ID, equipamento)
                    End If

                    If resultadoGravacao <> 0 Then
                        ' The result code is put in the message so the log shows why the save
                        ' failed, next to the translated text and the description.
                        Dim msgErro As String = $"{_sessao.TraduzPalavra("Não foi possível gravar dados do equipamento")} {equipamento.Descricao} - {resultadoGravacao}"
                        Throw New ImportacaoBancoTabelaException(_passoImportacao, i, "equipamentos", msgErro)
                    End If

                    cadastroEquipamentos.ApagaConsistencia(equipamento.ID)
                Next
            End Using

        Catch im As ImportacaoBancoTabelaException
            Throw

        Catch er As Exception
            Comum.modPUBLICO.GravaErro(_sessao, er)
            Throw New ImportacaoBancoTabelaException(_passoImportacao, i, "equipamentos")

        End Try
    End Sub

#End Region

End Class
