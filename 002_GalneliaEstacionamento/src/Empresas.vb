Imports System.IO
Imports System.Text.RegularExpressions
Imports Galnelia.Comum
Imports Galnelia.DBA

''' <summary>
''' Empresas (nome único; a empresa 1 é a principal, cujo logotipo vai nos relatórios). O logotipo
''' fica em arquivo_fotos com a chave "l&lt;id&gt;.png".
''' </summary>
Public Class Empresas

    ''' <summary>
    ''' The three log codes are passed to GeraLog as the event code of each entry: inclusion,
    ''' alteration and exclusion. Only one is used per successful write, and none on a rejected one.
    ''' </summary>
    Private Const LOG_INCLUSAO As Integer = 640
    Private Const LOG_ALTERACAO As Integer = 641
    Private Const LOG_EXCLUSAO As Integer = 642
    ''' <summary>
    ''' ExcluirEmpresa refuses this id outright, so the main company can be edited but never
    ''' deleted.
    ''' </summary>
    Private Const EMPRESA_PRINCIPAL As Integer = 1

    ''' <summary>
    ''' The session supplies the connection for every Cria_Database call and the user ID that writes
    ''' and deletes require to be non-zero.
    ''' </summary>
    Private minhaSESSAO As Sessao
    ''' <summary>
    ''' Both flags are fixed at construction and are read only by ChecaDados, so one instance
    ''' applies the same strictness to every write.
    ''' </summary>
    Private m_exigirDocumento As Boolean
    Private m_exigirDadosCompletos As Boolean

    ''' <summary>Na importação de outro banco, um CNPJ repetido não impede gravar.</summary>
    Public Property ViaImportacao As Boolean

    ''' <param name="ExigirDocumento">Recusa a empresa sem CNPJ/CPF (CNPJFaltando).</param>
    ''' <param name="ExigirDadosCompletos">Recusa também sem inscrição, responsável (nome, cargo e e-mail) e país.</param>
    Public Sub New(ByVal DLLSessao As Sessao, Optional ByVal ExigirDocumento As Boolean = False, Optional ByVal ExigirDadosCompletos As Boolean = False)
        minhaSESSAO = DLLSessao
        m_exigirDocumento = ExigirDocumento
        m_exigirDadosCompletos = ExigirDadosCompletos
    End Sub

    ''' <summary>
    ''' Stored as its integer value in tipo_documento. A row with a null there is read back as CNPJ.
    ''' </summary>
    Public Enum TDocumento
        CNPJ = 0
        CPF = 1
    End Enum

    ''' <summary>
    ''' ID and ControleReg are filled only by LocalizarEmpresa. InsereCampos never writes them, so
    ''' callers cannot set the id or audit fields through this structure. Logo is kept in
    ''' arquivo_fotos, not in the empresas row.
    ''' </summary>
    Public Structure stuEMPRESA
        Public ID As Integer
        Public Nome As String
        Public TipoDocumento As TDocumento
        Public CNPJ As String
        Public Inscricao As String
        Public Endereco As String
        Public Bairro As String
        Public Cidade As String
        Public CEP As String
        Public UF As String
        Public Pais As String
        Public Telefone As String
        Public Fax As String
        Public Obs As String
        Public Responsavel As String
        Public ResponsavelCargo As String
        Public ResponsavelEmail As String
        Public Logo As Image
        Public ControleReg As ControleDeRegistro
    End Structure

    ''' <summary>
    ''' Only OK has an explicit value and the rest number on from it. Inserting a member in the
    ''' middle shifts the integer of every later member.
    ''' </summary>
    Public Enum ResultadoGravacaoEmpresa
        OK = 0
        NomeEmBranco
        NomeInvalido
        DuplicouChave
        CNPJFaltando
        CNPJInvalido
        DuplicouCNPJ
        InscricaoFaltando
        InscricaoInvalida
        EnderecoInvalido
        BairroInvalido
        CidadeInvalido
        CepInvalido
        EstadoInvalido
        PaisFaltando
        PaisInvalido
        TelefoneInvalido
        FaxInvalido
        ObsInvalido
        ResponsavelFaltando
        ResponsavelInvalido
        ResponsavelCargoFaltando
        ResponsavelCargoInvalido
        ResponsavelEmailFaltando
        ResponsavelEmailInvalido
        ResponsavelEmailFormatoInvalido
        RegistroNãoEncontrado
        UsuarioNãoEncontrado
    End Enum

    Public Enum ResultadoExclusaoEmpresa
        OK = 0
        ImpossivelExcluirEmpresaPrincipal = 1
        PessoasLigadas = 2
        ContasLigadas = 3
        RegistroNaoEncontrado = 4
        UsuarioNaoEncontrado = 5
    End Enum

#Region "INCLUIR / ALTERAR / EXCLUIR"
    ''' <summary>
    ''' The work runs in order: validate (which also trims the data), insert, find the new id by
    ''' name, store the logo, then log. A validation failure returns before anything is written.
    ''' </summary>
    Public Function IncluirEmpresa(ByVal Dados As stuEMPRESA) As ResultadoGravacaoEmpresa
        Dim DB As IDBConnection = Cria_Database(minhaSESSAO)
        ' EmpresaID 0 makes the duplicate checks in ChecaDados compare against every existing row
        ' whose id is not 0. Dados is a local copy here, so the trimmed values ChecaDados writes
        ' back through ByRef are the ones inserted.
        Dim resultado = ChecaDados(Dados, DB, 0)
        If resultado <> ResultadoGravacaoEmpresa.OK Then Return resultado

        DB.Inicia_Insert("empresas")
        InsereCampos(DB, Dados)
        DB.Insere_Campo("criacao_usu_id", minhaSESSAO.DadosUsuario.ID, TiposCampos.Inteiro)
        DB.Insere_Campo("criacao_data", Now, TiposCampos.DataHora)
        ' Zero affected rows is reported as RegistroNãoEncontrado even on an insert. The logo and
        ' log steps are then skipped.
        If DB.Atualiza() = 0 Then Return ResultadoGravacaoEmpresa.RegistroNãoEncontrado

        ' The new id is looked up by the trimmed name. This works because ChecaDados has just
        ' rejected any other company with the same name.
        Dim id As Integer = RetornaID(Dados.Nome)
        SalvaLogo(id, Dados.Logo)
        GeraLog(minhaSESSAO, LOG_INCLUSAO, "ID " & id.ToString)
        Return ResultadoGravacaoEmpresa.OK
    End Function

    ''' <param name="AlterarLogo">False mantém o logotipo gravado.</param>
    Public Function AlterarEmpresa(ByVal EmpresaID As Integer, ByVal Dados As stuEMPRESA, Optional ByVal AlterarLogo As Boolean = True) As ResultadoGravacaoEmpresa
        ' Mirrors IncluirEmpresa, but excludes EmpresaID from the duplicate checks so a company
        ' keeps its own name and CNPJ without tripping them.
        Dim DB As IDBConnection = Cria_Database(minhaSESSAO)
        Dim resultado = ChecaDados(Dados, DB, EmpresaID)
        If resultado <> ResultadoGravacaoEmpresa.OK Then Return resultado

        DB.Inicia_Update("empresas")
        InsereCampos(DB, Dados)
        DB.Insere_Campo("alteracao_usu_id", minhaSESSAO.DadosUsuario.ID, TiposCampos.Inteiro)
        DB.Insere_Campo("alteracao_data", Now, TiposCampos.DataHora)
        DB.Insere_Where("id", EmpresaID, TiposCampos.Inteiro)
        ' An id that matches no row updates nothing and returns RegistroNãoEncontrado, so the logo
        ' is left untouched.
        If DB.Atualiza() = 0 Then Return ResultadoGravacaoEmpresa.RegistroNãoEncontrado

        ' With AlterarLogo True, a Dados.Logo of Nothing erases the stored logo. Pass False to
        ' keep it when the caller did not load the image.
        If AlterarLogo Then SalvaLogo(EmpresaID, Dados.Logo)
        GeraLog(minhaSESSAO, LOG_ALTERACAO, "ID " & EmpresaID.ToString)
        Return ResultadoGravacaoEmpresa.OK
    End Function

    ''' <summary>A empresa principal e as que têm pessoas ou contas ligadas não são excluídas.</summary>
    Public Function ExcluirEmpresa(ByVal EmpresaID As Integer) As ResultadoExclusaoEmpresa
        Dim DB As IDBConnection = Cria_Database(minhaSESSAO)

        ' The checks run before any delete and the first match decides the result. For example, a
        ' missing user is reported even when EmpresaID is 1.
        If minhaSESSAO.DadosUsuario.ID = 0 Then Return ResultadoExclusaoEmpresa.UsuarioNaoEncontrado
        If EmpresaID = EMPRESA_PRINCIPAL Then Return ResultadoExclusaoEmpresa.ImpossivelExcluirEmpresaPrincipal
        If ExisteComParametros(DB, "select id from pessoas where empresa_id = @p0", EmpresaID) Then Return ResultadoExclusaoEmpresa.PessoasLigadas
        If ExisteComParametros(DB, "select id from contas_receber where empresa_id = @p0", EmpresaID) OrElse
           ExisteComParametros(DB, "select id from contas_pagar where empresa_id = @p0", EmpresaID) Then Return ResultadoExclusaoEmpresa.ContasLigadas

        ' The company row is deleted first. Only if a row was actually removed are its environment
        ' links and logo cleared afterwards.
        DB.Inicia_Delete("empresas")
        DB.Insere_Where("id", EmpresaID, TiposCampos.Inteiro)
        If DB.Atualiza() = 0 Then Return ResultadoExclusaoEmpresa.RegistroNaoEncontrado

        DB.Inicia_Delete("ambientes_empresas")
        DB.Insere_Where("empresa_id", EmpresaID, TiposCampos.Inteiro)
        ' The row count is ignored here because a company with no links to ambientes is normal.
        DB.Atualiza()
        ' Passing Nothing makes SalvaLogo delete the l<id>.png entry and insert nothing.
        SalvaLogo(EmpresaID, Nothing)

        GeraLog(minhaSESSAO, LOG_EXCLUSAO, "ID " & EmpresaID.ToString)
        Return ResultadoExclusaoEmpresa.OK
    End Function
#End Region

#Region "LOCALIZAR"
    Public Function LocalizarEmpresa(ByVal EmpresaID As Integer, ByRef Dados As stuEMPRESA) As Boolean
        ' Reads the row with SELECT *, so every column named below must exist in empresas.
        Using dt As DataTable = SelecionaComParametros(Cria_Database(minhaSESSAO), "select * from empresas where id = @p0", EmpresaID)
            If dt.Rows.Count = 0 Then Return False
            With dt.Rows(0)
                Dados.ID = CInt(.Item("id"))
                Dados.Nome = TextoDe(.Item("nome"))
                ' A null tipo_documento defaults to CNPJ. Any other integer is cast to the enum
                ' without a range check.
                Dados.TipoDocumento = If(IsDBNull(.Item("tipo_documento")), TDocumento.CNPJ, CType(CInt(.Item("tipo_documento")), TDocumento))
                Dados.CNPJ = TextoDe(.Item("cnpj"))
                Dados.Inscricao = TextoDe(.Item("inscricao"))
                Dados.Endereco = TextoDe(.Item("endereco"))
                Dados.Bairro = TextoDe(.Item("bairro"))
                Dados.Cidade = TextoDe(.Item("cidade"))
                Dados.CEP = TextoDe(.Item("cep"))
                Dados.UF = TextoDe(.Item("uf"))
                Dados.Pais = TextoDe(.Item("pais"))
                Dados.Telefone = TextoDe(.Item("telefone"))
                Dados.Fax = TextoDe(.Item("fax"))
                Dados.Obs = TextoDe(.Item("obs"))
                Dados.Responsavel = TextoDe(.Item("responsavel"))
                Dados.ResponsavelCargo = TextoDe(.Item("responsavel_cargo"))
                Dados.ResponsavelEmail = TextoDe(.Item("responsavel_email"))
                ' A fresh ControleDeRegistro is created on every call. Audit columns that are null
                ' keep that object's default values.
                Dados.ControleReg = New ControleDeRegistro
                If Not IsDBNull(.Item("criacao_usu_id")) Then Dados.ControleReg.CriacaoIDUsuario = CInt(.Item("criacao_usu_id"))
                If Not IsDBNull(.Item("criacao_data")) Then Dados.ControleReg.CriacaoData = CDate(.Item("criacao_data"))
                If Not IsDBNull(.Item("alteracao_usu_id")) Then Dados.ControleReg.AlteracaoIDUsuario = CInt(.Item("alteracao_usu_id"))
                If Not IsDBNull(.Item("alteracao_data")) Then Dados.ControleReg.AlteracaoData = CDate(.Item("alteracao_data"))
            End With
        End Using
        ' The logo is read in a separate query after the row's table is disposed. A company
        ' without a logo gets Nothing.
        Dados.Logo = RetornaLogo(EmpresaID)
        Return True
    End Function

    Public Function RetornaID(ByVal Nome As String) As Integer
        ' The name is trimmed and matched exactly, the same way ChecaDados stores it. A Nothing
        ' name is searched as an empty string.
        Return RetornaInteiroComParametros(Cria_Database(minhaSESSAO), "select id from empresas where nome = @p0", If(Nome, "").Trim)
    End Function

    Public Function RetornaNome(ByVal EmpresaID As Integer) As String
        Using dt As DataTable = SelecionaComParametros(Cria_Database(minhaSESSAO), "select nome from empresas where id = @p0", EmpresaID)
            ' An unknown id yields an empty string, not Nothing.
            If dt.Rows.Count = 0 Then Return ""
            Return TextoDe(dt.Rows(0)("nome"))
        End Using
    End Function

    ''' <summary>Logotipo da empresa; Nothing quando ela não tem.</summary>
    Public Function RetornaLogo(ByVal EmpresaID As Integer) As Image
        ' The key is built from the id, so a row exists only if SalvaLogo stored an image for that
        ' id.
        Using dt As DataTable = SelecionaComParametros(Cria_Database(minhaSESSAO), "select dados from arquivo_fotos where chave = @p0", ChaveLogo(EmpresaID))
            If dt.Rows.Count = 0 OrElse IsDBNull(dt.Rows(0)("dados")) Then Return Nothing
            ' The stream stays open: GDI+ reads from it while the Bitmap is in use.
            Return New Bitmap(New MemoryStream(CType(dt.Rows(0)("dados"), Byte())))
        End Using
    End Function
#End Region

#Region "PRIVADO"
    ''' <summary>
    ''' For example, id 7 gives "l7.png". The same key is used to read, replace and delete the logo.
    ''' </summary>
    Private Shared Function ChaveLogo(ByVal EmpresaID As Integer) As String
        Return "l" & EmpresaID.ToString & ".png"
    End Function

    ''' <summary>Troca o logotipo gravado; Nothing apenas apaga.</summary>
    Private Sub SalvaLogo(ByVal EmpresaID As Integer, ByVal Logo As Image)
        ' The old entry is always deleted first. This keeps at most one entry per key written here
        ' and makes Nothing act as a plain delete.
        Dim DB As IDBConnection = Cria_Database(minhaSESSAO)
        DB.Inicia_Delete("arquivo_fotos")
        DB.Insere_Where("chave", ChaveLogo(EmpresaID), TiposCampos.Texto)
        DB.Atualiza()
        If Logo Is Nothing Then Exit Sub

        Using ms As New MemoryStream
            ' The image is re-encoded as PNG whatever its original format, matching the .png key.
            Logo.Save(ms, Imaging.ImageFormat.Png)
            DB.Inicia_Insert("arquivo_fotos")
            DB.Insere_Campo("chave", ChaveLogo(EmpresaID), TiposCampos.Texto)
            DB.Insere_Campo("dados", ms.ToArray, TiposCampos.Blob)
            DB.Atualiza()
        End Using
    End Sub

    ''' <summary>
    ''' The field order is shared by insert and update. Optional text goes through TextoOuNulo,
    ''' while the name is written as-is because ChecaDados has already trimmed it and ensured it is
    ''' not empty.
    ''' </summary>
    Private Sub InsereCampos(ByVal DB As IDBConnection, ByVal Dados As stuEMPRESA)
        DB.Insere_Campo("nome", Dados.Nome, TiposCampos.Texto)
        DB.Insere_Campo("tipo_documento", CInt(Dados.TipoDocumento), TiposCampos.Inteiro)
        DB.Insere_Campo("cnpj", TextoOuNulo(Dados.CNPJ), TiposCampos.Texto)
        DB.Insere_Campo("inscricao", TextoOuNulo(Dados.Inscricao), TiposCampos.Texto)
        DB.Insere_Campo("endereco", TextoOuNulo(Dados.Endereco), TiposCampos.Texto)
        DB.Insere_Campo("bairro", TextoOuNulo(Dados.Bairro), TiposCampos.Texto)
        DB.Insere_Campo("cidade", TextoOuNulo(Dados.Cidade), TiposCampos.Texto)
        DB.Insere_Campo("cep", TextoOuNulo(Dados.CEP), TiposCampos.Texto)
        DB.Insere_Campo("uf", TextoOuNulo(Dados.UF), TiposCampos.Texto)
        DB.Insere_Campo("pais", TextoOuNulo(Dados.Pais), TiposCampos.Texto)
        DB.Insere_Campo("telefone", TextoOuNulo(Dados.Telefone), TiposCampos.Texto)
        DB.Insere_Campo("fax", TextoOuNulo(Dados.Fax), TiposCampos.Texto)
        DB.Insere_Campo("obs", TextoOuNulo(Dados.Obs), TiposCampos.Texto)
        DB.Insere_Campo("responsavel", TextoOuNulo(Dados.Responsavel), TiposCampos.Texto)
        DB.Insere_Campo("responsavel_cargo", TextoOuNulo(Dados.ResponsavelCargo), TiposCampos.Texto)
        DB.Insere_Campo("responsavel_email", TextoOuNulo(Dados.ResponsavelEmail), TiposCampos.Texto)
    End Sub

    ''' <summary>
    ''' Dados is ByRef so the trimmed name, CNPJ and e-mail flow back to the caller for saving.
    ''' Checks run in a fixed order and the first failure is returned. Cheap text checks come first,
    ''' then the required-field rules, the user check and finally the database queries.
    ''' </summary>
    Private Function ChecaDados(ByRef Dados As stuEMPRESA, ByVal DB As IDBConnection, ByVal EmpresaID As Integer) As ResultadoGravacaoEmpresa
        Dados.Nome = If(Dados.Nome, "").Trim
        Dados.CNPJ = If(Dados.CNPJ, "").Trim
        Dados.ResponsavelEmail = If(Dados.ResponsavelEmail, "").Trim

        If Dados.Nome = "" Then Return ResultadoGravacaoEmpresa.NomeEmBranco
        ' The name is checked separately so that a blank name reports NomeEmBranco before any
        ' content check.
        If DB.AntiSQLIn(Dados.Nome) Then Return ResultadoGravacaoEmpresa.NomeInvalido

        ' List order decides which error is reported when several fields fail. For example, a bad
        ' CNPJ and a bad Fax together return CNPJInvalido.
        Dim invalidos As New List(Of KeyValuePair(Of String, ResultadoGravacaoEmpresa)) From {
            New KeyValuePair(Of String, ResultadoGravacaoEmpresa)(Dados.CNPJ, ResultadoGravacaoEmpresa.CNPJInvalido),
            New KeyValuePair(Of String, ResultadoGravacaoEmpresa)(Dados.Inscricao, ResultadoGravacaoEmpresa.InscricaoInvalida),
            New KeyValuePair(Of String, ResultadoGravacaoEmpresa)(Dados.Endereco, ResultadoGravacaoEmpresa.EnderecoInvalido),
            New KeyValuePair(Of String, ResultadoGravacaoEmpresa)(Dados.Bairro, ResultadoGravacaoEmpresa.BairroInvalido),
            New KeyValuePair(Of String, ResultadoGravacaoEmpresa)(Dados.Cidade, ResultadoGravacaoEmpresa.CidadeInvalido),
            New KeyValuePair(Of String, ResultadoGravacaoEmpresa)(Dados.CEP, ResultadoGravacaoEmpresa.CepInvalido),
            New KeyValuePair(Of String, ResultadoGravacaoEmpresa)(Dados.UF, ResultadoGravacaoEmpresa.EstadoInvalido),
            New KeyValuePair(Of String, ResultadoGravacaoEmpresa)(Dados.Pais, ResultadoGravacaoEmpresa.PaisInvalido),
            New KeyValuePair(Of String, ResultadoGravacaoEmpresa)(Dados.Telefone, ResultadoGravacaoEmpresa.TelefoneInvalido),
            New KeyValuePair(Of String, ResultadoGravacaoEmpresa)(Dados.Fax, ResultadoGravacaoEmpresa.FaxInvalido),
            New KeyValuePair(Of String, ResultadoGravacaoEmpresa)(Dados.Obs, ResultadoGravacaoEmpresa.ObsInvalido),
            New KeyValuePair(Of String, ResultadoGravacaoEmpresa)(Dados.Responsavel, ResultadoGravacaoEmpresa.ResponsavelInvalido),
            New KeyValuePair(Of String, ResultadoGravacaoEmpresa)(Dados.ResponsavelCargo, ResultadoGravacaoEmpresa.ResponsavelCargoInvalido),
            New KeyValuePair(Of String, ResultadoGravacaoEmpresa)(Dados.ResponsavelEmail, ResultadoGravacaoEmpresa.ResponsavelEmailInvalido)}
        For Each campo In invalidos
            If DB.AntiSQLIn(campo.Key) Then Return campo.Value
        Next

        If Dados.ResponsavelEmail <> "" AndAlso Not Regex.IsMatch(Dados.ResponsavelEmail, "^[^@\s]+@[^@\s]+\.[^@\s]+$") Then
            Return ResultadoGravacaoEmpresa.ResponsavelEmailFormatoInvalido
        End If

        ' The CNPJ was trimmed above, so a value of only spaces counts as missing here.
        If m_exigirDocumento AndAlso Dados.CNPJ = "" Then Return ResultadoGravacaoEmpresa.CNPJFaltando
        If m_exigirDadosCompletos Then
            If String.IsNullOrWhiteSpace(Dados.Inscricao) Then Return ResultadoGravacaoEmpresa.InscricaoFaltando
            If String.IsNullOrWhiteSpace(Dados.Responsavel) Then Return ResultadoGravacaoEmpresa.ResponsavelFaltando
            If String.IsNullOrWhiteSpace(Dados.ResponsavelCargo) Then Return ResultadoGravacaoEmpresa.ResponsavelCargoFaltando
            ' The e-mail is already trimmed, so a plain comparison with "" is enough, unlike the
            ' untrimmed fields checked with IsNullOrWhiteSpace.
            If Dados.ResponsavelEmail = "" Then Return ResultadoGravacaoEmpresa.ResponsavelEmailFaltando
            If String.IsNullOrWhiteSpace(Dados.Pais) Then Return ResultadoGravacaoEmpresa.PaisFaltando
        End If

        ' The user check comes after the content checks, so invalid data is reported even when no
        ' user is logged in.
        If minhaSESSAO.DadosUsuario.ID = 0 Then Return ResultadoGravacaoEmpresa.UsuarioNãoEncontrado

        ' The name comparison uses the trimmed value, so "ACME " and "ACME" count as duplicates.
        If ExisteComParametros(DB, "select id from empresas where nome = @p0 and id <> @p1", Dados.Nome, EmpresaID) Then
            Return ResultadoGravacaoEmpresa.DuplicouChave
        End If
        ' An empty CNPJ is never checked for duplicates, so many companies may be saved without
        ' one. With ViaImportacao set, a repeated CNPJ is accepted, but a repeated name is still
        ' refused.
        If Not ViaImportacao AndAlso Dados.CNPJ <> "" AndAlso
           ExisteComParametros(DB, "select id from empresas where cnpj = @p0 and id <> @p1", Dados.CNPJ, EmpresaID) Then
            Return ResultadoGravacaoEmpresa.DuplicouCNPJ
        End If

        Return ResultadoGravacaoEmpresa.OK
    End Function
#End Region

End Class
