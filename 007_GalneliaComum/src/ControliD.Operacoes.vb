Imports System.Drawing
Imports System.Net
Imports System.Net.Http
Imports System.Security.Cryptography
Imports Newtonsoft.Json
Imports Newtonsoft.Json.Linq
Imports Galnelia.Comum.ControliD

Partial Public Class ControliD
    Implements IEquipamentoOffline, IEquipamentoComunicacaoUsb

#Region "Subs e Functions"
    ''' <summary>
    ''' Asks only for access_logs with an id greater than m_configuracao.UltimoRegistroOffline, so
    ''' each call continues from the last saved cursor. Logs with a nonzero card value or user id
    ''' pass the filter, but only those with a nonzero user id become offline records. Example:
    ''' cursor 100, device returns 101 (user 0, card 5) and 102 (user 7). Both pass, the cursor
    ''' becomes 102, and only 102 is added.
    ''' </summary>
    Private Sub ReceberRegistros()
        ' A Long set to Nothing is 0. It is written to the config only when at least one log
        ' passed the filter, so this 0 is never saved.
        Dim ultimoIdRecebido As Long = Nothing

        Dim url As String = CriarUrlRequisicao("load_objects.fcgi")

        Dim param As New With {
            .[object] = "access_logs",
            .[where] = New With {
                .access_logs = New With {
                    .id = New Dictionary(Of String, Long) From {
                        {">", m_configuracao.UltimoRegistroOffline}
                    }
                }
            }
        }

        Dim resposta As RespostaRequisicao = EnviarRequisicao(url, param)

        If resposta.CodigoHttp <> HttpStatusCode.OK Then
            Throw New Exception("Falha ao obter registros")
        End If

        Dim jsonRegistros As JObject = JsonConvert.DeserializeObject(resposta.Conteudo)

        Dim registros As List(Of AccessLogs) = jsonRegistros.GetValue("access_logs").ToObject(Of List(Of AccessLogs))()

        ' The query is deferred, so the For Each and each Count call re-run the filter over
        ' registros. The results match because the list is not changed in between.
        Dim registrosAPI = From x As AccessLogs In registros
                           Where x.CardValue <> 0 OrElse x.UserId <> 0

        For Each registro As AccessLogs In registrosAPI
            ' The cursor takes the id of the last filtered log in the order the device returned
            ' them, not the largest id. It therefore relies on logs arriving in ascending id
            ' order.
            ultimoIdRecebido = registro.Id

            If registro.UserId <> 0 Then
                Dim _registroOffline As stuDADOSOFFLINE = ConverterAcessoParaRegistroOffline(registro)
                m_registrosOffline.Add(_registroOffline)
            End If
        Next

        ' Persists only when something new arrived. The cursor goes into m_configuracao, is
        ' reserialized into m_dadosEquipamento.Config and saved through Equipamentos.SalvaConfig.
        ' Then the batch file is written from m_registrosOffline, which this method only appends
        ' to, so the file receives whatever the list already held plus the new entries.
        If registrosAPI.Count > 0 Then
            m_configuracao.UltimoRegistroOffline = ultimoIdRecebido
            m_dadosEquipamento.Config = ConverterConfiguracao(m_configuracao)
            Dim _equipamento As New Equipamentos(m_sessao)
            _equipamento.SalvaConfig(m_dadosEquipamento.ID, m_dadosEquipamento.Config)
            GravarArquivoBatidas(m_registrosOffline)
        End If

        ' The message and the RegistroOffline event are raised even when no log passed the filter;
        ' the count is then 0.
        RaiseEvent Mensagem($"{registrosAPI.Count} {m_sessao.TraduzPalavra("registros recebidos", False, False)}")

        RaiseEvent RegistroOffline(m_dadosEquipamento)
    End Sub

    ''' <summary>
    ''' Removes the devices object whose id equals m_dadosEquipamento.ID, using a where filter
    ''' nested under the object name.
    ''' </summary>
    Private Sub DestruirDeviceServidor()
        Dim url As String = CriarUrlRequisicao("destroy_objects.fcgi")

        Dim filtroDevice As New Dictionary(Of String, Long)
        filtroDevice.Add("id", m_dadosEquipamento.ID)

        Dim req As New DestroyObjects(Of Dictionary(Of String, Dictionary(Of String, Long)))
        req.Objeto = "devices"
        req.Where = New Dictionary(Of String, Dictionary(Of String, Long)) From {
            {"devices", filtroDevice}
        }

        Dim resposta As RespostaRequisicao = EnviarRequisicao(url, req)

        If resposta.CodigoHttp <> HttpStatusCode.OK Then
            Throw New Exception("Falha ao excluir Device Servidor")
        End If

    End Sub

    ''' <summary>
    ''' Registers this equipment's ID as online_client.server_id, with extract_template "0". Both
    ''' values are sent as strings.
    ''' </summary>
    Private Sub DefinirClienteOnline()
        Dim url As String = CriarUrlRequisicao("set_configuration.fcgi")

        Dim img As New With {
            .online_client = New With {
                .server_id = m_dadosEquipamento.ID.ToString(),
                .extract_template = "0"
            }
        }

        Dim resposta As RespostaRequisicao = EnviarRequisicao(url, img)

        If resposta.CodigoHttp <> HttpStatusCode.OK Then
            Throw New Exception("Falha ao definir cliente online")
        End If
    End Sub

    ''' <summary>
    ''' Writes the general section: online becomes "1" or "0", and LocalIdentification is converted
    ''' to Int16 and then to text, so the device always receives numeric strings.
    ''' </summary>
    Private Sub ConfigurarEstadoComunicacao(ByVal online As Boolean)
        Dim url = CriarUrlRequisicao("set_configuration.fcgi")

        Dim config As New With {
            .general = New With {
                .online = If(online, "1", "0"),
                .local_identification = Convert.ToInt16(m_configuracao.LocalIdentification).ToString()
            }
        }

        Dim resposta = EnviarRequisicao(url, config)

        If resposta.CodigoHttp <> HttpStatusCode.OK Then
            Throw New Exception("Falha ao configurar o estado de comunicação do equipamento")
        End If
    End Sub

    ''' <summary>
    ''' Executes one open_collector action with empty parameters; a non-OK reply throws.
    ''' </summary>
    Public Sub LiberarUrna()
        Dim url As String = CriarUrlRequisicao("execute_actions.fcgi")

        Dim req As New With {
            .actions = New List(Of AcaoEquipamento) From {
            New AcaoEquipamento() With {
                .action = "open_collector",
                .parameters = ""
                }
            }
        }

        Dim resposta As RespostaRequisicao = EnviarRequisicao(url, req)

        If resposta.CodigoHttp <> HttpStatusCode.OK Then
            Throw New Exception("Ocorreu um erro ao liberar a urna")
        End If
    End Sub

    ''' <summary>
    ''' The action name comes from RetornarActionLiberarAcesso and its parameters from
    ''' RetornarActionParametersLiberarAcesso, fed with respostaOnline.Liberacao and 1.
    ''' </summary>
    Public Sub LiberarAcessoUnico(respostaOnline As stuRESPOSTA_ONLINE)
        Dim url As String = CriarUrlRequisicao("execute_actions.fcgi")

        Dim req As New With {
            .actions = New List(Of AcaoEquipamento) From {
            New AcaoEquipamento() With {
                .action = RetornarActionLiberarAcesso(),
                .parameters = RetornarActionParametersLiberarAcesso(respostaOnline.Liberacao, 1)
                }
            }
        }

        Dim resposta As RespostaRequisicao = EnviarRequisicao(url, req)

        If resposta.CodigoHttp <> HttpStatusCode.OK Then
            Throw New Exception("Ocorreu um erro ao liberar acesso único")
        End If
    End Sub

    ''' <summary>
    ''' Forces operation_mode to AMBOS_LADOS_LIBERADOS whatever m_configuracao.ControleGiroBraco
    ''' holds, and resets anti_passback and daily_reset to "0". m_configuracao is not changed, so a
    ''' later EnviarConfiguracaoCatraca sends the configured mode again.
    ''' </summary>
    Public Sub LiberarAcessoContinuo()
        Dim url As String = CriarUrlRequisicao("set_configuration.fcgi")

        Dim req As New With {
            .catra = New With {
                .anti_passback = "0",
                .daily_reset = "0",
                .gateway = If(m_configuracao.SentidoGiroBraco = DadosAcesso.SentidoGiroBracoCatraca.AntiHorario, SENTIDO_ANTI_HORARIO, SENTIDO_HORARIO),
                .operation_mode = AMBOS_LADOS_LIBERADOS
            }
        }

        Dim resposta As RespostaRequisicao = EnviarRequisicao(url, req)

        If resposta.CodigoHttp <> HttpStatusCode.OK Then
            Throw New Exception("Ocorreu um erro ao liberar acesso contínuo")
        End If
    End Sub

    Public Sub EnviarConfiguracaoCatraca()
        Dim url As String = CriarUrlRequisicao("set_configuration.fcgi")

        ' If ControleGiroBraco matches none of the four cases, gate stays empty and an empty
        ' operation_mode is sent.
        Dim gate As String = String.Empty

        Select Case m_configuracao.ControleGiroBraco
            Case DadosAcesso.ControleGiroBracoCatraca.EntradaLiberada
                gate = ENTRADA_LIBERADA
            Case DadosAcesso.ControleGiroBracoCatraca.SaidaLiberada
                gate = SAIDA_LIBERADA
            Case DadosAcesso.ControleGiroBracoCatraca.AmbosLadosControlados
                gate = AMBOS_LADOS_CONTROLADOS
            Case DadosAcesso.ControleGiroBracoCatraca.AmbosLadosLiberados
                gate = AMBOS_LADOS_LIBERADOS
        End Select

        ' gateway maps AntiHorario to SENTIDO_ANTI_HORARIO and any other value to SENTIDO_HORARIO,
        ' the same rule LiberarAcessoContinuo uses.
        Dim req As New With {
            .catra = New With {
                .anti_passback = "0",
                .daily_reset = "0",
                .gateway = If(m_configuracao.SentidoGiroBraco = DadosAcesso.SentidoGiroBracoCatraca.AntiHorario, SENTIDO_ANTI_HORARIO, SENTIDO_HORARIO),
                .operation_mode = gate
            }
        }

        Dim resposta As RespostaRequisicao = EnviarRequisicao(url, req)

        If resposta.CodigoHttp <> HttpStatusCode.OK Then
            Throw New Exception("Falha ao enviar configurações de catraca")
        End If
    End Sub

    ''' <summary>
    ''' Reads back the same four catra keys that EnviarConfiguracaoCatraca writes, and maps them
    ''' into m_configuracao.
    ''' </summary>
    Private Sub ReceberConfiguracaoCatraca()
        Dim url As String = CriarUrlRequisicao("get_configuration.fcgi")

        Dim itens As New List(Of String) From {
            "anti_passback",
            "daily_reset",
            "gateway",
            "operation_mode"
        }

        Dim resposta As RespostaRequisicao = EnviarRequisicao(url, New With {
                                                                  .catra = itens
                                                              })

        If resposta.CodigoHttp <> HttpStatusCode.OK Then
            Throw New Exception("Falha ao receber configurações")
        End If

        Dim jsonConteudo As JObject = JsonConvert.DeserializeObject(resposta.Conteudo)

        ' Mirrors the send side. Only SENTIDO_HORARIO maps to Horario and any other text maps to
        ' AntiHorario, so both directions round-trip for the two constants.
        If jsonConteudo.GetValue("catra")("gateway").ToString() = SENTIDO_HORARIO Then
            m_configuracao.SentidoGiroBraco = DadosAcesso.SentidoGiroBracoCatraca.Horario
        Else
            m_configuracao.SentidoGiroBraco = DadosAcesso.SentidoGiroBracoCatraca.AntiHorario
        End If

        ' An operation_mode matching none of the four constants leaves ControleGiroBraco
        ' unchanged.
        Select Case jsonConteudo.GetValue("catra")("operation_mode").ToString()
            Case AMBOS_LADOS_CONTROLADOS
                m_configuracao.ControleGiroBraco = DadosAcesso.ControleGiroBracoCatraca.AmbosLadosControlados
            Case ENTRADA_LIBERADA
                m_configuracao.ControleGiroBraco = DadosAcesso.ControleGiroBracoCatraca.EntradaLiberada
            Case SAIDA_LIBERADA
                m_configuracao.ControleGiroBraco = DadosAcesso.ControleGiroBracoCatraca.SaidaLiberada
            Case AMBOS_LADOS_LIBERADOS
                m_configuracao.ControleGiroBraco = DadosAcesso.ControleGiroBracoCatraca.AmbosLadosLiberados
        End Select
    End Sub

    ''' <summary>
    ''' Sends ip, netmask and gateway exactly as stored in m_configuracao; nothing is checked here
    ''' before sending.
    ''' </summary>
    Private Sub EnviarConfiguracaoRede()
        Dim url As String = CriarUrlRequisicao("set_system_network.fcgi")

        Dim req As New With {
            .ip = m_configuracao.IpEquipamento,
            .netmask = m_configuracao.MascaraRede,
            .gateway = m_configuracao.Gateway
        }

        Dim resposta As RespostaRequisicao = EnviarRequisicao(url, req)

        If resposta.CodigoHttp <> HttpStatusCode.OK Then
            Throw New Exception("Falha ao enviar configurações de rede")
        End If
    End Sub

    ''' <summary>
    ''' Sends no body. The three network values are read from the network section of
    ''' system_information and overwrite m_configuracao.
    ''' </summary>
    Private Sub ReceberConfiguracaoRede()
        Dim url As String = CriarUrlRequisicao("system_information.fcgi")

        Dim resposta As RespostaRequisicao = EnviarRequisicao(url)

        If resposta.CodigoHttp <> HttpStatusCode.OK Then
            Throw New Exception("Falha ao obter configurações de rede do equipamento")
        End If

        Dim jsonConteudo As JObject = JsonConvert.DeserializeObject(resposta.Conteudo)

        m_configuracao.IpEquipamento = jsonConteudo.GetValue("network")("ip").Value(Of String)
        m_configuracao.MascaraRede = jsonConteudo.GetValue("network")("netmask").Value(Of String)
        m_configuracao.Gateway = jsonConteudo.GetValue("network")("gateway").Value(Of String)
    End Sub

    ''' <summary>
    ''' There are two relay layouts. For the first two models tested, relay settings live in the
    ''' sec_boxs object and only reader 0 is sent. Other models use relayN keys in the general
    ''' section. Timeouts are multiplied by 1000, so a ReleTimeout of 3 goes out as 3000.
    ''' ReceberConfiguracaoReles divides back.
    ''' </summary>
    Private Sub EnviarConfiguracaoReles()
        Dim url As String
        Dim req As Object

        If Modelo = ModeloControliD.iDFlex OrElse
           Modelo = ModeloControliD.iDAccessPro Then

            url = CriarUrlRequisicao("modify_objects.fcgi")

            req = New With {
                .[object] = "sec_boxs",
                .values = New With {
                    .enabled = Convert.ToInt32(m_configuracao.Leitoras(0).Offline.ReleAtivada),
                    .relay_timeout = m_configuracao.Leitoras(0).Offline.ReleTimeout * 1000
                }
            }

        Else

            url = CriarUrlRequisicao("set_configuration.fcgi")

            ' Requires at least two entries in m_configuracao.Leitoras; relay N is taken from
            ' Leitoras(N-1).
            Dim rele As New Dictionary(Of String, String) From {
            {"relay1_enabled", Convert.ToInt32(m_configuracao.Leitoras(0).Offline.ReleAtivada).ToString()},
            {"relay2_enabled", Convert.ToInt32(m_configuracao.Leitoras(1).Offline.ReleAtivada).ToString()},
            {"relay1_timeout", (m_configuracao.Leitoras(0).Offline.ReleTimeout * 1000).ToString()},
            {"relay2_timeout", (m_configuracao.Leitoras(1).Offline.ReleTimeout * 1000).ToString()}
            }

            ' For this model, relays 3 and 4 are added from Leitoras(2) and Leitoras(3), so four
            ' entries must exist.
            If Modelo = ModeloControliD.iDBox Then
                rele.Add("relay3_enabled", Convert.ToInt32(m_configuracao.Leitoras(2).Offline.ReleAtivada).ToString())
                rele.Add("relay4_enabled", Convert.ToInt32(m_configuracao.Leitoras(3).Offline.ReleAtivada).ToString())

                rele.Add("relay3_timeout", (m_configuracao.Leitoras(2).Offline.ReleTimeout * 1000).ToString())
                rele.Add("relay4_timeout", (m_configuracao.Leitoras(3).Offline.ReleTimeout * 1000).ToString())
            End If

            req = New Dictionary(Of String, Dictionary(Of String, String)) From {
                {"general", rele}
            }
        End If

        Dim resposta As RespostaRequisicao = EnviarRequisicao(url, req)

        If resposta.CodigoHttp <> HttpStatusCode.OK Then
            Throw New Exception("Falha ao enviar configurações de relé")
        End If
    End Sub

    ''' <summary>
    ''' Mirror of EnviarConfiguracaoReles. It chooses the same model branches and reads back the
    ''' keys that method writes.
    ''' </summary>
    Private Sub ReceberConfiguracaoReles()
        Dim url As String
        Dim req As Object
        Dim jsonConteudo As JObject

        If Modelo = ModeloControliD.iDFlex OrElse
           Modelo = ModeloControliD.iDAccessPro Then

            url = CriarUrlRequisicao("load_objects.fcgi")

            req = New With {
                .[object] = "sec_boxs"
            }

            Dim resposta As RespostaRequisicao = EnviarRequisicao(url, req)

            If resposta.CodigoHttp <> HttpStatusCode.OK Then
                Throw New Exception("Falha ao receber configurações")
            End If

            jsonConteudo = JsonConvert.DeserializeObject(resposta.Conteudo)

            ' Only the first sec_boxs entry is read. enabled goes through Int16 and then Boolean,
            ' so 0 gives False and any other number gives True.
            m_configuracao.Leitoras(0).Offline.ReleAtivada = Convert.ToBoolean(Convert.ToInt16(jsonConteudo.GetValue("sec_boxs")(0)("enabled")))
            ' In VB, / on integers yields a Double, and Convert.ToInt32 rounds half to even. So
            ' 2500 gives 2, 3500 gives 4, and 3400 gives 3, not the exact value sent.
            m_configuracao.Leitoras(0).Offline.ReleTimeout = Convert.ToInt32((jsonConteudo.GetValue("sec_boxs")(0)("relay_timeout").Value(Of Integer) / 1000))

        Else
            url = CriarUrlRequisicao("get_configuration.fcgi")

            Dim itens As New List(Of String) From {
                "relay1_enabled",
                "relay2_enabled",
                "relay1_timeout",
                "relay2_timeout"
            }

            If Modelo = ModeloControliD.iDBox Then
                itens.Add("relay3_enabled")
                itens.Add("relay4_enabled")
                itens.Add("relay3_timeout")
                itens.Add("relay4_timeout")
            End If

            Dim resposta As RespostaRequisicao = EnviarRequisicao(url, New With {
                                                                      .general = itens
                                                                  })

            If resposta.CodigoHttp <> HttpStatusCode.OK Then
                Throw New Exception("Falha ao receber configurações")
            End If

            jsonConteudo = JsonConvert.DeserializeObject(resposta.Conteudo)

            ' relay1_enabled is read as text, then parsed to Int16 and Boolean, so "0" gives False
            ' and "1" gives True. A non-numeric value throws.
            m_configuracao.Leitoras(0).Offline.ReleAtivada = Convert.ToBoolean(Convert.ToInt16(jsonConteudo.GetValue("general")("relay1_enabled").Value(Of String)))
            m_configuracao.Leitoras(0).Offline.ReleTimeout = Convert.ToInt32((jsonConteudo.GetValue("general")("relay1_timeout").Value(Of Integer) / 1000))

            m_configuracao.Leitoras(1).Offline.ReleAtivada = Convert.ToBoolean(Convert.ToInt16(jsonConteudo.GetValue("general")("relay2_enabled").Value(Of String)))
            m_configuracao.Leitoras(1).Offline.ReleTimeout = Convert.ToInt32((jsonConteudo.GetValue("general")("relay2_timeout").Value(Of Integer) / 1000))

            If Modelo = ModeloControliD.iDBox Then
                m_configuracao.Leitoras(2).Offline.ReleAtivada = Convert.ToBoolean(Convert.ToInt16(jsonConteudo.GetValue("general")("relay3_enabled").Value(Of String)))
                m_configuracao.Leitoras(2).Offline.ReleTimeout = Convert.ToInt32((jsonConteudo.GetValue("general")("relay3_timeout").Value(Of Integer) / 1000))

                m_configuracao.Leitoras(3).Offline.ReleAtivada = Convert.ToBoolean(Convert.ToInt16(jsonConteudo.GetValue("general")("relay4_enabled").Value(Of String)))
                m_configuracao.Leitoras(3).Offline.ReleTimeout = Convert.ToInt32((jsonConteudo.GetValue("general")("relay4_timeout").Value(Of Integer) / 1000))
            End If
        End If
    End Sub

    ''' <summary>
    ''' Sends every id in one request. DefinirImagemUsuarios splits its list before calling.
    ''' </summary>
    Private Sub ExcluirImagemUsuarios(lista As List(Of Long))
        Dim url As String = CriarUrlRequisicao("user_destroy_image.fcgi")

        Dim resposta As RespostaRequisicao = EnviarRequisicao(url, New With {
            .user_ids = lista.ToArray()
        })

        If resposta.CodigoHttp <> HttpStatusCode.OK Then
            Throw New Exception("Falha ao excluir imagens")
        End If
    End Sub

    ''' <summary>
    ''' Photos are looked up by Pessoa.Id, but the device user is identified by Matricula. A person
    ''' without a photo has their device image deleted rather than skipped.
    ''' </summary>
    Private Sub DefinirImagemUsuarios(pessoas As List(Of Pessoa))
        Dim url As String = CriarUrlRequisicao("user_set_image_list.fcgi")

        ' A stack sends photos in reverse order of pessoas. Order does not matter, but Push is
        ' also how a photo that overflowed a batch is returned.
        Dim imagensPessoas As New Stack(Of UserImages)
        Dim listaPessoasSemImagem As New List(Of Long)

        For Each pessoaAtual In pessoas
            Dim imagemPessoa = BuscarImagemPessoa(pessoaAtual.Id)

            If imagemPessoa Is Nothing Then
                listaPessoasSemImagem.Add(pessoaAtual.Matricula)
                Continue For
            End If

            imagensPessoas.Push(New UserImages() With {
                                    .UserId = pessoaAtual.Matricula,
                                    .Image = ObterBase64Imagem(imagemPessoa)
                })
        Next

        'Exclui imagens das pessoas que não possuem imagem
        Dim listaPessoasSemImagemDividida = modPUBLICO.DividirLista(listaPessoasSemImagem, TAMANHO_LISTA_ENVIO)

        ' Deletions run, batched, before any upload. A failure here throws before any image is
        ' sent.
        For Each listaAtual In listaPessoasSemImagemDividida
            ExcluirImagemUsuarios(listaAtual)
        Next

        Dim pessoasImagensLista As New List(Of UserImages)

        ' Each Pop reserializes the whole batch to measure it. Example: photos A and B together
        ' reach the limit. The batch holds A, B is added and the check fails, so B is pushed back,
        ' [A] is sent and cleared, and the next Pop takes B again.
        While imagensPessoas.Any()
            Dim _imagem As UserImages = imagensPessoas.Pop

            pessoasImagensLista.Add(_imagem)

            ' Each request body is kept under 2097152 characters (2 MiB) of serialized JSON. The
            ' image that crosses the limit is put back and goes into the next batch, unless it is
            ' alone in the batch, in which case it is sent on its own.
            If pessoasImagensLista.Count > 1 AndAlso JsonConvert.SerializeObject(pessoasImagensLista).Length >= 2097152 Then
                pessoasImagensLista.Remove(_imagem)
                imagensPessoas.Push(_imagem)

                Dim respostaLote As RespostaRequisicao = EnviarRequisicao(url, New With {
                .user_images = pessoasImagensLista
            })

                If respostaLote.CodigoHttp <> HttpStatusCode.OK Then
                    Throw New Exception("Falha ao definir imagens")
                End If

                pessoasImagensLista.Clear()
            End If
        End While

        ' Sends the remaining batch even when it is empty, for example when no person had a photo.
        Dim resposta As RespostaRequisicao = EnviarRequisicao(url, New With {
            .user_images = pessoasImagensLista
        })

        If resposta.CodigoHttp <> HttpStatusCode.OK Then
            Throw New Exception("Falha ao definir imagens")
        End If
    End Sub

    ''' <summary>
    ''' The device computes the hash. The plain password goes in the request body, and the reply is
    ''' deserialized into a new UserHashPassword.
    ''' </summary>
    Private Function GerarHashSenha(senha As String) As UserHashPassword
        Dim url = CriarUrlRequisicao("user_hash_password.fcgi")
        Dim userHash As New UserHashPassword With {.Password = senha}
        Dim resposta = EnviarRequisicao(url, userHash)

        If resposta.CodigoHttp <> HttpStatusCode.OK Then
            Throw New Exception("Falha ao gerar hash de senha")
        End If

        Return JsonConvert.DeserializeObject(Of UserHashPassword)(resposta.Conteudo)
    End Function

    ''' <summary>
    ''' Full replacement. Every time_zones and time_spans object is destroyed, then all system
    ''' schedules are recreated. Zones are created before spans because spans refer to zones through
    ''' TimeZoneId.
    ''' </summary>
    Private Sub EnviarHorarios()
        Dim listaHorarios = BuscarHorariosSistema()
        Dim listaHorariosPeriodos = BuscarHorariosPeriodosSistema()

        ' The count in the message covers only listaHorarios, not the periods.
        RaiseEvent Mensagem(m_sessao.TraduzPalavra("Enviando", False, False) & " " & listaHorarios.Count & " " & m_sessao.TraduzPalavra("horários", False, False).ToLower & "...")

        DestruirObjeto("time_zones")
        DestruirObjeto("time_spans")

        CriarObjeto(listaHorarios, "time_zones")
        CriarObjeto(listaHorariosPeriodos, "time_spans")
    End Sub

    ''' <summary>
    ''' Incremental send. Only schedules used by the given people, and not already on the device by
    ''' Id, are created; existing ones are never updated. Example: HorarioId values 1, 1 and 3 give
    ''' {1, 3}. If zone 1 already exists, only zone 3 and its missing spans are created.
    ''' </summary>
    Private Sub EnviarHorarios(pessoas As List(Of Pessoa))
        Dim idHorariosPessoas = pessoas.Select(Function(y) y.HorarioId).Distinct()

        Dim listaHorarios = BuscarHorariosSistema().Where(
            Function(x)
                Return idHorariosPessoas.Contains(x.Id)
            End Function).ToList()

        Dim listaHorariosPeriodos = BuscarHorariosPeriodosSistema().Where(
            Function(x)
                Return idHorariosPessoas.Contains(x.TimeZoneId)
            End Function).ToList()

        ' Both id sequences are lazy Select projections over loaded lists, so each Contains call
        ' walks the projection again.
        Dim idHorariosCadastrados = CarregarObjeto(Of TimeZones)("time_zones").Select(Function(y) y.Id)
        Dim idHorariosPeriodosCadastrados = CarregarObjeto(Of TimeSpans)("time_spans").Select(Function(y) y.Id)

        Dim listaHorariosCriar = listaHorarios.FindAll(Function(y) Not idHorariosCadastrados.Contains(y.Id))
        Dim listaHorariosPeriodosCriar = listaHorariosPeriodos.FindAll(Function(y) Not idHorariosPeriodosCadastrados.Contains(y.Id))

        CriarObjeto(listaHorariosCriar, "time_zones")
        CriarObjeto(listaHorariosPeriodosCriar, "time_spans")
    End Sub

    ''' <summary>
    ''' Loads the whole object table with no filter, then converts the array found under the key
    ''' named nomeObjeto into a List(Of T).
    ''' </summary>
    Private Function CarregarObjeto(Of T)(nomeObjeto As String) As List(Of T)
        Dim url As String = CriarUrlRequisicao("load_objects.fcgi")

        Dim req As New LoadObjects(Of T)
        req.Objeto = nomeObjeto

        Dim resposta As RespostaRequisicao = EnviarRequisicao(url, req)

        If resposta.CodigoHttp <> HttpStatusCode.OK Then
            Throw New Exception("Falha ao obter dados do equipamento")
        End If

        Dim jsonConteudo As JObject = JsonConvert.DeserializeObject(resposta.Conteudo)

        Return jsonConteudo.GetValue(nomeObjeto).ToObject(Of List(Of T))()
    End Function

    ''' <summary>
    ''' Only the object name is set, with no filter added here; EnviarHorarios uses this to clear
    ''' whole tables.
    ''' </summary>
    Private Sub DestruirObjeto(nomeObjeto As String)
        Dim url = CriarUrlRequisicao("destroy_objects.fcgi")

        Dim req = New DestroyObjects(Of Dictionary(Of String, Dictionary(Of String, Long())))
        req.Objeto = nomeObjeto

        Dim resposta = EnviarRequisicao(url, req)

        If resposta.CodigoHttp <> HttpStatusCode.OK Then
            Throw New Exception("Falha ao excluir objeto")
        End If
    End Sub

    ''' <summary>
    ''' Deletes in batches of TAMANHO_LISTA_ENVIO ids, one request each, filtering on the field
    ''' named by condicao ("id" by default). If a batch fails, the earlier batches stay deleted.
    ''' </summary>
    Private Sub DestruirObjeto(nomeObjeto As String, lista As List(Of Long), Optional condicao As String = "id")
        Dim url = CriarUrlRequisicao("destroy_objects.fcgi")

        Dim listasCompletas As List(Of List(Of Long)) = modPUBLICO.DividirLista(lista, TAMANHO_LISTA_ENVIO)

        For Each listaAtual In listasCompletas
            lista = listaAtual

            Dim req = New DestroyObjects(Of Dictionary(Of String, Dictionary(Of String, Long())))
            req.Objeto = nomeObjeto
            req.Where.Add(nomeObjeto, New Dictionary(Of String, Long()) From {
                {condicao, lista.ToArray()}
            })

            Dim resposta As RespostaRequisicao = EnviarRequisicao(url, req)

            If resposta.CodigoHttp <> HttpStatusCode.OK Then
                Throw New Exception("Falha ao excluir objeto")
            End If
        Next
    End Sub

    ''' <summary>
    ''' Creates in batches of TAMANHO_LISTA_ENVIO, one request each. The first failing batch throws
    ''' and leaves the earlier batches created, so a retry can duplicate them unless the caller
    ''' filters, as EnviarHorarios(pessoas) does.
    ''' </summary>
    Private Sub CriarObjeto(Of T)(lista As List(Of T), nomeObjeto As String)
        Dim url = CriarUrlRequisicao("create_objects.fcgi")

        Dim listasCompletas As List(Of List(Of T)) = modPUBLICO.DividirLista(lista, TAMANHO_LISTA_ENVIO)

        For Each listaAtual In listasCompletas
            Dim req = New CreateObjects
            req.Objeto = nomeObjeto

            For Each item In listaAtual
                req.Values.Add(item)
            Next

            Dim resposta As RespostaRequisicao = EnviarRequisicao(url, req)

            If resposta.CodigoHttp <> HttpStatusCode.OK Then
                Throw New Exception("Falha ao criar objeto")
            End If
        Next
    End Sub

#End Region

End Class
