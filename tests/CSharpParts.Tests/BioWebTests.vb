Imports Galnelia.BioWeb
Imports Galnelia.Stubs.BioWebServer

Public Class BioWebTests
    Implements IDisposable

    Private ReadOnly servidor As ServidorFace
    Private ReadOnly url As String

    Public Sub New()
        ' Binding to port 0 lets the OS pick a free loopback port. The listener is stopped at once
        ' so the stub server can take that port.
        Dim l As New Net.Sockets.TcpListener(Net.IPAddress.Loopback, 0)
        l.Start()
        Dim porta As Integer = CType(l.LocalEndpoint, Net.IPEndPoint).Port
        l.Stop()
        servidor = New ServidorFace(porta, "galnelia", "segredo")
        servidor.Iniciar()
        url = "http://127.0.0.1:" & porta & "/"
    End Sub

    ''' <summary>
    ''' xUnit builds a new instance of the class for each test, so each test starts and stops its
    ''' own stub server on its own port.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        servidor.Parar()
    End Sub

    ''' <summary>
    ''' The client uses the same user as the server. Any other password makes the credentials fail.
    ''' </summary>
    Private Function Cliente(Optional senha As String = "segredo") As FaceGalneliaComunicacao
        Return New FaceGalneliaComunicacao(New FaceGalneliaComunicacao.FaceGalneliaOptions With {
            .UrlServidor = url, .Usuario = "galnelia", .Senha = senha})
    End Function

    <Fact>
    Public Sub CadastraIdentificaCarregaEExclui()
        Dim bio = Cliente()
        Dim face As String = Convert.ToBase64String(Text.Encoding.UTF8.GetBytes("rosto da pessoa 42"))
        bio.CadastrarFace("42", face)
        bio.CadastrarFace("43", Convert.ToBase64String(Text.Encoding.UTF8.GetBytes("outro rosto")))

        Assert.Equal("42", bio.IdentificarFace(face))
        Assert.Equal(face, bio.CarregarFace("42"))

        bio.ExcluirFace("42")
        ' Once face 42 is deleted, identifying the same image returns an empty string rather than
        ' throwing.
        Assert.Equal("", bio.IdentificarFace(face))
    End Sub

    <Fact>
    Public Sub RespostaDeErroLevantaFaceException()
        ' With a wrong password the server answers with an error, and the client surfaces that
        ' error as FaceException with the server's message.
        Dim ex = Assert.Throws(Of FaceGalneliaComunicacao.FaceException)(Sub() Cliente("errada").CadastrarFace("1", "AAAA"))
        Assert.Contains("inválidos", ex.MensagemErro)
    End Sub
End Class
