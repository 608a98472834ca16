Imports Galnelia.Comum
Imports Galnelia.Estacionamento

Module modPRINCIPAL

    Public _sessao As Sessao
    ''' <summary>
    ''' The kiosk's station (My.Settings.Estacao, by name): its id and name go on the payments and
    ''' receipts, its reprint fee on lost tickets. Empty when no station has that name.
    ''' </summary>
    Public _dadosEstacao As Estacoes.stuESTACAO

    ''' <summary>
    ''' Runs at Startup, before the login window: the session as the main program makes it (program
    ''' folder, language, database from conexao_db.ini, title, registration check: a clock set back
    ''' ends the program, as in the station) and the station.
    ''' The splash stays up until the login window has loaded.
    ''' </summary>
    Public Sub IniciarPrograma()
        _sessao = New Sessao
        _sessao.TipoSistema = TiposSistema.Estacionamento
        ' Ends with a separator, as file names are appended to it.
        _sessao.CaminhoApp = DirectCast(Application.Current, Application).Info.DirectoryPath & "\"
        _sessao.LerArquivoIdioma()
        frmSPLASH.AbreSplashWindow()
        _sessao.NomeSistema = "Autoatendimento"

        Dim dadosBanco As New ConexaoBancoDeDados(_sessao)
        Dim dadosBancoStruct As ConexaoBancoDeDados.stuCONFIG_BANCO = dadosBanco.CarregaArquivo(_sessao.CaminhoApp & "conexao_db.ini")
        _sessao.TipoBancoDeDados = dadosBancoStruct.TipoBancoDados
        _sessao.ConexaoBancoDeDados = dadosBanco.RetornaStringConexao(dadosBancoStruct, False)

        ' An empty title or the product's own name gives the translated product name, which
        ' frmLOGIN compares against to show its subtitle.
        _sessao.TituloAplicacao = _sessao.LerConfig("tipo")
        If String.IsNullOrEmpty(_sessao.TituloAplicacao) OrElse _sessao.TituloAplicacao.ToUpper = "ESTACIONAMENTO.NET" Then
            _sessao.TituloAplicacao = _sessao.TraduzPalavra("Estacionamento.Net")
        End If

        _sessao.TestaRegistroSistema()
        If Not String.IsNullOrEmpty(_sessao.RM) Then MsgBox(_sessao.RM, MsgBoxStyle.Critical)
        If _sessao.RFT Then End

        Dim estacoes As New Estacoes(_sessao)
        estacoes.LocalizarEstacao(My.Settings.Estacao, _dadosEstacao)
    End Sub

    ''' <summary>
    ''' Runs at Exit: records the logout of the user who logged in.
    ''' </summary>
    Public Sub FinalizaPrograma()
        If _sessao IsNot Nothing AndAlso _sessao.DadosUsuario.ID <> 0 Then _sessao.FazerLogout()
        _sessao = Nothing
    End Sub

    ''' <summary>
    ''' Writes the error to the program's error log (Log-Erros.txt in the program folder).
    ''' </summary>
    Public Sub GravaErro(ByVal ex As Exception)
        Galnelia.Comum.modPUBLICO.GravaErro(_sessao, ex)
    End Sub

End Module
