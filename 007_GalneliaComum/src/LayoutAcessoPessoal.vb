Imports Galnelia.DBA

''' <summary>
''' Layout do arquivo de acessos exportado para folha de ponto (tabela layout_acesso_pessoal,
''' linhas em ordem; a ordem identifica a linha). Campo é a posição em CamposLayout: 0 e 1 são o
''' cabeçalho e o rodapé do arquivo, os outros montam cada linha de acesso (ExportacaoAcessos).
''' </summary>
Public Class LayoutAcessoPessoal

    ''' <summary>
    ''' One log code for every change to the layout (inclusion, alteration and deletion of a line).
    ''' </summary>
    Private Const LOG_ALTERACAO As Integer = 440

    ''' <summary>
    ''' Session used to open the database, translate field names and write the log.
    ''' </summary>
    Private minhaSESSAO As Sessao

    Public Sub New(ByVal DLLSessao As Sessao)
        minhaSESSAO = DLLSessao
    End Sub

    ''' <summary>
    ''' Campos do layout. Os nomes em pares são o mesmo campo visto pela tela de configuração e
    ''' pela exportação (ex.: Contador = NumeroSequencialArquivo).
    ''' </summary>
    Public Enum TiposCampos
        ''' <summary>
        ''' The file's header and footer lines. ExemploLayout has no case for them, so they add
        ''' nothing to the sample access line.
        ''' </summary>
        CabecalhoArquivo = 0
        RodapeArquivo = 1
        ''' <summary>
        ''' Pairs share a value, so a Case on either name matches both, e.g. Case Contador also
        ''' covers NumeroSequencialArquivo.
        ''' </summary>
        Contador = 2
        NumeroSequencialArquivo = 2
        Espaco = 3
        TextoFixo = 3
        Espacos = 4
        Filler = 4
        Matricula = 5
        CodigoFuncionario = 6
        Folha = 6
        Nome = 7
        RG = 8
        Data = 9
        Hora = 10
        Equipamento = 11
        Relogio = 11
        Descricao = 12
        Grupo = 12
        Motivo = 13
        TipoEvento = 13
        Classificacao = 14
        GrupoExterno = 14
        Sentido = 15
        NumeroRelogio = 15
    End Enum

    Public Enum ResultadoGravacaoLayout
        OK = 0
        CampoInvalido = 1
        ValorCaracteresInvalidos = 2
        RegistroNaoEncontrado = 3
    End Enum

    ''' <summary>
    ''' Ordem identifies the line, Campo holds a TiposCampos value, and Valor is a format, a size or
    ''' fixed text, depending on Campo.
    ''' </summary>
    Public Structure stuLAYOUT
        Public Ordem As Integer
        Public Campo As Integer
        Public Valor As String
    End Structure

    ''' <summary>Nomes dos campos, na ordem dos valores de TiposCampos (o combo da tela).</summary>
    Public ReadOnly Property CamposLayout As List(Of String)
        Get
            ' Sixteen names, one for each distinct value 0 to 15 of TiposCampos, so a name's index
            ' is the field's code.
            Dim nomes() As String = {"Cabeçalho do arquivo", "Rodapé do arquivo", "Contador", "Texto fixo", "Espaços",
                                     "Matrícula", "Código do funcionário", "Nome", "RG", "Data", "Hora", "Equipamento",
                                     "Descrição", "Motivo", "Classificação", "Sentido"}
            ' Each read translates every name again through the session and builds a new list.
            Return nomes.Select(Function(n) minhaSESSAO.TraduzPalavra(n)).ToList
        End Get
    End Property

    ''' <summary>Ordem para uma linha nova: depois da última.</summary>
    Public ReadOnly Property NovaOrdem As Integer
        Get
            ' Uses the highest ordem rather than the row count, so gaps left by ExcluirLayout
            ' don't cause a clash, e.g. ordens 1, 2, 5 give 6.
            Return PesInteiro(Cria_Database(minhaSESSAO), "select max(ordem) from layout_acesso_pessoal") + 1
        End Get
    End Property

    ''' <summary>Como fica uma linha de acesso com esse layout, com dados de exemplo.</summary>
    Public ReadOnly Property ExemploLayout As String
        Get
            Dim exemplo As New Text.StringBuilder
            Using dt As DataTable = Cria_Database(minhaSESSAO).RetornaTabela("select campo, valor from layout_acesso_pessoal order by ordem")
                For Each linha As DataRow In dt.Rows
                    Dim valor As String = PesTexto(linha("valor"))
                    ' Campo is cast to the enum. A value with no Case adds nothing to the sample.
                    Select Case CType(CInt(linha("campo")), TiposCampos)
                        ' Valor is used as a numeric format for the number 1, e.g. "000" gives
                        ' "001".
                        Case TiposCampos.Contador : exemplo.Append(1.ToString(valor))
                        Case TiposCampos.TextoFixo : exemplo.Append(valor)
                        ' A numeric Valor adds that many spaces, e.g. "3" gives three. Non-numeric
                        ' text adds nothing.
                        Case TiposCampos.Filler : If IsNumeric(valor) Then exemplo.Append(" "c, CInt(valor))
                        ' Matricula, Folha and TipoEvento share one sample value, formatted by
                        ' FormataExemplo.
                        Case TiposCampos.Matricula, TiposCampos.Folha, TiposCampos.TipoEvento : exemplo.Append(FormataExemplo("123", valor))
                        Case TiposCampos.Nome : exemplo.Append(FormataExemplo("NOME DA PESSOA", valor))
                        Case TiposCampos.RG : exemplo.Append(FormataExemplo("12345678", valor))
                        ' Valor is a date format string applied to today, e.g. "ddMMyyyy".
                        Case TiposCampos.Data : exemplo.Append(Today.ToString(valor))
                        ' Valor is a time format applied to the current moment, e.g. "HHmm".
                        Case TiposCampos.Hora : exemplo.Append(Now.ToString(valor))
                        Case TiposCampos.Relogio : exemplo.Append(FormataExemplo("CATRACA", valor))
                        Case TiposCampos.Grupo : exemplo.Append(FormataExemplo("ENTRADA", valor))
                        Case TiposCampos.GrupoExterno : exemplo.Append(FormataExemplo("MENSALISTA", valor))
                        Case TiposCampos.NumeroRelogio : exemplo.Append(FormataExemplo("1", valor))
                    End Select
                Next
            End Using
            Return exemplo.ToString
        End Get
    End Property

    Public Function IncluirLayout(ByVal Dados As stuLAYOUT) As ResultadoGravacaoLayout
        Dim DB As IDBConnection = Cria_Database(minhaSESSAO)
        Dim resultado As ResultadoGravacaoLayout = ChecaDados(DB, Dados)
        If resultado <> ResultadoGravacaoLayout.OK Then Return resultado

        DB.Inicia_Insert("layout_acesso_pessoal")
        ' The caller's Ordem is written as given; NovaOrdem supplies one past the last.
        DB.Insere_Campo("ordem", Dados.Ordem, Galnelia.DBA.TiposCampos.Inteiro)
        DB.Insere_Campo("campo", Dados.Campo, Galnelia.DBA.TiposCampos.Inteiro)
        DB.Insere_Campo("valor", Dados.Valor, Galnelia.DBA.TiposCampos.Texto)
        ' Zero rows written returns RegistroNaoEncontrado and skips the log.
        If DB.Atualiza() = 0 Then Return ResultadoGravacaoLayout.RegistroNaoEncontrado
        GeraLog(minhaSESSAO, LOG_ALTERACAO)
        Return ResultadoGravacaoLayout.OK
    End Function

    ''' <summary>Altera campo e valor da linha dessa ordem.</summary>
    Public Function AlterarLayout(ByVal Ordem As Integer, ByVal Dados As stuLAYOUT) As ResultadoGravacaoLayout
        Dim DB As IDBConnection = Cria_Database(minhaSESSAO)
        Dim resultado As ResultadoGravacaoLayout = ChecaDados(DB, Dados)
        If resultado <> ResultadoGravacaoLayout.OK Then Return resultado

        DB.Inicia_Update("layout_acesso_pessoal")
        ' Ordem is not written, so the altered line keeps its position in the file.
        DB.Insere_Campo("campo", Dados.Campo, Galnelia.DBA.TiposCampos.Inteiro)
        DB.Insere_Campo("valor", Dados.Valor, Galnelia.DBA.TiposCampos.Texto)
        DB.Insere_Where("ordem", Ordem, Galnelia.DBA.TiposCampos.Inteiro)
        If DB.Atualiza() = 0 Then Return ResultadoGravacaoLayout.RegistroNaoEncontrado
        GeraLog(minhaSESSAO, LOG_ALTERACAO)
        Return ResultadoGravacaoLayout.OK
    End Function

    Public Sub ExcluirLayout(ByVal Ordem As Integer)
        Dim DB As IDBConnection = Cria_Database(minhaSESSAO)
        DB.Inicia_Delete("layout_acesso_pessoal")
        DB.Insere_Where("ordem", Ordem, Galnelia.DBA.TiposCampos.Inteiro)
        ' The log is written only when a row was actually deleted. The other lines keep their
        ' ordem, so a gap can remain.
        If DB.Atualiza() > 0 Then GeraLog(minhaSESSAO, LOG_ALTERACAO)
    End Sub

    Public Sub ExcluirTodosLayouts()
        Dim DB As IDBConnection = Cria_Database(minhaSESSAO)
        DB.Inicia_Delete("layout_acesso_pessoal")
        ' Deletes every row; the count from Atualiza is not checked and no log is written.
        DB.Atualiza()
    End Sub

    ''' <summary>Valor numérico = tamanho (texto à esquerda); 0/e/d = formato como na exportação.</summary>
    Private Shared Function FormataExemplo(ByVal texto As String, ByVal formato As String) As String
        Dim tamanho As Integer
        ' A positive whole number is a width: the text is padded on the right or cut, e.g. "NOME
        ' DA PESSOA" with "4" gives "NOME". A string of zeros such as "000" parses as 0 and goes
        ' on to the zero-pad rule.
        If Integer.TryParse(formato, tamanho) AndAlso tamanho > 0 Then
            Return texto.PadRight(tamanho).Substring(0, tamanho)
        End If
        ' An empty or null format returns the sample text unchanged.
        If String.IsNullOrEmpty(formato) Then Return texto
        ' Zero-pads on the left to the format's length and keeps the rightmost characters, e.g.
        ' "123" with "0000" gives "0123", and "12345678" with "0000" gives "5678".
        If formato.Chars(0) = "0"c Then Return texto.PadLeft(formato.Length, "0"c).Substring(Math.Max(0, texto.Length - formato.Length))
        ' Same as the zero rule but pads with spaces, e.g. "123" with "ddddd" gives "  123".
        If formato.Chars(0) = "d"c Then Return texto.PadLeft(formato.Length).Substring(Math.Max(0, texto.Length - formato.Length))
        ' Any other format only gives a width by its length, e.g. "CATRACA" with "eeee" gives
        ' "CATR".
        Return texto.PadRight(formato.Length).Substring(0, formato.Length)
    End Function

    Private Function ChecaDados(ByVal DB As IDBConnection, ByRef Dados As stuLAYOUT) As ResultadoGravacaoLayout
        ' Campo must be one of the values 0 to 15 of TiposCampos, e.g. 16 returns CampoInvalido.
        If Not [Enum].IsDefined(GetType(TiposCampos), Dados.Campo) Then Return ResultadoGravacaoLayout.CampoInvalido
        ' Dados is ByRef, so a null Valor becomes "" in the caller's copy, and that copy is what
        ' IncluirLayout and AlterarLayout write.
        Dados.Valor = If(Dados.Valor, "")
        If DB.AntiSQLIn(Dados.Valor) Then Return ResultadoGravacaoLayout.ValorCaracteresInvalidos
        Return ResultadoGravacaoLayout.OK
    End Function

End Class
