Imports System.IO
Imports Galnelia.DBA

''' <summary>
''' Sessão de um programa da suíte: pasta do programa, banco configurado, usuário logado, idioma e
''' situação do registro. Todo programa cria uma Sessao ao iniciar e passa por ela às classes.
''' </summary>
Public Class Sessao

    ''' <summary>
    ''' Códigos de log (GeraLog) das classes que usam a sessão.
    ''' </summary>
    Public Enum TiposLog
        IncluirExercicio = 500
        AlterarExercicio = 501
        ExcluirExercicio = 502
    End Enum

    Private m_traducao As New Galnelia.Traducao.Traducao

    ''' <summary>Pasta do programa, terminada em "\" (no Mono, em "/": um programa iniciado por
    ''' "pasta\X.exe" tomaria a pasta acima como a sua).</summary>
    Public Property CaminhoApp As String
        Get
            Return m_caminhoApp
        End Get
        Set(ByVal value As String)
            m_caminhoApp = If(IO.Path.DirectorySeparatorChar = "\"c OrElse value Is Nothing, value, value.Replace("\"c, IO.Path.DirectorySeparatorChar))
        End Set
    End Property
    Private m_caminhoApp As String = ""
    Public Property NomeSistema As String = ""
    Public Property TipoSistema As TiposSistema = TiposSistema.AcessoNet
    Public Property TipoBancoDeDados As TiposBancoDeDados
    ''' <summary>String de conexão (ConexaoBancoDeDados.RetornaStringConexao).</summary>
    Public Property ConexaoBancoDeDados As String = ""
    Public Property ExecutandoViaRede As Boolean
    Public Property TituloAplicacao As String = ""
    Public Property DadosUsuario As Usuarios.stuUSUARIOS

    ''' <summary>Mensagem do registro a mostrar ao usuário (TestaRegistroSistema).</summary>
    Public Property RM As String = ""
    ''' <summary>Endereço a abrir no navegador (TestaRegistroSistema).</summary>
    Public Property RL As String = ""
    ''' <summary>True obriga a abrir a tela de registro (TestaRegistroSistema).</summary>
    Public Property RFT As Boolean

    ''' <summary>
    ''' Propagandas do fabricante (colunas id, tela, texto, link, cor_rgb). O serviço do fabricante
    ''' não está disponível: a tabela fica vazia.
    ''' </summary>
    Public ReadOnly Property dtPropagandas As DataTable = CriaTabelaPropagandas()

    Public ReadOnly Property Idioma As Idiomas
        Get
            Return m_traducao.Idioma
        End Get
    End Property

    Private Shared Function CriaTabelaPropagandas() As DataTable
        Dim dt As New DataTable("propagandas")
        dt.Columns.Add("id", GetType(Integer))
        dt.Columns.Add("tela", GetType(Integer))
        dt.Columns.Add("texto", GetType(String))
        dt.Columns.Add("link", GetType(String))
        dt.Columns.Add("cor_rgb", GetType(Integer))
        Return dt
    End Function

#Region "Configurações (tabela configs)"

    ''' <summary>
    ''' Valor da configuração; "" quando não existe.
    ''' </summary>
    Public Function LerConfig(ByVal Nome As String) As String
        Dim db As IDBConnection = modPUBLICO.Cria_Database(Me)
        db.PreparaSelectComando("select valor from configs where nome = @nome", 1)
        db.Insere_Parametro("@nome", Nome, TiposCampos.Texto)
        Using dt As DataTable = db.RetornaSelectComando()
            If dt.Rows.Count = 0 OrElse IsDBNull(dt.Rows(0)(0)) Then Return ""
            Return dt.Rows(0)(0).ToString
        End Using
    End Function

    ''' <summary>
    ''' Grava a configuração (altera ou inclui).
    ''' </summary>
    Public Sub SalvarConfig(ByVal Nome As String, ByVal Valor As String)
        Dim db As IDBConnection = modPUBLICO.Cria_Database(Me)
        db.Inicia_Update("configs")
        db.Insere_Campo("valor", Valor, TiposCampos.Texto)
        db.Insere_Where("nome", Nome, TiposCampos.Texto)
        If db.Atualiza() = 0 Then
            db.Inicia_Insert("configs")
            db.Insere_Campo("nome", Nome, TiposCampos.Texto)
            db.Insere_Campo("valor", Valor, TiposCampos.Texto)
            db.Atualiza()
        End If
    End Sub

#End Region

#Region "Tradução"

    Public Sub LerArquivoIdioma()
        m_traducao.LerArquivoIdioma(CaminhoApp)
    End Sub

    Public Function TraduzPalavra(ByVal Texto As String, Optional ByVal SemAcentos As Boolean = False, Optional ByVal Maiusculas As Boolean = False) As String
        Return m_traducao.TraduzPalavra(Texto, SemAcentos, Maiusculas)
    End Function

    ''' <summary>
    ''' Traduz os textos de uma tela WinForms (controles, menus, grades e dicas). Em português nada
    ''' muda. Outros objetos de tela (WPF) têm traduzidos Title, Content, Text e Header, os dos
    ''' filhos também.
    ''' </summary>
    Public Sub TraduzTela(ByVal Tela As Object, Optional ByVal Dicas As ToolTip = Nothing, Optional ByVal SemAcentos As Boolean = False, Optional ByVal Maiusculas As Boolean = False)
        If Idioma = Idiomas.Portugues OrElse Tela Is Nothing Then Exit Sub
        If TypeOf Tela Is Control Then
            TraduzControle(CType(Tela, Control), Dicas)
        Else
            TraduzObjeto(Tela, 0)
        End If
    End Sub

    Private Sub TraduzControle(ByVal controle As Control, ByVal dicas As ToolTip)
        If Not TypeOf controle Is TextBoxBase AndAlso Not TypeOf controle Is ComboBox AndAlso Not String.IsNullOrEmpty(controle.Text) Then
            controle.Text = TraduzPalavra(controle.Text)
        End If
        If dicas IsNot Nothing Then
            Dim dica As String = dicas.GetToolTip(controle)
            If Not String.IsNullOrEmpty(dica) Then dicas.SetToolTip(controle, TraduzPalavra(dica))
        End If
        If TypeOf controle Is ToolStrip Then
            For Each item As ToolStripItem In CType(controle, ToolStrip).Items
                TraduzItemMenu(item)
            Next
        End If
        If TypeOf controle Is DataGridView Then TraduzGrid(CType(controle, DataGridView))
        For Each filho As Control In controle.Controls
            TraduzControle(filho, dicas)
        Next
    End Sub

    Private Sub TraduzItemMenu(ByVal item As ToolStripItem)
        If Not String.IsNullOrEmpty(item.Text) Then item.Text = TraduzPalavra(item.Text)
        If Not String.IsNullOrEmpty(item.ToolTipText) Then item.ToolTipText = TraduzPalavra(item.ToolTipText)
        If TypeOf item Is ToolStripDropDownItem Then
            For Each filho As ToolStripItem In CType(item, ToolStripDropDownItem).DropDownItems
                TraduzItemMenu(filho)
            Next
        End If
    End Sub

    Private Sub TraduzObjeto(ByVal objeto As Object, ByVal nivel As Integer)
        If objeto Is Nothing OrElse nivel > 30 Then Exit Sub
        For Each nome As String In {"Title", "Content", "Text", "Header"}
            Dim prop = objeto.GetType.GetProperty(nome)
            If prop Is Nothing OrElse Not prop.CanRead Then Continue For
            Dim valor As Object = prop.GetValue(objeto, Nothing)
            If TypeOf valor Is String Then
                If prop.CanWrite AndAlso CStr(valor).Length > 0 Then prop.SetValue(objeto, TraduzPalavra(CStr(valor)), Nothing)
            ElseIf nome = "Content" Then
                TraduzObjeto(valor, nivel + 1)
            End If
        Next
        For Each nome As String In {"Children", "Items"}
            Dim prop = objeto.GetType.GetProperty(nome)
            If prop Is Nothing Then Continue For
            Dim filhos = TryCast(prop.GetValue(objeto, Nothing), IEnumerable)
            If filhos Is Nothing Then Continue For
            For Each filho As Object In filhos
                If Not TypeOf filho Is String Then TraduzObjeto(filho, nivel + 1)
            Next
        Next
        Dim propFilho = objeto.GetType.GetProperty("Child")
        If propFilho IsNot Nothing Then TraduzObjeto(propFilho.GetValue(objeto, Nothing), nivel + 1)
    End Sub

    ''' <summary>
    ''' Traduz os cabeçalhos das colunas da grade.
    ''' </summary>
    Public Sub TraduzGrid(ByVal Grade As DataGridView, Optional ByVal SemAcentos As Boolean = False)
        If Idioma = Idiomas.Portugues OrElse Grade Is Nothing Then Exit Sub
        For Each coluna As DataGridViewColumn In Grade.Columns
            coluna.HeaderText = TraduzPalavra(coluna.HeaderText, SemAcentos)
        Next
    End Sub

    ''' <summary>Grade WPF (System.Windows.Controls.DataGrid, lida por reflexão): traduz os cabeçalhos de texto das colunas.</summary>
    Public Sub TraduzGrid(ByVal Grade As Object, Optional ByVal SemAcentos As Boolean = False)
        If Idioma = Idiomas.Portugues OrElse Grade Is Nothing Then Exit Sub
        For Each coluna As Object In CType(Grade.Columns, IEnumerable)
            If TypeOf coluna.Header Is String Then coluna.Header = TraduzPalavra(CStr(coluna.Header), SemAcentos)
        Next
    End Sub

    ''' <summary>
    ''' Nome de campo configurável (ex.: CONFIG_Nome_Pessoas_NIdentificador); sem configuração,
    ''' o nome padrão traduzido.
    ''' </summary>
    Public Function RetornaNomeCampo(ByVal NomeConfig As String, ByVal NomePadrao As String) As String
        Dim nome As String = LerConfig(NomeConfig)
        If nome.Trim.Length = 0 Then Return TraduzPalavra(NomePadrao)
        Return nome
    End Function

    ''' <summary>
    ''' Traduz os registros padrão que o banco traz em português (as descrições fixas das tabelas
    ''' com registro 1). Em português nada muda.
    ''' </summary>
    Public Sub TraduzDadosPadroesBD()
        If Idioma = Idiomas.Portugues Then Exit Sub
        For Each tabela As String In {"horarios", "niveis"}
            Dim db As IDBConnection = modPUBLICO.Cria_Database(Me)
            Using dt As DataTable = db.RetornaTabela("select id, descricao from " & tabela & " where id = 1", 1)
                If dt.Rows.Count = 0 OrElse IsDBNull(dt.Rows(0)("descricao")) Then Continue For
                Dim descricao As String = dt.Rows(0)("descricao").ToString
                Dim traduzida As String = TraduzPalavra(descricao)
                If traduzida = descricao Then Continue For
                db.Inicia_Update(tabela)
                db.Insere_Campo("descricao", traduzida, TiposCampos.Texto)
                db.Insere_Where("id", 1, TiposCampos.Inteiro)
                db.Atualiza()
            End Using
        Next
    End Sub

#End Region

#Region "Início e fim"

    ''' <summary>
    ''' Liga os ESPECIAL_* de modPUBLICO conforme a configuração Config_Especial (nomes separados
    ''' por ";", sem o prefixo ESPECIAL_, ex.: "MODO_BILHETERIA;SYSCOM_ZK").
    ''' </summary>
    Public Sub IniciaEspeciais()
        Dim especiais As New HashSet(Of String)(StringComparer.OrdinalIgnoreCase)
        For Each item As String In LerConfig("Config_Especial").Split(";"c)
            If item.Trim.Length > 0 Then especiais.Add(item.Trim)
        Next
        modPUBLICO.ESPECIAL_MODO_BILHETERIA = especiais.Contains("MODO_BILHETERIA")
        modPUBLICO.ESPECIAL_APOIO_SPLENDOR = especiais.Contains("APOIO_SPLENDOR")
        modPUBLICO.ESPECIAL_SYSCOM_ZK = especiais.Contains("SYSCOM_ZK")
        modPUBLICO.ESPECIAL_TRESP = especiais.Contains("TRESP")
        modPUBLICO.ESPECIAL_CALVIDOR_ZK = especiais.Contains("CALVIDOR_ZK")
        modPUBLICO.ESPECIAL_SPEED_INTELBRAS = especiais.Contains("SPEED_INTELBRAS")
        modPUBLICO.ESPECIAL_PROC_SP = especiais.Contains("PROC_SP")
        modPUBLICO.ESPECIAL_RALVIRO = especiais.Contains("RALVIRO")
        modPUBLICO.ESPECIAL_SYTAVIO = especiais.Contains("SYTAVIO")
    End Sub

    ''' <summary>
    ''' Configurações que o sistema espera ao iniciar: grava as que ainda não existem.
    ''' </summary>
    Public Sub InserirValoresIniciais()
        Dim valores As New Dictionary(Of String, String) From {
            {"CONFIG_Nome_Pessoas_NIdentificador", TraduzPalavra("Nº Identificador")},
            {"CONFIG_Nome_Pessoas_NProvisorio", TraduzPalavra("Nº Provisório")},
            {"CONFIG_Nome_Pessoas_NFolha", TraduzPalavra("Nº Folha")},
            {modPUBLICO.CONFIG_Moeda_Simbolo, "R$"},
            {modPUBLICO.CONFIG_Moeda_Nome_Singular, TraduzPalavra("real")},
            {modPUBLICO.CONFIG_Moeda_Nome_Plural, TraduzPalavra("reais")}
        }
        For Each par In valores
            Dim db As IDBConnection = modPUBLICO.Cria_Database(Me)
            db.PreparaSelectComando("select nome from configs where nome = @nome", 1)
            db.Insere_Parametro("@nome", par.Key, TiposCampos.Texto)
            Using dt As DataTable = db.RetornaSelectComando()
                If dt.Rows.Count = 0 Then SalvarConfig(par.Key, par.Value)
            End Using
        Next
    End Sub

    ''' <summary>
    ''' Registra a saída do usuário logado e limpa os dados dele da sessão.
    ''' </summary>
    Public Sub FazerLogout()
        If DadosUsuario.ID <> 0 Then modPUBLICO.GeraLog(Me, modPUBLICO.LOG_LOGOUT, DadosUsuario.Nome)
        DadosUsuario = New Usuarios.stuUSUARIOS
    End Sub

    ''' <summary>
    ''' Abre a página de ajuda (pasta ajuda do programa) no navegador, quando existe.
    ''' </summary>
    Public Sub AbrirAjudaEspecifica(ByVal Pagina As String)
        Dim arquivo As String = CaminhoApp & "ajuda\" & Pagina
        If File.Exists(arquivo.Replace("\", Path.DirectorySeparatorChar)) Then
            Process.Start(arquivo.Replace("\", Path.DirectorySeparatorChar))
        Else
            MsgBox(TraduzPalavra("Ajuda não encontrada") & vbCrLf & arquivo, MsgBoxStyle.Exclamation, TituloAplicacao)
        End If
    End Sub

    ''' <summary>
    ''' True quando o título foi trocado (versão personalizada).
    ''' </summary>
    Public Function EhPersonalizado() As Boolean
        Dim titulo As String = LerConfig("tipo")
        Return titulo.Length > 0 AndAlso Not titulo.Equals(TituloPadrao(), StringComparison.OrdinalIgnoreCase) AndAlso
            Not titulo.Equals(TraduzPalavra(TituloPadrao()), StringComparison.OrdinalIgnoreCase)
    End Function

    ''' <summary>Título padrão dos programas que perguntam (todos do Estacionamento.Net).</summary>
    Private Function TituloPadrao() As String
        Return "Estacionamento.Net"
    End Function

#End Region

#Region "Registro do sistema"

    ''' <summary>
    ''' Verifica o registro ao iniciar: conta o acesso não registrado e preenche RM / RL / RFT.
    ''' Nenhuma chave é aceita (o esquema de chaves não existe aqui), então o sistema segue não
    ''' registrado: o contador de acessos sobe a cada início e RFT obriga a tela de registro
    ''' quando o relógio volta para trás.
    ''' </summary>
    Public Sub TestaRegistroSistema()
        RM = ""
        RL = ""
        RFT = False
        Try
            Dim reg As New RegistroSistema(Me)
            Dim situacao As RegistroSistema.SituacoesRegistro = reg.RegistraAcessoNaoRegistrado()
            If situacao = RegistroSistema.SituacoesRegistro.DataAlterada Then
                RM = TraduzPalavra("A data do Windows foi alterada para uma data anterior à que estava sendo utilizada.")
                RFT = True
            End If
        Catch ex As Exception
            modPUBLICO.GravaErro(Me, ex)
            RM = TraduzPalavra("Houve um erro ao conectar com o banco de dados. O registro não pode ser verificado")
        End Try
    End Sub

    ''' <summary>
    ''' Nenhuma chave de registro é aceita (RegistroSistema.RegistraSistema), então nenhuma
    ''' empresa fica registrada.
    ''' </summary>
    Public Function EhSistemaRegistrado() As Boolean
        Return False
    End Function

#End Region

End Class

''' <summary>
''' Telas onde aparece propaganda (Sessao.dtPropagandas, coluna tela).
''' </summary>
Public Enum TelaPropaganda
    ContasReceber = 1
End Enum
