Imports Galnelia.BioWeb
Imports Galnelia.Comum
Imports Galnelia.EstacionamentoWinforms
Imports Galnelia.Stubs.BioWebServer
Imports Newtonsoft.Json.Linq

''' <summary>Biometria screen with a ControliD iDAccess registered: the device stand-in at 127.0.0.1.</summary>
<Collection("BancoEstacionamento")>
Public Class PessoaDigitaisControliDTests
    Implements IDisposable

    ''' <summary>
    ''' The device object started with Iniciar in the constructor and stopped first in Dispose.
    ''' Chamar reads back what the screen sent to it, through HTTP at m_endereco.
    ''' </summary>
    Private ReadOnly m_dispositivo As New ControliDDevice.Dispositivo()
    ''' <summary>
    ''' The device's base address. Its port goes into the equipment configuration, and Chamar
    ''' appends endpoint names such as "login.fcgi" to it directly.
    ''' </summary>
    Private ReadOnly m_endereco As String
    Private ReadOnly m_pessoaID As Integer
    ''' <summary>
    ''' A comma-separated list of the ids of equipment that was active before this test. An empty
    ''' string means none was active, and then both updates are skipped, since "in ()" would not be
    ''' valid SQL.
    ''' </summary>
    Private ReadOnly m_ligados As String

    ''' <summary>
    ''' xUnit builds a new instance for each test, so each test gets its own device, equipment B1
    ''' and person 7301, and Dispose removes them afterwards. The device is started before the
    ''' equipment is written because its port is part of the configuration.
    ''' </summary>
    Public Sub New(ByVal banco As BancoEstacionamentoFixture)
        Assert.True(banco.CriouBanco)
        EntraComoAdmin()
        m_endereco = m_dispositivo.Iniciar(0)
        Dim sessao = modPRINCIPAL.DLLSessao
        Dim db = Cria_Database(sessao)
        ' Only this ControliD is offered: equipment other tests made is switched off meanwhile.
        m_ligados = String.Join(",", db.RetornaTabela("select id from equipamentos where desativado = false").Rows.Cast(Of DataRow).Select(Function(r) r(0).ToString))
        ' After this update, B1 is the only active equipment, so the screens below find no other
        ' equipment to choose.
        If m_ligados <> "" Then db.RetornaTabela("update equipamentos set desativado = true where id in (" & m_ligados & ")")
        Dim config = New ControliD(sessao).ConverterConfiguracao(New ControliD.DadosConfiguracao With {.PortaWeb = New Uri(m_endereco).Port})
        Call New Equipamentos(sessao).IncluirEquipamento(New Equipamentos.stuEQUIPAMENTO With {
            .Codigo = "B1", .Descricao = "Bio ControliD", .Tipo = TipoEquipamento.ControliDiDAccess, .TipoComunicacao = TipoComunicacao.TCP, .IP = "127.0.0.1", .Config = config})
        ' The identifier 7301 links this person to MatriculaDigital "7301" and to the user_id
        ' checked on the device. Dispose deletes the person by this identifier.
        db.RetornaTabela("insert into pessoas (nome, n_identificador, horario_id, estado) values ('Bia Digital', '7301', 1, 0)")
        m_pessoaID = CInt(Valor("select id from pessoas where n_identificador = '7301'"))
    End Sub

    ''' <summary>
    ''' Undoes the constructor: it stops the device, deletes the person and both equipment codes,
    ''' then switches back on only the ids recorded in m_ligados. B2 exists only after one of the
    ''' tests; when it is absent, the delete simply matches no row.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        m_dispositivo.Parar()
        Dim db = Cria_Database(modPRINCIPAL.DLLSessao)
        db.RetornaTabela("delete from pessoas where n_identificador = '7301'")
        db.RetornaTabela("delete from equipamentos where codigo in ('B1', 'B2')")
        If m_ligados <> "" Then db.RetornaTabela("update equipamentos set desativado = false where id in (" & m_ligados & ")")
    End Sub

    ''' <summary>Incluir opens the capture on the ControliD; Capturar with no reader says so and the screen stays.</summary>
    <Fact>
    Public Sub Capturar_SemLeitor_AvisaEATelaFica()
        ' Using disposes the form even when an assertion fails partway through.
        Using frm As New frmPESSOA_DIGITAIS
            frm.InformaPessoa(m_pessoaID)
            frm.Show()
            frm.btnINCLUIR.PerformClick()
            Assert.True(frm.pnlCAPTURA.Visible)
            Assert.Equal("Control ID", frm.cboTIPO_BIOMETRIA.Text)

            ' Responde runs the click and collects what the form reported. Here the message must
            ' name the missing reader.
            Dim respostas = Responde(Sub() frm.cmdCAPTURAR.PerformClick())
            Assert.Contains("Leitor biométrico não conectado", respostas.Mensagem)
            ' After the warning, the form is still open and the capture panel and its button stay
            ' usable.
            Assert.False(frm.IsDisposed)
            Assert.True(frm.pnlCAPTURA.Visible)
            Assert.True(frm.cmdCAPTURAR.Enabled)
        End Using
    End Sub

    ''' <summary>
    ''' A saved ControliD fingerprint: Alterar opens it with the ControliD chosen, Comunicar sends it
    ''' to the terminal, Excluir (all, on the equipment too) takes it off the list and the terminal.
    ''' </summary>
    <Fact>
    Public Sub DigitalSalva_AlterarAbreComControliD_ComunicarEnviaAoEquipamento()
        ' The fingerprint is written straight through PessoasDigitais rather than through the
        ' screen. Its template bytes are compared further down, in Base64, with what the device
        ' receives.
        Call New PessoasDigitais(modPRINCIPAL.DLLSessao).IncluirDigital(New PessoasDigitais.stuDIGITAL With {
            .PessoaID = m_pessoaID, .Dedo = 0, .TipoBiometria = ScannersDigitais.TiposBiometrias.ControliD,
            .Template = {1, 2, 3, 4}, .TemplateCodigo = "7301 - 1", .TemplateQualidade = 80, .MatriculaDigital = "7301"})
        Using frm As New frmPESSOA_DIGITAIS
            frm.InformaPessoa(m_pessoaID)
            frm.Show()
            ' The person was created fresh in the constructor, so this fingerprint is the only
            ' row.
            Assert.Equal(1, frm.dgvGRADE.Rows.Count)
            Assert.Equal("Control ID", frm.dgvGRADE.Rows(0).Cells("biometria_nome").Value)

            ' Alterar acts on the selected row, so it is selected first.
            frm.dgvGRADE.Rows(0).Selected = True
            frm.btnALTERAR.PerformClick()
            Assert.True(frm.pnlDIGITAL.Visible)
            Assert.Equal("Control ID", frm.cboTIPO_BIOMETRIA.Text)
            ' Its send dates list code, description and date.
            GetType(frmPESSOA_DIGITAIS).GetMethod("lnkVER_DATAS_ENVIOS_LinkClicked", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).
                Invoke(frm, {frm.lnkVER_DATAS_ENVIOS, New LinkLabelLinkClickedEventArgs(frm.lnkVER_DATAS_ENVIOS.Links(0))})
            ' The link handler is non-public and is invoked by reflection with the link's first
            ' Link. The visible panel shows that it ran, and Fechar closes it before Comunicar.
            Assert.True(frm.pnlDATAS_ENVIOS.Visible)
            frm.btnDIG_FECHAR.PerformClick()

            ' Opening Comunicar leaves Atualizar selected by default, and that option is what
            ' sends the fingerprint.
            frm.btnCOM_ABRIR.PerformClick()
            Assert.True(frm.optCOM_ATUALIZAR.Checked)
            frm.btnCOM_OK.PerformClick()
            ' The send completes after the click returns. The loop pumps messages with DoEvents
            ' and polls the device every 50 ms, for up to 30 seconds.
            Dim limite = Date.Now.AddSeconds(30)
            Do
                Application.DoEvents()
                Threading.Thread.Sleep(50)
            Loop Until Chamar("templates").Count > 0 OrElse Date.Now > limite
            ' Single fails both when nothing arrived before the deadline and when more than one
            ' template arrived.
            Dim enviado = Chamar("templates").Single()
            ' The device user id is the matricula "7301" taken as a number.
            Assert.Equal(7301L, enviado.Value(Of Long)("user_id"))
            Assert.Equal(Convert.ToBase64String({1, 2, 3, 4}), enviado.Value(Of String)("template"))

            ' Excluir todas, also on the equipment (Yes).
            frm.btnEXCLUIR.PerformClick()
            frm.optEXC_TODAS.Checked = True
            ' The Yes answer to the form's question also deletes the fingerprint on the equipment,
            ' so afterwards both the grid and the device's template list are empty.
            Responde(Sub() frm.btnEXC_OK.PerformClick(), DialogResult.Yes)
            Assert.Equal(0, frm.dgvGRADE.Rows.Count)
            Assert.Empty(Chamar("templates"))
        End Using
    End Sub

    ''' <summary>
    ''' With another biometric equipment listed first, the Capturar link of an opened ControliD
    ''' fingerprint shows the equipment choice on the ControliD.
    ''' </summary>
    <Fact>
    Public Sub AlterarCapturar_ComOutroEquipamento_EscolheOControliD()
        ' A serial turnstile with no Config, added after B1. Dispose removes it by the code B2.
        Call New Equipamentos(modPRINCIPAL.DLLSessao).IncluirEquipamento(New Equipamentos.stuEQUIPAMENTO With {
            .Codigo = "B2", .Descricao = "Bio Catraca", .Tipo = TipoEquipamento.CatracasMecanicas_II, .TipoComunicacao = TipoComunicacao.Serial})
        Call New PessoasDigitais(modPRINCIPAL.DLLSessao).IncluirDigital(New PessoasDigitais.stuDIGITAL With {
            .PessoaID = m_pessoaID, .Dedo = 0, .TipoBiometria = ScannersDigitais.TiposBiometrias.ControliD,
            .Template = {5, 6}, .TemplateCodigo = "7301 - 2", .MatriculaDigital = "7301"})
        Using frm As New frmPESSOA_DIGITAIS
            frm.InformaPessoa(m_pessoaID)
            frm.Show()
            ' Checks the starting state: before Capturar, the equipment choice is not yet the
            ' ControliD.
            Assert.NotEqual("Control ID", frm.cmbSEL_EQUIP.Text)
            frm.dgvGRADE.Rows(0).Selected = True
            frm.btnALTERAR.PerformClick()
            GetType(frmPESSOA_DIGITAIS).GetMethod("lnkCAPTURAR_LinkClicked", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).
                Invoke(frm, {frm.lnkCAPTURAR, New LinkLabelLinkClickedEventArgs(frm.lnkCAPTURAR.Links(0))})
            ' The Capturar link shows the selection panel and switches the choice to the
            ' ControliD.
            Assert.True(frm.pnlSELECIONAR_EQUIP.Visible)
            Assert.Equal("Control ID", frm.cmbSEL_EQUIP.Text)
        End Using
    End Sub

    ''' <summary>With the operator password set, a double-click on a fingerprint asks for it as Alterar does; cancelled, nothing opens.</summary>
    <Fact>
    Public Sub DuploCliqueNaDigital_PedeASenhaDeOperador()
        Call New PessoasDigitais(modPRINCIPAL.DLLSessao).IncluirDigital(New PessoasDigitais.stuDIGITAL With {
            .PessoaID = m_pessoaID, .Dedo = 0, .TipoBiometria = ScannersDigitais.TiposBiometrias.ControliD,
            .Template = {7, 8}, .TemplateCodigo = "7301 - 3", .MatriculaDigital = "7301"})
        ' The user data is read, changed and written back, so the session holds the operator
        ' password that Alterar and the double-click ask for.
        Dim usuario = modPRINCIPAL.DLLSessao.DadosUsuario
        usuario.SenhaCadastro = "op46"
        modPRINCIPAL.DLLSessao.DadosUsuario = usuario
        ' Set by the timer when the password form appears.
        Dim pediu As Boolean
        Using frm As New frmPESSOA_DIGITAIS
            frm.InformaPessoa(m_pessoaID)
            frm.Show()
            frm.dgvGRADE.Rows(0).Selected = True
            ' The timer ticks on the UI thread while DuploClique is still running, inside the
            ' password form's message loop. It cancels each frmSENHA_USUARIO it finds, which lets
            ' the double-click return.
            Using relogio As New Timer With {.Interval = 50}
                AddHandler relogio.Tick, Sub()
                                             For Each senha In Application.OpenForms.OfType(Of frmSENHA_USUARIO).ToList
                                                 pediu = True
                                                 senha.btnCANCELAR.PerformClick()
                                             Next
                                         End Sub
                relogio.Start()
                DuploClique(frm, 0)
            End Using
            Assert.True(pediu)
            ' The password was cancelled, so the fingerprint panel never opens.
            Assert.False(frm.pnlDIGITAL.Visible)
        End Using
    End Sub

    ''' <summary>A double-click on the grid's header with no fingerprint listed opens nothing and the screen stays.</summary>
    <Fact>
    Public Sub DuploCliqueNoCabecalho_SemDigitais_NadaAbre()
        Using frm As New frmPESSOA_DIGITAIS
            frm.InformaPessoa(m_pessoaID)
            frm.Show()
            Assert.Equal(0, frm.dgvGRADE.Rows.Count)
            ' Row -1 stands for the header, and nothing is listed to open.
            DuploClique(frm, -1)
            Assert.False(frm.pnlDIGITAL.Visible)
        End Using
    End Sub

    ''' <summary>Receber on "Todos que permitem acesso" when the person's level lists no equipment asks for one equipment.</summary>
    <Fact>
    Public Sub ReceberTodosQuePermitemAcesso_PessoaSemEquipamento_PedeUmEquipamento()
        Using frm As New frmPESSOA_DIGITAIS
            frm.InformaPessoa(m_pessoaID)
            frm.Show()
            frm.btnCOM_ABRIR.PerformClick()
            ' Index 1 is chosen together with Receber. The person was created without equipment,
            ' so the form must ask for a specific one.
            frm.cmbEQUIPAMENTO.SelectedIndex = 1
            frm.optCOM_RECEBER.Checked = True
            Dim respostas = Responde(Sub() frm.btnCOM_OK.PerformClick())
            Assert.Contains("Selecione um equipamento em específico", respostas.Mensagem)
        End Using
    End Sub

    ''' <summary>
    ''' With two BioWeb faces, the first opened by double-click and saved from the person's photo
    ''' is sent to the face server under its own code and stored on its own row.
    ''' </summary>
    <Fact>
    Public Sub FaceBioWebAlterada_FicaComOProprioCodigo()
        Dim sessao = modPRINCIPAL.DLLSessao
        ' Each BioWeb test uses its own port (21021, 21046 and 21047), so these servers do not
        ' collide. The same user and password are saved in the config below.
        Dim servidor As New ServidorFace(21047, "galnelia", "segredo")
        servidor.Iniciar()
        Try
            ' Only CodigoClienteBioWeb is cleared in Finally.
            sessao.SalvarConfig("CodigoClienteBioWeb", "T47")
            sessao.SalvarConfig("BioWebUrlServidor", "http://127.0.0.1:21047/")
            sessao.SalvarConfig("BioWebUsuario", "galnelia")
            sessao.SalvarConfig("BioWebSenha", "segredo")
            Dim face As Byte()
            ' A 4×4 bitmap encoded as BMP becomes the template of both faces, and the later
            ' assertion compares it with the stored bytes.
            Using bmp As New IO.MemoryStream
                Call New Drawing.Bitmap(4, 4).Save(bmp, Drawing.Imaging.ImageFormat.Bmp)
                face = bmp.ToArray
            End Using
            ' Fingers 0 and 1 give two face rows, with the codes face7301-0 and face7301-1.
            For Each dedo In {0, 1}
                Call New PessoasDigitais(sessao).IncluirDigital(New PessoasDigitais.stuDIGITAL With {
                    .PessoaID = m_pessoaID, .Dedo = dedo, .TipoBiometria = ScannersDigitais.TiposBiometrias.Face,
                    .Template = face, .TemplateCodigo = "face7301-" & dedo, .MatriculaDigital = "7301"})
            Next
            ' Photo type 1 is stored as the file "<id>-1.jpg", which Finally deletes.
            Call New Galnelia.Estacionamento.Pessoas(sessao).SalvaFoto(m_pessoaID, 1, New Drawing.Bitmap(16, 12))

            Using frm As New frmPESSOA_DIGITAIS
                frm.InformaPessoa(m_pessoaID)
                frm.Show()
                frm.dgvGRADE.Rows(0).Selected = True
                DuploClique(frm, 0)
                ' Capturar on the opened face offers the photo choices; the person's photo is sent.
                GetType(frmPESSOA_DIGITAIS).GetMethod("lnkCAPTURAR_LinkClicked", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).
                    Invoke(frm, {frm.lnkCAPTURAR, New LinkLabelLinkClickedEventArgs(frm.lnkCAPTURAR.Links(0))})
                frm.optFOTO_ATUAL.Checked = True
                Dim respostas = Responde(Sub() frm.btnFOTO_OK.PerformClick())
                ' The message collected by Responde is shown if the result panel is not visible.
                Assert.True(frm.pnlRESULTADO_BIOWEB.Visible, respostas.Mensagem)
            End Using

            ' Saving from the photo replaces the BMP template, so the stored bytes differ.
            Dim gravada = CType(Valor("select template from pessoas_digitais where template_codigo = 'face7301-0'"), Byte())
            Assert.NotEqual(face, gravada)
            Dim cliente As New FaceGalneliaComunicacao(New FaceGalneliaComunicacao.FaceGalneliaOptions With {
                .UrlServidor = "http://127.0.0.1:21047/", .Usuario = "galnelia", .Senha = "segredo"})
            ' The server holds, under the code face7301-0, exactly the bytes on that row, so the
            ' face kept its own code.
            Assert.Equal(Convert.ToBase64String(gravada), cliente.CarregarFace("face7301-0"))
        Finally
            ' Runs whether or not an assertion failed, so the next test finds the port free and no
            ' client code set.
            servidor.Parar()
            sessao.SalvarConfig("CodigoClienteBioWeb", "")
            IO.File.Delete(ConexaoBancoDeDados.CaminhoLocal(BancoEstacionamentoFixture.PastaPrograma & "fotos\" & m_pessoaID & "-1.jpg"))
        End Try
    End Sub

    ''' <summary>A double-click on a cell of the grid, row -1 the header (Mono's DataGridView cannot raise it there).</summary>
    Private Shared Sub DuploClique(ByVal frm As frmPESSOA_DIGITAIS, ByVal linha As Integer)
        ' Always double-clicks column 1. The handler is non-public, so it is invoked through
        ' reflection.
        GetType(frmPESSOA_DIGITAIS).GetMethod("dgvGRADE_CellDoubleClick", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(frm, {frm.dgvGRADE, New DataGridViewCellEventArgs(1, linha)})
    End Sub

    ''' <summary>
    ''' Returns the device's list for the object name, such as "templates". It logs in on every call
    ''' and uses the session it gets back.
    ''' </summary>
    Private Function Chamar(ByVal objeto As String) As JArray
        Using cliente As New Net.WebClient
            cliente.Headers(Net.HttpRequestHeader.ContentType) = "application/json"
            ' Logs in with admin and admin, and reads the session token from the "session" field
            ' of the JSON reply.
            Dim sessao = JObject.Parse(cliente.UploadString(m_endereco & "login.fcgi", "{""login"":""admin"",""password"":""admin""}")).Value(Of String)("session")
            ' The Content-Type is set again before the second upload.
            cliente.Headers(Net.HttpRequestHeader.ContentType) = "application/json"
            ' Posts {"object": name} to load_objects and takes the array held under that same name
            ' in the reply.
            Return CType(JObject.Parse(cliente.UploadString(m_endereco & "load_objects.fcgi?session=" & sessao, New JObject From {{"object", objeto}}.ToString))(objeto), JArray)
        End Using
    End Function

End Class
