Imports System.Globalization
Imports System.IO
Imports System.Text
Imports Galnelia.DBA

''' <summary>
''' Layouts do arquivo de remessa de boletos (tabela boletos_layouts). Cada linha da tabela é um
''' campo do layout: nome do layout, seção (cabeçalho, detalhe, rodapé), ordem, o campo
''' (coluna comando) e a sua configuração (coluna valor): o texto fixo, a quantidade de dígitos
''' ("00000" zeros à esquerda, "EEEEE" alinhado à esquerda, "DDDDD" à direita), a quantidade de
''' caracteres ("50" ou "sub(1,50)") ou o formato da data ("ddMMaaaa").
''' </summary>
Public Class BoletosLayouts

    ''' <summary>
    ''' Session supplied by the caller. Every database connection, the user check, translated
    ''' messages and log entries go through it.
    ''' </summary>
    Private minhaSESSAO As Sessao

    Public Sub New(ByVal DLLSessao As Sessao)
        minhaSESSAO = DLLSessao
    End Sub

    ''' <summary>Os valores são os da lista de campos da tela de layouts.</summary>
    Public Enum TCampoLayout
        Data = 0
        FimCaractere = 1
        Fixo = 2
        FimLinha = 3
        NumeroAcesso = 4
        NumeroBanco = 5
        NomeBanco = 6
        CarteirasCobrancaBanco = 7
        CodigoCedente = 8
        NomeCedente = 9
        CpfCnpjCedente = 10
        LogradouroCedente = 11
        ComplementoLogradouroCedente = 12
        BairroCedente = 13
        CidadeCedente = 14
        CepCedente = 15
        CodigoSacado = 16
        NomeSacado = 17
        CpfCnpjSacado = 18
        LogradouroSacado = 19
        BairroSacado = 20
        CidadeSacado = 21
        FavorDe = 22
        DataVencimento = 23
        DataDocumento = 24
        NumeroDocumento = 25
        ValorDocumento = 26
        DataProcessamento = 27
        CpfCnpjCedenteNumeros = 28
        NossoNumero = 29
        SequencialArquivo = 30
        SequencialLinha = 31
        InstrucoesLinha1 = 32
        InstrucoesLinha2 = 33
        InstrucoesLinha3 = 34
        CodigoDescontoAbatimento = 35
        ValorDesconto = 36
        DataLimitePagamento = 37
        ValorMoraMultas = 38
        UfCedente = 39
        ContaCedente = 40
        ContaCobrada = 41
        EspecieMoeda = 42
        EspecieDocumento = 43
        ''' <summary>
        ''' The values jump from 43 to 45, so 44 is not a member. An imported line with field 44
        ''' fails Enum.IsDefined, and CampoEnumToString returns "44" for it.
        ''' </summary>
        InicioCaractere = 45
    End Enum

    Public Enum TSecaoLayout As Byte
        Cabecalho = 0
        Detalhe = 1
        Rodape = 2
    End Enum

    Public Enum TDadosCampo
        Texto = 0
        Numerico = 1
        Data = 2
    End Enum

    Public Enum ResultadoGravacaoLayout
        OK = 0
        NOME_LAYOUT_INVALIDO
        NOME_LAYOUT_CARACTERES_INVALIDOS
        JA_EXISTE_PARAMETROS_CONFIGURADOS
        CAMPO_CONFIG_INVALIDO
        CAMPO_CONFIG_CARACTERES_INVALIDOS
        REGISTRO_NAO_ENCONTRADO
        USUARIO_NAO_ENCONTRADO
    End Enum

    ''' <summary>NECESSARIO_EXCECAO (LayoutPossuiBoletos): o layout é usado por contas correntes.</summary>
    Public Enum ResultadoExclusaoLayout
        OK = 0
        REGISTRO_NAO_ENCONTRADO
        USUARIO_NAO_ENCONTRADO
        NECESSARIO_EXCECAO
        ''' <summary>
        ''' Alias with the same underlying value as NECESSARIO_EXCECAO, so callers can test either
        ''' name.
        ''' </summary>
        LayoutPossuiBoletos = NECESSARIO_EXCECAO
    End Enum

    ''' <summary>
    ''' One row of boletos_layouts. A layout is all rows sharing Nome, split by Secao and sorted by
    ''' Ordem.
    ''' </summary>
    Public Structure stuLAYOUT
        Public Nome As String
        Public Secao As TSecaoLayout
        Public Ordem As Integer
        Public Campo As TCampoLayout
        Public Valor As String
        Public TextosEmMaiusculo As Boolean
    End Structure

#Region "Cadastro"

    ''' <summary>
    ''' Validates through ChecaDados, which trims Dados.Nome in place (ByRef), then inserts one row
    ''' and logs. A failed check returns its code without touching the table.
    ''' </summary>
    Public Function IncluirLayout(ByVal Dados As stuLAYOUT) As ResultadoGravacaoLayout
        Dim resultado As ResultadoGravacaoLayout = ChecaDados(Dados, 0)
        If resultado <> ResultadoGravacaoLayout.OK Then Return resultado
        Dim db As IDBConnection = Cria_Database(minhaSESSAO)
        db.Inicia_Insert("boletos_layouts")
        InsereCampos(db, Dados)
        db.Atualiza()
        GeraLog(minhaSESSAO, 328, Dados.Nome)
        Return ResultadoGravacaoLayout.OK
    End Function

    ''' <summary>
    ''' Runs the same checks as IncluirLayout, but passes xID so the order-uniqueness query skips
    ''' the row being edited. When the update affects no row it reports REGISTRO_NAO_ENCONTRADO and
    ''' writes no log.
    ''' </summary>
    Public Function AlterarLayout(ByVal xID As Integer, ByVal Dados As stuLAYOUT) As ResultadoGravacaoLayout
        Dim resultado As ResultadoGravacaoLayout = ChecaDados(Dados, xID)
        If resultado <> ResultadoGravacaoLayout.OK Then Return resultado
        Dim db As IDBConnection = Cria_Database(minhaSESSAO)
        db.Inicia_Update("boletos_layouts")
        InsereCampos(db, Dados)
        db.Insere_Where("id", xID, TiposCampos.Inteiro)
        If db.Atualiza() = 0 Then Return ResultadoGravacaoLayout.REGISTRO_NAO_ENCONTRADO
        GeraLog(minhaSESSAO, 329, Dados.Nome)
        Return ResultadoGravacaoLayout.OK
    End Function

    ''' <summary>Exclui uma linha (campo) do layout.</summary>
    Public Function ExcluirLayout(ByVal xID As Integer) As ResultadoExclusaoLayout
        ' Without a logged-in user (ID 0) nothing is deleted. Unlike the by-name overload, no
        ' contas_correntes lookup is made before removing this single row.
        If minhaSESSAO.DadosUsuario.ID = 0 Then Return ResultadoExclusaoLayout.USUARIO_NAO_ENCONTRADO
        Dim db As IDBConnection = Cria_Database(minhaSESSAO)
        db.Inicia_Delete("boletos_layouts")
        db.Insere_Where("id", xID, TiposCampos.Inteiro)
        If db.Atualiza() = 0 Then Return ResultadoExclusaoLayout.REGISTRO_NAO_ENCONTRADO
        GeraLog(minhaSESSAO, 330, "ID " & xID.ToString)
        Return ResultadoExclusaoLayout.OK
    End Function

    ''' <summary>Exclui o layout inteiro; recusa o que está em uso por contas correntes.</summary>
    Public Function ExcluirLayout(ByVal Nome As String) As ResultadoExclusaoLayout
        If minhaSESSAO.DadosUsuario.ID = 0 Then Return ResultadoExclusaoLayout.USUARIO_NAO_ENCONTRADO
        ' A layout referenced by any conta corrente's layout_boleto is refused before the delete,
        ' returning NECESSARIO_EXCECAO (alias LayoutPossuiBoletos).
        If FinExiste(minhaSESSAO, "select id from contas_correntes where layout_boleto = @nome", "@nome", Nome) Then Return ResultadoExclusaoLayout.NECESSARIO_EXCECAO
        Dim db As IDBConnection = Cria_Database(minhaSESSAO)
        db.Inicia_Delete("boletos_layouts")
        db.Insere_Where("nome", Nome, TiposCampos.Texto)
        ' One delete removes every row of the layout. Zero rows affected means the name did not
        ' exist.
        If db.Atualiza() = 0 Then Return ResultadoExclusaoLayout.REGISTRO_NAO_ENCONTRADO
        GeraLog(minhaSESSAO, 330, Nome)
        Return ResultadoExclusaoLayout.OK
    End Function

    ''' <summary>Problema com o nome novo (vazio, inválido ou já usado por outro layout); "" quando serve.</summary>
    Public Function TestaNomeLayout(ByVal NomeAntigo As String, ByVal NomeNovo As String) As String
        ' Both names go through FinLimpa before comparing. The result is a translated message, or
        ' "" when the name is acceptable.
        NomeNovo = FinLimpa(NomeNovo)
        If NomeNovo.Length = 0 Then Return minhaSESSAO.TraduzPalavra("Preencha o nome do layout")
        If Cria_Database(minhaSESSAO).AntiSQLIn(NomeNovo) Then Return minhaSESSAO.TraduzPalavra("O nome do layout possui caracteres inválidos")
        ' The existence query runs only when the name actually changes. The comparison ignores
        ' case, so renaming "Remessa" to "REMESSA" is accepted without a lookup. Because both
        ' sides are uppercased, another layout named "remessa" blocks a new name "Remessa".
        If Not NomeNovo.Equals(FinLimpa(NomeAntigo), StringComparison.OrdinalIgnoreCase) AndAlso
           FinExiste(minhaSESSAO, "select id from boletos_layouts where upper(nome) = @nome", "@nome", NomeNovo.ToUpper) Then
            Return minhaSESSAO.TraduzPalavra("Já existe um layout cadastrado com este nome")
        End If
        Return ""
    End Function

    ''' <summary>Renomeia o layout e as contas correntes que o usam.</summary>
    Public Sub AlteraNome(ByVal NomeAntigo As String, ByVal NomeNovo As String)
        ' The same update runs on both tables: column nome in boletos_layouts and layout_boleto in
        ' contas_correntes, so accounts keep pointing at the renamed layout. Only the new name is
        ' cleaned; the old one is matched as given.
        For Each tabela As String In {"boletos_layouts", "contas_correntes"}
            Dim db As IDBConnection = Cria_Database(minhaSESSAO)
            db.Inicia_Update(tabela)
            db.Insere_Campo(If(tabela = "boletos_layouts", "nome", "layout_boleto"), FinLimpa(NomeNovo), TiposCampos.Texto)
            db.Insere_Where(If(tabela = "boletos_layouts", "nome", "layout_boleto"), NomeAntigo, TiposCampos.Texto)
            db.Atualiza()
        Next
    End Sub

    ''' <summary>
    ''' Applies the flag to every row with that name. TextosEmMaiusculo is stored per row and read
    ''' per field by FormataCampo.
    ''' </summary>
    Public Sub AlteraTextosMaiusculo(ByVal Nome As String, ByVal TextosEmMaiusculo As Boolean)
        Dim db As IDBConnection = Cria_Database(minhaSESSAO)
        db.Inicia_Update("boletos_layouts")
        db.Insere_Campo("textos_maiusculo", TextosEmMaiusculo, TiposCampos.Logico)
        db.Insere_Where("nome", Nome, TiposCampos.Texto)
        db.Atualiza()
    End Sub

    ''' <summary>Ordem para uma linha nova: a seguinte à maior de todos os layouts (a ordem não se repete).</summary>
    Public Function NovaOrdem(ByVal Nome As String) As Integer
        ' The order is shared by all layouts, matching the global uniqueness check in ChecaDados.
        ' If RetornaUltimoID gives 57 for the ordem column, the new row gets 58, whatever layout
        ' it belongs to.
        Return Cria_Database(minhaSESSAO).RetornaUltimoID("boletos_layouts", "ordem") + 1
    End Function

    ''' <summary>
    ''' Fills the same columns for insert and update. Comando keeps the enum number, comando_texto
    ''' keeps the display name in the session's language at save time, and a Nothing Valor is saved
    ''' as "".
    ''' </summary>
    Private Sub InsereCampos(ByVal db As IDBConnection, ByVal Dados As stuLAYOUT)
        db.Insere_Campo("nome", FinLimpa(Dados.Nome), TiposCampos.Texto)
        db.Insere_Campo("secao", CInt(Dados.Secao), TiposCampos.Inteiro)
        db.Insere_Campo("ordem", Dados.Ordem, TiposCampos.Inteiro)
        db.Insere_Campo("comando", CInt(Dados.Campo), TiposCampos.Inteiro)
        db.Insere_Campo("comando_texto", CampoEnumToString(Dados.Campo), TiposCampos.Texto)
        db.Insere_Campo("valor", If(Dados.Valor, ""), TiposCampos.Texto)
        db.Insere_Campo("textos_maiusculo", Dados.TextosEmMaiusculo, TiposCampos.Logico)
    End Sub

    ''' <summary>
    ''' Checks run in a fixed order and the first failure is returned: name, characters of name and
    ''' configuration, configuration against the field type, user, then order. The order query
    ''' excludes xID, so for an insert (xID 0) any row already holding that order is a conflict.
    ''' </summary>
    Private Function ChecaDados(ByRef Dados As stuLAYOUT, ByVal xID As Integer) As ResultadoGravacaoLayout
        Dim db As IDBConnection = Cria_Database(minhaSESSAO)
        Dados.Nome = FinLimpa(Dados.Nome)
        If Dados.Nome.Length = 0 Then Return ResultadoGravacaoLayout.NOME_LAYOUT_INVALIDO
        If db.AntiSQLIn(Dados.Nome) Then Return ResultadoGravacaoLayout.NOME_LAYOUT_CARACTERES_INVALIDOS
        If db.AntiSQLIn(Dados.Valor) Then Return ResultadoGravacaoLayout.CAMPO_CONFIG_CARACTERES_INVALIDOS
        If Not ConfiguracaoValida(Dados.Campo, Dados.Valor) Then Return ResultadoGravacaoLayout.CAMPO_CONFIG_INVALIDO
        If minhaSESSAO.DadosUsuario.ID = 0 Then Return ResultadoGravacaoLayout.USUARIO_NAO_ENCONTRADO
        If FinExiste(minhaSESSAO, "select id from boletos_layouts where ordem = @ordem and id <> @id", "@ordem", Dados.Ordem, "@id", xID) Then Return ResultadoGravacaoLayout.JA_EXISTE_PARAMETROS_CONFIGURADOS
        Return ResultadoGravacaoLayout.OK
    End Function

#End Region

#Region "Campos"

    ''' <summary>Nome do campo na tela, no idioma da sessão.</summary>
    Public Function CampoEnumToString(ByVal Campo As Integer) As String
        ' Display names keyed by field. The lookup takes an Integer, so stored comando values can
        ' be passed directly.
        Dim nomes As New Dictionary(Of TCampoLayout, String) From {
            {TCampoLayout.Data, "Data"}, {TCampoLayout.FimCaractere, "Caractere de Fim"}, {TCampoLayout.Fixo, "Texto Fixo"},
            {TCampoLayout.FimLinha, "Fim de Linha"}, {TCampoLayout.NumeroAcesso, "Número de Acesso"}, {TCampoLayout.NumeroBanco, "Número do Banco"},
            {TCampoLayout.NomeBanco, "Nome do Banco"}, {TCampoLayout.CarteirasCobrancaBanco, "Carteira de Cobrança"},
            {TCampoLayout.CodigoCedente, "Código do Cedente"}, {TCampoLayout.NomeCedente, "Nome do Cedente"},
            {TCampoLayout.CpfCnpjCedente, "CPF/CNPJ do Cedente"}, {TCampoLayout.LogradouroCedente, "Logradouro do Cedente"},
            {TCampoLayout.ComplementoLogradouroCedente, "Complemento do Logradouro do Cedente"}, {TCampoLayout.BairroCedente, "Bairro do Cedente"},
            {TCampoLayout.CidadeCedente, "Cidade do Cedente"}, {TCampoLayout.UfCedente, "UF do Cedente"}, {TCampoLayout.CepCedente, "CEP do Cedente"},
            {TCampoLayout.ContaCedente, "Conta do Cedente"}, {TCampoLayout.CodigoSacado, "Código do Sacado"}, {TCampoLayout.NomeSacado, "Nome do Sacado"},
            {TCampoLayout.CpfCnpjSacado, "CPF/CNPJ do Sacado"}, {TCampoLayout.LogradouroSacado, "Logradouro do Sacado"},
            {TCampoLayout.BairroSacado, "Bairro do Sacado"}, {TCampoLayout.CidadeSacado, "Cidade do Sacado"}, {TCampoLayout.FavorDe, "A Favor de"},
            {TCampoLayout.DataVencimento, "Data de Vencimento"}, {TCampoLayout.DataDocumento, "Data do Documento"},
            {TCampoLayout.NumeroDocumento, "Número do Documento"}, {TCampoLayout.ValorDocumento, "Valor do Documento"},
            {TCampoLayout.DataProcessamento, "Data de Processamento"}, {TCampoLayout.NossoNumero, "Nosso Número"},
            {TCampoLayout.SequencialArquivo, "Sequencial do Arquivo"}, {TCampoLayout.SequencialLinha, "Sequencial da Linha"},
            {TCampoLayout.InstrucoesLinha1, "Instruções Linha 1"}, {TCampoLayout.InstrucoesLinha2, "Instruções Linha 2"},
            {TCampoLayout.InstrucoesLinha3, "Instruções Linha 3"}, {TCampoLayout.ContaCobrada, "Conta Cobrada"},
            {TCampoLayout.CpfCnpjCedenteNumeros, "CPF/CNPJ do Cedente (Números)"}, {TCampoLayout.CodigoDescontoAbatimento, "Código de Desconto/Abatimento"},
            {TCampoLayout.ValorDesconto, "Valor do Desconto"}, {TCampoLayout.ValorMoraMultas, "Valor de Mora/Multa"},
            {TCampoLayout.DataLimitePagamento, "Data Limite de Pagamento"}, {TCampoLayout.EspecieMoeda, "Espécie da Moeda"},
            {TCampoLayout.EspecieDocumento, "Espécie do Documento"}, {TCampoLayout.InicioCaractere, "Caractere de Início"}}
        Dim nome As String = Nothing
        ' Numbers with no entry come back as their digits, untranslated. Known names go through
        ' TraduzPalavra.
        If Not nomes.TryGetValue(CType(Campo, TCampoLayout), nome) Then Return Campo.ToString
        Return minhaSESSAO.TraduzPalavra(nome, False, False)
    End Function

    ''' <summary>
    ''' Public access to the Friend TipoDoCampo for callers outside the assembly.
    ''' </summary>
    Public Function RetornaTipoCampo(ByVal Campo As TCampoLayout) As TDadosCampo
        Return TipoDoCampo(Campo)
    End Function

    ''' <summary>
    ''' The kind decides how FormataCampo pads and which configuration ConfiguracaoValida accepts.
    ''' Anything not listed, including the CPF/CNPJ text fields and Fixo, is Texto.
    ''' </summary>
    Friend Shared Function TipoDoCampo(ByVal Campo As TCampoLayout) As TDadosCampo
        Select Case Campo
            Case TCampoLayout.Data, TCampoLayout.DataVencimento, TCampoLayout.DataDocumento, TCampoLayout.DataProcessamento, TCampoLayout.DataLimitePagamento
                Return TDadosCampo.Data
            Case TCampoLayout.NumeroAcesso, TCampoLayout.NumeroBanco, TCampoLayout.CarteirasCobrancaBanco, TCampoLayout.CodigoCedente,
                 TCampoLayout.CepCedente, TCampoLayout.ContaCedente, TCampoLayout.CodigoSacado, TCampoLayout.NumeroDocumento,
                 TCampoLayout.ValorDocumento, TCampoLayout.NossoNumero, TCampoLayout.SequencialArquivo, TCampoLayout.SequencialLinha,
                 TCampoLayout.ContaCobrada, TCampoLayout.CpfCnpjCedenteNumeros, TCampoLayout.CodigoDescontoAbatimento,
                 TCampoLayout.ValorDesconto, TCampoLayout.ValorMoraMultas
                Return TDadosCampo.Numerico
            Case Else
                Return TDadosCampo.Texto
        End Select
    End Function

    ''' <summary>A configuração serve para o tipo do campo (texto fixo e fim de linha aceitam qualquer uma).</summary>
    Friend Shared Function ConfiguracaoValida(ByVal Campo As TCampoLayout, ByVal Config As String) As Boolean
        Config = If(Config, "").Trim
        Select Case Campo
            ' FormataCampo builds these four from the configuration itself or as a line break, so
            ' any setting passes.
            Case TCampoLayout.Fixo, TCampoLayout.FimLinha, TCampoLayout.FimCaractere, TCampoLayout.InicioCaractere
                Return True
        End Select
        Select Case TipoDoCampo(Campo)
            Case TDadosCampo.Numerico
                ' Numeric configurations must be non-empty and made of one repeated letter:
                ' "00000", "EEEEE" or "ddddd" pass (E and D in either case), while "00EE" fails.
                ' The length gives the width.
                Return Config.Length > 0 AndAlso (Config.All(Function(c) c = "0"c) OrElse Config.ToUpper.All(Function(c) c = "E"c) OrElse Config.ToUpper.All(Function(c) c = "D"c))
            Case TDadosCampo.Texto
                Dim inicio, tamanho As Integer
                Return LeConfigTexto(Config, inicio, tamanho)
            Case Else
                ' Date fields only need a non-empty format; its contents are not checked here.
                Return Config.Length > 0
        End Select
    End Function

    ''' <summary>"50" (início 1, 50 caracteres) ou "sub(3,10)".</summary>
    Private Shared Function LeConfigTexto(ByVal Config As String, ByRef Inicio As Integer, ByRef Tamanho As Integer) As Boolean
        ' Spaces are removed and case lowered, so "Sub( 3 , 10 )" becomes "sub(3,10)".
        ' Substring(4, Length - 5) strips "sub(" and ")", leaving "3,10", which gives Inicio 3 and
        ' Tamanho 10. Both must be positive.
        Config = Config.Replace(" ", "").ToLower
        Inicio = 1
        If Config.StartsWith("sub(") AndAlso Config.EndsWith(")") Then
            Dim partes() As String = Config.Substring(4, Config.Length - 5).Split(","c)
            Return partes.Length = 2 AndAlso Integer.TryParse(partes(0), Inicio) AndAlso Integer.TryParse(partes(1), Tamanho) AndAlso Inicio > 0 AndAlso Tamanho > 0
        End If
        ' In the plain form the whole text is the length and Inicio stays 1, so "50" means the
        ' first 50 characters.
        Return Integer.TryParse(Config, Tamanho) AndAlso Tamanho > 0
    End Function

    ''' <summary>
    ''' Texto do campo no arquivo: o valor (texto, número inteiro ou data) ajustado à configuração
    ''' do campo. Textos saem sem acentos e, com Maiusculo, em maiúsculas.
    ''' </summary>
    Friend Shared Function FormataCampo(ByVal Campo As TCampoLayout, ByVal Config As String, ByVal Valor As Object, ByVal Maiusculo As Boolean) As String
        Config = If(Config, "")
        Select Case Campo
            Case TCampoLayout.Fixo
                ' Fixed text is the configuration itself, uppercased when Maiusculo is set. Valor
                ' is ignored.
                Return If(Maiusculo, Config.ToUpper, Config)
            Case TCampoLayout.FimLinha
                Return vbCrLf
            Case TCampoLayout.FimCaractere, TCampoLayout.InicioCaractere
                Dim codigo As Integer
                ' A numeric configuration is a character code, so "13" emits ChrW(13). Anything
                ' else is written literally.
                Return If(Integer.TryParse(Config.Trim, codigo), ChrW(codigo).ToString, Config)
        End Select

        Select Case TipoDoCampo(Campo)
            Case TDadosCampo.Data
                ' Translates the Portuguese year letters and uppercase DD to .NET specifiers, so
                ' "ddMMaaaa" becomes "ddMMyyyy": eight digits for day, month and four-digit year.
                ' The month must stay "MM", since "mm" is minutes in .NET.
                Dim formato As String = Config.Replace("aaaa", "yyyy").Replace("AAAA", "yyyy").Replace("aa", "yy").Replace("AA", "yy").Replace("DD", "dd")
                If formato.Trim.Length = 0 Then formato = "ddMMyy"
                ' A missing value, DBNull or the default Date becomes blanks as wide as the format
                ' text (8 spaces for "ddMMyyyy"), keeping later fields in their columns.
                If Valor Is Nothing OrElse IsDBNull(Valor) OrElse CDate(Valor) = Nothing Then Return New String(" "c, formato.Length)
                Return CDate(Valor).ToString(formato, CultureInfo.InvariantCulture)
            Case TDadosCampo.Numerico
                ' Only digits are kept, so "1.234,50" becomes "123450" and a minus sign is
                ' dropped. An empty result counts as "0".
                Dim digitos As String = New String(Convert.ToString(Valor).Where(Function(c) Char.IsDigit(c)).ToArray)
                If digitos.Length = 0 Then digitos = "0"
                Dim tamanho As Integer = Config.Trim.Length
                If tamanho = 0 Then Return digitos
                ' When there are too many digits, the rightmost ones are kept: "1234567" in
                ' "00000" becomes "34567".
                If digitos.Length > tamanho Then digitos = digitos.Substring(digitos.Length - tamanho)
                ' The first letter picks the padding. With value 12 and width 5, "EEEEE" gives "12
                ' ", "DDDDD" gives "   12", and "00000" (or any other letter) gives "00012".
                Select Case Char.ToUpper(Config.Trim()(0))
                    Case "E"c : Return digitos.PadRight(tamanho)
                    Case "D"c : Return digitos.PadLeft(tamanho)
                    Case Else : Return digitos.PadLeft(tamanho, "0"c)
                End Select
            Case Else
                ' Line breaks become spaces so a value cannot split the record line.
                Dim texto As String = Tira_Acentos(Convert.ToString(Valor)).Replace(vbCr, " ").Replace(vbLf, " ")
                If Maiusculo Then texto = texto.ToUpper
                Dim inicio, tamanho As Integer
                ' An unreadable configuration returns the text unchanged, with no width applied.
                If Not LeConfigTexto(Config, inicio, tamanho) Then Return texto
                ' Inicio is 1-based, so "sub(3,10)" on "ABCDEFGHIJKLMN" gives "CDEFGHIJKL". If
                ' Inicio is past the end, the field is all spaces; short text is padded on the
                ' right to exactly Tamanho.
                texto = If(inicio - 1 < texto.Length, texto.Substring(inicio - 1), "")
                If texto.Length > tamanho Then texto = texto.Substring(0, tamanho)
                Return texto.PadRight(tamanho)
        End Select
    End Function

    ''' <summary>Campos do layout na seção, em ordem: colunas id, comando, valor, textos_maiusculo.</summary>
    Friend Function CamposDaSecao(ByVal Nome As String, ByVal Secao As TSecaoLayout) As DataTable
        ' Rows in ordem order are the sequence the fields occupy in a line. The selected columns
        ' are the ones ExemploLayout reads for formatting.
        Return FinConsulta(minhaSESSAO, "select id, comando, valor, textos_maiusculo from boletos_layouts where nome = @nome and secao = @secao order by ordem",
                           "@nome", Nome, "@secao", CInt(Secao))
    End Function

    ''' <summary>
    ''' Linha de exemplo da seção, em pedaços (um por campo) com a cor de cada um, alternada para
    ''' separar os campos.
    ''' </summary>
    Public Sub ExemploLayout(ByVal Nome As String, ByVal Secao As TSecaoLayout, ByVal Textos As List(Of String), ByVal Cores As List(Of Color))
        ' Colors cycle every four fields, so field index 4 is blue again and adjacent pieces
        ' always differ.
        Dim paleta() As Color = {Color.Blue, Color.DarkRed, Color.DarkGreen, Color.DarkOrange}
        Using dt As DataTable = CamposDaSecao(Nome, Secao)
            For i As Integer = 0 To dt.Rows.Count - 1
                Dim campo As TCampoLayout = CType(CInt(dt.Rows(i)("comando")), TCampoLayout)
                Dim exemplo As Object
                Select Case TipoDoCampo(campo)
                    ' Sample values are the current time for dates, "1234567890" for numbers (cut
                    ' or padded to the configured width) and the field's own display name for
                    ' text.
                    Case TDadosCampo.Data : exemplo = Now
                    Case TDadosCampo.Numerico : exemplo = "1234567890"
                    Case Else : exemplo = CampoEnumToString(campo)
                End Select
                ' Textos and Cores are appended in step, one entry per field, to the caller's
                ' lists without clearing them.
                Textos.Add(FormataCampo(campo, FinTexto(dt.Rows(i)("valor")), exemplo, FinBooleano(dt.Rows(i)("textos_maiusculo"))))
                Cores.Add(paleta(i Mod paleta.Length))
            Next
        End Using
    End Sub

#End Region

#Region "Importação"

    ''' <summary>
    ''' Lê um layout de um arquivo texto: linha "NOME=nome do layout", linha opcional
    ''' "MAIUSCULO=True|False" e uma linha por campo "seção;campo;configuração" (seção 0, 1 ou
    ''' 2 e o número do campo), na ordem do arquivo. False (nada gravado) quando o nome falta, já
    ''' existe, ou algum campo é inválido.
    ''' </summary>
    Public Function ImportarArquivoLayout(ByVal Arquivo As String, ByRef Nome As String, ByRef TextosEmMaiusculo As Boolean) As Boolean
        Try
            Dim campos As New List(Of stuLAYOUT)
            Nome = ""
            TextosEmMaiusculo = False
            ' The file is read with the Windows-1252 encoding. Blank lines are skipped, and a
            ' repeated NOME= or MAIUSCULO= line overrides the earlier one.
            For Each linha As String In File.ReadAllLines(Arquivo, ENCODING_WINDOWS_1252)
                If linha.Trim.Length = 0 Then Continue For
                If linha.StartsWith("NOME=", StringComparison.OrdinalIgnoreCase) Then
                    Nome = linha.Substring(5).Trim
                ElseIf linha.StartsWith("MAIUSCULO=", StringComparison.OrdinalIgnoreCase) Then
                    TextosEmMaiusculo = linha.Substring(10).Trim.Equals("True", StringComparison.OrdinalIgnoreCase)
                Else
                    ' Splits into at most three parts so the configuration may itself contain ";":
                    ' "1;17;sub(1,40)" is detail section, field 17, configuration "sub(1,40)". A
                    ' line with one part aborts, and non-numeric section or field numbers throw
                    ' into the Catch.
                    Dim partes() As String = linha.Split(New Char() {";"c}, 3)
                    If partes.Length < 2 Then Return False
                    campos.Add(New stuLAYOUT With {.Secao = CType(CInt(partes(0)), TSecaoLayout), .Campo = CType(CInt(partes(1)), TCampoLayout),
                                                   .Valor = If(partes.Length > 2, partes(2), "")})
                End If
            Next
            ' Everything is validated before the first insert: a usable name, at least one field,
            ' defined section and field numbers (section 3 or field 44 fail), and an accepted
            ' configuration for each field.
            If TestaNomeLayout(Nothing, Nome).Length > 0 OrElse campos.Count = 0 OrElse
               campos.Any(Function(c) Not [Enum].IsDefined(GetType(TSecaoLayout), c.Secao) OrElse Not [Enum].IsDefined(GetType(TCampoLayout), c.Campo) OrElse Not ConfiguracaoValida(c.Campo, c.Valor)) Then Return False

            For Each campo As stuLAYOUT In campos
                campo.Nome = Nome
                campo.TextosEmMaiusculo = TextosEmMaiusculo
                ' Each row asks for a fresh order after the previous insert, so fields keep the
                ' file's sequence and do not clash with orders of other layouts.
                campo.Ordem = NovaOrdem(Nome)
                If IncluirLayout(campo) <> ResultadoGravacaoLayout.OK Then Return False
            Next
            Return True
        Catch ex As Exception
            ' Any exception, from file access or number conversion, is logged via GravaErro and
            ' reported as False.
            GravaErro(minhaSESSAO, ex)
            Return False
        End Try
    End Function

#End Region

End Class
