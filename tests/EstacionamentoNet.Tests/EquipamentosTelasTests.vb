Imports Galnelia.Comum
Imports Galnelia.EstacionamentoWinforms
Imports Newtonsoft.Json.Linq

''' <summary>
''' Equipment screens: saving an equipment, Enviar e Receber with a ControliD terminal
''' (the device stand-in at 127.0.0.1) and the equipment offered for specific messages.
''' </summary>
<Collection("BancoEstacionamento")>
Public Class EquipamentosTelasTests

    Public Sub New(ByVal banco As BancoEstacionamentoFixture)
        Assert.True(banco.CriouBanco)
        modPRINCIPAL.DLLSessao = BancoEstacionamentoFixture.Sessao(BancoEstacionamentoFixture.DadosConexao(), False)
        modPRINCIPAL.DLLSessao.DadosUsuario = New Usuarios.stuUSUARIOS With {.ID = 1}
    End Sub

    Private Shared Function Linhas(ByVal sql As String) As List(Of String)
        Return Cria_Database(modPRINCIPAL.DLLSessao).RetornaTabela(sql).Rows.Cast(Of DataRow).Select(Function(r) String.Join(":", r.ItemArray)).ToList
    End Function

    Private Shared Function NovoEquipamento(ByVal descricao As String, ByVal tipo As Integer, ByVal ip As String, Optional ByVal config As String = "") As Integer
        Dim equipamentos As New Equipamentos(modPRINCIPAL.DLLSessao)
        Assert.Equal(Equipamentos.ResultadoGravacaoEquipamento.Sucesso, equipamentos.IncluirEquipamento(New Equipamentos.stuEQUIPAMENTO With {
            .Codigo = descricao, .Descricao = descricao, .Tipo = tipo, .TipoComunicacao = TipoComunicacao.TCP, .IP = ip, .Config = config}))
        Return equipamentos.RetornaID(descricao)
    End Function

    ''' <summary>
    ''' An empty code and a repeated description are refused with their messages; a new equipment
    ''' is saved and the form keeps its id (what the settings dialog then writes to).
    ''' </summary>
    <Fact>
    Public Sub Equipamento_RecusaCodigoVazioEDescricaoRepetida_GuardaOIdDoNovo()
        Dim frm As New frmEQUIPAMENTOS_DADOS
        frm.Show()
        frm.cboMODELO.SelectedValue = CInt(TipoEquipamento.ControliDiDAccess)
        frm.txtDESCRICAO.Text = "Portaria Leste"
        frm.txtIP.Text = "127.0.0.31"
        Assert.Contains("Preencha o campo código", Responde(Sub() frm.btnCONCLUIR.PerformClick()).Mensagem)
        Assert.Empty(Linhas("select id from equipamentos where descricao = 'Portaria Leste'"))

        frm.txtCODIGO.Text = "L1"
        frm.btnCONCLUIR.PerformClick()
        Assert.True(frm.IsDisposed)
        Assert.Equal({frm.xID_EQUIPAMENTOS & ":L1"}, Linhas("select id, codigo from equipamentos where descricao = 'Portaria Leste'"))

        frm = New frmEQUIPAMENTOS_DADOS
        frm.Show()
        frm.cboMODELO.SelectedValue = CInt(TipoEquipamento.ControliDiDAccess)
        frm.txtCODIGO.Text = "L2"
        frm.txtDESCRICAO.Text = "Portaria Leste"
        frm.txtIP.Text = "127.0.0.32"
        Assert.Contains("Já existe um equipamento cadastrado com esta descrição", Responde(Sub() frm.btnCONCLUIR.PerformClick()).Mensagem)
        Assert.Single(Linhas("select id from equipamentos where descricao = 'Portaria Leste'"))
        frm.Close()
    End Sub

    ''' <summary>
    ''' Enviar e Receber with a ControliD selected, two runs in one window: the first sends date/time
    ''' and the people to the terminal, the second brings its access log into eventos_registros (under
    ''' Mono the second run hung on the progress bar made on the first run's thread).
    ''' </summary>
    <Fact>
    Public Sub EnviarReceber_ControliD_EnviaPessoasERecebeOsAcessos()
        Dim dispositivo As New ControliDDevice.Dispositivo()
        Dim endereco = dispositivo.Iniciar(0)
        Try
            Dim config = New ControliD(modPRINCIPAL.DLLSessao).ConverterConfiguracao(New ControliD.DadosConfiguracao With {.PortaWeb = New Uri(endereco).Port})
            Dim id = NovoEquipamento("Catraca Envio", TipoEquipamento.ControliDiDAccess, "127.0.0.1", config)
            Cria_Database(modPRINCIPAL.DLLSessao).RetornaTabela("insert into pessoas (nome, n_identificador, horario_id, estado) values ('Rui Envio', '7701', 1, 0), ('Sara Envio', '7702', 1, 0)")
            Dim hora = New DateTimeOffset(2024, 3, 5, 8, 30, 15, TimeSpan.Zero).ToUnixTimeSeconds()
            Chamar(endereco, "create_objects.fcgi", New JObject From {{"object", "access_logs"}, {"values", New JArray(
                New JObject From {{"time", hora}, {"event", 7}, {"user_id", 7701}, {"portal_id", 1}})}})

            Dim frm As New frmENVIAR_RECEBER
            frm.Show()
            frm.dgvGRADE.ClearSelection()
            frm.dgvGRADE.Rows.Cast(Of DataGridViewRow).Single(Function(r) CInt(r.Cells(0).Value) = id).Selected = True
            frm.btnCOMUNICAR.PerformClick()
            Assert.True(frm.pnlCOMU.Visible)
            ' A run has ended when its "comunicação concluída" is written and Iniciar is enabled again.
            Dim concluida = modPRINCIPAL.DLLSessao.TraduzPalavra("comunicação concluída")
            Dim Iniciar = Sub(vezes As Integer)
                              frm.btnINICIAR.PerformClick()
                              Dim limite = Date.Now.AddSeconds(60)
                              Do
                                  Application.DoEvents()
                                  Threading.Thread.Sleep(50)
                              Loop Until (frm.rtbCOMU.Text.Split({concluida}, StringSplitOptions.None).Length > vezes AndAlso frm.btnINICIAR.Enabled) OrElse Date.Now > limite
                          End Sub
            frm.chkDATAHORA.Checked = True
            frm.chkPESSOAS.Checked = True
            Iniciar(1)
            Dim nomes = Chamar(endereco, "load_objects.fcgi", New JObject From {{"object", "users"}})("users").Select(Function(u) u.Value(Of String)("name"))
            Assert.Contains("Rui Envio", nomes)
            Assert.Contains("Sara Envio", nomes)

            frm.chkDATAHORA.Checked = False
            frm.chkPESSOAS.Checked = False
            frm.chkBATIDAS.Checked = True
            Iniciar(2)
            Assert.True(frm.btnINICIAR.Enabled)
            frm.Close()
            Assert.True(frm.IsDisposed)
            Assert.Equal({"7701"}, Linhas("select n_identificador from eventos_registros where equipamento_id = " & id))
        Finally
            dispositivo.Parar()
        End Try
    End Sub

    ''' <summary>Specific messages are offered only for the models they are sent to (a Henry, not a ControliD).</summary>
    <Fact>
    Public Sub MensagensEspecificas_OfereceSoOsEquipamentosQueRecebem()
        NovoEquipamento("Henry Mensagens", TipoEquipamento.Primme, "127.0.0.33")
        NovoEquipamento("ControliD Mensagens", TipoEquipamento.ControliDiDAccess, "127.0.0.34")

        Dim frm As New frmMENSAGENS_ESPECIFICAS
        frm.Show()
        Dim oferecidos = frm.cboEQUIPAMENTO.Items.Cast(Of DataRowView).Select(Function(r) r("descricao").ToString).ToList
        frm.Close()

        Assert.Contains("Henry Mensagens - Henry Mensagens", oferecidos)
        Assert.DoesNotContain("ControliD Mensagens - ControliD Mensagens", oferecidos)
    End Sub

    ''' <summary>The device's own API, as a second client of the stand-in would use it.</summary>
    Private Shared Function Chamar(ByVal endereco As String, ByVal endpoint As String, ByVal corpo As JObject) As JObject
        Using cliente As New Net.WebClient()
            cliente.Headers(Net.HttpRequestHeader.ContentType) = "application/json"
            Dim sessao = JObject.Parse(cliente.UploadString(endereco & "login.fcgi", "{""login"":""admin"",""password"":""admin""}")).Value(Of String)("session")
            cliente.Headers(Net.HttpRequestHeader.ContentType) = "application/json"
            Return JObject.Parse(cliente.UploadString($"{endereco}{endpoint}?session={sessao}", corpo.ToString()))
        End Using
    End Function

End Class
