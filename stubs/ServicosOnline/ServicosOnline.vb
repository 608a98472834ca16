' Stand-in for the maker's online services server (automatic update, remote backup, remote log,
' reseller support data, advertisement clicks). That server can't be had here: nothing is sent,
' no update or backup contract is found and the answers say the server could not be reached.
' What these calls keep locally (configs, downloaded installer) is read for real.

Imports System.IO
Imports Galnelia.DBA

''' <summary>
''' Serviços online do fabricante (atualização automática, backup remoto, log remoto, dados do
''' suporte técnico).
''' </summary>
Public Class ServicosOnline

    Public Enum TipoServicoOnline
        AtualizacaoAutomatica = 1
        BackupRemoto = 2
    End Enum

    Public Enum ResultadoVerificacaoAtualizacaoAutomatica
        VersaoDisponivel = 0
        VersaoMaisRecente
        ContratoNaoEncontrado
        ContratoVencido
        FalhaAutenticacao
        FalhaConexaoServidor
    End Enum

    Public Enum ResultadoVerificacaoBackupRemoto
        ContratoOK = 0
        ContratoNaoEncontrado
        ContratoVencido
        UsuarioNaoEncontrado
        ErroAutenticacao
        ErroConsultaServico
    End Enum

    Public Enum ResultadoSalvarLogRemoto
        LogSalvo = 0
        ErroAutenticacao
        ErroConsultaServico
        FalhaAutenticacao
        FalhaConexaoServidor
    End Enum

    Private m_sessao As Sessao
    Private m_versao As Version = New Version(0, 0, 0)

    Public Sub New(ByVal Sessao As Sessao)
        m_sessao = Sessao
    End Sub

    ''' <summary>Versão do programa em execução (comparada com a baixada).</summary>
    Public Sub InformaVersao(ByVal Maior As String, ByVal Menor As String, ByVal Build As String)
        m_versao = New Version(CInt(Val(Maior)), CInt(Val(Menor)), CInt(Val(Build)))
    End Sub

    ''' <summary>Consulta o contrato de atualização automática: o servidor não responde.</summary>
    Public Function VerificaAtualizacaoAutomatica(ByVal CNPJ As String, ByVal EmpresaID As Integer, ByRef Versao As String, ByRef UrlDownload As String) As ResultadoVerificacaoAtualizacaoAutomatica
        Return ResultadoVerificacaoAtualizacaoAutomatica.FalhaConexaoServidor
    End Function

    ''' <summary>Consulta o contrato de backup remoto: o servidor não responde.</summary>
    Public Function VerificaBackupRemoto(ByVal CNPJ As String, ByVal EmpresaID As Integer, ByRef ServicoID As Integer,
                                         ByRef UsuarioFTP As String, ByRef SenhaFTP As String, ByRef DiretorioFTP As String) As ResultadoVerificacaoBackupRemoto
        Return ResultadoVerificacaoBackupRemoto.ErroConsultaServico
    End Function

    ''' <summary>Log do serviço no servidor: nada é enviado.</summary>
    Public Function SalvarLog(ByVal EmpresaID As Integer, ByVal Inicio As Date, ByVal Fim As Date, ByVal Mensagem As String, ByVal Tipo As TipoServicoOnline) As ResultadoSalvarLogRemoto
        Return ResultadoSalvarLogRemoto.FalhaConexaoServidor
    End Function

    ''' <summary>Histórico do serviço guardado no servidor: o servidor não responde (Nothing).</summary>
    Public Function RetornaLog(ByVal CNPJ As String, ByVal Tipo As TipoServicoOnline) As DataTable
        Return Nothing
    End Function

    ''' <summary>
    ''' True quando há um instalador baixado (configs UltVersaoBaixada / UltCaminhoVersaoBaixada)
    ''' mais novo que a versão informada; Caminho traz o arquivo.
    ''' </summary>
    Public Function VerificaInstalarAtualizacao(ByRef Caminho As String) As Boolean
        Dim versao As Version = Nothing
        Dim arquivo As String = m_sessao.LerConfig("UltCaminhoVersaoBaixada")
        If Not Version.TryParse(m_sessao.LerConfig("UltVersaoBaixada").Replace("_", "."), versao) Then Return False
        If arquivo = "" OrElse Not File.Exists(arquivo.Replace("\", Path.DirectorySeparatorChar)) Then Return False
        If versao <= m_versao Then Return False
        Caminho = arquivo
        Return True
    End Function

    ''' <summary>
    ''' Dados do suporte técnico: os gravados nas configurações (SuporteNome, SuporteEmail,
    ''' SuporteEndereco); o servidor da revenda não responde.
    ''' </summary>
    Public Sub RetornaDadosSuporteTecnicoRevenda(ByVal CNPJ As String, ByRef Nome As String, ByRef Email As String,
                                                 ByRef Endereco As String, ByRef Endereco2 As String, ByRef Telefone As String)
        Nome = m_sessao.LerConfig("SuporteNome")
        Email = m_sessao.LerConfig("SuporteEmail")
        Endereco = m_sessao.LerConfig("SuporteEndereco")
    End Sub

    ''' <summary>Clique numa propaganda: nada é enviado.</summary>
    Public Sub SalvaClickPropaganda(ByVal PropagandaID As Integer)
    End Sub

    ''' <summary>Cor da propaganda a partir do valor RGB (0xRRGGBB).</summary>
    Public Shared Function RetornaCorPropaganda(ByVal CorRGB As Integer) As Color
        Return Color.FromArgb(255, (CorRGB >> 16) And &HFF, (CorRGB >> 8) And &HFF, CorRGB And &HFF)
    End Function

End Class

''' <summary>
''' Transferência de arquivos do serviço online (tipos de resposta e opções).
''' </summary>
Public Class Download

    Public Enum RespostaUploadArquivo
        Ok = 0
        Cancelada
        ArquivoLocalInvalido
        LimiteEsgotado
        FalhaApagarArquivosAntigos
        FalhaServidor
        ErroExecucao
    End Enum

    Public Enum RespostaDownloadArquivo
        OK = 0
        Download
        Cancelado
        ErroConexao
        ErroCaminhoLocal
        ErroDownload
    End Enum

    Public Enum TipoAcaoLimiteEsgotado
        Salvar = 0
    End Enum

    Public Enum TipoAcaoArquivoExiste
        Renomear = 0
    End Enum

End Class

''' <summary>
''' Envio dos dados do software registrado ao fabricante: nada é enviado.
''' </summary>
Public Class EnviarDadosSoftware

    Private m_sessao As Sessao
    Private m_versao As String

    Public Sub New(ByVal Sessao As Sessao, ByVal Versao As String)
        m_sessao = Sessao
        m_versao = Versao
    End Sub

    Public Sub EnviarDadosRegistro()
    End Sub

End Class

''' <summary>
''' Pesquisa de satisfação do fabricante: o servidor não responde, não há pesquisa a fazer.
''' </summary>
Public Class PesquisaSatisfacao

    Public Function DeveRealizarPesquisaSatisfacao(ByVal Sessao As Sessao) As Task(Of Boolean)
        Return Task.FromResult(False)
    End Function

End Class

''' <summary>
''' Suporte ao usuário: aviso de suporte, endereços de suporte, política e contrato, validação de
''' software original (serviço do fabricante, que não responde).
''' </summary>
Public Class SuporteUsuario

    Public Enum ResultadoValidacaoSoftwareOriginal
        ValidarEndereco = 0
        CnpjNaoInformado
        EmpresaPrincipalNaoCadastrada
        ServicoIndisponivel
    End Enum

    Private m_sessao As Sessao

    Public Sub New(ByVal Sessao As Sessao)
        m_sessao = Sessao
    End Sub

    ''' <summary>O aviso de contratar suporte vem do servidor do fabricante: não há aviso.</summary>
    Public Function DeveExibirAvisoSuporte() As Boolean
        Return False
    End Function

    ''' <summary>E-mail do suporte (config SuporteEmail) como endereço mailto.</summary>
    Public ReadOnly Property RetornaURLObterSuporte As String
        Get
            Return "mailto:" & m_sessao.LerConfig("SuporteEmail")
        End Get
    End Property

    ''' <summary>Página da política de privacidade na ajuda do programa.</summary>
    Public ReadOnly Property RetornaURLPoliticadePrivacidade As String
        Get
            Return PaginaAjuda("politicadeprivacidade.html")
        End Get
    End Property

    ''' <summary>Página do contrato de licenciamento na ajuda do programa.</summary>
    Public ReadOnly Property RetornaURLContratodeLicenciamento As String
        Get
            Return PaginaAjuda("contratodelicenciamento.html")
        End Get
    End Property

    Private Function PaginaAjuda(ByVal pagina As String) As String
        Return (m_sessao.CaminhoApp & "ajuda\" & pagina).Replace("\", Path.DirectorySeparatorChar)
    End Function

    ''' <summary>
    ''' Confere a empresa principal (id 1) e o CNPJ dela; a validação em si é do serviço do
    ''' fabricante, que não responde.
    ''' </summary>
    Public Function BuscarUrlValidacaoSoftwareOriginal(ByRef Endereco As String) As ResultadoValidacaoSoftwareOriginal
        Using dt As DataTable = Cria_Database(m_sessao).RetornaTabela("select cnpj from empresas where id = 1", 1)
            If dt.Rows.Count = 0 Then Return ResultadoValidacaoSoftwareOriginal.EmpresaPrincipalNaoCadastrada
            If IsDBNull(dt.Rows(0)(0)) OrElse modPUBLICO.Somente_Numeros(dt.Rows(0)(0).ToString) = "0" Then Return ResultadoValidacaoSoftwareOriginal.CnpjNaoInformado
        End Using
        Return ResultadoValidacaoSoftwareOriginal.ServicoIndisponivel
    End Function

End Class
