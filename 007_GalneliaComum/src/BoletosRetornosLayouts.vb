Imports System.Globalization
Imports System.IO
Imports Galnelia.DBA

''' <summary>
''' Layouts de leitura do arquivo de retorno do banco (tabela boletos_retornos_layouts). Uma
''' linha de detalhe é achada pelo texto IdentificacaoDetalhe na posição dada; o registro tem
''' LinhaDetalhe linhas e cada campo é lido na sua linha (1 = a do identificador), posição
''' inicial (1 = primeiro caractere) e tamanho.
''' </summary>
Public Class BoletosRetornosLayouts

    ''' <summary>
    ''' Stores and loads the fixed-position layouts that BoletosRetornos uses to cut fields out of
    ''' return file lines, keyed by layout name. SalvarLayout runs ChecaDados first, which also
    ''' cleans the name, and only then looks the name up. An existing row with that name is updated
    ''' by id; otherwise a new row is inserted. Localizar fills a DadosBoletoRetornoLayout from a
    ''' row, and ImportarArquivo builds one from a text file of column=value lines before handing it
    ''' to SalvarLayout. FormatoData turns the stored date format into a .NET pattern. ChecaDados
    ''' and BoletosRetornos.LeItem both use it, so validation and parsing read the same format.
    ''' </summary>
    Private minhaSESSAO As Sessao

    Public Sub New(ByVal DLLSessao As Sessao)
        minhaSESSAO = DLLSessao
    End Sub

    ''' <summary>Campo do arquivo cujas posições se marcam na tela.</summary>
    Public Enum CampoArquivo
        IDENT
        CONTA_NUMERO
        CONTA_DATA
        CONTA_VALOR_INT
        CONTA_VALOR_DEC
        CONTA_ABATIMENTO_INT
        CONTA_ABATIMENTO_DEC
        CODIGO_OCORRENCIA
        DETALHAMENTO_OCORRENCIA
    End Enum

    ''' <summary>Sucesso e Ok (0) são o sucesso.</summary>
    Public Enum ResultadoGravacaoLayout
        Sucesso = 0
        Ok = 0
        CAMPO_NOME_OBRIGATORIO
        CAMPO_NOME_INVALIDO
        LAYOUT_JA_CADASTRADO
        CAMPO_IDENTIFICADOR_OBRIGATORIO
        CAMPO_IDENTIFICADOR_INVALIDO
        IDENT_INI_INVALIDO
        IDENT_TAM_INVALIDO
        CONTA_NUMERO_INI_INVALIDO
        CONTA_NUMERO_TAM_INVALIDO
        CONTA_DATA_INI_INVALIDO
        CONTA_DATA_TAM_INVALIDO
        CONTA_VAL_INT_INI_INVALIDO
        CONTA_VAL_INT_TAM_INVALIDO
        CONTA_VAL_DEC_INI_INVALIDO
        CONTA_VAL_DEC_TAM_INVALIDO
        DATA_FORMATO_INVALIDO
        REGISTRO_NAO_ENCONTRADO
        USUARIO_NAO_ENCONTRADO
    End Enum

    Public Enum ResultadoExclusaoLayout
        OK = 0
        REGISTRO_NAO_ENCONTRADO
        USUARIO_NAO_ENCONTRADO
    End Enum

    ''' <summary>Posições 0 são campos não usados; linhas 0 valem como a linha 1.</summary>
    Public Class DadosBoletoRetornoLayout
        Public Id As Integer
        Public Nome As String
        ''' <summary>
        ''' Defaults to 1 so that a layout built in memory, or imported without linha_detalhe, still
        ''' advances one line per record. Localizar overwrites this with the stored value, which may
        ''' be 0.
        ''' </summary>
        Public LinhaDetalhe As Integer = 1
        Public IdentificacaoDetalhe As String
        Public IdentificacaoDetalheInicio As Integer
        Public IdentificacaoDetalheTamanho As Integer
        ''' <summary>Formato da data do pagamento, ex.: ddMMaa.</summary>
        Public ContaReceberDataFormato As String
        Public ContaReceberNumeroInicio As Integer
        Public ContaReceberNumeroTamanho As Integer
        Public ContaReceberNumeroLinha As Integer
        Public ContaReceberDataInicio As Integer
        Public ContaReceberDataTamanho As Integer
        Public ContaReceberDataLinha As Integer
        Public ContaReceberValorInteiroInicio As Integer
        Public ContaReceberValorInteiroTamanho As Integer
        Public ContaReceberValorInteiroLinha As Integer
        Public ContaReceberValorDecimalInicio As Integer
        Public ContaReceberValorDecimalTamanho As Integer
        Public ContaReceberValorDecimalLinha As Integer
        Public ContaReceberAbatimentoInteiroInicio As Integer
        Public ContaReceberAbatimentoInteiroTamanho As Integer
        Public ContaReceberAbatimentoInteiroLinha As Integer
        Public ContaReceberAbatimentoDecimalInicio As Integer
        Public ContaReceberAbatimentoDecimalTamanho As Integer
        Public ContaReceberAbatimentoDecimalLinha As Integer
        Public CodigoOcorrenciaRetornoInicio As Integer
        Public CodigoOcorrenciaRetornoTamanho As Integer
        Public CodigoOcorrenciaRetornoLinha As Integer
        Public OcorrenciaDetalhamentoInicio As Integer
        Public OcorrenciaDetalhamentoTamanho As Integer
        Public OcorrenciaDetalhamentoLinha As Integer
        ''' <summary>Tabela de ocorrências de retorno; 0: nenhuma.</summary>
        Public OcorrenciaRetornoId As Integer
    End Class

    Public Function SalvarLayout(ByVal Dados As DadosBoletoRetornoLayout) As ResultadoGravacaoLayout
        ' ChecaDados runs first. Besides validating, it replaces Dados.Nome with its FinLimpa
        ' form, and the lookup below then matches on that cleaned name.
        Dim resultado As ResultadoGravacaoLayout = ChecaDados(Dados)
        If resultado <> ResultadoGravacaoLayout.Sucesso Then Return resultado

        Dim existente As New DadosBoletoRetornoLayout
        Dim db As IDBConnection = Cria_Database(minhaSESSAO)
        ' Saving under an existing name updates that row by its id instead of inserting a
        ' duplicate. That is why ImportarArquivo checks the name itself before calling here.
        If Localizar(Dados.Nome, existente) Then
            db.Inicia_Update("boletos_retornos_layouts")
            db.Insere_Where("id", existente.Id, TiposCampos.Inteiro)
        Else
            db.Inicia_Insert("boletos_retornos_layouts")
        End If
        ' Every column is written on both insert and update, so an update fully replaces the
        ' stored layout with Dados.
        db.Insere_Campo("nome", Dados.Nome, TiposCampos.Texto)
        db.Insere_Campo("identificacao_detalhe", Dados.IdentificacaoDetalhe, TiposCampos.Texto)
        db.Insere_Campo("conta_data_formato", Dados.ContaReceberDataFormato, TiposCampos.Texto)
        db.Insere_Campo("ocorrencias_retorno_id", FinIdOuNulo(Dados.OcorrenciaRetornoId), TiposCampos.Inteiro)
        db.Insere_Campo("linha_detalhe", Dados.LinhaDetalhe, TiposCampos.Inteiro)
        db.Insere_Campo("identificacao_detalhe_ini", Dados.IdentificacaoDetalheInicio, TiposCampos.Inteiro)
        db.Insere_Campo("identificacao_detalhe_tam", Dados.IdentificacaoDetalheTamanho, TiposCampos.Inteiro)
        db.Insere_Campo("conta_numero_ini", Dados.ContaReceberNumeroInicio, TiposCampos.Inteiro)
        db.Insere_Campo("conta_numero_tam", Dados.ContaReceberNumeroTamanho, TiposCampos.Inteiro)
        db.Insere_Campo("conta_numero_linha", Dados.ContaReceberNumeroLinha, TiposCampos.Inteiro)
        db.Insere_Campo("conta_data_ini", Dados.ContaReceberDataInicio, TiposCampos.Inteiro)
        db.Insere_Campo("conta_data_tam", Dados.ContaReceberDataTamanho, TiposCampos.Inteiro)
        db.Insere_Campo("conta_data_linha", Dados.ContaReceberDataLinha, TiposCampos.Inteiro)
        db.Insere_Campo("conta_valor_int_ini", Dados.ContaReceberValorInteiroInicio, TiposCampos.Inteiro)
        db.Insere_Campo("conta_valor_int_tam", Dados.ContaReceberValorInteiroTamanho, TiposCampos.Inteiro)
        db.Insere_Campo("conta_valor_int_linha", Dados.ContaReceberValorInteiroLinha, TiposCampos.Inteiro)
        db.Insere_Campo("conta_valor_dec_ini", Dados.ContaReceberValorDecimalInicio, TiposCampos.Inteiro)
        db.Insere_Campo("conta_valor_dec_tam", Dados.ContaReceberValorDecimalTamanho, TiposCampos.Inteiro)
        db.Insere_Campo("conta_valor_dec_linha", Dados.ContaReceberValorDecimalLinha, TiposCampos.Inteiro)
        db.Insere_Campo("conta_valor_abat_int_ini", Dados.ContaReceberAbatimentoInteiroInicio, TiposCampos.Inteiro)
        db.Insere_Campo("conta_valor_abat_int_tam", Dados.ContaReceberAbatimentoInteiroTamanho, TiposCampos.Inteiro)
        db.Insere_Campo("conta_valor_abat_int_linha", Dados.ContaReceberAbatimentoInteiroLinha, TiposCampos.Inteiro)
        db.Insere_Campo("conta_valor_abat_dec_ini", Dados.ContaReceberAbatimentoDecimalInicio, TiposCampos.Inteiro)
        db.Insere_Campo("conta_valor_abat_dec_tam", Dados.ContaReceberAbatimentoDecimalTamanho, TiposCampos.Inteiro)
        db.Insere_Campo("conta_valor_abat_dec_linha", Dados.ContaReceberAbatimentoDecimalLinha, TiposCampos.Inteiro)
        db.Insere_Campo("codigo_ocorrencia_retor_ini", Dados.CodigoOcorrenciaRetornoInicio, TiposCampos.Inteiro)
        db.Insere_Campo("codigo_ocorrencia_retor_tam", Dados.CodigoOcorrenciaRetornoTamanho, TiposCampos.Inteiro)
        db.Insere_Campo("codigo_ocorrencia_retor_linha", Dados.CodigoOcorrenciaRetornoLinha, TiposCampos.Inteiro)
        db.Insere_Campo("detalhamento_ocorrencia_ini", Dados.OcorrenciaDetalhamentoInicio, TiposCampos.Inteiro)
        db.Insere_Campo("detalhamento_ocorrencia_tam", Dados.OcorrenciaDetalhamentoTamanho, TiposCampos.Inteiro)
        db.Insere_Campo("detalhamento_ocorrencia_linha", Dados.OcorrenciaDetalhamentoLinha, TiposCampos.Inteiro)
        db.Atualiza()
        ' The log is written only after the row is saved.
        GeraLog(minhaSESSAO, 331, Dados.Nome)
        ' Any failure in the database calls surfaces as an exception, not as a result code.
        Return ResultadoGravacaoLayout.Sucesso
    End Function

    ''' <summary>
    ''' Dados is ByRef so that a Nothing argument can be replaced by a new object. When no row
    ''' matches, it returns False and leaves Dados untouched. The name is compared as given, without
    ''' FinLimpa.
    ''' </summary>
    Public Function Localizar(ByVal Nome As String, ByRef Dados As DadosBoletoRetornoLayout) As Boolean
        Using dt As DataTable = FinConsulta(minhaSESSAO, "select * from boletos_retornos_layouts where nome = @nome", "@nome", Nome)
            If dt.Rows.Count = 0 Then Return False
            ' If more than one row shares the name, only the first one returned is used.
            Dim dr As DataRow = dt.Rows(0)
            If Dados Is Nothing Then Dados = New DadosBoletoRetornoLayout
            Dados.Id = CInt(dr("id"))
            Dados.Nome = FinTexto(dr("nome"))
            Dados.IdentificacaoDetalhe = FinTexto(dr("identificacao_detalhe"))
            Dados.ContaReceberDataFormato = FinTexto(dr("conta_data_formato"))
            ' Each integer column goes through FinInteiro, so a stored LinhaDetalhe of 0 stays 0
            ' here. Consumers clamp it: ProcessarArquivo applies Max(1, …) and Trecho treats line
            ' numbers below 1 as 1.
            Dados.OcorrenciaRetornoId = FinInteiro(dr("ocorrencias_retorno_id"))
            Dados.LinhaDetalhe = FinInteiro(dr("linha_detalhe"))
            Dados.IdentificacaoDetalheInicio = FinInteiro(dr("identificacao_detalhe_ini"))
            Dados.IdentificacaoDetalheTamanho = FinInteiro(dr("identificacao_detalhe_tam"))
            Dados.ContaReceberNumeroInicio = FinInteiro(dr("conta_numero_ini"))
            Dados.ContaReceberNumeroTamanho = FinInteiro(dr("conta_numero_tam"))
            Dados.ContaReceberNumeroLinha = FinInteiro(dr("conta_numero_linha"))
            Dados.ContaReceberDataInicio = FinInteiro(dr("conta_data_ini"))
            Dados.ContaReceberDataTamanho = FinInteiro(dr("conta_data_tam"))
            Dados.ContaReceberDataLinha = FinInteiro(dr("conta_data_linha"))
            Dados.ContaReceberValorInteiroInicio = FinInteiro(dr("conta_valor_int_ini"))
            Dados.ContaReceberValorInteiroTamanho = FinInteiro(dr("conta_valor_int_tam"))
            Dados.ContaReceberValorInteiroLinha = FinInteiro(dr("conta_valor_int_linha"))
            Dados.ContaReceberValorDecimalInicio = FinInteiro(dr("conta_valor_dec_ini"))
            Dados.ContaReceberValorDecimalTamanho = FinInteiro(dr("conta_valor_dec_tam"))
            Dados.ContaReceberValorDecimalLinha = FinInteiro(dr("conta_valor_dec_linha"))
            Dados.ContaReceberAbatimentoInteiroInicio = FinInteiro(dr("conta_valor_abat_int_ini"))
            Dados.ContaReceberAbatimentoInteiroTamanho = FinInteiro(dr("conta_valor_abat_int_tam"))
            Dados.ContaReceberAbatimentoInteiroLinha = FinInteiro(dr("conta_valor_abat_int_linha"))
            Dados.ContaReceberAbatimentoDecimalInicio = FinInteiro(dr("conta_valor_abat_dec_ini"))
            Dados.ContaReceberAbatimentoDecimalTamanho = FinInteiro(dr("conta_valor_abat_dec_tam"))
            Dados.ContaReceberAbatimentoDecimalLinha = FinInteiro(dr("conta_valor_abat_dec_linha"))
            Dados.CodigoOcorrenciaRetornoInicio = FinInteiro(dr("codigo_ocorrencia_retor_ini"))
            Dados.CodigoOcorrenciaRetornoTamanho = FinInteiro(dr("codigo_ocorrencia_retor_tam"))
            Dados.CodigoOcorrenciaRetornoLinha = FinInteiro(dr("codigo_ocorrencia_retor_linha"))
            Dados.OcorrenciaDetalhamentoInicio = FinInteiro(dr("detalhamento_ocorrencia_ini"))
            Dados.OcorrenciaDetalhamentoTamanho = FinInteiro(dr("detalhamento_ocorrencia_tam"))
            Dados.OcorrenciaDetalhamentoLinha = FinInteiro(dr("detalhamento_ocorrencia_linha"))
            Return True
        End Using
    End Function

    ''' <summary>Colunas id e nome, por nome.</summary>
    Public Function ListarBoletosLayouts() As DataTable
        ' The table comes from the connection object directly, without the parameterised
        ' FinConsulta used elsewhere. No parameters are needed.
        Return Cria_Database(minhaSESSAO).RetornaTabela("select id, nome from boletos_retornos_layouts order by nome")
    End Function

    ''' <summary>
    ''' Only the new name is cleaned with FinLimpa. The old name must match the stored text exactly,
    ''' or no row changes and no error is reported. ChecaDados's validations are not applied here.
    ''' </summary>
    Public Sub AlterarNome(ByVal NomeAntigo As String, ByVal NomeNovo As String)
        Dim db As IDBConnection = Cria_Database(minhaSESSAO)
        db.Inicia_Update("boletos_retornos_layouts")
        db.Insere_Campo("nome", FinLimpa(NomeNovo), TiposCampos.Texto)
        db.Insere_Where("nome", NomeAntigo, TiposCampos.Texto)
        db.Atualiza()
    End Sub

    Public Function ExcluirLayout(ByVal Nome As String) As ResultadoExclusaoLayout
        ' Deleting requires a logged-in user. The check happens before any database work.
        If minhaSESSAO.DadosUsuario.ID = 0 Then Return ResultadoExclusaoLayout.USUARIO_NAO_ENCONTRADO
        Dim db As IDBConnection = Cria_Database(minhaSESSAO)
        db.Inicia_Delete("boletos_retornos_layouts")
        db.Insere_Where("nome", Nome, TiposCampos.Texto)
        ' A result of zero from Atualiza means no row had this name. In that case no log entry is
        ' written.
        If db.Atualiza() = 0 Then Return ResultadoExclusaoLayout.REGISTRO_NAO_ENCONTRADO
        GeraLog(minhaSESSAO, 333, Nome)
        Return ResultadoExclusaoLayout.OK
    End Function

    ''' <summary>
    ''' Importa um layout de um arquivo texto com uma linha "coluna=valor" para cada coluna da
    ''' tabela boletos_retornos_layouts (nome, identificacao_detalhe, conta_numero_ini...).
    ''' Um nome já cadastrado dá LAYOUT_JA_CADASTRADO.
    ''' </summary>
    Public Function ImportarArquivo(ByVal Arquivo As String) As ResultadoGravacaoLayout
        Dim Dados As New DadosBoletoRetornoLayout
        ' Each line is read as key=value. Lines without "=" or starting with it are skipped, and
        ' unknown keys are ignored. A key repeated later in the file overwrites the earlier value.
        For Each linha As String In File.ReadAllLines(Arquivo, ENCODING_WINDOWS_1252)
            Dim pos As Integer = linha.IndexOf("="c)
            If pos <= 0 Then Continue For
            Dim valor As String = linha.Substring(pos + 1).Trim
            ' Keys are trimmed and lower-cased, so " Conta_Numero_Ini =12" sets
            ' ContaReceberNumeroInicio to 12.
            Select Case linha.Substring(0, pos).Trim.ToLower
                Case "nome" : Dados.Nome = valor
                Case "identificacao_detalhe" : Dados.IdentificacaoDetalhe = valor
                Case "conta_data_formato" : Dados.ContaReceberDataFormato = valor
                ' Numeric values go through Val, so "12abc" gives 12 and a non-numeric value gives
                ' 0.
                Case "ocorrencias_retorno_id" : Dados.OcorrenciaRetornoId = CInt(Val(valor))
                Case "linha_detalhe" : Dados.LinhaDetalhe = CInt(Val(valor))
                Case "identificacao_detalhe_ini" : Dados.IdentificacaoDetalheInicio = CInt(Val(valor))
                Case "identificacao_detalhe_tam" : Dados.IdentificacaoDetalheTamanho = CInt(Val(valor))
                Case "conta_numero_ini" : Dados.ContaReceberNumeroInicio = CInt(Val(valor))
                Case "conta_numero_tam" : Dados.ContaReceberNumeroTamanho = CInt(Val(valor))
                Case "conta_numero_linha" : Dados.ContaReceberNumeroLinha = CInt(Val(valor))
                Case "conta_data_ini" : Dados.ContaReceberDataInicio = CInt(Val(valor))
                Case "conta_data_tam" : Dados.ContaReceberDataTamanho = CInt(Val(valor))
                Case "conta_data_linha" : Dados.ContaReceberDataLinha = CInt(Val(valor))
                Case "conta_valor_int_ini" : Dados.ContaReceberValorInteiroInicio = CInt(Val(valor))
                Case "conta_valor_int_tam" : Dados.ContaReceberValorInteiroTamanho = CInt(Val(valor))
                Case "conta_valor_int_linha" : Dados.ContaReceberValorInteiroLinha = CInt(Val(valor))
                Case "conta_valor_dec_ini" : Dados.ContaReceberValorDecimalInicio = CInt(Val(valor))
                Case "conta_valor_dec_tam" : Dados.ContaReceberValorDecimalTamanho = CInt(Val(valor))
                Case "conta_valor_dec_linha" : Dados.ContaReceberValorDecimalLinha = CInt(Val(valor))
                Case "conta_valor_abat_int_ini" : Dados.ContaReceberAbatimentoInteiroInicio = CInt(Val(valor))
                Case "conta_valor_abat_int_tam" : Dados.ContaReceberAbatimentoInteiroTamanho = CInt(Val(valor))
                Case "conta_valor_abat_int_linha" : Dados.ContaReceberAbatimentoInteiroLinha = CInt(Val(valor))
                Case "conta_valor_abat_dec_ini" : Dados.ContaReceberAbatimentoDecimalInicio = CInt(Val(valor))
                Case "conta_valor_abat_dec_tam" : Dados.ContaReceberAbatimentoDecimalTamanho = CInt(Val(valor))
                Case "conta_valor_abat_dec_linha" : Dados.ContaReceberAbatimentoDecimalLinha = CInt(Val(valor))
                Case "codigo_ocorrencia_retor_ini" : Dados.CodigoOcorrenciaRetornoInicio = CInt(Val(valor))
                Case "codigo_ocorrencia_retor_tam" : Dados.CodigoOcorrenciaRetornoTamanho = CInt(Val(valor))
                Case "codigo_ocorrencia_retor_linha" : Dados.CodigoOcorrenciaRetornoLinha = CInt(Val(valor))
                Case "detalhamento_ocorrencia_ini" : Dados.OcorrenciaDetalhamentoInicio = CInt(Val(valor))
                Case "detalhamento_ocorrencia_tam" : Dados.OcorrenciaDetalhamentoTamanho = CInt(Val(valor))
                Case "detalhamento_ocorrencia_linha" : Dados.OcorrenciaDetalhamentoLinha = CInt(Val(valor))
            End Select
        Next
        ' The name is cleaned the same way ChecaDados will clean it, so an import never reaches
        ' the update branch of SalvarLayout. A throwaway object receives the lookup result.
        If Localizar(FinLimpa(Dados.Nome), New DadosBoletoRetornoLayout) Then Return ResultadoGravacaoLayout.LAYOUT_JA_CADASTRADO
        ' Validation happens only here, through SalvarLayout. A file missing required keys comes
        ' back with the first failing check's code.
        Return SalvarLayout(Dados)
    End Function

    ''' <summary>As primeiras 50 linhas do arquivo, para marcar as posições dos campos na tela.</summary>
    Public Function RetornarLinhasArquivoTeste(ByVal Arquivo As String) As String
        ' ReadLines is lazy, so Take(50) stops reading after 50 lines. A shorter file returns all
        ' of its lines.
        Return String.Join(Environment.NewLine, File.ReadLines(Arquivo, ENCODING_WINDOWS_1252).Take(50))
    End Function

    ''' <summary>Formato .NET da data do arquivo (aaaa → yyyy).</summary>
    Friend Shared Function FormatoData(ByVal Formato As String) As String
        ' For example, "DDMMAAAA" becomes "ddMMyyyy" and "ddMMaa" becomes "ddMMyy". Lowercase "mm"
        ' is left as is; in .NET it means minutes, so ChecaDados rejects it for lacking "MM".
        ' Nothing yields "".
        Return If(Formato, "").Trim.Replace("aaaa", "yyyy").Replace("AAAA", "yyyy").Replace("aa", "yy").Replace("AA", "yy").Replace("DD", "dd")
    End Function

    ''' <summary>
    ''' The checks run in order and the first failure is returned. The name is cleaned in place, so
    ''' the caller's object keeps the cleaned name even when validation fails.
    ''' </summary>
    Private Function ChecaDados(ByVal Dados As DadosBoletoRetornoLayout) As ResultadoGravacaoLayout
        Dim db As IDBConnection = Cria_Database(minhaSESSAO)
        Dados.Nome = FinLimpa(Dados.Nome)
        If Dados.Nome.Length = 0 Then Return ResultadoGravacaoLayout.CAMPO_NOME_OBRIGATORIO
        If db.AntiSQLIn(Dados.Nome) Then Return ResultadoGravacaoLayout.CAMPO_NOME_INVALIDO
        If String.IsNullOrEmpty(Dados.IdentificacaoDetalhe) Then Return ResultadoGravacaoLayout.CAMPO_IDENTIFICADOR_OBRIGATORIO
        If db.AntiSQLIn(Dados.IdentificacaoDetalhe) Then Return ResultadoGravacaoLayout.CAMPO_IDENTIFICADOR_INVALIDO
        If Dados.IdentificacaoDetalheInicio < 1 Then Return ResultadoGravacaoLayout.IDENT_INI_INVALIDO
        ' The identifier's size must equal its text length. For example, identifier "1" needs a
        ' size of 1, or the scan in ProcessarArquivo could never match it.
        If Dados.IdentificacaoDetalheTamanho <> Dados.IdentificacaoDetalhe.Length Then Return ResultadoGravacaoLayout.IDENT_TAM_INVALIDO
        ' Only the account number, date and value positions are required. Abatimento, occurrence
        ' code and detail positions may stay 0, which Trecho treats as "not used".
        If Dados.ContaReceberNumeroInicio < 1 Then Return ResultadoGravacaoLayout.CONTA_NUMERO_INI_INVALIDO
        If Dados.ContaReceberNumeroTamanho < 1 Then Return ResultadoGravacaoLayout.CONTA_NUMERO_TAM_INVALIDO
        If Dados.ContaReceberDataInicio < 1 Then Return ResultadoGravacaoLayout.CONTA_DATA_INI_INVALIDO
        If Dados.ContaReceberDataTamanho < 1 Then Return ResultadoGravacaoLayout.CONTA_DATA_TAM_INVALIDO
        If Dados.ContaReceberValorInteiroInicio < 1 Then Return ResultadoGravacaoLayout.CONTA_VAL_INT_INI_INVALIDO
        If Dados.ContaReceberValorInteiroTamanho < 1 Then Return ResultadoGravacaoLayout.CONTA_VAL_INT_TAM_INVALIDO
        If Dados.ContaReceberValorDecimalInicio < 1 Then Return ResultadoGravacaoLayout.CONTA_VAL_DEC_INI_INVALIDO
        If Dados.ContaReceberValorDecimalTamanho < 1 Then Return ResultadoGravacaoLayout.CONTA_VAL_DEC_TAM_INVALIDO
        Dim formato As String = FormatoData(Dados.ContaReceberDataFormato)
        ' The converted pattern's length must equal the field size, and it must contain day, month
        ' and year. "ddMMaa" becomes "ddMMyy", so the date size must be 6; "ddMMaaaa" needs 8.
        If formato.Length <> Dados.ContaReceberDataTamanho OrElse Not (formato.Contains("dd") AndAlso formato.Contains("MM") AndAlso formato.Contains("yy")) Then Return ResultadoGravacaoLayout.DATA_FORMATO_INVALIDO
        ' The user check comes last. A layout with valid data but no logged-in user returns
        ' USUARIO_NAO_ENCONTRADO.
        If minhaSESSAO.DadosUsuario.ID = 0 Then Return ResultadoGravacaoLayout.USUARIO_NAO_ENCONTRADO
        Return ResultadoGravacaoLayout.Sucesso
    End Function

End Class
