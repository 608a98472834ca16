Imports System.Windows.Threading
Imports Galnelia.Comum

''' <summary>
''' Dados do programa Estação: a sessão, a estação escolhida no login e o início do programa
''' (sessão, tela de abertura, banco de dados) chamado pela Application.
''' </summary>
Module modPRINCIPAL

    Public Const NomeCurtoPrograma As String = "Estacionamento.Net"
    Public _nomePrograma As String = "Galnelia Estacionamento.Net"
    Public _sessao As Sessao
    ''' <summary>Estação escolhida no login (frmLOGIN.btnOK_Click).</summary>
    Public _dadosEstacao As Estacoes.stuESTACAO
    ''' <summary>Tela de abertura aberta por frmSPLASH.AbreSplashWindow.</summary>
    Friend _splash As frmSPLASH

    ''' <summary>
    ''' Sessão, tela de abertura e banco de dados (conexao_db.ini, lido por ConexaoBancoDeDados).
    ''' Sem o arquivo, o configurador de banco é aberto e o programa termina.
    ''' </summary>
    Public Sub Inicia_APP()
        _sessao = New Sessao
        _sessao.TipoSistema = TiposSistema.Estacionamento
        _sessao.CaminhoApp = AppDomain.CurrentDomain.BaseDirectory
        _sessao.LerArquivoIdioma()
        frmSPLASH.AbreSplashWindow()
        _sessao.NomeSistema = "Estação"

        If Not IO.File.Exists(_sessao.CaminhoApp & "conexao_db.ini") Then
            frmSPLASH.FechaSplashWindow()
            MsgBox("A conexão com o banco de dados ainda não foi configurada. O sistema irá abrir o configurador de banco de dados agora.", MsgBoxStyle.Critical)
            Process.Start(_sessao.CaminhoApp & "ConfiguradorBancoDeDados.exe")
            End
        End If

        Dim dadosBanco As New ConexaoBancoDeDados(_sessao)
        Dim dadosBancoStruct As ConexaoBancoDeDados.stuCONFIG_BANCO = dadosBanco.CarregaArquivo(_sessao.CaminhoApp & "conexao_db.ini")
        _sessao.TipoBancoDeDados = dadosBancoStruct.TipoBancoDados
        _sessao.ConexaoBancoDeDados = dadosBanco.RetornaStringConexao(dadosBancoStruct, False)

        _sessao.TestaRegistroSistema()
        If Not String.IsNullOrEmpty(_sessao.RM) Then MsgBox(_sessao.RM, MsgBoxStyle.Critical)
        If _sessao.RFT Then End

        _sessao.TituloAplicacao = _sessao.LerConfig("tipo")
        _sessao.IniciaEspeciais()
        ' The title rules are those of the main program: the short name or an empty title is
        ' translated; any other title is a customized version and names the program.
        If String.IsNullOrEmpty(_sessao.TituloAplicacao) OrElse _sessao.TituloAplicacao.ToUpper = NomeCurtoPrograma.ToUpper Then
            _sessao.TituloAplicacao = _sessao.TraduzPalavra(If(ESPECIAL_MODO_BILHETERIA, "Controle de Bilheteria", NomeCurtoPrograma), False, False)
            _nomePrograma = "Galnelia " & _sessao.TituloAplicacao
        Else
            _nomePrograma = _sessao.TituloAplicacao
        End If
        _sessao.InserirValoresIniciais()
    End Sub

    Public Sub Finaliza_APP()
        If _sessao IsNot Nothing AndAlso _sessao.DadosUsuario.ID <> 0 Then _sessao.FazerLogout()
    End Sub

    Public Sub GravaErro(ByVal e As Exception)
        modPUBLICO.GravaErro(_sessao, e)
    End Sub

    Public Function EhPersonalizado() As Boolean
        Return _sessao.EhPersonalizado()
    End Function

    ''' <summary>Lets the windows already shown paint before the caller goes on.</summary>
    Public Sub DoEvents()
        Dispatcher.CurrentDispatcher.Invoke(DispatcherPriority.Background, New Action(Sub() Return))
    End Sub

End Module
