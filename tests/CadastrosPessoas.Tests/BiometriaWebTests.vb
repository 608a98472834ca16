Imports System.Drawing
Imports Galnelia.BioWeb
Imports Galnelia.Comum
Imports Galnelia.Stubs.BioWebServer

Partial Public Class CadastrosPessoasTests

    ' Como frmPESSOA_DIGITAIS.DG710FotoBioWeb SalvarBioWeb: a face vai ao servidor (o stand-in, no endereço das
    ' configurações) e a biometria é gravada com o mesmo código; identificar a face acha a pessoa,
    ' e ExcluirBiometrias (frmPESSOA_DIGITAIS.GravacaoExclusao) a tira do servidor e do banco.
    <Fact>
    Public Sub FaceCadastradaNoBioWebIdentificaAPessoa()
        ' Runs the face-biometrics flow end to end against a local ServidorFace. BiometriaWeb
        ' registers the face using the URL and credentials saved as configs, and PessoasDigitais
        ' stores it locally under the same code. A separate FaceGalneliaComunicacao client then
        ' identifies the face and finds the person. Finally ExcluirBiometrias removes it from both
        ' the server and the database.
        Dim l As New Net.Sockets.TcpListener(Net.IPAddress.Loopback, 0)
        l.Start()
        Dim porta As Integer = CType(l.LocalEndpoint, Net.IPEndPoint).Port
        ' The listener only obtains a free port: binding to port 0 lets the OS choose one, which
        ' is read and released for ServidorFace.
        l.Stop()
        Dim servidor As New ServidorFace(porta, "galnelia", "segredo")
        servidor.Iniciar()
        Try
            Dim sessao = _banco.Sessao()
            ' These configs point BiometriaWeb at the local server, using the same user and
            ' password the server was started with.
            sessao.SalvarConfig("BioWebUrlServidor", "http://127.0.0.1:" & porta & "/")
            sessao.SalvarConfig("BioWebUsuario", "galnelia")
            sessao.SalvarConfig("BioWebSenha", "segredo")
            Dim pessoaID = _banco.IncluiPessoa(sessao, "Rosa", "7001")

            ' A small 8x8 bitmap with one red pixel serves as the face. Its BMP bytes in Base64
            ' are both the image sent to the server and, decoded back, the stored template.
            Dim foto As New Bitmap(8, 8)
            foto.SetPixel(3, 4, Color.Red)
            Dim face As String = modPUBLICO.ImagemParaBase64String(foto, Imaging.ImageFormat.Bmp)
            Dim codigo As String = Guid.NewGuid().ToString("N")
            Dim bw As New BiometriaWeb(sessao)
            Assert.False(bw.CadastrarFace(codigo, face).ErroComunicacao)
            Dim pd As New PessoasDigitais(sessao)
            pd.IncluirDigital(New PessoasDigitais.stuDIGITAL With {.PessoaID = pessoaID, .Template = Convert.FromBase64String(face),
                              .TemplateCodigo = codigo, .MatriculaDigital = "7001", .TipoBiometria = ScannersDigitais.TiposBiometrias.Face}, 0)

            Dim cliente As New FaceGalneliaComunicacao(New FaceGalneliaComunicacao.FaceGalneliaOptions With {
                .UrlServidor = "http://127.0.0.1:" & porta & "/", .Usuario = "galnelia", .Senha = "segredo"})
            Dim achada As New PessoasDigitais.stuDIGITAL
            ' IdentificarFace returns the code the server holds, RetornaID maps it to the local
            ' biometric id, and LocalizarDigital loads that row, which must point back to Rosa.
            Assert.True(pd.LocalizarDigital(pd.RetornaID(cliente.IdentificarFace(face)), achada))
            Assert.Equal(pessoaID, achada.PessoaID)

            Dim exclusao = bw.ExcluirBiometrias(New List(Of BiometriaWeb.BiometriasBioWeb) From {
                New BiometriaWeb.BiometriasBioWeb With {.BiometriaID = achada.ID, .IdExterno = codigo}})
            Assert.False(exclusao.ErroComunicacao)
            ' After exclusion the server no longer recognises the face and returns an empty
            ' string, and locally the code maps to id 0.
            Assert.Equal("", cliente.IdentificarFace(face))
            Assert.Equal(0, pd.RetornaID(codigo))
        Finally
            ' The Finally block stops the server even when an assertion fails, so the port is not
            ' left bound.
            servidor.Parar()
        End Try
    End Sub
End Class
