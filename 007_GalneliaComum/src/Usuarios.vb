Imports Galnelia.DBA

''' <summary>
''' Usuários do sistema (tabela usuarios): login, dados do usuário e restrições de menus.
''' O usuário 1 ("system") é o usuário interno da comunicação online e não faz login.
''' As senhas ficam gravadas como digitadas; senha vazia é senha em branco.
''' </summary>
Public Class Usuarios

    Public Const ID_USUARIO_SYSTEM As Integer = 1

    Public Enum ResultadoLoginUsuario
        ACESSO_OK = 0
        Autenticado = 0
        USUARIO_NAO_ENCONTRADO = 1
        UsuarioInvalido = 1
        SENHA_INVALIDA = 2
        SenhaInvalida = 2
        BLOQUEADO = 3
        DESATIVADO = 4
        SENHA_EXPIRADA = 5
        SenhaExpirada = 5
    End Enum

    ''' <summary>
    ''' Senha pedida ao usuário para uma operação (tela de senha). Os nomes escritos de mais de
    ''' um jeito para a mesma senha têm o mesmo valor.
    ''' </summary>
    Public Enum TipoSenha
        Operador = 0
        Cadastro = 1
        SenhaCadastro = 1
        Inclusao = 2
        Incluir = 2
        Alteracao = 3
        Alteracao_Registro = 3
        Exclusao = 4
        Exclusão = 4
        Excluir = 4
        ExcluirRegistro = 4
        SENHA_EXCLUSAO = 4
        Gravacao = 5
        gravar = 5
        Administrador = 6
        Supervisor = 7
        Gerente = 8
        Nivel4 = 9
        SenhaNivel4 = 9
        Senha4 = 9
        SenhaMaster = 10
        SuperSenha = 11
        PorHierarquia = 12
        Especial = 13
        CONFIG_ESPECIAL = 14
        SO_ATWEB = 15
        UTILITARIOS = 16
        Ajustes = 17
        Atualizacao = 18
        Tabelas = 19
        TabelaPrecos = 20
        Ambientes = 21
        Estacoes = 22
        Empresa = 23
        CadastroFeriados = 24
        Cadastro_de_Horarios = 25
        Funcao = 26
        Grade = 27
        Habilitacao = 28
        ContasReceberEdicao = 29
        ContasReceberExclusao = 30
        EDITAR_FATURAS_PAGAS = 31
        Estacionamento_alt_conta = 32
        Incluir_pagto_contas = 33
        Excluir_pagto_contas = 34
        ParcelasPagamento = 35
        ExclusaoPDV = 36
        ExcluirPessoasDigitais = 37
    End Enum

    Public Structure stuUSUARIOS
        Public Property ID As Integer
        Public Nome As String
        Public SenhaEntrada As String
        Public DicaSenhaEntrada As String
        ''' <summary>Nothing: a senha não vence.</summary>
        Public ValidadeSenhaEntrada As Date
        Public SenhaCadastro As String
        Public SenhaExclusao As String
        Public SenhaAlteracao As String
        Public SenhaComunicacao As String
        Public Administrador As Boolean
        Public Bloqueado As Boolean
        Public Desativado As Boolean
        Public BloquearEstadoPessoas As Boolean
        Public BloquearPrincipal As Boolean
        Public ContaCorrente As Integer
        Public PermiteIncluirContas As Boolean
        Public PermiteAlterarContas As Boolean
        Public PermiteExcluirContas As Boolean
        Public PermiteIncluirPagtos As Boolean
        Public PermiteAlterarPagtos As Boolean
        Public PermiteExcluirPagtos As Boolean
        Public SenhaIncluirContas As String
        Public SenhaAlterarContas As String
        Public SenhaExcluirContas As String
        Public SenhaIncluirPagtos As String
        Public SenhaAlterarPagtos As String
        Public SenhaExcluirPagtos As String
        Public PermissaoPdv As Boolean
        Public PermissaoPdvPedido As Boolean
        Public ControleReg As ControleDeRegistro
    End Structure

    Private m_sessao As Sessao

    ''' <param name="Importacao">True na importação de outro banco.</param>
    Public Sub New(ByVal Sessao As Sessao, Optional ByVal Importacao As Boolean = False)
        m_sessao = Sessao
    End Sub

    ''' <summary>
    ''' Confere nome e senha. Nome vazio, usuário inexistente ou o usuário interno "system" não
    ''' entram; com a senha certa, um usuário bloqueado, desativado ou com a senha vencida também
    ''' não. Com ACESSO_OK, Dados traz o usuário.
    ''' </summary>
    Public Function TentaLogin(ByVal Nome As String, ByVal Senha As String, ByRef Dados As stuUSUARIOS) As ResultadoLoginUsuario

        If String.IsNullOrWhiteSpace(Nome) Then Return ResultadoLoginUsuario.USUARIO_NAO_ENCONTRADO

        Dim id As Integer = RetornaID(Nome.Trim)
        If id = 0 OrElse id = ID_USUARIO_SYSTEM Then Return ResultadoLoginUsuario.USUARIO_NAO_ENCONTRADO

        Dim usuario As New stuUSUARIOS
        If Not LocalizarUsuario(id, usuario) Then Return ResultadoLoginUsuario.USUARIO_NAO_ENCONTRADO

        If If(usuario.SenhaEntrada, "") <> If(Senha, "") Then Return ResultadoLoginUsuario.SENHA_INVALIDA
        If usuario.Desativado Then Return ResultadoLoginUsuario.DESATIVADO
        If usuario.Bloqueado Then Return ResultadoLoginUsuario.BLOQUEADO
        If usuario.ValidadeSenhaEntrada <> Nothing AndAlso usuario.ValidadeSenhaEntrada.Date < Today Then Return ResultadoLoginUsuario.SENHA_EXPIRADA

        Dados = usuario
        Return ResultadoLoginUsuario.ACESSO_OK

    End Function

    ''' <summary>
    ''' Grava a data e hora do login do usuário e o log do login.
    ''' </summary>
    Public Sub RegistraLogin(ByVal UsuarioID As Integer)
        Dim db As IDBConnection = Cria_Database(m_sessao)
        db.Inicia_Update("usuarios")
        db.Insere_Campo("ultimo_login", Now, TiposCampos.DataHora)
        db.Insere_Where("id", UsuarioID, TiposCampos.Inteiro)
        db.Atualiza()
        GeraLog(m_sessao, LOG_LOGIN, RetornaNome(UsuarioID))
    End Sub

    ''' <summary>
    ''' Dados do usuário; False quando não existe.
    ''' </summary>
    Public Function LocalizarUsuario(ByVal ID As Integer, ByRef Dados As stuUSUARIOS) As Boolean
        Dim db As IDBConnection = Cria_Database(m_sessao)
        db.PreparaSelectComando("select * from usuarios where id = @id", 1)
        db.Insere_Parametro("@id", ID, TiposCampos.Inteiro)
        Using dt As DataTable = db.RetornaSelectComando()
            If dt.Rows.Count = 0 Then Return False
            Dim r As DataRow = dt.Rows(0)
            Dados = New stuUSUARIOS
            Dados.ID = CInt(r("id"))
            Dados.Nome = Texto(r("nome"))
            Dados.SenhaEntrada = Texto(r("senha_entrada"))
            Dados.DicaSenhaEntrada = Texto(r("dica_senha_entrada"))
            If Not IsDBNull(r("validade_senha_entrada")) Then Dados.ValidadeSenhaEntrada = CDate(r("validade_senha_entrada"))
            Dados.SenhaCadastro = Texto(r("senha_cadastro"))
            Dados.SenhaExclusao = Texto(r("senha_exclusao"))
            Dados.SenhaAlteracao = Texto(r("senha_alteracao"))
            Dados.SenhaComunicacao = Texto(r("senha_comunicacao"))
            Dados.Administrador = Logico(r("administrador"))
            Dados.Bloqueado = Logico(r("bloqueado"))
            Dados.Desativado = Logico(r("desativado"))
            Dados.BloquearEstadoPessoas = Logico(r("bloquear_estado_pessoas"))
            Dados.BloquearPrincipal = Logico(r("bloquear_principal"))
            If Not IsDBNull(r("conta_corrente_id")) Then Dados.ContaCorrente = CInt(r("conta_corrente_id"))
            Dados.PermiteIncluirContas = Logico(r("incluir_conta"))
            Dados.PermiteAlterarContas = Logico(r("alterar_conta"))
            Dados.PermiteExcluirContas = Logico(r("excluir_conta"))
            Dados.PermiteIncluirPagtos = Logico(r("incluir_pagto"))
            Dados.PermiteAlterarPagtos = Logico(r("alterar_pagto"))
            Dados.PermiteExcluirPagtos = Logico(r("excluir_pagto"))
            Dados.SenhaIncluirContas = Texto(r("incluir_conta_senha"))
            Dados.SenhaAlterarContas = Texto(r("alterar_conta_senha"))
            Dados.SenhaExcluirContas = Texto(r("excluir_conta_senha"))
            Dados.SenhaIncluirPagtos = Texto(r("incluir_pagto_senha"))
            Dados.SenhaAlterarPagtos = Texto(r("alterar_pagto_senha"))
            Dados.SenhaExcluirPagtos = Texto(r("excluir_pagto_senha"))
            Dados.PermissaoPdv = Logico(r("permissao_pdv"))
            Dados.PermissaoPdvPedido = Logico(r("permissao_pdv_pedido"))
            Return True
        End Using
    End Function

    ''' <summary>
    ''' Dica da senha do usuário; False quando o usuário não existe.
    ''' </summary>
    Public Function RetornaDicaSenha(ByVal Nome As String, ByRef Dica As String) As Boolean
        Dim id As Integer = RetornaID(If(Nome, "").Trim)
        If id = 0 OrElse id = ID_USUARIO_SYSTEM Then Return False
        Dim dados As New stuUSUARIOS
        If Not LocalizarUsuario(id, dados) Then Return False
        Dica = If(dados.DicaSenhaEntrada, "")
        Return True
    End Function

    ''' <summary>
    ''' Id do usuário pelo nome (sem diferença de maiúsculas); 0 quando não existe.
    ''' </summary>
    Public Function RetornaID(ByVal Nome As String) As Integer
        Dim db As IDBConnection = Cria_Database(m_sessao)
        db.PreparaSelectComando("select id from usuarios where lower(nome) = lower(@nome) order by id", 1)
        db.Insere_Parametro("@nome", If(Nome, ""), TiposCampos.Texto)
        Using dt As DataTable = db.RetornaSelectComando()
            If dt.Rows.Count = 0 Then Return 0
            Return CInt(dt.Rows(0)(0))
        End Using
    End Function

    ''' <summary>
    ''' Nome do usuário; "" quando não existe.
    ''' </summary>
    Public Function RetornaNome(ByVal ID As Integer) As String
        Dim dados As New stuUSUARIOS
        If LocalizarUsuario(ID, dados) Then Return dados.Nome
        Return ""
    End Function

    ''' <summary>
    ''' True quando o menu está escondido para o usuário (linha em usuarios_menus).
    ''' </summary>
    Public Function VerificaMenuRestrito(ByVal UsuarioID As Integer, ByVal NomeMenu As String) As Boolean
        Dim db As IDBConnection = Cria_Database(m_sessao)
        db.PreparaSelectComando("select usuario_id from usuarios_menus where usuario_id = @usuario_id and nome_menu = @nome_menu", 1)
        db.Insere_Parametro("@usuario_id", UsuarioID, TiposCampos.Inteiro)
        db.Insere_Parametro("@nome_menu", NomeMenu, TiposCampos.Texto)
        Using dt As DataTable = db.RetornaSelectComando()
            Return dt.Rows.Count > 0
        End Using
    End Function

    Private Shared Function Texto(ByVal valor As Object) As String
        If IsDBNull(valor) Then Return ""
        Return valor.ToString
    End Function

    Private Shared Function Logico(ByVal valor As Object) As Boolean
        If IsDBNull(valor) Then Return False
        Return CBool(valor)
    End Function

End Class
