Imports Galnelia.DBA
Imports Galnelia.Comum
Imports Galnelia.EstacionamentoWinforms

''' <summary>
''' Device and camera configuration dialogs and the fingerprint maintenance
''' of the system: each edits its row and is read back through the same code.
''' </summary>
<Collection("BancoEstacionamento")>
Public Class DispositivosFormsTests

    Private ReadOnly _banco As BancoEstacionamentoFixture

    Public Sub New(ByVal banco As BancoEstacionamentoFixture)
        _banco = banco
        Assert.True(_banco.CriouBanco)
        modPRINCIPAL.DLLSessao = BancoEstacionamentoFixture.Sessao(BancoEstacionamentoFixture.DadosConexao(), False)
    End Sub

    Private Shared Function NovoEquipamento(ByVal codigo As String, ByVal tipo As Integer, Optional ByVal config As String = "") As Integer
        Dim equipamentos As New Equipamentos(modPRINCIPAL.DLLSessao)
        equipamentos.IncluirEquipamento(New Equipamentos.stuEQUIPAMENTO With {.Codigo = codigo, .Descricao = "Equipamento " & codigo, .Tipo = tipo, .IP = "127.0.0.1", .Config = config})
        Return equipamentos.RetornaID("Equipamento " & codigo)
    End Function

    ''' <summary>
    ''' ControliD: the dialog reads the config through ControliD.ConverterConfiguracao and writes
    ''' it back in the same format, keeping what it does not show (the readers), then sends it to the
    ''' terminal (the device stand-in at 127.0.0.1 on the port typed in).
    ''' </summary>
    <Fact>
    Public Sub ControliD_GravaNoFormatoDoEquipamento()
        Dim id = NovoEquipamento("D1", 30)
        Dim controlId As New ControliD(modPRINCIPAL.DLLSessao)
        Dim dispositivo As New ControliDDevice.Dispositivo()
        Dim porta = New Uri(dispositivo.Iniciar(0)).Port

        Using frm As New frmCONFIG_CONTROL_ID
            frm.AbrirConfiguracoes(id)
            frm.Show()
            Assert.Equal(80D, frm.nudPORTA_WEB.Value)
            frm.nudPORTA_WEB.Value = porta
            frm.cboSENTIDO_CARTAO.SelectedIndex = CInt(ControliD.DadosAcesso.SentidoLeitora.Saida)
            Responde(Sub() frm.btnOK.PerformClick())
        End Using
        dispositivo.Parar()

        Dim equipamento As New Equipamentos.stuEQUIPAMENTO
        Assert.True(New Equipamentos(modPRINCIPAL.DLLSessao).LocalizarEquipamento(id, equipamento))
        controlId.CarregarConfiguracoes(equipamento)
        Dim lido = controlId.ConverterConfiguracao(equipamento.Config)
        Assert.Equal(porta, lido.PortaWeb)
        Assert.Equal(ControliD.DadosAcesso.SentidoLeitora.Saida, lido.TipoRespostaAcessoCartao)
        Assert.Equal(4, lido.Leitoras.Count)
    End Sub

    ''' <summary>
    ''' ControliD with no device listening on its port: OK shows the failure to connect and the dialog
    ''' returns (the ControliDException used to end the program).
    ''' </summary>
    <Fact>
    Public Sub ControliD_SemEquipamentoMostraAFalha()
        Dim id = NovoEquipamento("D5", 30)
        Dim ouvinte As New Net.Sockets.TcpListener(Net.IPAddress.Loopback, 0)
        ouvinte.Start()
        Dim porta = CType(ouvinte.LocalEndpoint, Net.IPEndPoint).Port
        ouvinte.Stop()

        Using frm As New frmCONFIG_CONTROL_ID
            frm.AbrirConfiguracoes(id)
            frm.Show()
            frm.nudPORTA_WEB.Value = porta
            Assert.Contains(modPRINCIPAL.DLLSessao.TraduzPalavra("Falha ao conectar com o equipamento", False, False), Responde(Sub() frm.btnOK.PerformClick()).Mensagem)
            Assert.True(frm.IsDisposed)
        End Using
    End Sub

    ''' <summary>
    ''' A field dialog writes one value per field, in order, ";"-separated with flags as 1/0, and a
    ''' new dialog reads the same values back.
    ''' </summary>
    <Fact>
    Public Sub Henry7x_GravaELeDeVolta()
        Dim id = NovoEquipamento("D2", 1)

        Using frm As New frmH7XCONFIG(False)
            frm.AbreConfiguracoes(id)
            frm.Show()
            frm.cboMODO_COMUNICACAO.SelectedIndex = 1
            frm.chkSERIAL485.Checked = True
            frm.nudPORTA_TCPIP.Value = 3000
            Responde(Sub() frm.btnOK.PerformClick())
        End Using
        Assert.StartsWith("1;1;0;3000;", New Equipamentos(modPRINCIPAL.DLLSessao).RetornaConfig(id))

        Using frm As New frmH7XCONFIG(False)
            frm.AbreConfiguracoes(id)
            Assert.Equal(1, frm.cboMODO_COMUNICACAO.SelectedIndex)
            Assert.True(frm.chkSERIAL485.Checked)
            Assert.Equal(3000D, frm.nudPORTA_TCPIP.Value)
        End Using
    End Sub

    ''' <summary>
    ''' Check-in: the equipment to release is typed by its description and kept as its id; an unknown one
    ''' is refused and nothing is written.
    ''' </summary>
    <Fact>
    Public Sub CheckIn_RecusaEquipamentoInexistente()
        Dim id = NovoEquipamento("D3", 40, "")
        Dim liberar = NovoEquipamento("D4", 1)

        Using frm As New frmCONFIG_CHECKIN
            frm.CarregarDados(id)
            frm.Show()
            frm.txtEQUIPAMENTO_LIBERAR.Text = "NAOEXISTE"
            Assert.Contains("não encontrado", Responde(Sub() frm.btnOK.PerformClick()).Mensagem)
            Assert.Equal("", New Equipamentos(modPRINCIPAL.DLLSessao).RetornaConfig(id))

            frm.txtEQUIPAMENTO_LIBERAR.Text = "Equipamento D4"
            frm.btnOK.PerformClick()
        End Using
        Assert.Equal(liberar.ToString, New Equipamentos(modPRINCIPAL.DLLSessao).RetornaConfig(id))

        Using frm As New frmCONFIG_CHECKIN
            frm.CarregarDados(id)
            Assert.Equal("Equipamento D4", frm.txtEQUIPAMENTO_LIBERAR.Text)
        End Using
    End Sub

    ''' <summary>A camera dialog saves cameras.configs and reads it back.</summary>
    <Fact>
    Public Sub Camera_GravaELeDeVolta()
        Dim cameras As New Cameras(modPRINCIPAL.DLLSessao)
        modPRINCIPAL.DLLSessao.DadosUsuario = New Usuarios.stuUSUARIOS With {.ID = 1}
        Assert.Equal(Cameras.ResultadoGravacaoCamera.GravadoComSucesso, cameras.IncluirCamera(New Cameras.stuCAMERA With {.Descricao = "Portão D", .Numero = 1, .Fabricante = Cameras.TipoFabricante.Digifort}))
        Dim id = cameras.RetornaID("Portão D")

        Using frm As New frmCONFIG_DIGIFORT
            frm.InformaCamera(id)
            frm.Show()
            frm.txtIP.Text = "10.0.0.5"
            frm.nudPORTA.Value = 8601
            frm.txtCAMERA.Text = "Entrada"
            frm.btnOK.PerformClick()
        End Using

        Using frm As New frmCONFIG_DIGIFORT
            frm.InformaCamera(id)
            Assert.Equal("10.0.0.5", frm.txtIP.Text)
            Assert.Equal(8601D, frm.nudPORTA.Value)
            Assert.Equal("Entrada", frm.txtCAMERA.Text)
        End Using
    End Sub

    ''' <summary>
    ''' Digitais kept only in the system: the list shows only the type asked for, and Excluir
    ''' removes the marked one.
    ''' </summary>
    <Fact>
    Public Sub DigitaisSomenteSistema_ListaOTipoEExclui()
        Dim db = Cria_Database(modPRINCIPAL.DLLSessao)
        db.Inicia_Insert("pessoas")
        db.Insere_Campo("nome", "Pessoa D", TiposCampos.StringType)
        db.Insere_Campo("n_identificador", "777", TiposCampos.StringType)
        db.Atualiza()
        Dim pessoaId = db.RetornaUltimoID("pessoas")
        For Each digital In {Tuple.Create("SIS1", ScannersDigitais.TiposBiometrias.SOMENTE_SISTEMA), Tuple.Create("OUT1", ScannersDigitais.TiposBiometrias.Henry7x)}
            db = Cria_Database(modPRINCIPAL.DLLSessao)
            db.Inicia_Insert("pessoas_digitais")
            db.Insere_Campo("pessoa_id", pessoaId, TiposCampos.Int32Type)
            db.Insere_Campo("dedo", 1, TiposCampos.Int32Type)
            db.Insere_Campo("template_codigo", digital.Item1, TiposCampos.StringType)
            db.Insere_Campo("tipo_biometria", CInt(digital.Item2), TiposCampos.Int32Type)
            db.Atualiza()
        Next

        Using frm As New frmMAN_DIGITAIS_SOMENTE_SISTEMA
            frm.Show()
            frm.InformaTipoBiometria(ScannersDigitais.TiposBiometrias.SOMENTE_SISTEMA)
            Assert.Equal(1, frm.dgvSISTEMA.Rows.Count)
            Assert.Equal("SIS1", frm.dgvSISTEMA.Rows(0).Cells("template_codigo").Value)
            frm.dgvSISTEMA.Rows(0).Selected = True
            Responde(Sub() frm.btnEXCLUIR.PerformClick(), DialogResult.Yes)
            Assert.Equal(0, frm.dgvSISTEMA.Rows.Count)
        End Using
        Assert.Equal(0, New PessoasDigitais(modPRINCIPAL.DLLSessao).RetornaID("SIS1"))
        Assert.NotEqual(0, New PessoasDigitais(modPRINCIPAL.DLLSessao).RetornaID("OUT1"))
    End Sub

End Class
