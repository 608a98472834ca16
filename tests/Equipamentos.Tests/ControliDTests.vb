Imports System.Net
Imports System.Text
Imports Galnelia.Comum
Imports Galnelia.Comum.Equipamentos
Imports Galnelia.DBA
Imports Newtonsoft.Json.Linq

''' <summary>
''' A ControliD equipment registered at 127.0.0.1, answered by the device stand-in
''' (stubs/ControliDDevice): people go to the device through ControliD.EnviarPessoas and its access
''' logs come back through ControliD.RecebeRegistrosOffline.
''' </summary>
Partial Public Class ControliDTests
    Implements IClassFixture(Of BancoEquipamentosFixture), IDisposable

    ''' <summary>
    ''' Session shared through the fixture. xUnit creates this class anew for each test, so the
    ''' constructor and Dispose run around every test.
    ''' </summary>
    Private ReadOnly m_sessao As Sessao
    ''' <summary>
    ''' Each test instance starts its own device server, and Dispose stops it.
    ''' </summary>
    Private ReadOnly m_dispositivo As New ControliDDevice.Dispositivo()
    Private ReadOnly m_endereco As String
    Private ReadOnly m_equipamento As stuEQUIPAMENTO

    Public Sub New(banco As BancoEquipamentosFixture)
        m_sessao = banco.Sessao
        ' The port is read back from the address Iniciar returns, so the equipment is configured
        ' with whichever port the server got.
        m_endereco = m_dispositivo.Iniciar(0)
        Dim porta = New Uri(m_endereco).Port

        Dim db = modPUBLICO.Cria_Database(m_sessao)
        ' The tables are emptied so each test starts with just two people: identifier 123 with
        ' estado 0 and 456 with estado 1.
        db.RetornaTabela("delete from pessoas")
        db.RetornaTabela("delete from equipamentos")
        IncluiPessoa(db, "Ana", "123", 0)
        IncluiPessoa(db, "Bruno", "456", 1)

        Dim dadosConfiguracao As New ControliD.DadosConfiguracao With {.PortaWeb = porta}
        ' ConverterConfiguracao turns the port into the Config value stored with the equipment.
        Dim config = (New ControliD(m_sessao)).ConverterConfiguracao(dadosConfiguracao)
        Dim cadastro As New Equipamentos(m_sessao)
        cadastro.IncluirEquipamento(New stuEQUIPAMENTO With {
            .Codigo = "01", .Descricao = "ControliD", .Tipo = TipoEquipamento.ControliDiDAccess,
            .TipoComunicacao = TipoComunicacao.TCP, .IP = "127.0.0.1", .Config = config})
        ' The equipment is read back by description to get the ID the database assigned.
        cadastro.LocalizarEquipamento(cadastro.RetornaID("ControliD"), m_equipamento)

        ' Level 1 reaches this equipment on schedule 1 (free).
        db.RetornaTabela("delete from niveis_itens")
        ' Links level 1 to this equipment with schedule 1. The first test expects access rule 1 on
        ' the device for the active person.
        db.Inicia_Insert("niveis_itens")
        db.Insere_Campo("nivel_id", 1, TiposCampos.Inteiro)
        db.Insere_Campo("equipamento_id", m_equipamento.ID, TiposCampos.Inteiro)
        db.Insere_Campo("horario_id", 1, TiposCampos.Inteiro)
        db.Atualiza()
    End Sub

    Private Shared Sub IncluiPessoa(db As IDBConnection, nome As String, identificador As String, estado As Integer)
        db.Inicia_Insert("pessoas")
        db.Insere_Campo("nome", nome, TiposCampos.Texto)
        db.Insere_Campo("n_identificador", identificador, TiposCampos.Texto)
        db.Insere_Campo("horario_id", 1, TiposCampos.Inteiro)
        db.Insere_Campo("estado", estado, TiposCampos.Inteiro)
        db.Atualiza()
    End Sub

    <Fact>
    Public Sub EnviarPessoas_PoeAsPessoasNoEquipamentoComCartaoERegraDeAcesso()
        Dim resposta = New ControliD(m_sessao).EnviarPessoas(m_equipamento, False, False, False)

        Assert.False(resposta.ErroComunicacao, resposta.MensagemErro)
        Dim usuarios = Carregar("users")
        ' Names are sorted so the device's storage order does not matter.
        Assert.Equal({"Ana", "Bruno"}, usuarios.Select(Function(u) u.Value(Of String)("name")).OrderBy(Function(n) n))
        ' Each card value is expected to be the person's identifier as a number.
        Assert.Equal({123L, 456L}, Carregar("cards").Select(Function(c) c.Value(Of Long)("value")).OrderBy(Function(v) v))
        ' Horário 1 for the active one, the blocking rule (32767) for the blocked one.
        Dim regras = Carregar("user_access_rules").Select(Function(r) $"{r("user_id")}:{r("access_rule_id")}").OrderBy(Function(r) r)
        Assert.Equal({"123:1", "456:32767"}, regras)

        ' Sending again alters instead of duplicating, and removes who left the system.
        modPUBLICO.Cria_Database(m_sessao).RetornaTabela("delete from pessoas where n_identificador = '456'")
        resposta = New ControliD(m_sessao).EnviarPessoas(m_equipamento, False, False, False)
        Assert.False(resposta.ErroComunicacao, resposta.MensagemErro)
        ' Only user 123 remains; the person removed from pessoas is also gone from the device.
        Assert.Equal({123L}, Carregar("users").Select(Function(u) u.Value(Of Long)("id")))
    End Sub

    <Fact>
    Public Sub RecebeRegistrosOffline_DevolveOsAcessosNovosEGuardaOCursor()
        ' Unix seconds of 08:30:15 UTC on the log date.
        Dim hora = New DateTimeOffset(2024, 3, 5, 8, 30, 15, TimeSpan.Zero).ToUnixTimeSeconds()
        ' Three logs. The test expects event 7 to come back as allowed and event 6 as denied, and
        ' the entry with user_id 0 to be left out of the result.
        Criar("access_logs", New JObject From {{"time", hora}, {"event", 7}, {"user_id", 123}, {"portal_id", 1}},
                             New JObject From {{"time", hora + 60}, {"event", 6}, {"user_id", 456}, {"portal_id", 1}},
                             New JObject From {{"time", hora + 90}, {"event", 3}, {"user_id", 0}, {"portal_id", 1}})

        Dim controlid As New ControliD(m_sessao)
        Dim resposta = controlid.RecebeRegistrosOffline(m_equipamento)

        Assert.False(resposta.ErroComunicacao)
        Dim registros = controlid.RetornaListaDadosOffline()
        Assert.Equal({"123", "456"}, registros.Select(Function(r) r.Matricula))
        ' The expected hour is the UTC time of hora, so the conversion is expected to apply no
        ' time-zone shift.
        Assert.Equal(New Date(2024, 3, 5), registros(0).Data)
        Assert.Equal("08:30:15", registros(0).Hora)
        Assert.Equal(m_equipamento.ID, registros(0).EquipamentoID)
        Assert.Equal({False, True}, registros.Select(Function(r) r.Negado))

        ' The cursor is saved with the equipment: a second collection brings only what is new.
        Dim equipamento As New stuEQUIPAMENTO
        Dim cadastro As New Equipamentos(m_sessao)
        cadastro.LocalizarEquipamento(m_equipamento.ID, equipamento)
        Criar("access_logs", New JObject From {{"time", hora + 120}, {"event", 7}, {"user_id", 123}, {"portal_id", 1}})
        controlid = New ControliD(m_sessao)
        controlid.RecebeRegistrosOffline(equipamento)
        Assert.Equal({"123"}, controlid.RetornaListaDadosOffline().Select(Function(r) r.Matricula))
        ' hora + 120 is two minutes after 08:30:15, so the only new log reads 08:32:15.
        Assert.Equal("08:32:15", controlid.RetornaListaDadosOffline()(0).Hora)
    End Sub

    <Fact>
    Public Sub EnviarPessoas_ComSenhaErradaDoEquipamento_InformaErroSemEnviar()
        ' Same port but a wrong device password, so the login on the device fails.
        Dim dadosConfiguracao As New ControliD.DadosConfiguracao With {.PortaWeb = New Uri(m_endereco).Port, .Senha = "errada"}
        Dim config = (New ControliD(m_sessao)).ConverterConfiguracao(dadosConfiguracao)
        Dim equipamento = m_equipamento
        equipamento.Config = config

        Dim resposta = New ControliD(m_sessao).EnviarPessoas(equipamento, False, False, False)

        Assert.True(resposta.ErroComunicacao)
        ' No user reached the device.
        Assert.Empty(Carregar("users"))
    End Sub

    ''' <summary>A photo whose JSON alone passes the 2 MiB batch limit is sent in a batch of its own.</summary>
    <Fact>
    Public Sub EnviarPessoas_ComFotoMaiorQueOLote_TerminaSemErro()
        Dim id = modPUBLICO.Cria_Database(m_sessao).RetornaTabela("select id from pessoas where n_identificador = '123'").Rows(0)(0)
        Dim pasta = IO.Path.Combine(m_sessao.CaminhoApp.TrimEnd("\"c), "fotos")
        IO.Directory.CreateDirectory(pasta)
        ' 2000 × 2000 pixels at 3 bytes each is 12,000,000 bytes. A row is 6000 bytes, a multiple
        ' of 4, so the bitmap has no row padding and one Copy fills it.
        Dim pontos(2000 * 2000 * 3 - 1) As Byte
        ' Random noise compresses poorly, so the JPEG stays large. Seed 1 makes the file the same
        ' on each run.
        Call New Random(1).NextBytes(pontos)
        Using foto As New Drawing.Bitmap(2000, 2000, Drawing.Imaging.PixelFormat.Format24bppRgb)
            Dim dados = foto.LockBits(New Drawing.Rectangle(0, 0, 2000, 2000), Drawing.Imaging.ImageLockMode.WriteOnly, foto.PixelFormat)
            Runtime.InteropServices.Marshal.Copy(pontos, 0, dados.Scan0, pontos.Length)
            foto.UnlockBits(dados)
            ' The file is named after the person's database id plus -1.jpg, in a fotos folder
            ' under CaminhoApp.
            foto.Save(IO.Path.Combine(pasta, id & "-1.jpg"), Drawing.Imaging.ImageFormat.Jpeg)
        End Using

        ' Runs on another task, so a send that never ends fails after 60 seconds instead of
        ' hanging the test run.
        Dim envio = Threading.Tasks.Task.Run(Function() New ControliD(m_sessao).EnviarPessoas(m_equipamento, False, False, False))

        Assert.True(envio.Wait(TimeSpan.FromSeconds(60)), "EnviarPessoas did not finish")
        Assert.False(envio.Result.ErroComunicacao, envio.Result.MensagemErro)
    End Sub

    ''' <summary>The device's own API, as a second client of the stand-in would use it.</summary>
    Private Function Chamar(endpoint As String, corpo As JObject) As JObject
        ' Logs in on every call and passes the returned session as a query parameter of the actual
        ' request.
        Using cliente As New WebClient()
            cliente.Headers(HttpRequestHeader.ContentType) = "application/json"
            Dim sessao = JObject.Parse(cliente.UploadString(m_endereco & "login.fcgi", "{""login"":""admin"",""password"":""admin""}")).Value(Of String)("session")
            cliente.Headers(HttpRequestHeader.ContentType) = "application/json"
            Return JObject.Parse(cliente.UploadString($"{m_endereco}{endpoint}?session={sessao}", corpo.ToString()))
        End Using
    End Function

    ''' <summary>
    ''' Returns the array found under the key named by objeto in the load_objects response.
    ''' </summary>
    Private Function Carregar(objeto As String) As List(Of JObject)
        Return Chamar("load_objects.fcgi", New JObject From {{"object", objeto}})(objeto).Cast(Of JObject).ToList()
    End Function

    Private Sub Criar(objeto As String, ParamArray valores As JObject())
        Chamar("create_objects.fcgi", New JObject From {{"object", objeto}, {"values", New JArray(valores)}})
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' Stops this test's device server.
        m_dispositivo.Parar()
    End Sub
End Class
