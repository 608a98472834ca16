''' <summary>
''' Defines a fixed-width import layout, stored in table layout_importacao_pessoa, and uses it to
''' load people from a text file into the Pessoas register. IncluirCampo, AlterarCampo and
''' ExcluirCampo edit layout rows, each mapping a TipoCampo number to a 1-based start column and a
''' length. ImportarArquivo reads the file line by line and has CarregarDadosEstrutura cut each line
''' into a Pessoas.stuPESSOA, matching an existing person and resolving or creating related records
''' by name. It then inserts or updates the person, saves an optional photo and collects rejected
''' lines. Progress goes out through Processo, and CancelarImportacao sets a flag that is checked
''' once per line.
''' </summary>
Public Class ImportacaoPessoas

    ''' <summary>
    ''' Session used for translated text (TraduzPalavra), configured field names, the current user's
    ''' ID, and for building the Pessoas, Empresas, Horarios and other helper objects.
    ''' </summary>
    Private m_sessao As Comum.Sessao
    ''' <summary>
    ''' Cancel flag. ImportarArquivo resets it to False when it starts, so a CancelarImportacao call
    ''' made before an import has no effect. It is read once per line, right after Processo is
    ''' raised.
    ''' </summary>
    Private m_cancelar As Boolean
    ''' <summary>
    ''' Single connection shared by every method. Its calls build up state in steps
    ''' (Inicia_Insert/Insere_Campo/Atualiza,
    ''' PreparaSelectComando/Insere_Parametro/RetornaSelectComando), so each sequence must run to
    ''' the end before another one starts on the same object.
    ''' </summary>
    Private m_bancoDeDados As DBA.IDBConnection
    ''' <summary>
    ''' Carries the photo path from CarregarDadosEstrutura, which clears it and then fills it from
    ''' the Foto column, to ImportarArquivo, which uses it after the person is saved. The value
    ''' therefore belongs only to the line parsed last.
    ''' </summary>
    Private m_caminhoFotoPessoa As String

    ''' <summary>
    ''' Result of ConsistirDados, returned unchanged by IncluirCampo and AlterarCampo. Only OK lets
    ''' them write to the database.
    ''' </summary>
    Public Enum ResultadoGravacaoLayout As Byte
        OK
        RegistroNaoEncontrado
        UsuarioNaoEncontrado
        CpoJaIncluiado
        PosicaoJaIncluiada
    End Enum

    ''' <summary>
    ''' ConsistirDados tests only for Alteracao; any other value follows the inclusion checks.
    ''' </summary>
    Public Enum TipoOperacao
        Inclusao
        Alteracao
        Exclusao
    End Enum

    ''' <summary>
    ''' Outcome of ImportarArquivo. Rejeitados is an empty table for ArquivoNaoEncontrado, the
    ''' filled table for OK, and Nothing for ErroAoAbrirArquivo, ErroInesperadoDuranteImportacao and
    ''' ImportacaoCancelada.
    ''' </summary>
    Public Enum TipoRespostaImportacao
        OK
        ArquivoNaoEncontrado
        ErroAoAbrirArquivo
        ErroInesperadoDuranteImportacao
        ImportacaoCancelada
    End Enum

    ''' <summary>
    ''' The numeric value of each member is what the campo column stores, and it is also the Case
    ''' number in RetornarDescricaoCampo (NFolha = 0 through ProfissaoEmpresa = 38). Reordering or
    ''' inserting members would make existing layout rows point to different fields.
    ''' </summary>
    Public Enum TipoCampo
        NFolha
        NIdentificador
        RG
        CPF
        Nome
        CNPJEmpresa
        NomeHorario
        NomeNivel
        Estado
        Classificacao
        ValidadeInicioData
        ValidadeInicioHora
        ValidadeFimData
        ValidadeFimHora
        Observacao
        Email
        RGExpedicao
        RGSSP
        NProvisorio
        ProvisorioDataInicio
        ProvisorioDataFim
        Filtro1
        Filtro2
        Filtro3
        Filtro4
        Filtro5
        Foto
        Endereco
        Bairro
        Cidade
        CEP
        Nascimento
        Telefone
        Celular
        Pai
        Mae
        ProfissaoCargo
        ProfissaoTelefone
        ProfissaoEmpresa
        ' Campos que a tela de layout conhece mas esta importação não lê (sem descrição, não são listados).
        Admissao
        TituloEleitor
        UsaCotaAlmoco
        EmitTicketAlmoco
        CartaoDeCredito
        ValidadeCartao
        Veiculo1Entrada
        Veiculo1Saida
        Veiculo2Entrada
        Veiculo2Saida
        FoneCodigo
    End Enum

    ''' <summary>
    ''' Rejeitados, when filled, has the text columns nro_linha (the 1-based file line), linha (the
    ''' raw text) and motivo (the translated reason or the conversion exception's message).
    ''' </summary>
    Public Class ResultadoImportacao
        Public Resultado As TipoRespostaImportacao
        Public Rejeitados As DataTable
    End Class

    ''' <summary>
    ''' Campo holds a TipoCampo value. Posicao is the 1-based start column, which
    ''' CarregarDadosEstrutura converts to 0-based. Tamanho is the number of characters to take.
    ''' </summary>
    Public Class DadosLayout
        Public Property Campo As Integer
        Public Property Posicao As Integer
        Public Property Tamanho As Integer
    End Class

    ''' <summary>
    ''' Raised once for each file line, blank lines included, with passo running from 1 to total and
    ''' a translated "reading file" message. InformarCancelamento raises it with 0 and 1.
    ''' </summary>
    Public Event Processo(ByVal passo As Long, total As Long, mensagem As String)

    ''' <summary>
    ''' The database connection is created once, here, for the session, and kept for the object's
    ''' whole life.
    ''' </summary>
    Public Sub New(sessao As Comum.Sessao)
        m_sessao = sessao
        m_bancoDeDados = Comum.modPUBLICO.Cria_Database(m_sessao)
    End Sub

    ''' <summary>
    ''' Runs ConsistirDados first and returns its code without writing when that code is not OK. For
    ''' example, adding campo 4 at posicao 10 when another campo already starts at 10 returns
    ''' PosicaoJaIncluiada and inserts nothing.
    ''' </summary>
    Public Function IncluirCampo(dadosLayout As DadosLayout) As ResultadoGravacaoLayout
        Try
            Dim resultado = ConsistirDados(dadosLayout, TipoOperacao.Inclusao)

            If resultado <> ResultadoGravacaoLayout.OK Then
                Return resultado
            End If

            m_bancoDeDados.Inicia_Insert("layout_importacao_pessoa")
            m_bancoDeDados.Insere_Campo("campo", dadosLayout.Campo, DBA.TiposCampos.Inteiro)
            m_bancoDeDados.Insere_Campo("posicao", dadosLayout.Posicao, DBA.TiposCampos.Inteiro)
            m_bancoDeDados.Insere_Campo("tamanho", dadosLayout.Tamanho, DBA.TiposCampos.Inteiro)
            m_bancoDeDados.Atualiza()

            Return resultado
        Catch ex As Exception
            Throw
        End Try
    End Function

    ''' <summary>
    ''' The row is located by campo, and only posicao and tamanho change. To move a definition to
    ''' another field, delete it and include it again. ConsistirDados has already confirmed that the
    ''' row exists and that the new start column is free.
    ''' </summary>
    Public Function AlterarCampo(dadosLayout As DadosLayout) As ResultadoGravacaoLayout
        Try
            Dim resultado = ConsistirDados(dadosLayout, TipoOperacao.Alteracao)

            If resultado <> ResultadoGravacaoLayout.OK Then
                Return resultado
            End If

            m_bancoDeDados.Inicia_Update("layout_importacao_pessoa")
            m_bancoDeDados.Insere_Campo("posicao", dadosLayout.Posicao, DBA.TiposCampos.Inteiro)
            m_bancoDeDados.Insere_Campo("tamanho", dadosLayout.Tamanho, DBA.TiposCampos.Inteiro)
            m_bancoDeDados.Insere_Where("campo", dadosLayout.Campo, DBA.TiposCampos.Inteiro, "=")
            m_bancoDeDados.Atualiza()

            Return resultado
        Catch ex As Exception
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Refuses only when there is no logged-in user (ID 0), returning False. Unlike AlterarCampo,
    ''' it does not check that a row for campo exists before deleting.
    ''' </summary>
    Public Function ExcluirCampo(campo As Integer) As Boolean
        Try
            If m_sessao.DadosUsuario.ID = 0 Then
                Return False
            End If

            m_bancoDeDados.Inicia_Delete("layout_importacao_pessoa")
            m_bancoDeDados.Insere_Where("campo", campo, DBA.TiposCampos.Inteiro, "=")
            m_bancoDeDados.Atualiza()

            Return True
        Catch ex As Exception
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Builds the id/nome list for a layout editor: one row for each TipoCampo in value order,
    ''' holding its number and its translated description.
    ''' </summary>
    Public Function RetornarCamposLayout() As DataTable
        Dim resultado As New DataTable()

        resultado.Columns.Add("id", GetType(Integer))
        resultado.Columns.Add("nome", GetType(String))

        For Each item As TipoCampo In [Enum].GetValues(GetType(TipoCampo))
            Dim nomeCampo As String = RetornarDescricaoCampo(item)

            ' VB string equality treats Nothing as empty, so this skips the members above 38 and
            ' any filter whose configured name (Nome_FiltroN) is blank.
            If nomeCampo = String.Empty Then
                Continue For
            End If

            resultado.Rows.Add(CInt(item), nomeCampo)
        Next

        Return resultado
    End Function

    ''' <summary>
    ''' Maps a TipoCampo number to display text. Numbers 0, 1 and 18 to 20 use the names configured
    ''' for NFolha, NIdentificador and NProvisorio, with the given fallback. Numbers 21 to 25 return
    ''' the configured filter names. All other numbers return an empty string.
    ''' </summary>
    Public Function RetornarDescricaoCampo(campoId As Integer) As String
        Select Case campoId
            Case 0
                Return m_sessao.RetornaNomeCampo("CONFIG_Nome_Pessoas_NFolha", "Nº Provisório")

            Case 1
                Return m_sessao.RetornaNomeCampo("CONFIG_Nome_Pessoas_NIdentificador", "Nº Provisório")

            Case 2
                Return m_sessao.TraduzPalavra("RG")

            Case 3
                Return m_sessao.TraduzPalavra("CPF")

            Case 4
                Return m_sessao.TraduzPalavra("Nome")

            Case 5
                Return m_sessao.TraduzPalavra("CNPJ") + " " + m_sessao.TraduzPalavra("da") + " " + m_sessao.TraduzPalavra("Empresa")

            Case 6
                Return m_sessao.TraduzPalavra("Nome") + " " + m_sessao.TraduzPalavra("do") + " " + m_sessao.TraduzPalavra("Horário")

            Case 7
                Return m_sessao.TraduzPalavra("Nome") + " " + m_sessao.TraduzPalavra("do") + " " + m_sessao.TraduzPalavra("Nível")

            Case 8
                Return m_sessao.TraduzPalavra("Estado")

            Case 9
                Return m_sessao.TraduzPalavra("Classificação")

            Case 10
                Return m_sessao.TraduzPalavra("Validade Início") + " " + m_sessao.TraduzPalavra("Data")

            Case 11
                Return m_sessao.TraduzPalavra("Validade Início") + " " + m_sessao.TraduzPalavra("Hora")

            Case 12
                Return m_sessao.TraduzPalavra("Validade Fim") + " " + m_sessao.TraduzPalavra("Data")

            Case 13
                Return m_sessao.TraduzPalavra("Validade Fim") + " " + m_sessao.TraduzPalavra("Hora")

            Case 14
                Return m_sessao.TraduzPalavra("OBS").ToUpper

            Case 15
                Return m_sessao.TraduzPalavra("Email")

            Case 16
                Return m_sessao.TraduzPalavra("RG") + " " + m_sessao.TraduzPalavra("Expedição")

            Case 17
                Return m_sessao.TraduzPalavra("RG") + " " + m_sessao.TraduzPalavra("SSP")

            Case 18
                Return m_sessao.RetornaNomeCampo("CONFIG_Nome_Pessoas_NProvisorio", "Nº Provisório")

            Case 19
                Return m_sessao.TraduzPalavra("Data") + " " + m_sessao.RetornaNomeCampo("CONFIG_Nome_Pessoas_NProvisorio", "Nº Provisório").ToLower + " " + m_sessao.TraduzPalavra("Início")

            Case 20
                Return m_sessao.TraduzPalavra("Data") + " " + m_sessao.RetornaNomeCampo("CONFIG_Nome_Pessoas_NProvisorio", "Nº Provisório").ToLower + " " + m_sessao.TraduzPalavra("Fim")

            Case 21
                Return m_sessao.LerConfig("Nome_Filtro1")

            Case 22
                Return m_sessao.LerConfig("Nome_Filtro2")

            Case 23
                Return m_sessao.LerConfig("Nome_Filtro3")

            Case 24
                Return m_sessao.LerConfig("Nome_Filtro4")

            Case 25
                Return m_sessao.LerConfig("Nome_Filtro5")

            Case 26
                Return m_sessao.TraduzPalavra("Foto")

            Case 27
                Return m_sessao.TraduzPalavra("Endereço")

            Case 28
                Return m_sessao.TraduzPalavra("Bairro")

            Case 29
                Return m_sessao.TraduzPalavra("Cidade")

            Case 30
                Return m_sessao.TraduzPalavra("CEP")

            Case 31
                Return m_sessao.TraduzPalavra("Nascimento")

            Case 32
                Return m_sessao.TraduzPalavra("Telefone")

            Case 33
                Return m_sessao.TraduzPalavra("Celular")

            Case 34
                Return m_sessao.TraduzPalavra("Pai")

            Case 35
                Return m_sessao.TraduzPalavra("Mãe")

            Case 36
                Return m_sessao.TraduzPalavra("Profissão") + " - " + m_sessao.TraduzPalavra("Cargo")

            Case 37
                Return m_sessao.TraduzPalavra("Profissão") + " - " + m_sessao.TraduzPalavra("Telefone")

            Case 38
                Return m_sessao.TraduzPalavra("Profissão") + " - " + m_sessao.TraduzPalavra("Empresa")

            Case Else
                Return String.Empty

        End Select
    End Function

    ''' <summary>
    ''' Two passes over the file: the first counts lines for progress, the second parses and saves
    ''' them. Each line is either saved, skipped (blank) or added to the rejection table. Only
    ''' unexpected exceptions abort the whole run.
    ''' </summary>
    Public Function ImportarArquivo(nomeArquivo As String) As ResultadoImportacao
        Dim resultado As New ResultadoImportacao()
        Dim cadastroPessoas As New Pessoas(m_sessao)

        m_cancelar = False

        Dim arquivoReader As IO.StreamReader
        Dim passo As Long
        Dim totalPassos As Long

        Dim tabelaLinhasRejeitadas As New DataTable()

        tabelaLinhasRejeitadas.Columns.Add("nro_linha")
        tabelaLinhasRejeitadas.Columns.Add("linha")
        tabelaLinhasRejeitadas.Columns.Add("motivo")

        ' A missing file returns an empty rejection table rather than Nothing.
        If Not IO.File.Exists(nomeArquivo) Then
            resultado.Resultado = TipoRespostaImportacao.ArquivoNaoEncontrado
            resultado.Rejeitados = tabelaLinhasRejeitadas

            Return resultado
        End If

        ' If the file exists but cannot be opened, the method returns with Rejeitados set to
        ' Nothing.
        Try
            arquivoReader = New IO.StreamReader(nomeArquivo, Text.Encoding.UTF8)
        Catch ex As Exception
            resultado.Resultado = TipoRespostaImportacao.ErroAoAbrirArquivo
            resultado.Rejeitados = Nothing

            Return resultado
        End Try

        Try
            ' Counting pass. Blank lines are counted too, so totalPassos equals the number of
            ' lines read in the second pass, and passo ends exactly at totalPassos.
            While Not arquivoReader.EndOfStream
                arquivoReader.ReadLine()
                totalPassos += 1
            End While

            ' The counting pass leaves the reader at the end of the file, so a new reader starts
            ' over. The Finally block closes this second reader.
            arquivoReader.Close()
            arquivoReader = New IO.StreamReader(nomeArquivo, Text.Encoding.UTF8)

            passo = 0
            ' The layout is loaded once per import, ordered by campo. The order matters because
            ' CarregarDadosEstrutura tries NFolha (0) before NIdentificador (1) and RG (2) when
            ' looking for an existing person.
            Dim layoutImportacao = ListarCamposLayout()

            While Not arquivoReader.EndOfStream
                passo += 1
                RaiseEvent Processo(passo, totalPassos, m_sessao.TraduzPalavra("Lendo") + " " + m_sessao.TraduzPalavra("arquivo").ToLower)

                ' Returning from inside the Try still runs Finally, so the reader is closed. Lines
                ' already saved are not undone.
                If m_cancelar Then
                    Return InformarCancelamento()
                End If

                Dim linha = arquivoReader.ReadLine()

                If linha.Trim = String.Empty Then
                    Continue While
                End If

                Dim dados As Pessoas.stuPESSOA

                ' Only conversion failures reject a single line. For example, an Estado of "300"
                ' makes CByte throw OverflowException, and a date CDate cannot parse throws
                ' InvalidCastException. Any other exception reaches the outer Catch and ends the
                ' import.
                Try
                    dados = CarregarDadosEstrutura(layoutImportacao, linha)
                Catch ex As Exception When TypeOf ex Is InvalidCastException OrElse TypeOf ex Is OverflowException
                    tabelaLinhasRejeitadas.Rows.Add(passo, linha, ex.Message)
                    Continue While
                End Try

                Dim resultadoGravacaoPessoa As Pessoas.ResultadoGravacaoPessoa

                ' An ID of 0 means CarregarDadosEstrutura found no existing person by NFolha,
                ' NIdentificador or RG, so the line becomes a new person. Otherwise it updates the
                ' matched one.
                If dados.ID = 0 Then
                    resultadoGravacaoPessoa = cadastroPessoas.IncluirPessoa(dados)
                Else
                    resultadoGravacaoPessoa = cadastroPessoas.AlterarPessoa(dados.ID, dados)
                End If

                Dim mensagemErroImportacao = RetornarMensagemErroImportacao(resultadoGravacaoPessoa)

                ' An empty message counts as success. That includes any result code that
                ' RetornarMensagemErroImportacao has no Case for.
                If String.IsNullOrEmpty(mensagemErroImportacao) Then
                    ' A newly inserted person's ID is not returned by IncluirPessoa, so it is
                    ' looked up again by NFolha, passed through TiraZerosEsquerda. The photo step
                    ' below needs that ID.
                    If dados.ID = 0 Then
                        dados.ID = cadastroPessoas.RetornaID(Pessoas.CamposPesquisa.NFolha, Comum.modPUBLICO.TiraZerosEsquerda(dados.NFolha))
                    End If

                    ' The photo is saved for both inserted and updated people, and only if the
                    ' path from the Foto column points to an existing file. Using disposes the
                    ' image once SalvaFoto returns.
                    If m_caminhoFotoPessoa <> String.Empty AndAlso IO.File.Exists(m_caminhoFotoPessoa) Then
                        Using foto = Image.FromFile(m_caminhoFotoPessoa)
                            cadastroPessoas.SalvaFoto(dados.ID, 1, foto)
                        End Using
                    End If
                Else
                    tabelaLinhasRejeitadas.Rows.Add(passo, linha, mensagemErroImportacao)
                End If
            End While

        Catch ex As Exception
            ' The error is logged through GravaErro. Rejections collected so far are discarded
            ' (Rejeitados is Nothing), while people already saved stay saved.
            Comum.modPUBLICO.GravaErro(m_sessao, ex)

            resultado.Resultado = TipoRespostaImportacao.ErroInesperadoDuranteImportacao
            resultado.Rejeitados = Nothing

            Return resultado
        Finally
            arquivoReader.Close()
            arquivoReader.Dispose()
        End Try

        ' OK is returned even when lines were rejected, so callers must check Rejeitados.Rows.
        resultado.Resultado = TipoRespostaImportacao.OK
        resultado.Rejeitados = tabelaLinhasRejeitadas

        Return resultado
    End Function

    ''' <summary>
    ''' Takes effect at the next per-line check in ImportarArquivo. Because that check follows
    ''' RaiseEvent Processo, a call made from a Processo handler stops the import before the current
    ''' line is read.
    ''' </summary>
    Public Sub CancelarImportacao()
        m_cancelar = True
    End Sub

    ''' <summary>
    ''' Turns a Pessoas save result into a translated reason for the rejection table. The text is
    ''' built from translated pieces, with the configured names for NFolha, NIdentificador and
    ''' NProvisorio. Every value without a Case returns an empty string, which ImportarArquivo
    ''' treats as success.
    ''' </summary>
    Private Function RetornarMensagemErroImportacao(resultadoGravacaoPessoa As Pessoas.ResultadoGravacaoPessoa) As String
        Dim mensagem As String = String.Empty

        Select Case resultadoGravacaoPessoa
            Case Pessoas.ResultadoGravacaoPessoa.BairroCaracsInvalidos
                mensagem = m_sessao.TraduzPalavra("O campo") + " " + m_sessao.TraduzPalavra("bairro").ToLower + " " + m_sessao.TraduzPalavra("possui caracteres inválidos")

            Case Pessoas.ResultadoGravacaoPessoa.CargoCaracsInvalidos
                mensagem = m_sessao.TraduzPalavra("O campo") + " " + m_sessao.TraduzPalavra("cargo").ToLower + " " + m_sessao.TraduzPalavra("possui caracteres inválidos")

            Case Pessoas.ResultadoGravacaoPessoa.CelularCaracsInvalidos
                mensagem = m_sessao.TraduzPalavra("O campo") + " " + m_sessao.TraduzPalavra("celular").ToLower + " " + m_sessao.TraduzPalavra("possui caracteres inválidos")

            Case Pessoas.ResultadoGravacaoPessoa.CepCaracsInvalidos
                mensagem = m_sessao.TraduzPalavra("O campo") + " " + m_sessao.TraduzPalavra("cep").ToLower + " " + m_sessao.TraduzPalavra("possui caracteres inválidos")

            Case Pessoas.ResultadoGravacaoPessoa.CidadeCaracsInvalidos
                mensagem = m_sessao.TraduzPalavra("O campo") + " " + m_sessao.TraduzPalavra("cidade").ToLower + " " + m_sessao.TraduzPalavra("possui caracteres inválidos")

            Case Pessoas.ResultadoGravacaoPessoa.ClassificacaoIDVazia
                mensagem = m_sessao.TraduzPalavra("O campo") + " " + m_sessao.TraduzPalavra("classificação").ToLower + " " + m_sessao.TraduzPalavra("está vazio")

            Case Pessoas.ResultadoGravacaoPessoa.CPFCaracsInvalidos
                mensagem = m_sessao.TraduzPalavra("O campo") + " " + m_sessao.TraduzPalavra("cpf").ToLower + " " + m_sessao.TraduzPalavra("possui caracteres inválidos")

            Case Pessoas.ResultadoGravacaoPessoa.EmailCaracsInvalidos
                mensagem = m_sessao.TraduzPalavra("O campo") + " " + m_sessao.TraduzPalavra("email").ToLower + " " + m_sessao.TraduzPalavra("possui caracteres inválidos")

            Case Pessoas.ResultadoGravacaoPessoa.EmpresaFoneCaracsInvalidos
                mensagem = m_sessao.TraduzPalavra("O campo") + " " + m_sessao.TraduzPalavra("telefone").ToLower + " " + m_sessao.TraduzPalavra("da") + m_sessao.TraduzPalavra("empresa").ToLower + " " + m_sessao.TraduzPalavra("possui caracteres inválidos")

            Case Pessoas.ResultadoGravacaoPessoa.EmpresaIDVazia
                mensagem = m_sessao.TraduzPalavra("O campo") + " " + m_sessao.TraduzPalavra("empresa").ToLower + " " + m_sessao.TraduzPalavra("está vazio")

            Case Pessoas.ResultadoGravacaoPessoa.EmpresaNomeCaracsInvalidos
                mensagem = m_sessao.TraduzPalavra("O campo") + " " + m_sessao.TraduzPalavra("nome").ToLower + " " + m_sessao.TraduzPalavra("da") + " " + m_sessao.TraduzPalavra("empresa").ToLower + " " + m_sessao.TraduzPalavra("possui caracteres inválidos")

            Case Pessoas.ResultadoGravacaoPessoa.EnderecoCaracsInvalidos
                mensagem = m_sessao.TraduzPalavra("O campo") + " " + m_sessao.TraduzPalavra("endereço").ToLower + " " + m_sessao.TraduzPalavra("possui caracteres inválidos")

            Case Pessoas.ResultadoGravacaoPessoa.EstadoCivilIDVazio
                mensagem = m_sessao.TraduzPalavra("O campo") + " " + m_sessao.TraduzPalavra("estado civil").ToLower + " " + m_sessao.TraduzPalavra("está vazio")

            Case Pessoas.ResultadoGravacaoPessoa.HorarioIDVazio
                mensagem = m_sessao.TraduzPalavra("O campo") + " " + m_sessao.TraduzPalavra("horário").ToLower + " " + m_sessao.TraduzPalavra("está vazio")

            Case Pessoas.ResultadoGravacaoPessoa.InconsistenciaDatasProvisorio
                mensagem = m_sessao.TraduzPalavra("Inconsistências") + " " + m_sessao.TraduzPalavra("nas") + " " + m_sessao.TraduzPalavra("datas") + " " + m_sessao.TraduzPalavra("do") + " " + m_sessao.TraduzPalavra(m_sessao.RetornaNomeCampo("CONFIG_Nome_Pessoas_NProvisorio", "Nº Provisório")).ToLower

            Case Pessoas.ResultadoGravacaoPessoa.InconsistenciaDatasValidade
                mensagem = m_sessao.TraduzPalavra("Inconsistências") + " " + m_sessao.TraduzPalavra("nas") + " " + m_sessao.TraduzPalavra("datas") + " " + m_sessao.TraduzPalavra("de") + " " + m_sessao.TraduzPalavra("validade").ToLower

            Case Pessoas.ResultadoGravacaoPessoa.NaturalidadeCaracsInvalidos
                mensagem = m_sessao.TraduzPalavra("O campo") + " " + m_sessao.TraduzPalavra("naturalidade").ToLower + " " + m_sessao.TraduzPalavra("possui caracteres inválidos")

            ' The three NFolha messages insert the configured field name as it is. The
            ' NIdentificador and NProvisorio messages lower-case theirs.
            Case Pessoas.ResultadoGravacaoPessoa.NFolhaCaracsInvalidos
                mensagem = m_sessao.TraduzPalavra("O campo") + " " + m_sessao.RetornaNomeCampo("CONFIG_Nome_Pessoas_NFolha", "Nº Provisório") + " " + m_sessao.TraduzPalavra("possui caracteres inválidos")

            Case Pessoas.ResultadoGravacaoPessoa.NFolhaJaExistente
                mensagem = m_sessao.TraduzPalavra("O campo") + " " + m_sessao.RetornaNomeCampo("CONFIG_Nome_Pessoas_NFolha", "Nº Provisório") + " " + m_sessao.TraduzPalavra("já está cadastrado para outra pessoa")

            Case Pessoas.ResultadoGravacaoPessoa.NFolhaVazio
                mensagem = m_sessao.TraduzPalavra("O campo") + " " + m_sessao.RetornaNomeCampo("CONFIG_Nome_Pessoas_NFolha", "Nº Provisório") + " " + m_sessao.TraduzPalavra("está vazio")

            Case Pessoas.ResultadoGravacaoPessoa.NIdentificadorCaracsInvalidos
                mensagem = m_sessao.TraduzPalavra("O campo") + " " + m_sessao.RetornaNomeCampo("CONFIG_Nome_Pessoas_NIdentificador", "Nº Provisório").ToLower + " " + m_sessao.TraduzPalavra("possui caracteres inválidos")

            Case Pessoas.ResultadoGravacaoPessoa.NIdentificadorJaExistenteEmNIdentificador
                mensagem = m_sessao.TraduzPalavra("Já existe uma pessoa cadastrada com este") + " " + m_sessao.RetornaNomeCampo("CONFIG_Nome_Pessoas_NIdentificador", "Nº Provisório").ToLower + " em " + m_sessao.RetornaNomeCampo("CONFIG_Nome_Pessoas_NIdentificador", "Nº Provisório")

            Case Pessoas.ResultadoGravacaoPessoa.NIdentificadorJaExistenteEmNProvisorio
                mensagem = m_sessao.TraduzPalavra("Já existe uma pessoa cadastrada com este") + " " + m_sessao.RetornaNomeCampo("CONFIG_Nome_Pessoas_NIdentificador", "Nº Provisório").ToLower + " em " + m_sessao.RetornaNomeCampo("CONFIG_Nome_Pessoas_NProvisorio", "Nº Provisório").ToLower

            Case Pessoas.ResultadoGravacaoPessoa.NivelIDVazio
                mensagem = m_sessao.TraduzPalavra("O campo") + " " + m_sessao.TraduzPalavra("nível").ToLower + " " + m_sessao.TraduzPalavra("está vazio")

            Case Pessoas.ResultadoGravacaoPessoa.NomeCaracsInvalidos
                mensagem = m_sessao.TraduzPalavra("O campo") + " " + m_sessao.TraduzPalavra("nome").ToLower + " " + m_sessao.TraduzPalavra("possui caracteres inválidos")

            Case Pessoas.ResultadoGravacaoPessoa.NomeMaeCaracsInvalidos
                mensagem = m_sessao.TraduzPalavra("O campo") + " " + m_sessao.TraduzPalavra("nome da mãe").ToLower + " " + m_sessao.TraduzPalavra("possui caracteres inválidos")

            Case Pessoas.ResultadoGravacaoPessoa.NomePaiCaracsInvalidos
                mensagem = m_sessao.TraduzPalavra("O campo") + " " + m_sessao.TraduzPalavra("nome do pai").ToLower + " " + m_sessao.TraduzPalavra("possui caracteres inválidos")

            Case Pessoas.ResultadoGravacaoPessoa.NomeVazio
                mensagem = m_sessao.TraduzPalavra("O campo") + " " + m_sessao.TraduzPalavra("nome").ToLower + " " + m_sessao.TraduzPalavra("está vazio")

            Case Pessoas.ResultadoGravacaoPessoa.NProvisorioCaracsInvalidos
                mensagem = m_sessao.TraduzPalavra("O campo") + " " + m_sessao.TraduzPalavra(m_sessao.RetornaNomeCampo("CONFIG_Nome_Pessoas_NProvisorio", "Nº Provisório")).ToLower + " " + m_sessao.TraduzPalavra("possui caracteres inválidos")

            Case Pessoas.ResultadoGravacaoPessoa.NProvisorioJaExistenteEmNIdentificador
                mensagem = m_sessao.TraduzPalavra("Já existe uma pessoa cadastrada com este") + " " + m_sessao.TraduzPalavra(m_sessao.RetornaNomeCampo("CONFIG_Nome_Pessoas_NProvisorio", "Nº Provisório")).ToLower + " " + m_sessao.TraduzPalavra("em") + " " + m_sessao.RetornaNomeCampo("CONFIG_Nome_Pessoas_NIdentificador", "Nº Provisório")

            Case Pessoas.ResultadoGravacaoPessoa.NProvisorioJaExistenteEmNProvisorio
                mensagem = m_sessao.TraduzPalavra("Já existe uma pessoa cadastrada com este") + " " + m_sessao.TraduzPalavra(m_sessao.RetornaNomeCampo("CONFIG_Nome_Pessoas_NProvisorio", "Nº Provisório")).ToLower + " " + m_sessao.TraduzPalavra("em") + " " + m_sessao.TraduzPalavra(m_sessao.RetornaNomeCampo("CONFIG_Nome_Pessoas_NProvisorio", "Nº Provisório")).ToLower

            Case Pessoas.ResultadoGravacaoPessoa.OBSCaracsInvalidos
                mensagem = m_sessao.TraduzPalavra("O campo") + " " + m_sessao.TraduzPalavra("obs").ToLower + " " + m_sessao.TraduzPalavra("possui caracteres inválidos")

            Case Pessoas.ResultadoGravacaoPessoa.PaisCaracsInvalidos
                mensagem = m_sessao.TraduzPalavra("O campo") + " " + m_sessao.TraduzPalavra("país").ToLower + " " + m_sessao.TraduzPalavra("possui caracteres inválidos")

            Case Pessoas.ResultadoGravacaoPessoa.RamalCaracsInvalidos
                mensagem = m_sessao.TraduzPalavra("O campo") + " " + m_sessao.TraduzPalavra("ramal").ToLower + " " + m_sessao.TraduzPalavra("possui caracteres inválidos")

            Case Pessoas.ResultadoGravacaoPessoa.RegistroNaoEncontrado
                mensagem = m_sessao.TraduzPalavra("Registro não encontrado")

            Case Pessoas.ResultadoGravacaoPessoa.RGCaracsInvalidos
                mensagem = m_sessao.TraduzPalavra("O campo") + " " + m_sessao.TraduzPalavra("RG").ToLower + " " + m_sessao.TraduzPalavra("possui caracteres inválidos")

            Case Pessoas.ResultadoGravacaoPessoa.RGJaExistente
                mensagem = m_sessao.TraduzPalavra("Já existe uma pessoa cadastrada com este") + " " + m_sessao.TraduzPalavra("RG")

            Case Pessoas.ResultadoGravacaoPessoa.RGSSPCaracsInvalidos
                mensagem = m_sessao.TraduzPalavra("O campo") + " " + m_sessao.TraduzPalavra("SSP").ToLower + " " + m_sessao.TraduzPalavra("possui caracteres inválidos")

            Case Pessoas.ResultadoGravacaoPessoa.SenhaCaracsInvalidos
                mensagem = m_sessao.TraduzPalavra("O campo") + " " + m_sessao.TraduzPalavra("senha").ToLower + " " + m_sessao.TraduzPalavra("possui caracteres inválidos")

            Case Pessoas.ResultadoGravacaoPessoa.TelefoneCaracsInvalidos
                mensagem = m_sessao.TraduzPalavra("O campo") + " " + m_sessao.TraduzPalavra("telefone").ToLower + " " + m_sessao.TraduzPalavra("possui caracteres inválidos")

            Case Pessoas.ResultadoGravacaoPessoa.UFCaracsInvalidos
                mensagem = m_sessao.TraduzPalavra("O campo") + " " + m_sessao.TraduzPalavra("UF") + " " + m_sessao.TraduzPalavra("possui caracteres inválidos")

            Case Pessoas.ResultadoGravacaoPessoa.UsuarioNaoEncontrado
                mensagem = m_sessao.TraduzPalavra("Usuário não encontrado")

            Case Pessoas.ResultadoGravacaoPessoa.ValidadeHoraFimCaracsInvalidos
                mensagem = m_sessao.TraduzPalavra("O campo") + " " + m_sessao.TraduzPalavra("validade fim").ToLower + " " + m_sessao.TraduzPalavra("hora").ToLower + " " + m_sessao.TraduzPalavra("possui caracteres inválidos")

            Case Pessoas.ResultadoGravacaoPessoa.ValidadeHoraIniCaracsInvalidos
                mensagem = m_sessao.TraduzPalavra("O campo") + " " + m_sessao.TraduzPalavra("validade início").ToLower + " " + m_sessao.TraduzPalavra("hora").ToLower + " " + m_sessao.TraduzPalavra("possui caracteres inválidos")

            ' Reported when a save would clear NIdentificador while fingerprints are registered
            ' for the person.
            Case Pessoas.ResultadoGravacaoPessoa.PerigoDigitaisCadastradas
                mensagem = m_sessao.TraduzPalavra("Não é possível limpar o campo") + " " + m_sessao.RetornaNomeCampo("CONFIG_Nome_Pessoas_NIdentificador", "Nº Provisório") + " " + m_sessao.TraduzPalavra("enquanto houver digitais cadastradas para esta pessoa.")

        End Select

        Return mensagem
    End Function

    ''' <summary>
    ''' Fills a Pessoas.stuPESSOA from one line, following the layout rows in campo order.
    ''' Conversion errors (CDate, CByte) propagate to ImportarArquivo, which rejects the line.
    ''' Lookup helpers may insert company, schedule, level, classification and filter records even
    ''' if the line is later rejected.
    ''' </summary>
    Private Function CarregarDadosEstrutura(tabelaCamposLayout As DataTable, linha As String) As Pessoas.stuPESSOA
        Dim cadastroPessoas As New Pessoas(m_sessao)
        Dim dados As New Pessoas.stuPESSOA()
        Dim valordCampo As String = String.Empty

        ' Cleared on every call so that a line without a Foto column does not reuse the previous
        ' line's photo.
        m_caminhoFotoPessoa = String.Empty
        ' Defaults applied before any column is read. Estado stays Bloqueado unless the Estado
        ' column sets it.
        dados.EstadoCivilID = Integer.MinValue
        dados.Estado = Comum.TipoEstadoPessoa.Bloqueado

        Dim posicao As Integer
        Dim tamanho As Integer

        For Each dadosCampo As DataRow In tabelaCamposLayout.Rows
            ' Posicao is 1-based in the layout. A Posicao below 1 gives a negative index, and
            ' Substring then throws an exception that is not a per-line rejection type.
            posicao = CInt(dadosCampo("posicao")) - 1
            tamanho = CInt(dadosCampo("tamanho"))

            ' Three cases, for example a 20-character line with posicao 14 (0-based): tamanho 5
            ' takes 5 characters; tamanho 10 runs past the end and is cut to 6; posicao 20 or more
            ' gives an empty value. Every value is trimmed.
            If linha.Length >= posicao + tamanho Then
                valordCampo = linha.Substring(posicao, tamanho).Trim
            ElseIf linha.Length <= posicao Then
                valordCampo = String.Empty
            Else
                tamanho = linha.Length - posicao
                valordCampo = linha.Substring(posicao, tamanho).Trim
            End If

            ' Layout rows holding TipoCampo values above ProfissaoEmpresa match no Case and are
            ' ignored.
            Select Case CType(dadosCampo("campo"), TipoCampo)
                Case TipoCampo.NFolha
                    dados.NFolha = valordCampo
                    ' The NFolha lookup always runs and sets ID, to 0 when nothing matches. A
                    ' match loads the stored person into dados, and the columns processed after it
                    ' then write the file's values over what was loaded.
                    dados.ID = cadastroPessoas.RetornaID(Pessoas.CamposPesquisa.NFolha, dados.NFolha)

                    If dados.ID > 0 Then
                        cadastroPessoas.LocalizarPessoa(dados.ID, dados)
                    End If

                Case TipoCampo.NIdentificador
                    dados.NIdentificador = valordCampo

                    ' NIdentificador and RG are used for matching only while no person has been
                    ' found yet, so the priority is NFolha, then NIdentificador, then RG.
                    If dados.ID = 0 Then
                        dados.ID = cadastroPessoas.RetornaID(Pessoas.CamposPesquisa.NIdentificador, dados.NIdentificador)

                        If dados.ID > 0 Then
                            cadastroPessoas.LocalizarPessoa(dados.ID, dados)
                        End If
                    End If

                Case TipoCampo.RG
                    dados.RG = valordCampo

                    If dados.ID = 0 Then
                        dados.ID = cadastroPessoas.RetornaID(Pessoas.CamposPesquisa.RG, dados.RG)

                        If dados.ID > 0 Then
                            cadastroPessoas.LocalizarPessoa(dados.ID, dados)
                        End If
                    End If

                Case TipoCampo.CPF
                    dados.CPF = valordCampo

                Case TipoCampo.Nome
                    dados.Nome = valordCampo

                Case TipoCampo.CNPJEmpresa
                    dados.EmpresaID = ProcessarEmpresaId(valordCampo)

                Case TipoCampo.NomeHorario
                    dados.HorarioID = ProcessarHorarioId(valordCampo)

                Case TipoCampo.NomeNivel
                    dados.NivelID = ProcessarNivelId(valordCampo)

                Case TipoCampo.Estado
                    ' Numeric text goes through CByte: "2" sets 2, while "300" or "-1" overflows
                    ' and rejects the line. Otherwise a case-insensitive prefix is matched, so
                    ' "ATIVO - ok" gives Ativo. Unrecognized text leaves Estado as it was.
                    If IsNumeric(valordCampo) Then
                        dados.Estado = CByte(valordCampo)
                    ElseIf valordCampo.StartsWith("ativo", StringComparison.CurrentCultureIgnoreCase) Then
                        dados.Estado = Comum.TipoEstadoPessoa.Ativo
                    ElseIf valordCampo.StartsWith("bloqueado", StringComparison.CurrentCultureIgnoreCase) Then
                        dados.Estado = Comum.TipoEstadoPessoa.Bloqueado
                    ElseIf valordCampo.StartsWith("livre", StringComparison.CurrentCultureIgnoreCase) Then
                        dados.Estado = Comum.TipoEstadoPessoa.Livre
                    End If

                Case TipoCampo.Classificacao
                    dados.ClassificacaoID = ProcessarClassificacaoId(valordCampo)

                Case TipoCampo.ValidadeInicioData
                    ' An empty value stores Date.MinValue. Non-empty text is parsed by CDate using
                    ' the current culture, and a failure rejects the line. The same rule applies
                    ' to the other date columns below.
                    If Not String.IsNullOrEmpty(valordCampo) Then
                        dados.ValidadeDataIni = CDate(valordCampo)
                    Else
                        dados.ValidadeDataIni = Date.MinValue
                    End If

                Case TipoCampo.ValidadeInicioHora
                    ' Hour values are stored as text without parsing. Pessoas reports invalid
                    ' characters in them through its save result.
                    dados.ValidadeHoraIni = valordCampo

                Case TipoCampo.ValidadeFimData
                    If Not String.IsNullOrEmpty(valordCampo) Then
                        dados.ValidadeDataFim = CDate(valordCampo)
                    Else
                        dados.ValidadeDataFim = Date.MinValue
                    End If

                Case TipoCampo.ValidadeFimHora
                    dados.ValidadeHoraFim = valordCampo

                Case TipoCampo.Observacao
                    dados.Obs = valordCampo

                Case TipoCampo.Email
                    dados.EMail = valordCampo

                Case TipoCampo.RGExpedicao
                    If Not String.IsNullOrEmpty(valordCampo) Then
                        dados.RGExped = CDate(valordCampo)
                    Else
                        dados.RGExped = Date.MinValue
                    End If

                Case TipoCampo.RGSSP
                    dados.RGSSP = valordCampo

                Case TipoCampo.NProvisorio
                    dados.NProvisorio = valordCampo

                Case TipoCampo.ProvisorioDataInicio
                    If Not String.IsNullOrEmpty(valordCampo) Then
                        dados.ProvisorioInicio = CDate(valordCampo)
                    Else
                        dados.ProvisorioInicio = Date.MinValue
                    End If

                Case TipoCampo.ProvisorioDataFim
                    If Not String.IsNullOrEmpty(valordCampo) Then
                        dados.ProvisorioFim = CDate(valordCampo)
                    Else
                        dados.ProvisorioFim = Date.MinValue
                    End If

                Case TipoCampo.Filtro1
                    dados.Filtro1ID = ProcessarFiltro1(valordCampo)

                Case TipoCampo.Filtro2
                    dados.Filtro2ID = ProcessarFiltro2(valordCampo)

                Case TipoCampo.Filtro3
                    dados.Filtro3ID = ProcessarFiltro3(valordCampo)

                Case TipoCampo.Filtro4
                    dados.Filtro4ID = ProcessarFiltro4(valordCampo)

                Case TipoCampo.Filtro5
                    dados.Filtro5ID = ProcessarFiltro5(valordCampo)

                Case TipoCampo.Foto
                    ' Only the path is kept here. The file is read in ImportarArquivo after the
                    ' person has an ID.
                    m_caminhoFotoPessoa = valordCampo

                Case TipoCampo.Endereco
                    dados.Endereco = valordCampo

                Case TipoCampo.Bairro
                    dados.Bairro = valordCampo

                Case TipoCampo.Cidade
                    dados.Cidade = valordCampo

                Case TipoCampo.CEP
                    dados.Cep = valordCampo

                Case TipoCampo.Nascimento
                    If valordCampo <> "" Then
                        dados.Nascimento = CDate(valordCampo)
                    Else
                        dados.Nascimento = Date.MinValue
                    End If

                Case TipoCampo.Telefone
                    dados.Telefone = valordCampo

                Case TipoCampo.Celular
                    dados.Celular = valordCampo

                Case TipoCampo.Pai
                    dados.NomePai = valordCampo

                Case TipoCampo.Mae
                    dados.NomeMae = valordCampo

                Case TipoCampo.ProfissaoCargo
                    dados.Cargo = valordCampo

                Case TipoCampo.ProfissaoTelefone
                    dados.EmpresaFone = valordCampo

                Case TipoCampo.ProfissaoEmpresa
                    dados.EmpresaNome = valordCampo

            End Select
        Next

        ' IDs still 0 after the layout fall back to defaults: 1 for level and schedule, and the
        ' first or a placeholder company and the "(Desconhecida)" classification. A column that is
        ' present but empty for level, schedule or a filter is not 0, because those helpers look
        ' up or create a record with an empty name.
        If dados.NivelID = 0 Then
            dados.NivelID = 1
        End If

        If dados.HorarioID = 0 Then
            dados.HorarioID = 1
        End If

        If dados.EmpresaID = 0 Then
            dados.EmpresaID = ProcessarEmpresaId(String.Empty)
        End If

        If dados.ClassificacaoID = 0 Then
            dados.ClassificacaoID = ProcessarClassificacaoId(String.Empty)
        End If

        Return dados
    End Function

    ''' <summary>
    ''' Reports cancellation through Processo with step 0 of 1. The result carries no rejection
    ''' table.
    ''' </summary>
    Private Function InformarCancelamento() As ResultadoImportacao
        RaiseEvent Processo(0, 1, m_sessao.TraduzPalavra("Cancelado"))

        Dim resultado As New ResultadoImportacao

        resultado.Rejeitados = Nothing
        resultado.Resultado = TipoRespostaImportacao.ImportacaoCancelada

        Return resultado
    End Function

    ''' <summary>
    ''' Checks run in order: a logged-in user, then for Alteracao that a row for campo exists, or
    ''' for inclusion that campo is not already defined. Last, no other campo may start at the same
    ''' posicao. Only start columns are compared, so overlapping ranges such as posicao 1/tamanho 40
    ''' and posicao 10 are accepted.
    ''' </summary>
    Private Function ConsistirDados(layout As DadosLayout, operacao As TipoOperacao) As ResultadoGravacaoLayout
        If m_sessao.DadosUsuario.ID = 0 Then
            Return ResultadoGravacaoLayout.UsuarioNaoEncontrado
        End If

        If operacao = TipoOperacao.Alteracao Then
            Dim existe = m_bancoDeDados.TemRegistros("SELECT id FROM layout_importacao_pessoa WHERE campo = " & layout.Campo)

            If Not existe Then
                Return ResultadoGravacaoLayout.RegistroNaoEncontrado
            End If
        ElseIf ExisteLayout("campo = @campo", layout) Then
            Return ResultadoGravacaoLayout.CpoJaIncluiado
        End If

        ' The campo <> @campo condition excludes the row being edited, so changing only the
        ' tamanho of campo 3 at posicao 12 still passes.
        If ExisteLayout("posicao = @posicao AND campo <> @campo", layout) Then
            Return ResultadoGravacaoLayout.PosicaoJaIncluiada
        End If

        Return ResultadoGravacaoLayout.OK
    End Function

    ''' <summary>True quando há linha do layout que atende à condição (@campo e @posicao: os do layout).</summary>
    Private Function ExisteLayout(condicao As String, layout As DadosLayout) As Boolean
        ' Both conditions used by ConsistirDados reference @campo, so that parameter is always
        ' added. @posicao is added only when the condition text contains it.
        m_bancoDeDados.PreparaSelectComando("SELECT id FROM layout_importacao_pessoa WHERE " & condicao, 1)
        m_bancoDeDados.Insere_Parametro("@campo", layout.Campo, DBA.TiposCampos.Inteiro)
        If condicao.Contains("@posicao") Then m_bancoDeDados.Insere_Parametro("@posicao", layout.Posicao, DBA.TiposCampos.Inteiro)
        Return m_bancoDeDados.RetornaSelectComando().Rows.Count > 0
    End Function

    ''' <summary>
    ''' The ORDER BY campo is what gives CarregarDadosEstrutura its NFolha, NIdentificador, RG
    ''' lookup order.
    ''' </summary>
    Private Function ListarCamposLayout() As DataTable
        Dim strSQL As New Text.StringBuilder

        strSQL.Append("SELECT campo, posicao, tamanho ")
        strSQL.Append("FROM layout_importacao_pessoa ")
        strSQL.Append("ORDER BY campo")

        Return m_bancoDeDados.RetornaTabela(strSQL.ToString())
    End Function

    ''' <summary>
    ''' With an empty CNPJ, returns the company with the lowest id. If no company exists, it creates
    ''' a placeholder named with the translated "&lt;company name&gt;" text and CNPJ "1", then reads
    ''' the lowest id again. Otherwise it looks up by exact CNPJ and creates a company using the
    ''' CNPJ as its name too. It returns 0 if the re-read finds nothing.
    ''' </summary>
    Private Function ProcessarEmpresaId(empresaCNPJ As String) As Integer
        Dim empresaId As Integer
        Dim empresas As New Empresas(m_sessao, False, False)
        Dim dadosEmpresa As New Empresas.stuEMPRESA

        If String.IsNullOrEmpty(empresaCNPJ) Then
            Using tabela = m_bancoDeDados.RetornaTabela("select id from empresas order by id", 1)

                If tabela.Rows.Count > 0 Then
                    empresaId = CInt(tabela.Rows(0).Item("id"))
                Else
                    dadosEmpresa.Nome = "<" + m_sessao.TraduzPalavra("Nome") + " " + m_sessao.TraduzPalavra("da") + " " + m_sessao.TraduzPalavra("empresa").ToLower + ">"
                    dadosEmpresa.CNPJ = "1"

                    empresas.IncluirEmpresa(dadosEmpresa)

                    Using tabela2 = m_bancoDeDados.RetornaTabela("select id from empresas order by id", 1)

                        If tabela2.Rows.Count > 0 Then
                            empresaId = CInt(tabela2.Rows(0).Item("id"))
                        End If

                    End Using

                End If

            End Using

        Else
            ' Single quotes are doubled so that the CNPJ stays inside the SQL string literal.
            Using tabela = m_bancoDeDados.RetornaTabela("select id from empresas where cnpj = '" & empresaCNPJ.Replace("'", "''") & "'")

                If tabela.Rows.Count > 0 Then
                    empresaId = CInt(tabela.Rows(0).Item("id"))
                Else
                    dadosEmpresa.Nome = empresaCNPJ
                    dadosEmpresa.CNPJ = empresaCNPJ

                    empresas.IncluirEmpresa(dadosEmpresa)

                    Using tabela2 = m_bancoDeDados.RetornaTabela("select id from empresas where cnpj = '" & empresaCNPJ.Replace("'", "''") & "'")

                        If tabela2.Rows.Count > 0 Then
                            empresaId = CInt(tabela2.Rows(0).Item("id"))
                        End If

                    End Using

                End If

            End Using

        End If

        Return empresaId
    End Function

    ''' <summary>
    ''' Exact-name lookup. When nothing matches, a schedule with that name, possibly empty, is
    ''' created and its ID is fetched through Horarios.RetornaID.
    ''' </summary>
    Private Function ProcessarHorarioId(horarioNome As String) As Integer
        Dim horarios As New Horarios(m_sessao)
        Dim dadosHorario As New Horarios.stuHORARIO

        Using tabela = m_bancoDeDados.RetornaTabela("select id from horarios where nome = '" & horarioNome.Replace("'", "''") & "'")

            If tabela.Rows.Count > 0 Then
                Return CInt(tabela.Rows(0).Item("id"))
            End If

        End Using

        dadosHorario.Nome = horarioNome
        horarios.IncluirHorario(dadosHorario)

        Return horarios.RetornaID(horarioNome)
    End Function

    ''' <summary>
    ''' Same find-or-create pattern as ProcessarHorarioId, matching niveis.descricao and creating a
    ''' level through Niveis.
    ''' </summary>
    Private Function ProcessarNivelId(nivelNome As String) As Integer
        Dim niveis As New Niveis(m_sessao)
        Dim dadosNivel As New Niveis.stuNIVEL

        Using tabela = m_bancoDeDados.RetornaTabela("select id from niveis where descricao = '" & nivelNome.Replace("'", "''") & "'")

            If tabela.Rows.Count > 0 Then
                Return CInt(tabela.Rows(0).Item("id"))
            End If

        End Using

        dadosNivel.Descricao = nivelNome
        niveis.IncluirNivelDeAcesso(dadosNivel)

        Return niveis.RetornaID(nivelNome)
    End Function

    ''' <summary>
    ''' An empty name maps to a classification described as the translated "Desconhecida" in
    ''' parentheses, found or created. Any other name is matched exactly against descricao and
    ''' created if missing.
    ''' </summary>
    Private Function ProcessarClassificacaoId(classificacaoNome As String) As Integer
        Dim classificacoes As New Comum.Classificacoes(m_sessao)
        Dim dadosClassif As New Comum.Classificacoes.stuCLASSIF

        If classificacaoNome = String.Empty Then
            m_bancoDeDados.PreparaSelectComando("select id from classificacoes where descricao = @descricao")
            m_bancoDeDados.Insere_Parametro("@descricao", "(" + m_sessao.TraduzPalavra("Desconhecida") + ")", DBA.TiposCampos.Texto)
            Using tabela = m_bancoDeDados.RetornaSelectComando()

                If tabela.Rows.Count > 0 Then
                    Return CInt(tabela.Rows(0).Item("id"))
                End If

            End Using

            dadosClassif.Descricao = "(" + m_sessao.TraduzPalavra("Desconhecida") + ")"
            classificacoes.IncluirClassificacao(dadosClassif)

            Return classificacoes.RetornaID("(" + m_sessao.TraduzPalavra("Desconhecida") + ")")
        Else
            Using tabela = m_bancoDeDados.RetornaTabela("select id from classificacoes where descricao = '" & classificacaoNome.Replace("'", "''") & "'")

                If tabela.Rows.Count > 0 Then
                    Return CInt(tabela.Rows(0).Item("id"))
                End If

            End Using

            dadosClassif.Descricao = classificacaoNome
            classificacoes.IncluirClassificacao(dadosClassif)

            Return classificacoes.RetornaID(classificacaoNome)
        End If
    End Function

    ''' <summary>
    ''' Find-or-create by exact descricao in filtro1. An empty value also matches or creates a
    ''' record with an empty description.
    ''' </summary>
    Private Function ProcessarFiltro1(filtro1Nome As String) As Integer
        Dim filtro1 As New Comum.Filtro1(m_sessao)
        Dim dadoFiltro1 As New Comum.Filtro1.stuFILTRO1

        Using tabela = m_bancoDeDados.RetornaTabela("select id from filtro1 where descricao = '" & filtro1Nome.Replace("'", "''") & "'")

            If tabela.Rows.Count > 0 Then
                Return CInt(tabela.Rows(0).Item("id"))
            End If

        End Using

        dadoFiltro1.Descricao = filtro1Nome
        filtro1.IncluirFiltro1(dadoFiltro1)

        Return filtro1.RetornaID(filtro1Nome)
    End Function

    ''' <summary>
    ''' Same find-or-create pattern for filtro2 through Comum.Filtro2.
    ''' </summary>
    Private Function ProcessarFiltro2(filtro2Nome As String) As Integer
        Dim filtro2 As New Comum.Filtro2(m_sessao)
        Dim dadosFiltro2 As New Comum.Filtro2.stuFILTRO2

        Using tabela = m_bancoDeDados.RetornaTabela("select id from filtro2 where descricao = '" & filtro2Nome.Replace("'", "''") & "'")

            If tabela.Rows.Count > 0 Then
                Return CInt(tabela.Rows(0).Item("id"))
            End If

        End Using

        dadosFiltro2.Descricao = filtro2Nome
        filtro2.IncluirFiltro2(dadosFiltro2)

        Return filtro2.RetornaID(filtro2Nome)
    End Function

    ''' <summary>
    ''' Same find-or-create pattern for filtro3 through Comum.Filtro3.
    ''' </summary>
    Private Function ProcessarFiltro3(filtro3Nome As String) As Integer
        Dim filtro3 As New Comum.Filtro3(m_sessao)
        Dim dadosFiltro3 As New Comum.Filtro3.stuFILTRO3

        Using tabela = m_bancoDeDados.RetornaTabela("select id from filtro3 where descricao = '" & filtro3Nome.Replace("'", "''") & "'")

            If tabela.Rows.Count > 0 Then
                Return CInt(tabela.Rows(0).Item("id"))
            End If

        End Using

        dadosFiltro3.Descricao = filtro3Nome
        filtro3.IncluirFiltro3(dadosFiltro3)

        Return filtro3.RetornaID(filtro3Nome)
    End Function

    ''' <summary>
    ''' Same find-or-create pattern for filtro4 through Comum.Filtro4.
    ''' </summary>
    Private Function ProcessarFiltro4(filtro4Nome As String) As Integer
        Dim filtro4 As New Comum.Filtro4(m_sessao)
        Dim dadosFiltro4 As New Comum.Filtro4.stuFILTRO4

        Using tabela = m_bancoDeDados.RetornaTabela("select id from filtro4 where descricao = '" & filtro4Nome.Replace("'", "''") & "'")

            If tabela.Rows.Count > 0 Then
                Return CInt(tabela.Rows(0).Item("id"))
            End If

        End Using

        dadosFiltro4.Descricao = filtro4Nome
        filtro4.IncluirFiltro4(dadosFiltro4)

        Return filtro4.RetornaID(filtro4Nome)
    End Function

    ''' <summary>
    ''' Same find-or-create pattern for filtro5 through Comum.Filtro5. The returned ID comes from
    ''' RetornaID after the insert.
    ''' </summary>
    Private Function ProcessarFiltro5(filtro5Nome As String) As Integer
        Dim filtro5 As New Comum.Filtro5(m_sessao)
        Dim dadosFiltro5 As New Comum.Filtro5.stuFILTRO5

        Using tabela = m_bancoDeDados.RetornaTabela("select id from filtro5 where descricao = '" & filtro5Nome.Replace("'", "''") & "'")

            If tabela.Rows.Count > 0 Then
                Return CInt(tabela.Rows(0).Item("id"))
            End If

        End Using

        dadosFiltro5.Descricao = filtro5Nome
        filtro5.IncluirFiltro5(dadosFiltro5)

        Return filtro5.RetornaID(filtro5Nome)
    End Function

End Class
