Imports Galnelia.DBA

''' <summary>
''' Usuários do sistema (tabela usuarios): login, dados do usuário e restrições de menus.
''' O usuário 1 ("system") é o usuário interno da comunicação online e não faz login.
''' As senhas ficam gravadas como digitadas; senha vazia é senha em branco.
''' </summary>
Public Class Usuarios

    ''' <summary>
    ''' Id of the internal user: TentaLogin and RetornaDicaSenha treat it as unknown, and
    ''' AlterarUsuario and ExcluirUsuario answer RegistroNaoEncontrado for it.
    ''' </summary>
    Public Const ID_USUARIO_SYSTEM As Integer = 1

    ''' <summary>
    ''' Every result except BLOQUEADO and DESATIVADO has two names for one value; TentaLogin returns
    ''' the upper-case ones, and a caller comparing with either name gets the same answer.
    ''' </summary>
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
        ''' <summary>
        ''' Names that share a value are the same password to any comparison, since enums compare by
        ''' value; the explicit numbers keep each value fixed when names are added.
        ''' </summary>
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

    ''' <summary>
    ''' Only OK has an explicit value; the rest count up by one in declaration order, NomeVazio 1
    ''' through UsuarioNaoEncontrado 18, so inserting a member in the middle renumbers every one
    ''' after it.
    ''' </summary>
    Public Enum ResultadoGravacaoUsuario
        OK = 0
        NomeVazio
        NomeInvalido
        NomeRepetido
        DicaInvalida
        SenhaEntradaVazia
        SenhaEntradaInvalida
        SenhaCadastroInvalida
        SenhaExclusaoInvalida
        SenhaAlteracaoInvalida
        SenhaComunicacaoInvalida
        SenhaIncluirContasInvalida
        SenhaAlterarContasInvalida
        SenhaExcluirContasInvalida
        SenhaIncluirPagtosInvalida
        SenhaAlterarPagtosInvalida
        SenhaExcluirPagtosInvalida
        RegistroNaoEncontrado
        UsuarioNaoEncontrado
    End Enum

    ''' <summary>
    ''' Implicit values as in the enum above: RegistroNaoEncontrado 1, UsuarioNaoEncontrado 2,
    ''' UsuarioPossuiOperacoesNoSistema 3, UsuarioPossuiConfiguracoesAutoAtendimento 4.
    ''' </summary>
    Public Enum ResultadoExclusaoUsuario
        OK = 0
        RegistroNaoEncontrado
        UsuarioNaoEncontrado
        UsuarioPossuiOperacoesNoSistema
        UsuarioPossuiConfiguracoesAutoAtendimento
    End Enum

    ''' <summary>
    ''' One row of usuarios as read by LocalizarUsuario and written by InsereCampos; the same
    ''' structure serves login, editing and the per-operation passwords.
    ''' </summary>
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
        ''' <summary>
        ''' Zero stands for no account: LocalizarUsuario leaves 0 for a null column and InsereCampos
        ''' writes null back for 0.
        ''' </summary>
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

    ''' <summary>
    ''' Session giving each connection and the logged-in user; DadosUsuario.ID 0 is treated as
    ''' nobody logged in.
    ''' </summary>
    Private m_sessao As Sessao
    ''' <summary>
    ''' Set only by the constructor; when True, ChecaDados and ExcluirUsuario skip the
    ''' logged-in-user requirement.
    ''' </summary>
    Private m_importacao As Boolean

    ''' <param name="Importacao">True na importação de outro banco: grava sem usuário logado.</param>
    Public Sub New(ByVal Sessao As Sessao, Optional ByVal Importacao As Boolean = False)
        m_sessao = Sessao
        m_importacao = Importacao
    End Sub

    ''' <summary>
    ''' Confere nome e senha. Nome vazio, usuário inexistente ou o usuário interno "system" não
    ''' entram; com a senha certa, um usuário bloqueado, desativado ou com a senha vencida também
    ''' não. Com ACESSO_OK, Dados traz o usuário.
    ''' </summary>
    Public Function TentaLogin(ByVal Nome As String, ByVal Senha As String, ByRef Dados As stuUSUARIOS) As ResultadoLoginUsuario

        ' Blank or null names stop here before any query; the name is trimmed before the
        ' case-insensitive lookup, so " ana " finds the user "Ana".
        If String.IsNullOrWhiteSpace(Nome) Then Return ResultadoLoginUsuario.USUARIO_NAO_ENCONTRADO

        Dim id As Integer = RetornaID(Nome.Trim)
        If id = 0 OrElse id = ID_USUARIO_SYSTEM Then Return ResultadoLoginUsuario.USUARIO_NAO_ENCONTRADO

        Dim usuario As New stuUSUARIOS
        If Not LocalizarUsuario(id, usuario) Then Return ResultadoLoginUsuario.USUARIO_NAO_ENCONTRADO

        ' The password is compared before the state flags, so a blocked, disabled or expired user
        ' with a wrong password gets SENHA_INVALIDA and the state only shows with the right
        ' password. A null stored or typed password counts as empty, and the comparison is exact,
        ' case included.
        If If(usuario.SenhaEntrada, "") <> If(Senha, "") Then Return ResultadoLoginUsuario.SENHA_INVALIDA
        ' Disabled is tested before blocked, so a user with both flags gets DESATIVADO.
        If usuario.Desativado Then Return ResultadoLoginUsuario.DESATIVADO
        If usuario.Bloqueado Then Return ResultadoLoginUsuario.BLOQUEADO
        ' A Date left as Nothing, never set or null in the column, means no expiry. Only the day
        ' counts: with validity day D the login works through all of D and gives SENHA_EXPIRADA
        ' from D+1.
        If usuario.ValidadeSenhaEntrada <> Nothing AndAlso usuario.ValidadeSenhaEntrada.Date < Today Then Return ResultadoLoginUsuario.SENHA_EXPIRADA

        ' Dados is assigned only on success, so every failure leaves the caller's structure
        ' untouched.
        Dados = usuario
        Return ResultadoLoginUsuario.ACESSO_OK

    End Function

    ''' <summary>
    ''' Grava a data e hora do login do usuário e o log do login.
    ''' </summary>
    Public Sub RegistraLogin(ByVal UsuarioID As Integer)
        ' Stamps ultimo_login with the local time without checking that a row changed; the log
        ' text is the user's name, empty when the id does not exist.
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
        ' select * feeds the reads by column name below, so a usuarios column renamed or dropped
        ' makes that row access throw.
        db.PreparaSelectComando("select * from usuarios where id = @id", 1)
        db.Insere_Parametro("@id", ID, TiposCampos.Inteiro)
        Using dt As DataTable = db.RetornaSelectComando()
            If dt.Rows.Count = 0 Then Return False
            Dim r As DataRow = dt.Rows(0)
            ' A fresh structure is built, so fields not filled below, such as ControleReg, return
            ' to their defaults instead of keeping the caller's values.
            Dados = New stuUSUARIOS
            Dados.ID = CInt(r("id"))
            Dados.Nome = Texto(r("nome"))
            Dados.SenhaEntrada = Texto(r("senha_entrada"))
            Dados.DicaSenhaEntrada = Texto(r("dica_senha_entrada"))
            ' Null dates and account ids are skipped, leaving Nothing and 0, the values
            ' InsereCampos turns back into null.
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
        ' Same rules as the login lookup: a null name counts as empty, the name is trimmed and the
        ' internal user gives False; Dica is set only when True is returned, and a null hint
        ' becomes an empty string.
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
        ' Case-insensitive match through lower() on both sides; when names differing only in case
        ' exist, order by id makes the lowest id win. The name is not trimmed here; the callers in
        ' this class trim it first.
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
        ' Goes through LocalizarUsuario and reads the whole row; ExcluirUsuario takes the empty
        ' result as no such user.
        Dim dados As New stuUSUARIOS
        If LocalizarUsuario(ID, dados) Then Return dados.Nome
        Return ""
    End Function

    ''' <summary>
    ''' True quando o menu está escondido para o usuário (linha em usuarios_menus).
    ''' </summary>
    Public Function VerificaMenuRestrito(ByVal UsuarioID As Integer, ByVal NomeMenu As String) As Boolean
        Dim db As IDBConnection = Cria_Database(m_sessao)
        ' Existence of one row is the whole answer; IncluiRestricaoMenu relies on it to avoid
        ' inserting the same menu twice.
        db.PreparaSelectComando("select usuario_id from usuarios_menus where usuario_id = @usuario_id and nome_menu = @nome_menu", 1)
        db.Insere_Parametro("@usuario_id", UsuarioID, TiposCampos.Inteiro)
        db.Insere_Parametro("@nome_menu", NomeMenu, TiposCampos.Texto)
        Using dt As DataTable = db.RetornaSelectComando()
            Return dt.Rows.Count > 0
        End Using
    End Function

#Region "Inclusão, alteração e exclusão"

    ''' <summary>
    ''' Inclui o usuário. O nome (sem espaços nas pontas, até 50 letras) não pode ser vazio nem
    ''' repetido (sem diferença de maiúsculas) e a senha de entrada é obrigatória.
    ''' </summary>
    Public Function IncluirUsuario(ByVal Dados As stuUSUARIOS) As ResultadoGravacaoUsuario
        ' The connection is created first, lent to ChecaDados for its AntiSQLIn checks and then
        ' reused for the insert.
        Dim db As IDBConnection = Cria_Database(m_sessao)
        ' Dados is a by-value copy that ChecaDados trims and truncates in place, so the insert and
        ' the id lookup for the log use the cleaned name. The count from Atualiza is not checked:
        ' the log and OK follow any insert.
        Dim resultado As ResultadoGravacaoUsuario = ChecaDados(Dados, 0, db)
        If resultado <> ResultadoGravacaoUsuario.OK Then Return resultado

        db.Inicia_Insert("usuarios")
        InsereCampos(db, Dados)
        db.Atualiza()
        GeraLog(m_sessao, LOG_INCLUSAO_USUARIO, "ID " & RetornaID(Dados.Nome).ToString)
        Return ResultadoGravacaoUsuario.OK
    End Function

    ''' <summary>
    ''' Altera o usuário, com as mesmas regras da inclusão. O usuário interno "system" não é
    ''' alterado (RegistroNaoEncontrado).
    ''' </summary>
    Public Function AlterarUsuario(ByVal ID As Integer, ByVal Dados As stuUSUARIOS) As ResultadoGravacaoUsuario
        Dim db As IDBConnection = Cria_Database(m_sessao)
        ' The internal user is refused before validation, so even invalid data for id 1 returns
        ' RegistroNaoEncontrado.
        If ID = ID_USUARIO_SYSTEM Then Return ResultadoGravacaoUsuario.RegistroNaoEncontrado
        ' Passing ID lets ChecaDados accept the user's own current name: renaming "ana" to "Ana"
        ' on the same id is not NomeRepetido.
        Dim resultado As ResultadoGravacaoUsuario = ChecaDados(Dados, ID, db)
        If resultado <> ResultadoGravacaoUsuario.OK Then Return resultado

        db.Inicia_Update("usuarios")
        InsereCampos(db, Dados)
        db.Insere_Where("id", ID, TiposCampos.Inteiro)
        ' An id with no row passes validation and only fails here, without writing the log.
        If db.Atualiza() = 0 Then Return ResultadoGravacaoUsuario.RegistroNaoEncontrado
        GeraLog(m_sessao, LOG_ALTERACAO_USUARIO, "ID " & ID.ToString)
        Return ResultadoGravacaoUsuario.OK
    End Function

    ''' <summary>
    ''' Exclui o usuário com os menus e restrições dele. O usuário interno "system" não é
    ''' excluído, nem quem já lançou tickets, caixa, liberações manuais ou histórico de boletos.
    ''' </summary>
    Public Function ExcluirUsuario(ByVal ID As Object) As ResultadoExclusaoUsuario
        ' ID arrives as Object and goes through CInt, so a value that cannot be converted throws
        ' instead of returning a result.
        Dim id_usuario As Integer = CInt(ID)
        ' Outside an import a logged-in user is required, and this is checked before the user
        ' being deleted is looked up.
        If m_sessao.DadosUsuario.ID = 0 AndAlso Not m_importacao Then Return ResultadoExclusaoUsuario.UsuarioNaoEncontrado
        ' An empty name from RetornaNome means no row for the id, so the user is taken as missing.
        If id_usuario = ID_USUARIO_SYSTEM OrElse RetornaNome(id_usuario) = "" Then Return ResultadoExclusaoUsuario.RegistroNaoEncontrado

        ' Each query looks for any record that names the user, and one row from any of them is
        ' enough to refuse. In tickets all four user columns count, so a user who only cancelled a
        ' ticket is kept too.
        Dim operacoes As String() = {
            "select id from tickets where entrada_usuario_id = @id or saida_usuario_id = @id or pagto_usuario_id = @id or cancelamento_usuario_id = @id",
            "select usuario_id from lancamentos_caixas where usuario_id = @id",
            "select usuario_id from liberacoes_manuais where usuario_id = @id",
            "select usuario_id from boletos_historico where usuario_id = @id"}
        For Each sql As String In operacoes
            ' Every query gets its own connection with its single @id parameter; the first one
            ' that returns a row ends the method before anything is deleted.
            Dim consulta As IDBConnection = Cria_Database(m_sessao)
            consulta.PreparaSelectComando(sql, 1)
            consulta.Insere_Parametro("@id", id_usuario, TiposCampos.Inteiro)
            Using dt As DataTable = consulta.RetornaSelectComando()
                If dt.Rows.Count > 0 Then Return ResultadoExclusaoUsuario.UsuarioPossuiOperacoesNoSistema
            End Using
        Next

        ' Menus and the company, classification and equipment restrictions go first, then the
        ' cadastro restrictions, and only then the user row; each delete runs on its own and stays
        ' done even if the final delete reports zero rows.
        ApagaRestricaoMenuTodos(id_usuario)
        ApagaUsuariosEmpresas(id_usuario)
        ApagaUsuariosClassificacoes(id_usuario)
        ApagaUsuariosEquipamentos(id_usuario)
        Call New RestricoesCadastros(m_sessao).ExcluirRestricoes(id_usuario)

        Dim db As IDBConnection = Cria_Database(m_sessao)
        db.Inicia_Delete("usuarios")
        db.Insere_Where("id", id_usuario, TiposCampos.Inteiro)
        If db.Atualiza() = 0 Then Return ResultadoExclusaoUsuario.RegistroNaoEncontrado
        GeraLog(m_sessao, LOG_EXCLUSAO_USUARIO, "ID " & id_usuario.ToString)
        Return ResultadoExclusaoUsuario.OK
    End Function

    Private Function ChecaDados(ByRef Dados As stuUSUARIOS, ByVal ID As Integer, ByVal db As IDBConnection) As ResultadoGravacaoUsuario
        ' The name is trimmed and cut to 50 characters before the empty check, so a name of spaces
        ' gives NomeVazio and a 60-character name is kept as its first 50 characters.
        Dados.Nome = If(Dados.Nome, "").Trim
        If Dados.Nome.Length > 50 Then Dados.Nome = Dados.Nome.Substring(0, 50)

        If Dados.Nome.Length = 0 Then Return ResultadoGravacaoUsuario.NomeVazio
        If db.AntiSQLIn(Dados.Nome) Then Return ResultadoGravacaoUsuario.NomeInvalido
        If db.AntiSQLIn(Dados.DicaSenhaEntrada) Then Return ResultadoGravacaoUsuario.DicaInvalida
        ' Only the entry password is mandatory: null or empty gives SenhaEntradaVazia, while the
        ' other passwords may stay empty.
        If String.IsNullOrEmpty(Dados.SenhaEntrada) Then Return ResultadoGravacaoUsuario.SenhaEntradaVazia

        ' Passwords are checked in this list order and the first one AntiSQLIn rejects decides the
        ' result; with both SenhaCadastro and SenhaExclusao rejected, the answer is
        ' SenhaCadastroInvalida.
        Dim senhas As New List(Of KeyValuePair(Of String, ResultadoGravacaoUsuario)) From {
            New KeyValuePair(Of String, ResultadoGravacaoUsuario)(Dados.SenhaEntrada, ResultadoGravacaoUsuario.SenhaEntradaInvalida),
            New KeyValuePair(Of String, ResultadoGravacaoUsuario)(Dados.SenhaCadastro, ResultadoGravacaoUsuario.SenhaCadastroInvalida),
            New KeyValuePair(Of String, ResultadoGravacaoUsuario)(Dados.SenhaExclusao, ResultadoGravacaoUsuario.SenhaExclusaoInvalida),
            New KeyValuePair(Of String, ResultadoGravacaoUsuario)(Dados.SenhaAlteracao, ResultadoGravacaoUsuario.SenhaAlteracaoInvalida),
            New KeyValuePair(Of String, ResultadoGravacaoUsuario)(Dados.SenhaComunicacao, ResultadoGravacaoUsuario.SenhaComunicacaoInvalida),
            New KeyValuePair(Of String, ResultadoGravacaoUsuario)(Dados.SenhaIncluirContas, ResultadoGravacaoUsuario.SenhaIncluirContasInvalida),
            New KeyValuePair(Of String, ResultadoGravacaoUsuario)(Dados.SenhaAlterarContas, ResultadoGravacaoUsuario.SenhaAlterarContasInvalida),
            New KeyValuePair(Of String, ResultadoGravacaoUsuario)(Dados.SenhaExcluirContas, ResultadoGravacaoUsuario.SenhaExcluirContasInvalida),
            New KeyValuePair(Of String, ResultadoGravacaoUsuario)(Dados.SenhaIncluirPagtos, ResultadoGravacaoUsuario.SenhaIncluirPagtosInvalida),
            New KeyValuePair(Of String, ResultadoGravacaoUsuario)(Dados.SenhaAlterarPagtos, ResultadoGravacaoUsuario.SenhaAlterarPagtosInvalida),
            New KeyValuePair(Of String, ResultadoGravacaoUsuario)(Dados.SenhaExcluirPagtos, ResultadoGravacaoUsuario.SenhaExcluirPagtosInvalida)}
        For Each senha In senhas
            If db.AntiSQLIn(senha.Key) Then Return senha.Value
        Next

        ' The logged-in user is checked only after every field check, so bad data reports its own
        ' error even with nobody logged in; imports skip this check.
        If m_sessao.DadosUsuario.ID = 0 AndAlso Not m_importacao Then Return ResultadoGravacaoUsuario.UsuarioNaoEncontrado

        ' RetornaID ignores case, so "ANA" on a new user clashes with an existing "ana". On
        ' inclusion ID is 0 and any match is a repeat; on alteration the user's own id is allowed.
        Dim existente As Integer = RetornaID(Dados.Nome)
        If existente <> 0 AndAlso existente <> ID Then Return ResultadoGravacaoUsuario.NomeRepetido
        Return ResultadoGravacaoUsuario.OK
    End Function

    ''' <summary>
    ''' Shared by inclusion and alteration: every column is written each time, so an update replaces
    ''' all of them with Dados. Null texts become empty strings, and a Nothing date or account 0
    ''' becomes null, matching how LocalizarUsuario reads them back.
    ''' </summary>
    Private Shared Sub InsereCampos(ByVal db As IDBConnection, ByVal Dados As stuUSUARIOS)
        db.Insere_Campo("nome", Dados.Nome, TiposCampos.Texto)
        db.Insere_Campo("senha_entrada", Dados.SenhaEntrada, TiposCampos.Texto)
        db.Insere_Campo("dica_senha_entrada", If(Dados.DicaSenhaEntrada, ""), TiposCampos.Texto)
        db.Insere_Campo("validade_senha_entrada", If(Dados.ValidadeSenhaEntrada = Nothing, DBNull.Value, CObj(Dados.ValidadeSenhaEntrada)), TiposCampos.DataHora)
        db.Insere_Campo("senha_cadastro", If(Dados.SenhaCadastro, ""), TiposCampos.Texto)
        db.Insere_Campo("senha_exclusao", If(Dados.SenhaExclusao, ""), TiposCampos.Texto)
        db.Insere_Campo("senha_alteracao", If(Dados.SenhaAlteracao, ""), TiposCampos.Texto)
        db.Insere_Campo("senha_comunicacao", If(Dados.SenhaComunicacao, ""), TiposCampos.Texto)
        db.Insere_Campo("administrador", Dados.Administrador, TiposCampos.Logico)
        db.Insere_Campo("bloqueado", Dados.Bloqueado, TiposCampos.Logico)
        db.Insere_Campo("desativado", Dados.Desativado, TiposCampos.Logico)
        db.Insere_Campo("bloquear_estado_pessoas", Dados.BloquearEstadoPessoas, TiposCampos.Logico)
        db.Insere_Campo("bloquear_principal", Dados.BloquearPrincipal, TiposCampos.Logico)
        db.Insere_Campo("conta_corrente_id", If(Dados.ContaCorrente = 0, DBNull.Value, CObj(Dados.ContaCorrente)), TiposCampos.Inteiro)
        db.Insere_Campo("incluir_conta", Dados.PermiteIncluirContas, TiposCampos.Logico)
        db.Insere_Campo("alterar_conta", Dados.PermiteAlterarContas, TiposCampos.Logico)
        db.Insere_Campo("excluir_conta", Dados.PermiteExcluirContas, TiposCampos.Logico)
        db.Insere_Campo("incluir_pagto", Dados.PermiteIncluirPagtos, TiposCampos.Logico)
        db.Insere_Campo("alterar_pagto", Dados.PermiteAlterarPagtos, TiposCampos.Logico)
        db.Insere_Campo("excluir_pagto", Dados.PermiteExcluirPagtos, TiposCampos.Logico)
        db.Insere_Campo("incluir_conta_senha", If(Dados.SenhaIncluirContas, ""), TiposCampos.Texto)
        db.Insere_Campo("alterar_conta_senha", If(Dados.SenhaAlterarContas, ""), TiposCampos.Texto)
        db.Insere_Campo("excluir_conta_senha", If(Dados.SenhaExcluirContas, ""), TiposCampos.Texto)
        db.Insere_Campo("incluir_pagto_senha", If(Dados.SenhaIncluirPagtos, ""), TiposCampos.Texto)
        db.Insere_Campo("alterar_pagto_senha", If(Dados.SenhaAlterarPagtos, ""), TiposCampos.Texto)
        db.Insere_Campo("excluir_pagto_senha", If(Dados.SenhaExcluirPagtos, ""), TiposCampos.Texto)
        db.Insere_Campo("permissao_pdv", Dados.PermissaoPdv, TiposCampos.Logico)
        db.Insere_Campo("permissao_pdv_pedido", Dados.PermissaoPdvPedido, TiposCampos.Logico)
    End Sub

#End Region

#Region "Restrições de menus, empresas, classificações e equipamentos"

    ''' <summary>Apaga todos os menus escondidos do usuário.</summary>
    Public Sub ApagaRestricaoMenuTodos(ByVal UsuarioID As Integer)
        ApagaDoUsuario("usuarios_menus", UsuarioID)
    End Sub

    ''' <summary>Esconde o menu (nome do item de menu) do usuário.</summary>
    Public Sub IncluiRestricaoMenu(ByVal UsuarioID As Integer, ByVal NomeMenu As String)
        ' The existence check makes repeated calls for the same menu leave a single row.
        If VerificaMenuRestrito(UsuarioID, NomeMenu) Then Exit Sub
        Dim db As IDBConnection = Cria_Database(m_sessao)
        db.Inicia_Insert("usuarios_menus")
        db.Insere_Campo("usuario_id", UsuarioID, TiposCampos.Inteiro)
        db.Insere_Campo("nome_menu", NomeMenu, TiposCampos.Texto)
        db.Atualiza()
    End Sub

    ''' <summary>
    ''' Deletes every company row of the user, after which RetornaRestricoesEmpresas returns "" for
    ''' them.
    ''' </summary>
    Public Sub ApagaUsuariosEmpresas(ByVal UsuarioID As Integer)
        ApagaDoUsuario("usuarios_restricoes_empresa", UsuarioID)
    End Sub

    ''' <summary>Limita o usuário às empresas incluídas (sem nenhuma, vê todas).</summary>
    Public Sub IncluiUsuariosEmpresas(ByVal UsuarioID As Integer, ByVal EmpresaID As Integer)
        ' No duplicate check here; a repeated id is stored again, but the distinct in RetornaLista
        ' collapses it.
        IncluiNoUsuario("usuarios_restricoes_empresa", "empresa_id", UsuarioID, EmpresaID)
    End Sub

    Public Sub ApagaUsuariosClassificacoes(ByVal UsuarioID As Integer)
        ApagaDoUsuario("usuarios_restricoes_classif", UsuarioID)
    End Sub

    ''' <summary>Limita o usuário às classificações incluídas (sem nenhuma, vê todas).</summary>
    Public Sub IncluiUsuariosClassificacoes(ByVal UsuarioID As Integer, ByVal ClassificacaoID As Integer)
        IncluiNoUsuario("usuarios_restricoes_classif", "classificacao_id", UsuarioID, ClassificacaoID)
    End Sub

    Public Sub ApagaUsuariosEquipamentos(ByVal UsuarioID As Integer)
        ApagaDoUsuario("usuarios_restricoes_equips", UsuarioID)
    End Sub

    ''' <summary>Limita o usuário aos equipamentos incluídos (sem nenhum, vê todos).</summary>
    Public Sub IncluiUsuariosEquipamentos(ByVal UsuarioID As Integer, ByVal EquipamentoID As Integer)
        IncluiNoUsuario("usuarios_restricoes_equips", "equipamento_id", UsuarioID, EquipamentoID)
    End Sub

    ''' <summary>
    ''' Empresas a que o usuário está limitado, como lista SQL entre parênteses, ex.: "(1,3)";
    ''' "" quando não há limite.
    ''' </summary>
    Public Function RetornaRestricoesEmpresas(ByVal UsuarioID As Integer) As String
        ' Example: rows with empresa_id 3, 1 and 3 give "(1,3)", since the query is distinct and
        ' ordered.
        Return RetornaLista("usuarios_restricoes_empresa", "empresa_id", UsuarioID)
    End Function

    ''' <summary>Como RetornaRestricoesEmpresas, para as classificações.</summary>
    Public Function RetornaRestricoesClassif(ByVal UsuarioID As Integer) As String
        Return RetornaLista("usuarios_restricoes_classif", "classificacao_id", UsuarioID)
    End Function

    ''' <summary>Como RetornaRestricoesEmpresas, para os equipamentos.</summary>
    Public Function RetornaRestricoesEquipamentos(ByVal UsuarioID As Integer) As String
        Return RetornaLista("usuarios_restricoes_equips", "equipamento_id", UsuarioID)
    End Function

    ''' <summary>
    ''' Removes all rows of the user in the given table; the count from Atualiza is ignored, so a
    ''' user with no rows is not an error.
    ''' </summary>
    Private Sub ApagaDoUsuario(ByVal tabela As String, ByVal usuarioID As Integer)
        Dim db As IDBConnection = Cria_Database(m_sessao)
        db.Inicia_Delete(tabela)
        db.Insere_Where("usuario_id", usuarioID, TiposCampos.Inteiro)
        db.Atualiza()
    End Sub

    Private Sub IncluiNoUsuario(ByVal tabela As String, ByVal campo As String, ByVal usuarioID As Integer, ByVal valor As Integer)
        Dim db As IDBConnection = Cria_Database(m_sessao)
        db.Inicia_Insert(tabela)
        db.Insere_Campo("usuario_id", usuarioID, TiposCampos.Inteiro)
        db.Insere_Campo(campo, valor, TiposCampos.Inteiro)
        db.Atualiza()
    End Sub

    Private Function RetornaLista(ByVal tabela As String, ByVal campo As String, ByVal usuarioID As Integer) As String
        Dim db As IDBConnection = Cria_Database(m_sessao)
        ' Table and column names are joined into the SQL text, and only the fixed names passed by
        ' the three Retorna methods reach it; the user id goes as a parameter. Null values are
        ' filtered out, so CInt below is never handed DBNull.
        db.PreparaSelectComando("select distinct " & campo & " from " & tabela & " where usuario_id = @usuario_id and " & campo & " is not null order by " & campo)
        db.Insere_Parametro("@usuario_id", usuarioID, TiposCampos.Inteiro)
        Using dt As DataTable = db.RetornaSelectComando()
            If dt.Rows.Count = 0 Then Return ""
            ' Each row becomes its integer text, joined with commas inside parentheses, the shape
            ' a SQL "in" list takes.
            Return "(" & String.Join(",", dt.Rows.Cast(Of DataRow).Select(Function(r) CInt(r(0)).ToString)) & ")"
        End Using
    End Function

#End Region

    ''' <summary>
    ''' DBNull becomes ""; any other value goes through ToString.
    ''' </summary>
    Private Shared Function Texto(ByVal valor As Object) As String
        If IsDBNull(valor) Then Return ""
        Return valor.ToString
    End Function

    ''' <summary>
    ''' DBNull becomes False; other values go through CBool, which throws for values it cannot
    ''' convert.
    ''' </summary>
    Private Shared Function Logico(ByVal valor As Object) As Boolean
        If IsDBNull(valor) Then Return False
        Return CBool(valor)
    End Function

End Class
