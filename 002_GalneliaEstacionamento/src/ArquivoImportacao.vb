Imports System.IO
Imports Galnelia.Comum
Imports Galnelia.DBA

''' <summary>
''' Importa batidas (acessos) de um arquivo texto de colunas fixas para eventos_registros. O layout
''' (posições iniciais a partir de 1 e tamanhos; início 0 = campo ausente) fica nas configurações
''' "ImpReg*". As linhas recusadas voltam em Rejeitados.
''' </summary>
Public Class ArquivoImportacao

    ''' <summary>
    ''' Holds the session that supplies the layout settings (LerConfig/SalvarConfig), the translated
    ''' texts and the database connection through Cria_Database.
    ''' </summary>
    Private minhaSESSAO As Sessao
    ''' <summary>
    ''' Set by CancelarImportacao and cleared at the start of ImportarArquivo. It is checked once
    ''' per line, so lines already written stay in the database, the file is not renamed and the
    ''' result is still Pronto.
    ''' </summary>
    Private m_cancelar As Boolean

    ''' <summary>Andamento: linha atual, total de linhas e mensagem.</summary>
    Public Event Processo(ByVal Passo As Long, ByVal Total As Long, ByVal Mensagem As String)

    Public Sub New(ByVal DLLSessao As Sessao)
        minhaSESSAO = DLLSessao
    End Sub

    ''' <summary>
    ''' ImportarArquivo checks these in order: missing file, invalid layout, no equipment, then read
    ''' failure. Pronto is returned even when lines were rejected or the import was cancelled.
    ''' </summary>
    Public Enum TipoResposta
        Pronto = 0
        ArquivoInexistente = 1
        ErroAoAbrirArquivo = 2
        ErroLayoutInvalido = 3
        EquipamentosNaoCadastrados = 4
    End Enum

    ''' <summary>DataFormato: 0 dia mês ano, 1 mês dia ano, 2 ano mês dia (a ordem da tela).</summary>
    Public Structure stuLAYOUT
        ''' <summary>
        ''' The Inicio fields count from 1. Registration, date and time must be above zero.
        ''' Equipment and direction may be 0, which makes them absent.
        ''' </summary>
        Public MatriculaInicio As Integer
        Public MatriculaTamanho As Integer
        Public DataInicio As Integer
        Public DataTamanho As Integer
        Public DataFormato As Integer
        Public HoraInicio As Integer
        Public HoraTamanho As Integer
        Public EquipamentoInicio As Integer
        Public EquipamentoTamanho As Integer
        Public SentidoInicio As Integer
        Public SentidoTamanho As Integer
        Public SentidoEntrada As String
        Public SentidoSaida As String
    End Structure

    Public Structure stuRESPOSTA_IMPORTACAO
        Public Resposta As TipoResposta
        Public Rejeitados As DataTable
    End Structure

    Public Sub CancelarImportacao()
        m_cancelar = True
    End Sub

#Region "LAYOUT"
    ''' <summary>
    ''' A setting that is missing or not numeric reads as 0 through LerNumero. An unconfigured
    ''' install therefore gets ErroLayoutInvalido on import.
    ''' </summary>
    Public Function RetornaLayout() As stuLAYOUT
        Dim layout As New stuLAYOUT
        layout.MatriculaInicio = LerNumero("ImpRegMatriculaInicio")
        layout.MatriculaTamanho = LerNumero("ImpRegMatriculaTamanho")
        layout.DataInicio = LerNumero("ImpRegDataInicio")
        layout.DataTamanho = LerNumero("ImpRegDataTamanho")
        layout.DataFormato = LerNumero("ImpRegDataFormato")
        layout.HoraInicio = LerNumero("ImpRegHoraInicio")
        layout.HoraTamanho = LerNumero("ImpRegHoraTamanho")
        layout.EquipamentoInicio = LerNumero("ImpRegEquipamentoInicio")
        layout.EquipamentoTamanho = LerNumero("ImpRegEquipamentoTamanho")
        layout.SentidoInicio = LerNumero("ImpRegSentidoInicio")
        layout.SentidoTamanho = LerNumero("ImpRegSentidoTamanho")
        layout.SentidoEntrada = minhaSESSAO.LerConfig("ImpRegSentidoEntrada")
        layout.SentidoSaida = minhaSESSAO.LerConfig("ImpRegSentidoSaida")
        Return layout
    End Function

    ''' <summary>
    ''' A Nothing direction text is saved as an empty string, so RetornaLayout reads it back as
    ''' empty and RetornaTipo treats it as "no match".
    ''' </summary>
    Public Sub SalvarConfigLayout(ByVal Layout As stuLAYOUT)
        minhaSESSAO.SalvarConfig("ImpRegMatriculaInicio", Layout.MatriculaInicio.ToString)
        minhaSESSAO.SalvarConfig("ImpRegMatriculaTamanho", Layout.MatriculaTamanho.ToString)
        minhaSESSAO.SalvarConfig("ImpRegDataInicio", Layout.DataInicio.ToString)
        minhaSESSAO.SalvarConfig("ImpRegDataTamanho", Layout.DataTamanho.ToString)
        minhaSESSAO.SalvarConfig("ImpRegDataFormato", Layout.DataFormato.ToString)
        minhaSESSAO.SalvarConfig("ImpRegHoraInicio", Layout.HoraInicio.ToString)
        minhaSESSAO.SalvarConfig("ImpRegHoraTamanho", Layout.HoraTamanho.ToString)
        minhaSESSAO.SalvarConfig("ImpRegEquipamentoInicio", Layout.EquipamentoInicio.ToString)
        minhaSESSAO.SalvarConfig("ImpRegEquipamentoTamanho", Layout.EquipamentoTamanho.ToString)
        minhaSESSAO.SalvarConfig("ImpRegSentidoInicio", Layout.SentidoInicio.ToString)
        minhaSESSAO.SalvarConfig("ImpRegSentidoTamanho", Layout.SentidoTamanho.ToString)
        minhaSESSAO.SalvarConfig("ImpRegSentidoEntrada", If(Layout.SentidoEntrada, ""))
        minhaSESSAO.SalvarConfig("ImpRegSentidoSaida", If(Layout.SentidoSaida, ""))
    End Sub
#End Region

#Region "IMPORTAÇÃO"
    ''' <summary>
    ''' Grava uma batida por linha: a pessoa pelo número identificador, o equipamento pelo código
    ''' (sem campo de equipamento, o primeiro cadastrado) e o sentido pelos textos de entrada e
    ''' saída do layout (outro texto, ou sem campo, grava um registro sem sentido). Batidas já
    ''' recebidas, de números não cadastrados ou com data/hora inválidas são rejeitadas. Sem
    ''' NaoRenomear (a caixa "Não renomear o arquivo após a importação", configuração
    ''' ImpRegRenomear), o arquivo importado ganha a extensão ".importado".
    ''' </summary>
    Public Function ImportarArquivo(ByVal Arquivo As String, ByVal NaoRenomear As Boolean) As stuRESPOSTA_IMPORTACAO
        ' The rejected table exists from the start, so every early return still hands the caller
        ' an empty table rather than Nothing.
        Dim retorno As New stuRESPOSTA_IMPORTACAO With {.Rejeitados = New DataTableRejeitados(minhaSESSAO)}
        Dim rejeitados = DirectCast(retorno.Rejeitados, DataTableRejeitados)
        m_cancelar = False

        If String.IsNullOrEmpty(Arquivo) OrElse Not File.Exists(Arquivo) Then
            retorno.Resposta = TipoResposta.ArquivoInexistente
            Return retorno
        End If

        Dim layout As stuLAYOUT = RetornaLayout()
        ' Only the required fields are validated here. An unknown DataFormato is not an error,
        ' because LerData falls back to day-month-year.
        If layout.MatriculaInicio <= 0 OrElse layout.MatriculaTamanho <= 0 OrElse layout.DataInicio <= 0 OrElse layout.DataTamanho <= 0 _
           OrElse layout.HoraInicio <= 0 OrElse layout.HoraTamanho <= 0 Then
            retorno.Resposta = TipoResposta.ErroLayoutInvalido
            Return retorno
        End If

        Dim DB As IDBConnection = Cria_Database(minhaSESSAO)
        ' Keys are compared case-insensitively after trimming and dropping leading zeros, so a
        ' file code "007" finds a registered code "7". Rows arrive in id order, so for a duplicate
        ' code the lowest id is kept.
        Dim equipamentos As New Dictionary(Of String, Integer)(StringComparer.OrdinalIgnoreCase)
        Dim equipamentoPadrao As Integer = 0
        ' The first row read has the lowest id and becomes the equipment used when the layout has
        ' no equipment field.
        Using dt As DataTable = DB.RetornaTabela("select id, codigo from equipamentos order by id")
            For Each r As DataRow In dt.Rows
                If equipamentoPadrao = 0 Then equipamentoPadrao = CInt(r("id"))
                Dim codigo As String = TextoDe(r("codigo")).Trim.TrimStart("0"c)
                If Not equipamentos.ContainsKey(codigo) Then equipamentos.Add(codigo, CInt(r("id")))
            Next
        End Using
        ' No equipment rows means the file is never read.
        If equipamentoPadrao = 0 Then
            retorno.Resposta = TipoResposta.EquipamentosNaoCadastrados
            Return retorno
        End If

        Dim linhas() As String
        Try
            ' The whole file is read at once. Errors other than I/O or access errors are not
            ' caught here and reach the caller.
            linhas = File.ReadAllLines(Arquivo)
        Catch ex As Exception When TypeOf ex Is IOException OrElse TypeOf ex Is UnauthorizedAccessException
            retorno.Resposta = TipoResposta.ErroAoAbrirArquivo
            Return retorno
        End Try

        Dim eventos As New EventosRegistrosEstacionamento(minhaSESSAO, True)
        Dim mensagem As String = minhaSESSAO.TraduzPalavra("Importando", False, False)

        For i As Integer = 0 To linhas.Length - 1
            ' Progress is raised before the cancel check and before blank lines are skipped, so
            ' Passo counts every physical line, blank ones included.
            RaiseEvent Processo(i + 1, linhas.Length, mensagem)
            If m_cancelar Then Exit For
            If linhas(i).Trim = "" Then Continue For

            ' The same processed registration is used for the person lookup, the rejected row and
            ' the stored NIdentificador.
            Dim matricula As String = TiraZerosEsquerda(Campo(linhas(i), layout.MatriculaInicio, layout.MatriculaTamanho))
            Dim textoData As String = Campo(linhas(i), layout.DataInicio, layout.DataTamanho)
            Dim textoHora As String = Campo(linhas(i), layout.HoraInicio, layout.HoraTamanho)
            Dim codigoEquipamento As String = Campo(linhas(i), layout.EquipamentoInicio, layout.EquipamentoTamanho)

            Dim data As Date
            Dim hora As Integer = LerHora(textoHora)
            ' These rejections carry the raw date text, because no parsed date exists. Later
            ' rejections pass the parsed Date instead.
            If Not LerData(textoData, layout.DataFormato, data) OrElse hora < 0 Then
                rejeitados.IncluirLinha(matricula, textoData, textoHora, codigoEquipamento, DataTableRejeitados.TiposMotivos.FormatoInvalido)
                Continue For
            End If

            Dim equipamentoId As Integer = equipamentoPadrao
            ' With an equipment field, an unknown code, including an empty one from a short line,
            ' is rejected. On failure TryGetValue sets equipamentoId to 0, but the Continue means
            ' that value is never used.
            If layout.EquipamentoInicio > 0 AndAlso Not equipamentos.TryGetValue(codigoEquipamento.Trim.TrimStart("0"c), equipamentoId) Then
                rejeitados.IncluirLinha(matricula, data, textoHora, codigoEquipamento, DataTableRejeitados.TiposMotivos.FormatoInvalido)
                Continue For
            End If

            ' A result of 0 is taken as "no person with this identifier".
            Dim pessoaId As Integer = RetornaInteiroComParametros(DB, "select id from pessoas where n_identificador = @p0", matricula)
            If pessoaId = 0 Then
                rejeitados.IncluirLinha(matricula, data, textoHora, codigoEquipamento, DataTableRejeitados.TiposMotivos.NaoEncontraIdentificador)
                Continue For
            End If

            ' Duplicates are matched on date, time in seconds, equipment and person. Importing the
            ' same file a second time therefore rejects its lines as JaRecebido.
            If ExisteComParametros(DB, "select id from eventos_registros where data = @p0 and hora = @p1 and equipamento_id = @p2 and pessoa_id = @p3", data, hora, equipamentoId, pessoaId) Then
                rejeitados.IncluirLinha(matricula, data, textoHora, codigoEquipamento, DataTableRejeitados.TiposMotivos.JaRecebido)
                Continue For
            End If

            Dim registro As New EventosRegistrosEstacionamento.stuREGISTRO
            registro.Data = data
            registro.Hora = hora
            registro.PessoaID = pessoaId
            registro.NIdentificador = matricula
            registro.EquipamentoID = equipamentoId
            registro.Descricao = minhaSESSAO.TraduzPalavra("Importado de arquivo", False, False)
            ' With no direction field, Campo returns "" and the record is stored as a plain
            ' Registro.
            registro.Tipo = RetornaTipo(Campo(linhas(i), layout.SentidoInicio, layout.SentidoTamanho), layout)
            eventos.IncluirRegistro(registro)
        Next

        ' The file is renamed only after a full, uncancelled pass. An older ".importado" file of
        ' the same name is deleted first so File.Move does not fail.
        If Not NaoRenomear AndAlso Not m_cancelar Then
            If File.Exists(Arquivo & ".importado") Then File.Delete(Arquivo & ".importado")
            File.Move(Arquivo, Arquivo & ".importado")
        End If

        retorno.Resposta = TipoResposta.Pronto
        Return retorno
    End Function
#End Region

#Region "PRIVADO"
    ''' <summary>
    ''' If TryParse fails, valor keeps its default of 0, which the layout treats as an absent field.
    ''' </summary>
    Private Function LerNumero(ByVal Nome As String) As Integer
        Dim valor As Integer
        Integer.TryParse(minhaSESSAO.LerConfig(Nome), valor)
        Return valor
    End Function

    ''' <summary>Trecho da linha (início a partir de 1); vazio quando o campo não existe ou a linha é curta.</summary>
    Private Shared Function Campo(ByVal Linha As String, ByVal Inicio As Integer, ByVal Tamanho As Integer) As String
        ' A field running past the end of the line is cut short rather than failing. For example,
        ' with line "12345ABC", Inicio 4 and Tamanho 10, the length is Math.Min(10, 8 - 4 + 1) =
        ' 5, which gives "45ABC".
        If Inicio <= 0 OrElse Tamanho <= 0 OrElse Inicio > Linha.Length Then Return ""
        Return Linha.Substring(Inicio - 1, Math.Min(Tamanho, Linha.Length - Inicio + 1)).Trim
    End Function

    ''' <summary>Só os dígitos contam: "01/02/2025", "010225" e "20250201" (com o formato certo).</summary>
    Private Shared Function LerData(ByVal Texto As String, ByVal Formato As Integer, ByRef Data As Date) As Boolean
        ' Separators are discarded, and exactly six digits selects a two-digit year. Any other
        ' count uses the four-digit pattern, so seven digits fail to parse. For example, with
        ' Formato 2, "2025-02-01" becomes "20250201", which parses with "yyyyMMdd" as 1 February
        ' 2025.
        Dim digitos As String = New String(Texto.Where(Function(c) Char.IsDigit(c)).ToArray)
        Dim padrao As String
        Select Case Formato
            Case 1 : padrao = If(digitos.Length = 6, "MMddyy", "MMddyyyy")
            Case 2 : padrao = If(digitos.Length = 6, "yyMMdd", "yyyyMMdd")
            Case Else : padrao = If(digitos.Length = 6, "ddMMyy", "ddMMyyyy")
        End Select
        Return Date.TryParseExact(digitos, padrao, Globalization.CultureInfo.InvariantCulture, Globalization.DateTimeStyles.None, Data)
    End Function

    ''' <summary>"HH:mm", "HH:mm:ss", "HHmm" ou "HHmmss" em segundos; -1 quando inválida.</summary>
    Private Shared Function LerHora(ByVal Texto As String) As Integer
        Dim digitos As String = New String(Texto.Where(Function(c) Char.IsDigit(c)).ToArray)
        ' Only 4 or 6 digits are accepted, so "7:30" (three digits) returns -1.
        If digitos.Length <> 4 AndAlso digitos.Length <> 6 Then Return -1
        ' Only digits remain, so no part can be negative; only the upper limits need checking. For
        ' example, "07:30:15" becomes 7 * 3600 + 30 * 60 + 15 = 27015.
        Dim h = CInt(digitos.Substring(0, 2)), m = CInt(digitos.Substring(2, 2)), s = If(digitos.Length = 6, CInt(digitos.Substring(4, 2)), 0)
        If h > 23 OrElse m > 59 OrElse s > 59 Then Return -1
        Return h * 3600 + m * 60 + s
    End Function

    Private Shared Function RetornaTipo(ByVal Sentido As String, ByVal Layout As stuLAYOUT) As EventosRegistrosEstacionamento.TipoRegistro
        ' The entry text is tested first, so if entry and exit are configured the same, matching
        ' lines become AcessoEntrada. An empty direction never matches, even when a configured
        ' text is empty.
        If Sentido <> "" AndAlso String.Equals(Sentido, If(Layout.SentidoEntrada, "").Trim, StringComparison.OrdinalIgnoreCase) Then Return EventosRegistrosEstacionamento.TipoRegistro.AcessoEntrada
        If Sentido <> "" AndAlso String.Equals(Sentido, If(Layout.SentidoSaida, "").Trim, StringComparison.OrdinalIgnoreCase) Then Return EventosRegistrosEstacionamento.TipoRegistro.AcessoSaida
        Return EventosRegistrosEstacionamento.TipoRegistro.Registro
    End Function
#End Region

End Class
