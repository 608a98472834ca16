' Implements the offline-equipment operations (configuration, clock, punch records, people and
' fingerprint templates) for this device by sending JSON requests over HTTP. Every public method
' first loads the device record with CarregarConfiguracoes and then checks the session with
' ValidarSessao, logging in again when it is no longer valid. Only after those two steps does it
' call the request helpers, which build URLs with CriarUrlRequisicao and post with
' EnviarRequisicao. People, access rules and templates are kept in step by comparing the local
' lists with the objects already stored on the device. Most biometric and people methods catch
' errors into a stuRESPOSTA_OFFLINE, while the configuration, clock and record methods let
' exceptions reach the caller.
Imports System.Threading
Imports Newtonsoft.Json
Imports Newtonsoft.Json.Linq
Imports System.Net
Imports Galnelia.Comum.Equipamentos

Partial Public Class ControliD
    Implements IEquipamentoOffline, IEquipamentoComunicacaoUsb

#Region "Atributos"


#End Region

#Region "Funções públicas"


#Region "IEquipamentoOffline"

    ''' <summary>
    ''' Any failure in these steps is thrown to the caller, so a returned result always reports no
    ''' error.
    ''' </summary>
    Public Function EnviaConfiguracoes(dadosEquipamento As stuEQUIPAMENTO) As stuRESPOSTA_OFFLINE Implements IEquipamentoOffline.EnviaConfiguracoes

        ' Loading the device record must come before the session check, because the login and
        ' request URLs are built from the loaded settings.
        CarregarConfiguracoes(dadosEquipamento)

        If Not ValidarSessao() Then Login()

        EnviarConfiguracaoRede()

        ' The block model gets turnstile settings, and every other model gets relay settings
        ' instead; the remaining steps apply to both.
        If Modelo = ModeloControliD.iDBlock Then
            EnviarConfiguracaoCatraca()
        Else
            EnviarConfiguracaoReles()
        End If

        EnviarSenhaMaster()

        EnviarConfiguracaoModuloMifare()

        Return New stuRESPOSTA_OFFLINE() With {.ErroComunicacao = False, .MensagemErro = ""}

    End Function

    ''' <summary>
    ''' Reads the same settings groups that EnviaConfiguracoes writes, in the same order, and
    ''' returns them through the ByRef record.
    ''' </summary>
    Public Function RecebeConfiguracoes(ByRef dadosEquipamento As stuEQUIPAMENTO) As stuRESPOSTA_OFFLINE Implements IEquipamentoOffline.RecebeConfiguracoes

        CarregarConfiguracoes(dadosEquipamento)

        If Not ValidarSessao() Then Login()

        ReceberConfiguracaoRede()

        If Modelo = ModeloControliD.iDBlock Then
            ReceberConfiguracaoCatraca()
        Else
            ReceberConfiguracaoReles()
        End If

        ReceberConfiguracaoModuloMifare()

        ' Runs after all the reads, so the Config placed on the caller's record is converted from
        ' whatever m_configuracao holds once they have finished.
        dadosEquipamento.Config = ConverterConfiguracao(m_configuracao)

        Return New stuRESPOSTA_OFFLINE() With {.ErroComunicacao = False, .MensagemErro = ""}

    End Function

    ''' <summary>
    ''' Sends the clock through EnviarDataHora; the ByRef record is only read here.
    ''' </summary>
    Public Function EnviaDataHora(ByRef dadosEquipamento As stuEQUIPAMENTO) As stuRESPOSTA_OFFLINE Implements IEquipamentoOffline.EnviaDataHora

        CarregarConfiguracoes(dadosEquipamento)

        If Not ValidarSessao() Then Login()

        EnviarDataHora()

        Return New stuRESPOSTA_OFFLINE() With {.ErroComunicacao = False, .MensagemErro = ""}

    End Function

    ''' <summary>
    ''' The naoConectar flag is not consulted; the records read by ReceberRegistros are later
    ''' obtained through RetornaListaDadosOffline.
    ''' </summary>
    Public Function RecebeRegistrosOffline(dadosEquipamento As stuEQUIPAMENTO, Optional naoConectar As Boolean = False) As stuRESPOSTA_OFFLINE Implements IEquipamentoOffline.RecebeRegistrosOffline

        CarregarConfiguracoes(dadosEquipamento)

        If Not ValidarSessao() Then Login()

        ReceberRegistros()

        Return New stuRESPOSTA_OFFLINE() With {.ErroComunicacao = False, .MensagemErro = ""}

    End Function

    ''' <summary>
    ''' Only clears the list held in memory and sends nothing to the device.
    ''' </summary>
    Public Sub ApagaListaDadosOffline() Implements IEquipamentoOffline.ApagaListaDadosOffline

        m_registrosOffline.Clear()

    End Sub

    ''' <summary>
    ''' Returns the field's list itself, so a later ApagaListaDadosOffline also empties the list the
    ''' caller holds.
    ''' </summary>
    Public Function RetornaListaDadosOffline() As List(Of stuDADOSOFFLINE) Implements IEquipamentoOffline.RetornaListaDadosOffline

        Return m_registrosOffline

    End Function

    ''' <summary>
    ''' Makes the device's user list match the local people, using Pis as the key. For example, if
    ''' the device has Pis A and B and the local list has B and C, user A is deleted, B is altered
    ''' and C is included.
    ''' </summary>
    Public Function EnviarPessoas(
        dadosEquipamento As stuEQUIPAMENTO,
        somenteSemDigital As Boolean,
        ignorarBloqueados As Boolean,
        enviarInadimplentesBloqueado As Boolean
    ) As stuRESPOSTA_OFFLINE Implements IEquipamentoOffline.EnviarPessoas

        Dim retorno As New stuRESPOSTA_OFFLINE

        Try
            CarregarConfiguracoes(dadosEquipamento)

            If Not ValidarSessao() Then Login()

            Dim pessoas = BuscarPessoas(
                somenteSemDigital,
                ignorarBloqueados,
                enviarInadimplentesBloqueado,
                Nothing
            )

            ' Reads the users currently stored on the device so they can be compared with the
            ' local list.
            Dim usuarios = CarregarObjeto(Of User)("users")

            ' Each local person goes into exactly one of these two lists, depending on whether a
            ' device user has the same Pis.
            Dim pessoasIncluir = pessoas.FindAll(Function(x) Not usuarios.Exists(Function(u) u.Pis = x.Pis))
            Dim pessoasAlterar = pessoas.FindAll(Function(x) usuarios.Exists(Function(u) u.Pis = x.Pis))

            ' Device users whose Pis no longer appears locally are removed, by their device Id.
            Dim usersExcluir = usuarios.FindAll(Function(u) Not pessoas.Exists(Function(x) x.Pis = u.Pis))

            ' Deletion runs first, then alteration, then inclusion.
            ExcluirPessoas(usersExcluir.Select(Function(x) x.Id).ToList)
            AlterarPessoas(pessoasAlterar)
            IncluirPessoas(pessoasIncluir)

            ' Images, schedules and access rules are applied only to the included and altered
            ' people, never to the deleted users.
            pessoas = pessoasIncluir.Concat(pessoasAlterar).ToList

            ' Imagens
            DefinirImagemUsuarios(pessoas)

            EnviarHorarios()

            CriarRelacoesObjetosRegrasAcesso(pessoas, True)

        Catch ex As ControliDException
            ' Messages from ControliDException are returned as they are, while other exceptions
            ' are logged and replaced by a translated generic message.
            retorno.ErroComunicacao = True
            retorno.MensagemErro = ex.Message
        Catch ex As Exception
            GravaErro(m_sessao, ex)
            retorno.ErroComunicacao = True
            retorno.MensagemErro = m_sessao.TraduzPalavra("Falha ao enviar pessoas", False, False)
        End Try

        Return retorno
    End Function

#End Region

#Region "IEquipamentoBiometria"

    ''' <summary>
    ''' Removes the whole templates object from the device, which deletes every stored fingerprint.
    ''' </summary>
    Public Function ApagarTodasDigitais(dadosEquipamento As stuEQUIPAMENTO) As stuRESPOSTA_OFFLINE Implements IEquipamentoOffline.ApagarTodasDigitais
        Dim retorno As New stuRESPOSTA_OFFLINE

        Try
            CarregarConfiguracoes(dadosEquipamento)

            If Not ValidarSessao() Then Login()

            DestruirObjeto("templates")
        Catch ex As Exception
            GravaErro(m_sessao, ex)
            retorno.ErroComunicacao = True
            retorno.MensagemErro = m_sessao.TraduzPalavra("Falha ao excluir biometrias", False, False)
        End Try

        Return retorno

    End Function

    ''' <summary>
    ''' Deletes only the templates identified by the given codes.
    ''' </summary>
    Public Function ApagarDigitais(dadosEquipamento As stuEQUIPAMENTO, templatesCodigos() As String) As stuRESPOSTA_OFFLINE Implements IEquipamentoOffline.ApagarDigitais

        Dim retorno As New stuRESPOSTA_OFFLINE

        Try
            CarregarConfiguracoes(dadosEquipamento)

            If Not ValidarSessao() Then Login()

            ExcluirBiometrias(templatesCodigos.ToList())
        Catch ex As Exception
            GravaErro(m_sessao, ex)
            retorno.ErroComunicacao = True
            retorno.MensagemErro = m_sessao.TraduzPalavra("Falha ao excluir biometrias", False, False)
        End Try

        Return retorno

    End Function

    ''' <summary>
    ''' Replaces the device templates of the people in the table. Old templates are deleted first,
    ''' the people are recreated, and then the table's templates are uploaded in batches.
    ''' </summary>
    Public Function EnviarDigitais(dadosEquipamento As stuEQUIPAMENTO, tabelaBiometrias As DataTableListaDigitais) As stuRESPOSTA_OFFLINE Implements IEquipamentoOffline.EnviarDigitais
        Dim retorno As New stuRESPOSTA_OFFLINE

        Try

            CarregarConfiguracoes(dadosEquipamento)

            If Not ValidarSessao() Then Login()

            ' Excluir biometrias
            Dim templatesCodigosExcluir = New List(Of String)

            ' Every row is used to gather identifiers and deletion codes, including rows without a
            ' pessoa_id, which the upload loop below skips.
            Dim linhas = tabelaBiometrias.Rows.Cast(Of DataRow)

            Dim identificadores = (
                From x In linhas
                Select identificador = x.Item("n_identificador").ToString
            ).Distinct

            ' The codes chosen for deletion follow the device user id. With the Wiegand mask the
            ' user id is pessoa_id; otherwise both the identifiers and the template codes are
            ' sent.
            If m_usarMascaraWiegand Then
                templatesCodigosExcluir.AddRange(
                    From x In linhas
                    Select pessoaId = x.Item("pessoa_id").ToString
                )
            Else
                templatesCodigosExcluir.AddRange(identificadores)
                templatesCodigosExcluir.AddRange(
                    From x In linhas
                    Select templateCodigo = x.Item("template_codigo").ToString
                )
            End If

            ' Distinct keeps a code that appears in several rows from being sent more than once.
            ExcluirBiometrias(templatesCodigosExcluir.Distinct.ToList)


            ' Incluir pessoas
            Dim pessoas = BuscarPessoas(False, False, False, identificadores.ToList)

            ' Deletes these people by Matricula before including them again, so each one is
            ' recreated with current data.
            ExcluirPessoas(pessoas.Select(Function(x) x.Matricula).ToList)
            IncluirPessoas(pessoas)

            ' Imagens
            DefinirImagemUsuarios(pessoas)

            EnviarHorarios(pessoas)

            CriarRelacoesObjetosRegrasAcesso(pessoas, False)

            ' Incluir biometrias
            Dim ultimoId = ObterUltimoIdBiometriaEquipamento()
            ' Template ids continue from the highest id already on the device. For example, with a
            ' last id of 40 and three valid rows, the new ids are 41, 42 and 43.
            Dim templates = New List(Of DadosTemplate)

            ' Rows whose pessoa_id is DBNull get no template and do not use up an id.
            For Each linha As DataRow In tabelaBiometrias.Rows
                If linha.Item("pessoa_id") IsNot DBNull.Value Then
                    ultimoId += 1
                    templates.Add(New DadosTemplate() With {
                        .Id = ultimoId,
                        .FingerType = Convert.ToByte(linha.Item("panico")),
                        .UserId = If(m_usarMascaraWiegand, Convert.ToInt64(linha.Item("pessoa_id")), Convert.ToInt64(linha.Item("n_identificador"))),
                        .Template = BuscarTemplatePessoa(linha.Item("template_codigo").ToString())
                    })
                End If
            Next

            Dim total = 0
            ' Splits the templates into chunks of TAMANHO_LISTA_ENVIO, so each request carries
            ' only a limited number of them.
            Dim templatesDivididos = DividirLista(templates, TAMANHO_LISTA_ENVIO)

            For Each lista In templatesDivididos
                total += lista.Count
                ' The count grows by chunk size, but the total shown is the full row count, so the
                ' two can differ when rows were skipped.
                RaiseEvent Mensagem(m_sessao.TraduzPalavra("Enviando", False, False) & " " & total & " " & m_sessao.TraduzPalavra("de", False, False) & " " & tabelaBiometrias.Rows.Count)

                Dim url = CriarUrlRequisicao("create_objects.fcgi")
                ' Creates the chunk's templates, with a where filter that restricts the operation
                ' to the user ids present in the chunk.
                Dim retornoRequisicao = EnviarRequisicao(url,
                    New With {
                        .[object] = "templates",
                        .values = lista,
                        .where = New With {
                            .templates = New With {
                                .user_id = New Dictionary(Of String, List(Of Long)) From {{"IN", lista.Select(Function(x) x.UserId).ToList}}
                            }
                        }
                    }
                )

                ' Any status other than OK stops the remaining chunks and ends in the generic
                ' failure message.
                If retornoRequisicao.CodigoHttp <> HttpStatusCode.OK Then
                    Throw New Exception()
                End If
            Next

        Catch ex As ControliDException
            retorno.ErroComunicacao = True
            retorno.MensagemErro = ex.Message
        Catch ex As Exception
            GravaErro(m_sessao, ex)
            retorno.ErroComunicacao = True
            retorno.MensagemErro = m_sessao.TraduzPalavra("Falha ao enviar lista de biometrias", False, False)
        End Try

        Return retorno
    End Function


    ''' <summary>
    ''' Downloads the device templates of each person in the table and saves them in the local
    ''' database under that row's pessoa_id.
    ''' </summary>
    Public Function ReceberDigitais(dadosEquipamento As stuEQUIPAMENTO, tabelaBiometrias As DataTableListaDigitais, deveListarBiometrias As Boolean) As stuRESPOSTA_OFFLINE Implements IEquipamentoOffline.ReceberDigitais
        Dim retorno As New stuRESPOSTA_OFFLINE

        Try
            CarregarConfiguracoes(dadosEquipamento)

            If Not ValidarSessao() Then Login()

            ' Usuario is the id the device knows the person by. For example, a row with
            ' n_identificador 1234 and pessoa_id 57 maps to device user 57 with the Wiegand mask,
            ' and to 1234 without it.
            Dim identificadoresMatriculas = (
                 From x In tabelaBiometrias.Rows.Cast(Of DataRow)
                 Select New With {.Id = x.Item("n_identificador").ToString, .Matricula = x.Item("pessoa_id").ToString, .Usuario = If(m_usarMascaraWiegand, .Matricula, .Id)}
            )
            ' All the ids are requested in a single call, and the results are then filtered per
            ' row.
            Dim idUsuarios = identificadoresMatriculas.Select(Function(x) Convert.ToInt64(x.Usuario)).ToArray

            Dim templates = ReceberListaBiometrias(idUsuarios)

            Dim total = 0
            For Each identificadorMatricula In identificadoresMatriculas
                total += 1
                RaiseEvent Mensagem(m_sessao.TraduzPalavra("Recebendo", False, False) & " " & total & " " & m_sessao.TraduzPalavra("de", False, False) & " " & tabelaBiometrias.Rows.Count)

                ' Rows with a blank identifier still advance the progress count, but nothing is
                ' saved for them.
                If Not String.IsNullOrWhiteSpace(identificadorMatricula.Id) Then
                    Dim dadosDigital = templates.Where(Function(x) x.UserId = Convert.ToInt64(identificadorMatricula.Usuario)).ToList

                    ' Stored for the person the row's number identifies (its pessoa_id).
                    SalvarBiometrias(dadosDigital, Convert.ToInt32(identificadorMatricula.Matricula), dadosEquipamento.ID)
                End If
            Next
        Catch ex As Exception
            GravaErro(m_sessao, ex)
            retorno.ErroComunicacao = True
            retorno.MensagemErro = m_sessao.TraduzPalavra("Falha ao receber lista de biometrias", False, False)
        End Try

        Return retorno
    End Function

    ''' <summary>
    ''' Adds one table row for each template listed on the device, and labels each finger by its
    ''' position among the templates of the same user.
    ''' </summary>
    Public Function ReceberListaDigitais(dadosEquipamento As stuEQUIPAMENTO, tabelaBiometrias As DataTableListaDigitais) As stuRESPOSTA_OFFLINE Implements IEquipamentoOffline.ReceberListaDigitais
        Dim retorno As New stuRESPOSTA_OFFLINE

        Try
            CarregarConfiguracoes(dadosEquipamento)

            If Not ValidarSessao() Then Login()

            Dim templates = ListarBiometrias()

            Dim identificador = String.Empty
            Dim indice = 0
            Dim ultimoUserId As Int64
            ' Numbering relies on templates of one user coming one after another. For example,
            ' three consecutive templates of user 9 get A, B and C, and the next user starts again
            ' at A.
            For Each template In templates
                If template.UserId = ultimoUserId Then
                    indice += 1
                Else
                    indice = 0
                End If

                If template.UserId <> ultimoUserId Then
                    ' The identifier is looked up only when the user changes, so repeated
                    ' templates of the same user reuse the previous lookup.
                    identificador = If(m_usarMascaraWiegand, BuscarPessoaNumeroIdentificador(template.UserId), template.UserId.ToString)
                End If

                ' The description combines the identifier and the device template id, for example
                ' "1234 - 41".
                tabelaBiometrias.IncluirLinha(
                    identificador,
                    Chr(Asc("A") + indice),
                    False,
                    Convert.ToBoolean(template.FingerType),
                    $"{identificador} - {template.Id}",
                    ScannersDigitais.TiposBiometrias.ControliD
                )

                ultimoUserId = template.UserId
            Next
        Catch ex As Exception
            GravaErro(m_sessao, ex)
            retorno.ErroComunicacao = True
            retorno.MensagemErro = m_sessao.TraduzPalavra("Falha ao listar biometrias", False, False)
        End Try

        Return retorno
    End Function

    ''' <summary>
    ''' Makes sure the person exists on the device, starts remote enrollment and polls its state for
    ''' up to 60 seconds. It then accepts the capture only if the number of templates stored for
    ''' that person has grown.
    ''' </summary>
    Public Function CapturarBiometriaEquipamento(dadosEquipamento As stuEQUIPAMENTO, pessoaId As Integer) As stuRESPOSTA_OFFLINE Implements IEquipamentoOffline.CapturarBiometriaEquipamento
        Dim retorno As New stuRESPOSTA_OFFLINE
        Dim iniciouEnroll As Boolean

        ' These are the enrollment stages during which the sensor is still collecting readings.
        Dim estadosEnvio As New List(Of String)
        estadosEnvio.Add("ENROLL_FIRST_BIOMETRY_STATE")
        estadosEnvio.Add("ENROLL_SECOND_BIOMETRY_STATE")
        estadosEnvio.Add("ENROLL_THIRD_BIOMETRY_STATE")

        Try

            CarregarConfiguracoes(dadosEquipamento)

            If Not ValidarSessao() Then Login()

            Dim identificadorPessoa = BuscarPessoaNumeroIdentificador(pessoaId)

            ' Envia pessoa
            Dim pessoas = BuscarPessoas(False, False, False, New List(Of String) From {identificadorPessoa})
            ' If no person matches the identifier, this is the default value and the enrollment
            ' targets that id.
            Dim matriculaRegistro = pessoas.Select(Function(x) x.Matricula).FirstOrDefault

            Dim usuarios = CarregarObjeto(Of User)("users")
            ' The person is matched by comparing the device user Id with the Matricula, and only a
            ' missing person is created along with images, schedules and rules.
            Dim naoExistePessoa = usuarios.All(Function(u) u.Id <> matriculaRegistro)

            If naoExistePessoa Then
                IncluirPessoas(pessoas)
                DefinirImagemUsuarios(pessoas)
                EnviarHorarios(pessoas)
                CriarRelacoesObjetosRegrasAcesso(pessoas, False)
            End If

            ' captura um template para verificar se o sensor está operando
            ' porque caso esteja desconectado o modo de enroll não retorna erro no estado
            Dim templates = ReceberBiometria(matriculaRegistro)

            ' This count is the baseline used after enrollment to decide whether a new template
            ' was stored.
            Dim quantidadeExistente = templates.Count

            ' Envia comando de aquisição de biometria
            Dim url = CriarUrlRequisicao("remote_enroll.fcgi")
            ' Asks the device to save a biometric enrollment for the user, with no panic finger.
            Dim retornoRequisicao = EnviarRequisicao(url,
                                                      New With {
                                                          .type = "biometry",
                                                          .save = True,
                                                          .user_id = matriculaRegistro,
                                                          .panic_finger = 0
                                                      })

            If retornoRequisicao.CodigoHttp <> HttpStatusCode.OK Then
                Throw New Exception()
            End If


            ' Verifica os estados
            Dim inicio = DateTime.Now
            url = CriarUrlRequisicao("enroller_state.fcgi")

            ' Polls every 500 ms. The 60-second timeout is checked after the HTTP status, so a
            ' failing poll throws even when the time is already up.
            While True

                Thread.Sleep(500)

                Dim retornoEstado = EnviarRequisicao(url)

                If retornoEstado.CodigoHttp <> HttpStatusCode.OK Then
                    Throw New Exception()
                End If

                ' Leaving on timeout is not an error by itself, and the template count check below
                ' decides the result.
                Dim segundosDecorridos = DateTime.Now.Subtract(inicio).TotalSeconds
                If segundosDecorridos > 60 Then Exit While

                Dim jsonRetorno = CType(JsonConvert.DeserializeObject(retornoEstado.Conteudo), JObject)

                Dim biometriaState = jsonRetorno.GetValue("biometry_sate").Value(Of String)
                Dim ultimoErro = jsonRetorno.GetValue("last_enroll_error").Value(Of String)

                ' The first poll always sets the flag. After that, the loop continues while a
                ' collecting stage reports no error, and it ends once the enroller is back in
                ' NORMAL_STATE with no error.
                If estadosEnvio.Contains(biometriaState) AndAlso ultimoErro = "UNKNOWN" Then
                    iniciouEnroll = True
                ElseIf Not iniciouEnroll Then
                    iniciouEnroll = True
                Else
                    If jsonRetorno.GetValue("enroller_state").Value(Of String) = "NORMAL_STATE" AndAlso ultimoErro = "UNKNOWN" Then Exit While
                End If
            End While

            ' Aguarda para verificar se está no equipamento
            Thread.Sleep(2000)

            ' Reads the templates again after the 2-second pause, once the device has had time to
            ' store the new one.
            templates = ReceberBiometria(matriculaRegistro)

            ' For example, with 2 templates before and still 2 now, the enrollment is treated as
            ' failed.
            If templates.Count <= quantidadeExistente Then
                Throw New ControliDException(m_sessao.TraduzPalavra("Houve um erro ao manipular a biometria no equipamento. Verifique se o dedo foi posicionado corretamente ou se o leitor de biometrias está funcionando normalmente", False, False))
            End If

            SalvarBiometrias(templates, pessoaId, dadosEquipamento.ID)

        Catch ex As ControliDException
            retorno.ErroComunicacao = True
            retorno.MensagemErro = ex.Message
        Catch ex As Exception
            GravaErro(m_sessao, ex)
            retorno.ErroComunicacao = True
            retorno.MensagemErro = m_sessao.TraduzPalavra("Falha ao enviar comando para capturar biometria", False, False)
        End Try

        Return retorno
    End Function

    ''' <summary>
    ''' Captures a fingerprint from a desktop reader. It has no Try block, so request and parsing
    ''' errors reach the caller, while capture failures are returned in Falha.
    ''' </summary>
    Public Function CapturarBiometriaHamster(dadosEquipamento As stuEQUIPAMENTO) As ScannersDigitais.TemplateScanner Implements IEquipamentoBiometria.CapturarBiometriaHamster

        Dim scannerFutronic As New Futronic
        Dim idbioNet As New Idbio(m_sessao)

        Dim retornoScanner As New ScannersDigitais.TemplateScanner
        Dim imagemDigital As New Futronic.ImagemDigital

        Dim modeloHamster = m_sessao.LerConfig("ModeloHamsterControliD")
        ' A missing setting or the Fs80 model selects the Futronic path, which needs a device
        ' session because the template is extracted by the equipment.
        If String.IsNullOrEmpty(modeloHamster) OrElse Convert.ToInt32(modeloHamster) = ScannersDigitais.ModelosFutronic.Fs80 Then
            CarregarConfiguracoes(dadosEquipamento)

            If Not ValidarSessao() Then Login()

            If Not scannerFutronic.CapturarDigital(imagemDigital) Then
                retornoScanner.Falha = True
                retornoScanner.MensagemFalha = m_sessao.TraduzPalavra("Não foi possível capturar digital.", False, False)

                Return retornoScanner
            End If

            ' The image size goes in the query string so the device can read the raw bytes sent in
            ' the body.
            Dim url = CriarUrlRequisicao("template_extract.fcgi") & $"&width={imagemDigital.Imagem.Width}&height={imagemDigital.Imagem.Height}"

            Dim respostaRequisicao = EnviarRequisicao(url, GetBytes(imagemDigital.Imagem))

            If respostaRequisicao.CodigoHttp <> HttpStatusCode.OK Then Throw New Exception("Falha ao conectar com o equipamento")

            Dim retornoJson = CType(JsonConvert.DeserializeObject(respostaRequisicao.Conteudo), JObject)

            retornoScanner.Imagem = imagemDigital.Imagem
            retornoScanner.Qualidade = retornoJson.GetValue("quality").Value(Of Int32)
            retornoScanner.Template = Convert.FromBase64String(retornoJson.GetValue("template").Value(Of String))
        Else
            ' The other path captures and extracts locally through Idbio, with no device session.
            Dim imageString As String = String.Empty
            Dim varTemplate As Byte() = Nothing
            Dim tamanhoReal As UInteger = 0
            Dim tamanhoMaximo As UInteger = 0
            Dim qualidade As Integer = 0

            ' The remaining values are filled through the ByRef arguments, and a nonzero retorno
            ' means the capture failed.
            Dim captureResult = idbioNet.CapturarImagemETemplate(imageString, varTemplate,
                                                      tamanhoReal, tamanhoMaximo, qualidade)

            If captureResult.retorno <> 0 Then
                retornoScanner.Falha = True
                retornoScanner.MensagemFalha = m_sessao.TraduzPalavra("Não foi possível capturar digital.", False, False)

                Return retornoScanner
            End If

            retornoScanner.Imagem = idbioNet.ImageBufferToBitmap(captureResult.imageBuf, captureResult.largura, captureResult.altura)
            retornoScanner.Qualidade = qualidade
            retornoScanner.Template = Convert.FromBase64String(imageString)
        End If

        Return retornoScanner

    End Function

#End Region


#End Region

End Class
