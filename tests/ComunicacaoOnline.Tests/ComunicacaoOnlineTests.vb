Imports System.Net
Imports System.Net.Sockets
Imports System.ServiceModel
Imports System.Threading
Imports Galnelia.Comum
Imports Galnelia.Comum.Equipamentos
Imports Galnelia.DBA
Imports Galnelia.Estacionamento
Imports Galnelia.EstacionamentoNetSOnlineAgente
Imports Newtonsoft.Json.Linq

''' <summary>
''' The online service as the program runs it (modPRINCIPAL.Executar, stopped by Parar as
''' "-parar" does) answering 010's calls through ComunicacaoOffline, and a ControliD terminal at
''' 127.0.0.1 (stubs/ControliDDevice) served by ComunicacaoOffline's send and collect jobs.
''' </summary>
Public Class ComunicacaoOnlineTests
    Implements IClassFixture(Of BancoComunicacaoFixture), IDisposable

    Private ReadOnly m_banco As BancoComunicacaoFixture
    Private ReadOnly m_sessao As Sessao
    Private ReadOnly m_dispositivo As New ControliDDevice.Dispositivo()
    Private ReadOnly m_endereco As String

    Public Sub New(banco As BancoComunicacaoFixture)
        m_banco = banco
        m_sessao = banco.Sessao
        m_endereco = m_dispositivo.Iniciar(0)
    End Sub

    ''' <summary>A ControliD iDAccess at 127.0.0.1 answered by the device stand-in (others, which never reach it, at another IP: the registration refuses a repeated IP).</summary>
    Private Function IncluiControliD(codigo As String, online As Boolean, Optional ip As String = "127.0.0.1") As Integer
        Dim config = New ControliD(m_sessao).ConverterConfiguracao(New ControliD.DadosConfiguracao With {.PortaWeb = New Uri(m_endereco).Port})
        ' One terminal at a time answers at 127.0.0.1: an earlier test's registration gives its address up.
        If ip = "127.0.0.1" Then modPUBLICO.Cria_Database(m_sessao).RetornaTabela("update equipamentos set ip = null where ip = '127.0.0.1'")
        Dim cadastro As New Equipamentos(m_sessao)
        cadastro.IncluirEquipamento(New stuEQUIPAMENTO With {
            .Codigo = codigo, .Descricao = "ControliD " & codigo, .Tipo = TipoEquipamento.ControliDiDAccess,
            .TipoComunicacao = TipoComunicacao.TCP, .IP = ip, .Config = config, .Online = online})
        Return cadastro.RetornaID("ControliD " & codigo)
    End Function

    <Fact>
    Public Sub ServicoOnline_AtendeALiberacaoManualPeloComunicacaoOfflineAteSerParado()
        Dim online = IncluiControliD("01", True, "127.0.0.2")
        Dim semOnline = IncluiControliD("03", False, "127.0.0.3")

        Dim executou = ComServicoOnline(
            Sub()
                ' As frmSTATUS_COMUNICACAO asks (no timeout); the idle terminal manager never reports a connection.
                Dim status As New ComunicacaoOffline(m_sessao)
                Assert.False(status.AbrirCanalComunicacaoOnline(0, Nothing).VerificaStatusEquipamentoServidor(online))
                status.FecharCanalComunicacaoOnline()

                ' As frmLIBERA_CATRACA releases: only an equipment the service keeps online.
                Dim comunicacao As New ComunicacaoOffline(m_sessao)
                Dim canal = comunicacao.AbrirCanalComunicacaoOnline(0, TimeSpan.FromSeconds(30))
                Assert.True(canal.LiberarAcessoContinuo(online))
                Assert.False(canal.LiberarAcessoContinuo(semOnline))
                comunicacao.FecharCanalComunicacaoOnline()
            End Sub)
        Assert.True(executou)
        Assert.False(modPUBLICO.ServicoRodando(m_sessao))

        ' Stopped, the status screen finds no service.
        Dim depois As New ComunicacaoOffline(m_sessao)
        Assert.Throws(Of EndpointNotFoundException)(Function() depois.AbrirCanalComunicacaoOnline(0, Nothing).VerificaStatusEquipamentoServidor(online))
        depois.FecharCanalComunicacaoOnline()
    End Sub

    <Fact>
    Public Sub ControliD_RecebePessoasEDevolveOsAcessosEmEventosRegistros()
        Dim db = modPUBLICO.Cria_Database(m_sessao)
        db.Inicia_Insert("classificacoes")
        db.Insere_Campo("descricao", "Mensalista", TiposCampos.Texto)
        db.Atualiza()
        Dim classificacao = CInt(db.RetornaTabela("select max(id) from classificacoes").Rows(0)(0))
        For Each pessoa In {New With {.Nome = "Ana", .Numero = "123"}, New With {.Nome = "Bruno", .Numero = "456"}}
            db.Inicia_Insert("pessoas")
            db.Insere_Campo("nome", pessoa.Nome, TiposCampos.Texto)
            db.Insere_Campo("n_identificador", pessoa.Numero, TiposCampos.Texto)
            db.Insere_Campo("horario_id", 1, TiposCampos.Inteiro)
            db.Insere_Campo("classificacao_id", classificacao, TiposCampos.Inteiro)
            db.Insere_Campo("estado", 0, TiposCampos.Inteiro)
            db.Atualiza()
        Next
        Dim equipamento = IncluiControliD("02", False)
        Dim comunicacao As New ComunicacaoOffline(m_sessao)

        Dim resposta = comunicacao.EnviarPessoas(equipamento, False, False, False)

        Assert.False(resposta.ErroComunicacao, resposta.MensagemErro)
        ' Other tests' people go too (the database is shared).
        Assert.Superset(New HashSet(Of String) From {"Ana", "Bruno"}, Carregar("users").Select(Function(u) u.Value(Of String)("name")).ToHashSet)

        Dim hora = New DateTimeOffset(2024, 3, 5, 8, 30, 15, TimeSpan.Zero).ToUnixTimeSeconds()
        ' Two passages and one access the terminal denied (not confirmed, so not written).
        Criar("access_logs", New JObject From {{"time", hora}, {"event", 7}, {"user_id", 123}, {"portal_id", 1}},
                             New JObject From {{"time", hora + 30}, {"event", 6}, {"user_id", 123}, {"portal_id", 1}},
                             New JObject From {{"time", hora + 60}, {"event", 7}, {"user_id", 456}, {"portal_id", 1}})

        resposta = comunicacao.RecebeRegistros(equipamento)

        Assert.False(resposta.ErroComunicacao, resposta.MensagemErro)
        Assert.Equal(3, resposta.RegistrosProcessados)
        Dim eventos = db.RetornaTabela("select e.n_identificador, e.data, e.hora, p.nome from eventos_registros e join pessoas p on p.id = e.pessoa_id where e.equipamento_id = " & equipamento & " order by e.hora")
        Assert.Equal({"123:Ana", "456:Bruno"}, eventos.Rows.Cast(Of DataRow).Select(Function(r) r("n_identificador").ToString & ":" & r("nome").ToString))
        Assert.Equal(New Date(2024, 3, 5), CDate(eventos.Rows(0)("data")))
        Assert.Equal(8 * 3600 + 30 * 60 + 15, CInt(eventos.Rows(0)("hora")))
    End Sub

    ''' <summary>
    ''' The access decision as the access viewer asks it (ProcuraPessoaServidor through the running
    ''' service): a person in her schedule with no validity dates enters, one outside it and a blocked one are denied, and
    ''' each passage is written to eventos_registros.
    ''' </summary>
    <Fact>
    Public Sub ProcuraPessoaServidor_LiberaAEntradaENegaForaDoHorarioEBloqueado()
        Dim db = modPUBLICO.Cria_Database(m_sessao)
        Dim classificacao As Integer
        Dim horarios = IncluiHorarios(classificacao)
        ' The one let in is saved as the people screen saves her, without validity dates (Nothing).
        Assert.Equal(Pessoas.ResultadoGravacaoPessoa.OK, New Pessoas(m_sessao).IncluirPessoa(New Pessoas.stuPESSOA With {
            .Nome = "Pessoa 701", .NIdentificador = "701", .NProvisorio = "", .NFolha = "", .EmpresaID = 1, .HorarioID = horarios(0),
            .NivelID = 1, .ClassificacaoID = classificacao, .EstadoCivilID = Integer.MinValue, .ValidadeDataIni = Nothing, .ValidadeDataFim = Nothing}))
        For Each pessoa In {New With {.Numero = "702", .Horario = horarios(1), .Estado = 0},
                            New With {.Numero = "703", .Horario = horarios(0), .Estado = 1}}
            db.RetornaTabela("insert into pessoas (nome, n_identificador, horario_id, classificacao_id, estado) values ('Pessoa " & pessoa.Numero & "', '" & pessoa.Numero & "', " & pessoa.Horario & ", " & classificacao & ", " & pessoa.Estado & ")")
        Next
        Dim equipamento = IncluiControliD("04", False, "127.0.0.4")

        Dim respostas As New List(Of stuRESPOSTA_ONLINE)
        ComServicoOnline(
            Sub()
                Dim visualizador As New ComunicacaoOffline(m_sessao)
                Dim canal = visualizador.AbrirCanalComunicacaoOnline(0, TimeSpan.FromSeconds(30))
                For Each numero In {"701", "702", "703"}
                    respostas.Add(canal.ProcuraPessoaServidor(numero, equipamento))
                Next
                visualizador.FecharCanalComunicacaoOnline()
            End Sub)

        ' The values the callers read (ConsultaTemplateAcessoSuprema, the Henry 7x answer): 1 entry, 0 denied.
        Assert.Equal({1, 0, 0}, respostas.Select(Function(r) CInt(r.Liberacao)))
        Assert.Contains("Fora do horario", respostas(1).Mensagem)
        Dim eventos = db.RetornaTabela("select n_identificador, descricao, negado from eventos_registros where equipamento_id = " & equipamento & " order by id")
        Assert.Equal({"701", "702", "703"}, eventos.Rows.Cast(Of DataRow).Select(Function(r) r("n_identificador").ToString))
        Assert.Equal({False, True, True}, eventos.Rows.Cast(Of DataRow).Select(Function(r) CBool(r("negado"))))
        Assert.Equal("Entrada", eventos.Rows(0)("descricao").ToString)
    End Sub

    ''' <summary>
    ''' The access decision as a Henry 7x kernel record reaches it (ProcessaOnline7x passes the
    ''' device's sentido as the function code): the person's schedule for that function lets her in
    ''' outside her own schedule, and the passage is written.
    ''' </summary>
    <Fact>
    Public Sub ProcessaAcessoOnline_ComFuncaoUsaOHorarioDaFuncao()
        Dim db = modPUBLICO.Cria_Database(m_sessao)
        Dim classificacao As Integer
        Dim horarios = IncluiHorarios(classificacao)
        Dim pessoas As New Pessoas(m_sessao)
        Assert.Equal(Pessoas.ResultadoGravacaoPessoa.OK, pessoas.IncluirPessoa(New Pessoas.stuPESSOA With {
            .Nome = "Pessoa 801", .NIdentificador = "801", .NProvisorio = "", .NFolha = "", .EmpresaID = 1, .HorarioID = horarios(1),
            .NivelID = 1, .ClassificacaoID = classificacao, .EstadoCivilID = Integer.MinValue, .ValidadeDataIni = Nothing, .ValidadeDataFim = Nothing}))
        db.RetornaTabela("insert into equipamentos_funcoes (codigo) values (1)")
        pessoas.IncluiHorarioFuncao(CInt(db.RetornaTabela("select id from pessoas where n_identificador = '801'").Rows(0)(0)),
                                    horarios(0), CInt(db.RetornaTabela("select max(id) from equipamentos_funcoes").Rows(0)(0)))
        Dim equipamento = IncluiControliD("05", False, "127.0.0.5")

        Dim servico As New Global.Galnelia.Estacionamento.ComunicacaoOnline(m_sessao)
        Dim resposta As stuRESPOSTA_ONLINE
        Assert.True(servico.Iniciar())
        Try
            resposta = CType(GetType(Global.Galnelia.Estacionamento.ComunicacaoOnline).GetMethod("ProcessaAcessoOnline", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).
                Invoke(servico, {"801", equipamento, False, CByte(1), False, Nothing, TiposPerifericos.Padrao, False, "", 0, False}), stuRESPOSTA_ONLINE)
        Finally
            servico.Finalizar()
        End Try

        Assert.Equal(1, CInt(resposta.Liberacao))
        Dim eventos = db.RetornaTabela("select n_identificador, negado from eventos_registros where equipamento_id = " & equipamento)
        Assert.Equal("801", eventos.Rows.Cast(Of DataRow).Single()("n_identificador").ToString)
        Assert.False(CBool(eventos.Rows(0)("negado")))
    End Sub

    ''' <summary>
    ''' Automatic side: a person whose last access was an entry goes out, though the device reports
    ''' an entry and a Henry 7x password is pending for another equipment.
    ''' </summary>
    <Fact>
    Public Sub ProcessaAcessoOnline_LadoAutomaticoComSenhaPendenteDeOutroEquipamentoDaASaida()
        Dim db = modPUBLICO.Cria_Database(m_sessao)
        Dim classificacao As Integer
        Dim horarios = IncluiHorarios(classificacao)
        Assert.Equal(Pessoas.ResultadoGravacaoPessoa.OK, New Pessoas(m_sessao).IncluirPessoa(New Pessoas.stuPESSOA With {
            .Nome = "Pessoa 901", .NIdentificador = "901", .NProvisorio = "", .NFolha = "", .EmpresaID = 1, .HorarioID = horarios(0),
            .NivelID = 1, .ClassificacaoID = classificacao, .EstadoCivilID = Integer.MinValue, .ValidadeDataIni = Nothing, .ValidadeDataFim = Nothing}))
        db.RetornaTabela("update pessoas set ultimo_acesso_entrada = true where n_identificador = '901'")
        Dim equipamento = IncluiControliD("08", False, "127.0.0.8")
        db.RetornaTabela("update equipamentos set lado_automatico = true where id = " & equipamento)

        Dim servico As New Global.Galnelia.Estacionamento.ComunicacaoOnline(m_sessao)
        Dim tipo = GetType(Global.Galnelia.Estacionamento.ComunicacaoOnline)
        Dim resposta As stuRESPOSTA_ONLINE
        Assert.True(servico.Iniciar())
        Try
            Dim senhas = CType(tipo.GetField("lstSENHAS", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).GetValue(servico), IList)
            Dim senha = Activator.CreateInstance(senhas.GetType().GetGenericArguments()(0))
            senha.GetType().GetField("IDEquipamento").SetValue(senha, equipamento + 1)
            senhas.Add(senha)
            resposta = CType(tipo.GetMethod("ProcessaAcessoOnline", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).
                Invoke(servico, {"901", equipamento, False, CByte(255), False, Nothing, TiposPerifericos.Padrao, False, "", 0, False}), stuRESPOSTA_ONLINE)
        Finally
            servico.Finalizar()
        End Try

        Assert.Equal(TiposRespostaOnline.LiberadoCatraca, resposta.Liberacao)
    End Sub

    ''' <summary>
    ''' The Biometria screen's "Receber biometrias desta pessoa do equipamento" for a ControliD:
    ''' the terminal user is the person's number (with the Wiegand mask, her pessoa_id), and its
    ''' templates are stored for that person.
    ''' </summary>
    <Theory>
    <InlineData(False, "2001")>
    <InlineData(True, "2002")>
    Public Sub ControliD_RecebeAsDigitaisDaPessoaPeloUsuarioDoTerminal(mascaraWiegand As Boolean, numero As String)
        Dim db = modPUBLICO.Cria_Database(m_sessao)
        db.RetornaTabela("insert into pessoas (nome, n_identificador, horario_id, estado) values ('Ana Lima', '" & numero & "', 1, 0)")
        Dim pessoa = CInt(db.RetornaTabela("select id from pessoas where n_identificador = '" & numero & "'").Rows(0)(0))
        Dim equipamento = IncluiControliD(If(mascaraWiegand, "07", "06"), False)
        Dim usuario = If(mascaraWiegand, pessoa.ToString, numero)
        Criar("users", New JObject From {{"id", CLng(usuario)}, {"name", "Ana Lima"}})
        Criar("templates", New JObject From {{"id", 7}, {"user_id", CLng(usuario)}, {"finger_type", 0}, {"template", Convert.ToBase64String({1, 2, 3})}})

        m_sessao.SalvarConfig("MascaraWiegand", mascaraWiegand.ToString)
        Dim resposta As stuRESPOSTA_OFFLINE
        Try
            resposta = New ComunicacaoOffline(m_sessao).ReceberDigitaisPessoa(equipamento, numero, False)
        Finally
            m_sessao.SalvarConfig("MascaraWiegand", "False")
        End Try

        Assert.False(resposta.ErroComunicacao, resposta.MensagemErro)
        Dim digitais = db.RetornaTabela("select pessoa_id, template_codigo, tipo_biometria from pessoas_digitais where pessoa_id = " & pessoa)
        Assert.Equal({pessoa & ":" & usuario & " - 7:" & CInt(ScannersDigitais.TiposBiometrias.ControliD)},
                     digitais.Rows.Cast(Of DataRow).Select(Function(r) r("pessoa_id").ToString & ":" & r("template_codigo").ToString & ":" & r("tipo_biometria").ToString))
    End Sub

    ''' <summary>
    ''' "Apagar todas as digitais" on a ControliD that can't be reached: the failure is reported and
    ''' the send dates of the fingerprints for that equipment are kept.
    ''' </summary>
    <Fact>
    Public Sub ControliD_ApagarTodasDigitaisSemTerminalMantemAsDatasDeEnvio()
        Dim db = modPUBLICO.Cria_Database(m_sessao)
        Dim equipamento = IncluiControliD("08", False, "127.0.0.8")
        db.RetornaTabela("insert into pessoas_digitais (template_codigo) values ('3001 - 1')")
        Call New PessoasDigitais(m_sessao).AtualizaDataEnvio(CInt(db.RetornaTabela("select max(id) from pessoas_digitais").Rows(0)(0)), equipamento, Date.Now)

        Dim resposta = New ComunicacaoOffline(m_sessao).ApagarDigitaisTodas(equipamento)

        Assert.True(resposta.ErroComunicacao)
        Assert.Equal(1, CInt(db.RetornaTabela("select count(*) from pessoas_digitais_envios where equipamento_id = " & equipamento).Rows(0)(0)))
    End Sub

    ''' <summary>Two schedules, all day and one minute twelve hours from now, and a classification.</summary>
    Private Function IncluiHorarios(ByRef classificacao As Integer) As List(Of Integer)
        Dim db = modPUBLICO.Cria_Database(m_sessao)
        Dim fora = Date.Now.AddHours(12)
        Dim horarios As New List(Of Integer)
        For Each faixa In {({"00:00", "23:59"}), ({fora.ToString("HH:mm"), fora.AddMinutes(1).ToString("HH:mm")})}
            db.RetornaTabela("insert into horarios (nome) values ('Faixa " & faixa(0) & "')")
            horarios.Add(CInt(db.RetornaTabela("select max(id) from horarios").Rows(0)(0)))
            db.RetornaTabela("insert into horarios_itens (horario_id, inicio, fim, seg, ter, qua, qui, sex, sab, dom, fer) values (" & horarios.Last & ", '" & faixa(0) & "', '" & faixa(1) & "', true, true, true, true, true, true, true, true)")
        Next
        db.RetornaTabela("insert into classificacoes (descricao) values ('Funcionario')")
        classificacao = CInt(db.RetornaTabela("select max(id) from classificacoes").Rows(0)(0))
        Return horarios
    End Function

    ''' <summary>
    ''' Runs the online service on a free port of this machine (the settings clients read) while acao
    ''' talks to it, then stops it; returns what the service's Executar returned.
    ''' </summary>
    Private Function ComServicoOnline(acao As Action) As Boolean
        Dim livre As New TcpListener(IPAddress.Loopback, 0)
        livre.Start()
        m_sessao.SalvarConfig("PortaServidorOnline", CType(livre.LocalEndpoint, IPEndPoint).Port.ToString)
        livre.Stop()
        m_sessao.SalvarConfig("IPServidor_Manualmente", "True")
        m_sessao.SalvarConfig("IPServidorOnline", "127.0.0.1")

        Dim executou As Boolean
        Dim servico As New Thread(Sub() executou = modPRINCIPAL.Executar(m_banco.CaminhoApp))
        servico.Start()
        Try
            Dim limite = Date.Now.AddSeconds(30)
            While Not modPUBLICO.ServicoRodando(m_sessao) AndAlso Date.Now < limite
                Thread.Sleep(200)
            End While
            acao()
        Finally
            Assert.True(modPRINCIPAL.Parar(m_banco.CaminhoApp))
            Assert.True(servico.Join(30000))
        End Try
        Return executou
    End Function

    ''' <summary>The device's own API, as a second client of the stand-in would use it.</summary>
    Private Function Chamar(endpoint As String, corpo As JObject) As JObject
        Using cliente As New WebClient()
            cliente.Headers(HttpRequestHeader.ContentType) = "application/json"
            Dim sessao = JObject.Parse(cliente.UploadString(m_endereco & "login.fcgi", "{""login"":""admin"",""password"":""admin""}")).Value(Of String)("session")
            cliente.Headers(HttpRequestHeader.ContentType) = "application/json"
            Return JObject.Parse(cliente.UploadString($"{m_endereco}{endpoint}?session={sessao}", corpo.ToString()))
        End Using
    End Function

    Private Function Carregar(objeto As String) As List(Of JObject)
        Return Chamar("load_objects.fcgi", New JObject From {{"object", objeto}})(objeto).Cast(Of JObject).ToList()
    End Function

    Private Sub Criar(objeto As String, ParamArray valores As JObject())
        Chamar("create_objects.fcgi", New JObject From {{"object", objeto}, {"values", New JArray(valores)}})
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        m_dispositivo.Parar()
    End Sub
End Class
