Imports Galnelia.DBA

''' <summary>
''' Restrições de inclusão, alteração e exclusão por usuário e tela de cadastro (tabela
''' restricoes_cadastros: uma linha é uma ação recusada). Telas de campos personalizados usam o
''' id do campo somado a 10000.
''' </summary>
Public Class RestricoesCadastros

    ''' <summary>
    ''' Offset that moves custom-field screens into their own number range in the tela column. Field
    ''' 7 is stored as tela 10007. The TiposTelasCadastro values shown run from 1 to 41, so they
    ''' stay below this offset.
    ''' </summary>
    Private Const BASE_CAMPOS_PERSONALIZADOS As Integer = 10000

    ''' <summary>Ação na tela; os nomes escritos de mais de um jeito têm o mesmo valor.</summary>
    Public Enum TiposAcao
        ''' <summary>
        ''' Each action is stored in acao only as its number (1, 2 or 3), so all aliases of an
        ''' action match the same rows. Turning a value back into text may give any one of its alias
        ''' names.
        ''' </summary>
        Incluir = 1
        Inclusao = 1
        Inserir = 1
        IncluirRegistro = 1
        Cadastrar = 1
        Alterar = 2
        Alteracao = 2
        Editar = 2
        Edicao = 2
        NovoEdicao = 2
        Gravar = 2
        Gravacao = 2
        Excluir = 3
        Exclusao = 3
        ExcluirRegistro = 3
        Exluir = 3
    End Enum

    ''' <summary>Tela de cadastro; os nomes escritos de mais de um jeito têm o mesmo valor.</summary>
    Public Enum TiposTelasCadastro
        ''' <summary>
        ''' These numbers are what the tela column holds, so renumbering a member would detach the
        ''' restrictions already saved for it. Aliases share a number and act as the same screen.
        ''' </summary>
        Pessoas = 1
        Empresa = 2
        telaCadastroEmpresas = 2
        Classificacao = 3
        Filtro1 = 4
        Filtro2 = 5
        Filtro3 = 6
        Filtro4 = 7
        Filtro5 = 8
        Horario = 9
        Horarios = 9
        Niveis = 10
        Ambiente = 11
        Ambientes = 11
        Feriado = 12
        Feriados = 12
        EstadoCivil = 13
        EstadosCivis = 13
        frmEstadosCivis = 13
        Departamentos = 14
        Estacoes = 15
        frmESTACOES_DADOS = 15
        Equipamentos_Cadastro = 16
        Cameras = 17
        CadastroCameras = 17
        TabelasPrecos = 18
        TabelaPreco = 18
        frmPlanos_Preco = 18
        TiposVeiculos = 19
        TIPOS_VEICULOS = 19
        VEICULOS = 20
        Impostos = 21
        NumerosEspeciais = 22
        Servicos = 23
        TipoServico = 24
        eTiposServicos = 24
        Bancos = 25
        ContasCorrentes = 26
        Categorias_Lançto = 27
        Produtos = 28
        Cadastros_Produtos = 28
        TiposProdutos = 29
        TIPOS_PRODUTOS = 29
        Cadastros_Tipos_Produtos = 29
        TiposOcorrencias = 30
        LocaisCadastro = 31
        telaLocais = 31
        DetalhamentoOcorrencias = 32
        ocorrenciasDetalhamento = 32
        OcorrenciasRetorno = 33
        OcorrenciasDeRetorno = 33
        Bloqueio_Extra = 34
        GrupoLiberacaoExtra = 35
        LiberacoesExtras = 36
        MENSAGENS_ESPECIFICAS = 37
        REL_PERSONALIZADO = 38
        ReportsPersonalizados = 38
        AgendaTarefas = 39
        Usuarios = 40
        Usuario_Estacionamento = 40
        TreinosCadastroExercicios = 41
    End Enum

    ''' <summary>
    ''' Session used to open a fresh database connection on each call, and to translate words and
    ''' read configured field names in RetornaDtTelasCadastro.
    ''' </summary>
    Private m_sessao As Sessao

    Public Sub New(ByVal Sessao As Sessao)
        m_sessao = Sessao
    End Sub

    ''' <summary>True quando a ação está restrita (recusada) para o usuário na tela.</summary>
    Public Function VerificaRestricaoCadastro(ByVal UsuarioID As Integer, ByVal Tela As TiposTelasCadastro, ByVal Acao As TiposAcao) As Boolean
        ' The enum value becomes the tela number unchanged, with no offset, so Pessoas is looked
        ' up as tela 1.
        Return ExisteRestricao(UsuarioID, CInt(Tela), Acao)
    End Function

    ''' <summary>Como a outra, para a tela de um campo personalizado (id do campo).</summary>
    Public Function VerificaRestricaoCadastro(ByVal UsuarioID As Integer, ByVal CampoPersonalizadoID As Integer, ByVal Acao As TiposAcao) As Boolean
        ' Same lookup as the overload above, but the custom-field id is shifted by the offset. For
        ' example, field 25 with Excluir checks tela 10025 and acao 3.
        Return ExisteRestricao(UsuarioID, BASE_CAMPOS_PERSONALIZADOS + CampoPersonalizadoID, Acao)
    End Function

    ''' <summary>
    ''' A restriction exists only when a row matches all three columns at once. A row for the same
    ''' user and screen under a different action does not count.
    ''' </summary>
    Private Function ExisteRestricao(ByVal usuarioID As Integer, ByVal tela As Integer, ByVal acao As TiposAcao) As Boolean
        Dim db As IDBConnection = Cria_Database(m_sessao)
        ' Values go in as typed parameters, not as text joined into the command. Only whether any
        ' row comes back matters.
        db.PreparaSelectComando("select usuario_id from restricoes_cadastros where usuario_id = @usuario_id and tela = @tela and acao = @acao", 1)
        db.Insere_Parametro("@usuario_id", usuarioID, TiposCampos.Inteiro)
        db.Insere_Parametro("@tela", tela, TiposCampos.Inteiro)
        db.Insere_Parametro("@acao", CInt(acao), TiposCampos.Inteiro)
        Using dt As DataTable = db.RetornaSelectComando()
            ' One row is enough, and duplicate rows give the same answer. An empty result means
            ' the action is allowed.
            Return dt.Rows.Count > 0
        End Using
    End Function

    Public Sub IncluirRestricao(ByVal UsuarioID As Integer, ByVal Tela As TiposTelasCadastro, ByVal Acao As TiposAcao)
        Inclui(UsuarioID, CInt(Tela), Acao)
    End Sub

    Public Sub IncluirRestricao(ByVal UsuarioID As Integer, ByVal CampoPersonalizadoID As Integer, ByVal Acao As TiposAcao)
        Inclui(UsuarioID, BASE_CAMPOS_PERSONALIZADOS + CampoPersonalizadoID, Acao)
    End Sub

    Private Sub Inclui(ByVal usuarioID As Integer, ByVal tela As Integer, ByVal acao As TiposAcao)
        ' Checking first means that including the same user, screen and action again adds no
        ' second row.
        If ExisteRestricao(usuarioID, tela, acao) Then Exit Sub
        Dim db As IDBConnection = Cria_Database(m_sessao)
        db.Inicia_Insert("restricoes_cadastros")
        db.Insere_Campo("usuario_id", usuarioID, TiposCampos.Inteiro)
        db.Insere_Campo("tela", tela, TiposCampos.Inteiro)
        db.Insere_Campo("acao", CInt(acao), TiposCampos.Inteiro)
        db.Atualiza()
    End Sub

    ''' <summary>
    ''' Removes every restriction of the user in one delete. This covers both ordinary screens and
    ''' the offset custom-field screens, because the filter is only usuario_id.
    ''' </summary>
    Public Sub ExcluirRestricoes(ByVal UsuarioID As Integer)
        Dim db As IDBConnection = Cria_Database(m_sessao)
        db.Inicia_Delete("restricoes_cadastros")
        db.Insere_Where("usuario_id", UsuarioID, TiposCampos.Inteiro)
        db.Atualiza()
    End Sub

    ''' <summary>
    ''' Telas que podem ser restringidas: id (TiposTelasCadastro) e caminho no menu, com os níveis
    ''' separados por "|" (ex.: "Cadastros|Pessoas"), no idioma da sessão.
    ''' </summary>
    Public Function RetornaDtTelasCadastro() As DataTable
        ' Each call builds a new table. Rows are not read from the database, and they come out in
        ' the order of the list below.
        Dim dt As New DataTable("telas")
        dt.Columns.Add("id", GetType(Integer))
        dt.Columns.Add("caminho", GetType(String))
        ' Only screens listed here are offered for restriction. Enum members such as
        ' Departamentos, Equipamentos_Cadastro and Usuarios have no entry, so they never appear in
        ' this table. The filter levels use the name configured for each filter, falling back to
        ' "Filtro 1" through "Filtro 5".
        Dim telas As New List(Of KeyValuePair(Of TiposTelasCadastro, String)) From {
            P(TiposTelasCadastro.Pessoas, "Cadastros|Pessoas"),
            P(TiposTelasCadastro.Empresa, "Cadastros|Empresas"),
            P(TiposTelasCadastro.Classificacao, "Cadastros|Classificações"),
            P(TiposTelasCadastro.Filtro1, "Cadastros|Filtros|" & m_sessao.RetornaNomeCampo("Nome_Filtro1", "Filtro 1")),
            P(TiposTelasCadastro.Filtro2, "Cadastros|Filtros|" & m_sessao.RetornaNomeCampo("Nome_Filtro2", "Filtro 2")),
            P(TiposTelasCadastro.Filtro3, "Cadastros|Filtros|" & m_sessao.RetornaNomeCampo("Nome_Filtro3", "Filtro 3")),
            P(TiposTelasCadastro.Filtro4, "Cadastros|Filtros|" & m_sessao.RetornaNomeCampo("Nome_Filtro4", "Filtro 4")),
            P(TiposTelasCadastro.Filtro5, "Cadastros|Filtros|" & m_sessao.RetornaNomeCampo("Nome_Filtro5", "Filtro 5")),
            P(TiposTelasCadastro.Horario, "Cadastros|Controle de Acesso|Horários"),
            P(TiposTelasCadastro.Niveis, "Cadastros|Controle de Acesso|Níveis"),
            P(TiposTelasCadastro.Ambiente, "Cadastros|Controle de Acesso|Ambientes"),
            P(TiposTelasCadastro.Feriado, "Cadastros|Feriados"),
            P(TiposTelasCadastro.EstadoCivil, "Cadastros|Estados Civis"),
            P(TiposTelasCadastro.Estacoes, "Cadastros|Estações"),
            P(TiposTelasCadastro.Cameras, "Cadastros|Câmeras"),
            P(TiposTelasCadastro.TabelasPrecos, "Cadastros|Tabelas de Preços"),
            P(TiposTelasCadastro.TiposVeiculos, "Cadastros|Tipos de Veículos"),
            P(TiposTelasCadastro.VEICULOS, "Cadastros|Veículos"),
            P(TiposTelasCadastro.Impostos, "Cadastros|Impostos"),
            P(TiposTelasCadastro.NumerosEspeciais, "Cadastros|Números Especiais"),
            P(TiposTelasCadastro.Servicos, "Cadastros|Financeiro|Serviços"),
            P(TiposTelasCadastro.TipoServico, "Cadastros|Financeiro|Tipos de Serviços"),
            P(TiposTelasCadastro.Bancos, "Cadastros|Financeiro|Bancos"),
            P(TiposTelasCadastro.ContasCorrentes, "Cadastros|Financeiro|Contas Correntes"),
            P(TiposTelasCadastro.Produtos, "Cadastros|Produtos"),
            P(TiposTelasCadastro.TiposProdutos, "Cadastros|Tipos de Produtos"),
            P(TiposTelasCadastro.TiposOcorrencias, "Cadastros|Ocorrências|Tipos de Ocorrências"),
            P(TiposTelasCadastro.LocaisCadastro, "Cadastros|Ocorrências|Locais"),
            P(TiposTelasCadastro.DetalhamentoOcorrencias, "Cadastros|Ocorrências|Detalhamento de Ocorrências"),
            P(TiposTelasCadastro.OcorrenciasRetorno, "Cadastros|Ocorrências|Ocorrências de Retorno"),
            P(TiposTelasCadastro.Bloqueio_Extra, "Cadastros|Controle de Acesso|Bloqueios Extras"),
            P(TiposTelasCadastro.LiberacoesExtras, "Cadastros|Controle de Acesso|Liberações Extras"),
            P(TiposTelasCadastro.MENSAGENS_ESPECIFICAS, "Manutenções|Mensagens Específicas"),
            P(TiposTelasCadastro.REL_PERSONALIZADO, "Relatórios|Relatórios Personalizados")
        }
        For Each tela In telas
            ' Each level of the path is translated on its own. For example, "Cadastros|Pessoas"
            ' becomes the translation of "Cadastros" and the translation of "Pessoas", joined
            ' again by "|" in the next step. Configured filter names also pass through
            ' TraduzPalavra.
            Dim partes = tela.Value.Split("|"c).Select(Function(parte) m_sessao.TraduzPalavra(parte))
            ' The id column gets the enum number. Empresa is written as 2, the same value
            ' ExisteRestricao compares with the tela column.
            dt.Rows.Add(CInt(tela.Key), String.Join("|", partes))
        Next
        Return dt
    End Function

    ''' <summary>
    ''' Helper that pairs a screen with its menu path, so each entry of the list in
    ''' RetornaDtTelasCadastro fits on one short line.
    ''' </summary>
    Private Shared Function P(ByVal tela As TiposTelasCadastro, ByVal caminho As String) As KeyValuePair(Of TiposTelasCadastro, String)
        Return New KeyValuePair(Of TiposTelasCadastro, String)(tela, caminho)
    End Function

End Class
