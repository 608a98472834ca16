Imports Galnelia.Comum

Module modPRINCIPAL

    ''' <summary>
    ''' The viewer's session: made by CriarSessao when the window is created, set to Nothing when it
    ''' closes.
    ''' </summary>
    Public SessaoSistema As Sessao

    ''' <summary>
    ''' The session as the main program makes it at start: the program folder (ending with a
    ''' separator, as file names are appended to it), the language file, and the database named in
    ''' conexao_db.ini there.
    ''' </summary>
    Public Sub CriarSessao()
        SessaoSistema = New Sessao
        SessaoSistema.TipoSistema = TiposSistema.Estacionamento
        SessaoSistema.CaminhoApp = AppDomain.CurrentDomain.BaseDirectory
        SessaoSistema.LerArquivoIdioma()

        Dim dadosBanco As New ConexaoBancoDeDados(SessaoSistema)
        Dim dadosBancoStruct As ConexaoBancoDeDados.stuCONFIG_BANCO = dadosBanco.CarregaArquivo(SessaoSistema.CaminhoApp & "conexao_db.ini")
        SessaoSistema.TipoBancoDeDados = dadosBancoStruct.TipoBancoDados
        SessaoSistema.ConexaoBancoDeDados = dadosBanco.RetornaStringConexao(dadosBancoStruct, False)
    End Sub

    ''' <summary>
    ''' A System.Drawing picture as a WPF image source (re-encoded as PNG in memory); Nothing gives
    ''' Nothing.
    ''' </summary>
    Public Function ConverterBitmapEmBitmapImage(ByVal imagem As System.Drawing.Image) As BitmapImage
        If imagem Is Nothing Then Return Nothing
        Dim ms As New IO.MemoryStream
        imagem.Save(ms, System.Drawing.Imaging.ImageFormat.Png)
        ms.Position = 0
        Dim bi As New BitmapImage
        bi.BeginInit()
        bi.StreamSource = ms
        bi.EndInit()
        Return bi
    End Function

End Module
