Imports Galnelia.BioWeb
Imports Galnelia.Comum
Imports Galnelia.EstacionamentoWinforms
Imports Galnelia.Stubs.BioWebServer

''' <summary>People on the database the configurator makes: the first person with a photo, two people without numbers, a face on the BioWeb server.</summary>
<Collection("BancoEstacionamento")>
Public Class PessoasBancoNovoTests

    Public Sub New(ByVal banco As BancoEstacionamentoFixture)
        Assert.True(banco.CriouBanco)
        EntraComoAdmin()
    End Sub

    Private Shared Function ArquivoFoto(ByVal pessoaID As Integer) As String
        Return ConexaoBancoDeDados.CaminhoLocal(BancoEstacionamentoFixture.PastaPrograma & "fotos\" & pessoaID & "-1.jpg")
    End Function

    ''' <summary>
    ''' The first person: the photo taken in the camera window goes to the first photo type, the
    ''' person is saved and reopens with the photo.
    ''' </summary>
    <Fact>
    Public Sub PessoaDados_PrimeiraPessoaComFotoDaCamera()
        Dim frm As New frmPESSOA_DADOS
        frm.Show()
        frm.Carrega_Dados_Padroes()
        frm.txtNOME.Text = "Ana Foto"
        frm.cboCLASSIF.Text = "Visitante"
        frm.cboESTADO.SelectedIndex = 2
        frm.btnALTERAR.PerformClick()
        frm.optFOTO_WEBCAM.Checked = True
        Dim aberta As Boolean
        Using relogio As New Timer With {.Interval = 100}
            ' The camera window is closed with Concluir once it has been open for a tick.
            AddHandler relogio.Tick, Sub()
                                         For Each camera In Application.OpenForms.OfType(Of frmFOTO).ToList
                                             If aberta Then camera.cmdCONCLUIR.PerformClick()
                                             aberta = True
                                         Next
                                     End Sub
            relogio.Start()
            frm.cmdFOTO_OK.PerformClick()
        End Using
        Assert.NotNull(frm.imgFOTO.Image)
        Dim respostas = Responde(Sub() frm.btnCONCLUIR.PerformClick())
        Assert.True(frm.IsDisposed, respostas.Mensagem)
        Dim id = CInt(Cria_Database(modPRINCIPAL.DLLSessao).RetornaTabela("select id from pessoas where nome = 'Ana Foto'").Rows(0)(0))
        Try
            Using reaberta As New frmPESSOA_DADOS
                reaberta.Show()
                reaberta.Carrega_dados(id)
                Assert.NotNull(reaberta.imgFOTO.Image)
            End Using
        Finally
            IO.File.Delete(ArquivoFoto(id))
        End Try
    End Sub

    ''' <summary>Empty Nº Provisório and Nº Folha stay empty, so a second person without them is saved too.</summary>
    <Fact>
    Public Sub IncluirPessoa_SegundaPessoaSemNumeros()
        Dim classificacoes As New Classificacoes(modPRINCIPAL.DLLSessao)
        classificacoes.IncluirClassificacao(New Classificacoes.stuCLASSIF With {.Descricao = "Sem Numeros"})
        Dim pessoas As New Galnelia.Estacionamento.Pessoas(modPRINCIPAL.DLLSessao)
        For Each numero In {"7101", "7102"}
            Assert.Equal(Galnelia.Estacionamento.Pessoas.ResultadoGravacaoPessoa.OK, pessoas.IncluirPessoa(New Galnelia.Estacionamento.Pessoas.stuPESSOA With {
                .Nome = "Sem Numeros " & numero, .NIdentificador = numero, .NProvisorio = "", .NFolha = "", .Estado = TipoEstadoPessoa.Livre,
                .EmpresaID = 1, .EstadoCivilID = Integer.MinValue, .ClassificacaoID = classificacoes.RetornaID("Sem Numeros")}))
        Next
        Assert.Equal("", Cria_Database(modPRINCIPAL.DLLSessao).RetornaTabela("select max(n_provisorio || n_folha) from pessoas where nome like 'Sem Numeros %'").Rows(0)(0))
    End Sub

    ''' <summary>
    ''' Biometria with BioWeb set up: Incluir offers the photo choices, the person's photo is enrolled
    ''' on the face server and listed, and Excluir takes it off the server and the list.
    ''' </summary>
    <Fact>
    Public Sub PessoaDigitais_FaceBioWebIncluiEExclui()
        Dim sessao = modPRINCIPAL.DLLSessao
        Dim db = Cria_Database(sessao)
        ' Only the BioWeb capture is offered: equipment other tests made is switched off meanwhile.
        Dim ligados = String.Join(",", db.RetornaTabela("select id from equipamentos where desativado = false").Rows.Cast(Of DataRow).Select(Function(r) r(0).ToString))
        If ligados <> "" Then db.RetornaTabela("update equipamentos set desativado = true where id in (" & ligados & ")")
        Dim servidor As New ServidorFace(21021, "galnelia", "segredo")
        servidor.Iniciar()
        Try
            sessao.SalvarConfig("CodigoClienteBioWeb", "T21")
            sessao.SalvarConfig("BioWebUrlServidor", "http://127.0.0.1:21021/")
            sessao.SalvarConfig("BioWebUsuario", "galnelia")
            sessao.SalvarConfig("BioWebSenha", "segredo")
            db.RetornaTabela("insert into pessoas (nome, n_identificador) values ('Rosa Face', '7201')")
            Dim id = CInt(db.RetornaTabela("select id from pessoas where nome = 'Rosa Face'").Rows(0)(0))
            Call New Galnelia.Estacionamento.Pessoas(sessao).SalvaFoto(id, 1, New Drawing.Bitmap(16, 12))
            Dim cliente As New FaceGalneliaComunicacao(New FaceGalneliaComunicacao.FaceGalneliaOptions With {
                .UrlServidor = "http://127.0.0.1:21021/", .Usuario = "galnelia", .Senha = "segredo"})

            Using frm As New frmPESSOA_DIGITAIS
                frm.InformaPessoa(id)
                frm.Show()
                Dim respostas = Responde(Sub() frm.btnINCLUIR.PerformClick())
                Assert.True(frm.pnlOPT_FOTO.Visible, respostas.Mensagem)
                frm.optFOTO_ATUAL.Checked = True
                respostas = Responde(Sub() frm.btnFOTO_OK.PerformClick())
                Assert.True(frm.dgvGRADE.Rows.Count = 1, respostas.Mensagem)
                Dim codigo = frm.dgvGRADE.Rows(0).Cells("template_codigo").Value.ToString
                Assert.NotEmpty(cliente.CarregarFace(codigo))

                frm.btnEXCLUIR.PerformClick()
                Responde(Sub() frm.btnEXC_OK.PerformClick())
                Assert.Equal(0, frm.dgvGRADE.Rows.Count)
                Assert.Throws(Of FaceGalneliaComunicacao.FaceException)(Function() cliente.CarregarFace(codigo))
            End Using
            IO.File.Delete(ArquivoFoto(id))
        Finally
            servidor.Parar()
            sessao.SalvarConfig("CodigoClienteBioWeb", "")
            If ligados <> "" Then db.RetornaTabela("update equipamentos set desativado = false where id in (" & ligados & ")")
        End Try
    End Sub

    ''' <summary>
    ''' Faces enrolled on BioWeb when a new person is saved: the face enrolled when the Veículos link
    ''' saves the person stays when Concluir then finds no BioWeb server.
    ''' </summary>
    <Fact>
    Public Sub PessoaDados_FaceBioWebFicaQuandoOServidorFalha()
        Dim sessao = modPRINCIPAL.DLLSessao
        Dim servidor As New ServidorFace(21046, "galnelia", "segredo")
        servidor.Iniciar()
        Dim frm As New frmPESSOA_DADOS
        Try
            sessao.SalvarConfig("CadastrarFacesAutomaticamenteBioWeb", "True")
            sessao.SalvarConfig("BioWebUrlServidor", "http://127.0.0.1:21046/")
            sessao.SalvarConfig("BioWebUsuario", "galnelia")
            sessao.SalvarConfig("BioWebSenha", "segredo")
            frm.Show()
            frm.Carrega_Dados_Padroes()
            frm.txtMATRICULA.Text = "4601"
            frm.txtNOME.Text = "Ivo Face"
            frm.cboCLASSIF.Text = "Visitante"
            frm.cboESTADO.SelectedIndex = 2
            frm.btnALTERAR.PerformClick()
            frm.optFOTO_WEBCAM.Checked = True
            Dim aberta As Boolean
            Using relogio As New Timer With {.Interval = 100}
                ' The camera window is closed with Concluir once it has been open for a tick; the vehicles window is closed.
                AddHandler relogio.Tick, Sub()
                                             For Each camera In Application.OpenForms.OfType(Of frmFOTO).ToList
                                                 If aberta Then camera.cmdCONCLUIR.PerformClick()
                                                 aberta = True
                                             Next
                                             For Each janela In Application.OpenForms.OfType(Of frmPESSOA_VEICULOS).ToList
                                                 janela.Close()
                                             Next
                                         End Sub
                relogio.Start()
                frm.cmdFOTO_OK.PerformClick()
                Dim respostas = Responde(Sub() GetType(frmPESSOA_DADOS).GetMethod("lnkVEICULOS_LinkClicked", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).
                                             Invoke(frm, {frm.lnkVEICULOS, New LinkLabelLinkClickedEventArgs(frm.lnkVEICULOS.Links(0))}))
                Assert.True(respostas.Mensagens.Count = 0, respostas.Mensagem)
            End Using
            Dim faces = "select count(*) from pessoas_digitais d inner join pessoas p on p.id = d.pessoa_id where p.nome = 'Ivo Face' and d.tipo_biometria = " & CInt(ScannersDigitais.TiposBiometrias.BiometriaWeb)
            Assert.Equal(1, CInt(Valor(faces)))

            sessao.SalvarConfig("BioWebUrlServidor", "")
            Responde(Sub() frm.btnCONCLUIR.PerformClick())
            Assert.False(frm.IsDisposed)
            Assert.Equal(1, CInt(Valor(faces)))
        Finally
            frm.Dispose()
            servidor.Parar()
            sessao.SalvarConfig("CadastrarFacesAutomaticamenteBioWeb", "False")
            Dim id = Valor("select id from pessoas where nome = 'Ivo Face'")
            If id IsNot Nothing Then IO.File.Delete(ArquivoFoto(CInt(id)))
        End Try
    End Sub

End Class
