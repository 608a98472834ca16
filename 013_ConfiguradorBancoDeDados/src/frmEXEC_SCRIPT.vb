Imports System.IO

''' <summary>
''' Formulário para executar a criação ou atualização do banco.
''' </summary>
Public Class frmEXEC_SCRIPT
    Private silencioso As Boolean = False

    Public Enum TAcao
        CriarBanco
        AtualizarBanco
    End Enum

    Private WithEvents objConsultas As Galnelia.Comum.Consultas

    Private telaResultados As New frmRESULTADOS
    Private oper As TAcao
    Private conexao As Galnelia.Comum.ConexaoBancoDeDados.stuCONFIG_BANCO
    Private CaminhoAPP As String
    Private mSessao As Galnelia.Comum.Sessao
    Private primeira_acao_silenciosa As Boolean = False
    ''' <summary>
    ''' Set to True when a script reports an error and reset at the start of each run. It decides
    ''' whether creation is followed by the update script.
    ''' </summary>
    Private ocorreu_erro As Boolean = False
    ''' <summary>
    ''' Starts as True so that CriouBancoComSucesso reports failure until FazExecucao has actually
    ''' run; FazExecucao resets it to False.
    ''' </summary>
    Private ocorreu_erro_criacao As Boolean = True

    ''' <summary>
    ''' Informa se o banco foi criado ou atualizado sem erro.
    ''' </summary>
    ReadOnly Property CriouBancoComSucesso() As Boolean
        Get
            Return Not ocorreu_erro_criacao
        End Get
    End Property

    ''' <summary>
    ''' Carrega as informações nos inputs.
    ''' </summary>
    ''' <param name="DLLSessao">Dados da sessão.</param>
    ''' <param name="TipoOperacao">Tipo de operação que será realizada.</param>
    ''' <param name="DadosConexao">Configuração dos dados da conexão.</param>
    Public Sub InformaAcao(ByVal DLLSessao As Galnelia.Comum.Sessao, ByVal TipoOperacao As TAcao, ByVal DadosConexao As Galnelia.Comum.ConexaoBancoDeDados.stuCONFIG_BANCO)

        Me.mSessao = DLLSessao
        Me.mSessao.CaminhoApp = My.Application.Info.DirectoryPath & "\"
        Me.mSessao.LerArquivoIdioma()
        Me.mSessao.TraduzTela(Me, Nothing, False, False)

        'Captura o valor do diretório de arquivos
        CaminhoAPP = Application.StartupPath & "\"

        'Tipo de operação que será realizada
        oper = TipoOperacao

        'Guarda a configuração dos dados da conexão
        conexao = DadosConexao

        '<06032012>
        lblTIPO_BANCO.Text = Me.mSessao.TraduzPalavra("Tipo de Banco", False, False) & ":"
        lblSERVIDOR1.Text = Me.mSessao.TraduzPalavra("Servidor", False, False) & ":"
        lblUSUARIO1.Text = Me.mSessao.TraduzPalavra("Usuário", False, False) & ":"
        lblSENHA.Text = Me.mSessao.TraduzPalavra("Nome do banco", False, False) & ":"
        '</06032012>

        Select Case conexao.TipoBancoDados
            Case Galnelia.Comum.TiposBancoDeDados.SqlServer
                lblTipo.Text = "SQL Server"
            Case Galnelia.Comum.TiposBancoDeDados.ADONET
                lblTipo.Text = "ADO.Net"
            Case Galnelia.Comum.TiposBancoDeDados.Firebird
                lblTipo.Text = "Firebird"
            Case Galnelia.Comum.TiposBancoDeDados.SQLServerCE
                lblTipo.Text = "SQL Server CE"
            Case Galnelia.Comum.TiposBancoDeDados.PostgreSQL
                lblTipo.Text = "PostgreSQL"
            Case Else
                ' Every other type, including OracleOleDb, is shown as Oracle.
                lblTipo.Text = "Oracle"
        End Select

        If conexao.TipoBancoDados = Galnelia.Comum.TiposBancoDeDados.SQLServerCE Then
            lblServidor.Visible = False
        End If

        lblServidor.Text = conexao.NomeServidor
        lblUsuario.Text = conexao.Usuario
        lblNomeBanco.Text = conexao.NomeBanco

        'Quebra linhas na coluna nome do banco quando o nome passa do tamanho permitido
        If lblNomeBanco.Text.Length > 34 Then
            ' The For bound is evaluated once, before the loop. Each inserted CrLf adds two
            ' characters, so the later breaks move relative to the original text. A 70-character
            ' name gets breaks at 34 and 68.
            For count As Integer = 34 To lblNomeBanco.Text.Length - 1 Step 34
                lblNomeBanco.Text = lblNomeBanco.Text.Insert(count, vbCrLf)
            Next
        End If

        If TipoOperacao = TAcao.AtualizarBanco Then
            Me.Text = mSessao.TraduzPalavra("Atualização de Banco de Dados", False, False)
            lblTITULO.Text = mSessao.TraduzPalavra("Atualizar Banco de Dados", False, False)
        Else
            Me.Text = mSessao.TraduzPalavra("Criação de Banco de Dados", False, False)
            lblTITULO.Text = mSessao.TraduzPalavra("Criar Banco de Dados", False, False)
        End If

    End Sub

    ''' <summary>
    ''' Evento da classe Consultas que exibe mensagens.
    ''' </summary>
    ''' <param name="Comando">Comando que retornou a mensagem.</param>
    ''' <param name="Descricao">Descrição da mensagem.</param>
    ''' <param name="Erro">Informa se a mensagem é um erro.</param>
    Private Sub objConsultas_Mensagem(Comando As String, Descricao As String, Erro As Boolean) Handles objConsultas.Mensagem
        telaResultados.AdicionaLinha(Comando, Descricao)
        If Erro Then
            ocorreu_erro = True
            'Caso seja atualização de banco e possa acusar erro de conexão o bloco de script será reinicializado
            '05/06/2013
            If (oper = TAcao.AtualizarBanco And Descricao.ToLower.Contains(mSessao.TraduzPalavra("falha ao conectar", False, False))) Or oper = TAcao.CriarBanco Or btnCANCELAR.Enabled = False Then
                ocorreu_erro_criacao = True
                btnVER_RESULTADOS.Image = My.Resources.erro

            End If
        End If
    End Sub

    ''' <summary>
    ''' Executa a criação ou atualização do banco.
    ''' </summary>
    Public Sub FazExecucao()

        ocorreu_erro_criacao = False  '18/02/2014 
        ocorreu_erro = False
        Dim parametros(1) As String
        Dim script_funcao As String = ""

        btnVER_RESULTADOS.Image = My.Resources.iJUST

        ' A new instance is created for each run. Assigning it to the WithEvents field moves the
        ' Mensagem handler to that instance.
        objConsultas = New Galnelia.Comum.Consultas(mSessao, False)
        objConsultas.TimeOutResposta = 300
        If Not primeira_acao_silenciosa Then
            ' The results list is reused across runs and is cleared only at the start of a run
            ' that is not chained.
            telaResultados.LimparResultados()
        End If

        'Definição das constantes para criação ou atualização do Banco de Dados
        If oper = TAcao.CriarBanco Then

            Select Case conexao.TipoBancoDados
                Case Galnelia.Comum.TiposBancoDeDados.SqlServer
                    'Define a pasta de acordo o tipo de banco de dados e o tipo de operação
                    script_funcao = CaminhoAPP & "scripts\SQL Server\1 - criacao SQL SERVER.sql"
                ' SQL Server CE uses the same scripts as SQL Server.
                Case Galnelia.Comum.TiposBancoDeDados.SQLServerCE
                    script_funcao = CaminhoAPP & "scripts\SQL Server\1 - criacao SQL SERVER.sql"
                Case Galnelia.Comum.TiposBancoDeDados.Firebird
                    script_funcao = CaminhoAPP & "scripts\Firebird\1 - criacao FIREBIRD.sql"
                ' Any type not listed above uses the Oracle script.
                Case Else
                    script_funcao = CaminhoAPP & "scripts\Oracle\1 - criacao ORACLE.sql"
            End Select

            primeira_acao_silenciosa = True

        Else

            Select Case conexao.TipoBancoDados
                Case Galnelia.Comum.TiposBancoDeDados.SqlServer
                    'Define a pasta de acordo o tipo de banco de dados e o tipo de operação
                    script_funcao = CaminhoAPP & "scripts\SQL Server\2 - atualiza SQL SERVER.sql"
                Case Galnelia.Comum.TiposBancoDeDados.SQLServerCE
                    script_funcao = CaminhoAPP & "scripts\SQL Server\2 - atualiza SQL SERVER.sql"
                Case Galnelia.Comum.TiposBancoDeDados.Firebird
                    script_funcao = CaminhoAPP & "scripts\Firebird\2 - atualiza FIREBIRD.sql"
                Case Else
                    script_funcao = CaminhoAPP & "scripts\Oracle\2 - atualiza ORACLE.sql"
            End Select

        End If

        If Not File.Exists(script_funcao) Then
            If Not silencioso Then
                MsgBox(Me.mSessao.TraduzPalavra("Arquivo de script não encontrado", False, False), MsgBoxStyle.Critical)
            End If
            Close()
            Exit Sub
        End If

        'Faz leitura do arquivo de script
        Dim leitor As StreamReader = New StreamReader(script_funcao, System.Text.Encoding.Default)
        ' Encoding.Default is the system ANSI code page, so the scripts must be saved in that
        ' encoding.
        parametros(0) = leitor.ReadToEnd
        If conexao.TipoBancoDados = Galnelia.Comum.TiposBancoDeDados.Oracle Or conexao.TipoBancoDados = Galnelia.Comum.TiposBancoDeDados.OracleOleDb Then
            ' For Oracle the user name is passed as the target instead of the database name.
            parametros(1) = lblUsuario.Text
        Else
            ' Removes the line breaks inserted for display, so the real database name is passed.
            parametros(1) = lblNomeBanco.Text.Replace(vbLf, "").Replace(vbCr, "")
        End If

        leitor.Close()

        'Executa script  
        'Evitar que a tela execute num loop infinito
        Dim thread As System.Threading.Thread '18/02/2014 
        thread = New System.Threading.Thread(AddressOf executar_script) '18/02/2014 
        thread.Start(parametros)

        ' Keeps the form responsive while the script runs, so Cancel can be clicked. FazExecucao
        ' does not return until the worker thread ends.
        While thread.IsAlive
            Application.DoEvents()
            System.Threading.Thread.Sleep(50)
        End While

        '19/02/2014 
        If oper = TAcao.CriarBanco And ocorreu_erro = False Then
            oper = TAcao.AtualizarBanco
            Me.FazExecucao()

            If Not mSessao.Idioma = 0 Then '21/05/2013
                mSessao.ConexaoBancoDeDados = New Galnelia.Comum.ConexaoBancoDeDados(mSessao).RetornaStringConexao(conexao, False)
                mSessao.SalvarConfig("DesativarFormatoCnpj", "True")
            End If

        ElseIf oper = TAcao.AtualizarBanco Then
            'verifica se foi uma atualização que iniciou o serviço
            If Not String.IsNullOrEmpty(My.Application.NomeInstanciaServicos) Then
                mSessao.ConexaoBancoDeDados = New Galnelia.Comum.ConexaoBancoDeDados(mSessao).RetornaStringConexao(conexao, False)
                mSessao.SalvarConfig("NomeInstanciaServicos", My.Application.NomeInstanciaServicos)
            End If
        End If

        ' No message in silent mode, in automatic mode, in the inner chained call or when errors occurred.
        If Not primeira_acao_silenciosa And Not silencioso And Not IniciarExecucaoAutomatica And Not ocorreu_erro Then
            'Informa os resultados
            MsgBox(mSessao.TraduzPalavra("Processo concluído com êxito", False, False), MsgBoxStyle.Information)
        Else
            ' The inner chained call clears the flag here, so the outer call shows the success
            ' message only once, after both scripts.
            primeira_acao_silenciosa = False
        End If

    End Sub

    Public Property IniciarExecucaoAutomatica As Boolean = False

    Private Sub frmEXEC_SCRIPT_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        'Evento que será executado ao apresentar o formulário.
        Me.Refresh()
        Application.DoEvents()

        ' PerformClick returns only after the whole run, because cmdEXECUTA blocks until the
        ' script ends. The form then closes after one second.
        If Me.IniciarExecucaoAutomatica Then
            Me.btnINICIAR.PerformClick()
            System.Threading.Thread.Sleep(1000)
            Me.Close()
        End If
    End Sub

    ''' <summary>
    ''' Executa script.
    ''' </summary>
    ''' <param name="objeto">Vetor com o script que será executado e o banco de destino.</param>
    Private Sub executar_script(ByVal objeto As Object)
        Dim script As String
        Dim database As String

        ' objeto must be a String array holding the script text at index 0 and the target at index
        ' 1.
        script = DirectCast(objeto, String())(0).ToString

        database = DirectCast(objeto, String())(1).ToString

        objConsultas.ExecutaScripts(script, database)

    End Sub

    ' 16/02/2014 
    ''' <summary>
    ''' Cancela a execução da Thread.
    ''' </summary>
    ''' <param name="sender">Componente que executou o evento.</param>
    ''' <param name="e">Argumentos do evento.</param>
    Private Sub btnCANCELAR_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnCANCELAR.Click

        ' Disabled before cancelling so that errors raised by the interrupted run count as
        ' failures in objConsultas_Mensagem.
        btnCANCELAR.Enabled = False
        btnINICIAR.Enabled = True
        objConsultas.CancelaExecucaoScript()
        btnVER_RESULTADOS.Image = My.Resources.erro
        Application.DoEvents()

    End Sub

    ''' <summary>
    ''' Fecha o formulário.
    ''' </summary>
    ''' <param name="sender">Componente que executou o evento.</param>
    ''' <param name="e">Argumentos do evento.</param>
    Private Sub btnFECHAR_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnFECHAR.Click
        Close()
    End Sub

    ''' <summary>
    ''' Exibe os resultados da criação ou atualização do banco.
    ''' </summary>
    ''' <param name="sender">Componente que executou o evento.</param>
    ''' <param name="e">Argumentos do evento.</param>
    Private Sub btnVER_RESULTADOS_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnVER_RESULTADOS.Click
        telaResultados.ShowDialog()
    End Sub

    ''' <summary>
    ''' Aciona a execução da criação ou atualização do banco.
    ''' </summary>
    ''' <param name="sender">Componente que executou o evento.</param>
    ''' <param name="e">Argumentos do evento.</param>
    ''' <param name="silent">Indica se vai ser executado de forma silenciosa.</param>
    Public Sub cmdEXECUTA(ByVal sender As System.Object, ByVal e As System.EventArgs, Optional silent As Boolean = False) Handles btnINICIAR.Click
        ' Only a direct call can pass True, because the Click handler gets the default of False.
        silencioso = silent

        'Esconde bota do resultado, mostra bota de cancelar
        btnVER_RESULTADOS.Enabled = False
        btnCANCELAR.Enabled = True
        btnINICIAR.Enabled = False

        'Inicializa a progress bar
        prbPROGRESSO.Style = ProgressBarStyle.Marquee
        prbPROGRESSO.MarqueeAnimationSpeed = 50

        FazExecucao()

        'Parada na progress bar
        prbPROGRESSO.Style = ProgressBarStyle.Blocks
        prbPROGRESSO.MarqueeAnimationSpeed = 0

        'Esconde bota do cancelar, mostra bota de resultado
        btnCANCELAR.Enabled = False
        btnVER_RESULTADOS.Enabled = True

    End Sub
End Class
