' Keeps the card-reader settings and the device's users, access rules, cards and fingerprint
' templates in step with the local data by calling the device's HTTP object endpoints (create,
' modify, destroy and load). Every helper builds a request body, sends it with EnviarRequisicao
' and turns any status other than OK into an exception, so a batch stops at its first failure and
' earlier batches stay applied. Large lists are split with DividirLista into chunks of
' TAMANHO_LISTA_ENVIO, and each chunk is one request. Reader settings round-trip through a
' comma-separated string written by Leitora.ToString and read back by Leitora.Carregar.
Imports System
Imports Galnelia.Comum.Helper
Imports System.Net
Imports System.Text
Imports Newtonsoft.Json
Imports Newtonsoft.Json.Linq
Imports System.Web
Imports Galnelia.Traducao

Partial Public Class ControliD
    Implements IEquipamentoOffline, IEquipamentoComunicacaoUsb

    ''' <summary>
    ''' Settings for one reader, stored as a flat comma-separated string so they fit in a single
    ''' text value.
    ''' </summary>
    Public Class Leitora
        Public Property ModoMifare As ModoMifare
        Public Property EquipamentoId As Integer
        Public Property Offline() As ComportamentoOffline = New ComportamentoOffline()
        Public Property Online() As ComportamentoOnline = New ComportamentoOnline()

        Public Sub New()
            ' Fills the list with NUMERO_ACIONAMENTOS_LEITORA default entries so that Carregar and
            ' ToString can index into it without adding items first.
            Online.Acionamentos = New List(Of Acionamento)(NUMERO_ACIONAMENTOS_LEITORA)
            For i As Integer = 1 To NUMERO_ACIONAMENTOS_LEITORA
                Online.Acionamentos.Add(New Acionamento())
            Next
        End Sub

        ''' <summary>
        ''' Writes five header values and then two flags for each of the first four actuations, with
        ''' booleans as 1 or 0. For example, ModoMifare 1, id 7, relay on, timeout 3, Sentido 0 and
        ''' all flags off gives "1,7,1,3,0,0,0,0,0,0,0,0,0", which is 13 values.
        ''' </summary>
        Public Overloads Overrides Function ToString() As String
            Dim str As New StringBuilder

            str.AppendLine(CInt(Me.ModoMifare).ToString())
            str.AppendLine(Me.EquipamentoId.ToString())
            str.AppendLine(If(Me.Offline.ReleAtivada, 1, 0).ToString())
            str.AppendLine(Me.Offline.ReleTimeout.ToString())
            str.AppendLine(CInt(Me.Online.Sentido).ToString())

            For i As Integer = 0 To 3
                str.AppendLine(If(Me.Online.Acionamentos(i).LiberadoAtivado, 1, 0).ToString())
                str.AppendLine(If(Me.Online.Acionamentos(i).NegadoAtivado, 1, 0).ToString())
            Next

            ' AppendLine ends every value with a newline, including the last one. Replacing the
            ' newlines leaves a trailing comma, which Remove then cuts off.
            Dim resultado = str.ToString().Replace(Environment.NewLine, ",")
            Return resultado.Remove(resultado.LastIndexOf(","c))
        End Function

        ''' <summary>
        ''' Reverses ToString. The first five values are required. The actuation flags are read in
        ''' pairs from index 5, and a string that holds fewer pairs leaves the remaining actuations
        ''' at their defaults of False.
        ''' </summary>
        Public Shared Function Carregar(str As String) As Leitora
            Dim leitora As New Leitora()
            Dim partes = str.Split(","c)

            leitora.ModoMifare = CType(CInt(partes(0)), ModoMifare)
            leitora.EquipamentoId = CInt(partes(1))
            ' CBool on a string takes the "1" and "0" that ToString writes, as well as "True" and
            ' "False".
            leitora.Offline.ReleAtivada = CBool(partes(2))
            leitora.Offline.ReleTimeout = CInt(partes(3))
            leitora.Online.Sentido = CType(CByte(partes(4)), DadosAcesso.SentidoLeitora)

            Dim indice = 5

            For i As Integer = 0 To 3
                ' Stops when index indice + 1 does not exist. With 9 parts, the pairs at 5–6 and
                ' 7–8 are read, then indice is 9, 9 <= 10, and actuations 2 and 3 are left
                ' unchanged.
                If partes.Length <= indice + 1 Then
                    Return leitora
                End If

                leitora.Online.Acionamentos(i).LiberadoAtivado = CBool(partes(indice))
                leitora.Online.Acionamentos(i).NegadoAtivado = CBool(partes(indice + 1))
                indice = indice + 2
            Next

            Return leitora
        End Function

        Public Class ComportamentoOffline
            Public Property ReleAtivada As Boolean
            ''' <summary>
            ''' The relay timeout defaults to 3 when a reader is created or when no other value is
            ''' loaded.
            ''' </summary>
            Public Property ReleTimeout As Integer = 3
        End Class

        Public Class ComportamentoOnline
            Public Property Sentido As DadosAcesso.SentidoLeitora
            Public Property Acionamentos() As List(Of Acionamento)
        End Class

        Public Class Acionamento
            Public Property LiberadoAtivado As Boolean
            Public Property NegadoAtivado As Boolean
        End Class
    End Class

    Partial Public Class DadosConfiguracao
        Public Property IpEquipamento As String
        Public Property PortaWeb As Integer = 80
        Public Property MascaraRede As String
        Public Property Gateway As String
        Public Property DesativarICMP As Boolean
        Public Property Usuario As String = "admin"
        Public Property Senha As String = "admin"

        ''' <summary>
        ''' Sets the device defaults and creates four default readers, one for each position that
        ''' Leitora settings are kept for.
        ''' </summary>
        Public Sub New()
            Me.Leitoras = New List(Of Leitora)()
            Me.SenhaMaster = "000123"
            Me.ControleGiroBraco = DadosAcesso.ControleGiroBracoCatraca.AmbosLadosControlados
            Me.SentidoGiroBraco = DadosAcesso.SentidoGiroBracoCatraca.Horario
            Me.LocalIdentification = DadosAcesso.LocalIdentification.Equipamento
            Me.TipoRespostaAcessoLeitoraExterna = DadosAcesso.SentidoLeitora.Saida

            For i As Integer = 1 To 4
                Dim leitora As New Leitora

                Me.Leitoras.Add(leitora)
            Next
        End Sub
    End Class

    ''' <summary>
    ''' Rebuilds the links between people, schedules and cards on the device. It creates missing
    ''' access rules, with their portal links, for each schedule id. It replaces each person's card
    ''' and user-rule links, and it adds a time-zone link only for a schedule that a person uses.
    ''' </summary>
    Private Sub CriarRelacoesObjetosRegrasAcesso(pessoas As List(Of Pessoa), excluirRegraAcesso As Boolean)
        Dim acessrulesTimeZone As New List(Of AccessRuleTimeZones)
        Dim portaAccessRulesRelacao As New List(Of PortalAccessRules)
        Dim userAccessRules As New List(Of UserAccessRules)
        Dim accessRules As New List(Of AccessRules)
        Dim objetoCards As New List(Of Cards)

        ' Runs before the current rules are loaded, so with this flag set the load finds nothing
        ' and every schedule's rule is created again.
        If excluirRegraAcesso Then
            DestruirObjeto("access_rules")
        End If

        Dim horarios = Me.BuscarHorariosId()
        Dim accessRulesAtuais = Me.CarregarObjeto(Of AccessRules)("access_rules").Select(Function(x) x.Id)
        Dim acessrulesTimeZoneAtuais = Me.CarregarObjeto(Of AccessRuleTimeZones)("access_rule_time_zones").Select(Function(x) x.AccessRuleId)

        ' Access rule ids, time-zone ids and schedule ids all share the same value, so one id ties
        ' the three objects together.
        For Each horarioId In horarios
            If Not accessRulesAtuais.Contains(horarioId) Then
                ' Id ACCESS_RULE_BLOQUEADO_ID is created with Type 0 and all others with Type 1. Below, that
                ' rule goes to blocked people rather than matching on HorarioId.
                accessRules.Add(New AccessRules With {.Id = horarioId, .Name = m_sessao.TraduzPalavra("Regra acesso horario", False, False) & " " & horarioId, .Priority = 0, .Type = If(horarioId = ACCESS_RULE_BLOQUEADO_ID, 0, 1)})
                portaAccessRulesRelacao.Add(New PortalAccessRules With {.AccessRuleId = horarioId, .PortalId = 1})
                ' Portal 1 is always linked. iDAccess, iDBox and iDBlock also get portal 2, and
                ' iDBox also gets portals 3 and 4, so the rule applies at every portal those
                ' models have.
                If Modelo = ModeloControliD.iDAccess OrElse Modelo = ModeloControliD.iDBox OrElse Modelo = ModeloControliD.iDBlock Then
                    portaAccessRulesRelacao.Add(New PortalAccessRules With {.AccessRuleId = horarioId, .PortalId = 2})
                End If
                If Modelo = ModeloControliD.iDBox Then
                    portaAccessRulesRelacao.Add(New PortalAccessRules With {.AccessRuleId = horarioId, .PortalId = 3})
                    portaAccessRulesRelacao.Add(New PortalAccessRules With {.AccessRuleId = horarioId, .PortalId = 4})
                End If
            End If

            ' A time-zone link is added only when some person in this list has this schedule and
            ' the device does not already have that link.
            If pessoas.Any(Function(x) x.HorarioId = horarioId) AndAlso Not acessrulesTimeZoneAtuais.Contains(horarioId) Then
                acessrulesTimeZone.Add(New AccessRuleTimeZones With {.AccessRuleId = horarioId, .TimeZoneId = horarioId})
            End If

            Dim pessoasComHorario As IEnumerable(Of Pessoa)
            If horarioId = ACCESS_RULE_BLOQUEADO_ID Then
                pessoasComHorario = pessoas.Where(Function(x) x.Estado = TipoEstadoPessoa.Bloqueado)
            Else
                pessoasComHorario = pessoas.Where(Function(x) x.HorarioId = horarioId)
            End If

            ' Deletes the existing cards of these people on the device, using their Matricula as
            ' the card id, before new cards are queued below. A person therefore ends up with one
            ' card carrying the new value.
            DestruirObjeto("cards", pessoasComHorario.Select(Function(x) x.Matricula).ToList, "id")
            For Each pessoa In pessoasComHorario
                userAccessRules.Add(New UserAccessRules With {.AccessRuleId = horarioId, .UserId = Convert.ToInt64(pessoa.Matricula)})
                Dim cardValue As ULong

                ' The card number is converted to Wiegand format when the provisional number or
                ' the Wiegand mask is in use. Otherwise it is taken as a plain unsigned number.
                If UsarNumeroProvisorio OrElse m_usarMascaraWiegand Then
                    cardValue = Me.ConverterNumeroParaPadraoWiegand(pessoa.Cartao)
                Else
                    cardValue = Convert.ToUInt64(pessoa.Cartao)
                End If

                ' For cards longer than 5 characters, a comma is inserted before the last five
                ' digits before the Wiegand conversion. For example, "1234567" becomes "12,34567".
                If modPUBLICO.ESPECIAL_SYTAVIO AndAlso pessoa.Cartao.Length > 5 Then
                    Dim indice = pessoa.Cartao.Length - 5
                    Dim cardModificado = pessoa.Cartao.Substring(0, indice) & "," & pessoa.Cartao.Substring(indice)
                    cardValue = Me.ConverterNumeroParaPadraoWiegand(cardModificado)
                End If

                objetoCards.Add(New Cards With {.Id = pessoa.Matricula, .UserId = pessoa.Matricula, .Value = cardValue})
            Next
        Next

        ' Clears the user-rule links of every person passed in, not only those matched to a
        ' schedule. This happens before the new links are created.
        DestruirObjeto("user_access_rules", pessoas.Select(Function(x) x.Matricula).ToList, "user_id")
        Me.CriarObjeto(objetoCards, "cards")
        ' Access rules are created before the user and portal links that carry their ids.
        Me.CriarObjeto(accessRules, "access_rules")
        Me.CriarObjeto(userAccessRules, "user_access_rules")
        Me.CriarObjeto(portaAccessRulesRelacao, "portal_access_rules")
        Me.CriarObjeto(acessrulesTimeZone, "access_rule_time_zones")
    End Sub

    ''' <summary>
    ''' Sends new users to the device in chunks, one create request per chunk. An empty list sends
    ''' nothing and raises no message.
    ''' </summary>
    Private Sub IncluirPessoas(lista As List(Of Pessoa))

        If lista.Count = 0 Then
            Return
        End If

        RaiseEvent Mensagem(m_sessao.TraduzPalavra("Enviando", False, False) & " " & lista.Count & " " & m_sessao.TraduzPalavra("pessoas", False, False).ToLower() & "...")

        Dim url = Me.CriarUrlRequisicao("create_objects.fcgi")
        Dim listas = DividirLista(lista, TAMANHO_LISTA_ENVIO)

        For Each listaTemp In listas

            Dim createPessoas = New CreateObjects With {.Objeto = "users"}

            For Each pessoa In listaTemp
                Dim user = MontarObjetoPessoaJson(pessoa)

                createPessoas.Values.Add(user)
            Next

            Dim respostaUsers = EnviarRequisicao(url, createPessoas)

            ' A failed chunk throws, and chunks sent before it remain on the device.
            If respostaUsers.CodigoHttp <> HttpStatusCode.OK Then
                Throw New Exception("Falha ao enviar pessoas como inclusão")
            End If
        Next
    End Sub

    ''' <summary>
    ''' Deletes users by id with one destroy call. An empty list does nothing.
    ''' </summary>
    Private Sub ExcluirPessoas(pessoasIds As List(Of Long))

        If pessoasIds.Count = 0 Then
            Return
        End If

        RaiseEvent Mensagem(m_sessao.TraduzPalavra("Apagando", False, False) & " " & pessoasIds.Count & " " & m_sessao.TraduzPalavra("pessoas", False, False).ToLower() & "...")
        DestruirObjeto("users", pessoasIds, "id")
    End Sub

    ''' <summary>
    ''' Updates users one request at a time, matching each by its Matricula as the device id. The
    ''' first failure throws and leaves the earlier updates applied.
    ''' </summary>
    Private Sub AlterarPessoas(Pessoas As List(Of Pessoa))

        If Pessoas.Count = 0 Then
            Return
        End If

        RaiseEvent Mensagem(m_sessao.TraduzPalavra("Alterando", False, False) & " " & Pessoas.Count & " " & m_sessao.TraduzPalavra("pessoas", False, False).ToLower() & "...")
        Dim url = Me.CriarUrlRequisicao("modify_objects.fcgi")

        For Each pessoa In Pessoas

            Dim user = MontarObjetoPessoaJson(pessoa)

            Dim modifyPessoas = New ModifyObjects(Of Dictionary(Of String, Dictionary(Of String, Long))) With {.Objeto = "users", .Values = user}
            modifyPessoas.Where.Add("users", New Dictionary(Of String, Long) From {{"id", pessoa.Matricula}})

            Dim respostaUsers = EnviarRequisicao(url, modifyPessoas)

            If respostaUsers.CodigoHttp <> HttpStatusCode.OK Then
                Throw New Exception("Falha ao alterar pessoas")
            End If
        Next
    End Sub

    ''' <summary>
    ''' Loads the users whose ids are in listaId and reads the "users" array of the JSON reply into
    ''' User objects.
    ''' </summary>
    Private Function ReceberPessoas(listaId As Long()) As List(Of User)
        Dim objeto = "users"
        Dim url = Me.CriarUrlRequisicao("load_objects.fcgi")
        Dim request = New With {.[object] = objeto, .where = New With {.users = New Dictionary(Of String, Long()) From {{"id", listaId}}}}
        Dim resposta = EnviarRequisicao(url, request)

        If resposta.CodigoHttp <> HttpStatusCode.OK Then
            Throw New Exception("Falha ao obter dados do equipamento")
        End If

        Return CType(JsonConvert.DeserializeObject(resposta.Conteudo), JObject).GetValue(objeto).ToObject(Of List(Of User))()
    End Function

    ''' <summary>
    ''' Loads every template whose user_id equals userId. Any status other than OK throws an
    ''' exception with no message.
    ''' </summary>
    Private Function ReceberBiometria(userId As Long) As List(Of DadosTemplate)
        Dim url = Me.CriarUrlRequisicao("load_objects.fcgi")

        Dim request = New With {.[object] = "templates", .where = New With {.templates = New Dictionary(Of String, Long) From {{"user_id", userId}}}}
        Dim resposta = Me.EnviarRequisicao(url, request)

        If resposta.CodigoHttp <> HttpStatusCode.OK Then
            Throw New Exception()
        End If

        Dim template = JsonConvert.DeserializeObject(Of Templates)(resposta.Conteudo)

        Return template.Template
    End Function

    ''' <summary>
    ''' Each code starts with a user id before the first '-', for example "15 - 2" gives 15. Codes
    ''' that do not parse are skipped and repeated ids are kept once. The deletion is by user_id, so
    ''' all of that user's templates are removed.
    ''' </summary>
    Private Sub ExcluirBiometrias(templatesCodigos As List(Of String))
        Dim idsUsers As New List(Of Long)
        Dim id As Long

        For Each codigo In templatesCodigos
            If Long.TryParse(codigo.Split("-"c)(0).Trim(" "c), id) AndAlso Not idsUsers.Contains(id) Then
                idsUsers.Add(id)
            End If
        Next

        Dim ids = DividirLista(idsUsers, TAMANHO_LISTA_ENVIO)

        For Each item In ids
            DestruirObjeto("templates", item, "user_id")
        Next

    End Sub

    ''' <summary>
    ''' Asks only for id, finger_type and user_id, so the returned templates carry no template data.
    ''' </summary>
    Private Function ListarBiometrias() As List(Of DadosTemplate)
        Dim url = Me.CriarUrlRequisicao("load_objects.fcgi")

        Dim request = New With {.[object] = "templates", .fields = New String() {"id", "finger_type", "user_id"}}
        Dim resposta = Me.EnviarRequisicao(url, request)

        If resposta.CodigoHttp <> HttpStatusCode.OK Then
            Throw New Exception("Falha ao obter dados do equipamento")
        End If

        Dim template = JsonConvert.DeserializeObject(Of Templates)(resposta.Conteudo)

        Return template.Template
    End Function

    ''' <summary>
    ''' Uses the device's IN operator on user_id, one request per chunk of ids, and joins the
    ''' templates from all chunks in request order.
    ''' </summary>
    Private Function ReceberListaBiometrias(identificadores As Long()) As List(Of DadosTemplate)
        Dim templatesRetorno As New List(Of DadosTemplate)
        Dim url = Me.CriarUrlRequisicao("load_objects.fcgi")

        For Each item In DividirLista(identificadores, TAMANHO_LISTA_ENVIO)
            Dim objetoTemplate = "templates"
            Dim listaTemplate = New With {.[object] = objetoTemplate,
                .where = New With {.templates = New With {.user_id = New Dictionary(Of String, List(Of Long)) From {{"IN", item}}}}}

            Dim resposta = Me.EnviarRequisicao(url, listaTemplate)

            If resposta.CodigoHttp <> HttpStatusCode.OK Then
                Throw New Exception("Falha ao obter dados do equipamento")
            End If

            Dim templates = JsonConvert.DeserializeObject(Of Templates)(resposta.Conteudo)

            templatesRetorno.AddRange(templates.Template)
        Next

        Return templatesRetorno
    End Function

    ''' <summary>
    ''' Sorting by id descending with limit 1 returns the highest template id on the device. The
    ''' function returns 0 when the device has no templates.
    ''' </summary>
    Private Function ObterUltimoIdBiometriaEquipamento() As Long
        Dim url = Me.CriarUrlRequisicao("load_objects.fcgi")

        Dim loadTemplates = New With {
            .[object] = "templates",
            .fields = New String() {"id"},
            .order = New String() {"descending", "id"},
            .limit = 1}

        Dim resposta = Me.EnviarRequisicao(url, loadTemplates)

        If resposta.CodigoHttp <> HttpStatusCode.OK Then
            Throw New Exception("Falha ao obter dados do equipamento")
        End If

        Dim templates = JsonConvert.DeserializeObject(Of Templates)(resposta.Conteudo)

        If templates.Template.Any Then
            Return templates.Template.Select(Function(x) x.Id).FirstOrDefault()
        Else
            Return 0
        End If
    End Function
End Class
